' Loads one saved application's cover details from PQS_LA_PRODUCT_DETAILS into the HealthSaver
' form's combo boxes, text boxes and member fields, then copies applicant and product values into
' named tables of a DataSet. LoadDataonProduct sets fields such as AppNo, MicrCode, PinCode,
' TotalFPD, IsSignedBI and the PAN flags, and WriteApplicantData later copies those same fields
' into the "Application" and "applicant" rows. WriteProductData reads the on-screen controls at
' call time instead of the loaded record. With ProductID 0 it overwrites the existing first
' "products" row. With any other ProductID it appends a products row plus one placeholder row each
' in "riders", "ruleDecisions" and "finalProductDecision", all sharing that products_Id.
Imports System
Imports System.Data
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.Math
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class HealthSaver
    Inherits LAProducts.Product

    ''' <summary>
    ''' Fills the form from every row matching strAppNo. Each row overwrites what the previous one
    ''' set, so the last row read wins, and when no row matches the controls and fields are left
    ''' unchanged.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)

        Dim Conn As OleDbConnection = New OleDbConnection()
        Dim Command As OleDbCommand = New OleDbCommand()
        Conn.ConnectionString = ConnectionString
        ' The reader starts as Nothing so the Finally block can tell whether ExecuteReader got as
        ' far as returning one before an exception.
        Dim CoverDetails As OleDbDataReader = Nothing
        Try
        Conn.Open()
        ' OleDb binds "?" placeholders by position, so the parameter name added below is not used
        ' for matching; only its order counts.
        Command.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' A Nothing application number is sent as an empty string instead of a null parameter
        ' value.
        Command.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        Command.Connection = Conn
        CoverDetails = Command.ExecuteReader()
        While CoverDetails.Read()
            ' Every combo box is set to the index GetComboText returns for the stored text, so the
            ' combo's items must already be loaded before this runs.
            cmbPODPaymentMode.SelectedIndex = GetComboText(CoverDetails.Item("MODEOFPAYMENT").ToString(), cmbPODPaymentMode)

            AppNo = CoverDetails("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(CoverDetails("ADDRESS_PROOF").ToString(), cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(CoverDetails("IDENTITY_PROOF").ToString(), cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(CoverDetails("INCOME_PROOF").ToString(), cmbLAIncomeProof)
            MicrCode = (CoverDetails("MICR_CODE"))
            PinCode = (CoverDetails("PIN_CODE"))
            ' These flags are True only for the exact text "Submitted"; any other value, including
            ' a DBNull (whose ToString is empty), gives False.
            IsSignedBI = IIf(CoverDetails("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(CoverDetails("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(CoverDetails("NOM_AP").ToString = "Submitted", True, False)
            TotalFPD = CoverDetails("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(CoverDetails("MODEOFPAYMENTFPD").ToString(), cmbLAPayModeFPD)
            ' The ECS city controls are shown and filled only for MONTHLY-ECS, compared
            ' case-insensitively. Other modes do not hide them again, so they keep whatever
            ' visibility they already had.
            If CoverDetails("MODEOFPAYMENT").ToString().ToUpper() = "MONTHLY-ECS" Then
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = GetComboText(CoverDetails("ECSCITY_NAME").ToString(), cmbPODECSCity)
            End If
            txtPODModalPremium.Text = CoverDetails("MODALPREMIUM")
            txtPODAnnualPremium.Text = CoverDetails("ANNUAL_PREMIUM")
            txtPODTotalFirstPremium.Text = CoverDetails("TOTAL_FIRST_PREMIUM")
            cmbPODAnnualLimit.SelectedIndex = GetComboText(CoverDetails("BASEPLANSUMASSURED").ToString(), cmbPODAnnualLimit)

            cmbSalesChannel.SelectedIndex = GetComboText(CoverDetails("SalesChannel"), cmbSalesChannel)
            cmbPODPortfolioStratergy.SelectedIndex = GetComboText(CoverDetails("LSRP_PORTFOLIO").ToString(), cmbPODPortfolioStratergy)
            txtFRDGrowth.Text = CoverDetails("MAXIMISER")
            txtFRDBalance.Text = CoverDetails("BALANCER")
            txtFRDProtecter.Text = CoverDetails("PROTECTOR")
            txtFRDPreserver.Text = CoverDetails("PRESERVER")

            ' The stored value is trimmed first, so "Yes " still checks RGF, but "yes" does not.
            chkRGF.Checked = IIf(Trim(CoverDetails("PREMIUM_TYPE")) = "Yes", True, False)

            ' The checkbox must be set before the three date lines below, because they read
            ' chkSpouse.Checked to choose between the stored date of birth and fixed default
            ' indices.
            chkSpouse.Checked = CoverDetails("MA_SPOUSE")
            txtSpouse.Text = CoverDetails("MA_SPOUSENAME")
            cmbSpouseGender.SelectedIndex = GetComboText(CoverDetails("MA_SPOUSEGENDER").ToString(), cmbSpouseGender)
            ' When the spouse is checked, the stored date of birth is split into day, month and
            ' year and each part is looked up in its combo. For example, 1985-03-07 passes 7, 3
            ' and 1985. When unchecked, the combos get fixed indices 11, 4 and intMinApplicantAge
            ' instead.
            cmbSpouseDay.SelectedIndex = If(chkSpouse.Checked, GetComboText(Convert.ToDateTime(CoverDetails("MA_SPOUSEDOB")).Day, cmbSpouseDay), 11)
            cmbSpouseMonth.SelectedIndex = If(chkSpouse.Checked, GetComboText(Convert.ToDateTime(CoverDetails("MA_SPOUSEDOB")).Month, cmbSpouseMonth), 4)
            cmbSpouseYear.SelectedIndex = If(chkSpouse.Checked, GetComboText(Convert.ToDateTime(CoverDetails("MA_SPOUSEDOB")).Year, cmbSpouseYear), intMinApplicantAge)
            ' A stored age of 0 shows as an empty box, and any other age is shown as it is.
            txtSpouseCurrentAge.Text = IIf(CoverDetails("MA_SPOUSEAGE") <> 0, CoverDetails("MA_SPOUSEAGE"), "")
            ' Each child repeats the spouse pattern. Only the default year index differs when the
            ' child is unchecked: 7, 6 and 5 for children 1, 2 and 3.
            chkChild1.Checked = CoverDetails("MA_CHILD1")
            txtChild1.Text = CoverDetails("MA_CHILD1NAME")
            cmbChild1Gender.SelectedIndex = GetComboText(CoverDetails("MA_CHILD1GENDER").ToString(), cmbChild1Gender)
            cmbChild1Day.SelectedIndex = If(chkChild1.Checked, GetComboText(Convert.ToDateTime(CoverDetails("MA_CHILD1DOB")).Day, cmbChild1Day), 11)
            cmbChild1Month.SelectedIndex = If(chkChild1.Checked, GetComboText(Convert.ToDateTime(CoverDetails("MA_CHILD1DOB")).Month, cmbChild1Month), 4)
            cmbChild1Year.SelectedIndex = If(chkChild1.Checked, GetComboText(Convert.ToDateTime(CoverDetails("MA_CHILD1DOB")).Year, cmbChild1Year), 7)
            txtChild1CurrentAge.Text = IIf(CoverDetails("MA_CHILD1AGE") <> 0, CoverDetails("MA_CHILD1AGE"), "")
            chkChild2.Checked = CoverDetails("MA_CHILD2")
            txtChild2.Text = CoverDetails("MA_CHILD2NAME")
            cmbChild2Gender.SelectedIndex = GetComboText(CoverDetails("MA_CHILD2GENDER").ToString(), cmbChild2Gender)
            cmbChild2Day.SelectedIndex = If(chkChild2.Checked, GetComboText(Convert.ToDateTime(CoverDetails("MA_CHILD2DOB")).Day, cmbChild2Day), 11)
            cmbChild2Month.SelectedIndex = If(chkChild2.Checked, GetComboText(Convert.ToDateTime(CoverDetails("MA_CHILD2DOB")).Month, cmbChild2Month), 4)
            cmbChild2Year.SelectedIndex = If(chkChild2.Checked, GetComboText(Convert.ToDateTime(CoverDetails("MA_CHILD2DOB")).Year, cmbChild2Year), 6)
            txtChild2CurrentAge.Text = IIf(CoverDetails("MA_CHILD2AGE") <> 0, CoverDetails("MA_CHILD2AGE"), "")
            chkChild3.Checked = CoverDetails("MA_CHILD3")
            txtChild3.Text = CoverDetails("MA_CHILD3NAME")
            cmbChild3Gender.SelectedIndex = GetComboText(CoverDetails("MA_CHILD3GENDER").ToString(), cmbChild3Gender)
            cmbChild3Day.SelectedIndex = If(chkChild3.Checked, GetComboText(Convert.ToDateTime(CoverDetails("MA_CHILD3DOB")).Day, cmbChild3Day), 11)
            cmbChild3Month.SelectedIndex = If(chkChild3.Checked, GetComboText(Convert.ToDateTime(CoverDetails("MA_CHILD3DOB")).Month, cmbChild3Month), 4)
            cmbChild3Year.SelectedIndex = If(chkChild3.Checked, GetComboText(Convert.ToDateTime(CoverDetails("MA_CHILD3DOB")).Year, cmbChild3Year), 5)
            txtChild3CurrentAge.Text = IIf(CoverDetails("MA_CHILD3AGE") <> 0, CoverDetails("MA_CHILD3AGE"), "")
            ' The PAN column is trimmed and upper-cased before comparing, so " pan " sets IsPan.
            ' At most one of the three flags can be True, and text matching none of them leaves
            ' all three False.
            IsPan = IIf(CoverDetails("PAN").ToString().Trim().ToUpper() = "PAN", True, False)
            IsForm60 = IIf(CoverDetails("PAN").ToString().Trim().ToUpper() = "FORM60/61", True, False)
            ' The literal contains a typographic apostrophe, so stored text with a straight
            ' apostrophe does not match this option.
            IsPanDeclarationNRI = IIf(CoverDetails("PAN").ToString().Trim().ToUpper() = "PAN DECLARATION (FOR NRI’S)", True, False)
        End While
        Finally
            ' The reader is closed before the connection, and this runs even if a conversion
            ' inside the loop throws.
            If CoverDetails IsNot Nothing Then CoverDetails.Close()
            Command.Dispose()
            Conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Writes into row 0 of the "Application" and "applicant" tables, so both tables must already
    ''' hold at least one row. Values come from member fields, several of them set by
    ''' LoadDataonProduct.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As system.Data.DataSet)

        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        ' Each proof code is derived from the same description text written on the line above,
        ' through FindProofCode.
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString()

        ' Only the exact text "Not Submitted" gives "false"; any other description, including an
        ' empty one, counts as provided.
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString()

        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0).Item("identityProofCode") = FindProofCode(IdentityProof).ToString()

        ' Boolean flags are stored as the lowercase strings "true" and "false", not as Boolean
        ' values.
        dt.Tables("applicant").Rows(0).Item("EBIProofProvided") = IIf(IsSignedBI, "true", "false")
        dt.Tables("applicant").Rows(0).Item("MICRCodeFromECSMandate") = MicrCode
        dt.Tables("applicant").Rows(0).Item("pinCode") = PinCode
        dt.Tables("applicant").Rows(0).Item("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
        dt.Tables("applicant").Rows(0).Item("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")

        dt.Tables("applicant").Rows(0).Item("gender") = Gender
        dt.Tables("applicant").Rows(0).Item("firstName") = FirstName
        dt.Tables("applicant").Rows(0).Item("lastName") = LastName
        dt.Tables("applicant").Rows(0).Item("dateOfBirth") = DateOfBirth
        dt.Tables("applicant").Rows(0).Item("currentAge") = Age
        ' Staff's text form is lowercased before storing.
        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString().ToLower
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus

        ' PAN takes priority, then FORM60/61, then LIEU_PAN. When none of the three flags is set,
        ' additionalDocumentRequired keeps whatever value the row already held.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' Only the applicant table's edits are accepted here. The Application table's change to
        ' applicationFormNumber stays pending.
        dt.Tables("applicant").AcceptChanges()
    End Sub
    ''' <summary>
    ''' ComboSeqNo defaults to 1. A ProductID of 0 means the first products row is updated in place.
    ''' Any other value appends new rows tagged with that ProductID.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As System.Data.DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        If ProductID = 0 Then
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = (StrProductName)
            ' The sum assured and premiums come from the controls' current Text, so edits made
            ' after loading are what get written.
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = cmbPODAnnualLimit.Text
            dt.Tables("products").Rows(0).Item("basePremium") = txtPODAnnualPremium.Text
            ' Base premium and both total-premium columns all receive the same annual premium
            ' text.
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = txtPODAnnualPremium.Text
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = txtPODAnnualPremium.Text
            dt.Tables("products").Rows(0).Item("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = txtPODTotalFirstPremium.Text
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = txtPODTotalFirstPremium.Text
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0).Item("productTerm") = txtPODTerm.Text
            ' Maturity age is entry age plus term, for example 35 + 10 = 45. Integer.Parse throws
            ' a FormatException if the term box is empty or not a whole number.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Integer.Parse(txtPODTerm.Text)
            dt.Tables("products").Rows(0).Item("productVestingAge") = "" ' Dont require
            dt.Tables("products").Rows(0).Item("modalPremium") = txtPODModalPremium.Text
            ' Both IIf branches yield the total first premium, so productFPD does not vary with
            ' AgeProofType. IIf still evaluates AgeProofType(AgeProof).
            dt.Tables("products").Rows(0).Item("productFPD") = IIf(AgeProofType(AgeProof), txtPODTotalFirstPremium.Text, txtPODTotalFirstPremium.Text)
        Else
            ' The new row carries products_Id = ProductID, and the child rows added below reuse
            ' that key to link to it.
            Dim dr As DataRow = dt.Tables("products").NewRow()
            dr("Application_Id") = 0
            dr("products_Id") = ProductID
            dr("productCode") = strProductCode
            dr("productName") = (StrProductName)
            dr("basePlanSumAssured") = cmbPODAnnualLimit.Text
            dr("basePremium") = txtPODAnnualPremium.Text
            dr("totalPremiumWOXRT") = txtPODAnnualPremium.Text
            dr("totalPremiumXRT") = txtPODAnnualPremium.Text
            dr("modeOfPayment") = cmbPODPaymentMode.Text
            dr("modeOfPaymentFPD") = PayModeFPD
            dr("totalFirstPremiumWOXRT") = txtPODTotalFirstPremium.Text
            dr("totalFirstPremiumXRT") = txtPODTotalFirstPremium.Text
            dr("collectedProductFPD") = TotalFPD
            dr("comboSeqNo") = ComboSeqNo
            dr("productTerm") = txtPODTerm.Text
            dr("productMaturityAge") = Age + Integer.Parse(txtPODTerm.Text)
            dr("productVestingAge") = "" ' Dont require
            dr("modalPremium") = txtPODModalPremium.Text
            dr("productFPD") = IIf(AgeProofType(AgeProof), txtPODTotalFirstPremium.Text, txtPODTotalFirstPremium.Text)
            ' Columns this product does not compute are filled with empty strings.
            dr("NSAPAllowed") = ""
            dr("productCategory") = ""
            dr("productType") = ""
            dr("productSubType") = ""
            dr("totalRiderPremium") = ""
            dr("accidentBenefitRidersSA") = ""
            dr("medicalRequirementsList") = ""
            dr("totalPremium") = ""
            dr("frequency") = ""
            dr("annualPremium") = ""
            dr("annualPremiumEquivalent") = ""
            dr("multiplyingFactor") = ""
            dr("productAmountRequired") = ""
            dr("singlePremium") = ""
            dr("modeOfPaymentFrequency") = ""
            dr("productRatingFactor") = ""
            dr("sustainabilityFactor") = ""
            dr("sustainabilitySumAssured") = ""
            dr("applicationNumber") = ""
            dt.Tables("products").Rows.Add(dr)
            dt.Tables("products").AcceptChanges()
            '**************Rider******************

            'Insert a dummy row in Rider
            dr = dt.Tables("riders").NewRow()
            ' Every call with a nonzero ProductID adds exactly one empty riders row keyed to that
            ' product.
            dr("products_Id") = ProductID
            dr("riderCode") = ""
            dr("riderName") = ""
            dr("riderSumAssured") = ""
            dr("riderPremium") = ""
            dr("riderTerm") = ""
            dr("riderMaturityAge") = ""
            dr("riderVestingAge") = ""
            dt.Tables("riders").Rows.Add(dr)
            dt.Tables("riders").AcceptChanges()

            'ruleDecisions
            dr = dt.Tables("ruleDecisions").NewRow()
            ' One empty rule-decision row is added for the product in the same way.
            dr("products_Id") = ProductID
            dr("ruleName") = ""
            dr("decision") = ""
            dr("comment") = ""
            dr("requirement") = ""
            dt.Tables("ruleDecisions").Rows.Add(dr)
            dt.Tables("ruleDecisions").AcceptChanges()

            'Insert a dummy row in finalProductDecision
            dr = dt.Tables("finalProductDecision").NewRow()
            ' One empty final-decision row is added as well, keyed by the same ProductID.
            dr("products_Id") = ProductID
            dr("ruleName") = ""
            dr("decision") = ""
            dr("comment") = ""
            dr("requirement") = ""
            dt.Tables("finalProductDecision").Rows.Add(dr)
            dt.Tables("finalProductDecision").AcceptChanges()
        End If
        ' This second accept also commits the in-place edits from the ProductID = 0 branch, which
        ' are not accepted anywhere else.
        dt.Tables("products").AcceptChanges()
    End Sub
End Class
