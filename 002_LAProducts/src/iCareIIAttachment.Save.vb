Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports LAProducts.Common
Partial Public Class iCareIIAttachment
Inherits Product
    ''' <summary>
    ''' Writes one applicant's customer and product rows, and for "PQS" also the business-rule
    ''' results, into the Access tables of the chosen mode. The statements are built by string
    ''' concatenation and run through objDB. ProdSeq is 1-based. In "PQS" mode, ProdSeq - 1 picks
    ''' the matching row of the products, finalProductDecision and ruleDecisions tables. For
    ''' example, ProdSeq 2 reads row index 1. The decision tables come from dsTemp, which must
    ''' contain every table read below, or the row lookups throw.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Int32 = 1)
        Dim dNonSTDExtra As Double
        Dim dTotalPremium As Double
        Dim iTerm As Int32
        Dim XmlReadMode As System.Data.XmlReadMode
        Dim dsTemp As New DataSet
        Dim strDistanceMarket As String


        ' In "QPE" mode dsTemp is pointed at the dsQPE object itself, and the empty DataSet
        ' created above is dropped. Any other mode value loads the XML file at strFilePath into
        ' that new DataSet instead.
        If QPEorPQS = "QPE" Then
            dsTemp = dsQPE
        Else
            XmlReadMode = dsTemp.ReadXml(strFilePath)
        End If
        ' DistanceMarket goes through Convert.ToBoolean, so it must convert to a Boolean (for
        ' example True or "True"). It is stored as the text Yes or No in the DISTANCEMARKET column
        ' of both customer tables.
        If Convert.ToBoolean(Me.DistanceMarket) = True Then
            strDistanceMarket = "Yes"
        Else
            strDistanceMarket = "No"
        End If

        ' Math.Round with no mode rounds halves to the nearest even number, so 1234.5 becomes 1234
        ' and 1235.5 becomes 1236. Only the PQS product insert uses this rounded value, as
        ' T_PREMIUM_INSTALLMENT. The QPE insert writes the unrounded dBase_PremAmt there.
        dTotalPremium = Math.Round(dBase_PremAmt)

        '---To delete previous applicant data in case of PQS only if prodSeq is 1---
        If QPEorPQS = "PQS" Then
            ' In "PQS" mode CalcModalPremium runs before any of the premium fields below are read
            ' into the SQL text.
            CalcModalPremium()
            ' Old rows are cleared only for the first product, so the later product sequences of
            ' the same application add their rows instead of wiping the rows just written for
            ' earlier products.
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                ' The BRE rows are keyed by the XML applicationNumber, not by AppNo, so they are
                ' matched on the trailing characters. With AppNo "12345",
                ' Right([APPLICATION_NO],5)='12345' deletes any APPLICATION_NO that ends in 12345.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & AppNo & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If
        '---End---

        If QPEorPQS = "QPE" Then
            If CBool(Me.Staff) = True Then
                ' This is the QPE customer row, with the form number fixed at 2 and STAFF 'Yes'.
                ' Apostrophes in the text fields are doubled (O'Neil becomes O''Neil) so they stay
                ' inside the quoted literal. The date of birth is formatted with the invariant
                ' culture into Access #MM/dd/yyyy# form, so the separators are slashes whatever
                ' the machine locale. ProposerNRI is taken from NoServiceTax.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS " & _
                                        "(APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB" & _
                                        ",GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & _
                                        2 & "','" & _
                                        Replace(Me.FirstName, "'", "''") & "','" & _
                                        Replace(Me.LastName, "'", "''") & "',#" & _
                                        CDate(Me.DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                                        Me.Gender & "'," & _
                                        Me.Age & ",'" & _
                                        Replace(Me.AgeProof, "'", "''") & "','" & _
                                        Replace(Me.MaritalStatus, "'", "''") & "','" & _
                                        "Yes" & "','" & _
                                        IIf(Me.NoServiceTax = True, "Yes", "No") & "','" & _
                                        strDistanceMarket & "')"
            Else
                ' Same statement as the staff branch except that STAFF is 'No'.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS " & _
                                        "(APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB" & _
                                        ",GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & _
                                        2 & "','" & _
                                        Replace(Me.FirstName, "'", "''") & "','" & _
                                        Replace(Me.LastName, "'", "''") & "',#" & _
                                        CDate(Me.DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                                        Me.Gender & "'," & _
                                        Me.Age & ",'" & _
                                        Replace(Me.AgeProof, "'", "''") & "','" & _
                                        Replace(Me.MaritalStatus, "'", "''") & "','" & _
                                        "No" & "','" & _
                                        IIf(Me.NoServiceTax = True, "Yes", "No") & "','" & _
                                        strDistanceMarket & "')"
            End If

        ElseIf QPEorPQS = "PQS" Then
            ' Only the first product writes the PQS customer row. For later products, slot 0 of
            ' the batch is left as an empty string, and the customer-level update further down
            ' targets the row already written.
            If ProdSeq = 1 Then
                If CBool(Me.Staff) = True Then
                    ' Unlike the DOB, APPLICATION_DATE is Date.Today converted implicitly with the
                    ' current culture and sent as a quoted string, so its text form depends on the
                    ' machine's date settings.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS " & _
                                            "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB" & _
                                            ",GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & _
                                            AppNo & "','" & _
                                            Date.Today & "','" & _
                                            Replace(Me.FirstName, "'", "''") & "','" & _
                                            Replace(Me.LastName, "'", "''") & "',#" & _
                                            CDate(Me.DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                                            Me.Gender & "'," & _
                                            Me.Age & ",'" & _
                                            Replace(Me.AgeProof, "'", "''") & "','" & _
                                            Replace(Me.MaritalStatus, "'", "''") & "','" & _
                                            "Yes" & "','" & _
                                            IIf(Me.NoServiceTax = True, "Yes", "No") & "','" & _
                                            strDistanceMarket & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS " & _
                                            "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB" & _
                                            ",GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & _
                                             AppNo & "','" & _
                                             Date.Today & "','" & _
                                            Replace(Me.FirstName, "'", "''") & "','" & _
                                            Replace(Me.LastName, "'", "''") & "',#" & _
                                            CDate(Me.DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                                            Me.Gender & "'," & _
                                            Me.Age & ",'" & _
                                            Replace(Me.AgeProof, "'", "''") & "','" & _
                                            Replace(Me.MaritalStatus, "'", "''") & "','" & _
                                            "No" & "','" & _
                                            IIf(Me.NoServiceTax = True, "Yes", "No") & "','" & _
                                            strDistanceMarket & "')"
                End If
            Else
                strInsertDataSQL(0) = ""
            End If
        End If

        ' The month, day and year combo texts are joined as month/day/year and parsed with the
        ' invariant culture. An impossible date such as 02/30/2020, or a non-numeric part, throws
        ' a FormatException here before any insert runs.
        Dim theDate1 As Date = Date.Parse(cmbPODPCMonth.Text & "/" & cmbPODPCDay.Text & "/" & cmbPODPCYear.Text, System.Globalization.CultureInfo.InvariantCulture)
        Dim totalfirstprem As Double = Math.Round(dTotalFirstPremXRT)
        '****For EBI Commission****
        If B_OBTERO_SaleChannel = False Then
            ' strSalesChannel ends up as cmbSalesChannel.Text whichever way B_OBTERO_SaleChannel
            ' is set. It is written to SALESCHANNEL in both product inserts.
            strSalesChannel = cmbSalesChannel.Text
        Else
            strSalesChannel = cmbSalesChannel.Text
        End If

        iTerm = 0
        ' When the illustration term is "LT", the product term is read from txtADB instead. For
        ' example, "LT" with txtADB "20" gives iTerm 20, while a term combo of "15" gives 15.
        ' Integer.Parse throws if the chosen text is not a whole number.
        If cmbPODTermofIllustration.Text = "LT" Then
            iTerm = Integer.Parse(txtADB.Text)
        Else
            iTerm = Integer.Parse(cmbPODTermofIllustration.Text)
        End If
        ' dADBR_PremAmt is overwritten with the numeric value of txtADB.Text, using the current
        ' culture's number format. It is written as T_ADBR_PREMIUM below.
        dADBR_PremAmt = Convert.ToDouble(txtADB.Text)

        If QPEorPQS = "QPE" Then

            ' QPE product insert. APPLICATION_FORM_NO is 2 and APPLICATION_NUMBER is 'APP2'. The
            ' six ABR and CIR rider fields are written as 0. Numeric columns such as the sum
            ' assured and total first premium are spliced in unquoted from the text boxes, so they
            ' must hold plain numbers. PAYMENT_MODE comes from txtPPo when cmbPremFreq is hidden.
            ' The value list is left open; its closing parenthesis is added once for both modes
            ' further down.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS " & _
                                    "(APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, " & _
                                    "BASEPLANSUMASSURED, PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, T_COVERAGETILLAGE, " & _
                                    " ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE, " & _
                                    "POLICY_COMMENCE_DATE, BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, " & _
                                    "NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS," & _
                                    "PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI,PRODUCTTYPE,SALESCHANNEL,PREMIUM_TYPE,PAYMENT_MODE) values('" & _
                                    2 & "'," & _
                                    ProdSeq & ",'APP" & 2 & "','" & _
                                    strProductCode & "','" & _
                                    "iCare II" & "','" & _
                                    cmbPayOption.Text & "'," & _
                                    txtPODSumAssured.Text & "," & _
                                    iTerm & "," & _
                                    txtPODSumAssured.Text & "," & _
                                    cmbPODTermofIllustration.Text & "," & _
                                    txtFRDRiderCoverageAge1.Text & "," & _
                                    "0" & "," & _
                                    "0" & "," & _
                                    "0" & "," & _
                                    "0" & "," & _
                                    "0" & "," & _
                                    "0" & ",#" & _
                                    Now.Date.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & _
                                    dBase_PremAmt & "," & _
                                    dADBR_PremAmt & "," & _
                                    dABR_PremAmt & "," & _
                                    dCIBR_PremAmt & "," & _
                                    dNonSTDExtra & "," & _
                                    dBase_PremAmt & "," & _
                                    dServiceTaxOnMP & "," & _
                                    dEduCessOnMP & "," & _
                                    dPremiumArrear & "," & _
                                    Math.Round(dServiceTaxOnMP + dEduCessOnMP) & "," & _
                                    dInterestAmount & "," & _
                                    txtTotFirstPrem.Text & ",'" & _
                                    cmbPODECSCity.Text & "','" & _
                                    txtADB.Text & "','" & _
                                    strSalesChannel & "','" & _
                                    cmbCoverageOption.Text & "','" & _
                                    IIf(cmbPremFreq.Visible = False, txtPPo.Text, cmbPremFreq.Text) & "'"

        ElseIf QPEorPQS = "PQS" Then
            ' The PQS product insert lists POLICY_COMMENCE_DATE and four other columns first, so
            ' its values follow that order rather than the QPE order. The text stops after
            ' PRODUCTTYPE. The remaining eleven columns, ADDRESS_PROOF through SALESCHANNEL, are
            ' supplied by the appends that follow, so the two lists must be changed together.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS " & _
                                    "(POLICY_COMMENCE_DATE,FREQUENCYOFPENSION,T_BENEFITILLUSTRATION,PREMIUM_TYPE,PAYMENT_MODE,APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, " & _
                                    "BASEPLANSUMASSURED, PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, T_COVERAGETILLAGE, " & _
                                    " ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE, " & _
                                    " BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, " & _
                                    "NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS," & _
                                    "PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI,PRODUCTTYPE, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD,SALESCHANNEL) values(#" & _
                                    Now.Date.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                                    cmbPremFreq.Text & "','" & _
                                    txtADB.Text & "','" & _
                                    cmbCoverageOption.Text & "','" & _
                                    IIf(cmbPremFreq.Visible = False, txtPPo.Text, cmbPremFreq.Text) & "','" & _
                                    AppNo & "'," & _
                                    ProdSeq & ",'" & _
                                    AppNo & "','" & _
                                    strProductCode & "','" & _
                                    "iCare II" & "','" & _
                                    cmbPayOption.Text & "'," & _
                                    txtPODSumAssured.Text & "," & _
                                    iTerm & "," & _
                                    txtPODSumAssured.Text & "," & _
                                    cmbPODTermofIllustration.Text & "," & _
                                    txtFRDRiderCoverageAge1.Text & "," & _
                                    "0" & "," & _
                                    "0" & "," & _
                                    "0" & "," & _
                                    "0" & "," & _
                                    "0" & "," & _
                                    "0" & "," & _
                                    dBase_PremAmt & "," & _
                                    dADBR_PremAmt & "," & _
                                    dABR_PremAmt & "," & _
                                    dCIBR_PremAmt & "," & _
                                    dNonSTDExtra & "," & _
                                    dTotalPremium & "," & _
                                    dServiceTaxOnMP & "," & _
                                    dEduCessOnMP & "," & _
                                    dPremiumArrear & "," & _
                                    Math.Round(dServiceTaxOnMP + dEduCessOnMP) & "," & _
                                    dInterestAmount & "," & _
                                    txtTotFirstPrem.Text & ",'" & _
                                    cmbPODECSCity.Text & "','" & _
                                    txtADB.Text & "'"


        End If
        If B_OBTERO_SaleChannel = False Then
            strSalesChannel = cmbSalesChannel.Text
        Else
            strSalesChannel = cmbSalesChannel.Text
        End If
        ' Each append starts with a comma and continues the open value list in column order. The
        ' three flags become 'Submitted' or 'Not Submitted'. TotalFPD goes in unquoted as a
        ' number, and PayModeFPD and strSalesChannel fill MODEOFPAYMENTFPD and SALESCHANNEL.
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IdentityProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PinCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & MicrCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'" & "Submitted" & "'", ",'" & "Not Submitted" & "'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IncomeProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'" & "Submitted" & "'", ",'" & "Not Submitted" & "'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'" & "Submitted" & "'", ",'" & "Not Submitted" & "'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PayModeFPD & "','" & strSalesChannel & "'"
        End If
        ' This closes whichever product insert was built above.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ")"

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' Sets the application-level rule outcome on the customer row from row 0 of
            ' finalApplicationDecision. The update runs for every product sequence, so later
            ' products re-apply the same values. It throws if that table is missing or has no
            ' rows.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & _
                                    Replace(dsTemp.Tables("finalApplicationDecision").Rows(0).Item("ruleName").ToString(), "'", "''") & "', Decision = '" & _
                                    Replace(dsTemp.Tables("finalApplicationDecision").Rows(0).Item("decision").ToString(), "'", "''") & "', Comment ='" & _
                                    Replace(dsTemp.Tables("finalApplicationDecision").Rows(0).Item("comment").ToString(), "'", "''") & "', Requirement = '" & _
                                    Replace(dsTemp.Tables("finalApplicationDecision").Rows(0).Item("requirement").ToString(), "'", "''") & "' Where APPLICATION_FORM_NO = '" & AppNo & "'"
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            Dim PanNumber As String
            ' A PAN takes priority over Form 60 when both flags are set. With neither set, an
            ' empty Pan is written.
            If IsPan = True Then
                PanNumber = ChkPan.Text
            ElseIf IsForm60 = True Then
                PanNumber = chkFrm60.Text
            Else
                PanNumber = ""
            End If
            ' Uses the product's own decision row (index ProdSeq - 1). It also replaces the
            ' APPLICATION_NUMBER that the insert set to AppNo with the applicationNumber from the
            ' XML. The batch is ordered customer insert, product insert, customer update, product
            ' update, so each update comes after the insert whose row it targets.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & _
                                PanNumber & "',RuleName = '" & _
                                    Replace(dsTemp.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName").ToString(), "'", "''") & "', Decision = '" & _
                                    Replace(dsTemp.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision").ToString(), "'", "''") & "', Comment ='" & _
                                    Replace(dsTemp.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment").ToString(), "'", "''") & "', Requirement = '" & _
                                    Replace(dsTemp.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement").ToString(), "'", "''") & "', APPLICATION_NUMBER='" & _
                                    dsTemp.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "' Where APPLICATION_FORM_NO = '" & _
                                    AppNo & "' and PROD_SEQUENCE = " & ProdSeq
        End If


        'Do the inserts
        objDB.ExecuteNonSql(strInsertDataSQL)

        '---BRe insert---
        Dim strBreRules(1) As String
        Dim i As Int32

        ' Every ruleDecisions row is visited, and QPE does nothing with them. For PQS, a row is
        ' written only when its products_Id matches this product's zero-based position. ReadXml
        ' generates that column when rule decisions are nested under products. Each statement is
        ' sent through a two-slot array, and non-matching rows pass an empty string.
        For i = 0 To dsTemp.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then
                If dsTemp.Tables("ruleDecisions").Rows(i).Item("products_Id") = ProdSeq - 1 Then
                    strBreRules(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsTemp.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','" & Replace(dsTemp.Tables("ruleDecisions").Rows(i).Item("ruleName").ToString(), "'", "''") & "','" & Replace(dsTemp.Tables("ruleDecisions").Rows(i).Item("decision").ToString(), "'", "''") & "','" & Replace(dsTemp.Tables("ruleDecisions").Rows(i).Item("comment").ToString(), "'", "''") & "','" & Replace(dsTemp.Tables("ruleDecisions").Rows(i).Item("requirement").ToString(), "'", "''") & "')"
                Else
                    strBreRules(0) = ""
                End If
                objDB.ExecuteNonSql(strBreRules)
            End If

        Next


        '--End---

        '===Insert to PQS_BRE_DETAILS=================
        Dim strBRECommission(1) As String
        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' After the product's rule rows, one more BRE row is added with a blank rule name,
            ' decision 'ACCEPTED' and comment 'Total First Premium'. The product's productFPD from
            ' the XML is stored in the requirement column.
            strBRECommission(0) = "Insert into PQS_BRE_DETAILS Values ('" & _
                                dsTemp.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & _
                                "','','ACCEPTED','Total First Premium','" & dsTemp.Tables("products").Rows(ProdSeq - 1).Item("productFPD") & "')"
            objDB.ExecuteNonSql(strBRECommission)
        End If
        '=================================================================================================================================

        Call SetSummaryFPD(CStr(dsTemp.Tables("products").Rows(ProdSeq - 1).Item("productFPD")), CStr(AppNo))
        ' In QPE mode dsTemp is the same object as dsQPE, so this Dispose acts on that shared
        ' DataSet as well.
        dsTemp.Dispose()
    End Sub
End Class
