' Builds a benefit illustration for the GSIP Lakhpati product under two growth scenarios, labelled
' 6 and 10 and run at 6% and 8%, then renders it as a PDF. GenerateEBI_GSIP first maps the payment
' frequency to premiums per year and derives the annual premium and sum assured. It then simulates
' the policy month by month in a year-by-month grid and folds each month into one summary record
' per year. Finally it copies those yearly records and their totals into a clone of
' create_dataSet, and hands that to CreatePDFLakhapati, whose file it opens if it exists. Option
' Strict Off lets the IIf results below be used as numbers without casts.
Option Strict Off
Partial Public Class GSIPLakhpati
    Inherits Product

    ''' <summary>
    ''' Works only on local arrays, so nothing carries over between calls; the class members it
    ''' reads (dServiceTax, dEduCess, dDeathBenefit_GSIP, DateOfBirth, MaritalStatus, Age,
    ''' txtMaturity, cmbSalesChannel, create_dataSet) must already be set by the caller.
    ''' </summary>
    Public Sub GenerateEBI_GSIP(ByVal EbiInput As TradInputParameter)
        Dim dAnnualPremium_GSIP As Double = 0
        Dim dPremiumAlloc, dPremiumAfterPA As Double
        Dim dBasePremium As Double = 0
        Dim dFirstYearPremium As Double
        Dim dSVFund10, dSVFund6 As Double
        Dim lAllocationCharges As Double = 0
        Dim dTotMaturityAdd6, dTotMaturityAdd10, dGuarDB6, dGuarDB10 As Double

        Dim dTotSV6, dTotSV10, dTotLoanAvailable6, dTotLoanAvailable10 As Double
        Dim dMortalityCharge_Fund6, dMortalityCharge_Fund10, dMortalityCharge_Fund As Double
        Dim dLoadingCharge As Double
        Dim dSumAssured As Double = 0
        Dim oEBIParameters As New EBIParameters
        Dim oOutputParameters As New TraditionalOutputParameters
        ' Monthly grid indexed (year - 1, month), with months 1 to 12 so column 0 is never filled;
        ' each cell holds that month's fund, additions, surrender, loan and death-benefit figures.
        Dim oOutputParameters_GSIP(,) As TraditionalOutputParameters
        ' One summary record per policy year, index 0 for year 1; these records are what the
        ' output tables are built from.
        Dim oOutputParametersArray_GSIP(EbiInput.Term - 1) As TraditionalOutputParameters
        ' ReDim gives bounds 0..Term and 0..12, one row and one column more than the loop fills.
        ReDim oOutputParameters_GSIP(EbiInput.Term, 12)
        ' The "6" scenario runs at 6% and the "10" scenario at 8%; these rates also feed the
        ' regular additions and the surrender discount below.
        Dim fAssumedGrowth6 As Double = 0.06
        Dim fAssumedGrowth10 As Double = 0.08
        ' Converts the annual rate, less 0.001, into an equivalent compound monthly rate:
        ' (1.059)^(1/12) - 1 is about 0.00479, and for the 8% case (1.079)^(1/12) - 1 is about
        ' 0.00636.
        Dim fMonthlyGrowth6 As Double = (1 + (fAssumedGrowth6 - 0.001)) ^ (1 / 12) - 1
        Dim fMonthlyGrowth10 As Double = (1 + (fAssumedGrowth10 - 0.001)) ^ (1 / 12) - 1
        Dim fAnnualInterestRate As Double = 0.05
        ' Monthly equivalent of 5% a year, about 0.00407, used to accumulate premiums for the
        ' death benefit.
        Dim fPolicyLoanInterestRate As Double = (1 + fAnnualInterestRate) ^ (1 / 12) - 1
        Dim dRegularAdditions6, dRegularAdditions10 As Double
        Dim dMaturityAdd6, dMaturityAdd10 As Double
        Dim sIllusCode As String = ""
        Dim iCount As Int16 = 1
        Dim iModeForCharges As Int16 = 0
        Dim iYear As Integer
        Dim iMonthDiff As Integer
        Dim dFundValueYear2 As Double
        Dim dFundValueYear1 As Double
        ' Despite the name, this is a running total of every monthly base premium from the start
        ' of the policy, not only up to year 3.
        Dim dTotalPremiumAfterPA_Year3 As Double = 0
        ' Year-1 loading of 1400 a year and a base mortality charge of 345 a year that grows each
        ' policy year.
        Dim dLoading As Double = 1400
        Dim dMortalityCharge As Double = 345
        Dim dTotRegularAdd6, dTotRegularAdd10 As Double
        Dim sPPT As String
        Dim NoOfBasicPremiumsPaid As Integer = 0
        Dim iInstallments As Integer
        Dim sPath As String
        Try
            ' Matching is done on the upper-cased frequency text, so case does not matter but
            ' spelling and punctuation must match exactly.
            sPPT = EbiInput.PremiumPaymentFrequencyDesc.ToUpper
            ' iCount is the number of premiums per year: annual 1, half-yearly 2, and 12 for every
            ' listed monthly variant; any unrecognised text falls back to 1.
            If sPPT = "ANNUAL" OrElse sPPT = "YEARLY" Then
                iCount = 1
                iModeForCharges = 1
            ElseIf sPPT = "HALF-YEARLY" Then
                iCount = 2
                iModeForCharges = 2
            ElseIf sPPT = "MONTHLY-CASH/CHEQUE" _
                OrElse sPPT = "MONTHLY-CASH" _
                OrElse sPPT = "MONTHLY-CHEQUE" Then
                iCount = 12
                iModeForCharges = 3
            ElseIf sPPT = "MONTHLY-CC" _
            OrElse sPPT = "MONTHLY-DD" _
            OrElse sPPT = "MONTHLY-ECS" _
            OrElse sPPT = "MONTHLY-PDC" _
            OrElse sPPT = "MONTHLY-DIRECT DEBIT" _
            OrElse sPPT = "MONTHLY-CREDIT CARD" _
            OrElse sPPT = "MONTHLY-DEMAND DRAFT" Then
                iCount = 12
                iModeForCharges = 4
            Else
                iCount = 1
                iModeForCharges = 4
            End If
            ' Example: a monthly modal premium of 1000 gives an annual premium of 12000, and with
            ' a 10-year payment term a sum assured of 120000.
            dAnnualPremium_GSIP = iCount * EbiInput.ModalPremium
            ' EbiInput.DeathBenefit is overwritten here, so the caller sees the derived sum
            ' assured after the call.
            EbiInput.DeathBenefit = dAnnualPremium_GSIP * EbiInput.PremiumPaymentTerm
            dSumAssured = dAnnualPremium_GSIP * EbiInput.PremiumPaymentTerm
            dBasePremium = System.Math.Round(EbiInput.ModalPremium)
            lAllocationCharges = 0
            For iYear = 1 To EbiInput.Term
                oOutputParametersArray_GSIP(iYear - 1) = New TraditionalOutputParameters
                oOutputParametersArray_GSIP(iYear - 1).Year = iYear
                ' Year 1 carries the entry age, and each later year adds one.
                oOutputParametersArray_GSIP(iYear - 1).Age = iYear + EbiInput.Age - 1
                ' No premium is shown after the payment term, so AnnualPremium below is 0 for
                ' those years too.
                If iYear > EbiInput.PremiumPaymentTerm Then
                    oOutputParametersArray_GSIP(iYear - 1).BasePremium = 0
                Else
                    oOutputParametersArray_GSIP(iYear - 1).BasePremium = dBasePremium
                End If
                oOutputParametersArray_GSIP(iYear - 1).AnnualPremium = oOutputParametersArray_GSIP(iYear - 1).BasePremium * iCount
                oOutputParametersArray_GSIP(iYear - 1).DeathBenefit = EbiInput.DeathBenefit
                For iMonthDiff = 1 To 12
                    oOutputParameters_GSIP(iYear - 1, iMonthDiff) = New TraditionalOutputParameters()
                    oOutputParameters_GSIP(iYear - 1, iMonthDiff).DeathBenefit = dSumAssured
                    ' The month's premium comes from GetAnnualPremium for this frequency, year and
                    ' month; a positive value counts as one premium paid, which drives the
                    ' surrender proportion later.
                    oOutputParameters_GSIP(iYear - 1, iMonthDiff).BasePremium = GetAnnualPremium(EbiInput.PremiumPaymentFrequencyDesc, iYear, iMonthDiff, EbiInput.PremiumPaymentTerm, dBasePremium)

                    If oOutputParameters_GSIP(iYear - 1, iMonthDiff).BasePremium > 0 Then
                        NoOfBasicPremiumsPaid = NoOfBasicPremiumsPaid + 1
                    End If
                    dTotalPremiumAfterPA_Year3 += oOutputParameters_GSIP(iYear - 1, iMonthDiff).BasePremium
                    If iYear <= EbiInput.PremiumPaymentTerm Then
                        ' The allocation charge is looked up from the GSIP table by this month's
                        ' premium and the policy year, and is charged only within the payment
                        ' term.
                        dPremiumAlloc = oEBIParameters.GetPremiumAllocationCharges_GSIP(oOutputParameters_GSIP(iYear - 1, iMonthDiff).BasePremium, iYear, "GSIP_PremiumAllocationCharges")
                    Else
                        dPremiumAlloc = 0
                    End If

                    If iYear = 1 And iMonthDiff = 1 Then
                        dPremiumAfterPA = dAnnualPremium_GSIP * lAllocationCharges
                    Else
                        dPremiumAfterPA = 0
                    End If
                    If iYear = 1 And iMonthDiff = 1 Then
                        dFirstYearPremium = dAnnualPremium_GSIP
                    End If
                    ' The 1400 loading falls only in year 1, spread over that year's premiums:
                    ' annual pays 1400 in month 1, half-yearly pays 700 in months 1 and 7, and
                    ' monthly pays about 116.67 each month; any other iCount gets no loading.
                    If iYear = 1 And iMonthDiff = 1 And iCount = 1 Then
                        dLoadingCharge = dLoading
                    ElseIf iYear = 1 And iCount = 2 And (iMonthDiff = 1 Or iMonthDiff = 7) Then
                        dLoadingCharge = dLoading / 2
                    ElseIf iYear = 1 And iCount = 12 Then
                        dLoadingCharge = dLoading / 12
                    Else
                        dLoadingCharge = 0
                    End If
                    Dim dCurrentAge As Double
                    dCurrentAge = 0D
                    dMortalityCharge_Fund = 0D
                    ' The annual charge grows 5.5% a year, so year 1 is 345 and year 2 is about
                    ' 363.98, and it is split into twelve monthly deductions taken every month,
                    ' including after the payment term.
                    dCurrentAge = System.Math.Round(dMortalityCharge * System.Math.Pow(1.055, (iYear - 1)), 2) / 12
                    dMortalityCharge_Fund = System.Math.Round(dCurrentAge, 2)
                    ' Rounds the monthly charge up to the next cent: a value of 28.743 rounds to
                    ' 28.74, the leftover 0.003 is positive, so 28.75 is charged.
                    If dCurrentAge - dMortalityCharge_Fund > 0.0 Then
                        dMortalityCharge_Fund += 0.01
                    End If
                    If iYear = 1 And iMonthDiff = 1 Then
                        ' The fund starts from zero in the first month; every later month adds its
                        ' net premium to the previous month's closing fund.
                        oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstFundValue6 = oOutputParameters_GSIP(iYear - 1, iMonthDiff).BasePremium - dPremiumAlloc - dPremiumAfterPA - dLoadingCharge - dMortalityCharge_Fund
                        oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstFundValue10 = oOutputParameters_GSIP(iYear - 1, iMonthDiff).BasePremium - dPremiumAlloc - dPremiumAfterPA - dLoadingCharge - dMortalityCharge_Fund
                    ElseIf iMonthDiff = 1 Then
                        ' Month 1 of a later year carries forward month 12 of the year before;
                        ' iYear is at least 2 here, so the iYear - 2 row exists.
                        oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstFundValue6 = oOutputParameters_GSIP(iYear - 1, iMonthDiff).BasePremium - dPremiumAlloc - dPremiumAfterPA - dLoadingCharge - dMortalityCharge_Fund + oOutputParameters_GSIP(iYear - 2, 12).EstFundValue6
                        oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstFundValue10 = oOutputParameters_GSIP(iYear - 1, iMonthDiff).BasePremium - dPremiumAlloc - dPremiumAfterPA - dLoadingCharge - dMortalityCharge_Fund + oOutputParameters_GSIP(iYear - 2, 12).EstFundValue10
                    Else
                        oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstFundValue6 = oOutputParameters_GSIP(iYear - 1, iMonthDiff).BasePremium - dPremiumAlloc - dPremiumAfterPA - dLoadingCharge - dMortalityCharge_Fund + oOutputParameters_GSIP(iYear - 1, iMonthDiff - 1).EstFundValue6
                        oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstFundValue10 = oOutputParameters_GSIP(iYear - 1, iMonthDiff).BasePremium - dPremiumAlloc - dPremiumAfterPA - dLoadingCharge - dMortalityCharge_Fund + oOutputParameters_GSIP(iYear - 1, iMonthDiff - 1).EstFundValue10

                    End If


                    ' Growth is applied after the deductions, so each month's net contribution
                    ' earns one month of growth.
                    oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstFundValue6 = oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstFundValue6 * (1 + fMonthlyGrowth6)
                    oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstFundValue10 = oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstFundValue10 * (1 + fMonthlyGrowth10)

                    ' The year test always holds inside the loop, so an addition of half the
                    ' scenario rate on the sum assured is credited once a year at month 12: on
                    ' 120000 that is 3600 for the 6 case and 4800 for the 10 case.
                    If iYear <= EbiInput.Term And iMonthDiff = 12 Then
                        oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstRegularAdditions6 = EbiInput.DeathBenefit * fAssumedGrowth6 / 2
                        oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstRegularAdditions10 = EbiInput.DeathBenefit * fAssumedGrowth10 / 2
                    Else
                        oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstRegularAdditions6 = 0
                        oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstRegularAdditions10 = 0
                    End If
                    ' Running totals across all years, used by the maturity addition and the
                    ' surrender value.
                    dRegularAdditions6 = dRegularAdditions6 + oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstRegularAdditions6
                    dRegularAdditions10 = dRegularAdditions10 + oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstRegularAdditions10
                    If iYear = EbiInput.Term And iMonthDiff = 12 Then
                        ' At the final month the maturity addition is whatever fund remains above
                        ' the sum assured plus all regular additions, so the three together equal
                        ' the closing fund.
                        oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstMaturityAddition6 = oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstFundValue6 - EbiInput.DeathBenefit - dRegularAdditions6
                        oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstMaturityAddition10 = oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstFundValue10 - EbiInput.DeathBenefit - dRegularAdditions10
                    Else
                        oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstMaturityAddition6 = 0
                        oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstMaturityAddition10 = 0
                    End If
                    dMaturityAdd6 = 0
                    dMaturityAdd10 = 0
                    If iYear = EbiInput.Term And iMonthDiff = 12 Then
                        dMaturityAdd6 = EbiInput.DeathBenefit + dRegularAdditions6 + oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstMaturityAddition6
                        dMaturityAdd10 = EbiInput.DeathBenefit + dRegularAdditions10 + oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstMaturityAddition10
                    End If
                    dFundValueYear1 = 0
                    dFundValueYear2 = 0
                    ' From the end of year 3 onward, one floor for the surrender value is 35% of
                    ' all premiums so far less the first year's annual premium: with 12000 a year,
                    ' after three years 0.35 * (36000 - 12000) = 8400.
                    If iYear = 3 And iMonthDiff = 12 Then
                        dFundValueYear1 = 0.35 * (dTotalPremiumAfterPA_Year3 - dFirstYearPremium)
                        dFundValueYear2 = 0.35 * (dTotalPremiumAfterPA_Year3 - dFirstYearPremium)
                    ElseIf iYear > 3 Then
                        dFundValueYear1 = 0.35 * (dTotalPremiumAfterPA_Year3 - dFirstYearPremium)
                        dFundValueYear2 = 0.35 * (dTotalPremiumAfterPA_Year3 - dFirstYearPremium)
                    End If
                    dSVFund6 = 0
                    dSVFund10 = 0
                    ' The other surrender basis is the sum assured plus accrued additions, scaled
                    ' by the share of premiums paid: annual, 10-year term, 3 paid, gives (120000 +
                    ' 10800) * 3/1/10 = 39240; nothing is payable before the end of year 3, and it
                    ' is zero at the final month.
                    If iYear = 3 And iMonthDiff = 12 Then
                        dSVFund6 = (EbiInput.DeathBenefit + dRegularAdditions6) * (NoOfBasicPremiumsPaid / iCount / EbiInput.PremiumPaymentTerm)
                        dSVFund10 = (EbiInput.DeathBenefit + dRegularAdditions10) * (NoOfBasicPremiumsPaid / iCount / EbiInput.PremiumPaymentTerm)
                    ElseIf iYear = EbiInput.Term And iMonthDiff = 12 Then
                        dSVFund6 = 0
                        dSVFund10 = 0
                    ElseIf iYear > 3 Then
                        dSVFund6 = (EbiInput.DeathBenefit + dRegularAdditions6) * (NoOfBasicPremiumsPaid / iCount / EbiInput.PremiumPaymentTerm)
                        dSVFund10 = (EbiInput.DeathBenefit + dRegularAdditions10) * (NoOfBasicPremiumsPaid / iCount / EbiInput.PremiumPaymentTerm)
                    End If
                    ' That amount is discounted at the scenario rate plus 2% over the remaining
                    ' years, with one extra year for months before 12: with a 10-year term at the
                    ' end of year 3, 39240 / 1.08^7 is about 22896 for the 6 case.
                    dMortalityCharge_Fund6 = dSVFund6 * (1 / ((1 + fAssumedGrowth6 + 0.02) ^ IIf(iMonthDiff = 12, (EbiInput.Term - iYear), EbiInput.Term + 1 - iYear)))
                    dMortalityCharge_Fund10 = dSVFund10 * (1 / ((1 + fAssumedGrowth10 + 0.02) ^ IIf(iMonthDiff = 12, (EbiInput.Term - iYear), EbiInput.Term + 1 - iYear)))


                    If iYear = EbiInput.Term And iMonthDiff = 12 Then
                        oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstSurrenderValue6 = 0
                        oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstSurrenderValue10 = 0
                    Else
                        ' The surrender value is the larger of the two bases, so in the example
                        ' above max(8400, 22896) gives about 22896; it is zero at maturity.
                        oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstSurrenderValue6 = System.Math.Max(dFundValueYear1, dMortalityCharge_Fund6)
                        oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstSurrenderValue10 = System.Math.Max(dFundValueYear2, dMortalityCharge_Fund10)
                    End If
                    ' The loan available is 80% of the surrender value, about 18317 in the
                    ' example.
                    oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstLoanAvailable6 = oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstSurrenderValue6 * 0.8
                    oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstLoanAvailable10 = oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstSurrenderValue10 * 0.8

                    If iYear = 1 And iMonthDiff = 1 Then
                        ' Both death-benefit accumulators grow identically: each month's premium
                        ' is added to the prior month's balance, or to year-end for month 1, and
                        ' the total is compounded by one month at the 5% rate.
                        oOutputParameters_GSIP(iYear - 1, iMonthDiff).DeathBenefityear1 = oOutputParameters_GSIP(iYear - 1, iMonthDiff).BasePremium * (1 + fPolicyLoanInterestRate)
                        oOutputParameters_GSIP(iYear - 1, iMonthDiff).DeathBenefityear2 = oOutputParameters_GSIP(iYear - 1, iMonthDiff).BasePremium * (1 + fPolicyLoanInterestRate)
                    Else
                        If iMonthDiff = 1 Then
                            oOutputParameters_GSIP(iYear - 1, iMonthDiff).DeathBenefityear1 = (oOutputParameters_GSIP(iYear - 2, 12).DeathBenefityear1 + oOutputParameters_GSIP(iYear - 1, iMonthDiff).BasePremium) * (1 + fPolicyLoanInterestRate)
                            oOutputParameters_GSIP(iYear - 1, iMonthDiff).DeathBenefityear2 = (oOutputParameters_GSIP(iYear - 2, 12).DeathBenefityear2 + oOutputParameters_GSIP(iYear - 1, iMonthDiff).BasePremium) * (1 + fPolicyLoanInterestRate)
                        Else
                            oOutputParameters_GSIP(iYear - 1, iMonthDiff).DeathBenefityear1 = (oOutputParameters_GSIP(iYear - 1, iMonthDiff - 1).DeathBenefityear1 + oOutputParameters_GSIP(iYear - 1, iMonthDiff).BasePremium) * (1 + fPolicyLoanInterestRate)
                            oOutputParameters_GSIP(iYear - 1, iMonthDiff).DeathBenefityear2 = (oOutputParameters_GSIP(iYear - 1, iMonthDiff - 1).DeathBenefityear2 + oOutputParameters_GSIP(iYear - 1, iMonthDiff).BasePremium) * (1 + fPolicyLoanInterestRate)
                        End If
                    End If
                    If iYear = 1 And iMonthDiff = 1 Then
                        ' The death benefit is the larger of the accumulated premiums and ten
                        ' times the annual premium; all three branches compute the same formula.
                        oOutputParameters_GSIP(iYear - 1, iMonthDiff).DeathBenefit6 = System.Math.Max(oOutputParameters_GSIP(iYear - 1, iMonthDiff).DeathBenefityear1, 10 * dAnnualPremium_GSIP)
                        oOutputParameters_GSIP(iYear - 1, iMonthDiff).DeathBenefit10 = System.Math.Max(oOutputParameters_GSIP(iYear - 1, iMonthDiff).DeathBenefityear2, 10 * dAnnualPremium_GSIP)
                    ElseIf iMonthDiff = 1 Then
                        oOutputParameters_GSIP(iYear - 1, iMonthDiff).DeathBenefit6 = System.Math.Max(oOutputParameters_GSIP(iYear - 1, iMonthDiff).DeathBenefityear1, 10 * dAnnualPremium_GSIP)
                        oOutputParameters_GSIP(iYear - 1, iMonthDiff).DeathBenefit10 = System.Math.Max(oOutputParameters_GSIP(iYear - 1, iMonthDiff).DeathBenefityear2, 10 * dAnnualPremium_GSIP)
                    Else
                        oOutputParameters_GSIP(iYear - 1, iMonthDiff).DeathBenefit6 = System.Math.Max(oOutputParameters_GSIP(iYear - 1, iMonthDiff).DeathBenefityear1, 10 * dAnnualPremium_GSIP)
                        oOutputParameters_GSIP(iYear - 1, iMonthDiff).DeathBenefit10 = System.Math.Max(oOutputParameters_GSIP(iYear - 1, iMonthDiff).DeathBenefityear2, 10 * dAnnualPremium_GSIP)
                    End If

                    ' Additions are summed into the year's record, while death benefit, surrender
                    ' value and loan are overwritten each month, so the yearly record keeps the
                    ' month-12 figures.
                    oOutputParametersArray_GSIP(iYear - 1).EstRegularAdditions6 = oOutputParametersArray_GSIP(iYear - 1).EstRegularAdditions6 + oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstRegularAdditions6
                    oOutputParametersArray_GSIP(iYear - 1).EstMaturityAddition6 = oOutputParametersArray_GSIP(iYear - 1).EstMaturityAddition6 + oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstMaturityAddition6
                    oOutputParametersArray_GSIP(iYear - 1).DeathBenefit6 = oOutputParameters_GSIP(iYear - 1, iMonthDiff).DeathBenefit6
                    oOutputParametersArray_GSIP(iYear - 1).EstSurrenderValue6 = oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstSurrenderValue6
                    oOutputParametersArray_GSIP(iYear - 1).EstLoanAvailable6 = oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstLoanAvailable6

                    oOutputParametersArray_GSIP(iYear - 1).EstRegularAdditions10 = oOutputParametersArray_GSIP(iYear - 1).EstRegularAdditions10 + oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstRegularAdditions10
                    oOutputParametersArray_GSIP(iYear - 1).EstMaturityAddition10 = oOutputParametersArray_GSIP(iYear - 1).EstMaturityAddition10 + oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstMaturityAddition10
                    oOutputParametersArray_GSIP(iYear - 1).DeathBenefit10 = oOutputParameters_GSIP(iYear - 1, iMonthDiff).DeathBenefit10
                    oOutputParametersArray_GSIP(iYear - 1).EstSurrenderValue10 = oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstSurrenderValue10
                    oOutputParametersArray_GSIP(iYear - 1).EstLoanAvailable10 = oOutputParameters_GSIP(iYear - 1, iMonthDiff).EstLoanAvailable10
                Next
            Next
            ' Single-record summary of the whole illustration; the maturity and death-benefit
            ' figures come from the last policy year.
            oOutputParameters.Age = EbiInput.Age
            oOutputParameters.BasePremium = EbiInput.ModalPremium
            oOutputParameters.AnnualPremium = dAnnualPremium_GSIP
            oOutputParameters.DeathBenefit = EbiInput.DeathBenefit
            ' Tax is taken from the class's dServiceTax and dEduCess members, not recomputed from
            ' this premium.
            oOutputParameters.ServiceTax = CDbl(System.Math.Round(CDec(ExcelRound(dServiceTax + dEduCess))))

            iInstallments = 1
            ' iInstallments is how many installments the total premium covers: 1 for annual and
            ' half-yearly, 4 for the listed monthly non-ECS modes, and 2 for ECS and any other
            ' text.
            Select Case (EbiInput.PremiumPaymentFrequencyDesc.ToUpper)
                Case "ANNUAL", "YEARLY" : iInstallments = 1
                Case "HALF-YEARLY" : iInstallments = 1
                Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE", "MONTHLY-CC", "MONTHLY-PDC", "MONTHLY-DEMAND DRAFT", "MONTHLY-DD" : iInstallments = 4
                Case "MONTHLY-ECS" : iInstallments = 2
                Case Else : iInstallments = 2
            End Select
            ' The premium with tax is rounded once through ExcelRound, multiplied by the
            ' installment count, and then rounded again.
            oOutputParameters.TotalPremium = CDbl(System.Math.Round(CDec(ExcelRound(EbiInput.ModalPremium + dServiceTax + dEduCess) * iInstallments)))

            oOutputParameters.EstRegularAdditions6 = dRegularAdditions6
            oOutputParameters.EstRegularAdditions10 = dRegularAdditions10
            oOutputParameters.EstMaturityAddition6 = oOutputParametersArray_GSIP(EbiInput.Term - 1).EstMaturityAddition6
            oOutputParameters.EstMaturityAddition10 = oOutputParametersArray_GSIP(EbiInput.Term - 1).EstMaturityAddition10
            oOutputParameters.DeathBenefit6 = oOutputParametersArray_GSIP(EbiInput.Term - 1).DeathBenefit6
            oOutputParameters.DeathBenefit10 = oOutputParametersArray_GSIP(EbiInput.Term - 1).DeathBenefit10

            ' RoundGSIP is applied to each yearly record before the records are copied into the
            ' output tables.
            For Each oEBIOutputParameters As TraditionalOutputParameters In oOutputParametersArray_GSIP
                oEBIOutputParameters.RoundGSIP()
            Next
        Catch ex As Exception
            ' Any failure in the calculation propagates to the caller, so no dataset is built and
            ' no PDF is produced.
            Throw ex
        End Try

        Dim dsGSIPEBI As New DataSet
        Dim drowGSIPEBI As DataRow

        ' Clone copies only the table layout of create_dataSet, so each table here starts empty
        ' and the rows are added below.
        dsGSIPEBI = create_dataSet.Clone
        drowGSIPEBI = dsGSIPEBI.Tables("EBIResponse").NewRow
        dsGSIPEBI.Tables("EBIResponse").Rows.Add(drowGSIPEBI)
        With dsGSIPEBI.Tables("EBIResponse")
            .Rows(0).Item("FirstName") = EbiInput.FirstName
            .Rows(0).Item("LastName") = EbiInput.LastName
            ' Date of birth, marital status and age are taken from the class's own members, not
            ' from EbiInput, and the date is formatted as text.
            .Rows(0).Item("DateOfBirth") = Format(DateOfBirth, "dd-MMM-yyyy")
            .Rows(0).Item("Gender") = EbiInput.Gender
            .Rows(0).Item("MaritalStatus") = MaritalStatus
            .Rows(0).Item("Age") = Age
            .Rows(0).Item("Staff") = False
            .Rows(0).Item("AgeProof") = 0
            ' The response row is always stamped with code E00 and "Success", because any failure
            ' has already thrown above.
            .Rows(0).Item("ErrorCode") = "E00"
            .Rows(0).Item("ErrorMessage") = "Success"
        End With

        ' One InvestmentReturn row per policy year; the new row is always at index iYear - 1
        ' because the table starts empty.
        For iYear = 1 To EbiInput.Term
            With dsGSIPEBI.Tables("InvestmentReturn")
                drowGSIPEBI = dsGSIPEBI.Tables("InvestmentReturn").NewRow
                dsGSIPEBI.Tables("InvestmentReturn").Rows.Add(drowGSIPEBI)
                .Rows(iYear - 1).Item("PolicyYear") = oOutputParametersArray_GSIP(iYear - 1).Year
                .Rows(iYear - 1).Item("Age") = oOutputParametersArray_GSIP(iYear - 1).Age
                .Rows(iYear - 1).Item("AnnualPremium") = oOutputParametersArray_GSIP(iYear - 1).AnnualPremium
                .Rows(iYear - 1).Item("EstimatedRegularAdditions6") = oOutputParametersArray_GSIP(iYear - 1).EstRegularAdditions6
                .Rows(iYear - 1).Item("EstimatedRegularAdditions10") = oOutputParametersArray_GSIP(iYear - 1).EstRegularAdditions10
                .Rows(iYear - 1).Item("EstimatedMaturityAddition6") = oOutputParametersArray_GSIP(iYear - 1).EstMaturityAddition6
                .Rows(iYear - 1).Item("EstimatedMaturityAddition10") = oOutputParametersArray_GSIP(iYear - 1).EstMaturityAddition10
                .Rows(iYear - 1).Item("GuarantedDeathBenefit6") = oOutputParametersArray_GSIP(iYear - 1).DeathBenefit6
                .Rows(iYear - 1).Item("GuarantedDeathBenefit10") = oOutputParametersArray_GSIP(iYear - 1).DeathBenefit10
                .Rows(iYear - 1).Item("EstimatedSurrendervalue6") = oOutputParametersArray_GSIP(iYear - 1).EstSurrenderValue6
                .Rows(iYear - 1).Item("EstimatedSurrendervalue10") = oOutputParametersArray_GSIP(iYear - 1).EstSurrenderValue10
                .Rows(iYear - 1).Item("EstimatedLoanAvailable6") = oOutputParametersArray_GSIP(iYear - 1).EstLoanAvailable6
                .Rows(iYear - 1).Item("EstimatedLoanAvailable10") = oOutputParametersArray_GSIP(iYear - 1).EstLoanAvailable10

            End With
            ' Totals across all years feed the premium summary; dGuarDB and dTotSV are also
            ' summed, though only the addition and loan totals are written out.
            dTotRegularAdd6 = dTotRegularAdd6 + oOutputParametersArray_GSIP(iYear - 1).EstRegularAdditions6
            dTotRegularAdd10 = dTotRegularAdd10 + oOutputParametersArray_GSIP(iYear - 1).EstRegularAdditions10
            dTotMaturityAdd6 = dTotMaturityAdd6 + oOutputParametersArray_GSIP(iYear - 1).EstMaturityAddition6
            dTotMaturityAdd10 = dTotMaturityAdd10 + oOutputParametersArray_GSIP(iYear - 1).EstMaturityAddition10
            dGuarDB6 = dGuarDB6 + oOutputParametersArray_GSIP(iYear - 1).DeathBenefit6
            dGuarDB10 = dGuarDB10 + oOutputParametersArray_GSIP(iYear - 1).DeathBenefit10

            dTotSV6 = dTotSV6 + oOutputParametersArray_GSIP(iYear - 1).EstSurrenderValue6
            dTotSV10 = dTotSV10 + oOutputParametersArray_GSIP(iYear - 1).EstSurrenderValue10
            dTotLoanAvailable6 = dTotLoanAvailable6 + oOutputParametersArray_GSIP(iYear - 1).EstLoanAvailable6
            dTotLoanAvailable10 = dTotLoanAvailable10 + oOutputParametersArray_GSIP(iYear - 1).EstLoanAvailable10

        Next
        Dim dMaturityValue6, dMaturityValue10 As Double
        ' Maturity value is the class's dDeathBenefit_GSIP plus the summed regular and maturity
        ' additions for each scenario.
        dMaturityValue6 = dDeathBenefit_GSIP + dTotRegularAdd6 + dTotMaturityAdd6
        dMaturityValue10 = dDeathBenefit_GSIP + dTotRegularAdd10 + dTotMaturityAdd10

        drowGSIPEBI = dsGSIPEBI.Tables("PremiumSummary").NewRow
        dsGSIPEBI.Tables("PremiumSummary").Rows.Add(drowGSIPEBI)
        With dsGSIPEBI.Tables("PremiumSummary")
            ' Tax and cess are recomputed from the annual premium through Product's shared helpers
            ' and each is rounded to a whole amount.
            Dim dServiceTax_GSIP As Double = System.Math.Round(Product.GetServiceTax_Trad(dAnnualPremium_GSIP))
            Dim dEduCess_GSIP As Double = System.Math.Round(Product.GetEducationCess_Trad(dAnnualPremium_GSIP))

            .Rows(0).Item("ProductType") = "TRADITIONAL"
            .Rows(0).Item("ProductName") = "Guaranteed SIP"
            .Rows(0).Item("StoryCode") = "AQ"
            .Rows(0).Item("StoryName") = "OBTERO Prudential Lakhpati Solution"
            .Rows(0).Item("ProductCode") = "E05"
            ' The mode is written as "Yearly" whatever the actual payment frequency.
            .Rows(0).Item("ModeOfPayment") = "Yearly"
            .Rows(0).Item("AnnualPremium") = dAnnualPremium_GSIP
            .Rows(0).Item("Term") = EbiInput.Term
            .Rows(0).Item("DeathBenefit") = dDeathBenefit_GSIP
            ' MaturityAmount and SalesChannel are copied from the text of the class's txtMaturity
            ' and cmbSalesChannel members.
            .Rows(0).Item("MaturityAmount") = txtMaturity.Text
            .Rows(0).Item("BasePremium") = EbiInput.ModalPremium
            ' All three premium-with-tax columns hold the same value, the annual premium plus
            ' rounded tax and cess.
            .Rows(0).Item("PremiumInstallmentWithTax") = dAnnualPremium_GSIP + dServiceTax_GSIP + dEduCess_GSIP
            .Rows(0).Item("AnnualPremiumWithTax") = dAnnualPremium_GSIP + dServiceTax_GSIP + dEduCess_GSIP
            .Rows(0).Item("TotalFirstPremium") = dAnnualPremium_GSIP + dServiceTax_GSIP + dEduCess_GSIP
            .Rows(0).Item("Age") = Age
            .Rows(0).Item("PremiumPaymentTerm") = EbiInput.PremiumPaymentTerm
            ' This ServiceTax column includes the cess, which also appears on its own in EduCess.
            .Rows(0).Item("ServiceTax") = dServiceTax_GSIP + dEduCess_GSIP
            .Rows(0).Item("EduCess") = dEduCess_GSIP
            .Rows(0).Item("SalesChannel") = cmbSalesChannel.Text
            .Rows(0).Item("EstimatedRegularAdditions6") = dTotRegularAdd6
            .Rows(0).Item("EstimatedRegularAdditions10") = dTotRegularAdd10
            .Rows(0).Item("EstimatedMaturityAddition6") = dTotMaturityAdd6
            .Rows(0).Item("EstimatedMaturityAddition10") = dTotMaturityAdd10
            ' The EstimatedMaturityBenefit columns receive the summed loan-available totals from
            ' the per-year loop.
            .Rows(0).Item("EstimatedMaturityBenefit6") = dTotLoanAvailable6
            .Rows(0).Item("EstimatedMaturityBenefit10") = dTotLoanAvailable10
            .Rows(0).Item("EstimatedBenefitAtMaturity6") = dMaturityValue6
            .Rows(0).Item("EstimatedBenefitAtMaturity10") = dMaturityValue10

        End With
        ' The PDF is opened with the shell's default handler only if CreatePDFLakhapati returned a
        ' path that exists.
        sPath = CreatePDFLakhapati(dsGSIPEBI)
        If System.IO.File.Exists(sPath) Then
            System.Diagnostics.Process.Start(sPath)
        End If
    End Sub

End Class
