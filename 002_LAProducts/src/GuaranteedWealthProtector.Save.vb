Imports System.Data.OleDb
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class GuaranteedWealthProtector
    Inherits LAProducts.Product

    ''' <summary>
    ''' Builds SQL for either "QPE" or "PQS" mode into the shared strInsertDataSQL slots and runs
    ''' them through objDB.ExecuteNonSql. Slot 0 inserts the customer row, slot 1 the product row,
    ''' and slots 2 and 3 (PQS only) copy decisions from the XML into those rows. In PQS mode it
    ''' then adds PQS_BRE_DETAILS rows. In both modes it ends by passing this product's first
    ''' premium to SetSummaryFPD. ProdSeq is 1-based and picks row ProdSeq - 1 of the XML tables.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                ' AppNo goes through EscapeSqlText, so a quote inside it is doubled rather than
                ' ending the SQL string.
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & EscapeSqlText(AppNo) & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & EscapeSqlText(AppNo) & "'"
                ' Matches on the trailing characters of APPLICATION_NO, taking as many as AppNo
                ' has. For example, AppNo "12345" (length 5) matches an APPLICATION_NO of
                ' "P12345", because Right(..., 5) gives "12345".
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & EscapeSqlText(AppNo) & "'"
                ' Old rows are removed only for the first product of a PQS save, so saving
                ' products 2, 3, … of the same application does not wipe rows that product 1 has
                ' just written.
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If
        Dim DistanceMarketValue As String
        ' DISTANCEMARKET is stored as the text "Yes" or "No", not as a Boolean.
        If Convert.ToBoolean(DistanceMarket) = True Then DistanceMarketValue = "Yes" Else DistanceMarketValue = "No"
        If QPEorPQS = "QPE" Then
            ' In QPE mode the form number is the fixed text '1', not AppNo. The Staff branches
            ' differ only in the STAFF value, "Yes" or "No". ProposerNRI is filled from
            ' NoServiceTax. DOB is written as an Access #MM/dd/yyyy# literal with the invariant
            ' culture, so the day and month order doesn't depend on the machine's locale.
            If Staff Then

                'Change & Rev : QPEvLAProUD1- Senior Citizen_V2 03/03/2014
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO" & _
                                       ",FIRST_NAME" & _
                                       ",LAST_NAME" & _
                                       ",DOB" & _
                                       ",GENDER" & _
                                       ",AGE" & _
                                       ",AGE_PROOF" & _
                                       ",MARITAL_STATUS" & _
                                       ",STAFF" & _
                                       ",ProposerNRI" & _
                                       ",DISTANCEMARKET" & _
                                       ") values(" & _
                                      "'" & 1 & "','" & _
                                       EscapeSqlText(FirstName) & "','" & _
                                       EscapeSqlText(LastName) & "'," & _
                                       "#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                                       EscapeSqlText(Gender) & "'," & _
                                       Age & ",'" & _
                                       EscapeSqlText(AgeProof) & "','" & _
                                       EscapeSqlText(MaritalStatus) & "','" & _
                                       "Yes" & "','" & _
                                       IIf(NoServiceTax = True, "Yes", "No") & "','" & _
                                       DistanceMarketValue & "'" & ")"
            Else

                'Change & Rev : QPEvLAProUD1- Senior Citizen_V2 03/03/2014
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO" & _
                                       ",FIRST_NAME" & _
                                       ",LAST_NAME" & _
                                       ",DOB" & _
                                       ",GENDER" & _
                                       ",AGE" & _
                                       ",AGE_PROOF" & _
                                       ",MARITAL_STATUS" & _
                                       ",STAFF" & _
                                       ",ProposerNRI" & _
                                       ",DISTANCEMARKET" & _
                                       ") values(" & _
                                      "'" & 1 & "','" & _
                                       EscapeSqlText(FirstName) & "','" & _
                                       EscapeSqlText(LastName) & "'," & _
                                       "#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                                       EscapeSqlText(Gender) & "'," & _
                                       Age & ",'" & _
                                       EscapeSqlText(AgeProof) & "','" & _
                                       EscapeSqlText(MaritalStatus) & "','" & _
                                       "No" & "','" & _
                                       IIf(NoServiceTax = True, "Yes", "No") & "','" & _
                                        DistanceMarketValue & "'" & ")"
            End If
        ElseIf QPEorPQS = "PQS" Then
            ' Only the first product of a PQS save inserts the customer row. The application date
            ' comes from DateTime.Today turned into text with the current culture's format.
            If ProdSeq = 1 Then
                If Staff Then

                    'Change & Rev : QPEvLAProUD1- Senior Citizen_V2 03/03/2014
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO" & _
                                            ",APPLICATION_DATE" & _
                                            ",FIRST_NAME" & _
                                            ",LAST_NAME" & _
                                            ",DOB" & _
                                            ",GENDER" & _
                                            ",AGE" & _
                                            ",AGE_PROOF" & _
                                            ",MARITAL_STATUS" & _
                                            ",STAFF" & _
                                            ",ProposerNRI" & _
                                            ",DISTANCEMARKET" & _
                                            ") values(" & _
                                           "'" & EscapeSqlText(AppNo) & "','" & _
                                            System.DateTime.Today & "','" & _
                                            EscapeSqlText(FirstName) & "','" & _
                                            EscapeSqlText(LastName) & "'," & _
                                            "#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                                            EscapeSqlText(Gender) & "'," & _
                                            Age & ",'" & _
                                            EscapeSqlText(AgeProof) & "','" & _
                                            EscapeSqlText(MaritalStatus) & "','" & _
                                            "Yes" & "','" & _
                                            IIf(NoServiceTax = True, "Yes", "No") & "','" & _
                                            DistanceMarketValue & "'" & ")"
                Else

                    'Change & Rev : QPEvLAProUD1- Senior Citizen_V2 03/03/2014
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO" & _
                                           ",APPLICATION_DATE" & _
                                           ",FIRST_NAME" & _
                                           ",LAST_NAME" & _
                                           ",DOB" & _
                                           ",GENDER" & _
                                           ",AGE" & _
                                           ",AGE_PROOF" & _
                                           ",MARITAL_STATUS" & _
                                           ",STAFF" & _
                                           ",ProposerNRI" & _
                                           ",DISTANCEMARKET" & _
                                           ") values(" & _
                                          "'" & EscapeSqlText(AppNo) & "','" & _
                                           System.DateTime.Today & "','" & _
                                           EscapeSqlText(FirstName) & "','" & _
                                           EscapeSqlText(LastName) & "'," & _
                                           "#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                                           EscapeSqlText(Gender) & "'," & _
                                           Age & ",'" & _
                                           EscapeSqlText(AgeProof) & "','" & _
                                           EscapeSqlText(MaritalStatus) & "','" & _
                                           "No" & "','" & _
                                           IIf(NoServiceTax = True, "Yes", "No") & "','" & _
                                           DistanceMarketValue & "'" & ")"

                End If
            Else
                ' For later products no customer statement is built, because the customer row
                ' already exists from product 1.
                strInsertDataSQL(0) = ""
            End If
        End If
        ' Values are appended in the same order as this column list, so any new column must get
        ' its value at the matching position in the appends that follow. The 28th value is
        ' SalesChannel, and the final Premium value fills RGFTerm.
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS " & _
                                  "(APPLICATION_FORM_NO" & _
                                  ",WITHDB" & _
                                  ",WITHOUTDB" & _
                                  ", T_ADBR_PREMIUM" & _
                                  ", T_ABR_PREMIUM" & _
                                  ", T_CIR_PREMIUM" & _
                                  ", PROD_SEQUENCE" & _
                                  ", APPLICATION_NUMBER" & _
                                  ", PRODUCT_CODE" & _
                                  ", PROD_NAME" & _
                                  ", PRODUCTTERM" & _
                                  "," & " MODALPREMIUM" & _
                                  ",ANNUALPREMIUM" & _
                                  ",MODEOFPAYMENT" & _
                                  ", BASEPLANSUMASSURED" & _
                                  ", TOTAL_FIRST_PREMIUM" & _
                                   "," & _
                               "   ECSCITY_UI" & _
                              ",PAYMENTTERM" & _
                              ",Premium_Option" & _
                              ", ADBR_SA" & _
                              ", CIR_SA" & _
                              ", WOPR_SA" & _
                              ", ADBR_TERM" & _
                              ", CIR_TERM" & _
                              ", WOPR_TERM" & _
                              ", CHILDAGEATENTRY" & _
                              ", CHILDAGEATMATURITY" & _
                              ",SalesChannel" & _
                              ",RGFTerm" & _
                              ") values('" & _
                                   1 & "','" & _
                               EscapeSqlText(cmbLifeCover.Text) & "','" & _
                               EscapeSqlText(cmbPremPayOption.Text) & "'," & _
                               "0,0"

            ' This value goes into T_CIR_PREMIUM, after two zeros for T_ADBR_PREMIUM and
            ' T_ABR_PREMIUM. Convert.ToInt64 parses the text as a whole number, so empty text or a
            ' decimal such as "12.5" throws a FormatException.
            strInsertDataSQL(1) += "," & Convert.ToInt64(txtFRDRiderTotalPremium.Text)

            ' APPLICATION_NUMBER gets the fixed text APP1, in line with the fixed form number 1
            ' used in QPE mode.
            strInsertDataSQL(1) += "," & ProdSeq & ",'APP" & 1 & "','" & strProductCode & "','" & StrProductName & "'"

            ' These text boxes are concatenated without quotes, so they must hold plain numbers.
            ' PAYMENTTERM is 1 when txtPPTerm reads "single premium" in any case, and 5 otherwise.
            ' The same text is also stored as Premium_Option.
            strInsertDataSQL(1) += "," & cmbPolicyTerm.Text & _
                                   "," & txtModalPremium.Text & _
                                   "," & txtPODAnnualPremium.Text & _
                                   ",'" & EscapeSqlText(cmbPODPaymentMode.Text) & "'" & _
                                    "," & txtSA.Text & "," & txtPODTotalFirstPremium.Text & _
                                   ",'" & EscapeSqlText(cmbPODECSCity.Text) & "'," & IIf(txtPPTerm.Text.ToUpper = "SINGLE PREMIUM", 1, 5) & ",'" & EscapeSqlText(txtPPTerm.Text) & "'"


        ElseIf QPEorPQS = "PQS" Then
            ' The column list is the same as the QPE one up to SalesChannel, then adds ten
            ' document and FPD columns before RGFTerm. Both form number and APPLICATION_NUMBER
            ' start as AppNo. Statement 3 later replaces APPLICATION_NUMBER with the value from
            ' the XML.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS " & _
                                   "(APPLICATION_FORM_NO" & _
                                   ",WITHDB" & _
                                   ",WITHOUTDB" & _
                                   ", T_ADBR_PREMIUM" & _
                                   ", T_ABR_PREMIUM" & _
                                   ", T_CIR_PREMIUM" & _
                                   ", PROD_SEQUENCE" & _
                                   ", APPLICATION_NUMBER" & _
                                   ", PRODUCT_CODE" & _
                                   ", PROD_NAME" & _
                                   ", PRODUCTTERM" & _
                                   "," & " MODALPREMIUM" & _
                                   ",ANNUALPREMIUM" & _
                                   ",MODEOFPAYMENT" & _
                                   ", BASEPLANSUMASSURED" & _
                                   ", TOTAL_FIRST_PREMIUM" & _
                                    "," & _
                                "  ECSCITY_UI" & _
                               ",PAYMENTTERM" & _
                               ",Premium_Option" & _
                               ", ADBR_SA" & _
                               ", CIR_SA" & _
                               ", WOPR_SA" & _
                               ", ADBR_TERM" & _
                               ", CIR_TERM" & _
                               ", WOPR_TERM" & _
                               ", CHILDAGEATENTRY" & _
                               ", CHILDAGEATMATURITY" & _
                               ", SalesChannel" & _
                               ",ADDRESS_PROOF" & _
                               ",IDENTITY_PROOF" & _
                               ",PIN_CODE" & _
                               ",MICR_CODE" & _
                               ",HT_WT" & _
                               ",INCOME_PROOF" & _
                               ",EBI_PROOF" & _
                               ",NOM_AP" & _
                               ", COLLECTEDPRODUCTFPD" & _
                               ", MODEOFPAYMENTFPD" & _
                               ",RGFTerm" & _
                               ") values('" & _
                                    EscapeSqlText(AppNo) & "','" & _
                               EscapeSqlText(cmbLifeCover.Text) & "','" & _
                               EscapeSqlText(cmbPremPayOption.Text) & "'," & _
                               "0,0"

            ' This is T_CIR_PREMIUM, with the same whole-number parsing rule as in QPE mode.
            strInsertDataSQL(1) += "," & Convert.ToInt64(txtFRDRiderTotalPremium.Text)
            strInsertDataSQL(1) += "," & ProdSeq & ",'" & EscapeSqlText(AppNo) & "','" & strProductCode & "','" & StrProductName & "'"

            strInsertDataSQL(1) += "," & cmbPolicyTerm.Text & _
                                   "," & txtModalPremium.Text & _
                                   "," & txtPODAnnualPremium.Text & _
                                   ",'" & EscapeSqlText(cmbPODPaymentMode.Text) & "'" & _
                                    "," & txtSA.Text & "," & txtPODTotalFirstPremium.Text & _
                                   ",'" & EscapeSqlText(cmbPODECSCity.Text) & "'" & "," & IIf(txtPPTerm.Text.ToUpper = "SINGLE PREMIUM", 1, 5) & ",'" & EscapeSqlText(txtPPTerm.Text) & "'"
        End If

        ' From here on both modes fill ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM and WOPR_TERM
        ' in that order. Only WOPR_SA and WOPR_TERM can be non-zero, and only when rider 3 is
        ' ticked.
        strInsertDataSQL(1) += "," & 0
        strInsertDataSQL(1) += "," & 0
        ' When rider 3 is ticked with sum assured text "100000", this appends ",100000". When it
        ' is unticked, it appends ",0".
        strInsertDataSQL(1) &= "," & IIf(chkFRDRider3.Checked = True, txtFRDRiderSA3.Text, 0)
        strInsertDataSQL(1) += "," & 0
        strInsertDataSQL(1) += "," & 0
        ' This goes into WOPR_TERM, taken from the rider 3 term text box only when that rider is
        ' ticked.
        strInsertDataSQL(1) &= "," & IIf(chkFRDRider3.Checked = True, txtFRDRiderTerm3.Text, 0)

        ' These are CHILDAGEATENTRY and CHILDAGEATMATURITY, always 0 for this product.
        strInsertDataSQL(1) += "," & 0
        strInsertDataSQL(1) += "," & 0

        ' The sales channel is the last value shared by both modes. It is quoted and escaped.
        strInsertDataSQL(1) += ",'" & EscapeSqlText(cmbSalesChannel.Text) & "'" 'Change & Rev : QPEvLAProUD1- Senior Citizen_V2 03/03/2014

        ' These ten PQS-only values follow the column order from ADDRESS_PROOF to
        ' MODEOFPAYMENTFPD.
        If QPEorPQS = "PQS" Then

            strInsertDataSQL(1) += ",'" & EscapeSqlText(AddressPhotoProof) & "'"
            strInsertDataSQL(1) += ",'" & EscapeSqlText(IdentityProof) & "'"
            strInsertDataSQL(1) += ",'" & EscapeSqlText(PinCode) & "'"
            strInsertDataSQL(1) += ",'" & EscapeSqlText(MicrCode) & "'"
            ' Flags are stored as "Submitted" or "Not Submitted". LoadDataonProduct turns them
            ' back into True only when the stored text is exactly "Submitted".
            strInsertDataSQL(1) += IIf(IsHtWtSubmitted, ",'" & "Submitted" & "'", ",'" & "Not Submitted" & "'")
            strInsertDataSQL(1) += ",'" & EscapeSqlText(IncomeProof) & "'"
            strInsertDataSQL(1) += IIf(IsSignedBI, ",'" & "Submitted" & "'", ",'" & "Not Submitted" & "'")
            strInsertDataSQL(1) += IIf(IsNomPropAppointee, ",'" & "Submitted" & "'", ",'" & "Not Submitted" & "'")

            ' TotalFPD is written unquoted into COLLECTEDPRODUCTFPD, so it must convert to numeric
            ' text.
            strInsertDataSQL(1) &= "," & TotalFPD
            strInsertDataSQL(1) &= ",'" & EscapeSqlText(PayModeFPD) & "'"

        End If

        Dim Premium As Integer = 0

        ' Premium is always 0 here. It fills RGFTerm, and the ")" closes the values list.
        strInsertDataSQL(1) += "," & Premium & ")"

        ' In QPE mode ds1 points at the existing dsQPE object. In PQS mode it is filled from the
        ' XML file at strFilePath.
        Dim ds1 As New DataSet
        Dim retInt As XmlReadMode
        If QPEorPQS = "QPE" Then
            ds1 = dsQPE
        Else
            ' The PQS path below reads the finalApplicationDecision, finalProductDecision,
            ' products and ruleDecisions tables, so the XML must contain them with enough rows for
            ' ProdSeq.
            retInt = ds1.ReadXml(strFilePath)
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The application-level decision always comes from row 0 of finalApplicationDecision.
            ' EscapeSqlText turns a DBNull cell into an empty string.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS" & _
                                  " set RuleName = '" & EscapeSqlText(ds1.Tables("finalApplicationDecision").Rows(0).Item("ruleName")) & _
                                  "', Decision = '" & EscapeSqlText(ds1.Tables("finalApplicationDecision").Rows(0).Item("decision")) & _
                                  "', Comment ='" & EscapeSqlText(ds1.Tables("finalApplicationDecision").Rows(0).Item("comment")) & _
                                  "', Requirement = '" & EscapeSqlText(ds1.Tables("finalApplicationDecision").Rows(0).Item("requirement")) & "' Where APPLICATION_FORM_NO = '" & EscapeSqlText(AppNo) & "'"
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The checks run in the same order as in WriteApplicantData, so if several flags are
            ' set, PAN wins over Form 60 and Form 60 wins over the NRI declaration. The stored
            ' text is the caption of the matching checkbox.
            Dim PanToDisplay As String
            If IsPan = True Then
                PanToDisplay = ChkPan.Text
            ElseIf IsForm60 = True Then
                PanToDisplay = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                PanToDisplay = ChkNRI.Text
            Else
                PanToDisplay = ""
            End If
            ' The product decision is read from row ProdSeq - 1, so ProdSeq 2 reads row index 1.
            ' The WHERE clause also filters on PROD_SEQUENCE, so only this product's row of the
            ' application is updated.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS" & _
                                  " set Pan='" & EscapeSqlText(PanToDisplay) & _
                                  "',RuleName = '" & EscapeSqlText(ds1.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName")) & _
                                  "', Decision = '" & EscapeSqlText(ds1.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision")) & _
                                  "', Comment ='" & EscapeSqlText(ds1.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment")) & _
                                  "', Requirement = '" & EscapeSqlText(ds1.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement")) & _
                                  "', APPLICATION_NUMBER='" & EscapeSqlText(ds1.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "'" & _
                                  " Where APPLICATION_FORM_NO = '" & EscapeSqlText(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
        End If


        ' All four slots run in one call, in index order. The two updates in slots 2 and 3 depend
        ' on the rows inserted by slots 0 and 1, or by an earlier product for the customer row.
        objDB.ExecuteNonSql(strInsertDataSQL)

        Dim strInsertDataSQLDecisions(1) As String
        ' This loop inserts a PQS_BRE_DETAILS row only for rule decisions whose products_Id equals
        ' ProdSeq - 1. For example, ProdSeq 1 keeps the rows with products_Id 0. In QPE mode the
        ' loop does nothing.
        For i As Integer = 0 To ds1.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then
                If ds1.Tables("ruleDecisions").Rows(i).Item("products_Id") = ProdSeq - 1 Then
                    ' The row's values are listed with no column names, so their order must follow
                    ' the column order of PQS_BRE_DETAILS: application number, rule name,
                    ' decision, comment, requirement.
                    strInsertDataSQLDecisions(0) = "Insert into PQS_BRE_DETAILS Values ('" & _
                 EscapeSqlText(ds1.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & _
                "','" & EscapeSqlText(ds1.Tables("ruleDecisions").Rows(i).Item("ruleName")) & _
                "','" & EscapeSqlText(ds1.Tables("ruleDecisions").Rows(i).Item("decision")) & _
                 "','" & EscapeSqlText(ds1.Tables("ruleDecisions").Rows(i).Item("comment")) & _
                 "','" & EscapeSqlText(ds1.Tables("ruleDecisions").Rows(i).Item("requirement")) & _
                 "')"
                Else
                    ' Rule rows for other products leave an empty statement in slot 0, and that
                    ' slot is still passed to ExecuteNonSql below.
                    strInsertDataSQLDecisions(0) = ""
                End If

                ' ExecuteNonSql is called once for every ruleDecisions row, not once in total.
                objDB.ExecuteNonSql(strInsertDataSQLDecisions)
            End If
        Next
        Dim strInsertFPD(1) As String
        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' This adds one more BRE row for the product: an empty rule name, decision ACCEPTED,
            ' the comment "Total First Premium", and the product's first premium stored in the
            ' requirement column.
            strInsertFPD(0) = "Insert into PQS_BRE_DETAILS Values ('" & _
            EscapeSqlText(ds1.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & _
            "','','ACCEPTED','Total First Premium','" & _
            EscapeSqlText(ds1.Tables("products").Rows(ProdSeq - 1).Item("productFPD")) & _
            "')"
            objDB.ExecuteNonSql(strInsertFPD)
        End If

        ' This runs in both modes and reads productFPD from row ProdSeq - 1 of the products table
        ' in ds1.
        SetSummaryFPD(ds1.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)

        ds1.Dispose()
    End Sub

    ''' <summary>
    ''' Nothing and DBNull both become "". Any other value goes through CStr and has each single
    ''' quote doubled, so "it's" becomes "it''s". CStr throws for objects it cannot convert to a
    ''' string.
    ''' </summary>
    Private Shared Function EscapeSqlText(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value).Replace("'", "''")
    End Function

End Class
