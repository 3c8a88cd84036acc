' Supplies the SmartKid Premier premium helpers, the button handler that validates input and
' produces the benefit illustration report, and the writers that copy applicant, product and rider
' values from the form into a DataSet. Top-up amounts and sums assured come from frmtopup_SKP
' under keys made of a field name plus the year number. WriteProductData fills the products table
' first and then the riders table. The flag blnIsFirstRiderDataFilled decides whether a rider
' reuses riders row 0 or gets a new row. The Load handler fills dropdowns, reads product limits
' from EBIParameters, sets defaults and, in Edit mode, reloads a saved application, and it sets
' LoadComplete True only at its end.
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Partial Public Class SmartKidPremier
    Inherits Product
#Region "--- ComboFund Code ---"


#End Region

#Region "Variables"
#End Region

#Region "--- Premium Related Code ---"

    ''' <summary>
    ''' Returns 0 whatever YearNo is passed, so callers get no IDDP amount for any year.
    ''' </summary>
    Private Function TheIDDPAmountForTheYear_SKP(ByVal YearNo As Int16) As Double
        Return 0
    End Function

    ''' <summary>
    ''' Like the IDDP helper, this yields 0 for every year.
    ''' </summary>
    Private Function TheIDDBAmountForTheYear_SKP(ByVal YearNo As Int16) As Double
        Return 0
    End Function
    ''' <summary>
    ''' Looks up the key "TopUpAmount" followed by the year, so YearNo 3 reads "TopUpAmount3". It
    ''' returns 0 when the top-up form is Nothing or the key gives Nothing. Double.Parse throws if
    ''' the stored text is not numeric.
    ''' </summary>
    Private Function TheTopUpAmount(ByVal YearNo As Integer) As Double

        If IsNothing(frmtopup_SKP) Then
            Return 0
        End If


        If Not IsNothing(frmtopup_SKP.GetDesiredData("TopUpAmount" & YearNo)) Then
            Return Double.Parse(frmtopup_SKP.GetDesiredData("TopUpAmount" & YearNo))
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Charges 2% of the modal premium for any Year of 1 or less and nothing from year 2 on. For
    ''' example, ModalPremium 25000 in year 1 gives 500, and in year 2 it gives 0.
    ''' </summary>
    Private Function GetPremiumAllocationCharges(ByVal strPreFreq As String, ByVal ModalPremium As Integer, ByVal Year As Integer) As Double

        If Year > 1 Then
            Return 0
        End If

        Return ModalPremium * 0.02

    End Function

    ''' <summary>
    ''' Same lookup pattern as TheTopUpAmount, using the key "TopUpSumAssured" plus the year; YearNo
    ''' 5 reads "TopUpSumAssured5".
    ''' </summary>
    Private Function TheTopUpSumAssured(ByVal YearNo As Integer) As Double

        If IsNothing(frmtopup_SKP) Then
            Return 0
        End If

        If Not IsNothing(frmtopup_SKP.GetDesiredData("TopUpSumAssured" & YearNo)) Then
            Return Double.Parse(frmtopup_SKP.GetDesiredData("TopUpSumAssured" & YearNo))
        End If

        Return 0

    End Function

    ''' <summary>
    ''' Nothing is generated unless ValidateInputData passes. When ShowPopUp returns True, focus
    ''' moves to the combo popup on the product form, and the EBI is not generated on that click.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGenerateEBI.Click

        Product.Combo = False

        If ValidateInputData() Then
            If ShowPopUp() Then
                objFrmProduct.ComboShowPopUpFocus()
            Else
                Cursor = Cursors.WaitCursor
                EBI_Generate()
                ' Copied after EBI_Generate, so RGFTranch_term gets the RGF term EbiInput holds
                ' once generation has run.
                RGFTranch_term = EbiInput.RGFTerm

                ' The report is built only when generation set bComplete. The second CReport
                ' argument passes whether the RGF checkbox is ticked.
                If bComplete = True Then
                    If chkFRDRGF.Checked = True Then
                        CReport("SKP", True)
                    Else
                        CReport("SKP", False)
                    End If
                End If
                Cursor = Cursors.Default
            End If
        End If
    End Sub

#End Region

#Region "--- Database Related Code ---"

    ''' <summary>
    ''' Overwrites row 0 of the Application and applicant tables, so both rows must already exist.
    ''' Boolean facts are stored as the strings "true" and "false". Age goes into both ageAtEntry
    ''' and currentAge.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = Me.AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Me.Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString()
        ' Only the exact text "Not Submitted" maps to "false"; any other proof text, including an
        ' empty one, maps to "true". The identity proof flag below follows the same rule.
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString()
        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0).Item("identityProofCode") = FindProofCode(IdentityProof).ToString()
        dt.Tables("applicant").Rows(0).Item("EBIProofProvided") = IIf(IsSignedBI, "true", "false")
        dt.Tables("applicant").Rows(0).Item("MICRCodeFromECSMandate") = Me.MicrCode
        dt.Tables("applicant").Rows(0).Item("pinCode") = Me.PinCode
        dt.Tables("applicant").Rows(0).Item("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
        dt.Tables("applicant").Rows(0).Item("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")
        dt.Tables("applicant").Rows(0).Item("gender") = Gender
        dt.Tables("applicant").Rows(0).Item("firstName") = FirstName
        dt.Tables("applicant").Rows(0).Item("lastName") = LastName
        dt.Tables("applicant").Rows(0).Item("dateOfBirth") = Me.DateOfBirth
        dt.Tables("applicant").Rows(0).Item("currentAge") = Me.Age
        dt.Tables("applicant").Rows(0).Item("Staff") = Me.Staff.ToString().ToLower()
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = Me.MaritalStatus


        ' PAN takes precedence over Form 60/61, which takes precedence over the NRI declaration.
        ' If none of the three flags is set, additionalDocumentRequired keeps whatever value the
        ' row already had.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If


        ' Only the applicant table's changes are accepted here. The edit to the Application row is
        ' left pending.
        dt.Tables("applicant").AcceptChanges()

    End Sub

    ''' <summary>
    ''' With ProductID 0, the method overwrites the existing products row 0. Any other ProductID
    ''' appends a new row tagged with that ID and Application_Id 0. productMaturityAge is Age plus
    ''' the illustration term, e.g. Age 35 with term 20 gives 55. Integer.Parse throws if the term
    ''' combo text is not a whole number.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        If ProductID = 0 Then
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = "SmartKid Premier"
            dt.Tables("products").Rows(0).Item("productSubName") = ""
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0).Item("basePremium") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = txtPODModalPremium.Text

            dt.Tables("products").Rows(0).Item("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = Me.PayModeFPD
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = txtPODTotalFirstPremium.Text
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = txtPODTotalFirstPremium.Text
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = Me.TotalFPD

            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0).Item("singlePremium") = ""
            dt.Tables("products").Rows(0).Item("productTerm") = cmbTerm.Text
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Integer.Parse(cmbPODTermOfIllustration.Text)
            dt.Tables("products").Rows(0).Item("productVestingAge") = ""
            dt.Tables("products").Rows(0).Item("modalPremium") = txtPODModalPremium.Text
            ' Both IIf branches give the modal premium text, so productFPD equals
            ' txtPODModalPremium.Text whatever AgeProofType returns.
            dt.Tables("products").Rows(0).Item("productFPD") = IIf(Common.AgeProofType(AgeProof) = True, txtPODModalPremium.Text, txtPODModalPremium.Text)
        Else
            ' The ProductID stored here is the same value written as products_Id on each rider row
            ' below, which links the riders to this product.
            Dim drow As DataRow = dt.Tables("products").NewRow()
            drow.Item("Application_Id") = 0
            drow.Item("products_Id") = ProductID
            drow.Item("productCode") = strProductCode
            drow.Item("productName") = "SmartKid Premier"
            drow.Item("productSubName") = ""
            drow.Item("basePlanSumAssured") = txtPODSumAssured.Text
            drow.Item("basePremium") = txtPODModalPremium.Text
            drow.Item("totalPremiumWOXRT") = txtPODModalPremium.Text
            drow.Item("totalPremiumXRT") = txtPODModalPremium.Text
            drow.Item("modeOfPayment") = cmbPODPaymentMode.Text
            drow.Item("modeOfPaymentFPD") = Me.PayModeFPD
            drow.Item("totalFirstPremiumWOXRT") = txtPODTotalFirstPremium.Text
            drow.Item("totalFirstPremiumXRT") = txtPODTotalFirstPremium.Text
            drow.Item("collectedProductFPD") = Me.TotalFPD
            drow.Item("singlePremium") = ""
            drow.Item("comboSeqNo") = ComboSeqNo
            drow.Item("productTerm") = cmbTerm.Text
            drow.Item("productMaturityAge") = Age + Integer.Parse(cmbPODTermOfIllustration.Text)
            drow.Item("productVestingAge") = ""
            drow.Item("modalPremium") = txtPODModalPremium.Text
            drow.Item("productFPD") = IIf(Common.AgeProofType(AgeProof) = True, txtPODModalPremium.Text, txtPODModalPremium.Text)

            dt.Tables("products").Rows.Add(drow)
        End If

        dt.Tables("products").AcceptChanges()

#Region "--- RIDER DETAILS ---"
        ' Riders are written in the order ADBR, IBR, WOPCI. While blnIsFirstRiderDataFilled is
        ' False, the first checked rider fills the existing riders row 0 and sets the flag. Each
        ' later rider appends a new row. Nothing in this method resets the flag, so once it is
        ' True, every later rider is appended.
        If chkFRDRider1.Checked = True Then
            If blnIsFirstRiderDataFilled = False Then
                dt.Tables("riders").Rows(0).Item("products_Id") = ProductID
                dt.Tables("riders").Rows(0).Item("riderCode") = "ADBR"
                dt.Tables("riders").Rows(0).Item("riderName") = chkFRDRider1.Text 'Rider Name
                dt.Tables("riders").Rows(0).Item("riderSumAssured") = txtFRDRiderSA1.Text
                dt.Tables("riders").Rows(0).Item("riderTerm") = txtFRDRiderTerm1.Text
                dt.Tables("riders").Rows(0).Item("riderMaturityAge") = Age + Integer.Parse(Me.cmbPODTermOfIllustration.Text)
                dt.Tables("riders").Rows(0).Item("riderVestingAge") = Age + Integer.Parse(Me.cmbPODTermOfIllustration.Text)
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                Dim drow As DataRow = dt.Tables("riders").NewRow()
                drow.Item("products_Id") = ProductID
                drow.Item("riderCode") = "ADBR"
                drow.Item("riderName") = chkFRDRider1.Text 'Rider Name
                drow.Item("riderSumAssured") = txtFRDRiderSA1.Text
                drow.Item("riderTerm") = txtFRDRiderTerm1.Text
                drow.Item("riderMaturityAge") = Age + Integer.Parse(Me.cmbPODTermOfIllustration.Text)
                drow.Item("riderVestingAge") = Age + Integer.Parse(Me.cmbPODTermOfIllustration.Text)
                dt.Tables("riders").Rows.Add(drow)
                dt.Tables("riders").AcceptChanges()
            End If
        End If
        ' IBR follows the ADBR pattern. Its maturity and vesting ages are both Age plus the
        ' illustration term.
        If chkFRDRider2.Checked = True Then
            If blnIsFirstRiderDataFilled = False Then
                dt.Tables("riders").Rows(0).Item("products_Id") = ProductID
                dt.Tables("riders").Rows(0).Item("riderCode") = "IBR"
                dt.Tables("riders").Rows(0).Item("riderName") = chkFRDRider2.Text 'Rider Name
                dt.Tables("riders").Rows(0).Item("riderSumAssured") = txtFRDRiderSA2.Text
                dt.Tables("riders").Rows(0).Item("riderTerm") = txtFRDRiderTerm2.Text
                dt.Tables("riders").Rows(0).Item("riderMaturityAge") = Age + Integer.Parse(Me.cmbPODTermOfIllustration.Text)
                dt.Tables("riders").Rows(0).Item("riderVestingAge") = Age + Integer.Parse(Me.cmbPODTermOfIllustration.Text)
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                Dim drow As DataRow = dt.Tables("riders").NewRow()
                drow.Item("products_Id") = ProductID
                drow.Item("riderCode") = "IBR"
                drow.Item("riderName") = chkFRDRider2.Text 'Rider Name
                drow.Item("riderSumAssured") = txtFRDRiderSA2.Text
                drow.Item("riderTerm") = txtFRDRiderTerm2.Text
                drow.Item("riderMaturityAge") = Age + Integer.Parse(Me.cmbPODTermOfIllustration.Text)
                drow.Item("riderVestingAge") = Age + Integer.Parse(Me.cmbPODTermOfIllustration.Text)
                dt.Tables("riders").Rows.Add(drow)
                dt.Tables("riders").AcceptChanges()
            End If
        End If
        ' WOPCI stores a fixed rider name rather than the checkbox text. Its sum assured, maturity
        ' age and vesting age are all written as 0, and only its term comes from the form.
        If chkFRDRider3.Checked = True Then
            If blnIsFirstRiderDataFilled = False Then
                dt.Tables("riders").Rows(0).Item("products_Id") = ProductID
                dt.Tables("riders").Rows(0).Item("riderCode") = "WOPCI"
                dt.Tables("riders").Rows(0).Item("riderName") = "WAIVER OF PREMIUM ON CRITICAL ILLNESS RIDER" 'Rider Name
                dt.Tables("riders").Rows(0).Item("riderSumAssured") = 0
                dt.Tables("riders").Rows(0).Item("riderTerm") = txtFRDRiderTerm3.Text
                dt.Tables("riders").Rows(0).Item("riderMaturityAge") = 0
                dt.Tables("riders").Rows(0).Item("riderVestingAge") = 0
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                Dim drow As DataRow = dt.Tables("riders").NewRow()
                drow.Item("products_Id") = ProductID
                drow.Item("riderCode") = "WOPCI"
                drow.Item("riderName") = "WAIVER OF PREMIUM ON CRITICAL ILLNESS RIDER" 'Rider Name
                drow.Item("riderSumAssured") = 0
                drow.Item("riderTerm") = txtFRDRiderTerm3.Text
                drow.Item("riderMaturityAge") = 0
                drow.Item("riderVestingAge") = 0
                dt.Tables("riders").Rows.Add(drow)
                dt.Tables("riders").AcceptChanges()
            End If
        End If

#End Region

        ' Accepted again so that the products table is marked unchanged once the rider rows are
        ' written.
        dt.Tables("products").AcceptChanges()
    End Sub

#End Region

    ''' <summary>
    ''' Runs once when the form loads. It sets LoadComplete False first, so handlers can tell that
    ''' defaults are still being applied.
    ''' </summary>
    Private Sub LifeStageWealth_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim iCount As Integer

        LoadComplete = False

        ' Resetting flgRGF here keeps the RGF checkbox, label and tranche combo hidden later in
        ' this handler.
        Common.flgRGF = False
        Me.cmbSalesChannel.Items.Clear()

        ' The sales channel list offered depends on Common.B_OBTERO_SaleChannel, and index 0 of
        ' the chosen list is selected near the end of the handler.
        If Common.B_OBTERO_SaleChannel = False Then
            Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA Broker & Others"})
        Else
            Me.cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Obritia Capital"})
        End If

        btnDelete.Visible = blnShowDeleteButton

        If Common.blnSetData = True Then
            UpdateLASection()
        End If

        objParameterToRead = New EBIParameters()

        Me.cmbSpouseYear.Items.Clear()
        ' The year list runs downward from the current year to 100 years earlier, so index 0 is
        ' this year and index 25 is 25 years ago.
        For iCount = Date.Today.Year To Date.Today.Year - 100 Step -1
            Me.cmbSpouseYear.Items.Add(iCount)
        Next

        'Default the Dates
        Me.cmbSpouseDay.SelectedIndex = 11
        Me.cmbSpouseMonth.SelectedIndex = 4
        Me.cmbSpouseYear.SelectedIndex = 25

        Me.txtSpouseName.Enabled = False
        Me.cmbPDGender.Enabled = False
        Me.cmbSpouseDay.Enabled = False
        Me.cmbSpouseMonth.Enabled = False
        Me.cmbSpouseYear.Enabled = False
        Me.cmbPDAgeProof.Enabled = False
        Me.cmbPDAgeProof.SelectedIndex = 0
        Me.txtSpousAge.Enabled = False

        ' The date text is built in month/day/year order and parsed with InvariantCulture, which
        ' reads it as MM/dd/yyyy. A spouse age is therefore derived even though every spouse field
        ' starts disabled.
        Me.txtSpousAge.Text = Common.ageCalculation_IA(DateTime.Parse(cmbSpouseMonth.Text & "/" & cmbSpouseDay.Text & "/" & cmbSpouseYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString()


        ' Each limit is read from EBIParameters by its key at index 0. objParameterToRead is
        ' released once these reads are done.
        intMinChildAge = objParameterToRead.getValueForSArray("SKP_MinChildAge", 0)
        intMaxChildAge = objParameterToRead.getValueForSArray("SKP_MaxChildAge", 0)
        intMinAge = objParameterToRead.getValueForSArray("SKP_MinApplicantAge", 0)
        intSingleMaxAge = objParameterToRead.getValueForSArray("SKP_MaxSingleApplicantAge", 0)
        intJointMaxAge = objParameterToRead.getValueForSArray("SKP_MaxJointApplicantAge", 0)

        ' The term limits are fixed at 5 to 30 here, not read from the parameters.
        intMinTerm = 5
        intMaxTerm = 30
        intMinRiderEntryAge = objParameterToRead.getValueForSArray("SKP_MinRiderEntryAge", 0)
        intMaxRiderEntryAge = objParameterToRead.getValueForSArray("SKP_MaxRiderEntryAge", 0)
        intMinRiderSA = objParameterToRead.getValueForSArray("SKP_MinRiderSA", 0)
        intMaxRiderSA = objParameterToRead.getValueForSArray("SKP_MaxRiderSA", 0)
        intRiderExitAge = objParameterToRead.getValueForSArray("SKP_RiderExitAge", 0)
        ' The minimum sum assured is the larger of 10 times the annual premium and half the
        ' illustration term times the annual premium. With a premium of 24000 and term 25, 240000
        ' is less than 300000, so 300000 is used. This runs before the illustration term is set
        ' later in the handler, so it uses the controls' current text. The right side parses the
        ' premium as Integer, so decimal text throws.
        If Convert.ToString(Double.Parse(txtPODAnnualPremium.Text)) * 10 > 0.5 * Integer.Parse(cmbPODTermOfIllustration.Text) * Integer.Parse(txtPODAnnualPremium.Text) Then
            intMinSA = Convert.ToString(Double.Parse(txtPODAnnualPremium.Text)) * 10
        Else
            intMinSA = 0.5 * Integer.Parse(cmbPODTermOfIllustration.Text) * Integer.Parse(txtPODAnnualPremium.Text)
        End If
        intMinAP = objParameterToRead.getValueForSArray("SKP_MinAP", 0)
        intMaxAP = 100000
        intMinMaturityAge = objParameterToRead.getValueForSArray("SKP_MinMatAge", 0)
        intMaxMaturityAge = objParameterToRead.getValueForSArray("SKP_MaxMatAge", 0)
        intChildMinExitAge = 18

        PopulatePayModeRP(cmbPODPaymentMode, Product.DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = 0
        PopulatePayModeRP(cmbLAPayModeFPD, Product.DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, Product.DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, Product.DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, Product.DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, Product.DropDownName.IdentityProof, True)

        ' The sum assured and premium fields start at the computed minimum sum assured and the
        ' minimum annual premium.
        txtPODSumAssured.Text = intMinSA.ToString()
        txtPODModalPremium.Text = intMinAP.ToString()
        objParameterToRead = Nothing

        Dim intPT As Integer
        ' Reads cmbTerm before its items are rebuilt below, so an empty term counts as 0. The
        ' child's maturity age is entry age plus term, e.g. 5 + 20 = 25, and an empty entry age is
        ' first set to 0.
        If cmbTerm.Text = "" Then
            intPT = 0
        Else
            intPT = Integer.Parse(cmbTerm.Text)
        End If

        If txtPODAgeofChildEntry.Text = "" Then
            txtPODAgeofChildEntry.Text = 0
        End If
        txtPODAgeofChildMaturity.Text = Convert.ToInt32(txtPODAgeofChildEntry.Text) + intPT

        ' This value is replaced a few lines later by the selected policy term.
        cmbPODTermOfIllustration.Text = 20

        ' flgRGF was cleared at the top of this handler, so all three RGF controls end up hidden.
        ' The top-up button follows Common.flgTopUp.
        Me.chkFRDRGF.Visible = Common.flgRGF
        Me.lblTranch.Visible = Common.flgRGF
        Me.cmbRGFTranch.Visible = Common.flgRGF
        Me.btntopup.Visible = Common.flgTopUp

        ' The rider sum-assured bounds are fixed values, not parameter reads.
        dblMinRiderCIRSA = 50000
        dblMaxRiderCIRSA = 1000000
        dblMinRiderADBRSA = 50000
        dblMaxRiderADBRSA = 2500000

        cmbPortfolio.SelectedIndex = 0
        If cmbPortfolio.Text = "Fixed" Then
            showFunds(True)
        Else
            showFunds(False)
        End If

        ' The term options are 10, 15, 20 and 25. Index 2 selects 20, and the illustration term is
        ' then made equal to that selection.
        cmbTerm.Items.Clear()
        cmbTerm.Items.Add(10)
        cmbTerm.Items.Add(15)
        cmbTerm.Items.Add(20)
        cmbTerm.Items.Add(25)

        cmbTerm.SelectedIndex = 2
        cmbRGFTranch.SelectedIndex = 0
        cmbPODTermOfIllustration.Text = cmbTerm.Text

        cmbSalesChannel.SelectedIndex = 0

        CmbPPo.SelectedIndex = 0

        ' The saved application is loaded only after all defaults are set, so its values replace
        ' the defaults. Tag.ToString throws if the product form has no Tag.
        If Me.objFrmProduct.Tag.ToString() = "Edit" Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If

        ' Set only after the defaults and any Edit-mode reload have finished.
        LoadComplete = True
        objParameterToRead = Nothing
    End Sub

    ''' <summary>
    ''' The city index is kept as the base product's ECS city only when the delete button is hidden
    ''' and the payment mode is "Monthly-ECS".
    ''' </summary>
    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' An empty premium is set to 0 so that UpDatePremiumAmount has numeric text to work with. The
    ''' chosen mode is stored as BaseProdPaymentMode under the same delete-button condition as the
    ''' ECS city.
    ''' </summary>
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            txtPODModalPremium.Text = 0
        End If
        UpDatePremiumAmount()

        If blnShowDeleteButton = False Then
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If
    End Sub

End Class
