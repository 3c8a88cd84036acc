' Projects a month-by-month benefit illustration for the Guaranteed SIP plan at two growth rates,
' suffixed 6 and 10. For each policy year and each of its 12 months, it works out the premium and
' charges, grows a fund, and derives installment additions, a maturity addition, surrender value,
' loan value and death benefit. Each month builds on the previous month, or on month 12 of the
' previous year, so the loops must run in order. The monthly cells are then rolled up into one row
' per year, and that yearly array is stored on the instance. From it the method fills the
' "InvestmentReturn2" table, one row per year, and the "PremiumSummary2" table, one summary row.
' It reads class state set elsewhere (dServiceTax, dEduCess, dDeathBenefit_GSIP, GSIP_Premium,
' iTerm, Age, cmbSalesChannel) and writes GSIP_term.
Partial Public Class ShubhVivahSolution
    Inherits Product

#Region "GENERATE EBI"
    ''' <summary>
    ''' Needs Term of at least 1, because the last yearly row ArrQuotation(Term - 1) is read after
    ''' the loops. PremiumPaymentTerm is a divisor in the paid-up value. The caller's
    ''' EbiInput.DeathBenefit is overwritten inside the method.
    ''' </summary>
    Public Sub GenerateEBI_GSIP(ByVal EbiInput As TradInputParameter)
        Dim objEbi As New EBIParameters
        Dim objQuotation As New TraditionalOutputParameters
        ' One yearly row per policy year, indexed 0 to Term - 1, so year J lives at J - 1.
        Dim ArrQuotation(EbiInput.Term - 1) As TraditionalOutputParameters

        ' This local monthly grid hides the field of the same name inside this method. Only rows 0
        ' to Term - 1 and columns 1 to 12 are filled; column 0 and row Term stay Nothing.
        Dim EbiOutputGSIP(EbiInput.Term, 12) As TraditionalOutputParameters
        GSIP_term = EbiInput.Term

        Dim SGRateGtd6 As Double
        Dim SGRatenGtd10 As Double
        Dim SGRate6_mon As Double
        Dim SGRate10_mon As Double
        Dim SGAssumedRate As Double
        Dim SGAssumedRate_mon As Double
        SGRateGtd6 = 0.06
        SGRatenGtd10 = 0.08
        ' Monthly equivalent of the annual rate less 0.001. For 0.06 it is (1.059)^(1/12) - 1 ≈
        ' 0.00479. For 0.08 on the next line it is (1.079)^(1/12) - 1 ≈ 0.00636.
        SGRate6_mon = System.Math.Pow(1 + (SGRateGtd6 - 0.001), 1 / 12) - 1
        SGRate10_mon = System.Math.Pow(1 + (SGRatenGtd10 - 0.001), 1 / 12) - 1
        SGAssumedRate = 0.05
        ' Monthly rate for the death-benefit accumulation: (1.05)^(1/12) - 1 ≈ 0.00407, with no
        ' 0.001 reduction.
        SGAssumedRate_mon = System.Math.Pow(1 + SGAssumedRate, 1 / 12) - 1

        Dim PAYFREQ As String
        Dim sModal As String = ""

        Dim ANNM_AD As Double = 0
        Dim PAYMODE As Short = 1
        Dim MODALPREMIUM As Double = 0
        Dim ANNUALPREMIUM As Double = 0
        Dim ANNBM_AD As Double = 0
        ' unitm_H3 is the year-one administration charge, split across installments below.
        ' unitm_M3 is the base of the monthly deduction, which grows 5.5% a year.
        Dim unitm_H3 As Double = 1400
        Dim unitm_M3 As Double = 345
        Dim regadded7_sum As Double = 0
        Dim regadded10_sum As Double = 0
        ' Counts every month so far with a positive premium, across all years. It is never reset
        ' per year, so the paid-up ratio sees all installments paid to date.
        Dim gsip_amt As Integer = 0
        Dim GSIP_16 As Double

        Dim EPF_7 As Double
        Dim EPF_8 As Double
        Dim PF_13 As Double
        Dim PF_8 As Double
        Dim PF_7 As Double
        Dim PF_1 As Double
        Dim ACADIR_G10 As Double
        Dim EDU_DEDUCTION As Double = 0
        Dim UNIT_DEDUCTION As Double
        Dim NVPFF_10 As Double
        Dim DBF_7 As Double
        Dim DBF_10 As Double

        Dim SumEstimatedavailable6 As Double
        Dim SumEstimatedavailable10 As Double
        Dim sumofmaturityadd6 As Double
        Dim sumofmaturityadd10 As Double
        Dim sumofdeathbnft6 As Double
        Dim sumofdeathbnft10 As Double
        Dim sumofafterTMN6 As Double
        Dim sumofafterTMN10 As Double
        Dim sumofloan6 As Double
        Dim sumofloan10 As Double

        'PAY MODE
        Try
            ' A Nothing description would throw here, and the Catch below passes the exception on.
            PAYFREQ = EbiInput.PremiumPaymentFrequencyDesc.ToUpper
            ' PAYMODE is the number of installments per year. Any unrecognised description falls
            ' back to annual.
            Select Case PAYFREQ
                Case "ANNUAL", "YEARLY"
                    PAYMODE = 1
                Case "HALF-YEARLY"
                    PAYMODE = 2
                Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE"
                    PAYMODE = 12
                Case "MONTHLY-CC", "MONTHLY-DD", "MONTHLY-ECS", "MONTHLY-PDC", "MONTHLY-DIRECT DEBIT", "MONTHLY-CREDIT CARD", "MONTHLY-DEMAND DRAFT"
                    PAYMODE = 12
                Case Else
                    PAYMODE = 1

            End Select

            ' Annualises the installment. For example, a monthly 5000 gives 12 * 5000 = 60000.
            ANNUALPREMIUM = PAYMODE * EbiInput.ModalPremium
            ' The guaranteed amount is total premium over the payment term, for example 60000 * 10
            ' = 600000. This is written back into the caller's input object, and later steps read
            ' it from there.
            EbiInput.DeathBenefit = ANNUALPREMIUM * EbiInput.PremiumPaymentTerm

            ANNBM_AD = ANNUALPREMIUM * EbiInput.PremiumPaymentTerm
            ' Yearly rows and the monthly premium lookup use this rounded installment, not the raw
            ' ModalPremium.
            MODALPREMIUM = System.Math.Round(EbiInput.ModalPremium)

            Dim _NADCH As Double

            GSIP_16 = 0
            For J As Integer = 1 To EbiInput.Term

                ArrQuotation(J - 1) = New TraditionalOutputParameters

                ArrQuotation(J - 1).Year = J
                ' Age in year J is entry age plus J - 1, so year 1 shows the entry age.
                ArrQuotation(J - 1).Age = J + EbiInput.Age - 1

                ' No premium is due after the payment term, so the annual premium for those years
                ' is 0 as well.
                If (J > EbiInput.PremiumPaymentTerm) Then
                    ArrQuotation(J - 1).BasePremium = 0
                Else
                    ArrQuotation(J - 1).BasePremium = MODALPREMIUM
                End If

                ArrQuotation(J - 1).AnnualPremium = ArrQuotation(J - 1).BasePremium * PAYMODE

                ArrQuotation(J - 1).DeathBenefit = EbiInput.DeathBenefit

                ' Month loop. Every month of year J must be computed before year J + 1, because
                ' month 1 reads month 12 of the prior year.
                For EbiFpoLoop As Integer = 1 To 12

                    EbiOutputGSIP(J - 1, EbiFpoLoop) = New TraditionalOutputParameters

                    EbiOutputGSIP(J - 1, EbiFpoLoop).DeathBenefit = ANNBM_AD

                    ' GetAnnualPremium decides how much premium falls in this month. Everything
                    ' below, including the running total and the installment count, works on
                    ' whatever it returns.
                    EbiOutputGSIP(J - 1, EbiFpoLoop).BasePremium = GetAnnualPremium(EbiInput.PremiumPaymentFrequencyDesc, J, EbiFpoLoop, EbiInput.PremiumPaymentTerm, MODALPREMIUM)
                    If EbiOutputGSIP(J - 1, EbiFpoLoop).BasePremium > 0 Then
                        gsip_amt = gsip_amt + 1
                    End If
                    ' ANNM_AD is the running total of premiums paid to date, across all years.
                    ANNM_AD = ANNM_AD + EbiOutputGSIP(J - 1, EbiFpoLoop).BasePremium

                    ' The allocation charge is only taken while premiums are payable. After the
                    ' payment term it is 0.
                    If J <= EbiInput.PremiumPaymentTerm Then
                        _NADCH = objEbi.GetPremiumAllocationCharges_GSIP(EbiOutputGSIP(J - 1, EbiFpoLoop).BasePremium, J, "GSIP_PremiumAllocationCharges")
                    Else
                        _NADCH = 0
                    End If

                    If J = 1 And EbiFpoLoop = 1 Then
                        UNIT_DEDUCTION = ANNUALPREMIUM * GSIP_16
                    Else
                        UNIT_DEDUCTION = 0
                    End If

                    ' Set once, in the very first month, to one annual premium. It keeps that
                    ' value for all later months and is subtracted from premiums paid in the
                    ' surrender floor.
                    If J = 1 And EbiFpoLoop = 1 Then
                        EDU_DEDUCTION = ANNUALPREMIUM
                    End If

                    'ADMINISTRATION CHARGE
                    If (J = 1 And EbiFpoLoop = 1 And PAYMODE = 1) Then
                        ' Spreads unitm_H3 over year one by mode. Annual takes 1400 in month 1,
                        ' half-yearly takes 700 in months 1 and 7, and monthly takes 1400 / 12 ≈
                        ' 116.67 every month of year 1. Every other month pays nothing.
                        ACADIR_G10 = unitm_H3
                    ElseIf (J = 1 And PAYMODE = 2 And (EbiFpoLoop = 1 Or EbiFpoLoop = 7)) Then
                        ACADIR_G10 = unitm_H3 / 2
                    ElseIf (J = 1 And PAYMODE = 12) Then
                        ACADIR_G10 = unitm_H3 / 12
                    Else
                        ACADIR_G10 = 0
                    End If

                    Dim dblNVPFF_13 As Double = 0
                    NVPFF_10 = 0

                    ' Year 1 gives 345 / 12 = 28.75. Year 2 rounds 345 * 1.055 ≈ 363.98 to two
                    ' places, then divides by 12 to get about 30.3317.
                    dblNVPFF_13 = Math.Round(unitm_M3 * Math.Pow(1.055, J - 1), 2) / 12

                    NVPFF_10 = Math.Round(dblNVPFF_13, 2)

                    ' Rounding to two places only ever loses less than a cent. When it rounded
                    ' down, a cent is added, so 30.3317 becomes 30.34, while an exact 28.75 stays
                    ' 28.75.
                    If dblNVPFF_13 - NVPFF_10 > 0 Then
                        NVPFF_10 = NVPFF_10 + 0.01
                    End If

                    ' Only the first month of the policy starts the fund from zero. It equals
                    ' premium less allocation, unit and admin charges and the monthly deduction.
                    If J = 1 And EbiFpoLoop = 1 Then

                        EbiOutputGSIP(J - 1, EbiFpoLoop).EstFundValue6 = EbiOutputGSIP(J - 1, EbiFpoLoop).BasePremium - _NADCH - UNIT_DEDUCTION - ACADIR_G10 - NVPFF_10
                        EbiOutputGSIP(J - 1, EbiFpoLoop).EstFundValue10 = EbiOutputGSIP(J - 1, EbiFpoLoop).BasePremium - _NADCH - UNIT_DEDUCTION - ACADIR_G10 - NVPFF_10

                    Else
                        ' Month 1 of a later year carries the fund forward from month 12 of the
                        ' previous year. Other months carry it from the previous month of the same
                        ' year.
                        If EbiFpoLoop = 1 Then
                            EbiOutputGSIP(J - 1, EbiFpoLoop).EstFundValue6 = EbiOutputGSIP(J - 1, EbiFpoLoop).BasePremium - _NADCH - UNIT_DEDUCTION - ACADIR_G10 - NVPFF_10 + EbiOutputGSIP(J - 2, 12).EstFundValue6

                            EbiOutputGSIP(J - 1, EbiFpoLoop).EstFundValue10 = EbiOutputGSIP(J - 1, EbiFpoLoop).BasePremium - _NADCH - UNIT_DEDUCTION - ACADIR_G10 - NVPFF_10 + EbiOutputGSIP(J - 2, 12).EstFundValue10
                        Else
                            EbiOutputGSIP(J - 1, EbiFpoLoop).EstFundValue6 = EbiOutputGSIP(J - 1, EbiFpoLoop).BasePremium - _NADCH - UNIT_DEDUCTION - ACADIR_G10 - NVPFF_10 + EbiOutputGSIP(J - 1, EbiFpoLoop - 1).EstFundValue6
                            EbiOutputGSIP(J - 1, EbiFpoLoop).EstFundValue10 = EbiOutputGSIP(J - 1, EbiFpoLoop).BasePremium - _NADCH - UNIT_DEDUCTION - ACADIR_G10 - NVPFF_10 + EbiOutputGSIP(J - 1, EbiFpoLoop - 1).EstFundValue10

                        End If
                    End If
                    ' Growth is applied after the month's deductions, using the monthly rates
                    ' derived above.
                    EbiOutputGSIP(J - 1, EbiFpoLoop).EstFundValue6 = EbiOutputGSIP(J - 1, EbiFpoLoop).EstFundValue6 * (1 + SGRate6_mon)

                    EbiOutputGSIP(J - 1, EbiFpoLoop).EstFundValue10 = EbiOutputGSIP(J - 1, EbiFpoLoop).EstFundValue10 * (1 + SGRate10_mon)

                    'Installment benefit(Guaranteed in Nature)

                    If (J <= EbiInput.Term And EbiFpoLoop = 12) Then
                        ' The loop never passes Term, so this pays at month 12 of every year: half
                        ' the rate times the guaranteed amount. For example, 600000 * 0.06 / 2 =
                        ' 18000 and 600000 * 0.08 / 2 = 24000.
                        EbiOutputGSIP(J - 1, EbiFpoLoop).EstRegularAdditions6 = EbiInput.DeathBenefit * SGRateGtd6 / 2
                        EbiOutputGSIP(J - 1, EbiFpoLoop).EstRegularAdditions10 = EbiInput.DeathBenefit * SGRatenGtd10 / 2
                    Else
                        EbiOutputGSIP(J - 1, EbiFpoLoop).EstRegularAdditions6 = 0
                        EbiOutputGSIP(J - 1, EbiFpoLoop).EstRegularAdditions10 = 0

                    End If

                    ' The running sum of all installment additions paid so far feeds the maturity
                    ' addition and the paid-up value.
                    regadded7_sum = regadded7_sum + EbiOutputGSIP(J - 1, EbiFpoLoop).EstRegularAdditions6

                    regadded10_sum = regadded10_sum + EbiOutputGSIP(J - 1, EbiFpoLoop).EstRegularAdditions10

                    'Maturity Benefit

                    If (J = EbiInput.Term And EbiFpoLoop = 12) Then
                        ' Only the last month of the term gets a maturity addition: the fund left
                        ' after removing the guaranteed amount and every installment addition
                        ' paid. No floor is applied, so a smaller fund gives a negative figure.
                        EbiOutputGSIP(J - 1, EbiFpoLoop).EstMaturityAddition6 = EbiOutputGSIP(J - 1, EbiFpoLoop).EstFundValue6 - EbiInput.DeathBenefit - regadded7_sum

                        EbiOutputGSIP(J - 1, EbiFpoLoop).EstMaturityAddition10 = EbiOutputGSIP(J - 1, EbiFpoLoop).EstFundValue10 - EbiInput.DeathBenefit - regadded10_sum
                    Else
                        EbiOutputGSIP(J - 1, EbiFpoLoop).EstMaturityAddition6 = 0
                        EbiOutputGSIP(J - 1, EbiFpoLoop).EstMaturityAddition10 = 0
                    End If

                    DBF_7 = 0
                    DBF_10 = 0

                    If (J = EbiInput.Term And EbiFpoLoop = 12) Then
                        DBF_7 = EbiInput.DeathBenefit + regadded7_sum + EbiOutputGSIP(J - 1, EbiFpoLoop).EstMaturityAddition6
                        DBF_10 = EbiInput.DeathBenefit + regadded10_sum + EbiOutputGSIP(J - 1, EbiFpoLoop).EstMaturityAddition10
                    End If

                    EPF_7 = 0
                    EPF_8 = 0

                    ' From month 12 of year 3 onward, the floor is 35% of premiums paid less the
                    ' first annual premium. For example, 180000 paid gives 0.35 * (180000 - 60000)
                    ' = 42000. Earlier months stay 0.
                    If (J = 3 And EbiFpoLoop = 12) Then
                        EPF_7 = 0.35 * (ANNM_AD - EDU_DEDUCTION)
                        EPF_8 = 0.35 * (ANNM_AD - EDU_DEDUCTION)
                    ElseIf (J > 3) Then
                        EPF_7 = 0.35 * (ANNM_AD - EDU_DEDUCTION)
                        EPF_8 = 0.35 * (ANNM_AD - EDU_DEDUCTION)
                    End If

                    PF_13 = 0
                    PF_8 = 0

                    ' Paid-up value is the guaranteed amount plus additions so far, scaled by
                    ' gsip_amt / PAYMODE / PremiumPaymentTerm. For example, 36 monthly
                    ' installments over 10 years give 36 / 12 / 10 = 0.3. It is 0 before month 12
                    ' of year 3 and at the final month.
                    If (J = 3 And EbiFpoLoop = 12) Then
                        PF_13 = (EbiInput.DeathBenefit + regadded7_sum) * (gsip_amt / PAYMODE / EbiInput.PremiumPaymentTerm)
                        PF_8 = (EbiInput.DeathBenefit + regadded10_sum) * (gsip_amt / PAYMODE / EbiInput.PremiumPaymentTerm)
                    ElseIf (J = EbiInput.Term And EbiFpoLoop = 12) Then
                        PF_13 = 0
                        PF_8 = 0
                    ElseIf (J > 3) Then
                        PF_13 = (EbiInput.DeathBenefit + regadded7_sum) * (gsip_amt / PAYMODE / EbiInput.PremiumPaymentTerm)
                        PF_8 = (EbiInput.DeathBenefit + regadded10_sum) * (gsip_amt / PAYMODE / EbiInput.PremiumPaymentTerm)
                    End If

                    ' Discounts the paid-up value to now at 1.08 per remaining year (1.10 for the
                    ' next line). The exponent is Term - J at month 12, otherwise Term + 1 - J.
                    ' With Term 10, year 3, month 12, that is 1 / 1.08^7 ≈ 0.583.
                    PF_7 = PF_13 * (1 / (1 + SGRateGtd6 + 0.02) ^ IIf(EbiFpoLoop = 12, EbiInput.Term - J, EbiInput.Term + 1 - J))

                    PF_1 = PF_8 * (1 / (1 + SGRatenGtd10 + 0.02) ^ IIf(EbiFpoLoop = 12, EbiInput.Term - J, EbiInput.Term + 1 - J))

                    ' Surrender value is 0 at the final month and otherwise the larger of the
                    ' premium floor and the discounted paid-up value.
                    If (J = EbiInput.Term And EbiFpoLoop = 12) Then
                        EbiOutputGSIP(J - 1, EbiFpoLoop).EstSurrenderValue6 = 0
                        EbiOutputGSIP(J - 1, EbiFpoLoop).EstSurrenderValue10 = 0
                    Else
                        EbiOutputGSIP(J - 1, EbiFpoLoop).EstSurrenderValue6 = Math.Max(EPF_7, PF_7)
                        EbiOutputGSIP(J - 1, EbiFpoLoop).EstSurrenderValue10 = Math.Max(EPF_8, PF_1)
                    End If

                    ' Loan available is 80% of the month's surrender value.
                    EbiOutputGSIP(J - 1, EbiFpoLoop).EstLoanAvailable6 = EbiOutputGSIP(J - 1, EbiFpoLoop).EstSurrenderValue6 * 0.8

                    EbiOutputGSIP(J - 1, EbiFpoLoop).EstLoanAvailable10 = EbiOutputGSIP(J - 1, EbiFpoLoop).EstSurrenderValue10 * 0.8

                    'Death Benefit

                    If (J = 1 And EbiFpoLoop = 1) Then
                        ' Premiums accumulate monthly at the 5% monthly rate, each month adding
                        ' its premium to the previous balance before growth. Both series use the
                        ' same rate, so they hold equal values.
                        EbiOutputGSIP(J - 1, EbiFpoLoop).DeathBenefityear1 = EbiOutputGSIP(J - 1, EbiFpoLoop).BasePremium * (1 + SGAssumedRate_mon)
                        EbiOutputGSIP(J - 1, EbiFpoLoop).DeathBenefityear2 = EbiOutputGSIP(J - 1, EbiFpoLoop).BasePremium * (1 + SGAssumedRate_mon)
                    Else
                        If (EbiFpoLoop = 1) Then
                            EbiOutputGSIP(J - 1, EbiFpoLoop).DeathBenefityear1 = (EbiOutputGSIP(J - 2, 12).DeathBenefityear1 + EbiOutputGSIP(J - 1, EbiFpoLoop).BasePremium) * (1 + SGAssumedRate_mon)

                            EbiOutputGSIP(J - 1, EbiFpoLoop).DeathBenefityear2 = (EbiOutputGSIP(J - 2, 12).DeathBenefityear2 + EbiOutputGSIP(J - 1, EbiFpoLoop).BasePremium) * (1 + SGAssumedRate_mon)
                        Else
                            EbiOutputGSIP(J - 1, EbiFpoLoop).DeathBenefityear1 = (EbiOutputGSIP(J - 1, EbiFpoLoop - 1).DeathBenefityear1 + EbiOutputGSIP(J - 1, EbiFpoLoop).BasePremium) * (1 + SGAssumedRate_mon)
                            EbiOutputGSIP(J - 1, EbiFpoLoop).DeathBenefityear2 = (EbiOutputGSIP(J - 1, EbiFpoLoop - 1).DeathBenefityear2 + EbiOutputGSIP(J - 1, EbiFpoLoop).BasePremium) * (1 + SGAssumedRate_mon)
                        End If
                    End If

                    'DEATHBENEFIT
                    If (J = 1 And EbiFpoLoop = 1) Then
                        ' Death benefit is the larger of the accumulated premiums and 10 times the
                        ' annual premium, for example 600000 on 60000. All three branches apply
                        ' the same formula.
                        EbiOutputGSIP(J - 1, EbiFpoLoop).DeathBenefit6 = Math.Max(EbiOutputGSIP(J - 1, EbiFpoLoop).DeathBenefityear1, 10 * ANNUALPREMIUM)

                        EbiOutputGSIP(J - 1, EbiFpoLoop).DeathBenefit10 = Math.Max(EbiOutputGSIP(J - 1, EbiFpoLoop).DeathBenefityear2, 10 * ANNUALPREMIUM)
                    Else
                        If (EbiFpoLoop = 1) Then

                            EbiOutputGSIP(J - 1, EbiFpoLoop).DeathBenefit6 = Math.Max(EbiOutputGSIP(J - 1, EbiFpoLoop).DeathBenefityear1, 10 * ANNUALPREMIUM)

                            EbiOutputGSIP(J - 1, EbiFpoLoop).DeathBenefit10 = Math.Max(EbiOutputGSIP(J - 1, EbiFpoLoop).DeathBenefityear2, 10 * ANNUALPREMIUM)
                        Else

                            EbiOutputGSIP(J - 1, EbiFpoLoop).DeathBenefit6 = Math.Max(EbiOutputGSIP(J - 1, EbiFpoLoop).DeathBenefityear1, 10 * ANNUALPREMIUM)

                            EbiOutputGSIP(J - 1, EbiFpoLoop).DeathBenefit10 = Math.Max(EbiOutputGSIP(J - 1, EbiFpoLoop).DeathBenefityear2, 10 * ANNUALPREMIUM)

                        End If
                    End If

                    'Used in yearly calculation
                    ArrQuotation(J - 1).EstRegularAdditions6 += EbiOutputGSIP(J - 1, EbiFpoLoop).EstRegularAdditions6
                    ' Additions and maturity additions are summed over the 12 months. Death
                    ' benefit, surrender and loan are overwritten each month, so the yearly row
                    ' keeps the month 12 values.
                    ArrQuotation(J - 1).EstMaturityAddition6 += EbiOutputGSIP(J - 1, EbiFpoLoop).EstMaturityAddition6
                    ArrQuotation(J - 1).DeathBenefit6 = EbiOutputGSIP(J - 1, EbiFpoLoop).DeathBenefit6
                    ArrQuotation(J - 1).EstSurrenderValue6 = EbiOutputGSIP(J - 1, EbiFpoLoop).EstSurrenderValue6
                    ArrQuotation(J - 1).EstLoanAvailable6 = EbiOutputGSIP(J - 1, EbiFpoLoop).EstLoanAvailable6

                    ArrQuotation(J - 1).EstRegularAdditions10 += EbiOutputGSIP(J - 1, EbiFpoLoop).EstRegularAdditions10
                    ArrQuotation(J - 1).EstMaturityAddition10 += EbiOutputGSIP(J - 1, EbiFpoLoop).EstMaturityAddition10
                    ArrQuotation(J - 1).DeathBenefit10 = EbiOutputGSIP(J - 1, EbiFpoLoop).DeathBenefit10
                    ArrQuotation(J - 1).EstSurrenderValue10 = EbiOutputGSIP(J - 1, EbiFpoLoop).EstSurrenderValue10
                    ArrQuotation(J - 1).EstLoanAvailable10 = EbiOutputGSIP(J - 1, EbiFpoLoop).EstLoanAvailable10

                Next

            Next

            objQuotation.Age = EbiInput.Age
            objQuotation.BasePremium = EbiInput.ModalPremium
            objQuotation.AnnualPremium = ANNUALPREMIUM
            objQuotation.DeathBenefit = EbiInput.DeathBenefit

            'SERVICE TAX
            objQuotation.ServiceTax = Convert.ToDouble(Math.Round(CDec(ExcelRound(dServiceTax + dEduCess))))

            Dim pmode As Integer = 1
            Dim FreqDesc As String = EbiInput.PremiumPaymentFrequencyDesc.ToUpper
            Select Case FreqDesc
                Case "ANNUAL", "YEARLY"
                    pmode = 1
                Case "HALF-YEARLY"
                    pmode = 1
                Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE", "MONTHLY-CC", "MONTHLY-PDC", "MONTHLY-DEMAND DRAFT", "MONTHLY-DD"
                    pmode = 4
                Case "MONTHLY-ECS"
                    pmode = 2
                Case Else
                    pmode = 2
            End Select

            objQuotation.TotalPremium = Convert.ToDouble(Math.Round(CDec(ExcelRound(EbiInput.ModalPremium + dServiceTax + dEduCess) * pmode)))

            objQuotation.EstRegularAdditions6 = regadded7_sum

            objQuotation.EstRegularAdditions10 = regadded10_sum

            objQuotation.EstMaturityAddition6 = ArrQuotation(EbiInput.Term - 1).EstMaturityAddition6
            objQuotation.EstMaturityAddition10 = ArrQuotation(EbiInput.Term - 1).EstMaturityAddition10

            objQuotation.DeathBenefit6 = ArrQuotation(EbiInput.Term - 1).DeathBenefit6
            objQuotation.DeathBenefit10 = ArrQuotation(EbiInput.Term - 1).DeathBenefit10

            'REsetting the rounding value here
            Dim TradInputCal As TraditionalOutputParameters

            For Each TradInputCal In ArrQuotation
                ' Rounding is applied to every yearly row before the rows are copied into the
                ' tables and totals below.
                TradInputCal.RoundGSIP()
            Next
        Catch ex As Exception
            Throw ex
        End Try

        'Two seperate output are included because they contain different information.
        Me.EbiOutputGSIP = ArrQuotation
        ' Writes row Count - 1 straight after adding a row. That index is the new row only when
        ' "InvestmentReturn2" is empty on entry.
        For Count As Integer = 1 To EbiInput.Term
            Dim dsRow1 As DataRow
            ' dt1 and ds.Tables("InvestmentReturn2") refer to the same table, so the row just
            ' added is the one written through dt1.
            Dim dt1 As DataTable = ds.Tables("InvestmentReturn2")
            dsRow1 = ds.Tables("InvestmentReturn2").NewRow()
            ds.Tables("InvestmentReturn2").Rows.Add(dsRow1)
            dt1.Rows(Count - 1)("PolicyYear") = ArrQuotation(Count - 1).Year
            dt1.Rows(Count - 1)("Age") = ArrQuotation(Count - 1).Age
            dt1.Rows(Count - 1)("AnnualPremium") = ArrQuotation(Count - 1).AnnualPremium
            dt1.Rows(Count - 1)("EstimatedRegularAdditions6") = ArrQuotation(Count - 1).EstRegularAdditions6
            dt1.Rows(Count - 1)("EstimatedRegularAdditions10") = ArrQuotation(Count - 1).EstRegularAdditions10
            dt1.Rows(Count - 1)("EstimatedMaturityAddition6") = ArrQuotation(Count - 1).EstMaturityAddition6
            dt1.Rows(Count - 1)("EstimatedMaturityAddition10") = ArrQuotation(Count - 1).EstMaturityAddition10
            dt1.Rows(Count - 1)("GuarantedDeathBenefit6") = ArrQuotation(Count - 1).DeathBenefit6
            dt1.Rows(Count - 1)("GuarantedDeathBenefit10") = ArrQuotation(Count - 1).DeathBenefit10
            dt1.Rows(Count - 1)("EstimatedSurrendervalue6") = ArrQuotation(Count - 1).EstSurrenderValue6
            dt1.Rows(Count - 1)("EstimatedSurrendervalue10") = ArrQuotation(Count - 1).EstSurrenderValue10
            dt1.Rows(Count - 1)("EstimatedLoanAvailable6") = ArrQuotation(Count - 1).EstLoanAvailable6
            dt1.Rows(Count - 1)("EstimatedLoanAvailable10") = ArrQuotation(Count - 1).EstLoanAvailable10
            ' Totals across all years. The additions total equals regadded7_sum and
            ' regadded10_sum, and the maturity total is just the final year's addition.
            SumEstimatedavailable6 = SumEstimatedavailable6 + ArrQuotation(Count - 1).EstRegularAdditions6
            SumEstimatedavailable10 = SumEstimatedavailable10 + ArrQuotation(Count - 1).EstRegularAdditions10
            sumofmaturityadd6 = sumofmaturityadd6 + ArrQuotation(Count - 1).EstMaturityAddition6
            sumofmaturityadd10 = sumofmaturityadd10 + ArrQuotation(Count - 1).EstMaturityAddition10
            sumofdeathbnft6 = sumofdeathbnft6 + ArrQuotation(Count - 1).DeathBenefit6
            sumofdeathbnft10 = sumofdeathbnft10 + ArrQuotation(Count - 1).DeathBenefit10
            sumofafterTMN6 = sumofafterTMN6 + ArrQuotation(Count - 1).EstSurrenderValue6
            sumofafterTMN10 = sumofafterTMN10 + ArrQuotation(Count - 1).EstSurrenderValue10
            sumofloan6 = sumofloan6 + ArrQuotation(Count - 1).EstLoanAvailable6
            sumofloan10 = sumofloan10 + ArrQuotation(Count - 1).EstLoanAvailable10

            dt1 = Nothing
        Next

        Dim dsRow As DataRow
        Dim totalDB_10 As Double
        Dim totalDB_6 As Double

        ' Benefit at maturity is the dDeathBenefit_GSIP field plus every installment addition plus
        ' the maturity addition, at each rate.
        totalDB_6 = dDeathBenefit_GSIP + SumEstimatedavailable6 + sumofmaturityadd6
        totalDB_10 = dDeathBenefit_GSIP + SumEstimatedavailable10 + sumofmaturityadd10

        ' Everything below writes Rows(0), which is the row just added only when "PremiumSummary2"
        ' starts empty.
        dsRow = ds.Tables("PremiumSummary2").NewRow()
        ds.Tables("PremiumSummary2").Rows.Add(dsRow)
        With ds.Tables("PremiumSummary2")
            Dim dServiceTax1, dEduCess1 As Double
            ' Tax and cess come from the GSIP_Premium field, each rounded to a whole amount, not
            ' from EbiInput.ModalPremium.
            dServiceTax1 = Math.Round(GetServiceTax_Trad(GSIP_Premium))

            dEduCess1 = Math.Round(GetEducationCess_Trad(GSIP_Premium))

            .Rows(0)("ProductType") = "TRADITIONAL"
            .Rows(0)("ProductName") = "Guaranteed SIP"
            ' StoryCode follows the iTerm field: "AR" for 10 and "AS" for any other value.
            If iTerm = 10 Then
                .Rows(0)("StoryCode") = "AR"
            Else
                .Rows(0)("StoryCode") = "AS"

            End If

            ' sModal is still "" here, so the name ends with a trailing space.
            .Rows(0)("StoryName") = "OBTERO Prudential " & sModal
            .Rows(0)("ProductCode") = "E05"
            ' "Yearly" is written whatever PAYMODE was.
            .Rows(0)("ModeOfPayment") = "Yearly"
            .Rows(0)("AnnualPremium") = ANNUALPREMIUM
            .Rows(0)("Term") = EbiInput.Term
            .Rows(0)("DeathBenefit") = dDeathBenefit_GSIP
            .Rows(0)("MaturityAmount") = dDeathBenefit_GSIP
            .Rows(0)("BasePremium") = GSIP_Premium
            ' The installment, annual and first-premium columns all hold the same premium-plus-tax
            ' sum.
            .Rows(0)("PremiumInstallmentWithTax") = GSIP_Premium + dServiceTax1 + dEduCess1
            .Rows(0)("AnnualPremiumWithTax") = GSIP_Premium + dServiceTax1 + dEduCess1
            .Rows(0)("TotalFirstPremium") = GSIP_Premium + dServiceTax1 + dEduCess1
            ' Age comes from the class field, not from EbiInput.Age.
            .Rows(0)("Age") = Age
            .Rows(0)("PremiumPaymentTerm") = EbiInput.PremiumPaymentTerm
            .Rows(0)("PremiumInstallment") = GSIP_Premium + dServiceTax1 + dEduCess1
            .Rows(0)("ServiceTax") = dServiceTax1
            .Rows(0)("EduCess") = dEduCess1
            .Rows(0)("SalesChannel") = cmbSalesChannel.Text

            .Rows(0)("EstimatedRegularAdditions6") = SumEstimatedavailable6
            .Rows(0)("EstimatedRegularAdditions10") = SumEstimatedavailable10

            .Rows(0)("EstimatedMaturityAddition6") = sumofmaturityadd6
            .Rows(0)("EstimatedMaturityAddition10") = sumofmaturityadd10
            ' These maturity-benefit columns receive the summed yearly loan values.
            .Rows(0)("EstimatedMaturityBenefit6") = sumofloan6
            .Rows(0)("EstimatedMaturityBenefit10") = sumofloan10

            .Rows(0)("EstimatedBenefitAtMaturity6") = totalDB_6
            .Rows(0)("EstimatedBenefitAtMaturity10") = totalDB_10
        End With
    End Sub

#End Region

End Class
