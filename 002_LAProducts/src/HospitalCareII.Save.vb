Partial Public Class HospitalCareII
    Inherits Product

    ''' <summary>
    ''' Saves one product of a proposal by building SQL text in the shared strInsertDataSQL slots (0
    ''' customer row, 1 product row, 2 and 3 decision updates) and running them in one ExecuteNonSql
    ''' call. It then writes the rule decisions and a first-premium row to PQS_BRE_DETAILS and
    ''' passes the product FPD to SetSummaryFPD. QPEorPQS picks the QPE or PQS table family. ProdSeq
    ''' is the product's one-based position, and it selects row ProdSeq - 1 in the decision XML.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)

        Dim ds As DataSet
        Dim i As Integer
        Dim readMode As XmlReadMode
        Dim strDistanceMarket As String

        Dim strLifeAssured, strLifeAssuredGender, strLifeAssuredQuotation, strLifeAssuredQuotationGender As String
        Dim dtLifeAssuredDOB, dtLifeAssuredQuotationDOB As Date
        Dim intLifeAssuredAge, intLifeAssuredQuotationAge As Integer


        ' The flag is stored as the text "Yes" or "No" in the DISTANCEMARKET column of whichever
        ' customer insert is built below.
        If Convert.ToBoolean(DistanceMarket) = True Then
            strDistanceMarket = "Yes"
        Else
            strDistanceMarket = "No"
        End If

        ' The spouse becomes the life assured only when the applicant is strictly younger; equal
        ' ages take the Else branch. Either way the Quotation variables, which fill the MA_SPOUSE
        ' columns below, hold the spouse's values.
        If Age < intSpouseAge Then
            strLifeAssured = strSpouseName
            strLifeAssuredGender = strSpouseGender
            dtLifeAssuredDOB = dtSpouseDOB
            intLifeAssuredAge = intSpouseAge
            strLifeAssuredQuotation = strSpouseName
            strLifeAssuredQuotationGender = strSpouseGender
            dtLifeAssuredQuotationDOB = dtSpouseDOB
            intLifeAssuredQuotationAge = intSpouseAge
        Else
            strLifeAssured = FirstName & " " & LastName
            strLifeAssuredGender = Gender
            dtLifeAssuredDOB = DateOfBirth
            intLifeAssuredAge = Age
            strLifeAssuredQuotation = strSpouseName
            strLifeAssuredQuotationGender = strSpouseGender
            dtLifeAssuredQuotationDOB = dtSpouseDOB
            intLifeAssuredQuotationAge = intSpouseAge
        End If

        ' Only the first product of a PQS save clears earlier rows for this form number, so a
        ' resave replaces the old data while later products add to the rows written by the first.
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & SqlText(AppNo) & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & SqlText(AppNo) & "'"
                ' BRE rows are matched on the last AppNo.Length characters of APPLICATION_NO; for
                ' example a form number of length 4 compares the rightmost 4 characters, so
                ' application numbers ending in that form number are removed.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & SqlText(AppNo) & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        If QPEorPQS = "QPE" Then
            ' The Staff and non-staff statements differ only in the STAFF value, "Yes" or "No".
            ' The QPE customer row always uses the form number '1', and ProposerNRI is filled from
            ' NoServiceTax.
            If CBool(Staff) = True Then
                'Change as per New Requirement On 14th Dec 2009
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & Replace(FirstName & "", "'", "''") & "','" & Replace(LastName & "", "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
            Else
                'Change as per New Requirement On 14th Dec 2009
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & Replace(FirstName & "", "'", "''") & "','" & Replace(LastName & "", "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            ' The PQS customer row is inserted only for the first product. The birth date goes
            ' into an Access #MM/dd/yyyy# literal, and the escaped slash keeps "/" whatever the
            ' machine's date separator is.
            If ProdSeq = 1 Then
                If CBool(Staff) = True Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & SqlText(AppNo) & "','" & DateTime.Today & "','" & Replace(FirstName & "", "'", "''") & "','" & Replace(LastName & "", "'", "''") & "',#" & Format(DateOfBirth, "MM\/dd\/yyyy") & "#,'" & SqlText(Gender) & "'," & Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
                    'Change as per New Requirement On 14th Dec 2009
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & SqlText(AppNo) & "','" & DateTime.Today & "','" & Replace(FirstName & "", "'", "''") & "','" & Replace(LastName & "", "'", "''") & "',#" & Format(DateOfBirth, "MM\/dd\/yyyy") & "#,'" & SqlText(Gender) & "'," & Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
                    'Change as per New Requirement On 14th Dec 2009
                End If
            Else
                ' Later products write no customer row, so slot 0 is blanked and the row from the
                ' first call is not inserted twice.
                strInsertDataSQL(0) = ""
            End If
        End If

        If QPEorPQS = "QPE" Then
            ' The column list is built in pieces, and the value list from the "values" line on
            ' must give the columns in exactly this order, because the values are matched by
            ' position.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS ( "

            strInsertDataSQL(1) = strInsertDataSQL(1) + " APPLICATION_FORM_NO,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + " PROD_SEQUENCE, "
            strInsertDataSQL(1) = strInsertDataSQL(1) + "APPLICATION_NUMBER, "
            strInsertDataSQL(1) = strInsertDataSQL(1) + "PROD_NAME,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "PRODUCT_CODE,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "MODEOFPAYMENT,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "TOTALRIDERPREMIUM, "
            strInsertDataSQL(1) = strInsertDataSQL(1) + "PRODUCTTERM, "

            strInsertDataSQL(1) = strInsertDataSQL(1) + "BASEPREMIUM, "
            strInsertDataSQL(1) = strInsertDataSQL(1) + "SERVICETAX, "
            strInsertDataSQL(1) = strInsertDataSQL(1) + "EDUCESS, "

            'Added As per New PQS Requirement
            strInsertDataSQL(1) = strInsertDataSQL(1) + "PREMIUMARREAR, "
            strInsertDataSQL(1) = strInsertDataSQL(1) + "STANDEDUCESSARREARS, "

            strInsertDataSQL(1) = strInsertDataSQL(1) + "INTERESTAMOUNT, "
            strInsertDataSQL(1) = strInsertDataSQL(1) + "PREMIUM_AMT, "
            strInsertDataSQL(1) = strInsertDataSQL(1) + "TOTAL_FIRST_PREMIUM,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "ECSCITY_NAME,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "MA_SPOUSE,"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "MA_SPOUSENAME," + vbTab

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
            strInsertDataSQL(1) = strInsertDataSQL(1) + "MA_ZONE,InstitutionalSales)"

            strInsertDataSQL(1) = strInsertDataSQL(1) + "values"
            ' QPE rows use the fixed form number '1' and the application number "APP1"; ProdSeq is
            ' written unquoted as a number.
            strInsertDataSQL(1) = strInsertDataSQL(1) + "('" & 1 & "'," & ProdSeq & ",'" & "APP" & 1 & "','" & SqlText(strProductName) & "','" & SqlText(strProductCode) & "','" & SqlText(cmbPODPaymentMode.Text) & "',"
            strInsertDataSQL(1) = strInsertDataSQL(1) & dFinalADHBPremium & ","
            ' The term combo's text goes in without quotes, so it has to be numeric text for the
            ' statement to parse.
            strInsertDataSQL(1) = strInsertDataSQL(1) & cmbPODTermofIllustration.Text & ","
            strInsertDataSQL(1) = strInsertDataSQL(1) & dFinalPremium & ","
            strInsertDataSQL(1) = strInsertDataSQL(1) & dServiceTax & ","
            strInsertDataSQL(1) = strInsertDataSQL(1) & dEduCess & ","

            'Added As per New PQS Requirement
            strInsertDataSQL(1) = strInsertDataSQL(1) & dPremiumArrear & ","
            strInsertDataSQL(1) = strInsertDataSQL(1) & dSTEduCessArrear & ","

            strInsertDataSQL(1) = strInsertDataSQL(1) & dInterestAmount & ","
            strInsertDataSQL(1) = strInsertDataSQL(1) & dTotalModalPremium & ","
            strInsertDataSQL(1) = strInsertDataSQL(1) + (dTotalFirstPremium & ",'")
            strInsertDataSQL(1) = strInsertDataSQL(1) + SqlText(cmbPODECSCity.Text) + "',"
            strInsertDataSQL(1) = strInsertDataSQL(1) & bchkSpouse & ",'"

            ' The spouse columns take the Quotation values chosen above, and the name is written
            ' with a single space appended.
            strInsertDataSQL(1) = strInsertDataSQL(1) + Replace(strLifeAssuredQuotation, "'", "''") & " " & "','"
            strInsertDataSQL(1) = strInsertDataSQL(1) + SqlText(strLifeAssuredQuotationGender) + "',#"
            strInsertDataSQL(1) = strInsertDataSQL(1) & dtLifeAssuredQuotationDOB.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,"
            strInsertDataSQL(1) = strInsertDataSQL(1) & intLifeAssuredQuotationAge & ","
            strInsertDataSQL(1) = strInsertDataSQL(1) & bchkChild1 & ",'"

            strInsertDataSQL(1) = strInsertDataSQL(1) + Replace(strChild1Name, "'", "''") + "','"
            strInsertDataSQL(1) = strInsertDataSQL(1) + SqlText(strChild1Gender) + "',#"
            strInsertDataSQL(1) = strInsertDataSQL(1) & dtChild1DOB.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,"
            strInsertDataSQL(1) = strInsertDataSQL(1) & intChild1Age & ","
            strInsertDataSQL(1) = strInsertDataSQL(1) & bchkChild2 & ",'"

            strInsertDataSQL(1) = strInsertDataSQL(1) + Replace(strChild2Name, "'", "''") + "','"
            strInsertDataSQL(1) = strInsertDataSQL(1) + SqlText(strChild2Gender) + "',#"
            strInsertDataSQL(1) = strInsertDataSQL(1) & dtChild2DOB.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,"
            strInsertDataSQL(1) = strInsertDataSQL(1) & intChild2Age & ","
            strInsertDataSQL(1) = strInsertDataSQL(1) & bchkChild3 & ",'"

            strInsertDataSQL(1) = strInsertDataSQL(1) + Replace(strChild3Name, "'", "''") + "','"
            strInsertDataSQL(1) = strInsertDataSQL(1) + SqlText(strChild3Gender) + "',#"
            strInsertDataSQL(1) = strInsertDataSQL(1) & dtChild3DOB.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,"
            strInsertDataSQL(1) = strInsertDataSQL(1) & intChild3Age & ",'"
            strInsertDataSQL(1) = strInsertDataSQL(1) + SqlText(strPlan) & "','"
            strInsertDataSQL(1) = strInsertDataSQL(1) + SqlText(strADHB) & "','"
            ' InstitutionalSales records the combo text only while the combo is enabled; otherwise
            ' it stores "No".
            strInsertDataSQL(1) = strInsertDataSQL(1) + (SqlText(IIf(cmbPODInstitutionalSales.Enabled, cmbPODInstitutionalSales.Text, "No")) & "')")


        ElseIf QPEorPQS = "PQS" Then

            ' The PQS statement is left open after ECSCITY_UI and the block below finishes it, so
            ' the values appended there must follow the remaining columns from ADDRESS_PROOF
            ' onward. The state column is 1, PRODUCTTYPE is empty, and the ECS city is stored only
            ' when the payment mode text is exactly "Monthly-ECS".
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PROD_NAME,PRODUCT_CODE, MODEOFPAYMENT, PRODUCTTERM, PRODUCTTYPE, TOTALRIDERPREMIUM, BASEPREMIUM, SERVICETAX, EDUCESS,PREMIUM_AMT, PREMIUMARREAR, STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM,COLLECTEDPRODUCTFPD,MODEOFPAYMENTFPD,ECSCITY_UI,ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP,MA_SPOUSE,MA_SPOUSENAME,MA_SPOUSEGENDER,MA_SPOUSEDOB,MA_SPOUSEAGE,MA_CHILD1,MA_CHILD1NAME,MA_CHILD1GENDER,MA_CHILD1DOB,MA_CHILD1AGE,MA_CHILD2,MA_CHILD2NAME,MA_CHILD2GENDER,MA_CHILD2DOB,MA_CHILD2AGE,MA_CHILD3,MA_CHILD3NAME,MA_CHILD3GENDER,MA_CHILD3DOB,MA_CHILD3AGE,MA_GOLDSILVER,MA_ZONE,InstitutionalSales,NRI)"
            strInsertDataSQL(1) = strInsertDataSQL(1) + "values(" & 1 & ",'" & SqlText(AppNo) & "'," & ProdSeq & ",'" & SqlText(AppNo) & "','" & SqlText(StrProductName) & "','" & SqlText(strProductCode) & "','" & SqlText(cmbPODPaymentMode.Text) & "'," & cmbPODTermofIllustration.Text & ",'" & "" & "'," & dFinalADHBPremium & "," & dFinalPremium & "," & dServiceTax & "," & dEduCess & "," & dTotalModalPremium & "," & dPremiumArrear & "," & dSTEduCessArrear & "," & dInterestAmount & "," & dTotalFirstPremium & ",'" & SqlText(TotalFPD) & "','" & SqlText(PayModeFPD) & "','" & SqlText(IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")) & "'"
        End If

        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) + ",'" & SqlText(AddressPhotoProof) & "','"
            strInsertDataSQL(1) = strInsertDataSQL(1) & SqlText(IdentityProof) & "','" & SqlText(PinCode) & "','" & SqlText(MicrCode) & "','"
            ' The "Submitted" and "Not Submitted" texts written for HT_WT, EBI_PROOF and NOM_AP
            ' are the values LoadDataonProduct compares against to restore IsHtWtSubmitted,
            ' IsSignedBI and IsNomPropAppointee.
            If CBool(IsHtWtSubmitted) = True Then
                strInsertDataSQL(1) = strInsertDataSQL(1) + "Submitted" + "','"
            Else
                strInsertDataSQL(1) = strInsertDataSQL(1) + "Not Submitted" + "','"
            End If
            strInsertDataSQL(1) = strInsertDataSQL(1) & SqlText(IncomeProof) & "','"
            If IsSignedBI = True Then
                strInsertDataSQL(1) = strInsertDataSQL(1) + "Submitted" + "','"
            Else
                strInsertDataSQL(1) = strInsertDataSQL(1) + "Not Submitted" + "','"
            End If
            If IsNomPropAppointee = True Then
                ' NOM_AP is the last quoted value before the numeric MA_SPOUSE flag, so this piece
                ' closes with "'," and not "','".
                strInsertDataSQL(1) = strInsertDataSQL(1) + "Submitted" + "',"
            Else
                strInsertDataSQL(1) = strInsertDataSQL(1) + "Not Submitted" + "',"
            End If

            strInsertDataSQL(1) = strInsertDataSQL(1) & bchkSpouse & ",'"

            strInsertDataSQL(1) = strInsertDataSQL(1) + Replace(strLifeAssuredQuotation, "'", "''") & " " & "','"
            strInsertDataSQL(1) = strInsertDataSQL(1) + SqlText(strLifeAssuredQuotationGender) + "',#"
            strInsertDataSQL(1) = strInsertDataSQL(1) & dtLifeAssuredQuotationDOB.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,"
            strInsertDataSQL(1) = strInsertDataSQL(1) & intLifeAssuredQuotationAge & ","
            strInsertDataSQL(1) = strInsertDataSQL(1) & bchkChild1 & ",'"

            strInsertDataSQL(1) = strInsertDataSQL(1) + Replace(strChild1Name, "'", "''") + "','"
            strInsertDataSQL(1) = strInsertDataSQL(1) + SqlText(strChild1Gender) + "',#"
            strInsertDataSQL(1) = strInsertDataSQL(1) & dtChild1DOB.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,"
            strInsertDataSQL(1) = strInsertDataSQL(1) & intChild1Age & ","
            strInsertDataSQL(1) = strInsertDataSQL(1) & bchkChild2 & ",'"

            strInsertDataSQL(1) = strInsertDataSQL(1) + Replace(strChild2Name, "'", "''") + "','"
            strInsertDataSQL(1) = strInsertDataSQL(1) + SqlText(strChild2Gender) + "',#"
            strInsertDataSQL(1) = strInsertDataSQL(1) & dtChild2DOB.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,"
            strInsertDataSQL(1) = strInsertDataSQL(1) & intChild2Age & ","
            strInsertDataSQL(1) = strInsertDataSQL(1) & bchkChild3 & ",'"

            strInsertDataSQL(1) = strInsertDataSQL(1) + Replace(strChild3Name, "'", "''") + "','"
            strInsertDataSQL(1) = strInsertDataSQL(1) + SqlText(strChild3Gender) + "',#"
            strInsertDataSQL(1) = strInsertDataSQL(1) & dtChild3DOB.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,"
            strInsertDataSQL(1) = strInsertDataSQL(1) & intChild3Age & ",'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & SqlText(strPlan) & "','"
            strInsertDataSQL(1) = strInsertDataSQL(1) & SqlText(strADHB) & "','"
            strInsertDataSQL(1) = strInsertDataSQL(1) + (SqlText(IIf(cmbPODInstitutionalSales.Enabled, cmbPODInstitutionalSales.Text, "No")) & "','")

            ' NRI is "Yes" only when IsNRI is exactly the text "true"; any other text, including
            ' "True", gives "No". This piece closes the statement.
            strInsertDataSQL(1) = strInsertDataSQL(1) + (IIf(IsNRI = "true", "Yes", "No") & "')")
        End If

        ds = New DataSet

        'Added As per New PQS Changes on 18th Dec 2008
        If QPEorPQS = "QPE" Then
            ' QPE takes its decision data from dsQPE in memory, while PQS reads the decision XML
            ' from strFilePath. The tables used below (finalApplicationDecision,
            ' finalProductDecision, products, ruleDecisions) must exist in whichever source is
            ' used.
            ds = dsQPE
        Else
            readMode = ds.ReadXml(strFilePath)
        End If


        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""

        ElseIf QPEorPQS = "PQS" Then
            ' The customer row takes its rule name, decision, comment and requirement from row 0
            ' of finalApplicationDecision. This update needs the customer row to exist already,
            ' inserted through slot 0 on the first product or by an earlier call.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & SqlText(ds.Tables("finalApplicationDecision").Rows(0).Item("ruleName")) & "', Decision = '" & SqlText(ds.Tables("finalApplicationDecision").Rows(0).Item("decision")) & "', Comment ='" & SqlText(ds.Tables("finalApplicationDecision").Rows(0).Item("comment")) & "', Requirement = '" & SqlText(ds.Tables("finalApplicationDecision").Rows(0).Item("requirement")) & "' Where APPLICATION_FORM_NO = '" & SqlText(AppNo) & "'"
        End If


        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""

        ElseIf QPEorPQS = "PQS" Then
            Dim strPanProof As String

            ' The PAN choice follows the same priority as WriteApplicantData: PAN, then Form
            ' 60/61, then the NRI declaration. The checkbox caption is stored, and
            ' LoadDataonProduct only restores a flag if the trimmed, upper-cased caption matches
            ' its expected text.
            If IsPan = True Then
                strPanProof = ChkPan.Text
            ElseIf IsForm60 = True Then
                strPanProof = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                strPanProof = ChkNRI.Text
            Else
                strPanProof = ""
            End If


            ' The decision and products rows are indexed as ProdSeq - 1; for example ProdSeq 2
            ' reads row 1. APPLICATION_NUMBER, first inserted as AppNo, is replaced with the
            ' products row's applicationNumber. The row is found by form number plus
            ' PROD_SEQUENCE.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" + SqlText(strPanProof) + "',RuleName = '" & SqlText(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName")) & "', Decision = '" & SqlText(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision")) & "', Comment ='" & SqlText(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment")) & "', Requirement = '" & SqlText(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement")) & "', APPLICATION_NUMBER='" & SqlText(ds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "' Where APPLICATION_FORM_NO = '" & SqlText(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
        End If


        ' All four slots run in one call. For QPE, slots 2 and 3 are empty strings.
        objDB.ExecuteNonSql(strInsertDataSQL)

        ' Only element 0 is filled, once for each rule decision row.
        Dim DRow(1) As String

        For i = 0 To (ds.Tables("ruleDecisions").Rows.Count - 1)
            If QPEorPQS = "QPE" Then

            ElseIf QPEorPQS = "PQS" Then
                ' products_Id is compared with the zero-based product index, so ProdSeq 1 keeps
                ' the rules whose products_Id is 0. Rules that belong to other products run as an
                ' empty string, so no row is inserted for them.
                If ds.Tables("ruleDecisions").Rows(i).Item("products_Id") = ProdSeq - 1 Then
                    ' Each matching rule becomes a PQS_BRE_DETAILS row keyed by the product's
                    ' applicationNumber, which is the same key the ProdSeq 1 delete matches on its
                    ' trailing characters.
                    DRow(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlText(ds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','" & SqlText(ds.Tables("ruleDecisions").Rows(i).Item("ruleName")) & "','" & SqlText(ds.Tables("ruleDecisions").Rows(i).Item("decision")) & "','" & SqlText(ds.Tables("ruleDecisions").Rows(i).Item("comment")) & "','" & SqlText(ds.Tables("ruleDecisions").Rows(i).Item("requirement")) & "')"
                Else
                    DRow(0) = ""
                End If

                objDB.ExecuteNonSql(DRow)
            End If
        Next i

        'Code To Save FPD As per New PQS Changes on 18th Dec 2008


        Dim strARSaveQuery(1) As String
        If QPEorPQS = "QPE" Then

        ElseIf QPEorPQS = "PQS" Then

            ' One extra BRE row is added per product, with an empty rule name, the decision
            ' ACCEPTED, the comment "Total First Premium" and the product's productFPD in the
            ' requirement column.
            strARSaveQuery(0) = "Insert into PQS_BRE_DETAILS" &
                            " Values ('" & SqlText(ds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','','ACCEPTED','Total First Premium','" & SqlText(ds.Tables("products").Rows(ProdSeq - 1).Item("productFPD")) & "')"


            objDB.ExecuteNonSql(strARSaveQuery)
        End If

        ' This runs for both QPE and PQS, and it needs products row ProdSeq - 1 in the source
        ' data.
        SetSummaryFPD(ds.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)

        ds.Dispose()

    End Sub

End Class
