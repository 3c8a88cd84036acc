' The partial MediAssure class moves one application's product details between a database row, the
' form's controls and members, and a DataSet laid out as XML tables. LoadDataonProduct reads the
' PQS_LA_PRODUCT_DETAILS row for an application number. It fills the combos and text boxes and
' sets AppNo, MicrCode, PinCode, TotalFPD and the proof and PAN flags. WriteApplicantData copies
' these members, with other applicant members of the class, into row 0 of the "Application" and
' "applicant" tables. WriteProductData first calls CalcModalPremium(True). It then fills row 0 of
' "products", or appends rows keyed by ProductID to "products", "riders", "ruleDecisions" and
' "finalProductDecision". Both write methods only read members and controls, so they carry
' whatever the load or the user last left there.
#Region "Imports"
Imports System.Data
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
#End Region


Partial Public Class MediAssure
    Inherits Product

#Region "Public Methods"

    ''' <summary>
    ''' Opens its own OleDb connection and runs a parameterised select for strAppNo, where Nothing
    ''' becomes an empty string. Each returned row is applied to the form in turn, so with duplicate
    ''' rows the last one wins. With no row, nothing on the form changes. Column values are assigned
    ''' with implicit conversions, so a DBNull in a column read without ToString throws
    ''' InvalidCastException. The Finally block closes the reader, command and connection even when
    ''' that happens.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)

        Dim cmdLoadPOD As OleDbCommand
        Dim conLoadPOD As New OleDbConnection

        cmdLoadPOD = New OleDbCommand

        conLoadPOD.ConnectionString = ConnectionString
        conLoadPOD.Open()

        ' OleDb binds "?" placeholders by position, so the name given to AddWithValue below does
        ' not matter; only the order of added parameters does.
        cmdLoadPOD.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        cmdLoadPOD.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))
        cmdLoadPOD.Connection = conLoadPOD

        Dim drLoadPOD As OleDbDataReader = Nothing
        Try
        drLoadPOD = cmdLoadPOD.ExecuteReader()

        While drLoadPOD.Read()

            ' The value Common.GetComboText returns for the stored text and the combo is used
            ' directly as the combo's SelectedIndex.
            cmbPODPaymentMode.SelectedIndex = Common.GetComboText(drLoadPOD("MODEOFPAYMENT").ToString, cmbPODPaymentMode)
            cmbPODNoOfUnits.SelectedIndex = Common.GetComboText(drLoadPOD("BASEPLANSUMASSURED").ToString, cmbPODNoOfUnits)
            ' The term is set through Text rather than an index, so the stored value appears even
            ' if it is not one of the combo's items.
            cmbPODTermofIllustration.Text = drLoadPOD("PRODUCTTERM")
            AppNo = drLoadPOD("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(drLoadPOD("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(drLoadPOD("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(drLoadPOD("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = drLoadPOD("MICR_CODE")
            PinCode = drLoadPOD("PIN_CODE")
            ' Only the exact text "Submitted" sets these flags; "Not Submitted", an empty column
            ' or any other text gives False.
            IsSignedBI = IIf(drLoadPOD("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(drLoadPOD("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(drLoadPOD("NOM_AP").ToString = "Submitted", True, False)

            TotalFPD = drLoadPOD("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(drLoadPOD("MODEOFPAYMENTFPD").ToString, cmbLAPayModeFPD)
            ' Compared upper-cased, so "Monthly-ECS" also matches. The city controls are only ever
            ' made visible here, never hidden, so they stay shown after loading a row with another
            ' mode.
            If drLoadPOD("MODEOFPAYMENT").ToString.ToUpper = "MONTHLY-ECS" Then
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = Common.GetComboText(drLoadPOD("ECSCITY_UI").ToString, cmbPODECSCity)
            End If


            ' MA_SPOUSE must convert to Boolean. The check state set here decides below whether
            ' the date-of-birth column is parsed.
            chkSpouse.Checked = drLoadPOD("MA_SPOUSE")
            txtSpouse.Text = drLoadPOD("MA_SPOUSENAME")
            cmbSpouseGender.SelectedIndex = Common.GetComboText(drLoadPOD("MA_SPOUSEGENDER").ToString, cmbSpouseGender)
            ' The date of birth is read only when the box is checked; an unchecked member's DOB
            ' column may be empty. The same holds for each child's DOB column below.
            cmbSpouseDay.SelectedIndex = If(chkSpouse.Checked = True, Common.GetComboText(Convert.ToDateTime(drLoadPOD("MA_SPOUSEDOB")).Day, cmbSpouseDay), 11)
            ' For an unchecked member, day and month fall back to fixed indexes 11 and 4. The year
            ' index differs: 25 for the spouse, and 7, 6 and 5 for the first, second and third
            ' child.
            cmbSpouseMonth.SelectedIndex = If(chkSpouse.Checked = True, Common.GetComboText(Convert.ToDateTime(drLoadPOD("MA_SPOUSEDOB")).Month, cmbSpouseMonth), 4)
            cmbSpouseYear.SelectedIndex = If(chkSpouse.Checked = True, Common.GetComboText(Convert.ToDateTime(drLoadPOD("MA_SPOUSEDOB")).Year, cmbSpouseYear), 25)
            ' A zero age leaves the box empty; any other value is shown, e.g. 34 gives "34".
            txtSpouseCurrentAge.Text = IIf(drLoadPOD("MA_SPOUSEAGE") <> 0, drLoadPOD("MA_SPOUSEAGE"), "")

            chkChild1.Checked = drLoadPOD("MA_CHILD1")
            txtChild1.Text = drLoadPOD("MA_CHILD1NAME")
            cmbChild1Gender.SelectedIndex = Common.GetComboText(drLoadPOD("MA_CHILD1GENDER").ToString, cmbChild1Gender)
            cmbChild1Day.SelectedIndex = If(chkChild1.Checked = True, Common.GetComboText(Convert.ToDateTime(drLoadPOD("MA_CHILD1DOB")).Day, cmbChild1Day), 11)
            cmbChild1Month.SelectedIndex = If(chkChild1.Checked = True, Common.GetComboText(Convert.ToDateTime(drLoadPOD("MA_CHILD1DOB")).Month, cmbChild1Month), 4)
            ' The unchecked year default here is index 7, not the spouse's 25.
            cmbChild1Year.SelectedIndex = If(chkChild1.Checked = True, Common.GetComboText(Convert.ToDateTime(drLoadPOD("MA_CHILD1DOB")).Year, cmbChild1Year), 7)
            txtChild1CurrentAge.Text = IIf(drLoadPOD("MA_CHILD1AGE") <> 0, drLoadPOD("MA_CHILD1AGE"), "")

            chkChild2.Checked = drLoadPOD("MA_CHILD2")
            txtChild2.Text = drLoadPOD("MA_CHILD2NAME")
            cmbChild2Gender.SelectedIndex = Common.GetComboText(drLoadPOD("MA_CHILD2GENDER").ToString, cmbChild2Gender)
            cmbChild2Day.SelectedIndex = If(chkChild2.Checked = True, Common.GetComboText(Convert.ToDateTime(drLoadPOD("MA_CHILD2DOB")).Day, cmbChild2Day), 11)
            cmbChild2Month.SelectedIndex = If(chkChild2.Checked = True, Common.GetComboText(Convert.ToDateTime(drLoadPOD("MA_CHILD2DOB")).Month, cmbChild2Month), 4)
            cmbChild2Year.SelectedIndex = If(chkChild2.Checked = True, Common.GetComboText(Convert.ToDateTime(drLoadPOD("MA_CHILD2DOB")).Year, cmbChild2Year), 6)
            txtChild2CurrentAge.Text = IIf(drLoadPOD("MA_CHILD2AGE") <> 0, drLoadPOD("MA_CHILD2AGE"), "")

            chkChild3.Checked = drLoadPOD("MA_CHILD3")
            txtChild3.Text = drLoadPOD("MA_CHILD3NAME")
            cmbChild3Gender.SelectedIndex = Common.GetComboText(drLoadPOD("MA_CHILD3GENDER").ToString, cmbChild3Gender)
            cmbChild3Day.SelectedIndex = If(chkChild3.Checked = True, Common.GetComboText(Convert.ToDateTime(drLoadPOD("MA_CHILD3DOB")).Day, cmbChild3Day), 11)
            cmbChild3Month.SelectedIndex = If(chkChild3.Checked = True, Common.GetComboText(Convert.ToDateTime(drLoadPOD("MA_CHILD3DOB")).Month, cmbChild3Month), 4)
            cmbChild3Year.SelectedIndex = If(chkChild3.Checked = True, Common.GetComboText(Convert.ToDateTime(drLoadPOD("MA_CHILD3DOB")).Year, cmbChild3Year), 5)
            txtChild3CurrentAge.Text = IIf(drLoadPOD("MA_CHILD3AGE") <> 0, drLoadPOD("MA_CHILD3AGE"), "")

            cboSilverGold.SelectedIndex = Common.GetComboText(drLoadPOD("MA_GOLDSILVER").ToString, cboSilverGold)
            txtFinalPremium.Text = drLoadPOD("BASEPREMIUM")
            txtST.Text = drLoadPOD("SERVICETAX")
            txtEduCess.Text = drLoadPOD("EDUCESS")
            txtTotalModalPre.Text = drLoadPOD("PREMIUM_AMT")
            txtTotalFirstPre.Text = drLoadPOD("TOTAL_FIRST_PREMIUM")

            ' MA_ZONE is compared as text, so a Boolean True, whose ToString is "True", matches
            ' after ToUpper. When it does not match, chkMAServicing and the commencement date
            ' combos are left as they were.
            If drLoadPOD("MA_ZONE").ToString.ToUpper = "TRUE" Then
                chkMAServicing.Checked = True
                ' The stored value is parsed with DateTime.Parse, so its text must be readable
                ' under the current culture's date format or a FormatException is raised.
                cmbDOIDay.SelectedIndex = Common.GetComboText(CDate(DateTime.Parse(drLoadPOD("POLICY_COMMENCE_DATE"))).Day, cmbDOIDay)
                cmbDOIMonth.SelectedIndex = Common.GetComboText(CDate(DateTime.Parse(drLoadPOD("POLICY_COMMENCE_DATE"))).Month, cmbDOIMonth)
                cmbDOIPCYear.SelectedIndex = Common.GetComboText(CDate(DateTime.Parse(drLoadPOD("POLICY_COMMENCE_DATE"))).Year, cmbDOIPCYear)
            End If

            ' The PAN column is trimmed and upper-cased before comparing. Because the three
            ' targets differ, at most one of the three flags ends up True; any other text leaves
            ' all three False.
            IsPan = IIf((drLoadPOD("PAN").ToString.Trim.ToUpper) = "PAN", True, False)
            IsForm60 = IIf((drLoadPOD("PAN").ToString.Trim.ToUpper) = "FORM60/61", True, False)
            ' The target text contains a typographic apostrophe, so a value typed with a straight
            ' apostrophe will not match.
            IsPanDeclarationNRI = IIf((drLoadPOD("PAN").ToString.Trim.ToUpper) = "PAN DECLARATION (FOR NRI’S)", True, False)

        End While

        Finally
        If drLoadPOD IsNot Nothing Then drLoadPOD.Close()
        cmdLoadPOD.Dispose()
        conLoadPOD.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Writes into the existing row 0 of "Application" and "applicant", so both tables must already
    ''' hold a row. Boolean facts are written as the lowercase strings "true" and "false".
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As System.Data.DataSet)

        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        ' The code FindProofCode returns for each proof description is stored as text beside that
        ' description.
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' Any proof text other than exactly "Not Submitted", including an empty string, is written
        ' as "true".
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString
        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0).Item("identityProofCode") = FindProofCode(IdentityProof).ToString
        dt.Tables("applicant").Rows(0).Item("EBIProofProvided") = IIf(IsSignedBI = True, "true", "false")
        dt.Tables("applicant").Rows(0).Item("MICRCodeFromECSMandate") = MicrCode
        dt.Tables("applicant").Rows(0).Item("pinCode") = PinCode
        dt.Tables("applicant").Rows(0).Item("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted = True, "true", "false")
        dt.Tables("applicant").Rows(0).Item("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee = True, "true", "false")
        dt.Tables("applicant").Rows(0).Item("gender") = Gender
        dt.Tables("applicant").Rows(0).Item("firstName") = FirstName
        dt.Tables("applicant").Rows(0).Item("lastName") = LastName
        dt.Tables("applicant").Rows(0).Item("dateOfBirth") = DateOfBirth
        dt.Tables("applicant").Rows(0).Item("currentAge") = Age
        ' Lower-cases Staff's text, so a Boolean True is written as "true".
        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus

        ' PAN is checked first, then Form 60/61, then the NRI declaration, which is written as the
        ' code "LIEU_PAN". If no flag is set, the column keeps whatever value it already had.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' Only the "applicant" table is accepted here; the edit to "Application" stays pending.
        dt.Tables("applicant").AcceptChanges()

    End Sub

    ''' <summary>
    ''' CalcModalPremium(True) runs before any premium member is read, so anything it recomputes is
    ''' in place for the writes below.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        CalcModalPremium(True)


        ' ProductID 0 overwrites row 0 of "products", which must already exist. Any other ID
        ' appends new rows tagged with that ID in four tables.
        If ProductID = 0 Then

            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            ' Written here as the raw combo text; the append path parses the same text to Double,
            ' which throws on non-numeric text.
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = cmbPODNoOfUnits.Text

            dt.Tables("products").Rows(0).Item("basePremium") = dFinalPremium
            ' Both premium columns get the same sum, e.g. 1000 + 50 + 2 = 1052.
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = dFinalPremium + dServiceTax + dEduCess
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = dFinalPremium + dServiceTax + dEduCess

            dt.Tables("products").Rows(0).Item("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = dTotalFirstPremium
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = dTotalFirstPremium
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0).Item("productTerm") = cmbPODTermofIllustration.Text

            ' Maturity age is Age plus the term, e.g. 35 + 20 = 55. The term text must parse as an
            ' integer, or a FormatException is raised.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
            dt.Tables("products").Rows(0).Item("productVestingAge") = ""
            dt.Tables("products").Rows(0).Item("modalPremium") = dFinalPremium + dServiceTax + dEduCess
            ' Both IIf branches are the same sum, so productFPD equals modalPremium whatever
            ' AgeProofType returns.
            dt.Tables("products").Rows(0).Item("productFPD") = IIf(Common.AgeProofType(AgeProof),
                                                               (dFinalPremium + dServiceTax + dEduCess),
                                                               (dFinalPremium + dServiceTax + dEduCess))

        Else

            Dim drproducts As DataRow
            ' Every column of the new row is set explicitly, with unused ones given empty strings.
            drproducts = dt.Tables("products").NewRow

            ' products_Id carries ProductID, and the same value is written to the rider and
            ' decision rows below.
            drproducts("Application_Id") = 0
            drproducts("products_Id") = ProductID
            drproducts("productCode") = strProductCode
            drproducts("productName") = StrProductName
            ' The units combo holds the sum assured itself, as in the ProductID = 0 path.
            drproducts("basePlanSumAssured") = Double.Parse(cmbPODNoOfUnits.Text)
            drproducts("basePremium") = dFinalPremium
            drproducts("totalPremiumWOXRT") = dFinalPremium + dServiceTax + dEduCess
            drproducts("totalPremiumXRT") = dFinalPremium + dServiceTax + dEduCess
            drproducts("modeOfPayment") = cmbPODPaymentMode.Text
            drproducts("modeOfPaymentFPD") = PayModeFPD
            drproducts("totalFirstPremiumWOXRT") = dTotalFirstPremium
            drproducts("totalFirstPremiumXRT") = dTotalFirstPremium
            drproducts("collectedProductFPD") = TotalFPD
            drproducts("comboSeqNo") = ComboSeqNo
            drproducts("productTerm") = cmbPODTermofIllustration.Text
            drproducts("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
            drproducts("productVestingAge") = ""
            drproducts("modalPremium") = dFinalPremium + dServiceTax + dEduCess
            drproducts("productFPD") = IIf(Common.AgeProofType(AgeProof),
                                                               (dFinalPremium + dServiceTax + dEduCess),
                                                               (dFinalPremium + dServiceTax + dEduCess))
            drproducts("NSAPAllowed") = ""
            drproducts("productCategory") = ""
            drproducts("productType") = ""
            drproducts("productSubType") = ""
            drproducts("totalRiderPremium") = ""
            drproducts("accidentBenefitRidersSA") = ""
            drproducts("medicalRequirementsList") = ""
            drproducts("totalPremium") = ""
            drproducts("frequency") = ""
            drproducts("annualPremium") = ""
            drproducts("annualPremiumEquivalent") = ""
            drproducts("multiplyingFactor") = ""
            drproducts("productAmountRequired") = ""
            drproducts("singlePremium") = ""
            drproducts("modeOfPaymentFrequency") = ""
            drproducts("productRatingFactor") = ""
            drproducts("sustainabilityFactor") = ""
            drproducts("sustainabilitySumAssured") = ""
            drproducts("applicationNumber") = ""
            dt.Tables("products").Rows.Add(drproducts)
            dt.Tables("products").AcceptChanges()

            ' One placeholder rider row with empty values is added for the product. drRider is
            ' then reused for the "ruleDecisions" and "finalProductDecision" rows, each carrying
            ' only products_Id.
            Dim drRider As DataRow
            drRider = dt.Tables("riders").NewRow
            drRider("products_Id") = ProductID
            drRider("riderCode") = ""
            drRider("riderName") = ""
            drRider("riderSumAssured") = ""
            drRider("riderPremium") = ""
            drRider("riderTerm") = ""
            drRider("riderMaturityAge") = ""
            drRider("riderVestingAge") = ""
            dt.Tables("riders").Rows.Add(drRider)
            dt.Tables("riders").AcceptChanges()

            drRider = dt.Tables("ruleDecisions").NewRow
            drRider("products_Id") = ProductID
            drRider("ruleName") = ""
            drRider("decision") = ""
            drRider("comment") = ""
            drRider("requirement") = ""
            dt.Tables("ruleDecisions").Rows.Add(drRider)
            dt.Tables("ruleDecisions").AcceptChanges()

            drRider = dt.Tables("finalProductDecision").NewRow
            drRider("products_Id") = ProductID
            drRider("ruleName") = ""
            drRider("decision") = ""
            drRider("comment") = ""
            drRider("requirement") = ""
            dt.Tables("finalProductDecision").Rows.Add(drRider)
            dt.Tables("finalProductDecision").AcceptChanges()

        End If
        ' On the ProductID 0 path this is the only AcceptChanges; on the append path "products"
        ' was already accepted above.
        dt.Tables("products").AcceptChanges()

    End Sub


#End Region

End Class
