Option Explicit On

Partial Public Class MediAssure
    Inherits Product

    ''' <summary>
    ''' Saves one product of an application in two modes. "QPE" writes to the QPE tables under the
    ''' fixed form number 1 and reads decisions from the in-memory dsQPE. "PQS" writes under AppNo
    ''' and loads the decision XML from strFilePath. ProdSeq is the product's 1-based position. Rows
    ''' in the decision tables are addressed 0-based as ProdSeq - 1, so ProdSeq 2 reads row 1. Any
    ''' mode value other than "QPE" still reaches the ReadXml branch and SetSummaryFPD.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim DsXml As DataSet
        Dim strDOCI As String
        Dim dtSpouseDOBMA As Date
        Dim intSpouseAgeMA As Integer
        Dim strSpouseNameMA As String
        Dim strSpouseGenderMA As String
        Dim strFirstNameMA As String
        Dim strGenderMA As String
        Dim dtDOBMA As Date
        Dim intAgeMA As Integer
        Dim IsDM As String
        Dim strPanMA As String
        Dim ReadMode As XmlReadMode

        Dim intRuleDecisions As Integer

        ' The MA_SPOUSE* columns below take the strFirstNameMA, strGenderMA, dtDOBMA and intAgeMA
        ' values, which come from the younger of the two people. On equal ages they come from the
        ' spouse. For example, an applicant of 30 with a spouse of 35 stores the applicant's own
        ' details. An applicant of 40 with a spouse of 35 stores the spouse's.
        If Age < intSpouseAge Then
            strSpouseNameMA = strSpouseName
            strSpouseGenderMA = strSpouseGender
            dtSpouseDOBMA = dtSpouseDOB
            intSpouseAgeMA = intSpouseAge
            strFirstNameMA = FirstName & " " & LastName
            strGenderMA = Gender
            dtDOBMA = DateOfBirth
            intAgeMA = Age
        Else
            strSpouseNameMA = FirstName & " " & LastName
            strSpouseGenderMA = Gender
            dtSpouseDOBMA = DateOfBirth
            intSpouseAgeMA = Age
            strFirstNameMA = strSpouseName
            strGenderMA = strSpouseGender
            dtDOBMA = dtSpouseDOB
            intAgeMA = intSpouseAge
        End If

        ' The DISTANCEMARKET column stores the text "Yes" or "No", not a boolean.
        If Convert.ToBoolean(DistanceMarket) Then
            IsDM = "Yes"
        Else
            IsDM = "No"
        End If

        If QPEorPQS = "PQS" Then
            ' Only the first product of a PQS application clears earlier rows. Later products then
            ' add to what the first product wrote instead of deleting it.
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & SqlQuote(AppNo) & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & SqlQuote(AppNo) & "'"
                ' Matches on the last AppNo.Length characters of APPLICATION_NO, so any stored
                ' number ending in AppNo is removed. For example, a 5-character AppNo compares
                ' only the final 5 characters.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & SqlQuote(AppNo) & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        If QPEorPQS = "QPE" Then
            ' The two branches differ only in the STAFF value "Yes" or "No". ProposerNRI is filled
            ' from NoServiceTax, and the date of birth is written as an MM/dd/yyyy literal between
            ' # signs in the invariant culture.
            If Staff = True Then
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & SqlQuote(FirstName) & "','" & SqlQuote(LastName) & "',#" & CDate(DateOfBirth).ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & IsDM & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & SqlQuote(FirstName) & "','" & SqlQuote(LastName) & "',#" & CDate(DateOfBirth).ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & IsDM & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                If Staff = True Then
                    ' APPLICATION_DATE is Date.Today concatenated in the current culture's date
                    ' format, unlike DOB, which uses the fixed MM/dd/yyyy pattern.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & SqlQuote(AppNo) & "','" & Date.Today() & "','" & SqlQuote(FirstName) & "','" & SqlQuote(LastName) & "',#" & CDate(DateOfBirth).ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & IsDM & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & SqlQuote(AppNo) & "','" & Date.Today() & "','" & SqlQuote(FirstName) & "','" & SqlQuote(LastName) & "',#" & CDate(DateOfBirth).ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & IsDM & "')"
                End If
            Else
                ' Products after the first leave the customer statement empty, so the customer row
                ' comes only from ProdSeq 1.
                strInsertDataSQL(0) = ""
            End If
        End If
        ' Built as month/day/year so it reads in the same order as the other MM/dd/yyyy date
        ' literals when placed between # signs.
        strDOCI = cmbDOIMonth.Text & "/" & cmbDOIDay.Text & "/" & cmbDOIPCYear.Text

        If QPEorPQS = "QPE" Then

            ' The column list and the VALUES list below are built piece by piece and must stay in
            ' the same order. A column added to one needs a value at the same position in the
            ' other.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS ( "
            strInsertDataSQL(1) = strInsertDataSQL(1) + " APPLICATION_FORM_NO,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + " PROD_SEQUENCE, "
            strInsertDataSQL(1) = strInsertDataSQL(1) + "APPLICATION_NUMBER, "
            strInsertDataSQL(1) = strInsertDataSQL(1) + "PROD_NAME,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "PRODUCT_CODE,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "MODEOFPAYMENT,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "BASEPLANSUMASSURED, "
            strInsertDataSQL(1) = strInsertDataSQL(1) + "PRODUCTTERM, "
            strInsertDataSQL(1) = strInsertDataSQL(1) + "BASEPREMIUM, "
            strInsertDataSQL(1) = strInsertDataSQL(1) + "SERVICETAX, "
            strInsertDataSQL(1) = strInsertDataSQL(1) + "EDUCESS, "
            strInsertDataSQL(1) = strInsertDataSQL(1) + "PREMIUMARREAR, "
            strInsertDataSQL(1) = strInsertDataSQL(1) + "STANDEDUCESSARREARS, "
            strInsertDataSQL(1) = strInsertDataSQL(1) + "INTERESTAMOUNT, "
            strInsertDataSQL(1) = strInsertDataSQL(1) + "PREMIUM_AMT, "
            strInsertDataSQL(1) = strInsertDataSQL(1) + "TOTAL_FIRST_PREMIUM,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "ECSCITY_NAME,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "MA_SPOUSE,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "MA_SPOUSENAME," & vbTab
            strInsertDataSQL(1) = strInsertDataSQL(1) + "MA_SPOUSEGENDER,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "MA_SPOUSEDOB,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "MA_SPOUSEAGE,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "MA_CHILD1,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "MA_CHILD1NAME,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "MA_CHILD1GENDER,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "MA_CHILD1DOB,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "MA_CHILD1AGE,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "MA_CHILD2,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "MA_CHILD2NAME,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "MA_CHILD2GENDER,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "MA_CHILD2DOB,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "MA_CHILD2AGE,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "MA_CHILD3,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "MA_CHILD3NAME,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "MA_CHILD3GENDER,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "MA_CHILD3DOB,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "MA_CHILD3AGE,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "MA_GOLDSILVER,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "POLICY_COMMENCE_DATE,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "MA_ZONE)"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "values"
            ' QPE rows use the fixed form number 1 and the application number "APP1" instead of
            ' AppNo.
            strInsertDataSQL(1) = strInsertDataSQL(1) + "('" & 1 & "'," & ProdSeq & ",'APP" & 1 & "','" & StrProductName & "','" & strProductCode & "','" & cmbPODPaymentMode.Text & "',"
            ' Units and term are inserted unquoted as numbers, taken straight from the combo text.
            strInsertDataSQL(1) = strInsertDataSQL(1) + cmbPODNoOfUnits.Text & ","
            strInsertDataSQL(1) = strInsertDataSQL(1) + cmbPODTermofIllustration.Text & ","
            strInsertDataSQL(1) += dFinalPremium & ","
            strInsertDataSQL(1) += dServiceTax & ","
            strInsertDataSQL(1) += dEduCess & ","
            strInsertDataSQL(1) += dPremiumArrear & ","
            strInsertDataSQL(1) += dSTEduCessArrear & ","
            strInsertDataSQL(1) += dInterestAmount & ","
            strInsertDataSQL(1) += dTotalModalPremium & ","
            strInsertDataSQL(1) += dTotalFirstPremium & ",'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & cmbPODECSCity.Text & "',"
            ' Each family member contributes a checkbox flag followed by name, gender, a # date
            ' literal and an age, in the same order as the MA_* columns.
            strInsertDataSQL(1) += bchkSpouse & ",'"
            strInsertDataSQL(1) += SqlQuote(strFirstNameMA) & " ','"
            strInsertDataSQL(1) += strGenderMA & "',#"
            strInsertDataSQL(1) += dtDOBMA.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "#,"
            strInsertDataSQL(1) += intAgeMA & ","

            strInsertDataSQL(1) += bchkChild1 & ",'"
            strInsertDataSQL(1) += SqlQuote(strChild1Name) & "','"
            strInsertDataSQL(1) += strChild1Gender & "',#"
            strInsertDataSQL(1) += dtChild1DOB.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "#,"
            strInsertDataSQL(1) += intChild1Age & ","

            strInsertDataSQL(1) += bchkChild2 & ",'"
            strInsertDataSQL(1) += SqlQuote(strChild2Name) & "','"
            strInsertDataSQL(1) += strChild2Gender & "',#"
            strInsertDataSQL(1) += dtChild2DOB.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "#,"
            strInsertDataSQL(1) += intChild2Age & ","

            strInsertDataSQL(1) += bchkChild3 & ",'"
            strInsertDataSQL(1) += SqlQuote(strChild3Name) & "','"
            strInsertDataSQL(1) += strChild3Gender & "',#"
            strInsertDataSQL(1) += dtChild3DOB.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "#,"
            strInsertDataSQL(1) += intChild3Age & ",'"
            ' strSilveGold fills MA_GOLDSILVER, strDOCI fills POLICY_COMMENCE_DATE, and the text
            ' of chkMAServicing.Checked fills the last column, MA_ZONE.
            strInsertDataSQL(1) += strSilveGold & "',#"
            strInsertDataSQL(1) += strDOCI & "#,'"
            strInsertDataSQL(1) += chkMAServicing.Checked & "')"
        ElseIf QPEorPQS = "PQS" Then
            ' The VALUES part of this statement is finished in two steps. The next statement runs
            ' up to ECSCITY_UI, and the block that follows appends ADDRESS_PROOF through MA_ZONE.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PROD_NAME," & _
            "PRODUCT_CODE, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, PRODUCTTYPE, POLICY_COMMENCE_DATE, BASEPREMIUM, SERVICETAX, EDUCESS," & _
            "PREMIUM_AMT, PREMIUMARREAR, STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM,COLLECTEDPRODUCTFPD,MODEOFPAYMENTFPD,ECSCITY_UI," & _
            "ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP,MA_SPOUSE,MA_SPOUSENAME,MA_SPOUSEGENDER,MA_SPOUSEDOB,MA_SPOUSEAGE,MA_CHILD1,MA_CHILD1NAME,MA_CHILD1GENDER,MA_CHILD1DOB,MA_CHILD1AGE,MA_CHILD2,MA_CHILD2NAME,MA_CHILD2GENDER,MA_CHILD2DOB,MA_CHILD2AGE,MA_CHILD3,MA_CHILD3NAME,MA_CHILD3GENDER,MA_CHILD3DOB,MA_CHILD3AGE,MA_GOLDSILVER,MA_ZONE)"

            ' state is written as 1 and PRODUCTTYPE as an empty string. Int32.Parse throws if the
            ' units text is not an integer. ECSCITY_UI is filled only for Monthly-ECS and is
            ' otherwise empty.
            strInsertDataSQL(1) += "values(" & 1 & ",'" & SqlQuote(AppNo) & "'," & ProdSeq & ",'" & SqlQuote(AppNo) & "','" & StrProductName & "','" & strProductCode & "','" & cmbPODPaymentMode.Text & "'," & Int32.Parse(cmbPODNoOfUnits.Text) & "," & cmbPODTermofIllustration.Text & ",'" & "" & "',#" & strDOCI & "#," & dFinalPremium & "," & dServiceTax & "," & dEduCess & "," & dTotalModalPremium & "," & dPremiumArrear & "," & dSTEduCessArrear & "," & dInterestAmount & "," & dTotalFirstPremium & ",'" & TotalFPD & "','" & PayModeFPD & "','" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "") & "'"
        End If
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & AddressPhotoProof & "','"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IdentityProof & "','" & PinCode & "','" & MicrCode & "','"
            ' Document flags are stored as the words "Submitted" or "Not Submitted".
            If IsHtWtSubmitted Then
                strInsertDataSQL(1) += "Submitted','"
            Else
                strInsertDataSQL(1) += "Not Submitted','"
            End If
            strInsertDataSQL(1) = strInsertDataSQL(1) & IncomeProof & "','"
            If IsSignedBI = True Then
                strInsertDataSQL(1) += "Submitted','"
            Else
                strInsertDataSQL(1) += "Not Submitted','"
            End If
            If IsNomPropAppointee = True Then
                ' The literal closes without a quote because the next value, the spouse flag, is
                ' inserted unquoted.
                strInsertDataSQL(1) += "Submitted',"
            Else
                strInsertDataSQL(1) += "Not Submitted',"
            End If

            strInsertDataSQL(1) += bchkSpouse & ",'"
            strInsertDataSQL(1) += SqlQuote(strFirstNameMA) & " ','"
            strInsertDataSQL(1) += strGenderMA & "',#"
            strInsertDataSQL(1) += dtDOBMA.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "#,"
            strInsertDataSQL(1) += intAgeMA & ","

            strInsertDataSQL(1) += bchkChild1 & ",'"
            strInsertDataSQL(1) += SqlQuote(strChild1Name) & "','"
            strInsertDataSQL(1) += strChild1Gender & "',#"
            strInsertDataSQL(1) += dtChild1DOB.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "#,"
            strInsertDataSQL(1) += intChild1Age & ","

            strInsertDataSQL(1) += bchkChild2 & ",'"
            strInsertDataSQL(1) += SqlQuote(strChild2Name) & "','"
            strInsertDataSQL(1) += strChild2Gender & "',#"
            strInsertDataSQL(1) += dtChild2DOB.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "#,"
            strInsertDataSQL(1) += intChild2Age & ","

            strInsertDataSQL(1) += bchkChild3 & ",'"
            strInsertDataSQL(1) += SqlQuote(strChild3Name) & "','"
            strInsertDataSQL(1) += strChild3Gender & "',#"
            strInsertDataSQL(1) += dtChild3DOB.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "#,"
            strInsertDataSQL(1) += intChild3Age & ",'"
            ' Unlike the QPE statement, the commence date is not repeated here, because it was
            ' already placed after PRODUCTTYPE.
            strInsertDataSQL(1) += strSilveGold & "','"
            strInsertDataSQL(1) += chkMAServicing.Checked & "')"
        End If

        DsXml = New DataSet()
        ' In QPE mode DsXml refers to the shared dsQPE itself, so the Dispose at the end of this
        ' method is applied to that object.
        If QPEorPQS = "QPE" Then
            DsXml = dsQPE
        Else
            ReadMode = DsXml.ReadXml(strFilePath)
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' Needs a finalApplicationDecision table with at least one row. Row 0 supplies the
            ' rule name, decision, comment and requirement for the whole application.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & SqlQuote(DsXml.Tables("finalApplicationDecision").Rows(0)("ruleName")) & "', Decision = '" & SqlQuote(DsXml.Tables("finalApplicationDecision").Rows(0)("decision")) & "', Comment ='" & SqlQuote(DsXml.Tables("finalApplicationDecision").Rows(0)("comment")) & "', Requirement = '" & SqlQuote(DsXml.Tables("finalApplicationDecision").Rows(0)("requirement")) & "' Where APPLICATION_FORM_NO = '" & SqlQuote(AppNo) & "'"
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""

        ElseIf QPEorPQS = "PQS" Then
            ' Only one proof is recorded, with precedence PAN, then Form 60, then the NRI
            ' declaration. The checkbox's caption text is stored, or an empty string when none is
            ' set.
            If IsPan = True Then
                strPanMA = ChkPan.Text
            ElseIf IsForm60 = True Then
                strPanMA = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                strPanMA = ChkNRI.Text
            Else
                strPanMA = ""
            End If
            ' Besides copying the product's decision, this replaces APPLICATION_NUMBER, which was
            ' inserted as AppNo, with the applicationNumber from the matching products row.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & strPanMA & "',RuleName = '" & SqlQuote(DsXml.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName")) & "', Decision = '" & SqlQuote(DsXml.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision")) & "', Comment ='" & SqlQuote(DsXml.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment")) & "', Requirement = '" & SqlQuote(DsXml.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement")) & "', APPLICATION_NUMBER='" & SqlQuote(DsXml.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "' Where APPLICATION_FORM_NO = '" & SqlQuote(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' The statements run in array order, so both inserts come before the two updates that
        ' depend on their rows. In QPE mode slots 2 and 3 are empty strings.
        objDB.ExecuteNonSql(strInsertDataSQL)
        ' Dim with upper bound 1 makes two slots, and only slot 0 is assigned.
        Dim strInsertBRE(1) As String
        ' Every ruleDecisions row is visited. In QPE mode the loop body does nothing, so no BRE
        ' rows are written.
        For intRuleDecisions = 0 To DsXml.Tables("ruleDecisions").Rows.Count - 1

            If QPEorPQS = "QPE" Then

            ElseIf QPEorPQS = "PQS" Then
                ' products_Id links each rule decision to its products row by 0-based position.
                ' For example, ProdSeq 1 keeps rows with products_Id 0. Rows for other products
                ' leave the statement empty, but ExecuteNonSql is still called once per row.
                If DsXml.Tables("ruleDecisions").Rows(intRuleDecisions)("products_Id") = ProdSeq - 1 Then
                    strInsertBRE(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlQuote(DsXml.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "','" & SqlQuote(DsXml.Tables("ruleDecisions").Rows(intRuleDecisions)("ruleName")) & "','" & SqlQuote(DsXml.Tables("ruleDecisions").Rows(intRuleDecisions)("decision")) & "','" & SqlQuote(DsXml.Tables("ruleDecisions").Rows(intRuleDecisions)("comment")) & "','" & SqlQuote(DsXml.Tables("ruleDecisions").Rows(intRuleDecisions)("requirement")) & "')"
                Else
                    strInsertBRE(0) = ""
                End If
                objDB.ExecuteNonSql(strInsertBRE)
            End If
        Next


        Dim strTFP(1) As String
        If QPEorPQS = "QPE" Then

        ElseIf QPEorPQS = "PQS" Then
            ' Adds a fixed ACCEPTED row with an empty rule name and the comment "Total First
            ' Premium". The product's productFPD goes in the requirement column.
            strTFP(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlQuote(DsXml.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "','','ACCEPTED','Total First Premium','" & DsXml.Tables("products").Rows(ProdSeq - 1)("productFPD") & "')"
            objDB.ExecuteNonSql(strTFP)
        End If

        ' Runs in both modes, so the dataset in use must contain a products row at ProdSeq - 1
        ' even for QPE.
        SetSummaryFPD(DsXml.Tables("products").Rows(ProdSeq - 1)("productFPD"), AppNo)

        DsXml.Dispose()
    End Sub
End Class
