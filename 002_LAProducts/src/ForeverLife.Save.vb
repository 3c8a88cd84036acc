Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine


Partial Public Class ForeverLife
    Inherits Product

    'Description            :  Data Insertions for All Applications i.e. For PQS & QPE
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)

        ' In QPE mode this new DataSet is replaced by the shared dsQPE. In any other mode it is
        ' filled from the XML file, so every table read below by name must be present in that
        ' file.
        Dim dsProduct As New DataSet
        Dim dtCommencement As Date
        Dim i As Integer
        Dim bIsXmlRead As System.Data.XmlReadMode
        Dim dNSAPExtra As Double
        Dim dFinalPremPayable As Double
        Dim dTempTotalFPD As Double
        Dim strDistanceMarket As String
        Dim strPanOrForm60 As String


        ' DistanceMarket is converted with Convert.ToBoolean and turned into the text "Yes" or
        ' "No". Both customer-detail inserts store that text in the DISTANCEMARKET column.
        If Convert.ToBoolean(DistanceMarket) = True Then
            strDistanceMarket = "Yes"
        Else
            strDistanceMarket = "No"
        End If

        ' Only the exact text "QPE" reuses the in-memory dsQPE. Every other value, including
        ' "PQS", reads the XML file at strFilePath. The statements further down are built only for
        ' "QPE" or "PQS", so any other value leaves them unchanged.
        If QPEorPQS = "QPE" Then 'If user has opened the screen for quick quote
            dsProduct = dsQPE
        Else
            ' ReadXml infers the schema from the file. The code below relies on the tables
            ' applicant, finalApplicationDecision, finalProductDecision, products and
            ' ruleDecisions, and indexes their rows by position.
            bIsXmlRead = dsProduct.ReadXml(strFilePath) 'Loads/Reads xmlData into dataset on disk
        End If

        ' CalcPrem runs only in PQS mode, before any premium field is read below. In QPE mode
        ' those fields are used as they already stand.
        If QPEorPQS = "PQS" Then
            CalcPrem()

            ' Only the first product in a sequence clears earlier rows for this form number. Later
            ' sequences add to what the first one wrote.
            If ProdSeq = 1 Then
                ' The "Delete * from" form and the #date# literals used later are Access (Jet) SQL
                ' syntax. These statements therefore assume that kind of database behind objDB.
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                ' BRE rows are matched on the tail of APPLICATION_NO, not on an exact value. For
                ' AppNo "12345" the condition becomes Right([APPLICATION_NO],5)='12345', so it
                ' also removes rows whose number only ends in the form number.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length() & ")='" & AppNo & "'"
                ' The three delete statements are handed over as one array, before any insert of
                ' this call is built or run.
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If


        'Customer Details

        'For Quick Quote .. ie. user clicked on Quick Quote Button in Prod  No need to Insert Anything.. Just calc and show
        If QPEorPQS = "QPE" Then 'Insert Quick Quote App parmas
            ' A quick quote has no real form number, so APPLICATION_FORM_NO is the fixed literal
            ' '1'. The two branches differ only in the STAFF value, 'Yes' or 'No'. ProposerNRI
            ' receives NoServiceTax mapped to Yes/No.
            If Staff Then
                ' Single quotes in free text are doubled so each value stays inside its SQL
                ' literal. The date of birth is written as MM/dd/yyyy with the invariant culture
                ' between # marks, so 5 March 1980 becomes #03/05/1980#.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO," & _
                                                        "FIRST_NAME," & _
                                                        "LAST_NAME," & _
                                                        "DOB," & _
                                                        "GENDER," & _
                                                        "AGE," & _
                                                        "AGE_PROOF," & _
                                                        "MARITAL_STATUS," & _
                                                        "STAFF,ProposerNRI,DISTANCEMARKET" & _
                                    ") values('" & 1 & "','" & _
                                                        Replace(FirstName, "'", "''") & "','" & _
                                                        Replace(LastName, "'", "''") & "',#" & _
                                                        CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                                                        Gender & "'," & _
                                                        Age & ",'" & _
                                                        Replace(AgeProof, "'", "''") & "','" & _
                                                        Replace(MaritalStatus, "'", "''") & "','Yes','" & _
                                                        IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO," & _
                                                        "FIRST_NAME," & _
                                                        "LAST_NAME," & _
                                                        "DOB," & _
                                                        "GENDER," & _
                                                        "AGE," & _
                                                        "AGE_PROOF," & _
                                                        "MARITAL_STATUS," & _
                                                        "STAFF,ProposerNRI,DISTANCEMARKET" & _
                                     ") values('" & 1 & "','" & _
                                                        Replace(FirstName, "'", "''") & "','" & _
                                                        Replace(LastName, "'", "''") & "',#" & _
                                                        CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                                                        Gender & "'," & _
                                                        Age & ",'" & _
                                                        Replace(AgeProof, "'", "''") & "','" & _
                                                        Replace(MaritalStatus, "'", "''") & "','No','" & _
                                                        IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            ' The PQS customer row is built only for the first product in the sequence. This
            ' matches the delete above, which also runs only for sequence 1.
            If ProdSeq = 1 Then
                If Staff Then
                    ' APPLICATION_DATE is concatenated from Date.Today with the current culture's
                    ' default format. DOB, by contrast, is formatted explicitly with the invariant
                    ' culture.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET" & _
                                            ") values('" & AppNo & "','" & Date.Today & "','" & _
                                                            Replace(FirstName, "'", "''") & "','" & _
                                                            Replace(LastName, "'", "''") & "',#" & _
                                                            CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                                                            Gender & "'," & _
                                                            Age & ",'" & _
                                                            Replace(AgeProof, "'", "''") & "','" & _
                                                            Replace(MaritalStatus, "'", "''") & "','Yes','" & _
                                                            IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
                Else
                    ' This is the same PQS customer insert as the staff branch, except STAFF is
                    ' written as 'No'.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET" & _
                                            ") values('" & AppNo & "','" & Date.Today & "','" & _
                                                            Replace(FirstName, "'", "''") & "','" & _
                                                            Replace(LastName, "'", "''") & "',#" & _
                                                            CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                                                            Gender & "'," & _
                                                            Age & ",'" & _
                                                            Replace(AgeProof, "'", "''") & "','" & _
                                                            Replace(MaritalStatus, "'", "''") & "','No','" & _
                                                            IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
                End If
            Else
                ' For products after the first, slot 0 is left as an empty string, so no second
                ' customer row is built for the same form.
                strInsertDataSQL(0) = ""
            End If
        End If

        ' The commencement date is assembled from three combo boxes as month/day/year and parsed
        ' with the invariant culture. For example "4", "15" and "2012" give 15 April 2012. Empty
        ' or out-of-range selections make Date.Parse throw before anything below is built.
        dtCommencement = Date.Parse(cmbPODPCMonth.Text & "/" & cmbPODPCDay.Text & "/" & cmbPODPCYear.Text, System.Globalization.CultureInfo.InvariantCulture)

        ' The first applicant row's ageProofType selects the premium basis. "Standard" carries no
        ' extra charge. Any other value adds dNSAPCharges and switches to the XRT total first
        ' premium.
        If dsProduct.Tables("applicant").Rows(0).Item("ageProofType") = "Standard" Then
            dNSAPExtra = 0
            dFinalPremPayable = dFinalPremium
            dTempTotalFPD = dTotalFirstPremWOXRT
            ' Service tax is 1.5% of the premium, and education cess is 3% of that tax. Both use
            ' Math.Round, which rounds halves to even. A premium of 10000 gives tax 150, and cess
            ' Math.Round(4.5) is 4.
            dServiceTax = Math.Round(dFinalPremium * 0.015, 0)
            ' dServiceTax and dEduCess are fields, not locals. Both are overwritten on each call
            ' and keep these values for other members that read them.
            dEduCess = Math.Round(0.03 * dServiceTax)
        Else
            dNSAPExtra = dNSAPCharges
            dFinalPremPayable = dFinalPremium + dNSAPCharges
            dTempTotalFPD = dTotalFirstPremXRT
            ' With the extra included, a premium of 10000 plus charges of 500 gives tax
            ' Math.Round(157.5) = 158 and cess Math.Round(4.74) = 5.
            dServiceTax = Math.Round((dFinalPremium + dNSAPCharges) * 0.015, 0)
            dEduCess = Math.Round(0.03 * dServiceTax)
        End If


        ' The product insert is left open after ECSCITY_UI. The eight annuity and sales-channel
        ' values are appended afterwards, plus eleven document values in PQS, and the closing
        ' parenthesis comes last. QPE uses form number '1', application number 'APP1', and the
        ' fixed product code and name.
        If QPEorPQS = "QPE" Then

            'Product Details
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, " & _
                                                                                            "PROD_SEQUENCE, " & _
                                                                                            "APPLICATION_NUMBER, " & _
                                                                                            "PRODUCT_CODE, " & _
                                                                                            "PROD_NAME, " & _
                                                                                            "MODEOFPAYMENT, " & _
                                                                                            "BASEPLANSUMASSURED, " & _
                                                                                            "PRODUCTTERM, " & _
                                                                                            "T_AMOUNTOFCOVER, " & _
                                                                                            "T_COVERAGETERM, " & _
                                                                                            "T_COVERAGETILLAGE, " & _
                                                                                            "ADBR_SA, " & _
                                                                                            "ADBR_TERM, " & _
                                                                                            "T_ADBR_COVERAGE_TILL_AGE, " & _
                                                                                            "ABR_SA, " & _
                                                                                            "ABR_TERM, " & _
                                                                                            "T_ABR_COVERAGE_TILL_AGE, " & _
                                                                                            "CIR_SA, " & _
                                                                                            "CIR_TERM, " & _
                                                                                            "T_CIR_COVERAGE_TILL_AGE, " & _
                                                                                            "POLICY_COMMENCE_DATE, " & _
                                                                                            "BASEPREMIUM, " & _
                                                                                            "T_ADBR_PREMIUM, " & _
                                                                                            "T_ABR_PREMIUM, " & _
                                                                                            "T_CIR_PREMIUM, " & _
                                                                                            "NONSTDAGEPROOFEXTRA, " & _
                                                                                            "T_PREMIUM_INSTALLMENT," & _
                                                                                            "SERVICETAX," & _
                                                                                            "EDUCESS," & _
                                                                                            "PREMIUMARREAR," & _
                                                                                            "STANDEDUCESSARREARS, " & _
                                                                                            "INTERESTAMOUNT, " & _
                                                                                            "TOTAL_FIRST_PREMIUM, " & _
                                                                                            "ECSCITY_UI, " & _
                                                                                            "LIFEANNUITYWROP, " & _
                                                                                            "LIFEANNUITYROP, " & _
                                                                                            "LASTSURVIVORROP, " & _
                                                                                            "LASTSURVIVORWROP, " & _
                                                                                            "LIFEANNUITYGUARANTEEDFOR, " & _
                                                                                            "FREQUENCYOFPENSION, " & _
                                                                                            "SPOUSE_AGE," & _
                                                                                            "SALESCHANNEL" & _
                                                                                            ") values('" & _
                                                           1 & "'," & _
                                                           ProdSeq & ",'APP" & _
                                                           1 & "','D04','ForeverLife RP','" & _
                                                           cmbPODPaymentMode.Text & "'," & _
                                                           txtPODSumAssured.Text & "," & _
                                                           cmbPODTermofIllustration.Text & "," & _
                                                           txtFRDRiderSumAssured1.Text & "," & _
                                                           txtFRDRiderCoverageTerm1.Text & "," & _
                                                           txtFRDRiderCoverageAge1.Text & "," & _
                                                           txtFRDRiderSumAssured2.Text & "," & _
                                                           txtFRDRiderCoverageTerm2.Text & "," & _
                                                           txtFRDRiderCoverageAge2.Text & "," & _
                                                           txtFRDRiderSumAssured3.Text & "," & _
                                                           txtFRDRiderCoverageTerm3.Text & "," & _
                                                           txtFRDRiderCoverageAge3.Text & "," & _
                                                           txtFRDRiderSumAssured4.Text & "," & _
                                                           txtFRDRiderCoverageTerm4.Text & "," & _
                                                           txtFRDRiderCoverageAge4.Text & ",#" & _
                                                           dtCommencement.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & _
                                                           dPremiumAmount & "," & _
                                                           dADBRPremDouble & "," & _
                                                           dABRPremDouble & "," & _
                                                           dCIRPremDouble & "," & _
                                                           dNSAPExtra & "," & _
                                                           dFinalPremPayable & "," & _
                                                           dServiceTax & "," & _
                                                           dEduCess & "," & _
                                                           dPremiumArrear & "," & _
                                                           dSTEduCessArrear & "," & _
                                                           dInterestAmount & "," & _
                                                           dTempTotalFPD & ",'" & _
                                                           cmbPODECSCity.Text & "'"

        ElseIf QPEorPQS = "PQS" Then
            'Product Details 
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO, " & _
                                                                                            "PROD_SEQUENCE, " & _
                                                                                            "APPLICATION_NUMBER, " & _
                                                                                            "PRODUCT_CODE, " & _
                                                                                            "PROD_NAME, " & _
                                                                                            "MODEOFPAYMENT, " & _
                                                                                            "BASEPLANSUMASSURED, " & _
                                                                                            "PRODUCTTERM, " & _
                                                                                            "T_AMOUNTOFCOVER, " & _
                                                                                            "T_COVERAGETERM, " & _
                                                                                            "T_COVERAGETILLAGE, " & _
                                                                                            "ADBR_SA, " & _
                                                                                            "ADBR_TERM, " & _
                                                                                            "T_ADBR_COVERAGE_TILL_AGE, " & _
                                                                                            "ABR_SA, " & _
                                                                                            "ABR_TERM, " & _
                                                                                            "T_ABR_COVERAGE_TILL_AGE, " & _
                                                                                            "CIR_SA, " & _
                                                                                            "CIR_TERM, " & _
                                                                                            "T_CIR_COVERAGE_TILL_AGE, " & _
                                                                                            "POLICY_COMMENCE_DATE, " & _
                                                                                            "BASEPREMIUM, " & _
                                                                                            "T_ADBR_PREMIUM, " & _
                                                                                            "T_ABR_PREMIUM, " & _
                                                                                            "T_CIR_PREMIUM, " & _
                                                                                            "NONSTDAGEPROOFEXTRA, " & _
                                                                                            "T_PREMIUM_INSTALLMENT," & _
                                                                                            "SERVICETAX," & _
                                                                                            "EDUCESS," & _
                                                                                            "PREMIUMARREAR," & _
                                                                                            "STANDEDUCESSARREARS, " & _
                                                                                            "INTERESTAMOUNT, " & _
                                                                                            "TOTAL_FIRST_PREMIUM, " & _
                                                                                            "ECSCITY_UI, " & _
                                                                                            "LIFEANNUITYWROP, " & _
                                                                                            "LIFEANNUITYROP, " & _
                                                                                            "LASTSURVIVORROP, " & _
                                                                                            "LASTSURVIVORWROP, " & _
                                                                                            "LIFEANNUITYGUARANTEEDFOR, " & _
                                                                                            "FREQUENCYOFPENSION, " & _
                                                                                            "SPOUSE_AGE," & _
                                                                                            "SALESCHANNEL, " & _
                                                                                            "ADDRESS_PROOF," & _
                                                                                            "IDENTITY_PROOF," & _
                                                                                            "PIN_CODE," & _
                                                                                            "MICR_CODE," & _
                                                                                            "HT_WT," & _
                                                                                            "INCOME_PROOF," & _
                                                                                            "EBI_PROOF," & _
                                                                                            "NOM_AP, " & _
                                                                                            "COLLECTEDPRODUCTFPD, " & _
                                                                                            "MODEOFPAYMENTFPD," & _
                                                                                            "NRI" & _
                                                                                            ") values(" & _
                                                           1 & ",'" & _
                                                           AppNo & "'," & _
                                                           ProdSeq & ",'" & _
                                                           AppNo & "','D04','ForeverLife RP','" & _
                                                           cmbPODPaymentMode.Text & "'," & _
                                                           txtPODSumAssured.Text & "," & _
                                                           cmbPODTermofIllustration.Text & "," & _
                                                           txtFRDRiderSumAssured1.Text & "," & _
                                                           txtFRDRiderCoverageTerm1.Text & "," & _
                                                           txtFRDRiderCoverageAge1.Text & "," & _
                                                           txtFRDRiderSumAssured2.Text & "," & _
                                                           txtFRDRiderCoverageTerm2.Text & "," & _
                                                           txtFRDRiderCoverageAge2.Text & "," & _
                                                           txtFRDRiderSumAssured3.Text & "," & _
                                                           txtFRDRiderCoverageTerm3.Text & "," & _
                                                           txtFRDRiderCoverageAge3.Text & "," & _
                                                           txtFRDRiderSumAssured4.Text & "," & _
                                                           txtFRDRiderCoverageTerm4.Text & "," & _
                                                           txtFRDRiderCoverageAge4.Text & ",#" & _
                                                           dtCommencement.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & _
                                                           dPremiumAmount & "," & _
                                                           dADBRPremDouble & "," & _
                                                           dABRPremDouble & "," & _
                                                           dCIRPremDouble & "," & _
                                                           dNSAPExtra & "," & _
                                                           dFinalPremPayable & "," & _
                                                           dServiceTax & "," & _
                                                           dEduCess & "," & _
                                                           dPremiumArrear & "," & _
                                                           dSTEduCessArrear & "," & _
                                                           dInterestAmount & "," & _
                                                           dTempTotalFPD & ",'" & _
                                                           cmbPODECSCity.Text & "'"
        End If

        ' Either branch leaves strSalesChannel, a field, holding the sales-channel combo text that
        ' becomes the SALESCHANNEL value.
        If Common.B_OBTERO_SaleChannel = False Then
            strSalesChannel = cmbSalesChannel.Text

        Else
            strSalesChannel = cmbSalesChannel.Text
        End If
        ' These four flags fill LIFEANNUITYWROP, LIFEANNUITYROP, LASTSURVIVORROP and
        ' LASTSURVIVORWROP in that order. Each is stored as the text 'True' or 'False'.
        strInsertDataSQL(1) += ",'" & IIf(optFRDAnnuityLifeWoRPP.Checked = True, "True", "False") & "'"
        strInsertDataSQL(1) += ",'" & IIf(optFRDAnnuityLifeWRPP.Checked = True, "True", "False") & "'"
        strInsertDataSQL(1) += ",'" & IIf(optFRDAnnuityJointWRPP.Checked = True, "True", "False") & "'"
        strInsertDataSQL(1) += ",'" & IIf(optFRDAnnuityJointWoRPP.Checked = True, "True", "False") & "'"
        ' LIFEANNUITYGUARANTEEDFOR packs the checkbox flag and the combo text into one quoted
        ' value. A checked box with "10" selected stores 'True,10'.
        strInsertDataSQL(1) += ",'" & IIf(optFRDAnnuityLifeGuarented.Checked = True, "True", "False") & "," & cmbFRDAnnuityLifeGuarented.Text & "'"
        strInsertDataSQL(1) += ",'" & cmbFRDFrequencyofPension.Text & "'"
        ' Spouse age goes in unquoted, so the combo must hold a number.
        strInsertDataSQL(1) += "," & cmbFRDSpouseAge.Text
        strInsertDataSQL(1) += ",'" & strSalesChannel & "'"

        ' These eleven values fill ADDRESS_PROOF through NRI in the PQS column list, in the same
        ' order. The QPE statement has no such columns and gets none of them.
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IdentityProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PinCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & MicrCode & "'"
            ' The boolean submission flags for height/weight, signed illustration and
            ' nominee/appointee are stored as 'Submitted' or 'Not Submitted'.
            strInsertDataSQL(1) += IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IncomeProof & "'"
            strInsertDataSQL(1) += IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) += IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            ' TotalFPD is written unquoted into COLLECTEDPRODUCTFPD.
            strInsertDataSQL(1) += "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PayModeFPD & "'"
            ' NRI is 'Yes' only when IsNRI compares equal to the lowercase text "true"; anything
            ' else stores 'No'.
            strInsertDataSQL(1) += ",'" & IIf(IsNRI = "true", "Yes", "No") & "'"

        End If

        ' This closes the values list for whichever mode built the statement.
        strInsertDataSQL(1) += ")"

        ' Slot 2 writes the application-level decision from the first finalApplicationDecision row
        ' onto the customer row. Appending "" turns a DBNull field into an empty string before
        ' Replace doubles the quotes.
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & Replace(dsProduct.Tables("finalApplicationDecision").Rows(0).Item("ruleName") & "", "'", "''") & "', Decision = '" & Replace(dsProduct.Tables("finalApplicationDecision").Rows(0).Item("decision") & "", "'", "''") & "', Comment ='" & Replace(dsProduct.Tables("finalApplicationDecision").Rows(0).Item("comment") & "", "'", "''") & "', Requirement = '" & Replace(dsProduct.Tables("finalApplicationDecision").Rows(0).Item("requirement") & "", "'", "''") & "' Where APPLICATION_FORM_NO = '" & AppNo & "'"
        End If

        ' A PAN takes precedence when both IsPan and IsForm60 are set. When neither is set, the
        ' Pan column is written as an empty string.
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            If IsPan = True Then
                strPanOrForm60 = ChkPan.Text
            ElseIf IsForm60 = True Then
                strPanOrForm60 = chkFrm60.Text
            Else
                strPanOrForm60 = ""
            End If
            ' Rows of finalProductDecision and products are indexed by ProdSeq - 1, so sequence 2
            ' reads row index 1. This update can only match the row inserted by slot 1, filtered
            ' on form number and PROD_SEQUENCE, so the slot order matters.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & strPanOrForm60 & "',RuleName = '" & Replace(dsProduct.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName") & "", "'", "''") & "', Decision = '" & Replace(dsProduct.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision") & "", "'", "''") & "', Comment ='" & Replace(dsProduct.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment") & "", "'", "''") & "', Requirement = '" & Replace(dsProduct.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement") & "", "'", "''") & "', APPLICATION_NUMBER='" & dsProduct.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "' Where APPLICATION_FORM_NO = '" & AppNo & "' and PROD_SEQUENCE = " & ProdSeq

        End If

        ' strInsertDataSQL is a field array. In QPE mode slots 2 and 3 are empty, and in PQS mode
        ' for later products slot 0 is empty.
        objDB.ExecuteNonSql(strInsertDataSQL)

        'BRE Details
        Dim strInsertRuleDetails(1) As String

        ' Every rule-decision row is visited in both modes, but only PQS writes anything. A row is
        ' written when its products_Id equals the zero-based sequence index, and it is stored
        ' under that product's applicationNumber.
        For i = 0 To dsProduct.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
                'Dummy for QQ Users
            ElseIf QPEorPQS = "PQS" Then
                If dsProduct.Tables("ruleDecisions").Rows(i).Item("products_Id") = ProdSeq - 1 Then
                    ' Values are positional against the table's own column order: application
                    ' number, rule name, decision, comment and requirement.
                    strInsertRuleDetails(0) = "Insert into PQS_BRE_DETAILS Values ('" & _
                                                dsProduct.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','" & _
                                                Replace(dsProduct.Tables("ruleDecisions").Rows(i).Item("ruleName") & "", "'", "''") & "','" & _
                                                Replace(dsProduct.Tables("ruleDecisions").Rows(i).Item("decision") & "", "'", "''") & "','" & _
                                                Replace(dsProduct.Tables("ruleDecisions").Rows(i).Item("comment") & "", "'", "''") & "','" & _
                                                Replace(dsProduct.Tables("ruleDecisions").Rows(i).Item("requirement") & "", "'", "''") & "')"
                Else
                    ' Rows belonging to other products clear slot 0. The call below is still made
                    ' for them, but with an empty statement.
                    strInsertRuleDetails(0) = ""
                End If

                ' One call is made per rule row, so the number of calls equals the ruleDecisions
                ' row count.
                objDB.ExecuteNonSql(strInsertRuleDetails)
            End If
        Next

        ' Only slot 0 of this two-element array is filled; slot 1 stays Nothing.
        Dim strInsertFPDDetails(1) As String

        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then

            ' An extra BRE row records the product's total first premium. It has an empty rule
            ' name, decision 'ACCEPTED', comment 'Total First Premium', and the productFPD value
            ' as the requirement.
            strInsertFPDDetails(0) = "Insert into PQS_BRE_DETAILS Values ('" & _
                              dsProduct.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','" & _
                              "','" & _
                              "ACCEPTED','" & _
                              "Total First Premium','" & _
                              dsProduct.Tables("products").Rows(ProdSeq - 1).Item("productFPD") & "')"

            objDB.ExecuteNonSql(strInsertFPDDetails)

        End If

        ' This runs in both modes and needs a products row at index ProdSeq - 1. In QPE mode that
        ' row comes from dsQPE.
        SetSummaryFPD(dsProduct.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)

        ' In QPE mode dsProduct is the same object as dsQPE, so the shared dataset is the one
        ' disposed here.
        dsProduct.Dispose()

    End Sub


End Class
