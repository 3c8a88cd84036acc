' Projects a monthly and yearly benefit illustration for the guaranteed SIP plan and writes it out
' as XML fragments. GenerateEBI_GSIP first fills a month-by-month grid with premiums and two fund
' values, grown at 6% and 8% less charges, along with regular and maturity additions and
' surrender, loan and death benefits. It then folds each year's twelve months into one yearly row.
' The yearly rows are rounded, stored in EbiOutputGSIP and summed. The final-year figures plus
' dDeathBenefit_GSIP give the two purchase prices passed to Calculation_Annuaty, and everything is
' appended to the shared EBIResponse, Illustration1, AnnutyGSIP and PremiumSummery builders.
Partial Public Class EliteRetirementSolutionII
    Inherits Product

    ''' <summary>
    ''' EbiInput.Term must be at least 1: with Term 0, objArr is empty, so reading objArr(Term - 1)
    ''' later throws. PremiumPaymentFrequencyDesc must not be Nothing, because ToUpper is called on
    ''' it.
    ''' </summary>
    Public Sub GenerateEBI_GSIP(ByVal EbiInput As TradInputParameter)
        Dim EBIObj As New EBIParameters
        Dim obj As New TraditionalOutputParameters
        ' Holds one yearly row per policy year, at index year - 1. These are the rows that get
        ' rounded, stored and serialised.
        Dim objArr(EbiInput.Term - 1) As TraditionalOutputParameters
        ' Monthly grid indexed (year - 1, month) with months 1 to 12. Column 0 and the row at
        ' index Term are allocated but never filled.
        Dim objArr2(EbiInput.Term, 12) As TraditionalOutputParameters

        ' GSIP_term is a class member, so the term stays available to other members after this
        ' call.
        GSIP_term = EbiInput.Term

        Dim iRate As Double = 0.06
        Dim iRate2 As Double = 0.08
        ' Net monthly growth rates for the two scenarios: the annual rate less 0.001 is converted
        ' to a monthly rate. For example, 1.059^(1/12) - 1 is about 0.004789 per month, and
        ' 1.079^(1/12) - 1 is about 0.006356.
        Dim iNetIntRate6 As Double = (1 + (iRate - 0.001)) ^ (1 / 12) - 1
        Dim iNetIntRate10 As Double = (1 + (iRate2 - 0.001)) ^ (1 / 12) - 1
        Dim planRate As Double = 0.05
        ' Monthly form of 5% a year, about 0.004074. It is used only to accumulate premiums for
        ' the death-benefit floor.
        Dim iRateMon1 As Double = (1 + planRate) ^ (1 / 12) - 1

        Dim iF2, iT1 As Short
        Dim iT5, iT4, iF1, iT6, iT10, iT7, iF4 As Integer
        Dim iTerm2 As Integer
        Dim iT3, iF6, iT2, iF7, iF8, iRate3 As Double
        Dim dblModalPrem, dblPrem, TotalPremium, dblAddition, dDeathBenefit As Double
        Dim dInvestmentIncome, dInvestmentMgmtCharge, dTaxSaving As Double
        Dim dblITR6, dblitr10, RegularPrem As Double
        Dim dRpuFV6, dRpuFV10 As Double
        Dim S As String = ""
        Dim dblAdditions6, dblAdditions10 As Double

        iT7 = 0
        iT6 = 0
        iT10 = 0
        iF4 = 0
        TotalPremium = 0
        iF2 = 1
        iT1 = 0
        dblPrem = 0
        dblITR6 = 0
        dblitr10 = 0
        RegularPrem = 0
        dblModalPrem = 0
        dDeathBenefit = 0
        iRate3 = 0.0309  ' multiple premium assuption for GSIP Product
        iF8 = 1.03
        ' Both amounts are deducted from the fund: 1400 only during year 1, split by instalment
        ' count, and 345 every month as a yearly figure escalated by 5.5% compounding.
        dInvestmentIncome = 1400
        dInvestmentMgmtCharge = 345
        dblAdditions6 = 0
        dblAdditions10 = 0
        iF1 = 0
        dblAddition = 0

        Try
            'iF2 is the number of instalments in a year, iT1 is used for mode
            Select Case EbiInput.PremiumPaymentFrequencyDesc.ToUpper
                Case "ANNUAL", "YEARLY"
                    iF2 = 1
                    iT1 = 1
                Case "HALF-YEARLY"
                    iF2 = 2
                    iT1 = 2
                Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE"
                    iF2 = 12
                    iT1 = 3
                Case "MONTHLY-CC", "MONTHLY-DD", "MONTHLY-ECS", "MONTHLY-PDC", "MONTHLY-DIRECT DEBIT", "MONTHLY-CREDIT CARD", "MONTHLY-DEMAND DRAFT"
                    iF2 = 12
                    iT1 = 4
                Case Else
                    iF2 = 1
                    iT1 = 4
            End Select

            ' Death benefit = annual premium * premium paying term
            dblModalPrem = (iF2 * EbiInput.ModalPremium)
            EbiInput.DeathBenefit = dblModalPrem * EbiInput.PremiumPaymentTerm
            dDeathBenefit = dblModalPrem * EbiInput.PremiumPaymentTerm
            ' dblPrem is the rounded per-instalment premium, and every monthly premium lookup is
            ' based on it.
            dblPrem = System.Math.Round(EbiInput.ModalPremium)

            dblAddition = 0

            ''***********************************************************************************
            '' Store values in output parameter object
            ''***********************************************************************************
            For iT5 = 1 To EbiInput.Term
                objArr(iT5 - 1) = New TraditionalOutputParameters
                objArr(iT5 - 1).Year = iT5
                objArr(iT5 - 1).Age = iT5 + EbiInput.Age - 1

                ' No premium is shown for years after the premium paying term. AnnualPremium is
                ' this per-instalment figure times the instalment count.
                If (iT5 > EbiInput.PremiumPaymentTerm) Then
                    objArr(iT5 - 1).BasePremium = 0
                Else
                    objArr(iT5 - 1).BasePremium = dblPrem
                End If
                objArr(iT5 - 1).AnnualPremium = objArr(iT5 - 1).BasePremium * iF2
                objArr(iT5 - 1).DeathBenefit = EbiInput.DeathBenefit
                For iT4 = 1 To 12
                    objArr2(iT5 - 1, iT4) = New TraditionalOutputParameters
                    objArr2(iT5 - 1, iT4).DeathBenefit = dDeathBenefit
                    ' GetAnnualPremium decides from the frequency, year and month whether this
                    ' month carries a premium. All monthly charges and fund values below are built
                    ' on this value.
                    objArr2(iT5 - 1, iT4).BasePremium = GetAnnualPremium(EbiInput.PremiumPaymentFrequencyDesc, iT5, iT4, EbiInput.PremiumPaymentTerm, dblPrem)

                    ' iF1 counts the months so far with a positive premium. The surrender formula
                    ' divides it by iF2 and the premium term to get the share of premiums paid.
                    If objArr2(iT5 - 1, iT4).BasePremium > 0 Then
                        iF1 = iF1 + 1
                    End If
                    ' Running total of every monthly premium from year 1. The surrender floor from
                    ' year 3 onward uses it.
                    TotalPremium = TotalPremium + objArr2(iT5 - 1, iT4).BasePremium

                    ''**********************************************************
                    '' For policy beginning within the year
                    ''**********************************************************
                    If iT5 <= EbiInput.PremiumPaymentTerm Then
                        iT2 = EBIObj.GetPremiumAllocationCharges_GSIP(objArr2(iT5 - 1, iT4).BasePremium, iT5, "GSIP_PremiumAllocationCharges")
                    Else
                        iT2 = 0
                    End If

                    ' dblAddition stays 0 in this method, so iF6 works out to zero in every month.
                    If iT5 = 1 And iT4 = 1 Then
                        iF6 = dblModalPrem * dblAddition
                    Else
                        iF6 = 0
                    End If

                    ' iF7 is set once, in the first month, to the first year's annualised premium.
                    ' The 35% surrender floor later excludes this amount from total premiums.
                    If iT5 = 1 And iT4 = 1 Then
                        iF7 = dblModalPrem
                    End If

                    ' Year-1 investment income deduction by instalment pattern. Annual mode takes
                    ' 1400 in month 1, half-yearly takes 700 in months 1 and 7, monthly takes
                    ' about 116.67 each month, and all other months take nothing.
                    If iT5 = 1 And iT4 = 1 And iF2 = 1 Then
                        iT3 = dInvestmentIncome
                    ElseIf iT5 = 1 And iF2 = 2 And (iT4 = 1 Or iT4 = 7) Then
                        iT3 = dInvestmentIncome / 2
                    ElseIf iT5 = 1 And iF2 = 12 Then
                        iT3 = dInvestmentIncome / 12
                    Else
                        iT3 = 0
                    End If

                    Dim dInvestmentMgmtChargeSc As Double = 0
                    dTaxSaving = 0
                    ' The yearly charge grows by 5.5% compounding from year 1, is rounded to cents
                    ' and is then divided by 12. Year 1 gives 345 / 12 = 28.75.
                    dInvestmentMgmtChargeSc = System.Math.Round(dInvestmentMgmtCharge * System.Math.Pow(1.055, iT5 - 1), 2) / 12
                    dTaxSaving = System.Math.Round(dInvestmentMgmtChargeSc, 2)

                    ' A cent is added whenever Math.Round went down. For example, 30.3317 rounds
                    ' to 30.33 and becomes 30.34, while 30.336 rounds to 30.34 and stays.
                    If dInvestmentMgmtChargeSc - dTaxSaving > 0 Then
                        dTaxSaving = dTaxSaving + 0.01
                    End If

                    ' Each month starts from the previous month's fund value. In month 1 that is
                    ' month 12 of the prior year, and in the very first month it is zero. The
                    ' month's premium is added and the allocation charge, iF6, the investment
                    ' income and the management charge are subtracted. Year 1 month 1 is handled
                    ' first, so the prior-year lookup only runs from year 2 on.
                    If iT5 = 1 And iT4 = 1 Then
                        objArr2(iT5 - 1, iT4).EstFundValue6 = objArr2(iT5 - 1, iT4).BasePremium - iT2 - iF6 - iT3 - dTaxSaving
                        objArr2(iT5 - 1, iT4).EstFundValue10 = objArr2(iT5 - 1, iT4).BasePremium - iT2 - iF6 - iT3 - dTaxSaving
                    ElseIf iT4 = 1 Then
                        objArr2(iT5 - 1, iT4).EstFundValue6 = objArr2(iT5 - 1, iT4).BasePremium - iT2 - iF6 - iT3 - dTaxSaving + objArr2(iT5 - 2, 12).EstFundValue6
                        objArr2(iT5 - 1, iT4).EstFundValue10 = objArr2(iT5 - 1, iT4).BasePremium - iT2 - iF6 - iT3 - dTaxSaving + objArr2(iT5 - 2, 12).EstFundValue10
                    Else
                        objArr2(iT5 - 1, iT4).EstFundValue6 = objArr2(iT5 - 1, iT4).BasePremium - iT2 - iF6 - iT3 - dTaxSaving + objArr2(iT5 - 1, iT4 - 1).EstFundValue6
                        objArr2(iT5 - 1, iT4).EstFundValue10 = objArr2(iT5 - 1, iT4).BasePremium - iT2 - iF6 - iT3 - dTaxSaving + objArr2(iT5 - 1, iT4 - 1).EstFundValue10
                    End If

                    ' Growth is applied after the month's deductions, so charges taken this month
                    ' earn no return.
                    objArr2(iT5 - 1, iT4).EstFundValue6 = objArr2(iT5 - 1, iT4).EstFundValue6 * (1 + iNetIntRate6)
                    objArr2(iT5 - 1, iT4).EstFundValue10 = objArr2(iT5 - 1, iT4).EstFundValue10 * (1 + iNetIntRate10)
                    ' Regular additions are credited only in month 12: half the scenario rate of
                    ' the guaranteed death benefit, so 3% or 4% a year. On 120000 that is 3600 or
                    ' 4800 a year.
                    If iT5 <= EbiInput.Term And iT4 = 12 Then
                        objArr2(iT5 - 1, iT4).EstRegularAdditions6 = EbiInput.DeathBenefit * iRate / 2
                        objArr2(iT5 - 1, iT4).EstRegularAdditions10 = EbiInput.DeathBenefit * iRate2 / 2
                    Else
                        objArr2(iT5 - 1, iT4).EstRegularAdditions6 = 0
                        objArr2(iT5 - 1, iT4).EstRegularAdditions10 = 0
                    End If
                    ' Running sums of all additions credited so far. These sums feed the maturity
                    ' addition, the surrender base and the output object.
                    dblAdditions6 = dblAdditions6 + objArr2(iT5 - 1, iT4).EstRegularAdditions6
                    dblAdditions10 = dblAdditions10 + objArr2(iT5 - 1, iT4).EstRegularAdditions10
                    ' In the final month the maturity addition is whatever makes the guaranteed
                    ' benefit plus all additions equal the final fund value. The subtraction is
                    ' not floored, so it can be negative.
                    If iT5 = EbiInput.Term And iT4 = 12 Then
                        objArr2(iT5 - 1, iT4).EstMaturityAddition6 = objArr2(iT5 - 1, iT4).EstFundValue6 - EbiInput.DeathBenefit - dblAdditions6
                        objArr2(iT5 - 1, iT4).EstMaturityAddition10 = objArr2(iT5 - 1, iT4).EstFundValue10 - EbiInput.DeathBenefit - dblAdditions10
                    Else
                        objArr2(iT5 - 1, iT4).EstMaturityAddition6 = 0
                        objArr2(iT5 - 1, iT4).EstMaturityAddition10 = 0
                    End If

                    Dim dDeathBen6, dDeathBen10 As Double
                    dDeathBen6 = 0
                    dDeathBen10 = 0
                    ' By construction this equals the final month's fund value. Every other month
                    ' it stays zero.
                    If iT5 = EbiInput.Term And iT4 = 12 Then
                        dDeathBen6 = EbiInput.DeathBenefit + dblAdditions6 + objArr2(iT5 - 1, iT4).EstMaturityAddition6
                        dDeathBen10 = EbiInput.DeathBenefit + dblAdditions10 + objArr2(iT5 - 1, iT4).EstMaturityAddition10
                    End If

                    Dim T_InvestmentTotal6, T_InvestmentTotal10 As Double
                    T_InvestmentTotal6 = 0
                    T_InvestmentTotal10 = 0
                    ' Surrender floor from month 12 of year 3 onward: 35% of premiums paid
                    ' excluding the first year. For example, a monthly premium of 1000 gives 0.35
                    ' × (36000 - 12000) = 8400 at the end of year 3.
                    If iT5 = 3 And iT4 = 12 Then
                        T_InvestmentTotal6 = 0.35 * (TotalPremium - iF7)
                        T_InvestmentTotal10 = 0.35 * (TotalPremium - iF7)
                    ElseIf iT5 > 3 Then
                        T_InvestmentTotal6 = 0.35 * (TotalPremium - iF7)
                        T_InvestmentTotal10 = 0.35 * (TotalPremium - iF7)
                    End If

                    Dim dSurSubSecValue6, dSurSubSecValue10 As Double
                    dSurSubSecValue6 = 0
                    dSurSubSecValue10 = 0
                    ' Paid-up style value: guaranteed benefit plus additions, scaled by the share
                    ' of premiums paid. For example, 36 paying months, monthly mode and a term of
                    ' 10 give 36 / 12 / 10 = 0.3. The final month is forced to zero, and months
                    ' before year 3 month 12 stay zero.
                    If iT5 = 3 And iT4 = 12 Then
                        dSurSubSecValue6 = (EbiInput.DeathBenefit + dblAdditions6) * (iF1 / iF2 / EbiInput.PremiumPaymentTerm)
                        dSurSubSecValue10 = (EbiInput.DeathBenefit + dblAdditions10) * (iF1 / iF2 / EbiInput.PremiumPaymentTerm)
                    ElseIf iT5 = EbiInput.Term And iT4 = 12 Then
                        dSurSubSecValue6 = 0
                        dSurSubSecValue10 = 0
                    ElseIf iT5 > 3 Then
                        dSurSubSecValue6 = (EbiInput.DeathBenefit + dblAdditions6) * (iF1 / iF2 / EbiInput.PremiumPaymentTerm)
                        dSurSubSecValue10 = (EbiInput.DeathBenefit + dblAdditions10) * (iF1 / iF2 / EbiInput.PremiumPaymentTerm)
                    End If

                    Dim f6, f10 As Double
                    ' The paid-up value is discounted at the scenario rate plus 2% over the
                    ' remaining years. In month 12 that is Term minus the current year, otherwise
                    ' one year more. For example, with Term 20 in year 5 it is 15 years in month
                    ' 12 and 16 years in earlier months.
                    f6 = dSurSubSecValue6 * (1 / ((1 + iRate + 0.02) ^ IIf(iT4 = 12, (EbiInput.Term - iT5), (EbiInput.Term + 1 - iT5))))
                    f10 = dSurSubSecValue10 * (1 / ((1 + iRate2 + 0.02) ^ IIf(iT4 = 12, (EbiInput.Term - iT5), (EbiInput.Term + 1 - iT5))))

                    ' No surrender value is shown in the final month. Otherwise the higher of the
                    ' 35% floor and the discounted value is taken.
                    If iT5 = EbiInput.Term And iT4 = 12 Then
                        objArr2(iT5 - 1, iT4).EstSurrenderValue6 = 0
                        objArr2(iT5 - 1, iT4).EstSurrenderValue10 = 0
                    Else
                        objArr2(iT5 - 1, iT4).EstSurrenderValue6 = System.Math.Max(T_InvestmentTotal6, f6)
                        objArr2(iT5 - 1, iT4).EstSurrenderValue10 = System.Math.Max(T_InvestmentTotal10, f10)
                    End If
                    ' The loan available is always 80% of the month's surrender value, so it also
                    ' drops to zero at maturity.
                    objArr2(iT5 - 1, iT4).EstLoanAvailable6 = objArr2(iT5 - 1, iT4).EstSurrenderValue6 * 0.8
                    objArr2(iT5 - 1, iT4).EstLoanAvailable10 = objArr2(iT5 - 1, iT4).EstSurrenderValue10 * 0.8

                    ' Premiums accumulated at the 5% plan rate: each month adds the month's
                    ' premium to the running balance and grows the result by one month. Both
                    ' fields follow the same rate.
                    If iT5 = 1 And iT4 = 1 Then
                        objArr2(iT5 - 1, iT4).DeathBenefityear1 = objArr2(iT5 - 1, iT4).BasePremium * (1 + iRateMon1)
                        objArr2(iT5 - 1, iT4).DeathBenefityear2 = objArr2(iT5 - 1, iT4).BasePremium * (1 + iRateMon1)
                    ElseIf iT4 = 1 Then
                        objArr2(iT5 - 1, iT4).DeathBenefityear1 = (objArr2(iT5 - 2, 12).DeathBenefityear1 + objArr2(iT5 - 1, iT4).BasePremium) * (1 + iRateMon1)
                        objArr2(iT5 - 1, iT4).DeathBenefityear2 = (objArr2(iT5 - 2, 12).DeathBenefityear2 + objArr2(iT5 - 1, iT4).BasePremium) * (1 + iRateMon1)
                    Else
                        objArr2(iT5 - 1, iT4).DeathBenefityear1 = (objArr2(iT5 - 1, iT4 - 1).DeathBenefityear1 + objArr2(iT5 - 1, iT4).BasePremium) * (1 + iRateMon1)
                        objArr2(iT5 - 1, iT4).DeathBenefityear2 = (objArr2(iT5 - 1, iT4 - 1).DeathBenefityear2 + objArr2(iT5 - 1, iT4).BasePremium) * (1 + iRateMon1)
                    End If

                    ' The death benefit in each month is the larger of the accumulated premiums
                    ' and ten times the annualised premium. For example, with 12000 a year the
                    ' floor is 120000.
                    If iT5 = 1 And iT4 = 1 Then
                        objArr2(iT5 - 1, iT4).DeathBenefit6 = System.Math.Max(objArr2(iT5 - 1, iT4).DeathBenefityear1, 10 * dblModalPrem)
                        objArr2(iT5 - 1, iT4).DeathBenefit10 = System.Math.Max(objArr2(iT5 - 1, iT4).DeathBenefityear2, 10 * dblModalPrem)
                    ElseIf iT4 = 1 Then
                        objArr2(iT5 - 1, iT4).DeathBenefit6 = System.Math.Max(objArr2(iT5 - 1, iT4).DeathBenefityear1, 10 * dblModalPrem)
                        objArr2(iT5 - 1, iT4).DeathBenefit10 = System.Math.Max(objArr2(iT5 - 1, iT4).DeathBenefityear2, 10 * dblModalPrem)
                    Else
                        objArr2(iT5 - 1, iT4).DeathBenefit6 = System.Math.Max(objArr2(iT5 - 1, iT4).DeathBenefityear1, 10 * dblModalPrem)
                        objArr2(iT5 - 1, iT4).DeathBenefit10 = System.Math.Max(objArr2(iT5 - 1, iT4).DeathBenefityear2, 10 * dblModalPrem)
                    End If

                    ''*****************************************************************
                    ''************ Loop for Yearly Data ********************************
                    ''*****************************************************************
                    objArr(iT5 - 1).EstRegularAdditions6 = objArr(iT5 - 1).EstRegularAdditions6 + objArr2(iT5 - 1, iT4).EstRegularAdditions6
                    ' Additions and maturity additions are summed over the months. Because only
                    ' month 12 carries them, the yearly row holds that year's credit.
                    objArr(iT5 - 1).EstMaturityAddition6 = objArr(iT5 - 1).EstMaturityAddition6 + objArr2(iT5 - 1, iT4).EstMaturityAddition6
                    ' Death benefit, surrender value and loan are overwritten every month, so each
                    ' yearly row keeps its month-12 values.
                    objArr(iT5 - 1).DeathBenefit6 = objArr2(iT5 - 1, iT4).DeathBenefit6
                    objArr(iT5 - 1).EstSurrenderValue6 = objArr2(iT5 - 1, iT4).EstSurrenderValue6
                    objArr(iT5 - 1).EstLoanAvailable6 = objArr2(iT5 - 1, iT4).EstLoanAvailable6

                    objArr(iT5 - 1).EstRegularAdditions10 = objArr(iT5 - 1).EstRegularAdditions10 + objArr2(iT5 - 1, iT4).EstRegularAdditions10
                    objArr(iT5 - 1).EstMaturityAddition10 = objArr(iT5 - 1).EstMaturityAddition10 + objArr2(iT5 - 1, iT4).EstMaturityAddition10
                    objArr(iT5 - 1).DeathBenefit10 = objArr2(iT5 - 1, iT4).DeathBenefit10
                    objArr(iT5 - 1).EstSurrenderValue10 = objArr2(iT5 - 1, iT4).EstSurrenderValue10
                    objArr(iT5 - 1).EstLoanAvailable10 = objArr2(iT5 - 1, iT4).EstLoanAvailable10

                Next

            Next

            ''***********************************************************************************
            '' Assign values for output parameter
            ''***********************************************************************************
            obj.Age = EbiInput.Age
            ' The summary object carries the unannualised premium here, while AnnualPremium holds
            ' the annualised one.
            obj.BasePremium = EbiInput.ModalPremium
            obj.AnnualPremium = dblModalPrem
            obj.DeathBenefit = EbiInput.DeathBenefit
            ' dServiceTax and dEduCess are class members read as they stand; this method does not
            ' set them.
            obj.ServiceTax = Convert.ToDouble(System.Math.Round(ExcelRound(dServiceTax + dEduCess)))
            iTerm2 = 1

            ' iTerm2 is the number of instalments billed as the first payment. It is 1 for annual
            ' and half-yearly, 4 for the listed monthly modes, and 2 for ECS or any other
            ' description.
            Select Case EbiInput.PremiumPaymentFrequencyDesc.ToUpper
                Case "ANNUAL", "YEARLY"
                    iTerm2 = 1
                Case "HALF-YEARLY"
                    iTerm2 = 1
                Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE", "MONTHLY-CC", "MONTHLY-PDC", "MONTHLY-DEMAND DRAFT", "MONTHLY-DD"
                    iTerm2 = 4
                Case "MONTHLY-ECS"
                    iTerm2 = 2
                Case Else
                    iTerm2 = 2
            End Select

            ' For example, a modal premium of 1000 with zero tax in monthly cash mode gives
            ' round(1000) × 4 = 4000.
            obj.TotalPremium = Convert.ToDouble(System.Math.Round(ExcelRound(EbiInput.ModalPremium + dServiceTax + dEduCess) * iTerm2))
            obj.EstRegularAdditions6 = dblAdditions6
            obj.EstRegularAdditions10 = dblAdditions10
            ' Maturity additions and death benefits come from the final year's row, before
            ' rounding, while the addition totals are the running sums.
            obj.EstMaturityAddition6 = objArr(EbiInput.Term - 1).EstMaturityAddition6
            obj.EstMaturityAddition10 = objArr(EbiInput.Term - 1).EstMaturityAddition10
            obj.DeathBenefit6 = objArr(EbiInput.Term - 1).DeathBenefit6
            obj.DeathBenefit10 = objArr(EbiInput.Term - 1).DeathBenefit10

            ''***********************************************************************************
            '' Round the values of output parameter
            ''***********************************************************************************
            For Each loopVariable As TraditionalOutputParameters In objArr
                ' Only the yearly rows are rounded. The monthly grid is left as computed and is
                ' not kept after the method ends.
                loopVariable.RoundGSIP()
            Next
        Catch ex As Exception
            ' Any failure in the projection is rethrown to the caller, so nothing below runs and
            ' EbiOutputGSIP keeps its earlier value.
            Throw ex
        End Try

        ' The yearly rows are published through a class member for other members to read.
        EbiOutputGSIP = objArr

        ' Annuity, Purchase price
        PurchasePrice6 = Nothing
        PurchasePrice10 = Nothing
        Annualincome6 = Nothing
        AnnualIncome10 = Nothing
        ' Purchase price uses the class member dDeathBenefit_GSIP, not the local dDeathBenefit,
        ' plus total regular additions and the final maturity addition.
        PurchasePrice6 = System.Math.Round(dDeathBenefit_GSIP + obj.EstRegularAdditions6 + obj.EstMaturityAddition6)
        PurchasePrice10 = System.Math.Round(dDeathBenefit_GSIP + obj.EstRegularAdditions10 + obj.EstMaturityAddition10)
        ' Each scenario's annuity income comes from Calculation_Annuaty, given its own purchase
        ' price and the policy term.
        Annualincome6 = Calculation_Annuaty(PurchasePrice6, EbiInput.Term)
        AnnualIncome10 = Calculation_Annuaty(PurchasePrice10, EbiInput.Term)

        ' EBIResponse is emptied before each build, so it holds only this call's header fields.
        EBIResponse.Remove(0, EBIResponse.Length)
        EBIResponse.Append("<EBIResponse>")
        ' Free-text names, gender and payment mode go through SecurityElement.Escape, which
        ' replaces XML special characters such as < and &.
        EBIResponse.Append("<FirstName>" & System.Security.SecurityElement.Escape(EbiInput.FirstName) & "</FirstName>")
        EBIResponse.Append("<LastName>" & System.Security.SecurityElement.Escape(EbiInput.LastName) & "</LastName>")
        EBIResponse.Append("<DateOfBirth>" & DateOfBirth & "</DateOfBirth>")
        EBIResponse.Append("<Gender>" & System.Security.SecurityElement.Escape(EbiInput.Gender) & "</Gender>")
        EBIResponse.Append("<MaritalStatus>" & MaritalStatus & "</MaritalStatus>")
        EBIResponse.Append("<Staff>False</Staff>")
        EBIResponse.Append("<AgeProof>0</AgeProof>")

        Dim TempRegularPrem6, TempRegularPrem10, MaturityAdd6, MaturityAdd10, TotalDeathBenefit6, TotalDeathBenefit10, SurrenderValue6_Total, SurrenderValue10_Total, LoanAvailable6_Total, LoanAvailable10_Total As Double

        ' Summing the rounded yearly rows gives lifetime totals for the premium summary. The
        ' totals start at zero because VB initialises local Doubles to 0.
        For iT5 = 1 To EbiInput.Term
            TempRegularPrem6 = TempRegularPrem6 + objArr(iT5 - 1).EstRegularAdditions6
            TempRegularPrem10 = TempRegularPrem10 + objArr(iT5 - 1).EstRegularAdditions10

            MaturityAdd6 = MaturityAdd6 + objArr(iT5 - 1).EstMaturityAddition6
            MaturityAdd10 = MaturityAdd10 + objArr(iT5 - 1).EstMaturityAddition10

            TotalDeathBenefit6 = TotalDeathBenefit6 + objArr(iT5 - 1).DeathBenefit6
            TotalDeathBenefit10 = TotalDeathBenefit10 + objArr(iT5 - 1).DeathBenefit10

            SurrenderValue6_Total = SurrenderValue6_Total + objArr(iT5 - 1).EstSurrenderValue6
            SurrenderValue10_Total = SurrenderValue10_Total + objArr(iT5 - 1).EstSurrenderValue10

            LoanAvailable6_Total = LoanAvailable6_Total + objArr(iT5 - 1).EstLoanAvailable6
            LoanAvailable10_Total = LoanAvailable10_Total + objArr(iT5 - 1).EstLoanAvailable10
        Next
        ' Illustration1, AnnutyGSIP and PremiumSummery are appended to here without being cleared
        ' first, unlike EBIResponse.
        Illustration1.Append("<Illustration1>")
        For iT5 = 1 To EbiInput.Term

            Illustration1.Append("<InvestmentReturn1>")
            Illustration1.Append("<PolicyYear>" & objArr(iT5 - 1).Year & "</PolicyYear>")
            Illustration1.Append("<Age>" & objArr(iT5 - 1).Age & "</Age>")
            Illustration1.Append("<AnnualPremium>" & objArr(iT5 - 1).AnnualPremium & "</AnnualPremium>")

            Illustration1.Append("<EstimatedRegularAdditions6>" & objArr(iT5 - 1).EstRegularAdditions6 & "</EstimatedRegularAdditions6>")
            Illustration1.Append("<EstimatedRegularAdditions10>" & objArr(iT5 - 1).EstRegularAdditions10 & "</EstimatedRegularAdditions10>")
            Illustration1.Append("<EstimatedMaturityAddition6>" & objArr(iT5 - 1).EstMaturityAddition6 & "</EstimatedMaturityAddition6>")
            Illustration1.Append("<EstimatedMaturityAddition10>" & objArr(iT5 - 1).EstMaturityAddition10 & "</EstimatedMaturityAddition10>")

            Illustration1.Append("<GuarantedDeathBenefit6>" & objArr(iT5 - 1).DeathBenefit6 & "</GuarantedDeathBenefit6>")
            Illustration1.Append("<GuarantedDeathBenefit10>" & objArr(iT5 - 1).DeathBenefit10 & "</GuarantedDeathBenefit10>")
            Illustration1.Append("<EstimatedSurrendervalue6>" & objArr(iT5 - 1).EstSurrenderValue6 & "</EstimatedSurrendervalue6>")
            Illustration1.Append("<EstimatedSurrendervalue10>" & objArr(iT5 - 1).EstSurrenderValue10 & "</EstimatedSurrendervalue10>")
            Illustration1.Append("<EstimatedLoanAvailable6>" & objArr(iT5 - 1).EstLoanAvailable6 & "</EstimatedLoanAvailable6>")
            Illustration1.Append("<EstimatedLoanAvailable10>" & objArr(iT5 - 1).EstLoanAvailable10 & "</EstimatedLoanAvailable10>")
            Illustration1.Append("</InvestmentReturn1>")
        Next
        Illustration1.Append("</Illustration1>")

        ' A spouse age above 60 is replaced by the policyholder's age less 5. The text box must
        ' hold a whole number, or Convert.ToInt64 throws outside the Try block.
        If Convert.ToInt64(txtPODSpouseAge.Text) > 60 Then
            intSpouseAge = Age - 5
        Else
            intSpouseAge = Convert.ToInt64(txtPODSpouseAge.Text)
        End If

        AnnutyGSIP.Append("<AnnuityGSIP>")
        ' Both ages are reported as at the end of the policy term, when the annuity would begin.
        AnnutyGSIP.Append("<Age>" & Age + EbiInput.Term & "</Age>")
        AnnutyGSIP.Append("<SpouseAge>" & intSpouseAge + EbiInput.Term & "</SpouseAge>")
        AnnutyGSIP.Append("<ModeOfPayment>" & System.Security.SecurityElement.Escape(EbiInput.PremiumPaymentFrequencyDesc) & "</ModeOfPayment>")
        AnnutyGSIP.Append("<AnnuityOption>Joint Life, Last Survivor with Return of Purchase Price</AnnuityOption>")

        AnnutyGSIP.Append("<AnnuityGSIP10>")
        AnnutyGSIP.Append("<PurchasePrice>" & PurchasePrice10 & "</PurchasePrice>")
        AnnutyGSIP.Append("<AnnuityAmount>" & AnnualIncome10 & "</AnnuityAmount>")
        AnnutyGSIP.Append("</AnnuityGSIP10>")
        AnnutyGSIP.Append("<AnnuityGSIP6>")
        AnnutyGSIP.Append("<PurchasePrice>" & PurchasePrice6 & "</PurchasePrice>")
        AnnutyGSIP.Append("<AnnuityAmount>" & Annualincome6 & "</AnnuityAmount>")
        AnnutyGSIP.Append("</AnnuityGSIP6>")
        AnnutyGSIP.Append("</AnnuityGSIP>")

        Dim dblServiceTax As Double
        Dim dblEducationCess As Double
        ' Tax and cess for the summary are computed afresh on the annualised premium and each is
        ' rounded to a whole amount.
        dblServiceTax = System.Math.Round(GetServiceTax_Trad(dblModalPrem))
        dblEducationCess = System.Math.Round(GetEducationCess_Trad(dblModalPrem))

        ''Table 5 start
        PremiumSummery.Append("<PremiumSummary1>")
        ' The product, story and code tags are fixed text. ModeOfPayment is always reported as
        ' Yearly, whatever the chosen frequency.
        PremiumSummery.Append("<ProductType>TRADITIONAL</ProductType>")
        PremiumSummery.Append("<ProductName>Guaranteed SIP</ProductName>")
        PremiumSummery.Append("<StoryCode>AA</StoryCode>")
        PremiumSummery.Append("<StoryName>Contoso Life Retirement Benefit Solution</StoryName>")
        PremiumSummery.Append("<ProductCode>E05</ProductCode>")
        PremiumSummery.Append("<ModeOfPayment>Yearly</ModeOfPayment>")
        PremiumSummery.Append("<AnnualPremium>" & dblModalPrem & "</AnnualPremium>")
        PremiumSummery.Append("<Term>" & EbiInput.Term & "</Term>")
        PremiumSummery.Append("<DeathBenefit>" & dDeathBenefit_GSIP & "</DeathBenefit>")
        PremiumSummery.Append("<BasePremium>" & EbiInput.ModalPremium & "</BasePremium>")
        ' Instalment, annual and first premium with tax all carry the same figure: annualised
        ' premium plus rounded tax and cess.
        PremiumSummery.Append("<PremiumInstallment>" & dblModalPrem + dblServiceTax + dblEducationCess & "</PremiumInstallment>")
        ' The ServiceTax element carries tax and cess combined, while EduCess repeats the cess
        ' alone.
        PremiumSummery.Append("<ServiceTax>" & dblServiceTax + dblEducationCess & "</ServiceTax>")
        PremiumSummery.Append("<EduCess>" & dblEducationCess & "</EduCess>")
        PremiumSummery.Append("<PremiumInstallmentWithTax>" & dblModalPrem + dblServiceTax + dblEducationCess & "</PremiumInstallmentWithTax>")
        PremiumSummery.Append("<AnnualPremiumWithTax>" & dblModalPrem + dblServiceTax + dblEducationCess & "</AnnualPremiumWithTax>")
        PremiumSummery.Append("<TotalFirstPremium>" & dblModalPrem + dblServiceTax + dblEducationCess & "</TotalFirstPremium>")
        PremiumSummery.Append("<Age>" & Age & "</Age>")
        PremiumSummery.Append("<PremiumPaymentTerm>" & EbiInput.PremiumPaymentTerm & "</PremiumPaymentTerm>")
        PremiumSummery.Append("<ComboPlan>")
        PremiumSummery.Append("<Name>Check</Name>")
        PremiumSummery.Append("<ComboGender>" & System.Security.SecurityElement.Escape(EbiInput.Gender) & "</ComboGender>")
        PremiumSummery.Append("</ComboPlan>")
        PremiumSummery.Append("<EstimatedRegularAdditions6>" & TempRegularPrem6 & "</EstimatedRegularAdditions6>")
        PremiumSummery.Append("<EstimatedRegularAdditions10>" & TempRegularPrem10 & "</EstimatedRegularAdditions10>")
        PremiumSummery.Append("<EstimatedMaturityAddition6>" & MaturityAdd6 & "</EstimatedMaturityAddition6>")
        PremiumSummery.Append("<EstimatedMaturityAddition10>" & MaturityAdd10 & "</EstimatedMaturityAddition10>")
        ' The EstimatedMaturityBenefit elements are filled from the summed loan-available totals.
        PremiumSummery.Append("<EstimatedMaturityBenefit6>" & LoanAvailable6_Total & "</EstimatedMaturityBenefit6>")
        PremiumSummery.Append("<EstimatedMaturityBenefit10>" & LoanAvailable10_Total & "</EstimatedMaturityBenefit10>")
        ' The benefit at maturity reported for each scenario is that scenario's rounded purchase
        ' price.
        PremiumSummery.Append("<EstimatedBenefitAtMaturity6>" & PurchasePrice6 & "</EstimatedBenefitAtMaturity6>")
        PremiumSummery.Append("<EstimatedBenefitAtMaturity10>" & PurchasePrice10 & "</EstimatedBenefitAtMaturity10>")
        PremiumSummery.Append("</PremiumSummary1>")

    End Sub


End Class
