' Loads a saved application into this product's form, builds a two-scenario benefit illustration
' into the SNPM table for a report, and keeps the life-assured section and the PAN choices in step
' with user input. LoadDataonProduct fills controls and properties from PQS_LA_PRODUCT_DETAILS.
' The Generate button validates, then EBI_Generate sets class-level inputs from the form, empties
' SNPM and runs EBI_Generate_Scenario_SnPM for scenario 0 and then scenario 1. The second pass
' relies on arrays and totals left by the first, and only it writes rows. Edits to the
' life-assured section reach every product through ChangeInLASection, and UpdateLASection pulls
' the shared values back and locks the controls.
Imports System.Data.OleDb
Partial Public Class SaveNProtectMass
    Inherits Product
    ''' <summary>
    ''' Restores the form for one application number. Each row read overwrites the same controls and
    ''' properties, so if several rows match, the last one decides what is shown.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim cnLoadData As New OleDb.OleDbConnection()
        Dim cmdLoadData As New OleDb.OleDbCommand()
        cnLoadData.ConnectionString = ConnectionString
        cnLoadData.Open()
        Dim drLoadData As OleDbDataReader = Nothing
        Try
        ' OleDb binds parameters by position, so the "?" takes the single parameter added next
        ' whatever its name. A Nothing application number is sent as an empty string.
        cmdLoadData.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        cmdLoadData.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        cmdLoadData.Connection = cnLoadData
        drLoadData = cmdLoadData.ExecuteReader()
        ' Most selections are set through the index that GetComboText returns for the stored
        ' value.
        While drLoadData.Read()
            cmbPODPaymentMode.SelectedIndex = GetComboText(drLoadData("MODEOFPAYMENT"), cmbPODPaymentMode)
            ' The commencement date is stored as one value but shown as three combos, so it is
            ' converted once per part and split into day, month and year.
            cmbPODPCDay.SelectedIndex = GetComboText(Convert.ToDateTime(drLoadData("POLICY_COMMENCE_DATE")).Day, cmbPODPCDay)
            cmbPODPCMonth.SelectedIndex = GetComboText(Convert.ToDateTime(drLoadData("POLICY_COMMENCE_DATE")).Month, cmbPODPCMonth)
            cmbPODPCYear.SelectedIndex = GetComboText(Convert.ToDateTime(drLoadData("POLICY_COMMENCE_DATE")).Year, cmbPODPCYear)
            ' The ECS city label and combo are shown only for the exact text "Monthly-ECS" and are
            ' hidden for every other mode.
            If drLoadData("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.SelectedIndex = GetComboText(drLoadData("ECSCITY_UI"), cmbPODECSCity)
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
            Else
                lblPODECSCity.Visible = False
                cmbPODECSCity.Visible = False
            End If
            cmbPODMonthlyPremium.SelectedIndex = GetComboText(drLoadData("T_MONTHLYPREMIUM"), cmbPODMonthlyPremium)
            cmbPODTermofIllustration.SelectedIndex = GetComboText(drLoadData("PRODUCTTERM"), cmbPODTermofIllustration)
            txtFRDRiderSumAssured1.Text = drLoadData("T_AMOUNTOFCOVER")
            txtFRDRiderCoverageTerm1.Text = drLoadData("T_COVERAGETERM")
            txtFRDRiderCoverageAge1.Text = drLoadData("T_COVERAGETILLAGE")
            AppNo = drLoadData("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(drLoadData("ADDRESS_PROOF").ToString(), cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(drLoadData("IDENTITY_PROOF").ToString(), cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(drLoadData("INCOME_PROOF").ToString(), cmbLAIncomeProof)
            MicrCode = drLoadData("MICR_CODE")
            PinCode = drLoadData("PIN_CODE")
            TotalFPD = drLoadData("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(drLoadData("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Each document flag is True only when its column holds the text "Submitted".
            IsSignedBI = IIf(drLoadData("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(drLoadData("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(drLoadData("NOM_AP").ToString = "Submitted", True, False)
            ' One PAN column feeds three flags. The trimmed, upper-cased text is compared against
            ' three different values, so at most one of them becomes True.
            IsPan = IIf(drLoadData("PAN").ToString().Trim.ToUpper = "PAN", True, False)
            IsForm60 = IIf(drLoadData("PAN").ToString().Trim.ToUpper = "FORM60/61", True, False)
            IsPanDeclarationNRI = IIf(drLoadData("PAN").ToString().Trim.ToUpper = "PAN DECLARATION (FOR NRI’S)", True, False)
        End While
        Finally
        If drLoadData IsNot Nothing Then drLoadData.Close()
        cmdLoadData.Dispose()
        cnLoadData.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Copies form values into the class-level inputs that the scenario routine reads. It then
    ''' clears SNPM and runs the two scenarios in order, because scenario 1 fills columns of the
    ''' array that scenario 0 set up.
    ''' </summary>
    Public Overrides Sub EBI_Generate()
        sName_SnPM = FirstName & " " & LastName
        iage_SnPM = CInt(Age)
        ' The term and the sum assured are parsed as integers from the form text. The term sets
        ' the size of every illustration array.
        iTerm_SnPM = Integer.Parse(cmbPODTermofIllustration.Text)
        dDeathBenefit_SnPM = Integer.Parse(txtFRDRiderSumAssured1.Text)
        dADBRSA_SnPM = 0
        dCIRSA_SnPM = 0
        dWOPR_SnPM = 0
        dBasePre_SnPM = dFinalPremium

        dADBRPre_SnPM = 0
        dCIRPre_SnPM = 0
        dABRPre_SnPM = 0
        Dim iPayMode As Short
        ' Any mode that is not Yearly or Half-Yearly counts as 12 instalments a year. With
        ' dFinalPremium 1000 and Half-Yearly, for example, the annual premium is 2000.
        If cmbPODPaymentMode.Text = "Yearly" Then
            iPayMode = 1
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            iPayMode = 2
        Else
            iPayMode = 12
        End If
        dPremiumAmount_SnPM = dFinalPremium * iPayMode

        dAnnualpre_SnPM = dFinalPremium * iPayMode
        bIsLifeTime_SnPM = False
        bADBR_SnPM = False
        bCIR_SnPM = False
        bWOP_SnPM = False
        bWithDB_SnPM = False
        iRepricingYears_SnPM = 0
        iPensionMode_SnPM = 0
        iPensionType_SnPM = 0
        iSpouseAge_SnPM = 0
        sGender_SnPM = Gender
        If Gender.ToUpper = "MALE" Then
            iGender_SnPM = 1
        Else
            iGender_SnPM = 2
        End If
        ' The result grid has columns 0 to 8: year, then bonus, death benefit, surrender value and
        ' yearly SV part for scenario 0 (1 to 4), then the same four for scenario 1 (5 to 8).
        ReDim dEBIof10_SnPM(iTerm_SnPM, 8)
        ReDim dIRR10_SnPM(iTerm_SnPM)
        ReDim dIRR6_SnPM(iTerm_SnPM)
        ' Old rows are deleted first so the report reads only this run's years.
        sarrdbsql(0) = "Delete * from SNPM"
        objDB.ExecuteNonSql(sarrdbsql)
        EBI_Generate_Scenario_SnPM(0)
        EBI_Generate_Scenario_SnPM(1)

    End Sub

    ''' <summary>
    ''' Builds one year-by-year illustration in dTempEBI_SnPM. Scenario 0 grows the bonus at 4
    ''' percent after year 4 and any other value at 2 percent. The scenario 0 grid becomes
    ''' dEBIof10_SnPM; scenario 1 copies its columns in and then inserts one SNPM row per year.
    ''' </summary>
    Sub EBI_Generate_Scenario_SnPM(ByVal iScenario_SnPM As Integer)
        Dim dTempdbAccumbonus As Double, dSVOftheYear_SnPM As Double, dTempAccumbonus As Double
        Dim EBIObject As New EBIParameters()
        Dim tt As Integer

        ReDim dTempEBI_SnPM(iTerm_SnPM, 8)
        dInitialDeathBenefit_SnPM = dDeathBenefit_SnPM
        dInitialPremiumAmount_SnPM = dPremiumAmount_SnPM
        dTotalPremiumAndTopup_SnPM = 0
        dTotalChargesForSumm_SnPM = 0
        ' The guaranteed-addition rate, loan factor and product code come from the product's
        ' parameter tables, not from the form.
        dGAFactor_SnPM = EBIObject.getValueForSArray("SnPM_GA", 0)
        dLoanFactor_SnPM = EBIObject.getValueForSArray("SnPM_LoanFactor ", 0)
        Dim iMinTermForSurrenderValue As Integer = EBIObject.getValueForSArray("SnPM_MinTermSV", 0)
        sProductCode = EBIObject.getValueForString("SnPM_ProductCode")

        ' The cash-flow arrays for the IRR hold minus the annual premium from index 0 up to the
        ' year before the term. The final slot later takes the vesting amount.
        dIRR10_SnPM(0) = (-1) * dAnnualpre_SnPM
        dIRR6_SnPM(0) = (-1) * dAnnualpre_SnPM
        For j As Integer = 1 To iTerm_SnPM
            dTempEBI_SnPM(j - 1, 0) = j
            ' Years 1 to 4 compound the lookup rate on the sum assured. With a rate of 0.05, year
            ' 2 gives 1.05^2 - 1 = 0.1025 of the death benefit. The year-4 factor is kept in
            ' dTempdbAccumbonus as the base for later years.
            If j < 5 Then
                dGACalc_SnPM = ((dGAFactor_SnPM + 1) ^ j) - 1
                dAccumGA_SnPM = dGACalc_SnPM * dDeathBenefit_SnPM
                dAnnualGAEstimatedBonus_SnPM = dAccumGA_SnPM - dAnnualGAEstimatedBonus_SnPM
                dAccumGAEstimatedBonus_SnPM = dAccumGA_SnPM
                dTempdbAccumbonus = dGACalc_SnPM
            Else
                ' From year 5 the annual addition grows from that base. If the year-4 factor were
                ' 0.2, scenario 0 gives 1.2 * 1.04^0 * 0.04 = 0.048 of the sum assured in year 5
                ' and 1.2 * 1.04 * 0.04 = 0.04992 in year 6, each added to the running total.
                If iScenario_SnPM = 0 Then
                    dGACalc_SnPM = (dTempdbAccumbonus + 1) * (1.04 ^ (j - 5)) * 0.04
                Else
                    dGACalc_SnPM = (dTempdbAccumbonus + 1) * (1.02 ^ (j - 5)) * 0.02
                End If
                dAnnualGAEstimatedBonus_SnPM = dGACalc_SnPM * dDeathBenefit_SnPM
                dAccumGAEstimatedBonus_SnPM = dAccumGAEstimatedBonus_SnPM + dAnnualGAEstimatedBonus_SnPM
            End If

            dTempEBI_SnPM(j - 1, 1) = dAccumGAEstimatedBonus_SnPM
            ' Death benefit for the year is the sum assured plus everything accumulated so far.
            dEstimatedDeathBenefit_SnPM = dDeathBenefit_SnPM + dAccumGAEstimatedBonus_SnPM
            dTempEBI_SnPM(j - 1, 2) = dEstimatedDeathBenefit_SnPM
            dEstimatedMaturityBenefit_SnPM = dDeathBenefit_SnPM + dAccumGAEstimatedBonus_SnPM
            dSVFactor_SnPM = EBIObject.getValueByRowColLookup("SnPM_SVFactors", j, iTerm_SnPM)
            ' Years 1 and 2 carry no paid-up value, surrender value or loan.
            If j < 3 Then
                dPaidUpValueOfPolicy_SnPM = 0
                dSurrenderValueOfPolicy_SnPM = 0
                dEstimatedLoanAvailable_SnPM = 0
            Else
                dPaidUpValueOfPolicy_SnPM = dPremiumAmount_SnPM / 12 * j / iTerm_SnPM
                ' Surrender value adds two parts: the accumulated amount scaled by the percentage
                ' factor for this year and term, and 35 percent of the annual premium for each
                ' completed year. With an annual premium of 12000, year 3 adds 12000 * 0.35 * 2 =
                ' 8400.
                dSurrenderValueOfPolicy_SnPM = ((dAccumGAEstimatedBonus_SnPM * dSVFactor_SnPM) / 100) + ((dAnnualpre_SnPM * 0.35) * (j - 1))
                dEstimatedLoanAvailable_SnPM = ((dPaidUpValueOfPolicy_SnPM + dAccumGAEstimatedBonus_SnPM) * dSVFactor_SnPM) / 100 * dLoanFactor_SnPM
            End If
            dTempEBI_SnPM(j - 1, 3) = dSurrenderValueOfPolicy_SnPM

            dSpeSVFactor_SnPM = EBIObject.getValueByRowColLookup("SnPM_SVFactors", j - 1, iTerm_SnPM)
            If j > 4 Then
                dEstimatedAccumBonus_SnPM = dAccumGAEstimatedBonus_SnPM - dAccumGA_SnPM
            Else
                dEstimatedAccumBonus_SnPM = 0
            End If
            If j > 4 Then
                dFactor_SnPM = ((dTempdbAccumbonus + 1) * (1.02 ^ (j - 5)) * 0.02) + dFactorPre_SnPM
            Else
                dFactor_SnPM = ((dGAFactor_SnPM + 1) ^ j) - 1
            End If
            dEstimatedAnnualAccumBonus_SnPM = dFactor_SnPM * dDeathBenefit_SnPM
            dAccumGAEstimatedBonusPre_SnPM = dAccumGAEstimatedBonus_SnPM
            ' Column 4 is filled only from year 4 on. Earlier years keep the zero set by ReDim.
            If j > 3 Then
                dSVOftheYear_SnPM = (0.35 * dPremiumAmount_SnPM) * (j - 1)
                dTempAccumbonus = (dAccumGAEstimatedBonus_SnPM * dSpeSVFactor_SnPM) / 100 + dSVOftheYear_SnPM
                dTempEBI_SnPM(j - 1, 4) = dSVOftheYear_SnPM
            End If
            ' The final year's slot is not written here, because it receives the vesting amount
            ' after the loop.
            If j <> iTerm_SnPM Then
                dIRR10_SnPM(j) = (-1) * dAnnualpre_SnPM
                dIRR6_SnPM(j) = (-1) * dAnnualpre_SnPM
            End If
            dGACalcPre_SnPM = dGACalc_SnPM
            dFactorPre_SnPM = dFactor_SnPM
        Next
        ' The totals are kept separately per scenario, as the SNPM rows need both. Vesting adds
        ' the bonus beyond the guaranteed part, the guaranteed part and the sum assured, all taken
        ' from the last year of the loop.
        If iScenario_SnPM = 0 Then
            dEstimatedAccumBonus_SnPM1 = dEstimatedAccumBonus_SnPM
            dEstimatedTotalVestingAmt_SnPM1 = dEstimatedAccumBonus_SnPM + dAccumGA_SnPM + dDeathBenefit_SnPM
        Else
            dEstimatedAccumBonus_SnPM2 = dEstimatedAccumBonus_SnPM
            dEstimatedTotalVestingAmt_SnPM2 = dEstimatedAccumBonus_SnPM + dAccumGA_SnPM + dDeathBenefit_SnPM
        End If
        ' The 4 percent scenario's total ends the dIRR10 cash flow and the 2 percent scenario's
        ' total ends dIRR6. Both are set by the time the scenario 1 pass computes the IRRs.
        dIRR10_SnPM(iTerm_SnPM) = dEstimatedTotalVestingAmt_SnPM1
        dIRR6_SnPM(iTerm_SnPM) = dEstimatedTotalVestingAmt_SnPM2

        dDeathBenefit_SnPM = dInitialDeathBenefit_SnPM
        dPremiumAmount_SnPM = dInitialPremiumAmount_SnPM
        ' The product is added to the combo once, on the first pass, so that one generation adds
        ' one entry.
        If iScenario_SnPM = 0 Then
            InsertProdToCombo()
        End If
        If iScenario_SnPM = 0 Then
            ' Array assignment copies the reference. The ReDim at the start of the next pass makes
            ' a new dTempEBI_SnPM, so the scenario 0 values survive here.
            dEBIof10_SnPM = dTempEBI_SnPM
        Else
            ' For each year, columns 1 to 4 of this pass are copied into 5 to 8, and one row with
            ' both scenarios and the summary figures is inserted.
            For tt = 1 To iTerm_SnPM
                dEBIof10_SnPM(tt - 1, 5) = dTempEBI_SnPM(tt - 1, 1)
                dEBIof10_SnPM(tt - 1, 6) = dTempEBI_SnPM(tt - 1, 2)
                dEBIof10_SnPM(tt - 1, 7) = dTempEBI_SnPM(tt - 1, 3)
                dEBIof10_SnPM(tt - 1, 8) = dTempEBI_SnPM(tt - 1, 4)
                sarrdbsql(0) = ""
                sarrdbsql(0) = "Insert into SNPM"
                sarrdbsql(0) = sarrdbsql(0) & " values('" & dEBIof10_SnPM(tt - 1, 0) & "','" & dEBIof10_SnPM(tt - 1, 5) & "','" & dEBIof10_SnPM(tt - 1, 6) & "','" & dEBIof10_SnPM(tt - 1, 8) & "','" & dEBIof10_SnPM(tt - 1, 1) & "',"
                ' Embedded quotes in name and gender are doubled so they do not end the SQL string
                ' literal.
                sarrdbsql(0) = sarrdbsql(0) & " '" & dEBIof10_SnPM(tt - 1, 2) & "','" & dEBIof10_SnPM(tt - 1, 4) & "','" & Replace(sName_SnPM, "'", "''") & "','" & iage_SnPM & "','" & iTerm_SnPM & "',"
                sarrdbsql(0) = sarrdbsql(0) & " '" & Replace(sGender_SnPM, "'", "''") & "','" & Math.Round(dAnnualpre_SnPM) & "','" & Math.Round(dServiceTax) & "',"
                sarrdbsql(0) = sarrdbsql(0) & " '" & Math.Round(dEduCess) & "','" & Math.Round(dDeathBenefit_SnPM) & "','" & Math.Round(dDeathBenefit_SnPM) & "','" & Math.Round(dDeathBenefit_SnPM) & "','" & Math.Round(dAccumGA_SnPM) & "',"
                sarrdbsql(0) = sarrdbsql(0) & " '" & Math.Round(dAccumGA_SnPM) & "','" & Math.Round(dEstimatedAccumBonus_SnPM2) & "','" & Math.Round(dEstimatedAccumBonus_SnPM1) & "','" & Math.Round(dEstimatedTotalVestingAmt_SnPM2) & "','" & Math.Round(dEstimatedTotalVestingAmt_SnPM1) & "',"
                ' The two IRRs run over the premium-and-vesting cash flows, formatted as
                ' percentages with two decimals.
                sarrdbsql(0) = sarrdbsql(0) & " '" & Format(IRR(dIRR6_SnPM, 0), "###.00%") & "','" & Format(IRR(dIRR10_SnPM, 0), "###.00%") & "','" & strProductCode & "','" & strProductCode & "')"

                objDB.ExecuteNonSql(sarrdbsql)
            Next
        End If
    End Sub
    Public Overrides Sub InsertProdToCombo()
        ' The first-premium figure is chosen by the age-proof type; the rounded final premium and
        ' the current payment mode go in either way.
        If AgeProofType(AgeProof) Then
            InsertIntoCombo(StrProductName, Math.Round(dTotalFirstPremXRT), cmbPODPaymentMode.Text, Math.Round(dFinalPremium))
        Else
            InsertIntoCombo(StrProductName, Math.Round(dTotalFirstPremWOXRT), cmbPODPaymentMode.Text, Math.Round(dFinalPremium))
        End If
    End Sub

    ''' <summary>
    ''' Stops after validation if ShowPopUp reports a pending popup and moves focus to the product
    ''' form's combo popup. Otherwise it builds the illustration and opens the SNPM report under a
    ''' wait cursor.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        If ValidateInputData() = True Then
            If ShowPopUp() = True Then
                objFrmProduct.ComboShowPopUpFocus()
                Exit Sub
            End If
            Cursor = Cursors.WaitCursor
            EBI_Generate()
            CReport("SNPM")
            Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Clears blnSetData, saves the section through SetLADetails, and then asks the product form to
    ''' copy the life-assured data into every product.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub



    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Takes the life-assured values held in shared fields, shows them in this product, and
    ''' disables each control so they are edited in one place only.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = strApplicationNumber
        txtLAApplicationNo.Enabled = False

        cmbLAAddressProof.SelectedIndex = intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False

        cmbLAIdentityProof.SelectedIndex = intIdentityProof
        cmbLAIdentityProof.Enabled = False

        cmbLAIncomeProof.SelectedIndex = intIncomeProof
        cmbLAIncomeProof.Enabled = False
        IsSignedBI = blnEBIProof
        chkLAEBIProofProvided.Enabled = False

        MicrCode = strMICRCode
        txtLAMICRCode.Enabled = False

        PinCode = strPINCode
        txtLAPinCode.Enabled = False

        IsHtWtSubmitted = blnHTWT
        chkLAHtWt.Enabled = False

        IsNomPropAppointee = blnNominee
        chkLANomProposerAppointee.Enabled = False
    End Sub

    ''' <summary>
    ''' Runs only once both LoadComplete and LoadEXE are set. Validation comes first, and the
    ''' upfront boxes then show the premium figures it leaves behind.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub

    Private Function AllocateUpfrontValues()
        txtModalPrem.Text = dFinalPremium
        txtPremInst.Text = dFinalPremium
        txtServiceTax.Text = dServiceTax
        txtEduCess.Text = dEduCess
        txtPremArrear.Text = dPremiumArrear
        txtSTAndEduCess.Text = dSTEduCessArrear
        txtInterestAmt.Text = dInterestAmount
        ' The total first premium follows the same age-proof choice as InsertProdToCombo.
        If AgeProofType(AgeProof) Then
            txtTotFirstPrem.Text = dTotalFirstPremXRT
        Else
            txtTotFirstPrem.Text = dTotalFirstPremWOXRT
        End If
    End Function

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' PAN options are offered only when the pay mode at index 0 is chosen and the collected first
    ''' premium is at least 45000. A total of 50000 enables all three boxes; 40000 disables them and
    ''' clears every flag. TotalFPD must be numeric text when it is not empty, and empty text leaves
    ''' everything unchanged.
    ''' </summary>
    Sub Enable_PAn()
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
                ChkNRI.Enabled = True
            Else
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                IsPan = False
                IsForm60 = False
                IsPanDeclarationNRI = False
                ChkNRI.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The PAN, Form 60/61 and NRI declaration flags are mutually exclusive. Setting one clears the
    ''' other two, and each of the three handlers applies this in turn.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub

End Class
