Partial Public Class SmartkidNewULSP
    Inherits Product

    ''' <summary>
    ''' Builds and runs SQL for one product of an application in one of two modes. "QPE" writes its
    ''' customer and product rows under form number 1 and takes decisions from dsQPE. "PQS" writes
    ''' under AppNo, takes rule-engine decisions from the XML at strFilePath, and then also stores
    ''' per-rule rows and a first-premium row. ProdSeq is 1-based and selects row ProdSeq − 1 in the
    ''' decision tables.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)

        If QPEorPQS = "PQS" Then
            ' Only the first product clears the earlier PQS rows for this form. Later products of
            ' the same application therefore add to what the first one wrote.
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                ' Rule rows are keyed by an application number that ends with the form number, so
                ' the match compares the rightmost AppNo.Length characters. For example, a form
                ' "123" matches any key ending in "123".
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & AppNo & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If
        If QPEorPQS = "QPE" Then
            If Staff Then
                ' Single quotes in names are doubled so the SQL literal stays intact. The birth
                ' date is written as a #MM/dd/yyyy# literal with the invariant culture, so the
                ' month always comes first; 5 March 2010 becomes #03/05/2010#. The two branches
                ' differ only in STAFF, 'Yes' or 'No'.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & 1 & "','" & Replace(CStr(FirstName), "'", "''") & "','" & Replace(CStr(LastName), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes')"
            Else

                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & 1 & "','" & Replace(CStr(FirstName), "'", "''") & "','" & Replace(CStr(LastName), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No')"

            End If
        ElseIf QPEorPQS = "PQS" Then
            ' Only the first product writes the customer row. For a later product, statement 0 is
            ' left empty.
            If ProdSeq = 1 Then
                If Staff Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & AppNo & "','" & Date.Today & "','" & Replace(CStr(FirstName), "'", "''") & "','" & Replace(CStr(LastName), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes')"
                Else

                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & AppNo & "','" & Date.Today & "','" & Replace(CStr(FirstName), "'", "''") & "','" & Replace(CStr(LastName), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No')"

                End If
            Else
                strInsertDataSQL(0) = ""
            End If
        End If
        If QPEorPQS = "QPE" Then
TraceInsertionOnProductTable:
            ' The column list names 23 columns, but the values built here stop at PREMIUM_TYPE.
            ' The rider and child-age values are appended below, and the list is closed at the
            ' end. Text-box values go in unquoted, so each must hold a plain number for the
            ' statement to be valid.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS " & _
            "(APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, PRODUCTTERM, MODALPREMIUM, BASEPLANSUMASSURED, TOTAL_FIRST_PREMIUM, MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,PREMIUM_TYPE, ADBR_SA, CIR_SA, ADBR_TERM, CIR_TERM, CHILDAGEATENTRY, CHILDAGEATMATURITY) " & _
                "values('" & 1 & "'," & ProdSeq & ",'APP" & 1 & "','U45','SmartKid New ULSP'," & _
                txtPODTermOfIllustration.Text & "," & _
                txtPODSinglePremium.Text & "," & _
                txtPODSumAssured.Text & "," & _
                txtPODTotalFirstPremium.Text & "," & _
                txtFRDGrowth.Text & "," & _
                txtFRDBalance.Text & "," & _
                txtFRDProtecter.Text & "," & _
                txtFRDPreserver.Text & "," & _
                txtFRDMultiplier.Text & "," & _
                txtFRDRICH.Text & "," & _
                txtFRDFlexiBal.Text & ",'" & IIf(chkFRDRGF.Checked, "Yes", "No") & "'"


        ElseIf QPEorPQS = "PQS" Then
            ' PQS puts state, always 1, first. It uses AppNo both as the form number and as the
            ' initial APPLICATION_NUMBER. The later product update replaces that number with the
            ' rule engine's number. Ten more proof and first-premium values are appended below to
            ' match the extra columns.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS" & _
            " (state,APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, PRODUCTTERM, MODALPREMIUM, BASEPLANSUMASSURED, TOTAL_FIRST_PREMIUM, MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,PREMIUM_TYPE, ADBR_SA, CIR_SA, ADBR_TERM, CIR_TERM, CHILDAGEATENTRY, CHILDAGEATMATURITY, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD) " & _
            "values(" & 1 & ",'" & AppNo & "'," & ProdSeq & ",'" & AppNo & "','U45','SmartKid New ULSP'," & _
            txtPODTermOfIllustration.Text & "," & _
            txtPODSinglePremium.Text & "," & _
            txtPODSumAssured.Text & "," & _
            txtPODTotalFirstPremium.Text & "," & _
            txtFRDGrowth.Text & "," & _
            txtFRDBalance.Text & "," & _
            txtFRDProtecter.Text & "," & _
            txtFRDPreserver.Text & "," & _
            txtFRDMultiplier.Text & "," & _
            txtFRDRICH.Text & "," & _
            txtFRDFlexiBal.Text & ",'" & IIf(chkFRDRGF.Checked, "Yes", "No") & "'"


        End If

        ' An unchecked rider writes 0 for both its sum assured and its term. By column order,
        ' rider 1 fills ADBR_SA and ADBR_TERM, and rider 2 fills CIR_SA and CIR_TERM.
        strInsertDataSQL(1) &= "," & IIf(chkFRDRider1.Checked, txtFRDRiderSA1.Text, 0)
        strInsertDataSQL(1) &= "," & IIf(chkFRDRider2.Checked, txtFRDRiderSA2.Text, 0)
        strInsertDataSQL(1) &= "," & IIf(chkFRDRider1.Checked, txtFRDRiderTerm1.Text, 0)
        strInsertDataSQL(1) &= "," & IIf(chkFRDRider2.Checked, txtFRDRiderTerm2.Text, 0)
        strInsertDataSQL(1) &= "," & txtPODAgeofChildEntry.Text
        strInsertDataSQL(1) &= "," & txtPODAgeofChildMaturity.Text

        ' These values follow the column order after CHILDAGEATMATURITY. TotalFPD is the only one
        ' written unquoted, so it must be numeric text.
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) &= ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) &= ",'" & IdentityProof & "'"
            strInsertDataSQL(1) &= ",'" & PinCode & "'"
            strInsertDataSQL(1) &= ",'" & MicrCode & "'"
            strInsertDataSQL(1) &= IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) &= ",'" & IncomeProof & "'"
            strInsertDataSQL(1) &= IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) &= IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) &= "," & TotalFPD
            strInsertDataSQL(1) &= ",'" & PayModeFPD & "'"
        End If
        strInsertDataSQL(1) &= ")"

        ' ds supplies the decision and products tables used below. For QPE, ds refers to the same
        ' DataSet object as dsQPE, so the Dispose at the end applies to that object.
        Dim ds As New DataSet
        If QPEorPQS = "QPE" Then
            ds = dsQPE
        Else
            ds.ReadXml(strFilePath)
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The application-level decision is row 0 of finalApplicationDecision. Each text field
            ' has its quotes doubled before it is embedded.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & Replace(ds.Tables.Item("finalApplicationDecision").Rows.Item(0).Item("ruleName").ToString(), "'", "''") & "', Decision = '" & Replace(ds.Tables.Item("finalApplicationDecision").Rows.Item(0).Item("decision").ToString(), "'", "''") & "', Comment ='" & Replace(ds.Tables.Item("finalApplicationDecision").Rows.Item(0).Item("comment").ToString(), "'", "''") & "', Requirement = '" & Replace(ds.Tables.Item("finalApplicationDecision").Rows.Item(0).Item("requirement").ToString(), "'", "''") & "' Where APPLICATION_FORM_NO = '" & AppNo & "'"
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The product decision is read from row ProdSeq − 1, so product 2 reads row 1. The XML
            ' must therefore hold at least ProdSeq rows in both finalProductDecision and products.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set RuleName = '" & Replace(ds.Tables.Item("finalProductDecision").Rows.Item(ProdSeq - 1).Item("ruleName").ToString(), "'", "''") & "', Decision = '" & Replace(ds.Tables.Item("finalProductDecision").Rows.Item(ProdSeq - 1).Item("decision").ToString(), "'", "''") & "', Comment ='" & Replace(ds.Tables.Item("finalProductDecision").Rows.Item(ProdSeq - 1).Item("comment").ToString(), "'", "''") & "', Requirement = '" & Replace(ds.Tables.Item("finalProductDecision").Rows.Item(ProdSeq - 1).Item("requirement").ToString(), "'", "''") & "', APPLICATION_NUMBER='" & ds.Tables.Item("products").Rows.Item(ProdSeq - 1).Item("applicationNumber") & "' Where APPLICATION_FORM_NO = '" & AppNo & "' and PROD_SEQUENCE = " & ProdSeq
        End If
        ' The four statements go in one call, in slot order. Both inserts come before the updates,
        ' which find their rows by APPLICATION_FORM_NO. For QPE, slots 2 and 3 are empty.
        objDB.ExecuteNonSql(strInsertDataSQL)

        Dim SQLInsertAllBRE(1) As String

        ' For QPE the loop body does nothing. For PQS, products_Id is a 0-based product index, so
        ' only rules whose value equals ProdSeq − 1 are inserted; for example, ProdSeq 2 keeps
        ' rows with products_Id 1. A non-matching row still calls ExecuteNonSql, with an empty
        ' statement.
        For cntBRE As Integer = 0 To ds.Tables.Item("ruleDecisions").Rows.Count - 1

            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then
                If ds.Tables.Item("ruleDecisions").Rows(cntBRE).Item("products_Id") = ProdSeq - 1 Then
                    ' The values are positional with no column list. Their order must follow the
                    ' table's column order: application number, rule name, decision, comment and
                    ' requirement.
                    SQLInsertAllBRE(0) = "Insert into PQS_BRE_DETAILS Values ('" & ds.Tables.Item("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','" & Replace(ds.Tables.Item("ruleDecisions").Rows(cntBRE).Item("ruleName").ToString(), "'", "''") & "','" & Replace(ds.Tables.Item("ruleDecisions").Rows(cntBRE).Item("decision").ToString(), "'", "''") & "','" & Replace(ds.Tables.Item("ruleDecisions").Rows(cntBRE).Item("comment").ToString(), "'", "''") & "','" & Replace(ds.Tables.Item("ruleDecisions").Rows(cntBRE).Item("requirement").ToString(), "'", "''") & "')"
                Else
                    SQLInsertAllBRE(0) = ""
                End If
                objDB.ExecuteNonSql(SQLInsertAllBRE)
            End If
        Next

        Dim SQLInsertFPD(1) As String
        If QPEorPQS = "QPE" Then

        ElseIf QPEorPQS = "PQS" Then
            ' An extra rule row records the product's first premium. It has an empty rule name,
            ' the decision ACCEPTED, and productFPD in the requirement position.
            SQLInsertFPD(0) = "Insert into PQS_BRE_DETAILS Values ('" & ds.Tables.Item("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','','ACCEPTED','Total First Premium','" & ds.Tables.Item("products").Rows(ProdSeq - 1).Item("productFPD") & "')"
            objDB.ExecuteNonSql(SQLInsertFPD)
        End If
        ' This runs in both modes. QPE therefore also needs a products table in dsQPE with a row
        ' at ProdSeq − 1.
        SetSummaryFPD(ds.Tables.Item("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)
        ds.Dispose()
    End Sub
End Class
