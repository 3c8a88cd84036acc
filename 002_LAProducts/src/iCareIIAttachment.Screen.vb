' Screen logic for one product form: the load handler sets age, term and sum-assured limits, fills
' the dropdowns with defaults and the proposal-date combos, and edits to sum assured, term or date
' then run validation and CalcModalPremium again. CalcModalPremium calls getPremium and turns the
' instalment into annual premium, tax and first-premium figures, which it stores in shared fields
' and text boxes. WriteApplicantData and WriteProductData copy those fields and the applicant
' properties into the DataSet tables. The LoadComplete and LoadEXE flags gate the handlers, so
' control changes made during setup do not trigger premium work.
Imports iTextSharp.text
Imports EBIServices
Imports iTextSharp.text.pdf
Partial Public Class iCareIIAttachment
    Inherits Product

    'Premium Variables

    Private Sub HomeProtect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Kept False while defaults are assigned, so the change and Validated handlers that those
        ' assignments raise skip their premium and upfront work until load finishes.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        If blnSetData = True Then
            UpdateLASection()
        End If

        ' The parameter object lives only for the load and is released at the end of this handler;
        ' CalcModalPremium creates and releases its own.
        objParameterToRead = New EBIParameters
        iMinAge = 18
        iMaxAge = 60

        cmbSalesChannel.Items.Clear()
        ' The channel list depends on B_OBTERO_SaleChannel; index 0 is selected later, and its
        ' text is what getPremium receives.
        If Not B_OBTERO_SaleChannel Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA and Brokers"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If

        ' Product limits for this plan: sum assured from 300000, term 5 to 30, maturity age 23 to
        ' 65.
        iMinSA = 300000
        iMinAnnualPremium = 2400 'Changed for Modal Factor
        iMinMaturityAge = 23
        iMaxMaturityAge = 65
        iMaxTerm = 30
        iMinTerm = 5

        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        cmbPODECSCity.SelectedIndex = 0
        cmbPayOption.SelectedIndex = 0

        txtPODSumAssured.Text = 300000
        txtPODSumAssured.ReadOnly = False

        ' Placeholder premium shown before any calculation; the annual box starts equal to it.
        txtModalPremium.Text = 8001
        txtAnnualPremium.Text = txtModalPremium.Text

        cmbPremFreq.SelectedIndex = 0
        ' PopulateTerm reads cmbPayOption.Text, so it depends on the pay option selected above.
        PopulateTerm()
        cmbPODTermofIllustration.SelectedIndex = 0
        cmbCoverageOption.SelectedIndex = 0

        If cmbPODTermofIllustration.Items.Count > 0 Then
            cmbPremFreq.SelectedIndex = 0
        End If

        ' Combo indexes are zero-based, so day 15 selects index 14 and month 3 selects index 2.
        cmbPODPCDay.SelectedIndex = DatePart("d", Now) - 1
        cmbPODPCMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1


        ' From April on, only the current year is offered; from January to March, year Y-1 is
        ' added after year Y, and index 0 keeps year Y selected.
        If DatePart("m", Now) >= 4 Then


            cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
            cmbPODPCYear.SelectedIndex = 0
        Else
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
            cmbPODPCYear.Items.Add(DatePart("yyyy", Date.Now) - 1)
            cmbPODPCYear.SelectedIndex = 0
        End If
        cmbSalesChannel.SelectedIndex = 0
        txtADB.Text = 0
        CalcModalPremium()
        AllocateUpfrontValues()

        ' Index 1 makes CalcModalPremium use basis "R"; index 0 would give "S".
        cmbPayOption.SelectedIndex = 1

        LoadComplete = True
        objParameterToRead = Nothing

    End Sub

    ''' <summary>
    ''' Shared by all three proposal-date combos; upfront values are refreshed only after load and
    ''' when LoadEXE is set.
    ''' </summary>
    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPCYear.SelectedIndexChanged, cmbPODPCMonth.SelectedIndexChanged, cmbPODPCDay.SelectedIndexChanged
        AgeorPCDChange()
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub

    Public Overrides Sub AgeorPCDChange()
        ' Checks only once day, month and year are all chosen; the month text must parse as an
        ' integer. Day 31 with month 2 is below DaysInMonth, so the message is shown and focus
        ' returns to the day combo.
        If (cmbPODPCMonth.SelectedIndex <> -1 And cmbPODPCDay.SelectedIndex <> -1 And cmbPODPCYear.SelectedIndex <> -1) Then
            If System.DateTime.DaysInMonth(Int32.Parse(cmbPODPCYear.Text), Int32.Parse(cmbPODPCMonth.Text)) < Int32.Parse(cmbPODPCDay.Text) Then
                MessageBox.Show("The Date is not present on this month Please Select Another", strProductName)
                cmbPODPCDay.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Terms run in steps of 5: "Regular Pay" gives 5 to 30 (six entries), "One Pay" gives 5 and
    ''' 10. Any other text leaves iTermToSet at 0, so the list stays empty and setting SelectedIndex
    ''' to 0 raises an exception.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
        Dim iTermToSet As Integer
        Dim i As Integer
        If cmbPayOption.Text = "Regular Pay" Then
            iTermToSet = 30
        ElseIf cmbPayOption.Text = "One Pay" Then
            iTermToSet = 10
        End If
        cmbPODTermofIllustration.Items.Clear()
        For i = 5 To iTermToSet Step 5
            cmbPODTermofIllustration.Items.Add(i)
        Next i
        cmbPODTermofIllustration.SelectedIndex = 0
    End Sub


    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated
        Dim iAlreadyGreated As Short
        If (Not LoadComplete) Or LoadEXE = False Then
            Exit Sub
        End If

        If String.Equals(txtPODSumAssured.Text, String.Empty) Then
            txtPODSumAssured.Text = 0
        End If

        SetLabels()
        CalcModalPremium()
        AllocateUpfrontValues()
        ValidateInputData()
    End Sub

    ''' <summary>
    ''' The key is suppressed whenever onlynumber returns True for its character code.
    ''' </summary>
    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSumAssured.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub


    Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        ' The pop-up counter is reset before each quotation report is built from the given report
        ' file.
        popUpCount = 0
        Me.QPE(objFrmProduct, "QPE\QPE_ICAREII.rpt")

    End Sub
    Private Sub CashBak_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing
    End Sub


    Private Sub cmbPODTermofIllustration_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODTermofIllustration.SelectedIndexChanged
        ' Validation runs first, then the premium; upfront values are rebuilt only after load.
        ValidateInputData()
        CalcModalPremium()
        If LoadComplete And LoadEXE Then
            AllocateUpfrontValues()
        End If
    End Sub

    Private Sub txtPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.Validated
        ' The parent form updates the pay mode only when the delete button is hidden.
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    ''' <summary>
    ''' Returns True after a full recalculation; when gated by the load flags it exits early with
    ''' the default False and leaves every premium field as it was.
    ''' </summary>
    Private Function CalcModalPremium() As Boolean
        Dim strBasisofCalc As String
        If (Not LoadComplete) Or LoadEXE = False Then
            Exit Function
        End If

        dBasePremium = 0
        dBase_PremAmt = 0
        dAnnualPremium = 0
        iAge = Age
        objParameterToRead = New EBIParameters

        ' Pay option index 0 selects basis "S"; any other index, including none selected, selects
        ' "R".
        If cmbPayOption.SelectedIndex = 0 Then
            strBasisofCalc = "S"
        Else
            strBasisofCalc = "R"
        End If

        dBase_PremAmt = getPremium(cmbSalesChannel.Text, Convert.ToInt32(cmbPODTermofIllustration.Text), Convert.ToDouble(txtADB.Text), cmbPremFreq.Text, strBasisofCalc, _
                                                 Gender, Convert.ToDouble(txtPODSumAssured.Text), Staff, Age)

        ' Annual premium is the rounded instalment times instalments per year. Direct-debit
        ' monthly modes set the first-premium multiplier to 2, so the first payment covers two
        ' instalments. An unmatched frequency keeps the multiplier from the previous call.
        If cmbPremFreq.Text = "Annual" Or cmbPremFreq.Text = "Yearly" Then
            dAnnualPremium = Math.Round(dBase_PremAmt, 0)
            totalFirstPremiumMultiplier = 1
        ElseIf cmbPremFreq.Text = "Half-Yearly" Then
            dAnnualPremium = Math.Round(dBase_PremAmt, 0) * 2
            totalFirstPremiumMultiplier = 1
        ElseIf cmbPremFreq.Text = "Monthly-Credit Card" Or cmbPremFreq.Text.ToUpper.Contains("CC") Or cmbPremFreq.Text.ToUpper.Contains("CREDIT") Then
            dAnnualPremium = Math.Round(dBase_PremAmt, 0) * 12
            totalFirstPremiumMultiplier = 1
        ElseIf cmbPremFreq.Text = "Monthly-ECS" Or cmbPremFreq.Text = "Monthly-Direct Debit" Then
            dAnnualPremium = Math.Round(dBase_PremAmt, 0) * 12
            totalFirstPremiumMultiplier = 2
        Else
            dAnnualPremium = Math.Round(dBase_PremAmt, 0)
        End If
        ' A hidden frequency combo always forces a single-instalment first premium.
        If cmbPremFreq.Visible = False Then
            totalFirstPremiumMultiplier = 1
        End If

        Dim monthDiff As Integer = BackDatedMonth(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)

        dNSAPCharges = 0

        If NoServiceTax = True Then
            dServiceTax = 0
            dEduCess = 0
            dServiceTaxOnMP = 0
            dEduCessOnMP = 0
            txtServiceTax.Text = 0
            txtEduCess.Text = 0
        Else
            ' Annual and per-instalment tax are kept apart. For example, a Half-Yearly instalment
            ' of 5000.4 gives annual 10000, tax 1200 and cess 36, while per instalment the tax is
            ' 600.048 and the cess 18.00144, so the first premium is Round(5618.44944) = 5618.
            dServiceTax = Math.Round((dAnnualPremium + dNSAPCharges) * 0.12)
            dEduCess = Math.Round(0.03 * dServiceTax)
            dServiceTaxOnMP = (dBase_PremAmt + dNSAPCharges) * 0.12
            dEduCessOnMP = 0.03 * ((dBase_PremAmt + dNSAPCharges) * 0.12)
            txtServiceTax.Text = Math.Round(dServiceTaxOnMP)
            txtEduCess.Text = Math.Round(dEduCessOnMP)
        End If
        txtPremInst.Text = Math.Round(dBase_PremAmt)
        dTotalPremiumWOXRT = dAnnualPremium + dServiceTax + dEduCess
        dTotalFirstPremXRT = dAnnualPremium + dNSAPCharges + dServiceTax + dEduCess  'GST Changes

        ' The non-standard age-proof branch also adds dNSAPCharges, which is set to 0 above.
        If Common.AgeProofType(AgeProof) Then
            txtTotFirstPrem.Text = Math.Round(totalFirstPremiumMultiplier * (dBase_PremAmt + dNSAPCharges + dServiceTaxOnMP + dEduCessOnMP))
        Else
            txtTotFirstPrem.Text = Math.Round(totalFirstPremiumMultiplier * (dBase_PremAmt + dServiceTaxOnMP + dEduCessOnMP))
        End If

        txtStEduCess.Text = Math.Round(dServiceTaxOnMP + dEduCessOnMP)
        ' Arrear tax uses the annual-basis figures, not the per-instalment ones shown in the
        ' boxes.
        dSTEduCessArrear = Math.Round(dServiceTax + dEduCess) 'GST Changes

        dPremInst = Math.Round(dBase_PremAmt)

        CalcModalPremium = True

        objParameterToRead = Nothing
    End Function

    Overrides Sub WriteApplicantData(ByRef dt As DataSet) 'Rev 1.7
        ' Writes into row 0 of existing tables, so the DataSet must already hold an application
        ' row and an applicant row; the flags are stored as the strings "true" and "false".
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString 'Rev 1.7 Code added for iproperty
        dt.Tables("applicant").Rows(0)("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0)("addressProofCode") = FindProofCode(AddressPhotoProof).ToString  'Rev 1.7 Code added for iproperty
        dt.Tables("applicant").Rows(0)("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0)("identityProofCode") = FindProofCode(IdentityProof).ToString 'Rev 1.7 Code added for iproperty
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
        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus

        dt.Tables("applicant").Rows(0)("ageProofType") = IIf(AgeProofType(AgeProof), "Non Standard", "Standard")

        ' PAN takes precedence over Form 60/61; when neither is set the column keeps its prior
        ' value.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        End If

        ' AcceptChanges marks the applicant rows as unchanged after the writes.
        dt.Tables("applicant").AcceptChanges()
    End Sub

    ''' <summary>
    ''' ProductID 0 overwrites row 0 as the main product; any other ID appends a new row with
    ''' Application_Id 0. The appended row differs in three ways: the sub-name gets "Y", the term is
    ''' stored as combo text, and the vesting age is blank.
    ''' </summary>
    Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1) 'Rev 1.7
        Dim objDataRow As DataRow
        Dim iProductTerm As Integer = 0
        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = cmbPODTermofIllustration.Text
            dt.Tables("products").Rows(0)("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0)("basePremium") = dBase_PremAmt
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = dTotalPremiumWOXRT
            dt.Tables("products").Rows(0)("totalPremiumXRT") = dTotalPremiumXRT
            dt.Tables("products").Rows(0)("modeOfPayment") = cmbPremFreq.Text
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = txtTotFirstPrem.Text
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = txtTotFirstPrem.Text
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            ' A term of "LT" takes the term from txtADB; otherwise the combo value is used, so age
            ' 30 with term 20 gives a maturity and vesting age of 50.
            If cmbPODTermofIllustration.Text = "LT" Then
                iProductTerm = Int32.Parse(txtADB.Text)
            Else
                iProductTerm = Int32.Parse(cmbPODTermofIllustration.Text)
            End If
            dt.Tables("products").Rows(0)("productTerm") = iProductTerm
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + iProductTerm
            dt.Tables("products").Rows(0)("productVestingAge") = Age + iProductTerm
            dt.Tables("products").Rows(0)("modalPremium") = dFinalPremium


            ' Non-standard age proof stores the first premium including XRT; otherwise it stores
            ' the figure without it.
            dt.Tables("products").Rows(0)("productFPD") = IIf(AgeProofType(AgeProof), dTotalFirstPremXRT, dTotalFirstPremWOXRT)



        Else

            objDataRow = dt.Tables("products").NewRow()

            objDataRow("Application_Id") = 0
            objDataRow("products_Id") = ProductID
            objDataRow("productCode") = strProductCode
            objDataRow("productName") = StrProductName
            objDataRow("productSubName") = cmbPODTermofIllustration.Text & "Y"
            objDataRow("basePlanSumAssured") = txtPODSumAssured.Text
            objDataRow("basePremium") = dBase_PremAmt
            objDataRow("totalPremiumWOXRT") = dTotalPremiumWOXRT
            objDataRow("totalPremiumXRT") = dTotalPremiumXRT
            objDataRow("modeOfPayment") = cmbPremFreq.Text
            objDataRow("modeOfPaymentFPD") = PayModeFPD
            objDataRow("totalFirstPremiumWOXRT") = txtTotFirstPrem.Text
            objDataRow("totalFirstPremiumXRT") = txtTotFirstPrem.Text
            objDataRow("collectedProductFPD") = TotalFPD
            objDataRow("comboSeqNo") = ComboSeqNo
            objDataRow("productTerm") = cmbPODTermofIllustration.Text
            If cmbPODTermofIllustration.Text = "LT" Then
                objDataRow("productMaturityAge") = Age + Int32.Parse(txtADB.Text)
            Else
                objDataRow("productMaturityAge") = Age + Int32.Parse(cmbPODTermofIllustration.Text)
            End If

            objDataRow("productVestingAge") = ""
            objDataRow("modalPremium") = dFinalPremium

            objDataRow("productFPD") = IIf(AgeProofType(AgeProof), dTotalFirstPremXRT, dTotalFirstPremWOXRT)


            dt.Tables("products").Rows.Add(objDataRow)

        End If

        dt.Tables("products").AcceptChanges()
        dt.Tables("products").AcceptChanges()
    End Sub


End Class
