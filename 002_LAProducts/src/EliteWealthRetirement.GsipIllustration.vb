' Builds a month-by-month benefit illustration for a regular-premium plan under two assumed
' returns, 6% for the fields ending in 6 and 8% for the fields ending in 10. It condenses that
' illustration into one row per policy year and writes the results as XML fragments into the
' class's string builders. The single method works in a fixed order: it decodes the premium
' frequency, fills a grid of twelve monthly rows per policy year, folds each month into its year's
' row, rounds and totals the yearly rows, and turns the maturity values into annuity figures
' through Calculation_Annuaty. The grid must be filled in policy order because each month reads
' the previous month's fund and premium accumulators. It reads class state (dServiceTax, dEduCess,
' dDeathBenefit_GSIP, Age, DateOfBirth, MaritalStatus, txtPODSpouseAge) and writes GSIP_term,
' EbiOutputGSIP, the purchase prices, the incomes and the XML builders.
Imports System
Imports System.Math
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Partial Public Class EliteWealthRetirement
    Inherits Product


    ''' <summary>
    ''' EbiInput must carry Term, PremiumPaymentTerm, ModalPremium, Age and a frequency description.
    ''' A Term of zero or less leaves no rows, and the later read of objEbiOutputParams(Term - 1)
    ''' then fails. The method also overwrites EbiInput.DeathBenefit, so the caller's object is
    ''' changed.
    ''' </summary>
    Public Sub GenerateEBI_GSIP(ByVal EbiInput As TradInputParameter)
        Dim objEBIParameters As New EBIParameters
        Dim objEBIOutput As New TraditionalOutputParameters
        Dim dPremiumAllocationCharges As Double
        Dim dFundvalue6 As Double, dFundvalue10 As Double
        Dim dPolicyAdminCharges As Double
        Dim dAmount As Double
        Dim Guaranteed_Additions As Double
        ' Holds one summary row per policy year, at index year minus 1. Each row is filled from
        ' that year's twelve monthly rows in the grid below.
        Dim objEbiOutputParams(EbiInput.Term - 1) As TraditionalOutputParameters
        ' Indexed (policy year - 1, month). Only months 1 to 12 are written, so column 12 always
        ' holds a year's closing figures, and the next year's month 1 reads from there.
        Dim objArrEbi(EbiInput.Term, 12) As TraditionalOutputParameters
        Dim dSurrendervalue6 As Double
        Dim dSurrendervalue10 As Double
        ' Despite its name, this counts every month with a positive premium across all years
        ' processed so far. It is later turned into the fraction of the premium term already paid.
        Dim fifthpolicyyear As Integer
        Dim TotalPremium As Double
        Dim deathbenefit1 As Double

        Dim dTotalLoanAfterAlloc As Double
        Dim dTotalBasePremDeath As Double

        Dim mortalityrate1 As Double


        Dim mortalitycharges6 As Double
        Dim guaranteedloyaltyadditions10 As Double

        Dim AnnualBase As Double
        Dim half_year As Integer
        Dim monthly_permanent As Integer
        Dim monthly_acc_increasing As Integer
        Dim monthly_acc_level As Integer
        Dim premiumfrequency As Short
        Dim premiumfrequency1 As Short
        Dim booster_addition_levelpay As Double
        Dim BasePrem As Double
        Dim loyaltyadditions As Double
        Dim surrendervaluefundvalue As Double
        Dim surrendervaluepremium As Double
        Dim finalloyalty As Double
        Dim TotalMortalityCharge As Double
        Dim TotalSurrendervalue As Double
        Dim GuaranteedMaturityAddition As Double

        Dim CurrencyFactor As Double

        ' Stores the term in class state so that other members of the partial class can use it
        ' after this call.
        GSIP_term = EbiInput.Term
        Dim dGuaranteedReturn6 As Double = 0.06
        Dim dGuaranteedReturn10 As Double = 0.08
        ' Converts an annual rate to a monthly compounding rate after taking 0.1% off the assumed
        ' return. For the 6% case this is 1.059^(1/12) - 1, about 0.4789% a month.
        Dim dGrowthrate6 As Double = (1 + (dGuaranteedReturn6 - 0.001)) ^ (1 / 12) - 1
        Dim dGrowthRate10 As Double = (1 + (dGuaranteedReturn10 - 0.001)) ^ (1 / 12) - 1
        Dim Hosgrowthrate As Double = 0.05
        ' The monthly equivalent of 5% a year, about 0.4074%. It grows the premium accumulators
        ' that set the death benefits.
        Dim ghosgrowthrate As Double = (1 + Hosgrowthrate) ^ (1 / 12) - 1
        Dim sPremiumDuration As String = ""
        half_year = 0
        monthly_permanent = 0
        monthly_acc_increasing = 0
        monthly_acc_level = 0
        TotalPremium = 0
        premiumfrequency = 1
        premiumfrequency1 = 0
        BasePrem = 0
        TotalMortalityCharge = 0
        TotalSurrendervalue = 0
        finalloyalty = 0
        AnnualBase = 0
        deathbenefit1 = 0
        booster_addition_levelpay = 0.0309
        Currencyfactor = 1.03
        loyaltyadditions = 1400
        GuaranteedMaturityAddition = 345
        Guaranteed_Additions = 0
        guaranteedloyaltyadditions10 = 0
        fifthpolicyyear = 0
        mortalityrate1 = 0
        Try


            ' premiumfrequency is the number of instalments per year and scales the modal premium.
            ' An unrecognised description is treated as annual (1), so AnnualBase equals one modal
            ' premium in that case.
            Select Case EbiInput.PremiumPaymentFrequencyDesc.ToUpper
                Case "ANNUAL", "YEARLY"
                    premiumfrequency = 1
                    premiumfrequency1 = 1
                Case "HALF-YEARLY"
                    premiumfrequency = 2
                    premiumfrequency1 = 2
                Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE"
                    premiumfrequency = 12
                    premiumfrequency1 = 3
                Case "MONTHLY-CC", "MONTHLY-DD", "MONTHLY-ECS", "MONTHLY-PDC", "MONTHLY-DIRECT DEBIT", "MONTHLY-CREDIT CARD", "MONTHLY-DEMAND DRAFT"
                    premiumfrequency = 12
                    premiumfrequency1 = 4
                Case Else
                    premiumfrequency = 1
                    premiumfrequency1 = 4

            End Select

            ' Example: a monthly premium of 5000 gives AnnualBase 60000. With a premium term of
            ' 10, both death benefit figures become 600000, which is the total premium payable
            ' over the term.
            AnnualBase = premiumfrequency * EbiInput.ModalPremium
            EbiInput.DeathBenefit = AnnualBase * EbiInput.PremiumPaymentTerm
            deathbenefit1 = AnnualBase * EbiInput.PremiumPaymentTerm

            ' The rounded modal premium is what each premium-paying year shows. A year's
            ' AnnualPremium is this multiplied by the number of instalments, or 0 once the year
            ' passes the premium term.
            BasePrem = Math.Round(EbiInput.ModalPremium)

            mortalityrate1 = 0
            For i = 1 To EbiInput.Term
                objEbiOutputParams(i - 1) = New TraditionalOutputParameters
                objEbiOutputParams(i - 1).Year = CShort(i)
                objEbiOutputParams(i - 1).Age = CShort(i + EbiInput.Age - 1)
                If i > EbiInput.PremiumPaymentTerm Then
                    objEbiOutputParams(i - 1).BasePremium = 0
                Else
                    objEbiOutputParams(i - 1).BasePremium = BasePrem
                End If
                objEbiOutputParams(i - 1).AnnualPremium = objEbiOutputParams(i - 1).BasePremium * premiumfrequency

                objEbiOutputParams(i - 1).DeathBenefit = EbiInput.DeathBenefit

                ' Monthly pass. Every quantity for month j depends only on earlier months and on
                ' running totals (TotalPremium, fifthpolicyyear and the two addition totals).
                ' Reordering the years or months would break those totals.
                For j = 1 To 12

                    objArrEbi(i - 1, j) = New TraditionalOutputParameters
                    'Second Table Calculation

                    objArrEbi(i - 1, j).DeathBenefit = deathbenefit1
                    ' GetAnnualPremium decides which months of which years carry a premium. A
                    ' positive value counts toward the paid-months tally and is added to
                    ' TotalPremium, which the surrender value uses.
                    objArrEbi(i - 1, j).BasePremium = GetAnnualPremium(EbiInput.PremiumPaymentFrequencyDesc, i, j, EbiInput.PremiumPaymentTerm, BasePrem)
                    If objArrEbi(i - 1, j).BasePremium > 0 Then fifthpolicyyear = fifthpolicyyear + 1
                    TotalPremium = TotalPremium + objArrEbi(i - 1, j).BasePremium

                    If i <= EbiInput.PremiumPaymentTerm Then
                        ' Allocation charges apply only within the premium term. After that they
                        ' are 0, even if GetAnnualPremium returns a premium.
                        dPremiumAllocationCharges = objEBIParameters.GetPremiumAllocationCharges_GSIP(objArrEbi(i - 1, j).BasePremium, i, "GSIP_PremiumAllocationCharges")
                    Else
                        dPremiumAllocationCharges = 0
                    End If

                    ' mortalityrate1 is fixed at 0 in this method, so this deduction is 0 even in
                    ' the only month it applies, the first month of year 1.
                    If i = 1 And j = 1 Then
                        mortalitycharges6 = AnnualBase * mortalityrate1
                    Else
                        mortalitycharges6 = 0
                    End If

                    ' dAmount is set once and keeps the first year's annual premium. The surrender
                    ' value takes it off the premiums paid so far.
                    If i = 1 And j = 1 Then
                        dAmount = AnnualBase
                    End If

                    ' The fixed 1400 charge applies only in policy year 1 and is spread by
                    ' frequency: 1400 in month 1 for annual, 700 in months 1 and 7 for
                    ' half-yearly, and about 116.67 in every month for monthly. All later years
                    ' get 0.
                    If i = 1 And j = 1 And premiumfrequency = 1 Then
                        dPolicyAdminCharges = loyaltyadditions
                    ElseIf i = 1 And premiumfrequency = 2 And (j = 1 Or j = 7) Then
                        dPolicyAdminCharges = loyaltyadditions / 2
                    ElseIf i = 1 And premiumfrequency = 12 Then
                        dPolicyAdminCharges = loyaltyadditions / 12
                    Else
                        dPolicyAdminCharges = 0
                    End If


                    Dim mortalitychargescurreny As Double

                    Dim MortalityCharge1 As Double

                    mortalitychargescurreny = 0
                    MortalityCharge1 = 0
                    ' A monthly charge that grows 5.5% per policy year from a base of 345. It is
                    ' rounded to cents per year, divided by 12, then rounded up to the next cent.
                    ' In year 1, 345 / 12 = 28.75 exactly, so nothing is added.
                    mortalitychargescurreny = Math.Round(GuaranteedMaturityAddition * (1.055 ^ (i - 1)), 2) / 12
                    MortalityCharge1 = Math.Round(mortalitychargescurreny, 2)
                    ' Rounds up rather than to nearest: if the monthly figure were 30.3125,
                    ' rounding gives 30.31, the difference is positive, and the charge becomes
                    ' 30.32.
                    If mortalitychargescurreny - MortalityCharge1 > 0 Then
                        MortalityCharge1 = MortalityCharge1 + 0.01
                    End If

                    ' Fund recursion: this month's premium, less all charges, plus last month's
                    ' closing fund. The very first month has no predecessor, so it starts from the
                    ' net premium alone.
                    If i = 1 And j = 1 Then


                        objArrEbi(i - 1, j).EstFundValue6 = objArrEbi(i - 1, j).BasePremium _
                            - dPremiumAllocationCharges _
                                     - mortalitycharges6 _
                                           - dPolicyAdminCharges - MortalityCharge1

                        objArrEbi(i - 1, j).EstFundValue10 = objArrEbi(i - 1, j).BasePremium _
                            - dPremiumAllocationCharges _
                                     - mortalitycharges6 _
                                           - dPolicyAdminCharges - MortalityCharge1

                    Else
                        ' Month 1 of a later year carries forward month 12 of the previous year,
                        ' since column 12 is that year's closing value.
                        If j = 1 Then

                            objArrEbi(i - 1, j).EstFundValue6 = objArrEbi(i - 1, j).BasePremium _
                                        - dPremiumAllocationCharges _
                                             - mortalitycharges6 _
                                                   - dPolicyAdminCharges - MortalityCharge1 + objArrEbi(i - 2, 12).EstFundValue6


                            objArrEbi(i - 1, j).EstFundValue10 = objArrEbi(i - 1, j).BasePremium _
                                        - dPremiumAllocationCharges _
                                             - mortalitycharges6 _
                                                   - dPolicyAdminCharges - MortalityCharge1 + objArrEbi(i - 2, 12).EstFundValue10
                        Else

                            objArrEbi(i - 1, j).EstFundValue6 = objArrEbi(i - 1, j).BasePremium _
                                        - dPremiumAllocationCharges _
                                             - mortalitycharges6 _
                                                   - dPolicyAdminCharges - MortalityCharge1 + objArrEbi(i - 1, j - 1).EstFundValue6

                            objArrEbi(i - 1, j).EstFundValue10 = objArrEbi(i - 1, j).BasePremium _
                                        - dPremiumAllocationCharges _
                                             - mortalitycharges6 _
                                                   - dPolicyAdminCharges - MortalityCharge1 + objArrEbi(i - 1, j - 1).EstFundValue10
                        End If
                    End If

                    ' Growth is applied after the deductions, so each month's net premium earns
                    ' one full month of growth. Both scenarios use the same charges and differ
                    ' only in this rate.
                    objArrEbi(i - 1, j).EstFundValue6 = objArrEbi(i - 1, j).EstFundValue6 * (1 + dGrowthrate6)
                    objArrEbi(i - 1, j).EstFundValue10 = objArrEbi(i - 1, j).EstFundValue10 * (1 + dGrowthRate10)


                    ' The loop never exceeds the term, so this pays an addition at every year end.
                    ' The amount is half the assumed return on the death benefit: 600000 × 0.06 /
                    ' 2 = 18000 at 6%, and 600000 × 0.08 / 2 = 24000 at 8%.
                    If i <= EbiInput.Term And j = 12 Then
                        objArrEbi(i - 1, j).EstRegularAdditions6 = EbiInput.DeathBenefit * dGuaranteedReturn6 / 2
                        objArrEbi(i - 1, j).EstRegularAdditions10 = EbiInput.DeathBenefit * dGuaranteedReturn10 / 2
                    Else
                        objArrEbi(i - 1, j).EstRegularAdditions6 = 0
                        objArrEbi(i - 1, j).EstRegularAdditions10 = 0
                    End If
                    ' These running totals include the current year's addition before the maturity
                    ' step reads them. In the last month they therefore cover all years.
                    Guaranteed_Additions = Guaranteed_Additions + objArrEbi(i - 1, j).EstRegularAdditions6
                    guaranteedloyaltyadditions10 = guaranteedloyaltyadditions10 + objArrEbi(i - 1, j).EstRegularAdditions10
                    ' Only the final month of the term gets a maturity addition. It is whatever
                    ' the fund holds beyond the death benefit and the additions already counted,
                    ' and it is negative if the fund falls short.
                    If i = EbiInput.Term And j = 12 Then
                        objArrEbi(i - 1, j).EstMaturityAddition6 = objArrEbi(i - 1, j).EstFundValue6 - EbiInput.DeathBenefit - Guaranteed_Additions
                        objArrEbi(i - 1, j).EstMaturityAddition10 = objArrEbi(i - 1, j).EstFundValue10 - EbiInput.DeathBenefit - guaranteedloyaltyadditions10
                    Else
                        objArrEbi(i - 1, j).EstMaturityAddition6 = 0
                        objArrEbi(i - 1, j).EstMaturityAddition10 = 0

                    End If


                    dFundvalue6 = 0
                    dFundvalue10 = 0

                    ' By construction this adds back to the final month's grown fund value, since
                    ' the maturity addition was defined as the fund less the other two parts.
                    If i = EbiInput.Term And j = 12 Then

                        dFundvalue6 = EbiInput.DeathBenefit + Guaranteed_Additions + objArrEbi(i - 1, j).EstMaturityAddition6
                        dFundvalue10 = EbiInput.DeathBenefit + guaranteedloyaltyadditions10 + objArrEbi(i - 1, j).EstMaturityAddition10
                    End If


                    dSurrendervalue6 = 0
                    dSurrendervalue10 = 0

                    ' From the end of year 3 onward, the floor value is 35% of premiums paid
                    ' beyond the first year's. Example: monthly 5000 for 36 months gives 0.35 ×
                    ' (180000 - 60000) = 42000. Before that point it is 0.
                    If i = 3 And j = 12 Then
                        dSurrendervalue6 = 0.35 * (TotalPremium - dAmount)
                        dSurrendervalue10 = 0.35 * (TotalPremium - dAmount)
                    ElseIf i > 3 Then
                        dSurrendervalue6 = 0.35 * (TotalPremium - dAmount)
                        dSurrendervalue10 = 0.35 * (TotalPremium - dAmount)
                    End If


                    dTotalBasePremDeath = 0
                    dTotalLoanAfterAlloc = 0

                    ' The proportional value scales the death benefit plus accrued additions by
                    ' the share of the premium term paid. Example: 36 paid monthly instalments /
                    ' 12 / a 10-year term = 0.3. It is 0 before the end of year 3 and in the final
                    ' month.
                    If i = 3 And j = 12 Then

                        dTotalBasePremDeath = (EbiInput.DeathBenefit + Guaranteed_Additions) * (fifthpolicyyear / premiumfrequency / EbiInput.PremiumPaymentTerm)
                        dTotalLoanAfterAlloc = (EbiInput.DeathBenefit + guaranteedloyaltyadditions10) * (fifthpolicyyear / premiumfrequency / EbiInput.PremiumPaymentTerm)
                    ElseIf i = EbiInput.Term And j = 12 Then
                        dTotalBasePremDeath = 0
                        dTotalLoanAfterAlloc = 0
                    ElseIf i > 3 Then
                        dTotalBasePremDeath = (EbiInput.DeathBenefit + Guaranteed_Additions) * (fifthpolicyyear / premiumfrequency / EbiInput.PremiumPaymentTerm)
                        dTotalLoanAfterAlloc = (EbiInput.DeathBenefit + guaranteedloyaltyadditions10) * (fifthpolicyyear / premiumfrequency / EbiInput.PremiumPaymentTerm)
                    End If
                    ' The proportional value is discounted at the assumed return plus 2% over the
                    ' years left: Term - i at a year end, one more otherwise. With Term 15 at the
                    ' end of year 3, the factor is 1 / 1.08^12 ≈ 0.3971 for the 6% case and 1 /
                    ' 1.10^12 ≈ 0.3186 for the 8% case.
                    surrendervaluefundvalue = dTotalBasePremDeath * (1 / (1 + dGuaranteedReturn6 + 0.02) ^ IIf(j = 12, EbiInput.Term - i, EbiInput.Term + 1 - i))
                    surrendervaluepremium = dTotalLoanAfterAlloc * (1 / (1 + dGuaranteedReturn10 + 0.02) ^ IIf(j = 12, EbiInput.Term - i, EbiInput.Term + 1 - i))
                    ' The final month reports no surrender value. Every other month takes the
                    ' larger of the 35% floor and the discounted proportional value.
                    If i = EbiInput.Term And j = 12 Then
                        objArrEbi(i - 1, j).EstSurrenderValue6 = 0
                        objArrEbi(i - 1, j).EstSurrenderValue10 = 0
                    Else
                        objArrEbi(i - 1, j).EstSurrenderValue6 = Max(dSurrendervalue6, surrendervaluefundvalue)
                        objArrEbi(i - 1, j).EstSurrenderValue10 = Max(dSurrendervalue10, surrendervaluepremium)
                    End If

                    ' The loan figure is always 80% of that month's surrender value, so it is 0
                    ' wherever the surrender value is 0.
                    objArrEbi(i - 1, j).EstLoanAvailable6 = objArrEbi(i - 1, j).EstSurrenderValue6 * 0.8
                    objArrEbi(i - 1, j).EstLoanAvailable10 = objArrEbi(i - 1, j).EstSurrenderValue10 * 0.8
                    ' Premiums accumulated at the 5% rate: each month adds its premium to last
                    ' month's total and grows the sum one month. Both fields follow the same
                    ' formula and start in the first month of year 1.
                    If i = 1 And j = 1 Then

                        objArrEbi(i - 1, j).DeathBenefityear1 = objArrEbi(i - 1, j).BasePremium * (1 + ghosgrowthrate)
                        objArrEbi(i - 1, j).DeathBenefityear2 = objArrEbi(i - 1, j).BasePremium * (1 + ghosgrowthrate)
                    ElseIf j = 1 Then
                        objArrEbi(i - 1, j).DeathBenefityear1 = (objArrEbi(i - 2, 12).DeathBenefityear1 + objArrEbi(i - 1, j).BasePremium) * (1 + ghosgrowthrate)
                        objArrEbi(i - 1, j).DeathBenefityear2 = (objArrEbi(i - 2, 12).DeathBenefityear2 + objArrEbi(i - 1, j).BasePremium) * (1 + ghosgrowthrate)
                    Else
                        objArrEbi(i - 1, j).DeathBenefityear1 = (objArrEbi(i - 1, j - 1).DeathBenefityear1 + objArrEbi(i - 1, j).BasePremium) * (1 + ghosgrowthrate)
                        objArrEbi(i - 1, j).DeathBenefityear2 = (objArrEbi(i - 1, j - 1).DeathBenefityear2 + objArrEbi(i - 1, j).BasePremium) * (1 + ghosgrowthrate)
                    End If
                    ' All three branches set the same value: the larger of the accumulated
                    ' premiums and ten times AnnualBase. With AnnualBase 60000, the death benefit
                    ' is never below 600000.
                    If i = 1 And j = 1 Then
                        objArrEbi(i - 1, j).DeathBenefit6 = Max(objArrEbi(i - 1, j).DeathBenefityear1, 10 * AnnualBase)
                        objArrEbi(i - 1, j).DeathBenefit10 = Max(objArrEbi(i - 1, j).DeathBenefityear2, 10 * AnnualBase)
                    ElseIf j = 1 Then

                        objArrEbi(i - 1, j).DeathBenefit6 = Max(objArrEbi(i - 1, j).DeathBenefityear1, 10 * AnnualBase)
                        objArrEbi(i - 1, j).DeathBenefit10 = Max(objArrEbi(i - 1, j).DeathBenefityear2, 10 * AnnualBase)

                    Else
                        objArrEbi(i - 1, j).DeathBenefit6 = Max(objArrEbi(i - 1, j).DeathBenefityear1, 10 * AnnualBase)
                        objArrEbi(i - 1, j).DeathBenefit10 = Max(objArrEbi(i - 1, j).DeathBenefityear2, 10 * AnnualBase)
                    End If


                    ' Additions and maturity additions are summed over the twelve months. Because
                    ' each is non-zero only in month 12, the yearly row gets that month's value.
                    objEbiOutputParams(i - 1).EstRegularAdditions6 = objEbiOutputParams(i - 1).EstRegularAdditions6 + objArrEbi(i - 1, j).EstRegularAdditions6
                    objEbiOutputParams(i - 1).EstMaturityAddition6 = objEbiOutputParams(i - 1).EstMaturityAddition6 + objArrEbi(i - 1, j).EstMaturityAddition6
                    ' These fields are overwritten every month, so after the loop the yearly row
                    ' holds month 12's death benefit, surrender value and loan figure.
                    objEbiOutputParams(i - 1).DeathBenefit6 = objArrEbi(i - 1, j).DeathBenefit6
                    objEbiOutputParams(i - 1).EstSurrenderValue6 = objArrEbi(i - 1, j).EstSurrenderValue6
                    objEbiOutputParams(i - 1).EstLoanAvailable6 = objArrEbi(i - 1, j).EstLoanAvailable6

                    objEbiOutputParams(i - 1).EstRegularAdditions10 = objEbiOutputParams(i - 1).EstRegularAdditions10 + objArrEbi(i - 1, j).EstRegularAdditions10
                    objEbiOutputParams(i - 1).EstMaturityAddition10 = objEbiOutputParams(i - 1).EstMaturityAddition10 + objArrEbi(i - 1, j).EstMaturityAddition10
                    objEbiOutputParams(i - 1).DeathBenefit10 = objArrEbi(i - 1, j).DeathBenefit10
                    objEbiOutputParams(i - 1).EstSurrenderValue10 = objArrEbi(i - 1, j).EstSurrenderValue10
                    objEbiOutputParams(i - 1).EstLoanAvailable10 = objArrEbi(i - 1, j).EstLoanAvailable10

                Next
            Next
            objEBIOutput.Age = CShort(EbiInput.Age)
            objEBIOutput.BasePremium = EbiInput.ModalPremium
            objEBIOutput.AnnualPremium = AnnualBase
            objEBIOutput.DeathBenefit = EbiInput.DeathBenefit

            ' dServiceTax and dEduCess are class fields that this method does not set, so they
            ' must already be calculated for this premium.
            objEBIOutput.ServiceTax = Math.Round(ExcelRound(dServiceTax + dEduCess))

            ''-------------Total First Premium ------
            Dim iLuPre As Integer = 1
            ' A second, separate multiplier for the first payment collected: annual and
            ' half-yearly pay one instalment, the listed monthly modes pay four, and ECS or any
            ' other description pays two. This list differs from the first Select, so descriptions
            ' such as "MONTHLY-CREDIT CARD" land in Case Else here.
            Select Case EbiInput.PremiumPaymentFrequencyDesc.ToUpper
                Case "ANNUAL", "YEARLY"
                    iLuPre = 1
                Case "HALF-YEARLY"
                    iLuPre = 1
                Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE", "MONTHLY-CC", "MONTHLY-PDC", "MONTHLY-DEMAND DRAFT", "MONTHLY-DD"
                    iLuPre = 4
                Case "MONTHLY-ECS"
                    iLuPre = 2
                Case Else
                    iLuPre = 2
            End Select
            ' ExcelRound is applied to one taxed instalment before it is multiplied, and the
            ' product is then rounded to a whole number.
            objEBIOutput.TotalPremium = Math.Round(ExcelRound(EbiInput.ModalPremium + dServiceTax + dEduCess) * iLuPre)

            objEBIOutput.EstRegularAdditions6 = Guaranteed_Additions
            objEBIOutput.EstRegularAdditions10 = guaranteedloyaltyadditions10
            ' These copy values from the final year's row before RoundGSIP runs below. Being
            ' Doubles, they keep the figures as they were at this point.
            objEBIOutput.EstMaturityAddition6 = objEbiOutputParams(EbiInput.Term - 1).EstMaturityAddition6
            objEBIOutput.EstMaturityAddition10 = objEbiOutputParams(EbiInput.Term - 1).EstMaturityAddition10
            objEBIOutput.DeathBenefit6 = objEbiOutputParams(EbiInput.Term - 1).DeathBenefit6
            objEBIOutput.DeathBenefit10 = objEbiOutputParams(EbiInput.Term - 1).DeathBenefit10

            ' Rounding is applied to the yearly rows in place, so EbiOutputGSIP, the totals and
            ' the Illustration1 XML all use the rounded values.
            For Each objEbi As TraditionalOutputParameters In objEbiOutputParams
                objEbi.RoundGSIP()
            Next
        Catch ex As Exception
            Throw ex
        End Try

        ' The yearly array is published only if the calculation above finished, because any
        ' exception is rethrown before this line.
        EbiOutputGSIP = objEbiOutputParams

        PurchasePrice6 = 0.0
        PurchasePrice10 = 0.0
        Annualincome6 = 0.0
        AnnualIncome10 = 0.0

        '        Product:Ganaranteed SIP
        'OptionA: 6 % annuiy Annual Income(Guarantee SIP 6 % + maturity benefit + return of premiums)
        'Optionb: 10 % Annual Income(Guaranteed SIP 10 % + maturity benefit + return of premiums)


        'OptionA: 6 % annuiy Annual Income(Guarantee SIP 6 % + maturity benefit + return of premiums)
        PurchasePrice6 = System.Math.Round(dDeathBenefit_GSIP + objEBIOutput.EstRegularAdditions6 + objEBIOutput.EstMaturityAddition6)
        'Optionb: 10 % Annual Income(Guaranteed SIP 10 % + maturity benefit + return of premiums)
        PurchasePrice10 = System.Math.Round(dDeathBenefit_GSIP + objEBIOutput.EstRegularAdditions10 + objEBIOutput.EstMaturityAddition10)
        ' The maturity amount for each scenario is turned into an annual income by
        ' Calculation_Annuaty, with the policy term passed alongside.
        Annualincome6 = Calculation_Annuaty(PurchasePrice6, EbiInput.Term)
        AnnualIncome10 = Calculation_Annuaty(PurchasePrice10, EbiInput.Term)
        ' Clears the builder so that the response header describes only this call.
        EBIResponse.Remove(0, EBIResponse.Length)
        EBIResponse.Append("<EBIResponse>")
        ' Free-text names pass through SecurityElement.Escape, which replaces XML special
        ' characters. Other values are concatenated as they stand.
        EBIResponse.Append("<FirstName>" & System.Security.SecurityElement.Escape(EbiInput.FirstName) & "</FirstName>")
        EBIResponse.Append("<LastName>" & System.Security.SecurityElement.Escape(EbiInput.LastName) & "</LastName>")
        EBIResponse.Append("<DateOfBirth>" & DateOfBirth & "</DateOfBirth>")
        EBIResponse.Append("<Gender>" & EbiInput.Gender & "</Gender>")
        EBIResponse.Append("<MaritalStatus>" & MaritalStatus & "</MaritalStatus>")
        EBIResponse.Append("<Staff>False</Staff>")
        EBIResponse.Append("<AgeProof>0</AgeProof>")

        Dim EstimatedRegularAdditions6Total, MaturityAddition6Total As Double
        Dim EstimatedRegularAdditions10Total, MaturityAddition10Total As Double
        Dim Deathbenefit6Total, Deathbenefit10Total As Double
        Dim SurrenderValue6Total As Double, SurrenderValue10Total As Double
        Dim LoanAvaialable6Total As Double, Loanavailable10Total As Double

        ' Totals are taken over all policy years from the rounded yearly rows and are used only in
        ' the premium summary below.
        For i = 1 To EbiInput.Term
            EstimatedRegularAdditions6Total = EstimatedRegularAdditions6Total + objEbiOutputParams(i - 1).EstRegularAdditions6
            EstimatedRegularAdditions10Total = EstimatedRegularAdditions10Total + objEbiOutputParams(i - 1).EstRegularAdditions10
            MaturityAddition6Total = MaturityAddition6Total + objEbiOutputParams(i - 1).EstMaturityAddition6
            MaturityAddition10Total = MaturityAddition10Total + objEbiOutputParams(i - 1).EstMaturityAddition10
            Deathbenefit6Total = Deathbenefit6Total + objEbiOutputParams(i - 1).DeathBenefit6
            Deathbenefit10Total = Deathbenefit10Total + objEbiOutputParams(i - 1).DeathBenefit10
            SurrenderValue6Total = SurrenderValue6Total + objEbiOutputParams(i - 1).EstSurrenderValue6
            SurrenderValue10Total = SurrenderValue10Total + objEbiOutputParams(i - 1).EstSurrenderValue10
            LoanAvaialable6Total = LoanAvaialable6Total + objEbiOutputParams(i - 1).EstLoanAvailable6
            Loanavailable10Total = Loanavailable10Total + objEbiOutputParams(i - 1).EstLoanAvailable10
        Next

        ' One InvestmentReturn1 element per policy year, with both scenarios side by side. Doubles
        ' are turned into text by default string conversion, so their format follows the current
        ' culture.
        Illustration1.Append("<Illustration1>")
        For i = 1 To EbiInput.Term
            Illustration1.Append("<InvestmentReturn1>")

            Illustration1.Append("<PolicyYear>" & CInt(objEbiOutputParams(i - 1).Year) & "</PolicyYear>")
            Illustration1.Append("<Age>" & CInt(objEbiOutputParams(i - 1).Age) & "</Age>")
            Illustration1.Append("<AnnualPremium>" & objEbiOutputParams(i - 1).AnnualPremium & "</AnnualPremium>")

            Illustration1.Append("<EstimatedRegularAdditions6>" & objEbiOutputParams(i - 1).EstRegularAdditions6 & "</EstimatedRegularAdditions6>")
            Illustration1.Append("<EstimatedRegularAdditions10>" & objEbiOutputParams(i - 1).EstRegularAdditions10 & "</EstimatedRegularAdditions10>")
            Illustration1.Append("<EstimatedMaturityAddition6>" & objEbiOutputParams(i - 1).EstMaturityAddition6 & "</EstimatedMaturityAddition6>")
            Illustration1.Append("<EstimatedMaturityAddition10>" & objEbiOutputParams(i - 1).EstMaturityAddition10 & "</EstimatedMaturityAddition10>")
            Illustration1.Append("<GuarantedDeathBenefit6>" & objEbiOutputParams(i - 1).DeathBenefit6 & "</GuarantedDeathBenefit6>")
            Illustration1.Append("<GuarantedDeathBenefit10>" & objEbiOutputParams(i - 1).DeathBenefit10 & "</GuarantedDeathBenefit10>")
            Illustration1.Append("<EstimatedSurrendervalue6>" & objEbiOutputParams(i - 1).EstSurrenderValue6 & "</EstimatedSurrendervalue6>")
            Illustration1.Append("<EstimatedSurrendervalue10>" & objEbiOutputParams(i - 1).EstSurrenderValue10 & "</EstimatedSurrendervalue10>")
            Illustration1.Append("<EstimatedLoanAvailable6>" & objEbiOutputParams(i - 1).EstLoanAvailable6 & "</EstimatedLoanAvailable6>")
            Illustration1.Append("<EstimatedLoanAvailable10>" & objEbiOutputParams(i - 1).EstLoanAvailable10 & "</EstimatedLoanAvailable10>")

            Illustration1.Append("</InvestmentReturn1>")
        Next
        Illustration1.Append("</Illustration1>")


        ''------------------- annuity option GSIP -------------------------------
        If Convert.ToInt64(txtPODSpouseAge.Text) > 60 Then
            ' A spouse age above 60 is replaced by the insured's Age minus 5. Convert.ToInt64
            ' throws if the text box does not hold a whole number, and this code is outside the
            ' Try block.
            intSpouseAge = Age - 5
        Else
            intSpouseAge = Convert.ToInt64(txtPODSpouseAge.Text)
        End If

        AnnutyGSIP.Append("<AnnuityGSIP>")
        ' Both ages are projected to the end of the term, when the annuity would start.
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
        Dim ServiceTax As Double
        Dim EducationCess As Double
        ' Tax and cess are recalculated here from the annual premium and rounded separately. They
        ' do not come from dServiceTax and dEduCess used above.
        ServiceTax = Math.Round(GetServiceTax_Trad(AnnualBase))
        EducationCess = Math.Round(GetEducationCess_Trad(AnnualBase))

        ''------------------------- Premium Summery --------------
        PremiumSummery.Append("<PremiumSummary1>")
        PremiumSummery.Append("<ProductType>TRADITIONAL</ProductType>")
        PremiumSummery.Append("<ProductName>Guaranteed SIP</ProductName>")
        PremiumSummery.Append("<StoryCode>AA</StoryCode>")
        PremiumSummery.Append("<StoryName>OBTERO Talnerix Retirement Benefit Solution</StoryName>")
        PremiumSummery.Append("<ProductCode>E05</ProductCode>")
        PremiumSummery.Append("<ModeOfPayment>Yearly</ModeOfPayment>")
        ' The mode is always written as Yearly, so AnnualBase is shown rather than the modal
        ' instalment.
        PremiumSummery.Append("<AnnualPremium>" & AnnualBase & "</AnnualPremium>")
        PremiumSummery.Append("<Term>" & EbiInput.Term & "</Term>")
        PremiumSummery.Append("<DeathBenefit>" & dDeathBenefit_GSIP & "</DeathBenefit>")

        PremiumSummery.Append("<BasePremium>" & EbiInput.ModalPremium & "</BasePremium>")
        ' The installment, annual and total-first-premium figures all carry the same value: the
        ' annual premium plus the rounded tax and cess from above.
        PremiumSummery.Append("<PremiumInstallment>" & AnnualBase + ServiceTax + EducationCess & "</PremiumInstallment>")
        ' The ServiceTax element holds tax and cess together, while EduCess repeats the cess on
        ' its own.
        PremiumSummery.Append("<ServiceTax>" & ServiceTax + EducationCess & "</ServiceTax>")

        PremiumSummery.Append("<EduCess>" & EducationCess & "</EduCess>")
        PremiumSummery.Append("<PremiumInstallmentWithTax>" & AnnualBase + ServiceTax + EducationCess & "</PremiumInstallmentWithTax>")

        PremiumSummery.Append("<AnnualPremiumWithTax>" & AnnualBase + ServiceTax + EducationCess & "</AnnualPremiumWithTax>")

        PremiumSummery.Append("<TotalFirstPremium>" & AnnualBase + ServiceTax + EducationCess & "</TotalFirstPremium>")

        PremiumSummery.Append("<Age>" & Age & "</Age>")
        PremiumSummery.Append("<PremiumPaymentTerm>" & EbiInput.PremiumPaymentTerm & "</PremiumPaymentTerm>")
        PremiumSummery.Append("<ComboPlan>")
        PremiumSummery.Append("<Name>Check</Name>")
        PremiumSummery.Append("<ComboGender>" & EbiInput.Gender & "</ComboGender>")
        PremiumSummery.Append("</ComboPlan>")
        PremiumSummery.Append("<EstimatedRegularAdditions6>" & EstimatedRegularAdditions6Total & "</EstimatedRegularAdditions6>")
        PremiumSummery.Append("<EstimatedRegularAdditions10>" & EstimatedRegularAdditions10Total & "</EstimatedRegularAdditions10>")
        PremiumSummery.Append("<EstimatedMaturityAddition6>" & MaturityAddition6Total & "</EstimatedMaturityAddition6>")
        PremiumSummery.Append("<EstimatedMaturityAddition10>" & MaturityAddition10Total & "</EstimatedMaturityAddition10>")
        ' These elements carry the sums of the yearly loan-available figures for each scenario.
        PremiumSummery.Append("<EstimatedMaturityBenefit6>" & LoanAvaialable6Total & "</EstimatedMaturityBenefit6>")
        PremiumSummery.Append("<EstimatedMaturityBenefit10>" & Loanavailable10Total & "</EstimatedMaturityBenefit10>")

        ' The benefit at maturity is the same purchase price that was passed to
        ' Calculation_Annuaty.
        PremiumSummery.Append("<EstimatedBenefitAtMaturity6>" & PurchasePrice6 & "</EstimatedBenefitAtMaturity6>")
        PremiumSummery.Append("<EstimatedBenefitAtMaturity10>" & PurchasePrice10 & "</EstimatedBenefitAtMaturity10>")

        PremiumSummery.Append("</PremiumSummary1>")

    End Sub
End Class
