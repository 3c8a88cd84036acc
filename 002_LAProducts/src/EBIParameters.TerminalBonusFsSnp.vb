' Two shared functions each run a month-by-month asset-share projection for one policy over the
' premium payment term and return its terminal bonus per policy still in force at maturity. Each
' fills a grid of TraditionalOutputParameters by policy year and month. Each month's in-force
' count, inflation index, fund and vested bonus continue from the month before, and month 1 of a
' year reads month 12 of the previous year. Rates come from named tables through getValueForDArray
' on a new EBIParameters. After month 12 of the last year, a year-level record takes the maturity
' surplus, tax and shareholder share, and the terminal bonus is what each policy holds above sum
' assured plus vested bonus.
Partial Public Class EBIParameters

    ''' <summary>
    ''' Returns the closing fund per surviving policy at the end of the term, less SumAssured and
    ''' the simple reversionary bonuses vested on it. PremiumPaymentTerm sets both the projection
    ''' length and the array sizes. Frequency is the number of premiums a year, and BasePremium is
    ''' charged in each premium month.
    ''' </summary>
    Public Shared Function FS_GetTerminalBonus6(ByVal PremiumPaymentTerm As Integer, ByVal Age1 As Integer, ByVal GenderID As Integer, ByVal Frequency As Integer, ByVal BasePremium As Double, ByVal SumAssured As Double) As Double

        Dim i, a, ExpQc, d As Double
        Dim ProjectionLoop, MonthInYear As Integer
        Dim SumAtMaturity, TotalInflation, Inflation, RenewalFixedExpPP As Double
        Dim InitFxdExp, CommPaidInit, RenewalComm, SumatMat As Double
        Dim month, PremAndInvstIncome, Cum_MortOut As Double
        Dim BenefitFactorArray As Integer
        Dim SurvivalBenefitFactor, xExpenseFactor, UnderwritingAge As Double
        Dim ExpAtStartProj, SAS, PremOut, OOF, InitLoadInvesIncome, ExpectedMortOut As Double
        Dim PrincHandlingFromMortOut, PrincHandlingFromSurvBenefit, PrincHandlingFromInvstIncome As Double
        Dim SurvivalBenefit, PolicyLapseRate, ExpRateLapse As Double
        Dim ResOut, PolicyYearEffDate, LifeTableMultiplier, MortOut As Double
        Dim PolicyLapses, InitialCommOnBonusPP As Double

        ' The first index is the policy year minus one and the second is MonthInYear, from 1 to
        ' 12, so column 0 stays empty. Each cell is created in the month loop before any later
        ' step reads it.
        Dim ConventionalOP(PremiumPaymentTerm - 1, 12) As TraditionalOutputParameters
        ' One record per policy year. Only the last year's record receives the maturity figures
        ' and the TerminalBonus that the Return reads.
        Dim ConventionalOutputParameters(0 To PremiumPaymentTerm - 1) As TraditionalOutputParameters
        Dim EBI As New EBIParameters
        ' Counts months from the start of the projection and never resets at a year boundary. It
        ' drives premium timing and the first-year expense tests.
        Dim TotMonInProj As Double = 0
        Dim LICTable19 As Double
        Dim LICTable91 As Double
        Dim Fact2 As Double
        Dim Fact1, AgeLastB As Integer
        Dim FortyEightCount As Integer
        ' In-force count at the first month. Premiums, expenses and benefits all scale with the
        ' in-force count, so starting at 1 projects a single policy.
        BenefitFactorArray = 1
        ' Together with ExpRateLapse, this gives the factor applied to the table mortality rate:
        ' 0.8 above age 30 and 0.9 at 30 or below.
        SurvivalBenefitFactor = 0.9
        ExpRateLapse = 0.1
        Dim PolicyMonth As Integer
        Dim ExpRate, UnderWriteAge As Integer
        Dim CostPremiumIncome As Double

        Dim BonusRate As Double
        Dim TaxRate As Double = 0.1416
        Dim SHAREDTRANSFER As Double
        Dim UlCoi As Double
        Dim MonthlyFER As Double
        Dim CommRenewalPrem As Double

        ' Annual fund growth rate. It is converted to a monthly rate where MonthlyFER is set.
        InitLoadInvesIncome = 0.059
        ' One-off fixed expense: 1120 plus the WL_Commission row 1 rate, times the annual premium
        ' (Frequency times BasePremium), times 0.103. It is charged only in the first month,
        ' together with SumAssured times xExpenseFactor.
        InitFxdExp = ((1120 + (EBI.getValueForDArray("WL_Commission", 1, 1) * (Frequency * BasePremium) * 0.103)))
        xExpenseFactor = 0.0002
        CommPaidInit = 0.112
        CommRenewalPrem = 0.048
        PrincHandlingFromMortOut = 0.032
        PrincHandlingFromSurvBenefit = 0.0165
        ' Monthly growth of the expense inflation index, compounded once per projection month.
        Inflation = 0.004471698917043021
        RenewalFixedExpPP = 0.0414
        ' Months between premiums. Frequency 12 gives 1, 4 gives 3 and 1 gives 12, and a premium
        ' falls wherever the months already passed are a multiple of this spacing.
        ExpectedMortOut = (12 / Frequency)
        Try
            ' Years must run in order, because month 1 of each year reads month 12 of the year
            ' before.
            For ProjectionLoop = 1 To PremiumPaymentTerm
                ConventionalOutputParameters(ProjectionLoop - 1) = New TraditionalOutputParameters
                ConventionalOutputParameters(ProjectionLoop - 1).Year = ProjectionLoop
                ' Age in this projection year: Age1 in year 1, rising by one each year.
                ConventionalOutputParameters(ProjectionLoop - 1).Age = ProjectionLoop + Age1 - 1
                AgeLastB = ConventionalOutputParameters(ProjectionLoop - 1).Age
                For MonthInYear = 1 To 12
                    TotMonInProj = TotMonInProj + 1
                    ConventionalOP(ProjectionLoop - 1, MonthInYear) = New TraditionalOutputParameters
                    ' The first month starts with BenefitFactorArray in force. Every later month
                    ' starts with the previous month's end count, reaching back to month 12 of the
                    ' prior year at a year boundary.
                    If ProjectionLoop = 1 And MonthInYear = 1 Then
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).PolicyIFstarts = BenefitFactorArray
                    Else
                        If MonthInYear = 1 Then
                            ConventionalOP(ProjectionLoop - 1, MonthInYear).PolicyIFstarts = ConventionalOP(ProjectionLoop - 2, 12).PolicyIFend
                        Else
                            ConventionalOP(ProjectionLoop - 1, MonthInYear).PolicyIFstarts = ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).PolicyIFend
                        End If
                    End If
                    If ConventionalOutputParameters(ProjectionLoop - 1).Age > 30 Then
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).ExpQ_PC = SurvivalBenefitFactor - ExpRateLapse
                    Else
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).ExpQ_PC = SurvivalBenefitFactor
                    End If

                    ' Fact1 moves one year up for GenderID 0 and one year down otherwise, and the
                    ' lookup adds one. So the table row is the age plus 2 for GenderID 0 and the
                    ' age itself otherwise.
                    If GenderID = 0 Then
                        Fact1 = AgeLastB + 1
                    Else
                        Fact1 = AgeLastB - 1
                    End If

                    LICTable91 = EBI.getValueForDArray("WL_lic94-96", Fact1 + 1, 1)
                    ' The table rate times ExpQ_PC is an annual rate, and 1 - (1 - q)^(1/12) turns
                    ' it into a monthly one. For a table rate of 0.012 and a factor of 0.8, the
                    ' annual 0.0096 gives about 0.000804 a month.
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).DeathRate = 1 - ((1 - (LICTable91 * ConventionalOP(ProjectionLoop - 1, MonthInYear).ExpQ_PC)) ^ (1 / 12))

                    ConventionalOP(ProjectionLoop - 1, MonthInYear).DeathNumbers = ConventionalOP(ProjectionLoop - 1, MonthInYear).PolicyIFstarts * ConventionalOP(ProjectionLoop - 1, MonthInYear).DeathRate

                    ' Death is the only decrement in the projection, so the in-force count falls
                    ' only by DeathNumbers.
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).PolicyIFend = ConventionalOP(ProjectionLoop - 1, MonthInYear).PolicyIFstarts - ConventionalOP(ProjectionLoop - 1, MonthInYear).DeathNumbers

                    ' TotMonInProj - 1 is the number of months already passed. With Frequency 4
                    ' the spacing is 3, so premiums fall in months 1, 4, 7 and 10 of each year,
                    ' each as BasePremium times the policies in force at the start of that month.
                    If ((TotMonInProj - 1) Mod ExpectedMortOut) = 0 Then
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).PremiumIncome = BasePremium * ConventionalOP(ProjectionLoop - 1, MonthInYear).PolicyIFstarts
                    Else
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).PremiumIncome = 0
                    End If

                    ' Running total of all premium income so far, including this month. The death
                    ' benefit below age 7 is taken from it.
                    PremAndInvstIncome += ConventionalOP(ProjectionLoop - 1, MonthInYear).PremiumIncome

                    If ProjectionLoop = 1 And MonthInYear = 1 Then
                        ' The one-off fixed expense and the sum assured charge are taken only in
                        ' the very first projection month.
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).InitialFixedExp = InitFxdExp + (SumAssured * xExpenseFactor)
                    Else
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).InitialFixedExp = 0
                    End If

                    ' Applies only in the first 12 projection months. Month 1 charges CommPaidInit
                    ' plus CommRenewalPrem, 0.16 in total, on a full year's premium, and every
                    ' first-year month also takes 0.032 of its own premium income.
                    If TotMonInProj > 12 Then
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).InitialPremRelatedExp = 0
                    Else
                        If TotMonInProj = 1 Then
                            ConventionalOP(ProjectionLoop - 1, MonthInYear).InitialPremRelatedExp = (Frequency * BasePremium * (CommPaidInit + CommRenewalPrem) + ConventionalOP(ProjectionLoop - 1, MonthInYear).PremiumIncome * PrincHandlingFromMortOut)
                        Else
                            ConventionalOP(ProjectionLoop - 1, MonthInYear).InitialPremRelatedExp = ConventionalOP(ProjectionLoop - 1, MonthInYear).PremiumIncome * PrincHandlingFromMortOut
                        End If
                    End If

                    ' The index starts at 1 and is multiplied by 1 plus Inflation each month, so
                    ' after 12 months it is about 1.055.
                    If (ProjectionLoop = 1 And MonthInYear = 1) Then
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).Inflation = 1
                    Else
                        If MonthInYear = 1 Then
                            ConventionalOP(ProjectionLoop - 1, MonthInYear).Inflation = ConventionalOP(ProjectionLoop - 2, 12).Inflation * (1 + Inflation)
                        Else
                            ConventionalOP(ProjectionLoop - 1, MonthInYear).Inflation = ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).Inflation * (1 + Inflation)
                        End If

                    End If
                    If ProjectionLoop = PremiumPaymentTerm + 1 Then
                        PremOut = 200
                    Else
                        PremOut = 350
                    End If
                    ' Renewal expense for the month has two parts, both scaled by the policies in
                    ' force at the start. The first is PremOut a year per policy, inflated and
                    ' split over 12 months. The second is 1.65% of the annual premium, also split
                    ' monthly. With PremOut 350 and an annual premium of 12000, the first month
                    ' gives 29.17 + 16.50, about 45.67.
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).RenewalFixedExp = ConventionalOP(ProjectionLoop - 1, MonthInYear).PolicyIFstarts * ConventionalOP(ProjectionLoop - 1, MonthInYear).Inflation * PremOut / 12 + (ConventionalOP(ProjectionLoop - 1, MonthInYear).PolicyIFstarts * PrincHandlingFromSurvBenefit) * (Frequency * BasePremium) / 12
                    ' Commission rates are read by policy year from WL_Commission, and every year
                    ' after the tenth uses the tenth-year rate.
                    If ProjectionLoop > 10 Then
                        ExpRate = 10
                    Else
                        ExpRate = ProjectionLoop
                    End If
                    CostPremiumIncome = EBI.getValueForDArray("WL_Commission", ExpRate, 1)
                    ' Commission is charged on premium actually received this month, so it is zero
                    ' in months without a premium.
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).Commission = (CostPremiumIncome * ConventionalOP(ProjectionLoop - 1, MonthInYear).PremiumIncome)
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).TotExpAndCommission = ConventionalOP(ProjectionLoop - 1, MonthInYear).InitialFixedExp + ConventionalOP(ProjectionLoop - 1, MonthInYear).InitialPremRelatedExp + ConventionalOP(ProjectionLoop - 1, MonthInYear).RenewalFixedExp + ConventionalOP(ProjectionLoop - 1, MonthInYear).Commission
                    ' Fund before growth is last month's closing fund plus this month's premium,
                    ' less this month's expenses and commission. The first month has no opening
                    ' fund.
                    If ProjectionLoop = 1 And MonthInYear = 1 Then
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).ASBeforeGrowth = ConventionalOP(ProjectionLoop - 1, MonthInYear).PremiumIncome - ConventionalOP(ProjectionLoop - 1, MonthInYear).TotExpAndCommission
                    Else
                        If MonthInYear = 1 Then
                            ConventionalOP(ProjectionLoop - 1, MonthInYear).ASBeforeGrowth = (ConventionalOP(ProjectionLoop - 2, 12).AsAtEnd + ConventionalOP(ProjectionLoop - 1, MonthInYear).PremiumIncome) - ConventionalOP(ProjectionLoop - 1, MonthInYear).TotExpAndCommission
                        Else
                            ConventionalOP(ProjectionLoop - 1, MonthInYear).ASBeforeGrowth = (ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).AsAtEnd + ConventionalOP(ProjectionLoop - 1, MonthInYear).PremiumIncome) - ConventionalOP(ProjectionLoop - 1, MonthInYear).TotExpAndCommission
                        End If
                    End If

                    If MonthInYear > PremiumPaymentTerm * 12 Then
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).MonthlyFER = 0
                    Else
                        ' The annual 5.9% becomes the equivalent monthly rate, (1.059)^(1/12) - 1,
                        ' about 0.479% a month.
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).MonthlyFER = (1 + InitLoadInvesIncome) ^ (1 / 12) - 1
                    End If
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).ASAfterGrowth = ConventionalOP(ProjectionLoop - 1, MonthInYear).ASBeforeGrowth * (1 + ConventionalOP(ProjectionLoop - 1, MonthInYear).MonthlyFER)
                    If IsError(ConventionalOP(ProjectionLoop - 1, MonthInYear).ASAfterGrowth / ConventionalOP(ProjectionLoop - 1, MonthInYear).PolicyIFstarts) Then
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).ASPPAfterGrowth = 0
                    Else
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).ASPPAfterGrowth = ConventionalOP(ProjectionLoop - 1, MonthInYear).ASAfterGrowth / ConventionalOP(ProjectionLoop - 1, MonthInYear).PolicyIFstarts
                    End If

                    ' Bonus is declared once a year, in month 12, as a simple bonus on SumAssured
                    ' alone. The rate comes from FS_BonusRates6 at row Age1, the entry age, and
                    ' column PremiumPaymentTerm - 9, so a 10-year term reads column 1 and a
                    ' 15-year term reads column 6.
                    If (MonthInYear Mod 12) = 0 Then
                        BonusRate = EBI.getValueForDArray("FS_BonusRates6", Age1, PremiumPaymentTerm - 9)
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).ReversionaryBonus = (SumAssured * BonusRate)

                    Else
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).ReversionaryBonus = 0
                    End If
                    ' Vested bonus equals the previous month's vested bonus plus the bonus
                    ' declared in that month, so a month-12 bonus first shows in month 1 of the
                    ' next year. The bonus here does not depend on the vested amount, so the bonus
                    ' step may come before this one.
                    If TotMonInProj > PremiumPaymentTerm * 12 + 1 Then
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).VestedBonusAtStart = 0
                    Else
                        If (ProjectionLoop = 1 And MonthInYear = 1) Then
                            ConventionalOP(ProjectionLoop - 1, MonthInYear).VestedBonusAtStart = 0
                        Else
                            If MonthInYear = 1 Then
                                ConventionalOP(ProjectionLoop - 1, MonthInYear).VestedBonusAtStart = ConventionalOP(ProjectionLoop - 2, 12).ReversionaryBonus + ConventionalOP(ProjectionLoop - 2, 12).VestedBonusAtStart
                            Else
                                ConventionalOP(ProjectionLoop - 1, MonthInYear).VestedBonusAtStart = ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).ReversionaryBonus + ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).VestedBonusAtStart
                            End If
                        End If
                    End If

                    ' Below age 7, the benefit per death is the running total of premium income.
                    ' From age 7, it is SumAssured plus vested bonus, floored at zero. Either way,
                    ' it is multiplied by this month's deaths.
                    If AgeLastB < 7 Then
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).DeathOutgo = PremAndInvstIncome * ConventionalOP(ProjectionLoop - 1, MonthInYear).DeathNumbers
                    Else
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).DeathOutgo = Math.Max(SumAssured + ConventionalOP(ProjectionLoop - 1, MonthInYear).VestedBonusAtStart, 0) * ConventionalOP(ProjectionLoop - 1, MonthInYear).DeathNumbers
                    End If
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).ASAfterExitsBeforeSHtransfer = ConventionalOP(ProjectionLoop - 1, MonthInYear).ASAfterGrowth - ConventionalOP(ProjectionLoop - 1, MonthInYear).DeathOutgo
                    'Added end 06/05/2009
                    If MonthInYear Mod 12 = 0 Then
                        ' Month 12 looks up the bonus cost at the next age, and other months use
                        ' the current age. The value left after month 12 also feeds the maturity
                        ' lookups after the month loop.
                        UnderWriteAge = AgeLastB + 1
                    Else
                        UnderWriteAge = AgeLastB
                    End If
                    If GenderID = 0 Then
                        ' Cost of bonus per unit of bonus, read by age and by years left in the
                        ' term. Year 1 reads column PremiumPaymentTerm, and the last year reads
                        ' column 1.
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).ABARCostofBonus = EBI.getValueForDArray("WL_ABARCostofBonusMale", UnderWriteAge, PremiumPaymentTerm - ProjectionLoop + 1)
                    Else
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).ABARCostofBonus = EBI.getValueForDArray("WL_ABARCostofBonusFemale", UnderWriteAge, PremiumPaymentTerm - ProjectionLoop + 1)

                    End If
                    ' This is non-zero only in month 12, because ReversionaryBonus is zero in
                    ' every other month.
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).CostofBonusPP = ConventionalOP(ProjectionLoop - 1, MonthInYear).ABARCostofBonus * ConventionalOP(ProjectionLoop - 1, MonthInYear).ReversionaryBonus
                    ' The shareholder transfer is one ninth of the bonus cost, which makes it 10%
                    ' of cost plus transfer: a cost of 90 gives a transfer of 10.
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).SHTransferPP = ConventionalOP(ProjectionLoop - 1, MonthInYear).CostofBonusPP / 0.9 * 0.1

                    ' Tax is grossed up so that it is 14.16% of the taxed amount. Cost plus
                    ' transfer of 100 gives 100 / 0.8584 × 0.1416, about 16.50.
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).TaxReversionaryBonus = (ConventionalOP(ProjectionLoop - 1, MonthInYear).CostofBonusPP + ConventionalOP(ProjectionLoop - 1, MonthInYear).SHTransferPP) / (1 - TaxRate) * TaxRate
                    ' Only the shareholder transfer and its tax leave the fund here, as per-policy
                    ' amounts times the in-force count at month end. The bonus cost itself stays
                    ' in the fund.
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).ASAfterRevBonus = ConventionalOP(ProjectionLoop - 1, MonthInYear).ASAfterExitsBeforeSHtransfer - (ConventionalOP(ProjectionLoop - 1, MonthInYear).SHTransferPP + ConventionalOP(ProjectionLoop - 1, MonthInYear).TaxReversionaryBonus) * ConventionalOP(ProjectionLoop - 1, MonthInYear).PolicyIFend
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).SurplusASOutgo = 0
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).SurplusAfterReserveELCComponent = 0
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).Tax = 0
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).SurplusAfterTax = 0
                    ' This closing fund opens the next month. In the last year, month 12 is
                    ' recomputed after the month loop once tax and the shareholder share are
                    ' known.
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).AsAtEnd = ConventionalOP(ProjectionLoop - 1, MonthInYear).ASAfterRevBonus - ConventionalOP(ProjectionLoop - 1, MonthInYear).ReserveELCComponent - ConventionalOP(ProjectionLoop - 1, MonthInYear).Tax - ConventionalOP(ProjectionLoop - 1, MonthInYear).SHTransferTerminalBonus
                    If IsError(ConventionalOP(ProjectionLoop - 1, MonthInYear).AsAtEnd / ConventionalOP(ProjectionLoop - 1, MonthInYear).PolicyIFend) Then
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).AsAtEndPP = 0.0
                    Else
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).AsAtEndPP = ConventionalOP(ProjectionLoop - 1, MonthInYear).AsAtEnd / ConventionalOP(ProjectionLoop - 1, MonthInYear).PolicyIFend
                    End If

                    ConventionalOP(ProjectionLoop - 1, MonthInYear).TerminalBonus = 0
                Next MonthInYear
                ' After Next MonthInYear the counter holds 13, so MonthInYear - 1 addresses month
                ' 12 here and in the next block. The test is met only in the last policy year.
                If (ProjectionLoop = PremiumPaymentTerm And MonthInYear = 13) Then
                    ' Total bonus vested at maturity: month 12's vested bonus plus the bonus
                    ' declared in that month.
                    ConventionalOutputParameters(ProjectionLoop - 1).VestedBonusAtStart = ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).ReversionaryBonus + ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).VestedBonusAtStart
                    If GenderID = 0 Then
                        ' These lookups use UnderWriteAge as month 12 left it, which is the last
                        ' year's age plus one.
                        ConventionalOutputParameters(ProjectionLoop - 1).ABARSumAss = EBI.getValueForDArray("WL_ABARforReserveMale", UnderWriteAge, 1)
                    Else
                        ConventionalOutputParameters(ProjectionLoop - 1).ABARSumAss = EBI.getValueForDArray("WL_ABARforReserveFemale", UnderWriteAge, 1)
                    End If
                    If GenderID = 0 Then
                        ConventionalOutputParameters(ProjectionLoop - 1).ABAREx = EBI.getValueForDArray("WL_abarforExpenseReserveMale", UnderWriteAge, 1)
                    Else
                        ConventionalOutputParameters(ProjectionLoop - 1).ABAREx = EBI.getValueForDArray("WL_abarforExpenseReserveFemale", UnderWriteAge, 1)
                    End If

                End If
                If ProjectionLoop = PremiumPaymentTerm Then
                    ' Maturity surplus is the month-12 fund after bonus charges, less the
                    ' guaranteed benefit (SumAssured plus total vested bonus) for the policies
                    ' still in force.
                    ConventionalOutputParameters(ProjectionLoop - 1).SurplusASOutgo = ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).ASAfterRevBonus - (SumAssured + ConventionalOutputParameters(ProjectionLoop - 1).VestedBonusAtStart) * ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).PolicyIFend
                    ' Tax takes 14.16% of the surplus, and shareholders take 10% of what is left.
                    ' Both come out of the month-12 fund, replacing the closing value set in the
                    ' month loop.
                    ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).Tax = ConventionalOutputParameters(ProjectionLoop - 1).SurplusASOutgo * TaxRate
                    ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).SurplusAfterTax = ConventionalOutputParameters(ProjectionLoop - 1).SurplusASOutgo - ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).Tax
                    ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).SHTransferTerminalBonus = ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).SurplusAfterTax * 0.1 'addition 
                    ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).AsAtEnd = ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).ASAfterRevBonus - ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).Tax - ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).SHTransferTerminalBonus
                    If IsError(ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).AsAtEnd / ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).PolicyIFend) Then
                        ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).AsAtEndPP = 0.0
                    Else
                        ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).AsAtEndPP = ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).AsAtEnd / ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).PolicyIFend
                    End If

                    ' Terminal bonus is the closing fund per surviving policy above the guaranteed
                    ' benefit. Take a month-12 fund of 150000, 0.95 in force, SumAssured 100000
                    ' and vested bonus 30000. The surplus is 26500, tax is 3752.40 and the
                    ' shareholder share is 2274.76. That leaves a closing fund of 143972.84, or
                    ' 151550.36 per policy, and a terminal bonus of 21550.36.
                    ConventionalOutputParameters(ProjectionLoop - 1).TerminalBonus = ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).AsAtEndPP - SumAssured - ConventionalOutputParameters(ProjectionLoop - 1).VestedBonusAtStart
                End If
            Next ProjectionLoop
            ' After the year loop, ProjectionLoop is PremiumPaymentTerm + 1, so this reads the
            ' last year's record. With a term of zero the loops never run and the index is -1, so
            ' this line throws.
            Return ConventionalOutputParameters(ProjectionLoop - 2).TerminalBonus
        Catch ex As Exception
            ' Any exception from a table lookup or an index is passed on to the caller.
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Runs the same monthly projection as FS_GetTerminalBonus6 with its own rates and tables, but
    ''' with a compound bonus and with renewal expenses only in the first three years. Shareholder
    ''' and tax charges on bonus apply only from year 5, and a reserve is held back from the
    ''' maturity surplus before tax.
    ''' </summary>
    Public Shared Function SNP_GetTerminalBonus10(ByVal PremiumPaymentTerm As Integer, ByVal Age1 As Integer, ByVal GenderID As Integer, ByVal Frequency As Integer, ByVal BasePremium As Double, ByVal SumAssured As Double) As Double

        Dim i, a, ExpQc, d As Double
        ' Month counter used only by the premium-based death benefit below age 7.
        Dim b As Integer
        Dim ProjectionLoop, MonthInYear As Integer
        Dim SumAtMaturity, TotalInflation, Inflation, RenewalFixedExpPP As Double
        Dim InitFxdExp, CommPaidInit, RenewalComm, SumatMat As Double
        Dim MortOut, GIMQ98, TotInflation, BasePrem, PremAndInvstIncome, Cum_MortOut As Double
        Dim BenefitFactorArray As Integer
        Dim SurvivalBenefitFactor, xExpenseFactor, UnderwritingAge As Double
        Dim ExpAtStartProj, SAS, PremOut, OOF, InitLoadInvesIncome, ExpectedMortOut As Double
        Dim PrincHandlingFromMortOut, PrincHandlingFromSurvBenefit, PrincHandlingFromInvstIncome As Double
        Dim SurvivalBenefit, PolicyLapseRate, ExpRateLapse As Double
        Dim ResOut, PolicyYearEffDate, LifeTableMultiplier As Double
        Dim LICTable91, Cum_MortExp, PolicyLapses, InitialCommOnBonusPP, xCoi, xExpPrem As Double
        Dim ConventionalOP(PremiumPaymentTerm - 1, 12) As TraditionalOutputParameters
        Dim ConventionalOutputParameters(0 To PremiumPaymentTerm - 1) As TraditionalOutputParameters
        Dim EBI As New EBIParameters
        Dim TotMonInProj As Double = 0
        Dim Fact2 As Double
        Dim Fact1, AgeLastB As Integer
        Dim UnderWriteA As Double
        Dim FortyEightCount As Integer

        BenefitFactorArray = 1
        ' Together with ExpRateLapse, this gives a mortality factor of 0.7 above age 30 and 0.8 at
        ' 30 or below.
        SurvivalBenefitFactor = 0.8
        ExpRateLapse = 0.1
        Dim PolicyMonth As Integer
        Dim ExpRate, UnderWriteAge As Integer
        Dim CostPremiumIncome, Comm As Double
        Dim Tot As Double
        Dim BonusRate, Bon_Rate, Premous, Pre_BonusRate, CostAtt As Double
        Dim TaxRate As Double = 0.1416
        Dim UlCoi, UlCoi1, MonthlyFER As Double
        Dim CommRenewalPrem As Double

        ' Annual fund growth of 9.6%, which becomes about 0.767% a month where MonthlyFER is set.
        InitLoadInvesIncome = 0.096
        ' One-off fixed expense, charged in the first month together with SumAssured times
        ' xExpenseFactor. It has no commission-linked part.
        InitFxdExp = 2690
        xExpenseFactor = 0.0002
        ' CommRenewalPrem and PrincHandlingFromMortOut are both zero. So the initial
        ' premium-related expense is 33.01% of one year's premium in month 1 and nothing in months
        ' 2 to 12.
        CommPaidInit = 0.3301
        CommRenewalPrem = 0
        PrincHandlingFromMortOut = 0
        PrincHandlingFromSurvBenefit = 0.0142
        Inflation = 0.00612287377157017
        ' Used only as the annual growth rate in the maturity reserve, raised to the power
        ' PremiumPaymentTerm.
        RenewalFixedExpPP = 0.056299999999999996
        ExpectedMortOut = (12 / Frequency)
        Try
            ' Years run in order, because month 1 of each year reads month 12 of the previous year
            ' for in-force count, inflation, fund and vested bonus.
            For ProjectionLoop = 1 To PremiumPaymentTerm
                ConventionalOutputParameters(ProjectionLoop - 1) = New TraditionalOutputParameters
                ConventionalOutputParameters(ProjectionLoop - 1).Year = ProjectionLoop
                ConventionalOutputParameters(ProjectionLoop - 1).Age = ProjectionLoop + Age1 - 1
                AgeLastB = ConventionalOutputParameters(ProjectionLoop - 1).Age
                For MonthInYear = 1 To 12
                    TotMonInProj = TotMonInProj + 1
                    ConventionalOP(ProjectionLoop - 1, MonthInYear) = New TraditionalOutputParameters
                    If ProjectionLoop = 1 And MonthInYear = 1 Then
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).PolicyIFstarts = BenefitFactorArray
                    Else
                        If MonthInYear = 1 Then
                            ConventionalOP(ProjectionLoop - 1, MonthInYear).PolicyIFstarts = ConventionalOP(ProjectionLoop - 2, 12).PolicyIFend
                        Else
                            ConventionalOP(ProjectionLoop - 1, MonthInYear).PolicyIFstarts = ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).PolicyIFend
                        End If

                    End If
                    If ConventionalOutputParameters(ProjectionLoop - 1).Age > 30 Then
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).ExpQ_PC = SurvivalBenefitFactor - ExpRateLapse
                    Else
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).ExpQ_PC = SurvivalBenefitFactor
                    End If

                    If GenderID = 0 Then
                        Fact1 = AgeLastB + 1
                    Else
                        Fact1 = AgeLastB - 1
                    End If

                    ' The table row is the age plus 2 for GenderID 0 and the age itself otherwise.
                    ' The annual rate times ExpQ_PC becomes monthly as 1 - (1 - q)^(1/12).
                    LICTable91 = EBI.getValueForDArray("WL_lic94-96", Fact1 + 1, 1)
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).DeathRate = 1 - ((1 - (LICTable91 * ConventionalOP(ProjectionLoop - 1, MonthInYear).ExpQ_PC)) ^ (1 / 12))
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).DeathNumbers = ConventionalOP(ProjectionLoop - 1, MonthInYear).PolicyIFstarts * ConventionalOP(ProjectionLoop - 1, MonthInYear).DeathRate

                    ConventionalOP(ProjectionLoop - 1, MonthInYear).PolicyIFend = ConventionalOP(ProjectionLoop - 1, MonthInYear).PolicyIFstarts - ConventionalOP(ProjectionLoop - 1, MonthInYear).DeathNumbers

                    ' Premium months fall every 12 / Frequency months from the first: with
                    ' Frequency 2, months 1 and 7 of each year.
                    If ((TotMonInProj - 1) Mod ExpectedMortOut) = 0 Then
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).PremiumIncome = BasePremium * ConventionalOP(ProjectionLoop - 1, MonthInYear).PolicyIFstarts
                    Else
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).PremiumIncome = 0
                    End If

                    PremAndInvstIncome += ConventionalOP(ProjectionLoop - 1, MonthInYear).PremiumIncome

                    If ProjectionLoop = 1 And MonthInYear = 1 Then
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).InitialFixedExp = InitFxdExp + (SumAssured * xExpenseFactor)
                    Else
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).InitialFixedExp = 0
                    End If

                    If TotMonInProj > 12 Then
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).InitialPremRelatedExp = 0
                    Else
                        If TotMonInProj = 1 Then
                            ConventionalOP(ProjectionLoop - 1, MonthInYear).InitialPremRelatedExp = (Frequency * BasePremium * (CommPaidInit + CommRenewalPrem) + ConventionalOP(ProjectionLoop - 1, MonthInYear).PremiumIncome * PrincHandlingFromMortOut)
                        Else
                            ConventionalOP(ProjectionLoop - 1, MonthInYear).InitialPremRelatedExp = ConventionalOP(ProjectionLoop - 1, MonthInYear).PremiumIncome * PrincHandlingFromMortOut

                        End If
                    End If

                    ' The index is 1 in the first month and is multiplied by 1 plus Inflation each
                    ' month, reaching about 1.076 after a year.
                    If (ProjectionLoop = 1 And MonthInYear = 1) Then
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).Inflation = 1
                    Else
                        If MonthInYear = 1 Then
                            ConventionalOP(ProjectionLoop - 1, MonthInYear).Inflation = ConventionalOP(ProjectionLoop - 2, 12).Inflation * (1 + Inflation)
                        Else
                            ConventionalOP(ProjectionLoop - 1, MonthInYear).Inflation = ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).Inflation * (1 + Inflation)
                        End If
                    End If
                    ' From year 4, both the fixed renewal amount and the premium-based renewal
                    ' expense stop, so RenewalFixedExp is zero after the third year.
                    If ProjectionLoop > 3 Then
                        PremOut = 0
                    Else
                        PremOut = 255
                    End If
                    If ProjectionLoop > 3 Then
                        xExpPrem = 0
                    Else
                        xExpPrem = (ConventionalOP(ProjectionLoop - 1, MonthInYear).PolicyIFstarts * PrincHandlingFromSurvBenefit) * (Frequency * BasePremium) / 12
                    End If
                    ' In years 1 to 3, the expense is 255 a year per policy, inflated and spread
                    ' monthly, plus 1.42% of the annual premium spread monthly. Both use the
                    ' in-force count at the start of the month.
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).RenewalFixedExp = ConventionalOP(ProjectionLoop - 1, MonthInYear).PolicyIFstarts * ConventionalOP(ProjectionLoop - 1, MonthInYear).Inflation * PremOut / 12 + xExpPrem

                    If ProjectionLoop > 10 Then
                        ExpRate = 10
                    Else
                        ExpRate = ProjectionLoop
                    End If
                    CostPremiumIncome = EBI.getValueForDArray("WL_Commission", ExpRate, 1)
                    ' In year 1 of a term shorter than 15 years, a flat 28% replaces the tabled
                    ' year-1 commission rate.
                    If ProjectionLoop = 1 And PremiumPaymentTerm < 15 Then
                        CostPremiumIncome = 0.28
                    End If
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).Commission = (CostPremiumIncome * ConventionalOP(ProjectionLoop - 1, MonthInYear).PremiumIncome)
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).TotExpAndCommission = ConventionalOP(ProjectionLoop - 1, MonthInYear).InitialFixedExp + ConventionalOP(ProjectionLoop - 1, MonthInYear).InitialPremRelatedExp + ConventionalOP(ProjectionLoop - 1, MonthInYear).RenewalFixedExp + ConventionalOP(ProjectionLoop - 1, MonthInYear).Commission
                    If ProjectionLoop = 1 And MonthInYear = 1 Then
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).ASBeforeGrowth = ConventionalOP(ProjectionLoop - 1, MonthInYear).PremiumIncome - ConventionalOP(ProjectionLoop - 1, MonthInYear).TotExpAndCommission
                    Else
                        If MonthInYear = 1 Then
                            ConventionalOP(ProjectionLoop - 1, MonthInYear).ASBeforeGrowth = (ConventionalOP(ProjectionLoop - 2, 12).AsAtEnd + ConventionalOP(ProjectionLoop - 1, MonthInYear).PremiumIncome) - ConventionalOP(ProjectionLoop - 1, MonthInYear).TotExpAndCommission
                        Else
                            ConventionalOP(ProjectionLoop - 1, MonthInYear).ASBeforeGrowth = (ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).AsAtEnd + ConventionalOP(ProjectionLoop - 1, MonthInYear).PremiumIncome) - ConventionalOP(ProjectionLoop - 1, MonthInYear).TotExpAndCommission
                        End If

                    End If
                    If MonthInYear > PremiumPaymentTerm * 12 Then
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).MonthlyFER = 0
                    Else
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).MonthlyFER = (1 + InitLoadInvesIncome) ^ (1 / 12) - 1
                    End If
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).ASAfterGrowth = ConventionalOP(ProjectionLoop - 1, MonthInYear).ASBeforeGrowth * (1 + ConventionalOP(ProjectionLoop - 1, MonthInYear).MonthlyFER)
                    If IsError(ConventionalOP(ProjectionLoop - 1, MonthInYear).ASAfterGrowth / ConventionalOP(ProjectionLoop - 1, MonthInYear).PolicyIFstarts) Then
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).ASPPAfterGrowth = 0
                    Else
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).ASPPAfterGrowth = ConventionalOP(ProjectionLoop - 1, MonthInYear).ASAfterGrowth / ConventionalOP(ProjectionLoop - 1, MonthInYear).PolicyIFstarts
                    End If

                    ' Vested bonus must be set before the bonus below, which is charged on
                    ' SumAssured plus vested bonus. In the opposite order, the bonus would read
                    ' this month's vested bonus before it is assigned.
                    If TotMonInProj > PremiumPaymentTerm * 12 + 1 Then
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).VestedBonusAtStart = 0
                    Else
                        If (ProjectionLoop = 1 And MonthInYear = 1) Then
                            ConventionalOP(ProjectionLoop - 1, MonthInYear).VestedBonusAtStart = 0
                        Else
                            If MonthInYear = 1 Then
                                ConventionalOP(ProjectionLoop - 1, MonthInYear).VestedBonusAtStart = ConventionalOP(ProjectionLoop - 2, 12).ReversionaryBonus + ConventionalOP(ProjectionLoop - 2, 12).VestedBonusAtStart
                            Else
                                ConventionalOP(ProjectionLoop - 1, MonthInYear).VestedBonusAtStart = ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).ReversionaryBonus + ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).VestedBonusAtStart
                            End If
                        End If
                    End If

                    ' Compound bonus declared in month 12: 3.5% in years 1 to 4 and 2.5% from year
                    ' 5, on SumAssured plus vested bonus. With SumAssured 100000, year 1 declares
                    ' 3500 and year 2 declares 103500 × 0.035 = 3622.50.
                    If (MonthInYear Mod 12) = 0 Then
                        If ProjectionLoop > 4 Then
                            BonusRate = 0.025
                        Else
                            BonusRate = 0.035
                        End If

                        ConventionalOP(ProjectionLoop - 1, MonthInYear).ReversionaryBonus = (SumAssured + ConventionalOP(ProjectionLoop - 1, MonthInYear).VestedBonusAtStart) * BonusRate
                    Else
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).ReversionaryBonus = 0
                    End If

                    'Modified on 06/05/2009
                    b = b + 1
                    ' b counts the projection months so far, including this one.
                    ' (b - 1) / (12 / Frequency) is cut to its whole part at the
                    ' "." in its text, and the death benefit is BasePremium times that whole part
                    ' plus one. With Frequency 4 and b = 5, 4 / 3 gives 1, so the benefit is 2
                    ' premiums. The cut relies on "." being the decimal separator in the current
                    ' culture's number text.
                    If AgeLastB < 7 Then
                        If Convert.ToString((b - 1) / (12 / Frequency)).IndexOf(".") = -1 Then
                            ConventionalOP(ProjectionLoop - 1, MonthInYear).DeathOutgo = BasePremium * ((Convert.ToInt32(Convert.ToString((b - 1) / (12 / Frequency))) + 1)) * ConventionalOP(ProjectionLoop - 1, MonthInYear).DeathNumbers
                        Else
                            ConventionalOP(ProjectionLoop - 1, MonthInYear).DeathOutgo = BasePremium * (Convert.ToInt32(Convert.ToString((b - 1) / (12 / Frequency)).Substring(0, Convert.ToString((b - 1) / (12 / Frequency)).IndexOf("."))) + 1) * ConventionalOP(ProjectionLoop - 1, MonthInYear).DeathNumbers
                        End If
                    Else
                        ' From age 7, the benefit per death is SumAssured plus vested bonus,
                        ' floored at zero.
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).DeathOutgo = Math.Max(SumAssured + ConventionalOP(ProjectionLoop - 1, MonthInYear).VestedBonusAtStart, 0) * ConventionalOP(ProjectionLoop - 1, MonthInYear).DeathNumbers
                    End If
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).ASAfterExitsBeforeSHtransfer = ConventionalOP(ProjectionLoop - 1, MonthInYear).ASAfterGrowth - ConventionalOP(ProjectionLoop - 1, MonthInYear).DeathOutgo
                    'Added end 06/05/2009

                    If MonthInYear Mod 12 = 0 Then
                        ' Month 12 reads the bonus cost at the next age. The value left after
                        ' month 12 also feeds the maturity lookups after the month loop.
                        UnderWriteAge = AgeLastB + 1
                    Else
                        UnderWriteAge = AgeLastB
                    End If

                    If GenderID = 0 Then
                        ' Cost of bonus per unit of bonus, read from the SNP tables by age and by
                        ' years left in the term.
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).ABARCostofBonus = EBI.getValueForDArray("SNP_ABAR_Cost_of_Bonus_Male10", UnderWriteAge, PremiumPaymentTerm - ProjectionLoop + 1)
                    Else
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).ABARCostofBonus = EBI.getValueForDArray("SNP_ABAR_Cost_of_Bonus_Female1", UnderWriteAge, PremiumPaymentTerm - ProjectionLoop + 1)
                    End If
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).CostofBonusPP = ConventionalOP(ProjectionLoop - 1, MonthInYear).ABARCostofBonus * ConventionalOP(ProjectionLoop - 1, MonthInYear).ReversionaryBonus
                    ' The shareholder transfer (one ninth of the bonus cost) and the tax on it are
                    ' set only in month 12 from year 5. In every other month, including the year
                    ' ends of years 1 to 4, these fields keep whatever a new
                    ' TraditionalOutputParameters holds.
                    If (ProjectionLoop > 4 And MonthInYear = 12) Then
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).SHTransferPP = ConventionalOP(ProjectionLoop - 1, MonthInYear).CostofBonusPP / 0.9 * 0.1
                    End If

                    If (ProjectionLoop > 4 And MonthInYear = 12) Then
                        ' Grossed up so that tax is 14.16% of cost plus transfer: a total of 100
                        ' gives about 16.50.
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).TaxReversionaryBonus = (ConventionalOP(ProjectionLoop - 1, MonthInYear).CostofBonusPP + ConventionalOP(ProjectionLoop - 1, MonthInYear).SHTransferPP) / (1 - TaxRate) * TaxRate

                    End If

                    ' The shareholder transfer and its tax leave the fund per policy in force at
                    ' month end, and the bonus cost itself is not deducted.
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).ASAfterRevBonus = ConventionalOP(ProjectionLoop - 1, MonthInYear).ASAfterExitsBeforeSHtransfer - (ConventionalOP(ProjectionLoop - 1, MonthInYear).SHTransferPP + ConventionalOP(ProjectionLoop - 1, MonthInYear).TaxReversionaryBonus) * ConventionalOP(ProjectionLoop - 1, MonthInYear).PolicyIFend
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).SurplusASOutgo = 0
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).SurplusAfterReserveELCComponent = 0
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).Tax = 0
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).SurplusAfterTax = 0
                    ' This closing fund opens the next month. For the last year, month 12 is
                    ' recomputed once the reserve, tax and shareholder share are set.
                    ConventionalOP(ProjectionLoop - 1, MonthInYear).AsAtEnd = ConventionalOP(ProjectionLoop - 1, MonthInYear).ASAfterRevBonus - ConventionalOP(ProjectionLoop - 1, MonthInYear).ReserveELCComponent - ConventionalOP(ProjectionLoop - 1, MonthInYear).Tax - ConventionalOP(ProjectionLoop - 1, MonthInYear).SHTransferTerminalBonus
                    If IsError(ConventionalOP(ProjectionLoop - 1, MonthInYear).AsAtEnd / ConventionalOP(ProjectionLoop - 1, MonthInYear).PolicyIFend) Then
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).AsAtEndPP = 0.0
                    Else
                        ConventionalOP(ProjectionLoop - 1, MonthInYear).AsAtEndPP = ConventionalOP(ProjectionLoop - 1, MonthInYear).AsAtEnd / ConventionalOP(ProjectionLoop - 1, MonthInYear).PolicyIFend
                    End If

                    ConventionalOP(ProjectionLoop - 1, MonthInYear).TerminalBonus = 0
                Next MonthInYear
                ' MonthInYear is 13 after the month loop, so MonthInYear - 1 is month 12. This
                ' block runs only in the last year and must come before the next block, which
                ' reads the ReserveELCComponent set here.
                If (ProjectionLoop = PremiumPaymentTerm And MonthInYear = 13) Then
                    ConventionalOutputParameters(ProjectionLoop - 1).VestedBonusAtStart = ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).ReversionaryBonus + ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).VestedBonusAtStart
                    If GenderID = 0 Then
                        ' These lookups use UnderWriteAge from month 12, the last year's age plus
                        ' one.
                        ConventionalOutputParameters(ProjectionLoop - 1).ABARSumAss = EBI.getValueForDArray("SNP_abar_ReserveMale10", UnderWriteAge, 1)
                    Else
                        ConventionalOutputParameters(ProjectionLoop - 1).ABARSumAss = EBI.getValueForDArray("SNP_abar_ReserveFemale10", UnderWriteAge, 1)
                    End If
                    If GenderID = 0 Then
                        ConventionalOutputParameters(ProjectionLoop - 1).ABAREx = EBI.getValueForDArray("SNP_abar_ExpenseMale10", UnderWriteAge, 1)
                    Else
                        ConventionalOutputParameters(ProjectionLoop - 1).ABAREx = EBI.getValueForDArray("SNP_abar_ExpenseFemale10", UnderWriteAge, 1)
                    End If
                    ' The reserve is held back at maturity for the policies still in force. It is
                    ' half of SumAssured times ABARSumAss, plus 1.6666666666666667 times ABAREx
                    ' grown at RenewalFixedExpPP for PremiumPaymentTerm years. For a 10-year term
                    ' the growth factor 1.0563^10 is about 1.729.
                    ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).ReserveELCComponent = ((SumAssured * 0.5 * ConventionalOutputParameters(ProjectionLoop - 1).ABARSumAss) + (1.6666666666666667 * ((1 + RenewalFixedExpPP) ^ PremiumPaymentTerm) * ConventionalOutputParameters(ProjectionLoop - 1).ABAREx)) * ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).PolicyIFend
                End If
                If ProjectionLoop = PremiumPaymentTerm Then
                    ' Maturity surplus is the month-12 fund after bonus charges, less SumAssured
                    ' plus total vested bonus for the policies in force at the end.
                    ConventionalOutputParameters(ProjectionLoop - 1).SurplusASOutgo = ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).ASAfterRevBonus - (SumAssured + ConventionalOutputParameters(ProjectionLoop - 1).VestedBonusAtStart) * ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).PolicyIFend
                    ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).SurplusAfterReserveELCComponent = ConventionalOutputParameters(ProjectionLoop - 1).SurplusASOutgo - ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).ReserveELCComponent
                    ' Tax is 14.16% of the surplus after the reserve. Shareholders then take 10%
                    ' of that surplus after the reserve once tax is removed.
                    ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).Tax = ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).SurplusAfterReserveELCComponent * TaxRate
                    ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).SurplusAfterTax = ConventionalOutputParameters(ProjectionLoop - 1).SurplusASOutgo - ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).Tax
                    ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).SHTransferTerminalBonus = (ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).SurplusAfterReserveELCComponent - ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).Tax) * 0.1 'addition 
                    ' The closing fund gives up the reserve, tax and shareholder share. Take a
                    ' fund of 150000, 0.95 in force, SumAssured 100000, vested bonus 30000 and a
                    ' reserve of 5000. The surplus is 26500, leaving 21500 after the reserve, with
                    ' tax of 3044.40 and a shareholder share of 1845.56. The closing fund is
                    ' 140110.04, or 147484.25 per policy.
                    ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).AsAtEnd = ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).ASAfterRevBonus - ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).ReserveELCComponent - ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).Tax - ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).SHTransferTerminalBonus
                    If IsError(ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).AsAtEnd / ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).PolicyIFend) Then
                        ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).AsAtEndPP = 0.0
                    Else
                        ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).AsAtEndPP = ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).AsAtEnd / ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).PolicyIFend
                    End If

                    ' Terminal bonus per surviving policy is the closing fund per policy less
                    ' SumAssured and the total vested bonus. In the example above, that is
                    ' 17484.25.
                    ConventionalOutputParameters(ProjectionLoop - 1).TerminalBonus = ConventionalOP(ProjectionLoop - 1, MonthInYear - 1).AsAtEndPP - SumAssured - ConventionalOutputParameters(ProjectionLoop - 1).VestedBonusAtStart
                End If
            Next ProjectionLoop
            ' ProjectionLoop is PremiumPaymentTerm + 1 after the loop, so this returns the last
            ' year's TerminalBonus.
            Return ConventionalOutputParameters(ProjectionLoop - 2).TerminalBonus
        Catch ex As Exception
            Throw ex
        End Try

    End Function
End Class
