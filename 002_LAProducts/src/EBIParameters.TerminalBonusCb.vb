' Projects a single policy month by month over its premium-paying term and returns a per-policy
' terminal bonus for the final year. Each year gets a row of twelve monthly cells, and each cell
' rolls forward from the previous cell's end values: units still in force, premiums, expenses,
' commission, asset growth, death outgo, reversionary bonus charges and survival benefits. Because
' of that chaining, months must be filled strictly in order. The two functions run the same
' projection but differ in growth rate, expense inflation, later-year bonus rate and which
' cost-of-bonus tables they read. In the last year, the surplus left after the maturity outgo, tax
' and a 10% share is turned into a per-policy asset, and the total vested bonus is subtracted from
' it to give the result.
Partial Public Class EBIParameters

#Region "Traditional BL - MoneyBack Limited Pay 10 Year"

    ''' <summary>
    ''' Returns the terminal bonus per initial policy at the end of year PremiumPaymentTerm. It
    ''' builds the monthly grid, then settles the final year's surplus. GenderID 0 selects the male
    ''' cost-of-bonus table and the +1 mortality row shift; any other value selects the female table
    ''' and the -1 shift. A PremiumPaymentTerm below 1 leaves the loop unrun, so the final index is
    ''' -1 and the exception is rethrown.
    ''' </summary>
    Public Shared Function CB_GetTerminalBonus10(ByVal PremiumPaymentTerm As Integer, ByVal Age1 As Integer, ByVal GenderID As Integer, ByVal Frequency As Integer, ByVal BasePremium As Double, ByVal SumAssured As Double) As Double

        ' Starting in-force count set to 1 below. Every money amount in the grid is therefore per
        ' policy written at outset.
        Dim BasicSA As Integer

        Dim death_rate As Double
        Dim Age As Integer

        'Assumptions
        Dim stretch As Double
        Dim CBReserve As Double
        Dim Maint_Exp_Per_Sum_Assrd, Inf_On_Maintenance As Double
        Dim Loading_PP_Freq_Others, LExp_Per_Sum_Assured, LPPExpsPerPrem, InterestRate As Double
        Dim Tax As Double
        Dim bonus As Double
        Dim Interst As Double
        Dim commn As Double
        Dim Age_picker, Total_Expenses_commn As Integer
        Dim RenewalPremExp As Double

        Dim nodeValue As Integer
        Dim NoOfYearOfPolicy_Inforce As Integer
        Dim NoOfMonths As Integer
        Dim ExpQx, Retire_Lapse As Double
        Dim temp1 As Double
        Dim PremiumIncome_total As Double


        ' One cell per year and month. Months are stored at indices 1 to 12, and column 0 is never
        ' filled.
        Dim TraditionalLimitedPay(0 To PremiumPaymentTerm - 1, 0 To 12) As TraditionalOutputParameters

        ' One summary record per year. Only the final year's record gets SurplusASOutgo,
        ' VestedBonusAtStart and TerminalBonus, and the return value reads that record.
        Dim TraditionalLimitedPay_MB(0 To PremiumPaymentTerm - 1) As TraditionalOutputParameters
        ' Instance needed only to call the table lookup getValueForDArray for mortality and
        ' cost-of-bonus rates.
        Dim ObjEBIParameters As New EBIParameters()

        Dim IntialPrem_CmiFactor As Double
        Dim TY As Double

        'INtim to be placed at the start a year
        Dim Init_MonthPoint_Totyrs As Double
        Dim Init_MonthPoint_Int As Double

        BasicSA = 1
        ' Multiplier on the looked-up mortality rate. Retire_Lapse is taken off it for ages above
        ' 30, giving 0.7 at age 30 or below and 0.6 above.
        ExpQx = 0.7
        Retire_Lapse = 0.1

        ' Tax rate used twice: grossed up on the reversionary bonus charge, and applied to the
        ' final-year surplus.
        Tax = 0.1352

        ' Annual growth rate on the asset share. It is converted to an equivalent monthly rate in
        ' each cell.
        stretch = 0.096

        ' CBReserve plus 0.0002 of SumAssured is charged once, in the first month. With SumAssured
        ' 100000 that is 2690 + 20 = 2710.
        CBReserve = 2690
        LExp_Per_Sum_Assured = 0.0002
        Loading_PP_Freq_Others = 0.3301
        LPPExpsPerPrem = 0
        IntialPrem_CmiFactor = 0
        Maint_Exp_Per_Sum_Assrd = 0.0142
        ' Monthly compounding on the maintenance expense index. Over 12 months it gives about
        ' (1.0061229)^12 ≈ 1.076.
        Inf_On_Maintenance = 0.00612287377157017
        InterestRate = 0.012199999999999996

        ' Months between premium dates. Frequency 12 gives 1 (every month), 4 gives 3, 2 gives 6
        ' and 1 gives 12. Integer operands with / still give a Double here.
        Init_MonthPoint_Totyrs = 12 / Frequency

        ' Running month counter across all years, from 1 up to PremiumPaymentTerm*12. It drives
        ' premium timing and the first-year-only expense.
        Init_MonthPoint_Int = 0
        ' Survival benefit rate carried from year to year. It is only read and updated at month
        ' 12.
        Interst = 0

        Try
            ' After this loop ends, VB leaves the counter at PremiumPaymentTerm + 1, which the
            ' Return line relies on.
            For NoOfYearOfPolicy_Inforce = 1 To PremiumPaymentTerm
                TraditionalLimitedPay_MB(NoOfYearOfPolicy_Inforce - 1) = New TraditionalOutputParameters()
                TraditionalLimitedPay_MB(NoOfYearOfPolicy_Inforce - 1).Year = NoOfYearOfPolicy_Inforce
                ' Age is the entry age plus completed years, so year 1 is at Age1. It is fixed for
                ' all twelve months of the year.
                TraditionalLimitedPay_MB(NoOfYearOfPolicy_Inforce - 1).Age = NoOfYearOfPolicy_Inforce + Age1 - 1

                Age = TraditionalLimitedPay_MB(NoOfYearOfPolicy_Inforce - 1).Age
                ' After this loop exits, NoOfMonths equals 13, so the year-end code below uses
                ' NoOfMonths - 1 to reach month 12.
                For NoOfMonths = 1 To 12
                    Init_MonthPoint_Int = Init_MonthPoint_Int + 1

                    ' Cells are created fresh each month. Fields not assigned in a branch keep the
                    ' defaults of a new TraditionalOutputParameters.
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths) = New TraditionalOutputParameters()

                    'Policy In force start
                    If NoOfYearOfPolicy_Inforce = 1 And NoOfMonths = 1 Then
                        ' The first cell starts with one unit in force. Every later month starts
                        ' with the previous month's end count, and month 1 reads month 12 of the
                        ' prior year.
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFstarts = BasicSA
                    ElseIf NoOfMonths = 1 Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFstarts = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 2, 12).PolicyIFend
                    Else
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFstarts = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).PolicyIFend
                    End If

                    If TraditionalLimitedPay_MB(NoOfYearOfPolicy_Inforce - 1).Age > 30 Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ExpQ_PC = ExpQx - Retire_Lapse  'Exp_Q_P($G92-$H92)*I$1
                    Else
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ExpQ_PC = ExpQx
                    End If

                    ' The mortality row is shifted by gender. For age 40, GenderID 0 looks up row
                    ' 42 (nodeValue 41 plus 1), and other values look up row 40.
                    If GenderID = 0 Then
                        nodeValue = Age + 1
                    Else
                        nodeValue = Age - 1
                    End If
                    death_rate = ObjEBIParameters.getValueForDArray("WL_lic94-96", nodeValue + 1, 1)
                    ' Converts the scaled annual rate into a monthly one. If lookup × ExpQ_PC is
                    ' 0.0012, the monthly rate is 1 - 0.9988^(1/12) ≈ 0.00010006.
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).DeathRate = 1 - (1 - death_rate * TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ExpQ_PC) ^ (1 / 12)
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).DeathNumbers = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFstarts * TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).DeathRate
                    ' In-force count decays each month by its monthly deaths. Later charges that
                    ' use PolicyIFend therefore use survivors only.
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFend = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFstarts - TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).DeathNumbers

                    ' A premium falls on counter values 1, 1+gap, 1+2·gap and so on. For quarterly
                    ' payment (gap 3), that is months 1, 4, 7 and 10 of every year. Premium is
                    ' scaled by the units in force at the start of the month.
                    If (Init_MonthPoint_Int - 1) Mod Init_MonthPoint_Totyrs = 0 Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PremiumIncome = BasePremium * TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFstarts
                    Else

                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PremiumIncome = 0
                    End If

                    ' Cumulative premiums received so far. This total becomes the death benefit
                    ' when the life is younger than 7.
                    PremiumIncome_total = PremiumIncome_total + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PremiumIncome

                    If NoOfYearOfPolicy_Inforce = 1 And NoOfMonths = 1 Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).InitialFixedExp = CBReserve + (SumAssured * LExp_Per_Sum_Assured)
                    Else
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).InitialFixedExp = 0
                    End If

                    ' Only the first 12 counter values can carry this charge. In month 1 it is one
                    ' year's premium times the loading, e.g. Frequency 12 and BasePremium 1000
                    ' give 12000 × 0.3301 = 3961.2. The CmiFactor term adds nothing while
                    ' IntialPrem_CmiFactor is 0.
                    If (Init_MonthPoint_Int > 12) Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).InitialPremRelatedExp = 0
                    Else
                        If Init_MonthPoint_Int = 1 Then
                            TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).InitialPremRelatedExp = Frequency * BasePremium * (Loading_PP_Freq_Others + LPPExpsPerPrem) + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PremiumIncome * IntialPrem_CmiFactor
                        Else
                            TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).InitialPremRelatedExp = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PremiumIncome * IntialPrem_CmiFactor
                        End If
                    End If

                    ' The expense index starts at 1 and compounds every month without resetting at
                    ' year boundaries. Month 1 of a year continues from month 12 of the previous
                    ' year.
                    If NoOfYearOfPolicy_Inforce = 1 And NoOfMonths = 1 Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).Inflation = 1
                    ElseIf NoOfMonths = 1 Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).Inflation = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 2, 12).Inflation * (1 + Inf_On_Maintenance)
                    Else
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).Inflation = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).Inflation * (1 + Inf_On_Maintenance)
                    End If

                    ' A fixed 255 per year, paid monthly as 255/12, applies only in years 1 to 3.
                    ' It is zero from year 4 on.
                    If NoOfYearOfPolicy_Inforce > 3 Then
                        temp1 = 0
                    Else
                        temp1 = 255
                    End If

                    If NoOfYearOfPolicy_Inforce > 3 Then
                        RenewalPremExp = 0
                    Else
                        ' Premium-linked maintenance for years 1 to 3, spread monthly. With
                        ' Frequency 12 and BasePremium 1000 it is 0.0142 × 12000 / 12 = 14.2, so
                        ' month 1 renewal expense is 21.25 + 14.2 = 35.45.
                        RenewalPremExp = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFstarts * Maint_Exp_Per_Sum_Assrd * (Frequency * BasePremium) / 12
                    End If
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).RenewalFixedExp = (TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFstarts * TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).Inflation * temp1) / 12 + RenewalPremExp

                    If (NoOfYearOfPolicy_Inforce > 10) Then
                        Total_Expenses_commn = 10
                    Else
                        Total_Expenses_commn = NoOfYearOfPolicy_Inforce
                    End If

                    ' Commission rate is 28% in year 1, 7.5% in years 2–3 and 5% in years 4–10.
                    ' Past year 10 no branch assigns it, so it keeps 0.05.
                    If NoOfYearOfPolicy_Inforce = 1 Then
                        commn = 0.28
                    ElseIf NoOfYearOfPolicy_Inforce = 2 Or NoOfYearOfPolicy_Inforce = 3 Then
                        commn = 0.075
                    ElseIf NoOfYearOfPolicy_Inforce > 3 And NoOfYearOfPolicy_Inforce <= 10 Then
                        commn = 0.05
                    End If

                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).Commission = commn * TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PremiumIncome
                    ' All expenses and commission are deducted before growth, so a month carrying
                    ' a premium also carries its commission.
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).TotExpAndCommission = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).InitialFixedExp + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).InitialPremRelatedExp + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).RenewalFixedExp + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).Commission

                    ' The asset share before growth is the prior month's closing asset plus this
                    ' month's premium minus expenses. Month 1 of year 1 has no prior asset.
                    If NoOfYearOfPolicy_Inforce = 1 And NoOfMonths = 1 Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ASBeforeGrowth = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PremiumIncome - TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).TotExpAndCommission
                    ElseIf NoOfMonths = 1 Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ASBeforeGrowth = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 2, 12).AsAtEnd + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PremiumIncome - TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).TotExpAndCommission
                    Else
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ASBeforeGrowth = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).AsAtEnd + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PremiumIncome - TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).TotExpAndCommission
                    End If

                    If (NoOfMonths > (PremiumPaymentTerm * 12)) Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).MonthlyFER = 0
                    Else
                        ' Equivalent monthly growth, (1.096)^(1/12) - 1 ≈ 0.00767, so twelve
                        ' months compound back to 9.6%.
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).MonthlyFER = (1 + stretch) ^ (1 / 12) - 1
                    End If

                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ASAfterGrowth = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ASBeforeGrowth * (1 + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).MonthlyFER)

                    If IsError(TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ASAfterGrowth / TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFstarts) Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ASPPAfterGrowth = 0
                    Else
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ASPPAfterGrowth = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ASAfterGrowth / TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFstarts
                    End If

                    If (Init_MonthPoint_Int > (PremiumPaymentTerm * 12 + 1)) Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).VestedBonusAtStart = 0
                    Else
                        ' Vested bonus per policy steps up only at month 1 of each year.
                        ' ReversionaryBonus is nonzero only at month 12, so months 2–12 just carry
                        ' the same total forward.
                        If NoOfYearOfPolicy_Inforce = 1 And NoOfMonths = 1 Then
                            TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).VestedBonusAtStart = 0
                        ElseIf NoOfMonths = 1 Then
                            TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).VestedBonusAtStart = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 2, 12).ReversionaryBonus + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 2, 12).VestedBonusAtStart
                        Else
                            TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).VestedBonusAtStart = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).ReversionaryBonus + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).VestedBonusAtStart
                        End If
                    End If

                    ' The bonus is declared at year end and compounds on sum assured plus vested
                    ' bonus: 3.5% in years 1–4, then 2.5%. With SumAssured 100000, year 1 gives
                    ' 3500 and year 2 gives 103500 × 0.035 = 3622.5.
                    If (NoOfMonths Mod 12 = 0) Then
                        If (NoOfYearOfPolicy_Inforce > 4) Then
                            bonus = 0.025
                        Else
                            bonus = 0.035
                        End If

                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ReversionaryBonus = (SumAssured + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).VestedBonusAtStart) * bonus
                    Else
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ReversionaryBonus = 0
                    End If

                    ' Below age 7 a death pays back the premiums received to date. Otherwise it
                    ' pays sum assured plus vested bonus, floored at zero. Either way the amount
                    ' is scaled by this month's deaths.
                    If (Age < 7) Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).DeathOutgo = PremiumIncome_total * TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).DeathNumbers
                    Else
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).DeathOutgo = Math.Max(SumAssured + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).VestedBonusAtStart, 0) * TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).DeathNumbers
                    End If

                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ASAfterExitsBeforeSHtransfer = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ASAfterGrowth - TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).DeathOutgo

                    ' At month 12 the cost-of-bonus table is read at the next age. Its column is
                    ' the remaining years including the current one, so year 1 of a 10-year term
                    ' reads column 10.
                    If NoOfMonths Mod 12 = 0 Then
                        Age_picker = Age + 1
                    Else
                        Age_picker = Age
                    End If

                    If GenderID = 0 Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ABARCostofBonus = ObjEBIParameters.getValueForDArray("CB_ABARCostofBonusMale10", CShort(Age_picker), PremiumPaymentTerm - NoOfYearOfPolicy_Inforce + 1)
                    Else
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ABARCostofBonus = ObjEBIParameters.getValueForDArray("CB_ABARCostofBonusFemale10", CShort(Age_picker), PremiumPaymentTerm - NoOfYearOfPolicy_Inforce + 1)
                    End If

                    ' Per-policy cost of the bonus declared this month. It is zero in months 1–11
                    ' because ReversionaryBonus is zero there.
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).CostofBonusPP = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ABARCostofBonus * TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ReversionaryBonus

                    ' From year 5, at year end, the shareholder share is one ninth of the bonus
                    ' cost, so cost plus share splits 90/10. A cost of 90 gives 10.
                    If NoOfYearOfPolicy_Inforce > 4 And NoOfMonths = 12 Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).SHTransferPP = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).CostofBonusPP / 0.9 * 0.1
                    End If

                    ' Tax on cost plus share, grossed up at 13.52%. With cost 90 and share 10 it
                    ' is 100 × 0.1352 / 0.8648 ≈ 15.63.
                    If NoOfYearOfPolicy_Inforce > 4 And NoOfMonths = 12 Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).TaxReversionaryBonus = (TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).CostofBonusPP + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).SHTransferPP) / (1 - Tax) * Tax
                    End If

                    ' The per-policy charges are multiplied by survivors at month end to give a
                    ' total deduction from the asset.
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ASAfterRevBonus = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ASAfterExitsBeforeSHtransfer - (TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).SHTransferPP + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).TaxReversionaryBonus) * TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFend
                    ' Surplus fields are zeroed every month. Only the final year's month 12 gets
                    ' real values, in the block after the month loop.
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).SurplusASOutgo = 0
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).SurplusAfterReserveELCComponent = 0
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).Tax = 0
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).SurplusAfterTax = 0

                    If NoOfMonths = 12 Then
                        ' Interst sets this year's survival benefit rate. For term 15, year 3 pays
                        ' 10% of sum assured, then years 6, 9 and 12 pay 15%, 20% and 25%. For
                        ' term 20, years 4, 8, 12 and 16 follow the same steps. The final year
                        ' pays 50%.
                        If (NoOfYearOfPolicy_Inforce = 3 And PremiumPaymentTerm = 15) Or (NoOfYearOfPolicy_Inforce = 4 And PremiumPaymentTerm = 20) Then
                            Interst = 0.1
                        End If

                        If NoOfYearOfPolicy_Inforce = PremiumPaymentTerm Then
                            Interst = 0.5
                        ElseIf PremiumPaymentTerm = 15 And NoOfYearOfPolicy_Inforce > 3 Then
                            ' Years that are not multiples of the step get rate 0 for this year
                            ' only. The last nonzero rate is restored below, so the next step
                            ' builds on it.
                            If NoOfYearOfPolicy_Inforce Mod 3 = 0 And NoOfYearOfPolicy_Inforce > 3 Then
                                Interst = Interst + 0.05
                            Else
                                Interst = 0
                            End If
                        ElseIf PremiumPaymentTerm = 20 And NoOfYearOfPolicy_Inforce > 4 Then
                            If NoOfYearOfPolicy_Inforce Mod 4 = 0 And NoOfYearOfPolicy_Inforce > 4 Then
                                Interst = Interst + 0.05
                            Else
                                Interst = 0
                            End If
                        End If

                        ' TY remembers the latest nonzero rate. With terms other than 15 or 20 it
                        ' stays 0 until the final year sets 0.5.
                        If Interst <> 0 Then
                            TY = Interst
                        End If
                        ' The benefit is paid to survivors at year end, so it uses PolicyIFend.
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).SurvivalBenifitsyear = Interst * SumAssured * TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFend

                        If Interst = 0 Then
                            Interst = TY
                        End If
                    Else
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).SurvivalBenifitsyear = 0
                    End If


                    ' Closing asset that feeds the next month's opening. Tax is zero within the
                    ' loop. SHTransferTerminalBonus is assigned only in the final-year block,
                    ' after the last month has run.
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).AsAtEnd = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ASAfterRevBonus - TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).SurvivalBenifitsyear - TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).Tax - TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).SHTransferTerminalBonus
                    If IsError(TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).AsAtEnd / TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFend) Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).AsAtEndPP = 0
                    Else
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).AsAtEndPP = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).AsAtEnd / TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFend
                    End If

                    ' Terminal bonus is zero in every monthly cell. The returned figure lives only
                    ' on the yearly summary record.
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).TerminalBonus = 0
                Next

                ' NoOfMonths is 13 here after the loop, so this runs once, in the last year. It
                ' totals the vested bonus including the final year-end declaration.
                If (NoOfYearOfPolicy_Inforce = PremiumPaymentTerm And NoOfMonths = 13) Then
                    TraditionalLimitedPay_MB(NoOfYearOfPolicy_Inforce - 1).VestedBonusAtStart = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).ReversionaryBonus + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).VestedBonusAtStart
                End If

                ' Final-year settlement on month 12. The surplus is the asset left after paying
                ' half the sum assured plus all vested bonus to each survivor.
                If (NoOfYearOfPolicy_Inforce = PremiumPaymentTerm) Then
                    TraditionalLimitedPay_MB(NoOfYearOfPolicy_Inforce - 1).SurplusASOutgo = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).ASAfterRevBonus - (0.5 * SumAssured + TraditionalLimitedPay_MB(NoOfYearOfPolicy_Inforce - 1).VestedBonusAtStart) * TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).PolicyIFend
                    ' Reduces the surplus by the month's ReserveELCComponent. The result feeds the
                    ' shareholder transfer two lines below.
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).SurplusAfterReserveELCComponent = TraditionalLimitedPay_MB(NoOfYearOfPolicy_Inforce - 1).SurplusASOutgo - TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).ReserveELCComponent
                    ' Tax on the whole surplus. A surplus of 1000 gives 135.2.
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).Tax = TraditionalLimitedPay_MB(NoOfYearOfPolicy_Inforce - 1).SurplusASOutgo * Tax
                    ' Continuing that example, 10% of the after-tax surplus is (1000 - 135.2) ×
                    ' 0.1 = 86.48, and it is deducted from the asset below.
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).SurplusAfterTax = (TraditionalLimitedPay_MB(NoOfYearOfPolicy_Inforce - 1).SurplusASOutgo - TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).Tax) * 0.1
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).SHTransferTerminalBonus = (TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).SurplusAfterReserveELCComponent - TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).Tax) * 0.1

                    ' Month 12's closing asset is recomputed here. This overwrites the value from
                    ' the loop, and no later month reads it.
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).AsAtEnd = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).ASAfterRevBonus - TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).SurplusAfterTax - TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).Tax - TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).SurvivalBenifitsyear
                    If IsError(TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).AsAtEnd / TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).PolicyIFend) Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).AsAtEndPP = 0
                    Else
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).AsAtEndPP = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).AsAtEnd / TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).PolicyIFend
                    End If
                    ' The per-policy closing asset minus the total vested bonus is the terminal
                    ' bonus reported for the term.
                    TraditionalLimitedPay_MB(NoOfYearOfPolicy_Inforce - 1).TerminalBonus = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).AsAtEndPP - TraditionalLimitedPay_MB(NoOfYearOfPolicy_Inforce - 1).VestedBonusAtStart
                End If


            Next NoOfYearOfPolicy_Inforce
            ' The loop counter is PremiumPaymentTerm + 1 here, so subtracting 2 selects the final
            ' year's record.
            Return TraditionalLimitedPay_MB(NoOfYearOfPolicy_Inforce - 2).TerminalBonus
        Catch ex As Exception
            ' Any lookup or index failure is passed on to the caller.
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' Runs the same monthly projection as CB_GetTerminalBonus10 and returns the final-year
    ''' terminal bonus per initial policy. It differs in growth 0.056, expense inflation, a 1% bonus
    ''' rate after year 4, and the Male6/Female6 cost-of-bonus tables. It also skips the
    ''' ReserveELCComponent step in the final year.
    ''' </summary>
    Public Shared Function CB_GetTerminalBonus6(ByVal PremiumPaymentTerm As Integer, ByVal Age1 As Integer, ByVal GenderID As Integer, ByVal Frequency As Integer, ByVal BasePremium As Double, ByVal SumAssured As Double) As Double


        Dim BasicSA As Integer

        Dim death_rate As Double
        Dim Age As Integer

        'Assumptions
        Dim stretch As Double
        Dim CBReserve As Double
        Dim Maint_Exp_Per_Sum_Assrd, Inf_On_Maintenance As Double
        Dim Loading_PP_Freq_Others, LExp_Per_Sum_Assured, LPPExpsPerPrem, InterestRate As Double
        Dim Tax As Double
        Dim bonus As Double
        Dim Interst As Double
        Dim commn As Double
        Dim Age_picker, Total_Expenses_commn As Integer
        Dim RenewalPremExp As Double

        Dim nodeValue As Integer
        Dim NoOfYearOfPolicy_Inforce As Integer
        Dim NoOfMonths As Integer
        Dim ExpQx, Retire_Lapse As Double
        Dim temp1 As Double
        Dim PremiumIncome_total As Double

        ' Same layout as above: months at indices 1–12 per year, and column 0 is unused.
        Dim TraditionalLimitedPay(0 To PremiumPaymentTerm - 1, 0 To 12) As TraditionalOutputParameters

        Dim TraditionalLimitedPay_MB(0 To PremiumPaymentTerm - 1) As TraditionalOutputParameters
        Dim ObjEBIParameters As New EBIParameters()

        Dim IntialPrem_CmiFactor As Double
        Dim TY As Double

        'INtim to be placed at the start a year
        Dim Init_MonthPoint_Totyrs As Double
        Dim Init_MonthPoint_Int As Double

        BasicSA = 1
        ExpQx = 0.7
        Retire_Lapse = 0.1


        Tax = 0.1352

        ' Monthly growth becomes (1.056)^(1/12) - 1 ≈ 0.00455 per month.
        stretch = 0.056
        CBReserve = 2690
        LExp_Per_Sum_Assured = 0.0002
        Loading_PP_Freq_Others = 0.3301
        LPPExpsPerPrem = 0
        IntialPrem_CmiFactor = 0
        Maint_Exp_Per_Sum_Assrd = 0.0142
        ' Compounds to about 1.0467 over twelve months.
        Inf_On_Maintenance = 0.003810772422352615
        InterestRate = 0.0371

        ' Premium months are counter values 1, 1+gap and so on, as in the 10-year version.
        Init_MonthPoint_Totyrs = 12 / Frequency

        Init_MonthPoint_Int = 0
        Interst = 0

        Try
            ' Leaves the counter at PremiumPaymentTerm + 1 when done, which the Return line relies
            ' on.
            For NoOfYearOfPolicy_Inforce = 1 To PremiumPaymentTerm
                TraditionalLimitedPay_MB(NoOfYearOfPolicy_Inforce - 1) = New TraditionalOutputParameters()
                TraditionalLimitedPay_MB(NoOfYearOfPolicy_Inforce - 1).Year = NoOfYearOfPolicy_Inforce
                TraditionalLimitedPay_MB(NoOfYearOfPolicy_Inforce - 1).Age = NoOfYearOfPolicy_Inforce + Age1 - 1

                Age = TraditionalLimitedPay_MB(NoOfYearOfPolicy_Inforce - 1).Age
                For NoOfMonths = 1 To 12
                    Init_MonthPoint_Int = Init_MonthPoint_Int + 1

                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths) = New TraditionalOutputParameters()

                    'Policy In force start
                    If NoOfYearOfPolicy_Inforce = 1 And NoOfMonths = 1 Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFstarts = BasicSA
                    ElseIf NoOfMonths = 1 Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFstarts = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 2, 12).PolicyIFend
                    Else
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFstarts = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).PolicyIFend
                    End If

                    If TraditionalLimitedPay_MB(NoOfYearOfPolicy_Inforce - 1).Age > 30 Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ExpQ_PC = ExpQx - Retire_Lapse  'Exp_Q_P($G92-$H92)*I$1
                    Else
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ExpQ_PC = ExpQx
                    End If

                    If GenderID = 0 Then
                        nodeValue = Age + 1
                    Else
                        nodeValue = Age - 1
                    End If
                    ' Same gender row shift as above: GenderID 0 reads row Age+2 and any other
                    ' value reads row Age.
                    death_rate = ObjEBIParameters.getValueForDArray("WL_lic94-96", nodeValue + 1, 1)
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).DeathRate = 1 - (1 - death_rate * TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ExpQ_PC) ^ (1 / 12)
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).DeathNumbers = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFstarts * TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).DeathRate
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFend = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFstarts - TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).DeathNumbers

                    ' Premium falls on counter 1 and then every 12/Frequency months, scaled by the
                    ' units in force at the start of the month.
                    If (Init_MonthPoint_Int - 1) Mod Init_MonthPoint_Totyrs = 0 Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PremiumIncome = BasePremium * TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFstarts
                    Else

                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PremiumIncome = 0
                    End If

                    ' Cumulative premiums, paid out on death below age 7.
                    PremiumIncome_total = PremiumIncome_total + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PremiumIncome

                    If NoOfYearOfPolicy_Inforce = 1 And NoOfMonths = 1 Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).InitialFixedExp = CBReserve + (SumAssured * LExp_Per_Sum_Assured)
                    Else
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).InitialFixedExp = 0
                    End If

                    If (Init_MonthPoint_Int > 12) Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).InitialPremRelatedExp = 0
                    Else
                        If Init_MonthPoint_Int = 1 Then
                            TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).InitialPremRelatedExp = Frequency * BasePremium * (Loading_PP_Freq_Others + LPPExpsPerPrem) + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PremiumIncome * IntialPrem_CmiFactor
                        Else
                            TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).InitialPremRelatedExp = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PremiumIncome * IntialPrem_CmiFactor
                        End If
                    End If

                    If NoOfYearOfPolicy_Inforce = 1 And NoOfMonths = 1 Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).Inflation = 1
                    ElseIf NoOfMonths = 1 Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).Inflation = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 2, 12).Inflation * (1 + Inf_On_Maintenance)
                    Else
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).Inflation = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).Inflation * (1 + Inf_On_Maintenance)
                    End If

                    ' The fixed 255 per year applies only in years 1–3.
                    If NoOfYearOfPolicy_Inforce > 3 Then
                        temp1 = 0
                    Else
                        temp1 = 255
                    End If

                    If NoOfYearOfPolicy_Inforce > 3 Then
                        RenewalPremExp = 0
                    Else
                        RenewalPremExp = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFstarts * Maint_Exp_Per_Sum_Assrd * (Frequency * BasePremium) / 12
                    End If
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).RenewalFixedExp = (TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFstarts * TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).Inflation * temp1) / 12 + RenewalPremExp

                    If (NoOfYearOfPolicy_Inforce > 10) Then
                        Total_Expenses_commn = 10
                    Else
                        Total_Expenses_commn = NoOfYearOfPolicy_Inforce
                    End If

                    ' Same commission scale as the 10-year version: 28%, then 7.5%, then 5%,
                    ' holding 0.05 past year 10.
                    If NoOfYearOfPolicy_Inforce = 1 Then
                        commn = 0.28
                    ElseIf NoOfYearOfPolicy_Inforce = 2 Or NoOfYearOfPolicy_Inforce = 3 Then
                        commn = 0.075
                    ElseIf NoOfYearOfPolicy_Inforce > 3 And NoOfYearOfPolicy_Inforce <= 10 Then
                        commn = 0.05
                    End If

                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).Commission = commn * TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PremiumIncome
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).TotExpAndCommission = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).InitialFixedExp + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).InitialPremRelatedExp + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).RenewalFixedExp + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).Commission

                    If NoOfYearOfPolicy_Inforce = 1 And NoOfMonths = 1 Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ASBeforeGrowth = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PremiumIncome - TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).TotExpAndCommission
                    ElseIf NoOfMonths = 1 Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ASBeforeGrowth = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 2, 12).AsAtEnd + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PremiumIncome - TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).TotExpAndCommission
                    Else
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ASBeforeGrowth = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).AsAtEnd + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PremiumIncome - TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).TotExpAndCommission
                    End If

                    If (NoOfMonths > (PremiumPaymentTerm * 12)) Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).MonthlyFER = 0
                    Else
                        ' Equivalent monthly rate of the 5.6% annual growth.
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).MonthlyFER = (1 + stretch) ^ (1 / 12) - 1
                    End If

                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ASAfterGrowth = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ASBeforeGrowth * (1 + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).MonthlyFER)

                    If IsError(TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ASAfterGrowth / TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFstarts) Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ASPPAfterGrowth = 0
                    Else
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ASPPAfterGrowth = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ASAfterGrowth / TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFstarts
                    End If

                    If (Init_MonthPoint_Int > (PremiumPaymentTerm * 12 + 1)) Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).VestedBonusAtStart = 0
                    Else
                        If NoOfYearOfPolicy_Inforce = 1 And NoOfMonths = 1 Then
                            TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).VestedBonusAtStart = 0
                        ElseIf NoOfMonths = 1 Then
                            TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).VestedBonusAtStart = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 2, 12).ReversionaryBonus + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 2, 12).VestedBonusAtStart
                        Else
                            TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).VestedBonusAtStart = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).ReversionaryBonus + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).VestedBonusAtStart
                        End If
                    End If

                    ' Declared only at month 12 and compounded on sum assured plus vested bonus.
                    If (NoOfMonths Mod 12 = 0) Then
                        If (NoOfYearOfPolicy_Inforce > 4) Then
                            ' After year 4 the rate drops to 1%. With SumAssured 100000 and 15000
                            ' vested, that gives 1150.
                            bonus = 0.01
                        Else
                            bonus = 0.035
                        End If

                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ReversionaryBonus = (SumAssured + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).VestedBonusAtStart) * bonus
                    Else
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ReversionaryBonus = 0
                    End If

                    ' Below age 7, premiums paid to date are returned; otherwise sum assured plus
                    ' vested bonus, scaled by deaths.
                    If (Age < 7) Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).DeathOutgo = PremiumIncome_total * TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).DeathNumbers
                    Else
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).DeathOutgo = Math.Max(SumAssured + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).VestedBonusAtStart, 0) * TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).DeathNumbers
                    End If

                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ASAfterExitsBeforeSHtransfer = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ASAfterGrowth - TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).DeathOutgo

                    If NoOfMonths Mod 12 = 0 Then
                        Age_picker = Age + 1
                    Else
                        Age_picker = Age
                    End If

                    If GenderID = 0 Then
                        ' Reads the Male6/Female6 tables at next age for month 12, with column
                        ' equal to the remaining years of the term.
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ABARCostofBonus = ObjEBIParameters.getValueForDArray("CB_ABARCostofBonusMale6", CShort(Age_picker), PremiumPaymentTerm - NoOfYearOfPolicy_Inforce + 1)
                    Else
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ABARCostofBonus = ObjEBIParameters.getValueForDArray("CB_ABARCostofBonusFemale6", CShort(Age_picker), PremiumPaymentTerm - NoOfYearOfPolicy_Inforce + 1)
                    End If

                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).CostofBonusPP = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ABARCostofBonus * TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ReversionaryBonus

                    If NoOfYearOfPolicy_Inforce > 4 And NoOfMonths = 12 Then
                        ' The shareholder share is one ninth of the bonus cost from year 5, at
                        ' year end.
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).SHTransferPP = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).CostofBonusPP / 0.9 * 0.1
                    End If

                    If NoOfYearOfPolicy_Inforce > 4 And NoOfMonths = 12 Then
                        ' Tax grossed up at 13.52% on cost plus shareholder share.
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).TaxReversionaryBonus = (TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).CostofBonusPP + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).SHTransferPP) / (1 - Tax) * Tax
                    End If

                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ASAfterRevBonus = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ASAfterExitsBeforeSHtransfer - (TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).SHTransferPP + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).TaxReversionaryBonus) * TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFend
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).SurplusASOutgo = 0
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).SurplusAfterReserveELCComponent = 0
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).Tax = 0
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).SurplusAfterTax = 0

                    ' Survival benefit schedule as in the 10-year version: stepped rates for terms
                    ' 15 and 20, and 50% in the final year.
                    If NoOfMonths = 12 Then
                        If (NoOfYearOfPolicy_Inforce = 3 And PremiumPaymentTerm = 15) Or (NoOfYearOfPolicy_Inforce = 4 And PremiumPaymentTerm = 20) Then
                            Interst = 0.1
                        End If

                        If NoOfYearOfPolicy_Inforce = PremiumPaymentTerm Then
                            Interst = 0.5
                        ElseIf PremiumPaymentTerm = 15 And NoOfYearOfPolicy_Inforce > 3 Then
                            If NoOfYearOfPolicy_Inforce Mod 3 = 0 And NoOfYearOfPolicy_Inforce > 3 Then
                                Interst = Interst + 0.05
                            Else
                                Interst = 0
                            End If
                        ElseIf PremiumPaymentTerm = 20 And NoOfYearOfPolicy_Inforce > 4 Then
                            If NoOfYearOfPolicy_Inforce Mod 4 = 0 And NoOfYearOfPolicy_Inforce > 4 Then
                                Interst = Interst + 0.05
                            Else
                                Interst = 0
                            End If
                        End If

                        ' Keeps the latest nonzero rate so that zero-rate years can restore it
                        ' afterwards.
                        If Interst <> 0 Then
                            TY = Interst
                        End If
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).SurvivalBenifitsyear = Interst * SumAssured * TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFend

                        If Interst = 0 Then
                            Interst = TY
                        End If
                    Else
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).SurvivalBenifitsyear = 0
                    End If


                    ' Closing asset carried into the next month's opening balance.
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).AsAtEnd = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).ASAfterRevBonus - TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).SurvivalBenifitsyear - TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).Tax - TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).SHTransferTerminalBonus
                    If IsError(TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).AsAtEnd / TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFend) Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).AsAtEndPP = 0
                    Else
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).AsAtEndPP = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).AsAtEnd / TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).PolicyIFend
                    End If

                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths).TerminalBonus = 0
                Next

                ' Runs once after the last year's months and totals all vested bonus.
                If (NoOfYearOfPolicy_Inforce = PremiumPaymentTerm And NoOfMonths = 13) Then
                    TraditionalLimitedPay_MB(NoOfYearOfPolicy_Inforce - 1).VestedBonusAtStart = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).ReversionaryBonus + TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).VestedBonusAtStart
                End If

                ' Final-year settlement on month 12 against half the sum assured plus vested bonus
                ' per survivor.
                If (NoOfYearOfPolicy_Inforce = PremiumPaymentTerm) Then
                    TraditionalLimitedPay_MB(NoOfYearOfPolicy_Inforce - 1).SurplusASOutgo = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).ASAfterRevBonus - (0.5 * SumAssured + TraditionalLimitedPay_MB(NoOfYearOfPolicy_Inforce - 1).VestedBonusAtStart) * TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).PolicyIFend
                    ' Tax at 13.52% of the full surplus.
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).Tax = TraditionalLimitedPay_MB(NoOfYearOfPolicy_Inforce - 1).SurplusASOutgo * Tax
                    ' 10% of the after-tax surplus is deducted from the asset below.
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).SurplusAfterTax = (TraditionalLimitedPay_MB(NoOfYearOfPolicy_Inforce - 1).SurplusASOutgo - TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).Tax) * 0.1
                    ' SurplusAfterReserveELCComponent is not recomputed in this function, so it
                    ' keeps the zero set in the loop. This transfer is therefore -0.1 × Tax.
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).SHTransferTerminalBonus = (TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).SurplusAfterReserveELCComponent - TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).Tax) * 0.1
                    ' Month 12's closing asset is rebuilt after the final-year deductions.
                    TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).AsAtEnd = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).ASAfterRevBonus - TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).SurplusAfterTax - TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).Tax - TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).SurvivalBenifitsyear
                    If IsError(TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).AsAtEnd / TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).PolicyIFend) Then
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).AsAtEndPP = 0
                    Else
                        TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).AsAtEndPP = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).AsAtEnd / TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).PolicyIFend
                    End If
                    ' Per-policy closing asset minus total vested bonus.
                    TraditionalLimitedPay_MB(NoOfYearOfPolicy_Inforce - 1).TerminalBonus = TraditionalLimitedPay(NoOfYearOfPolicy_Inforce - 1, NoOfMonths - 1).AsAtEndPP - TraditionalLimitedPay_MB(NoOfYearOfPolicy_Inforce - 1).VestedBonusAtStart
                End If


            Next NoOfYearOfPolicy_Inforce
            ' Counter is PremiumPaymentTerm + 1, so subtracting 2 picks the last year's record.
            Return TraditionalLimitedPay_MB(NoOfYearOfPolicy_Inforce - 2).TerminalBonus
        Catch ex As Exception
            Throw ex
        End Try

    End Function

#End Region

End Class
