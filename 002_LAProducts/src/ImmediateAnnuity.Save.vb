Partial Public Class ImmediateAnnuity
    Inherits Product
#Region "SIP ProposalSave DataInsert New"
    ''' <summary>
    ''' Saves one product of an application with SQL text built by concatenation. QPEorPQS picks the
    ''' QPE or PQS table set, and ProdSeq is the 1-based product position. The strings are staged in
    ''' the shared strInsertDataSQL slots and run together at one point. Rule results are then read
    ''' back from a DataSet and sent, and the summary FPD is passed to SetSummaryFPD.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Int32 = 1)
        'Return String value if Radio button NRI is checked or not
        Dim strIsNRI As String
        ' The "Yes"/"No" derived here goes into the DISTANCEMARKET column of the customer insert,
        ' while the ProposerNRI column takes its value from NoServiceTax.
        If Convert.ToBoolean(DistanceMarket) Then
            strIsNRI = "Yes"
        Else
            strIsNRI = "No"
        End If

        '*********Delete all existing data for the application pending in PQS and Staff******
        If QPEorPQS = "PQS" Then
            ' Old rows are cleared only for the first product, so that saving a later product of
            ' the same application does not wipe rows already written for the earlier ones.
            If ProdSeq = 1 Then
                'First Time While Delete records from PQS_LA_CUSTOMER_DETAILS of applications which are saved
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & EscapeSqlText(AppNo) & "'" 'PQS_LA_CUSTOMER_DETAILS table carries common variables for a multi product application
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & EscapeSqlText(AppNo) & "'" 'PQS_LA_PRODUCT_DETAILS table carries product specific values
                ' This matches on the trailing characters of APPLICATION_NO. For AppNo "A123"
                ' (length 4), a stored value "X9A123" is deleted because Right(...,4) gives
                ' "A123".
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & EscapeSqlText(AppNo) & "'" 'PQS_BRE_DETAILS table carries rules applied 
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If
        '*********End of Delete all existing data for the application pending in PQS and Staff******

        'First time build strInsertDataSQL(0) for calculation of updation of PQS_LA_CUSTOMER_DETAILS Table....
        If QPEorPQS = "QPE" Then
            ' QPE stores the literal '1' as the form number instead of AppNo. Both branches are
            ' identical except for the STAFF value "Yes" or "No". The DOB is formatted with the
            ' invariant culture and an escaped slash, so the # date literal is always
            ' month/day/year.
            If Staff Then
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS " & "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET)" & " values(" & "'" & 1 & "','" & Date.Today & "','" & EscapeSqlText(FirstName) & "','" & EscapeSqlText(LastName) & "'," & "#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strIsNRI & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS " & "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET)" & " values(" & "'" & 1 & "','" & Date.Today & "','" & EscapeSqlText(FirstName) & "','" & EscapeSqlText(LastName) & "'," & "#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strIsNRI & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            ' For PQS, the customer row is inserted only with the first product. Later products
            ' leave this slot empty.
            If ProdSeq = 1 Then
                If Staff Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS " & "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET)" & " values(" & "'" & EscapeSqlText(AppNo) & "','" & Date.Today & "','" & EscapeSqlText(FirstName) & "','" & EscapeSqlText(LastName) & "'," & "#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strIsNRI & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS " & "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET)" & " values(" & "'" & EscapeSqlText(AppNo) & "','" & Date.Today & "','" & EscapeSqlText(FirstName) & "','" & EscapeSqlText(LastName) & "'," & "#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strIsNRI & "')"
                End If
            Else
                strInsertDataSQL(0) = ""
            End If
        End If

        ' The statement is left open after the annuity amount. Lines below add five option values,
        ' PQS adds ten more, and the closing parenthesis is appended last. Spouse age, purchase
        ' price and annuity amount go in unquoted, so their text must already be numeric.
        If QPEorPQS = "QPE" Then
            'Here we prepare "Insert Queries" for Combo Product Table (QPE_LA_PRODUCT_DETAILS)...
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS " & "(APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, PERIODICITY, T_SPOUSEDOB, SPOUSE_AGE, " & "PURCHASEPRICE, ANNUITYAMOUNT, LIFEANNUITYWROP, LIFEANNUITYROP, LASTSURVIVORROP, LASTSURVIVORWROP, LIFEANNUITYGUARANTEEDFOR)" & " values(" & "'" & 1 & "'," & ProdSeq & ",'" & "APP" & 1 & "','" & "I05" & "','" & "Immediate Annuity" & "','" & cmbPODPeriodicity.Text & "',#" & cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text & "#," & txtPODSpouseAge.Text & "," & txtPODPurchasePrice.Text & "," & dAnnuityAmount
        ElseIf QPEorPQS = "PQS" Then
            ' The column list starts with state, which gets the constant 1, and uses AppNo as both
            ' the form number and the application number. The application number is later
            ' overwritten by the product update.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS " & "(state,APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, PERIODICITY, T_SPOUSEDOB, SPOUSE_AGE, " & "PURCHASEPRICE, ANNUITYAMOUNT, LIFEANNUITYWROP, LIFEANNUITYROP, LASTSURVIVORROP, LASTSURVIVORWROP, LIFEANNUITYGUARANTEEDFOR, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD)" & " values(" & 1 & ",'" & EscapeSqlText(AppNo) & "'," & ProdSeq & ",'" & EscapeSqlText(AppNo) & "','" & "I05" & "','" & "Immediate Annuity" & "','" & cmbPODPeriodicity.Text & "',#" & cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text & "#," & txtPODSpouseAge.Text & "," & txtPODPurchasePrice.Text & "," & dAnnuityAmount
        End If
        ' The four radio buttons are written in the column order of the list above, each as the
        ' quoted text 'True' or 'False' rather than a Boolean.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IIf(optFRDAnnuityLifeWoRPP.Checked, "True", "False") & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IIf(optFRDAnnuityLifeWRPP.Checked, "True", "False") & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IIf(optFRDAnnuityJointWRPP.Checked, "True", "False") & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IIf(optFRDAnnuityJointWoRPP.Checked, "True", "False") & "'"
        ' The guarantee flag and the guarantee period share one quoted value. With the option
        ' checked and "10" in the combo, the value written is 'True,10'.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IIf(optFRDAnnuityLifeGuarented.Checked, "True", "False") & "," & cmbFRDAnnuityLifeGuarented.Text & "'"
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IdentityProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PinCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & MicrCode & "'"
            ' These flags are stored as 'Submitted' or 'Not Submitted', whereas WriteApplicantData
            ' writes the same properties as "true" or "false".
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IncomeProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PayModeFPD & "'"
        End If
        strInsertDataSQL(1) += ")"

        Dim dsInsertData As New DataSet

        ' For QPE, the variable points at the dsQPE object and the new DataSet is dropped. For
        ' PQS, it is filled from the XML at strFilePath, which must hold the decision, products
        ' and ruleDecisions tables read below.
        If QPEorPQS = "QPE" Then
            dsInsertData = dsQPE
        Else
            Dim readMode As XmlReadMode
            readMode = dsInsertData.ReadXml(strFilePath)
        End If

        'STEP3: Here we prepare the Update Query for Main Product Table (PQS_LA_CUSTOMER_DETAILS)... 
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' Only row 0 of finalApplicationDecision is used, so one application-level decision is
            ' copied onto the customer row.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & EscapeSqlText(dsInsertData.Tables("finalApplicationDecision").Rows(0)("ruleName").ToString()) & "', Decision = '" & EscapeSqlText(dsInsertData.Tables("finalApplicationDecision").Rows(0)("decision").ToString()) & "', Comment ='" & EscapeSqlText(dsInsertData.Tables("finalApplicationDecision").Rows(0)("comment").ToString()) & "', Requirement = '" & EscapeSqlText(dsInsertData.Tables("finalApplicationDecision").Rows(0)("requirement").ToString()) & "' Where APPLICATION_FORM_NO = '" & EscapeSqlText(AppNo) & "'"
        End If

        ' The same priority as in WriteApplicantData picks the document: PAN first, then Form
        ' 60/61, then the NRI declaration. If none is set, the text is empty.
        Dim strpan As String
        'Step 4: Update PQS_LA_PRODUCT_DETAILS table
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then

            If IsPan = True Then
                strpan = ChkPan.Text
            ElseIf IsForm60 = True Then
                strpan = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                strpan = ChkNRI.Text
            Else
                strpan = ""
            End If

            ' The product decision and products rows are read at index ProdSeq - 1, so product 2
            ' uses row 1. APPLICATION_NUMBER is replaced with that products row's
            ' applicationNumber value.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & strpan & "',RuleName = '" & EscapeSqlText(dsInsertData.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName").ToString()) & "', Decision = '" & EscapeSqlText(dsInsertData.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision").ToString()) & "', Comment ='" & EscapeSqlText(dsInsertData.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment").ToString()) & "', Requirement = '" & EscapeSqlText(dsInsertData.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement").ToString()) & "', APPLICATION_NUMBER='" & dsInsertData.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "' Where APPLICATION_FORM_NO = '" & EscapeSqlText(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' All four slots run in one call, in slot order: customer insert, product insert, customer
        ' update, product update. The updates need the rows that the inserts, or an earlier
        ' product's insert, have already created.
        objDB.ExecuteNonSql(strInsertDataSQL)

        'Step 5: Update PQS_BRE_DETAILS table
        Dim strBreDetail(1) As String
        ' Rule rows are only written for PQS. The QPE branch walks the table without doing
        ' anything.
        For bre As Integer = 0 To dsInsertData.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
                'Do Nothing
            ElseIf QPEorPQS = "PQS" Then
                ' products_Id is compared as zero-based, so ProdSeq 1 takes the rules with
                ' products_Id 0. Each matching rule is sent in its own call, and a non-matching
                ' row sends an empty string.
                If dsInsertData.Tables("ruleDecisions").Rows(bre)("products_Id") = ProdSeq - 1 Then
                    strBreDetail(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsInsertData.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "','" & EscapeSqlText(dsInsertData.Tables("ruleDecisions").Rows(bre)("ruleName").ToString()) & "','" & EscapeSqlText(dsInsertData.Tables("ruleDecisions").Rows(bre)("decision").ToString()) & "','" & EscapeSqlText(dsInsertData.Tables("ruleDecisions").Rows(bre)("comment").ToString()) & "','" & EscapeSqlText(dsInsertData.Tables("ruleDecisions").Rows(bre)("requirement").ToString()) & "')"
                Else
                    strBreDetail(0) = ""
                End If

                objDB.ExecuteNonSql(strBreDetail)
            End If
        Next

        'Step6: Insert Details in  Summary Details table
        SetSummaryFPD(dsInsertData.Tables("products").Rows(ProdSeq - 1)("productFPD"), AppNo)
        ' In the QPE case, this Dispose is called on the same object that dsQPE refers to.
        dsInsertData.Dispose()
    End Sub
#End Region
End Class
