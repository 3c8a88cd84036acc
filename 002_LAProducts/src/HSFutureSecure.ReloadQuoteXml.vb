' Loads one saved application's product details from a local Jet database into this form's
' controls and properties, and later copies those values into an XML-shaped DataSet.
' LoadDataonProduct reads PQS_LA_PRODUCT_DETAILS rows for an application number and sets combo
' boxes through Common.GetComboText, text boxes, check boxes and fields such as AppNo, MicrCode,
' PinCode and TotalFPD. WriteApplicantData and WriteProductData read those same fields and
' controls back, so values written after a load reflect what the load set. WriteProductData either
' fills the first "products" row or appends linked rows to four tables keyed by ProductID.
Imports System.Data.OleDb
Partial Public Class HSFutureSecure
    Inherits Product

    'HSFutureSecure Product

    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim objConnection As New OleDbConnection
        Dim objCommand As New System.Data.OleDb.OleDbCommand
        Dim objReader As System.Data.OleDb.OleDbDataReader = Nothing
        ' The database file path comes from dbUtility.getDbPath and is placed into a Jet 4.0 OLE
        ' DB connection string.
        Dim strPath As String = dbUtility.getDbPath
        objConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strPath & ";Persist Security Info=False"
        Try
        objConnection.Open()
        ' OleDb binds "?" placeholders by position, not by name, so the parameter added next fills
        ' this single placeholder whatever its name.
        objCommand.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' A Nothing application number is replaced with an empty string so the parameter always
        ' carries a string value.
        objCommand.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        objCommand.Connection = objConnection
        objReader = objCommand.ExecuteReader()
        ' Each returned row overwrites the same controls, so with several rows the last one wins;
        ' with no rows the form keeps its previous values.
        While objReader.Read()
            '[ PRODUCT DETAILS ]
            '----------------------
            Me.cmbPODPaymentMode.SelectedIndex = Common.GetComboText(objReader("MODEOFPAYMENT").ToString, Me.cmbPODPaymentMode)
            ' AppNo is later written as applicationFormNumber by WriteApplicantData.
            AppNo = objReader("APPLICATION_FORM_NO")
            '--Added on 08-09-2006 for load Scenario
            Me.cmbLAAddressProof.SelectedIndex = Common.GetComboText(objReader("ADDRESS_PROOF").ToString, Me.cmbLAAddressProof)
            Me.cmbLAIdentityProof.SelectedIndex = Common.GetComboText(objReader("IDENTITY_PROOF").ToString, Me.cmbLAIdentityProof)
            Me.cmbLAIncomeProof.SelectedIndex = Common.GetComboText(objReader("INCOME_PROOF").ToString, Me.cmbLAIncomeProof)
            MicrCode = objReader("MICR_CODE")
            PinCode = objReader("PIN_CODE")
            ' Only the exact text "Submitted" gives True; any other value, including an empty one,
            ' gives False. The next two lines follow the same rule.
            IsSignedBI = IIf(objReader("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(objReader("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(objReader("NOM_AP").ToString = "Submitted", True, False)
            ' TotalFPD is later written as collectedProductFPD in both branches of
            ' WriteProductData.
            TotalFPD = objReader("COLLECTEDPRODUCTFPD")
            Me.cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(objReader("MODEOFPAYMENTFPD").ToString, Me.cmbLAPayModeFPD)

            ' ToUpper makes the match case-insensitive, so "Monthly-ECS" also shows the ECS city
            ' controls. For other modes this block leaves their visibility as it was.
            If objReader("MODEOFPAYMENT").ToString.ToUpper = "MONTHLY-ECS" Then
                Me.lblPODECSCity.Visible = True
                Me.cmbPODECSCity.Visible = True
                Me.cmbPODECSCity.SelectedIndex = Common.GetComboText(objReader("ECSCITY_NAME").ToString, Me.cmbPODECSCity)
            End If
            Me.txtmodalpremium.Text = objReader("MODALPREMIUM")
            Me.txtPODAnnualPremium.Text = objReader("ANNUAL_PREMIUM")
            Me.txttotalfirstpremium.Text = objReader("TOTAL_FIRST_PREMIUM")
            ' The base plan sum assured column selects the annual limit combo entry, which
            ' WriteProductData writes back as basePlanSumAssured.
            Me.cmbPODAnnualLimit.SelectedIndex = Common.GetComboText(objReader("BASEPLANSUMASSURED").ToString(), Me.cmbPODAnnualLimit)
            Me.cmbVestingAge.SelectedIndex = Common.GetComboText(objReader("VESTINGAGE").ToString, cmbVestingAge)
            Me.txtAnnualLimitatVesting.Text = objReader("SUM_ASSURED").ToString

            'Family Health Insurance Benefit
            Me.cmbOption.SelectedIndex = Common.GetComboText(objReader("PRODUCTTYPE").ToString, Me.cmbOption)
            Me.txtAnnualLimit.Text = objReader("HABP1").ToString
            Me.txtLifetimeLimit.Text = objReader("HABP2").ToString

            Me.txtTerm.Text = objReader("TERMOFILLUSTRATION").ToString

            Me.cmbPODPortfolioStratergy.SelectedIndex = Common.GetComboText(objReader("LSRP_PORTFOLIO").ToString(), Me.cmbPODPortfolioStratergy)
            'FRD Load
            Me.txtFRDGrowth.Text = objReader("MAXIMISER")
            Me.txtFRDBalance.Text = objReader("BALANCER")
            Me.txtFRDProtecter.Text = objReader("PROTECTOR")
            Me.txtFRDPreserver.Text = objReader("PRESERVER")

            ' The stored value is trimmed before comparing, so " Yes " also checks the box;
            ' anything else clears it.
            Me.chkRGF.Checked = IIf(Trim(objReader("PREMIUM_TYPE")) = "Yes", True, False)

            ' The column value is assigned straight to Checked and relies on implicit conversion
            ' to Boolean.
            Me.chkSpouse.Checked = objReader("MA_SPOUSE")
            Me.txtSpouse.Text = objReader("MA_SPOUSENAME")
            Me.cmbSpouseGender.SelectedIndex = Common.GetComboText(objReader("MA_SPOUSEGENDER").ToString, Me.cmbSpouseGender)
            ' If evaluates only the chosen branch, so the date column is converted only when the
            ' box is checked.
            Me.cmbSpouseDay.SelectedIndex = If(Me.chkSpouse.Checked, Common.GetComboText(Convert.ToDateTime(objReader("MA_SPOUSEDOB")).Day, Me.cmbSpouseDay), 11)
            ' When the member is unchecked, day and month fall back to fixed indexes 11 and 4, and
            ' the year to an index that differs per member: 25 here, then 7, 6 and 5 for the three
            ' children.
            Me.cmbSpouseMonth.SelectedIndex = If(Me.chkSpouse.Checked, Common.GetComboText(Convert.ToDateTime(objReader("MA_SPOUSEDOB")).Month, Me.cmbSpouseMonth), 4)
            Me.cmbSpouseYear.SelectedIndex = If(Me.chkSpouse.Checked, Common.GetComboText(Convert.ToDateTime(objReader("MA_SPOUSEDOB")).Year, Me.cmbSpouseYear), 25)
            ' A stored age of zero shows as a blank box; any other age is shown as is.
            Me.txtSpouseCurrentAge.Text = IIf(objReader("MA_SPOUSEAGE") <> 0, objReader("MA_SPOUSEAGE"), "")
            Me.chkChild1.Checked = objReader("MA_CHILD1")
            Me.txtChild1.Text = objReader("MA_CHILD1NAME")
            Me.cmbChild1Gender.SelectedIndex = Common.GetComboText(objReader("MA_CHILD1GENDER").ToString, Me.cmbChild1Gender)
            ' Each child block repeats the spouse pattern: the date of birth is converted only
            ' when the child's box is checked, otherwise fixed indexes are used.
            Me.cmbChild1Day.SelectedIndex = If(Me.chkChild1.Checked, Common.GetComboText(Convert.ToDateTime(objReader("MA_CHILD1DOB")).Day, Me.cmbChild1Day), 11)
            Me.cmbChild1Month.SelectedIndex = If(Me.chkChild1.Checked, Common.GetComboText(Convert.ToDateTime(objReader("MA_CHILD1DOB")).Month, Me.cmbChild1Month), 4)
            Me.cmbChild1Year.SelectedIndex = If(Me.chkChild1.Checked, Common.GetComboText(Convert.ToDateTime(objReader("MA_CHILD1DOB")).Year, Me.cmbChild1Year), 7)
            Me.txtChild1CurrentAge.Text = IIf(objReader("MA_CHILD1AGE") <> 0, objReader("MA_CHILD1AGE"), "")
            Me.chkChild2.Checked = objReader("MA_CHILD2")
            Me.txtChild2.Text = objReader("MA_CHILD2NAME")
            Me.cmbChild2Gender.SelectedIndex = Common.GetComboText(objReader("MA_CHILD2GENDER").ToString, Me.cmbChild2Gender)
            Me.cmbChild2Day.SelectedIndex = If(Me.chkChild2.Checked, Common.GetComboText(Convert.ToDateTime(objReader("MA_CHILD2DOB")).Day, Me.cmbChild2Day), 11)
            Me.cmbChild2Month.SelectedIndex = If(Me.chkChild2.Checked, Common.GetComboText(Convert.ToDateTime(objReader("MA_CHILD2DOB")).Month, Me.cmbChild2Month), 4)
            Me.cmbChild2Year.SelectedIndex = If(Me.chkChild2.Checked, Common.GetComboText(Convert.ToDateTime(objReader("MA_CHILD2DOB")).Year, Me.cmbChild2Year), 6)
            Me.txtChild2CurrentAge.Text = IIf(objReader("MA_CHILD2AGE") <> 0, objReader("MA_CHILD2AGE"), "")
            Me.chkChild3.Checked = objReader("MA_CHILD3")
            Me.txtChild3.Text = objReader("MA_CHILD3NAME")
            Me.cmbChild3Gender.SelectedIndex = Common.GetComboText(objReader("MA_CHILD3GENDER").ToString, Me.cmbChild3Gender)
            Me.cmbChild3Day.SelectedIndex = If(Me.chkChild3.Checked, Common.GetComboText(Convert.ToDateTime(objReader("MA_CHILD3DOB")).Day, Me.cmbChild3Day), 11)
            Me.cmbChild3Month.SelectedIndex = If(Me.chkChild3.Checked, Common.GetComboText(Convert.ToDateTime(objReader("MA_CHILD3DOB")).Month, Me.cmbChild3Month), 4)
            Me.cmbChild3Year.SelectedIndex = If(Me.chkChild3.Checked, Common.GetComboText(Convert.ToDateTime(objReader("MA_CHILD3DOB")).Year, Me.cmbChild3Year), 5)
            Me.txtChild3CurrentAge.Text = IIf(objReader("MA_CHILD3AGE") <> 0, objReader("MA_CHILD3AGE"), "")

        End While
        Finally
            ' The reader may still be Nothing if opening the connection or executing the command
            ' failed, so it is checked before closing; the command and connection are released on
            ' every path.
            If objReader IsNot Nothing Then objReader.Close()
            objCommand.Dispose()
            objConnection.Close()
        End Try
    End Sub

    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)

        ' Row 0 of both tables must already exist; only values are assigned here, no rows are
        ' added.
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo

        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        ' Each proof code is derived from its description through FindProofCode and stored as
        ' text.
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' Any value other than exactly "Not Submitted", including an empty one, is written as
        ' "true".
        dt.Tables("applicant").Rows(0)("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0)("addressProofCode") = FindProofCode(AddressPhotoProof).ToString
        dt.Tables("applicant").Rows(0)("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0)("identityProofCode") = FindProofCode(IdentityProof).ToString
        ' Boolean fields are written as the lowercase strings "true" and "false".
        dt.Tables("applicant").Rows(0)("EBIProofProvided") = IIf(IsSignedBI, "true", "false")
        dt.Tables("applicant").Rows(0)("MICRCodeFromECSMandate") = MicrCode
        dt.Tables("applicant").Rows(0)("pinCode") = PinCode
        dt.Tables("applicant").Rows(0)("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
        dt.Tables("applicant").Rows(0)("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")
        dt.Tables("applicant").Rows(0)("gender") = Gender
        dt.Tables("applicant").Rows(0)("firstName") = FirstName
        dt.Tables("applicant").Rows(0)("lastName") = LastName
        dt.Tables("applicant").Rows(0)("dateOfBirth") = DateOfBirth
        dt.Tables("applicant").Rows(0)("currentAge") = Age
        ' Staff is written in lowercase text form, for example True becomes "true".
        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus
        ' Only the applicant table's changes are accepted here; the Application table's change
        ' remains pending.
        dt.Tables("applicant").AcceptChanges()
    End Sub

    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        ' A ProductID of 0 overwrites the existing first products row; any other value appends new
        ' rows linked by products_Id.
        If ProductID = 0 Then

            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            ' Values are copied as the controls' display text, not parsed into numbers.
            dt.Tables("products").Rows(0)("basePlanSumAssured") = cmbPODAnnualLimit.Text
            dt.Tables("products").Rows(0)("basePremium") = txtPODAnnualPremium.Text
            ' The annual premium text fills the base premium and both total-premium columns.
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = txtPODAnnualPremium.Text
            dt.Tables("products").Rows(0)("totalPremiumXRT") = txtPODAnnualPremium.Text
            dt.Tables("products").Rows(0)("modeOfPayment") = cmbPODPaymentMode.Text  ' frequency
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            ' In this branch the first-premium totals come from txttotalfirstpremium, while the
            ' appended-row branch uses the annual premium text.
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = Me.txttotalfirstpremium.Text
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = Me.txttotalfirstpremium.Text
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = txtPODTerm.Text
            ' Maturity age is the applicant's age plus the parsed term, for example age 35 and
            ' term "20" give 55. Integer.Parse throws on empty or non-numeric text.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Integer.Parse(txtPODTerm.Text)
            dt.Tables("products").Rows(0)("productVestingAge") = cmbVestingAge.Text
            ' Both branches yield the annual premium text, so the value is the same whatever
            ' Common.AgeProofType returns.
            dt.Tables("products").Rows(0)("productFPD") = IIf(Common.AgeProofType(AgeProof) = True, txtPODAnnualPremium.Text, txtPODAnnualPremium.Text)

            ' basic and rider SA/Premium have been discussed for HSFutureSecure


        Else
            Dim row As DataRow
            row = dt.Tables("products").NewRow()
            ' Application_Id is fixed at 0 and products_Id links this row to the rider and
            ' decision rows added below.
            row("Application_Id") = 0
            row("products_Id") = ProductID
            'Product Element
            row("productCode") = strProductCode
            row("productName") = StrProductName
            row("basePlanSumAssured") = cmbPODAnnualLimit.Text
            row("basePremium") = txtPODAnnualPremium.Text
            row("totalPremiumWOXRT") = txtPODAnnualPremium.Text
            row("totalPremiumXRT") = txtPODAnnualPremium.Text
            row("modeOfPayment") = cmbPODPaymentMode.Text  ' frequency
            row("modeOfPaymentFPD") = PayModeFPD
            row("totalFirstPremiumWOXRT") = txtPODAnnualPremium.Text
            row("totalFirstPremiumXRT") = txtPODAnnualPremium.Text
            row("collectedProductFPD") = TotalFPD
            row("comboSeqNo") = ComboSeqNo
            row("productTerm") = txtPODTerm.Text
            row("productMaturityAge") = Age + Integer.Parse(txtPODTerm.Text)
            row("productVestingAge") = cmbVestingAge.Text
            row("productFPD") = IIf(Common.AgeProofType(AgeProof) = True, txtPODAnnualPremium.Text, txtPODAnnualPremium.Text)
            ' The remaining product columns are set to empty strings so the new row carries a
            ' value for each of them.
            row("NSAPAllowed") = ""
            row("productCategory") = ""
            row("productType") = ""
            row("productSubType") = ""
            row("totalRiderPremium") = ""
            row("accidentBenefitRidersSA") = ""
            row("medicalRequirementsList") = ""
            row("totalPremium") = ""
            row("frequency") = ""
            row("annualPremium") = ""
            row("annualPremiumEquivalent") = ""
            row("multiplyingFactor") = ""
            row("productAmountRequired") = ""
            row("singlePremium") = ""
            row("modeOfPaymentFrequency") = ""
            row("productRatingFactor") = ""
            row("sustainabilityFactor") = ""
            row("sustainabilitySumAssured") = ""
            row("applicationNumber") = ""
            dt.Tables("products").Rows.Add(row)
            dt.Tables("products").AcceptChanges()

            ' Rider
            row = dt.Tables("riders").NewRow()
            ' One rider row with empty fields is appended per call, linked to the product through
            ' products_Id.
            row("products_Id") = ProductID
            row("riderCode") = ""
            row("riderName") = ""
            row("riderSumAssured") = ""
            row("riderPremium") = ""
            row("riderTerm") = ""
            row("riderMaturityAge") = ""
            row("riderVestingAge") = ""
            dt.Tables("riders").Rows.Add(row)
            dt.Tables("riders").AcceptChanges()

            ' A placeholder rule decision row with empty fields is appended for the same
            ' ProductID.
            row = dt.Tables("ruleDecisions").NewRow
            row("products_Id") = ProductID
            row("ruleName") = ""
            row("decision") = ""
            row("comment") = ""
            row("requirement") = ""
            dt.Tables("ruleDecisions").Rows.Add(row)
            dt.Tables("ruleDecisions").AcceptChanges()
            ' Product Rules and Decisions
            row = dt.Tables("finalProductDecision").NewRow()
            ' A placeholder final decision row is appended in the same way, giving each appended
            ' product one row in every related table.
            row("products_Id") = ProductID
            row("ruleName") = ""
            row("decision") = ""
            row("comment") = ""
            row("requirement") = ""
            dt.Tables("finalProductDecision").Rows.Add(row)
            dt.Tables("finalProductDecision").AcceptChanges()


        End If

        ' Accepts the products changes for both branches, which covers the ProductID 0 path that
        ' does not accept them itself.
        dt.Tables("products").AcceptChanges()
    End Sub

End Class
