Partial Public Class GSIP
    Inherits Product
#Region " Data Insert Related To GSIP Product"
    ''' <summary>
    ''' Saves one product of an application, taking the proposal data from `dsQPE` when `QPEorPQS`
    ''' is "QPE" and from the XML at `strFilePath` otherwise. `ProdSeq` is 1-based and picks row
    ''' `ProdSeq - 1` from the products and decision tables. The steps run in a fixed order: clear
    ''' old rows, build up to four statements in `strInsertDataSQL`, run them in one call, write the
    ''' per-rule BRE rows, then pass the product's first premium to `SetSummaryFPD`.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim dServicedTax As Double
        Dim dTotalPremium As Double
        Dim dTotalFPD As Double
        Dim dsProducts As New DataSet
        Dim dtProposaldate As Date
        Dim iCount As Integer
        Dim xmlRead As XmlReadMode
        Dim strInsertAppValue() As String
        Dim strPan As String
        Dim strInsertProdValue() As String
        Dim strDistanceMarket As String
        ' `DistanceMarket` is turned into a Boolean, and the text "Yes" or "No" is what gets
        ' written to the `DISTANCEMARKET` column of the customer row.
        If Convert.ToBoolean(DistanceMarket) Then
            strDistanceMarket = "Yes"
        Else
            strDistanceMarket = "No"
        End If

        ' Any value other than "QPE" reads the XML file. When it is "QPE", `dsProducts` refers to
        ' the shared `dsQPE` object itself rather than a new one.
        If QPEorPQS = "QPE" Then
            dsProducts = dsQPE
        Else
            xmlRead = dsProducts.ReadXml(strFilePath)
        End If

        ' Only the first product of a PQS save clears the application's earlier rows. Later
        ' products of the same application (`ProdSeq` 2, 3, …) add rows next to the ones already
        ' written in this run.
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                ' BRE rows are matched on the trailing characters of `APPLICATION_NO`, using as
                ' many characters as `AppNo` has. For example, `AppNo` "A123" (length 4) also
                ' deletes a row whose `APPLICATION_NO` is "X-A123".
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & Replace(AppNo, "'", "''") & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If
        If QPEorPQS = "QPE" Then
            ' The two QPE branches differ only in the `STAFF` value. QPE always uses the fixed
            ' form number 1 instead of `AppNo`, and writes the date of birth as a # date literal
            ' in fixed MM/dd/yyyy form.
            If Staff Then
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO," _
                    & "FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" _
                    & 1 & "','" _
                    & Replace(FirstName, "'", "''") & "','" _
                    & Replace(LastName, "'", "''") & "',#" _
                    & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" _
                    & Gender & "'," _
                    & Age & ",'" _
                    & AgeProof & "','" _
                    & MaritalStatus & "','" _
                    & "Yes" & "','" _
                    & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO" _
                    & ",FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" _
                    & 1 & "','" _
                    & Replace(FirstName, "'", "''") & "','" _
                    & Replace(LastName, "'", "''") & "',#" _
                    & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" _
                    & Gender & "'," _
                    & Age & ",'" _
                    & AgeProof & "','" _
                    & MaritalStatus & "','" _
                    & "No" & "','" _
                    & IIf(NoServiceTax = True, "Yes", "No") & "','" _
                    & strDistanceMarket & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            ' The customer row is written only for the first product, so for later products slot 0
            ' is set to empty.
            If ProdSeq = 1 Then
                If Staff Then
                    ' `APPLICATION_DATE` is `Date.Today` joined as text in the current culture's
                    ' format, unlike `DOB`, which is always formatted MM/dd/yyyy.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO," _
                        & "APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" _
                        & Replace(AppNo, "'", "''") & "','" _
                        & Date.Today & "','" _
                        & Replace(FirstName, "'", "''") & "','" _
                        & Replace(LastName, "'", "''") & "',#" _
                        & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" _
                        & Gender & "'," _
                        & Age & ",'" _
                        & AgeProof & "','" _
                        & MaritalStatus & "','" _
                        & "Yes" & "','" _
                        & IIf(NoServiceTax = True, "Yes", "No") & "','" _
                        & strDistanceMarket & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO," _
                        & "APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" _
                        & Replace(AppNo, "'", "''") & "','" _
                        & Date.Today & "','" _
                        & Replace(FirstName, "'", "''") & "','" _
                        & Replace(LastName, "'", "''") & "',#" _
                        & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" _
                        & Gender & "'," _
                        & Age & ",'" _
                        & AgeProof & "','" _
                        & MaritalStatus & "','" _
                        & "No" & "','" _
                        & IIf(NoServiceTax = True, "Yes", "No") & "','" _
                        & strDistanceMarket & "')"
                End If
            Else
                strInsertDataSQL(0) = ""
            End If
        End If

        ' The commencement date is rebuilt from the three day, month and year combos that
        ' `LoadDataonProduct` fills. `Integer.Parse` throws on empty text, and `New Date` throws
        ' on a day the month lacks, such as 31 with month 2.
        dtProposaldate = New Date(Integer.Parse(cmbPODPCYear.Text), Integer.Parse(cmbPODPCMonth.Text), Integer.Parse(cmbPODPCDay.Text))

        ' A "Standard" age proof adds no extra charge and uses the first premium without XRT. Any
        ' other proof adds `dNSAPCharges`: premium 10000 with charges 250 gives an extra of 250
        ' and a total of 10250. Only the first applicant row is checked.
        If dsProducts.Tables("applicant").Rows(0).Item("ageProofType") = "Standard" Then
            dServicedTax = 0.0
            dTotalPremium = dFinalPremium
            dTotalFPD = dTotalFirstPremWOXRT
        Else
            dServicedTax = dNSAPCharges
            dTotalPremium = dFinalPremium + dNSAPCharges
            dTotalFPD = dTotalFirstPremXRT
        End If

        ' Values line up with the column list by position. `dServicedTax` fills
        ' `NONSTDAGEPROOFEXTRA`, and `dTotalPremium` fills `T_PREMIUM_INSTALLMENT`. The numeric
        ' text boxes are inserted without quotes, so they must hold plain numbers.
        ' `T_COVERAGETERM` takes the policy term, and `CHILDAGEATENTRY` takes the PPT, which is
        ' the column `LoadDataonProduct` reads back into `cmbPODPPT`. The closing parenthesis is
        ' added later, at the shared step.
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO" _
                & ", PROD_SEQUENCE" _
                & ", APPLICATION_NUMBER" _
                & ", PRODUCT_CODE" _
                & ", PROD_NAME" _
                & ", MODEOFPAYMENT" _
                & ", BASEPLANSUMASSURED" _
                & ", PRODUCTTERM" _
                & ", T_AMOUNTOFCOVER" _
                & ", T_COVERAGETERM" _
                & ", CHILDAGEATENTRY" _
                & ", ADBR_SA" _
                & ", ADBR_TERM" _
                & ", T_ADBR_COVERAGE_TILL_AGE" _
                & ", ABR_SA" _
                & ", ABR_TERM" _
                & ", T_ABR_COVERAGE_TILL_AGE" _
                & ", CIR_SA" _
                & ", CIR_TERM" _
                & ", T_CIR_COVERAGE_TILL_AGE" _
                & ", POLICY_COMMENCE_DATE" _
                & ", BASEPREMIUM" _
                & ", T_ADBR_PREMIUM" _
                & ", T_ABR_PREMIUM" _
                & ", T_CIR_PREMIUM" _
                & ", NONSTDAGEPROOFEXTRA" _
                & ", T_PREMIUM_INSTALLMENT" _
                & ",SERVICETAX" _
                & ",EDUCESS" _
                & ",PREMIUMARREAR" _
                & ",STANDEDUCESSARREARS" _
                & ", INTERESTAMOUNT" _
                & ", TOTAL_FIRST_PREMIUM, ECSCITY_UI, SALESCHANNEL) values('" _
                & 1 & "'," _
                & ProdSeq & ",'" _
                & "APP" & 1 & "','" _
                & "E05" & "','" _
                & "Guaranteed Savings Insurance Plan" & "','" _
                & cmbPODPaymentMode.Text & "'," _
                & txtPODSumAssured.Text & "," _
                & txtPODTerm.Text & "," _
                & txtFRDRiderSumAssured1.Text & "," _
                & txtPODTerm.Text & "," _
                & cmbPODPPT.Text & "," _
                & txtFRDRiderSumAssured2.Text & "," _
                & txtFRDRiderCoverageTerm2.Text & "," _
                & txtFRDRiderCoverageAge2.Text & "," _
                & txtFRDRiderSumAssured3.Text & "," _
                & txtFRDRiderCoverageTerm3.Text & "," _
                & txtFRDRiderCoverageAge3.Text & "," _
                & txtFRDRiderSumAssured4.Text & "," _
                & txtFRDRiderCoverageTerm4.Text & "," _
                & txtFRDRiderCoverageAge4.Text & "," _
                & "#" & dtProposaldate.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," _
                & txtPODModalPremium.Text & "," _
                & dADBRPremDouble & "," _
                & dABRPremDouble & "," _
                & dCIRPremDouble & "," _
                & dServicedTax & "," _
                & dTotalPremium & "," _
                & dServiceTax & "," _
                & dEduCess & "," _
                & dPremiumArrear & "," _
                & dSTEduCessArrear & "," _
                & dInterestAmount & "," _
                & dTotalFPD & "," _
                & "'" & cmbPODECSCity.Text & "','" _
                & cmbSalesChannel.Text & "'"

        ElseIf QPEorPQS = "PQS" Then
            ' The PQS column list ends with ten extra columns whose values are not given here. The
            ' values list is left open so the PQS-only block below can append them.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO" _
                & ", PROD_SEQUENCE" _
                & ", APPLICATION_NUMBER" _
                & ", PRODUCT_CODE" _
                & ", PROD_NAME" _
                & ", MODEOFPAYMENT" _
                & ", BASEPLANSUMASSURED" _
                & ", PRODUCTTERM" _
                & ", T_AMOUNTOFCOVER" _
                & ", T_COVERAGETERM" _
                & ", CHILDAGEATENTRY" _
                & ", ADBR_SA" _
                & ", ADBR_TERM" _
                & ", T_ADBR_COVERAGE_TILL_AGE" _
                & ", ABR_SA" _
                & ", ABR_TERM" _
                & ", T_ABR_COVERAGE_TILL_AGE" _
                & ", CIR_SA" _
                & ", CIR_TERM" _
                & ", T_CIR_COVERAGE_TILL_AGE" _
                & ", POLICY_COMMENCE_DATE" _
                & ", BASEPREMIUM" _
                & ", T_ADBR_PREMIUM" _
                & ", T_ABR_PREMIUM" _
                & ", T_CIR_PREMIUM" _
                & ", NONSTDAGEPROOFEXTRA" _
                & ", T_PREMIUM_INSTALLMENT" _
                & ",SERVICETAX" _
                & ",EDUCESS" _
                & ",PREMIUMARREAR" _
                & ",STANDEDUCESSARREARS" _
                & ", INTERESTAMOUNT" _
                & ", TOTAL_FIRST_PREMIUM, ECSCITY_UI, SALESCHANNEL, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD) values('" _
                & Replace(AppNo, "'", "''") & "'," _
                & ProdSeq & ",'" _
                & Replace(AppNo, "'", "''") & "','" _
                & "E05" & "','" _
                & "Guaranteed Savings Insurance Plan" & "','" _
                & cmbPODPaymentMode.Text & "'," _
                & txtPODSumAssured.Text & "," _
                & txtPODTerm.Text & "," _
                & txtFRDRiderSumAssured1.Text & "," _
                & txtPODTerm.Text & "," _
                & cmbPODPPT.Text & "," _
                & txtFRDRiderSumAssured2.Text & "," _
                & txtFRDRiderCoverageTerm2.Text & "," _
                & txtFRDRiderCoverageAge2.Text & "," _
                & txtFRDRiderSumAssured3.Text & "," _
                & txtFRDRiderCoverageTerm3.Text & "," _
                & txtFRDRiderCoverageAge3.Text & "," _
                & txtFRDRiderSumAssured4.Text & "," _
                & txtFRDRiderCoverageTerm4.Text & "," _
                & txtFRDRiderCoverageAge4.Text & "," _
                & "#" & dtProposaldate.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," _
                & txtPODModalPremium.Text & "," _
                & dADBRPremDouble & "," _
                & dABRPremDouble & "," _
                & dCIRPremDouble & "," _
                & dServicedTax & "," _
                & dTotalPremium & "," _
                & dServiceTax & "," _
                & dEduCess & "," _
                & dPremiumArrear & "," _
                & dSTEduCessArrear & "," _
                & dInterestAmount & "," _
                & dTotalFPD & "," _
                & "'" & cmbPODECSCity.Text & "','" _
                & cmbSalesChannel.Text & "'"
        End If

        ' These appends must follow the order of the ten extra PQS columns, from `ADDRESS_PROOF`
        ' to `MODEOFPAYMENTFPD`. The three flags are written as 'Submitted' or 'Not Submitted',
        ' and `LoadDataonProduct` treats only "Submitted" as True.
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) + ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) + ",'" & IdentityProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) + ",'" & PinCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) + ",'" & MicrCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) + ",'" & IncomeProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            ' `TotalFPD` goes in unquoted, as a number, matching the numeric `COLLECTEDPRODUCTFPD`
            ' column.
            strInsertDataSQL(1) = strInsertDataSQL(1) + "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) + ",'" & PayModeFPD & "'"
        End If

        ' This closes the values list for both the QPE and the PQS insert, so it must come after
        ' the PQS appends.
        strInsertDataSQL(1) = strInsertDataSQL(1) + ")"

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The application-level decision is copied from the first row of
            ' `finalApplicationDecision`. Appending "" turns a DBNull field into text before
            ' quotes are doubled.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" _
                                & Replace(dsProducts.Tables("finalApplicationDecision").Rows(0).Item("ruleName") & "", "'", "''") _
                                & "', Decision = '" & Replace(dsProducts.Tables("finalApplicationDecision").Rows(0).Item("decision") & "", "'", "''") _
                                & "', Comment ='" & Replace(dsProducts.Tables("finalApplicationDecision").Rows(0).Item("comment") & "", "'", "''") _
                                & "', Requirement = '" & Replace(dsProducts.Tables("finalApplicationDecision").Rows(0).Item("requirement") & "", "'", "''") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "'"
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The flags are tested in order PAN, Form 60 and NRI declaration, and the text of the
            ' matching control is stored. When no flag is set, an empty value is stored. On
            ' reload, `LoadDataonProduct` trims and upper-cases this stored text before comparing
            ' it.
            If IsPan = True Then
                strPan = ChkPan.Text
            ElseIf IsForm60 = True Then
                strPan = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                strPan = ChkNRI.Text
            Else
                strPan = ""
            End If
            ' This update targets the row that slot 1 inserts, by form number and `PROD_SEQUENCE`,
            ' so it has an effect only once that insert has run. It also replaces
            ' `APPLICATION_NUMBER`, first written as `AppNo`, with the product's
            ' `applicationNumber` from the XML.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & strPan _
                & "',RuleName = '" _
                                & Replace(dsProducts.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName") & "", "'", "''") _
                                & "', Decision = '" & Replace(dsProducts.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision") & "", "'", "''") _
                                & "', Comment ='" & Replace(dsProducts.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment") & "", "'", "''") _
                                & "', Requirement = '" & Replace(dsProducts.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement") & "", "'", "''") & "'" _
                                & ", APPLICATION_NUMBER='" & dsProducts.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "'" _
                                & " Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "' and PROD_SEQUENCE = " & ProdSeq
        End If
        ' The statements are run with a single `ExecuteNonSql` call. For QPE, slots 2 and 3 are
        ' empty.
        objDB.ExecuteNonSql(strInsertDataSQL)

        ' `New String(1) {}` makes two elements, indexes 0 and 1. Only index 0 is set, so index 1
        ' stays Nothing.
        strInsertAppValue = New String(1) {}
        ' Every rule decision is visited, but only PQS writes anything. The QPE branch is empty.
        For iCount = 0 To dsProducts.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then
                ' `products_Id` is zero-based while `ProdSeq` is 1-based, so `ProdSeq` 2 picks
                ' rules whose `products_Id` is 1. A rule for another product leaves slot 0 empty,
                ' and `ExecuteNonSql` is still called for it.
                If dsProducts.Tables("ruleDecisions").Rows(iCount).Item("products_Id") = ProdSeq - 1 Then
                    strInsertAppValue(0) = "Insert into PQS_BRE_DETAILS Values ('" _
                                            & dsProducts.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','" _
                                            & Replace(dsProducts.Tables("ruleDecisions").Rows(iCount).Item("ruleName") & "", "'", "''") & "','" _
                                            & Replace(dsProducts.Tables("ruleDecisions").Rows(iCount).Item("decision") & "", "'", "''") & "','" _
                                            & Replace(dsProducts.Tables("ruleDecisions").Rows(iCount).Item("comment") & "", "'", "''") & "','" _
                                            & Replace(dsProducts.Tables("ruleDecisions").Rows(iCount).Item("requirement") & "", "'", "''") & "')"
                Else
                    strInsertAppValue(0) = ""
                End If
                objDB.ExecuteNonSql(strInsertAppValue)
            End If
        Next

        strInsertProdValue = New String(1) {}
        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' One extra BRE row per product records the total first premium. It has an empty rule
            ' name, decision "ACCEPTED", the comment "Total First Premium", and the product's
            ' `productFPD` in the last column. No column list is given, so the values fill the
            ' table's columns by position.
            strInsertProdValue(0) = "Insert into PQS_BRE_DETAILS Values ('" _
                                    & dsProducts.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','" _
                                    & "" & "','" _
                                    & "ACCEPTED" & "','" _
                                    & "Total First Premium" & "','" _
                                    & dsProducts.Tables("products").Rows(ProdSeq - 1).Item("productFPD") & "')"

            objDB.ExecuteNonSql(strInsertProdValue)
        End If

        ' This runs for both QPE and PQS, using `productFPD` from the same products row as the BRE
        ' rows above.
        SetSummaryFPD(dsProducts.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)
        ' For QPE, `dsProducts` refers to `dsQPE`, so this disposes that shared object.
        dsProducts.Dispose()
    End Sub
#End Region
End Class
