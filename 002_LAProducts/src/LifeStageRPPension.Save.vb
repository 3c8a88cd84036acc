Partial Public Class LifeStageRPPension
    Inherits Product


#Region "Others Functions"

    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Int32 = 1)

        ' The delete batch runs only for the "PQS" mode and only when ProdSeq is 1, so the first
        ' product of an application clears the old customer, product and rule rows. Later products
        ' of the same application then add to what that first call wrote.
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & Replace(Me.AppNo, "'", "''") & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & Replace(Me.AppNo, "'", "''") & "'"
                ' Rule rows are matched on the trailing characters of APPLICATION_NO, as many as
                ' AppNo has: for AppNo "A123" (length 4), a stored "XYZA123" gives Right(...,4) =
                ' "A123" and is deleted.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & Me.AppNo.Length & ")='" & Replace(Me.AppNo, "'", "''") & "'"
                Me.objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If


        If QPEorPQS = "QPE" Then

            If Me.Staff Then

                ' The two Staff branches differ only in the final STAFF value. The date of birth
                ' is written as a #MM/dd/yyyy# literal with the invariant culture, and the escaped
                ' slashes stay literal whatever the machine's date separator. Appending "" turns a
                ' Nothing name into an empty string before Replace doubles any single quotes.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & 1 & "','" & Replace(Me.FirstName & "", "'", "''") & "','" & Replace(Me.LastName & "", "'", "''") & "',#" & CDate(Me.DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Me.Gender & "'," & Me.Age & ",'" & Me.AgeProof & "','" & Me.MaritalStatus & "','Yes')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & 1 & "','" & Replace(Me.FirstName & "", "'", "''") & "','" & Replace(Me.LastName & "", "'", "''") & "',#" & CDate(Me.DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Me.Gender & "'," & Me.Age & ",'" & Me.AgeProof & "','" & Me.MaritalStatus & "','No')"
            End If
        ElseIf QPEorPQS = "PQS" Then

            If ProdSeq = 1 Then
                If Me.Staff Then

                    ' APPLICATION_DATE is built from Date.Today in its default string form for the
                    ' current culture, unlike DOB, which uses the fixed format.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & Replace(Me.AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(Me.FirstName & "", "'", "''") & "','" & Replace(Me.LastName & "", "'", "''") & "',#" & CDate(Me.DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Me.Gender & "'," & Me.Age & ",'" & Me.AgeProof & "','" & Me.MaritalStatus & "','Yes')"

                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & Replace(Me.AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(Me.FirstName & "", "'", "''") & "','" & Replace(Me.LastName & "", "'", "''") & "',#" & CDate(Me.DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Me.Gender & "'," & Me.Age & ",'" & Me.AgeProof & "','" & Me.MaritalStatus & "','No')"
                End If
            Else
                ' For a second or later product the customer statement is left empty, so only the
                ' first product writes the customer row.
                strInsertDataSQL(0) = ""
            End If
        End If

        If QPEorPQS = "QPE" Then

            ' This statement is left open after ANNUALPREMIUM. The appends below fill the shared
            ' columns from MAXIMISER to SPOUSE_AGE in the order both column lists name them. Only
            ' the PQS list starts with state, which gets the literal 1.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM, ANNUALPREMIUM, MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL, PRODUCTTERM, MODALPREMIUM, ECSCITY_UI, ECSCITY_NAME,LSRP_PORTFOLIO, VESTINGAGE, LIFEANNUITYWROP, LIFEANNUITYROP, LASTSURVIVORROP, LASTSURVIVORWROP, LIFEANNUITYGUARANTEEDFOR, FREQUENCYOFPENSION,PREMIUM_TYPE ,SPOUSE_AGE) values('" & 1 & "'," & ProdSeq & ",'APP" & 1 & "','" & Me.strProductCode & "','" & Me.StrProductName & "','" & Me.cmbPODPaymentMode.Text & "'," & txtPODTotalFirstPremium.Text & "," & txtPODAnnualPremium.Text

        ElseIf QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM, ANNUALPREMIUM, MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL, PRODUCTTERM, MODALPREMIUM, ECSCITY_UI, ECSCITY_NAME,LSRP_PORTFOLIO, VESTINGAGE, LIFEANNUITYWROP, LIFEANNUITYROP, LASTSURVIVORROP, LASTSURVIVORWROP, LIFEANNUITYGUARANTEEDFOR, FREQUENCYOFPENSION,PREMIUM_TYPE ,SPOUSE_AGE, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD,MODEOFPAYMENTFPD) values(" & 1 & ",'" & Replace(Me.AppNo, "'", "''") & "'," & ProdSeq & ",'" & Replace(Me.AppNo, "'", "''") & "','" & Me.strProductCode & "','" & Me.StrProductName & "','" & Me.cmbPODPaymentMode.Text & "'," & txtPODTotalFirstPremium.Text & "," & txtPODAnnualPremium.Text
        End If
        ' The seven fund percents, term and modal premium go in unquoted, so they are taken as
        ' numeric literals.
        strInsertDataSQL(1) &= "," & txtFRDGrowth.Text
        strInsertDataSQL(1) &= "," & txtFRDBalance.Text
        strInsertDataSQL(1) &= "," & txtFRDProtecter.Text
        strInsertDataSQL(1) &= "," & txtFRDPreserver.Text
        strInsertDataSQL(1) &= "," & txtFRDMultiplier.Text
        strInsertDataSQL(1) &= "," & txtFRDRICH.Text
        strInsertDataSQL(1) &= "," & txtFRDFlexiBal.Text
        strInsertDataSQL(1) &= "," & txtPODTermOfIllustration.Text
        strInsertDataSQL(1) &= "," & txtPODModalPremium.Text
        ' Each append closes the quote opened by the one before. The ECS city fills both
        ' ECSCITY_UI and ECSCITY_NAME only for "Monthly-ECS"; any other mode gives two empty
        ' strings.
        strInsertDataSQL(1) &= ",'" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")
        strInsertDataSQL(1) &= "','" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")
        strInsertDataSQL(1) &= "','" & cmbPODPortfolioStratergy.Text
        ' The vesting age closes the portfolio quote and is written as an unquoted number.
        strInsertDataSQL(1) &= "'," & cmbPODVestingAge.Text
        strInsertDataSQL(1) &= ",'" & IIf(optFRDAnnuityLifeWoRPP.Checked = True, "True", "False") & "'"
        strInsertDataSQL(1) &= ",'" & IIf(optFRDAnnuityLifeWRPP.Checked = True, "True", "False") & "'"

        strInsertDataSQL(1) &= ",'" & IIf(optFRDAnnuityJointWRPP.Checked = True, "True", "False") & "'"
        strInsertDataSQL(1) &= ",'" & IIf(optFRDAnnuityJointWoRPP.Checked = True, "True", "False") & "'"

        ' LIFEANNUITYGUARANTEEDFOR gets one quoted text value that joins the flag and the combo
        ' text with a comma, such as 'True,' followed by the selected text.
        strInsertDataSQL(1) &= ",'" & IIf(optFRDAnnuityLifeGuarented.Checked = True, "True", "False") & "," & cmbFRDAnnuityLifeGuarented.Text & "'"

        strInsertDataSQL(1) &= ",'" & cmbFRDFrequencyofPension.Text
        strInsertDataSQL(1) &= "','" & IIf(chkFRDRGF.Checked = True, "Yes", "No")

        ' SPOUSE_AGE closes the RGF quote and is unquoted, so for QPE the closing parenthesis at
        ' the end completes the statement here.
        strInsertDataSQL(1) &= "'," & cmbFRDSpouseAge.Text

        ' PQS alone adds ten more values, matching its ten extra columns from ADDRESS_PROOF to
        ' MODEOFPAYMENTFPD.
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) &= ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) &= ",'" & IdentityProof & "'"
            strInsertDataSQL(1) &= ",'" & PinCode & "'"
            strInsertDataSQL(1) &= ",'" & MicrCode & "'"
            ' The three flags are stored as 'Submitted' or 'Not Submitted' text, not as booleans.
            strInsertDataSQL(1) &= IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) &= ",'" & IncomeProof & "'"
            strInsertDataSQL(1) &= IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) &= IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) &= "," & TotalFPD
            strInsertDataSQL(1) &= ",'" & PayModeFPD & "'"
        End If

        strInsertDataSQL(1) &= ")"

        Dim dsAppDecision As New DataSet

        ' QPE takes its decisions from the dataset already held in dsQPE, while PQS reads them
        ' from the XML file at strFilePath. The later updates and BRE rows read the
        ' finalApplicationDecision, finalProductDecision, products and ruleDecisions tables from
        ' it.
        If QPEorPQS = "QPE" Then
            dsAppDecision = Me.dsQPE
        Else
            Dim x As XmlReadMode
            x = dsAppDecision.ReadXml(Me.strFilePath)
        End If


        If QPEorPQS = "QPE" Then
            ' QPE clears slots 2 and 3, so its batch carries no decision updates.
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The application decision always comes from row 0 of finalApplicationDecision.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & Replace(dsAppDecision.Tables("finalApplicationDecision").Rows(0)("ruleName") & "", "'", "''") & "', Decision = '" & Replace(dsAppDecision.Tables("finalApplicationDecision").Rows(0)("decision") & "", "'", "''") & "', Comment ='" & Replace(dsAppDecision.Tables("finalApplicationDecision").Rows(0)("comment") & "", "'", "''") & "', Requirement = '" & Replace(dsAppDecision.Tables("finalApplicationDecision").Rows(0)("requirement") & "", "'", "''") & "' Where APPLICATION_FORM_NO = '" & Replace(Me.AppNo, "'", "''") & "'"
        End If


        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' Product decisions are read by row index ProdSeq - 1, so product 2 uses row 1. The
            ' update also replaces APPLICATION_NUMBER with the number from the products table.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set RuleName = '" & Replace(dsAppDecision.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName") & "", "'", "''") & "', Decision = '" & Replace(dsAppDecision.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision") & "", "'", "''") & "', Comment ='" & Replace(dsAppDecision.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment") & "", "'", "''") & "', Requirement = '" & Replace(dsAppDecision.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement") & "", "'", "''") & "', APPLICATION_NUMBER='" & Replace(dsAppDecision.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "", "'", "''") & "' Where APPLICATION_FORM_NO = '" & Replace(Me.AppNo, "'", "''") & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' The inserts in slots 0 and 1 come before the updates in slots 2 and 3 in one batch, so
        ' for the first product the rows to be updated already exist.
        Me.objDB.ExecuteNonSql(strInsertDataSQL)
        Dim strRuleReasons(1) As String

        ' Only PQS writes BRE rows, one per rule decision whose products_Id equals ProdSeq - 1. A
        ' rule for another product sends an empty statement instead.
        For intCount As Integer = 0 To dsAppDecision.Tables("ruleDecisions").Rows.Count - 1

            If QPEorPQS = "QPE" Then

            ElseIf QPEorPQS = "PQS" Then
                If dsAppDecision.Tables("ruleDecisions").Rows(intCount)("products_Id") = ProdSeq - 1 Then
                    strRuleReasons(0) = "Insert into PQS_BRE_DETAILS Values ('" & Replace(dsAppDecision.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "", "'", "''") & "','" & Replace(dsAppDecision.Tables("ruleDecisions").Rows(intCount)("ruleName") & "", "'", "''") & "','" & Replace(dsAppDecision.Tables("ruleDecisions").Rows(intCount)("decision") & "", "'", "''") & "','" & Replace(dsAppDecision.Tables("ruleDecisions").Rows(intCount)("comment") & "", "'", "''") & "','" & Replace(dsAppDecision.Tables("ruleDecisions").Rows(intCount)("requirement") & "", "'", "''") & "')"
                Else
                    strRuleReasons(0) = ""
                End If
                Me.objDB.ExecuteNonSql(strRuleReasons)
            End If
        Next

        Dim strFPD(1) As String

        If QPEorPQS = "QPE" Then

        ElseIf QPEorPQS = "PQS" Then
            ' A fixed Total First Premium row is added to the BRE details. Its application number
            ' comes from this product's row, and its requirement value comes from productFPD in
            ' row 0 of products.
            strFPD(0) = "Insert into PQS_BRE_DETAILS Values ('" & Replace(dsAppDecision.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "", "'", "''") & "','','ACCEPTED','Total First Premium','" & dsAppDecision.Tables("products").Rows(0)("productFPD") & "')"
            Me.objDB.ExecuteNonSql(strFPD)
        End If
        ' Both modes pass this product's productFPD, from row ProdSeq - 1, on to the summary.
        Me.SetSummaryFPD(dsAppDecision.Tables("products").Rows(ProdSeq - 1)("productFPD"), AppNo)

        dsAppDecision.Dispose()

    End Sub

#End Region 'Others Functions End Here

End Class
