' Projects a guaranteed SIP retirement policy month by month at two assumed growth rates, rolls
' the months into yearly rows, and writes the results as XML fragments into string builders held
' by the class. Control runs from decoding the payment frequency, through a year-by-month grid of
' fund, addition, surrender, loan and death-benefit values, to yearly totals, and then to purchase
' prices that Calculation_Annuaty turns into annual income. The method reads class state such as
' dServiceTax, dEduCess, dDeathBenefit_GSIP, Age, DateOfBirth, MaritalStatus and the spouse-age
' text box, so these must be set before it runs. It writes GSIP_term, EbiOutputGSIP and the
' purchase prices and incomes, and it appends to EBIResponse, Illustration1, AnnutyGSIP and
' PremiumSummery.
Option Explicit On
Imports System.Math
Imports System.Security
Partial Public Class RetirementBenefit
    Inherits Product

#Region "GUARANTEED SIP"
#Region "GUARANTEED SIP Commented"

    ''' <summary>
    ''' Expects EbiInput to carry Term, PremiumPaymentTerm, ModalPremium, Age and a frequency
    ''' description. It overwrites EbiInput.DeathBenefit with the total premium over the payment
    ''' term, so the caller sees that value after the call.
    ''' </summary>
    Public Sub GenerateEBI_GSIP(ByVal EbiInput As TradInputParameter)
        Dim dTotalNextYearACC10 As Double
        Dim dTotalNextYearACC6 As Double
        Dim dTotalNextYearADB6 As Double
        Dim dTotalNextYearADB10 As Double
        Dim dTotalNextYearAFV6 As Double
        Dim dTotalNextYearAFV10 As Double
        Dim dTotalNextYearASV6 As Double
        Dim dTotalNextYearASV10 As Double
        Dim dTotalNextYearAPL6 As Double
        Dim dTotalNextYearAPL10 As Double
        Dim dTotalNextYearMA6 As Double
        Dim dTotalNextYearMA10 As Double

        Dim dSV_Out, dSV As Double
        Dim dSV_Iinst_out, dSV_Iinst As Double
        Dim rd1, rd2 As Double
        Dim dTempFundValue As Double
        Dim EstLoanAvailable6 As Double
        Dim EstLoanAvailable10 As Double
        Dim dFE6 As Double
        Dim dFE10 As Double
        Dim dAveragePremiumPaidSAMonths As Double
        Dim dIIBRFundValue As Double
        Dim dTemp6 As Double
        Dim dTemp10 As Double
        Dim szTemp As String
        Dim EBIObj As New EBIParameters
        Dim TempTradOutput As New TraditionalOutputParameters
        Dim NSASV, dPremiunAllocationcharge, NSAFV, NSADB As Double
        Dim dNSAFV6, dNSAFV10, dNSADB6, dNSADB10 As Double
        Dim Pre8PercentAVG6 As Double
        Dim Pre8PercentAVG10 As Double
        Dim PreIntrestRate6, PreIntrestRate10, RiderAnnualPremium, PreRateAVG, RateAVG6, RateAVG10 As Double
        Dim VirtualTerm As Short
        Dim SumAssured, DeathBenefit6, DeathBenefit10, SurrenderValue6, SurrenderValue10, LoanAvailable6, LoanAvailable10 As Double
        Dim BaseAnnualPremium, AnnutyAmount6, SumOFAnnuityAmount6, AnnutyAmount10, SumOFAnnuityAmount10, tempAnnutyAmount6, tempSumOFAnnuityAmount6, tempAnnutyAmount10, tempSumOFAnnuityAmount10 As Double
        Dim dTalnerixActiveFixed, dSuperBoosterAllocationCharges, dSuperBoosterAdminCharges, NSASVWDBConstant, dSuperBooster As Double
        Dim TalnerixARSPAnnualPremium, TalnerixRetirementBenefitPremium As Double

        Dim dNSASV6 As Double
        Dim dNSASV10 As Double
        Dim dNetAnnualFundValue6 As Double
        Dim dNetAnnualFundValue10 As Double
        Dim iPremiumPaymentTerm As Integer
        Dim dAnnualPreimum As Double
        Dim dFv6ofremium As Double
        Dim dFv10ofremium As Double
        Dim dTalnerixActiveFixedRand As Double

        Dim iCountPreimumPayingTerm As Integer
        Dim AnnoualInstallmentPercent As Short
        Dim AssumedGrowthRate6 As Double
        Dim AssumedGrowthRate10 As Double
        Dim AssumedTempGrowthRate6 As Double
        Dim AssumedTempGrowthRate10 As Double

        Dim AssumedInvestmentReturn As Double
        ' Yearly rows are indexed 0 to Term - 1. The monthly grid is declared (Term, 12), so
        ' months are stored at their own numbers 1 to 12 and column 0 stays empty. With a Term of
        ' 0 the loops do nothing, and reading row Term - 1 after them raises
        ' IndexOutOfRangeException.
        Dim tradEBIOutputArray(EbiInput.Term - 1) As TraditionalOutputParameters
        Dim tempEbiOutputArray(EbiInput.Term, 12) As TraditionalOutputParameters
        ' Stores the term on the class so code outside this method can read it.
        GSIP_term = EbiInput.Term
        Dim StrtedServicROPP As Short
        Dim si As String = ""
        Dim PP As Integer = 0
        Dim I As Integer = 0
        Dim K As Integer = 0
        Dim J As Integer = 0
        Dim TotalPremCount As Double = 0
        AnnoualInstallmentPercent = 1
        Dim EndOfYear As Integer = 0
        PreIntrestRate6 = 0
        PreRateAVG = 0
        dTemp6 = 0
        dTemp10 = 0
        dFE6 = 0
        dAnnualPreimum = 0
        dFv6ofremium = 0
        dFv10ofremium = 0
        SumAssured = 0
        dSuperBooster = 0
        StrtedServicROPP = 0

        ' Columns suffixed 6 use 0.06 as the annual growth rate, and columns suffixed 10 use 0.08.
        AssumedGrowthRate6 = 0.06
        AssumedGrowthRate10 = 0.08
        ' Fixed annual amounts. The first is deducted only during year 1. The second is escalated
        ' each year and charged monthly as the admin charge.
        TalnerixARSPAnnualPremium = 1400
        TalnerixRetirementBenefitPremium = 345

        dTotalNextYearADB6 = 0
        dTotalNextYearADB10 = 0
        VirtualTerm = 0
        dTotalNextYearACC6 = 0

        Dim ICM As Double
        Dim IntRetForSingle As Double
        '------------For maturity addition----------------
        AssumedInvestmentReturn = 0.05

        ' Converts each annual rate, less 0.001, to an equivalent monthly rate: (1.059)^(1/12) - 1
        ' is about 0.004789, and (1.079)^(1/12) - 1 is about 0.006356. These monthly rates grow
        ' the fund once per month in the loop below.
        AssumedTempGrowthRate6 = (((1 + (AssumedGrowthRate6 - 0.001)) ^ (1 / 12)) - 1)
        AssumedTempGrowthRate10 = (((1 + (AssumedGrowthRate10 - 0.001)) ^ (1 / 12)) - 1)

        ' The 5% annual return becomes about 0.004074 per month. It drives the accumulated-premium
        ' death benefit, which is identical for both columns.
        AssumedInvestmentReturn = (((1 + (AssumedInvestmentReturn)) ^ (1 / 12)) - 1)

        Try
            ' Sets the number of installments per year to 1, 2 or 12. ToUpper makes the match
            ' case-insensitive. Any description not listed falls to one installment per year. A
            ' Nothing description raises NullReferenceException here.
            Select Case EbiInput.PremiumPaymentFrequencyDesc.ToUpper
                Case "ANNUAL", "YEARLY"
                    AnnoualInstallmentPercent = 1
                    iPremiumPaymentTerm = 1
                Case "HALF-YEARLY"
                    AnnoualInstallmentPercent = 2
                    iPremiumPaymentTerm = 2
                Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE"
                    AnnoualInstallmentPercent = 12
                    iPremiumPaymentTerm = 3
                Case "MONTHLY-CC", "MONTHLY-DD", "MONTHLY-ECS", "MONTHLY-PDC", "MONTHLY-DIRECT DEBIT", "MONTHLY-CREDIT CARD", "MONTHLY-DEMAND DRAFT"
                    AnnoualInstallmentPercent = 12
                    iPremiumPaymentTerm = 4
                Case Else
                    AnnoualInstallmentPercent = 1
                    iPremiumPaymentTerm = 4
            End Select

            ' Annual premium is the installment times installments per year. A monthly premium of
            ' 1,000 gives 12,000, and with a payment term of 10 the death benefit and dFv6ofremium
            ' both become 120,000.
            dAnnualPreimum = AnnoualInstallmentPercent * EbiInput.ModalPremium
            EbiInput.DeathBenefit = dAnnualPreimum * EbiInput.PremiumPaymentTerm
            dFv6ofremium = dAnnualPreimum * EbiInput.PremiumPaymentTerm

            ' Math.Round without digits rounds to a whole number, sending halves to the even
            ' neighbour. The result is the per-installment premium despite the name.
            BaseAnnualPremium = Round(EbiInput.ModalPremium)

            SumAssured = 0

            ' The outer loop runs over policy years and the inner loop over months. This order
            ' guarantees that the previous month's cell, or month 12 of the previous year, is
            ' filled before a month reads it.
            For EndOfYear = 1 To EbiInput.Term
                tradEBIOutputArray(EndOfYear - 1) = New TraditionalOutputParameters
                tradEBIOutputArray(EndOfYear - 1).Year = EndOfYear
                ' Gives the age at the start of each policy year: entry age 35 gives 35 in year 1
                ' and 44 in year 10.
                tradEBIOutputArray(EndOfYear - 1).Age = EndOfYear + EbiInput.Age - 1

                ' Years after the payment term carry no premium.
                If EndOfYear > EbiInput.PremiumPaymentTerm Then
                    tradEBIOutputArray(EndOfYear - 1).BasePremium = 0
                Else
                    tradEBIOutputArray(EndOfYear - 1).BasePremium = BaseAnnualPremium
                End If

                ' In monthly mode, a 1,000 installment shows as 12,000 in the year's row.
                tradEBIOutputArray(EndOfYear - 1).AnnualPremium = tradEBIOutputArray(EndOfYear - 1).BasePremium * AnnoualInstallmentPercent
                tradEBIOutputArray(EndOfYear - 1).DeathBenefit = EbiInput.DeathBenefit

                For mnth As Integer = 1 To 12

                    tempEbiOutputArray(EndOfYear - 1, mnth) = New TraditionalOutputParameters

                    tempEbiOutputArray(EndOfYear - 1, mnth).DeathBenefit = dFv6ofremium
                    ' GetAnnualPremium decides the premium for this particular month. A zero
                    ' result means no installment falls due, and both the count and the total
                    ' below depend on that.
                    tempEbiOutputArray(EndOfYear - 1, mnth).BasePremium = GetAnnualPremium(EbiInput.PremiumPaymentFrequencyDesc, EndOfYear, mnth, EbiInput.PremiumPaymentTerm, BaseAnnualPremium)


                    If tempEbiOutputArray(EndOfYear - 1, mnth).BasePremium > 0 Then
                        ' Counts months with a positive premium across all years. This count is
                        ' later divided by installments per year and by the payment term to give
                        ' the fraction of premiums paid.
                        dTotalNextYearACC6 = dTotalNextYearACC6 + 1
                    End If

                    ' Keeps a running total of every premium paid, which the surrender calculation
                    ' below reads.
                    TotalPremCount = TotalPremCount + tempEbiOutputArray(EndOfYear - 1, mnth).BasePremium

                    ' EBIObj supplies the allocation charge for this month's premium and policy
                    ' year. No charge is taken once premiums stop.
                    If EndOfYear <= EbiInput.PremiumPaymentTerm Then
                        dPremiunAllocationcharge = EBIObj.GetPremiumAllocationCharges_GSIP(tempEbiOutputArray(EndOfYear - 1, mnth).BasePremium, EndOfYear, "GSIP_PremiumAllocationCharges")
                    Else
                        dPremiunAllocationcharge = 0
                    End If

                    ' SumAssured is 0 at this point, so dSV evaluates to 0 and leaves the fund
                    ' unchanged.
                    If EndOfYear = 1 And mnth = 1 Then
                        dSV = dAnnualPreimum * SumAssured
                    Else
                        dSV = 0
                    End If

                    If EndOfYear = 1 And mnth = 1 Then
                        ' Captures the first-year annual premium once; surrender values later
                        ' exclude it from premiums paid.
                        ICM = dAnnualPreimum
                    End If

                    ' The 1,400 year-1 amount follows the installment pattern. Annual mode takes
                    ' 1,400 in month 1, half-yearly takes 700 in months 1 and 7, and monthly takes
                    ' 1,400 / 12 (about 116.67) every month. From year 2 onward it is zero.
                    If EndOfYear = 1 And mnth = 1 And AnnoualInstallmentPercent = 1 Then
                        dTalnerixActiveFixedRand = TalnerixARSPAnnualPremium
                    ElseIf (EndOfYear = 1 And AnnoualInstallmentPercent = 2 And (mnth = 1 Or mnth = 7)) Then
                        dTalnerixActiveFixedRand = TalnerixARSPAnnualPremium / 2
                    ElseIf EndOfYear = 1 And AnnoualInstallmentPercent = 12 Then
                        dTalnerixActiveFixedRand = TalnerixARSPAnnualPremium / 12
                    Else
                        dTalnerixActiveFixedRand = 0
                    End If

                    'calculation for Admin Charges
                    RiderAnnualPremium = 0
                    dSuperBoosterAdminCharges = 0
                    ' The yearly amount grows 5.5% a year and is split over 12 months. Year 1
                    ' gives 345 / 12 = 28.75. Year 2 gives 345 x 1.055 = 363.975, which is rounded
                    ' to cents and divided by 12 to give about 30.33.
                    RiderAnnualPremium = Round(TalnerixRetirementBenefitPremium * (1.055 ^ (EndOfYear - 1)), 2) / 12
                    dSuperBoosterAdminCharges = Round(RiderAnnualPremium, 2)
                    ' Rounds the monthly charge up to the next cent whenever rounding dropped a
                    ' fraction. The year-2 value of about 30.331 rounds to 30.33 and becomes
                    ' 30.34, while 28.75 stays unchanged.
                    If RiderAnnualPremium - dSuperBoosterAdminCharges > 0 Then
                        dSuperBoosterAdminCharges = dSuperBoosterAdminCharges + 0.01
                    End If

                    ' The very first month starts the fund from nothing: the premium less the
                    ' allocation charge, dSV, the year-1 amount and the admin charge. This net
                    ' value is negative when the premium is smaller than the charges.
                    If EndOfYear = 1 And mnth = 1 Then
                        tempEbiOutputArray(EndOfYear - 1, mnth).EstFundValue6 = tempEbiOutputArray(EndOfYear - 1, mnth).BasePremium _
                                                                              - dPremiunAllocationcharge _
                                                                              - dSV _
                                                                              - dTalnerixActiveFixedRand _
                                                                              - dSuperBoosterAdminCharges
                        tempEbiOutputArray(EndOfYear - 1, mnth).EstFundValue10 = tempEbiOutputArray(EndOfYear - 1, mnth).BasePremium _
                                                                              - dPremiunAllocationcharge _
                                                                              - dSV _
                                                                              - dTalnerixActiveFixedRand _
                                                                              - dSuperBoosterAdminCharges
                    Else
                        ' In month 1 of a later year, the carried balance comes from month 12 of
                        ' the previous year, since the grid has no month 0.
                        If (mnth = 1) Then
                            'For Every first month of the each policy year
                            tempEbiOutputArray(EndOfYear - 1, mnth).EstFundValue6 = tempEbiOutputArray(EndOfYear - 1, mnth).BasePremium _
                                                                              - dPremiunAllocationcharge _
                                                                              - dSV _
                                                                              - dTalnerixActiveFixedRand _
                                                                              - dSuperBoosterAdminCharges _
                                                                              + tempEbiOutputArray(EndOfYear - 2, 12).EstFundValue6
                            tempEbiOutputArray(EndOfYear - 1, mnth).EstFundValue10 = tempEbiOutputArray(EndOfYear - 1, mnth).BasePremium _
                                                                              - dPremiunAllocationcharge _
                                                                              - dSV _
                                                                              - dTalnerixActiveFixedRand _
                                                                              - dSuperBoosterAdminCharges _
                                                                              + tempEbiOutputArray(EndOfYear - 2, 12).EstFundValue10

                        Else
                            ' Every other month carries forward the previous month of the same
                            ' year.
                            tempEbiOutputArray(EndOfYear - 1, mnth).EstFundValue6 = tempEbiOutputArray(EndOfYear - 1, mnth).BasePremium _
                                                                              - dPremiunAllocationcharge _
                                                                              - dSV _
                                                                              - dTalnerixActiveFixedRand _
                                                                              - dSuperBoosterAdminCharges _
                                                                              + tempEbiOutputArray(EndOfYear - 1, mnth - 1).EstFundValue6

                            tempEbiOutputArray(EndOfYear - 1, mnth).EstFundValue10 = tempEbiOutputArray(EndOfYear - 1, mnth).BasePremium _
                                                                              - dPremiunAllocationcharge _
                                                                              - dSV _
                                                                              - dTalnerixActiveFixedRand _
                                                                              - dSuperBoosterAdminCharges _
                                                                              + tempEbiOutputArray(EndOfYear - 1, mnth - 1).EstFundValue10
                        End If
                    End If

                    ' Growth is applied after this month's premium and deductions, so each net
                    ' contribution earns one month at the column's rate. For example, 10,000 in
                    ' the 6 column becomes about 10,047.89.
                    tempEbiOutputArray(EndOfYear - 1, mnth).EstFundValue6 = tempEbiOutputArray(EndOfYear - 1, mnth).EstFundValue6 * (1 + AssumedTempGrowthRate6)
                    tempEbiOutputArray(EndOfYear - 1, mnth).EstFundValue10 = tempEbiOutputArray(EndOfYear - 1, mnth).EstFundValue10 * (1 + AssumedTempGrowthRate10)

                    ' The year check is always true inside the loop, so additions are credited
                    ' only in month 12. Each addition is half the growth rate times the death
                    ' benefit, which is 3% at 0.06 and 4% at 0.08. With a 120,000 death benefit
                    ' that comes to 3,600 and 4,800 a year.
                    If EndOfYear <= EbiInput.Term And mnth = 12 Then
                        tempEbiOutputArray(EndOfYear - 1, mnth).EstRegularAdditions6 = EbiInput.DeathBenefit * AssumedGrowthRate6 / 2
                        tempEbiOutputArray(EndOfYear - 1, mnth).EstRegularAdditions10 = EbiInput.DeathBenefit * AssumedGrowthRate10 / 2
                    Else
                        tempEbiOutputArray(EndOfYear - 1, mnth).EstRegularAdditions6 = 0
                        tempEbiOutputArray(EndOfYear - 1, mnth).EstRegularAdditions10 = 0
                    End If
                    ' These totals span all years so far, not just the current one. The maturity
                    ' addition and the paid-up value below read them.
                    dTotalNextYearADB6 = dTotalNextYearADB6 + tempEbiOutputArray(EndOfYear - 1, mnth).EstRegularAdditions6
                    dTotalNextYearADB10 = dTotalNextYearADB10 + tempEbiOutputArray(EndOfYear - 1, mnth).EstRegularAdditions10

                    ' In the last month of the term, the maturity addition is whatever fund value
                    ' exceeds the death benefit plus all additions, so the three together equal
                    ' the fund value. A fund of 200,000 with a 120,000 death benefit and 54,000 of
                    ' additions gives 26,000; the result is negative if the fund falls short.
                    If EndOfYear = EbiInput.Term And mnth = 12 Then

                        tempEbiOutputArray(EndOfYear - 1, mnth).EstMaturityAddition6 = tempEbiOutputArray(EndOfYear - 1, mnth).EstFundValue6 - EbiInput.DeathBenefit - dTotalNextYearADB6
                        tempEbiOutputArray(EndOfYear - 1, mnth).EstMaturityAddition10 = tempEbiOutputArray(EndOfYear - 1, mnth).EstFundValue10 - EbiInput.DeathBenefit - dTotalNextYearADB10
                    Else
                        tempEbiOutputArray(EndOfYear - 1, mnth).EstMaturityAddition6 = 0
                        tempEbiOutputArray(EndOfYear - 1, mnth).EstMaturityAddition10 = 0
                    End If

                    dFE6 = 0
                    dFE10 = 0
                    ' dFE holds the maturity total, which equals the fund value because of how the
                    ' maturity addition is defined.
                    If EndOfYear = EbiInput.Term And mnth = 12 Then
                        dFE6 = EbiInput.DeathBenefit + dTotalNextYearADB6 + tempEbiOutputArray(EndOfYear - 1, mnth).EstMaturityAddition6
                        dFE10 = EbiInput.DeathBenefit + dTotalNextYearADB10 + tempEbiOutputArray(EndOfYear - 1, mnth).EstMaturityAddition10
                    End If

                    dNSASV6 = 0
                    dNSASV10 = 0
                    ' From the end of year 3 onward, this value is 35% of premiums paid excluding
                    ' the first year's. Paying 12,000 a year for 5 years gives (60,000 - 12,000) x
                    ' 0.35 = 16,800. Before that point it stays 0.
                    If EndOfYear = 3 And mnth = 12 Then
                        dNSASV6 = (TotalPremCount - ICM) * (35 / 100)
                        dNSASV10 = (TotalPremCount - ICM) * (35 / 100)
                    ElseIf EndOfYear > 3 Then
                        dNSASV6 = (TotalPremCount - ICM) * (35 / 100)
                        dNSASV10 = (TotalPremCount - ICM) * (35 / 100)
                    End If


                    dNSAFV6 = 0
                    dNSAFV10 = 0
                    ' Paid-up value is the death benefit plus additions so far, scaled by the
                    ' fraction of installments paid. A monthly payer with a payment term of 10,
                    ' after 36 installments, gets 36 / 12 / 10 = 0.3. When the term is 3, the
                    ' first branch wins at year 3 month 12, so the maturity zero is not reached.
                    If EndOfYear = 3 And mnth = 12 Then
                        dNSAFV6 = (EbiInput.DeathBenefit + dTotalNextYearADB6) * (dTotalNextYearACC6 / AnnoualInstallmentPercent / EbiInput.PremiumPaymentTerm)
                        dNSAFV10 = (EbiInput.DeathBenefit + dTotalNextYearADB10) * (dTotalNextYearACC6 / AnnoualInstallmentPercent / EbiInput.PremiumPaymentTerm)
                    ElseIf EndOfYear = EbiInput.Term And mnth = 12 Then
                        dNSAFV6 = 0
                        dNSAFV10 = 0
                    ElseIf EndOfYear > 3 Then
                        dNSAFV6 = (EbiInput.DeathBenefit + dTotalNextYearADB6) * (dTotalNextYearACC6 / AnnoualInstallmentPercent / EbiInput.PremiumPaymentTerm)
                        dNSAFV10 = (EbiInput.DeathBenefit + dTotalNextYearADB10) * (dTotalNextYearACC6 / AnnoualInstallmentPercent / EbiInput.PremiumPaymentTerm)
                    End If

                    ' Discounts the paid-up value at the growth rate plus 0.02 over the remaining
                    ' years. Month 12 counts the years left after this one, while other months
                    ' also count the current year. At 0.06 with a 15-year term, year 5 month 12
                    ' uses a divisor of 1.08^10 (about 2.159), giving a factor of about 0.463.
                    dNSADB6 = dNSAFV6 * (1 / (((1 + AssumedGrowthRate6) + 0.02) ^ IIf(mnth = 12, EbiInput.Term - EndOfYear, EbiInput.Term + 1 - EndOfYear)))
                    dNSADB10 = dNSAFV10 * (1 / (((1 + AssumedGrowthRate10) + 0.02) ^ IIf(mnth = 12, EbiInput.Term - EndOfYear, EbiInput.Term + 1 - EndOfYear)))


                    ' At maturity the surrender value is shown as 0. Otherwise it is the larger of
                    ' the two values, and before year 3 month 12 both are 0, so it is 0.
                    If EndOfYear = EbiInput.Term And mnth = 12 Then
                        tempEbiOutputArray(EndOfYear - 1, mnth).EstSurrenderValue6 = 0
                        tempEbiOutputArray(EndOfYear - 1, mnth).EstSurrenderValue10 = 0
                    Else
                        tempEbiOutputArray(EndOfYear - 1, mnth).EstSurrenderValue6 = Math.Max(dNSASV6, dNSADB6)
                        tempEbiOutputArray(EndOfYear - 1, mnth).EstSurrenderValue10 = Math.Max(dNSASV10, dNSADB10)
                    End If

                    ' Loan available is 80% of the surrender value, so 16,800 gives 13,440.
                    tempEbiOutputArray(EndOfYear - 1, mnth).EstLoanAvailable6 = tempEbiOutputArray(EndOfYear - 1, mnth).EstSurrenderValue6 * (80 / 100)
                    tempEbiOutputArray(EndOfYear - 1, mnth).EstLoanAvailable10 = tempEbiOutputArray(EndOfYear - 1, mnth).EstSurrenderValue10 * (80 / 100)

                    If EndOfYear = 1 And mnth = 1 Then
                        ' Accumulates premiums at the monthly 5% rate. Each month adds its premium
                        ' to the previous balance and grows the sum by one month, and month 1
                        ' carries the balance from month 12 of the prior year.
                        tempEbiOutputArray(EndOfYear - 1, mnth).DeathBenefityear1 = tempEbiOutputArray(EndOfYear - 1, mnth).BasePremium * (1 + AssumedInvestmentReturn)
                        tempEbiOutputArray(EndOfYear - 1, mnth).DeathBenefityear2 = tempEbiOutputArray(EndOfYear - 1, mnth).BasePremium * (1 + AssumedInvestmentReturn)
                    Else
                        If (mnth = 1) Then
                            tempEbiOutputArray(EndOfYear - 1, mnth).DeathBenefityear1 = (tempEbiOutputArray(EndOfYear - 2, 12).DeathBenefityear1 + tempEbiOutputArray(EndOfYear - 1, mnth).BasePremium) * (1 + AssumedInvestmentReturn)
                            tempEbiOutputArray(EndOfYear - 1, mnth).DeathBenefityear2 = (tempEbiOutputArray(EndOfYear - 2, 12).DeathBenefityear2 + tempEbiOutputArray(EndOfYear - 1, mnth).BasePremium) * (1 + AssumedInvestmentReturn)
                        Else
                            tempEbiOutputArray(EndOfYear - 1, mnth).DeathBenefityear1 = (tempEbiOutputArray(EndOfYear - 1, mnth - 1).DeathBenefityear1 + tempEbiOutputArray(EndOfYear - 1, mnth).BasePremium) * (1 + AssumedInvestmentReturn)
                            tempEbiOutputArray(EndOfYear - 1, mnth).DeathBenefityear2 = (tempEbiOutputArray(EndOfYear - 1, mnth - 1).DeathBenefityear2 + tempEbiOutputArray(EndOfYear - 1, mnth).BasePremium) * (1 + AssumedInvestmentReturn)
                        End If

                    End If
                    If EndOfYear = 1 And mnth = 1 Then
                        ' Death benefit is the larger of accumulated premiums and ten times the
                        ' annual premium, so 12,000 a year sets a floor of 120,000. All three
                        ' branches compute the same formula.
                        tempEbiOutputArray(EndOfYear - 1, mnth).DeathBenefit6 = Math.Max(tempEbiOutputArray(EndOfYear - 1, mnth).DeathBenefityear1, 10 * dAnnualPreimum)
                        tempEbiOutputArray(EndOfYear - 1, mnth).DeathBenefit10 = Math.Max(tempEbiOutputArray(EndOfYear - 1, mnth).DeathBenefityear2, 10 * dAnnualPreimum)

                    ElseIf (mnth = 1) Then
                        tempEbiOutputArray(EndOfYear - 1, mnth).DeathBenefit6 = Math.Max(tempEbiOutputArray(EndOfYear - 1, mnth).DeathBenefityear1, 10 * dAnnualPreimum)
                        tempEbiOutputArray(EndOfYear - 1, mnth).DeathBenefit10 = Math.Max(tempEbiOutputArray(EndOfYear - 1, mnth).DeathBenefityear2, 10 * dAnnualPreimum)
                    Else
                        tempEbiOutputArray(EndOfYear - 1, mnth).DeathBenefit6 = Math.Max(tempEbiOutputArray(EndOfYear - 1, mnth).DeathBenefityear1, 10 * dAnnualPreimum)
                        tempEbiOutputArray(EndOfYear - 1, mnth).DeathBenefit10 = Math.Max(tempEbiOutputArray(EndOfYear - 1, mnth).DeathBenefityear2, 10 * dAnnualPreimum)
                    End If
                    '--Yearly data----
                    tradEBIOutputArray(EndOfYear - 1).EstRegularAdditions6 = tradEBIOutputArray(EndOfYear - 1).EstRegularAdditions6 + tempEbiOutputArray(EndOfYear - 1, mnth).EstRegularAdditions6
                    ' Additions and maturity additions are summed over the 12 months. Death
                    ' benefit, surrender and loan are overwritten each month, so the yearly row
                    ' keeps the month-12 value. Because additions appear only in month 12, their
                    ' sum equals that month's amount.
                    tradEBIOutputArray(EndOfYear - 1).EstMaturityAddition6 = tradEBIOutputArray(EndOfYear - 1).EstMaturityAddition6 + tempEbiOutputArray(EndOfYear - 1, mnth).EstMaturityAddition6
                    tradEBIOutputArray(EndOfYear - 1).DeathBenefit6 = tempEbiOutputArray(EndOfYear - 1, mnth).DeathBenefit6
                    tradEBIOutputArray(EndOfYear - 1).EstSurrenderValue6 = tempEbiOutputArray(EndOfYear - 1, mnth).EstSurrenderValue6
                    tradEBIOutputArray(EndOfYear - 1).EstLoanAvailable6 = tempEbiOutputArray(EndOfYear - 1, mnth).EstLoanAvailable6

                    tradEBIOutputArray(EndOfYear - 1).EstRegularAdditions10 = tradEBIOutputArray(EndOfYear - 1).EstRegularAdditions10 + tempEbiOutputArray(EndOfYear - 1, mnth).EstRegularAdditions10
                    tradEBIOutputArray(EndOfYear - 1).EstMaturityAddition10 = tradEBIOutputArray(EndOfYear - 1).EstMaturityAddition10 + tempEbiOutputArray(EndOfYear - 1, mnth).EstMaturityAddition10
                    tradEBIOutputArray(EndOfYear - 1).DeathBenefit10 = tempEbiOutputArray(EndOfYear - 1, mnth).DeathBenefit10
                    tradEBIOutputArray(EndOfYear - 1).EstSurrenderValue10 = tempEbiOutputArray(EndOfYear - 1, mnth).EstSurrenderValue10
                    tradEBIOutputArray(EndOfYear - 1).EstLoanAvailable10 = tempEbiOutputArray(EndOfYear - 1, mnth).EstLoanAvailable10
                Next
            Next

            ' TempTradOutput holds totals for the whole policy rather than for one year.
            TempTradOutput.Age = EbiInput.Age
            TempTradOutput.BasePremium = EbiInput.ModalPremium
            TempTradOutput.AnnualPremium = dAnnualPreimum
            TempTradOutput.DeathBenefit = EbiInput.DeathBenefit

            ' Tax is the sum of two class fields, passed through ExcelRound and then rounded to a
            ' whole number via Decimal.
            TempTradOutput.ServiceTax = CDbl(Math.Round(CDec(ExcelRound(Me.dServiceTax + Me.dEduCess))))

            ' Reuses AnnoualInstallmentPercent as the multiplier for TotalPremium. Its values
            ' differ from the first decode, which is why this switch must stay after the monthly
            ' loop. Unlisted descriptions give 2.
            Select Case EbiInput.PremiumPaymentFrequencyDesc.ToUpper
                Case "ANNUAL", "YEARLY"
                    AnnoualInstallmentPercent = 1
                Case "HALF-YEARLY"
                    AnnoualInstallmentPercent = 1
                Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE", "MONTHLY-CC", "MONTHLY-PDC", "MONTHLY-DEMAND DRAFT"
                    AnnoualInstallmentPercent = 4
                Case "MONTHLY-DD"
                    AnnoualInstallmentPercent = 4
                Case "MONTHLY-ECS"
                    AnnoualInstallmentPercent = 2
                Case Else
                    AnnoualInstallmentPercent = 2
            End Select
            ' Premium plus tax and cess goes through ExcelRound before the multiplication. In a
            ' monthly cash mode, 1,000 plus 30 of tax and no cess gives 1,030 x 4 = 4,120.
            TempTradOutput.TotalPremium = CDbl(Math.Round(CDec(ExcelRound(EbiInput.ModalPremium + Me.dServiceTax + Me.dEduCess) * AnnoualInstallmentPercent)))

            ' These totals come from the unrounded monthly sums, and the last year's row is read
            ' before the rounding loop below, so the purchase prices use unrounded figures.
            TempTradOutput.EstRegularAdditions6 = dTotalNextYearADB6
            TempTradOutput.EstRegularAdditions10 = dTotalNextYearADB10
            TempTradOutput.EstMaturityAddition6 = tradEBIOutputArray(EbiInput.Term - 1).EstMaturityAddition6
            TempTradOutput.EstMaturityAddition10 = tradEBIOutputArray(EbiInput.Term - 1).EstMaturityAddition10
            TempTradOutput.DeathBenefit6 = tradEBIOutputArray(EbiInput.Term - 1).DeathBenefit6
            TempTradOutput.DeathBenefit10 = tradEBIOutputArray(EbiInput.Term - 1).DeathBenefit10

            ' RoundGSIP rounds each yearly row in place. The XML and the summary totals below read
            ' the rounded rows.
            For Each obj As TraditionalOutputParameters In tradEBIOutputArray
                obj.RoundGSIP()
            Next

        Catch ex As Exception

            ' Any failure in the projection is rethrown, so nothing is stored and nothing is
            ' appended to the XML builders.
            Throw ex
        End Try

        ' Shares the yearly rows with the class.
        EbiOutputGSIP = tradEBIOutputArray
        PurchasePrice6 = 0
        PurchasePrice10 = 0
        Annualincome6 = 0
        AnnualIncome10 = 0

        ' Purchase price is the class field dDeathBenefit_GSIP plus all additions plus the
        ' maturity addition, rounded to a whole number: 120,000 + 54,000 + 26,000 gives 200,000.
        PurchasePrice6 = Math.Round(dDeathBenefit_GSIP + TempTradOutput.EstRegularAdditions6 + TempTradOutput.EstMaturityAddition6)
        PurchasePrice10 = Math.Round(dDeathBenefit_GSIP + TempTradOutput.EstRegularAdditions10 + TempTradOutput.EstMaturityAddition10)

        ' Calculation_Annuaty converts each purchase price, together with the term, into an annual
        ' income.
        Annualincome6 = Calculation_Annuaty(PurchasePrice6, EbiInput.Term)
        AnnualIncome10 = Calculation_Annuaty(PurchasePrice10, EbiInput.Term)


        ' Only EBIResponse is emptied here. Illustration1, AnnutyGSIP and PremiumSummery are
        ' appended to without clearing, so a reused instance keeps earlier content unless the
        ' caller clears them.
        EBIResponse.Remove(0, EBIResponse.Length)
        EBIResponse.Append("<EBIResponse>")

        ' SecurityElement.Escape replaces <, >, &, quotes and apostrophes with entities, so
        ' free-text fields cannot break the XML.
        EBIResponse.Append("<FirstName>" & SecurityElement.Escape(CStr(EbiInput.FirstName)) & "</FirstName>")
        EBIResponse.Append("<LastName>" & SecurityElement.Escape(CStr(EbiInput.LastName)) & "</LastName>")

        EBIResponse.Append("<DateOfBirth>" & SecurityElement.Escape(CStr(DateOfBirth)) & "</DateOfBirth>")

        EBIResponse.Append("<Gender>" & SecurityElement.Escape(CStr(EbiInput.Gender)) & "</Gender>")

        EBIResponse.Append("<MaritalStatus>" & SecurityElement.Escape(CStr(MaritalStatus)) & "</MaritalStatus>")

        ' These fixed values are written for every illustration.
        EBIResponse.Append("<Staff>False</Staff>")
        EBIResponse.Append("<AgeProof>0</AgeProof>")
        '---------Code for Illustration1 ----------

        For EndOfYear = 1 To EbiInput.Term

            'ROP Start 

            dTotalNextYearAFV10 += tradEBIOutputArray(EndOfYear - 1).EstRegularAdditions6
            ' Sums each rounded yearly column over the whole term for the premium summary. The
            ' summary block decides which tag each total is written under.
            dTotalNextYearAFV6 += tradEBIOutputArray(EndOfYear - 1).EstRegularAdditions10
            dTotalNextYearMA10 += tradEBIOutputArray(EndOfYear - 1).EstMaturityAddition6
            dTotalNextYearMA6 += tradEBIOutputArray(EndOfYear - 1).EstMaturityAddition10

            dTotalNextYearADB10 += tradEBIOutputArray(EndOfYear - 1).DeathBenefit6
            dTotalNextYearADB6 += tradEBIOutputArray(EndOfYear - 1).DeathBenefit10
            dTotalNextYearASV10 += tradEBIOutputArray(EndOfYear - 1).EstSurrenderValue6
            dTotalNextYearASV6 += tradEBIOutputArray(EndOfYear - 1).EstSurrenderValue10
            dTotalNextYearAPL10 += tradEBIOutputArray(EndOfYear - 1).EstLoanAvailable6
            dTotalNextYearAPL6 += tradEBIOutputArray(EndOfYear - 1).EstLoanAvailable10
            'ROP End
        Next

        ' Writes one InvestmentReturn1 element per year, in year order. Numbers are concatenated
        ' with the current culture's formatting, so decimal separators follow the thread's locale.
        Illustration1.Append("<Illustration1>")
        For EndOfYear = 1 To EbiInput.Term
            Illustration1.Append("<InvestmentReturn1>")
            Illustration1.Append("<PolicyYear>" & tradEBIOutputArray(EndOfYear - 1).Year & "</PolicyYear>")
            Illustration1.Append("<Age>" & tradEBIOutputArray(EndOfYear - 1).Age & "</Age>")
            Illustration1.Append("<AnnualPremium>" & tradEBIOutputArray(EndOfYear - 1).AnnualPremium & "</AnnualPremium>")
            Illustration1.Append("<EstimatedRegularAdditions6>" & tradEBIOutputArray(EndOfYear - 1).EstRegularAdditions6 & "</EstimatedRegularAdditions6>")
            Illustration1.Append("<EstimatedRegularAdditions10>" & tradEBIOutputArray(EndOfYear - 1).EstRegularAdditions10 & "</EstimatedRegularAdditions10>")
            Illustration1.Append("<EstimatedMaturityAddition6>" & tradEBIOutputArray(EndOfYear - 1).EstMaturityAddition6 & "</EstimatedMaturityAddition6>")
            Illustration1.Append("<EstimatedMaturityAddition10>" & tradEBIOutputArray(EndOfYear - 1).EstMaturityAddition10 & "</EstimatedMaturityAddition10>")
            Illustration1.Append("<GuarantedDeathBenefit6>" & tradEBIOutputArray(EndOfYear - 1).DeathBenefit6 & "</GuarantedDeathBenefit6>")
            Illustration1.Append("<GuarantedDeathBenefit10>" & tradEBIOutputArray(EndOfYear - 1).DeathBenefit10 & "</GuarantedDeathBenefit10>")
            Illustration1.Append("<EstimatedSurrendervalue6>" & tradEBIOutputArray(EndOfYear - 1).EstSurrenderValue6 & "</EstimatedSurrendervalue6>")
            Illustration1.Append("<EstimatedSurrendervalue10>" & tradEBIOutputArray(EndOfYear - 1).EstSurrenderValue10 & "</EstimatedSurrendervalue10>")
            Illustration1.Append("<EstimatedLoanAvailable6>" & tradEBIOutputArray(EndOfYear - 1).EstLoanAvailable6 & "</EstimatedLoanAvailable6>")
            Illustration1.Append("<EstimatedLoanAvailable10>" & tradEBIOutputArray(EndOfYear - 1).EstLoanAvailable10 & "</EstimatedLoanAvailable10>")
            Illustration1.Append("</InvestmentReturn1>")
        Next
        Illustration1.Append("</Illustration1>")

        ' A spouse age above 60 is replaced by the insured's Age minus 5, so a spouse of 65 with
        ' Age 55 gives 50. Convert.ToInt64 raises FormatException on empty or non-numeric text.
        If Convert.ToInt64(txtPODSpouseAge.Text) > 60 Then
            intSpouseAge = Age - 5
        Else
            intSpouseAge = Convert.ToInt64(txtPODSpouseAge.Text)
        End If

        AnnutyGSIP.Append("<AnnuityGSIP>")
        ' Ages are projected to the end of the term: Age 40 with a 20-year term gives 60.
        AnnutyGSIP.Append("<Age>" & Age + EbiInput.Term & "</Age>")
        AnnutyGSIP.Append("<SpouseAge>" & intSpouseAge + EbiInput.Term & "</SpouseAge>")
        AnnutyGSIP.Append("<ModeOfPayment>" & SecurityElement.Escape(CStr(EbiInput.PremiumPaymentFrequencyDesc)) & "</ModeOfPayment>")
        ' The annuity option text is fixed, and the 10 block is written before the 6 block.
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

        '--------------------------Premium Summary----------
        Dim SerTaxTrad, EduCessTrad As Double
        Dim StartAge, StartTrm As Short
        Dim ServTaxTrad, EduCess As Double

        ' Tax and cess are computed on the annual premium and rounded to whole numbers.
        ServTaxTrad = Math.Round(GetServiceTax_Trad(dAnnualPreimum))
        EduCessTrad = Math.Round(GetEducationCess_Trad(dAnnualPreimum))

        PremiumSummery.Append("<PremiumSummary1>")
        PremiumSummery.Append("<ProductType>TRADITIONAL</ProductType>")
        PremiumSummery.Append("<ProductName>Guaranteed SIP</ProductName>")
        PremiumSummery.Append("<StoryCode>AA</StoryCode>")
        PremiumSummery.Append("<StoryName>OBTERO Talnerix Retirement Benefit Solution</StoryName>")
        PremiumSummery.Append("<ProductCode>E05</ProductCode>")
        ' Mode is written as Yearly whatever frequency was chosen.
        PremiumSummery.Append("<ModeOfPayment>Yearly</ModeOfPayment>")
        PremiumSummery.Append("<AnnualPremium>" & dAnnualPreimum & "</AnnualPremium>")
        PremiumSummery.Append("<Term>" & EbiInput.Term & "</Term>")
        ' Uses the class field dDeathBenefit_GSIP, not the EbiInput.DeathBenefit computed above.
        PremiumSummery.Append("<DeathBenefit>" & dDeathBenefit_GSIP & "</DeathBenefit>")
        PremiumSummery.Append("<BasePremium>" & EbiInput.ModalPremium & "</BasePremium>")
        ' The four premium-with-tax tags all carry the same amount: an annual premium of 12,000
        ' with 450 of tax and no cess gives 12,450 in each. The ServiceTax tag holds tax plus
        ' cess, and EduCess holds the cess alone.
        PremiumSummery.Append("<PremiumInstallment>" & (dAnnualPreimum + ServTaxTrad + EduCessTrad) & "</PremiumInstallment>")
        PremiumSummery.Append("<ServiceTax>" & (ServTaxTrad + EduCessTrad) & "</ServiceTax>")
        PremiumSummery.Append("<EduCess>" & (EduCessTrad) & "</EduCess>")
        PremiumSummery.Append("<PremiumInstallmentWithTax>" & (dAnnualPreimum + ServTaxTrad + EduCessTrad) & "</PremiumInstallmentWithTax>")
        PremiumSummery.Append("<AnnualPremiumWithTax>" & (dAnnualPreimum + ServTaxTrad + EduCessTrad) & "</AnnualPremiumWithTax>")
        PremiumSummery.Append("<TotalFirstPremium>" & (dAnnualPreimum + ServTaxTrad + EduCessTrad) & "</TotalFirstPremium>")

        PremiumSummery.Append("<Age>" & Age & "</Age>")
        PremiumSummery.Append("<PremiumPaymentTerm>" & EbiInput.PremiumPaymentTerm & "</PremiumPaymentTerm>")
        PremiumSummery.Append("<ComboPlan>")
        PremiumSummery.Append("<Name>Check</Name>")
        PremiumSummery.Append("<ComboGender>" & SecurityElement.Escape(CStr(EbiInput.Gender)) & "</ComboGender>")
        PremiumSummery.Append("</ComboPlan>")
        ' These tags are filled from the totals built in the loop that summed the rounded yearly
        ' rows.
        PremiumSummery.Append("<EstimatedRegularAdditions6>" & dTotalNextYearAFV10 & "</EstimatedRegularAdditions6>")
        PremiumSummery.Append("<EstimatedRegularAdditions10>" & dTotalNextYearAFV6 & "</EstimatedRegularAdditions10>")
        PremiumSummery.Append("<EstimatedMaturityAddition6>" & dTotalNextYearMA10 & "</EstimatedMaturityAddition6>")
        PremiumSummery.Append("<EstimatedMaturityAddition10>" & dTotalNextYearMA6 & "</EstimatedMaturityAddition10>")
        PremiumSummery.Append("<EstimatedMaturityBenefit6>" & dTotalNextYearAPL10 & "</EstimatedMaturityBenefit6>")
        PremiumSummery.Append("<EstimatedMaturityBenefit10>" & dTotalNextYearAPL6 & "</EstimatedMaturityBenefit10>")

        ' The rounded purchase prices are reported as the benefit at maturity.
        PremiumSummery.Append("<EstimatedBenefitAtMaturity6>" & PurchasePrice6 & "</EstimatedBenefitAtMaturity6>")
        PremiumSummery.Append("<EstimatedBenefitAtMaturity10>" & PurchasePrice10 & "</EstimatedBenefitAtMaturity10>")
        PremiumSummery.Append("</PremiumSummary1>")

    End Sub

#End Region

#End Region
End Class
