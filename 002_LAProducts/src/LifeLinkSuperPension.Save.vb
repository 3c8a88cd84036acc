Imports System.Data.OleDb
Imports System.Data.DataSet
Partial Public Class LifeLinkSuperPension
    Inherits Product

    ''' <summary>
    ''' Writes one product of an application as SQL statements that are built as strings and run
    ''' through objDB.ExecuteNonSql: a customer row, a product row, rule decision updates, then BRE
    ''' rows. QPEorPQS picks the table set. ProdSeq is 1-based and selects row ProdSeq - 1 in each
    ''' decision table, so ProdSeq 2 reads row 1.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        ' Old rows are removed only on the PQS pass for the first product, so the rows that
        ' product 1 writes stay in place when later products are saved.
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                ' BRE rows are matched on the tail of APPLICATION_NO. For AppNo "A123",
                ' Right([APPLICATION_NO],4) = 'A123' also matches a stored "X9A123".
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & Replace(AppNo, "'", "''") & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If
        If QPEorPQS = "QPE" Then
            ' The QPE customer row gets the fixed form number '1'. DOB is written as an Access
            ' #MM/dd/yyyy# literal with the invariant culture, and "\/" keeps the slash literal,
            ' so 5 March 1980 becomes #03/05/1980#.
            If Staff Then
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) " & _
                                    "values('" & 1 & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & _
                                    AgeProof & "','" & MaritalStatus & "','" & "Yes" & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) " & _
                                        "values('" & 1 & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & _
                                        AgeProof & "','" & MaritalStatus & "','" & "No" & "')"
            End If
        ElseIf (QPEorPQS = "PQS") Then
            ' Only the first product inserts the customer row. For later products, element 0 is
            ' set to an empty string.
            If (ProdSeq = 1) Then
                If Staff Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) " & _
                        "values('" & Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & _
                        AgeProof & "','" & MaritalStatus & "','" & "Yes" & "')"
                Else : strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) " & _
                "values('" & Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & _
                AgeProof & "','" & MaritalStatus & "','" & "No" & "')"
                End If

            Else : strInsertDataSQL(0) = ""
            End If

        End If
        If QPEorPQS = "QPE" Then
            ' The QPE product row uses fixed keys ('1', 'APP1'), product code U44 and vesting age
            ' 0. The textbox values go into the SQL unquoted, so they must hold numeric text. The
            ' statement is left open and its remaining values are appended below.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, PRODUCTTERM, MODALPREMIUM, " & _
                    "TOTAL_FIRST_PREMIUM, MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL, PREMIUM_TYPE, VESTINGAGE, LIFEANNUITYWROP, LIFEANNUITYROP, LASTSURVIVORROP, LASTSURVIVORWROP, " & _
                    "LIFEANNUITYGUARANTEEDFOR, FREQUENCYOFPENSION, SPOUSE_AGE) values('" & 1 & "'," & ProdSeq & ",'APP" & 1 & "','U44','LifeLink Super Pension'," & _
                    Me.txtPODTermofpolicy.Text & "," & Me.txtPODSinglePremium.Text & "," & Me.txtPODTotalFirstPremium.Text & "," & txtFRDGrowth.Text & "," & _
                    Me.txtFRDBalance.Text & "," & Me.txtFRDProtecter.Text & "," & Me.txtFRDPreserver.Text & "," & txtFRDMultiplier.Text & "," & Me.txtFRDRICH.Text & "," & _
                    Me.txtFRDFlexiBal.Text & ",'" & IIf(chkFRDRGF.Checked = True, "Yes", "No") & "'," & 0

        ElseIf QPEorPQS = "PQS" Then
            ' The PQS row puts AppNo in both the form and the application number columns. The
            ' update built for element 3 later replaces APPLICATION_NUMBER with the number taken
            ' from the decision data.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, PRODUCTTERM, MODALPREMIUM, " & _
                    "TOTAL_FIRST_PREMIUM, MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL, PREMIUM_TYPE, VESTINGAGE, " & _
                    "LIFEANNUITYWROP, LIFEANNUITYROP, LASTSURVIVORROP, LASTSURVIVORWROP, " & _
                    "LIFEANNUITYGUARANTEEDFOR, FREQUENCYOFPENSION, SPOUSE_AGE, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD) values(" & _
                    1 & ",'" & Replace(AppNo, "'", "''") & "'," & ProdSeq & "," & "'" & Replace(AppNo, "'", "''") & "','U44','LifeLink Super Pension'," & Me.txtPODTermofpolicy.Text & "," & Me.txtPODSinglePremium.Text & "," & Me.txtPODTotalFirstPremium.Text & "," & txtFRDGrowth.Text & "," & Me.txtFRDBalance.Text & "," & Me.txtFRDProtecter.Text & "," & Me.txtFRDPreserver.Text & "," & txtFRDMultiplier.Text & "," & Me.txtFRDRICH.Text & "," & _
                    Me.txtFRDFlexiBal.Text & ",'" & IIf(chkFRDRGF.Checked = True, "Yes", "No") & "'," & Me.cmbPODVestingAge.Text
        End If

        ' These four flags follow the column order LIFEANNUITYWROP, LIFEANNUITYROP,
        ' LASTSURVIVORROP, LASTSURVIVORWROP. The option names and column names do not line up by
        ' suffix (WoRPP goes to WROP), and LoadDataonProduct reads them back with the same
        ' pairing.
        strInsertDataSQL(1) += ",'" & IIf(optFRDAnnuityLifeWoRPP.Checked, "True", "False") & "'"
        strInsertDataSQL(1) += ",'" & IIf(optFRDAnnuityLifeWRPP.Checked, "True", "False") & "'"
        strInsertDataSQL(1) += ",'" & IIf(optFRDAnnuityJointWRPP.Checked, "True", "False") & "'"
        strInsertDataSQL(1) += ",'" & IIf(optFRDAnnuityJointWoRPP.Checked, "True", "False") & "'"
        ' The guarantee column stores the flag and the period together, for example "True,10".
        ' LoadDataonProduct takes the first four characters as the flag and the text from index 5
        ' as the period.
        strInsertDataSQL(1) += ",'" & IIf(optFRDAnnuityLifeGuarented.Checked, "True", "False") & "," & Me.cmbFRDAnnuityLifeGuarented.Text & "'"
        strInsertDataSQL(1) += ",'" + Me.cmbFRDFrequencyofPension.Text + "'"
        ' Spouse age is written unquoted, so the combo text has to be numeric.
        strInsertDataSQL(1) += "," + Me.cmbFRDSpouseAge.Text
        ' These values follow the PQS column list from ADDRESS_PROOF to MODEOFPAYMENTFPD. The
        ' three flags are stored as 'Submitted' or 'Not Submitted', and LoadDataonProduct treats
        ' only 'Submitted' as true.
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) += ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) += ",'" & IdentityProof & "'"
            strInsertDataSQL(1) += ",'" & PinCode & "'"
            strInsertDataSQL(1) += ",'" & MicrCode & "'"
            strInsertDataSQL(1) += IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) += ",'" & IncomeProof & "'"
            strInsertDataSQL(1) += IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) += IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) += "," & TotalFPD
            strInsertDataSQL(1) += ",'" & PayModeFPD & "'"
        End If
        ' One closing parenthesis ends the values list for both table sets.
        strInsertDataSQL(1) += ")"
        ' QPE works on the dsQPE dataset already held in memory. PQS loads the decision data from
        ' the XML file at strFilePath.
        Dim dsocr As DataSet = New DataSet()
        If QPEorPQS = "QPE" Then
            dsocr = dsQPE
        Else
            dsocr.ReadXml(strFilePath)
        End If
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' Row 0 of finalApplicationDecision is copied onto the customer row. Appending ""
            ' makes each value a string before its quotes are doubled.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & Replace(dsocr.Tables("finalApplicationDecision").Rows(0).Item("ruleName") & "", "'", "''") & "'" & _
                        ", Decision = '" & Replace(dsocr.Tables("finalApplicationDecision").Rows(0).Item("decision") & "", "'", "''") & "', Comment ='" & _
                        Replace(dsocr.Tables("finalApplicationDecision").Rows(0).Item("comment") & "", "'", "''") & "', Requirement = '" & _
                        Replace(dsocr.Tables("finalApplicationDecision").Rows(0).Item("requirement") & "", "'", "''") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "'"
        End If
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' Row ProdSeq - 1 of finalProductDecision and products fills this product's decision
            ' and its real application number. The WHERE clause limits the update to this form and
            ' sequence.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set RuleName = '" & Replace(dsocr.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName") & "", "'", "''") & "'" & _
                        ", Decision = '" & Replace(dsocr.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision") & "", "'", "''") & "', Comment ='" & _
                        Replace(dsocr.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment") & "", "'", "''") & "', Requirement = '" & _
                        Replace(dsocr.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement") & "", "'", "''") & "', APPLICATION_NUMBER='" & Replace(dsocr.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "", "'", "''") & "' Where APPLICATION_FORM_NO = '" & _
                        Replace(AppNo, "'", "''") & "' and PROD_SEQUENCE = " & ProdSeq
        End If
        ' All four statements run together. For QPE, elements 2 and 3 are empty strings.
        objDB.ExecuteNonSql(strInsertDataSQL)


        Dim strInsertBRESQL(1) As String
        ' The ruleDecisions table is read even for QPE, so dsQPE must contain it, although the QPE
        ' branch does nothing with its rows.
        For counter As Integer = 0 To dsocr.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then
                ' Only rules whose products_Id equals ProdSeq - 1 produce a BRE row. For the other
                ' rules, element 0 is cleared and the call below still runs.
                If dsocr.Tables("ruleDecisions").Rows(counter).Item("products_Id") = ProdSeq - 1 Then
                    ' Values are given without a column list, so they rely on the table's column
                    ' order: application number, rule name, decision, comment, requirement.
                    strInsertBRESQL(0) = "Insert into PQS_BRE_DETAILS Values (" _
                      & "'" & Replace(dsocr.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "", "'", "''") & "'" _
                     & ",'" & Replace(dsocr.Tables("ruleDecisions").Rows(counter).Item("ruleName") & "", "'", "''") & "'" _
                  & ",'" & Replace(dsocr.Tables("ruleDecisions").Rows(counter).Item("decision") & "", "'", "''") & "'" _
                        & ",'" & Replace(dsocr.Tables("ruleDecisions").Rows(counter).Item("comment") & "", "'", "''") & "'" _
                      & ",'" & Replace(dsocr.Tables("ruleDecisions").Rows(counter).Item("requirement") & "", "'", "''") & "')"
                Else : strInsertBRESQL(0) = ""
                End If
                objDB.ExecuteNonSql(strInsertBRESQL)
            End If
        Next
        Dim strInsertBRESQLFull(1) As String
        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' One summary BRE row is added per product: an empty rule name, decision ACCEPTED,
            ' comment "Total First Premium", and the product's productFPD in the requirement
            ' position.
            strInsertBRESQLFull(0) = "Insert into PQS_BRE_DETAILS Values (" _
                & "'" & Replace(dsocr.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "", "'", "''") & "'" _
               & ",'" & "" & "'" _
               & ",'" & "ACCEPTED" & "'" _
                & ",'" & "Total First Premium" & "'" _
              & ",'" & dsocr.Tables("products").Rows(ProdSeq - 1).Item("productFPD") & "')"
            objDB.ExecuteNonSql(strInsertBRESQLFull)
        End If

        ' This call runs for QPE as well, so dsQPE must have a products table with at least
        ' ProdSeq rows.
        SetSummaryFPD(dsocr.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)
        dsocr.Dispose()
    End Sub
End Class
