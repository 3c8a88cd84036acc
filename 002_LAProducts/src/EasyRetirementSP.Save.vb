Imports System.Data.OleDb
Imports System.Data.Odbc
Partial Public Class EasyRetirementSP
    Inherits Product

    ''' <summary>
    ''' Writes one product of an application to the database. QPEorPQS picks the table family. "QPE"
    ''' rows use the literal form number 1 and read decisions from dsQPE. "PQS" rows use AppNo and
    ''' read decisions from the XML at strFilePath. ProdSeq is the 1-based position of this product
    ''' within the application. It selects rows in the decision tables and decides whether old rows
    ''' are cleared and the customer row is written.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        ' DistanceMarket becomes the Yes or No text stored in the DISTANCEMARKET column of the
        ' customer row. The ProposerNRI column gets its Yes or No from NoServiceTax instead.
        Dim NRI As Boolean = Convert.ToBoolean(DistanceMarket)
        Dim NRIFlag As String
        If NRI = True Then
            NRIFlag = "Yes"
        Else : NRIFlag = "No"
        End If

        Dim paymentmode As String = "Single Premium"

        ' Only the first product of a PQS save clears earlier rows for this form number, so saving
        ' again replaces rows rather than adding duplicates. Later products add to what the first
        ' product wrote.
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                ' BRE rows are keyed by the application number taken from the products table, so
                ' they are matched on their last AppNo.Length characters. For AppNo "A123", every
                ' APPLICATION_NO ending in "A123" is deleted.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & Replace(AppNo, "'", "''") & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        If QPEorPQS = "QPE" Then
            If Staff Then
                ' The date of birth goes into a #...# literal in month/day/year order with the
                ' invariant culture. A birth date of 5 March 1980 therefore becomes #03/05/1980#
                ' whatever the machine's regional settings. The staff and non-staff statements
                ' differ only in the STAFF value.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO," & _
                                            "FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & _
                                            1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & _
                                            CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & _
                                            AgeProof & "','" & MaritalStatus & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & NRIFlag & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO," & _
                                         "FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & _
                                         1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & _
                                         CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & _
                                         AgeProof & "','" & MaritalStatus & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & NRIFlag & "')"
            End If

        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                If Staff Then
                    ' Unlike the QPE row, this one stores AppNo and an APPLICATION_DATE.
                    ' Date.Today is turned into text in the current culture's format, not in the
                    ' fixed format used for DOB.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO," & _
                                            "APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & _
                                            Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & _
                                            CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & _
                                            AgeProof & "','" & MaritalStatus & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & NRIFlag & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO," & _
                                            "APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & _
                                            Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & _
                                            CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & _
                                            AgeProof & "','" & MaritalStatus & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & NRIFlag & "')"
                End If
            Else
                ' Later products of the same application leave slot 0 empty, so the customer row
                ' is built only for ProdSeq 1.
                strInsertDataSQL(0) = ""
            End If
        End If

        ' insert into product details

        Dim TPDAge As Integer
        ' The spouse age goes into VESTINGAGE. The text is parsed as a Double and stored in an
        ' Integer, so it is rounded. Empty or non-numeric text throws here.
        If txtPODSpouseAge.Visible = True Then
            TPDAge = Convert.ToDouble(txtPODSpouseAge.Text)
        Else
            TPDAge = 0
        End If

        If QPEorPQS = "QPE" Then

            ' Values pair with the column list by position. The balanced and secure fund
            ' percentages go to MAXIMISER and MULTIPLIER, and the annuity option goes to
            ' LSRP_PORTFOLIO. The modal premium fills MODALPREMIUM, ANNUALPREMIUM and
            ' TOTAL_FIRST_PREMIUM. Convert.ToInt16 throws on empty or non-numeric fund text. The
            ' statement is left open here, and the shared tail below adds the last columns.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO,MAXIMISER,MULTIPLIER,LSRP_PORTFOLIO,VESTINGAGE,WITHDB,WITHOUTDB, " & _
            "T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, " & _
            "PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, " & _
                           "PROD_NAME, PRODUCTTERM, MODALPREMIUM,ANNUALPREMIUM,MODEOFPAYMENT, BASEPLANSUMASSURED, TOTAL_FIRST_PREMIUM, " & _
                           "  ECSCITY_UI,PAYMENTTERM,Premium_Option, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM, CHILDAGEATENTRY, CHILDAGEATMATURITY,SalesChannel,RGFTerm) " & _
                           "values('" & 1 & "'," & _
                           Convert.ToInt16(TxtBalancedFund.Text) & "," & Convert.ToInt16(TxtSecureFund.Text) & ",'" & _
                           cmbAnnuityOption.Text & "'," & TPDAge & ",'','',0,0," & 0 & "," & ProdSeq & ",'APP" & 1 & "','" & strProductCode & "','" & _
                           StrProductName & "'," & cmbPolicyTerm.Text & "," & _
                                 Convert.ToDouble(txtModalPremium.Text) & "," & Convert.ToDouble(txtModalPremium.Text) & ",'" & "Single Premium" & "'," & 0 & "," & Convert.ToDouble(txtModalPremium.Text) & ",'" & 0 & "'," & cmbPolicyTerm.Text & ",'" & cmbPolicyTerm.Text & "'"

        ElseIf QPEorPQS = "PQS" Then
            ' The PQS list starts with STATE, given 1, so every value sits one place later than in
            ' the QPE list. Ten proof and first-premium columns also come before RGFTerm. In this
            ' row MODEOFPAYMENT gets "Yearly" and ECSCITY_UI gets "Single Premium".
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO,MAXIMISER,MULTIPLIER,LSRP_PORTFOLIO,VESTINGAGE,WITHDB,WITHOUTDB, " & _
                         "T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, " & _
                         "PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, " & _
                                        "PROD_NAME, PRODUCTTERM, MODALPREMIUM,ANNUALPREMIUM,MODEOFPAYMENT, BASEPLANSUMASSURED, TOTAL_FIRST_PREMIUM, " & _
                                        " ECSCITY_UI,PAYMENTTERM,Premium_Option, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM, CHILDAGEATENTRY, CHILDAGEATMATURITY, SalesChannel,ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD,RGFTerm) " & _
                                        "values(" & 1 & ",'" & _
                                        Replace(AppNo, "'", "''") & "'," & Convert.ToInt16(TxtBalancedFund.Text) & "," & Convert.ToInt16(TxtSecureFund.Text) & ",'" & _
                                        cmbAnnuityOption.Text & "'," & TPDAge & ",'" & _
                                        "" & "','" & "" & "',0,0," & 0 & "," & ProdSeq & ",'" & _
                                        Replace(AppNo, "'", "''") & "','" & strProductCode & "','" & _
                                        StrProductName & "'," & cmbPolicyTerm.Text & "," & _
                                        Convert.ToDouble(txtModalPremium.Text) & "," & Convert.ToDouble(txtModalPremium.Text) & ",'" & _
                                        "Yearly" & "'," & 0 & "," & Convert.ToDouble(txtModalPremium.Text) & ",'" & _
                                        "Single Premium" & "'" & "," & cmbPolicyTerm.Text & ",'" & cmbPolicyTerm.Text & "'"
        End If

        ' These eight zeros fill ADBR_SA through CHILDAGEATMATURITY, which are in the same order
        ' in both column lists. Adding or removing a column in either list needs a matching value
        ' here, or the value count no longer matches the column count.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & cmbSalesChannel.Text & "'"

        If QPEorPQS = "PQS" Then
            ' For PQS only, these are the ten values for ADDRESS_PROOF through MODEOFPAYMENTFPD,
            ' in that column order. Each flag becomes the text Submitted or Not Submitted.
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IdentityProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PinCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & MicrCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted = True, ",'" & "Submitted" & "'", ",'" & "Not Submitted" & "'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IncomeProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI = True, ",'" & "Submitted" & "'", ",'" & "Not Submitted" & "'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee = True, ",'" & "Submitted" & "'", ",'" & "Not Submitted" & "'")
            ' TotalFPD is appended without quotes, so it must turn into plain numeric text.
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PayModeFPD & "'"
        End If

        ' The last value is RGFTerm, always 0, and the parenthesis closes the values list for both
        ' forms.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0 & ")"

#Region "Insert Data in Detail Table"
        Dim i As Integer

        Dim DsPqs As New DataSet
        If QPEorPQS = "QPE" Then
            ' For QPE, DsPqs then refers to the same DataSet object as dsQPE, so the Dispose call
            ' at the end acts on dsQPE itself. For PQS a new DataSet is filled from the XML, and
            ' its table names come from the XML element names.
            DsPqs = dsQPE
        Else
            Dim ErrHandlr As XmlReadMode = DsPqs.ReadXml(strFilePath)
        End If
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        Else
            If QPEorPQS = "PQS" Then
                ' The application-wide decision is the first row of finalApplicationDecision. If
                ' that table is missing or empty, this line throws before any insert has run.
                ' Quotes in each value are doubled so they stay inside the SQL string literals.
                strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & Replace(DsPqs.Tables("finalApplicationDecision").Rows(0).Item("ruleName").ToString(), "'", "''") & "', Decision = '" & Replace(DsPqs.Tables("finalApplicationDecision").Rows(0).Item("decision").ToString(), "'", "''") & "', Comment ='" & Replace(DsPqs.Tables("finalApplicationDecision").Rows(0).Item("comment").ToString(), "'", "''") & "', Requirement = '" & Replace(DsPqs.Tables("finalApplicationDecision").Rows(0).Item("requirement").ToString(), "'", "''") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "'"
            End If
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        Else
            If QPEorPQS = "PQS" Then
                Dim PanType As String
                ' The first flag set among IsPan, IsForm60 and IsPanDeclarationNRI decides which
                ' checkbox caption is stored as Pan. With none set, Pan is empty.
                If IsPan = True Then
                    PanType = ChkPan.Text()
                ElseIf IsForm60 = True Then
                    PanType = chkFrm60.Text()
                ElseIf IsPanDeclarationNRI = True Then
                    PanType = ChkNRI.Text()
                Else
                    PanType = ""
                End If
                ' Decision rows count from zero while ProdSeq counts from 1, so product 2 reads
                ' Rows(1). APPLICATION_NUMBER, inserted as AppNo above, is overwritten with that
                ' product's applicationNumber from the XML, which is the key the BRE rows below
                ' use.
                strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & PanType & "',RuleName = '" & Replace(DsPqs.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName").ToString(), "'", "''") & "', Decision = '" & Replace(DsPqs.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision").ToString(), "'", "''") & "', Comment ='" & Replace(DsPqs.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment").ToString(), "'", "''") & "', Requirement = '" & Replace(DsPqs.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement").ToString(), "'", "''") & "', APPLICATION_NUMBER='" & DsPqs.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "' and PROD_SEQUENCE = " & ProdSeq

            End If
        End If

        ' The array runs in index order. The customer and product inserts in slots 0 and 1 come
        ' before the updates in slots 2 and 3 that target those rows.
        objDB.ExecuteNonSql(strInsertDataSQL)


        Dim strBREInsertSql(1) As String
        ' For QPE the loop body does nothing, but the DataSet must still hold a ruleDecisions
        ' table, because reading Rows on a missing table throws.
        For i = 0 To DsPqs.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then
                ' products_Id is the key ReadXml adds to link nested rule rows to their parent
                ' products row, counting from 0, so this selects only the current product's rules.
                ' Rules of other products leave an empty statement, and ExecuteNonSql is still
                ' called for them.
                If DsPqs.Tables("ruleDecisions").Rows(i).Item("products_Id") = ProdSeq - 1 Then
                    strBREInsertSql(0) = "Insert into PQS_BRE_DETAILS Values ('" & DsPqs.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','" & Replace(DsPqs.Tables("ruleDecisions").Rows(i).Item("ruleName").ToString(), "'", "''") & "','" & Replace(DsPqs.Tables("ruleDecisions").Rows(i).Item("decision").ToString(), "'", "''") & "','" & Replace(DsPqs.Tables("ruleDecisions").Rows(i).Item("comment").ToString(), "'", "''") & "','" & Replace(DsPqs.Tables("ruleDecisions").Rows(i).Item("requirement").ToString(), "'", "''") & "')"
                Else
                    strBREInsertSql(0) = ""
                End If
                objDB.ExecuteNonSql(strBREInsertSql)
            End If
        Next
        Dim strBREInsertSql2(1) As String

        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' After the rule rows, one summary row is added for the product. It has an empty rule
            ' name, the decision ACCEPTED, the comment 'Total First Premium' and the product's
            ' productFPD in the last column. The statement has no column list, so the values
            ' follow the table's own column order.
            strBREInsertSql2(0) = "Insert into PQS_BRE_DETAILS Values ('" & DsPqs.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','','ACCEPTED','Total First Premium','" & DsPqs.Tables("products").Rows(ProdSeq - 1).Item("productFPD") & "')"
            objDB.ExecuteNonSql(strBREInsertSql2)
        End If

        ' This runs for both forms, so the products table must exist in dsQPE as well, with a row
        ' at ProdSeq - 1.
        SetSummaryFPD(DsPqs.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)
        DsPqs.Dispose()

#End Region


    End Sub


End Class
