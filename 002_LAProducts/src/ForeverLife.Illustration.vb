' Builds a year-by-year benefit illustration for this product, writes one database row per policy
' year, and handles the related form events. The generate button validates input and, unless a
' combo popup takes over, calls EBI_Generate and then CReport("FEL"). EBI_Generate_Scenario_FEL
' reads and changes many class-level fields (death benefit, premium, bonus accumulators, the
' dTempEBI_FEL table and the two IRR arrays) and restores the death benefit and premium before
' writing rows. Each LA control change is routed through ChangeInLASection, while UpdateLASection
' copies values from Common back onto the screen and locks the controls. The upfront code derives
' tax, cess and an annualised premium that the insert later reads, and the PAN and Form 60 flags
' are kept mutually exclusive.
Partial Public Class ForeverLife
    Inherits Product

#Region "EBI_Data Generation Codes"
    ''' <summary>
    ''' Fills dTempEBI_FEL row iYear-1 for each policy year, then computes two yields and two
    ''' annuities from end-of-term vesting amounts, then inserts every row. Columns 1, 2, 5 and
    ''' 12/14/16 belong to the 4% bonus path; columns 8, 7, 6 and 13/15/17 hold the matching 2% path
    ''' values. dTempEBI_FEL needs at least iTerm_FEL rows and 18 columns, and each IRR array needs
    ''' iTerm_FEL + 1 entries.
    ''' </summary>
    Public Sub EBI_Generate_Scenario_FEL(ByVal iScenario_CB As Integer)

        Dim dGACalcPre As Double
        Dim dVolume As Double
        Dim dBase_FEL, dFELModalFactor, dFELModalAdjFact As Double
        Dim objFELParameters As New EBIParameters
        Dim iYear As Integer
        Dim iMinTerm As Integer

        ' Kept so that the death benefit and premium can be restored after the year loop, and the
        ' inserted rows carry the values the method started with.
        dInitialDeathBenefit_FEL = dDeathBenefit_FEL
        dInitialPremiumAmount_FEL = dPremiumAmount_FEL

        dTotalPremiumAndTopup_FEL = 0
        dTotalChargesForSumm_FEL = 0

        dGAFactor_FEL = objFELParameters.getValueForSArray("FEL_GA", 0)
        dLoanFactor_FEL = objFELParameters.getValueForSArray("FEL_LoanFactor", 0)

        iMinTerm = objFELParameters.getValueForSArray("FEL_MinTerm", 0)
        dAnnualGAEstimatedBonus_FEL = 0
        dAnnualGAEstimatedBonus_FEL6 = 0

        ' dAccumGA_FEL is reset every year and set only in years 1 to 4, so from year 5 on, column
        ' 9 and dAccumGA_FEL are 0.
        For iYear = 1 To iTerm_FEL
            dTempEBI_FEL(iYear - 1, 0) = iYear
            dAccumGA_FEL = 0
            If iYear < 5 Then
                ' Guaranteed additions compound for the first four years, e.g. with a GA factor of
                ' 0.05 in year 2: 1.05^2 - 1 = 0.1025 of the death benefit. dGACalcPre ends
                ' holding the year-4 factor, which seeds every later year.
                dGACalc_FEL = (dGAFactor_FEL + 1) ^ iYear - 1
                dAccumGA_FEL = dGACalc_FEL * dDeathBenefit_FEL
                dAnnualGAEstimatedBonus_FEL = 0
                dAnnualGAEstimatedBonus_FEL6 = 0
                dAccumGAEstimatedBonus_FEL = dAccumGA_FEL
                dAccumGAEstimatedBonus_FEL6 = dAccumGA_FEL
                dGACalcPre = dGACalc_FEL
            Else
                ' From year 5 the yearly bonus is the year-4 growth (factor + 1) grown at 4% (or
                ' 2%) per year since year 5, times the rate. With a year-4 factor of 0.2155, year
                ' 5 gives 1.2155 * 0.04 = 0.04862 of the death benefit, added to the running
                ' accumulation.
                dGACalc_FEL = (dGACalcPre + 1) * (1.04 ^ (iYear - 5)) * 0.04
                dGACalc_FEL6 = (dGACalcPre + 1) * (1.02 ^ (iYear - 5)) * 0.02
                dAnnualGAEstimatedBonus_FEL = dGACalc_FEL * dDeathBenefit_FEL
                dAnnualGAEstimatedBonus_FEL6 = dGACalc_FEL6 * dDeathBenefit_FEL
                dAccumGAEstimatedBonus_FEL = dAccumGAEstimatedBonus_FEL + dAnnualGAEstimatedBonus_FEL
                dAccumGAEstimatedBonus_FEL6 = dAccumGAEstimatedBonus_FEL6 + dAnnualGAEstimatedBonus_FEL6
            End If
            dTempEBI_FEL(iYear - 1, 9) = dAccumGA_FEL
            dTempEBI_FEL(iYear - 1, 1) = dAccumGAEstimatedBonus_FEL
            dTempEBI_FEL(iYear - 1, 8) = dAccumGAEstimatedBonus_FEL6
            dTempEBI_FEL(iYear - 1, 5) = dAnnualGAEstimatedBonus_FEL
            dTempEBI_FEL(iYear - 1, 6) = dAnnualGAEstimatedBonus_FEL6
            dEstimatedDeathBenefit_FEL = dDeathBenefit_FEL + dAccumGAEstimatedBonus_FEL
            dTempEBI_FEL(iYear - 1, 2) = dEstimatedDeathBenefit_FEL
            dEstimatedDeathBenefit_FEL6 = dDeathBenefit_FEL + dAccumGAEstimatedBonus_FEL6
            dTempEBI_FEL(iYear - 1, 7) = dEstimatedDeathBenefit_FEL6
            dEstimatedMaturityBenefit_FEL = dDeathBenefit_FEL + dAccumGAEstimatedBonus_FEL
            ' Read every year but used only from year 3 on; it is a percentage, hence the
            ' divisions by 100 below.
            dSVFactor_FEL = objFELParameters.getValueForDArray("SnPR_SVFactors", iYear, iTerm_FEL)
            ' Surrender, non-guaranteed and loan values are all zero in the first two policy
            ' years.
            If iYear < 3 Then
                dPaidUpValueOfPolicy_FEL = 0
                dSurrenderValueOfPolicy_FEL = 0
                dSurrenderValueOfPolicy_FEL6 = 0
                dEstimatedLoanAvailable_FEL = 0
                dNGSurrenderValue_CB = 0
                dNGSurrenderValue_CB6 = 0
                MaxSurrenderValue_CB = 0
                MaxSurrenderValue_CB6 = 0
                LoanAmount_CB = 0
                LoanAmount_CB6 = 0
            Else

                ' Paid-up value grows in proportion to the years elapsed, e.g. 100000 * 5 / 20 =
                ' 25000 in year 5 of a 20-year term.
                dPaidUpValueOfPolicy_FEL = dDeathBenefit_FEL * iYear / iTerm_FEL

                ' For gender values other than 1 the rate row is looked up at age minus 2.
                If iGender_FEL <> 1 Then
                    dBase_FEL = objFELParameters.getValueByRowColLookup("FEL_PremiumRatesBase", iage_FEL - 2, iTerm_FEL)
                Else
                    dBase_FEL = objFELParameters.getValueByRowColLookup("FEL_PremiumRatesBase", iage_FEL, iTerm_FEL)

                End If

                dFELModalFactor = objFELParameters.getValueForDArray("FEL_ModalDisc_AdjFactor", iPremFrequency_FEL - 1, 1)
                dFELModalAdjFact = objFELParameters.getValueForDArray("FEL_ModalDisc_AdjFactor", iPremFrequency_FEL - 1, 2)
                dVolume = objFELParameters.getVolDiscFactorForFEL(dDeathBenefit_FEL)
                'Consider Premium for same table
                dAnnualPremium_FEL = dInitialDeathBenefit_FEL / 1000 * (CInt(dBase_FEL * 100) / 100 * (1 - dFELModalFactor) + (-dVolume)) * dFELModalAdjFact
                dAnnualPremium_FEL = CalcAnnualPremium_FEL(dAnnualPremium_FEL, iPremFrequency_FEL - 1)
                ' Guaranteed surrender value is 35% of the annual premium for each completed year,
                ' e.g. 0.35 * 20000 * 4 = 28000 in year 5.
                dGASurrenderValueOfPolicy_FEL = 0.35 * dAnnualPremium_FEL * (iYear - 1) 'Guaranteed Surrender Value'

                ' These two surrender values use dAnnualpre_FEL, not the dAnnualPremium_FEL worked
                ' out just above.
                dSurrenderValueOfPolicy_FEL = dAccumGAEstimatedBonus_FEL * dSVFactor_FEL / 100 + 0.35 * dAnnualpre_FEL * (iYear - 1)
                dSurrenderValueOfPolicy_FEL6 = dAccumGAEstimatedBonus_FEL6 * dSVFactor_FEL / 100 + 0.35 * dAnnualpre_FEL * (iYear - 1)
                dEstimatedLoanAvailable_FEL = (dPaidUpValueOfPolicy_FEL + dAccumGAEstimatedBonus_FEL) * dSVFactor_FEL / 100 * dLoanFactor_FEL
                'Non Guaranteed Values
                'Non-Guaranteed ,   Corporate Bonus,
                '(Year/PPT)* 10L + Accumulated SABP
                dNGSurrenderValue_CB = dSVFactor_FEL / 100 * (iYear / iTerm_FEL * dDeathBenefit_FEL + dAccumGAEstimatedBonus_FEL) 'Non Guaranteed Surrender Value
                dNGSurrenderValue_CB6 = dSVFactor_FEL / 100 * (iYear / iTerm_FEL * dDeathBenefit_FEL + dAccumGAEstimatedBonus_FEL6) 'Non Guaranteed Surrender Value
                ' The higher of the non-guaranteed and scenario surrender values is taken, and the
                ' loan shown is 80% of it.
                MaxSurrenderValue_CB = Math.Max(dNGSurrenderValue_CB, dSurrenderValueOfPolicy_FEL)
                MaxSurrenderValue_CB6 = Math.Max(dNGSurrenderValue_CB6, dSurrenderValueOfPolicy_FEL6)
                LoanAmount_CB = 0.8 * MaxSurrenderValue_CB
                LoanAmount_CB6 = 0.8 * MaxSurrenderValue_CB6

            End If

            ' Scenario surrender values are stored floored at zero; the non-guaranteed, maximum
            ' and loan columns are stored as computed.
            dTempEBI_FEL(iYear - 1, 10) = Math.Max(dSurrenderValueOfPolicy_FEL, 0)
            dTempEBI_FEL(iYear - 1, 11) = Math.Max(dSurrenderValueOfPolicy_FEL6, 0)
            dTempEBI_FEL(iYear - 1, 12) = dNGSurrenderValue_CB
            dTempEBI_FEL(iYear - 1, 13) = dNGSurrenderValue_CB6
            dTempEBI_FEL(iYear - 1, 14) = MaxSurrenderValue_CB
            dTempEBI_FEL(iYear - 1, 15) = MaxSurrenderValue_CB6
            dTempEBI_FEL(iYear - 1, 16) = LoanAmount_CB
            dTempEBI_FEL(iYear - 1, 17) = LoanAmount_CB6

            dTempEBI_FEL(iYear - 1, 3) = dGASurrenderValueOfPolicy_FEL
            dTempEBI_FEL(iYear - 1, 4) = dEstimatedLoanAvailable_FEL
            ' The column counts terms from the minimum term, so a term equal to FEL_MinTerm maps
            ' to column 1.
            dSpeSVFactor_FEL = objFELParameters.getValueForDArray("FEL_SVFactors", iYear + 1, iTerm_FEL - iMinTerm + 1)

            If iYear > 4 Then
                ' From year 5 dAccumGA_FEL is 0, so this equals the whole accumulated 4% path
                ' bonus.
                dEstimatedAccumBonus_FEL = dAccumGAEstimatedBonus_FEL - dAccumGA_FEL
            Else
                dEstimatedAccumBonus_FEL = 0
            End If  'Estimated Accum Guaranteed Addition

            If iYear > 4 Then
                ' From year 5 each year adds a 2% increment to the previous factor, so dFactor_FEL
                ' accumulates the 2% path; in years 1 to 4 it matches the guaranteed addition
                ' compounding.
                dFactor_FEL = (dGACalcPre + 1) * (1.02 ^ (iYear - 5)) * 0.02 + dFactorPre_FEL
            Else
                dFactor_FEL = (dGAFactor_FEL + 1) ^ iYear - 1
            End If  'Estimated Accum Guaranteed Addition

            dEstimatedAnnualAccumBonus_FEL = dFactor_FEL * dDeathBenefit_FEL
            dAccumGAEstimatedBonusPre_FEL = dAccumGAEstimatedBonus_FEL

            If iYear <= iTerm_FEL Then
                ' Each premium year is entered as a negative cash flow; the vesting amount is
                ' placed at index iTerm_FEL after the loop.
                dIRR10_FEL(iYear - 1) = -(dAnnualpre_FEL)
                dIRR6_FEL(iYear - 1) = -(dAnnualpre_FEL)
            End If
            ' Carried into the next iteration; after the loop they and the other accumulators hold
            ' final-year values.
            dGACalcPre_FEL = dGACalc_FEL
            dFactorPre_FEL = dFactor_FEL
        Next iYear
        ' Vesting amount 1 is the 4% path total (bonus beyond GA plus GA plus death benefit);
        ' amount 2 is the 2% path factor times the death benefit plus the death benefit.
        dEstimatedTotalVestingAmt_FEL1 = dEstimatedAccumBonus_FEL + dAccumGA_FEL + dDeathBenefit_FEL
        dEstimatedTotalVestingAmt_FEL2 = dEstimatedAnnualAccumBonus_FEL + dDeathBenefit_FEL

        ' IRR raises an exception when the flows have no sign change or it cannot converge. The
        ' yields are cleared first, so the Catch leaves 0 rather than an earlier run's yield.
        dYield10 = 0
        dYield6 = 0
        ' Both yields share one Try, so if the first IRR throws, the second is not attempted and
        ' both stay 0.
        Try
            dIRR10_FEL(iTerm_FEL) = dEstimatedTotalVestingAmt_FEL1
            dYield10 = IRR(dIRR10_FEL, 0)


            dIRR6_FEL(iTerm_FEL) = dEstimatedTotalVestingAmt_FEL2
            dYield6 = IRR(dIRR6_FEL, 0)
        Catch exp1 As Exception

        End Try

        ''Calculate Annuity Rates
        If iYear + iage_FEL - 1 > 43 Then
            ' After the loop iYear is iTerm_FEL + 1, so the test compares iage_FEL + iTerm_FEL
            ' with 43, and getAnnuity is given iage_FEL + iTerm_FEL - 1 as the age.
            If iGender_FEL = 2 Then
                dAnnuity_FEL1 = objFELParameters.getAnnuity(iRepricingYears_FEL, iPensionMode_FEL, iPensionType_FEL, iYear + iage_FEL - 2, iSpouseAge_FEL, dEstimatedTotalVestingAmt_FEL1, iTerm_FEL, dPremiumAmount_FEL, iGender_FEL)
            Else
                dAnnuity_FEL1 = objFELParameters.getAnnuity(iRepricingYears_FEL, iPensionMode_FEL, iPensionType_FEL, iYear + iage_FEL - 2, iSpouseAge_FEL, dEstimatedTotalVestingAmt_FEL1, iTerm_FEL, dPremiumAmount_FEL, iGender_FEL)
            End If
        Else
            dAnnuity_FEL1 = 0
        End If
        ' Same test and arguments as above, applied to the 2% path vesting amount.
        If iYear + iage_FEL - 1 > 43 Then
            If iGender_FEL = 2 Then
                dAnnuity_FEL2 = objFELParameters.getAnnuity(iRepricingYears_FEL, iPensionMode_FEL, iPensionType_FEL, iYear + iage_FEL - 2, iSpouseAge_FEL, dEstimatedTotalVestingAmt_FEL2, iTerm_FEL, dPremiumAmount_FEL, iGender_FEL)
            Else
                dAnnuity_FEL2 = objFELParameters.getAnnuity(iRepricingYears_FEL, iPensionMode_FEL, iPensionType_FEL, iYear + iage_FEL - 2, iSpouseAge_FEL, dEstimatedTotalVestingAmt_FEL2, iTerm_FEL, dPremiumAmount_FEL, iGender_FEL)
            End If
        Else
            dAnnuity_FEL2 = 0
        End If
        ' Restores the values saved at the start.
        dDeathBenefit_FEL = dInitialDeathBenefit_FEL
        dPremiumAmount_FEL = dInitialPremiumAmount_FEL

        ' Arrays are reference types, so this makes dEBIof10_FEL refer to the same table, not a
        ' copy.
        dEBIof10_FEL = dTempEBI_FEL

        ' One insert per policy year. The statement has no column list, so the value order must
        ' match the FEL table's column order. Yields, vesting amounts, annuities and dAccumGA_FEL
        ' are the final-year values repeated on every row, and text values have single quotes
        ' doubled.
        For iYear = 0 To iTerm_FEL - 1

            strSQL(0) = "Insert into FEL"
            strSQL(0) = strSQL(0) & " values('" & dEBIof10_FEL(iYear, 0) & "','" & dBasePre_FEL & "','" & dEBIof10_FEL(iYear, 1) & "','" & dEBIof10_FEL(iYear, 2) & "',"
            strSQL(0) = strSQL(0) & "'" & dDeathBenefit_FEL & "','" & dAnnualpremiumFEL & "','" & dADBRSA_FEL & "','" & dADBRPre_FEL * iPremFrequency_FEL & "',"
            strSQL(0) = strSQL(0) & "'" & dABRSA_FEL & "','" & dABRPre_FEL * iPremFrequency_FEL & "','" & dCIRSA_FEL & "','" & dCIRPre_FEL * iPremFrequency_FEL & "',"
            strSQL(0) = strSQL(0) & "'" & dDeathBenefit_FEL & "','" & dDeathBenefit_FEL & "','" & dAccumGA_FEL & "','" & dAccumGA_FEL & "',"
            strSQL(0) = strSQL(0) & "'" & dEstimatedAnnualAccumBonus_FEL - dAccumGA_FEL & "','" & dEstimatedAccumBonus_FEL & "','" & dEstimatedTotalVestingAmt_FEL2 & "','" & dEstimatedTotalVestingAmt_FEL1 & "',"
            strSQL(0) = strSQL(0) & "'" & dAnnuity_FEL2 & "','" & dAnnuity_FEL1 & "',"

            strSQL(0) = strSQL(0) & "'" & iage_FEL & "','" & iTerm_FEL & "','" & Gender & "','" & Replace(sPolicyType_FEL, "'", "''") & "',"
            strSQL(0) = strSQL(0) & "'" & Replace(sPensionMode_FEL, "'", "''") & "','" & Replace(sPensionMode_FEL, "'", "''") & "','" & Replace(sName_FEL, "'", "''") & "',"
            'Change for Illustration Slip
            strSQL(0) = strSQL(0) & "'" & Math.Round(dEBIof10_FEL(iYear, 8)) & "','" & Math.Round(dEBIof10_FEL(iYear, 7)) & "','" & Math.Round(dEBIof10_FEL(iYear, 1) - dEBIof10_FEL(iYear, 9)) & "',"
            ' Bonus columns on the slip subtract column 9, which is zero from year 5, so later
            ' rows show the whole accumulated bonus.
            strSQL(0) = strSQL(0) & "'" & Math.Round(dEBIof10_FEL(iYear, 8) - dEBIof10_FEL(iYear, 9)) & "','" & Math.Round(dEBIof10_FEL(iYear, 9)) & "',"
            ' Yields are stored as percentages, e.g. 0.0523 becomes 5.23.
            strSQL(0) = strSQL(0) & "'" & dYield6 * 100 & "','" & dYield10 * 100 & "','" & Math.Round(dEBIof10_FEL(iYear, 10)) & "','" & Math.Round(dEBIof10_FEL(iYear, 11)) & "',"

            strSQL(0) = strSQL(0) & "'" & dTotalFirstPremium & "','" & dPremInst & "','" & dServiceTax & "','" & dEduCess & "','" & EBIAnnualPremium & "','" & Replace(strSalesChannel, "'", "''") & "',"


            'added for the new columns
            strSQL(0) = strSQL(0) & dEBIof10_FEL(iYear, 12) & "," & dEBIof10_FEL(iYear, 13) & "," & dEBIof10_FEL(iYear, 14) & "," & dEBIof10_FEL(iYear, 15) & "," & dEBIof10_FEL(iYear, 16) & "," & dEBIof10_FEL(iYear, 17) & ",'" & Replace(cmbPODPaymentMode.Text, "'", "''") & "')"

            objDB.ExecuteNonSql(strSQL)

        Next iYear
    End Sub

#End Region

#Region "Generate Button"
    ''' <summary>
    ''' The combo flag is cleared first. When ShowPopUp returns True, focus moves to the combo popup
    ''' instead of generating, and the wait cursor is shown only around generation and report
    ''' creation.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Product.Combo = False
        If ValidateInputData() Then
            If ShowPopUp() = True Then
                objFrmProduct.ComboShowPopUpFocus() 'For Combo product we are changing this event.
            Else
                Me.Cursor = Cursors.WaitCursor
                EBI_Generate()
                CReport("FEL")
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub
#End Region

#Region "LA Section"
    ''' <summary>
    ''' Every LA control handler below funnels into this routine, so any change pushes the LA
    ''' details to the parent form at once.
    ''' </summary>
    Private Sub ChangeInLASection() ' In code Update function will be called.

        'LA Proof Change & EBI Indicator from Life asia not brought from table. If change, update table value.
        Common.blnSetData = False 'So that validate input data does not populate the objects with screen values
        SetLADetails()

        ' Runs after SetLADetails so the parent receives the details just set.
        Call objFrmProduct.UpdateLADataINALLPRODUCT() 'While KeyStage is calling NO need. This will be called at the time of Finalize.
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

    ''' <summary>
    ''' TextChanged fires for each character typed, so the update runs on every keystroke in this
    ''' box and the PIN box.
    ''' </summary>
    Private Sub txtLAMICRCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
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
    ''' Copies LA values from Common and disables each control. A SelectedIndex assignment that
    ''' changes the index raises SelectedIndexChanged, which runs ChangeInLASection.
    ''' </summary>
    Public Sub UpdateLASection() 'Parent function called to update the Screen.
        AppNo = Common.strApplicationNumber
        txtLAApplicationNo.Enabled = False
        cmbLAAddressProof.SelectedIndex = Common.intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False
        cmbLAIdentityProof.SelectedIndex = Common.intIdentityProof
        cmbLAIdentityProof.Enabled = False
        cmbLAIncomeProof.SelectedIndex = Common.intIncomeProof
        cmbLAIncomeProof.Enabled = False
        IsSignedBI = Common.blnEBIProof
        chkLAEBIProofProvided.Enabled = False
        MicrCode = Common.strMICRCode
        txtLAMICRCode.Enabled = False
        PinCode = Common.strPINCode
        txtLAPinCode.Enabled = False
        IsHtWtSubmitted = Common.blnHTWT
        chkLAHtWt.Enabled = False

        IsNomPropAppointee = Common.blnNominee
        chkLANomProposerAppointee.Enabled = False
    End Sub
#End Region

#Region "Upfront Calculations"

    ''' <summary>
    ''' Does nothing until both load flags are set. ValidateInputData's return value is not checked;
    ''' AllocateUpfrontValues runs either way.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And LoadEXE Then
            Call ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub

    ''' <summary>
    ''' Tax is 1.5% on the base premium (plus NSAP charges when the age-proof test is true) and 10%
    ''' on rider premiums, and cess is 3% of tax. E.g. premium 20000 with riders 1000 and no NSAP
    ''' gives 300 + 100 = 400 tax and 12 cess.
    ''' </summary>
    Private Function AllocateUpfrontValues()

        txtFRDRPremInst1.Text = System.Math.Round(dPremiumAmount)
        txtFRDRPremInst2.Text = dADBRPremDouble
        txtFRDRPremInst3.Text = dABRPremDouble
        txtFRDRPremInst4.Text = dCIRPremDouble

        If Common.AgeProofType(AgeProof) Then 'if photo or no age proof
            txtNSAPExtra.Text = dNSAPCharges
            txtPremInst.Text = System.Math.Round(dPremiumAmount + dADBRPremDouble + dABRPremDouble + dCIRPremDouble + dNSAPCharges)
            dServiceTax = System.Math.Round((dPremiumAmount + dNSAPCharges) * 0.015 + (dADBRPremDouble + dABRPremDouble + dCIRPremDouble) * 0.1)
            dEduCess = System.Math.Round(0.03 * dServiceTax)
            txtServiceTax.Text = dServiceTax
            txtEduCess.Text = dEduCess
        Else
            txtNSAPExtra.Text = "0"
            txtPremInst.Text = System.Math.Round(dPremiumAmount + dADBRPremDouble + dABRPremDouble + dCIRPremDouble)
            dServiceTax = System.Math.Round(dPremiumAmount * 0.015 + (dADBRPremDouble + dABRPremDouble + dCIRPremDouble) * 0.1)
            dEduCess = System.Math.Round(0.03 * dServiceTax)
            txtServiceTax.Text = dServiceTax
            txtEduCess.Text = dEduCess
        End If
        txtPremArrear.Text = dPremiumArrear
        txtStdEduCessArrears.Text = dSTEduCessArrear
        txtInterestAmt.Text = dInterestAmount
        If Common.AgeProofType(AgeProof) Then 'if photo or no age proof
            txtTotFirstPrem.Text = System.Math.Round(dTotalFirstPremXRT)
        Else
            txtTotFirstPrem.Text = System.Math.Round(dTotalFirstPremWOXRT)
            dTotalFirstPremium = txtTotFirstPrem.Text
            dPremInst = txtPremInst.Text
        End If


        ' Yearly is taken as is, half-yearly is doubled, and any other mode is multiplied by 12.
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            EBIAnnualPremium = dPremInst + dServiceTax + dEduCess
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            EBIAnnualPremium = (dPremInst + dServiceTax + dEduCess) * 2
        Else
            EBIAnnualPremium = (dPremInst + dServiceTax + dEduCess) * 12
        End If

        ' Mod 0.5 = 0 picks whole and half values. Ceiling lifts a half upward (24000.5 -> 24001),
        ' where Math.Round's default banker's rounding would give 24000; other values round
        ' normally (24000.3 -> 24000).
        If EBIAnnualPremium Mod 0.5 = 0 Then
            EBIAnnualPremium = System.Math.Ceiling(EBIAnnualPremium)
        Else
            EBIAnnualPremium = System.Math.Round(EBIAnnualPremium)
        End If

    End Function
#End Region

#Region "OBTERO Changes"

    Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        objParameterToRead = New EBIParameters
        ' The minimum comes from the parameter table on each channel change and may then be
        ' overridden below.
        intMinAP = objParameterToRead.getValueForSArray("FEL_MinAP", 0)
        ' Agency and proprietary channels get a fixed minimum annual premium only when the
        ' OBTERO channel flag is off.
        If Common.B_OBTERO_SaleChannel = False Then
            If (cmbSalesChannel.Text.ToUpper = "AGENCY" Or cmbSalesChannel.Text.ToUpper = "PROPRIETARY") Then
                intMinAP = 12000.0 'change this when new product is released
            End If
            ' The channel text is stored in both branches, and the insert writes it with its
            ' quotes doubled.
            strSalesChannel = cmbSalesChannel.Text
        Else
            strSalesChannel = cmbSalesChannel.Text
        End If
    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Call Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Call Enable_PAn()
    End Sub


    ''' <summary>
    ''' Nothing changes while TotalFPD is empty. The PAN and Form 60 options are enabled only for
    ''' pay mode index 0 with a total of at least 45000; otherwise both are disabled and cleared.
    ''' AndAlso means Double.Parse runs only for index 0, where non-numeric text raises a
    ''' FormatException.
    ''' </summary>
    Sub Enable_PAn()
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
                Me.ChkPan.Enabled = True
                Me.chkFrm60.Enabled = True
            Else
                Me.ChkPan.Enabled = False
                Me.chkFrm60.Enabled = False
                Me.IsPan = False
                Me.IsForm60 = False
            End If
        End If
    End Sub


    ''' <summary>
    ''' The two handlers keep the options exclusive: a true IsPan clears IsForm60, and a true
    ''' IsForm60 clears IsPan.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If IsPan = True Then
            Me.IsForm60 = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            Me.IsPan = False
        End If
    End Sub


#End Region

End Class
