' Writes one applicant and one product of a HealthSaver proposal into the database, in one of two
' modes selected by the QPEorPQS string. In "QPE" mode it inserts a customer row and a product row
' with the fixed form number 1 and takes its rule data from the in-memory dsQPE dataset. In "PQS"
' mode it reads the rule-engine XML at strFilePath into a DataSet, inserts the rows under AppNo,
' then updates them with the application and product decisions and adds one PQS_BRE_DETAILS row
' per rule decision of this product. The method runs once per product with ProdSeq counting from
' 1; only the first call clears old rows and writes the customer row. Both modes end by passing
' the product's first premium to SetSummaryFPD.
Imports System.Data.OleDb
Imports LAProducts.CurrencyConversion
Imports LAProducts.SIFunctions

Partial Public Class HealthSaver
    Inherits Product

    '---------------------------------------------------------------------------------------------------------'
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, _
                                            Optional ByVal ProdSeq As Int32 = 1)

        ' Turns the DistanceMarket setting into the "Yes"/"No" text stored in the DISTANCEMARKET
        ' column of both customer tables.
        Dim flagDistMark As String
        If Convert.ToBoolean(DistanceMarket) = True Then
            flagDistMark = "Yes"
        Else
            flagDistMark = "No"
        End If

        ' Runs before any statement is built, so whatever it sets is already in place when the
        ' spouse and child fields are read into the product insert below.
        SetFamilyMembersDetail()

        '------- Filling the XML file data into the dataset-----------------
        If QPEorPQS = "PQS" Then
            ' Old rows are cleared only on the first product of an application; later products of
            ' the same AppNo add rows instead of removing those written for earlier products.
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & EscapeSqlText(AppNo) & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & EscapeSqlText(AppNo) & "'"
                ' BRE rows are keyed by the product application number from the XML, not by AppNo,
                ' so they are matched by their trailing characters: with AppNo "12345" (length 5),
                ' any APPLICATION_NO ending in "12345" is deleted.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & EscapeSqlText(AppNo) & "'"

                objDB.ExecuteNonSql(strDeleteExitingData)

            End If
        End If


        If QPEorPQS = "QPE" Then
            If Staff Then
                ' QPE rows always use form number 1. The date of birth is written as a
                ' #MM/dd/yyyy# literal with the invariant culture, and the escaped slash keeps a
                ' literal "/" whatever the current date separator, so 5 March 1980 becomes
                ' #03/05/1980#. STAFF is the fixed text "Yes" here and "No" in the Else branch,
                ' and ProposerNRI takes the NoServiceTax flag.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF," _
                 & "ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & Replace(FirstName & "", "'", "''") & "','" & Replace(LastName & "", "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & EscapeSqlText(Gender) & "'," & Age & ",'" & EscapeSqlText(AgeProof) & "','" & EscapeSqlText(MaritalStatus) & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & flagDistMark & "')"
            Else
               strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF," _
               & "ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & Replace(FirstName & "", "'", "''") & "','" & Replace(LastName & "", "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & EscapeSqlText(Gender) & "'," & Age & ",'" & EscapeSqlText(AgeProof) & "','" & EscapeSqlText(MaritalStatus) & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & flagDistMark & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                If Staff Then
                    ' Unlike the QPE insert, this one stores AppNo and adds APPLICATION_DATE,
                    ' which is Date.Today in the current culture's default text form rather than a
                    ' #...# literal.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF," _
                     & "ProposerNRI,DISTANCEMARKET) values('" & EscapeSqlText(AppNo) & "','" & Date.Today & "','" & Replace(FirstName & "", "'", "''") & "','" & Replace(LastName & "", "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & EscapeSqlText(Gender) & "'," & Age & ",'" & EscapeSqlText(AgeProof) & "','" & EscapeSqlText(MaritalStatus) & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & flagDistMark & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF," _
                     & "ProposerNRI,DISTANCEMARKET) values('" & EscapeSqlText(AppNo) & "','" & Date.Today & "','" & Replace(FirstName & "", "'", "''") & "','" & Replace(LastName & "", "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & EscapeSqlText(Gender) & "'," _
                     & Age & ",'" & EscapeSqlText(AgeProof) & "','" & EscapeSqlText(MaritalStatus) & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & flagDistMark & "')"
                End If
            Else
                ' For the second and later products the customer slot is blanked, so the customer
                ' row is written once per application. strInsertDataSQL is not declared in this
                ' method, so without this the statement from the previous call would still sit in
                ' slot 0.
                strInsertDataSQL(0) = ""
            End If
        End If

        If QPEorPQS = "QPE" Then
            ' The column list is built one name at a time and must stay in the same order as the
            ' values appended from the values clause onward; adding or moving a column means
            ' changing both places.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS ( "
            strInsertDataSQL(1) += " APPLICATION_FORM_NO,"
            strInsertDataSQL(1) += " PROD_SEQUENCE, "
            strInsertDataSQL(1) += "APPLICATION_NUMBER, "
            strInsertDataSQL(1) += "PROD_NAME,"
            strInsertDataSQL(1) += "PRODUCT_CODE,"
            strInsertDataSQL(1) += "MODEOFPAYMENT,"
            strInsertDataSQL(1) += "ECSCITY_NAME,"
            strInsertDataSQL(1) += "BASEPLANSUMASSURED, "
            strInsertDataSQL(1) += "PRODUCTTERM, "
            strInsertDataSQL(1) += "ANNUAL_PREMIUM,"
            strInsertDataSQL(1) += "MODALPREMIUM,"
            strInsertDataSQL(1) += "TOTAL_FIRST_PREMIUM,"
            strInsertDataSQL(1) += "LSRP_PORTFOLIO,"
            strInsertDataSQL(1) += "MAXIMISER,"
            strInsertDataSQL(1) += "BALANCER,"
            strInsertDataSQL(1) += "PROTECTOR,"
            strInsertDataSQL(1) += "PRESERVER,"
            strInsertDataSQL(1) += "MA_SPOUSE,"
            strInsertDataSQL(1) += "MA_SPOUSENAME," & vbTab
            strInsertDataSQL(1) += "MA_SPOUSEGENDER,"
            strInsertDataSQL(1) += "MA_SPOUSEDOB,"
            strInsertDataSQL(1) += "MA_SPOUSEAGE,"
            strInsertDataSQL(1) += "MA_CHILD1,"
            strInsertDataSQL(1) += "MA_CHILD1NAME,"
            strInsertDataSQL(1) += "MA_CHILD1GENDER,"
            strInsertDataSQL(1) += "MA_CHILD1DOB,"
            strInsertDataSQL(1) += "MA_CHILD1AGE,"
            strInsertDataSQL(1) += "MA_CHILD2,"
            strInsertDataSQL(1) += "MA_CHILD2NAME,"
            strInsertDataSQL(1) += "MA_CHILD2GENDER,"
            strInsertDataSQL(1) += "MA_CHILD2DOB,"
            strInsertDataSQL(1) += "MA_CHILD2AGE,"
            strInsertDataSQL(1) += "MA_CHILD3,"
            strInsertDataSQL(1) += "MA_CHILD3NAME,"
            strInsertDataSQL(1) += "MA_CHILD3GENDER,"
            strInsertDataSQL(1) += "MA_CHILD3DOB,"
            strInsertDataSQL(1) += "MA_CHILD3AGE,SalesChannel,PREMIUM_TYPE)"

            strInsertDataSQL(1) += "values"

            ' The QPE values start with form number '1' and application number 'APP1'. Each
            ' Convert.ToDecimal throws if its textbox is blank or not numeric, so a bad amount
            ' stops the method before anything is executed.
            strInsertDataSQL(1) += "('" & 1 & "'," & ProdSeq & ",'" & "APP" & 1 & "','" & EscapeSqlText(StrProductName) & "','" & EscapeSqlText(strProductCode) & "','" & EscapeSqlText(cmbPODPaymentMode.Text) & "','"
            strInsertDataSQL(1) += EscapeSqlText(cmbPODECSCity.Text) & "',"
            strInsertDataSQL(1) += Convert.ToDecimal(cmbPODAnnualLimit.Text) & ",'"
            strInsertDataSQL(1) += EscapeSqlText(txtPODTerm.Text) & "',"
            strInsertDataSQL(1) += Convert.ToDecimal(txtPODAnnualPremium.Text) & ","
            strInsertDataSQL(1) += Convert.ToDecimal(txtPODModalPremium.Text) & ","
            strInsertDataSQL(1) += Convert.ToDecimal(txtPODTotalFirstPremium.Text) & ",'"
            strInsertDataSQL(1) += EscapeSqlText(cmbPODPortfolioStratergy.Text) & "',"
            strInsertDataSQL(1) += Convert.ToDecimal(txtFRDGrowth.Text) & ","
            strInsertDataSQL(1) += Convert.ToDecimal(txtFRDBalance.Text) & ","
            strInsertDataSQL(1) += Convert.ToDecimal(txtFRDProtecter.Text) & ","
            strInsertDataSQL(1) += Convert.ToDecimal(txtFRDPreserver.Text) & ","
            ' Each of the spouse and three child groups is written as flag, name, gender, #date#
            ' and age, matching the MA_ columns in that order.
            strInsertDataSQL(1) += bchkSpouse & ",'"
            strInsertDataSQL(1) += Replace(strSpouseName & "", "'", "''") & "','"
            strInsertDataSQL(1) += EscapeSqlText(strSpouseGender) & "',#"
            strInsertDataSQL(1) += dtSpouseDOB.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,"
            strInsertDataSQL(1) += intSpouseAge & ","
            strInsertDataSQL(1) += bchkChild1 & ",'"
            strInsertDataSQL(1) += Replace(strChild1Name & "", "'", "''") & "','"
            strInsertDataSQL(1) += EscapeSqlText(strChild1Gender) & "',#"
            strInsertDataSQL(1) += dtChild1DOB.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,"
            strInsertDataSQL(1) += intChild1Age & ","
            strInsertDataSQL(1) += bchkChild2 & ",'"
            strInsertDataSQL(1) += Replace(strChild2Name & "", "'", "''") & "','"
            strInsertDataSQL(1) += EscapeSqlText(strChild2Gender) & "',#"
            strInsertDataSQL(1) += dtChild2DOB.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,"
            strInsertDataSQL(1) += intChild2Age & ","
            strInsertDataSQL(1) += bchkChild3 & ",'"
            strInsertDataSQL(1) += Replace(strChild3Name & "", "'", "''") & "','"
            strInsertDataSQL(1) += EscapeSqlText(strChild3Gender) & "',#"
            strInsertDataSQL(1) += dtChild3DOB.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,"
            strInsertDataSQL(1) += intChild3Age & ",'" & EscapeSqlText(cmbSalesChannel.Text) & "','" & IIf(Me.chkRGF.Checked = True, "Yes", "No") & "')"
        Else
            If QPEorPQS = "PQS" Then
                ' The PQS product row has more columns than the QPE one: a leading state column
                ' (always 1) and the proof, PIN, MICR, first-premium and FPD payment-mode columns
                ' at the end.
                strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PROD_NAME, PRODUCT_CODE, MODEOFPAYMENT, ECSCITY_NAME, BASEPLANSUMASSURED, " _
                    & "PRODUCTTERM, ANNUAL_PREMIUM, MODALPREMIUM, TOTAL_FIRST_PREMIUM, LSRP_PORTFOLIO, MAXIMISER, BALANCER, PROTECTOR, PRESERVER," _
                    & " MA_SPOUSE, MA_SPOUSENAME, MA_SPOUSEGENDER, MA_SPOUSEDOB, " _
                      & "MA_SPOUSEAGE, MA_CHILD1, MA_CHILD1NAME, MA_CHILD1GENDER, MA_CHILD1DOB," _
                      & " MA_CHILD1AGE, MA_CHILD2, MA_CHILD2NAME, MA_CHILD2GENDER, " _
                      & "MA_CHILD2DOB, MA_CHILD2AGE, MA_CHILD3, MA_CHILD3NAME, " _
                      & "MA_CHILD3GENDER, MA_CHILD3DOB, MA_CHILD3AGE, PREMIUM_TYPE, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD,SalesChannel,MODEOFPAYMENTFPD)"
                ' APPLICATION_NUMBER is first set to AppNo and is later overwritten by the product
                ' update with the number from the XML. The ECS city is kept only when the payment
                ' mode is exactly "Monthly-ECS"; any other mode stores an empty string.
                strInsertDataSQL(1) += "values(1,'" & EscapeSqlText(AppNo) & "'," & ProdSeq & ",'" & EscapeSqlText(AppNo) & "','" & EscapeSqlText(StrProductName) & "','" & EscapeSqlText(strProductCode) & "','" & EscapeSqlText(cmbPODPaymentMode.Text) & "','" & EscapeSqlText(IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")) & "'," & Convert.ToDecimal(cmbPODAnnualLimit.Text) & ",'" & EscapeSqlText(txtPODTerm.Text) & "'," _
                      & Convert.ToDecimal(txtPODAnnualPremium.Text) & "," & Convert.ToDecimal(txtPODModalPremium.Text) & "," & Convert.ToDecimal(txtPODTotalFirstPremium.Text) & ",'" & EscapeSqlText(cmbPODPortfolioStratergy.Text) & "'," & Convert.ToDecimal(txtFRDGrowth.Text) & "," & Convert.ToDecimal(txtFRDBalance.Text) & "," & Convert.ToDecimal(txtFRDProtecter.Text) & "," & Convert.ToDecimal(txtFRDPreserver.Text) & "," & bchkSpouse & ",'" & Replace(strSpouseName & "", "'", "''") & "','" & EscapeSqlText(strSpouseGender) & "',#" & dtSpouseDOB.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & intSpouseAge & "," & bchkChild1 & ",'" & Replace(strChild1Name & "", "'", "''") & "','" & EscapeSqlText(strChild1Gender) & "',#" & dtChild1DOB.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & intChild1Age & "," & bchkChild2 & ",'" & Replace(strChild2Name & "", "'", "''") & _
                      "','" & EscapeSqlText(strChild2Gender) & "',#" & dtChild2DOB.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & intChild2Age & "," & bchkChild3 & ",'" & Replace(strChild3Name & "", "'", "''") & "','" & EscapeSqlText(strChild3Gender) & "',#" & dtChild3DOB.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & intChild3Age & ",'" & IIf(Me.chkRGF.Checked = True, "Yes", "No")

                ' The leading quote here closes the PREMIUM_TYPE value that the previous statement
                ' left open.
                strInsertDataSQL(1) += "','" & EscapeSqlText(AddressPhotoProof) & "'"

                strInsertDataSQL(1) += ",'" & EscapeSqlText(IdentityProof) & "'"

                strInsertDataSQL(1) += ",'" & EscapeSqlText(PinCode) & "'"

                strInsertDataSQL(1) += ",'" & EscapeSqlText(MicrCode) & "'"

                ' Each IIf returns the whole fragment, comma included, so HT_WT, EBI_PROOF and
                ' NOM_AP each hold 'Submitted' or 'Not Submitted'.
                strInsertDataSQL(1) &= IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")

                strInsertDataSQL(1) += ",'" & EscapeSqlText(IncomeProof) & "'"

                strInsertDataSQL(1) &= IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")

                strInsertDataSQL(1) &= IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
                ' TotalFPD goes unquoted into COLLECTEDPRODUCTFPD as a number.
                strInsertDataSQL(1) += "," & TotalFPD

                strInsertDataSQL(1) += ",'" & EscapeSqlText(cmbSalesChannel.Text) & "'"
                strInsertDataSQL(1) += ",'" & EscapeSqlText(PayModeFPD) & "')"
            End If
        End If

        Dim dsXMLData As New DataSet

        If QPEorPQS = "QPE" Then
            ' In QPE mode dsXMLData refers to the same dsQPE object, so the Dispose at the end of
            ' the method is called on dsQPE itself.
            dsXMLData = dsQPE
        Else
            ' ReadXml infers its tables from element names. The code below expects
            ' finalApplicationDecision, finalProductDecision, products and ruleDecisions; if one
            ' is missing, the Tables lookup gives Nothing and the access fails.
            dsXMLData.ReadXml(strFilePath)
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The application-level decision always comes from the first row of
            ' finalApplicationDecision and goes onto the customer row written by the first
            ' product.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & EscapeSqlText(dsXMLData.Tables("finalApplicationDecision").Rows(0).Item("ruleName")) & "', Decision = '" & EscapeSqlText(dsXMLData.Tables("finalApplicationDecision").Rows(0).Item("decision")) & "', Comment ='" & EscapeSqlText(dsXMLData.Tables("finalApplicationDecision").Rows(0).Item("comment")) & "', Requirement = '" & EscapeSqlText(dsXMLData.Tables("finalApplicationDecision").Rows(0).Item("requirement")) & "' Where APPLICATION_FORM_NO = '" & EscapeSqlText(AppNo) & "'"
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            Dim strPan As String
            ' The PAN column gets the text of the first ticked option, checked in this order: PAN,
            ' Form 60, NRI declaration. If none is ticked it gets an empty string.
            If IsPan = True Then
                strPan = ChkPan.Text
            ElseIf IsForm60 = True Then
                strPan = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                strPan = ChkNRI.Text
            Else
                strPan = ""
            End If


            ' Row ProdSeq - 1 of finalProductDecision and products belongs to this product, so
            ' ProdSeq 2 reads row index 1. The WHERE clause on PROD_SEQUENCE keeps the update to
            ' this product's row.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & EscapeSqlText(strPan) & "',RuleName = '" & EscapeSqlText(dsXMLData.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName")) & "', Decision = '" & EscapeSqlText(dsXMLData.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision")) & "', Comment ='" & EscapeSqlText(dsXMLData.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment")) & "', Requirement = '" & EscapeSqlText(dsXMLData.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement")) & "', APPLICATION_NUMBER='" & EscapeSqlText(dsXMLData.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "' Where APPLICATION_FORM_NO = '" & EscapeSqlText(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' The slots run as one batch in the order insert customer, insert product, update
        ' customer, update product; both updates target rows inserted earlier in the same batch,
        ' so this order must be kept.
        objDB.ExecuteNonSql(strInsertDataSQL)

        ' The array has slots 0 and 1; only slot 0 is filled below.
        Dim strInsertNewDataSQL(1) As String

        ' Only PQS does anything in this loop. QPE saves no per-rule rows.
        For i As Integer = 0 To dsXMLData.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then

            ElseIf QPEorPQS = "PQS" Then
                ' ReadXml numbers the nested products elements from 0 in the inferred products_Id
                ' column, so products_Id = ProdSeq - 1 picks out this product's rule decisions.
                ' For example, ProdSeq 1 keeps rows whose products_Id is 0.
                If dsXMLData.Tables("ruleDecisions").Rows(i).Item("products_Id") = ProdSeq - 1 Then
                    strInsertNewDataSQL(0) = "Insert into PQS_BRE_DETAILS Values ('" & EscapeSqlText(dsXMLData.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','" & EscapeSqlText(dsXMLData.Tables("ruleDecisions").Rows(i).Item("ruleName")) & "','" & EscapeSqlText(dsXMLData.Tables("ruleDecisions").Rows(i).Item("decision")) & "','" & EscapeSqlText(dsXMLData.Tables("ruleDecisions").Rows(i).Item("comment")) & "','" & EscapeSqlText(dsXMLData.Tables("ruleDecisions").Rows(i).Item("requirement")) & "')"
                Else
                    ' Rows of other products blank the slot so that the previous rule's insert is
                    ' not executed again for this row.
                    strInsertNewDataSQL(0) = ""
                End If

                objDB.ExecuteNonSql(strInsertNewDataSQL)
            End If
        Next

        Dim strInsertTotalFPDSQL(1) As String

        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' After the rule rows, one more BRE row records the product's first premium: empty
            ' rule name, decision ACCEPTED, comment "Total First Premium" and the productFPD value
            ' as the requirement.
            strInsertTotalFPDSQL(0) = "Insert into PQS_BRE_DETAILS Values ('" & EscapeSqlText(dsXMLData.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','','" & "ACCEPTED" & "','" & "Total First Premium" & "','" & EscapeSqlText(dsXMLData.Tables("products").Rows(ProdSeq - 1).Item("productFPD")) & "')"
            objDB.ExecuteNonSql(strInsertTotalFPDSQL)
        End If

        ' Runs in both modes. In QPE mode dsQPE must therefore also hold a products table with a
        ' row at index ProdSeq - 1.
        SetSummaryFPD(dsXMLData.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)

        dsXMLData.Dispose()

    End Sub

    ''' <summary>
    ''' Convert.ToString turns Nothing and DBNull.Value into an empty string, so missing XML values
    ''' store as ''. Single quotes are doubled so the value stays inside its SQL literal: O'Brien
    ''' becomes O''Brien.
    ''' </summary>
    Private Shared Function EscapeSqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    '---------------------------------------------------------------------------------------------------------'
End Class
