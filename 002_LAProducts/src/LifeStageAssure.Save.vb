Imports System.Data.OleDb
Imports System.Data.SqlClient
Partial Public Class LifeStageAssure
    Inherits Product


    ''' <summary>
    ''' Builds the SQL for one product's save in one of two modes, "QPE" or "PQS". Slots 0 to 3 of
    ''' strInsertDataSQL hold the customer insert, the product insert, the application-decision
    ''' update and the product-decision update, and all four run together. For PQS, the
    ''' rule-decision rows and a first-premium row are then written separately. ProdSeq is 1-based
    ''' and picks the matching decision and products rows.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim ds As New DataSet
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                ' Only the first PQS product clears earlier rows for this form number. Later
                ' products in the same save then add to the fresh rows.
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                ' Rule rows are matched on the tail of APPLICATION_NO. For example, AppNo "4711"
                ' has length 4, so every APPLICATION_NO ending in "4711" is deleted.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & Replace(AppNo, "'", "''") & "'"
                ' The deletes run before any insert is built. A re-save therefore replaces the
                ' stored rows instead of adding to them.
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If
        If QPEorPQS = "QPE" Then
            If Staff Then
                ' QPE rows always use form number 1. The birth date is written as an invariant
                ' MM/dd/yyyy literal inside # delimiters, so the local date format cannot change
                ' it. Staff becomes the text 'Yes' or 'No'.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & 1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & 1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                If Staff Then
                    ' PQS also records today's date as APPLICATION_DATE and uses the real form
                    ' number.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No')"
                End If
            Else
                ' Only the first product writes the customer row, so later products leave this
                ' slot as an empty string.
                strInsertDataSQL(0) = ""
            End If

        End If
        If QPEorPQS = "QPE" Then
            ' The statement is left open here. The appends below must follow the same order as the
            ' column list. Text-box values are added without quotes, so each must hold numeric
            ' text.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM, ANNUALPREMIUM, BASEPLANSUMASSURED, MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL, PRODUCTTERM, MODALPREMIUM, ECSCITY_UI, ECSCITY_NAME,LSRP_PORTFOLIO, COVERCONTINUANCEOPTIONAVAILE) values('" & 1 & "'," & ProdSeq & ",'APP" & 1 & "','U54','Life Stage Assure','" & Me.cmbPODPaymentMode.Text & "'," & Me.txtPODTotalFirstPremium.Text & "," & Me.txtPODAnnualPremium.Text & "," & Me.txtPODSumAssured.Text
        ElseIf QPEorPQS = "PQS" Then
            ' The state column is given the number 1. APPLICATION_NUMBER starts as the form number
            ' and is replaced by the slot-3 update.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM, ANNUALPREMIUM, BASEPLANSUMASSURED, MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD, PRODUCTTERM, MODALPREMIUM, ECSCITY_UI, ECSCITY_NAME,LSRP_PORTFOLIO, COVERCONTINUANCEOPTIONAVAILE) values(" & 1 & ",'" & Replace(AppNo, "'", "''") & "'," & ProdSeq & ",'" & Replace(AppNo, "'", "''") & "','U54','Life Stage Assure','" & Me.cmbPODPaymentMode.Text & "'," & Me.txtPODTotalFirstPremium.Text & "," & Me.txtPODAnnualPremium.Text & "," & Me.txtPODSumAssured.Text
        End If
        ' The seven fund percentages go into MAXIMISER through FLEXIBAL in this order.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & Me.txtFRDGrowth.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & Me.txtFRDBalance.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & Me.txtFRDProtecter.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & Me.txtFRDPreserver.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & Me.txtFRDMultiplier.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & Me.txtFRDRICH.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & Me.txtFRDFlexiBal.Text
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IdentityProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PinCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & MicrCode & "'"
            ' Each IIf supplies its own leading comma and quoted value.
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IncomeProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            ' TotalFPD goes in unquoted, as a number.
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PayModeFPD & "'"
        End If
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & Me.cmbPODTermofIllustration.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & Me.txtPODModalPremium.Text
        ' The ECS city fills both ECSCITY_UI and ECSCITY_NAME. It is empty unless the mode is
        ' "Monthly-ECS". The quote opened here is closed by the next line.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IIf(Me.cmbPODPaymentMode.Text = "Monthly-ECS", Me.cmbPODECSCity.Text, "")
        strInsertDataSQL(1) = strInsertDataSQL(1) & "','" & IIf(Me.cmbPODPaymentMode.Text = "Monthly-ECS", Me.cmbPODECSCity.Text, "")
        strInsertDataSQL(1) = strInsertDataSQL(1) & "','" & Me.cmbPODPortfolioStratergy.Text & "'"
        ' The PPT value fills COVERCONTINUANCEOPTIONAVAILE and closes the values list.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & Me.cmbPODPPT.Text & ")"
        ' QPE reuses the in-memory dsQPE. PQS loads the decision data from the XML file at
        ' strFilePath. Both sources must provide the decision, products and ruleDecisions tables
        ' used below.
        If QPEorPQS = "QPE" Then
            ds = dsQPE
        Else
            ds.ReadXml(strFilePath)
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' Appending "" turns a null field into an empty string before quotes are doubled. The
            ' application decision always comes from row 0.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & Replace(ds.Tables("finalApplicationDecision").Rows(0).Item("ruleName") & "", "'", "''") & "', Decision = '" & Replace(ds.Tables("finalApplicationDecision").Rows(0).Item("decision") & "", "'", "''") & "', Comment ='" & Replace(ds.Tables("finalApplicationDecision").Rows(0).Item("comment") & "", "'", "''") & "', Requirement = '" & Replace(ds.Tables("finalApplicationDecision").Rows(0).Item("requirement") & "", "'", "''") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "'"
        End If
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' Rows are indexed by ProdSeq - 1, so product 2 reads row 1. The table must have at
            ' least ProdSeq rows, or the lookup throws.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set RuleName = '" & Replace(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName") & "", "'", "''") & "', Decision = '" & Replace(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision") & "", "'", "''") & "', Comment ='" & Replace(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment") & "", "'", "''") & "', Requirement = '" & Replace(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement") & "", "'", "''") & "', APPLICATION_NUMBER='" & Replace(ds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "", "'", "''") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "' and PROD_SEQUENCE = " & ProdSeq
        End If
        ' The inserts come before the updates in the array, so the updates find the rows just
        ' added.
        objDB.ExecuteNonSql(strInsertDataSQL)

        Dim m As Integer
        Dim strBRESQL(1) As String

        ' Every rule decision is visited, but only PQS writes anything.
        For m = 0 To ds.Tables("ruleDecisions").Rows.Count - 1

            If QPEorPQS = "QPE" Then

            ElseIf QPEorPQS = "PQS" Then
                ' products_Id is compared with the 0-based product index, so only this product's
                ' rules are inserted.
                If ds.Tables("ruleDecisions").Rows(m).Item("products_Id") = ProdSeq - 1 Then
                    strBRESQL(0) = "Insert into PQS_BRE_DETAILS Values ('" & Replace(ds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "", "'", "''") & "','" & Replace(ds.Tables("ruleDecisions").Rows(m).Item("ruleName") & "", "'", "''") & "','" & Replace(ds.Tables("ruleDecisions").Rows(m).Item("decision") & "", "'", "''") & "','" & Replace(ds.Tables("ruleDecisions").Rows(m).Item("comment") & "", "'", "''") & "','" & Replace(ds.Tables("ruleDecisions").Rows(m).Item("requirement") & "", "'", "''") & "')"
                Else
                    ' For rules that belong to other products, the statement is an empty string
                    ' and is still passed on.
                    strBRESQL(0) = ""
                End If
                objDB.ExecuteNonSql(strBRESQL)
            End If
        Next
        Dim strFPDDataSQL(1) As String
        If QPEorPQS = "QPE" Then

        ElseIf QPEorPQS = "PQS" Then

            ' Adds an ACCEPTED rule row that holds the first-premium figure in its requirement
            ' column. That figure is read from products row 0.
            strFPDDataSQL(0) = "Insert into PQS_BRE_DETAILS Values ('" & Replace(ds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "", "'", "''") & "','','ACCEPTED','Total First Premium','" & ds.Tables("products").Rows(0).Item("productFPD") & "')"
            objDB.ExecuteNonSql(strFPDDataSQL)
        End If
        ' Runs in both modes and passes this product's productFPD with the form number.
        SetSummaryFPD(ds.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)
        ds.Dispose()
    End Sub

End Class
