' Saves one LifeLink Wealth SP product of an application into the QPE or PQS tables through objDB,
' using SQL text built by string concatenation. InsertApplicantData fills the shared statement
' arrays strDeleteExitingData and strInsertDataSQL and runs them as batches. It then writes
' per-rule decision rows from a rule-result DataSet and passes the product's first-premium figure
' to SetSummaryFPD. For PQS, the call with ProdSeq 1 clears the application's old rows and writes
' its customer row, so it has to come before calls for later products of the same AppNo.
Imports System.Data.OleDb
Imports System.Globalization
Imports Outlook = Microsoft.Office.Interop.Outlook


Partial Public Class LifeLinkWealthSP
    Inherits Product

    ''' <summary>
    ''' QPEorPQS selects the table set and is expected to be "QPE" or "PQS". ProdSeq is the 1-based
    ''' position of this product in the application and also indexes the XML result rows as ProdSeq
    ''' - 1.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim ds As DataSet
        Dim k As Integer
        Dim mode As XmlReadMode
        Dim sNoofDependent() As String
        Dim strProposerDistance As String
        ' DistanceMarket becomes the "Yes"/"No" text stored in the DISTANCEMARKET column of the
        ' customer row.
        If Convert.ToBoolean(DistanceMarket) Then
            strProposerDistance = "Yes"
        Else
            strProposerDistance = "No"
        End If
        If QPEorPQS = "PQS" Then
            ' Only the first product of an application clears earlier data, so later products add
            ' to the rows written for product 1.
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & ToSqlText(AppNo) & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & ToSqlText(AppNo) & "'"
                ' BRE rows are matched on the last AppNo.Length characters of APPLICATION_NO. For
                ' example, with AppNo "A123", a stored "X00A123" ends in "A123" and is deleted.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & ToSqlText(AppNo) & "'"
                ' The deletes run here, before any insert is built. An exception later in this
                ' method therefore leaves the old rows removed.
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If
        If QPEorPQS = "QPE" Then
            If Staff Then
                ' QPE rows always use the literal form number 1. The two branches differ only in
                ' the STAFF value. The date of birth is written as an Access #MM/dd/yyyy# literal
                ' in the invariant culture, so the local date format does not change it.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & Replace(FirstName & "", "'", "''") & "','" & Replace(LastName & "", "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", CultureInfo.InvariantCulture) & "#,'" & ToSqlText(Gender) & "'," & Age & ",'" & ToSqlText(AgeProof) & "','" & ToSqlText(MaritalStatus) & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strProposerDistance & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & Replace(FirstName & "", "'", "''") & "','" & Replace(LastName & "", "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", CultureInfo.InvariantCulture) & "#,'" & ToSqlText(Gender) & "'," & Age & ",'" & ToSqlText(AgeProof) & "','" & ToSqlText(MaritalStatus) & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strProposerDistance & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                If Staff Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & ToSqlText(AppNo) & "','" & Date.Today & "','" & Replace(FirstName & "", "'", "''") & "','" & Replace(LastName & "", "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", CultureInfo.InvariantCulture) & "#,'" & ToSqlText(Gender) & "'," & Age & ",'" & ToSqlText(AgeProof) & "','" & ToSqlText(MaritalStatus) & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strProposerDistance & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & ToSqlText(AppNo) & "','" & Date.Today & "','" & Replace(FirstName & "", "'", "''") & "','" & Replace(LastName & "", "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", CultureInfo.InvariantCulture) & "#,'" & ToSqlText(Gender) & "'," & Age & ",'" & ToSqlText(AgeProof) & "','" & ToSqlText(MaritalStatus) & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strProposerDistance & "')"
                End If
            Else
                ' Products after the first write no customer row. Clearing the slot replaces the
                ' statement an earlier call left in this shared array.
                strInsertDataSQL(0) = ""
            End If
        End If
        'Insert Data into Product Detail
        Dim CorrectedPortfolioStratergy As String

        ' Any casing of "lifecycle" is stored as "Lifecycle Based". Every other text, including
        ' TRIGGER, is stored exactly as typed.
        If cmbPODPortfolioStratergy.Text.ToUpper = "TRIGGER" Then
            CorrectedPortfolioStratergy = cmbPODPortfolioStratergy.Text
        ElseIf cmbPODPortfolioStratergy.Text.ToUpper = "LIFECYCLE" Then
            CorrectedPortfolioStratergy = "Lifecycle Based"
        Else
            CorrectedPortfolioStratergy = cmbPODPortfolioStratergy.Text
        End If

        If QPEorPQS = "QPE" Then
            ' Values go in by position, so their order has to follow the column list. The
            ' statement ends after VESTINGAGE (0) and the lines below append the remaining
            ' columns. PREMIUM_TYPE stores "Yes"/"No" from the RGF checkbox.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, PRODUCTTERM, MODALPREMIUM, TOTAL_FIRST_PREMIUM, BASEPLANSUMASSURED,LSRP_PORTFOLIO,MAXIMISER, BALANCER, PROTECTOR, PRESERVER,RICH,MULTIPLIER,FLEXIBAL, PREMIUM_TYPE, VESTINGAGE, LIFEANNUITYWROP, LIFEANNUITYROP, LASTSURVIVORROP, LASTSURVIVORWROP, LIFEANNUITYGUARANTEEDFOR, FREQUENCYOFPENSION, SPOUSE_AGE,SALESCHANNEL,RGFTerm) values('" & 1 & "'," & ProdSeq & ",'APP" & 1 & "','U76','LifeLink Wealth SP'," & ToSqlNumber(txtPODTermofpolicy.Text) & "," & ToSqlNumber(txtPODSinglePremium.Text) + "," & ToSqlNumber(txtPODTotalFirstPremium.Text) & "," & ToSqlNumber(txtPODSA.Text) & ",'" & ToSqlText(CorrectedPortfolioStratergy) & "'," & ToSqlNumber(txtFRDGrowth.Text) & "," & ToSqlNumber(txtFRDBalance.Text) & "," & ToSqlNumber(txtFRDProtecter.Text) & "," & ToSqlNumber(txtFRDPreserver.Text) & "," & ToSqlNumber(txtFRDMultiplier.Text) & "," & ToSqlNumber(txtFRDRICH.Text) & "," & ToSqlNumber(txtFRDFlexiBal.Text) & ",'" & IIf(chkFRDRGF.Checked = True, "Yes", "No") & "',0"
        ElseIf QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, PRODUCTTERM, MODALPREMIUM, TOTAL_FIRST_PREMIUM, BASEPLANSUMASSURED,LSRP_PORTFOLIO,MAXIMISER, BALANCER, PROTECTOR, PRESERVER,RICH,MULTIPLIER,FLEXIBAL, PREMIUM_TYPE, VESTINGAGE, LIFEANNUITYWROP, LIFEANNUITYROP, LASTSURVIVORROP, LASTSURVIVORWROP, LIFEANNUITYGUARANTEEDFOR, FREQUENCYOFPENSION, SPOUSE_AGE, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD,SALESCHANNEL,RGFTerm) values(" & 1 & ",'" & ToSqlText(AppNo) & "'," & ProdSeq & ",'" & ToSqlText(AppNo) & "','U76','LifeLink Wealth SP'," & ToSqlNumber(txtPODTermofpolicy.Text) & "," & ToSqlNumber(txtPODSinglePremium.Text) + "," & ToSqlNumber(txtPODTotalFirstPremium.Text) & "," & ToSqlNumber(txtPODSA.Text) & ",'" & ToSqlText(CorrectedPortfolioStratergy) & "'," & ToSqlNumber(txtFRDGrowth.Text) & "," & ToSqlNumber(txtFRDBalance.Text) & "," & ToSqlNumber(txtFRDProtecter.Text) & "," & ToSqlNumber(txtFRDPreserver.Text) & "," & ToSqlNumber(txtFRDMultiplier.Text) & "," & ToSqlNumber(txtFRDRICH.Text) & "," & ToSqlNumber(txtFRDFlexiBal.Text) & ",'" & IIf(chkFRDRGF.Checked = True, "Yes", "No") & "',0"
        End If

        ' These seven values fill LIFEANNUITYWROP through SPOUSE_AGE, in column order.
        strInsertDataSQL(1) = strInsertDataSQL(1) + ",'False'"
        strInsertDataSQL(1) = strInsertDataSQL(1) + ",'False'"
        strInsertDataSQL(1) = strInsertDataSQL(1) + ",'False'"
        strInsertDataSQL(1) = strInsertDataSQL(1) + ",'False'"
        strInsertDataSQL(1) = strInsertDataSQL(1) + ",'False'"
        strInsertDataSQL(1) = strInsertDataSQL(1) + ",''"
        strInsertDataSQL(1) = strInsertDataSQL(1) + ",0"

        ' Only the PQS column list has these ten checklist columns, ADDRESS_PROOF to
        ' MODEOFPAYMENTFPD, so QPE skips them.
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & ToSqlText(AddressPhotoProof) & "'" 'ADDRESS PROOF
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & ToSqlText(IdentityProof) & "'" 'IDENTITY PROOF
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & ToSqlText(PinCode) & "'" 'PIN CODE
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & ToSqlText(MicrCode) & "'" 'MICR CODE
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'") 'HEIGHT AND WEIGHT
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & ToSqlText(IncomeProof) & "'" 'INCOME PROOF
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'") 'ILLUSTRATION
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'") 'NOM & PROP AP
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD 'COLLECTED TOTAL FIRST PREMIUM
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & ToSqlText(PayModeFPD) & "'" 'Mode of Payment
        End If

        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & ToSqlText(cmbSalesChannel.Text) & "'"
        ' RGFTerm takes the combo value only when RGF is ticked and is 0 otherwise.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & If(chkFRDRGF.Checked, ToSqlNumber(cmbRGFTerm.Text), "0")

        strInsertDataSQL(1) = strInsertDataSQL(1) + ")"

        ' For QPE the new DataSet is replaced by dsQPE, so the Dispose at the end acts on that
        ' shared object. For PQS the rule results are read from the XML file at strFilePath.
        ds = New DataSet()
        If QPEorPQS = "QPE" Then
            ds = dsQPE
        Else
            mode = ds.ReadXml(strFilePath)
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The rule outcome for the whole application is taken from row 0 of
            ' finalApplicationDecision.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & ToSqlText(ds.Tables("finalApplicationDecision").Rows(0)("ruleName")) & "', Decision = '" & ToSqlText(ds.Tables("finalApplicationDecision").Rows(0)("decision")) & "', Comment ='" & ToSqlText(ds.Tables("finalApplicationDecision").Rows(0)("comment")) & "', Requirement = '" & ToSqlText(ds.Tables("finalApplicationDecision").Rows(0)("requirement")) & "' Where APPLICATION_FORM_NO = '" & ToSqlText(AppNo) & "'"
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            Dim strProposerPan As String
            ' PAN takes priority over Form 60, which takes priority over NRI. The stored value is
            ' the checkbox caption, and it is empty when none applies.
            If IsPan = True Then
                strProposerPan = ChkPan.Text
            ElseIf IsForm60 = True Then
                strProposerPan = chkFrm60.Text
            ElseIf chkNRI.Checked Then
                strProposerPan = chkNRI.Text
            Else
                strProposerPan = ""
            End If

            ' Row ProdSeq - 1 of finalProductDecision and products belongs to this product. For
            ' example, ProdSeq 2 reads row 1. APPLICATION_NUMBER is overwritten with the number
            ' from the rule result.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & ToSqlText(strProposerPan) & "',RuleName = '" & ToSqlText(ds.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName")) & "', Decision = '" & ToSqlText(ds.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision")) & "', Comment ='" & ToSqlText(ds.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment")) & "', Requirement = '" & ToSqlText(ds.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement")) & "', APPLICATION_NUMBER='" & ToSqlText(ds.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "' Where APPLICATION_FORM_NO = '" & ToSqlText(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' Slots run in order 0 to 3. The two updates in slots 2 and 3 target the rows inserted by
        ' slots 0 and 1 in this same batch.
        objDB.ExecuteNonSql(strInsertDataSQL)

        ' Only element 0 is ever set, and it is reused for each statement.
        sNoofDependent = New String(1) {}

        For k = 0 To ds.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then

            ElseIf QPEorPQS = "PQS" Then
                ' products_Id is 0-based, so it matches ProdSeq - 1. Rule rows for other products
                ' leave an empty statement.
                If ds.Tables("ruleDecisions").Rows(k)("products_Id") = ProdSeq - 1 Then
                    sNoofDependent(0) = "Insert into PQS_BRE_DETAILS Values ('" & ToSqlText(ds.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "','" & ToSqlText(ds.Tables("ruleDecisions").Rows(k)("ruleName")) & "','" & ToSqlText(ds.Tables("ruleDecisions").Rows(k)("decision")) & "','" & ToSqlText(ds.Tables("ruleDecisions").Rows(k)("comment")) & "','" & ToSqlText(ds.Tables("ruleDecisions").Rows(k)("requirement")) & "')"
                Else
                    sNoofDependent(0) = ""
                End If

                objDB.ExecuteNonSql(sNoofDependent)
            End If
        Next

        Dim strSummSumAssured As String()
        strSummSumAssured = New String(1) {}

        If QPEorPQS = "QPE" Then

        ElseIf QPEorPQS = "PQS" Then
            ' One extra BRE row per product carries the product's first premium. It has an empty
            ' rule name, decision ACCEPTED and comment "Total First Premium".
            strSummSumAssured(0) = "Insert into PQS_BRE_DETAILS Values ('" & ToSqlText(ds.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "','','ACCEPTED','Total First Premium','" & ToSqlText(ds.Tables("products").Rows(ProdSeq - 1)("productFPD")) & "')"

            objDB.ExecuteNonSql(strSummSumAssured)
        End If

        ' Both modes pass this product's first-premium value from the products table to
        ' SetSummaryFPD.
        SetSummaryFPD(ds.Tables("products").Rows(ProdSeq - 1)("productFPD"), AppNo)
        ds.Dispose()
    End Sub

    ''' <summary>
    ''' Nothing and DBNull both become an empty string. Single quotes are doubled so the value stays
    ''' inside a quoted SQL literal; for example, it's becomes it''s.
    ''' </summary>
    Private Shared Function ToSqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' The text is parsed in the user's culture and rewritten in invariant form. For example,
    ''' "1.234,5" under a comma-decimal culture becomes "1234.5". Empty or non-numeric text makes
    ''' Decimal.Parse throw.
    ''' </summary>
    Private Shared Function ToSqlNumber(ByVal value As String) As String
        Return Decimal.Parse(value, NumberStyles.Number, CultureInfo.CurrentCulture).ToString(CultureInfo.InvariantCulture)
    End Function

End Class
