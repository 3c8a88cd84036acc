' Builds a year-by-year benefit illustration for a traditional plan and writes it into the class's
' DataSet `ds`. It first turns the modal premium and payment frequency into a yearly premium. It
' then walks every month of every policy year, carrying a running fund value, death benefit and
' surrender value under two growth assumptions (the 6 and 10 series). The monthly grid CalcVstOP
' feeds the yearly array CalcOP: additions are summed over the months, and point-in-time values
' keep the month-12 figure. The yearly rows go one per year into "InvestmentReturn1", and their
' totals go into a single "PremiumSummary1" row, using dServiceTax, dEduCess, dDeathBenefit_GSIP,
' cmbSalesChannel and Age from the rest of the class.
Partial Public Class ShubhRetirementSolution
    Inherits Product

    ''' <summary>
    ''' EbiInput.Term must be at least 1, because the last yearly row is read after the loops; a
    ''' Term of zero leaves the loops empty and fails at that read, which the Catch reports. As a
    ''' side effect, EbiInput.DeathBenefit is overwritten, and the caller sees the new value.
    ''' </summary>
    Public Sub GenerateEBI_GSIP(ByVal EbiInput As TradInputParameter)

        Dim dRate_6_Per As Double
        Dim dRate_6_Monthly As Double
        Dim dRate_10_Per As Double
        Dim dRate_10_Monthly As Double
        Dim dRate_5_Per As Double
        Dim dRate_5_Mnthly As Double

        Dim ebiParams As New EBIParameters
        Dim calcOPGSIP As New TraditionalOutputParameters
        ' CalcOP holds one entry per policy year at index k-1. CalcVstOP is indexed by (year-1,
        ' month), with months stored at 1..12, so a year's first month reads the previous year's
        ' December at (k-2, 12).
        Dim CalcOP(0 To EbiInput.Term - 1) As TraditionalOutputParameters
        Dim CalcVstOP(0 To EbiInput.Term, 0 To 12) As TraditionalOutputParameters

        Dim i As Integer
        dRate_6_Per = 0.06
        dRate_10_Per = 0.08
        ' Converts the yearly rate, less 0.001, to an equivalent monthly rate: (1.059)^(1/12)-1 ≈
        ' 0.00479, applied once per month to the 6-series fund.
        dRate_6_Monthly = (1 + (dRate_6_Per - 0.001)) ^ (1 / 12) - 1
        ' Same conversion on 0.08 less 0.001: (1.079)^(1/12)-1 ≈ 0.00636 per month for the
        ' 10-series fund.
        dRate_10_Monthly = (1 + (dRate_10_Per - 0.001)) ^ (1 / 12) - 1
        dRate_5_Per = 0.05
        ' 1.05^(1/12)-1 ≈ 0.00407 per month, used only to accumulate premiums for the
        ' death-benefit calculation.
        dRate_5_Mnthly = (1 + dRate_5_Per) ^ (1 / 12) - 1

        Dim k As Integer
        Dim l As Integer

        Dim status As String = ""
        Dim SeatBeltFactor As Short
        Dim intEIA As Short
        Dim dAnnualPremium As Double
        Dim dAdminCharges As Double
        Dim dClaimProcessingCharges As Double
        Dim dSAST6 As Double
        Dim dAnnualAllocationCharges As Double
        Dim dPremiums As Double
        Dim dTotalPremiumPaid As Double
        Dim dLoanAvailable As Double
        Dim dAdminAllocationCharge As Double
        Dim dPolicyAdminCharges As Double
        Dim dCommission As Double
        Dim dAccumulateNCPRegularAdditions6 As Double
        Dim dAccumulateNCPRegularAdditions10 As Double
        Dim _policyYear As Integer

        dSAST6 = 0
        SeatBeltFactor = 1
        intEIA = 0
        dAnnualPremium = 0
        dPremiums = 0
        dTotalPremiumPaid = 0
        ' Despite its name, this amount is used only as a first-year charge, split according to
        ' how many instalments are paid per year.
        dLoanAvailable = 1400
        ' Base yearly policy charge; each month deducts one twelfth of it, grown by 5.5% per
        ' policy year.
        dPolicyAdminCharges = 345
        dAccumulateNCPRegularAdditions6 = 0
        dAccumulateNCPRegularAdditions10 = 0
        ' Counts months in which a positive premium was paid, not years; the surrender calculation
        ' divides it back into years of premium.
        _policyYear = 0
        dClaimProcessingCharges = 0
        '----- Defining SeatBelt Factor
        Try
            ' SeatBeltFactor is the number of instalments per year. Unknown descriptions fall back
            ' to one instalment a year. Matching ignores case, and a null description throws,
            ' which the Catch reports.
            Select Case EbiInput.PremiumPaymentFrequencyDesc.ToUpper
                Case "ANNUAL", "YEARLY"
                    SeatBeltFactor = 1
                    intEIA = 1
                Case "HALF-YEARLY"
                    SeatBeltFactor = 2
                    intEIA = 2
                Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE"
                    SeatBeltFactor = 12
                    intEIA = 3
                Case "MONTHLY-CC", "MONTHLY-DD", "MONTHLY-ECS", "MONTHLY-PDC", "MONTHLY-DIRECT DEBIT", "MONTHLY-CREDIT CARD", "MONTHLY-DEMAND DRAFT"
                    SeatBeltFactor = 12
                    intEIA = 4
                Case Else
                    SeatBeltFactor = 1
                    intEIA = 4
            End Select

            'This is the formula to define the Annual Premium
            dPremiums = SeatBeltFactor * EbiInput.ModalPremium

            ' The death benefit is the yearly premium times the payment term. For example, a
            ' monthly premium of 5000 gives a yearly premium of 60000, and a 10-year payment term
            ' gives 600000.
            EbiInput.DeathBenefit = dPremiums * EbiInput.PremiumPaymentTerm

            '------------------Calculations for OP parameters----------------------------------------------------
            dTotalPremiumPaid = dPremiums * EbiInput.PremiumPaymentTerm

            ' Rounded to whole units, this is one instalment, not a yearly amount; the yearly
            ' premium per row is derived from it by multiplying by SeatBeltFactor.
            dAnnualPremium = Math.Round(EbiInput.ModalPremium)

            dClaimProcessingCharges = 0

            For k = 1 To EbiInput.Term

                CalcOP(k - 1) = New TraditionalOutputParameters
                CalcOP(k - 1).Year = k
                CalcOP(k - 1).Age = k + EbiInput.Age - 1
                ' Years beyond the premium payment term show no premium, but the monthly loop
                ' still runs for them so that the fund keeps growing and paying charges.
                If k > EbiInput.PremiumPaymentTerm Then
                    CalcOP(k - 1).BasePremium = 0
                Else
                    CalcOP(k - 1).BasePremium = dAnnualPremium
                End If

                CalcOP(k - 1).AnnualPremium = CalcOP(k - 1).BasePremium * SeatBeltFactor
                CalcOP(k - 1).DeathBenefit = EbiInput.DeathBenefit


                For l = 1 To 12

                    CalcVstOP(k - 1, l) = New TraditionalOutputParameters
                    CalcVstOP(k - 1, l).DeathBenefit = dTotalPremiumPaid
                    ' The amount paid in this particular month; only a positive amount advances
                    ' _policyYear, and every amount adds to dSAST6.
                    CalcVstOP(k - 1, l).BasePremium = GetAnnualPremium(EbiInput.PremiumPaymentFrequencyDesc, k, l, EbiInput.PremiumPaymentTerm, dAnnualPremium)


                    If CalcVstOP(k - 1, l).BasePremium > 0 Then
                        _policyYear += 1
                    End If

                    ' Running total of premiums paid to date, used as the base of the surrender
                    ' floor.
                    dSAST6 = dSAST6 + CalcVstOP(k - 1, l).BasePremium

                    If k <= EbiInput.PremiumPaymentTerm Then
                        ' No allocation charge is taken once the premium payment term is over.
                        dAnnualAllocationCharges = ebiParams.GetPremiumAllocationCharges_GSIP(CalcVstOP(k - 1, l).BasePremium, k, "GSIP_PremiumAllocationCharges")
                    Else
                        dAnnualAllocationCharges = 0
                    End If

                    If k = 1 And l = 1 Then
                        ' dClaimProcessingCharges is set to zero and never changed, so this charge
                        ' is always zero.
                        dAdminCharges = dPremiums * dClaimProcessingCharges
                    Else
                        dAdminCharges = 0
                    End If

                    If k = 1 And l = 1 Then
                        ' Set once in the first month and then kept for every later month; it is
                        ' subtracted from premiums paid when the surrender floor is computed.
                        dCommission = dPremiums
                    End If
                    ' The first-year charge is spread by frequency: annual takes 1400 in month 1,
                    ' half-yearly takes 700 in months 1 and 7, and monthly takes about 116.67 in
                    ' each month of year 1. Every other month, including later months of an annual
                    ' policy, takes nothing.
                    If k = 1 And l = 1 And SeatBeltFactor = 1 Then
                        dAdminAllocationCharge = dLoanAvailable
                    ElseIf k = 1 And SeatBeltFactor = 2 And (l = 1 Or l = 7) Then
                        dAdminAllocationCharge = dLoanAvailable / 2
                    ElseIf k = 1 And SeatBeltFactor = 12 Then
                        dAdminAllocationCharge = dLoanAvailable / 12
                    Else
                        dAdminAllocationCharge = 0
                    End If
                    Dim dblSSVModalPremiumCharges_Policy As Double = 0
                    Dim dblProcessingCharges_Policy As Double = 0

                    ' The grown yearly charge is rounded to cents and then divided by 12. For
                    ' example, year 7 gives 345 × 1.055^6 ≈ 475.70, and 475.70 / 12 ≈ 39.6417.
                    dblSSVModalPremiumCharges_Policy = Math.Round((dPolicyAdminCharges * (1.055 ^ (k - 1))), 2) / 12
                    dblProcessingCharges_Policy = Math.Round(dblSSVModalPremiumCharges_Policy, 2)

                    ' If rounding went down, a cent is added, so the monthly charge is rounded up
                    ' to the next cent. In year 7, 39.64 becomes 39.65; in year 1, 28.75 is exact
                    ' and is left unchanged.
                    If dblSSVModalPremiumCharges_Policy - dblProcessingCharges_Policy > 0 Then
                        dblProcessingCharges_Policy = dblProcessingCharges_Policy + 0.01
                    End If

                    ' The fund rolls forward: this month's premium, minus every charge, plus the
                    ' previous month's closing value. The first month of year 1 has no prior
                    ' value, and month 1 of later years takes the previous year's month 12.
                    If k = 1 And l = 1 Then
                        CalcVstOP(k - 1, l).EstFundValue6 = CalcVstOP(k - 1, l).BasePremium - dAnnualAllocationCharges - dAdminCharges - dAdminAllocationCharge - dblProcessingCharges_Policy
                        CalcVstOP(k - 1, l).EstFundValue10 = CalcVstOP(k - 1, l).BasePremium - dAnnualAllocationCharges - dAdminCharges - dAdminAllocationCharge - dblProcessingCharges_Policy
                    ElseIf l = 1 Then
                        CalcVstOP(k - 1, l).EstFundValue6 = CalcVstOP(k - 1, l).BasePremium - dAnnualAllocationCharges - dAdminCharges - dAdminAllocationCharge - dblProcessingCharges_Policy + CalcVstOP(k - 2, 12).EstFundValue6
                        CalcVstOP(k - 1, l).EstFundValue10 = CalcVstOP(k - 1, l).BasePremium - dAnnualAllocationCharges - dAdminCharges - dAdminAllocationCharge - dblProcessingCharges_Policy + CalcVstOP(k - 2, 12).EstFundValue10
                    Else
                        CalcVstOP(k - 1, l).EstFundValue6 = CalcVstOP(k - 1, l).BasePremium - dAnnualAllocationCharges - dAdminCharges - dAdminAllocationCharge - dblProcessingCharges_Policy + CalcVstOP(k - 1, l - 1).EstFundValue6
                        CalcVstOP(k - 1, l).EstFundValue10 = CalcVstOP(k - 1, l).BasePremium - dAnnualAllocationCharges - dAdminCharges - dAdminAllocationCharge - dblProcessingCharges_Policy + CalcVstOP(k - 1, l - 1).EstFundValue10
                    End If
                    ' Growth is applied after the deductions, once per month, each series at its
                    ' own monthly rate.
                    CalcVstOP(k - 1, l).EstFundValue6 = CalcVstOP(k - 1, l).EstFundValue6 * (1 + dRate_6_Monthly)
                    CalcVstOP(k - 1, l).EstFundValue10 = CalcVstOP(k - 1, l).EstFundValue10 * (1 + dRate_10_Monthly)

                    ' k never exceeds Term inside the loop, so each year's month 12 credits half
                    ' the yearly rate on the death benefit. With a death benefit of 600000, that
                    ' is 18000 per year for the 6 series and 24000 per year for the 10 series.
                    If k <= EbiInput.Term And l = 12 Then
                        CalcVstOP(k - 1, l).EstRegularAdditions6 = EbiInput.DeathBenefit * dRate_6_Per / 2
                        CalcVstOP(k - 1, l).EstRegularAdditions10 = EbiInput.DeathBenefit * dRate_10_Per / 2
                    Else
                        CalcVstOP(k - 1, l).EstRegularAdditions6 = 0
                        CalcVstOP(k - 1, l).EstRegularAdditions10 = 0
                    End If
                    ' Cumulative additions across all years, read both at maturity and in every
                    ' surrender calculation.
                    dAccumulateNCPRegularAdditions6 = dAccumulateNCPRegularAdditions6 + CalcVstOP(k - 1, l).EstRegularAdditions6
                    dAccumulateNCPRegularAdditions10 = dAccumulateNCPRegularAdditions10 + CalcVstOP(k - 1, l).EstRegularAdditions10

                    ' At the final month, the maturity addition is whatever fund value remains
                    ' after the death benefit and all additions credited so far; it can be
                    ' negative.
                    If k = EbiInput.Term And l = 12 Then
                        CalcVstOP(k - 1, l).EstMaturityAddition6 = CalcVstOP(k - 1, l).EstFundValue6 - EbiInput.DeathBenefit - dAccumulateNCPRegularAdditions6
                        CalcVstOP(k - 1, l).EstMaturityAddition10 = CalcVstOP(k - 1, l).EstFundValue10 - EbiInput.DeathBenefit - dAccumulateNCPRegularAdditions10
                    Else
                        CalcVstOP(k - 1, l).EstMaturityAddition6 = 0
                        CalcVstOP(k - 1, l).EstMaturityAddition10 = 0
                    End If


                    Dim dAccumulateNCPRegularAdditionAtMaturity6 As Double = 0
                    Dim dAccumulateNCPRegularAdditionAtMaturity10 As Double = 0

                    If k = EbiInput.Term And l = 12 Then
                        ' By construction, this equals the fund value at the final month, because
                        ' the maturity addition was defined as that value minus these two terms.
                        dAccumulateNCPRegularAdditionAtMaturity6 = EbiInput.DeathBenefit + dAccumulateNCPRegularAdditions6 + CalcVstOP(k - 1, l).EstMaturityAddition6
                        dAccumulateNCPRegularAdditionAtMaturity10 = EbiInput.DeathBenefit + dAccumulateNCPRegularAdditions10 + CalcVstOP(k - 1, l).EstMaturityAddition10
                    End If


                    Dim dSurrValue1T6 As Double = 0
                    Dim dSurrValue1T10 As Double = 0
                    'k means policy year
                    If k = 3 And l = 12 Then
                        dSurrValue1T6 = 0.35 * (dSAST6 - dCommission)
                        dSurrValue1T10 = 0.35 * (dSAST6 - dCommission)
                    ElseIf k > 3 Then
                        dSurrValue1T6 = 0.35 * (dSAST6 - dCommission)
                        dSurrValue1T10 = 0.35 * (dSAST6 - dCommission)
                    End If

                    Dim dSSV As Double = 0
                    Dim dSSV2 As Double = 0

                    ' The second surrender candidate is the death benefit plus additions to date,
                    ' scaled by the share of the payment term already paid. For example, 36 paid
                    ' months, monthly frequency and a 10-year term give 36/12/10 = 0.3. At the
                    ' final month it is zero. A payment term of zero makes this division infinite
                    ' or NaN rather than throwing.
                    If k = 3 And l = 12 Then
                        dSSV = (EbiInput.DeathBenefit + dAccumulateNCPRegularAdditions6) * (_policyYear / SeatBeltFactor / EbiInput.PremiumPaymentTerm)
                        dSSV2 = (EbiInput.DeathBenefit + dAccumulateNCPRegularAdditions10) * (_policyYear / SeatBeltFactor / EbiInput.PremiumPaymentTerm)
                    ElseIf k = EbiInput.Term And l = 12 Then
                        dSSV = 0
                        dSSV2 = 0
                    ElseIf k > 3 Then
                        dSSV = (EbiInput.DeathBenefit + dAccumulateNCPRegularAdditions6) * (_policyYear / SeatBeltFactor / EbiInput.PremiumPaymentTerm)
                        dSSV2 = (EbiInput.DeathBenefit + dAccumulateNCPRegularAdditions10) * (_policyYear / SeatBeltFactor / EbiInput.PremiumPaymentTerm)
                    End If

                    Dim dSurrValue2T6 As Double
                    ' Discounts the candidate at the series rate plus 2% (1.08 or 1.10 per year)
                    ' over the remaining years. That is Term-k at month 12 and Term+1-k otherwise;
                    ' for example, with Term 20 and k 5, month 12 uses 15 years and month 6 uses
                    ' 16.
                    dSurrValue2T6 = dSSV * (1 / (1 + dRate_6_Per + 0.02) ^ IIf(l = 12, EbiInput.Term - k, EbiInput.Term + 1 - k))
                    Dim dSurrValue2T10 As Double
                    dSurrValue2T10 = dSSV2 * (1 / (1 + dRate_10_Per + 0.02) ^ IIf(l = 12, EbiInput.Term - k, EbiInput.Term + 1 - k))


                    ' No surrender value is shown at maturity; otherwise it is the greater of the
                    ' floor and the discounted candidate.
                    If k = EbiInput.Term And l = 12 Then
                        CalcVstOP(k - 1, l).EstSurrenderValue6 = 0
                        CalcVstOP(k - 1, l).EstSurrenderValue10 = 0
                    Else
                        CalcVstOP(k - 1, l).EstSurrenderValue6 = Math.Max(dSurrValue1T6, dSurrValue2T6)
                        CalcVstOP(k - 1, l).EstSurrenderValue10 = Math.Max(dSurrValue1T10, dSurrValue2T10)
                    End If

                    ' The loan available is fixed at 80% of the surrender value.
                    CalcVstOP(k - 1, l).EstLoanAvailable6 = CalcVstOP(k - 1, l).EstSurrenderValue6 * 0.8

                    CalcVstOP(k - 1, l).EstLoanAvailable10 = CalcVstOP(k - 1, l).EstSurrenderValue10 * 0.8

                    ' Premiums are accumulated monthly at the 5% equivalent rate, adding each
                    ' month's premium before growth. The year1 and year2 fields follow the same
                    ' formula, so they always match.
                    If k = 1 And l = 1 Then
                        CalcVstOP(k - 1, l).DeathBenefityear1 = CalcVstOP(k - 1, l).BasePremium * (1 + dRate_5_Mnthly)
                        CalcVstOP(k - 1, l).DeathBenefityear2 = CalcVstOP(k - 1, l).BasePremium * (1 + dRate_5_Mnthly)
                    ElseIf l = 1 Then
                        CalcVstOP(k - 1, l).DeathBenefityear1 = (CalcVstOP(k - 2, 12).DeathBenefityear1 + CalcVstOP(k - 1, l).BasePremium) * (1 + dRate_5_Mnthly)
                        CalcVstOP(k - 1, l).DeathBenefityear2 = (CalcVstOP(k - 2, 12).DeathBenefityear2 + CalcVstOP(k - 1, l).BasePremium) * (1 + dRate_5_Mnthly)
                    Else
                        CalcVstOP(k - 1, l).DeathBenefityear1 = (CalcVstOP(k - 1, l - 1).DeathBenefityear1 + CalcVstOP(k - 1, l).BasePremium) * (1 + dRate_5_Mnthly)
                        CalcVstOP(k - 1, l).DeathBenefityear2 = (CalcVstOP(k - 1, l - 1).DeathBenefityear2 + CalcVstOP(k - 1, l).BasePremium) * (1 + dRate_5_Mnthly)
                    End If
                    ' The death benefit is the greater of the accumulated premiums and ten times
                    ' the yearly premium. For example, a yearly premium of 60000 sets a floor of
                    ' 600000. All three branches compute the same thing.
                    If k = 1 And l = 1 Then
                        CalcVstOP(k - 1, l).DeathBenefit6 = Math.Max(CalcVstOP(k - 1, l).DeathBenefityear1, (10 * dPremiums))
                        CalcVstOP(k - 1, l).DeathBenefit10 = Math.Max(CalcVstOP(k - 1, l).DeathBenefityear2, (10 * dPremiums))
                    ElseIf l = 1 Then
                        CalcVstOP(k - 1, l).DeathBenefit6 = Math.Max(CalcVstOP(k - 1, l).DeathBenefityear1, (10 * dPremiums))
                        CalcVstOP(k - 1, l).DeathBenefit10 = Math.Max(CalcVstOP(k - 1, l).DeathBenefityear2, (10 * dPremiums))
                    Else
                        CalcVstOP(k - 1, l).DeathBenefit6 = Math.Max(CalcVstOP(k - 1, l).DeathBenefityear1, (10 * dPremiums))
                        CalcVstOP(k - 1, l).DeathBenefit10 = Math.Max(CalcVstOP(k - 1, l).DeathBenefityear2, (10 * dPremiums))
                    End If


                    ' Additions are summed over the 12 months, while the assignments below
                    ' overwrite each month, so the yearly row ends with its month-12 values.
                    CalcOP(k - 1).EstRegularAdditions6 += CalcVstOP(k - 1, l).EstRegularAdditions6
                    CalcOP(k - 1).EstMaturityAddition6 += (CalcVstOP(k - 1, l).EstMaturityAddition6)

                    CalcOP(k - 1).DeathBenefit6 = CalcVstOP(k - 1, l).DeathBenefit6
                    CalcOP(k - 1).EstSurrenderValue6 = CalcVstOP(k - 1, l).EstSurrenderValue6
                    CalcOP(k - 1).EstLoanAvailable6 = CalcVstOP(k - 1, l).EstLoanAvailable6

                    CalcOP(k - 1).EstRegularAdditions10 += CalcVstOP(k - 1, l).EstRegularAdditions10
                    CalcOP(k - 1).EstMaturityAddition10 += (CalcVstOP(k - 1, l).EstMaturityAddition10)

                    CalcOP(k - 1).DeathBenefit10 = CalcVstOP(k - 1, l).DeathBenefit10
                    CalcOP(k - 1).EstSurrenderValue10 = CalcVstOP(k - 1, l).EstSurrenderValue10
                    CalcOP(k - 1).EstLoanAvailable10 = CalcVstOP(k - 1, l).EstLoanAvailable10

                Next
            Next




            'Summary Data for Investment 1
            calcOPGSIP.Age = EbiInput.Age
            calcOPGSIP.BasePremium = EbiInput.ModalPremium
            calcOPGSIP.AnnualPremium = dPremiums
            calcOPGSIP.DeathBenefit = EbiInput.DeathBenefit
            ' Class-level tax amounts, rounded by ExcelRound and then to whole units.
            calcOPGSIP.ServiceTax = Math.Round(ExcelRound(dServiceTax + dEduCess))

            Dim iModeofPayment As Integer
            iModeofPayment = 1
            ' Chooses a multiplier for the total premium: 1 for annual or half-yearly, 4 for the
            ' listed monthly modes, and 2 for ECS and any unmatched description.
            Select Case EbiInput.PremiumPaymentFrequencyDesc.ToUpper
                Case "ANNUAL", "YEARLY"
                    iModeofPayment = 1
                Case "HALF-YEARLY"
                    iModeofPayment = 1
                Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE", "MONTHLY-CC", "MONTHLY-PDC", "MONTHLY-DEMAND DRAFT", "MONTHLY-DD"
                    iModeofPayment = 4
                Case "MONTHLY-ECS"
                    iModeofPayment = 2
                Case Else
                    iModeofPayment = 2

            End Select

            ' For example, a modal premium of 5000 with 90 in taxes on ECS gives 5090 × 2 = 10180.
            calcOPGSIP.TotalPremium = Math.Round(ExcelRound(EbiInput.ModalPremium + dServiceTax + dEduCess) * iModeofPayment)

            calcOPGSIP.EstRegularAdditions6 = dAccumulateNCPRegularAdditions6
            calcOPGSIP.EstRegularAdditions10 = dAccumulateNCPRegularAdditions10
            ' The maturity and death-benefit summary figures come from the last policy year's row.
            calcOPGSIP.EstMaturityAddition6 = (CalcOP(EbiInput.Term - 1).EstMaturityAddition6)
            calcOPGSIP.EstMaturityAddition10 = (CalcOP(EbiInput.Term - 1).EstMaturityAddition10)
            calcOPGSIP.DeathBenefit6 = (CalcOP(EbiInput.Term - 1).DeathBenefit6)
            calcOPGSIP.DeathBenefit10 = (CalcOP(EbiInput.Term - 1).DeathBenefit10)

            ' Called before the table is filled, so the table cells and totals below take whatever
            ' RoundGSIP leaves, whereas calcOPGSIP holds values read before this call.
            For Each o In CalcOP
                o.RoundGSIP()
            Next


            'Summary Data for Investment 1
            Dim total_DB_Inv1_10, total_DB_Inv1_6 As Double
            Dim total_SSV_Inv1_10, total_SSV_Inv1_6 As Double
            Dim total_RA_Inv1_10, total_RA_Inv1_6 As Double
            Dim total_Loan_Inv1_10, total_Loan_Inv1_6 As Double
            Dim total_Maturity_Inv1_6, total_Maturity_Inv1_10 As Double

            ' Each iteration adds a new row and then fills Rows(i-1). This only lines up if
            ' "InvestmentReturn1" is empty on entry; earlier rows would otherwise be overwritten
            ' and the new ones left blank.
            For i = 1 To EbiInput.Term
                With ds.Tables("InvestmentReturn1")
                    Dim dtrow As DataRow
                    dtrow = ds.Tables("InvestmentReturn1").NewRow
                    ds.Tables("InvestmentReturn1").Rows.Add(dtrow)

                    .Rows(i - 1)("PolicyYear") = CalcOP(i - 1).Year
                    .Rows(i - 1)("Age") = CalcOP(i - 1).Age
                    .Rows(i - 1)("AnnualPremium") = CalcOP(i - 1).AnnualPremium
                    .Rows(i - 1)("EstimatedRegularAdditions6") = CalcOP(i - 1).EstRegularAdditions6
                    .Rows(i - 1)("EstimatedRegularAdditions10") = CalcOP(i - 1).EstRegularAdditions10
                    .Rows(i - 1)("EstimatedMaturityAddition6") = CalcOP(i - 1).EstMaturityAddition6
                    .Rows(i - 1)("EstimatedMaturityAddition10") = CalcOP(i - 1).EstMaturityAddition10
                    .Rows(i - 1)("GuarantedDeathBenefit6") = CalcOP(i - 1).DeathBenefit6
                    .Rows(i - 1)("GuarantedDeathBenefit10") = CalcOP(i - 1).DeathBenefit10
                    .Rows(i - 1)("EstimatedSurrendervalue6") = CalcOP(i - 1).EstSurrenderValue6
                    .Rows(i - 1)("EstimatedSurrendervalue10") = CalcOP(i - 1).EstSurrenderValue10
                    .Rows(i - 1)("EstimatedLoanAvailable6") = CalcOP(i - 1).EstLoanAvailable6
                    .Rows(i - 1)("EstimatedLoanAvailable10") = CalcOP(i - 1).EstLoanAvailable10

                    ' These totals across all policy years feed the summary row below.
                    total_RA_Inv1_6 = total_RA_Inv1_6 + CalcOP(i - 1).EstRegularAdditions6
                    total_RA_Inv1_10 = total_RA_Inv1_10 + CalcOP(i - 1).EstRegularAdditions10
                    total_Maturity_Inv1_6 = total_Maturity_Inv1_6 + CalcOP(i - 1).EstMaturityAddition6
                    total_Maturity_Inv1_10 = total_Maturity_Inv1_10 + CalcOP(i - 1).EstMaturityAddition10
                    total_DB_Inv1_6 = total_DB_Inv1_6 + CalcOP(i - 1).DeathBenefit6
                    total_DB_Inv1_10 = total_DB_Inv1_10 + CalcOP(i - 1).DeathBenefit10
                    total_SSV_Inv1_6 = total_SSV_Inv1_6 + CalcOP(i - 1).EstSurrenderValue6
                    total_SSV_Inv1_10 = total_SSV_Inv1_10 + CalcOP(i - 1).EstSurrenderValue10
                    total_Loan_Inv1_6 = total_Loan_Inv1_6 + CalcOP(i - 1).EstLoanAvailable6
                    total_Loan_Inv1_10 = total_Loan_Inv1_10 + CalcOP(i - 1).EstLoanAvailable10


                End With
            Next

            Dim total_DBAtMaturity_Inv1_6 As Double
            Dim total_DBAtMaturity_Inv1_10 As Double

            ' The benefit at maturity uses the class field dDeathBenefit_GSIP, not
            ' EbiInput.DeathBenefit, plus the totals of additions and maturity additions.
            total_DBAtMaturity_Inv1_6 = dDeathBenefit_GSIP + total_RA_Inv1_6 + total_Maturity_Inv1_6
            total_DBAtMaturity_Inv1_10 = dDeathBenefit_GSIP + total_RA_Inv1_10 + total_Maturity_Inv1_10

            Dim dtrowSumInv1 As DataRow
            ' The single summary row is written through Rows(0), so this table is also expected to
            ' be empty on entry.
            dtrowSumInv1 = ds.Tables("PremiumSummary1").NewRow
            ds.Tables("PremiumSummary1").Rows.Add(dtrowSumInv1)

            With ds.Tables("PremiumSummary1")
                Dim d1 As Double
                Dim sc As Double

                ' Tax and cess are computed on the yearly premium by shared Product helpers, each
                ' rounded to whole units.
                d1 = Math.Round(Product.GetServiceTax_Trad(dPremiums))
                sc = Math.Round(Product.GetEducationCess_Trad(dPremiums))

                .Rows(0)("ProductType") = "TRADITIONAL"

                .Rows(0)("ProductName") = "Guaranteed SIP"
                .Rows(0)("StoryCode") = "AT"
                .Rows(0)("StoryName") = "OBTERO Prudential Premium Guarantee Retirement Solution"
                .Rows(0)("ProductCode") = "E05"
                .Rows(0)("ModeOfPayment") = "Yearly"
                .Rows(0)("AnnualPremium") = dPremiums
                .Rows(0)("BasePremium") = EbiInput.ModalPremium
                ' The ServiceTax column includes cess, while EduCess shows cess alone; the
                ' with-tax premium columns add both to the yearly premium.
                .Rows(0)("ServiceTax") = d1 + sc
                .Rows(0)("EduCess") = sc
                .Rows(0)("SalesChannel") = cmbSalesChannel.Text
                .Rows(0)("Term") = EbiInput.Term
                .Rows(0)("DeathBenefit") = dDeathBenefit_GSIP
                .Rows(0)("MaturityAmount") = 0
                .Rows(0)("PremiumInstallmentWithTax") = dPremiums + d1 + sc
                .Rows(0)("AnnualPremiumWithTax") = dPremiums + d1 + sc
                .Rows(0)("TotalFirstPremium") = dPremiums + d1 + sc
                .Rows(0)("Age") = Age
                .Rows(0)("PremiumPaymentTerm") = EbiInput.PremiumPaymentTerm
                .Rows(0)("EstimatedRegularAdditions6") = total_RA_Inv1_6
                .Rows(0)("EstimatedRegularAdditions10") = total_RA_Inv1_10
                .Rows(0)("EstimatedMaturityAddition6") = total_Maturity_Inv1_6
                .Rows(0)("EstimatedMaturityAddition10") = total_Maturity_Inv1_10
                .Rows(0)("EstimatedMaturityBenefit6") = total_Loan_Inv1_6
                .Rows(0)("EstimatedMaturityBenefit10") = total_Loan_Inv1_10
                .Rows(0)("EstimatedBenefitAtMaturity6") = total_DBAtMaturity_Inv1_6
                .Rows(0)("EstimatedBenefitAtMaturity10") = total_DBAtMaturity_Inv1_10

            End With
        Catch ex As Exception
            ' The exception is only displayed, not rethrown, so the caller cannot tell that the
            ' method failed, and the tables keep whatever rows were already added.
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
