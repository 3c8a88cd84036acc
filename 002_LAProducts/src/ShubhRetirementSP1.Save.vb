Imports System.Data
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.[Shared]
Imports CrystalDecisions.Windows.Forms
Imports LAProducts.EnumCollection
Imports System.Math
Imports System.Convert


Partial Public Class ShubhRetirementSP1
    Inherits Product
#Region "Insert Applicant Data"
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)

        Dim DistanceMarketData As String
        If (ToBoolean(DistanceMarket) = True) Then
            DistanceMarketData = "Yes"
        Else
            DistanceMarketData = "No"
        End If


        ' Only the QPE insert writes this value, into MODEOFPAYMENT. The PQS insert writes
        ' "Yearly" there instead and places the literal "Single Premium" at its own position in
        ' the value list.
        Dim AnnualModel As String = "Single Premium"

        Dim dsTmp As DataSet
        Dim ReadMode As XmlReadMode
        Dim POSprodDetails() As String
        Dim rulecount As Integer
        If (QPEorPQS = "PQS") Then
            ' Only the first product of an application clears the earlier PQS rows. Later products
            ' (ProdSeq 2, 3 and so on) add to what the first product wrote instead of deleting it.
            If (ProdSeq = 1) Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & SqlText(AppNo) & "'"

                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & SqlText(AppNo) & "'"

                ' The BRE rows are matched on the right-hand characters of APPLICATION_NO, taking
                ' as many characters as AppNo has. So a stored number that ends in the application
                ' number is deleted too, for example "X12345" when AppNo is "12345".
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & SqlText(AppNo) & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        If (QPEorPQS = "QPE") Then
            ' The staff flag changes only the STAFF column ('Yes' or 'No'). QPE rows use the
            ' literal '1' as the form number, because a quote has no real application number. DOB
            ' is written in invariant MM/dd/yyyy form between # delimiters as a date literal,
            ' while APPLICATION_DATE uses Date.Today's default string form.
            If (CBool(Staff) = True) Then
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS " _
                & "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,DISTANCEMARKET) values(" _
                & "'" & 1 & "','" & Date.Today & "','" & Replace(CStr(FirstName), "'", "''") _
                & "','" & Replace(CStr(LastName), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) _
                & "#,'" & SqlText(Gender) & "'," & Age & _
                ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','Yes','" & DistanceMarketData & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS " _
                & "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,DISTANCEMARKET) values(" _
                & "'" & 1 & "','" & Date.Today & "','" & Replace(CStr(FirstName), "'", "''") _
                & "','" & Replace(CStr(LastName), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) _
                & "#,'" & SqlText(Gender) & "'," & Age & _
                ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','No','" & DistanceMarketData & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            If (ProdSeq = 1) Then
                If (CBool(Staff) = True) Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS " _
                    & "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,DISTANCEMARKET) values(" _
                    & "'" & SqlText(AppNo) & "','" & Date.Today & "','" & Replace(CStr(FirstName), "'", "''") _
                    & "','" & Replace(CStr(LastName), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) _
                    & "#,'" & SqlText(Gender) & "'," & Age & _
                    ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','Yes','" & DistanceMarketData & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS " _
                    & "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,DISTANCEMARKET) values(" _
                    & "'" & SqlText(AppNo) & "','" & Date.Today & "','" & Replace(CStr(FirstName), "'", "''") _
                     & "','" & Replace(CStr(LastName), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) _
                     & "#,'" & SqlText(Gender) & "'," & Age & _
                     ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','No','" & DistanceMarketData & "')"
                End If
            Else
                ' For products after the first, slot 0 is emptied, so the customer row is inserted
                ' only once per application.
                strInsertDataSQL(0) = ""
            End If
        End If


        ' Spouse age is read only while the spouse field is visible, which MaritalChange allows
        ' only for married applicants. Otherwise 0 is stored in VESTINGAGE.
        Dim PODSAge As Integer = 0
        If (txtPODSpouseAge.Visible = True) Then
            PODSAge = CInt(ToDouble(txtPODSpouseAge.Text))
        End If

        If (QPEorPQS = "QPE") Then
            ' Values are matched to the column list by position. Adding or removing a column means
            ' changing the value at the same position here, in the appended zeros below and in the
            ' PQS branch.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO,LSRP_PORTFOLIO,VESTINGAGE,WITHDB,WITHOUTDB, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, PRODUCTTERM, MODALPREMIUM,ANNUALPREMIUM,MODEOFPAYMENT, BASEPLANSUMASSURED, TOTAL_FIRST_PREMIUM,   ECSCITY_UI,PAYMENTTERM,Premium_Option, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM, CHILDAGEATENTRY, CHILDAGEATMATURITY,SalesChannel,RGFTerm) values(" _
                & "'" & 1 & "','" & SqlText(cmbAnnuityOption.Text) _
                & "'," & PODSAge & ",'" & SqlText(cmbCategory.Text) _
                & "','" & SqlText(cmbCategory.Text) & "',0,0," & ToInt64(0) & "," & ProdSeq & ",'APP" & 1 _
                & "','" & SqlText(strProductCode) _
                & "','" & SqlText(StrProductName) & "'," & ToDouble(cmbPolicyTerm.Text) & "," & ToDouble(txtModalPremium.Text) & "," & ToDouble(txtModalPremium.Text) & ",'" & AnnualModel & "'," & 0 & "," & ToDouble(txtModalPremium.Text) & ",'" & 0 _
                & "'," & ToDouble(cmbPolicyTerm.Text) & _
                ",'" & SqlText(cmbPolicyTerm.Text) & "'"

        ElseIf (QPEorPQS = "PQS") Then
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO,LSRP_PORTFOLIO,VESTINGAGE,WITHDB,WITHOUTDB, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, PRODUCTTERM, MODALPREMIUM,ANNUALPREMIUM,MODEOFPAYMENT, BASEPLANSUMASSURED, TOTAL_FIRST_PREMIUM,  ECSCITY_UI,PAYMENTTERM,Premium_Option, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM, CHILDAGEATENTRY, CHILDAGEATMATURITY, SalesChannel,ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD,RGFTerm) values(" _
                & "1,'" & SqlText(AppNo) & "','" & SqlText(cmbAnnuityOption.Text) & "'," _
                & PODSAge & ",'" & SqlText(cmbCategory.Text) & "','" & SqlText(cmbCategory.Text) _
                & "',0,0," & ToInt64(0) & "," & ProdSeq & ",'" & SqlText(AppNo) & "','" & SqlText(strProductCode) _
                & "','" & SqlText(StrProductName) & "'," & ToDouble(cmbPolicyTerm.Text) & "," & ToDouble(txtModalPremium.Text) & "," & ToDouble(txtModalPremium.Text) & ",'" & "Yearly" & "'," & 0 & "," & ToDouble(txtModalPremium.Text) _
                & ",'" & "Single Premium" & "'" _
                & "," & ToDouble(cmbPolicyTerm.Text) & _
                ",'" & SqlText(cmbPolicyTerm.Text) & "'"
        End If

        ' These eight zeros fill ADBR_SA through CHILDAGEATMATURITY, which this product does not
        ' use.
        strInsertDataSQL(1) += "," & 0
        strInsertDataSQL(1) += "," & 0
        strInsertDataSQL(1) += "," & 0
        strInsertDataSQL(1) += "," & 0
        strInsertDataSQL(1) += "," & 0
        strInsertDataSQL(1) += "," & 0
        strInsertDataSQL(1) += ",0"
        strInsertDataSQL(1) += ",0"
        strInsertDataSQL(1) += ",'" & SqlText(cmbSalesChannel.Text) & "'"
        ' The PQS-only columns are appended in the same order as the extra names in the PQS column
        ' list, from ADDRESS_PROOF through MODEOFPAYMENTFPD.
        If (QPEorPQS = "PQS") Then
            strInsertDataSQL(1) += ",'" & SqlText(AddressPhotoProof) & "'"
            strInsertDataSQL(1) += ",'" & SqlText(IdentityProof) & "'"
            strInsertDataSQL(1) += ",'" & SqlText(PinCode) & "'"
            strInsertDataSQL(1) += ",'" & SqlText(MicrCode) & "'"
            ' Boolean flags are stored as the text 'Submitted' or 'Not Submitted', not as bits.
            strInsertDataSQL(1) += IIf(CBool(IsHtWtSubmitted) = True, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) += ",'" & SqlText(IncomeProof) & "'"
            strInsertDataSQL(1) += IIf(CBool(IsSignedBI) = True, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) += IIf(CBool(IsNomPropAppointee) = True, ",'Submitted'", ",'Not Submitted'")
            ' TotalFPD is appended without quotes, so it has to hold a numeric literal at this
            ' point.
            strInsertDataSQL(1) += "," & TotalFPD
            strInsertDataSQL(1) += ",'" & SqlText(PayModeFPD) & "'"
        End If
        ' The final zero is RGFTerm and closes the value list for both modes.
        strInsertDataSQL(1) += "," & 0 & ")"

        ' QPE reuses the in-memory dsQPE, while PQS reads the rule-engine result XML from
        ' strFilePath. For QPE, the Dispose call at the end therefore acts on the shared dsQPE
        ' object.
        dsTmp = New DataSet
        If QPEorPQS = "QPE" Then
            dsTmp = dsQPE
        Else
            ReadMode = dsTmp.ReadXml(strFilePath)
        End If

        ' Slots 2 and 3 are set to empty strings for QPE, so no update built by an earlier PQS
        ' call stays in the shared statement array.
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The customer row takes the application-level decision from the first row of
            ' finalApplicationDecision.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & SqlText(dsTmp.Tables("finalApplicationDecision").Rows(0).Item("ruleName")) & "', Decision = '" & SqlText(dsTmp.Tables("finalApplicationDecision").Rows(0).Item("decision")) & "', Comment ='" & SqlText(dsTmp.Tables("finalApplicationDecision").Rows(0).Item("comment")) & "', Requirement = '" & SqlText(dsTmp.Tables("finalApplicationDecision").Rows(0).Item("requirement")) & "' Where APPLICATION_FORM_NO = '" & SqlText(AppNo) & "'"
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The status is the caption of the first checked option, in the order PAN, Form 60,
            ' NRI. The checkbox handlers keep at most one of them set. With none set, an empty
            ' status is stored.
            Dim PanStatus As String
            If (IsPan = True) Then
                PanStatus = ChkPan.Text
            ElseIf (IsForm60 = True) Then
                PanStatus = chkFrm60.Text
            ElseIf (IsPanDeclarationNRI = True) Then
                PanStatus = ChkNRI.Text
            Else
                PanStatus = ""
            End If

            ' ProdSeq is 1-based and the XML rows are 0-based: ProdSeq 2 reads row 1 of
            ' finalProductDecision and products. APPLICATION_NUMBER is replaced here by the
            ' per-product number the rule engine returned.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & SqlText(PanStatus) & "',RuleName = '" & SqlText(dsTmp.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName")) & "', Decision = '" & SqlText(dsTmp.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision")) & "', Comment ='" & SqlText(dsTmp.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment")) & "', Requirement = '" & SqlText(dsTmp.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement")) & "', APPLICATION_NUMBER='" & SqlText(dsTmp.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "' Where APPLICATION_FORM_NO = '" & SqlText(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' All four slots run in one call: customer insert, product insert, then the two decision
        ' updates. The updates depend on the inserted rows, so this order is required.
        objDB.ExecuteNonSql(strInsertDataSQL)


        ' ReDim with upper bound 1 gives two elements, and only element 0 is filled. For QPE the
        ' loop body does nothing.
        ReDim POSprodDetails(1)
        For rulecount = 0 To dsTmp.Tables("ruleDecisions").Rows.Count - 1
            If (QPEorPQS = "QPE") Then
            ElseIf (QPEorPQS = "PQS") Then
                ' products_Id holds the zero-based product index, so only this product's rule
                ' decisions are copied. For non-matching rows, slot 0 is emptied but the array is
                ' still passed on.
                If dsTmp.Tables("ruleDecisions").Rows(rulecount).Item("products_Id") = (ProdSeq - 1) Then
                    POSprodDetails(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlText(dsTmp.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','" & SqlText(dsTmp.Tables("ruleDecisions").Rows(rulecount).Item("ruleName")) & "','" & SqlText(dsTmp.Tables("ruleDecisions").Rows(rulecount).Item("decision")) & "','" & SqlText(dsTmp.Tables("ruleDecisions").Rows(rulecount).Item("comment")) & "','" & SqlText(dsTmp.Tables("ruleDecisions").Rows(rulecount).Item("requirement")) & "')"

                Else
                    POSprodDetails(0) = ""
                End If
                objDB.ExecuteNonSql(POSprodDetails)
            End If
        Next

        ' The array is re-created, so the last rule statement is not run again with the summary
        ' row.
        ReDim POSprodDetails(1)

        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' An extra BRE row records this product's total first premium (productFPD) with an
            ' ACCEPTED decision and an empty rule name.
            POSprodDetails(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlText(dsTmp.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','','ACCEPTED','Total First Premium','" & SqlText(dsTmp.Tables("products").Rows(ProdSeq - 1).Item("productFPD")) & "')"
            objDB.ExecuteNonSql(POSprodDetails)
        End If


        ' This runs for both modes, so for QPE dsQPE must also contain a products table with a row
        ' at ProdSeq - 1.
        SetSummaryFPD(dsTmp.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)

        dsTmp.Dispose()

    End Sub

    ''' <summary>
    ''' Doubling each single quote keeps text values inside their quoted SQL literals, for example
    ''' O'Neil becomes O''Neil. Convert.ToString turns Nothing into an empty string, so null values
    ''' produce ''.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function
#End Region
End Class
