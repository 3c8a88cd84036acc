' Projects a single policy month by month over its premium-paying term and returns the terminal
' bonus per surviving policy at the end of that term. The month rows hold the policy count in
' force, deaths, premiums, expenses, commission, investment growth and the year-end reversionary
' bonus. Each month opens from the previous month's closing fund, and January opens from the prior
' year's December row, so months must be filled in order. In the final year the fund left after
' paying the sum assured and vested bonus to survivors is taxed and split 90/10 between
' policyholders and shareholders. The terminal bonus is the per-policy fund minus the sum assured
' and vested bonus. Every rate table is read through getValueForDArray, and the FS_ variant
' differs in bonus table, death benefit and reserve handling.
Partial Public Class EBIParameters
    ''' <summary>
    ''' Returns the terminal bonus per policy for the given entry age, gender code, premium
    ''' frequency, instalment premium and sum assured. PremiumPaymentTerm must be at least 1: with
    ''' zero the loops never run and the final read of the yearly array falls outside its bounds.
    ''' Frequency is the number of premiums a year, so the annual premium is Frequency times
    ''' BasePremium; for example 12 instalments of 1000 make 12000.
    ''' </summary>
    Public Shared Function GetTerminalBonus10(ByVal PremiumPaymentTerm As Integer, _
                                            ByVal Age1 As Integer, ByVal GenderID As Integer, _
                                            ByVal Frequency As Integer, _
                                            ByVal BasePremium As Double, ByVal SumAssured As Double) As Double
        'Create output array
        Dim Output(-1 + PremiumPaymentTerm, 12) As TraditionalOutputParameters 'month, To keep monthly values by Year
        ' Output is indexed by (year - 1, month), with months stored in columns 1 to 12 and column
        ' 0 left empty. Output1 holds one row per policy year, index 0 to PremiumPaymentTerm - 1,
        ' and only its last row receives the maturity results.
        Dim Output1(-1 + PremiumPaymentTerm) As TraditionalOutputParameters  'year
        ' Instance used only for the rate-table lookups through getValueForDArray.
        Dim EBIParams As New EBIParameters


        'Declare all variables
        Dim PolicyT As Integer
        Dim AnnualPT As Integer
        Dim HalfYearlyPT As Double
        Dim YearlyPT, InitialPremExpRate, InitialCommisRate As Double
        Dim VestingRate As Double
        Dim TaxRate As Double
        Dim IniFixExp, RenFixExp, PreFixedExp, SurrFixedExp, TotalCommission, InflationRateLife As Double
        Dim InflationRateWL As Double
        Dim RenExp, CommisRate, TotExpAndComm As Double
        Dim YearRelExp, RevenYieldRate As Double
        Dim ClaimEWL, ClaimInt As Double
        Dim Mnt, PIFPC, InterestRate As Double
        ' The projection starts with one policy, so PolicyIFstarts and PolicyIFend are the
        ' surviving fraction of that policy, and fund amounts multiplied by them are per original
        ' policy.
        Dim PolicyNo As Integer = 1
        Dim PP As Integer
        Dim IntRate As Double
        Dim CommisScale As Integer
        Dim PolicyTerm As Integer
        Dim FstExp, PRelatedExp, Inflation, RenFixedExp As Double
        Dim RevenYieldEndowRate As Double
        Dim Nfrequency As Double
        Dim QF_PC, ProjLICMortality, TotalDisc, InterimInflation, TotDeath As Double
        Dim Bonusrate, RevBonus, ReserveBonusRate, ReserveBonus As Double
        Dim MortalityRate As Double
        Dim IntExp As Double = 0
        Dim GenderAge, MortalityAge, AgeStartYr As Integer
        Dim MonFER As Double
        Dim MaintenFixExp, GeneralExpRate As Double
        ' Counts months across the whole projection, from 1 to PremiumPaymentTerm * 12, and drives
        ' the premium timing, the first-year expense rule and the reserve month.
        Dim MonthNo As Double = 0

        'Set required paramneters
        QF_PC = 0.9
        VestingRate = 0.1      '% of monthly resarve accumulating in SH transfer fund
        ' Lowers the mortality factor for ages over 30: 0.9 - 0.1 = 0.8 instead of 0.9.
        Dim QF_BASE As Double = 0.1

        ' Used two ways: it grosses up the tax on the reversionary bonus cost, and it is charged
        ' flat on the maturity surplus.
        TaxRate = 0.1416

        RevenYieldRate = 0.099        'Recurring Revenue Yield Assumption for Unit Linked products
        ' A one-off amount charged only in the first month: 1120 plus the first commission-table
        ' rate times the annual premium times 0.103. With an annual premium of 12000 and a table
        ' rate r, this gives 1120 + 1236r.
        IniFixExp = 1120 + (EBIParams.getValueForDArray("WL_Commission", 1, 1) * (Frequency * BasePremium) * 0.103)
        InitialPremExpRate = 0.0002
        PreFixedExp = 0.112
        PRelatedExp = 0.048

        'Renewal Expenses
        RenFixExp = 0.032

        'Maintenance expenses
        MaintenFixExp = 0.0165
        ' Applied once per month, so the inflation index compounds monthly and not yearly.
        InflationRateWL = 0.004471698917043021
        ' Raised to the power PremiumPaymentTerm in the final-month expense reserve.
        GeneralExpRate = 0.0414               'General Expense Reserve is to cover expenses incurred during the send-off period between the last monthly premium and made up premium.

        'Level payments
        Nfrequency = 12 / Frequency 'defines how many months between two consecutive premiums

        ' Any failure from a table lookup or an array index propagates to the caller through the
        ' Catch block.
        Try
            'Year By Year Recursion
            For PP = 1 To PremiumPaymentTerm 'PremiumPaymentTerm is the Annual level premium paying term
                'Instantiate the output array

                Output1(PP - 1) = New TraditionalOutputParameters
                Output1(PP - 1).Year = PP
                ' Attained age for the year; for example Age1 35 gives age 37 in year 3. It stays
                ' the same for all twelve months of the year.
                Output1(PP - 1).Age = PP + Age1 - 1
                GenderAge = Output1(PP - 1).Age

                'month by month recursion
                For PolicyT = 1 To 12 'p/months;one calendar year

                    ' Incremented before any use, so the first month of the projection is MonthNo
                    ' 1.
                    MonthNo = MonthNo + 1
                    Output(PP - 1, PolicyT) = New TraditionalOutputParameters

                    'Determine policies in force at start
                    If PP = 1 And PolicyT = 1 Then
                        ' Only the very first month starts from the initial policy count; every
                        ' later month continues from the previous month's closing count.
                        Output(PP - 1, PolicyT).PolicyIFstarts = PolicyNo
                    Else
                        If PolicyT = 1 Then
                            ' January continues from December of the previous year, so the prior
                            ' year's row 12 must already be filled.
                            Output(PP - 1, PolicyT).PolicyIFstarts = Output(PP - 2, 12).PolicyIFend
                        Else : Output(PP - 1, PolicyT).PolicyIFstarts = Output(PP - 1, PolicyT - 1).PolicyIFend
                        End If
                    End If

                    'Qx

                    If Output1(PP - 1).Age > 30 Then
                        ' ExpQ_PC scales the table mortality: 0.8 above age 30 and 0.9 at age 30
                        ' or below.
                        Output(PP - 1, PolicyT).ExpQ_PC = QF_PC - QF_BASE
                    Else
                        Output(PP - 1, PolicyT).ExpQ_PC = QF_PC
                    End If
                    If GenderID = 0 Then
                        ' For GenderID 0 the mortality table is read one year older, and for any
                        ' other GenderID one year younger; the row read is then MortalityAge + 1.
                        ' Age 35 therefore reads row 37 for GenderID 0 and row 35 otherwise.
                        MortalityAge = GenderAge + 1
                    Else : MortalityAge = GenderAge - 1
                    End If
                    ProjLICMortality = EBIParams.getValueForDArray("WL_lic94-96", MortalityAge + 1, 1)
                    ' Converts the scaled annual rate to a monthly rate with the same survival
                    ' over twelve months. For a table rate of 0.002 and factor 0.9, the annual
                    ' rate is 0.0018 and the monthly rate is 1 - 0.9982^(1/12), about 0.00015.
                    Output(PP - 1, PolicyT).DeathRate = 1 - (1 - ProjLICMortality * Output(PP - 1, PolicyT).ExpQ_PC) ^ (1 / 12)
                    Output(PP - 1, PolicyT).DeathNumbers = Output(PP - 1, PolicyT).PolicyIFstarts * Output(PP - 1, PolicyT).DeathRate
                    ' The closing count becomes next month's opening count, so deaths reduce all
                    ' later premiums, expenses and benefits.
                    Output(PP - 1, PolicyT).PolicyIFend = Output(PP - 1, PolicyT).PolicyIFstarts - Output(PP - 1, PolicyT).DeathNumbers

                    'Total Premium
                    If (MonthNo - 1) Mod Nfrequency = 0 Then
                        ' The premium is scaled by the policies in force at the start of the
                        ' month.
                        Output(PP - 1, PolicyT).PremiumIncome = BasePremium * Output(PP - 1, PolicyT).PolicyIFstarts
                    Else : Output(PP - 1, PolicyT).PremiumIncome = 0
                    End If

                    ' Running total of all premiums received so far, including this month's, and
                    ' never reset between years; it is the death benefit at very young ages.
                    TotalDisc = TotalDisc + Output(PP - 1, PolicyT).PremiumIncome

                    'Total Expenses
                    If PP = 1 And PolicyT = 1 Then
                        ' Charged once, in the first month; for example a sum assured of 500000
                        ' adds 500000 * 0.0002 = 100 to IniFixExp.
                        Output(PP - 1, PolicyT).InitialFixedExp = IniFixExp + (SumAssured * InitialPremExpRate)
                    Else : Output(PP - 1, PolicyT).InitialFixedExp = 0
                    End If

                    ' Premium-related initial expense applies only within the first twelve
                    ' projection months.
                    If MonthNo > 12 Then 'only for the first year
                        Output(PP - 1, PolicyT).InitialPremRelatedExp = 0
                    ElseIf MonthNo = 1 Then
                        ' In the first month 16% (0.112 + 0.048) of the annual premium is charged,
                        ' plus 3.2% of the premium received. With 12 instalments of 1000 this is
                        ' 12000 * 0.16 + 1000 * 0.032 = 1952. Months 2 to 12 charge only the 3.2%.
                        Output(PP - 1, PolicyT).InitialPremRelatedExp = (Frequency * BasePremium) * (PreFixedExp + PRelatedExp) + Output(PP - 1, PolicyT).PremiumIncome * RenFixExp
                    Else : Output(PP - 1, PolicyT).InitialPremRelatedExp = Output(PP - 1, PolicyT).PremiumIncome * RenFixExp
                    End If

                    'inflation computed for each month
                    If PP = 1 And PolicyT = 1 Then
                        ' The index starts at 1 and grows by (1 + InflationRateWL) each month, so
                        ' month 13 holds (1 + InflationRateWL)^12.
                        Output(PP - 1, PolicyT).Inflation = 1
                    Else
                        If PolicyT = 1 Then
                            ' Links across the year boundary from the previous year's December
                            ' value.
                            Output(PP - 1, PolicyT).Inflation = Output(PP - 2, 12).Inflation * (1 + InflationRateWL)
                        Else
                            Output(PP - 1, PolicyT).Inflation = Output(PP - 1, PolicyT - 1).Inflation * (1 + InflationRateWL)
                        End If
                    End If

                    'Renewal Expense, the 200 increases at a rate of inflation
                    If PP = PremiumPaymentTerm + 1 Then
                        ' Inside this loop PP never exceeds PremiumPaymentTerm, so
                        ' InterimInflation is 350 in every month.
                        InterimInflation = 200
                    Else : InterimInflation = 200 + 150
                    End If

                    ' A monthly twelfth of the inflated fixed amount plus a twelfth of 1.65% of
                    ' the annual premium, both per policy in force. In month 1, with one policy,
                    ' index 1 and an annual premium of 12000: 350 / 12 + 12000 * 0.0165 / 12 =
                    ' 29.17 + 16.50 = 45.67.
                    Output(PP - 1, PolicyT).RenewalFixedExp = (Output(PP - 1, PolicyT).PolicyIFstarts * Output(PP - 1, PolicyT).Inflation * InterimInflation) / 12 + Output(PP - 1, PolicyT).PolicyIFstarts * MaintenFixExp * (Frequency * BasePremium) / 12

                    'Commision
                    If PP > 10 Then
                        ' Commission-table rows run by policy year and are capped at row 10, so
                        ' year 10 and every later year share the same rate.
                        CommisScale = 10
                    Else : CommisScale = PP
                    End If

                    InitialCommisRate = EBIParams.getValueForDArray("WL_Commission", CommisScale, 1)

                    ' Commission follows premium income, so it is zero in months without a
                    ' premium.
                    Output(PP - 1, PolicyT).Commission = InitialCommisRate * Output(PP - 1, PolicyT).PremiumIncome

                    ' Every expense and commission item for the month, deducted from the fund
                    ' before growth.
                    Output(PP - 1, PolicyT).TotExpAndCommission = Output(PP - 1, PolicyT).InitialFixedExp + Output(PP - 1, PolicyT).InitialPremRelatedExp + Output(PP - 1, PolicyT).RenewalFixedExp + Output(PP - 1, PolicyT).Commission

                    'Asset Share before growth
                    If PP = 1 And PolicyT = 1 Then
                        ' The first month has no opening fund, so it starts from that month's
                        ' premium less its outgo.
                        Output(PP - 1, PolicyT).ASBeforeGrowth = Output(PP - 1, PolicyT).PremiumIncome - Output(PP - 1, PolicyT).TotExpAndCommission
                    Else
                        If PolicyT = 1 Then
                            ' The fund carries forward from the previous month's AsAtEnd,
                            ' including across the year boundary.
                            Output(PP - 1, PolicyT).ASBeforeGrowth = Output(PP - 2, 12).AsAtEnd + Output(PP - 1, PolicyT).PremiumIncome - Output(PP - 1, PolicyT).TotExpAndCommission
                        Else : Output(PP - 1, PolicyT).ASBeforeGrowth = Output(PP - 1, PolicyT - 1).AsAtEnd + Output(PP - 1, PolicyT).PremiumIncome - Output(PP - 1, PolicyT).TotExpAndCommission
                        End If
                    End If

                    'Monthly Revenue Yield rate
                    If PolicyT > PremiumPaymentTerm * 12 Then
                        Output(PP - 1, PolicyT).MonthlyFER = 0
                    Else
                        ' Monthly equivalent of the 9.9% annual yield: 1.099^(1/12) - 1, about
                        ' 0.0079 per month.
                        Output(PP - 1, PolicyT).MonthlyFER = (1 + RevenYieldRate) ^ (1 / 12) - 1
                    End If

                    ' Growth applies to the fund after this month's premium and expenses, so the
                    ' premium earns a full month of growth.
                    Output(PP - 1, PolicyT).ASAfterGrowth = Output(PP - 1, PolicyT).ASBeforeGrowth * (1 + Output(PP - 1, PolicyT).MonthlyFER)

                    'Asset Share per Premium after Growth
                    If IsError(Output(PP - 1, PolicyT).ASAfterGrowth / Output(PP - 1, PolicyT).PolicyIFstarts) = True Then
                        Output(PP - 1, PolicyT).ASPPAfterGrowth = 0
                    Else
                        ' Fund per policy in force at the start of the month.
                        Output(PP - 1, PolicyT).ASPPAfterGrowth = Output(PP - 1, PolicyT).ASAfterGrowth / Output(PP - 1, PolicyT).PolicyIFstarts
                    End If

                    'Reversionary Bonus
                    If PolicyT Mod 12 = 0 Then
                        ' The rate is read only in month 12, by entry age Age1 and column
                        ' PremiumPaymentTerm - 9. A term of 15 reads column 6. The arguments do
                        ' not change between years, so every year declares the same amount.
                        Bonusrate = EBIParams.getValueForDArray("WL_ReversionaryBonus10", Age1, PremiumPaymentTerm - 9)
                        ' The bonus is a fraction of the sum assured, declared at the end of each
                        ' policy year.
                        Output(PP - 1, PolicyT).ReversionaryBonus = SumAssured * Bonusrate

                    Else : Output(PP - 1, PolicyT).ReversionaryBonus = 0
                    End If

                    'Vested Bonus at start
                    If MonthNo > (PremiumPaymentTerm * 12) + 1 Then
                        Output(PP - 1, PolicyT).VestedBonusAtStart = 0
                    Else
                        If PP = 1 And PolicyT = 1 Then
                            Output(PP - 1, PolicyT).VestedBonusAtStart = 0
                        Else
                            If PolicyT = 1 Then
                                ' Vested bonus at the start of a month is the prior month's vested
                                ' bonus plus any bonus declared in that month. Because bonuses are
                                ' declared only in month 12, the total steps up each January and
                                ' stays flat for the rest of the year.
                                Output(PP - 1, PolicyT).VestedBonusAtStart = Output(PP - 2, 12).ReversionaryBonus + Output(PP - 2, 12).VestedBonusAtStart
                            Else : Output(PP - 1, PolicyT).VestedBonusAtStart = Output(PP - 1, PolicyT - 1).ReversionaryBonus + Output(PP - 1, PolicyT - 1).VestedBonusAtStart
                            End If
                        End If
                    End If

                    'Death Outgo
                    If GenderAge < 7 Then
                        ' Below attained age 7 a death pays back the premiums received to date,
                        ' TotalDisc. From age 7 it pays twice the sum assured plus vested bonus,
                        ' floored at zero, per death in the month.
                        Output(PP - 1, PolicyT).DeathOutgo = TotalDisc * Output(PP - 1, PolicyT).DeathNumbers
                    Else : Output(PP - 1, PolicyT).DeathOutgo = Math.Max(SumAssured * 2 + Output(PP - 1, PolicyT).VestedBonusAtStart, 0) * Output(PP - 1, PolicyT).DeathNumbers
                    End If

                    'Asset After Exits but before vesting
                    Output(PP - 1, PolicyT).ASAfterExitsBeforeSHtransfer = Output(PP - 1, PolicyT).ASAfterGrowth - Output(PP - 1, PolicyT).DeathOutgo

                    If PolicyT Mod 12 = 0 Then
                        ' The month-12 row uses the next age because the bonus declared there
                        ' takes effect from the following year.
                        AgeStartYr = GenderAge + 1
                    Else
                        AgeStartYr = GenderAge
                    End If

                    'Cost of Bonus
                    If GenderID = 0 Then
                        ' Cost-of-bonus factors are read by age and by PremiumPaymentTerm - PP +
                        ' 1, the years remaining including the current one. In year 3 of a 15-year
                        ' term, column 13 is read.
                        Output(PP - 1, PolicyT).ABARCostofBonus = EBIParams.getValueForDArray("WL_ABARCostofBonusMale", AgeStartYr, PremiumPaymentTerm - PP + 1)
                    Else : Output(PP - 1, PolicyT).ABARCostofBonus = EBIParams.getValueForDArray("WL_ABARCostofBonusFemale", AgeStartYr, PremiumPaymentTerm - PP + 1)
                    End If

                    ' The cost is nonzero only in month 12, when a bonus is declared. On that cost
                    ' the shareholder transfer is cost / 0.9 * 0.1, and tax is (cost + transfer)
                    ' grossed up at 14.16%. A cost of 900 gives a transfer of 100 and tax of 1000
                    ' / 0.8584 * 0.1416, about 164.96; these two, times the policies in force at
                    ' the month's end, come off the fund.
                    Output(PP - 1, PolicyT).CostofBonusPP = Output(PP - 1, PolicyT).ABARCostofBonus * Output(PP - 1, PolicyT).ReversionaryBonus

                    'surplus outgo 1
                    Output(PP - 1, PolicyT).SHTransferPP = (Output(PP - 1, PolicyT).CostofBonusPP / 0.9) * VestingRate

                    'SH Tax Reversionary Bonus
                    Output(PP - 1, PolicyT).TaxReversionaryBonus = (Output(PP - 1, PolicyT).CostofBonusPP + Output(PP - 1, PolicyT).SHTransferPP) / (1 - TaxRate) * TaxRate

                    'Asset Share After Rev Bonus
                    Output(PP - 1, PolicyT).ASAfterRevBonus = Output(PP - 1, PolicyT).ASAfterExitsBeforeSHtransfer - ((Output(PP - 1, PolicyT).SHTransferPP + Output(PP - 1, PolicyT).TaxReversionaryBonus) * Output(PP - 1, PolicyT).PolicyIFend)

                    'Surplus Outgo at maturity
                    Output(PP - 1, PolicyT).SurplusASOutgo = 0        'surplus at maturity at end of the policy term

                    'ABARSumAssured

                    If MonthNo > (PremiumPaymentTerm * 12) + 1 Then
                        Output(PP - 1, PolicyT).ABARSumAss = 0
                    Else
                        If GenderID = 0 Then
                            ' Reserve factor by the month's age, column 1. Together with ABAREx it
                            ' is only used in the final month's expense reserve.
                            Output(PP - 1, PolicyT).ABARSumAss = EBIParams.getValueForDArray("WL_ABARforReserveMale", AgeStartYr, 1)
                        Else : Output(PP - 1, PolicyT).ABARSumAss = EBIParams.getValueForDArray("WL_ABARforReserveFemale", AgeStartYr, 1)
                        End If
                    End If

                    'ABARRate Multiplied by Expense Reserve
                    If MonthNo > (PremiumPaymentTerm * 12) + 1 Then
                        Output(PP - 1, PolicyT).ABAREx = 0
                    Else
                        If GenderID = 0 Then
                            Output(PP - 1, PolicyT).ABAREx = EBIParams.getValueForDArray("WL_abarforExpenseReserveMale", AgeStartYr, 1)
                        Else : Output(PP - 1, PolicyT).ABAREx = EBIParams.getValueForDArray("WL_abarforExpenseReserveFemale", AgeStartYr, 1)
                        End If
                    End If

                    'Expense Reserve
                    If MonthNo = PremiumPaymentTerm * 12 Then
                        ' Set only in the last month of the term, where MonthNo =
                        ' PremiumPaymentTerm * 12. The reserve covers the sum assured times its
                        ' factor plus a fixed per-policy amount raised by (1 +
                        ' GeneralExpRate)^PremiumPaymentTerm times the expense factor, for each
                        ' policy still in force.
                        Output(PP - 1, PolicyT).ReserveELCComponent = (SumAssured * Output(PP - 1, PolicyT).ABARSumAss + 16.666666666666668 * (1 + GeneralExpRate) ^ PremiumPaymentTerm * Output(PP - 1, PolicyT).ABAREx) * Output(PP - 1, PolicyT).PolicyIFend
                    Else
                        ' In every other month no reserve is held, so the month's closing fund
                        ' passes straight to the next month.
                        Output(PP - 1, PolicyT).ReserveELCComponent = 0
                    End If


                    'surplus after Reserve_ELC component
                    Output(PP - 1, PolicyT).SurplusAfterReserveELCComponent = 0

                    'Tax
                    Output(PP - 1, PolicyT).Tax = 0

                    'Surplus After Tax

                    Output(PP - 1, PolicyT).SurplusAfterTax = 0

                    'surplus per premium 1
                    If IsError(Output(PP - 1, PolicyT).SurplusAfterTax * 0.9 / Output(PP - 1, PolicyT).PolicyIFend) = True Then
                        Output(PP - 1, PolicyT).PHShareTerminalBonusPP = 0
                    Else
                        Output(PP - 1, PolicyT).PHShareTerminalBonusPP = 0
                    End If

                    'Surplus1
                    Output(PP - 1, PolicyT).SHTransferTerminalBonus = 0
                    'AsAtEnd
                    Output(PP - 1, PolicyT).AsAtEnd = Output(PP - 1, PolicyT).ASAfterRevBonus - Output(PP - 1, PolicyT).ReserveELCComponent - Output(PP - 1, PolicyT).Tax - Output(PP - 1, PolicyT).SHTransferTerminalBonus

                    'AsAtEndPP
                    If IsError(Output(PP - 1, PolicyT).AsAtEnd / Output(PP - 1, PolicyT).PolicyIFend) = True Then
                        ' Closing fund per policy in force at the end of the month. The final-year
                        ' block recomputes it for month 12.
                        Output(PP - 1, PolicyT).AsAtEndPP = 0
                    Else : Output(PP - 1, PolicyT).AsAtEndPP = Output(PP - 1, PolicyT).AsAtEnd / Output(PP - 1, PolicyT).PolicyIFend
                    End If


                    'TerminalBonus
                    Output(PP - 1, PolicyT).TerminalBonus = 0

                Next PolicyT

                'Output final values for Yearly table
                If PP = PremiumPaymentTerm And PolicyT = 13 Then

                    ' After the month loop PolicyT stands at 13, so this test holds whenever PP is
                    ' the last year, and PolicyT - 1 addresses month 12. The total bonus at
                    ' maturity is month 12's vested bonus plus its newly declared bonus.
                    Output1(PP - 1).VestedBonusAtStart = Output(PP - 1, PolicyT - 1).ReversionaryBonus + Output(PP - 1, PolicyT - 1).VestedBonusAtStart

                    If GenderID = 0 Then
                        ' AgeStartYr still holds the value from month 12, the age after the final
                        ' year.
                        Output1(PP - 1).ABARSumAss = EBIParams.getValueForDArray("WL_ABARforReserveMale", AgeStartYr, 1)

                    Else : Output1(PP - 1).ABARSumAss = EBIParams.getValueForDArray("WL_ABARforReserveFemale", AgeStartYr, 1)
                    End If

                    If GenderID = 0 Then
                        Output1(PP - 1).ABAREx = EBIParams.getValueForDArray("WL_abarforExpenseReserveMale", AgeStartYr, 1)
                    Else : Output1(PP - 1).ABAREx = EBIParams.getValueForDArray("WL_abarforExpenseReserveFemale", AgeStartYr, 1)
                    End If

                End If

                ' Maturity step. It runs after month 12 of the last year and overwrites that
                ' month's surplus, tax, shareholder transfer and closing fund, so it must follow
                ' the month loop.
                If PP = PremiumPaymentTerm Then

                    ' Fund left after paying every survivor the sum assured plus the total vested
                    ' bonus.
                    Output1(PP - 1).SurplusASOutgo = Output(PP - 1, PolicyT - 1).ASAfterRevBonus - ((SumAssured + Output1(PP - 1).VestedBonusAtStart) * Output(PP - 1, PolicyT - 1).PolicyIFend)

                    ' The final-month expense reserve is taken before tax. For a surplus of 10000
                    ' and a reserve of 0, tax is 1416, the after-tax surplus is 8584 and the
                    ' shareholder transfer is 858.40.
                    Output(PP - 1, PolicyT - 1).SurplusAfterReserveELCComponent = Output1(PP - 1).SurplusASOutgo - Output(PP - 1, PolicyT - 1).ReserveELCComponent

                    'Tax Surplus at Maturity
                    Output(PP - 1, PolicyT - 1).Tax = Output(PP - 1, PolicyT - 1).SurplusAfterReserveELCComponent * TaxRate

                    'Surplus After Tax
                    Output(PP - 1, PolicyT - 1).SurplusAfterTax = Output(PP - 1, PolicyT - 1).SurplusAfterReserveELCComponent - Output(PP - 1, PolicyT - 1).Tax


                    'surplus per premium
                    If IsError(Output(PP - 1, PolicyT - 1).SurplusAfterTax * 0.9 / Output(PP - 1, PolicyT - 1).PolicyIFend) = True Then
                        Output(PP - 1, PolicyT - 1).PHShareTerminalBonusPP = 0
                    Else
                        ' Policyholders' 90% of the after-tax surplus, per policy in force at
                        ' maturity.
                        Output(PP - 1, PolicyT - 1).PHShareTerminalBonusPP = Output(PP - 1, PolicyT - 1).SurplusAfterTax * 0.9 / Output(PP - 1, PolicyT - 1).PolicyIFend
                    End If

                    'Surplus
                    Output(PP - 1, PolicyT - 1).SHTransferTerminalBonus = Output(PP - 1, PolicyT - 1).SurplusAfterTax * VestingRate

                    'AsAtEnd
                    Output(PP - 1, PolicyT - 1).AsAtEnd = Output(PP - 1, PolicyT - 1).ASAfterRevBonus - Output(PP - 1, PolicyT - 1).ReserveELCComponent - Output(PP - 1, PolicyT - 1).Tax - Output(PP - 1, PolicyT - 1).SHTransferTerminalBonus

                    'AsAtEndPP
                    If IsError(Output(PP - 1, PolicyT - 1).AsAtEnd / Output(PP - 1, PolicyT - 1).PolicyIFend) = True Then
                        Output(PP - 1, PolicyT - 1).AsAtEndPP = 0
                    Else
                        ' Closing fund per survivor, after reserve, tax and shareholder transfer.
                        ' The terminal bonus then subtracts the sum assured and the total vested
                        ' bonus, so it is the per-policy excess above the guaranteed maturity
                        ' amount.
                        Output(PP - 1, PolicyT - 1).AsAtEndPP = Output(PP - 1, PolicyT - 1).AsAtEnd / Output(PP - 1, PolicyT - 1).PolicyIFend
                    End If
                    'Terminal Bonus
                    Output1(PP - 1).TerminalBonus = Output(PP - 1, PolicyT - 1).AsAtEndPP - SumAssured - Output1(PP - 1).VestedBonusAtStart

                End If

            Next PP

            ' After Next PP the counter is PremiumPaymentTerm + 1, so PP - 2 is the last yearly
            ' row; a term of 12 leaves PP at 13 and reads index 11.
            Return Output1(PP - 2).TerminalBonus
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Runs the same monthly projection and returns the per-policy terminal bonus at the end of the
    ''' term, with three differences. It reads bonus rates from FS_BonusRates10, and a death from
    ''' age 7 pays one times the sum assured plus vested bonus. The maturity step taxes the surplus
    ''' without deducting an expense reserve. It has the same precondition that PremiumPaymentTerm
    ''' is at least 1.
    ''' </summary>
    Public Shared Function FS_GetTerminalBonus10(ByVal PremiumPaymentTerm As Integer, _
                                            ByVal Age1 As Integer, ByVal GenderID As Integer, _
                                            ByVal Frequency As Integer, _
                                            ByVal BasePremium As Double, ByVal SumAssured As Double) As Double
        'Create output array
        Dim Output(-1 + PremiumPaymentTerm, 12) As TraditionalOutputParameters 'month, To keep monthly values by Year
        ' Same layout as the other function: monthly rows by (year - 1, month 1 to 12), and one
        ' yearly row per policy year.
        Dim Output1(-1 + PremiumPaymentTerm) As TraditionalOutputParameters  'year
        Dim EBIParams As New EBIParameters


        'Declare all variables
        Dim PolicyT As Integer
        Dim AnnualPT As Integer
        Dim HalfYearlyPT As Double
        Dim YearlyPT, InitialPremExpRate, InitialCommisRate As Double
        Dim VestingRate As Double
        Dim TaxRate As Double
        Dim IniFixExp, RenFixExp, PreFixedExp, SurrFixedExp, TotalCommission, InflationRateLife As Double
        Dim InflationRateWL As Double
        Dim RenExp, CommisRate, TotExpAndComm As Double
        Dim YearRelExp, RevenYieldRate As Double
        Dim ClaimEWL, ClaimInt As Double
        Dim Mnt, PIFPC, InterestRate As Double
        ' One starting policy, so every in-force count is a surviving fraction of it.
        Dim PolicyNo As Integer = 1
        Dim PP As Integer
        Dim IntRate As Double
        Dim CommisScale As Integer
        Dim PolicyTerm As Integer
        Dim FstExp, PRelatedExp, Inflation, RenFixedExp As Double
        Dim RevenYieldEndowRate As Double
        Dim Nfrequency As Double
        Dim QF_PC, ProjLICMortality, TotalDisc, InterimInflation, TotDeath As Double
        Dim Bonusrate, RevBonus, ReserveBonusRate, ReserveBonus As Double
        Dim MortalityRate As Double
        Dim IntExp As Double = 0
        Dim GenderAge, MortalityAge, AgeStartYr As Integer
        Dim MonFER As Double
        Dim MaintenFixExp, GeneralExpRate As Double
        ' Projection-wide month counter, 1 to PremiumPaymentTerm * 12.
        Dim MonthNo As Double = 0

        'Set required paramneters
        QF_PC = 0.9
        VestingRate = 0.1      '% of monthly resarve accumulating in SH transfer fund
        ' Above age 30 the mortality factor drops from 0.9 to 0.8.
        Dim QF_BASE As Double = 0.1

        ' Grosses up the bonus-cost tax and is charged flat on the maturity surplus.
        TaxRate = 0.1416

        RevenYieldRate = 0.099        'Recurring Revenue Yield Assumption for Unit Linked products
        ' A first-month charge: 1120 plus the first commission rate times the annual premium times
        ' 0.103.
        IniFixExp = 1120 + (EBIParams.getValueForDArray("WL_Commission", 1, 1) * (Frequency * BasePremium) * 0.103)
        InitialPremExpRate = 0.0002
        PreFixedExp = 0.112
        PRelatedExp = 0.048

        'Renewal Expenses
        RenFixExp = 0.032

        'Maintenance expenses
        MaintenFixExp = 0.0165
        ' Compounded monthly into the inflation index.
        InflationRateWL = 0.004471698917043021
        GeneralExpRate = 0.0414               'General Expense Reserve is to cover expenses incurred during the send-off period between the last monthly premium and made up premium.

        'Level payments
        Nfrequency = 12 / Frequency 'defines how many months between two consecutive premiums

        ' Exceptions from lookups or indexing reach the caller through the Catch block.
        Try
            'Year By Year Recursion
            For PP = 1 To PremiumPaymentTerm 'PremiumPaymentTerm is the Annual level premium paying term
                'Instantiate the output array

                Output1(PP - 1) = New TraditionalOutputParameters
                Output1(PP - 1).Year = PP
                ' Attained age for the year, entry age plus completed years, the same in every
                ' month of it.
                Output1(PP - 1).Age = PP + Age1 - 1
                GenderAge = Output1(PP - 1).Age

                'month by month recursion
                For PolicyT = 1 To 12 'p/months;one calendar year

                    ' Advanced first, so the first month is MonthNo 1.
                    MonthNo = MonthNo + 1
                    Output(PP - 1, PolicyT) = New TraditionalOutputParameters

                    'Determine policies in force at start
                    If PP = 1 And PolicyT = 1 Then
                        Output(PP - 1, PolicyT).PolicyIFstarts = PolicyNo
                    Else
                        If PolicyT = 1 Then
                            ' January opens from the previous year's December count.
                            Output(PP - 1, PolicyT).PolicyIFstarts = Output(PP - 2, 12).PolicyIFend
                        Else : Output(PP - 1, PolicyT).PolicyIFstarts = Output(PP - 1, PolicyT - 1).PolicyIFend
                        End If
                    End If

                    'Qx

                    If Output1(PP - 1).Age > 30 Then
                        ' A scaling factor on table mortality: 0.8 above age 30 and 0.9 otherwise.
                        Output(PP - 1, PolicyT).ExpQ_PC = QF_PC - QF_BASE
                    Else
                        Output(PP - 1, PolicyT).ExpQ_PC = QF_PC
                    End If
                    If GenderID = 0 Then
                        ' The table is read at age + 2 for GenderID 0 and at the attained age
                        ' otherwise, once MortalityAge + 1 is applied.
                        MortalityAge = GenderAge + 1
                    Else : MortalityAge = GenderAge - 1
                    End If
                    ProjLICMortality = EBIParams.getValueForDArray("WL_lic94-96", MortalityAge + 1, 1)
                    ' Monthly rate with the same twelve-month survival as the scaled annual rate.
                    Output(PP - 1, PolicyT).DeathRate = 1 - (1 - ProjLICMortality * Output(PP - 1, PolicyT).ExpQ_PC) ^ (1 / 12)
                    Output(PP - 1, PolicyT).DeathNumbers = Output(PP - 1, PolicyT).PolicyIFstarts * Output(PP - 1, PolicyT).DeathRate
                    ' Deaths this month reduce the count carried into the next month.
                    Output(PP - 1, PolicyT).PolicyIFend = Output(PP - 1, PolicyT).PolicyIFstarts - Output(PP - 1, PolicyT).DeathNumbers

                    'Total Premium
                    If (MonthNo - 1) Mod Nfrequency = 0 Then
                        Output(PP - 1, PolicyT).PremiumIncome = BasePremium * Output(PP - 1, PolicyT).PolicyIFstarts
                    Else : Output(PP - 1, PolicyT).PremiumIncome = 0
                    End If

                    ' Cumulative premiums to date, the death benefit below age 7.
                    TotalDisc = TotalDisc + Output(PP - 1, PolicyT).PremiumIncome

                    'Total Expenses
                    If PP = 1 And PolicyT = 1 Then
                        ' The one-off initial charge, plus 0.02% of the sum assured, in the first
                        ' month only.
                        Output(PP - 1, PolicyT).InitialFixedExp = IniFixExp + (SumAssured * InitialPremExpRate)
                    Else : Output(PP - 1, PolicyT).InitialFixedExp = 0
                    End If

                    ' After the first twelve months no premium-related initial expense is charged.
                    If MonthNo > 12 Then 'only for the first year
                        Output(PP - 1, PolicyT).InitialPremRelatedExp = 0
                    ElseIf MonthNo = 1 Then
                        ' First month: 16% of the annual premium plus 3.2% of the premium
                        ' received; other first-year months charge only the 3.2%.
                        Output(PP - 1, PolicyT).InitialPremRelatedExp = (Frequency * BasePremium) * (PreFixedExp + PRelatedExp) + Output(PP - 1, PolicyT).PremiumIncome * RenFixExp
                    Else : Output(PP - 1, PolicyT).InitialPremRelatedExp = Output(PP - 1, PolicyT).PremiumIncome * RenFixExp
                    End If

                    'inflation computed for each month
                    If PP = 1 And PolicyT = 1 Then
                        Output(PP - 1, PolicyT).Inflation = 1
                    Else
                        If PolicyT = 1 Then
                            ' The inflation index chains across the year boundary from December.
                            Output(PP - 1, PolicyT).Inflation = Output(PP - 2, 12).Inflation * (1 + InflationRateWL)
                        Else
                            Output(PP - 1, PolicyT).Inflation = Output(PP - 1, PolicyT - 1).Inflation * (1 + InflationRateWL)
                        End If
                    End If

                    'Renewal Expense, the 200 increases at a rate of inflation
                    If PP = PremiumPaymentTerm + 1 Then
                        ' PP stays within the term inside this loop, so the fixed amount is 350 in
                        ' every month.
                        InterimInflation = 200
                    Else : InterimInflation = 200 + 150
                    End If

                    ' Per-policy monthly fixed expense, indexed for inflation, plus a twelfth of
                    ' 1.65% of the annual premium.
                    Output(PP - 1, PolicyT).RenewalFixedExp = (Output(PP - 1, PolicyT).PolicyIFstarts * Output(PP - 1, PolicyT).Inflation * InterimInflation) / 12 + Output(PP - 1, PolicyT).PolicyIFstarts * MaintenFixExp * (Frequency * BasePremium) / 12

                    'Commision
                    If PP > 10 Then
                        ' Policy years beyond 10 all use commission row 10.
                        CommisScale = 10
                    Else : CommisScale = PP
                    End If

                    InitialCommisRate = EBIParams.getValueForDArray("WL_Commission", CommisScale, 1)

                    ' Zero when no premium falls in the month.
                    Output(PP - 1, PolicyT).Commission = InitialCommisRate * Output(PP - 1, PolicyT).PremiumIncome

                    Output(PP - 1, PolicyT).TotExpAndCommission = Output(PP - 1, PolicyT).InitialFixedExp + Output(PP - 1, PolicyT).InitialPremRelatedExp + Output(PP - 1, PolicyT).RenewalFixedExp + Output(PP - 1, PolicyT).Commission

                    'Asset Share before growth
                    If PP = 1 And PolicyT = 1 Then
                        ' The first month has no opening fund.
                        Output(PP - 1, PolicyT).ASBeforeGrowth = Output(PP - 1, PolicyT).PremiumIncome - Output(PP - 1, PolicyT).TotExpAndCommission
                    Else
                        If PolicyT = 1 Then
                            ' Opening fund is the prior month's closing fund, taken from the
                            ' previous year's December row in January.
                            Output(PP - 1, PolicyT).ASBeforeGrowth = Output(PP - 2, 12).AsAtEnd + Output(PP - 1, PolicyT).PremiumIncome - Output(PP - 1, PolicyT).TotExpAndCommission
                        Else : Output(PP - 1, PolicyT).ASBeforeGrowth = Output(PP - 1, PolicyT - 1).AsAtEnd + Output(PP - 1, PolicyT).PremiumIncome - Output(PP - 1, PolicyT).TotExpAndCommission
                        End If
                    End If

                    'Monthly Revenue Yield rate
                    If PolicyT > PremiumPaymentTerm * 12 Then
                        Output(PP - 1, PolicyT).MonthlyFER = 0
                    Else
                        ' About 0.0079 per month, the monthly rate equivalent to 9.9% a year.
                        Output(PP - 1, PolicyT).MonthlyFER = (1 + RevenYieldRate) ^ (1 / 12) - 1
                    End If

                    Output(PP - 1, PolicyT).ASAfterGrowth = Output(PP - 1, PolicyT).ASBeforeGrowth * (1 + Output(PP - 1, PolicyT).MonthlyFER)

                    'Asset Share per Premium after Growth
                    If IsError(Output(PP - 1, PolicyT).ASAfterGrowth / Output(PP - 1, PolicyT).PolicyIFstarts) = True Then
                        Output(PP - 1, PolicyT).ASPPAfterGrowth = 0
                    Else
                        ' Grown fund divided by the policies in force at the start of the month.
                        Output(PP - 1, PolicyT).ASPPAfterGrowth = Output(PP - 1, PolicyT).ASAfterGrowth / Output(PP - 1, PolicyT).PolicyIFstarts
                    End If

                    'Reversionary Bonus
                    If PolicyT Mod 12 = 0 Then
                        ' Bonus rates for this variant are read by entry age and column
                        ' PremiumPaymentTerm - 9, so a term of 10 reads column 1.
                        Bonusrate = EBIParams.getValueForDArray("FS_BonusRates10", Age1, PremiumPaymentTerm - 9)
                        ' Declared only in month 12, as a fraction of the sum assured.
                        Output(PP - 1, PolicyT).ReversionaryBonus = SumAssured * Bonusrate

                    Else : Output(PP - 1, PolicyT).ReversionaryBonus = 0
                    End If

                    'Vested Bonus at start
                    If MonthNo > (PremiumPaymentTerm * 12) + 1 Then
                        Output(PP - 1, PolicyT).VestedBonusAtStart = 0
                    Else
                        If PP = 1 And PolicyT = 1 Then
                            Output(PP - 1, PolicyT).VestedBonusAtStart = 0
                        Else
                            If PolicyT = 1 Then
                                ' The running vested total rises by each year's declared bonus
                                ' from the following January.
                                Output(PP - 1, PolicyT).VestedBonusAtStart = Output(PP - 2, 12).ReversionaryBonus + Output(PP - 2, 12).VestedBonusAtStart
                            Else : Output(PP - 1, PolicyT).VestedBonusAtStart = Output(PP - 1, PolicyT - 1).ReversionaryBonus + Output(PP - 1, PolicyT - 1).VestedBonusAtStart
                            End If
                        End If
                    End If

                    'Death Outgo
                    If GenderAge < 7 Then
                        ' Below age 7 a death returns the premiums paid to date. Otherwise it pays
                        ' the sum assured plus vested bonus, not twice the sum assured, floored at
                        ' zero.
                        Output(PP - 1, PolicyT).DeathOutgo = TotalDisc * Output(PP - 1, PolicyT).DeathNumbers
                    Else : Output(PP - 1, PolicyT).DeathOutgo = Math.Max(SumAssured + Output(PP - 1, PolicyT).VestedBonusAtStart, 0) * Output(PP - 1, PolicyT).DeathNumbers
                    End If

                    'Asset After Exits but before vesting
                    Output(PP - 1, PolicyT).ASAfterExitsBeforeSHtransfer = Output(PP - 1, PolicyT).ASAfterGrowth - Output(PP - 1, PolicyT).DeathOutgo

                    If PolicyT Mod 12 = 0 Then
                        ' The month-12 row looks up the next age, matching the year the new bonus
                        ' starts.
                        AgeStartYr = GenderAge + 1
                    Else
                        AgeStartYr = GenderAge
                    End If

                    'Cost of Bonus
                    If GenderID = 0 Then
                        ' The column is the years remaining including the current one,
                        ' PremiumPaymentTerm - PP + 1.
                        Output(PP - 1, PolicyT).ABARCostofBonus = EBIParams.getValueForDArray("WL_ABARCostofBonusMale", AgeStartYr, PremiumPaymentTerm - PP + 1)
                    Else : Output(PP - 1, PolicyT).ABARCostofBonus = EBIParams.getValueForDArray("WL_ABARCostofBonusFemale", AgeStartYr, PremiumPaymentTerm - PP + 1)
                    End If

                    ' Nonzero only in month 12. The transfer and tax on this cost are then worked
                    ' out as in the other function and deducted per policy in force at the end of
                    ' the month.
                    Output(PP - 1, PolicyT).CostofBonusPP = Output(PP - 1, PolicyT).ABARCostofBonus * Output(PP - 1, PolicyT).ReversionaryBonus

                    'surplus outgo 1
                    Output(PP - 1, PolicyT).SHTransferPP = (Output(PP - 1, PolicyT).CostofBonusPP / 0.9) * VestingRate

                    'SH Tax Reversionary Bonus
                    Output(PP - 1, PolicyT).TaxReversionaryBonus = (Output(PP - 1, PolicyT).CostofBonusPP + Output(PP - 1, PolicyT).SHTransferPP) / (1 - TaxRate) * TaxRate

                    'Asset Share After Rev Bonus
                    Output(PP - 1, PolicyT).ASAfterRevBonus = Output(PP - 1, PolicyT).ASAfterExitsBeforeSHtransfer - ((Output(PP - 1, PolicyT).SHTransferPP + Output(PP - 1, PolicyT).TaxReversionaryBonus) * Output(PP - 1, PolicyT).PolicyIFend)

                    'Surplus Outgo at maturity


                    Output(PP - 1, PolicyT).SurplusASOutgo = 0        'surplus at maturity at end of the policy term
                    ' Monthly rows carry no maturity surplus or tax; those fields are set only in
                    ' the maturity step after the month loop.
                    Output(PP - 1, PolicyT).SurplusAfterReserveELCComponent = 0
                    Output(PP - 1, PolicyT).Tax = 0

                    'Surplus After Tax
                    Output(PP - 1, PolicyT).SurplusAfterTax = 0

                    'AsAtEnd
                    Output(PP - 1, PolicyT).AsAtEnd = Output(PP - 1, PolicyT).ASAfterRevBonus - Output(PP - 1, PolicyT).ReserveELCComponent - Output(PP - 1, PolicyT).Tax - Output(PP - 1, PolicyT).SHTransferTerminalBonus

                    'AsAtEndPP
                    If IsError(Output(PP - 1, PolicyT).AsAtEnd / Output(PP - 1, PolicyT).PolicyIFend) = True Then
                        ' Closing fund per policy in force at the end of the month.
                        Output(PP - 1, PolicyT).AsAtEndPP = 0
                    Else : Output(PP - 1, PolicyT).AsAtEndPP = Output(PP - 1, PolicyT).AsAtEnd / Output(PP - 1, PolicyT).PolicyIFend
                    End If


                    'TerminalBonus
                    Output(PP - 1, PolicyT).TerminalBonus = 0

                Next PolicyT

                'Output final values for Yearly table
                If PP = PremiumPaymentTerm And PolicyT = 13 Then

                    ' PolicyT is 13 after the month loop, so this runs in the last year and reads
                    ' month 12; the sum is the total bonus vested at maturity.
                    Output1(PP - 1).VestedBonusAtStart = Output(PP - 1, PolicyT - 1).ReversionaryBonus + Output(PP - 1, PolicyT - 1).VestedBonusAtStart

                    If GenderID = 0 Then
                        ' AgeStartYr still holds month 12's value, one year past the final
                        ' attained age.
                        Output1(PP - 1).ABARSumAss = EBIParams.getValueForDArray("WL_ABARforReserveMale", AgeStartYr, 1)

                    Else : Output1(PP - 1).ABARSumAss = EBIParams.getValueForDArray("WL_ABARforReserveFemale", AgeStartYr, 1)
                    End If

                    If GenderID = 0 Then
                        Output1(PP - 1).ABAREx = EBIParams.getValueForDArray("WL_abarforExpenseReserveMale", AgeStartYr, 1)
                    Else : Output1(PP - 1).ABAREx = EBIParams.getValueForDArray("WL_abarforExpenseReserveFemale", AgeStartYr, 1)
                    End If

                End If

                ' Maturity step. It replaces month 12's tax, transfer and closing fund, and must
                ' run after that month has been filled.
                If PP = PremiumPaymentTerm Then

                    ' Fund remaining after paying each survivor the sum assured plus the total
                    ' vested bonus.
                    Output1(PP - 1).SurplusASOutgo = Output(PP - 1, PolicyT - 1).ASAfterRevBonus - ((SumAssured + Output1(PP - 1).VestedBonusAtStart) * Output(PP - 1, PolicyT - 1).PolicyIFend)

                    'Tax Surplus at Maturity
                    Output(PP - 1, PolicyT - 1).Tax = Output1(PP - 1).SurplusASOutgo * TaxRate

                    'Surplus After Tax
                    Output(PP - 1, PolicyT - 1).SurplusAfterTax = Output1(PP - 1).SurplusASOutgo - Output(PP - 1, PolicyT - 1).Tax

                    'Surplus
                    Output(PP - 1, PolicyT - 1).SHTransferTerminalBonus = Output(PP - 1, PolicyT - 1).SurplusAfterTax * VestingRate

                    'AsAtEnd
                    Output(PP - 1, PolicyT - 1).AsAtEnd = Output(PP - 1, PolicyT - 1).ASAfterRevBonus - Output(PP - 1, PolicyT - 1).Tax - Output(PP - 1, PolicyT - 1).SHTransferTerminalBonus

                    'AsAtEndPP
                    If IsError(Output(PP - 1, PolicyT - 1).AsAtEnd / Output(PP - 1, PolicyT - 1).PolicyIFend) = True Then
                        ' Closing fund after tax and the 10% shareholder transfer. Unlike the
                        ' other function, no reserve is subtracted here. For a surplus of 10000,
                        ' tax is 1416 and the transfer is 858.40.
                        Output(PP - 1, PolicyT - 1).AsAtEndPP = 0
                    Else
                        ' Per-survivor closing fund. The terminal bonus is this figure less the
                        ' sum assured and the vested bonus.
                        Output(PP - 1, PolicyT - 1).AsAtEndPP = Output(PP - 1, PolicyT - 1).AsAtEnd / Output(PP - 1, PolicyT - 1).PolicyIFend
                    End If
                    'Terminal Bonus
                    Output1(PP - 1).TerminalBonus = Output(PP - 1, PolicyT - 1).AsAtEndPP - SumAssured - Output1(PP - 1).VestedBonusAtStart

                End If

            Next PP

            ' PP has run one past the term, so PP - 2 addresses the final yearly row that holds
            ' the terminal bonus.
            Return Output1(PP - 2).TerminalBonus
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
