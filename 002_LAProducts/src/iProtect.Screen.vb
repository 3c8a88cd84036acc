' Drives the iProtect product screen: the load handler sets age, term and sum-assured limits,
' fills the dropdowns and puts in default values, and the change handlers then re-run the premium
' calculation and the upfront allocation. CalcModalPremium copies the screen inputs into EbiTrad,
' gets the premium and tax figures through getPremium into ebiOutputiProtect, and stores them both
' in text boxes and in premium fields. WriteApplicantData and WriteProductData later copy those
' fields into the "applicant" and "products" tables, so they reflect whatever the last calculation
' left behind. LoadComplete and LoadEXE gate the recalculation, and objParameterToRead is created
' for each load or calculation and cleared again at its end.
Imports LAEngine.LAUtility

Partial Public Class iProtect
    Inherits Product





    Private Sub HomeProtect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Recalculating handlers and CalcModalPremium return early while this is False, so the
        ' selection changes made below during setup do not start premium work.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        If blnSetData = True Then
            UpdateLASection()
        End If
        objParameterToRead = New EBIParameters

        ' Entry age, sum assured, premium, maturity-age and term limits are set here on the
        ' instance, where validation code can read them.
        iMinAge = 20
        iMaxAge = 55

        cmbSalesChannel.Items.Clear()
        ' The sales channel list depends on B_OBTERO_SaleChannel: one set of channels when it is
        ' False and another when it is True.
        If B_OBTERO_SaleChannel = False Then
            Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA and Brokers"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If

        iMinSA = 1000000
        iMinAnnualPremium = 2400

        iMinMaturityAge = 30
        iMaxMaturityAge = 70
        iMaxTerm = 30
        iMinTerm = 10

        Me.PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)

        Me.PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)

        Me.PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)

        Me.PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)

        Me.PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        cmbTobbacoUsage.SelectedIndex = 0
        cmbPODECSCity.SelectedIndex = 0
        cmbPayOption.SelectedIndex = 0

        ' The minimum sum assured becomes the starting value, written as text "1000000" through
        ' implicit conversion.
        txtPODSumAssured.Text = iMinSA
        txtPODSumAssured.ReadOnly = False

        txtModalPremium.Text = "8001"
        txtAnnualPremium.Text = txtModalPremium.Text

        cmbPremFreq.SelectedIndex = 0
        ' PopulateTerm rebuilds the term list from the pay option just selected above, so the pay
        ' option must be set first.
        PopulateTerm()

        cmbPODTermofIllustration.SelectedIndex = 0
        cmbCoverageOption.SelectedIndex = 0

        If cmbPODTermofIllustration.Items.Count > 0 Then
            cmbPremFreq.SelectedIndex = 0
        End If

        ' This assumes the day list holds 1 to 31 in order, so the 15th of the month selects index
        ' 14; the month combo is indexed the same way.
        cmbPODPCDay.SelectedIndex = DatePart("d", Now) - 1
        cmbPODPCMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1

        ' From month 4 onward only the current year is offered; in months 1 to 3 the previous year
        ' is added after it, so a start date can fall in the prior year, while index 0 still picks
        ' the current one.
        If DatePart("m", Now) >= 4 Then
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
            cmbPODPCYear.SelectedIndex = 0
        Else
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now) - 1)
            cmbPODPCYear.SelectedIndex = 0
        End If

        cmbSalesChannel.SelectedIndex = 0
        txtADB.Text = "0"

        CalcModalPremium()
        AllocateUpfrontValues()
        LoadComplete = True
        objParameterToRead = Nothing
    End Sub


    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPCYear.SelectedIndexChanged, cmbPODPCMonth.SelectedIndexChanged, cmbPODPCDay.SelectedIndexChanged
        ' The date check runs on every change, but the upfront amounts are refreshed only after
        ' loading finishes and when LoadEXE is set.
        AgeorPCDChange()
        If LoadComplete = True And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub


    Public Overrides Sub AgeorPCDChange()
        ' The check needs all three parts chosen; while any combo has no selection (index -1)
        ' nothing is checked.
        If cmbPODPCMonth.SelectedIndex <> -1 And cmbPODPCDay.SelectedIndex <> -1 And cmbPODPCYear.SelectedIndex <> -1 Then
            ' Month and year text are parsed as integers, so their items must be numeric; for
            ' example, day 31 with month 4 gives DaysInMonth 30 < 31, so the message shows and
            ' focus goes back to the day combo.
            If Date.DaysInMonth(Integer.Parse(cmbPODPCYear.Text), Integer.Parse(cmbPODPCMonth.Text)) < Integer.Parse(cmbPODPCDay.Text) Then
                MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
                Me.cmbPODPCDay.Focus()
                Exit Sub
            End If
        End If
    End Sub


    Public Overrides Sub PopulateTerm()
        Dim iMaxPPT As Integer

        ' Only "Regular Pay" sets a maximum; with it the loop below adds 10, 15, 20, 25 and 30.
        If cmbPayOption.Text = "Regular Pay" Then
            iMaxPPT = 30
        End If

        Me.cmbPODTermofIllustration.Items.Clear()
        For iTerm As Integer = 10 To iMaxPPT Step 5
            cmbPODTermofIllustration.Items.Add(iTerm)
        Next
        Me.cmbPODTermofIllustration.SelectedIndex = 0
    End Sub


    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated
        If LoadComplete = False Or LoadEXE = False Then
            Exit Sub
        Else
            If String.Equals(txtPODSumAssured.Text, String.Empty) Then
                txtPODSumAssured.Text = 0
            End If
            ' Labels, premium, upfront allocation and validation are redone in this order, so
            ' validation sees the new premium.
            SetLabels()
            CalcModalPremium()
            AllocateUpfrontValues()
            ValidateInputData()
        End If
    End Sub


    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSumAssured.KeyPress
        Dim unicode As Integer = Asc(e.KeyChar)
        ' When onlynumber returns True, Handled is set and the keystroke never reaches the box.
        e.Handled = onlynumber(unicode)
    End Sub


    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        ' The popup counter is reset before each report generation, and the report file is given
        ' as a path relative to the QPE folder.
        popUpCount = 0
        Me.QPE(objFrmProduct, "QPE\QPE_iProtect.rpt")
    End Sub


    Private Sub CashBak_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' The parameter object is released when the screen is disposed, as at the end of loading
        ' and calculating.
        objParameterToRead = Nothing
    End Sub

    Private Sub cmbPODTermofIllustration_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODTermofIllustration.SelectedIndexChanged

        ' Validation and the premium run on every term change, and CalcModalPremium itself returns
        ' early before loading finishes; the upfront allocation is gated here as well.
        ValidateInputData()
        CalcModalPremium()

        If LoadComplete = True And LoadEXE = True Then
            AllocateUpfrontValues()
        End If
    End Sub

    Private Sub txtPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.Validated
        ' The pay mode is pushed to the owning product form only when the delete button is hidden.
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If

    End Sub

    ''' <summary>
    ''' The frequency list is the screen's own (Yearly only), so it is kept; the selection is mapped
    ''' onto the base product's mode through SetPayModeIndex.
    ''' </summary>
    Public Sub UpdateMode()
        Dim iIndex As Short = cmbPremFreq.SelectedIndex
        cmbPremFreq.SelectedIndex = SetPayModeIndex(iIndex)
    End Sub

    ''' <summary>
    ''' Handles premium cal.
    ''' </summary>
    ''' <remarks></remarks>
    Private Function CalcModalPremium() As Boolean

        ' On this early exit the function returns its default False; True is returned only after a
        ' full calculation.
        If LoadComplete = False Or LoadEXE = False Then
            Exit Function
        End If

        Dim intBackDatedMonth As Integer
        Dim strPremCess As String

        ' The premium fields are zeroed first, so a failed or partial run does not leave earlier
        ' figures behind.
        dBasePremium = 0
        dBase_PremAmt = 0
        dAnnualPremium = 0

        iAge = CInt(Age)

        objParameterToRead = New EBIParameters

        If cmbPayOption.SelectedIndex = 0 Then

            strPremCess = "S"
        Else
            strPremCess = "R"
        End If

        EbiTrad.ServiceTaxNotApplicable = NoServiceTax
        EbiTrad.salesChannel = cmbSalesChannel.Text
        EbiTrad.Term = Convert.ToInt32(cmbPODTermofIllustration.Text)
        EbiTrad.ADBRSumAssured = Convert.ToDouble(txtADB.Text)
        EbiTrad.PremiumPaymentFrequencyDesc = cmbPremFreq.Text


        EbiTrad.Gender = Gender
        EbiTrad.Age = Age
        EbiTrad.IsStaff = Staff
        EbiTrad.DeathBenefit = Convert.ToDouble(txtPODSumAssured.Text)

        ' Tobacco is 1 when the tobacco text contains "YES" in any case, and 0 otherwise.
        EbiTrad.Tobacco = IIf(cmbTobbacoUsage.Text.ToUpper.Contains("YES"), 1, 0)

        ' getPremium fills ebiOutputiProtect and returns the instalment premium; the annual
        ' premium and the taxes are read from the output below.
        dBase_PremAmt = getPremium(EbiTrad, ebiOutputiProtect)

        ' The multiplier counts the instalments taken as first premium: two for Monthly-ECS or
        ' Direct Debit and one for annual, half-yearly and credit-card modes, while an unmatched
        ' text keeps its earlier value.
        If cmbPremFreq.Text = "Annual" Or cmbPremFreq.Text = "Yearly" Then
            totalFirstPremiumMultiplier = 1
        ElseIf cmbPremFreq.Text = "Half-Yearly" Then
            totalFirstPremiumMultiplier = 1
        ElseIf cmbPremFreq.Text = "Monthly-Credit Card" Or cmbPremFreq.Text.ToUpper.Contains("CC") Or cmbPremFreq.Text.ToUpper.Contains("CREDIT") Then
            totalFirstPremiumMultiplier = 1
        ElseIf cmbPremFreq.Text = "Monthly-ECS" Or cmbPremFreq.Text = "Monthly-Direct Debit" Then
            totalFirstPremiumMultiplier = 2
        Else
        End If

        dAnnualPremium = ebiOutputiProtect.AnnualPremium

        ' A hidden frequency combo always counts as a single instalment.
        If cmbPremFreq.Visible = False Then
            totalFirstPremiumMultiplier = 1
        End If

        intBackDatedMonth = BackDatedMonth(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text) ' date
        dNSAPCharges = 0


        ' With no service tax, every tax field and both tax boxes are zeroed; otherwise the annual
        ' taxes and the per-instalment (_US) taxes come from the output.
        If NoServiceTax = True Then
            dServiceTax = 0
            dEduCess = 0
            dServiceTaxOnMP = 0
            dEduCessOnMP = 0
            txtServiceTax.Text = 0
            txtEduCess.Text = 0
        Else
            dServiceTax = ebiOutputiProtect.ServiceTax
            dEduCess = ebiOutputiProtect.EducationCess
            dServiceTaxOnMP = ebiOutputiProtect.ServiceTax_US
            dEduCessOnMP = ebiOutputiProtect.EducationCess_US

            ' Math.Round uses banker's rounding by default, so a tax of 1200.5 shows as 1200.
            txtServiceTax.Text = Math.Round(dServiceTaxOnMP)
            txtEduCess.Text = Math.Round(dEduCessOnMP)
        End If

        txtPremInst.Text = Math.Round(dBase_PremAmt)

        dTotalPremiumWOXRT = dAnnualPremium + dServiceTax + dEduCess

        dTotalFirstPremXRT = dAnnualPremium + dNSAPCharges + dServiceTax + dEduCess

        ' For a non-standard age proof NSAP charges are included, but they were set to 0 above;
        ' for example, base 8001 plus tax 1200.15 plus cess 36 with multiplier 1 shows 9237.
        If AgeProofType(AgeProof) Then
            txtTotFirstPrem.Text = Math.Round(totalFirstPremiumMultiplier * (dBase_PremAmt + dNSAPCharges + dServiceTaxOnMP + dEduCessOnMP))
        Else
            txtTotFirstPrem.Text = Math.Round(totalFirstPremiumMultiplier * (dBase_PremAmt + dServiceTaxOnMP + dEduCessOnMP))
        End If

        txtStEduCess.Text = Math.Round(dServiceTaxOnMP + dEduCessOnMP)
        ' These rounded copies keep the annual tax total and the instalment premium for later use.
        dSTEduCessArrear = Math.Round(dServiceTax + dEduCess)
        dPremInst = Math.Round(dBase_PremAmt)

        CalcModalPremium = True

        objParameterToRead = Nothing

    End Function


    Public Overrides Sub WriteApplicantData(ByRef dt As System.Data.DataSet)
        ' Row 0 of each table must already exist; these methods overwrite fields and never add
        ' applicant rows.
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo

        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(CStr(IncomeProof)).ToString
        ' Proof flags are written as the strings "true" or "false", false only for the exact text
        ' "Not Submitted".
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0).Item("addressProofCode") = FindProofCode(CStr(AddressPhotoProof)).ToString
        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0).Item("identityProofCode") = FindProofCode(CStr(IdentityProof)).ToString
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

        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString.ToLower

        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus
        dt.Tables("applicant").Rows(0).Item("ageProofType") = IIf(AgeProofType(CStr(AgeProof)), "Non Standard", "Standard")

        ' Additional document required for PAN number / Form 60
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"

        End If

        ' AcceptChanges marks the edited rows as unchanged, so later change tracking starts from
        ' these values.
        dt.Tables("applicant").AcceptChanges()

    End Sub

    Public Overrides Sub WriteProductData(ByRef dt As System.Data.DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        Dim dtDefaultRow As DataRow
        Dim iTemp As Integer = 0

        ' ProductID 0 overwrites the first products row, while any other ID appends a new row
        ' carrying that ID.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = cmbPODTermofIllustration.Text

            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0).Item("basePremium") = dBase_PremAmt
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = dTotalPremiumWOXRT
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = dTotalPremiumXRT

            dt.Tables("products").Rows(0).Item("modeOfPayment") = cmbPremFreq.Text 'empty(not submitted)
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD


            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = txtTotFirstPrem.Text
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = txtTotFirstPrem.Text


            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD ' amount comes from LA after adding servie tax and edu cess
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo

            ' For a term of "LT" the number in txtADB is used as the term; otherwise the term text
            ' is parsed, so a term of 20 at age 30 gives maturity and vesting age 50.
            If cmbPODTermofIllustration.Text = "LT" Then
                iTemp = Integer.Parse(txtADB.Text)
            Else
                iTemp = Integer.Parse(cmbPODTermofIllustration.Text)
            End If

            dt.Tables("products").Rows(0).Item("productTerm") = iTemp
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + iTemp
            dt.Tables("products").Rows(0).Item("productVestingAge") = Age + iTemp

            dt.Tables("products").Rows(0).Item("modalPremium") = dFinalPremium ' DBL_MOP_AMT
            ' productFPD uses the XRT first premium for non-standard age proof and the WOXRT one
            ' otherwise.
            dt.Tables("products").Rows(0).Item("productFPD") = IIf(AgeProofType(CStr(AgeProof)), dTotalFirstPremXRT, dTotalFirstPremWOXRT)

        Else
            dtDefaultRow = (dt.Tables("products").NewRow)

            dtDefaultRow.Item("Application_Id") = 0
            dtDefaultRow.Item("products_Id") = ProductID
            dtDefaultRow.Item("productCode") = strProductCode
            dtDefaultRow.Item("productName") = StrProductName
            ' Appended rows get a "Y" suffix, such as "20Y", keep productTerm as the raw term
            ' text, and get an empty vesting age.
            dtDefaultRow.Item("productSubName") = cmbPODTermofIllustration.Text & "Y"
            dtDefaultRow.Item("basePlanSumAssured") = txtPODSumAssured.Text
            dtDefaultRow.Item("basePremium") = dBase_PremAmt
            dtDefaultRow.Item("totalPremiumWOXRT") = dTotalPremiumWOXRT
            dtDefaultRow.Item("totalPremiumXRT") = dTotalPremiumXRT
            dtDefaultRow.Item("modeOfPayment") = cmbPremFreq.Text 'empty(not submitted)
            dtDefaultRow.Item("modeOfPaymentFPD") = PayModeFPD
            dtDefaultRow.Item("totalFirstPremiumWOXRT") = txtTotFirstPrem.Text
            dtDefaultRow.Item("totalFirstPremiumXRT") = txtTotFirstPrem.Text
            dtDefaultRow.Item("collectedProductFPD") = TotalFPD
            dtDefaultRow.Item("comboSeqNo") = ComboSeqNo
            dtDefaultRow.Item("productTerm") = cmbPODTermofIllustration.Text
            If cmbPODTermofIllustration.Text = "LT" Then
                dtDefaultRow.Item("productMaturityAge") = Age + Integer.Parse(txtADB.Text)
            Else
                dtDefaultRow.Item("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
            End If

            dtDefaultRow.Item("productVestingAge") = ""
            dtDefaultRow.Item("modalPremium") = dFinalPremium
            dtDefaultRow.Item("productFPD") = IIf(AgeProofType(CStr(AgeProof)), dTotalFirstPremXRT, dTotalFirstPremWOXRT)

            ' The new row is added only after every field is set.
            dt.Tables("products").Rows.Add(dtDefaultRow)
        End If

        dt.Tables("products").AcceptChanges()

        dt.Tables("products").AcceptChanges()
    End Sub

End Class
