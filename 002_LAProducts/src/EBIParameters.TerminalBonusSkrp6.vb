' Projects one traditional policy month by month over its premium payment term to derive a
' per-policy terminal bonus, and also computes unit-linked charges, allocation rates, waiver
' premiums and agent commissions. SKRP_GetTerminalBonus6 fills a year-by-month grid of
' TraditionalOutputParameters, where each month reads the previous month's in-force count,
' accumulated deaths, fund value and vested bonus. For that reason the months must be computed
' strictly in order. After the last December of the term it settles tax and shareholder shares and
' returns the final year's terminal bonus. The smaller instance methods each look up a rate
' through getValueLookUp or pick one from fixed rules, scale it by a premium or fund amount, and
' mostly floor the result at zero.
Option Strict Off
Option Explicit On

Imports LAProducts
Partial Public Class EBIParameters

    ''' <summary>
    ''' Selects between two projection scenarios; the numeric values 0 and 1 are what callers store
    ''' or compare.
    ''' </summary>
    Public Enum Scenario
        Ten_Percent = 0
        Six_Percent = 1
    End Enum

    ''' <summary>
    ''' Header record holding an array count and a total size, declared as a plain fixed-layout
    ''' structure.
    ''' </summary>
    Private Structure FILEHEADER
        Dim intNumArrays As Short
        Dim lngFileSize As Integer
    End Structure

    ''' <summary>
    ''' Distinguishes three kinds of fund management charge value, numbered from 1 rather than 0.
    ''' </summary>
    Public Enum FMCType
        Multiplier = 1
        Protector = 2
        FMC_Value = 3
    End Enum

    ''' <summary>
    ''' Two-way switch between a fund management charge and a fund value, numbered from 0.
    ''' </summary>
    Public Enum FMCorFV
        FMC = 0
        FV = 1
    End Enum

    ''' <summary>
    ''' Describes one stored array: its size, start position, row and column counts, a name and a
    ''' type code.
    ''' </summary>
    Private Structure INFOHEADER

        Dim lngArraySize As Double
        Dim lngArrayStart As Double
        Dim intArrayRow As Short 'Number of rows
        Dim intArrayColumn As Short 'Number of columns
        ''' <summary>
        ''' The two attributes pin strArrayName to exactly 30 characters, both for Visual Basic file
        ''' I/O and for interop marshalling, so the record keeps a fixed byte layout.
        ''' </summary>
        <VBFixedString(30), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Public strArrayName As String
        Dim intArrayType As Short

    End Structure


    ''' <summary>
    ''' Runs a monthly projection for a cohort that starts at one policy in force and returns the
    ''' final year's terminal bonus per policy. Age1 is the entry age. GenderID 0 selects the first
    ''' table column and any other value the second. Frequency is the number of premiums per year.
    ''' option1 chooses one of two survival benefit schedules, 1 or 2.
    ''' </summary>
    Public Shared Function SKRP_GetTerminalBonus6(ByVal PremiumPaymentTerm As Integer, ByVal Age1 As Integer, ByVal GenderID As Integer, ByVal Frequency As Integer, ByVal BasePremium As Double, ByVal SumAssured As Double, ByVal option1 As Integer) As Double
        Dim RiskpremCalc As Integer
        ' Months are stored at second index 1 to 12 for each year index 0 to PremiumPaymentTerm -
        ' 1, so second index 0 is never filled.
        Dim ABARCost(PremiumPaymentTerm - 1, 12) As TraditionalOutputParameters
        Dim OutputArray(PremiumPaymentTerm - 1) As TraditionalOutputParameters
        ' A separate instance is created because this Shared function needs instance access for
        ' its getValueForDArray table lookups.
        Dim ClsEBIparams As New EBIParameters
        Dim RevBonusRate4 As Double
        Dim decProbaDeath, TermDeathAssistBenefit, DecProbaSurv As Double
        Dim InitialExp As Double
        Dim RenewalExp As Double
        Dim FixedExpYA As Double
        Dim PremIncomeYA As Double
        Dim InitialFixedExp As Double
        Dim Age_Year As Integer
        Dim counter2 As Double
        Dim RevBonType As Double
        Dim FixedExpR, FixedExpR12, FixedExpTab5, FunctionalFactor As Double
        Dim RiskPremPercent, RiskPremPercentR, RiskPremPercent2 As Double
        Dim NewFixedExp, AdditionalExp, AdditionRiskPrem, FixedExpPercent As Double
        Dim FixedExpR3, LastYearPremIncomeYA As Double
        ' Running month counter across all years, from 1 to PremiumPaymentTerm * 12; it drives
        ' premium timing and the first-year expense rules.
        Dim IFStartsDivide As Double = 0
        ' Initial in-force count, 1, so every per-cohort figure is also a per-starting-policy
        ' figure.
        Dim ProjectionMonth As Integer = 1
        Dim unknownRate As Double
        Dim AG_Unitisation As Double = 0.1
        Dim AG_CurrentFER As Double
        Dim DeathRate As Double
        Dim DeathOutgoPP As Double
        Dim PolicyTerm As Double
        Dim CostOfCriticalIllness2 As Integer
        Dim SurvBenefitsPercent As Double
        Dim TotPremIncome As Double
        Dim counter As Integer
        Dim ABARCostPP2 As Double
        Dim HoldMonths As Double
        Dim CommissionRate As Double
        Dim tmpSB As Integer
        ' Used both as the tax rate on reversionary bonus cost and as the tax rate on the final
        ' surplus.
        Dim AGFundRate As Double = 0.1352
        ' Only feeds the monthly growth rate, (1 + 0.056)^(1/12) - 1.
        Dim AuditFeeRate As Double = 0.056
        Dim MaintenanceFees As Double = 2690
        Dim MaintenanceCostsFeePercent As Double = 0.0002
        Dim PremiumTax As Double = 0.3301
        Dim LifeAssureFeeForCIOnly As Double = 0
        Dim LifeAssureFee As Double = 0
        Dim AdditionalTerminalBonus As Double = 0.0142
        ' Compounded once a month into the Inflation factor of the renewal expense.
        Dim ADB_CostPerUnit As Double = 0.003810772422352615
        Dim GenAdminExpRate As Double = 0.0371
        Dim SIyear As Double
        Dim SIyearold As Double
        Dim UnitisationMonths As Double

        ' Months between premium payments: 12 / Frequency gives 1 for monthly, 3 for quarterly and
        ' 12 for yearly payment.
        Dim TotalPortfolioMonths As Double = 12 / Frequency
        Dim DTBbasedontotalsi As Double = 0
        Dim TaxCollected As Double
        Dim intGender As Integer
        Dim CommRecYearTemp As Integer
        Dim ChargePerUnitATInceptionForESC As Double
        Dim TaxRate As Double
        Dim CriticalIllnessPercent1 As Double
        Dim RevBonusRate As Double
        Dim RevBonusYear As Integer
        Dim CriticalIllnessPercent As Double
        Dim year_no As Integer
        Dim CostOfCriticalIllness As Double
        Dim CostOfDeathBenifit As Double
        Dim MthNo As Integer
        Dim ABAR2 As Double
        Dim SHtransfer As Double
        Dim RevBonTax As Double
        Dim Commission As Double
        Const SHTransferRateForPayments As Double = 0.1
        Dim TaxRateRevBon As Double
        Dim ABARCostPP As Double
        Dim TotDTbenifit As Double
        Dim Frequency_Unitisation As Double
        Dim CR_BasedOn6yrTerm_CR1 As Double
        Dim CR_BasedOn6yrTerm_CR2 As Double
        Dim CR_BasedOn8yrTerm_CR3 As Double
        Dim CR_BasedOn8yrTerm_CR4 As Double
        Dim CR_BasedOn10yrTerm_CR5 As Double
        Dim GenderCR As Double
        Dim AgeCR As Integer
        Dim AG_FER As Double = 0.7
        Dim MortalityBasis As Double
        Dim MBPP As Integer
        Dim TaxablePortionCI As Double
        Dim AnnualCharge As Double

        Try
            ' Outer loop over policy years; after it finishes, year_no equals PremiumPaymentTerm +
            ' 1, which the final Return relies on.
            For year_no = 1 To PremiumPaymentTerm
                OutputArray(year_no - 1) = New TraditionalOutputParameters

                OutputArray(year_no - 1).Year = year_no
                OutputArray(year_no - 1).Age = year_no + Age1 - 1

                Age_Year = OutputArray(year_no - 1).Age



                For MthNo = 1 To 12
                    ' Incremented before any use, so the first month of the projection sees 1.
                    IFStartsDivide = IFStartsDivide + 1

                    ABARCost(year_no - 1, MthNo) = New TraditionalOutputParameters
                    '############################################################################################
                    'UP TO MONTH

                    If year_no = 1 And MthNo = 1 Then
                        ' In-force roll-forward: the first month starts at ProjectionMonth,
                        ' January of a later year takes the prior December's end, and any other
                        ' month takes the previous month's end.
                        ABARCost(year_no - 1, MthNo).PolicyIFstarts = ProjectionMonth
                    ElseIf MthNo = 1 Then
                        ABARCost(year_no - 1, MthNo).PolicyIFstarts = ABARCost(year_no - 2, 12).PolicyIFend
                    Else
                        ABARCost(year_no - 1, MthNo).PolicyIFstarts = ABARCost(year_no - 1, MthNo - 1).PolicyIFend
                    End If

                    ' Mortality is scaled by 0.6 once the attained age passes 30 and by 0.7 up to
                    ' age 30.
                    If OutputArray(year_no - 1).Age > 30 Then
                        ABARCost(year_no - 1, MthNo).ExpQ_PC = AG_FER - AG_Unitisation
                    Else
                        ABARCost(year_no - 1, MthNo).ExpQ_PC = AG_FER
                    End If


                    ' Gender shifts the table age by one year, up for GenderID 0 and down
                    ' otherwise. For example, attained age 35 with GenderID 0 reads table row 37,
                    ' because MBPP is 36 and the lookup adds 1.
                    If GenderID = 0 Then
                        MBPP = Age_Year + 1
                    Else
                        MBPP = Age_Year - 1
                    End If

                    ' Converts the scaled annual rate q to a monthly rate as 1 - (1 - q)^(1/12),
                    ' so twelve months of survival reproduce the annual survival 1 - q.
                    ABARCost(year_no - 1, MthNo).DeathRate = 1 - ((1 - ClsEBIparams.getValueForDArray( _
                "WL_lic94-96", CShort(MBPP + 1), 1) * ABARCost(year_no - 1, MthNo).ExpQ_PC) ^ (1 / 12))

                    ' Deaths are the in-force count at month start multiplied by the monthly rate;
                    ' the month-end count then drops by exactly that amount.
                    ABARCost(year_no - 1, MthNo).DeathNumbers = ABARCost(year_no - 1, MthNo).PolicyIFstarts _
                                                        * ABARCost(year_no - 1, MthNo).DeathRate

                    ABARCost(year_no - 1, MthNo).PolicyIFend = ABARCost(year_no - 1, MthNo).PolicyIFstarts _
                                                        - ABARCost(year_no - 1, MthNo).DeathNumbers


                    '############################################################################################
                    'ACCUMULATED DEATHS
                    If year_no = 1 And MthNo = 1 Then
                        ' Running total of deaths since the start. At any month, PolicyIFend +
                        ' Accumulated_Deaths equals the starting count of 1, and later formulas
                        ' use that sum as the whole cohort.
                        ABARCost(year_no - 1, MthNo).Accumulated_Deaths = ABARCost(year_no - 1, MthNo).DeathNumbers
                    ElseIf MthNo = 1 Then
                        ABARCost(year_no - 1, MthNo).Accumulated_Deaths = ABARCost(year_no - 2, 12).Accumulated_Deaths _
                                                            + ABARCost(year_no - 1, MthNo).DeathNumbers
                    Else
                        ABARCost(year_no - 1, MthNo).Accumulated_Deaths = ABARCost(year_no - 1, MthNo - 1).Accumulated_Deaths _
                                                            + ABARCost(year_no - 1, MthNo).DeathNumbers
                    End If

                    '############################################################################################
                    'PREMIUM INCOME
                    If ((IFStartsDivide - 1) Mod TotalPortfolioMonths) = 0 Then
                        ' A premium falls due when (month - 1) is a multiple of
                        ' TotalPortfolioMonths. With Frequency 4 this means months 1, 4, 7, 10, 13
                        ' and so on, and each premium is BasePremium times the policies in force
                        ' at month start.
                        ABARCost(year_no - 1, MthNo).PremiumIncome = BasePremium _
                                                        * ABARCost(year_no - 1, MthNo).PolicyIFstarts
                    Else
                        ABARCost(year_no - 1, MthNo).PremiumIncome = 0
                    End If

                    ' Accumulates the premium total over the whole run; it is not used in the
                    ' returned result.
                    TotPremIncome = TotPremIncome + ABARCost(year_no - 1, MthNo).PremiumIncome

                    '############################################################################################
                    'INITIAL FIXED EXPENSE
                    If (year_no = 1 And MthNo = 1) Then
                        ' One-off expense charged only in the very first month, as a fixed amount
                        ' plus a share of the sum assured. For example, SumAssured 500000 gives
                        ' 2690 + 100 = 2790.
                        ABARCost(year_no - 1, MthNo).InitialFixedExp = (MaintenanceFees + SumAssured _
                                                                     * MaintenanceCostsFeePercent)
                    Else
                        ABARCost(year_no - 1, MthNo).InitialFixedExp = 0

                    End If
                    '############################################################################################
                    'INITIAL PREMIUM RELATED EXPENSE
                    If IFStartsDivide > 12 Then
                        ABARCost(year_no - 1, MthNo).InitialPremRelatedExp = 0
                    ElseIf IFStartsDivide = 1 Then
                        ' Only the first projection month carries the tax-based initial charge,
                        ' computed on a full year's premium. For example, Frequency 1 and
                        ' BasePremium 10000 give 10000 * 0.3301 = 3301. Months 2 to 12 keep only
                        ' the LifeAssureFee share of premium, and all later months carry none.
                        ABARCost(year_no - 1, MthNo).InitialPremRelatedExp = Frequency * BasePremium _
                                                    * (PremiumTax + LifeAssureFeeForCIOnly) + ABARCost(year_no - 1, MthNo).PremiumIncome _
                                                    * LifeAssureFee
                    Else
                        ABARCost(year_no - 1, MthNo).InitialPremRelatedExp = ABARCost(year_no - 1, MthNo) _
                                                    .PremiumIncome * LifeAssureFee
                    End If

                    '############################################################################################

                    'INFLATION
                    If year_no = 1 And MthNo = 1 Then
                        ' Inflation starts at 1 and is multiplied by 1 + ADB_CostPerUnit each
                        ' month, including across the year boundary.
                        ABARCost(year_no - 1, MthNo).Inflation = 1
                    ElseIf MthNo = 1 Then
                        ABARCost(year_no - 1, MthNo).Inflation = ABARCost(year_no - 2, 12).Inflation * (1 + ADB_CostPerUnit)

                    Else
                        ABARCost(year_no - 1, MthNo).Inflation = ABARCost(year_no - 1, MthNo - 1).Inflation * (1 + ADB_CostPerUnit)

                    End If
                    '############################################################################################
                    'RENEWAL FIXED EXPENSE BEFORE INFLATION
                    If year_no > 3 Then
                        ' The flat renewal amount of 255 a year applies only in years 1 to 3.
                        FixedExpR12 = 0
                    Else
                        FixedExpR12 = 255
                    End If

                    If year_no = 1 And MthNo = 1 Then
                        ' Premium-related renewal charge of 0.0142 of the annual premium spread
                        ' over 12 months. In later months, PolicyIFstarts plus the prior
                        ' Accumulated_Deaths is the full starting cohort. For example, an annual
                        ' premium of 10000 gives 11.8333 per month in years 1 to 3 and 0 after
                        ' year 3.
                        FixedExpR3 = ABARCost(year_no - 1, MthNo).PolicyIFstarts * AdditionalTerminalBonus _
                        * (Frequency * BasePremium) / 12

                    ElseIf MthNo = 1 Then
                        FixedExpR3 = (ABARCost(year_no - 1, MthNo).PolicyIFstarts + _
                        ABARCost(year_no - 2, 12).Accumulated_Deaths) * AdditionalTerminalBonus * (Frequency * BasePremium) / 12

                    Else
                        FixedExpR3 = (ABARCost(year_no - 1, MthNo).PolicyIFstarts + _
                        ABARCost(year_no - 1, MthNo - 1).Accumulated_Deaths) * AdditionalTerminalBonus * (Frequency * BasePremium) / 12

                    End If

                    If year_no > 3 Then
                        FixedExpR3 = 0
                    End If
                    '############################################################################################

                    'RENEWAL FIXED EXPENSE


                    If year_no = 1 And MthNo = 1 Then
                        ' The monthly renewal expense is charged on the whole starting cohort, not
                        ' just the survivors: 255 * Inflation / 12 plus FixedExpR3.
                        ABARCost(year_no - 1, MthNo).RenewalFixedExp = ABARCost(year_no - 1, MthNo).PolicyIFstarts * _
                            ABARCost(year_no - 1, MthNo).Inflation * FixedExpR12 / 12 + _
                            FixedExpR3

                    ElseIf MthNo = 1 Then
                        ABARCost(year_no - 1, MthNo).RenewalFixedExp = (ABARCost(year_no - 1, MthNo).PolicyIFstarts + _
                            ABARCost(year_no - 2, 12).Accumulated_Deaths) * ABARCost(year_no - 1, MthNo).Inflation * FixedExpR12 / 12 _
                            + FixedExpR3

                    Else
                        ABARCost(year_no - 1, MthNo).RenewalFixedExp = (ABARCost(year_no - 1, MthNo).PolicyIFstarts + _
                        ABARCost(year_no - 1, MthNo - 1).Accumulated_Deaths) * ABARCost(year_no - 1, MthNo).Inflation * FixedExpR12 / 12 _
                        + FixedExpR3
                    End If
                    '############################################################################################
                    'COMMISION

                    If year_no > 10 Then
                        CommRecYearTemp = 10
                    Else
                        CommRecYearTemp = year_no
                    End If
                    ' Commission rate by year: 28% in year 1, 7.5% in years 2 and 3, and 5% in
                    ' years 4 to 10. After year 10 no branch assigns a new rate, so the variable
                    ' keeps its last value of 0.05.
                    If year_no = 1 Then
                        CommissionRate = 0.28

                    ElseIf (year_no = 2 Or year_no = 3) Then
                        CommissionRate = 0.075

                    ElseIf year_no > 3 And year_no <= 10 Then
                        CommissionRate = 0.05
                    End If
                    ' When the term is shorter than 15 years, the first-year rate is replaced with
                    ' 22.5%.
                    If year_no = 1 And PremiumPaymentTerm < 15 Then
                        CommissionRate = 0.225
                    End If
                    ' Commission is charged only in months that carry premium income.
                    ABARCost(year_no - 1, MthNo).Commission = CommissionRate * ABARCost(year_no - 1, MthNo).PremiumIncome

                    ABARCost(year_no - 1, MthNo).TotExpAndCommission = ABARCost(year_no - 1, MthNo).InitialFixedExp _
                                                        + ABARCost(year_no - 1, MthNo).InitialPremRelatedExp _
                                                        + ABARCost(year_no - 1, MthNo).RenewalFixedExp _
                                                        + ABARCost(year_no - 1, MthNo).Commission

                    '############################################################################################
                    'AS AT START AND BEFORE GROWTH
                    If year_no = 1 And MthNo = 1 Then
                        ' The fund carries forward from the previous month's AsAtEnd (the prior
                        ' December in January), then adds premium and subtracts all expenses and
                        ' commission.
                        ABARCost(year_no - 1, MthNo).ASBeforeGrowth = ABARCost(year_no - 1, MthNo).PremiumIncome _
                                                         - ABARCost(year_no - 1, MthNo).TotExpAndCommission


                    ElseIf MthNo = 1 Then
                        ABARCost(year_no - 1, MthNo).ASBeforeGrowth = ABARCost(year_no - 2, 12).AsAtEnd _
                                                            + ABARCost(year_no - 1, MthNo).PremiumIncome _
                                                            - ABARCost(year_no - 1, MthNo).TotExpAndCommission

                    Else
                        ABARCost(year_no - 1, MthNo).ASBeforeGrowth = ABARCost(year_no - 1, MthNo - 1).AsAtEnd _
                                                            + ABARCost(year_no - 1, MthNo).PremiumIncome _
                                                            - ABARCost(year_no - 1, MthNo).TotExpAndCommission
                    End If
                    '############################################################################################
                    'MONTHLY FER
                    If MthNo > PremiumPaymentTerm * 12 Then
                        ABARCost(year_no - 1, MthNo).MonthlyFER = 0
                    Else
                        ' Monthly growth equivalent to 5.6% a year, about 0.4551% per month.
                        ABARCost(year_no - 1, MthNo).MonthlyFER = (1 + AuditFeeRate) ^ (1 / 12) - 1
                    End If
                    '############################################################################################
                    'AS AT START AND AFTER GROWTH
                    ABARCost(year_no - 1, MthNo).ASAfterGrowth = ABARCost(year_no - 1, MthNo).ASBeforeGrowth _
                                                            * (1 + ABARCost(year_no - 1, MthNo).MonthlyFER)

                    '############################################################################################
                    If IsError(ABARCost(year_no - 1, MthNo).ASAfterGrowth / ABARCost(year_no - 1, MthNo).PolicyIFstarts) Then
                        ABARCost(year_no - 1, MthNo).ASPPAfterGrowth = 0
                    Else
                        ' Per-policy fund after growth, based on policies in force at month start;
                        ' when IsError reports the division as an error, the value is set to 0.
                        ABARCost(year_no - 1, MthNo).ASPPAfterGrowth = ABARCost(year_no - 1, MthNo).ASAfterGrowth / _
                                                                ABARCost(year_no - 1, MthNo).PolicyIFstarts
                    End If
                    '############################################################################################
                    'VESTED BONUS AT START
                    If IFStartsDivide > (PremiumPaymentTerm * 12) + 1 Then
                        ABARCost(year_no - 1, MthNo).VestedBonusAtStart = 0

                    Else
                        If year_no = 1 And MthNo = 1 Then
                            ABARCost(year_no - 1, MthNo).VestedBonusAtStart = 0
                        ElseIf MthNo = 1 Then
                            ' Vested bonus at month start equals the previous month's vested bonus
                            ' plus the reversionary bonus declared in that month; it only changes
                            ' after a December.
                            ABARCost(year_no - 1, MthNo).VestedBonusAtStart = ABARCost(year_no - 2, 12).ReversionaryBonus + ABARCost(year_no - 2, 12).VestedBonusAtStart


                        Else
                            ABARCost(year_no - 1, MthNo).VestedBonusAtStart = ABARCost(year_no - 1, MthNo - 1).ReversionaryBonus + ABARCost(year_no - 1, MthNo - 1).VestedBonusAtStart


                        End If
                    End If
                    '############################################################################################
                    'REVERSIONARY BONUS RATE
                    If (MthNo Mod 12) = 0 Then
                        ' A bonus is declared only in December: 3.5% in years 1 to 4 and 1%
                        ' afterwards, applied to the sum assured plus the vested bonus. For
                        ' example, SumAssured 100000 gives 3500 in year 1 and 103500 * 0.035 =
                        ' 3622.5 in year 2.
                        If year_no > 4 Then
                            RevBonusRate4 = 0.01
                        Else
                            RevBonusRate4 = 0.035
                        End If

                        ABARCost(year_no - 1, MthNo).ReversionaryBonus = (SumAssured + ABARCost(year_no - 1, MthNo).VestedBonusAtStart) * RevBonusRate4

                    Else
                        ABARCost(year_no - 1, MthNo).ReversionaryBonus = 0
                    End If

                    '############################################################################################
                    'DEATH OUTGO
                    TermDeathAssistBenefit = SumAssured


                    ' The death benefit is the sum assured alone, paid per death this month.
                    ABARCost(year_no - 1, MthNo).DeathOutgo = TermDeathAssistBenefit * ABARCost(year_no - 1, MthNo).DeathNumbers


                    ' The fund after paying this month's death claims, before the shareholder and
                    ' tax deductions below.
                    ABARCost(year_no - 1, MthNo).ASAfterExitsBeforeSHtransfer = ABARCost(year_no - 1, MthNo).ASAfterGrowth - ABARCost(year_no - 1, MthNo).DeathOutgo

                    If (MthNo Mod 12) = 0 Then
                        ' In December the cost-of-bonus lookup moves to the next age, matching the
                        ' age at which the declared bonus takes effect.
                        tmpSB = Age_Year + 1
                    Else
                        tmpSB = Age_Year
                    End If

                    If GenderID = 0 Then
                        ' The table is chosen by gender and read at age tmpSB against the number
                        ' of years left in the term, PremiumPaymentTerm - year_no + 1. For
                        ' example, year 1 of a 12-year term reads column 12, and the final year
                        ' reads column 1.
                        ABARCost(year_no - 1, MthNo).ABARCostofBonus = ClsEBIparams.getValueForDArray( _
                        "SKRP_ABARCostofBonusMale6", CShort(tmpSB), CShort(PremiumPaymentTerm - year_no + 1))
                    Else
                        ABARCost(year_no - 1, MthNo).ABARCostofBonus = ClsEBIparams.getValueForDArray( _
                        "SKRP_ABARCostofBonusFemale6", CShort(tmpSB), CShort(PremiumPaymentTerm - year_no + 1))
                    End If

                    ' The per-policy cost of the bonus is nonzero only in December, because
                    ' ReversionaryBonus is zero in every other month.
                    ABARCost(year_no - 1, MthNo).CostofBonusPP = ABARCost(year_no - 1, MthNo).ABARCostofBonus * ABARCost(year_no - 1, MthNo).ReversionaryBonus



                    '############################################################################################
                    'SH TRANSFER

                    If year_no > 4 And MthNo = 12 Then
                        ' The shareholder transfer from year 5 onward is set so that it makes up
                        ' 10% of the cost plus the transfer, which equals the cost divided by 9.
                        ' For example, a cost of 900 gives 100.
                        ABARCost(year_no - 1, MthNo).SHTransferPP = ABARCost(year_no - 1, MthNo).CostofBonusPP _
                                                               / (1 - SHTransferRateForPayments) * SHTransferRateForPayments

                    End If


                    '############################################################################################
                    'TAX REV BONUS
                    If year_no > 4 And MthNo = 12 Then
                        ' Tax is grossed up in the same way at 13.52%: (900 + 100) / 0.8648 *
                        ' 0.1352 ≈ 156.34. The fund after bonus then loses the transfer plus tax,
                        ' multiplied by PolicyIFend + Accumulated_Deaths, which is the whole
                        ' starting cohort.
                        ABARCost(year_no - 1, MthNo).TaxReversionaryBonus = (ABARCost(year_no - 1, MthNo).CostofBonusPP _
                                                                    + ABARCost(year_no - 1, MthNo).SHTransferPP) _
                                                                    / (1 - AGFundRate) * AGFundRate

                    End If
                    '#######################################################################
                    '############################################################################################
                    'AS AT START AND AFTER Reversalory bonus
                    ABARCost(year_no - 1, MthNo).ASAfterRevBonus = _
                    ABARCost(year_no - 1, MthNo).ASAfterExitsBeforeSHtransfer _
                    - (ABARCost(year_no - 1, MthNo).SHTransferPP + _
                                                        ABARCost(year_no - 1, MthNo).TaxReversionaryBonus) * _
                                                      (ABARCost(year_no - 1, MthNo).PolicyIFend + ABARCost(year_no - 1, MthNo).Accumulated_Deaths)
                    ''############################################################################################
                    'SURPLUS AS OUTGO

                    ABARCost(year_no - 1, MthNo).SurplusASOutgo = 0
                    '############################################################################################
                    'SURPLUS AFTER RESERVE ELC COMPONENT

                    ABARCost(year_no - 1, MthNo).SurplusAfterReserveELCComponent = 0
                    '############################################################################################
                    'TAX
                    ABARCost(year_no - 1, MthNo).Tax = 0

                    '############################################################################################
                    'SURPLUS AFTER TAX
                    ABARCost(year_no - 1, MthNo).SurplusAfterTax = 0

                    '############################################################################################
                    'SURVIVAL BENEFITS (YEARLY)
                    If MthNo = 12 Then
                        ' Survival benefit shares of the sum assured are paid at the end of chosen
                        ' years. Under option 1, the term minus 7 pays 20%, the term minus 5 and
                        ' minus 2 pay 25% each, and the last year pays 30%, totalling 100%. Under
                        ' option 2, the term minus 4 pays 25% and each of the last four years pays
                        ' 20%, totalling 105%.
                        If year_no = PremiumPaymentTerm - 7 And option1 = 1 Then
                            SIyear = 0.2
                        ElseIf (year_no = PremiumPaymentTerm - 5 Or year_no = PremiumPaymentTerm - 2) And option1 = 1 Then
                            SIyear = 0.25
                        ElseIf year_no = PremiumPaymentTerm And option1 = 1 Then
                            SIyear = 0.3
                        ElseIf year_no = PremiumPaymentTerm - 4 And option1 = 2 Then
                            SIyear = 0.25
                        ElseIf (year_no = PremiumPaymentTerm - 3 Or year_no = PremiumPaymentTerm - 2 Or year_no = PremiumPaymentTerm - 1 Or year_no = PremiumPaymentTerm) And option1 = 2 Then
                            SIyear = 0.2
                        Else
                            SIyear = 0.0
                        End If

                        ' The benefit is paid for the whole starting cohort, because PolicyIFend +
                        ' Accumulated_Deaths equals the initial count.
                        ABARCost(year_no - 1, MthNo).SurvivalBenifitsyear = SIyear * SumAssured * (ABARCost(year_no - 1, MthNo).PolicyIFend + ABARCost(year_no - 1, MthNo).Accumulated_Deaths)
                        ' SIyear still holds the final year's share when the outer loop ends, and
                        ' the terminal surplus calculation below relies on it.
                        If SIyear = 0 Then
                            SIyear = SIyearold
                        End If
                    Else
                        ABARCost(year_no - 1, MthNo).SurvivalBenifitsyear = 0
                    End If

                    '############################################################################################
                    'AS AT END
                    ABARCost(year_no - 1, MthNo).AsAtEnd = ABARCost(year_no - 1, MthNo).ASAfterRevBonus _
                                                        - ABARCost(year_no - 1, MthNo).SurvivalBenifitsyear _
                                                        - ABARCost(year_no - 1, MthNo).Tax _
                                                        - ABARCost(year_no - 1, MthNo).SHTransferTerminalBonus

                    '############################################################################################
                    'AS AT END PER POLICY
                    If IsError(ABARCost(year_no - 1, MthNo).AsAtEnd / (ABARCost(year_no - 1, MthNo).PolicyIFend _
                                                                    + ABARCost(year_no - 1, MthNo).Accumulated_Deaths)) Then
                        ABARCost(year_no - 1, MthNo).AsAtEndPP = 0
                    Else
                        ' Per-policy month-end fund, dividing by the whole starting cohort rather
                        ' than by the survivors.
                        ABARCost(year_no - 1, MthNo).AsAtEndPP = ABARCost(year_no - 1, MthNo).AsAtEnd _
                                                        / (ABARCost(year_no - 1, MthNo).PolicyIFend _
                                                            + ABARCost(year_no - 1, MthNo).Accumulated_Deaths)
                    End If
                    '############################################################################################
                    'TERMINAL BONUS
                    ABARCost(year_no - 1, MthNo).TerminalBonus = 0

                Next
                ' After the inner For loop, MthNo is 13, so MthNo - 1 addresses December of the
                ' final year.
                If year_no = PremiumPaymentTerm And MthNo = 13 Then
                    ' Total vested bonus at maturity is December's vested bonus plus the bonus
                    ' declared that December.
                    OutputArray(year_no - 1).VestedBonusAtStart = ABARCost(year_no - 1, MthNo - 1).ReversionaryBonus _
                                        + ABARCost(year_no - 1, MthNo - 1).VestedBonusAtStart

                End If

                ' Final-year settlement: December's figures are recomputed to share out the
                ' remaining surplus before the terminal bonus is derived.
                If year_no = PremiumPaymentTerm Then

                    ' Surplus is the fund after bonus charges, less the final survival benefit and
                    ' vested bonus payable to the whole cohort.
                    OutputArray(year_no - 1).SurplusASOutgo = ABARCost(year_no - 1, MthNo - 1).ASAfterRevBonus - _
                                            (SIyear * SumAssured + OutputArray(year_no - 1).VestedBonusAtStart) * _
                                            (ABARCost(year_no - 1, MthNo - 1).PolicyIFend _
                                                + ABARCost(year_no - 1, MthNo - 1).Accumulated_Deaths)
                    ' Tax takes 13.52% of the surplus. For example, a surplus of 10000 gives 1352
                    ' of tax, and the next step gives (10000 - 1352) * 0.1 = 864.8.
                    ABARCost(year_no - 1, MthNo - 1).Tax = OutputArray(year_no - 1).SurplusASOutgo * AGFundRate
                    ABARCost(year_no - 1, MthNo - 1).SurplusAfterTax = _
                    (OutputArray(year_no - 1).SurplusASOutgo - ABARCost(year_no - 1, MthNo - 1).Tax) * 0.1

                    ' Computed as 10% of (SurplusAfterReserveELCComponent - Tax); the AsAtEnd
                    ' recomputation just below doesn't include this figure.
                    ABARCost(year_no - 1, MthNo - 1).SHTransferTerminalBonus = (ABARCost(year_no - 1, MthNo - 1). _
                                        SurplusAfterReserveELCComponent - ABARCost(year_no - 1, MthNo - 1).Tax) * SHTransferRateForPayments

                    ' The final fund is what remains after the surplus share, tax and survival
                    ' benefit. Per policy, this remainder becomes the basis for the terminal
                    ' bonus.
                    ABARCost(year_no - 1, MthNo - 1).AsAtEnd = ABARCost(year_no - 1, MthNo - 1).ASAfterRevBonus _
                                                        - ABARCost(year_no - 1, MthNo - 1).SurplusAfterTax _
                                                        - ABARCost(year_no - 1, MthNo - 1).Tax _
                                                        - ABARCost(year_no - 1, MthNo - 1).SurvivalBenifitsyear

                    '############################################################

                    If IsError(ABARCost(year_no - 1, MthNo - 1).AsAtEnd / (ABARCost(year_no - 1, MthNo - 1).PolicyIFend _
                                                                    + ABARCost(year_no - 1, MthNo - 1).Accumulated_Deaths)) Then
                        ABARCost(year_no - 1, MthNo - 1).AsAtEndPP = 0
                    Else
                        ABARCost(year_no - 1, MthNo - 1).AsAtEndPP = ABARCost(year_no - 1, MthNo - 1).AsAtEnd _
                                                        / (ABARCost(year_no - 1, MthNo - 1).PolicyIFend _
                                                            + ABARCost(year_no - 1, MthNo - 1).Accumulated_Deaths)
                    End If
                    ' The terminal bonus is the final per-policy fund minus the vested bonus
                    ' already payable.
                    OutputArray(year_no - 1).TerminalBonus = ABARCost(year_no - 1, MthNo - 1).AsAtEndPP - _
                    OutputArray(year_no - 1).VestedBonusAtStart

                End If

            Next

            ' year_no is PremiumPaymentTerm + 1 once the loop ends, so year_no - 2 indexes the
            ' final year's row.
            Return OutputArray(year_no - 2).TerminalBonus
        Catch ex As Exception
            ' Passes any failure from the lookups or array access back to the caller unchanged.
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Looks up the allocation rate for the policy year, multiplies it by the premium, and floors
    ''' the charge at zero.
    ''' </summary>
    Public Function GetPremiumAllocationCharges_GSIP(ByVal dblPremium As Double, ByVal intYear As Integer, ByVal tblAllocationCharge As String) As Double

        Dim dblPremiumAllocationRate As Double

        ' The year is the second lookup key, with the key 1 before it.
        dblPremiumAllocationRate = Me.getValueLookUp(tblAllocationCharge, 1, intYear)

        Dim dblPremiumAllocationChargeAmt As Double

        dblPremiumAllocationChargeAmt = dblPremiumAllocationRate * dblPremium

        If dblPremiumAllocationChargeAmt < 0 Then
            dblPremiumAllocationChargeAmt = 0
        End If

        Return dblPremiumAllocationChargeAmt

    End Function

    ''' <summary>
    ''' Returns the looked-up value for the year as the charge itself, with no premium scaling and
    ''' floored at zero.
    ''' </summary>
    Public Function GetPolicyAdminCharges_GSIP(ByVal intYear As Integer, ByVal tblAllocationCharge As String) As Double

        Dim dblPolicyAdminRate As Double

        dblPolicyAdminRate = Me.getValueLookUp(tblAllocationCharge, 1, intYear)


        Dim dblPolicyAdminChargeAmt As Double

        dblPolicyAdminChargeAmt = dblPolicyAdminRate

        If dblPolicyAdminChargeAmt < 0 Then
            dblPolicyAdminChargeAmt = 0
        End If


        Return dblPolicyAdminChargeAmt

    End Function

    ''' <summary>
    ''' Waiver-of-premium charge, quoted per 1000 of annual premium. Any failure during the lookup
    ''' or arithmetic returns 0 rather than propagating.
    ''' </summary>
    Public Function GetWOPRCharge_SKP(ByVal dblAnnualPremium As Double, ByVal iAge As Integer, ByVal intTerm As Integer, ByVal tblWOP As String) As Double


        Dim dblWopRate As Double

        Try

            ' The first key is offset by 4 from the term, so a 10-year term reads key 6; the age
            ' is the second key.
            dblWopRate = Me.getValueLookUp(tblWOP, intTerm - 4, iAge)


            Dim dblWopAmount As Double

            ' For example, a rate of 5 and an annual premium of 20000 give 5 * 20 = 100.
            dblWopAmount = dblWopRate * (dblAnnualPremium / 1000)


            Return dblWopAmount

        Catch ex As Exception

            Return 0


        End Try


    End Function

    ''' <summary>
    ''' Returns a rate, not an amount; dblPremiumAmount only chooses the first-year band. Year 1
    ''' gives 6% for a 5-year payment term, and otherwise 5% below 500000 or 4% from 500000 up.
    ''' Years 2 to 5 give 5%, 3%, 3% and 3% only for a 5-year term and 0 for any other term. Any
    ''' other year gives 0.
    ''' </summary>
    Public Function GetPremiumAllocationChargesForWB(ByVal dblPremiumAmount As Double, ByVal intYear As Integer, ByVal intPPT As Integer) As Double

        Try

            Dim premiumallocationRate As Double = 0

            If intYear = 1 Then
                If intPPT = 5 Then
                    premiumallocationRate = 0.06
                Else
                    If dblPremiumAmount < 500000 Then
                        premiumallocationRate = 0.05
                    Else
                        premiumallocationRate = 0.04
                    End If
                End If
            ElseIf intYear = 2 Then
                If intPPT = 5 Then
                    premiumallocationRate = 0.05
                End If
            ElseIf intYear = 3 Then
                If intPPT = 5 Then
                    premiumallocationRate = 0.03
                End If
            ElseIf intYear = 4 Then
                If intPPT = 5 Then
                    premiumallocationRate = 0.03
                End If
            ElseIf intYear = 5 Then
                If intPPT = 5 Then
                    premiumallocationRate = 0.03
                End If
            Else
                premiumallocationRate = 0

            End If

            Return premiumallocationRate


        Catch ex As Exception

            Return 0

        End Try


    End Function

    ''' <summary>
    ''' Subtracts its second argument from the premium as given, so a caller holding only a rate
    ''' must first turn it into an amount.
    ''' </summary>
    Public Function GetAmountAvailableForInvestment_WB(ByVal dblPremiumAmount As Double, ByVal dblPremiumAllocationCharges As Double) As Double

        Return dblPremiumAmount - dblPremiumAllocationCharges


    End Function

    ''' <summary>
    ''' With the rate fixed at 1, the result is the premium itself, floored at zero.
    ''' </summary>
    Public Function GetAgentCommisionFor_WB(ByVal dblPremium As Double, ByVal intYear As Integer, ByVal intPremiumPaymentTerm As Integer, ByVal strSalesChannel As String) As Double

        Dim dblAgtCommrate As Double = 1


        Dim dblAgtCommAmt As Double

        dblAgtCommAmt = dblAgtCommrate * dblPremium

        If dblAgtCommAmt < 0 Then
            dblAgtCommAmt = 0
        End If


        Return dblAgtCommAmt


    End Function

    ''' <summary>
    ''' Gender 1 reads lookup key 1 and any other value reads key 2, each at the given age. The rate
    ''' is then applied to the fund amount divided by 12000. For example, a rate of 2 on a fund of
    ''' 600000 gives 100.
    ''' </summary>
    Public Function GetMortalityCharges_WB(ByVal dblDeathBenefit As Double, ByVal intAge As Integer, ByVal intGender As Integer, ByVal dblMortalityFundScene As Double) As Double


        Dim dblMortalityCharges As Double


        If intGender = 1 Then
            'MC = M/C
            dblMortalityCharges = Me.getValueLookUp("PINS_MortalityCharges", 1, intAge)

        Else
            'Female 
            dblMortalityCharges = Me.getValueLookUp("PINS_MortalityCharges", 2, intAge)

        End If


        dblMortalityCharges = dblMortalityCharges * dblMortalityFundScene / 12000

        If dblMortalityCharges < 0 Then
            dblMortalityCharges = 0
        End If

        Return dblMortalityCharges


    End Function

    ''' <summary>
    ''' Same schedule as GetPremiumAllocationChargesForWB. It returns a rate: 6%, or 5% or 4% by
    ''' premium size, in year 1, and 5%, 3%, 3%, 3% in years 2 to 5 for a 5-year term only.
    ''' </summary>
    Public Function GetPremiumAllocationChargesForPINSUP(ByVal dblPremiumAmount As Double, ByVal intYear As Integer, ByVal intPPT As Integer) As Double

        Try

            Dim premiumallocationRate As Double = 0

            If intYear = 1 Then
                If intPPT = 5 Then
                    premiumallocationRate = 0.06
                Else
                    If dblPremiumAmount < 500000 Then
                        premiumallocationRate = 0.05
                    Else
                        premiumallocationRate = 0.04
                    End If
                End If
            ElseIf intYear = 2 Then
                If intPPT = 5 Then
                    premiumallocationRate = 0.05
                End If
            ElseIf intYear = 3 Then
                If intPPT = 5 Then
                    premiumallocationRate = 0.03
                End If
            ElseIf intYear = 4 Then
                If intPPT = 5 Then
                    premiumallocationRate = 0.03
                End If
            ElseIf intYear = 5 Then
                If intPPT = 5 Then
                    premiumallocationRate = 0.03
                End If
            Else
                premiumallocationRate = 0

            End If

            Return premiumallocationRate


        Catch ex As Exception

            Return 0

        End Try


    End Function

    ''' <summary>
    ''' Returns the looked-up waiver rate for the age unchanged, or 0 if the lookup throws.
    ''' </summary>
    Public Function GetWOPRCharge_PINSUP(ByVal iAge As Integer, ByVal tblWOP As String) As Double


        Dim dblWopRate As Double

        Try

            dblWopRate = Me.getValueLookUp(tblWOP, 1, iAge)


            Return dblWopRate

        Catch ex As Exception

            Return 0


        End Try


    End Function

    ''' <summary>
    ''' Commission rate by year: for a 5-year payment term, 5% in year 1 and 2% in years 2 to 5; for
    ''' any other term, 2% in year 1 only. Years outside 1 to 10 match no case and leave the rate at
    ''' its default of 0.
    ''' </summary>
    Public Function GetAgentCommisionFor_PINSUP(ByVal dblPremium As Double, ByVal intYear As Integer, ByVal intPremiumPaymentTerm As Integer, ByVal strSalesChannel As String) As Double

        Dim dblAgtCommrate As Double

        If intPremiumPaymentTerm = 5 Then
            Select Case intYear
                Case 1
                    dblAgtCommrate = 0.05
                Case 2
                    dblAgtCommrate = 0.02
                Case 3
                    dblAgtCommrate = 0.02
                Case 4
                    dblAgtCommrate = 0.02
                Case 5
                    dblAgtCommrate = 0.02
                Case 6
                    dblAgtCommrate = 0
                Case 7
                    dblAgtCommrate = 0
                Case 8
                    dblAgtCommrate = 0
                Case 9
                    dblAgtCommrate = 0
                Case 10
                    dblAgtCommrate = 0
            End Select
        Else
            Select Case intYear
                Case 1
                    dblAgtCommrate = 0.02
                Case 2
                    dblAgtCommrate = 0
                Case 3
                    dblAgtCommrate = 0
                Case 4
                    dblAgtCommrate = 0
                Case 5
                    dblAgtCommrate = 0
                Case 6
                    dblAgtCommrate = 0
                Case 7
                    dblAgtCommrate = 0
                Case 8
                    dblAgtCommrate = 0
                Case 9
                    dblAgtCommrate = 0
                Case 10
                    dblAgtCommrate = 0
            End Select
        End If

        Dim dblAgtCommAmt As Double

        ' For example, a premium of 100000 in year 2 of a 5-year term gives 2000.
        dblAgtCommAmt = dblAgtCommrate * dblPremium

        If dblAgtCommAmt < 0 Then
            dblAgtCommAmt = 0
        End If

        Return dblAgtCommAmt


    End Function
    ''' <summary>
    ''' Applies the caller-supplied CommisionRate to the premium and floors the amount at zero.
    ''' </summary>
    Public Function GetAgentCommisionFor_EliteLifeII(ByVal dblPremium As Double, ByVal intYear As Integer, ByVal intPremiumPaymentTerm As Integer, ByVal strSalesChannel As String, ByVal CommisionRate As Double) As Double

        Dim dblAgtCommrate As Double

        dblAgtCommrate = CommisionRate

        Dim dblAgtCommAmt As Double

        dblAgtCommAmt = dblAgtCommrate * dblPremium

        If dblAgtCommAmt < 0 Then
            dblAgtCommAmt = 0
        End If

        Return dblAgtCommAmt


    End Function

    ''' <summary>
    ''' Premium less the allocation charge, with the charge taken as an amount.
    ''' </summary>
    Public Function GetAmountAvailableForInvestment_PINSUP(ByVal dblPremiumAmount As Double, ByVal dblPremiumAllocationCharges As Double) As Double

        Return dblPremiumAmount - dblPremiumAllocationCharges


    End Function

    ''' <summary>
    ''' Uses the same table and gender keys as GetMortalityCharges_WB: the looked-up rate times the
    ''' fund divided by 12000, floored at zero.
    ''' </summary>
    Public Function GetMortalityCharges_PINSUP(ByVal dblDeathBenefit As Double, ByVal intAge As Integer, ByVal intGender As Integer, ByVal dblMortalityFundScene As Double) As Double


        Dim dblMortalityCharges As Double


        If intGender = 1 Then
            'MC = M/C
            dblMortalityCharges = Me.getValueLookUp("PINS_MortalityCharges", 1, intAge)

        Else
            'Female 
            dblMortalityCharges = Me.getValueLookUp("PINS_MortalityCharges", 2, intAge)

        End If


        dblMortalityCharges = dblMortalityCharges * dblMortalityFundScene / 12000

        If dblMortalityCharges < 0 Then
            dblMortalityCharges = 0
        End If

        Return dblMortalityCharges


    End Function

End Class
