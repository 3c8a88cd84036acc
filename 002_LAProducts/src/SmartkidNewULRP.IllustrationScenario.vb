' Adds to the class a year-by-year projection of one growth scenario for the policy:
' EBI_Generate_Scenario_SKUL checks each year's premium change, sum assured change and withdrawal
' against parameter limits. It then works out the year's charges and fund values, and writes them
' as one row of dTempEBI_SKUL. Each year's opening fund comes from the previous row's columns 24
' and 25, or, when RGF is checked, from running values passed back into RGFFMC_FV and FIXED_FMC_FV
' for the first five years. Scenario 0 (10% growth) must run before scenario 1 (6%), because the
' scenario 1 run merges its columns into the table kept from scenario 0 and then writes one SKULRP
' row per year. A failed check shows a message, sets bComplete to False and leaves
' dPremiumAmount_SKUL and dDeathBenefit_SKUL at the values reached in the failing year.
Partial Public Class SmartkidNewULRP
    Inherits Product

#Region "Generate Scenario EBI for SKUL"
    ''' <summary>
    ''' iScenario_SKUL picks the growth factor: 0 compounds by 1.1 and 1 by 1.06, matching the 10%
    ''' and 6% in the messages; any other value computes no fund management charge or fund value in
    ''' the plain path.
    ''' </summary>
    Public Sub EBI_Generate_Scenario_SKUL(ByRef iScenario_SKUL As Short)
        Dim objEBIParams As New EBIParameters

        Dim iTermCounter As Short
        Dim iYear_SKUL As Short = 0
        Dim dFMC_SKUL As Double
        Dim dFundMgmtCharge As Double
        Dim dMidFV_RGF As Double = 0
        Dim dMidFV_Fixed As Double = 0
        Dim dMidFV_Only As Double = 0
        Dim dMidFV_FixedOnly As Double = 0
        Dim RGF As Double = 0
        Dim dFixed_SKUL As Double = 0
        Dim Fixedfunds As Double = 0
        Dim RGFOnly As Double = 0
        Dim FixedFMCOnly As Double = 0
        Dim dGBFValue_RGF As Double = 0
        Dim dFV_RGF As Double = 0
        Dim dGBFValue_Only As Double = 0
        Dim dFV_Only As Double = 0
        Dim dFV_Main_RGF As Double
        Dim dFV_BR_RGF As Double
        Dim dFV_Main_Only As Double
        Dim dOtherCharges As Double
        Dim dMortality_SKUL As Double
        Dim dIBRCharge_SKUL As Double
        Dim dWOPRCharge_SKUL As Double
        Dim dADBRCharge_SKUL As Double
        Dim dBonusRate_SKUL As Double
        Dim dTotSA_SKUL As Double
        Dim dSurrenderValue_SKUL As Double
        Dim dRiderCharges As Double
        Dim dRRBCharges As Double
        Dim dTotalCharges As Double
        Dim dbTopupSA As Double
        ' Holds iTerm_SKUL + 1 slots, of which slot year − 1 is filled each year; the insert loop
        ' reads it back by row index.
        Dim dTopupSAByYear(iTerm_SKUL) As Double
        Dim dDBTopupSA_SKUL As Double
        Dim dRiderRestrictionFactor_SKUL As Double

        Dim PremiumChangeFlag As Boolean

        ' htFields tracks the path that includes mortality charges and htAllFields the path with
        ' mortality set to zero; both collect keys for years 1 to 5 only and are handed to
        ' RGFFV_Last in year 5.
        Dim htFields As New Hashtable
        Dim htAllFields As New Hashtable

        ' One row per policy year at index year − 1, columns 0 to 30. The two scenarios use
        ' separate columns: 28 and 30 for scenario 0, 27 and 29 for scenario 1.
        ReDim dTempEBI_SKUL(iTerm_SKUL, 30)

        ' Starting sum assured and premium are saved here so that they can be restored after the
        ' loop undoes the yearly changes.
        dInitialDeathBenefit_SKUL = dDeathBenefit_SKUL
        PremiumChangeFlag = False
        dInitialPremiumAmount_SKUL = dPremiumAmount_SKUL
        sProductCode = objEBIParams.getValueForString("SKUL_ProductCode")
        ReDim dIRR(iTerm_SKUL)
        For iTermCounter = 1 To iTerm_SKUL
            iYear_SKUL = iTermCounter
            dTempEBI_SKUL(iTermCounter - 1, 0) = iTermCounter
            ' Attained age for the row, e.g. entry age 30 gives 30 in year 1 and 34 in year 5.
            dTempEBI_SKUL(iTermCounter - 1, 1) = iTermCounter + iAge_SKUL - 1

            ' Each year restarts from the initial premium, so a premium change counts only in its
            ' own year, e.g. 50,000 with −10,000 in year 3 gives 40,000 in year 3 and 50,000 again
            ' in year 4.
            dPremiumAmount_SKUL = dInitialPremiumAmount_SKUL
            If Not TheIDDPAmountForTheYear_SKUL(iTermCounter) = 0 Then
                dPremiumAmount_SKUL = dPremiumAmount_SKUL + TheIDDPAmountForTheYear_SKUL(iTermCounter)
                ' The changed premium must stay above the absolute minimum SKUL_MinAP and above
                ' the SKUL_MinIDDP fraction of the initial premium; with a fraction of 0.5 and
                ' 50,000 initial, anything under 25,000 is rejected.
                If dPremiumAmount_SKUL < objEBIParams.getValueForSArray("SKUL_MinAP", 0) Then
                    MessageBox.Show("Decrease in Premium exceeds minimum premium limit in the year " & CStr(iTermCounter), StrProductName)
                    bComplete = False
                    Exit Sub
                ElseIf dPremiumAmount_SKUL < (dInitialPremiumAmount_SKUL * objEBIParams.getValueForSArray("SKUL_MinIDDP", 0)) Then
                    MessageBox.Show("Decrease in Premium exceeds limit in the year " & CStr(iTermCounter), StrProductName)
                    bComplete = False
                    Exit Sub
                Else
                    PremiumChangeFlag = True
                End If
            Else
                If PremiumChangeFlag = False Then
                    dPremiumAmount_SKUL = dInitialPremiumAmount_SKUL
                End If
            End If
            dTempEBI_SKUL(iTermCounter - 1, 23) = Math.Round(TheIDDPAmountForTheYear_SKUL(iTermCounter))
            dTempEBI_SKUL(iTermCounter - 1, 2) = Math.Round(dPremiumAmount_SKUL)

            Dim dbTopup As Double = Me.TheTopUpAmount(iTermCounter)
            ' A year with no top-up sum assured reuses the last nonzero one, so inputs 0, 100000,
            ' 0, 0 give 0, 100000, 100000, 100000 for the year's cover.
            dbTopupSA = Me.TheTopUpSumAssured(iTermCounter)

            If dbTopupSA = 0 And dDBTopupSA_SKUL <> 0 Then
                dbTopupSA = dDBTopupSA_SKUL
            Else
                dDBTopupSA_SKUL = dbTopupSA
            End If
            dTopupSAByYear(iTermCounter - 1) = dbTopupSA
            dTempEBI_SKUL(iTermCounter - 1, 14) = Math.Round(dbTopup)

            Dim dbWithdrawal As Double = Me.TheWithDrawlForTheYear_SKUL(iTermCounter)

            dTempEBI_SKUL(iTermCounter - 1, 15) = Math.Round(dbWithdrawal)
            ' Used as a percentage of the pre-withdrawal fund value in the withdrawal check that
            ' applies from year 6.
            dRiderRestrictionFactor_SKUL = objEBIParams.getValueForSArray("SKUL_MaxWDPer", 0)
            ' If the withdrawal is below 2000 it is not supposed to be allowed
            If Double.Parse(dbWithdrawal) < 2000 And Double.Parse(dbWithdrawal) > 0 Then
                MessageBox.Show("Min. Total Withdrawl should be greater than 2000.", StrProductName)
                bComplete = False
                Exit Sub
            ElseIf dDeathBenefit_SKUL + TheIDDBAmountForTheYear_SKUL(iTermCounter) < 0 And TheIDDBAmountForTheYear_SKUL(iTermCounter) <> 0 Then
                MessageBox.Show("Decrease in Sum Assured during the year " & CStr(iTermCounter) & " exceeds the limit", StrProductName)
                bComplete = False
                Exit Sub
            Else
                dDeathBenefit_SKUL = dDeathBenefit_SKUL + TheIDDBAmountForTheYear_SKUL(iTermCounter)
                dTempEBI_SKUL(iTermCounter - 1, 22) = Math.Round(TheIDDBAmountForTheYear_SKUL(iTermCounter))
                dTempEBI_SKUL(iTermCounter - 1, 3) = Math.Round(dDeathBenefit_SKUL)
            End If
            If dDeathBenefit_SKUL < 0 Then
                MessageBox.Show("Sum Assured below zero, System cannot proceed.", StrProductName)
                bComplete = False
                Exit Sub
            End If

            Dim dTempPremium As Double = dPremiumAmount_SKUL
            ' The initial charge depends on the year's premium and the policy year, plus 1% of any
            ' top-up, and service tax and cess are then added.
            dFMC_SKUL = objEBIParams.getInitialChargesForSKUL(dTempPremium, iTermCounter)
            dFMC_SKUL = dFMC_SKUL + (dbTopup * 0.01)
            dFMC_SKUL = IncludingSTandCess(dFMC_SKUL)

            dTempEBI_SKUL(iTermCounter - 1, 4) = dFMC_SKUL

            ' Column 26 is the amount left to invest: the rounded premium plus top-up minus the
            ' initial charge, e.g. 50,000 + 0 − 2,000 = 48,000.
            dTempEBI_SKUL(iTermCounter - 1, 26) = Double.Parse(dTempEBI_SKUL(iTermCounter - 1, 2)) + dbTopup - Double.Parse(dTempEBI_SKUL(iTermCounter - 1, 4))

            If iTermCounter <= 5 Then htFields("AAI" & CStr(iTermCounter)) = dTempEBI_SKUL(iTermCounter - 1, 26)
            If iTermCounter <= 5 Then htAllFields("AAI" & CStr(iTermCounter)) = dTempEBI_SKUL(iTermCounter - 1, 26)

            'Policy maintenance charges
            dOtherCharges = objEBIParams.getPolicyAdminChargesForSKUL(iTermCounter, 1)

            dOtherCharges = IncludingSTandCess(dOtherCharges)
            dTempEBI_SKUL(iTermCounter - 1, 16) = dOtherCharges

            If iTermCounter <= 5 Then htFields("Polad" & CStr(iTermCounter)) = dTempEBI_SKUL(iTermCounter - 1, 16)
            If iTermCounter <= 5 Then htAllFields("Polad" & CStr(iTermCounter)) = dTempEBI_SKUL(iTermCounter - 1, 16)

            'Mortality charges
            dMortality_SKUL = objEBIParams.getMortalityChargesForSKUL(dTempEBI_SKUL(iTermCounter - 1, 3) + dbTopupSA, dFV_Main_RGF, dTempPremium, dTotalCharges, CShort(iTermCounter + iAge_SKUL - 1), iGender_SKUL)

            ' The cap overwrites the field itself, so the capped value is also what the SKULRP
            ' insert records.
            If dIBR_SKUL > 1000000 Then
                dIBR_SKUL = 1000000
            End If
            ' A rider is charged while iTermCounter + iAge_SKUL stays within SKUL_RiderExitAge;
            ' with entry age 30 and exit age 60 it runs through year 30. The rider term is parsed
            ' from its text box every year, so a non-numeric entry throws.
            If (bIBR_SKUL = True And iTermCounter + iAge_SKUL <= objEBIParams.getValueForSArray("SKUL_RiderExitAge", 0)) Then
                dIBRCharge_SKUL = objEBIParams.getIBRChargesForSKUL(iAge_SKUL, dIBR_SKUL, iGender_SKUL, CShort(Integer.Parse(txtFRDRiderTerm2.Text)), iTermCounter)
            Else
                dIBRCharge_SKUL = 0
            End If

            dMortality_SKUL = dMortality_SKUL + dIBRCharge_SKUL

            If (bWOP_SKUL = True And iTermCounter + iAge_SKUL <= objEBIParams.getValueForSArray("SKUL_RiderExitAge", 0)) Then
                dWOPRCharge_SKUL = objEBIParams.getWOPRChargesForSKUL(iAge_SKUL, dTempEBI_SKUL(iTermCounter - 1, 2), iGender_SKUL, CShort(Integer.Parse(txtFRDRiderTerm3.Text)), iTermCounter)
            Else
                dWOPRCharge_SKUL = 0
            End If

            ' The ADB rider sum assured is capped at SKUL_MaxRiderSA. Its charge is a rate per
            ' 1,000 of cover, so a rate of 1 on 200,000 gives 200.
            If dADBRSA_SKUL > objEBIParams.getValueForSArray("SKUL_MaxRiderSA", 0) Then
                dADBRSA_SKUL = objEBIParams.getValueForSArray("SKUL_MaxRiderSA", 0)
            End If
            If (bADBR_SKUL = True And iTermCounter + iAge_SKUL <= objEBIParams.getValueForSArray("SKUL_RiderExitAge", 0)) Then
                dADBRCharge_SKUL = objEBIParams.getValueForSArray("SKUL_ADBRCharges", 0) * dADBRSA_SKUL / 1000 ' ADB Rider
            Else
                dADBRCharge_SKUL = 0
            End If

            dMortality_SKUL = dMortality_SKUL + dADBRCharge_SKUL

            dTempEBI_SKUL(iTermCounter - 1, 17) = dADBRCharge_SKUL

            'Premium paying charges
            dPP_SKUL = objEBIParams.getPPChargesForSKUL(iAge_SKUL, dTempEBI_SKUL(iTermCounter - 1, 2), iGender_SKUL, iTerm_SKUL, iTermCounter)
            dMortality_SKUL = dMortality_SKUL + dPP_SKUL

            dTempEBI_SKUL(iTermCounter - 1, 18) = dRiderCharges

            dTempEBI_SKUL(iTermCounter - 1, 19) = dRRBCharges

            'Calculating the total additional charges per year
            dMortality_SKUL = dMortality_SKUL + dRRBCharges + dWOPRCharge_SKUL

            ' Past the vesting age all risk and rider charges are zero. Otherwise tax is added,
            ' and only the stored column is rounded; the unrounded figure goes into the fund
            ' calculations.
            If CShort(iTermCounter + iAge_SKUL - 1) > objEBIParams.getValueForSArray("SKUL_VestingAge", 0) Then
                dTempEBI_SKUL(iTermCounter - 1, 5) = 0
                dMortality_SKUL = 0
            Else
                dMortality_SKUL = IncludingSTandCess(dMortality_SKUL)
                dTempEBI_SKUL(iTermCounter - 1, 5) = Math.Round(dMortality_SKUL)
            End If

            If iTermCounter <= 5 Then htFields("Other" & CStr(iTermCounter)) = dTempEBI_SKUL(iTermCounter - 1, 5)
            ' The mortality-free path records zero risk charges, which keeps its fund value free
            ' of them.
            If iTermCounter <= 5 Then htAllFields("Other" & CStr(iTermCounter)) = 0
            'Calculates the compounded bonuses
            'The bonus is initially calculated based on the initial Premium. When there are changes in the Premium, 
            'for simplicity of the calculations we will assume that the bonus rate does not change
            If (dPremiumAmount_SKUL <> 0) Then
                dBonus_SKUL = 0
                ' The rate depends on the year and last year's fund value. It is applied to the
                ' initial premium and added to the fund value after growth.
                dBonusRate_SKUL = objEBIParams.getBonusRate_SKUL(iTermCounter, dFV_Main_RGF)
                'Calculating the per year bonus
                dBonus_SKUL = dBonusRate_SKUL * dInitialPremiumAmount_SKUL
                dTempEBI_SKUL(iTermCounter - 1, 13) = dBonus_SKUL
            Else
                dBonus_SKUL = 0
            End If

            'Fund management charges
            dFundMgmtCharge = sumProduct(Double.Parse(txtFRDGrowth.Text) + Double.Parse(txtFRDMultiplier.Text) + Double.Parse(txtFRDRICH.Text), Double.Parse(txtFRDBalance.Text) + Double.Parse(txtFRDFlexiBal.Text), Double.Parse(txtFRDProtecter.Text), Double.Parse(txtFRDPreserver.Text), objEBIParams.getInvestmentManagmentChargesForSKUL(0), objEBIParams.getInvestmentManagmentChargesForSKUL(2), objEBIParams.getInvestmentManagmentChargesForSKUL(1), objEBIParams.getInvestmentManagmentChargesForSKUL(3))

            dFundMgmtCharge = IncludingSTandCess(dFundMgmtCharge)

            ' The RGF routines apply only in years 1 to 5. From year 6 the plain formulas below
            ' take over, using the column 24 and 25 values that the RGF years stored.
            If chkFRDRGF.Checked = True And iTermCounter <= 5 Then
                ' The same running values are passed to both calls, once with the year's mortality
                ' and once with zero for the mortality-free path.
                dMidFV_RGF = RGFFMC_FV(FMCorFV.FMC, iTermCounter, dGBFValue_RGF, dFV_RGF, dTempEBI_SKUL(iTermCounter - 1, 26), dOtherCharges, dMortality_SKUL, iScenario_SKUL)

                dMidFV_Only = RGFFMC_FV(FMCorFV.FMC, iTermCounter, dGBFValue_Only, dFV_Only, dTempEBI_SKUL(iTermCounter - 1, 26), dOtherCharges, 0, iScenario_SKUL)
                If iTermCounter <= 5 Then htFields("RGFFMC" & CStr(iTermCounter)) = dMidFV_RGF
                If iTermCounter <= 5 Then htAllFields("RGFFMC" & CStr(iTermCounter)) = dMidFV_Only

                dMidFV_Fixed = FIXED_FMC_FV(FMCorFV.FMC, dFundMgmtCharge / 100, iTermCounter, dGBFValue_RGF, dFV_RGF, dTempEBI_SKUL(iTermCounter - 1, 26), dOtherCharges, dMortality_SKUL, iScenario_SKUL, dbWithdrawal)
                dMidFV_FixedOnly = FIXED_FMC_FV(FMCorFV.FMC, dFundMgmtCharge / 100, iTermCounter, dGBFValue_Only, dFV_Only, dTempEBI_SKUL(iTermCounter - 1, 26), dOtherCharges, 0, iScenario_SKUL, dbWithdrawal)
                If iTermCounter <= 5 Then htFields("FixedFMC" & CStr(iTermCounter)) = dMidFV_Fixed
                If iTermCounter <= 5 Then htAllFields("FixedFMC" & CStr(iTermCounter)) = dMidFV_FixedOnly

                ' Only this scenario's column is written, so the other scenario's charge column
                ' stays zero in this table.
                If iScenario_SKUL = 0 Then
                    dTempEBI_SKUL(iTermCounter - 1, 28) = dMidFV_RGF + dMidFV_Fixed
                Else
                    dTempEBI_SKUL(iTermCounter - 1, 27) = dMidFV_RGF + dMidFV_Fixed
                End If

                dTotalCharges = dFMC_SKUL + dMortality_SKUL + dOtherCharges + (dMidFV_RGF + dMidFV_Fixed)

                If iScenario_SKUL = 0 Then
                    dTempEBI_SKUL(iTermCounter - 1, 30) = dTotalCharges
                Else
                    dTempEBI_SKUL(iTermCounter - 1, 29) = dTotalCharges
                End If
            Else
                If iScenario_SKUL = 0 Then
                    If iTermCounter = 1 Then
                        ' Charge = (amount invested − admin − risk charges) × rate% × growth. For
                        ' example, 48,000 − 600 − 400 = 47,000 at 1.5% and 1.1 gives 775.5.
                        dTempEBI_SKUL(iTermCounter - 1, 28) = (Double.Parse(dTempEBI_SKUL(iTermCounter - 1, 26)) - Double.Parse(dTempEBI_SKUL(iTermCounter - 1, 16)) - Double.Parse(dTempEBI_SKUL(iTermCounter - 1, 5))) * dFundMgmtCharge / 100 * 1.1
                    Else
                        ' From year 2 the base also includes last year's rounded fund value in
                        ' column 24, minus this year's withdrawal.
                        dTempEBI_SKUL(iTermCounter - 1, 28) = (Double.Parse(dTempEBI_SKUL(iTermCounter - 1 - 1, 24)) - dbWithdrawal + Double.Parse(dTempEBI_SKUL(iTermCounter - 1, 26)) - Double.Parse(dTempEBI_SKUL(iTermCounter - 1, 16)) - Double.Parse(dTempEBI_SKUL(iTermCounter - 1, 5))) * dFundMgmtCharge / 100 * 1.1
                    End If

                    dTotalCharges = dFMC_SKUL + dMortality_SKUL + dOtherCharges + Double.Parse(dTempEBI_SKUL(iTermCounter - 1, 28))
                    dTempEBI_SKUL(iTermCounter - 1, 30) = dTotalCharges
                ElseIf iScenario_SKUL = 1 Then

                    If iTermCounter = 1 Then
                        dTempEBI_SKUL(iTermCounter - 1, 27) = (Double.Parse(dTempEBI_SKUL(iTermCounter - 1, 26)) - Double.Parse(dTempEBI_SKUL(iTermCounter - 1, 16)) - Double.Parse(dTempEBI_SKUL(iTermCounter - 1, 5))) * dFundMgmtCharge / 100 * 1.06
                    Else
                        dTempEBI_SKUL(iTermCounter - 1, 27) = (Double.Parse(dTempEBI_SKUL(iTermCounter - 1 - 1, 24)) - dbWithdrawal + Double.Parse(dTempEBI_SKUL(iTermCounter - 1, 26)) - Double.Parse(dTempEBI_SKUL(iTermCounter - 1, 16)) - Double.Parse(dTempEBI_SKUL(iTermCounter - 1, 5))) * dFundMgmtCharge / 100 * 1.06
                    End If

                    dTotalCharges = dFMC_SKUL + dMortality_SKUL + dOtherCharges + Double.Parse(dTempEBI_SKUL(iTermCounter - 1, 27))
                    dTempEBI_SKUL(iTermCounter - 1, 29) = dTotalCharges

                End If
            End If

            ' Column 6 holds the total charges of whichever scenario is running.
            dTempEBI_SKUL(iTermCounter - 1, 6) = dTotalCharges

            If chkFRDRGF.Checked = True And iTermCounter <= 5 Then
                ' Year 5 closes the RGF portion with RGFFV_Last over the keys gathered in years 1
                ' to 5; years 1 to 4 get their value from RGFFMC_FV in fund value mode.
                If iTermCounter = 5 Then
                    RGF = Math.Round(RGFFV_Last(htFields, iScenario_SKUL))
                    RGFOnly = Math.Round(RGFFV_Last(htAllFields, iScenario_SKUL))
                    If iTermCounter <= 5 Then htFields("RGFFV" & CStr(iTermCounter)) = RGF
                    If iTermCounter <= 5 Then htAllFields("RGFFV" & CStr(iTermCounter)) = RGFOnly
                Else
                    RGF = RGFFMC_FV(FMCorFV.FV, iTermCounter, dGBFValue_RGF, dFV_RGF, dTempEBI_SKUL(iTermCounter - 1, 26), dOtherCharges, dMortality_SKUL, iScenario_SKUL)
                    RGFOnly = RGFFMC_FV(FMCorFV.FV, iTermCounter, dGBFValue_Only, dFV_Only, dTempEBI_SKUL(iTermCounter - 1, 26), dOtherCharges, 0, iScenario_SKUL)
                    If iTermCounter <= 5 Then htFields("RGFFV" & CStr(iTermCounter)) = RGF
                    If iTermCounter <= 5 Then htAllFields("RGFFV" & CStr(iTermCounter)) = RGFOnly
                End If

                ' There are three fixed-fund values: with withdrawal and mortality, without the
                ' withdrawal (used as the base for the withdrawal limit), and mortality-free. The
                ' bonus is added to each.
                dFixed_SKUL = FIXED_FMC_FV(FMCorFV.FV, dFundMgmtCharge / 100, iTermCounter, dGBFValue_RGF, dFV_RGF, dTempEBI_SKUL(iTermCounter - 1, 26), dOtherCharges, dMortality_SKUL, iScenario_SKUL, dbWithdrawal) + dBonus_SKUL

                Fixedfunds = FIXED_FMC_FV(FMCorFV.FV, dFundMgmtCharge / 100, iTermCounter, dGBFValue_RGF, dFV_RGF, dTempEBI_SKUL(iTermCounter - 1, 26), dOtherCharges, dMortality_SKUL, iScenario_SKUL, 0) + dBonus_SKUL
                FixedFMCOnly = FIXED_FMC_FV(FMCorFV.FV, dFundMgmtCharge / 100, iTermCounter, dGBFValue_Only, dFV_Only, dTempEBI_SKUL(iTermCounter - 1, 26), dOtherCharges, 0, iScenario_SKUL, dbWithdrawal) + dBonus_SKUL
                If iTermCounter <= 5 Then htFields("FixedFV" & CStr(iTermCounter)) = dFixed_SKUL
                If iTermCounter <= 5 Then htAllFields("FixedFV" & CStr(iTermCounter)) = FixedFMCOnly
                ' These assignments feed next year's RGFFMC_FV and FIXED_FMC_FV calls, so they
                ' must stay after this year's calls.
                dGBFValue_RGF = RGF
                dFV_RGF = dFixed_SKUL

                dFV_Main_RGF = RGF + dFixed_SKUL
                dFV_BR_RGF = RGF + Fixedfunds

                dGBFValue_Only = RGFOnly
                dFV_Only = FixedFMCOnly
                dFV_Main_Only = RGFOnly + FixedFMCOnly

            Else
                If iScenario_SKUL = 0 Then
                    If iTermCounter = 1 Then
                        ' Fund value = (invested − admin − risk charges) × (1 − rate%) × growth +
                        ' bonus. For example, 47,000 × 0.985 × 1.1 = 50,924.5 before the bonus.
                        dFV_Main_RGF = (dTempEBI_SKUL(iTermCounter - 1, 26) - dTempEBI_SKUL(iTermCounter - 1, 16) - dTempEBI_SKUL(iTermCounter - 1, 5)) * (1 - dFundMgmtCharge / 100) * 1.1 + dBonus_SKUL
                        ' The mortality-free value leaves out the risk charges. From year 2 it
                        ' rolls forward from column 25 instead of column 24.
                        dFV_Main_Only = (dTempEBI_SKUL(iTermCounter - 1, 26) - dTempEBI_SKUL(iTermCounter - 1, 16)) * (1 - dFundMgmtCharge / 100) * 1.1 + dBonus_SKUL
                    Else
                        dFV_Main_RGF = (dTempEBI_SKUL(iTermCounter - 1 - 1, 24) - dbWithdrawal + dTempEBI_SKUL(iTermCounter - 1, 26) - dTempEBI_SKUL(iTermCounter - 1, 16) - dTempEBI_SKUL(iTermCounter - 1, 5)) * (1 - dFundMgmtCharge / 100) * 1.1 + dBonus_SKUL
                        ' The pre-withdrawal value is only computed here, for scenario 0 from year
                        ' 2, and only the year 6 and later check reads it.
                        dFV_BR_RGF = (dTempEBI_SKUL(iTermCounter - 1 - 1, 24) - 0 + dTempEBI_SKUL(iTermCounter - 1, 26) - dTempEBI_SKUL(iTermCounter - 1, 16) - dTempEBI_SKUL(iTermCounter - 1, 5)) * (1 - dFundMgmtCharge / 100) * 1.1 + dBonus_SKUL
                        dFV_Main_Only = (dTempEBI_SKUL(iTermCounter - 1 - 1, 25) - dbWithdrawal + dTempEBI_SKUL(iTermCounter - 1, 26) - dTempEBI_SKUL(iTermCounter - 1, 16)) * (1 - dFundMgmtCharge / 100) * 1.1 + dBonus_SKUL
                    End If
                ElseIf iScenario_SKUL = 1 Then
                    If iTermCounter = 1 Then
                        dFV_Main_RGF = (dTempEBI_SKUL(iTermCounter - 1, 26) - dTempEBI_SKUL(iTermCounter - 1, 16) - dTempEBI_SKUL(iTermCounter - 1, 5)) * (1 - dFundMgmtCharge / 100) * 1.06 + dBonus_SKUL
                        dFV_Main_Only = (dTempEBI_SKUL(iTermCounter - 1, 26) - dTempEBI_SKUL(iTermCounter - 1, 16)) * (1 - dFundMgmtCharge / 100) * 1.06 + dBonus_SKUL
                    Else
                        dFV_Main_RGF = (dTempEBI_SKUL(iTermCounter - 1 - 1, 24) - dbWithdrawal + dTempEBI_SKUL(iTermCounter - 1, 26) - dTempEBI_SKUL(iTermCounter - 1, 16) - dTempEBI_SKUL(iTermCounter - 1, 5)) * (1 - dFundMgmtCharge / 100) * 1.06 + dBonus_SKUL
                        dFV_Main_Only = (dTempEBI_SKUL(iTermCounter - 1 - 1, 25) - dbWithdrawal + dTempEBI_SKUL(iTermCounter - 1, 26) - dTempEBI_SKUL(iTermCounter - 1, 16)) * (1 - dFundMgmtCharge / 100) * 1.06 + dBonus_SKUL
                    End If
                End If
            End If

            ' To avoid error by enabling scenario = 1; so only for scenario 0, this test is done
            If iScenario_SKUL = 0 Then
                If iTermCounter >= 6 Then
                    ' A withdrawal may not exceed SKUL_MaxWDPer percent of the pre-withdrawal
                    ' fund, e.g. 20% of 100,000 allows up to 20,000. Because this branch runs only
                    ' for scenario 0, the IIf in the messages always shows 10.
                    If dFV_BR_RGF * dRiderRestrictionFactor_SKUL / 100 < dbWithdrawal Then
                        MessageBox.Show("Withdrawl Exceeds " & CStr(dRiderRestrictionFactor_SKUL) & "% of fund value, in the year " & CStr(iTermCounter) & ", for " & IIf(iScenario_SKUL = 0, 10, 6) & "% scenario.", StrProductName)
                        bComplete = False
                        Exit Sub
                    ElseIf dFV_Main_RGF < (1.1 * dInitialPremiumAmount_SKUL) Then
                        MessageBox.Show("The fund value has reduced below 110% of the annual premium due to the withdrawals in " & IIf(iScenario_SKUL = 0, 10, 6) & "% scenario. Policy Closed. Cannot proceed. Please select a term below " & iTermCounter & " years.", StrProductName)
                        bComplete = False
                        Exit Sub
                    End If
                End If
            End If

            ' Next year's formulas read these rounded values back as the opening fund.
            dTempEBI_SKUL(iTermCounter - 1, 24) = Math.Round(dFV_Main_RGF)
            dTempEBI_SKUL(iTermCounter - 1, 25) = Math.Round(dFV_Main_Only)
            ' Total cover uses the starting sum assured, not the value changed by sum assured
            ' changes, plus the carried top-up cover.
            dTotSA_SKUL = dInitialDeathBenefit_SKUL + dbTopupSA
            dTempEBI_SKUL(iTermCounter - 1, 11) = Math.Round(dTotSA_SKUL)
            dSurrenderValue_SKUL = objEBIParams.getSurrenderValueForSKUL(dFV_Main_RGF, iTermCounter)
            dTempEBI_SKUL(iTermCounter - 1, 12) = Math.Round(dSurrenderValue_SKUL)

            ' Cash flows for IRR: each year's outflow is premium plus top-up minus withdrawal. For
            ' a 3-year term with a 10,000 premium the array is −10,000, −10,000, −10,000, then the
            ' final mortality-free fund value in the last slot.
            dIRR(iTermCounter - 1) = -1 * (dPremiumAmount_SKUL + dbTopup - dbWithdrawal)
        Next iTermCounter
        dIRR(iTerm_SKUL) = dFV_Main_Only
        ' The yield is stored as a percent in the slot for this scenario; the SKULRP insert later
        ' reads both slots.
        dYield(iScenario_SKUL) = IRR(dIRR, 0) * 100

        'Re-store the initial sum assured and the premium as some of the changes might have been
        ' done to find the survival and the maturity

        dDeathBenefit_SKUL = dInitialDeathBenefit_SKUL
        dPremiumAmount_SKUL = dInitialPremiumAmount_SKUL
        PremiumChangeFlag = False

        ' Array assignment shares the same array object. The next run ReDims dTempEBI_SKUL into a
        ' new array, so dEBIof10_SKUL keeps the scenario 0 values.
        If iScenario_SKUL = 0 Then
            dEBIof10_SKUL = dTempEBI_SKUL
        Else
            For iTermCounter = 0 To iTerm_SKUL - 1
                ' The scenario 1 fund value, surrender value and total cover overwrite columns 17
                ' to 19 of the scenario 0 table, which held rider charge figures.
                dEBIof10_SKUL(iTermCounter, 17) = dTempEBI_SKUL(iTermCounter, 24)
                dEBIof10_SKUL(iTermCounter, 18) = dTempEBI_SKUL(iTermCounter, 12)
                dEBIof10_SKUL(iTermCounter, 19) = dTempEBI_SKUL(iTermCounter, 11)

                dEBIof10_SKUL(iTermCounter, 27) = dTempEBI_SKUL(iTermCounter, 27)
                dEBIof10_SKUL(iTermCounter, 29) = dTempEBI_SKUL(iTermCounter, 29)

                'Inserting values into the database.
                ''insert data to SKULRP table
                sarrdbsql(0) = ""
                ' The values are listed by position with no column names, so their order must
                ' match the SKULRP table's column order. Free text has single quotes doubled
                ' before it is embedded.
                sarrdbsql(0) = "Insert into SKULRP"

                sarrdbsql(0) = sarrdbsql(0) & " values('" & dEBIof10_SKUL(iTermCounter, 0) & "','" & dEBIof10_SKUL(iTermCounter, 1) & "','" & dEBIof10_SKUL(iTermCounter, 2) & "','" & dEBIof10_SKUL(iTermCounter, 15) & "','" & dEBIof10_SKUL(iTermCounter, 4) & "',"

                sarrdbsql(0) = sarrdbsql(0) & " '" & dEBIof10_SKUL(iTermCounter, 5) & "','" & dEBIof10_SKUL(iTermCounter, 16) & "','" & dEBIof10_SKUL(iTermCounter, 6) & "','" & dEBIof10_SKUL(iTermCounter, 17) & "','" & dEBIof10_SKUL(iTermCounter, 18) & "',"

                sarrdbsql(0) = sarrdbsql(0) & " '" & dEBIof10_SKUL(iTermCounter, 19) & "','" & dEBIof10_SKUL(iTermCounter, 24) & "','" & dEBIof10_SKUL(iTermCounter, 12) & "','" & dEBIof10_SKUL(iTermCounter, 11) & "',"

                sarrdbsql(0) = sarrdbsql(0) & " '" & Replace(sName_SKUL, "'", "''") & "','" & CStr(iAge_SKUL) & "','" & CStr(iTerm_SKUL) & "','" & CStr(dPremiumAmount_SKUL) & "','" & CStr(dDeathBenefit_SKUL) & "',"

                sarrdbsql(0) = sarrdbsql(0) & " '" & CStr(dMaxPercent_SKUL * 100) & "','" & CStr(dBalPercent_SKUL * 100) & "','" & CStr(dProPercent_SKUL * 100) & "','" & CStr(dPrePercent_SKUL * 100) & "','" & CStr(dADBRSA_SKUL) & "',"

                ' The 6% yield is written before the 10% yield.
                sarrdbsql(0) = sarrdbsql(0) & " '" & CStr(dIBR_SKUL) & "','" & CStr(dWOPSA_SKUL) & "','" & CStr(dYield(1)) & "','" & CStr(dYield(0)) & "',"

                sarrdbsql(0) = sarrdbsql(0) & " '" & Replace(cmbPODPaymentMode.Text, "'", "''") & "','" & Replace(txtPODModalPremium.Text, "'", "''") & "','" & dEBIof10_SKUL(iTermCounter, 26) & "','" & dEBIof10_SKUL(iTermCounter, 27) & "','" & dEBIof10_SKUL(iTermCounter, 28) & "','" & dEBIof10_SKUL(iTermCounter, 29) & "','" & dEBIof10_SKUL(iTermCounter, 30) & "','" & IIf(chkFRDRGF.Checked, "Yes", "No") & "'," & flgRGF & ","

                sarrdbsql(0) = sarrdbsql(0) & " '" & dFBalPercent_LFTS * 100 & "','" & dMultPercent_LFTS * 100 & "','" & dRichPercent_LFTS * 100 & "','" & dTopupSAByYear(iTermCounter) & "','" & dEBIof10_SKUL(iTermCounter, 14) & "')"

                ' One insert is executed per policy year, and only during the scenario 1 run.
                objDB.ExecuteNonSql(sarrdbsql)

            Next iTermCounter
        End If
    End Sub

#End Region

End Class
