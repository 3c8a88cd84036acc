' Builds the yearly benefit illustration for one growth scenario of this pension product and, on
' the second scenario, writes the combined rows to the LSP table; the other members handle the
' generate button and the life-assured section controls. For each policy year the scenario method
' fills one row of dTempEBI_LSP with premium, top-up, charges, fund, surrender value and death
' benefit. It carries the fund and the previous-year RGF and fixed values forward, and stores
' first-five-year figures in htRGF for RGFFV_Last. After the loop it derives a yield from the
' yearly cash flows and an annuity from the final fund. Scenario 0 must run before scenario 1,
' because the scenario 1 insert reads the rows, yield and annuity that scenario 0 leaves in class
' fields.
Imports LAProducts.Common
Imports System.Math
Partial Public Class LifeStageRPPension
    Inherits Product

    ''' <summary>
    ''' iScenario_LSP picks the growth multiplier and the output columns: 0 fills FMC and
    ''' total-charge columns 28 and 30 and keeps the rows, 1 fills columns 27 and 29 and writes the
    ''' database rows.
    ''' </summary>
    Public Sub EBI_Generate_Scenario_LSP(ByVal iScenario_LSP As Int16)

        Dim dEBIProduct_LSP As New EBIParameters
#Region "Variable Declaration"
        Dim DeathBenefit_LSP As Double
        Dim dPolicyAdminCharges_LSP As Double
        Dim dSurrenderCharges_LSP As Double
        Dim dTotalAccumulatedFund_LSP As Double
        Dim dbalanceback As Double
        Dim nSurrenderValue_LSP As Double
        Dim dTopUpAmount_LSP As Double
        Dim dTotalDeduction_LSP As Double
        Dim dTopUpAllocationCharges_LSP As Double
        Dim FVofBalance_LSP As Double
        Dim dBalance_LSP As Double


        Dim iTempTermLSP As Int16
        Dim iTempLoopTermLSP As Int16
        Dim iYear_LSP As Int16
        Dim iMode_LSP As Integer

#End Region
        dTotalAccumulatedFund_LSP = 0
        dbalanceback = 0
        ' ReDim without Preserve allocates a fresh array with term+1 rows and columns 0 to 30, so
        ' the array that scenario 0 handed to dEBIof10_LSP keeps its data when scenario 1 runs.
        ReDim dTempEBI_LSP(iTerm_LSP, 30)

        If (dMaxPercent_LSP + dProPercent_LSP + dBalPercent_LSP + dPrePercent_LSP <> 1) Then

        End If

        ' The initial premium and death benefit are captured here and put back after the loop, so
        ' each scenario call starts from the same inputs.
        dInitialDeathBenefit_LSP = dDeathBenefit_LSP
        dInitialPremiumAmount_LSP = dPremiumAmount_LSP
        iYear_LSP = 0
        sProductCode = dEBIProduct_LSP.getValueForString("LSP_ProductCode")
        ' dIRR holds one outflow per policy year in slots 0 to term-1, plus the final fund in slot
        ' term.
        ReDim dIRR(iTerm_LSP)


        For iTempTermLSP = 1 To iTerm_LSP

            iYear_LSP = iTempTermLSP


            ' Columns 0 to 2 hold the policy year, the age in that year and the premium, e.g.
            ' entry age 30 in year 3 gives age 32.
            dTempEBI_LSP(iTempTermLSP - 1, 0) = iTempTermLSP
            dTempEBI_LSP(iTempTermLSP - 1, 1) = iTempTermLSP + iAge_LSP - 1
            dPremiumAmount_LSP = dInitialPremiumAmount_LSP
            dTempEBI_LSP(iTempTermLSP - 1, 2) = dPremiumAmount_LSP

            If frequencymode = "Yearly" Or frequencymode = "Half-Yearly" Then
                'Yearly and half-yearly mode
                iMode_LSP = 1
            Else
                'other two cases Monthly and quarterly mode
                iMode_LSP = 2
            End If

            ' Admin charges apply only in the first ten years, with the band chosen by premium:
            ' below 35000 is band 0, below 100000 band 1, below 200000 band 2, otherwise band 3;
            ' e.g. a premium of 50000 uses band 1.
            If iTempTermLSP <= 10 Then
                If dPremiumAmount_LSP < 35000 Then
                    dPolicyAdminCharges_LSP = dEBIProduct_LSP.getPolicyAdminChargesForLSP(0, iMode_LSP)
                ElseIf dPremiumAmount_LSP < 100000 Then
                    dPolicyAdminCharges_LSP = dEBIProduct_LSP.getPolicyAdminChargesForLSP(1, iMode_LSP)
                ElseIf dPremiumAmount_LSP < 200000 Then
                    dPolicyAdminCharges_LSP = dEBIProduct_LSP.getPolicyAdminChargesForLSP(2, iMode_LSP)
                Else
                    dPolicyAdminCharges_LSP = dEBIProduct_LSP.getPolicyAdminChargesForLSP(3, iMode_LSP)
                End If
            Else
                dPolicyAdminCharges_LSP = 0
            End If

            ' The looked-up value is a rate, so the charge is rate times premium, rounded before
            ' IncludingSTandCess adds tax.
            dPolicyAdminCharges_LSP = Round(dPolicyAdminCharges_LSP * dPremiumAmount_LSP)
            dPolicyAdminCharges_LSP = IncludingSTandCess(dPolicyAdminCharges_LSP)
            dTempEBI_LSP(iTempTermLSP - 1, 6) = dPolicyAdminCharges_LSP

            If iTempTermLSP <= 5 Then
                ' Only years 1 to 5 go into htRGF, because the RGF calculations and RGFFV_Last
                ' cover just those years.
                htRGF("Polad" & iTempTermLSP) = dPolicyAdminCharges_LSP
            End If

            ' Column 23 holds the top-up; the allocation charge is 0.01 of it, e.g. a top-up of
            ' 20000 gives 200 before IncludingSTandCess, stored in both columns 3 and 5.
            dTopUpAmount_LSP = TheTopUpAmount(iTempTermLSP)
            dTempEBI_LSP(iTempTermLSP - 1, 23) = dTopUpAmount_LSP
            dTopUpAllocationCharges_LSP = dTopUpAmount_LSP * 0.01
            dTopUpAllocationCharges_LSP = IncludingSTandCess(dTopUpAllocationCharges_LSP)
            dTempEBI_LSP(iTempTermLSP - 1, 3) = dTopUpAllocationCharges_LSP

            dTempEBI_LSP(iTempTermLSP - 1, 5) = dTopUpAllocationCharges_LSP

            'ADaT
            dTotalDeduction_LSP = dPolicyAdminCharges_LSP + (dTopUpAllocationCharges_LSP)
            dTempEBI_LSP(iTempTermLSP - 1, 8) = dTotalDeduction_LSP
            ' Column 26 is the amount invested for the year: premium plus top-up minus the top-up
            ' allocation charge. The FMC and RGF steps below read it.
            dTempEBI_LSP(iTempTermLSP - 1, 26) = Double.Parse(dTempEBI_LSP(iTempTermLSP - 1, 2)) + dTopUpAmount_LSP - dTopUpAllocationCharges_LSP


            If iTempTermLSP <= 5 Then
                htRGF("AAI" & iTempTermLSP) = dTempEBI_LSP(iTempTermLSP - 1, 26)
            End If
            '------------------------------------------------------------------
            'BALANC
            dSurrenderCharges_LSP = 0
            If iTempTermLSP <= 5 Then
                htRGF("Other" & iTempTermLSP) = 0
            End If
            dTotalDeduction_LSP = dPolicyAdminCharges_LSP + (dTopUpAllocationCharges_LSP)
            dTempEBI_LSP(iTempTermLSP - 1, 8) = dTotalDeduction_LSP

            'BALANC
            dBalance_LSP = dPremiumAmount_LSP - (dTotalDeduction_LSP)
            ' Column 10 is the premium left after admin and top-up allocation charges; the fund
            ' accumulation below grows this balance.
            dTempEBI_LSP(iTempTermLSP - 1, 10) = dBalance_LSP
            'BALANC

            ' TotalyrofPolicy_LSP gives the policy term
            'TempAge_LSP gives the age at which FMC should not be taken
            ' temagestore gives the age until which compound growth is calculated ie, temagestore - 1 is the year upto which compound growth is taken
            TotalYrofPolicy_LSP = Short.Parse(iTerm_LSP) + Short.Parse(iAge_LSP) - 1
            ' With entry age 30 and term 20, TotalYrofPolicy_LSP is 49 and TempAge_LSP is 46, so
            ' policy years 1 to 17 (ages 30 to 46) use the LSP_LCBPS table.
            TempAge_LSP = TotalYrofPolicy_LSP - 3
            
            'This If statement is used to find the maximum fmc
            'TempPercent_LSP IS USED TO STORE THE MAXIMUM FMC
            If (iAge_LSP - 1 + iTempTermLSP <= TempAge_LSP) Then ' ageatentry is the age at which the bi is signed
                ' Column 3 of LSP_LCBPS gives the FMC for the current age. temagestore,
                ' TempPercent_LSP and TempPercent_LSP1 keep the values of the last year that used
                ' this table, and the final three years read them.
                LifeCyclebasedFMC_LSP = dEBIProduct_LSP.getValueLookUp("LSP_LCBPS", 3, Short.Parse(iAge_LSP) - 1 + iTempTermLSP)
                LifeCyclebasedFMC_LSP = IncludingSTandCess(LifeCyclebasedFMC_LSP)

                temagestore = iAge_LSP - 1 + iTempTermLSP
                TempPercent_LSP = dEBIProduct_LSP.getValueLookUp("LSP_LCBPS", 1, iAge_LSP - 1 + iTempTermLSP)
                TempPercent_LSP1 = dEBIProduct_LSP.getValueLookUp("LSP_LCBPS", 2, iAge_LSP - 1 + iTempTermLSP)

                ' PercentOne and PercentTwo are always read at the entry age; the database insert
                ' uses them as the allocation percentages when the first portfolio strategy is
                ' chosen.
                PercentOne = dEBIProduct_LSP.getValueLookUp("LSP_LCBPS", 1, iAge_LSP)
                PercentTwo = dEBIProduct_LSP.getValueLookUp("LSP_LCBPS", 2, iAge_LSP)
            Else

                If (Short.Parse(iAge_LSP) + iTempTermLSP) > temagestore And (Short.Parse(iAge_LSP) + iTempTermLSP) <= TotalYrofPolicy_LSP + 1 Then

                    ' In the last three years the row index runs 1, 2, 3. In the age-30, term-20
                    ' example, iAge+year is 48, 49, 50, giving 48-49+2 = 1 up to 3, with
                    ' TempPercent_LSP as the column.
                    LifeCyclebasedFMC_LSP = dEBIProduct_LSP.getValueLookUp("LSP_LifeCycleBasedFMC", Short.Parse(iAge_LSP) + iTempTermLSP - TotalYrofPolicy_LSP + 2, TempPercent_LSP)
                    LifeCyclebasedFMC_LSP = IncludingSTandCess(LifeCyclebasedFMC_LSP)

                End If

            End If

            'This if condition is used to find the fmc in case of life cycle based taking FMC as the max FMC

            If lifecyclemode = "Fixed Based" Then
                dFMC = dFixedFMC
            Else
                dFMC = LifeCyclebasedFMC_LSP
            End If


            ' CALCULATING THE FMC FOR RGF
            If chkFRDRGF.Checked And iTempTermLSP <= 5 Then

                ' When the RGF option is on, each of the first five years splits the FMC between
                ' RGFFMC_FV and FIXED_FMC_FV. Both read the previous year's RGF and fixed fund
                ' values held in dPrevRGFFV and dPrevFXLCFV.
                dRGFFMC = RGFFMC_FV(FMCorFV.FMC, iTempTermLSP, dPrevRGFFV, dPrevFXLCFV, dTempEBI_LSP(iTempTermLSP - 1, 26), dPolicyAdminCharges_LSP, dSurrenderCharges_LSP, iScenario_LSP)
                If iTempTermLSP <= 5 Then
                    htRGF("RGFFMC" & iTempTermLSP) = dRGFFMC
                End If
                dFXLCFMC = FIXED_FMC_FV(FMCorFV.FMC, dFMC, iTempTermLSP, dPrevRGFFV, dPrevFXLCFV, dTempEBI_LSP(iTempTermLSP - 1, 26), dPolicyAdminCharges_LSP, dSurrenderCharges_LSP, iScenario_LSP, 0)
                If iTempTermLSP <= 5 Then
                    htRGF("FixedFMC" & iTempTermLSP) = dFXLCFMC
                End If

                ' The FMC total and the total charges (deductions plus FMC) go to columns 28 and
                ' 30 for scenario 0, and to 27 and 29 for scenario 1.
                If iScenario_LSP = 0 Then
                    dTempEBI_LSP(iTempTermLSP - 1, 28) = Round(dRGFFMC + dFXLCFMC)
                    dTempEBI_LSP(iTempTermLSP - 1, 30) = Round(dTotalDeduction_LSP + dTempEBI_LSP(iTempTermLSP - 1, 28))
                ElseIf iScenario_LSP = 1 Then
                    dTempEBI_LSP(iTempTermLSP - 1, 27) = Round(dRGFFMC + dFXLCFMC)
                    dTempEBI_LSP(iTempTermLSP - 1, 29) = Round(dTotalDeduction_LSP + dTempEBI_LSP(iTempTermLSP - 1, 27))
                End If

            Else
                If lifecyclemode = "Fixed Based" Then

                    If iScenario_LSP = 0 Then
                        If iTempTermLSP = 1 Then
                            ' Year 1 has no prior fund, so the FMC base is the amount invested
                            ' minus admin charges; e.g. 100000 minus 1000 at FMC 0.01 gives 99000
                            ' × 0.01 × 1.1 = 1089.
                            dTempEBI_LSP(iTempTermLSP - 1, 28) = (dTempEBI_LSP(iTempTermLSP - 1, 26) - dTempEBI_LSP(iTempTermLSP - 1, 6)) * dFixedFMC * 1.1
                        Else

                            ' From year 2 on, the previous year's rounded fund in column 24 is
                            ' added to the base, so column 24 must be written for each year before
                            ' the next one runs.
                            dTempEBI_LSP(iTempTermLSP - 1, 28) = (dTempEBI_LSP(iTempTermLSP - 1 - 1, 24) + dTempEBI_LSP(iTempTermLSP - 1, 26) - dTempEBI_LSP(iTempTermLSP - 1, 6)) * dFixedFMC * 1.1
                        End If
                        dTempEBI_LSP(iTempTermLSP - 1, 28) = Round(dTempEBI_LSP(iTempTermLSP - 1, 28))
                        dTempEBI_LSP(iTempTermLSP - 1, 30) = Round(dTotalDeduction_LSP + dTempEBI_LSP(iTempTermLSP - 1, 28))
                    ElseIf iScenario_LSP = 1 Then
                        If iTempTermLSP = 1 Then
                            ' Scenario 1 uses the same formula as scenario 0, but with the
                            ' multiplier 1.06 in place of 1.1.
                            dTempEBI_LSP(iTempTermLSP - 1, 27) = (dTempEBI_LSP(iTempTermLSP - 1, 26) - dTempEBI_LSP(iTempTermLSP - 1, 6)) * dFixedFMC * 1.06
                        Else

                            dTempEBI_LSP(iTempTermLSP - 1, 27) = (dTempEBI_LSP(iTempTermLSP - 1 - 1, 24) + dTempEBI_LSP(iTempTermLSP - 1, 26) - dTempEBI_LSP(iTempTermLSP - 1, 6)) * dFixedFMC * 1.06
                        End If
                        dTempEBI_LSP(iTempTermLSP - 1, 27) = Round(dTempEBI_LSP(iTempTermLSP - 1, 27))
                        dTempEBI_LSP(iTempTermLSP - 1, 29) = Round(dTotalDeduction_LSP + dTempEBI_LSP(iTempTermLSP - 1, 27))
                    End If


                Else
                    If iScenario_LSP = 0 Then
                        If iTempTermLSP = 1 Then
                            ' Same as the fixed-based branch, but the lifecycle FMC picked above
                            ' for this year replaces dFixedFMC.
                            dTempEBI_LSP(iTempTermLSP - 1, 28) = (dTempEBI_LSP(iTempTermLSP - 1, 26) - dTempEBI_LSP(iTempTermLSP - 1, 6)) * LifeCyclebasedFMC_LSP * 1.1
                        Else

                            dTempEBI_LSP(iTempTermLSP - 1, 28) = (dTempEBI_LSP(iTempTermLSP - 1 - 1, 24) + dTempEBI_LSP(iTempTermLSP - 1, 26) - dTempEBI_LSP(iTempTermLSP - 1, 6)) * LifeCyclebasedFMC_LSP * 1.1
                        End If
                        dTempEBI_LSP(iTempTermLSP - 1, 28) = Round(dTempEBI_LSP(iTempTermLSP - 1, 28))
                        dTempEBI_LSP(iTempTermLSP - 1, 30) = Round(dTotalDeduction_LSP + dTempEBI_LSP(iTempTermLSP - 1, 28))
                    ElseIf iScenario_LSP = 1 Then
                        If iTempTermLSP = 1 Then
                            dTempEBI_LSP(iTempTermLSP - 1, 27) = (dTempEBI_LSP(iTempTermLSP - 1, 26) - dTempEBI_LSP(iTempTermLSP - 1, 6)) * LifeCyclebasedFMC_LSP * 1.06
                        Else

                            dTempEBI_LSP(iTempTermLSP - 1, 27) = (dTempEBI_LSP(iTempTermLSP - 1 - 1, 24) + dTempEBI_LSP(iTempTermLSP - 1, 26) - dTempEBI_LSP(iTempTermLSP - 1, 6)) * LifeCyclebasedFMC_LSP * 1.06
                        End If
                        dTempEBI_LSP(iTempTermLSP - 1, 27) = Round(dTempEBI_LSP(iTempTermLSP - 1, 27))
                        dTempEBI_LSP(iTempTermLSP - 1, 29) = Round(dTotalDeduction_LSP + dTempEBI_LSP(iTempTermLSP - 1, 27))
                    End If

                End If
            End If

            ' This if-else part is added because if the fmc required is more than the available fmc then the fmc required is more than the maximum fmc required
            'Hence the amount to be remaining in the policy will be reduced.This part finds the amount to be reduced both in the case of fixed and dtnamic fmc
            If (lifecyclemode = "Fixed Based") Then

                ' The yearly growth factor is (1 + growth) × (1 − FMC); e.g. a growth of 0.08 and
                ' an FMC of 0.01 give 1.08 × 0.99 = 1.0692.
                FVofBalance_LSP = (1 + dEBIProduct_LSP.getMaxGrowthLSRP(iScenario_LSP, 3)) * (1 - dFixedFMC)
            Else
                FVofBalance_LSP = (1 + dEBIProduct_LSP.getMaxGrowthLSRP(iScenario_LSP, 3)) * (1 - LifeCyclebasedFMC_LSP)
            End If

            If chkFRDRGF.Checked And iTempTermLSP <= 5 Then
                'The following part is used to calculate Fx Ret fund based on 
                '1. FMC Based if chkfrd is selected
                '2. FV Based if chkFRD is not selected (NOTE in this case only FV of this year will be taken into account)

                'The Value for 5th year are made fixed becoz in FV based all the previous funds has to be taken so FV at 5th year will have 100% of what is in the accum fund at 4th year

                If iTempTermLSP = 5 Then

                    ' Year 5 takes the RGF value from RGFFV_Last, which works from the year 1 to 4
                    ' entries stored in htRGF, instead of RGFFMC_FV.
                    dRGFFV = Round(RGFFV_Last(htRGF, iScenario_LSP))

                    If iTempTermLSP <= 5 Then
                        htRGF("RGFFV" & iTempTermLSP) = dRGFFV
                    End If
                Else
                    dRGFFV = RGFFMC_FV(FMCorFV.FV, iTempTermLSP, dPrevRGFFV, dPrevFXLCFV, dTempEBI_LSP(iTempTermLSP - 1, 26), dPolicyAdminCharges_LSP, dSurrenderCharges_LSP, iScenario_LSP)
                    If iTempTermLSP <= 5 Then
                        htRGF("RGFFV" & iTempTermLSP) = dRGFFV

                    End If
                End If

                dFXLCFV = FIXED_FMC_FV(FMCorFV.FV, dFMC, iTempTermLSP, dPrevRGFFV, dPrevFXLCFV, dTempEBI_LSP(iTempTermLSP - 1, 26), dPolicyAdminCharges_LSP, dSurrenderCharges_LSP, iScenario_LSP, 0)
                If iTempTermLSP <= 5 Then
                    htRGF("FixedFV" & iTempTermLSP) = dFXLCFV

                End If


                ' These fields feed the next year's RGFFMC_FV and FIXED_FMC_FV calls. Their sum
                ' becomes the fund, so from year 6 the plain accumulation below continues from the
                ' year-5 RGF plus fixed total.
                dPrevRGFFV = dRGFFV
                dPrevFXLCFV = dFXLCFV
                dTotalAccumulatedFund_LSP = (dRGFFV + dFXLCFV)
                dbalanceback = (dRGFFV + dFXLCFV)
            Else
                'FORM 6...ACCUMULATED FUND

                If iTempTermLSP = 1 Then
                    dTotalAccumulatedFund_LSP = 0
                    ' Year 1: (balance + top-up) × factor, e.g. (98000 + 0) × 1.0692 ≈ 104782.
                    dTotalAccumulatedFund_LSP = dBalance_LSP * FVofBalance_LSP + (dTopUpAmount_LSP) * FVofBalance_LSP
                Else

                    ' Later years add the previous fund to the new balance before applying the
                    ' factor. The top-up is grown by the factor separately.
                    dTotalAccumulatedFund_LSP = (dBalance_LSP + dTotalAccumulatedFund_LSP) * FVofBalance_LSP + (dTopUpAmount_LSP) * FVofBalance_LSP

                End If
            End If

            ' Column 24 is the rounded fund. The next year's FMC base reads it, and the scenario 1
            ' copy reads it too.
            dTempEBI_LSP(iTempTermLSP - 1, 24) = Round(dTotalAccumulatedFund_LSP)
            'FORM 6...SURRENDER VALUE
            If (iTempTermLSP <= 10) Then
                ' Within ten years, getSurrenderValueForLSP reduces the fund by policy year; after
                ' that, the surrender value equals the full fund.
                nSurrenderValue_LSP = dEBIProduct_LSP.getSurrenderValueForLSP(dTotalAccumulatedFund_LSP, (iTempTermLSP))
            Else
                nSurrenderValue_LSP = dTotalAccumulatedFund_LSP
            End If
            dTempEBI_LSP(iTempTermLSP - 1, 16) = Round(nSurrenderValue_LSP)


            ' Death benefit is the rounded fund plus the sum assured captured before the loop.
            DeathBenefit_LSP = Round(dTotalAccumulatedFund_LSP) + dInitialDeathBenefit_LSP
            dTempEBI_LSP(iTempTermLSP - 1, 17) = DeathBenefit_LSP
            ' Each year's premium and top-up count as an outflow for the yield calculation.
            dIRR(iTempTermLSP - 1) = (-1 * (dPremiumAmount_LSP + dTopUpAmount_LSP))

        Next iTempTermLSP

        dDeathBenefit_LSP = dInitialDeathBenefit_LSP
        dPremiumAmount_LSP = dInitialPremiumAmount_LSP
        ' The last slot holds the final fund as the single inflow, so IRR with a starting guess of
        ' 0 gives the yearly yield, stored as a percentage per scenario.
        dIRR(iTerm_LSP) = dTotalAccumulatedFund_LSP
        dYield(iScenario_LSP) = IRR(dIRR, 0) * 100
        If (iGender_LSP = 2) Then
            If iScenario_LSP = 0 Then
                ' After the loop iTempTermLSP equals iTerm_LSP + 1, so this age argument is
                ' iTerm_LSP + iAge_LSP − 1, the age in the last policy year; e.g. 30 and 20 give
                ' 49.
                dAnnuityValue_LSP = dEBIProduct_LSP.getAnnuity(iRepricingYears_LSP, iPensionMode_LSP, iPensionType_LSP, iTempTermLSP + iAge_LSP - 2, iSpouseAge_LSP, dTotalAccumulatedFund_LSP, iTerm_LSP, dPremiumAmount_LSP, iGender_LSP)
                dAnnuEBI10_LSP = dAnnuityValue_LSP
            Else
                dAnnuityValue_LSP = dEBIProduct_LSP.getAnnuity(iRepricingYears_LSP, iPensionMode_LSP, iPensionType_LSP, iTempTermLSP + iAge_LSP - 2, iSpouseAge_LSP, dTotalAccumulatedFund_LSP, iTerm_LSP, dPremiumAmount_LSP, iGender_LSP)
                dAnnuEBI6_LSP = dAnnuityValue_LSP
            End If

        Else
            If iScenario_LSP = 0 Then
                dAnnuityValue_LSP = dEBIProduct_LSP.getAnnuity(iRepricingYears_LSP, iPensionMode_LSP, iPensionType_LSP, iTempTermLSP + iAge_LSP - 2, iSpouseAge_LSP, dTotalAccumulatedFund_LSP, iTerm_LSP, dPremiumAmount_LSP, iGender_LSP)
                dAnnuEBI10_LSP = dAnnuityValue_LSP
            Else
                dAnnuityValue_LSP = dEBIProduct_LSP.getAnnuity(iRepricingYears_LSP, iPensionMode_LSP, iPensionType_LSP, iTempTermLSP + iAge_LSP - 2, iSpouseAge_LSP, dTotalAccumulatedFund_LSP, iTerm_LSP, dPremiumAmount_LSP, iGender_LSP)
                dAnnuEBI6_LSP = dAnnuityValue_LSP
            End If
        End If
        If iScenario_LSP = 0 Then
            ' This copies the array reference: dEBIof10_LSP now points to the scenario 0 rows, and
            ' the next call's ReDim leaves them intact.
            dEBIof10_LSP = dTempEBI_LSP
        Else
            ' Scenario 1 writes its fund, surrender value and death benefit into spare columns 21,
            ' 22 and 25 of the scenario 0 rows, and its charges into 27 and 29. Each row then
            ' holds both scenarios.
            For iTempLoopTermLSP = 0 To iTerm_LSP - 1
                dEBIof10_LSP(iTempLoopTermLSP, 21) = dTempEBI_LSP(iTempLoopTermLSP, 24)
                dEBIof10_LSP(iTempLoopTermLSP, 22) = dTempEBI_LSP(iTempLoopTermLSP, 16)
                dEBIof10_LSP(iTempLoopTermLSP, 25) = dTempEBI_LSP(iTempLoopTermLSP, 17)


                dEBIof10_LSP(iTempLoopTermLSP, 27) = dTempEBI_LSP(iTempLoopTermLSP, 27)
                dEBIof10_LSP(iTempLoopTermLSP, 29) = dTempEBI_LSP(iTempLoopTermLSP, 29)
                ' The statement is rebuilt for each year, so each ExecuteNonSql call carries one
                ' insert row.
                sarrdbsql(0) = ""
                sarrdbsql(0) = "Insert into LSP"
                ' Values are written in positional order with no column list. Any change to the
                ' order or count must match the LSP table's columns.
                sarrdbsql(0) = sarrdbsql(0) & " values('" & dEBIof10_LSP(iTempLoopTermLSP, 0) & "','" & dEBIof10_LSP(iTempLoopTermLSP, 1) & "','" & dEBIof10_LSP(iTempLoopTermLSP, 2) & "','" & dEBIof10_LSP(iTempLoopTermLSP, 23) & "','" & dEBIof10_LSP(iTempLoopTermLSP, 5) & "',"
                sarrdbsql(0) = sarrdbsql(0) & " '" & dEBIof10_LSP(iTempLoopTermLSP, 6) & "','" & dEBIof10_LSP(iTempLoopTermLSP, 8) & "','" & dEBIof10_LSP(iTempLoopTermLSP, 21) & "','" & dEBIof10_LSP(iTempLoopTermLSP, 22) & "','" & dEBIof10_LSP(iTempLoopTermLSP, 25) & "',"
                sarrdbsql(0) = sarrdbsql(0) & " '" & dEBIof10_LSP(iTempLoopTermLSP, 24) & "','" & dEBIof10_LSP(iTempLoopTermLSP, 16) & "','" & dEBIof10_LSP(iTempLoopTermLSP, 17) & "',"
                ' Single quotes in free-text values are doubled so they stay inside the quoted SQL
                ' literal.
                sarrdbsql(0) = sarrdbsql(0) & " '" & Replace(sName_LSP, "'", "''") & "','" & iAge_LSP & "','" & iTerm_LSP & "','" & Integer.Parse(txtPODAnnualPremium.Text) & "','" & dDeathBenefit_LSP & "',"

                ' With strategy index 0 the entry-age lifecycle percentages are written, and the
                ' balanced and prudent slots get 0. Other strategies write the user's four fixed
                ' percentages, e.g. 0.25 becomes 25.
                sarrdbsql(0) = sarrdbsql(0) & " '" & IIf(cmbPODPortfolioStratergy.SelectedIndex = 0, Round(PercentOne * 100), dMaxPercent_LSP * 100) & "','" & IIf(cmbPODPortfolioStratergy.SelectedIndex = 0, 0, dBalPercent_LSP * 100) & "','" & IIf(cmbPODPortfolioStratergy.SelectedIndex = 0, Round(PercentTwo * 100), dProPercent_LSP * 100) & "','" & IIf(cmbPODPortfolioStratergy.SelectedIndex = 0, 0, dPrePercent_LSP * 100) & "',"

                ' dYield(0), dAnnuEBI10_LSP and the scenario 0 columns come from the earlier
                ' scenario 0 call; dYield(1) and dAnnuEBI6_LSP come from this call.
                sarrdbsql(0) = sarrdbsql(0) & " '" & dYield(1) & "','" & dYield(0) & "','" & Replace(sAnnuOpt1_LSP, "'", "''") & "','" & dAnnuEBI6_LSP & "',"
                sarrdbsql(0) = sarrdbsql(0) & " '" & Replace(sPensionPer_LSP, "'", "''") & "','" & dAnnuEBI10_LSP & "','" & Replace(sPensionPer_LSP, "'", "''") & "','" & Replace(cmbFRDFrequencyofPension.Text.ToString, "'", "''") & "','" & Replace(cmbPODPortfolioStratergy.Text, "'", "''") & "',"
                sarrdbsql(0) = sarrdbsql(0) & " '" & Replace(cmbPODPaymentMode.Text, "'", "''") & "','" & Replace(txtPODModalPremium.Text, "'", "''") & "','" & dEBIof10_LSP(iTempLoopTermLSP, 26) & "','" & dEBIof10_LSP(iTempLoopTermLSP, 27) & "','" & dEBIof10_LSP(iTempLoopTermLSP, 28) & "','" & dEBIof10_LSP(iTempLoopTermLSP, 29) & "','" & dEBIof10_LSP(iTempLoopTermLSP, 30) & "','" & IIf(chkFRDRGF.Checked = True, "Yes", "No") & "',"
                sarrdbsql(0) = sarrdbsql(0) & " '" & dFBalPercent_LFTS * 100 & "','" & dMultPercent_LFTS * 100 & "','" & dRichPercent_LFTS * 100 & "')"

                ' One row is inserted per policy year, so a 20-year term writes 20 rows.
                objDB.ExecuteNonSql(sarrdbsql)
            Next iTempLoopTermLSP
        End If


    End Sub
#Region " LA Section "
    ''' <summary>
    ''' Returns the top-up entered for a year on the top-up form, using keys such as "TopUpAmount3"
    ''' for year 3. It gives 0 when no form exists, and also when the key has no value, since the
    ''' function then ends and returns the Double default.
    ''' </summary>
    Private Function TheTopUpAmount(ByVal YearNo As Integer) As Double
        If IsNothing(frmtopup_LSP) Then
            Return 0
        Else
            If Not IsNothing(frmtopup_LSP.GetDesiredData("TopUpAmount" & YearNo)) Then
                Return Double.Parse(frmtopup_LSP.GetDesiredData("TopUpAmount" & YearNo))
            End If
        End If

    End Function

    ''' <summary>
    ''' The illustration and report are produced only when validation passes and ShowPopUp returns
    ''' False; otherwise focus moves to the product popup and nothing is generated.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        If ValidateInputData() Then
            If ShowPopUp() Then
                objFrmProduct.ComboShowPopUpFocus()
                Exit Sub
            Else
                ' The wait cursor stays on while EBI_Generate and the LSP report run, then is
                ' reset.
                Me.Cursor = Cursors.WaitCursor
                EBI_Generate()
                CReport("LSP")
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each life-assured control change clears blnSetData, reloads the LA details, then pushes them
    ''' to the other products through objFrmProduct.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub
    ''' <summary>
    ''' Loads the shared application-level LA values into this form and disables each control, so
    ''' these fields can only change through the shared values and not on this form.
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

#End Region
End Class
