Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices

Partial Public Class LifestageWealthII
    Inherits Product

    ''' <summary>
    ''' Builds SQL statements for this applicant and product, runs them, and then stores the
    ''' rule-engine decisions. QPEorPQS chooses the table set. ProdSeq is 1-based, and row ProdSeq -
    ''' 1 of the products and finalProductDecision tables belongs to this product. Slots 0-3 of the
    ''' shared strInsertDataSQL array are filled in order and run as one batch. Rule-decision rows
    ''' and a total-first-premium summary row are inserted after that batch.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim intRuleCount As Integer
        Dim intRGF As Integer
        Dim XmlReadMode As XmlReadMode
        Dim strSummaryFPD() As String
        Dim pan As String
        Dim DistanceMarketting As String
        ' The distance-marketing flag is written as the text "Yes" or "No" into the DISTANCEMARKET
        ' column of both customer tables.
        Dim DMarket As Boolean = Convert.ToBoolean(DistanceMarket)
        If DMarket Then
            DistanceMarketting = "Yes"
        Else
            DistanceMarketting = "No"
        End If

        ' For PQS, only the first product of an application clears earlier rows. A re-save then
        ' replaces the customer, product and rule rows instead of duplicating them. A later
        ' product in the same save (ProdSeq 2 and up) keeps the rows the first one wrote.
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                ' Rule rows are matched on the rightmost AppNo.Length characters of
                ' APPLICATION_NO. For example, AppNo "12345" matches a stored "X12345".
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & Replace(AppNo, "'", "''") & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If

        End If

        If QPEorPQS = "QPE" Then
            ' The two branches differ only in the STAFF column ('Yes' or 'No'). QPE rows always
            ' use form number '1'. The date of birth is formatted month-first with the invariant
            ' culture between # marks, because Jet date literals need that form.
            If Staff Then
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO," & _
                                                    "FIRST_NAME,LAST_NAME,DOB,GENDER," & _
                                                    "AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values(" & _
                                                    "'" & 1 & "','" & Replace(FirstName, "'", "''") & "','" & _
                                                    Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & _
                                                    Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & DistanceMarketting & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO," & _
                                                    "FIRST_NAME,LAST_NAME,DOB,GENDER," & _
                                                    "AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values(" & _
                                                    "'" & 1 & "','" & Replace(FirstName, "'", "''") & "','" & _
                                                    Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & _
                                                    Age & ",'" & AgeProof & "','" & MaritalStatus & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & DistanceMarketting & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            ' Only the first product writes the customer row. Each product of the application then
            ' updates that same row through slot 2.
            If ProdSeq = 1 Then
                If Staff Then
                    ' APPLICATION_DATE is Date.Today converted to text with the current culture,
                    ' inside quotes and not # marks.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO," & _
                                          "APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER," & _
                                          "AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values(" & _
                                                        "'" & Replace(AppNo, "'", "''") & "','" & _
                                                         Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & _
                                                        Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & _
                                                        Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & DistanceMarketting & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO," & _
                                        "APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER," & _
                                        "AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values(" & _
                                                       "'" & Replace(AppNo, "'", "''") & "','" & _
                                                        Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & _
                                                       Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & _
                                                       Age & ",'" & AgeProof & "','" & MaritalStatus & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & DistanceMarketting & "')"
                End If
            Else
                ' Slot 0 is cleared so that this call's batch does not repeat a customer insert
                ' left in the shared array.
                strInsertDataSQL(0) = ""

            End If
        End If

        ' The RGF tranche term comes from the selected combo item and is written as the last
        ' column, RGFTerm. Convert.ToInt32 throws if that item is not an integer.
        If chkFRDRGF.Checked Then
            intRGF = Convert.ToInt32(cmbRGFTranch.SelectedItem.ToString())
        Else
            intRGF = 0
        End If

        If QPEorPQS = "QPE" Then
            ' The statement is left open. Lines below append the remaining values in the exact
            ' order of the column list. The count and order of appended values must match that
            ' list. T_ADBR_PREMIUM and T_ABR_PREMIUM are always 0.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, T_ADBR_PREMIUM, T_ABR_PREMIUM, " & _
                                  "T_CIR_PREMIUM, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, " & _
                                  "PROD_NAME, PRODUCTTERM, MODALPREMIUM," & _
                                  "ANNUALPREMIUM,MODEOFPAYMENT, BASEPLANSUMASSURED, " & _
                                  "LSRP_PORTFOLIO," & _
                                  "TOTAL_FIRST_PREMIUM, MAXIMISER, BALANCER, " & _
                                  "PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,PREMIUM_TYPE, " & _
                                  " ECSCITY_UI,PAYMENTTERM,Premium_Option, ADBR_SA, CIR_SA, WOPR_SA, " & _
                                  "ADBR_TERM, CIR_TERM, WOPR_TERM, CHILDAGEATENTRY, CHILDAGEATMATURITY,SalesChannel," & _
                                  "RGFTerm) values('" & 1 & "',0,0," & _
                                  Convert.ToInt64(txtFRDRiderTotalPremium.Text) & "," & ProdSeq & ",'APP" & 1 & "','" & strProductCode & "','LifeStage Wealth II'," & _
                                  cmbTerm.SelectedItem & "," & txtPODModalPremium.Text & "," & txtPODAnnualPremium.Text & ",'" & cmbPODPaymentMode.Text & "'," & _
                                  txtPODSumAssured.Text & ",'" & cmbPortfolio.Text & "'," & txtPODTotalFirstPremium.Text & "," & txtFRDGrowth.Text & "," & txtFRDBalance.Text & "," & txtFRDProtecter.Text & "," & txtFRDPreserver.Text & "," & _
                                  txtFRDMultiplier.Text & "," & txtFRDRICH.Text & "," & txtFRDFlexiBal.Text & ",'" & IIf(chkFRDRGF.Checked, "Yes", "No") & "'" & ",'" & cmbPODECSCity.Text & "'" & "," & cmbPODTermOfIllustration.Text & ",'" & CmbPPo.SelectedItem & "'"
        ElseIf QPEorPQS = "PQS" Then
            ' The PQS insert has a leading state column set to 1. It has ten more document
            ' columns, filled only in the PQS block below. APPLICATION_NUMBER starts as AppNo and
            ' is later replaced by the slot 3 update.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO, T_ADBR_PREMIUM, T_ABR_PREMIUM, " & _
                                  "T_CIR_PREMIUM, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, " & _
                                  "PROD_NAME, PRODUCTTERM, MODALPREMIUM," & _
                                  "ANNUALPREMIUM,MODEOFPAYMENT, BASEPLANSUMASSURED, " & _
                                  "LSRP_PORTFOLIO," & _
                                  "TOTAL_FIRST_PREMIUM, MAXIMISER, BALANCER, " & _
                                  "PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,PREMIUM_TYPE, " & _
                                  "ECSCITY_UI,PAYMENTTERM,Premium_Option, ADBR_SA, CIR_SA, WOPR_SA, " & _
                                  "ADBR_TERM, CIR_TERM, WOPR_TERM, CHILDAGEATENTRY, CHILDAGEATMATURITY, SalesChannel,ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD" & _
                                  ",RGFTerm) values(" & 1 & ",'" & Replace(AppNo, "'", "''") & "',0,0," & _
                                  Convert.ToInt64(txtFRDRiderTotalPremium.Text) & "," & ProdSeq & ",'" & Replace(AppNo, "'", "''") & "','" & strProductCode & "','LifeStage Wealth II'," & _
                                  cmbTerm.SelectedItem & "," & txtPODModalPremium.Text & "," & txtPODAnnualPremium.Text & ",'" & cmbPODPaymentMode.Text & "'," & _
                                  txtPODSumAssured.Text & ",'" & cmbPortfolio.Text & "'," & txtPODTotalFirstPremium.Text & "," & txtFRDGrowth.Text & "," & txtFRDBalance.Text & "," & txtFRDProtecter.Text & "," & txtFRDPreserver.Text & "," & _
                                  txtFRDMultiplier.Text & "," & txtFRDRICH.Text & "," & txtFRDFlexiBal.Text & ",'" & IIf(chkFRDRGF.Checked, "Yes", "No") & "','" & cmbPODECSCity.Text & "'" & "," & cmbPODTermOfIllustration.Text & ",'" & CmbPPo.SelectedItem & "'"
        End If
        ' ADBR_SA and CIR_SA, both 0.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(False, 0, 0)
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(False, 0, 0)
        ' WOPR_SA, taken from rider 3's sum assured when that rider is ticked, otherwise 0.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(chkFRDRider3.Checked, txtFRDRiderSA3.Text, 0)
        ' ADBR_TERM and CIR_TERM, both 0.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(False, 0, 0)
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(False, 0, 0)
        ' WOPR_TERM, taken from rider 3's term when ticked, otherwise 0.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(chkFRDRider3.Checked, txtFRDRiderTerm3.Text, 0)
        ' CHILDAGEATENTRY and CHILDAGEATMATURITY, both 0.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",0"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",0"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & cmbSalesChannel.Text & "'"

        ' Fills ADDRESS_PROOF through MODEOFPAYMENTFPD in column-list order. The check flags are
        ' stored as the text 'Submitted' or 'Not Submitted'.
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IdentityProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PinCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & MicrCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IncomeProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PayModeFPD & "'"
        End If
        ' RGFTerm is the final value and closes the values list for both table sets.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & intRGF & ")"

        ' QPE decisions come from the in-memory dsQPE set. PQS decisions are read from the
        ' rule-engine XML at strFilePath.
        Dim ds As New DataSet
        If QPEorPQS = "QPE" Then
            ds = dsQPE
        Else
            XmlReadMode = ds.ReadXml(strFilePath)
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The application-level decision is always row 0 of finalApplicationDecision.
            ' Appending "" turns a DBNull item into an empty string before quotes are doubled.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set " & _
                                     "RuleName = '" & Replace(ds.Tables("finalApplicationDecision").Rows(0).Item("ruleName") & "", "'", "''") & "', " & _
                                     "Decision = '" & Replace(ds.Tables("finalApplicationDecision").Rows(0).Item("decision") & "", "'", "''") & "', " & _
                                     "Comment ='" & Replace(ds.Tables("finalApplicationDecision").Rows(0).Item("comment") & "", "'", "''") & "', " & _
                                     "Requirement = '" & Replace(ds.Tables("finalApplicationDecision").Rows(0).Item("requirement") & "", "'", "''") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "'"
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The PAN tick wins over Form 60, which wins over the NRI declaration. The stored
            ' value is the caption text of the ticked box, and it is empty when none is ticked.
            If IsPan = True Then
                pan = ChkPan.Text
            ElseIf IsForm60 = True Then
                pan = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                pan = ChkNRI.Text
            Else
                pan = ""
            End If
            ' Targets this product's row by form number and PROD_SEQUENCE. It reads decision row
            ' ProdSeq - 1, so ProdSeq 2 reads row index 1. APPLICATION_NUMBER is overwritten with
            ' the applicationNumber from the matching products row.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & pan & "',RuleName = '" & Replace(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName") & "", "'", "''") & "', " & _
                                   "Decision = '" & Replace(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision") & "", "'", "''") & "', " & _
                                   "Comment ='" & Replace(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment") & "", "'", "''") & "', " & _
                                   "Requirement = '" & Replace(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement") & "", "'", "''") & "', APPLICATION_NUMBER='" & Replace(ds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "", "'", "''") & "'" & _
                                   " Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' The inserts in slots 0 and 1 run before the updates in slots 2 and 3, so the rows those
        ' updates target already exist.
        objDB.ExecuteNonSql(strInsertDataSQL)

        Dim strInsertRuleDecisionData(1) As String
        ' Every ruleDecisions row is visited. In QPE mode nothing is written for them.
        For intRuleCount = 0 To ds.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then

            ElseIf QPEorPQS = "PQS" Then
                ' products_Id is the zero-based link that ReadXml creates between nested elements.
                ' ProdSeq 1 therefore keeps rule rows with products_Id 0. Rows for other products
                ' set the slot to an empty string before the call.
                If ds.Tables("ruleDecisions").Rows(intRuleCount).Item("products_Id") = ProdSeq - 1 Then
                    ' Each kept rule is stored under the products row's applicationNumber, not
                    ' under AppNo.
                    strInsertRuleDecisionData(0) = "Insert into PQS_BRE_DETAILS Values ('" & Replace(ds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "", "'", "''") & "','" & _
                                                  Replace(ds.Tables("ruleDecisions").Rows(intRuleCount).Item("ruleName") & "", "'", "''") & "','" & _
                                                  Replace(ds.Tables("ruleDecisions").Rows(intRuleCount).Item("decision") & "", "'", "''") & "','" & _
                                                  Replace(ds.Tables("ruleDecisions").Rows(intRuleCount).Item("comment") & "", "'", "''") & "','" & _
                                                  Replace(ds.Tables("ruleDecisions").Rows(intRuleCount).Item("requirement") & "", "'", "''") & "')"
                Else
                    strInsertRuleDecisionData(0) = ""
                End If
                objDB.ExecuteNonSql(strInsertRuleDecisionData)
            End If
        Next
        ' A fresh two-element array, so no rule-decision statement carries over into the summary
        ' call.
        strSummaryFPD = New String(1) {}
        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' The summary row has an empty rule name, the decision ACCEPTED and the comment 'Total
            ' First Premium'. The product's productFPD value goes into the requirement column.
            strSummaryFPD(0) = "Insert into PQS_BRE_DETAILS Values ('" & Replace(ds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "", "'", "''") & "','','ACCEPTED','Total First Premium','" & _
                                          ds.Tables("products").Rows(ProdSeq - 1).Item("productFPD") & "')"
            objDB.ExecuteNonSql(strSummaryFPD)
        End If
        ' Runs for both QPE and PQS. Products row ProdSeq - 1 must exist. CStr throws
        ' InvalidCastException if productFPD is DBNull.
        SetSummaryFPD(CStr(ds.Tables("products").Rows(ProdSeq - 1).Item("productFPD")), CStr(AppNo))
        ds.Dispose()
    End Sub

End Class
