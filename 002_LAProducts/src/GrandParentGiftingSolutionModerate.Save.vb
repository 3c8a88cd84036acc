Option Strict Off
Option Explicit On
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Color
Imports ProductComponent.Common
Partial Public Class GrandParentGiftingSolutionModerate
	Inherits Product
	
	''' <summary>
	''' Writes one product of an application to the database: it builds the customer row, the
	''' product row and the rule-decision updates into strInsertDataSQL, runs them as one
	''' ExecuteNonSql batch, and then adds the per-rule and first-premium rows to PQS_BRE_DETAILS.
	''' "QPE" and "PQS" choose the table set. ProdSeq is 1-based and picks the matching 0-based row
	''' in each decision table.
	''' </summary>
	Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        ' Holds the XmlReadMode returned by ReadXml in the PQS branch.
        Dim iLoop As XmlReadMode
        Dim strPayMode As String
        Dim ds As DataSet
        Dim PWCR As Integer
        Dim strPanNumber As String

        ' Payment mode is captured here for the insert's MODEOFPAYMENT column. The ECS city
        ' columns further down read cmbPaymentMode.Text again.
        strPayMode = cmbPaymentMode.Text


        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                ' Only the first product of a PQS save clears earlier rows for the form number, so
                ' saving again replaces the rows and the second product adds to the first. Single
                ' quotes are doubled so a name with an apostrophe stays inside the SQL literal.
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                ' The BRE key is built as "CM" + form number + "AP0101", so it matches rows keyed
                ' that way.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where [APPLICATION_NO]='" & "CM" & Replace(AppNo, "'", "''") & "AP0101'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If


        If QPEorPQS = "QPE" Then
            If Staff Then
                ' QPE rows always use form number 1. DOB is written in invariant MM/dd/yyyy
                ' between # signs, the Access date-literal form, so the result does not depend on
                ' the machine's culture.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & 1 & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & 1 & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                If Staff Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No')"
                End If
            Else
                ' For a second product the customer row already exists, so this batch slot is
                ' blanked.
                strInsertDataSQL(0) = ""
            End If
        End If

        If QPEorPQS = "QPE" Then
            ' The statement is left open after BASEPLANSUMASSURED. The remaining values are
            ' appended below in the exact column order, so adding a column means editing both the
            ' list and the appends. For QPE, the modal premium fills both TOTAL_FIRST_PREMIUM and
            ' ANNUALPREMIUM, and the sum assured is 0.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM,LSRP_PORTFOLIO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM," _
                        & "MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,NAVA,NAVB,NAVC,RGF5,RGF10, ANNUALPREMIUM, PAYMENTTERM,BASEPLANSUMASSURED, PRODUCTTERM, MODALPREMIUM, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME,MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52,WITHDB) values('" _
                        & 1 & "',0,0," & 0 & ",'Fixed'," & ProdSeq & ",'" & "APP" & 1 & "','" & strProductCode & "','" & StrProductName & "','" & strPayMode _
                        & "'," & txtModalPremium.Text & "," & 0 & "," & 0 & "," & IncomeFundPer & "," & MoneyMarketPer & "," & 0 & "," & 0 & "," & 0 & "," & 0 & _
                        "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & txtModalPremium.Text & "," & Integer.Parse(ppt) & "," & 0
        ElseIf QPEorPQS = "PQS" Then
            ' First premium and sum assured are the totals of both combo products. Fund shares are
            ' stored as percentages, so a share of 0.25 is written as 25.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM,LSRP_PORTFOLIO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM, ANNUALPREMIUM," _
                       & "MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,NAVA,NAVB,NAVC,RGF5,RGF10, PAYMENTTERM,BASEPLANSUMASSURED, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD, PRODUCTTERM, MODALPREMIUM, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME,MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52,WITHDB) values(" _
                        & 1 & ",'" & Replace(AppNo, "'", "''") & "',0,0," & 0 & ",'" & "Fixed" & "'," & ProdSeq & ",'" & Replace(AppNo, "'", "''") _
                        & "','" & strProductCode & "','" & StrProductName & "','" & strPayMode & "'," & dblProduct1TotalPremium + dblProduct2TotalPremium & "," & txtAnnualPremium.Text & "," & EbiInput.MultiCapGrowthPCT * 100 & "," & EbiInput.MultiCapBalPCT * 100 _
                        & "," & EbiInput.IncomePCT * 100 & "," & EbiInput.MoneyMarketPCT * 100 & "," & EbiInput.BluechipPCT * 100 & "," & EbiInput.OpportunityPCT * 100 & "," & EbiInput.MaximizerPCT * 100 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & Integer.Parse(EbiInput.PremiumPaymentTerm) & "," & dblProduct1SumAssured + dblProduct2SumAssured
        End If

        If QPEorPQS = "PQS" Then
            ' These PQS-only values follow the column order from ADDRESS_PROOF to
            ' MODEOFPAYMENTFPD. HT_WT comes before INCOME_PROOF, as it does in the column list.
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IdentityProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PinCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & MicrCode & "'"
            ' Booleans become the texts "Submitted" or "Not Submitted". LoadDataonProduct maps
            ' these back to True only for "Submitted".
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IncomeProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PayModeFPD & "'"
        End If
        ' These appends are shared by both modes: product term, modal premium, then six zeros for
        ' the rider SA and term columns.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & EbiInput.Term
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtModalPremium.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & cmbSalesChannel.Text & "'"
        ' The ECS city text fills both ECSCITY_UI and ECSCITY_NAME, but only for "Monthly-ECS";
        ' other modes store an empty string. This line opens the quote, and the next line closes
        ' it and opens the second one.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IIf(cmbPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")
        strInsertDataSQL(1) = strInsertDataSQL(1) & "','" & IIf(cmbPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")
        ' Nine zeros fill MAXIMISER2 through MAXIMISER52, and WITHDB receives the cash benefit
        ' mode text.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "'," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & ",'" & cmbCashBenefitMode.Text & "')"

        ds = New DataSet
        If QPEorPQS = "QPE" Then
            ' QPE reads decisions from dsQPE, which is already in memory. PQS loads them from the
            ' XML file at strFilePath.
            ds = dsQPE
        Else
            iLoop = ds.ReadXml(strFilePath)
        End If


        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The application decision always comes from row 0 of finalApplicationDecision.
            ' Appending "" turns each cell into a string before its quotes are doubled.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & Replace(ds.Tables("finalApplicationDecision").Rows(0)("ruleName") & "", "'", "''") & "', Decision = '" & Replace(ds.Tables("finalApplicationDecision").Rows(0)("decision") & "", "'", "''") & "', Comment ='" & Replace(ds.Tables("finalApplicationDecision").Rows(0)("comment") & "", "'", "''") & "', Requirement = '" & Replace(ds.Tables("finalApplicationDecision").Rows(0)("requirement") & "", "'", "''") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "'"

        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' PAN source priority is PAN, then Form 60, then NRI declaration. The chosen
            ' checkbox's caption text is what gets stored.
            If IsPan = True Then
                strPanNumber = ChkPan.Text
            ElseIf IsForm60 = True Then
                strPanNumber = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                strPanNumber = ChkNRI.Text
            Else
                strPanNumber = ""
            End If

            ' Row ProdSeq-1 supplies the product decision; for example, ProdSeq 2 reads row 1.
            ' APPLICATION_NUMBER is replaced by the products table's applicationNumber, and
            ' PROD_SEQUENCE limits the update to this product's row.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & strPanNumber & "',RuleName = '" & Replace(ds.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName") & "", "'", "''") & "', Decision = '" & Replace(ds.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision") & "", "'", "''") & "', Comment ='" & Replace(ds.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment") & "", "'", "''") & "', Requirement = '" & Replace(ds.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement") & "", "'", "''") & "', APPLICATION_NUMBER='" & ds.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "' and PROD_SEQUENCE = " & ProdSeq
        End If
        ' The delete batch ran first, so this batch writes fresh rows. Slots set to "" are part of
        ' the batch as well.
        objDB.ExecuteNonSql(strInsertDataSQL)

        Dim strBRE(1) As String
        ' Each ruleDecisions row is checked, and only PQS does anything with it. Rows whose
        ' products_Id equals ProdSeq-1 belong to this product; for ProdSeq 1 that means
        ' products_Id 0.
        For PWCR = 0 To ds.Tables.Item("ruleDecisions").Rows.Count - 1 Step 1

            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then
                If ds.Tables.Item("ruleDecisions").Rows(PWCR)("products_Id") = (ProdSeq - 1) Then
                    ' No column list is given, so the values fill PQS_BRE_DETAILS columns in table
                    ' order: application number, rule name, decision, comment, requirement.
                    strBRE(0) = "Insert into PQS_BRE_DETAILS Values ('" & ds.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "','" & Replace(ds.Tables.Item("ruleDecisions").Rows(PWCR)("ruleName") & "", "'", "''") & "','" & Replace(ds.Tables.Item("ruleDecisions").Rows(PWCR)("decision") & "", "'", "''") & "','" & Replace(ds.Tables.Item("ruleDecisions").Rows(PWCR)("comment") & "", "'", "''") & "','" & Replace(ds.Tables.Item("ruleDecisions").Rows(PWCR)("requirement") & "", "'", "''") & "')"
                Else
                    ' A row for another product leaves an empty statement, which is still passed
                    ' to ExecuteNonSql.
                    strBRE(0) = ""
                End If

                objDB.ExecuteNonSql(strBRE)
            End If
        Next

        Dim strFPD(1) As String
        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' One extra accepted row per product stores the product's first premium figure in the
            ' requirement position, with an empty rule name.
            strFPD(0) = "Insert into PQS_BRE_DETAILS Values ('" & ds.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "','','ACCEPTED','Total First Premium','" & ds.Tables("products").Rows(ProdSeq - 1)("productFPD") & "')"
            objDB.ExecuteNonSql(strFPD)
        End If
        ' Both modes pass this product's productFPD and the form number to SetSummaryFPD.
        SetSummaryFPD(ds.Tables("products").Rows(ProdSeq - 1)("productFPD"), AppNo)
        ds.Dispose()
    End Sub
End Class
