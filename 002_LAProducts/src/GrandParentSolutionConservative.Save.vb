Imports Excel = Microsoft.Office.Interop
Imports System.Data.OleDb
Imports System.Math
Partial Public Class GrandParentSolutionConservative : Inherits Product

#Region "Functions For UI/Ineterface"

    ''' <summary>
    ''' Saves this product's applicant and product rows and then records the rule-engine decisions.
    ''' QPEorPQS picks the table set: "QPE" writes the QPE tables and takes decisions from dsQPE,
    ''' and "PQS" writes the PQS tables and reads decisions from the XML file at strFilePath.
    ''' ProdSeq is the 1-based product position, and ProdSeq - 1 selects this product's row in each
    ''' decision table.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim i As Integer
        Dim strModeOfPayment, strPan As String
        Dim ds As DataSet
        Dim drRead As XmlReadMode
        strModeOfPayment = cmbPaymentMode.Text
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                ' Only the first product of a PQS save deletes earlier rows for this application,
                ' so a later product adds to the rows rather than wiping them. Single quotes in
                ' AppNo are doubled so the value stays inside the SQL literal.
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                ' Rule-engine rows are keyed as "CM" + AppNo + "AP0101", e.g. AppNo 12345 matches
                ' CM12345AP0101.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where [APPLICATION_NO]='CM" & Replace(AppNo, "'", "''") & "AP0101'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        If QPEorPQS = "QPE" Then

            If Staff Then
                ' QPE rows use the fixed form number 1, and Staff only changes the last value. The
                ' date of birth is formatted MM/dd/yyyy with the invariant culture inside #
                ' delimiters, so the date literal does not depend on regional settings.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & 1 & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & 1 & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No')"
            End If

        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then

                If Staff Then
                    ' Only the first product writes the customer row, and DistanceMarket is stored
                    ' as 'Yes' or 'No'.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,DISTANCEMARKET) values('" & Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes'," & IIf(DistanceMarket, "'Yes'", "'No'") & ")"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,DISTANCEMARKET) values('" & Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No'," & IIf(DistanceMarket, "'Yes'", "'No'") & ")"
                End If

            Else
                ' Later products leave slot 0 empty, so no second customer row is built.
                strInsertDataSQL(0) = ""
            End If
        End If

        If QPEorPQS = "QPE" Then
            ' Column and value lists are finished by the appends below. QPE has no proof columns,
            ' so after the sum assured value its statement continues straight with the term and
            ' premium values.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS " _
             & "(APPLICATION_FORM_NO,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM,LSRP_PORTFOLIO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM,MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,NAVA,NAVB,NAVC,RGF5,RGF10, ANNUALPREMIUM, PAYMENTTERM,BASEPLANSUMASSURED, PRODUCTTERM, MODALPREMIUM, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME,MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52) values('" & 1 & "',0,0," & 0 & ",'" & "Fixed" & "'," & ProdSeq & ",'" & "APP" & 1 & "','" & strProductCode & "','" & StrProductName & "','" & strModeOfPayment & "'," & txtModalPremium.Text & "," & 0 & "," & 0 & "," & IncomeFundPer & "," & MoneyMarketPer & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & txtModalPremium.Text & "," & Integer.Parse(ppt) & "," & 0
        ElseIf QPEorPQS = "PQS" Then
            ' The base plan sum assured is the combined sum assured of both products from
            ' generateInput, e.g. 1000000 + 2000000 gives 3000000. The fund percentages come from
            ' EbiInput.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS " _
            & "(state,APPLICATION_FORM_NO,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM,LSRP_PORTFOLIO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM, ANNUALPREMIUM,MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,NAVA,NAVB,NAVC,RGF5,RGF10, PAYMENTTERM,BASEPLANSUMASSURED, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD, PRODUCTTERM, MODALPREMIUM, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME,MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,CHILDAGEATENTRY,PREMIUMARREAR,T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS) values(1,'" & Replace(AppNo, "'", "''") & "',0,0," & 0 & ",'" & "Fixed" & "'," & ProdSeq & ",'" & Replace(AppNo, "'", "''") & "','" & strProductCode & "','" & StrProductName & "','" & strModeOfPayment & "'," & TotalFPD & "," & txtAnnualPremium.Text & "," & EbiInput.MultiCapGrowthPCT & "," & EbiInput.MultiCapBalPCT & "," & EbiInput.IncomePCT & "," & EbiInput.MoneyMarketPCT & "," & EbiInput.BluechipPCT & "," & EbiInput.OpportunityPCT & "," & EbiInput.MaximizerPCT & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & Integer.Parse(EbiInput.PremiumPaymentTerm) & "," & (dblProduct1SumAssured + dblProduct2SumAssured)
        End If
        If QPEorPQS = "PQS" Then
            ' These appends must follow the order ADDRESS_PROOF through MODEOFPAYMENTFPD in the
            ' column list, because values are matched to columns by position.
            strInsertDataSQL(1) &= ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) &= ",'" & IdentityProof & "'"
            strInsertDataSQL(1) &= ",'" & PinCode & "'"
            strInsertDataSQL(1) &= ",'" & MicrCode & "'"
            ' Flags are saved as 'Submitted' or 'Not Submitted', and LoadDataonProduct reads a
            ' flag back as True only for exactly "Submitted".
            strInsertDataSQL(1) &= IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) &= ",'" & IncomeProof & "'"
            strInsertDataSQL(1) &= IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) &= IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) &= "," & TotalFPD
            strInsertDataSQL(1) &= ",'" & PayModeFPD & "'"
        End If

        ' From here both modes append the same values: product term, modal premium, six zero rider
        ' values and the sales channel.
        strInsertDataSQL(1) &= "," & EbiInput.Term
        strInsertDataSQL(1) &= "," & txtModalPremium.Text
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= ",'" & cmbSalesChannel.Text & "'"
        ' The ECS city fills both city columns only when the mode is exactly "Monthly-ECS", and
        ' otherwise both are empty. The quote opened here is closed on the next line.
        strInsertDataSQL(1) &= ",'" & IIf(cmbPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")
        strInsertDataSQL(1) &= "','" & IIf(cmbPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")
        ' Arithmetic binds tighter than &, so each sum is computed before it is appended. After
        ' four zeros and the payment term come total tax, combined premium, service tax and cess.
        ' For example, service tax of 300 and 60 with cess of 10 and 2 gives 372, 360 and 12.
        strInsertDataSQL(1) &= "'," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & EbiInput.PremiumPaymentTerm & "," & dblServiceTax1 + dblServiceTax2 + dblEduCess1 + dblEduCess2 & "," & dblProduct1Premium + dblProduct2Premium & "," & dblServiceTax1 + dblServiceTax2 & "," & dblEduCess1 + dblEduCess2 & ")"


        ' In both modes the chosen data set must hold ruleDecisions and products tables with a row
        ' for ProdSeq - 1, because those tables are read below.
        ds = New DataSet
        If QPEorPQS = "QPE" Then
            ds = dsQPE
        Else
            drRead = ds.ReadXml(strFilePath)
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' Takes the application decision from the first row of finalApplicationDecision.
            ' Appending "" turns a DBNull item into an empty string before the quotes are doubled.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & Replace(ds.Tables("finalApplicationDecision").Rows(0).Item("ruleName") & "", "'", "''") & "', Decision = '" & Replace(ds.Tables("finalApplicationDecision").Rows(0).Item("decision") & "", "'", "''") & "', Comment ='" & Replace(ds.Tables("finalApplicationDecision").Rows(0).Item("comment") & "", "'", "''") & "', Requirement = '" & Replace(ds.Tables("finalApplicationDecision").Rows(0).Item("requirement") & "", "'", "''") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "'"
        End If
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The LA section handlers keep PAN, Form 60 and NRI mutually exclusive. The caption of
            ' the checked box is stored, with PAN tested first.
            If IsPan = True Then
                strPan = ChkPan.Text
            ElseIf IsForm60 = True Then
                strPan = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                strPan = ChkNRI.Text
            Else
                strPan = ""
            End If
            ' Reads the product decision at row ProdSeq - 1, so product 2 reads row 1.
            ' APPLICATION_NUMBER is replaced by the number from the products table.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & strPan & "',RuleName = '" & Replace(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName") & "", "'", "''") & "', Decision = '" & Replace(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision") & "", "'", "''") & "', Comment ='" & Replace(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment") & "", "'", "''") & "', Requirement = '" & Replace(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement") & "", "'", "''") & "', APPLICATION_NUMBER='" & ds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' Slots 0 to 3 go to ExecuteNonSql together. For QPE, slots 2 and 3 are empty strings.
        objDB.ExecuteNonSql(strInsertDataSQL)

        Dim strRuleName(1) As String

        For i = 0 To ds.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then

            ElseIf QPEorPQS = "PQS" Then
                ' Only rule decisions whose products_Id equals ProdSeq - 1 are inserted for this
                ' product. QPE writes no rule rows.
                If ds.Tables("ruleDecisions").Rows(i).Item("products_Id") = ProdSeq - 1 Then
                    strRuleName(0) = "Insert into PQS_BRE_DETAILS Values ('" & ds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','" & Replace(ds.Tables("ruleDecisions").Rows(i).Item("ruleName") & "", "'", "''") & "','" & Replace(ds.Tables("ruleDecisions").Rows(i).Item("decision") & "", "'", "''") & "','" & Replace(ds.Tables("ruleDecisions").Rows(i).Item("comment") & "", "'", "''") & "','" & Replace(ds.Tables("ruleDecisions").Rows(i).Item("requirement") & "", "'", "''") & "')"
                Else
                    strRuleName(0) = ""
                End If
                objDB.ExecuteNonSql(strRuleName)
            End If
        Next

        Dim strFPD(1) As String

        If QPEorPQS = "QPE" Then

        ElseIf QPEorPQS = "PQS" Then
            ' Adds one row per product recording the total first premium from productFPD, marked
            ' ACCEPTED with an empty rule name.
            strFPD(0) = "Insert into PQS_BRE_DETAILS Values ('" & ds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','','ACCEPTED','Total First Premium','" & ds.Tables("products").Rows(ProdSeq - 1).Item("productFPD") & "')"
            objDB.ExecuteNonSql(strFPD)
        End If

        ' Runs in both modes, with the first-premium value from this product's row in the products
        ' table.
        SetSummaryFPD(ds.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)

        ds.Dispose()
    End Sub


#End Region

End Class
