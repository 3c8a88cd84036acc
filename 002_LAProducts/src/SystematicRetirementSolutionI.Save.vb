Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Data.OleDb

Partial Public Class SystematicRetirementSolutionI
    Inherits Product

#Region " Copied Code "

    ''' <summary>
    ''' Saves one product of an application. It builds customer and product SQL as strings and runs
    ''' them through objDB.ExecuteNonSql. It then reads rule-engine decisions from a DataSet and
    ''' writes them to the customer, product and BRE tables. Only the texts "QPE" and "PQS" select
    ''' branches. In QPE mode, nothing is written to the BRE table.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)

        Dim strPODPaymentMode As String = cmbPODPaymentMode.Text


        ' For the first product of a PQS save, the customer, product and BRE rows for AppNo are
        ' deleted before anything is inserted, so saving again replaces the rows instead of adding
        ' copies. The BRE key is AppNo wrapped as "CM" & AppNo & "AP0101".
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where [APPLICATION_NO]='CM" & AppNo & "AP0101'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If
        If QPEorPQS = "QPE" Then
            If Staff Then
                ' QPE rows use form number '1' instead of AppNo. Single quotes in names are
                ' doubled. The date of birth is written as MM/dd/yyyy with the invariant culture
                ' between # delimiters. The two Staff branches differ only in the final 'Yes' or
                ' 'No'.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" _
                & 1 & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" _
                & 1 & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                If Staff Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" _
                    & AppNo & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" _
                    & AppNo & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No')"
                End If
            Else
                ' Later products in a combo (ProdSeq above 1) leave the customer statement empty.
                ' Only ProdSeq 1 builds a customer insert.
                strInsertDataSQL(0) = ""
            End If
        End If
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS" & _
            " (APPLICATION_FORM_NO,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM,LSRP_PORTFOLIO," & _
            " PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM,MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,NAVA,NAVB,NAVC,RGF5,RGF10, ANNUALPREMIUM, PAYMENTTERM," & _
            "BASEPLANSUMASSURED, PRODUCTTERM, MODALPREMIUM, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME,MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52) values('" _
            & 1 & "'," & 0 & "," & 0 & "," & 0 & ",'" & "Fixed" & "'," & ProdSeq & ",'" & "APP" & 1 & "','" & strProductCode & "','" & "Systematic Retirement Solution" & "','" & strPODPaymentMode & "'," & txtPODModalPremium.Text & _
            "," & 0 & "," & 0 & "," & IncomeFundPer & _
            "," & MoneyMarketPer & "," & 0 & "," & 0 & _
            "," & 0 & "," & 0 & "," & 0 & "," & 0 & _
            "," & 0 & "," & 0 & "," & txtPODModalPremium.Text & "," & Int32.Parse(CmbPPT.Text) & "," & txtPODSumAssured.Text
        ElseIf QPEorPQS = "PQS" Then
            ' The PQS column list adds state and ten proof and first-premium columns between
            ' BASEPLANSUMASSURED and PRODUCTTERM. The product code is fixed to "AP", and the
            ' premium box fills both TOTAL_FIRST_PREMIUM and ANNUALPREMIUM.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM,LSRP_PORTFOLIO," & _
            " PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM, ANNUALPREMIUM,MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,NAVA,NAVB,NAVC,RGF5,RGF10," & _
            " PAYMENTTERM,BASEPLANSUMASSURED, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD, PRODUCTTERM, MODALPREMIUM," & _
            " ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME,MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52) values(" _
            & 1 & ",'" & AppNo & "'," & 0 & "," & 0 & "," & 0 & ",'" & "Fixed" & "'," & ProdSeq & ",'" & AppNo & "','" & "AP" & "','" & "Systematic Retirement Solution" & "','" & strPODPaymentMode & "'," & txtPODModalPremium.Text & "," & txtPODModalPremium.Text & "," & 0 & "," & 0 & "," & IncomeFundPer & "," & MoneyMarketPer & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & Int32.Parse(CmbPPT.Text) & "," & txtPODSumAssured.Text
        End If
        ' Appends values for the PQS-only columns, ADDRESS_PROOF through MODEOFPAYMENTFPD, in list
        ' order. QPE has no such columns, so it skips this block.
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) += ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) += ",'" & IdentityProof & "'"
            strInsertDataSQL(1) += ",'" & PinCode & "'"
            strInsertDataSQL(1) += ",'" & MicrCode & "'"
            ' Flags are stored as 'Submitted' or 'Not Submitted', the text LoadDataonProduct
            ' compares against when it reloads.
            strInsertDataSQL(1) += IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) += ",'" & IncomeProof & "'"
            strInsertDataSQL(1) += IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) += IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) += "," & TotalFPD
            strInsertDataSQL(1) += ",'" & PayModeFPD & "'"
        End If
        ' Common tail for both modes: PRODUCTTERM and MODALPREMIUM, then six zeros for ADBR_SA
        ' through WOPR_TERM, then SalesChannel.
        strInsertDataSQL(1) += "," & txtPODTerm.Text
        strInsertDataSQL(1) += "," & txtPODModalPremium.Text

        strInsertDataSQL(1) += "," & 0 & "," & 0 & "," & 0
        strInsertDataSQL(1) += "," & 0 & "," & 0 & "," & 0
        strInsertDataSQL(1) += ",'" & cmbSalesChannel.Text & "'"

        strInsertDataSQL(1) += ",'" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", "", "")

        strInsertDataSQL(1) += "','" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", "'", "'")

        ' Nine zeros fill MAXIMISER2 through MAXIMISER52, and the closing parenthesis ends the
        ' statement.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0 & "," & 0 & "," & 0 _
            & "," & 0 & "," & 0 & "," & 0 _
            & "," & 0 & "," & 0 & "," & 0 _
            & ")"

        ' QPE takes its decisions from the in-memory dsQPE. PQS loads them from the XML file at
        ' strFilePath.
        Dim ds As New DataSet
        If QPEorPQS = "QPE" Then
            ds = dsQPE
        Else
            ds.ReadXml(strFilePath)
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' Copies row 0 of finalApplicationDecision onto the customer row. Single quotes are
            ' doubled. The table must hold at least one row.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & Replace(ds.Tables("finalApplicationDecision").Rows(0).Item("ruleName").ToString(), "'", "''") & "', Decision = '" & Replace(ds.Tables("finalApplicationDecision").Rows(0).Item("decision").ToString(), "'", "''") & "', Comment ='" & Replace(ds.Tables("finalApplicationDecision").Rows(0).Item("comment").ToString(), "'", "''") & "', Requirement = '" & Replace(ds.Tables("finalApplicationDecision").Rows(0).Item("requirement").ToString(), "'", "''") & "' Where APPLICATION_FORM_NO = '" & AppNo & "'"
        End If

        Dim strPan As String
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' Uses the same priority as WriteApplicantData: PAN, then Form 60, then the NRI
            ' declaration. With none set, Pan is written empty.
            If IsPan = True Then
                strPan = ChkPan.Text
            ElseIf IsForm60 = True Then
                strPan = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                strPan = ChkNRI.Text
            Else
                strPan = ""
            End If
            ' Product decisions are read by position. For example, ProdSeq 2 reads row 1 of
            ' finalProductDecision and of products. APPLICATION_NUMBER is overwritten with the
            ' engine's applicationNumber, while the WHERE clause keeps matching on form number and
            ' sequence.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & strPan & "',RuleName = '" & Replace(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName").ToString(), "'", "''") & "', Decision = '" & Replace(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision").ToString(), "'", "''") & "', Comment ='" & Replace(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment").ToString(), "'", "''") & "', Requirement = '" & Replace(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement").ToString(), "'", "''") & "', APPLICATION_NUMBER='" & ds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "' Where APPLICATION_FORM_NO = '" & AppNo & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' Runs the customer insert, product insert and both updates in one call. The updates at
        ' indexes 2 and 3 target rows inserted at indexes 0 and 1 of the same array.
        objDB.ExecuteNonSql(strInsertDataSQL)

        ' Has two slots, but only slot 0 is filled below.
        Dim strRuleDecisionsSQL(1) As String

        Dim i As Integer
        ' For PQS, each rule decision whose products_Id equals ProdSeq - 1 is inserted on its own.
        ' Rows for other products still make a call, with slot 0 set to empty.
        For i = 0 To ds.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then
                If ds.Tables("ruleDecisions").Rows(i).Item("products_Id") = ProdSeq - 1 Then
                    strRuleDecisionsSQL(0) = "Insert into PQS_BRE_DETAILS Values ('" & ds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','" & Replace(ds.Tables("ruleDecisions").Rows(i).Item("ruleName").ToString(), "'", "''") & "','" & Replace(ds.Tables("ruleDecisions").Rows(i).Item("decision").ToString(), "'", "''") & "','" & Replace(ds.Tables("ruleDecisions").Rows(i).Item("comment").ToString(), "'", "''") & "','" & Replace(ds.Tables("ruleDecisions").Rows(i).Item("requirement").ToString(), "'", "''") & "')"
                Else
                    strRuleDecisionsSQL(0) = ""
                End If
                objDB.ExecuteNonSql(strRuleDecisionsSQL)
            End If
        Next i

        Dim strFinalDecisionSQL(1) As String
        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' Adds a fixed ACCEPTED row labelled "Total First Premium", with this product's
            ' productFPD in the requirement column.
            strFinalDecisionSQL(0) = "Insert into PQS_BRE_DETAILS Values ('" & ds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','','ACCEPTED','Total First Premium','" & ds.Tables("products").Rows(ProdSeq - 1).Item("productFPD") & "')"
            objDB.ExecuteNonSql(strFinalDecisionSQL)
        End If
        ' Runs in both modes. It takes productFPD from row ProdSeq - 1 of products, so that row
        ' must exist even for QPE.
        SetSummaryFPD(ds.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)

        ds.Dispose()


    End Sub

#End Region

End Class
