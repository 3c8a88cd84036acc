Imports System.Data.OleDb
Partial Public Class AssuredSavingInsurancePlan
    Inherits Product

    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim dNSAPExtra, dFinalBaseMInstPrem, dFinalTotalFPD As Double
        Dim dsInsertApplicant As New DataSet
        Dim dtAppDate As Date
        Dim i As Integer
        Dim xRead As System.Data.XmlReadMode
        Dim sDistanceMarket As String
        ' DistanceMarket must convert to Boolean, or Convert.ToBoolean throws. It is stored as the
        ' text Yes or No in the customer row.
        If Convert.ToBoolean(DistanceMarket) Then
            sDistanceMarket = "Yes"
        Else
            sDistanceMarket = "No"
        End If
        ' QPE reuses the in-memory dsQPE. Any other value reads the applicant XML from
        ' strFilePath. Later steps look up the applicant, products, decision and ruleDecisions
        ' tables by name, so whichever source is used must contain them.
        If QPEorPQS = "QPE" Then
            dsInsertApplicant = dsQPE
        Else
            xRead = dsInsertApplicant.ReadXml(strFilePath)
        End If
        If QPEorPQS = "PQS" Then
            ' Only the first product of an application clears old rows for AppNo, so later
            ' products add to what the first one wrote. The BRE delete matches on the right-hand
            ' characters: AppNo "A123" has length 4, so any APPLICATION_NO ending in "A123" is
            ' removed.
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & AppNo & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If
        If QPEorPQS = "QPE" Then
            If Staff Then
                ' The staff and non-staff statements differ only in the STAFF value. ProposerNRI
                ' receives the NoServiceTax flag as Yes or No. DOB is written as an Access
                ' #MM/dd/yyyy# literal using the invariant culture, so the slashes are not
                ' localized. Single quotes in names are doubled.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & sDistanceMarket & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & sDistanceMarket & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                If Staff Then
                    ' Unlike DOB, APPLICATION_DATE is Date.Today turned into text in the current
                    ' culture and quoted.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & sDistanceMarket & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & sDistanceMarket & "')"
                End If
            Else
                ' Later products put an empty string in slot 0 instead of a second customer
                ' insert.
                strInsertDataSQL(0) = ""
            End If
        End If

        ' The date is turned into text and back into a Date, which keeps only the day for
        ' POLICY_COMMENCE_DATE.
        dtAppDate = Now.Date.ToString()
        If NoServiceTax = True Then
            dServiceTax = 0
            dEduCess = 0
        Else
            ' Taxes are recomputed here from the modal premium text, the same way populateValue
            ' does. The saved figures therefore follow the box at save time. Convert.ToInt64
            ' throws if the box is empty or has a fractional part.
            dServiceTax = Math.Round(GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text)))
            dEduCess = Math.Round(GetEducationCess_Trad(Convert.ToInt64(txtPODModalPremium.Text)))
        End If
        ' Yearly, Half-Yearly and any mode containing CREDIT or CC collect one instalment. Every
        ' other mode collects two. Example: modal 250 with no tax gives 500.
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Or cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Or cmbPODPaymentMode.Text.ToUpper.Contains("CREDIT") Or cmbPODPaymentMode.Text.ToUpper.Contains("CC") Then
            dTotalFirstPremWOXRT = Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess
        Else
            dTotalFirstPremWOXRT = (Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess) * 2
        End If


        ' Only the first applicant row's ageProofType is checked. A non-Standard proof adds
        ' dNSAPCharges to the base instalment only. Example: modal 1000 with charges 50 saves
        ' 1050, while the total first premium is unchanged.
        If dsInsertApplicant.Tables("applicant").Rows(0).Item("ageProofType") = "Standard" Then
            dNSAPExtra = 0
            dFinalBaseMInstPrem = Convert.ToInt64(txtPODModalPremium.Text)
            dFinalTotalFPD = Convert.ToInt64(dTotalFirstPremWOXRT)
        Else
            dNSAPExtra = dNSAPCharges
            dFinalBaseMInstPrem = Convert.ToInt64(txtPODModalPremium.Text) + dNSAPCharges
            dFinalTotalFPD = Convert.ToInt64(dTotalFirstPremWOXRT)
        End If
        If QPEorPQS = "QPE" Then
            ' The QPE row uses form number 1 and application number "APP1". Textbox and combo
            ' values are concatenated without quotes, so they must hold numeric text.
            ' CHILDAGEATENTRY receives cmbPPT.Text. The closing parenthesis is added later, at the
            ' shared step that closes both statements.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO,FREQUENCYOFPENSION,T_BENEFITILLUSTRATION,CHILDAGEATMATURITY,T_MONTHLYPREMIUM, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, CHILDAGEATENTRY, ADBR_SA, ADBR_TERM, T_ADBR_COVERAGE_TILL_AGE, ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE, POLICY_COMMENCE_DATE, BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI, SALESCHANNEL) values('" & 1 & "','" & txtPODAnnualPremium.Text & "','" & 0 & "','" & 0 & "','" & guaranteedMaturityBenefit & "'," & ProdSeq & ",'" & "APP" & 1 & "','" & strProductCode & "','" & "Assured Saving Insurance Plan" & "','" & cmbPODPaymentMode.Text & "'," & txtPODSumAssured.Text & "," & cmbTerm.Text & "," & txtPODSumAssured.Text & "," & cmbTerm.Text & "," & cmbPPT.Text & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & ",#" & dtAppDate.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & txtPODModalPremium.Text & "," & 0 & "," & 0 & "," & 0 & "," & dNSAPExtra & "," & dFinalBaseMInstPrem & "," & dServiceTax & "," & dEduCess & "," & dPremiumArrear & "," & dSTEduCessArrear & "," & dInterestAmount & "," & dFinalTotalFPD & ",'" & cmbPODECSCity.Text & "','" & cmbSalesChannel.Text & "'"
        Else
            If QPEorPQS = "PQS" Then
                ' PAYMENTTERM is Val(cmbPPT.Text), which gives 0 for non-numeric text.
                ' LoadDataonProduct maps a stored 5 to the second CmbPPo entry. The column list
                ' ends with ten more columns whose values are appended below, in the same order.
                strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO,FREQUENCYOFPENSION,T_BENEFITILLUSTRATION,CHILDAGEATMATURITY,T_MONTHLYPREMIUM, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, CHILDAGEATENTRY, ADBR_SA, ADBR_TERM, T_ADBR_COVERAGE_TILL_AGE, ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE, POLICY_COMMENCE_DATE, BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI, SALESCHANNEL, MODALPREMIUM, ANNUALPREMIUM, PAYMENTTERM, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD) values('" & AppNo & "','" & txtPODAnnualPremium.Text & "','" & 0 & "','" & 0 & "','" & guaranteedMaturityBenefit & "'," & ProdSeq & ",'" & AppNo & "','" & strProductCode & "','" & "Assured Saving Insurance Plan" & "','" & cmbPODPaymentMode.Text & "'," & txtPODSumAssured.Text & "," & cmbTerm.Text & "," & txtPODSumAssured.Text & "," & cmbTerm.Text & "," & cmbPPT.Text & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & ",#" & dtAppDate.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & txtPODModalPremium.Text & "," & 0 & "," & 0 & "," & 0 & "," & dNSAPExtra & "," & dFinalBaseMInstPrem & "," & dServiceTax & "," & dEduCess & "," & dPremiumArrear & "," & dSTEduCessArrear & "," & dInterestAmount & "," & dFinalTotalFPD & ",'" & cmbPODECSCity.Text & "','" & cmbSalesChannel.Text & "'," & txtPODModalPremium.Text & "," & txtPODAnnualPremium.Text & "," & Val(cmbPPT.Text)
            End If
        End If
        If QPEorPQS = "PQS" Then
            ' These appends must keep the order ADDRESS_PROOF through MODEOFPAYMENTFPD from the
            ' column list, because values bind by position.
            strInsertDataSQL(1) = strInsertDataSQL(1) + ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) + ",'" & IdentityProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) + ",'" & PinCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) + ",'" & MicrCode & "'"
            ' The flags are written as 'Submitted' or 'Not Submitted'. LoadDataonProduct compares
            ' against "Submitted" when it restores the checkboxes.
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) + ",'" & IncomeProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            ' TotalFPD goes in unquoted, so it has to be non-empty numeric text for the statement
            ' to parse.
            strInsertDataSQL(1) = strInsertDataSQL(1) + "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) + ",'" & PayModeFPD & "'"
        End If
        ' This closes the values list for both the QPE and PQS inserts.
        strInsertDataSQL(1) = strInsertDataSQL(1) + (")")
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        Else
            If QPEorPQS = "PQS" Then
                ' The application-level decision comes from the first finalApplicationDecision
                ' row, with quotes doubled in every field.
                strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & Replace(dsInsertApplicant.Tables("finalApplicationDecision").Rows(0).Item("ruleName").ToString(), "'", "''") & "', Decision = '" & Replace(dsInsertApplicant.Tables("finalApplicationDecision").Rows(0).Item("decision").ToString(), "'", "''") & "', Comment ='" & Replace(dsInsertApplicant.Tables("finalApplicationDecision").Rows(0).Item("comment").ToString(), "'", "''") & "', Requirement = '" & Replace(dsInsertApplicant.Tables("finalApplicationDecision").Rows(0).Item("requirement").ToString(), "'", "''") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "'"
            End If
        End If
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        Else
            If QPEorPQS = "PQS" Then
                ' The stored PAN text is the caption of the first set flag, checked in the order
                ' PAN, Form 60, NRI. The flag handlers keep at most one set. LoadDataonProduct
                ' restores the flags by comparing the upper-cased stored text with fixed strings,
                ' so the captions must match those.
                Dim strPanProd As String
                If IsPan = True Then
                    strPanProd = ChkPan.Text
                Else
                    If IsForm60 = True Then
                        strPanProd = chkFrm60.Text
                    Else
                        If IsPanDeclarationNRI = True Then
                            strPanProd = ChkNRI.Text
                        Else
                            strPanProd = ""
                        End If
                    End If
                End If
                ' ProdSeq is 1-based while the table rows are 0-based, so ProdSeq 2 reads row 1.
                ' APPLICATION_NUMBER is replaced with the products row's applicationNumber, and
                ' LoadDataonProduct later queries by that value.
                strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & strPanProd & "',RuleName = '" & Replace(dsInsertApplicant.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName").ToString(), "'", "''") & "', Decision = '" & Replace(dsInsertApplicant.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision").ToString(), "'", "''") & "', Comment ='" & Replace(dsInsertApplicant.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment").ToString(), "'", "''") & "', Requirement = '" & Replace(dsInsertApplicant.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement").ToString(), "'", "''") & "', APPLICATION_NUMBER='" & dsInsertApplicant.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "' Where APPLICATION_FORM_NO = '" & AppNo & "' and PROD_SEQUENCE = " & ProdSeq
            End If
        End If
        ' Slots 2 and 3 update rows that slots 0 and 1 insert, so the slots must keep this order.
        objDB.ExecuteNonSql(strInsertDataSQL)

        ' Only slot 0 is filled; slot 1 stays Nothing. A rule row belongs to this product when
        ' products_Id equals ProdSeq - 1. Rows for other products still make the call, with an
        ' empty slot 0. QPE writes no BRE rows.
        Dim strInsertRuleBreSql(1) As String
        For i = 0 To dsInsertApplicant.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then

            Else
                If QPEorPQS = "PQS" Then
                    If dsInsertApplicant.Tables("ruleDecisions").Rows(i).Item("products_Id") = (ProdSeq - 1) Then
                        strInsertRuleBreSql(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsInsertApplicant.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','" & Replace(dsInsertApplicant.Tables("ruleDecisions").Rows(i).Item("ruleName").ToString(), "'", "''") & "','" & Replace(dsInsertApplicant.Tables("ruleDecisions").Rows(i).Item("decision").ToString(), "'", "''") & "','" & Replace(dsInsertApplicant.Tables("ruleDecisions").Rows(i).Item("comment").ToString(), "'", "''") & "','" & Replace(dsInsertApplicant.Tables("ruleDecisions").Rows(i).Item("requirement").ToString(), "'", "''") & "')"
                    Else
                        strInsertRuleBreSql(0) = ""
                    End If
                    objDB.ExecuteNonSql(strInsertRuleBreSql)
                End If
            End If
        Next
        Dim strInsertProductBreSql(1) As String
        If QPEorPQS = "QPE" Then

        Else
            If QPEorPQS = "PQS" Then
                ' Each PQS product gets one extra BRE row: an empty rule name, decision ACCEPTED,
                ' comment "Total First Premium", and the product's productFPD in the requirement
                ' column.
                strInsertProductBreSql(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsInsertApplicant.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','','ACCEPTED','Total First Premium','" & dsInsertApplicant.Tables("products").Rows(ProdSeq - 1).Item("productFPD") & "')"
                objDB.ExecuteNonSql(strInsertProductBreSql)
            End If
        End If

        ' This runs for QPE and PQS alike, with the products row's productFPD rather than the
        ' total calculated above.
        SetSummaryFPD(dsInsertApplicant.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)
        ' In the QPE case dsInsertApplicant refers to the same object as dsQPE, so this disposes
        ' dsQPE.
        dsInsertApplicant.Dispose()
    End Sub
End Class
