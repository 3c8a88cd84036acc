Partial Public Class FamilyIncomeSolution2Conservative
    Inherits Product

    ''' <summary>
    ''' Builds SQL text into the shared arrays strDeleteExitingData and strInsertDataSQL and runs
    ''' each batch through objDB.ExecuteNonSql. With "QPE" it writes a customer row and a product
    ''' row under application form number 1. With "PQS" it first clears earlier rows when ProdSeq is
    ''' 1, then writes the customer row only for the first product and a product row for every
    ''' product. It then copies the decisions read from the XML at strFilePath onto those rows and
    ''' into PQS_BRE_DETAILS. Either mode finishes with SetSummaryFPD.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim ds As DataSet
        Dim i As Integer
        'Only Insert the first product's data in the customer's table and insert for all other products only in the products table. Take products total FPD 
        Dim ReadXmlMode As XmlReadMode
        Dim operation() As String
        ' The payment mode is read once here and stored as MODEOFPAYMENT in both product inserts.
        Dim strPayModeforFPDTable As String = cmbPaymentMode.Text
        Dim otherOperation() As String
        ' The deletes run only for the first product. If they ran for each product, saving the
        ' second product would remove the rows just written for the first. The BRE key is built as
        ' "CM" & AppNo & "AP0101", so AppNo 123456 gives CM123456AP0101.
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                ' Replace doubles each single quote so the value stays inside its SQL literal,
                ' e.g. O'Neil is sent as O''Neil.
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where [APPLICATION_NO]='" & "CM" & Replace(AppNo, "'", "''") & "AP0101'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If
        If QPEorPQS = "QPE" Then
            If Staff Then
                ' The QPE customer row uses the literal form number 1 and STAFF 'Yes'. The date of
                ' birth is written between # marks as MM/dd/yyyy under the invariant culture, and
                ' the escaped slashes stay "/" whatever the local date separator is. Date.Today is
                ' concatenated with the current culture's format.
                strInsertDataSQL(0) = "insert into " & QPEorPQS & "_LA_CUSTOMER_DETAILS " + _
                        "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) " & _
                        "values('" & 1 & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & (Age) & ",'" & AgeProof & "','" & MaritalStatus & "','Yes')"
            Else
                ' Same statement as the staff branch except STAFF is 'No'.
                strInsertDataSQL(0) = "insert into " & QPEorPQS & "_LA_CUSTOMER_DETAILS " + _
                        "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) " & _
                        "values('" & 1 & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & (Age) & ",'" & AgeProof & "','" & MaritalStatus & "','No')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            ' Under PQS only the first product in the sequence creates the customer row.
            If ProdSeq = 1 Then
                If Staff Then
                    strInsertDataSQL(0) = "insert into " & QPEorPQS & "_LA_CUSTOMER_DETAILS " + _
                            "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) " & _
                            "values('" & Replace(AppNo, "'", "''") & "','" & CStr(Date.Today) & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & (Age) & ",'" & AgeProof & "','" & MaritalStatus & "','Yes')"
                Else
                    strInsertDataSQL(0) = "insert into " & QPEorPQS & "_LA_CUSTOMER_DETAILS " + _
                            "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) " & _
                            "values('" & Replace(AppNo, "'", "''") & "','" & CStr(Date.Today) & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & (Age) & ",'" & AgeProof & "','" & MaritalStatus & "','No')"
                End If

            Else
                ' For later products the customer statement is left as an empty string, so no
                ' second customer row is composed.
                strInsertDataSQL(0) = ""
            End If
        End If

        ' The QPE column list closes here, but the values stop after the base sum assured (0). The
        ' appends below add the rest in column order: PRODUCTTERM onward. QPE stores the modal
        ' premium as both TOTAL_FIRST_PREMIUM and ANNUALPREMIUM, and IncomeFundPer and
        ' MoneyMarketPer go into PROTECTOR and PRESERVER.
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(1) = "insert into " & QPEorPQS & "_LA_PRODUCT_DETAILS (" + _
                "APPLICATION_FORM_NO," + _
                "T_ADBR_PREMIUM, " + _
                "T_ABR_PREMIUM, " + _
                "T_CIR_PREMIUM," + _
                "LSRP_PORTFOLIO, " + _
                "PROD_SEQUENCE, " + _
                "APPLICATION_NUMBER, " + _
                "PRODUCT_CODE, " + _
                "PROD_NAME, " + _
                "MODEOFPAYMENT, " + _
                "TOTAL_FIRST_PREMIUM," + _
                "MAXIMISER, " + _
                "BALANCER, " + _
                "PROTECTOR, " + _
                "PRESERVER," + _
                "MULTIPLIER," + _
                "RICH," + _
                "FLEXIBAL," + _
                "NAVA," + _
                "NAVB," + _
                "NAVC," + _
                "RGF5," + _
                "RGF10, " + _
                "ANNUALPREMIUM, " + _
                "PAYMENTTERM," + _
                "BASEPLANSUMASSURED, " + _
                "PRODUCTTERM, " + _
                "MODALPREMIUM, " + _
                "ADBR_SA, " + _
                "CIR_SA, " + _
                "WOPR_SA, " + _
                "ADBR_TERM, " + _
                "CIR_TERM, " + _
                "WOPR_TERM," + _
                "SalesChannel," + _
                "ECSCITY_UI, " + _
                "ECSCITY_NAME," + _
                "MAXIMISER2, " + _
                "BALANCER2, " + _
                "PROTECTOR2, " + _
                "PRESERVER2," + _
                "MULTIPLIER2," + _
                "RICH2," + _
                "FLEXIBAL2," + _
                "MAXIMISER5," + _
                "MAXIMISER52,CHILDAGEATENTRY,PREMIUMARREAR,T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS) " + _
                "values('" & 1 & "',0,0," & 0 & ",'Fixed'," & ProdSeq & ",'APP" & 1 & "','" & strProductCode & "','" & StrProductName & "','" & strPayModeforFPDTable & "'," & txtModalPremium.Text & "," & (0) & "," & (0) & "," & (IncomeFundPer) & "," & (MoneyMarketPer) & "," & (0) & "," & (0) & "," & (0) & "," & (0) & "," & (0) & "," & (0) & "," & (0) & "," & (0) & "," & txtModalPremium.Text & "," & Integer.Parse(ppt) & "," & (0)
        ElseIf QPEorPQS = "PQS" Then
            ' The PQS insert writes state 1 and AppNo into both APPLICATION_FORM_NO and
            ' APPLICATION_NUMBER, and the update below later replaces APPLICATION_NUMBER. Fund
            ' shares are stored as whole percentages, e.g. 0.25 * 100 = 25. The first premium and
            ' sum assured are the sums of the two component products.
            strInsertDataSQL(1) = "insert into " & QPEorPQS & "_LA_PRODUCT_DETAILS (" + _
                "state," & _
                "APPLICATION_FORM_NO," + _
                "T_ADBR_PREMIUM, " + _
                "T_ABR_PREMIUM, " + _
                "T_CIR_PREMIUM," + _
                "LSRP_PORTFOLIO, " + _
                "PROD_SEQUENCE, " + _
                "APPLICATION_NUMBER, " + _
                "PRODUCT_CODE, " + _
                "PROD_NAME, " + _
                "MODEOFPAYMENT, " + _
                "TOTAL_FIRST_PREMIUM, " + _
                "ANNUALPREMIUM," + _
                "MAXIMISER, " + _
                "BALANCER, " + _
                "PROTECTOR, " + _
                "PRESERVER," + _
                "MULTIPLIER," + _
                "RICH," + _
                "FLEXIBAL," + _
                "NAVA," + _
                "NAVB," + _
                "NAVC," + _
                "RGF5," + _
                "RGF10, " + _
                "PAYMENTTERM," + _
                "BASEPLANSUMASSURED, " & _
                "ADDRESS_PROOF," & _
                "IDENTITY_PROOF," & _
                "PIN_CODE," & _
                "MICR_CODE," & _
                "HT_WT," & _
                "INCOME_PROOF," & _
                "EBI_PROOF," & _
                "NOM_AP, " & _
                "COLLECTEDPRODUCTFPD, " & _
                "MODEOFPAYMENTFPD, " & _
                "PRODUCTTERM, " + _
                "MODALPREMIUM, " + _
                "ADBR_SA, " + _
                "CIR_SA, " + _
                "WOPR_SA, " + _
                "ADBR_TERM, " + _
                "CIR_TERM, " + _
                "WOPR_TERM," & _
                "SalesChannel," + _
                "ECSCITY_UI, " + _
                "ECSCITY_NAME," + _
                "MAXIMISER2, " + _
                "BALANCER2, " + _
                "PROTECTOR2, " + _
                "PRESERVER2," + _
                "MULTIPLIER2," + _
                "RICH2," + _
                "FLEXIBAL2," & _
                "MAXIMISER5," + _
                "MAXIMISER52," & _
                "CHILDAGEATENTRY," & _
                "PREMIUMARREAR," & _
                "T_PREMIUM_INSTALLMENT," & _
                "SERVICETAX," & _
                "EDUCESS" & _
                ") " & _
                "values(" & 1 & "," & _
                    "'" & Replace(AppNo, "'", "''") & "'," & _
                    "" & 0 & "," & _
                    "" & 0 & "," & _
                    "" & 0 & "," & _
                    "'" & "Fixed" & "'," & _
                    "" & ProdSeq & "," & _
                    "'" & Replace(AppNo, "'", "''") & "'," & _
                    "'" & strProductCode & "'," & _
                    "'" & StrProductName & "'," & _
                    "'" & strPayModeforFPDTable & "'," & _
                    "" & (dblProduct1TotalPremium + dblProduct2TotalPremium) & "," & _
                    "" & txtAnnualPremium.Text & "," & _
                    "" & (EbiInput.MultiCapGrowthPCT * 100) & "," & _
                    "" & (EbiInput.MultiCapBalPCT * 100) & "," & _
                    "" & (EbiInput.IncomePCT * 100) & "," & _
                    "" & (EbiInput.MoneyMarketPCT * 100) & "," & _
                    "" & (EbiInput.BluechipPCT * 100) & "," & _
                    "" & (EbiInput.OpportunityPCT * 100) & "," & _
                    "" & (EbiInput.MaximizerPCT * 100) & "," & _
                    "" & 0 & "," & _
                    "" & 0 & "," & _
                    "" & 0 & "," & _
                    "" & 0 & "," & _
                    "" & 0 & "," & _
                    "" & Integer.Parse(EbiInput.PremiumPaymentTerm) & "," & _
                    "" & (dblProduct1SumAssured + dblProduct2SumAssured)
        End If

        ' Appends the ten PQS-only values in the order of the PQS column list, ADDRESS_PROOF
        ' through MODEOFPAYMENTFPD. The three flags become 'Submitted' or 'Not Submitted', the
        ' exact text LoadDataonProduct compares against when the form is reloaded.
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IdentityProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PinCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & MicrCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IncomeProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            ' TotalFPD is appended without quotes, so it must be numeric text.
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PayModeFPD & "'"
        End If

        ' INSERTING EBI FIELDS 20-07-2011
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & EbiInput.Term
        ' The modal premium text goes in unquoted as MODALPREMIUM, so the box must hold a number.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtModalPremium.Text
        ' This zero and the next five fill ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM and
        ' WOPR_TERM.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        ' Sales channel text is quoted but its quotes are not doubled.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & cmbSalesChannel.Text & "'"
        ' ECSCITY_UI and ECSCITY_NAME both get the ECS city text, but only for Monthly-ECS; any
        ' other mode stores empty strings. The quotes are split across these appends: this line
        ' opens one, the next closes it and opens another, and the following statement closes
        ' that.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IIf(cmbPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")
        strInsertDataSQL(1) = strInsertDataSQL(1) & "','" & IIf(cmbPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")

        ' Nine zeros fill MAXIMISER2 through MAXIMISER52, then CHILDAGEATENTRY takes the payment
        ' term. PREMIUMARREAR takes tax plus cess for both products, e.g. 100 + 50 + 2 + 1 = 153,
        ' then come the premium sum, tax only and cess only. The closing parenthesis ends the
        ' values list.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "'," & 0 & _
            "," & 0 & _
            "," & 0 & _
            "," & 0 & _
            "," & 0 & _
            "," & 0 & _
            "," & 0 & _
            "," & 0 & _
            "," & 0 & _
            "," & EbiInput.PremiumPaymentTerm & _
            "," & (dblServiceTax1 + dblServiceTax2 + dblEduCess1 + dblEduCess2) & _
            "," & (dblProduct1Premium + dblProduct2Premium) & _
            "," & (dblServiceTax1 + dblServiceTax2) & _
            "," & (dblEduCess1 + dblEduCess2) & ")"

        ' The new DataSet is used only under PQS, where the decision XML is read into it. Under
        ' QPE it is replaced by the in-memory dsQPE, which must then hold the "ruleDecisions" and
        ' "products" tables used below.
        ds = New DataSet
        If QPEorPQS = "QPE" Then
            ds = dsQPE
        Else
            ReadXmlMode = ds.ReadXml(strFilePath)
        End If

        'Change to add state to product table 21-06-2012 - Additional condition if PQS
        If QPEorPQS = "QPE" Then
            ' QPE rows get no decision update.
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The customer row takes the first row of finalApplicationDecision. Appending "" turns
            ' each item into text before its quotes are doubled.
            strInsertDataSQL(2) = "Update " & QPEorPQS & "_LA_CUSTOMER_DETAILS set " & _
                    "RuleName = '" & Replace(ds.Tables("finalApplicationDecision").Rows(0).Item("ruleName") & "", "'", "''") & "', " & _
                    "Decision = '" & Replace(ds.Tables("finalApplicationDecision").Rows(0).Item("decision") & "", "'", "''") & "', " & _
                    "Comment ='" & Replace(ds.Tables("finalApplicationDecision").Rows(0).Item("comment") & "", "'", "''") & "', " & _
                    "Requirement = '" & Replace(ds.Tables("finalApplicationDecision").Rows(0).Item("requirement") & "", "'", "''") & "' " & _
                    "Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "'"
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The PAN column takes the text of the first set flag in the order PAN, Form 60, NRI
            ' declaration, and is empty when none is set.
            Dim pan As String
            If IsPan = True Then
                pan = ChkPan.Text
            ElseIf IsForm60 = True Then
                pan = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                pan = ChkNRI.Text
            Else
                pan = ""
            End If
            ' Decision and product rows are read at index ProdSeq - 1, so those tables are
            ' zero-based by product sequence, e.g. ProdSeq 2 reads row 1. The WHERE on form number
            ' and PROD_SEQUENCE limits the update to this product's row.
            strInsertDataSQL(3) = "Update " + QPEorPQS + "_LA_PRODUCT_DETAILS set Pan='" & pan & "'," & _
                    "RuleName = '" & Replace(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName") & "", "'", "''") & "', " & _
                    "Decision = '" & Replace(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision") & "", "'", "''") & "', " & _
                    "Comment ='" & Replace(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment") & "", "'", "''") & "', " & _
                    "Requirement = '" & Replace(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement") & "", "'", "''") & "', " & _
                    "APPLICATION_NUMBER='" & ds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "' " & _
                    "Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' One call runs the prepared statements in index order: customer insert, product insert,
        ' customer update, then product update. The updates rely on their inserts having run
        ' first.
        objDB.ExecuteNonSql(strInsertDataSQL)

        ' ReDim gives two elements, but only index 0 is ever filled.
        ReDim operation(1)
        ' Under QPE this loop still walks every rule decision but does nothing.
        For i = 0 To ds.Tables("ruleDecisions").Rows.Count - 1
            'Change to add state to product table 21-06-2012 - Additional condition if PQS
            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then
                ' Only rules whose products_Id equals ProdSeq - 1 are copied, so each product
                ' saves just its own rule results, keyed by its BRE application number.
                If ds.Tables("ruleDecisions").Rows(i).Item("products_Id") = ProdSeq - 1 Then
                    operation(0) = "Insert into PQS_BRE_DETAILS Values " & _
                    "('" & ds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & _
                    "','" & Replace(ds.Tables("ruleDecisions").Rows(i).Item("ruleName") & "", "'", "''") & _
                    "','" & Replace(ds.Tables("ruleDecisions").Rows(i).Item("decision") & "", "'", "''") & _
                    "','" & Replace(ds.Tables("ruleDecisions").Rows(i).Item("comment") & "", "'", "''") & _
                    "','" & Replace(ds.Tables("ruleDecisions").Rows(i).Item("requirement") & "", "'", "''") & "')"
                Else
                    ' Rows for other products leave an empty statement, and ExecuteNonSql is still
                    ' called for them.
                    operation(0) = ""
                End If
                objDB.ExecuteNonSql(operation)
            End If


        Next
        ReDim otherOperation(1)
        'Change to add state to product table 21-06-2012 - Additional condition if PQS
        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' One more BRE row records the product's first premium deposit, with decision
            ' ACCEPTED, an empty rule name and the comment "Total First Premium".
            otherOperation(0) = "Insert into PQS_BRE_DETAILS Values " & _
                    "('" & ds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & _
                    "','" & "" & _
                    "','" & "ACCEPTED" & _
                    "','" & "Total First Premium" & _
                    "','" & ds.Tables("products").Rows(ProdSeq - 1).Item("productFPD") & "')"
            objDB.ExecuteNonSql(otherOperation)
        End If
        ' Runs in both modes, so under QPE dsQPE must have a products row at index ProdSeq - 1.
        SetSummaryFPD(ds.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)
        ' Under QPE, ds refers to dsQPE itself, so this disposes that shared DataSet.
        ds.Dispose()
    End Sub

End Class
