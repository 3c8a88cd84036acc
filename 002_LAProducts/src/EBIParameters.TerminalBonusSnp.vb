' Projects a single policy month by month over its premium-paying term and returns the per-policy
' terminal bonus left at the end. There are two variants that share one algorithm; they differ
' only in growth, inflation, reserve-escalation and later bonus rates, and in the suffix of the
' lookup tables they read. Each month's record takes its opening fund, policies in force,
' inflation index and vested bonus from the month before. Months must therefore be computed
' strictly in order, and the first month of each year reads month 12 of the previous year.
' Mortality, commission, cost-of-bonus, reserve and expense factors come from named tables through
' getValueForDArray on a fresh EBIParameters instance. After month 12 of the last year, a closing
' step takes a reserve, tax and a shareholder share out of the surplus over sum assured plus
' bonuses, then recomputes that month's closing fund.
Imports System.Math

Partial Public Class EBIParameters

     ''' <summary>
     ''' Returns the final-year TerminalBonus for one policy, using the higher-growth parameter set
     ''' and the tables whose names end in 8. GenderID 0 selects the Male tables and the +1 age
     ''' shift; any other value selects the Female ones. Frequency is the number of premiums per
     ''' year, spaced 12 / Frequency months apart. PremiumPaymentTerm sets both the projection
     ''' length and the cost-of-bonus column. A term of 0 leaves the year loop unrun, so the final
     ''' arRec(i - 2) read throws IndexOutOfRangeException.
     ''' </summary>
     Public Shared Function SNP_GetTerminalBonus8(ByVal PremiumPaymentTerm As Integer, ByVal Age1 As Integer, ByVal GenderID As Integer, ByVal Frequency As Integer, ByVal BasePremium As Double, ByVal SumAssured As Double) As Double

        Dim TotalPremPayIncome, ExpenseEscRate As Double
        Dim CommissionRate, TaxRate As Double
        Dim Term As Double
        Dim Endowment As Double
        ' Index for the cost-of-bonus tables. After the month loop it still holds the month-12
        ' value, Age + 1, which the reserve and expense lookups reuse.
        Dim NewCountCoB As Integer
        Dim MonthNo As Integer
        Dim planStage2 As Double
        Dim PolicyCount As Integer
        Dim InvAmtPer As Double
        Dim AV As Double
        Dim i As Integer
        Dim InflationRatePA As Double
        Dim RenewalExpPA As Double
        Dim InitialFixedExp As Double
        Dim InitialPremRelatedExpP1 As Double
        Dim InitialPremRelatedExpP2 As Double
        Dim RenewalFixedExpP As Double
        Dim ReserveEscRate As Double
        Dim ReversionaryBonusRateofSumAssured As Double
        ' NewCum grows by the year number every month, so it matches the month number through year
        ' 1 (1 to 12), then steps by 2 in year 2 (14, 16, ...). It feeds only the premium count in
        ' the under-7 death benefit.
        Dim NewCum As Integer, Age As Integer
        ' Months between premium instalments, kept as Double because it comes from 12 / Frequency.
        Dim intCounter As Double
        Dim InflationTotP As Double

        ' Second bound 12 gives columns 0 to 12. Column 0 is never filled, so MonthNo 1 to 12
        ' indexes months directly, and month 12 of year i is arRecMonth(i - 1, 12).
        Dim arRecMonth(PremiumPaymentTerm - 1, 12) As TraditionalOutputParameters
        ' One record per policy year; only the last year's record receives the vested bonus,
        ' reserve factors and terminal bonus.
        Dim arRec(PremiumPaymentTerm - 1) As TraditionalOutputParameters
        ' Instance used solely for getValueForDArray table lookups.
        Dim objEBI As New EBIParameters

        Term = 0
        PolicyCount = 1
        ' planStage2 and Endowment give the mortality multiplier: 0.8 up to attained age 30 and
        ' 0.8 - 0.1 = 0.7 above it.
        planStage2 = 0.8
        Endowment = 0.1
        Dim ArrRate As Double
        ' The same rate grosses up the tax on reversionary bonus each year and taxes the closing
        ' surplus.
        TaxRate = 0.1416
        ' Annual growth rate, converted to a monthly rate before it is applied to the fund.
        InvAmtPer = 0.076
        ' Charged once, in the first month, together with SumAssured * ExpenseEscRate.
        InitialFixedExp = 2690
        ExpenseEscRate = 0.0002
        ' Share of the annualised premium charged in the first month only. P2 and RenewalFixedExpP
        ' are 0, so the other premium-related terms add nothing.
        InitialPremRelatedExpP1 = 0.3301
        InitialPremRelatedExpP2 = 0
        RenewalFixedExpP = 0
        ' Charged per year as a share of annualised premium in years 1 to 3 through AV, spread
        ' over 12 months.
        InflationRatePA = 0.0142
        ' Monthly step of the expense inflation index: after n months the index is (1 +
        ' InflationTotP)^(n - 1).
        InflationTotP = 0.0045510066248739545
        ' Compounded over the whole premium payment term inside the closing reserve.
        ReserveEscRate = 0.0563
        ' Frequency 12 gives 1 (every month), 4 gives 3, 2 gives 6 and 1 gives 12 (once a year).
        intCounter = 12 / Frequency
        'end of constants

        Try
            ' Years run in order because month 1 of each year reads month 12 of the year before.
            For i = 1 To PremiumPaymentTerm
                arRec(i - 1) = New TraditionalOutputParameters

                'calcs
                arRec(i - 1).Year = i
                ' Attained age in year i; with Age1 = 35, year 3 has age 37.
                arRec(i - 1).Age = i + Age1 - 1

                Age = arRec(i - 1).Age
                'Monthly values
                For MonthNo = 1 To 12
                    ' Term counts months across the whole projection and is never reset, so year 2
                    ' month 1 is Term 13.
                    Term = Term + 1
                    arRecMonth(i - 1, MonthNo) = New TraditionalOutputParameters
                    ' The cohort starts as one policy. Every later month opens with the previous
                    ' month's survivors, crossing the year boundary through month 12 of year i -
                    ' 1.
                    If i = 1 And MonthNo = 1 Then
                        arRecMonth(i - 1, MonthNo).PolicyIFstarts = PolicyCount
                    Else

                        If MonthNo = 1 Then
                            arRecMonth(i - 1, MonthNo).PolicyIFstarts = (arRecMonth(i - 2, 12).PolicyIFend)
                        Else
                            arRecMonth(i - 1, MonthNo).PolicyIFstarts = (arRecMonth(i - 1, MonthNo - 1).PolicyIFend)
                        End If

                    End If

                    ' Chosen per year from attained age, so all 12 months of a year use the same
                    ' multiplier.
                    If arRec(i - 1).Age > 30 Then
                        arRecMonth(i - 1, MonthNo).ExpQ_PC = planStage2 - Endowment
                    Else
                        arRecMonth(i - 1, MonthNo).ExpQ_PC = planStage2
                    End If

                    Dim AgeUsed As Integer
                    ' GenderID 0 shifts the age up by one, and any other value shifts it down by
                    ' one, before the mortality lookup.
                    If GenderID = 0 Then
                        AgeUsed = Age + 1 'Male
                    Else
                        AgeUsed = Age - 1 'Female
                    End If

                    ' The lookup index is AgeUsed + 1, so a 35-year-old reads index 37 as male and
                    ' 35 as female. The rate stays the same for all months of the year.
                    ArrRate = objEBI.getValueForDArray("WL_lic94-96", AgeUsed + 1, 1) 'changed EBI table
                    ' Converts the scaled annual rate to a monthly one: with a table rate of 0.002
                    ' and multiplier 0.7, 1 - (1 - 0.0014)^(1/12) is about 0.0001167.
                    arRecMonth(i - 1, MonthNo).DeathRate = (1 - Pow((1 - ArrRate * arRecMonth(i - 1, MonthNo).ExpQ_PC), (1 / 12)))

                    ' Deaths are fractional because the cohort is a single policy decaying by
                    ' probability.
                    arRecMonth(i - 1, MonthNo).DeathNumbers = arRecMonth(i - 1, MonthNo).PolicyIFstarts * arRecMonth(i - 1, MonthNo).DeathRate    'deaths
                    ' Survivors become next month's PolicyIFstarts.
                    arRecMonth(i - 1, MonthNo).PolicyIFend = arRecMonth(i - 1, MonthNo).PolicyIFstarts - arRecMonth(i - 1, MonthNo).DeathNumbers  'Policy Number car forward

                    ' *************
                    ' the primary income and total primum income

                    If (Term - 1) Mod intCounter = 0 Then
                        ' Reached when Term - 1 is a multiple of intCounter: with Frequency 4 that
                        ' is Terms 1, 4, 7, 10, 13 and so on. The premium is scaled by policies in
                        ' force at the start of the month; other months get none.
                        arRecMonth(i - 1, MonthNo).PremiumIncome = (BasePremium * (arRecMonth(i - 1, MonthNo).PolicyIFstarts))
                    Else
                        arRecMonth(i - 1, MonthNo).PremiumIncome = 0
                    End If
                    TotalPremPayIncome = TotalPremPayIncome + (arRecMonth(i - 1, MonthNo).PremiumIncome)
                    ' ************
                    ' primary exp calc
                    If i = 1 And MonthNo = 1 Then
                        ' One-off charge in the first month: with SumAssured 100000 it is 2690 +
                        ' 20 = 2710.
                        arRecMonth(i - 1, MonthNo).InitialFixedExp = InitialFixedExp + SumAssured * ExpenseEscRate
                    Else
                        arRecMonth(i - 1, MonthNo).InitialFixedExp = 0
                    End If

                    '=IF(Term>12,0,IF(Term=1,Frequency*BasePremium*(InitialPremRelatedExpP1+InitialPremRelatedExpP2)+PremiumIncome_a*LookUp!$E$4,PremiumIncome_a*LookUp!$E$4))
                    If Term > 12 Then
                        ' From the second year on, no premium-related initial expense is charged.
                        arRecMonth(i - 1, MonthNo).InitialPremRelatedExp = 0
                    ElseIf Term = 1 Then
                        ' First month only: annualised premium times 0.3301, e.g. Frequency 12 and
                        ' BasePremium 1000 give 12000 * 0.3301 = 3961.2. The PremiumIncome term
                        ' adds 0 because RenewalFixedExpP is 0.
                        arRecMonth(i - 1, MonthNo).InitialPremRelatedExp = Frequency * BasePremium * (InitialPremRelatedExpP1 + InitialPremRelatedExpP2) + arRecMonth(i - 1, MonthNo).PremiumIncome * RenewalFixedExpP
                    Else
                        ' Months 2 to 12 of year 1 land here and also come to 0 while
                        ' RenewalFixedExpP is 0.
                        arRecMonth(i - 1, MonthNo).InitialPremRelatedExp = arRecMonth(i - 1, MonthNo).PremiumIncome * RenewalFixedExpP
                    End If


                    If i = 1 And MonthNo = 1 Then
                        ' The inflation index starts at 1 and compounds every month, crossing year
                        ' ends through month 12 of the previous year.
                        arRecMonth(i - 1, MonthNo).Inflation = 1
                    Else
                        'Identifying if it is new year or not. Line37 in excel sheet
                        If MonthNo = 1 Then
                            arRecMonth(i - 1, MonthNo).Inflation = (arRecMonth(i - 2, 12).Inflation) * (1 + InflationTotP)
                        Else
                            arRecMonth(i - 1, MonthNo).Inflation = (arRecMonth(i - 1, MonthNo - 1).Inflation) * (1 + InflationTotP)
                        End If
                    End If

                    If i > 3 Then
                        ' Renewal expense of 255 a year in years 1 to 3, nothing from year 4 on.
                        RenewalExpPA = 0
                    Else : RenewalExpPA = 255
                    End If
                    ' AV adds InflationRatePA of the annualised premium a year, per policy in
                    ' force, in years 1 to 3 only.
                    If i > 3 Then
                        AV = 0
                    Else : AV = (arRecMonth(i - 1, MonthNo).PolicyIFstarts * InflationRatePA * (Frequency * BasePremium) / 12)

                    End If
                    ' Monthly renewal cost. In the first month, with one policy, inflation 1,
                    ' Frequency 12 and BasePremium 1000, it is 255 / 12 = 21.25 plus 0.0142 *
                    ' 12000 / 12 = 14.2, giving 35.45.
                    arRecMonth(i - 1, MonthNo).RenewalFixedExp = arRecMonth(i - 1, MonthNo).PolicyIFstarts * arRecMonth(i - 1, MonthNo).Inflation * RenewalExpPA / 12 + AV

                    Dim NCount As Integer
                    ' The commission table is read with the policy year capped at 10, so years 10
                    ' onward share one rate.
                    If i > 10 Then
                        NCount = 10
                    Else : NCount = i
                    End If
                    CommissionRate = objEBI.getValueForDArray("WL_Commission", NCount, 1)


                    ' Terms shorter than 15 years replace the first-year table rate with 0.28.
                    If i = 1 And PremiumPaymentTerm < 15 Then
                        CommissionRate = 0.28
                    End If
                    ' Commission follows premium income, so months without a premium carry none.
                    arRecMonth(i - 1, MonthNo).Commission = CommissionRate * arRecMonth(i - 1, MonthNo).PremiumIncome

                    ' All outgo for the month; it is deducted before investment growth is applied.
                    arRecMonth(i - 1, MonthNo).TotExpAndCommission = arRecMonth(i - 1, MonthNo).InitialFixedExp + arRecMonth(i - 1, MonthNo).InitialPremRelatedExp + arRecMonth(i - 1, MonthNo).RenewalFixedExp + arRecMonth(i - 1, MonthNo).Commission


                    'Changing 3rd field got 4th field :-     = AsBP_OpenPol   +     Premium Inclome_BP        -    Total Exp & Comm_BP

                    If i = 1 And MonthNo = 1 Then
                        ' The first month opens with no prior fund: premium less the month's
                        ' expenses and commission, which can be negative.
                        arRecMonth(i - 1, MonthNo).ASBeforeGrowth = arRecMonth(i - 1, MonthNo).PremiumIncome - arRecMonth(i - 1, MonthNo).TotExpAndCommission
                    Else
                        If MonthNo = 1 Then
                            ' Year rollover: the month opens from the closing fund of month 12 of
                            ' the previous year.
                            arRecMonth(i - 1, MonthNo).ASBeforeGrowth = arRecMonth(i - 2, 12).AsAtEnd + (arRecMonth(i - 1, MonthNo).PremiumIncome) _
                                                             - arRecMonth(i - 1, MonthNo).TotExpAndCommission
                        Else
                            'changing 4th filed got 5th field      -+-+-+-+-+-+-+-                      AS_EndPremComponent  BP_Month11            Premium Inclome_BP        -    Total Exp & Comm_BP
                            arRecMonth(i - 1, MonthNo).ASBeforeGrowth = arRecMonth(i - 1, MonthNo - 1).AsAtEnd + (arRecMonth(i - 1, MonthNo).PremiumIncome) _
                                                              - arRecMonth(i - 1, MonthNo).TotExpAndCommission
                        End If
                    End If


                    '5th field got 6th Monthly FER
                    If MonthNo > (PremiumPaymentTerm * 12) Then
                        arRecMonth(i - 1, MonthNo).MonthlyFER = 0
                    Else
                        ' Monthly equivalent of the annual growth rate: (1 + 0.076)^(1/12) - 1 is
                        ' about 0.00612.
                        arRecMonth(i - 1, MonthNo).MonthlyFER = Pow(1 + InvAmtPer, (1 / 12)) - 1
                    End If

                    ' Growth is applied to the fund after this month's premium and outgo.
                    arRecMonth(i - 1, MonthNo).ASAfterGrowth = (arRecMonth(i - 1, MonthNo).ASBeforeGrowth * (1 + arRecMonth(i - 1, MonthNo).MonthlyFER))

                    If IsError(arRecMonth(i - 1, MonthNo).ASAfterGrowth / arRecMonth(i - 1, MonthNo).PolicyIFstarts) Then
                        arRecMonth(i - 1, MonthNo).ASPPAfterGrowth = 0
                    Else
                        ' Per-policy fund after growth, divided by the policies in force at the
                        ' start of the month.
                        arRecMonth(i - 1, MonthNo).ASPPAfterGrowth = (arRecMonth(i - 1, MonthNo).ASAfterGrowth / arRecMonth(i - 1, MonthNo).PolicyIFstarts)
                    End If

                    '      Vested Bonus at Start changed 7th to 8th in excel andd 8th to 7th

                    If Term > (((PremiumPaymentTerm * 12) + 1)) Then
                        arRecMonth(i - 1, MonthNo).VestedBonusAtStart = 0
                    Else
                        If i = 1 And MonthNo = 1 Then
                            ' No bonus has vested in the first month.
                            arRecMonth(i - 1, MonthNo).VestedBonusAtStart = 0
                        Else
                            If MonthNo = 1 Then
                                ' At a year boundary, the bonus declared in month 12 of the
                                ' previous year joins the vested total, so each year's declaration
                                ' counts from the next month on.
                                arRecMonth(i - 1, MonthNo).VestedBonusAtStart = arRecMonth(i - 2, 12).ReversionaryBonus + arRecMonth(i - 2, 12).VestedBonusAtStart
                            Else
                                ' Within a year, vested bonus is carried unchanged, since the
                                ' reversionary bonus is zero in months 1 to 11.
                                arRecMonth(i - 1, MonthNo).VestedBonusAtStart = arRecMonth(i - 1, MonthNo - 1).ReversionaryBonus + arRecMonth(i - 1, MonthNo - 1).VestedBonusAtStart
                            End If
                        End If

                    End If

                    'Reversionary Bonus

                    If MonthNo Mod 12 = 0 Then
                        ' The bonus rate is 3.5% of sum assured plus vested bonus in years 1 to 4,
                        ' and 1.5% from year 5.
                        If i > 4 Then
                            ReversionaryBonusRateofSumAssured = 0.015
                        Else
                            ReversionaryBonusRateofSumAssured = 0.035
                        End If
                        ' Declared only in month 12 and compounding on vested bonus: SumAssured
                        ' 100000 gives 3500 in year 1 and 103500 * 0.035 = 3622.5 in year 2.
                        arRecMonth(i - 1, MonthNo).ReversionaryBonus = (SumAssured + arRecMonth(i - 1, MonthNo).VestedBonusAtStart) * ReversionaryBonusRateofSumAssured
                    Else
                        arRecMonth(i - 1, MonthNo).ReversionaryBonus = 0
                    End If

                    'Death Outgo

                    NewCum = NewCum + i


                    ' Under attained age 7, the death benefit is the premiums paid so far; from
                    ' age 7 it is sum assured plus vested bonus. The premium count uses NewCum,
                    ' which adds the year number every month just above.
                    If Age < 7 Then
                        'Line 1396 in excel
                        If Convert.ToString((NewCum - 1) / (12 / Frequency)).IndexOf(".") = -1 Then
                            ' Whole-number quotient: with Frequency 12 the divisor is 1, so NewCum
                            ' - 1 converts directly and NewCum premiums are paid back per death.
                            arRecMonth(i - 1, MonthNo).DeathOutgo = BasePremium * (Convert.ToInt32(Convert.ToString((NewCum - 1) / (12 / Frequency))) + 1) * arRecMonth(i - 1, MonthNo).DeathNumbers
                        Else
                            ' Fractional quotient: the text before the decimal point gives the
                            ' integer part. With Frequency 4 and NewCum 5, 4 / 3 = 1.333 becomes
                            ' 1, so two premiums are paid per death.
                            arRecMonth(i - 1, MonthNo).DeathOutgo = BasePremium * (Convert.ToInt32(Convert.ToString((NewCum - 1) / (12 / Frequency)).Substring(0, Convert.ToString((NewCum - 1) / (12 / Frequency)).IndexOf("."))) + 1) * arRecMonth(i - 1, MonthNo).DeathNumbers
                        End If
                    Else
                        ' From age 7, each death pays sum assured plus vested bonus, floored at 0.
                        arRecMonth(i - 1, MonthNo).DeathOutgo = Max(SumAssured + arRecMonth(i - 1, MonthNo).VestedBonusAtStart, 0) * arRecMonth(i - 1, MonthNo).DeathNumbers
                    End If

                    ' Death claims come out of the grown fund.
                    arRecMonth(i - 1, MonthNo).ASAfterExitsBeforeSHtransfer = arRecMonth(i - 1, MonthNo).ASAfterGrowth - arRecMonth(i - 1, MonthNo).DeathOutgo

                    'ABAR Cost of Bonus PCT

                    'Line 1425 in Excel
                    If MonthNo Mod 12 = 0 Then
                        ' Month 12 reads the cost-of-bonus table one age higher, matching the
                        ' bonus declared that month; the value left here is reused after the loop.
                        NewCountCoB = Age + 1
                    Else
                        NewCountCoB = Age
                    End If

                    If GenderID = 0 Then
                        ' The second index is the years remaining, including the current one: a
                        ' 10-year term in year 3 reads 8. Both indices go through CShort.
                        arRecMonth(i - 1, MonthNo).ABARCostofBonus = objEBI.getValueForDArray("SNP_ABAR_Cost_of_Bonus_Male8", CShort(NewCountCoB), CShort(PremiumPaymentTerm - i + 1))
                    Else
                        arRecMonth(i - 1, MonthNo).ABARCostofBonus = objEBI.getValueForDArray("SNP_ABAR_Cost_of_Bonus_Female8", CShort(NewCountCoB), CShort(PremiumPaymentTerm - i + 1))
                    End If

                    'Cost of Bonus PP

                    arRecMonth(i - 1, MonthNo).CostofBonusPP = arRecMonth(i - 1, MonthNo).ABARCostofBonus * arRecMonth(i - 1, MonthNo).ReversionaryBonus

                    'SH Transfer PP

                    If i > 4 And MonthNo = 12 Then
                        ' From year 5, month 12 only: the shareholder transfer is one ninth of the
                        ' cost of bonus, e.g. 900 / 0.9 * 0.1 = 100. In other months the field is
                        ' not assigned here.
                        arRecMonth(i - 1, MonthNo).SHTransferPP = ((arRecMonth(i - 1, MonthNo).CostofBonusPP) / 0.9) * 0.1
                    End If                                     'formulae in brackets as per excel

                    'Tax on Reversionary Bonus(PP)

                    If i > 4 And MonthNo = 12 Then
                        ' Tax is grossed up on cost of bonus plus shareholder transfer: 1000 / (1
                        ' - 0.1416) * 0.1416 is about 164.96. The next line subtracts both
                        ' per-policy amounts, times surviving policies, from the fund.
                        arRecMonth(i - 1, MonthNo).TaxReversionaryBonus = ((arRecMonth(i - 1, MonthNo).CostofBonusPP + arRecMonth(i - 1, MonthNo).SHTransferPP) / (1 - TaxRate)) * TaxRate
                    End If

                    ' Rev Monthly Bonus (After SH and Tax) changed 27th to 25th in excel sheet

                    arRecMonth(i - 1, MonthNo).ASAfterRevBonus = arRecMonth(i - 1, MonthNo).ASAfterExitsBeforeSHtransfer - (arRecMonth(i - 1, MonthNo).SHTransferPP + arRecMonth(i - 1, MonthNo).TaxReversionaryBonus) * arRecMonth(i - 1, MonthNo).PolicyIFend

                    ' Surplus and tax fields are zeroed for every month; only the final month gets
                    ' real values, in the closing step after the month loop.
                    arRecMonth(i - 1, MonthNo).SurplusASOutgo = 0
                    arRecMonth(i - 1, MonthNo).SurplusAfterReserveELCComponent = 0
                    arRecMonth(i - 1, MonthNo).Tax = 0
                    arRecMonth(i - 1, MonthNo).SurplusAfterTax = 0

                    ' Closing Reserve PP

                    arRecMonth(i - 1, MonthNo).AsAtEnd = arRecMonth(i - 1, MonthNo).ASAfterRevBonus - arRecMonth(i - 1, MonthNo).ReserveELCComponent - arRecMonth(i - 1, MonthNo).Tax - arRecMonth(i - 1, MonthNo).SHTransferTerminalBonus


                    ' The closing fund above subtracts ReserveELCComponent and
                    ' SHTransferTerminalBonus, which the month loop does not assign. For the last
                    ' month both are set and AsAtEnd is recomputed after the loop. The per-policy
                    ' value divides by survivors at month end.
                    If IsError(arRecMonth(i - 1, MonthNo).AsAtEnd / arRecMonth(i - 1, MonthNo).PolicyIFend) = True Then
                        arRecMonth(i - 1, MonthNo).AsAtEndPP = 0
                    Else
                        arRecMonth(i - 1, MonthNo).AsAtEndPP = arRecMonth(i - 1, MonthNo).AsAtEnd / arRecMonth(i - 1, MonthNo).PolicyIFend
                    End If

                    'Terminal Bonus(%)

                    arRecMonth(i - 1, MonthNo).TerminalBonus = 0


                Next MonthNo

                'calculations outside of the loops
                If i = PremiumPaymentTerm And MonthNo = 13 Then
                    ' After Next MonthNo the counter stands at 13, so MonthNo - 1 addresses month
                    ' 12, and this block runs only in the final year. Vested bonus here includes
                    ' the bonus declared in that final month 12.
                    arRec(i - 1).VestedBonusAtStart = arRecMonth(i - 1, MonthNo - 1).ReversionaryBonus + arRecMonth(i - 1, MonthNo - 1).VestedBonusAtStart
                    If GenderID = 0 Then
                        ' Reserve factor read with NewCountCoB (Age + 1 from month 12) and 1 as
                        ' indices.
                        arRec(i - 1).ABARSumAss = objEBI.getValueForDArray("SNP_abar_ReserveMale8", CShort(NewCountCoB), 1)
                    Else
                        arRec(i - 1).ABARSumAss = objEBI.getValueForDArray("SNP_abar_ReserveFemale8", CShort(NewCountCoB), 1)
                    End If

                    If GenderID = 0 Then
                        ' Expense factor from the matching gender table with the same indices.
                        arRec(i - 1).ABAREx = objEBI.getValueForDArray("SNP_abar_ExpenseMale8", CShort(NewCountCoB), 1)
                    Else
                        arRec(i - 1).ABAREx = objEBI.getValueForDArray("SNP_abar_ExpenseFemale8", CShort(NewCountCoB), 1)
                    End If

                    ' Closing reserve: half the sum assured times the reserve factor, plus
                    ' 1.6666666666666667 times the expense factor escalated over the term, all
                    ' times survivors. With SumAssured 100000, factor 0.9, expense factor 100 and
                    ' a 10-year term, 45000 + 1.6667 * 1.7293 * 100 is about 45288 per surviving
                    ' policy.
                    arRecMonth(i - 1, MonthNo - 1).ReserveELCComponent = ((SumAssured * 0.5 * arRec(i - 1).ABARSumAss) + (1.6666666666666667 * (Pow(1 + ReserveEscRate, PremiumPaymentTerm)) * arRec(i - 1).ABAREx)) * arRecMonth(i - 1, MonthNo - 1).PolicyIFend

                End If


                ' Closing step, final year only: it overwrites month 12's surplus, tax and
                ' shareholder fields, then rebuilds that month's closing fund from them.
                If i = PremiumPaymentTerm Then
                    ' Surplus is the fund left after paying sum assured plus all vested bonus to
                    ' every surviving policy.
                    arRec(i - 1).SurplusASOutgo = (arRecMonth(i - 1, MonthNo - 1).ASAfterRevBonus - ((SumAssured + arRec(i - 1).VestedBonusAtStart) * arRecMonth(i - 1, MonthNo - 1).PolicyIFend))
                    arRecMonth(i - 1, MonthNo - 1).SurplusAfterReserveELCComponent = arRec(i - 1).SurplusASOutgo - arRecMonth(i - 1, MonthNo - 1).ReserveELCComponent
                    ' Tax is 14.16% of the surplus after reserve; a negative surplus gives a
                    ' negative tax.
                    arRecMonth(i - 1, MonthNo - 1).Tax = arRecMonth(i - 1, MonthNo - 1).SurplusAfterReserveELCComponent * TaxRate
                    arRecMonth(i - 1, MonthNo - 1).SurplusAfterTax = arRec(i - 1).SurplusASOutgo - arRecMonth(i - 1, MonthNo - 1).Tax
                    ' Shareholders take 10% of the surplus after reserve and tax: a surplus after
                    ' reserve of 10000 gives tax 1416 and a transfer of 858.4.
                    arRecMonth(i - 1, MonthNo - 1).SHTransferTerminalBonus = (arRecMonth(i - 1, MonthNo - 1).SurplusAfterReserveELCComponent - arRecMonth(i - 1, MonthNo - 1).Tax) * 0.1

                    ' Rebuilt because the month-loop value was computed before tax, reserve and
                    ' transfer were set.
                    arRecMonth(i - 1, MonthNo - 1).AsAtEnd = arRecMonth(i - 1, MonthNo - 1).ASAfterRevBonus - arRecMonth(i - 1, MonthNo - 1).ReserveELCComponent - arRecMonth(i - 1, MonthNo - 1).Tax - arRecMonth(i - 1, MonthNo - 1).SHTransferTerminalBonus
                    If IsError(arRecMonth(i - 1, MonthNo - 1).AsAtEnd / arRecMonth(i - 1, MonthNo - 1).PolicyIFend) = True Then
                        arRecMonth(i - 1, MonthNo - 1).AsAtEndPP = 0
                    Else
                        arRecMonth(i - 1, MonthNo - 1).AsAtEndPP = arRecMonth(i - 1, MonthNo - 1).AsAtEnd / arRecMonth(i - 1, MonthNo - 1).PolicyIFend
                    End If

                    ' The terminal bonus per policy is the amount by which the closing per-policy
                    ' fund exceeds sum assured plus vested bonus; it can be negative.
                    arRec(i - 1).TerminalBonus = arRecMonth(i - 1, MonthNo - 1).AsAtEndPP - SumAssured - arRec(i - 1).VestedBonusAtStart

                End If

            Next i

            ' When the year loop ends, i is PremiumPaymentTerm + 1, so i - 2 indexes the final
            ' year.
            Return arRec(i - 2).TerminalBonus

        Catch ex As Exception
            ' Any exception from the projection or the table lookups is rethrown to the caller.
            Throw ex
        End Try

    End Function



    ''' <summary>
    ''' Same projection as SNP_GetTerminalBonus8 with a lower parameter set: 0.056 annual growth,
    ''' its own monthly inflation step, 0.0371 reserve escalation, a 1% bonus rate from year 5, and
    ''' cost-of-bonus, reserve and expense tables whose names end in 6. Inputs, ordering rules and
    ''' the failure on a zero term are the same.
    ''' </summary>
    Public Shared Function SNP_GetTerminalBonus6(ByVal PremiumPaymentTerm As Integer, ByVal Age1 As Integer, ByVal GenderID As Integer, ByVal Frequency As Integer, ByVal BasePremium As Double, ByVal SumAssured As Double) As Double

        Dim TotalPremPayIncome, ExpenseEscRate As Double
        Dim CommissionRate, TaxRate As Double
        Dim Term As Double
        Dim Endowment As Double
        Dim NewCountCoB As Integer
        Dim MonthNo As Integer
        Dim planStage2 As Double
        Dim PolicyCount As Integer
        Dim InvAmtPer As Double
        Dim AV As Double
        Dim i As Integer
        Dim InflationRatePA As Double
        Dim RenewalExpPA As Double
        Dim InitialFixedExp As Double
        Dim InitialPremRelatedExpP1 As Double
        Dim InitialPremRelatedExpP2 As Double
        Dim RenewalFixedExpP As Double
        Dim ReserveEscRate As Double
        Dim ReversionaryBonusRateofSumAssured As Double
        Dim NewCum As Integer, Age As Integer
        Dim intCounter As Double
        Dim InflationTotP As Double

        ' Columns 1 to 12 per year hold the months; column 0 stays empty.
        Dim arRecMonth(PremiumPaymentTerm - 1, 12) As TraditionalOutputParameters
        Dim arRec(PremiumPaymentTerm - 1) As TraditionalOutputParameters
        Dim objEBI As New EBIParameters

        Term = 0
        PolicyCount = 1
        planStage2 = 0.8
        Endowment = 0.1
        Dim ArrRate As Double
        TaxRate = 0.1416
        ' Annual growth for this variant, converted to a monthly rate before use.
        InvAmtPer = 0.056
        InitialFixedExp = 2690
        ExpenseEscRate = 0.0002
        InitialPremRelatedExpP1 = 0.3301
        InitialPremRelatedExpP2 = 0
        RenewalFixedExpP = 0
        InflationRatePA = 0.0142
        ' Monthly step of this variant's expense inflation index.
        InflationTotP = 0.003810772422352615
        ' Escalation compounded over the term in the closing reserve.
        ReserveEscRate = 0.0371
        ' Premium spacing in months, e.g. 6 for half-yearly Frequency 2.
        intCounter = 12 / Frequency
        'end of constants

        NewCum = 0
        Try
            ' Years must run in order; each first month reads month 12 of year i - 1.
            For i = 1 To PremiumPaymentTerm
                arRec(i - 1) = New TraditionalOutputParameters

                'calcs
                arRec(i - 1).Year = i
                ' Attained age: Age1 = 5 gives age 5 in year 1 and 7 in year 3, the first year
                ' outside the premium-refund death benefit.
                arRec(i - 1).Age = i + Age1 - 1

                Age = arRec(i - 1).Age
                'Monthly values
                For MonthNo = 1 To 12
                    ' Running month count, so Term = 12 * (i - 1) + MonthNo.
                    Term = Term + 1
                    arRecMonth(i - 1, MonthNo) = New TraditionalOutputParameters
                    If i = 1 And MonthNo = 1 Then
                        arRecMonth(i - 1, MonthNo).PolicyIFstarts = PolicyCount
                    Else

                        If MonthNo = 1 Then
                            ' Opens with last year's month-12 survivors.
                            arRecMonth(i - 1, MonthNo).PolicyIFstarts = (arRecMonth(i - 2, 12).PolicyIFend)
                        Else
                            arRecMonth(i - 1, MonthNo).PolicyIFstarts = (arRecMonth(i - 1, MonthNo - 1).PolicyIFend)
                        End If

                    End If

                    ' Attained age 31 and over uses multiplier 0.7; younger ages use 0.8.
                    If arRec(i - 1).Age > 30 Then
                        arRecMonth(i - 1, MonthNo).ExpQ_PC = planStage2 - Endowment
                    Else
                        arRecMonth(i - 1, MonthNo).ExpQ_PC = planStage2
                    End If

                    Dim AgeUsed As Integer
                    If GenderID = 0 Then
                        AgeUsed = Age + 1 'Male
                    Else
                        AgeUsed = Age - 1 'Female
                    End If

                    ArrRate = objEBI.getValueForDArray("WL_lic94-96", AgeUsed + 1, 1) 'changed EBI table
                    ' Monthly death probability from the scaled annual rate: a table rate of 0.01
                    ' at multiplier 0.8 gives 1 - 0.992^(1/12), about 0.000669.
                    arRecMonth(i - 1, MonthNo).DeathRate = (1 - Pow((1 - ArrRate * arRecMonth(i - 1, MonthNo).ExpQ_PC), (1 / 12)))

                    arRecMonth(i - 1, MonthNo).DeathNumbers = arRecMonth(i - 1, MonthNo).PolicyIFstarts * arRecMonth(i - 1, MonthNo).DeathRate    'deaths
                    arRecMonth(i - 1, MonthNo).PolicyIFend = arRecMonth(i - 1, MonthNo).PolicyIFstarts - arRecMonth(i - 1, MonthNo).DeathNumbers  'Policy Number car forward

                    ' *************
                    ' the primary income and total primum income

                    If (Term - 1) Mod intCounter = 0 Then
                        ' Half-yearly example: Frequency 2 makes intCounter 6, so premiums fall at
                        ' Terms 1, 7, 13, 19.
                        arRecMonth(i - 1, MonthNo).PremiumIncome = (BasePremium * (arRecMonth(i - 1, MonthNo).PolicyIFstarts))
                    Else
                        arRecMonth(i - 1, MonthNo).PremiumIncome = 0
                    End If
                    TotalPremPayIncome = TotalPremPayIncome + (arRecMonth(i - 1, MonthNo).PremiumIncome)
                    ' ************
                    ' primary exp calc
                    If i = 1 And MonthNo = 1 Then
                        ' Only the very first month carries the fixed setup cost: SumAssured
                        ' 500000 gives 2690 + 100 = 2790.
                        arRecMonth(i - 1, MonthNo).InitialFixedExp = InitialFixedExp + SumAssured * ExpenseEscRate
                    Else
                        arRecMonth(i - 1, MonthNo).InitialFixedExp = 0
                    End If

                    '=IF(Term>12,0,IF(Term=1,Frequency*BasePremium*(InitialPremRelatedExpP1+InitialPremRelatedExpP2)+PremiumIncome_a*LookUp!$E$4,PremiumIncome_a*LookUp!$E$4))
                    If Term > 12 Then
                        arRecMonth(i - 1, MonthNo).InitialPremRelatedExp = 0
                    ElseIf Term = 1 Then
                        ' Only Term 1 takes the 0.3301 charge on the annualised premium: Frequency
                        ' 2 with BasePremium 6000 gives 12000 * 0.3301 = 3961.2.
                        arRecMonth(i - 1, MonthNo).InitialPremRelatedExp = Frequency * BasePremium * (InitialPremRelatedExpP1 + InitialPremRelatedExpP2) + arRecMonth(i - 1, MonthNo).PremiumIncome * RenewalFixedExpP
                    Else
                        arRecMonth(i - 1, MonthNo).InitialPremRelatedExp = arRecMonth(i - 1, MonthNo).PremiumIncome * RenewalFixedExpP
                    End If


                    If i = 1 And MonthNo = 1 Then
                        arRecMonth(i - 1, MonthNo).Inflation = 1
                    Else
                        'Identifying if it is new year or not. Line37 in excel sheet
                        If MonthNo = 1 Then
                            ' Index carried over the year end and stepped by InflationTotP.
                            arRecMonth(i - 1, MonthNo).Inflation = (arRecMonth(i - 2, 12).Inflation) * (1 + InflationTotP)
                        Else
                            arRecMonth(i - 1, MonthNo).Inflation = (arRecMonth(i - 1, MonthNo - 1).Inflation) * (1 + InflationTotP)
                        End If
                    End If


                    ' Renewal fixed expense of 255 a year applies in years 1 to 3 only.
                    If i > 3 Then
                        RenewalExpPA = 0
                    Else : RenewalExpPA = 255
                    End If

                    ' The premium-linked renewal charge AV also stops after year 3.
                    If i > 3 Then
                        AV = 0
                    Else : AV = (arRecMonth(i - 1, MonthNo).PolicyIFstarts * InflationRatePA * (Frequency * BasePremium) / 12)

                    End If
                    ' From year 4 both parts are 0, so renewal expense vanishes. Before that, the
                    ' fixed part grows with the inflation index and shrinks with policies in
                    ' force.
                    arRecMonth(i - 1, MonthNo).RenewalFixedExp = arRecMonth(i - 1, MonthNo).PolicyIFstarts * arRecMonth(i - 1, MonthNo).Inflation * RenewalExpPA / 12 + AV


                    'Commission PCT

                    Dim NCount As Integer
                    If i > 10 Then
                        NCount = 10
                    Else : NCount = i
                    End If
                    ' Policy year capped at 10 for the commission lookup.
                    CommissionRate = objEBI.getValueForDArray("WL_Commission", NCount, 1)


                    ' First-year commission of 0.28 overrides the table when the term is under 15
                    ' years.
                    If i = 1 And PremiumPaymentTerm < 15 Then
                        CommissionRate = 0.28
                    End If
                    arRecMonth(i - 1, MonthNo).Commission = CommissionRate * arRecMonth(i - 1, MonthNo).PremiumIncome

                    arRecMonth(i - 1, MonthNo).TotExpAndCommission = arRecMonth(i - 1, MonthNo).InitialFixedExp + arRecMonth(i - 1, MonthNo).InitialPremRelatedExp + arRecMonth(i - 1, MonthNo).RenewalFixedExp + arRecMonth(i - 1, MonthNo).Commission


                    'Changing 3rd field got 4th field :-     = AsBP_OpenPol   +     Premium Inclome_BP        -    Total Exp & Comm_BP

                    If i = 1 And MonthNo = 1 Then
                        ' The opening fund in the first month is premium minus outgo only.
                        arRecMonth(i - 1, MonthNo).ASBeforeGrowth = arRecMonth(i - 1, MonthNo).PremiumIncome - arRecMonth(i - 1, MonthNo).TotExpAndCommission
                    Else
                        If MonthNo = 1 Then
                            ' The first month of each later year starts from the previous year's
                            ' closing fund.
                            arRecMonth(i - 1, MonthNo).ASBeforeGrowth = arRecMonth(i - 2, 12).AsAtEnd + (arRecMonth(i - 1, MonthNo).PremiumIncome) _
                                                             - arRecMonth(i - 1, MonthNo).TotExpAndCommission
                        Else
                            'changing 4th filed got 5th field      -+-+-+-+-+-+-+-                      AS_EndPremComponent  BP_Month11            Premium Inclome_BP        -    Total Exp & Comm_BP
                            arRecMonth(i - 1, MonthNo).ASBeforeGrowth = arRecMonth(i - 1, MonthNo - 1).AsAtEnd + (arRecMonth(i - 1, MonthNo).PremiumIncome) _
                                                              - arRecMonth(i - 1, MonthNo).TotExpAndCommission
                        End If
                    End If


                    '5th field got 6th Monthly FER
                    If MonthNo > (PremiumPaymentTerm * 12) Then
                        arRecMonth(i - 1, MonthNo).MonthlyFER = 0
                    Else
                        ' Monthly equivalent of the 0.056 annual rate, so twelve months of growth
                        ' compound to 1.056.
                        arRecMonth(i - 1, MonthNo).MonthlyFER = Pow(1 + InvAmtPer, (1 / 12)) - 1
                    End If

                    ' The fund grows on the balance left after the month's cash flows.
                    arRecMonth(i - 1, MonthNo).ASAfterGrowth = (arRecMonth(i - 1, MonthNo).ASBeforeGrowth * (1 + arRecMonth(i - 1, MonthNo).MonthlyFER))

                    If IsError(arRecMonth(i - 1, MonthNo).ASAfterGrowth / arRecMonth(i - 1, MonthNo).PolicyIFstarts) Then
                        arRecMonth(i - 1, MonthNo).ASPPAfterGrowth = 0
                    Else
                        arRecMonth(i - 1, MonthNo).ASPPAfterGrowth = (arRecMonth(i - 1, MonthNo).ASAfterGrowth / arRecMonth(i - 1, MonthNo).PolicyIFstarts)
                    End If

                    '      Vested Bonus at Start changed 7th to 8th in excel andd 8th to 7th

                    If Term > (((PremiumPaymentTerm * 12) + 1)) Then
                        arRecMonth(i - 1, MonthNo).VestedBonusAtStart = 0
                    Else
                        If i = 1 And MonthNo = 1 Then
                            arRecMonth(i - 1, MonthNo).VestedBonusAtStart = 0
                        Else
                            If MonthNo = 1 Then
                                ' The previous year's month-12 declaration becomes vested here.
                                arRecMonth(i - 1, MonthNo).VestedBonusAtStart = arRecMonth(i - 2, 12).ReversionaryBonus + arRecMonth(i - 2, 12).VestedBonusAtStart
                            Else
                                arRecMonth(i - 1, MonthNo).VestedBonusAtStart = arRecMonth(i - 1, MonthNo - 1).ReversionaryBonus + arRecMonth(i - 1, MonthNo - 1).VestedBonusAtStart
                            End If
                        End If

                    End If

                    'Reversionary Bonus

                    If MonthNo Mod 12 = 0 Then
                        If i > 4 Then
                            ' From year 5 this variant declares 1%, rather than the 1.5% of
                            ' SNP_GetTerminalBonus8.
                            ReversionaryBonusRateofSumAssured = 0.01
                        Else
                            ReversionaryBonusRateofSumAssured = 0.035
                        End If
                        ' After four years at 3.5%, the vested bonus on SumAssured 100000 is about
                        ' 14752, so year 5 declares 114752 * 0.01, about 1148.
                        arRecMonth(i - 1, MonthNo).ReversionaryBonus = (SumAssured + arRecMonth(i - 1, MonthNo).VestedBonusAtStart) * ReversionaryBonusRateofSumAssured
                    Else
                        arRecMonth(i - 1, MonthNo).ReversionaryBonus = 0
                    End If

                    'Death Outgo

                    NewCum = NewCum + i


                    ' Premium-refund death benefit below age 7; sum assured plus vested bonus from
                    ' age 7.
                    If Age < 7 Then
                        'Line 1396 in excel
                        If Convert.ToString((NewCum - 1) / (12 / Frequency)).IndexOf(".") = -1 Then
                            arRecMonth(i - 1, MonthNo).DeathOutgo = BasePremium * (Convert.ToInt32(Convert.ToString((NewCum - 1) / (12 / Frequency))) + 1) * arRecMonth(i - 1, MonthNo).DeathNumbers
                        Else
                            ' The integer part is taken from the quotient's text: Frequency 2 and
                            ' NewCum 9 give 8 / 6 = 1.333, so 2 premiums are paid per death.
                            arRecMonth(i - 1, MonthNo).DeathOutgo = BasePremium * (Convert.ToInt32(Convert.ToString((NewCum - 1) / (12 / Frequency)).Substring(0, Convert.ToString((NewCum - 1) / (12 / Frequency)).IndexOf("."))) + 1) * arRecMonth(i - 1, MonthNo).DeathNumbers
                        End If
                    Else
                        ' Sum assured plus vested bonus per death, never below 0.
                        arRecMonth(i - 1, MonthNo).DeathOutgo = Max(SumAssured + arRecMonth(i - 1, MonthNo).VestedBonusAtStart, 0) * arRecMonth(i - 1, MonthNo).DeathNumbers
                    End If

                    arRecMonth(i - 1, MonthNo).ASAfterExitsBeforeSHtransfer = arRecMonth(i - 1, MonthNo).ASAfterGrowth - arRecMonth(i - 1, MonthNo).DeathOutgo

                    'ABAR Cost of Bonus PCT

                    'Line 1425 in Excel
                    If MonthNo Mod 12 = 0 Then
                        ' Month 12 uses Age + 1, and that value carries into the closing reserve
                        ' lookups.
                        NewCountCoB = Age + 1
                    Else
                        NewCountCoB = Age
                    End If

                    If GenderID = 0 Then
                        ' Indices are the cost-of-bonus age and the years remaining, including
                        ' this one.
                        arRecMonth(i - 1, MonthNo).ABARCostofBonus = objEBI.getValueForDArray("SNP_ABAR_Cost_of_Bonus_Male6", CShort(NewCountCoB), CShort(PremiumPaymentTerm - i + 1))
                    Else
                        arRecMonth(i - 1, MonthNo).ABARCostofBonus = objEBI.getValueForDArray("SNP_ABAR_Cost_of_Bonus_Female6", CShort(NewCountCoB), CShort(PremiumPaymentTerm - i + 1))
                    End If

                    'Cost of Bonus PP

                    arRecMonth(i - 1, MonthNo).CostofBonusPP = arRecMonth(i - 1, MonthNo).ABARCostofBonus * arRecMonth(i - 1, MonthNo).ReversionaryBonus

                    'SH Transfer PP

                    If i > 4 And MonthNo = 12 Then
                        ' Shareholder share from year 5: the cost of bonus divided by 0.9 times
                        ' 0.1, i.e. one ninth of it.
                        arRecMonth(i - 1, MonthNo).SHTransferPP = ((arRecMonth(i - 1, MonthNo).CostofBonusPP) / 0.9) * 0.1
                    End If                                     'formulae in brackets as per excel

                    'Tax on Reversionary Bonus(PP)

                    If i > 4 And MonthNo = 12 Then
                        ' Tax grossed up at 0.1416 on cost of bonus plus shareholder share, in
                        ' month 12 from year 5.
                        arRecMonth(i - 1, MonthNo).TaxReversionaryBonus = ((arRecMonth(i - 1, MonthNo).CostofBonusPP + arRecMonth(i - 1, MonthNo).SHTransferPP) / (1 - TaxRate)) * TaxRate
                    End If

                    ' Rev Monthly Bonus (After SH and Tax) changed 27th to 25th in excel sheet

                    arRecMonth(i - 1, MonthNo).ASAfterRevBonus = arRecMonth(i - 1, MonthNo).ASAfterExitsBeforeSHtransfer - (arRecMonth(i - 1, MonthNo).SHTransferPP + arRecMonth(i - 1, MonthNo).TaxReversionaryBonus) * arRecMonth(i - 1, MonthNo).PolicyIFend

                    ' Cleared every month; the closing step fills them for the last month.
                    arRecMonth(i - 1, MonthNo).SurplusASOutgo = 0
                    arRecMonth(i - 1, MonthNo).SurplusAfterReserveELCComponent = 0
                    arRecMonth(i - 1, MonthNo).Tax = 0
                    arRecMonth(i - 1, MonthNo).SurplusAfterTax = 0

                    ' Closing Reserve PP

                    arRecMonth(i - 1, MonthNo).AsAtEnd = arRecMonth(i - 1, MonthNo).ASAfterRevBonus - arRecMonth(i - 1, MonthNo).ReserveELCComponent - arRecMonth(i - 1, MonthNo).Tax - arRecMonth(i - 1, MonthNo).SHTransferTerminalBonus


                    ' Per-policy closing fund over month-end survivors; the final month's value is
                    ' replaced after the loop.
                    If IsError(arRecMonth(i - 1, MonthNo).AsAtEnd / arRecMonth(i - 1, MonthNo).PolicyIFend) = True Then
                        arRecMonth(i - 1, MonthNo).AsAtEndPP = 0
                    Else
                        arRecMonth(i - 1, MonthNo).AsAtEndPP = arRecMonth(i - 1, MonthNo).AsAtEnd / arRecMonth(i - 1, MonthNo).PolicyIFend
                    End If

                    'Terminal Bonus(%)

                    arRecMonth(i - 1, MonthNo).TerminalBonus = 0


                Next MonthNo

                'calculations outside of the loops
                If i = PremiumPaymentTerm And MonthNo = 13 Then
                    ' Runs once, after month 12 of the final year; vested bonus now includes the
                    ' final declaration.
                    arRec(i - 1).VestedBonusAtStart = arRecMonth(i - 1, MonthNo - 1).ReversionaryBonus + arRecMonth(i - 1, MonthNo - 1).VestedBonusAtStart
                    If GenderID = 0 Then
                        ' Reserve factor from the tables ending in 6, at age NewCountCoB.
                        arRec(i - 1).ABARSumAss = objEBI.getValueForDArray("SNP_abar_ReserveMale6", CShort(NewCountCoB), 1)
                    Else
                        arRec(i - 1).ABARSumAss = objEBI.getValueForDArray("SNP_abar_ReserveFemale6", CShort(NewCountCoB), 1)
                    End If

                    If GenderID = 0 Then
                        ' Expense factor from the tables ending in 6, with the same indices.
                        arRec(i - 1).ABAREx = objEBI.getValueForDArray("SNP_abar_ExpenseMale6", CShort(NewCountCoB), 1)
                    Else
                        arRec(i - 1).ABAREx = objEBI.getValueForDArray("SNP_abar_ExpenseFemale6", CShort(NewCountCoB), 1)
                    End If

                    ' Reserve with this variant's 0.0371 escalation: a 10-year term gives
                    ' 1.0371^10, about 1.439, so an expense factor of 100 adds about 239.9 per
                    ' policy to half the sum assured times the reserve factor.
                    arRecMonth(i - 1, MonthNo - 1).ReserveELCComponent = ((SumAssured * 0.5 * arRec(i - 1).ABARSumAss) + (1.6666666666666667 * (Pow(1 + ReserveEscRate, PremiumPaymentTerm)) * arRec(i - 1).ABAREx)) * arRecMonth(i - 1, MonthNo - 1).PolicyIFend

                End If


                If i = PremiumPaymentTerm Then
                    ' Surplus left over after paying sum assured plus vested bonus to survivors.
                    arRec(i - 1).SurplusASOutgo = (arRecMonth(i - 1, MonthNo - 1).ASAfterRevBonus - ((SumAssured + arRec(i - 1).VestedBonusAtStart) * arRecMonth(i - 1, MonthNo - 1).PolicyIFend))
                    arRecMonth(i - 1, MonthNo - 1).SurplusAfterReserveELCComponent = arRec(i - 1).SurplusASOutgo - arRecMonth(i - 1, MonthNo - 1).ReserveELCComponent
                    arRecMonth(i - 1, MonthNo - 1).Tax = arRecMonth(i - 1, MonthNo - 1).SurplusAfterReserveELCComponent * TaxRate
                    arRecMonth(i - 1, MonthNo - 1).SurplusAfterTax = arRec(i - 1).SurplusASOutgo - arRecMonth(i - 1, MonthNo - 1).Tax
                    ' 10% shareholder share of the surplus after reserve and tax.
                    arRecMonth(i - 1, MonthNo - 1).SHTransferTerminalBonus = (arRecMonth(i - 1, MonthNo - 1).SurplusAfterReserveELCComponent - arRecMonth(i - 1, MonthNo - 1).Tax) * 0.1

                    ' Closing fund rebuilt once reserve, tax and transfer are known.
                    arRecMonth(i - 1, MonthNo - 1).AsAtEnd = arRecMonth(i - 1, MonthNo - 1).ASAfterRevBonus - arRecMonth(i - 1, MonthNo - 1).ReserveELCComponent - arRecMonth(i - 1, MonthNo - 1).Tax - arRecMonth(i - 1, MonthNo - 1).SHTransferTerminalBonus
                    If IsError(arRecMonth(i - 1, MonthNo - 1).AsAtEnd / arRecMonth(i - 1, MonthNo - 1).PolicyIFend) = True Then
                        arRecMonth(i - 1, MonthNo - 1).AsAtEndPP = 0
                    Else
                        arRecMonth(i - 1, MonthNo - 1).AsAtEndPP = arRecMonth(i - 1, MonthNo - 1).AsAtEnd / arRecMonth(i - 1, MonthNo - 1).PolicyIFend
                    End If

                    ' Per-policy excess of the closing fund over sum assured plus vested bonus.
                    arRec(i - 1).TerminalBonus = arRecMonth(i - 1, MonthNo - 1).AsAtEndPP - SumAssured - arRec(i - 1).VestedBonusAtStart

                End If

            Next i

            ' i is PremiumPaymentTerm + 1 here, so this reads the final year.
            Return arRec(i - 2).TerminalBonus

        Catch ex As Exception
            ' Exceptions from the projection or the lookups go back to the caller.
            Throw ex
        End Try

    End Function


End Class
