' Saves a Crorepati Solution applicant and product in one of two modes. "QPE" uses the in-memory
' dsQPE, and any other mode reads the applicant DataSet from the XML file at strFilePath. In "PQS"
' mode, InsertApplicantData first recalculates premiums and clears earlier rows, then fills the
' shared strInsertDataSQL array with a customer insert, a product insert and two decision updates,
' and runs them together. It then writes per-product rule decisions and a first-premium row to
' PQS_BRE_DETAILS and passes the product's first premium to SetSummaryFPD. SQL is built as
' Access/Jet text, with dates in #MM/dd/yyyy# and quotes doubled by SqlText.
Imports System.Data.OleDb
Imports System.String
Imports System.Data.SqlClient


Partial Public Class CrorepatiSolution
    Inherits Product

#Region "Enter applicant data in Database"

    ''' <summary>
    ''' ProdSeq is 1-based: rows of the products and finalProductDecision tables are read at index
    ''' ProdSeq - 1, so ProdSeq 2 uses row 1.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Int32 = 1)
        Dim dsInsertData As New DataSet
        Dim iRowIndex As Integer
        Dim bytesRead As XmlReadMode
        Dim DateToInsert As Date
        Dim sFinalPremium, sFullPremium, sFPD As Double
        Dim strDistanceMarket As String

        ' DistanceMarket goes through Convert.ToBoolean and is stored as the text "Yes" or "No" in
        ' DISTANCEMARKET.
        If Convert.ToBoolean(DistanceMarket) = True Then
            strDistanceMarket = "Yes"
        Else
            strDistanceMarket = "No"
        End If

        ' Only "QPE" reuses dsQPE; every other value of QPEorPQS loads a fresh DataSet from the
        ' XML file.
        If QPEorPQS = "QPE" Then
            dsInsertData = dsQPE
        Else
            bytesRead = dsInsertData.ReadXml(strFilePath)
        End If

        ' CalcPrem is called before any statement is built, and the product insert later reads the
        ' premium fields.
        If QPEorPQS = "PQS" Then
            CalcPrem()

            ' Only the first product sequence deletes the application's old rows, so saving later
            ' sequences does not wipe rows written for earlier ones. The BRE key wraps AppNo, so
            ' AppNo 12345 deletes rows where APPLICATION_NO is CM12345AJ0101.
            If ProdSeq = 1 Then

                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & SqlText(AppNo) & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & SqlText(AppNo) & "'"
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where [APPLICATION_NO]='CM" & SqlText(AppNo) & "AJ0101'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If

        End If

        If QPEorPQS = "QPE" Then
            If CBool(Staff) = True Then
                ' The QPE row uses the literal application number 1, not AppNo, and Staff only
                ' decides whether STAFF is 'Yes' or 'No'. DOB is formatted with InvariantCulture
                ' so the #...# literal is month-first whatever the machine culture.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF," _
                                       & "MARITAL_STATUS,STAFF,DISTANCEMARKET) values('" & 1 & "','" & Date.Today & "','" & Convert.ToString(FirstName).Replace("'", "''") & "','" & Convert.ToString(LastName).Replace("'", "''") & "',#" & _
                                       CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','Yes','" & strDistanceMarket & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF," _
                                       & "MARITAL_STATUS,STAFF,DISTANCEMARKET) values('" & 1 & "','" & Date.Today & "','" & Convert.ToString(FirstName).Replace("'", "''") & "','" & Convert.ToString(LastName).Replace("'", "''") & "',#" & _
                                       CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','No','" & strDistanceMarket & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                If CBool(Staff) = True Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF," _
                                           & "MARITAL_STATUS,STAFF,DISTANCEMARKET) values('" & SqlText(AppNo) & "','" & Date.Today & "','" & Convert.ToString(FirstName).Replace("'", "''") & "','" & Convert.ToString(LastName).Replace("'", "''") & "',#" & _
                                           CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','Yes','" & strDistanceMarket & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF," _
                                           & "MARITAL_STATUS,STAFF,DISTANCEMARKET) values('" & SqlText(AppNo) & "','" & Date.Today & "','" & Convert.ToString(FirstName).Replace("'", "''") & "','" & Convert.ToString(LastName).Replace("'", "''") & "',#" & _
                                           CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','No','" & strDistanceMarket & "')"
                End If
            Else
                ' Later product sequences add no customer row, because the row inserted for
                ' sequence 1 is reused.
                strInsertDataSQL(0) = ""
            End If
        End If
        '****Change for Finance Call DOB not to be taken into consideration
        Dim strComp(4) As String
        strComp(0) = Now.Month.ToString
        strComp(1) = "/"
        strComp(2) = Now.Day.ToString
        strComp(3) = "/"
        strComp(4) = Now.Year.ToString

        ' DateToInsert keeps only today's date with no time part, and it becomes
        ' POLICY_COMMENCE_DATE below.
        DateToInsert = New Date(Now.Year, Now.Month, Now.Day)
        '****End
        ''''''Modify Premium to be inserted for Agetype Change
        If dsInsertData.Tables("applicant").Rows(0).Item("ageProofType") = "Standard" Then
            sFinalPremium = 0
            sFullPremium = Math.Round(dFinalPremium)
            sFPD = Math.Round(dTotalFirstPremWOXRT)
        Else
            sFinalPremium = Math.Round(dNSAPCharges)
            sFullPremium = Math.Round(dFinalPremium + dNSAPCharges)
            sFPD = Math.Round(dTotalFirstPremXRT)
        End If

        'changes for OBTERO sales area
        If B_OBTERO_SaleChannel = False Then
            strSalesChannel = cmbSalesChannel.Text
        Else
            strSalesChannel = cmbSalesChannel.Text
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(1) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The values list is deliberately left open and is completed by the appends below, so
            ' the column list and value order must be changed together. Rider columns are written
            ' as zeros, and T_COVERAGETILLAGE is Age plus the term, so age 30 with a 20-year term
            ' gives 50.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, " & _
                                   "MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, T_COVERAGETILLAGE, " & _
                                   "ADBR_SA, ADBR_TERM, T_ADBR_COVERAGE_TILL_AGE, ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE, " & _
                                  "POLICY_COMMENCE_DATE, BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, " & _
                                  "TOTAL_FIRST_PREMIUM, ECSCITY_UI, SALESCHANNEL, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD) " & _
                                   "values('" & SqlText(AppNo) & "'," & ProdSeq & ",'" & SqlText(AppNo) & "','AJ','Crorepati Solution','" & SqlText(cmbPODPaymentMode.Text) & "'," & SUM_Assured & "," & Convert.ToInt32(cmbPODTermofIllustration.Text) & "," & _
                                   SUM_Assured & "," & Convert.ToInt32(cmbPODTermofIllustration.Text) & "," & Age + Convert.ToInt32(cmbPODTermofIllustration.Text) & ",0,0,0,0,0," & 0 & "," & 0 & "," & 0 & "," & 0 & ",#" & _
                                   DateToInsert.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & dSNPPremDouble & "," & dADBRPremDouble & "," & dABRPremDouble & "," & dCIRPremDouble & "," & sFinalPremium & "," & sFullPremium & "," & dServiceTax & "," & dEduCess & "," & dPremiumArrear & "," & dSTEduCessArrear & "," & dInterestAmount & "," & sFPD & ",'" & SqlText(cmbPODECSCity.Text) & "','" & SqlText(strSalesChannel) & "'"
        End If
        ''' Capturing Address Proof & Identity Proof
        If QPEorPQS = "PQS" Then
            ' Each append supplies the next column, from ADDRESS_PROOF through MODEOFPAYMENTFPD,
            ' in column-list order.
            strInsertDataSQL(1) &= ",'" & SqlText(AddressPhotoProof) & "'"

            strInsertDataSQL(1) &= ",'" & SqlText(IdentityProof) & "'"

            strInsertDataSQL(1) &= ",'" & SqlText(PinCode) & "'"

            strInsertDataSQL(1) &= ",'" & SqlText(MicrCode) & "'"

            ' Boolean document flags are stored as the text 'Submitted' or 'Not Submitted'.
            strInsertDataSQL(1) &= IIf(CBool(IsHtWtSubmitted), ",'Submitted'", ",'Not Submitted'")

            strInsertDataSQL(1) &= ",'" & SqlText(IncomeProof) & "'"

            strInsertDataSQL(1) &= IIf(CBool(IsSignedBI), ",'Submitted'", ",'Not Submitted'")

            strInsertDataSQL(1) &= IIf(CBool(IsNomPropAppointee), ",'Submitted'", ",'Not Submitted'")

            '*******added on 29 July 2009 to capture Collected product FPD & Modeofpayment
            strInsertDataSQL(1) &= "," & TotalFPD

            strInsertDataSQL(1) &= ",'" & SqlText(PayModeFPD) & "'"
        End If

        ' Closes the values list left open by the product insert and the appends.
        If QPEorPQS = "PQS" Then strInsertDataSQL(1) &= ")"

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' Copies the first finalApplicationDecision row onto the customer row, and it is
            ' placed after the customer insert in the same array.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & SqlText(dsInsertData.Tables("finalApplicationDecision").Rows(0).Item("ruleName")) _
            & "', Decision = '" & SqlText(dsInsertData.Tables("finalApplicationDecision").Rows(0).Item("decision")) & "', Comment ='" _
            & SqlText(dsInsertData.Tables("finalApplicationDecision").Rows(0).Item("comment")) & "', Requirement = '" _
            & SqlText(dsInsertData.Tables("finalApplicationDecision").Rows(0).Item("requirement")) & "' Where APPLICATION_FORM_NO = '" & SqlText(AppNo) & "'"
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            '*******added on 20 aug 2008 for capturing PAN
            Dim strPan As String

            ' The first set flag wins, checked in the order PAN, Form 60, then NRI declaration,
            ' and an empty string is stored when none is set.
            If IsPan = True Then
                strPan = ChkPan.Text
            ElseIf IsForm60 = True Then
                strPan = chkFrm60.Text

            ElseIf IsPanDeclarationNRI = True Then
                '********Added for NRI*****
                strPan = ChkNRI.Text

            Else
                strPan = ""
            End If

            ' Targets the product row by AppNo and PROD_SEQUENCE. It also replaces
            ' APPLICATION_NUMBER, first inserted as AppNo, with the per-product applicationNumber
            ' from the products table.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & SqlText(strPan) & "',RuleName = '" & SqlText(dsInsertData.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName")) _
            & "', Decision = '" & SqlText(dsInsertData.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision")) & "', Comment ='" _
            & SqlText(dsInsertData.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment")) & "', Requirement = '" _
            & SqlText(dsInsertData.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement")) & "', APPLICATION_NUMBER='" _
            & SqlText(dsInsertData.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "' Where APPLICATION_FORM_NO = '" & SqlText(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' The four slots are handed over in one call, in array order: customer insert, product
        ' insert, customer update, product update.
        objDB.ExecuteNonSql(strInsertDataSQL)

        Dim strInserRuleDescription(1) As String

        ' ruleDecisions rows are tied to a product by products_Id, which is zero-based, hence the
        ' comparison with ProdSeq - 1. A non-matching row leaves slot 0 empty but is still passed
        ' on.
        For iRowIndex = 0 To dsInsertData.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then

            ElseIf QPEorPQS = "PQS" Then
                If dsInsertData.Tables("ruleDecisions").Rows(iRowIndex).Item("products_Id") = ProdSeq - 1 Then

                    strInserRuleDescription(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlText(dsInsertData.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) _
                    & "','" & SqlText(dsInsertData.Tables("ruleDecisions").Rows(iRowIndex).Item("ruleName")) & "','" & SqlText(dsInsertData.Tables("ruleDecisions").Rows(iRowIndex).Item("decision")) & "','" & SqlText(dsInsertData.Tables("ruleDecisions").Rows(iRowIndex).Item("comment")) & "','" _
                    & SqlText(dsInsertData.Tables("ruleDecisions").Rows(iRowIndex).Item("requirement")) & "')"

                Else
                    strInserRuleDescription(0) = ""
                End If

                objDB.ExecuteNonSql(strInserRuleDescription)
            End If
        Next

        Dim strInserRuleDecisions(1) As String

        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' Adds one summary BRE row per product, marked ACCEPTED, with the product's first
            ' premium in the requirement column.
            strInserRuleDecisions(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlText(dsInsertData.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) _
                    & "','','ACCEPTED','Total First Premium','" & SqlText(dsInsertData.Tables("products").Rows(ProdSeq - 1).Item("productFPD")) & "')"

            objDB.ExecuteNonSql(strInserRuleDecisions)
        End If
        ' Runs in both modes and reads the products row for this sequence.
        SetSummaryFPD(dsInsertData.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)

        dsInsertData.Dispose()
    End Sub

    ''' <summary>
    ''' Converts any value to text and doubles each single quote, so O'Brien becomes O''Brien inside
    ''' a quoted SQL literal. Nothing and DBNull both become an empty string.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

#End Region
End Class
