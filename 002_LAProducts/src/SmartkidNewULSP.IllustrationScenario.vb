' Builds a year-by-year benefit illustration for a single-premium policy under one growth
' scenario, and after the second scenario writes the combined table to the database.
' EBI_Generate_Scenario_SKSP walks the policy term and takes premium, top-up, withdrawal and
' sum-assured changes from the helper functions and charge rates from an EBIParameters lookup.
' Fund growth comes either from the RGF helpers (first five years, with the RGF box checked) or
' from an inline formula. Each year's row in dTempEBI_SKSP feeds the next year through columns 24
' and 25. Scenario 0 (10%) must run before scenario 1 (6%), because the second call merges its
' columns into the table the first call saved and then inserts the rows.
Partial Public Class SmartkidNewULSP
    Inherits Product

#Region " EBI Generation "

    ''' <summary>
    ''' Any validation failure shows a message, sets bComplete to False and leaves at once, so the
    ''' table is left part-filled and neither the yield nor the database rows are produced.
    ''' </summary>
    Public Sub EBI_Generate_Scenario_SKSP(ByRef iScenario_SKSP As Int16)
        'Common vars
        Dim dFMC, dFMCOthers, dFMCBonus, dFMCPA, dFMCIB As Double
        Dim dRGFFV, dREgFV, dRegBalFV_RGF, dRegFV_RGF As Double
        Dim dTempvar, dBonusRate As Double
        Dim dCIB, dPA, dDBNew As Double
        Dim flgRiderFlag As Boolean
        Dim cWithdrawlPer As Double
        Dim dSurrenderValue As Double
        Dim dADBR, dIBR_SKSP_Charges, dFGAbf, dFAbf As Double
        ' Declared outside the loop, so it keeps its value from one year to the next and carries
        ' the last non-zero top-up sum assured forward.
        Dim dTopUpAmount_SKSP, dTopUpSumAssured_SKSP, dTopUpSumAssuredNonGurnt_SKSP, dTotWithdrawl_SKSP As Double

        Dim objDBase As New EBIParameters
        Dim dRGFBalFV_RGF, dRGFFlexiFV_RGF, dRGFPreserverFV_RGF, dRGFBalFMC, dREgFMC, dRegBalFMC_RGF, dREgFMC_RGF As Double
        Dim dWOPChrgs, dForLastYear As Double
        Dim dClosingFV_RGFScheme As Double
        Dim dAfterWithDrawlFV_SKSP As Double
        Dim FMCColl_SKSP As New Hashtable
        Dim FMCFVColl_SKSP As New Hashtable
        dRGFBalFMC = 0
        dRegBalFMC_RGF = 0
        dREgFMC_RGF = 0
        dREgFMC = 0
        dRGFFV = 0
        dRegBalFV_RGF = 0
        dREgFV = 0
        dRegFV_RGF = 0
        dRGFBalFV_RGF = 0
        dRGFFlexiFV_RGF = 0
        dRGFPreserverFV_RGF = 0
        dForLastYear = 0
        ' The new array has iTerm_SKSP + 1 rows and columns 0 to 30. Row k-1 holds year k. Columns
        ' used: 0 year, 1 age, 2 premium, 3 sum assured, 4 initial charge, 5 other charges, 6
        ' total charges, 11 death benefit, 12 surrender value, 13 bonus, 14 top-up, 15 withdrawal,
        ' 16 admin charge, 17 ADBR, 18 and 19 further charge columns, 22/23 sum-assured and
        ' premium changes, 24 fund value, 25 RGF-scheme closing value, 26 net allocation, 27/28
        ' fund charge at 6%/10%, 29/30 total charges at 6%/10%.
        ReDim dTempEBI_SKSP(iTerm_SKSP, 30)
        ' The initial values are saved here and restored after the loop. Without that, a second
        ' call would start from the amounts left by the first.
        dInitialDeathBenefit_SKSP = dDeathBenefit_SKSP
        flgRiderFlag = False
        dInitialPremiumAmount_SKSP = dPremiumAmount_SKSP
        Dim k As Int16
        Dim current As Int16
        sProductCode = objDBase.getValueForString("SKSP_ProductCode")
        ' Entries 0 to iTerm_SKSP-1 hold each year's net cash flow, and the last entry holds the
        ' terminal fund value used for the yield.
        ReDim dIRR(iTerm_SKSP)
        For k = 1 To iTerm_SKSP
            current = k
            'Assigning contant values
            dTempEBI_SKSP(k - 1, 0) = k
            ' Age at the start of policy year k, so year 1 shows the entry age.
            dTempEBI_SKSP(k - 1, 1) = k + iAge_SKSP - 1
            'Premium Amount (incl. IDDP)
            If k = 1 Then
                ' The premium is paid only in year 1, and every later year starts at zero.
                dPremiumAmount_SKSP = dInitialPremiumAmount_SKSP
            Else
                dPremiumAmount_SKSP = 0
            End If
            ' TheIDDPAmountForTheYear_SKSP returns 0 for every year as shown, so in practice the
            ' premium stays single.
            If TheIDDPAmountForTheYear_SKSP(k) <> 0 Then
                dPremiumAmount_SKSP = dPremiumAmount_SKSP + TheIDDPAmountForTheYear_SKSP(k)
                If dPremiumAmount_SKSP < objDBase.getValueForSArray("SKSP_MinAP", 0) Then
                    MessageBox.Show("Decrease in Premium exceeds minimum premium limit in the year " & k, StrProductName)
                    bComplete = False
                    Exit Sub
                End If
                If dPremiumAmount_SKSP < dInitialPremiumAmount_SKSP * objDBase.getValueForSArray("SKSP_MinIDDP", 0) Then
                    MessageBox.Show("Decrease in Premium exceeds limit in the year " & k, StrProductName)
                    bComplete = False
                    Exit Sub
                End If
                flgRiderFlag = True
            ElseIf flgRiderFlag = False Then
                If k = 1 Then
                    dPremiumAmount_SKSP = dInitialPremiumAmount_SKSP
                Else
                    dPremiumAmount_SKSP = 0
                End If
            End If
            dTempEBI_SKSP(k - 1, 23) = TheIDDPAmountForTheYear_SKSP(k)
            dTempEBI_SKSP(k - 1, 2) = dPremiumAmount_SKSP
            'Getting the TopUp value 
            dTopUpAmount_SKSP = TheTopUpAmount(k)
            dTopUpSumAssured_SKSP = TheTopUpSumAssured(k)
            ' If this year has no top-up sum assured, the last non-zero one is reused. Otherwise
            ' the current value becomes the remembered one.
            If ((dTopUpSumAssured_SKSP = 0) And (dTopUpSumAssuredNonGurnt_SKSP <> 0)) Then dTopUpSumAssured_SKSP = dTopUpSumAssuredNonGurnt_SKSP Else dTopUpSumAssuredNonGurnt_SKSP = dTopUpSumAssured_SKSP
            dTempEBI_SKSP(k - 1, 14) = dTopUpAmount_SKSP
            dTotWithdrawl_SKSP = TheWithDrawlForTheYear_SKSP(k)
            dTempEBI_SKSP(k - 1, 15) = dTotWithdrawl_SKSP
            cWithdrawlPer = objDBase.getValueForSArray("SKSP_MaxWDPer", 0)
            ' A withdrawal strictly between 0 and 2000 is rejected. Zero means no withdrawal, and
            ' 2000 or more passes.
            If Val(CStr(dTotWithdrawl_SKSP)) < 2000 And Val(CStr(dTotWithdrawl_SKSP)) > 0 Then
                MessageBox.Show("Min. Total Withdrawl should be greater than 2000.", StrProductName)
                bComplete = False
                Exit Sub
            End If
            ' A non-zero change in sum assured is rejected only if it would take the running sum
            ' assured below zero.
            If dDeathBenefit_SKSP + TheIDDBAmountForTheYear_SKSP(k) < 0 And Not TheIDDBAmountForTheYear_SKSP(k) = 0 Then
                MessageBox.Show("Decrease in Sum Assured during the year " & k & " exceeds the limit", StrProductName)
                bComplete = False
                Exit Sub
            Else
                dDeathBenefit_SKSP = dDeathBenefit_SKSP + TheIDDBAmountForTheYear_SKSP(k)
            End If
            dTempEBI_SKSP(k - 1, 22) = TheIDDBAmountForTheYear_SKSP(k)
            dTempEBI_SKSP(k - 1, 3) = dDeathBenefit_SKSP
            If dDeathBenefit_SKSP < 0 Then
                MessageBox.Show("Sum Assured below zero, System cannot proceed.", StrProductName)
                bComplete = False
                Exit Sub
            End If
            dWOPChrgs = dPremiumAmount_SKSP
            'EDU - ULSP - 2004 - EBI 2.3
            dCIB = objDBase.getInitialChargesForSKSP(dWOPChrgs, k)
            ' Top-ups carry a flat 1% charge on top of the premium-based initial charge. For
            ' example, a top-up of 20000 adds 200 before tax is applied.
            dCIB = dCIB + dTopUpAmount_SKSP * 0.01
            dCIB = IncludingSTandCess(dCIB)
            dTempEBI_SKSP(k - 1, 4) = dCIB
            'Temp EBI - 26
            dTempEBI_SKSP(k - 1, 26) = dTempEBI_SKSP(k - 1, 2) + dTopUpAmount_SKSP - dTempEBI_SKSP(k - 1, 4)
            'EDU - ULSP - 2004 - EBI 2.3
            If k <= 5 Then FMCColl_SKSP("AAI" & k) = dTempEBI_SKSP(k - 1, 26)
            If k <= 5 Then FMCFVColl_SKSP("AAI" & k) = dTempEBI_SKSP(k - 1, 26)
            dPA = objDBase.getPolicyAdminChargesForSKSP(k, 1)
            dPA = IncludingSTandCess(dPA)
            dTempEBI_SKSP(k - 1, 16) = dPA
            If k <= 5 Then FMCColl_SKSP("Polad" & k) = dTempEBI_SKSP(k - 1, 16)
            If k <= 5 Then FMCFVColl_SKSP("Polad" & k) = dTempEBI_SKSP(k - 1, 16)
            ' dAfterWithDrawlFV_SKSP and dFAbf are still the previous year's values at this point,
            ' because both are updated later in the loop. In year 1 both are zero.
            dFGAbf = objDBase.getMortalityChargesForSKSP(dTempEBI_SKSP(k - 1, 3) + dTopUpSumAssured_SKSP, dAfterWithDrawlFV_SKSP, dWOPChrgs, dFAbf, k + iAge_SKSP - 1, iGender_SKSP)
            '-------------------    ADBR & WOP Rider 
            If dIBR_SKSP > 1000000 Then dIBR_SKSP = 1000000
            ' IBR cover runs one year longer than the other riders: until entry age plus k exceeds
            ' the rider exit age plus one. Its term is the policy term or, if shorter, the years
            ' left to the exit age.
            If bIBR_SKSP = True And (iAge_SKSP + k) <= objDBase.getValueForSArray("SKSP_RiderExitAge", 0) + 1 Then
                dIBR_SKSP_Charges = objDBase.getIBRChargesForSKSP(iAge_SKSP, dIBR_SKSP, iGender_SKSP, IIf(iTerm_SKSP + iAge_SKSP <= objDBase.getValueForSArray("SKSP_RiderExitAge", 0), iTerm_SKSP, objDBase.getValueForSArray("SKSP_RiderExitAge", 0) - iAge_SKSP), k)
            Else
                dIBR_SKSP_Charges = 0
            End If
            dFGAbf = dFGAbf + dIBR_SKSP_Charges
            ' The waiver-of-premium charge is based on this year's premium from column 2, so it is
            ' zero-based in years with no premium.
            If bWOP_SKSP = True And (iAge_SKSP + k) <= objDBase.getValueForSArray("SKSP_RiderExitAge", 0) Then
                dWOPChrgs = objDBase.getWOPRChargesForSKSP(iAge_SKSP, dTempEBI_SKSP(k - 1, 2), iGender_SKSP, iTerm_SKSP, k)
            Else
                dWOPChrgs = 0
            End If
            If dADBRSA_SKSP > objDBase.getValueForSArray("SKSP_MaxRiderSA", 0) Then dADBRSA_SKSP = objDBase.getValueForSArray("SKSP_MaxRiderSA", 0)
            If bADBR_SKSP = True And (iAge_SKSP + k) <= objDBase.getValueForSArray("SKSP_RiderExitAge", 0) Then
                ' The rate is applied per thousand of rider sum assured. For example, a rate of 1
                ' on 100000 gives 100.
                dADBR = objDBase.getValueForSArray("SKSP_ADBRCharges", 0) * dADBRSA_SKSP / 1000
            Else
                dADBR = 0
            End If
            dFGAbf = dFGAbf + dADBR
            dTempEBI_SKSP(k - 1, 17) = dADBR
            Dim dFCAbf, dVABAbf As Double
            dPP_SKSP = 0
            dFGAbf = dFGAbf + dPP_SKSP
            dTempEBI_SKSP(k - 1, 18) = dFCAbf
            dTempEBI_SKSP(k - 1, 19) = dVABAbf
            dFGAbf = dFGAbf + dVABAbf + dWOPChrgs
            ' Column 5 holds mortality plus all rider charges, including tax and cess.
            dFGAbf = IncludingSTandCess(dFGAbf)
            dTempEBI_SKSP(k - 1, 5) = dFGAbf
            'EDU - ULSP - 2004 - EBI 2.3
            If k <= 5 Then FMCColl_SKSP("Other" & k) = dTempEBI_SKSP(k - 1, 5)
            If k <= 5 Then FMCFVColl_SKSP("Other" & k) = 0
            If dPremiumAmount_SKSP <> 0 Then
                dBonus_SKSP = 0
                dBonus_SKSP = dBonusRate * dInitialPremiumAmount_SKSP
                dTempEBI_SKSP(k - 1, 13) = dBonus_SKSP
            Else
                dBonus_SKSP = 0
            End If
            'AAi for second scenario
            dTempvar = sumProduct(Double.Parse(txtFRDGrowth.Text) + _
                                  Double.Parse(txtFRDMultiplier.Text) + _
                                  Double.Parse(txtFRDRICH.Text), _
                                  Double.Parse(txtFRDBalance.Text) + _
                                  Double.Parse(txtFRDFlexiBal.Text), _
                                  Double.Parse(txtFRDProtecter.Text), _
                                  Double.Parse(txtFRDPreserver.Text), _
                                  objDBase.getInvestmentManagmentChargesForSKSP(0), _
                                  objDBase.getInvestmentManagmentChargesForSKSP(2), _
                                  objDBase.getInvestmentManagmentChargesForSKSP(1), _
                                  objDBase.getInvestmentManagmentChargesForSKSP(3))
            dTempvar = IncludingSTandCess(dTempvar)
            ' The RGF path runs two parallel tracks. The balanced/flexi track is charged dFGAbf,
            ' and the preserver/last-year track is charged nothing. Each track is split into RGF
            ' and fixed components.
            If chkFRDRGF.Checked = True And k <= 5 Then
                dRGFBalFMC = RGFFMC_FV(FMCorFV.FMC, k, dRGFBalFV_RGF, dRGFFlexiFV_RGF, _
                                       dTempEBI_SKSP(k - 1, 26), dPA, dFGAbf, iScenario_SKSP)
                dREgFMC_RGF = RGFFMC_FV(FMCorFV.FMC, k, dRGFPreserverFV_RGF, dForLastYear, _
                                        dTempEBI_SKSP(k - 1, 26), dPA, 0, iScenario_SKSP)
                If k <= 5 Then FMCColl_SKSP("RGFFMC" & k) = dRGFBalFMC
                If k <= 5 Then FMCFVColl_SKSP("RGFFMC" & k) = dREgFMC_RGF
                dRegBalFMC_RGF = FIXED_FMC_FV(FMCorFV.FMC, dTempvar / 100, k, dRGFBalFV_RGF, _
                                       dRGFFlexiFV_RGF, dTempEBI_SKSP(k - 1, 26), dPA, dFGAbf, iScenario_SKSP, dTotWithdrawl_SKSP)
                dREgFMC = FIXED_FMC_FV(FMCorFV.FMC, dTempvar / 100, k, dRGFPreserverFV_RGF, _
                dForLastYear, dTempEBI_SKSP(k - 1, 26), dPA, 0, iScenario_SKSP, dTotWithdrawl_SKSP)
                If k <= 5 Then FMCColl_SKSP("FixedFMC" & k) = dRegBalFMC_RGF
                If k <= 5 Then FMCFVColl_SKSP("FixedFMC" & k) = dREgFMC
                ' Scenario 0 is the 10% case and writes columns 28/30. Scenario 1 is the 6% case
                ' and writes 27/29.
                If iScenario_SKSP = 0 Then
                    dTempEBI_SKSP(k - 1, 28) = Math.Round(dRGFBalFMC + dRegBalFMC_RGF)
                Else
                    dTempEBI_SKSP(k - 1, 27) = Math.Round(dRGFBalFMC + dRegBalFMC_RGF)
                End If
                dFAbf = Math.Round(dCIB + dFGAbf + dPA + (dRGFBalFMC + dRegBalFMC_RGF))
                If iScenario_SKSP = 0 Then
                    dTempEBI_SKSP(k - 1, 30) = dFAbf
                Else
                    dTempEBI_SKSP(k - 1, 29) = dFAbf
                End If
            Else
                If iScenario_SKSP = 0 Then
                    If k = 1 Then
                        ' Fund charge for the year equals the base after charges, times the rate,
                        ' times the growth factor. For example: (97000 - 500 - 1000) = 95500;
                        ' 95500 * 1.5/100 * 1.1 = 1575.75.
                        dTempEBI_SKSP(k - 1, 28) = (dTempEBI_SKSP(k - 1, 26) - dTempEBI_SKSP(k - 1, 16) - _
                                                    dTempEBI_SKSP(k - 1, 5)) * dTempvar / 100 * 1.1
                    Else
                        ' From year 2, the base starts from last year's fund value (column 24),
                        ' less this year's withdrawal.
                        dTempEBI_SKSP(k - 1, 28) = (dTempEBI_SKSP(k - 1 - 1, 24) - dTotWithdrawl_SKSP + _
                            dTempEBI_SKSP(k - 1, 26) - dTempEBI_SKSP(k - 1, 16) - dTempEBI_SKSP(k - 1, 5)) * dTempvar / 100 * 1.1
                    End If
                    dFAbf = dCIB + dFGAbf + dPA + dTempEBI_SKSP(k - 1, 28)
                    dTempEBI_SKSP(k - 1, 30) = dFAbf
                ElseIf iScenario_SKSP = 1 Then
                    If k = 1 Then
                        dTempEBI_SKSP(k - 1, 27) = (dTempEBI_SKSP(k - 1, 26) - dTempEBI_SKSP(k - 1, 16) - _
                                                    dTempEBI_SKSP(k - 1, 5)) * dTempvar / 100 * 1.06
                    Else
                        dTempEBI_SKSP(k - 1, 27) = (dTempEBI_SKSP(k - 1 - 1, 24) - dTotWithdrawl_SKSP + _
                            dTempEBI_SKSP(k - 1, 26) - dTempEBI_SKSP(k - 1, 16) - dTempEBI_SKSP(k - 1, 5)) * dTempvar / 100 * 1.06
                    End If
                    dFAbf = dCIB + dFGAbf + dPA + dTempEBI_SKSP(k - 1, 27)
                    dTempEBI_SKSP(k - 1, 29) = dFAbf
                End If
            End If
            dTempEBI_SKSP(k - 1, 6) = dFAbf
            If chkFRDRGF.Checked = True And k <= 5 Then
                ' In year 5 the RGF values come from the whole five-year history in the
                ' hashtables, not from the yearly formula.
                If k = 5 Then
                    dRGFFV = Math.Round(RGFFV_Last(FMCColl_SKSP, iScenario_SKSP))
                    dREgFV = Math.Round(RGFFV_Last(FMCFVColl_SKSP, iScenario_SKSP))
                    If k <= 5 Then FMCColl_SKSP("RGFFV" & k) = dRGFFV
                    If k <= 5 Then FMCFVColl_SKSP("RGFFV" & k) = dREgFV
                Else
                    dRGFFV = RGFFMC_FV(FMCorFV.FV, k, dRGFBalFV_RGF, dRGFFlexiFV_RGF, _
                                      dTempEBI_SKSP(k - 1, 26), dPA, dFGAbf, iScenario_SKSP)
                    dREgFV = RGFFMC_FV(FMCorFV.FV, k, dRGFPreserverFV_RGF, dForLastYear, _
                                      dTempEBI_SKSP(k - 1, 26), dPA, 0, iScenario_SKSP)
                    If k <= 5 Then FMCColl_SKSP("RGFFV" & k) = dRGFFV
                    If k <= 5 Then FMCFVColl_SKSP("RGFFV" & k) = dREgFV
                End If
                dRegBalFV_RGF = FIXED_FMC_FV(FMCorFV.FV, dTempvar / 100, k, dRGFBalFV_RGF, _
                                       dRGFFlexiFV_RGF, dTempEBI_SKSP(k - 1, 26), dPA, dFGAbf, iScenario_SKSP, dTotWithdrawl_SKSP) + dBonus_SKSP
                dRegFV_RGF = FIXED_FMC_FV(FMCorFV.FV, dTempvar / 100, k, dRGFPreserverFV_RGF, _
                                       dForLastYear, dTempEBI_SKSP(k - 1, 26), dPA, 0, iScenario_SKSP, dTotWithdrawl_SKSP) + dBonus_SKSP
                If k <= 5 Then FMCColl_SKSP("FixedFV" & k) = dRegBalFV_RGF
                If k <= 5 Then FMCFVColl_SKSP("FixedFV" & k) = dRegFV_RGF
                'EDU - ULSP - 2004 - EBI 2.3
                dRGFBalFV_RGF = dRGFFV
                dRGFFlexiFV_RGF = dRegBalFV_RGF
                dAfterWithDrawlFV_SKSP = dRGFFV + dRegBalFV_RGF
                dRGFPreserverFV_RGF = dREgFV
                dForLastYear = dRegFV_RGF
                dClosingFV_RGFScheme = dREgFV + dRegFV_RGF
            Else
                If iScenario_SKSP = 0 Then
                    If k = 1 Then
                        ' Same base as the charge formula, grown net of the charge. Continuing the
                        ' example: 95500 * (1 - 0.015) * 1.1 = 103474.25. Added to the 1575.75
                        ' charge, this gives 95500 * 1.1.
                        dAfterWithDrawlFV_SKSP = (dTempEBI_SKSP(k - 1, 26) - dTempEBI_SKSP(k - 1, 16) - dTempEBI_SKSP(k - 1, 5)) * (1 - dTempvar / 100) * 1.1 + dBonus_SKSP

                        'EDU - ULSP - 2004 - EBI 2.3
                        dClosingFV_RGFScheme = (dTempEBI_SKSP(k - 1, 26) - dTempEBI_SKSP(k - 1, 16)) * (1 - dTempvar / 100) * 1.1 + dBonus_SKSP

                    Else
                        dAfterWithDrawlFV_SKSP = (dTempEBI_SKSP(k - 1 - 1, 24) - _
                            dTotWithdrawl_SKSP + dTempEBI_SKSP(k - 1, 26) - dTempEBI_SKSP(k - 1, 16) - dTempEBI_SKSP(k - 1, 5)) * (1 - dTempvar / 100) * 1.1 + dBonus_SKSP

                        'EDU - ULSP - 2004 - EBI 2.3
                        dClosingFV_RGFScheme = (dTempEBI_SKSP(k - 1 - 1, 25) - _
                                                dTotWithdrawl_SKSP + dTempEBI_SKSP(k - 1, 26) - dTempEBI_SKSP(k - 1, 16)) * (1 - dTempvar / 100) * 1.1 + dBonus_SKSP
                    End If
                ElseIf iScenario_SKSP = 1 Then
                    If k = 1 Then
                        dAfterWithDrawlFV_SKSP = (dTempEBI_SKSP(k - 1, 26) - dTempEBI_SKSP(k - 1, 16) - dTempEBI_SKSP(k - 1, 5)) * (1 - dTempvar / 100) * 1.06 + dBonus_SKSP

                        'EDU - ULSP - 2004 - EBI 2.3
                        dClosingFV_RGFScheme = (dTempEBI_SKSP(k - 1, 26) - dTempEBI_SKSP(k - 1, 16)) * (1 - dTempvar / 100) * 1.06 + dBonus_SKSP
                    Else
                        dAfterWithDrawlFV_SKSP = (dTempEBI_SKSP(k - 1 - 1, 24) - _
                            dTotWithdrawl_SKSP + dTempEBI_SKSP(k - 1, 26) - dTempEBI_SKSP(k - 1, 16) - dTempEBI_SKSP(k - 1, 5)) * (1 - dTempvar / 100) * 1.06 + dBonus_SKSP

                        'EDU - ULSP - 2004 - EBI 2.3
                        dClosingFV_RGFScheme = (dTempEBI_SKSP(k - 1 - 1, 25) - _
                                                dTotWithdrawl_SKSP + dTempEBI_SKSP(k - 1, 26) - dTempEBI_SKSP(k - 1, 16)) * (1 - dTempvar / 100) * 1.06 + dBonus_SKSP
                    End If
                End If
            End If
            ' Withdrawal limits are checked only in the 10% scenario, so the 6% run accepts
            ' whatever passed there.
            If iScenario_SKSP = 0 Then
                ' From year 6, a withdrawal may not exceed cWithdrawlPer percent of the fund value
                ' after withdrawal.
                If k >= 6 Then
                    If (dAfterWithDrawlFV_SKSP * cWithdrawlPer / 100) < dTotWithdrawl_SKSP And _
                    dTotWithdrawl_SKSP <> 0 Then
                        MessageBox.Show("Withdrawl Exceeds " & cWithdrawlPer & "% of fund value, in the year " & k & _
                        ", for " & IIf(iScenario_SKSP = 0, 10, 6) & "% scenario.", StrProductName)
                        bComplete = False
                        Exit Sub
                    End If
                End If
                ' Any withdrawal that leaves the fund below 10000 stops the illustration.
                If dTotWithdrawl_SKSP > 0 And dAfterWithDrawlFV_SKSP < 10000 Then
                    MessageBox.Show("Withdrawl Amount for the year " & k & " exceeds limit reducing the total fund value below 10000. Policy Closes.", StrProductName)
                    bComplete = False
                    Exit Sub
                End If
            End If
            ' Columns 24 and 25 must be written before the next iteration, because it reads them
            ' as last year's values.
            dTempEBI_SKSP(k - 1, 24) = dAfterWithDrawlFV_SKSP
            dTempEBI_SKSP(k - 1, 25) = dClosingFV_RGFScheme
            ' The death benefit shown uses the original sum assured plus the top-up cover, not the
            ' running value in column 3.
            dDBNew = dInitialDeathBenefit_SKSP + dTopUpSumAssured_SKSP
            dTempEBI_SKSP(k - 1, 11) = dDBNew
            dSurrenderValue = objDBase.getSurrenderValueForSKSP(dAfterWithDrawlFV_SKSP, k)
            dTempEBI_SKSP(k - 1, 12) = dSurrenderValue
            ' Yearly net money paid in is stored as a negative cash flow. Premium 100000 with no
            ' top-up or withdrawal gives -100000.
            dIRR(k - 1) = (dPremiumAmount_SKSP + dTopUpAmount_SKSP - dTotWithdrawl_SKSP) * -1
        Next	'end loop for years
        ' The terminal inflow is the scheme-closing value, not column 24.
        dIRR(iTerm_SKSP) = dClosingFV_RGFScheme
        ' The internal rate of return of that cash-flow array, stored as a percentage for this
        ' scenario.
        dYield(iScenario_SKSP) = IRR(dIRR, 0) * 100
        dDeathBenefit_SKSP = dInitialDeathBenefit_SKSP
        dPremiumAmount_SKSP = dInitialPremiumAmount_SKSP
        flgRiderFlag = False

        If iScenario_SKSP = 0 Then
            'EDU - ULSP - 2004 - EBI 2.3
            dEBIof10_SKSP = dTempEBI_SKSP
        Else
            ' Scenario 1 copies its fund value, surrender value, death benefit and charge columns
            ' into the saved table. Columns 17 to 19 from scenario 0 are overwritten.
            For k = 0 To iTerm_SKSP - 1
                dEBIof10_SKSP(k, 17) = dTempEBI_SKSP(k, 24)
                dEBIof10_SKSP(k, 18) = dTempEBI_SKSP(k, 12)
                dEBIof10_SKSP(k, 19) = dTempEBI_SKSP(k, 11)
                dEBIof10_SKSP(k, 27) = dTempEBI_SKSP(k, 27)
                dEBIof10_SKSP(k, 29) = dTempEBI_SKSP(k, 29)

                sarrdbsql(0) = ""
                ' One row is inserted into SKULSP for each policy year. Every value except
                ' Common.flgRGF is quoted.
                sarrdbsql(0) = "Insert into SKULSP"

                sarrdbsql(0) &= " values('" & dEBIof10_SKSP(k, 0) & "','" & dEBIof10_SKSP(k, 1) & "','" & dEBIof10_SKSP(k, 2) & "','" & _
                dEBIof10_SKSP(k, 15) & "','" & dEBIof10_SKSP(k, 4) & "',"
                sarrdbsql(0) &= " '" & dEBIof10_SKSP(k, 5) & "','" & dEBIof10_SKSP(k, 16) & "','" & dEBIof10_SKSP(k, 6) & "','" & _
                    dEBIof10_SKSP(k, 17) & "','" & dEBIof10_SKSP(k, 18) & "',"
                sarrdbsql(0) &= " '" & dEBIof10_SKSP(k, 19) & "','" & dEBIof10_SKSP(k, 24) & "','" & dEBIof10_SKSP(k, 12) & "','" & _
                    dEBIof10_SKSP(k, 11) & "',"
                ' Single quotes in the name are doubled so the quoted value stays intact. The
                ' premium and sum assured here are the restored initial values.
                sarrdbsql(0) &= " '" & Replace(sName_SKSP, "'", "''") & "','" & iAge_SKSP & "','" & iTerm_SKSP & "','" & _
                dPremiumAmount_SKSP & "','" & dDeathBenefit_SKSP & "',"

                sarrdbsql(0) &= " '" & dMaxPercent_SKSP * 100 & "','" & dBalPercent_SKSP * 100 & "','" & dProPercent_SKSP * 100 & "','" & _
                    dPrePercent_SKSP * 100 & "','" & dADBRSA_SKSP & "',"
                ' The 6% yield is written before the 10% yield.
                sarrdbsql(0) &= " '" & dIBR_SKSP & "','" & dWOPSA_SKSP & "','" & dYield(1) & "','" & dYield(0) & "',"

                ' Single quotes in the single-premium text are doubled as well. Columns 26 to 30
                ' then come from the merged table.
                sarrdbsql(0) &= " '" & "Single" & "','" & Replace(txtPODSinglePremium.Text, "'", "''") & "','" & dEBIof10_SKSP(k, 26) & "','" & _
                  dEBIof10_SKSP(k, 27) & "','" & dEBIof10_SKSP(k, 28) & "','" & _
                  dEBIof10_SKSP(k, 29) & "','" & dEBIof10_SKSP(k, 30) & "','" & IIf(chkFRDRGF.Checked, "Yes", "No") & "'," & Common.flgRGF & ","
                sarrdbsql(0) &= " '" & dFBalPercent_LFTS * 100 & "','" & dMultPercent_LFTS * 100 & "','" & dRichPercent_LFTS * 100 & "','" & _
                    dTopUpSumAssured_SKSP & "','" & dEBIof10_SKSP(k, 14) & "')"

                objDB.ExecuteNonSql(sarrdbsql)
            Next k
        End If
    End Sub

    ''' <summary>
    ''' Returns 0 for any year.
    ''' </summary>
    Private Function TheIDDPAmountForTheYear_SKSP(ByVal YearNo As Int16) As Double
        TheIDDPAmountForTheYear_SKSP = 0
    End Function

    ''' <summary>
    ''' Returns 0 for any year, so the running sum assured never changes.
    ''' </summary>
    Private Function TheIDDBAmountForTheYear_SKSP(ByVal YearNo As Int16) As Double
        TheIDDBAmountForTheYear_SKSP = 0
    End Function

    ''' <summary>
    ''' Returns 0 when the top-up form is absent. It also returns the function's default of 0 when
    ''' the form has no value under "TopUpAmount" plus the year number.
    ''' </summary>
    Private Function TheTopUpAmount(ByVal YearNo As Integer) As Double
        If IsNothing(frmtopup_SKNULSP) = True Then
            TheTopUpAmount = 0
        Else
            If Not IsNothing(frmtopup_SKNULSP.GetDesiredData("TopUpAmount" & YearNo)) Then
                ' Double.Parse throws if the stored value is not numeric text.
                TheTopUpAmount = Double.Parse(frmtopup_SKNULSP.GetDesiredData("TopUpAmount" & YearNo))
            End If
        End If
    End Function

#End Region

End Class
