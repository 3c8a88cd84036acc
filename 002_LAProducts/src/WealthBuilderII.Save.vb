Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Partial Public Class WealthBuilderII
	Inherits Product

	''' <summary>
	''' Builds one set of SQL statements for either the QPE or the PQS tables and runs them through
	''' objDB.ExecuteNonSql. ProdSeq is the 1-based position of this product within the application,
	''' and later steps read row ProdSeq - 1 of the decision tables, so ProdSeq 2 reads index 1.
	''' </summary>
	Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
		Dim i As XmlReadMode

		Dim PayMode As String = cmbPODPaymentMode.Text
		Dim noservicetaxflag As String
		Dim installmentFlag As String
		' The clearing runs only for the first product of a PQS save. Otherwise each later product
		' in a combo would wipe the customer, product and rule rows that earlier products had just
		' inserted under the same AppNo.
		If QPEorPQS = "PQS" Then
			If ProdSeq = 1 Then
				strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
				strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
				' Rule rows are matched on the tail of APPLICATION_NO, using as many trailing
				' characters as AppNo has. For example, an AppNo of length 6 compares
				' Right([APPLICATION_NO],6) with AppNo, so any application number ending in AppNo
				' is removed.
				strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & AppNo & "'"
				objDB.ExecuteNonSql(strDeleteExitingData)
			End If
		End If
        ' DistanceMarket must convert to Boolean or this line throws. The result is stored as the
        ' text Yes or No in the DISTANCEMARKET column.
        If Convert.ToBoolean(DistanceMarket) Then
            installmentFlag = "Yes"
        Else
            installmentFlag = "No"
        End If
        noservicetaxflag = "No"
        If NoServiceTax Then
            noservicetaxflag = "Yes"
        End If
        If QPEorPQS = "QPE" Then
            If Staff Then
                ' The QPE customer row always uses '1' as APPLICATION_FORM_NO instead of AppNo.
                ' Text fields double each apostrophe so that a name such as O'Neil stays inside
                ' its quoted literal. DOB is written as a #-delimited date literal in a fixed
                ' month/day/year form, so 5 March 1980 becomes #03/05/1980#. The escaped slashes
                ' stay literal whatever the culture's date separator. CDate throws if DateOfBirth
                ' cannot be read as a date.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (" _
                & "APPLICATION_FORM_NO," _
                & "FIRST_NAME," _
                & "LAST_NAME," _
                & "DOB," _
                & "GENDER," _
                & "AGE," _
                & "AGE_PROOF," _
                & "MARITAL_STATUS," _
                & "STAFF," _
                & "ProposerNRI," _
                & "DISTANCEMARKET) " _
                & "values('" & 1 & "','" _
                & Replace(FirstName, "'", "''") & "','" _
                & Replace(LastName, "'", "''") & "'," _
                & "#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#" & ",'" _
                & Gender & "'," _
                & Age & ",'" _
                & Replace(AgeProof, "'", "''") & "','" _
                & Replace(MaritalStatus, "'", "''") & "'," _
                & "'" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & installmentFlag & "')"
            Else
                ' This matches the staff branch above except that STAFF is written as No.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (" _
                & "APPLICATION_FORM_NO," _
                & "FIRST_NAME," _
                & "LAST_NAME," _
                & "DOB," _
                & "GENDER," _
                & "AGE," _
                & "AGE_PROOF," _
                & "MARITAL_STATUS," _
                & "STAFF," _
                & "ProposerNRI," _
                & "DISTANCEMARKET) " _
                & "values('" & 1 & "','" _
                & Replace(FirstName, "'", "''") & "','" _
                & Replace(LastName, "'", "''") & "'," _
                & "#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#" & ",'" _
                & Gender & "'," _
                & Age & ",'" _
                & Replace(AgeProof, "'", "''") & "','" _
                & Replace(MaritalStatus, "'", "''") & "'," _
                & "'" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & installmentFlag & "')"
            End If

        Else
            If QPEorPQS = "PQS" Then
                If ProdSeq = 1 Then
                    If Staff Then
                        ' The PQS customer row carries the real AppNo and today's date. Unlike
                        ' DOB, APPLICATION_DATE is concatenated without an explicit format, so its
                        ' text follows the default Date-to-String conversion. STAFF is Yes in this
                        ' branch.
                        strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (" _
                            & "APPLICATION_FORM_NO," _
                            & "APPLICATION_DATE," _
                            & "FIRST_NAME," _
                            & "LAST_NAME," _
                            & "DOB," _
                            & "GENDER," _
                            & "AGE," _
                            & "AGE_PROOF," _
                            & "MARITAL_STATUS," _
                            & "STAFF," _
                            & "ProposerNRI," _
                            & "DISTANCEMARKET) " _
                            & "values('" & Replace(AppNo, "'", "''") _
                            & "','" & Date.Today _
                            & "','" & Replace(FirstName, "'", "''") & "','" _
                            & Replace(LastName, "'", "''") & "'," _
                            & "#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#" & ",'" _
                            & Gender & "'," _
                            & Age & ",'" _
                            & Replace(AgeProof, "'", "''") & "','" _
                            & Replace(MaritalStatus, "'", "''") & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & installmentFlag & "')"

                    Else
                        ' This is the non-staff twin of the insert above and differs only in
                        ' writing No to STAFF.
                        strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (" _
                            & "APPLICATION_FORM_NO," _
                            & "APPLICATION_DATE," _
                            & "FIRST_NAME," _
                            & "LAST_NAME," _
                            & "DOB," _
                            & "GENDER," _
                            & "AGE," _
                            & "AGE_PROOF," _
                            & "MARITAL_STATUS," _
                            & "STAFF," _
                            & "ProposerNRI," _
                            & "DISTANCEMARKET) " _
                            & "values('" & Replace(AppNo, "'", "''") _
                            & "','" & Date.Today _
                            & "','" & Replace(FirstName, "'", "''") & "','" _
                            & Replace(LastName, "'", "''") & "'," _
                            & "#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#" & ",'" _
                            & Gender & "'," _
                            & Age & ",'" _
                            & Replace(AgeProof, "'", "''") & "','" _
                            & Replace(MaritalStatus, "'", "''") & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & installmentFlag & "')"

                    End If
                Else
                    ' Only the first product of a PQS application writes the customer row, so
                    ' later products leave this slot empty.
                    strInsertDataSQL(0) = ""
                End If
            End If
        End If
        If QPEorPQS = "QPE" Then
            ' The statement is left open after BASEPLANSUMASSURED, and the shared tail appended
            ' further down supplies the remaining values in column order. APPLICATION_FORM_NO is
            ' '1' and APPLICATION_NUMBER is 'APP1'. Numeric text boxes go in unquoted, so their
            ' text must already be a valid number. Convert.ToInt64 and Integer.Parse throw on
            ' blank input, and Convert.ToInt64 also throws on a fractional rider premium.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (" _
            & "APPLICATION_FORM_NO," _
            & "Premium_Option," _
            & "T_ADBR_PREMIUM, " _
            & "T_ABR_PREMIUM, " _
            & "T_CIR_PREMIUM," _
            & "LSRP_PORTFOLIO, " _
            & "PROD_SEQUENCE, " _
            & "APPLICATION_NUMBER, " _
            & "PRODUCT_CODE, " _
            & "PROD_NAME, " _
            & "MODEOFPAYMENT, " _
            & "TOTAL_FIRST_PREMIUM," _
            & "MAXIMISER, " _
            & "BALANCER, " _
            & "PROTECTOR, " _
            & "PRESERVER," _
            & "MULTIPLIER," _
            & "RICH, " _
            & "ANNUALPREMIUM, " _
            & "PAYMENTTERM," _
            & "BASEPLANSUMASSURED, " _
            & "PRODUCTTERM, " _
            & "MODALPREMIUM, " _
            & "ADBR_SA, " _
            & "CIR_SA, " _
            & "WOPR_SA, " _
            & "ADBR_TERM, " _
            & "CIR_TERM, " _
            & "WOPR_TERM," _
            & "SalesChannel," _
            & "ECSCITY_UI," _
            & " ECSCITY_NAME," _
            & "MAXIMISER2, " _
            & "BALANCER2, " _
            & "PROTECTOR2, " _
            & "PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52) values('" _
            & 1 & "','" _
            & CmbPPo.Text & "'," _
            & 0 & "," _
            & 0 & "," _
            & Convert.ToInt64(txtFRDRiderTotalPremium.Text) & ",'" _
            & cmbPortfolio.Text & "'," _
            & ProdSeq & ",'" _
            & "APP" & 1 & "','" _
            & strProductCode & "','" _
            & "Wealth Builder II" & "','" _
            & PayMode & "'," _
             & txtPODTotalFirstpremium.Text & "," _
             & txtFRDGrowth.Text & "," _
             & txtFRDBalance.Text & "," _
             & txtFRDProtecter.Text & "," _
             & txtFRDPreserver.Text & "," _
             & txtFRDMultiplier.Text & "," _
             & txtFRDRICH.Text & "," _
             & txtPODAnnualPremium.Text & "," _
             & Integer.Parse(txtPODPPT.Text) & "," _
             & txtPODSumAssured.Text
        ElseIf QPEorPQS = "PQS" Then
            ' Unlike QPE, this list puts ANNUALPREMIUM straight after TOTAL_FIRST_PREMIUM, and the
            ' value order below follows that. The state column receives the literal 1. AppNo fills
            ' both APPLICATION_FORM_NO and APPLICATION_NUMBER; the later update overwrites
            ' APPLICATION_NUMBER from the decision XML.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (" _
            & "state," _
            & "APPLICATION_FORM_NO," _
            & "Premium_Option," _
            & "T_ADBR_PREMIUM, " _
            & "T_ABR_PREMIUM, " _
            & "T_CIR_PREMIUM," _
            & "LSRP_PORTFOLIO, " _
            & "PROD_SEQUENCE, " _
            & "APPLICATION_NUMBER, " _
            & "PRODUCT_CODE, " _
            & "PROD_NAME, " _
            & "MODEOFPAYMENT, " _
            & "TOTAL_FIRST_PREMIUM, " _
            & "ANNUALPREMIUM," _
            & "MAXIMISER, " _
            & "BALANCER, " _
            & "PROTECTOR, " _
            & "PRESERVER," _
            & "MULTIPLIER," _
            & "RICH, " _
            & "PAYMENTTERM," _
            & "BASEPLANSUMASSURED, " _
            & "ADDRESS_PROOF," _
            & "IDENTITY_PROOF," _
            & "PIN_CODE," _
            & "MICR_CODE," _
            & "HT_WT," _
            & "INCOME_PROOF," _
            & "EBI_PROOF," _
            & "NOM_AP, " _
            & "COLLECTEDPRODUCTFPD, " _
            & "MODEOFPAYMENTFPD, " _
            & "PRODUCTTERM, " _
            & "MODALPREMIUM, " _
            & "ADBR_SA, " _
            & "CIR_SA, " _
            & "WOPR_SA, " _
            & "ADBR_TERM, " _
            & "CIR_TERM, " _
            & "WOPR_TERM," _
            & "SalesChannel," _
            & "ECSCITY_UI," _
            & " ECSCITY_NAME," _
            & "MAXIMISER2, " _
            & "BALANCER2, " _
            & "PROTECTOR2, " _
            & "PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52) values(" _
            & 1 & ",'" _
            & AppNo & "','" _
            & CmbPPo.Text & "'," _
            & 0 & "," _
            & 0 & "," _
            & Convert.ToInt64(txtFRDRiderTotalPremium.Text) & ",'" _
            & cmbPortfolio.Text & "'," _
            & ProdSeq & ",'" _
            & AppNo & "','" _
            & strProductCode & "','" _
            & "Wealth Builder II" & "','" _
            & PayMode & "'," _
             & txtPODTotalFirstpremium.Text & "," _
             & txtPODAnnualPremium.Text & "," _
             & txtFRDGrowth.Text & "," _
             & txtFRDBalance.Text & "," _
             & txtFRDProtecter.Text & "," _
             & txtFRDPreserver.Text & "," _
             & txtFRDMultiplier.Text & "," _
             & txtFRDRICH.Text & "," _
             & Integer.Parse(txtPODPPT.Text) & "," _
             & txtPODSumAssured.Text
        End If

        ' The PQS column list has ten extra columns, from ADDRESS_PROOF to MODEOFPAYMENTFPD,
        ' between BASEPLANSUMASSURED and PRODUCTTERM. This block appends exactly those ten values
        ' in that order, before the tail that both modes share.
        If QPEorPQS = "PQS" Then

            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" _
            & AddressPhotoProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" _
            & IdentityProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" _
            & PinCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" _
            & MicrCode & "'"

            ' Each Boolean flag is stored as the text Submitted or Not Submitted rather than as a
            ' true/false value.
            strInsertDataSQL(1) = strInsertDataSQL(1) _
             & IIf(IsHtWtSubmitted, ",'" & "Submitted" & "'", ",'" & "Not Submitted" & "'")

            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" _
            & IncomeProof & "'"

            strInsertDataSQL(1) = strInsertDataSQL(1) _
             & IIf(IsSignedBI, ",'" & "Submitted" & "'", ",'" & "Not Submitted" & "'")

            strInsertDataSQL(1) = strInsertDataSQL(1) _
             & IIf(IsNomPropAppointee, ",'" & "Submitted" & "'", ",'" & "Not Submitted" & "'")

            ' TotalFPD goes in unquoted as a number for COLLECTEDPRODUCTFPD, while PayModeFPD that
            ' follows is quoted text.
            strInsertDataSQL(1) = strInsertDataSQL(1) _
             & "," & TotalFPD

            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" _
            & PayModeFPD & "'"

        End If

        ' The shared tail starts here. PRODUCTTERM and MODALPREMIUM come first, followed by six
        ' zeros for ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM and WOPR_TERM.
        strInsertDataSQL(1) = strInsertDataSQL(1) _
        & "," & cmbTerm.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) _
        & "," & txtPODModalPremium.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) _
        & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) _
        & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) _
        & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) _
        & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) _
        & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) _
        & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) _
            & ",'" & cmbSalesChannel.Text & "'"
        ' The ECS city fills both ECSCITY_UI and ECSCITY_NAME only when the payment mode text is
        ' exactly Monthly-ECS. The quote opened here is closed by the next step, so a Quarterly
        ' mode produces ,'','' for the two columns.
        strInsertDataSQL(1) = strInsertDataSQL(1) _
         & ",'" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")
        strInsertDataSQL(1) = strInsertDataSQL(1) _
         & "','" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")

        ' This closes the last city literal, then supplies nine zeros for MAXIMISER2 through
        ' MAXIMISER52 and ends the values list.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "'," _
         & 0 & "," _
         & 0 & "," _
         & 0 & "," _
         & 0 & "," _
         & 0 & "," _
         & 0 & "," _
         & 0 & "," _
         & 0 & "," _
         & 0 & ")"

        ' QPE reads its decisions from dsQPE, so dsTemp then refers to that same DataSet and the
        ' new one is discarded. PQS loads the XML at strFilePath instead. That file must contain
        ' the finalApplicationDecision, finalProductDecision, products and ruleDecisions tables,
        ' or the lookups below fail on a missing table.
        Dim dsTemp As New DataSet
        If QPEorPQS = "QPE" Then
            dsTemp = dsQPE
        Else
            i = dsTemp.ReadXml(strFilePath)
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The customer row takes the first application-level decision. This runs for every
            ' product of a PQS save and rewrites the same values each time.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" _
                & Replace(dsTemp.Tables("finalApplicationDecision").Rows(0).Item("ruleName").ToString(), "'", "''") & "', Decision = '" _
                & Replace(dsTemp.Tables("finalApplicationDecision").Rows(0).Item("decision").ToString(), "'", "''") & "', Comment ='" _
                & Replace(dsTemp.Tables("finalApplicationDecision").Rows(0).Item("comment").ToString(), "'", "''") & "', Requirement = '" _
                & Replace(dsTemp.Tables("finalApplicationDecision").Rows(0).Item("requirement").ToString(), "'", "''") & "' Where APPLICATION_FORM_NO = '" & AppNo & "'"
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            Dim str As String
            ' Only one identity choice is recorded, and the first true flag wins in the order PAN,
            ' Form 60, NRI declaration. The caption text of the matching check box is what gets
            ' stored.
            If IsPan = True Then
                str = ChkPan.Text
            ElseIf IsForm60 = True Then
                str = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                str = ChkNRI.Text
            Else
                str = ""
            End If

            ' This targets only the product row inserted above, by AppNo and PROD_SEQUENCE. It
            ' copies that product's decision and replaces APPLICATION_NUMBER with the
            ' applicationNumber at the same index in the products table, so the XML rows must be
            ' in product order.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & str & "',RuleName = '" _
                & Replace(dsTemp.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName").ToString(), "'", "''") & "', Decision = '" _
                & Replace(dsTemp.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision").ToString(), "'", "''") & "', Comment ='" _
                & Replace(dsTemp.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment").ToString(), "'", "''") & "', Requirement = '" _
                & Replace(dsTemp.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement").ToString(), "'", "''") & "', APPLICATION_NUMBER='" _
                & dsTemp.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "' Where APPLICATION_FORM_NO = '" _
                & AppNo & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' The four statements are passed together in slot order: customer insert, product insert,
        ' customer update, product update. The updates sit after the inserts because they target
        ' the rows those inserts create, or, for a later product, the customer row written by the
        ' first product.
        objDB.ExecuteNonSql(strInsertDataSQL)

        Dim strSummarySQL(1) As String

        ' In QPE the loop body does nothing, but the ruleDecisions table must still exist in dsQPE
        ' for the row count to be read.
        For j As Integer = 0 To dsTemp.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then

            ElseIf QPEorPQS = "PQS" Then
                ' A rule decision belongs to this product when its products_Id equals ProdSeq - 1.
                ' Non-matching rows blank the statement, and ExecuteNonSql is still called for
                ' them.
                If dsTemp.Tables("ruleDecisions").Rows(j).Item("products_Id") = ProdSeq - 1 Then
                    ' This is a positional insert with no column list. The values are the
                    ' product's application number, rule name, decision, comment and requirement.
                    strSummarySQL(0) = "Insert into PQS_BRE_DETAILS Values ('" _
                     & dsTemp.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','" _
                     & Replace(dsTemp.Tables("ruleDecisions").Rows(j).Item("ruleName").ToString(), "'", "''") & "','" _
                     & Replace(dsTemp.Tables("ruleDecisions").Rows(j).Item("decision").ToString(), "'", "''") & "','" _
                     & Replace(dsTemp.Tables("ruleDecisions").Rows(j).Item("comment").ToString(), "'", "''") & "','" _
                     & Replace(dsTemp.Tables("ruleDecisions").Rows(j).Item("requirement").ToString(), "'", "''") & "')"
                Else
                    strSummarySQL(0) = ""
                End If
                objDB.ExecuteNonSql(strSummarySQL)

            End If
        Next

        Dim strSummarySQL1(1) As String
        If QPEorPQS = "QPE" Then
            'We follow the old steps in QPE currently we has no consideration about that.
            'Here we write the solution for only PQS..in QPE the old conditions follws.
        ElseIf QPEorPQS = "PQS" Then
            ' Each PQS product also gets one summary rule row. It has an empty rule name, the
            ' decision ACCEPTED, the comment Total First Premium, and the product's productFPD in
            ' the requirement position.
            strSummarySQL1(0) = "Insert into PQS_BRE_DETAILS Values ('" _
            & dsTemp.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','','" _
            & "ACCEPTED" & "','" _
            & "Total First Premium" & "','" _
            & dsTemp.Tables("products").Rows(ProdSeq - 1).Item("productFPD") & "')"

            objDB.ExecuteNonSql(strSummarySQL1)
        End If
        ' This runs for both modes. For QPE it reads productFPD from the products table in dsQPE,
        ' row ProdSeq - 1.
        SetSummaryFPD(dsTemp.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)
        dsTemp.Dispose()
	End Sub

End Class
