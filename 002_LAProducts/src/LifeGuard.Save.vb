Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class LifeGuard
    Inherits Product

    ''' <summary>
    ''' Writes one product's applicant, premium and rule-decision data to the database. In QPE mode
    ''' it uses the QPE tables with form number 1 and takes its data from dsQPE. In PQS mode it uses
    ''' the PQS tables keyed by AppNo and reads its data from the XML file at strFilePath.
    ''' Statements are staged in the shared arrays strDeleteExitingData and strInsertDataSQL and
    ''' passed to objDB.ExecuteNonSql: slot 0 holds the customer row, slot 1 the product row, and
    ''' slots 2 and 3 the PQS decision updates on those rows. For PQS, ProdSeq 1 clears the
    ''' application's earlier rows and writes the customer row, while later sequences add only
    ''' product-level rows. PQS calls also write per-rule rows and a first premium row to
    ''' PQS_BRE_DETAILS, and every call ends by passing the product's first premium to
    ''' SetSummaryFPD.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)


        'Variables for Customer_Details Table
        Dim DataSet As New DataSet

        'Variables for Product_Details Table
        Dim dNSAPCharges As Double
        Dim dFinalPremium As Double
        Dim dTotalFirstPremium As Double

        ' The distance market flag is stored as the text Yes or No in the DISTANCEMARKET column of
        ' both customer tables.
        Dim distFactorForPrem As Boolean = DistanceMarket
        Dim sDistanceMarket As String
        If distFactorForPrem = True Then
            sDistanceMarket = "Yes"
        Else
            sDistanceMarket = "No"
        End If

        ' Only the exact text QPE uses the in-memory dsQPE, and any other mode loads the XML file.
        ' The dataset in use must hold the applicant and products tables read below in both modes.
        If QPEorPQS = "QPE" Then
            DataSet = dsQPE
        Else
            DataSet.ReadXml(strFilePath)
        End If


        'If QPEorPQS are equal to PQS then remove application data for that Application and Insert again.
        If QPEorPQS = "PQS" Then
            ' Only the first product of an application clears earlier rows. A resaved application
            ' starts fresh, and later products of the same save add to what sequence 1 wrote.
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                ' BRE rows are matched on the last AppNo.Length characters of APPLICATION_NO,
                ' because they are stored under the product's application number. For example,
                ' AppNo A123 matches any APPLICATION_NO ending in A123.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & Replace(AppNo, "'", "''") & "'"

                'Execute sql query to delete data of applications with application no. AppNo
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        'Insert Data in Customer_Details table.
        If QPEorPQS = "QPE" Then
            ' The QPE row always uses form number 1 and has no application date. STAFF becomes Yes
            ' or No, and ProposerNRI takes the NoServiceTax flag. DOB is written as an MM/dd/yyyy
            ' literal between # signs using the invariant culture, so the text does not depend on
            ' regional settings.
            If Staff Then
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS " & _
                "(APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & _
                "values('" & 1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & _
                "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & sDistanceMarket & "')"

            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS " & _
                "(APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & _
                "values('" & 1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & _
                "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & sDistanceMarket & "')"
            End If

        ElseIf QPEorPQS = "PQS" Then

            ' The customer row is written only for sequence 1. Later products leave slot 0 empty
            ' and rely on the row from the first call, which slot 2 updates.
            If ProdSeq = 1 Then
                If Staff Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS " & _
                    "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & _
                    "values('" & Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & _
                    "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & sDistanceMarket & "')"

                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS " & _
                    "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & _
                    "values('" & Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & _
                    "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & sDistanceMarket & "')"
                End If

            Else
                strInsertDataSQL(0) = ""
            End If

        End If

        ' The commencement date is built from the year, month and day combos with Integer.Parse,
        ' so a non-numeric selection throws here before any product row is built.
        Dim ldtPODPolicyCommencementDate As DateTime = New Date(Integer.Parse(cmbPODPCYear.Text), Integer.Parse(cmbPODPCMonth.Text), Integer.Parse(cmbPODPCDay.Text))

        'If ageProofType is standard then do not consider NSAP charges in premium and add them to loading
        If DataSet.Tables("applicant").Rows(0)("ageProofType") = "Standard" Then
            dNSAPCharges = 0.0
            dFinalPremium = Me.dFinalPremium
            dTotalFirstPremium = dTotalFirstPremWOXRT
        Else
            dNSAPCharges = Me.dNSAPCharges
            dFinalPremium = (Me.dFinalPremium + Me.dNSAPCharges)
            dTotalFirstPremium = dTotalFirstPremXRT
        End If

        'Insert Data in Product_Details table.
        If QPEorPQS = "QPE" Then

            ' The QPE product row uses form number 1 and application number APP1. The sum assured,
            ' term and rider cover texts go in unquoted, so they must hold numeric text for the
            ' statement to parse. The values list stays open until it is closed further down.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS " & _
            "(APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT," & _
            " PRODUCTTYPE, BASEPLANSUMASSURED, PRODUCTTERM, POLICY_COMMENCE_DATE, T_AMOUNTOFCOVER," & _
            " ADBR_SA, BASEPREMIUM, T_ADBR_PREMIUM, T_WOPR_PREMIUM, NONSTDAGEPROOFEXTRA," & _
            " T_PREMIUM_INSTALLMENT, SERVICETAX, EDUCESS, PREMIUMARREAR, STANDEDUCESSARREARS," & _
            " INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI) " & _
            "values('" & 1 & "'," & ProdSeq & ",'" & "APP" & 1 & "','" & strProductCode & "','" & "LifeGuard" & "','" & cmbPODPaymentMode.Text & "','" & cmbPODProductType.Text & _
            "'," & txtPODSumAssured.Text & "," & cmbPODTermofIllustration.Text & ",#" & ldtPODPolicyCommencementDate.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & _
            "#," & txtPODRiderAmountCover1.Text & "," & txtPODRiderAmountCover2.Text & "," & dLifeGuardPremium & "," & _
            dADBRPremium & "," & dWOPRPremium & "," & dNSAPCharges & "," & dFinalPremium & "," & _
            dServiceTax & "," & dEduCess & "," & dPremiumArrear & "," & dSTEduCessArrear & "," & _
            dInterestAmount & "," & dTotalFirstPremium & ",'" & cmbPODECSCity.Text & "'"

        ElseIf QPEorPQS = "PQS" Then
            ' The column list names ten extra columns after ECSCITY_UI, and their values are
            ' appended below. State gets 1, and both the form number and the application number
            ' start as AppNo. The application number is later replaced by the product's own number
            ' in slot 3.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT," & _
             " PRODUCTTYPE, BASEPLANSUMASSURED, PRODUCTTERM, POLICY_COMMENCE_DATE, T_AMOUNTOFCOVER," & _
             " ADBR_SA, BASEPREMIUM, T_ADBR_PREMIUM, T_WOPR_PREMIUM, NONSTDAGEPROOFEXTRA," & _
             " T_PREMIUM_INSTALLMENT, SERVICETAX, EDUCESS, PREMIUMARREAR, STANDEDUCESSARREARS," & _
             " INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD) " & _
             "values(" & 1 & ",'" & Replace(AppNo, "'", "''") & "'," & ProdSeq & ",'" & Replace(AppNo, "'", "''") & "','" & strProductCode & "','" & "LifeGuard" & _
             "','" & cmbPODPaymentMode.Text & "','" & cmbPODProductType.Text & "'," & txtPODSumAssured.Text & "," & cmbPODTermofIllustration.Text & _
             ",#" & ldtPODPolicyCommencementDate.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & txtPODRiderAmountCover1.Text & "," & txtPODRiderAmountCover2.Text & "," & dLifeGuardPremium & "," & _
             dADBRPremium & "," & dWOPRPremium & "," & dNSAPCharges & "," & dFinalPremium & "," & _
             dServiceTax & "," & dEduCess & "," & dPremiumArrear & "," & dSTEduCessArrear & "," & _
             dInterestAmount & "," & dTotalFirstPremium & ",'" & cmbPODECSCity.Text & "'"
        End If

        ' These appends must follow the column order ADDRESS_PROOF through MODEOFPAYMENTFPD. The
        ' three Boolean flags become Submitted or Not Submitted, and TotalFPD goes in unquoted as
        ' a number.
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IdentityProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PinCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & MicrCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IncomeProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PayModeFPD & "'"
        End If

        ' Closes the values list for both modes.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ")"

        'Insert Data in Application_Decision table.
        If QPEorPQS = "QPE" Then

            'Data is inserted after decision is made 

            strInsertDataSQL(2) = ""

        ElseIf QPEorPQS = "PQS" Then

            ' The application decision row is picked by ProdSeq - 1, so products are zero-based in
            ' the decision tables. Appending "" turns a DBNull field into an empty string before
            ' quotes are doubled.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & Replace(DataSet.Tables("finalApplicationDecision").Rows(ProdSeq - 1)("ruleName") & "", "'", "''") & "', " & _
            "Decision = '" & Replace(DataSet.Tables("finalApplicationDecision").Rows(ProdSeq - 1)("decision") & "", "'", "''") & "', " & _
            "Comment ='" & Replace(DataSet.Tables("finalApplicationDecision").Rows(ProdSeq - 1)("comment") & "", "'", "''") & "', " & _
            "Requirement = '" & Replace(DataSet.Tables("finalApplicationDecision").Rows(ProdSeq - 1)("requirement") & "", "'", "''") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "'"

        End If


        'Insert Data in Product_Decision table.
        If QPEorPQS = "QPE" Then

            'Data is inserted after decision is made 
            strInsertDataSQL(3) = ""


        ElseIf QPEorPQS = "PQS" Then
            Dim strPan As String
            ' PAN takes the caption of the first set declaration in the order PAN, Form 60, NRI
            ' declaration. It is empty when none is set.
            If IsPan = True Then
                strPan = ChkPan.Text
            ElseIf IsForm60 = True Then
                strPan = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                strPan = ChkNRI.Text
            Else
                strPan = ""
            End If

            ' Decision fields always come from the first finalProductDecision row, whatever
            ' ProdSeq is. APPLICATION_NUMBER comes from this sequence's products row. The WHERE on
            ' form number and PROD_SEQUENCE limits the update to the row inserted in slot 1.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & strPan & "',RuleName = '" & Replace(DataSet.Tables("finalProductDecision").Rows(0)("ruleName") & "", "'", "''") & "', " & _
            "Decision = '" & Replace(DataSet.Tables("finalProductDecision").Rows(0)("decision") & "", "'", "''") & "', " & _
            "Comment ='" & Replace(DataSet.Tables("finalProductDecision").Rows(0)("comment") & "", "'", "''") & "', " & _
            "Requirement = '" & Replace(DataSet.Tables("finalProductDecision").Rows(0)("requirement") & "", "'", "''") & "', APPLICATION_NUMBER='" & Replace(DataSet.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "", "'", "''") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' The updates in slots 2 and 3 target rows written by slots 0 and 1, so those inserts must
        ' already be in place when the updates run.
        objDB.ExecuteNonSql(strInsertDataSQL)

        'Insert into BRE_DETAIL Table
        Dim sqlBREDetailProd(1) As String
        Dim i As Integer


        ' Each rule decision whose products_Id equals ProdSeq - 1 becomes a PQS_BRE_DETAILS row
        ' under the product's application number. For example, ProdSeq 2 takes the rows with
        ' products_Id 1. Other rows leave the statement empty, and QPE writes nothing here.
        For i = 0 To DataSet.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then

            ElseIf QPEorPQS = "PQS" Then
                If DataSet.Tables("ruleDecisions").Rows(i)("products_Id") = ProdSeq - 1 Then
                    sqlBREDetailProd(0) = "Insert into PQS_BRE_DETAILS Values ('" & Replace(DataSet.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "", "'", "''") & "','" & _
                     Replace(DataSet.Tables("ruleDecisions").Rows(i)("ruleName") & "", "'", "''") & "','" & _
                     Replace(DataSet.Tables("ruleDecisions").Rows(i)("decision") & "", "'", "''") & "','" & _
                     Replace(DataSet.Tables("ruleDecisions").Rows(i)("comment") & "", "'", "''") & "','" & _
                     Replace(DataSet.Tables("ruleDecisions").Rows(i)("requirement") & "", "'", "''") & "')"
                Else
                    sqlBREDetailProd(0) = ""
                End If

                objDB.ExecuteNonSql(sqlBREDetailProd)
            End If
        Next

        Dim sqlEduCessArrear(1) As String
        'Store the EduCess Arrear value into "BRE_DETAILS" table
        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then

            ' Adds one more BRE row for the product. It has an empty rule name, decision ACCEPTED,
            ' the comment Total First Premium, and the product's productFPD as its requirement
            ' value.
            sqlEduCessArrear(0) = "Insert into PQS_BRE_DETAILS Values ('" & Replace(DataSet.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "", "'", "''") & "','','ACCEPTED','Total First Premium','" & _
                  DataSet.Tables("products").Rows(ProdSeq - 1)("productFPD") & "')"

            objDB.ExecuteNonSql(sqlEduCessArrear)

        End If
        ' This runs in both modes, so the dataset in use must have a products row at index ProdSeq
        ' - 1.
        SetSummaryFPD(DataSet.Tables("products").Rows(ProdSeq - 1)("productFPD"), AppNo)

        DataSet.Dispose()

    End Sub

End Class ' Life Guard
