Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Wordprocessing

Partial Public Class SmartKidPremier
    Inherits Product

    ''' <summary>
    ''' Writes one product of an application to the database as batches of SQL text run through
    ''' objDB.ExecuteNonSql. Slot 0 of strInsertDataSQL holds the customer insert, slot 1 the
    ''' product insert, and slots 2 and 3 the decision updates. Separate calls then add rule rows to
    ''' PQS_BRE_DETAILS. QPE and PQS are the two modes handled. ProdSeq numbers the products of one
    ''' application from 1.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim dsdata As DataSet
        Dim iloop As Integer
        Dim tmpMode As XmlReadMode
        Dim isDistanceMktApp As String

        ' DistanceMarket may hold any value Convert.ToBoolean accepts. It is stored as the text
        ' Yes or No in DISTANCEMARKET.
        If Convert.ToBoolean(DistanceMarket) Then
            isDistanceMktApp = "Yes"
        Else
            isDistanceMktApp = "No"
        End If


        '********************************************* Deleting Data ******************************************************
        If QPEorPQS = "PQS" Then
            ' Old rows are removed only when saving the first product, so products 2 onwards add
            ' to what product 1 wrote under the same AppNo. BRE rows are matched by the last
            ' AppNo.Length characters of APPLICATION_NO. For example, with a six-character AppNo,
            ' the last six characters of each stored number are compared.
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & AppNo & "'"

                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        Dim NoServiceTaxInd As String = "No"
        If NoServiceTax Then
            NoServiceTaxInd = "Yes"
        End If
        '********************************************* Insert Data ********************************************************
        If QPEorPQS = "QPE" Then
            If Staff Then
                ' Names have apostrophes doubled so they fit inside quoted SQL text. DOB is
                ' written as a #MM/dd/yyyy# literal with the invariant culture, so 5 March 2010
                ' becomes #03/05/2010# on any machine. The QPE form number is the fixed value 1,
                ' not AppNo. ProposerNRI is filled from NoServiceTax.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO," & _
                                     "FIRST_NAME,LAST_NAME,DOB," & _
                                     "GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & _
                                     "values('" & _
                                         1 & "','" & _
                                         Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & _
                                         CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                                         Gender & "'," & Age & ",'" & AgeProof & "','" & _
                                         MaritalStatus & "','Yes','" & _
                                         IIf(NoServiceTax = True, "Yes", "No") & "','" & _
                                         isDistanceMktApp & "')"

            Else
                ' Same statement as the staff branch, except that STAFF is 'No'.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO," & _
                                     "FIRST_NAME,LAST_NAME,DOB," & _
                                     "GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & _
                                     "values('" & _
                                         1 & "','" & _
                                         Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & _
                                         CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                                         Gender & "'," & Age & ",'" & AgeProof & "','" & _
                                         MaritalStatus & "','No','" & _
                                         IIf(NoServiceTax = True, "Yes", "No") & "','" & _
                                         isDistanceMktApp & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            ' Only the first product of a PQS application builds a customer insert. For later
            ' products, slot 0 is emptied.
            If ProdSeq = 1 Then
                If Staff Then
                    ' Unlike DOB, APPLICATION_DATE is today's date turned into quoted text by the
                    ' current culture's default date format.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO," & _
                                            "APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB," & _
                                            "GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & _
                                            "values('" & AppNo & "','" & _
                                                Date.Today & "','" & _
                                                Replace(FirstName, "'", "''") & "','" & _
                                                Replace(LastName, "'", "''") & "',#" & _
                                                CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                                                Gender & "'," & _
                                                Age & ",'" & _
                                                AgeProof & "','" & _
                                                MaritalStatus & "','Yes','" & _
                                                IIf(NoServiceTax = True, "Yes", "No") & "','" & _
                                                isDistanceMktApp & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO," & _
                                            "APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB," & _
                                            "GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & _
                                            "values('" & AppNo & "','" & _
                                                Date.Today & "','" & _
                                                Replace(FirstName, "'", "''") & "','" & _
                                                Replace(LastName, "'", "''") & "',#" & _
                                                CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                                                Gender & "'," & _
                                                Age & ",'" & _
                                                AgeProof & "','" & _
                                                MaritalStatus & "','No','" & _
                                                IIf(NoServiceTax = True, "Yes", "No") & "','" & _
                                                isDistanceMktApp & "')"
                End If
            Else
                strInsertDataSQL(0) = ""
            End If
        End If

        ' The RGF tranche goes into RGFTerm and is 0 when RGF is not ticked. When it is ticked,
        ' cmbRGFTranch must have a selected item whose text parses as an integer, because
        ' SelectedItem.ToString is called directly.
        Dim ItemTransfer As Integer = 0
        If chkFRDRGF.Checked Then
            ItemTransfer = Convert.ToInt32(cmbRGFTranch.SelectedItem.ToString())
        End If

        If QPEorPQS = "QPE" Then
            ' The QPE row uses form number 1 and application number 'APP1'. The VALUES list is
            ' finished by the appends below, and they must follow the column order given here.
            ' Numeric boxes are concatenated without quotes, so their text becomes the SQL literal
            ' as it stands.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, PROD_SEQUENCE, " & _
                "APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, PRODUCTTERM, MODALPREMIUM,ANNUALPREMIUM,MODEOFPAYMENT, BASEPLANSUMASSURED, LSRP_PORTFOLIO," & _
                "TOTAL_FIRST_PREMIUM, MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,PREMIUM_TYPE, " & _
                " ECSCITY_UI,PAYMENTTERM,Premium_Option, ADBR_SA, CIR_SA, WOPR_SA," & _
                " ADBR_TERM, CIR_TERM, WOPR_TERM, T_CIR_PREMIUM, CHILDAGEATENTRY, CHILDAGEATMATURITY,SalesChannel,MA_SPOUSE,MA_SPOUSENAME,MA_SPOUSEGENDER,MA_SPOUSEAGE,MA_SPOUSEDOB,MA_ZONE,RGFTerm) " & _
                "values('" & _
                                1 & "'," & ProdSeq & ",'APP" & 1 & "','" & _
                                strProductCode & "','SmartKid Premier'," & _
                                            cmbTerm.SelectedItem & "," & _
                                            txtPODModalPremium.Text & "," & _
                                            txtPODAnnualPremium.Text & ",'" & _
                                            cmbPODPaymentMode.Text & "'," & _
                                            txtPODSumAssured.Text & ",'" & _
                                            cmbPortfolio.Text & "'," & _
                                            txtPODTotalFirstPremium.Text & "," & _
                                            txtFRDGrowth.Text & "," & _
                                            txtFRDBalance.Text & "," & _
                                            txtFRDProtecter.Text & "," & _
                                            txtFRDPreserver.Text & "," & _
                                            txtFRDMultiplier.Text & "," & _
                                            txtFRDRICH.Text & "," & _
                                            txtFRDFlexiBal.Text & ",'" & _
                                                IIf(chkFRDRGF.Checked = True, "Yes", "No") & _
                                            "'" & _
                                            ",'" & _
                                            cmbPODECSCity.Text & "'" & _
                                            "," & _
                                            cmbPODTermOfIllustration.Text & "," & _
                                            "'" & CmbPPo.SelectedItem & "'"

        ElseIf QPEorPQS = "PQS" Then
            ' The PQS row adds a leading state column set to 1. It also adds ten document columns
            ' after MA_ZONE, which are filled only in the PQS branch further down.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO, PROD_SEQUENCE, " & _
                "APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, PRODUCTTERM, MODALPREMIUM,ANNUALPREMIUM,MODEOFPAYMENT, BASEPLANSUMASSURED, LSRP_PORTFOLIO," & _
                "TOTAL_FIRST_PREMIUM, MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,PREMIUM_TYPE, " & _
                "ECSCITY_UI,PAYMENTTERM,Premium_Option, ADBR_SA, CIR_SA, WOPR_SA," & _
                " ADBR_TERM, CIR_TERM, WOPR_TERM, T_CIR_PREMIUM,CHILDAGEATENTRY, CHILDAGEATMATURITY, SalesChannel,MA_SPOUSE,MA_SPOUSENAME,MA_SPOUSEGENDER,MA_SPOUSEAGE,MA_SPOUSEDOB,MA_ZONE,ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD,RGFTerm) " & _
                "values(" & _
                                1 & ",'" & AppNo & "'," & ProdSeq & ",'" & AppNo & "','" & _
                                strProductCode & "','SmartKid Premier'," & _
                                            cmbTerm.SelectedItem & "," & _
                                            txtPODModalPremium.Text & "," & _
                                            txtPODAnnualPremium.Text & ",'" & _
                                            cmbPODPaymentMode.Text & "'," & _
                                            txtPODSumAssured.Text & ",'" & _
                                            cmbPortfolio.Text & "'," & _
                                            txtPODTotalFirstPremium.Text & "," & _
                                            txtFRDGrowth.Text & "," & _
                                            txtFRDBalance.Text & "," & _
                                            txtFRDProtecter.Text & "," & _
                                            txtFRDPreserver.Text & "," & _
                                            txtFRDMultiplier.Text & "," & _
                                            txtFRDRICH.Text & "," & _
                                            txtFRDFlexiBal.Text & ",'" & _
                                                IIf(chkFRDRGF.Checked = True, "Yes", "No") & _
                                            "','" & _
                                            cmbPODECSCity.Text & "'" & _
                                            "," & _
                                            cmbPODTermOfIllustration.Text & "," & _
                                            "'" & CmbPPo.SelectedItem & "'"
        End If

        ' Rider values follow the column order ADBR_SA, CIR_SA, WOPR_SA, then the three terms,
        ' then T_CIR_PREMIUM. Each unticked rider contributes 0.
        strInsertDataSQL(1) &= "," & IIf(chkFRDRider1.Checked, txtFRDRiderSA1.Text, 0)
        strInsertDataSQL(1) &= "," & IIf(chkFRDRider2.Checked, txtFRDRiderSA2.Text, 0)
        strInsertDataSQL(1) &= "," & IIf(chkFRDRider3.Checked, txtFRDRiderSA3.Text, 0)
        strInsertDataSQL(1) &= "," & IIf(chkFRDRider1.Checked, txtFRDRiderTerm1.Text, 0)
        strInsertDataSQL(1) &= "," & IIf(chkFRDRider2.Checked, txtFRDRiderTerm2.Text, 0)
        strInsertDataSQL(1) &= "," & IIf(chkFRDRider3.Checked, txtFRDRiderTerm3.Text, 0)
        ' T_CIR_PREMIUM takes the rider total premium, but only when rider 3 is ticked.
        strInsertDataSQL(1) &= "," & IIf(chkFRDRider3.Checked, txtFRDRiderTotalPremium.Text, 0)
        ' Integer.Parse throws on empty or non-numeric age text, so both child age boxes must hold
        ' whole numbers before saving.
        strInsertDataSQL(1) &= "," & Integer.Parse(txtPODAgeofChildEntry.Text)
        strInsertDataSQL(1) &= "," & Integer.Parse(txtPODAgeofChildMaturity.Text)
        strInsertDataSQL(1) &= ",'" & cmbSalesChannel.Text & "'"
        ' MA_SPOUSE is saved as 1 for joint life and 0 otherwise.
        strInsertDataSQL(1) &= "," & IIf(ChkJointLife.Checked = False, 0, 1)
        strInsertDataSQL(1) &= ",'" & Replace(txtSpouseName.Text, "'", "''") & "'"
        strInsertDataSQL(1) &= ",'" & cmbPDGender.Text & "'"
        ' The spouse age and date of birth are written even without joint life. So the age box
        ' must parse as an integer and all three date combos must be filled in every case.
        strInsertDataSQL(1) &= "," & Integer.Parse(txtSpousAge.Text)
        ' The date is built in year/month/day order, so 1980, 7 and 3 give "1980/7/3". That string
        ' is parsed by Convert.ToDateTime with the current culture and then written back as quoted
        ' text.
        strInsertDataSQL(1) &= ",'" & Convert.ToDateTime(cmbSpouseYear.Text.Trim & "/" & cmbSpouseMonth.Text.Trim & "/" & cmbSpouseDay.Text) & "'"
        strInsertDataSQL(1) &= ",'" & cmbPDAgeProof.Text & "'"

        ' These PQS-only values must follow the order ADDRESS_PROOF, IDENTITY_PROOF, PIN_CODE,
        ' MICR_CODE, HT_WT, INCOME_PROOF, EBI_PROOF, NOM_AP, COLLECTEDPRODUCTFPD,
        ' MODEOFPAYMENTFPD. Each flag is stored as 'Submitted' or 'Not Submitted', the text
        ' LoadDataonProduct compares against.
        If (QPEorPQS = "PQS") Then
            strInsertDataSQL(1) &= ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) &= ",'" & IdentityProof & "'"
            strInsertDataSQL(1) &= ",'" & PinCode & "'"
            strInsertDataSQL(1) &= ",'" & MicrCode & "'"
            strInsertDataSQL(1) &= IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) &= ",'" & IncomeProof & "'"
            strInsertDataSQL(1) &= IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) &= IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            ' TotalFPD is inserted unquoted as a number.
            strInsertDataSQL(1) &= "," & TotalFPD
            strInsertDataSQL(1) &= ",'" & PayModeFPD & "'"
        End If

        ' RGFTerm is the last column in both lists, so this value also closes the VALUES
        ' parenthesis.
        strInsertDataSQL(1) &= "," & ItemTransfer & ")"

        ' Rule-engine results come from dsQPE in memory for QPE and from the XML file at
        ' strFilePath for PQS. In the QPE case the fresh DataSet is replaced before use. The code
        ' below reads the tables finalApplicationDecision, finalProductDecision, products and
        ' ruleDecisions.
        dsdata = New DataSet()
        If QPEorPQS = "QPE" Then
            dsdata = dsQPE
        Else
            tmpMode = dsdata.ReadXml(strFilePath)
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The application-level decision is always taken from row 0 of
            ' finalApplicationDecision and stored on the customer row. Each text field has its
            ' apostrophes doubled.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & Replace(dsdata.Tables("finalApplicationDecision").Rows(0)("ruleName").ToString(), "'", "''") & "', Decision = '" & Replace(dsdata.Tables("finalApplicationDecision").Rows(0)("decision").ToString(), "'", "''") & "', Comment ='" & Replace(dsdata.Tables("finalApplicationDecision").Rows(0)("comment").ToString(), "'", "''") & "', Requirement = '" & Replace(dsdata.Tables("finalApplicationDecision").Rows(0)("requirement").ToString(), "'", "''") & "' Where APPLICATION_FORM_NO = '" & AppNo & "'"
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The checks run in the order PAN, Form 60/61, NRI declaration, and the first flag
            ' that is true wins. The caption of the matching check box is stored, not a code. If
            ' no flag is set, an empty string is stored.
            Dim strPan As String
            If IsPan = True Then
                strPan = ChkPan.Text
            ElseIf IsForm60 = True Then
                strPan = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                strPan = ChkNRI.Text
            Else
                strPan = ""
            End If

            ' Product sequence N reads row N-1 of finalProductDecision and of products, so the XML
            ' must hold at least ProdSeq product rows or the indexing throws. The update also
            ' overwrites APPLICATION_NUMBER with the rule engine's applicationNumber for this
            ' product.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & strPan & "',RuleName = '" & Replace(dsdata.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName").ToString(), "'", "''") & "', Decision = '" & Replace(dsdata.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision").ToString(), "'", "''") & "', Comment ='" & Replace(dsdata.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment").ToString(), "'", "''") & "', Requirement = '" & Replace(dsdata.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement").ToString(), "'", "''") & "', APPLICATION_NUMBER='" & dsdata.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "' Where APPLICATION_FORM_NO = '" & AppNo & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' All four slots run in one call in array order. The inserts in slots 0 and 1 therefore
        ' exist before the updates in slots 2 and 3 look for them. In QPE mode slots 2 and 3 are
        ' empty.
        objDB.ExecuteNonSql(strInsertDataSQL)
        ' Only index 0 of this two-slot array is ever set. Each rule decision is sent in its own
        ' call.
        Dim strInsertDataSQL1(0 To 1) As String

        ' The loop runs in both modes, so the QPE DataSet also needs a ruleDecisions table, even
        ' though only PQS writes rows.
        For iloop = 0 To dsdata.Tables("ruleDecisions").Rows.Count - 1 Step 1
            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then
                ' products_Id is zero-based, so comparing it with ProdSeq - 1 keeps only the rules
                ' of this product. For other products the slot is blanked but still passed to
                ' ExecuteNonSql.
                If dsdata.Tables("ruleDecisions").Rows(iloop)("products_Id") = ProdSeq - 1 Then
                    strInsertDataSQL1(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsdata.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "','" & Replace(dsdata.Tables("ruleDecisions").Rows(iloop)("ruleName").ToString(), "'", "''") & "','" & Replace(dsdata.Tables("ruleDecisions").Rows(iloop)("decision").ToString(), "'", "''") & "','" & Replace(dsdata.Tables("ruleDecisions").Rows(iloop)("comment").ToString(), "'", "''") & "','" & Replace(dsdata.Tables("ruleDecisions").Rows(iloop)("requirement").ToString(), "'", "''") & "')"
                Else
                    strInsertDataSQL1(0) = ""
                End If
                objDB.ExecuteNonSql(strInsertDataSQL1)
            End If
        Next

        Dim executeTotalPremData(0 To 1) As String
        If QPEorPQS = "QPE" Then
        Else
            If QPEorPQS = "PQS" Then
                ' One extra BRE row per PQS product has an empty rule name, the decision ACCEPTED
                ' and the comment "Total First Premium". The product's productFPD goes in the
                ' requirement column.
                executeTotalPremData(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsdata.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "','','ACCEPTED','Total First Premium','" & dsdata.Tables("products").Rows(ProdSeq - 1)("productFPD") & "')"
                objDB.ExecuteNonSql(executeTotalPremData)
            End If
        End If

        ' In both modes, this product's productFPD from the rule-engine data is passed to
        ' SetSummaryFPD together with AppNo.
        SetSummaryFPD(dsdata.Tables("products").Rows(ProdSeq - 1)("productFPD"), AppNo)

        ' In QPE mode dsdata refers to the same DataSet object as dsQPE, so this call disposes
        ' that object.
        dsdata.Dispose()
    End Sub

End Class
