' Builds a year-by-year benefit illustration for a unit-linked retirement plan under two growth
' scenarios and stores it as rows of the SR table. GenerateEBI runs a month-by-month fund
' projection for each policy year. It deducts allocation, administration, fund-management and
' guarantee charges, grossing each up by the service-tax factor when tax applies, and adds loyalty
' additions from year 10. Each year's twelve months are then rolled into one output row that also
' carries surrender, guaranteed and death-benefit figures. After the yearly loop, the final-year
' maturity value is turned into annuity-based figures and, when asked, an annualized yield is
' taken from the monthly cash flows. Two rows per year, one per scenario, are then written through
' objDB.
Imports System.Math

Partial Public Class ShubhRetirement
    Inherits Product

    ''' <summary>
    ''' Reads EbiInput, Me.Gender, Age and several form controls (investment, annuity, premium-pay
    ''' and payout-mode combos, policy term and spouse age text) and writes through strSQL and
    ''' objDB, so all of these must be filled before the call.
    ''' </summary>
    Private Sub GenerateEBI()


        ' One output row per policy year, indexed by Year - 1, so a 20-year term gives slots 0 to
        ' 19.
        Dim objEBIInputParaObject(EbiInput.Term - 1) As EBIOutputParameters


        ' Monthly working grid: the first index is Year - 1 and the second is the month 1 to 12;
        ' month column 0 is never filled.
        Dim FundBeforeFMCScene1(EbiInput.Term - 1, 12) As EBIOutputParameters
        Dim FundBeforeFMCScene2(EbiInput.Term - 1, 5) As Double

        ' Holds Term * 12 + 1 cash flows: one per month for premiums (indexes 0 to Term * 12 - 1)
        ' plus the last slot, index Term * 12, which later receives the final fund value for the
        ' yield calculation.
        Dim IRR_Inputs(EbiInput.Term * 12) As Double

        Dim FACAPremiumRate As Double = 0
        Dim ServiceTaxRate As Double = 0.1236
        ' MonthlyGrowthRate8 drives every *Scene1 figure and MonthlyGrowthRate4 every *Scene2
        ' figure; each is applied once per month.
        Dim MonthlyGrowthRate4 As Double = 0.0032737397821989145
        Dim MonthlyGrowthRate8 As Double = 0.00643403011000343
        Dim FundManagementChargeRate As Double = 0.0011243882066516164
        Dim GuaranteeChargeRate As Double = 0.0004166666666666667
        Dim ModalPremium As Double = 0
        Dim InvestmentOption As String = ""

        Dim TotalFundBeforeFMCScene1, TotalFundBeforeFMCScene2 As Double
        Dim TotalFundBeforeFMCScene1Yield, TotalFundBeforeFMCScene2Yield As Double

        Dim GuaranteeFacAgent8Annuity8, GuaranteeFacAgent4Annuity4 As Double
        Dim TotalAddBonusUpto_4_2_1, TotalAddBonusUpto_4_4_1, TotalAddBonusUpto_8_2_1, TotalAddBonusUpto_8_4_1 As Double

        Dim March_2005_AgrCon_8 As Double
        Dim GuaranteedSurrenderFactor, AnnualizedPremium As Double

        Dim TotalGurBaseAddBonus_1, TotalGurBaseAddBonus_2 As Double

        Dim Year As Integer
        Dim j As Integer
        Dim flagCAndBBATrgt As Integer

        Dim InvestmentGrowthRate As Integer
        Dim A27 As Double
        Dim YieldRateScene1, YieldRateScene2 As Double
        Dim PODEligibleServiceTax As Double
        Dim Multiple As Integer

        ' Acts as a 0/1 switch: every "1 + ServiceTaxRate * FirstIdx" factor collapses to 1 and
        ' every tax amount to 0 when service tax is not applicable.
        Dim FirstIdx As Short

        Try
            If Me.ServiceTaxNotApplicable Then
                FirstIdx = 0
            Else
                FirstIdx = 1
            End If

            ' Turns the instalment into an annual premium: yearly times 1, half-yearly times 2,
            ' monthly times 12, so a monthly 1,000 gives 12,000; any other frequency leaves it 0,
            ' which zeroes every premium-based charge and benefit below.
            If EbiInput.PremiumPaymentFrequency = 0 Then
                ModalPremium = EbiInput.ModalPremium
            ElseIf EbiInput.PremiumPaymentFrequency = 1 Then
                ModalPremium = EbiInput.ModalPremium * 2
            ElseIf EbiInput.PremiumPaymentFrequency = 2 Then
                ModalPremium = EbiInput.ModalPremium * 12
            End If

            ' Upper-cased so the later comparisons against "Aggressive".ToUpper() and
            ' "Moderate".ToUpper() do not depend on case; any other text falls into the third
            ' branch.
            InvestmentOption = cmbInvesmentOption.SelectedItem.ToUpper()


            For Year = 1 To EbiInput.Term

                objEBIInputParaObject(Year - 1) = New EBIOutputParameters
                Dim objTotalEBIOutputparameters As New EBIOutputParameters

                ' Clears the yearly sums used for the loyalty-addition average; the yield sums are
                ' cleared instead after month 12.
                TotalFundBeforeFMCScene1 = 0
                TotalFundBeforeFMCScene2 = 0

                Dim dblPremiumAllocationCharge_Rate As Double
                Dim dblPolicyAdministrationCharge_Rate As Double

                ' Loyalty rate is only used from year 10 on, so 2% applies to year 10 and 0.5% to
                ' each later year.
                If Year = 10 Then
                    dblPremiumAllocationCharge_Rate = 2 / 100  'Changed from 3 /100 to 2 /100 as on 06 apr 2010

                Else
                    dblPremiumAllocationCharge_Rate = 0.5 / 100     'Changed from 0.75 to 0.5 as on 06 apr 2010
                End If


                objEBIInputParaObject(Year - 1).Year = Year
                objEBIInputParaObject(Year - 1).Age = Year + EbiInput.Age - 1

                ' The administration rate is higher while premiums are due and drops once Year
                ' passes the premium payment term.
                If Year <= EbiInput.PremiumPaymentTerm Then
                    dblPolicyAdministrationCharge_Rate = (0.3 / 100)       ' changed from 0.5 to 0.3 as on 06 apr 2010 As per new --SC21--
                Else
                    dblPolicyAdministrationCharge_Rate = (0.1 / 100)        ' changed from 0.25  to 0.1 as on 06 apr 2010 SC21
                End If

                If Year <= EbiInput.PremiumPaymentTerm Then

                    objEBIInputParaObject(Year - 1).AnnualPremium = ModalPremium
                End If
                ' The allocation rate is set only for years 1 to 5: monthly payers get 3% in years
                ' 1 and 2 and 2% in years 3 to 5, yearly and half-yearly payers 3% throughout;
                ' from year 6 the variable keeps its last value but is no longer applied.
                If Year <= 5 Then
                    If EbiInput.PremiumPaymentFrequency = 0 OrElse EbiInput.PremiumPaymentFrequency = 1 Then
                        FACAPremiumRate = 3 / 100 'Changed from 4 to 3 as on 06 apr 2010
                    Else
                        If EbiInput.PremiumPaymentFrequency = 2 Then
                            If Year <= 2 Then
                                FACAPremiumRate = 3 / 100 'Changed from 4 to 3 as on 06 apr 2010
                            Else
                                FACAPremiumRate = 2 / 100 'Changed from 3 to 2 as on 06 apr 2010
                            End If
                        End If
                    End If
                End If

                ' Months must run in order because each month's opening balance is the previous
                ' month's Final_FV values.
                For j = 1 To 12

                    FundBeforeFMCScene1(Year - 1, j) = New EBIOutputParameters
                    ' Places the raw instalment, not the annualized premium, in month 1 for yearly
                    ' payers, months 1 and 7 for half-yearly, and every month for monthly, and
                    ' only within the premium payment term.
                    If Year <= EbiInput.PremiumPaymentTerm Then
                        If j = 1 OrElse _
                        (EbiInput.PremiumPaymentFrequency = 1 AndAlso j = 7) OrElse _
                        EbiInput.PremiumPaymentFrequency = 2 Then
                            FundBeforeFMCScene1(Year - 1, j).ModalPremium = EbiInput.ModalPremium
                        Else
                            FundBeforeFMCScene1(Year - 1, j).ModalPremium = 0
                        End If
                    Else
                        FundBeforeFMCScene1(Year - 1, j).ModalPremium = 0
                    End If

                    ' The monthly allocation charge exists only in years 1 to 5; the yearly figure
                    ' cleared in the else branch is replaced at year end by the sum of the monthly
                    ' charges.
                    If Year < 6 Then
                        FundBeforeFMCScene1(Year - 1, j).PremiumAllocationCharge = _
                        (FundBeforeFMCScene1(Year - 1, j).ModalPremium * FACAPremiumRate)
                    Else
                        objEBIInputParaObject(Year - 1).PremiumAllocationCharge = 0
                    End If
                    objTotalEBIOutputparameters.PremiumAllocationCharge += FundBeforeFMCScene1(Year - 1, j).PremiumAllocationCharge
                    ' Investable amount is the instalment less the allocation charge with tax; the
                    ' Yeild version leaves tax out and feeds the separate yield track.
                    FundBeforeFMCScene1(Year - 1, j).AmountAvailableForInvestment = _
                        (FundBeforeFMCScene1(Year - 1, j).ModalPremium - _
                        (FundBeforeFMCScene1(Year - 1, j).PremiumAllocationCharge * (1 + (ServiceTaxRate * FirstIdx))))

                    FundBeforeFMCScene1(Year - 1, j).AmountAvailableForInvestmentYeild = _
                       (FundBeforeFMCScene1(Year - 1, j).ModalPremium - _
                       (FundBeforeFMCScene1(Year - 1, j).PremiumAllocationCharge))

                    ' Charged every month, even months without a premium, from the annualized
                    ' premium and capped at 500: 120,000 at 0.3% gives 360 a month, and the cap
                    ' takes over from about 166,667.
                    FundBeforeFMCScene1(Year - 1, j).PolicyAdminCharge = _
                        Min(500, (ModalPremium) * (dblPolicyAdministrationCharge_Rate))

                    objTotalEBIOutputparameters.PolicyAdminCharge += FundBeforeFMCScene1(Year - 1, j).PolicyAdminCharge
                    ' The very first month of the policy has no carried-in balance, so its opening
                    ' values are just the investable amount less the administration charge.
                    If Year = 1 AndAlso j = 1 Then

                        FundBeforeFMCScene1(Year - 1, j).FundBalValueScene1 = _
                            (FundBeforeFMCScene1(Year - 1, j).AmountAvailableForInvestment - _
                            (FundBeforeFMCScene1(Year - 1, j).PolicyAdminCharge * (1 + (ServiceTaxRate * FirstIdx))))

                        FundBeforeFMCScene1(Year - 1, j).FundBalValueScene2 = _
                          (FundBeforeFMCScene1(Year - 1, j).AmountAvailableForInvestment - _
                          (FundBeforeFMCScene1(Year - 1, j).PolicyAdminCharge * (1 + (ServiceTaxRate * FirstIdx))))

                        'changes for Fund Value for Yield
                        FundBeforeFMCScene1(Year - 1, j).FundValueForYieldScene1 = _
                        (FundBeforeFMCScene1(Year - 1, j).AmountAvailableForInvestmentYeild - _
                        (FundBeforeFMCScene1(Year - 1, j).PolicyAdminCharge))

                        FundBeforeFMCScene1(Year - 1, j).FundValueForYieldScene2 = _
                        (FundBeforeFMCScene1(Year - 1, j).AmountAvailableForInvestmentYeild - _
                        (FundBeforeFMCScene1(Year - 1, j).PolicyAdminCharge))

                    Else
                        ' January carries in the previous year's December closing value (row Year
                        ' - 2, month 12); every other month carries in the previous month of the
                        ' same year.
                        If j = 1 Then

                            FundBeforeFMCScene1(Year - 1, j).FundBalValueScene1 = _
                         (FundBeforeFMCScene1(Year - 1, j).AmountAvailableForInvestment - _
                         (FundBeforeFMCScene1(Year - 1, j).PolicyAdminCharge * (1 + (ServiceTaxRate * FirstIdx))) + _
                         FundBeforeFMCScene1(Year - 2, 12).Final_FV1)

                            FundBeforeFMCScene1(Year - 1, j).FundBalValueScene2 = _
                            (FundBeforeFMCScene1(Year - 1, j).AmountAvailableForInvestment - _
                            (FundBeforeFMCScene1(Year - 1, j).PolicyAdminCharge * (1 + (ServiceTaxRate * FirstIdx))) + _
                            FundBeforeFMCScene1(Year - 2, 12).Final_FV2)
                            'changes for Fund Value for Yield
                            FundBeforeFMCScene1(Year - 1, j).FundValueForYieldScene1 = _
                            (FundBeforeFMCScene1(Year - 1, j).AmountAvailableForInvestmentYeild - _
                            (FundBeforeFMCScene1(Year - 1, j).PolicyAdminCharge) + _
                            FundBeforeFMCScene1(Year - 2, 12).Final_FVYield1)

                            FundBeforeFMCScene1(Year - 1, j).FundValueForYieldScene2 = _
                            (FundBeforeFMCScene1(Year - 1, j).AmountAvailableForInvestmentYeild - _
                            (FundBeforeFMCScene1(Year - 1, j).PolicyAdminCharge) + _
                            FundBeforeFMCScene1(Year - 2, 12).Final_FVYield2)

                        Else

                            FundBeforeFMCScene1(Year - 1, j).FundBalValueScene1 = _
                             (FundBeforeFMCScene1(Year - 1, j).AmountAvailableForInvestment - _
                             (FundBeforeFMCScene1(Year - 1, j).PolicyAdminCharge * (1 + (ServiceTaxRate * FirstIdx))) + _
                             FundBeforeFMCScene1(Year - 1, j - 1).Final_FV1)

                            FundBeforeFMCScene1(Year - 1, j).FundBalValueScene2 = _
                            (FundBeforeFMCScene1(Year - 1, j).AmountAvailableForInvestment - _
                            (FundBeforeFMCScene1(Year - 1, j).PolicyAdminCharge * (1 + (ServiceTaxRate * FirstIdx))) + _
                            FundBeforeFMCScene1(Year - 1, j - 1).Final_FV2)
                            'changes for Fund Value for Yield

                            FundBeforeFMCScene1(Year - 1, j).FundValueForYieldScene1 = _
                            (FundBeforeFMCScene1(Year - 1, j).AmountAvailableForInvestmentYeild - _
                            (FundBeforeFMCScene1(Year - 1, j).PolicyAdminCharge) + _
                            FundBeforeFMCScene1(Year - 1, j - 1).Final_FVYield1)

                            FundBeforeFMCScene1(Year - 1, j).FundValueForYieldScene2 = _
                            (FundBeforeFMCScene1(Year - 1, j).AmountAvailableForInvestmentYeild - _
                            (FundBeforeFMCScene1(Year - 1, j).PolicyAdminCharge) + _
                            FundBeforeFMCScene1(Year - 1, j - 1).Final_FVYield2)
                        End If
                    End If


                    ' Fund-management and guarantee charges are both taken on the balance after
                    ' one month's growth at the scenario's rate.
                    FundBeforeFMCScene1(Year - 1, j).FundManagementChargeScene1 = _
                              ((FundBeforeFMCScene1(Year - 1, j).FundBalValueScene1 * (1 + MonthlyGrowthRate8)) * FundManagementChargeRate)
                    objTotalEBIOutputparameters.FundManagementChargeScene1 += FundBeforeFMCScene1(Year - 1, j).FundManagementChargeScene1

                    FundBeforeFMCScene1(Year - 1, j).FundManagementChargeScene2 = _
                              ((FundBeforeFMCScene1(Year - 1, j).FundBalValueScene2 * (1 + MonthlyGrowthRate4)) * FundManagementChargeRate)
                    objTotalEBIOutputparameters.FundManagementChargeScene2 += FundBeforeFMCScene1(Year - 1, j).FundManagementChargeScene2


                    FundBeforeFMCScene1(Year - 1, j).GuranteedChargeScene1 = _
                        ((FundBeforeFMCScene1(Year - 1, j).FundBalValueScene1 * (1 + MonthlyGrowthRate8)) * GuaranteeChargeRate)
                    objTotalEBIOutputparameters.GuranteedChargeScene1 += FundBeforeFMCScene1(Year - 1, j).GuranteedChargeScene1

                    FundBeforeFMCScene1(Year - 1, j).GuranteedChargeScene2 = _
                        ((FundBeforeFMCScene1(Year - 1, j).FundBalValueScene2 * (1 + MonthlyGrowthRate4)) * GuaranteeChargeRate)
                    objTotalEBIOutputparameters.GuranteedChargeScene2 += FundBeforeFMCScene1(Year - 1, j).GuranteedChargeScene2

                    ' Monthly tax is the rate applied to the sum of all four charges and is 0 when
                    ' FirstIdx is 0; the yearly total later becomes Servicetax1 or Servicetax2.
                    FundBeforeFMCScene1(Year - 1, j).TotalTaxOnFMCScene1 = _
                        ((FundBeforeFMCScene1(Year - 1, j).PremiumAllocationCharge + _
                        FundBeforeFMCScene1(Year - 1, j).PolicyAdminCharge + _
                        FundBeforeFMCScene1(Year - 1, j).FundManagementChargeScene1 + _
                        FundBeforeFMCScene1(Year - 1, j).GuranteedChargeScene1) * _
                        ServiceTaxRate * FirstIdx)
                    objTotalEBIOutputparameters.TotalTaxOnFMCScene1 += FundBeforeFMCScene1(Year - 1, j).TotalTaxOnFMCScene1

                    FundBeforeFMCScene1(Year - 1, j).TotalTaxOnFMCScene2 = _
                       ((FundBeforeFMCScene1(Year - 1, j).PremiumAllocationCharge + _
                       FundBeforeFMCScene1(Year - 1, j).PolicyAdminCharge + _
                       FundBeforeFMCScene1(Year - 1, j).FundManagementChargeScene2 + _
                       FundBeforeFMCScene1(Year - 1, j).GuranteedChargeScene2) * _
                       ServiceTaxRate * FirstIdx)
                    objTotalEBIOutputparameters.TotalTaxOnFMCScene2 += FundBeforeFMCScene1(Year - 1, j).TotalTaxOnFMCScene2

                    ' Pre-loyalty closing value is the grown balance less the fund-management
                    ' charge with tax, minus the guarantee charge with tax; the yield-track
                    ' versions that follow deduct only the untaxed fund-management charge and no
                    ' guarantee charge.
                    FundBeforeFMCScene1(Year - 1, j).TotalFVBeforeLAScene1 = _
                        (FundBeforeFMCScene1(Year - 1, j).FundBalValueScene1 * _
                        (1 + MonthlyGrowthRate8)) * (1 - (FundManagementChargeRate * (1 + (ServiceTaxRate * FirstIdx)))) _
                        - (FundBeforeFMCScene1(Year - 1, j).GuranteedChargeScene1 * (1 + _
                        (ServiceTaxRate * FirstIdx)))

                    FundBeforeFMCScene1(Year - 1, j).TotalFVBeforeLAScene2 = _
                         (FundBeforeFMCScene1(Year - 1, j).FundBalValueScene2 * _
                         (1 + MonthlyGrowthRate4)) * _
                         (1 - (FundManagementChargeRate * _
                         (1 + (ServiceTaxRate * FirstIdx)))) - _
                         (FundBeforeFMCScene1(Year - 1, j).GuranteedChargeScene2 * _
                         (1 + (ServiceTaxRate * FirstIdx)))

                    'changes for Total Fund Value for Yield

                    FundBeforeFMCScene1(Year - 1, j).TotalFVBeforeLAYield1 = _
                        (FundBeforeFMCScene1(Year - 1, j).FundValueForYieldScene1 * _
                        (1 + MonthlyGrowthRate8)) * (1 - FundManagementChargeRate)


                    FundBeforeFMCScene1(Year - 1, j).TotalFVBeforeLAYield2 = _
                         (FundBeforeFMCScene1(Year - 1, j).FundValueForYieldScene2 * _
                         (1 + MonthlyGrowthRate4)) * _
                         (1 - FundManagementChargeRate)

                    ' From year 10 the monthly pre-loyalty values are summed; in December the
                    ' average times the loyalty rate is added, so an average of 100,000 in year 10
                    ' adds 2,000.
                    If Year < 10 Then
                        FundBeforeFMCScene1(Year - 1, j).LoyaltyAdditionScene1 = 0
                        FundBeforeFMCScene1(Year - 1, j).LoyaltyAdditionScene2 = 0

                    Else
                        TotalFundBeforeFMCScene1 += FundBeforeFMCScene1(Year - 1, j).TotalFVBeforeLAScene1
                        TotalFundBeforeFMCScene2 += FundBeforeFMCScene1(Year - 1, j).TotalFVBeforeLAScene2

                        'changes for Fund Value for Yield
                        TotalFundBeforeFMCScene1Yield += FundBeforeFMCScene1(Year - 1, j).TotalFVBeforeLAYield1
                        TotalFundBeforeFMCScene2Yield += FundBeforeFMCScene1(Year - 1, j).TotalFVBeforeLAYield2

                        If j = 12 Then

                            FundBeforeFMCScene1(Year - 1, j).LoyaltyAdditionScene1 = (TotalFundBeforeFMCScene1 / 12) * (dblPremiumAllocationCharge_Rate)
                            FundBeforeFMCScene1(Year - 1, j).LoyaltyAdditionScene2 = (TotalFundBeforeFMCScene2 / 12) * (dblPremiumAllocationCharge_Rate)

                            FundBeforeFMCScene1(Year - 1, j).LoyaltyAdditionYield1 = (TotalFundBeforeFMCScene1Yield / 12) * (dblPremiumAllocationCharge_Rate)
                            FundBeforeFMCScene1(Year - 1, j).LoyaltyAdditionYield2 = (TotalFundBeforeFMCScene2Yield / 12) * (dblPremiumAllocationCharge_Rate)

                            ' The yield sums are cleared here after December, while the scenario
                            ' sums are cleared at the top of the year loop; either way each year
                            ' starts from zero.
                            TotalFundBeforeFMCScene1Yield = 0
                            TotalFundBeforeFMCScene2Yield = 0

                        End If

                    End If
                    objTotalEBIOutputparameters.LoyaltyAdditionScene1 += FundBeforeFMCScene1(Year - 1, j).LoyaltyAdditionScene1
                    objTotalEBIOutputparameters.LoyaltyAdditionScene2 += FundBeforeFMCScene1(Year - 1, j).LoyaltyAdditionScene2

                    ' Final values are what the next month carries in, and December's become the
                    ' year's fund values.
                    FundBeforeFMCScene1(Year - 1, j).Final_FV1 = _
                        (FundBeforeFMCScene1(Year - 1, j).TotalFVBeforeLAScene1 + _
                        FundBeforeFMCScene1(Year - 1, j).LoyaltyAdditionScene1)

                    FundBeforeFMCScene1(Year - 1, j).Final_FV2 = _
                        (FundBeforeFMCScene1(Year - 1, j).TotalFVBeforeLAScene2 + _
                        FundBeforeFMCScene1(Year - 1, j).LoyaltyAdditionScene2)

                    FundBeforeFMCScene1(Year - 1, j).Final_FVYield1 = _
                        (FundBeforeFMCScene1(Year - 1, j).TotalFVBeforeLAYield1 + _
                        FundBeforeFMCScene1(Year - 1, j).LoyaltyAdditionYield1)

                    FundBeforeFMCScene1(Year - 1, j).Final_FVYield2 = _
                        (FundBeforeFMCScene1(Year - 1, j).TotalFVBeforeLAYield2 + _
                        FundBeforeFMCScene1(Year - 1, j).LoyaltyAdditionYield2)


                    Dim objEBIParameter2 As New EBIParameters

                    ' Column for the death-benefit lookup: Term / 5 - 1 when the premium term is
                    ' 5, otherwise Term / 5 + 2; the Double result is rounded on assignment, so a
                    ' term of 20 gives 3 or 6.
                    If EbiInput.PremiumPaymentTerm = 5 Then
                        InvestmentGrowthRate = ((EbiInput.Term / 5 - 1))
                    Else
                        InvestmentGrowthRate = ((EbiInput.Term / 5 + 2))
                    End If

                    ' Aggressive uses a fixed multiple of 1.01; the other options read the
                    ' multiple for this column and policy year from their lookup tables.
                    If InvestmentOption = "Aggressive".ToUpper() Then
                        A27 = 1.01

                    ElseIf InvestmentOption = "Moderate".ToUpper() Then
                        A27 = objEBIParameter2.getValueLookUp("SR_Moderate", InvestmentGrowthRate, Year)

                    Else
                        A27 = objEBIParameter2.getValueLookUp("SR_Conservative", InvestmentGrowthRate, Year)
                    End If

                    ' Death benefit is the multiple times premiums paid so far, counting years
                    ' only up to the premium term: 1.01, year 4, term 10 and 50,000 give 202,000;
                    ' only December's figure is used for the year.
                    FundBeforeFMCScene1(Year - 1, j).DeathBenefitScene1 = A27 * _
                            (Min(Year, (EbiInput.PremiumPaymentTerm))) * (ModalPremium)

                    FundBeforeFMCScene1(Year - 1, j).DeathBenefitScene2 = A27 * _
                        (Min(Year, (EbiInput.PremiumPaymentTerm))) * (ModalPremium)


                    ' Premiums go in as negative flows at slot (Year - 1) * 12 + (j - 1), so year
                    ' 2 month 1 is slot 12; months without a premium hold 0.
                    IRR_Inputs(((Year - 1) * 12) + (j - 1)) = 0
                    IRR_Inputs(((Year - 1) * 12) + (j - 1)) = _
                                    (-1 * FundBeforeFMCScene1(Year - 1, j).ModalPremium)


                Next

                ' SumFinalFVScene1 and Cumulitive_AnnualPremium are both running totals of annual
                ' premiums paid, built the same way from the previous row.
                If Year = 1 Then
                    objEBIInputParaObject(Year - 1).SumFinalFVScene1 = _
                    objEBIInputParaObject(Year - 1).AnnualPremium
                Else
                    objEBIInputParaObject(Year - 1).SumFinalFVScene1 = _
                    objEBIInputParaObject(Year - 2).SumFinalFVScene1 + _
                    objEBIInputParaObject(Year - 1).AnnualPremium
                End If

                ' Replaces the zero set inside the month loop with the year's summed monthly
                ' allocation charges, then derives the yearly investable amount from it.
                objEBIInputParaObject(Year - 1).PremiumAllocationCharge = _
                objTotalEBIOutputparameters.PremiumAllocationCharge
                objEBIInputParaObject(Year - 1).AmountAvailableForInvestment = _
                objEBIInputParaObject(Year - 1).AnnualPremium - _
                (objEBIInputParaObject(Year - 1).PremiumAllocationCharge * (1 + (ServiceTaxRate * FirstIdx)))

                If Year = 1 Then
                    objEBIInputParaObject(Year - 1).Cumulitive_AnnualPremium = _
                    objEBIInputParaObject(Year - 1).AnnualPremium
                Else
                    objEBIInputParaObject(Year - 1).Cumulitive_AnnualPremium = _
                    objEBIInputParaObject(Year - 2).Cumulitive_AnnualPremium + _
                    objEBIInputParaObject(Year - 1).AnnualPremium
                End If

                ' Yearly tax, administration, fund-management, guarantee and loyalty figures are
                ' the month-loop sums; other charges are always 0.
                objEBIInputParaObject(Year - 1).Servicetax1 = _
                            objTotalEBIOutputparameters.TotalTaxOnFMCScene1

                objEBIInputParaObject(Year - 1).Servicetax2 = _
                            objTotalEBIOutputparameters.TotalTaxOnFMCScene2

                objEBIInputParaObject(Year - 1).PolicyAdminCharge = _
                            objTotalEBIOutputparameters.PolicyAdminCharge

                objEBIInputParaObject(Year - 1).OtherChargeScene1 = 0
                objEBIInputParaObject(Year - 1).OtherChargeScene2 = 0


                objEBIInputParaObject(Year - 1).FundManagementChargeScene1 = _
                            objTotalEBIOutputparameters.FundManagementChargeScene1
                objEBIInputParaObject(Year - 1).FundManagementChargeScene2 = _
                            objTotalEBIOutputparameters.FundManagementChargeScene2

                objEBIInputParaObject(Year - 1).GuranteedChargeScene1 = _
                                objTotalEBIOutputparameters.GuranteedChargeScene1

                objEBIInputParaObject(Year - 1).GuranteedChargeScene2 = _
                                objTotalEBIOutputparameters.GuranteedChargeScene2

                objEBIInputParaObject(Year - 1).LoyaltyAdditionScene1 = _
                                objTotalEBIOutputparameters.LoyaltyAdditionScene1

                objEBIInputParaObject(Year - 1).LoyaltyAdditionScene2 = _
                                objTotalEBIOutputparameters.LoyaltyAdditionScene2

                objEBIInputParaObject(Year - 1).FundManagementChargeScene1 = _
                    objEBIInputParaObject(Year - 1).FundManagementChargeScene1

                objEBIInputParaObject(Year - 1).FundManagementChargeScene2 = _
                objEBIInputParaObject(Year - 1).FundManagementChargeScene2

                objEBIInputParaObject(Year - 1).GuranteedChargeScene1 = _
                    objEBIInputParaObject(Year - 1).GuranteedChargeScene1

                objEBIInputParaObject(Year - 1).GuranteedChargeScene2 = _
                objEBIInputParaObject(Year - 1).GuranteedChargeScene2

                ' Year-end fund values are December's Final_FV values.
                objEBIInputParaObject(Year - 1).Final_FV1 = _
                            FundBeforeFMCScene1(Year - 1, 12).Final_FV1

                objEBIInputParaObject(Year - 1).Final_FV2 = _
                            FundBeforeFMCScene1(Year - 1, 12).Final_FV2

                ' Fund before charges is rebuilt from the unrounded December value by adding back
                ' the year's fund-management and guarantee charges with tax and removing the
                ' loyalty addition; it must run before the components are rounded below.
                objEBIInputParaObject(Year - 1).FundBeforeFMCScene1 = _
                 Math.Round( _
                            objEBIInputParaObject(Year - 1).Final_FV1 + _
                            ((objEBIInputParaObject(Year - 1).GuranteedChargeScene1 + _
                            objEBIInputParaObject(Year - 1).FundManagementChargeScene1) * _
                            (1 + (ServiceTaxRate * FirstIdx))) - _
                            objEBIInputParaObject(Year - 1).LoyaltyAdditionScene1)

                objEBIInputParaObject(Year - 1).FundBeforeFMCScene2 = _
                 Math.Round( _
                            objEBIInputParaObject(Year - 1).Final_FV2 + _
                            ((objEBIInputParaObject(Year - 1).GuranteedChargeScene2 + _
                            objEBIInputParaObject(Year - 1).FundManagementChargeScene2) * _
                            (1 + (ServiceTaxRate * FirstIdx))) - _
                            objEBIInputParaObject(Year - 1).LoyaltyAdditionScene2)

                objEBIInputParaObject(Year - 1).FundManagementChargeScene1 = Math.Round(objEBIInputParaObject(Year - 1).FundManagementChargeScene1)
                objEBIInputParaObject(Year - 1).FundManagementChargeScene2 = Math.Round(objEBIInputParaObject(Year - 1).FundManagementChargeScene2)

                objEBIInputParaObject(Year - 1).Final_FV1 = Math.Round(objEBIInputParaObject(Year - 1).Final_FV1)
                objEBIInputParaObject(Year - 1).Final_FV2 = Math.Round(objEBIInputParaObject(Year - 1).Final_FV2)


                objEBIInputParaObject(Year - 1).LoyaltyAdditionScene1 = Math.Round(objEBIInputParaObject(Year - 1).LoyaltyAdditionScene1)
                objEBIInputParaObject(Year - 1).LoyaltyAdditionScene2 = Math.Round(objEBIInputParaObject(Year - 1).LoyaltyAdditionScene2)

                objEBIInputParaObject(Year - 1).GuranteedChargeScene1 = Math.Round(objEBIInputParaObject(Year - 1).GuranteedChargeScene1)
                objEBIInputParaObject(Year - 1).GuranteedChargeScene2 = Math.Round(objEBIInputParaObject(Year - 1).GuranteedChargeScene2)

                ' Maturity figures and the annualized premium are computed only in the last policy
                ' year; earlier rows get 0.
                If Year = EbiInput.Term Then
                    Dim objEBIParameters3 As New EBIParameters

                    If (EbiInput.PremiumPaymentTerm = 5) Then
                        ' Column of the maturity-factor table: the investment option's index plus
                        ' 1 when the premium term is 5, plus 4 otherwise, with the row from Term /
                        ' 5 - 1.
                        flagCAndBBATrgt = cmbInvesmentOption.SelectedIndex + 1
                    Else
                        flagCAndBBATrgt = cmbInvesmentOption.SelectedIndex + 4
                    End If

                    Multiple = ((EbiInput.Term) / 5 - 1)

                    March_2005_AgrCon_8 = objEBIParameters3.getValueLookUp("SR_AgreCong", Multiple, flagCAndBBATrgt)

                    ' Maturity value is the larger of the factor times premium term times annual
                    ' premium and the already rounded December fund value.
                    objEBIInputParaObject(Year - 1).TotalFMCScene1 = _
                        Math.Max(March_2005_AgrCon_8 * EbiInput.PremiumPaymentTerm * ModalPremium, objEBIInputParaObject(Year - 1).Final_FV1)

                    objEBIInputParaObject(Year - 1).TotalFMCScene2 = _
                    Math.Max(March_2005_AgrCon_8 * EbiInput.PremiumPaymentTerm * ModalPremium, objEBIInputParaObject(Year - 1).Final_FV2)

                    ' Set only in the final year, yet written into every year's rows after the
                    ' loop; it is rounded here, so its text has no fraction part when parsed
                    ' during the insert.
                    AnnualizedPremium = Math.Round((March_2005_AgrCon_8 * EbiInput.PremiumPaymentTerm) * (ModalPremium))
                Else
                    objEBIInputParaObject(Year - 1).TotalFMCScene1 = 0
                    objEBIInputParaObject(Year - 1).TotalFMCScene2 = 0
                End If

                objEBIInputParaObject(Year - 1).TotalFMCScene1 = Math.Round(objEBIInputParaObject(Year - 1).TotalFMCScene1)
                objEBIInputParaObject(Year - 1).TotalFMCScene2 = Math.Round(objEBIInputParaObject(Year - 1).TotalFMCScene2)


                ' Column for the surrender-factor table: the same term-based base as above plus 0,
                ' 8 or 16 by investment option, so term 20, premium term 5, Moderate gives 3 + 8 =
                ' 11.
                If EbiInput.PremiumPaymentTerm = 5 Then
                    Multiple = ((EbiInput.Term / 5) - 1)
                Else
                    Multiple = ((EbiInput.Term / 5) + 2)
                End If

                If InvestmentOption = "Aggressive".ToUpper() Then
                    Multiple = Multiple

                ElseIf InvestmentOption = "Moderate".ToUpper() Then
                    Multiple = Multiple + 8

                Else
                    Multiple = Multiple + 16
                End If

                Dim objEBIParameters2 As New EBIParameters

                ' The row is Year + 1, not Year, and the factor is applied to total premiums over
                ' the premium term.
                GuaranteedSurrenderFactor = objEBIParameters2.getValueLookUp("SR_GSVFactor", (Year + 1), (Multiple))

                objEBIInputParaObject(Year - 1).GCScene1 = Math.Round((GuaranteedSurrenderFactor * (EbiInput.PremiumPaymentTerm) * (ModalPremium)))

                objEBIInputParaObject(Year - 1).GCScene2 = Math.Round((GuaranteedSurrenderFactor * (EbiInput.PremiumPaymentTerm) * (ModalPremium)))


                ' Surrender value is 0 for the first four years and from year 5 the rounded fund
                ' value, floored at 0.
                If Year < 5 Then
                    objEBIInputParaObject(Year - 1).SurrenderValueScene1 = 0

                    objEBIInputParaObject(Year - 1).SurrenderValueScene2 = 0

                Else

                    objEBIInputParaObject(Year - 1).SurrenderValueScene1 = Math.Round((Max(objEBIInputParaObject(Year - 1).Final_FV1, 0)))

                    objEBIInputParaObject(Year - 1).SurrenderValueScene2 = Math.Round((Max(objEBIInputParaObject(Year - 1).Final_FV2, 0)))

                End If

                ' Guaranteed death benefit is December's rounded formula value; the reported death
                ' benefit is the larger of that and the year-end fund value.
                objEBIInputParaObject(Year - 1).DeathBenefitScene1 = FundBeforeFMCScene1(Year - 1, 12).DeathBenefitScene1
                objEBIInputParaObject(Year - 1).DeathBenefitScene2 = FundBeforeFMCScene1(Year - 1, 12).DeathBenefitScene2

                objEBIInputParaObject(Year - 1).GuaranteedDeathBenefitScene1 = _
                Math.Round(objEBIInputParaObject(Year - 1).DeathBenefitScene1)

                objEBIInputParaObject(Year - 1).GuaranteedDeathBenefitScene2 = _
                            Math.Round(objEBIInputParaObject(Year - 1).DeathBenefitScene2)

                objEBIInputParaObject(Year - 1).DeathBenefitScene1 = Math.Round(Max(objEBIInputParaObject(Year - 1).Final_FV1, objEBIInputParaObject(Year - 1).DeathBenefitScene1))
                objEBIInputParaObject(Year - 1).DeathBenefitScene2 = Math.Round(Max(objEBIInputParaObject(Year - 1).Final_FV2, objEBIInputParaObject(Year - 1).DeathBenefitScene2))

                ' Commission rate depends on the sales channel only in year 1 (7.5%, 5%, 7.5% or
                ' 12% by channel and payout mode); every later year and every other channel gets
                ' 2%.
                If EbiInput.SalesChannel = "Agency" And Year = 1 And cmbPODPaymentMode.SelectedValue = "Yearly" Then
                    PODEligibleServiceTax = 7.5 / 100
                ElseIf EbiInput.SalesChannel = "Agency" And Year = 1 And cmbPODPaymentMode.SelectedValue <> "Yearly" Then
                    PODEligibleServiceTax = 5 / 100
                ElseIf EbiInput.SalesChannel = "CA, Brokers & Others" And Year = 1 Then
                    PODEligibleServiceTax = 7.5 / 100
                ElseIf (EbiInput.SalesChannel = "ICICI Bank" Or EbiInput.SalesChannel = "ICICI Securities" Or EbiInput.SalesChannel = "Brokers" Or EbiInput.SalesChannel = "Bajaj Capital" Or EbiInput.SalesChannel = "Bluechip") And Year = 1 Then
                    PODEligibleServiceTax = 12 / 100
                Else
                    PODEligibleServiceTax = 2 / 100
                End If

                ' No commission for the Proprietary channel or after the premium term; otherwise
                ' commission is the annual premium times the rate chosen above.
                If EbiInput.SalesChannel = "Proprietary" Then
                    objEBIInputParaObject(Year - 1).AgentCommisiondScene1 = 0
                Else
                    If Year > EbiInput.PremiumPaymentTerm Then
                        objEBIInputParaObject(Year - 1).AgentCommisiondScene1 = 0
                    Else
                        If Year = 1 Then
                            objEBIInputParaObject(Year - 1).AgentCommisiondScene1 = (ModalPremium) * (PODEligibleServiceTax)
                        Else
                            objEBIInputParaObject(Year - 1).AgentCommisiondScene1 = (ModalPremium) * (PODEligibleServiceTax)
                        End If

                    End If
                End If

            Next

            ' After the yearly loop Year equals Term + 1 and j equals 13, which the code below
            ' relies on to reach the last year and December.
            Dim objEBIParameter As New EBIParameters
            Dim MortalityIndicator As Integer = 0

            Dim t4 As Integer = 0
            ' Annuity table column is the attained age at maturity, reduced by 4 when the gender
            ' is not male, and never below 45: age 40 with a 20-year term gives 60 for a male and
            ' 56 otherwise.
            If UCase(Me.Gender) = "MALE" Then
                MortalityIndicator = Max(45, EbiInput.Term + EbiInput.Age)
            Else
                MortalityIndicator = Max(45, EbiInput.Term + EbiInput.Age - 4)
            End If
            ' Both values come from text boxes, so non-numeric text raises an exception that goes
            ' to the caller.
            Dim Spouse_Age_At_Maturity As Integer = Convert.ToInt64(txtPODSpouseAge.Text) + Convert.ToInt64(cmbPolicyTerm.Text)
            Dim Multi As Integer = 0
            ' Gap between the policyholder's and spouse's current ages: for a male it is own age
            ' minus spouse age, otherwise spouse age minus own age, so a male of 45 with a spouse
            ' of 40 gives 5.
            If UCase(Me.Gender) = "MALE" Then
                Multi = Age + (Convert.ToInt64(cmbPolicyTerm.Text)) - (Spouse_Age_At_Maturity)
            Else
                Multi = (-1 * Age) - (Convert.ToInt64(cmbPolicyTerm.Text)) + (Spouse_Age_At_Maturity)
            End If
            Dim t1 As Long = 0
            ' Puts the gap into bands: 0 for none or negative, then 5, 10 or 15.
            If Multi <= 0 Then
                t1 = 0
            Else
                If Multi <= 5 Then
                    t1 = 5
                Else
                    If Multi <= 10 Then
                        t1 = 10
                    Else
                        t1 = 15
                    End If

                End If

            End If
            ' Chooses the annuity table row from the option text; the two joint-life options use
            ' the gap band, so band 10 gives row 4 + 2 * 2 = 8 without return of purchase price
            ' and 7 for any other unmatched text.
            If cmbAnnuityOption.Text = "Life Annuity without Return of Purchase Price" Then
                t4 = 2
            ElseIf cmbAnnuityOption.Text = "Life Annuity with Return of Purchase Price" Then
                t4 = 1
            ElseIf cmbAnnuityOption.Text = "Life Annuity Guaranteed for 5 years" Then
                t4 = 11
            ElseIf cmbAnnuityOption.Text = "Life Annuity Guaranteed for 10 years" Then
                t4 = 12
            ElseIf cmbAnnuityOption.Text = "Life Annuity Guaranteed for 15 years" Then
                t4 = 13
            ElseIf cmbAnnuityOption.Text = "Joint Life, Last Survivor without Return of Purchase Price" Then
                If t1 <= 0 Then
                    t4 = 4
                Else
                    t4 = 4 + (t1 / 5) * 2
                End If
            Else
                If t1 <= 0 Then
                    t4 = 3
                Else
                    t4 = 4 + (t1 / 5) * 2 - 1
                End If

            End If
            ' Annuity rates for the two tables at row t4 and the age column; a rate of 0 would
            ' make the divisions below fail or overflow.
            Dim Ann_8 As Double = objEBIParameter.getValueLookUp("SR_Tied_8", t4, MortalityIndicator)
            Dim Ann_4 As Double = objEBIParameter.getValueLookUp("SR_Tied_4", t4, MortalityIndicator)


            ' for 8% annuity
            GuaranteeFacAgent8Annuity8 = (100 * Ann_8) / 1000
            ' Band limits for the additional-bonus rate, each scaled by the annuity rate and its
            ' own factor; the 4% table's limits are set the same way below.
            TotalAddBonusUpto_8_4_1 = (24000 * Ann_8 * 0.996) / 1000
            TotalAddBonusUpto_8_2_1 = (48000 * Ann_8 * 0.994) / 1000
            TotalGurBaseAddBonus_1 = (120000 * Ann_8 * 0.993) / 1000
            ' for 4% annuity
            GuaranteeFacAgent4Annuity4 = (100 * Ann_4) / 1000
            TotalAddBonusUpto_4_4_1 = (24000 * Ann_4 * 0.996) / 1000
            TotalAddBonusUpto_4_2_1 = (48000 * Ann_4 * 0.994) / 1000
            TotalGurBaseAddBonus_2 = (120000 * Ann_4 * 0.993) / 1000


            Dim AddBonusIR_X_SV As Double = 0

            ' Year - 2 is the last row (Term - 1), so only the final year gets annuity figures:
            ' maturity value divided by the annuity rate, times 1000.
            objEBIInputParaObject(Year - 2).Growth8Annuity8 = (objEBIInputParaObject(Year - 2).TotalFMCScene1 / Ann_8) * 1000
            objEBIInputParaObject(Year - 2).Growth8Annuity4 = (objEBIInputParaObject(Year - 2).TotalFMCScene1 / Ann_4) * 1000
            objEBIInputParaObject(Year - 2).Growth4Annuity8 = (objEBIInputParaObject(Year - 2).TotalFMCScene2 / Ann_8) * 1000
            objEBIInputParaObject(Year - 2).Growth4Annuity4 = (objEBIInputParaObject(Year - 2).TotalFMCScene2 / Ann_4) * 1000


            ' Bonus rate from the scenario 1 maturity value: 0 below the first limit, 0.4% below
            ' the second, 0.6% below the third, else 0.7%.
            If (objEBIInputParaObject(Year - 2).TotalFMCScene1 < (TotalAddBonusUpto_8_4_1)) Then
                AddBonusIR_X_SV = 0
            Else
                If (objEBIInputParaObject(Year - 2).TotalFMCScene1 < (TotalAddBonusUpto_8_2_1)) Then
                    AddBonusIR_X_SV = (0.4 / 100)
                Else
                    If (objEBIInputParaObject(Year - 2).TotalFMCScene1 < (TotalGurBaseAddBonus_1)) Then
                        AddBonusIR_X_SV = 0.6 / 100
                    Else
                        AddBonusIR_X_SV = 0.7 / 100
                    End If
                End If
            End If

            ' Gross-up by 1 / (1 - rate): 50,000 at 0.6% becomes 50,000 / 0.994, rounded to
            ' 50,302.
            objEBIInputParaObject(Year - 2).Growth8Annuity8 = _
                        Math.Round(((objEBIInputParaObject(Year - 2).Growth8Annuity8) / (1 - (AddBonusIR_X_SV))))

            ' Scenario 1 is checked again, this time against the 4%-table limits, for
            ' Growth8Annuity4.
            If (objEBIInputParaObject(Year - 2).TotalFMCScene1 < (TotalAddBonusUpto_4_4_1)) Then
                AddBonusIR_X_SV = 0
            Else
                If (objEBIInputParaObject(Year - 2).TotalFMCScene1 < (TotalAddBonusUpto_4_2_1)) Then
                    AddBonusIR_X_SV = (0.4 / 100)
                Else
                    If (objEBIInputParaObject(Year - 2).TotalFMCScene1 < (TotalGurBaseAddBonus_2)) Then
                        AddBonusIR_X_SV = (0.6 / 100)
                    Else
                        AddBonusIR_X_SV = (0.7 / 100)
                    End If
                End If
            End If

            objEBIInputParaObject(Year - 2).Growth8Annuity4 = _
                        Math.Round(((objEBIInputParaObject(Year - 2).Growth8Annuity4) / (1 - (AddBonusIR_X_SV))))


            ' Scenario 2's maturity value goes through the same bands, against the 8% limits and
            ' then the 4% limits.
            If (objEBIInputParaObject(Year - 2).TotalFMCScene2 < (TotalAddBonusUpto_8_4_1)) Then
                AddBonusIR_X_SV = 0
            Else
                If (objEBIInputParaObject(Year - 2).TotalFMCScene2 < (TotalAddBonusUpto_8_2_1)) Then
                    AddBonusIR_X_SV = (0.4 / 100)
                Else
                    If (objEBIInputParaObject(Year - 2).TotalFMCScene2 < (TotalGurBaseAddBonus_1)) Then
                        AddBonusIR_X_SV = (0.6 / 100)
                    Else
                        AddBonusIR_X_SV = (0.7 / 100)
                    End If
                End If
            End If

            objEBIInputParaObject(Year - 2).Growth4Annuity8 = _
                        Math.Round(((objEBIInputParaObject(Year - 2).Growth4Annuity8) / (1 - (AddBonusIR_X_SV))))


            If (objEBIInputParaObject(Year - 2).TotalFMCScene2 < (TotalAddBonusUpto_4_4_1)) Then
                AddBonusIR_X_SV = 0
            Else
                If (objEBIInputParaObject(Year - 2).TotalFMCScene2 < (TotalAddBonusUpto_4_2_1)) Then
                    AddBonusIR_X_SV = (0.4 / 100)
                Else
                    If (objEBIInputParaObject(Year - 2).TotalFMCScene2 < (TotalGurBaseAddBonus_2)) Then
                        AddBonusIR_X_SV = (0.6 / 100)
                    Else
                        AddBonusIR_X_SV = (0.7 / 100)
                    End If
                End If
            End If

            objEBIInputParaObject(Year - 2).Growth4Annuity4 = _
                        Math.Round(((objEBIInputParaObject(Year - 2).Growth4Annuity4) / (1 - (AddBonusIR_X_SV))))


            ' j - 1 is 12 here, so these are December's yield-track fund values for the final
            ' year.
            objEBIInputParaObject(Year - 2).FundValueForYieldScene1 = _
            FundBeforeFMCScene1(Year - 2, j - 1).Final_FVYield1

            objEBIInputParaObject(Year - 2).FundValueForYieldScene2 = _
            FundBeforeFMCScene1(Year - 2, j - 1).Final_FVYield2

            ' Slot (Term - 1) * 12 + 12 is the last one, Term * 12, and gets the final fund value
            ' as an inflow after all the premium outflows; the monthly IRR r is annualized as ((1
            ' + r)^12 - 1) * 100, so r = 0.5% gives about 6.17.
            If EbiInput.RequiredYield Then
                IRR_Inputs(((Year - 2) * 12) + (j - 1)) = _
                                objEBIInputParaObject(Year - 2).FundValueForYieldScene1

                objEBIInputParaObject(Year - 2).YieldScene1 = (Math.Pow((1 + (IRR(IRR_Inputs, 0))), 12) - 1) * 100
                YieldRateScene1 = objEBIInputParaObject(Year - 2).YieldScene1

                ' The same last slot is overwritten with scenario 2's value and the IRR
                ' recomputed; all premium slots stay as they were, and both yields stay 0 when no
                ' yield was requested.
                IRR_Inputs(((Year - 2) * 12) + (j - 1)) = _
                                objEBIInputParaObject(Year - 2).FundValueForYieldScene2

                objEBIInputParaObject(Year - 2).YieldScene2 = (Math.Pow((1 + (IRR(IRR_Inputs, 0))), 12) - 1) * 100
                YieldRateScene2 = objEBIInputParaObject(Year - 2).YieldScene2
            End If

            ' Each row's Round is called before the values are written.
            For Each objEBIInputParaObject1 As EBIOutputParameters In objEBIInputParaObject
                objEBIInputParaObject1.Round()
            Next


            ' Writes two rows per year, one per scenario, both carrying the same final-year yield,
            ' maturity factor and annualized premium; the annuity growth fields are filled only in
            ' the last year's rows.
            For Year = 1 To EbiInput.Term
                strSQL(0) = ""
                strSQL(0) = "Insert into SR "
                ' Values are joined in the table's column order, with single quotes in free text
                ' doubled via Replace; the scenario 1 row is tagged 8 and 0.
                strSQL(0) &= " values('" & CStr(objEBIInputParaObject(Year - 1).Year) & "','" & _
                (EbiInput.Age + Year - 1) & "','" & _
                objEBIInputParaObject(Year - 1).AnnualPremium & "','" & _
                objEBIInputParaObject(Year - 1).Cumulitive_AnnualPremium & "','" & _
                 objEBIInputParaObject(Year - 1).PremiumAllocationCharge & "','" & _
                objEBIInputParaObject(Year - 1).PolicyAdminCharge & "','" & _
                objEBIInputParaObject(Year - 1).AmountAvailableForInvestment & "','" & _
                 objEBIInputParaObject(Year - 1).Servicetax1 & "','" & _
                objEBIInputParaObject(Year - 1).OtherChargeScene1 & "','" & _
                CStr(Math.Round(objEBIInputParaObject(Year - 1).FundBeforeFMCScene1)) & "','" & _
                objEBIInputParaObject(Year - 1).FundManagementChargeScene1 & "','" & _
                objEBIInputParaObject(Year - 1).GuranteedChargeScene1 & "','" & _
                objEBIInputParaObject(Year - 1).LoyaltyAdditionScene1 & "','" & _
                objEBIInputParaObject(Year - 1).Final_FV1 & "','" & _
                objEBIInputParaObject(Year - 1).GCScene1 & "','" & _
                objEBIInputParaObject(Year - 1).SurrenderValueScene1 & "','" & _
                objEBIInputParaObject(Year - 1).GuaranteedDeathBenefitScene1 & "','" & _
                objEBIInputParaObject(Year - 1).DeathBenefitScene1 & "','" & _
                objEBIInputParaObject(Year - 1).TotalFMCScene1 & "','" & _
                Replace(EbiInput.FirstName, "'", "''") & "','" & _
                CStr(EbiInput.Term) & "','" & _
                CStr(CInt(EbiInput.PremiumPaymentTerm)) & "','" & _
                EbiInput.ModalPremium & "','" & _
                Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "','" & _
                CStr(8) & "','" & _
                CStr(YieldRateScene1) & "','" & _
                CStr(0) & "','" & _
                objEBIInputParaObject(Year - 1).AgentCommisiondScene1 & "','" & _
                Replace(EbiInput.SalesChannel, "'", "''") & "','" & _
                Replace(cmbPremPayOption.Text, "'", "''") & "','"

                strSQL(0) += Replace(EbiInput.Gender, "'", "''") & "','"

                ' The last fields are written without quotes: the maturity factor times 100,
                ' parsed as an Integer, then the annualized premium and the two scenario 1 annuity
                ' figures.
                strSQL(0) += Replace(cmbInvesmentOption.Text, "'", "''") & "'," & _
                CStr(Integer.Parse(CStr(March_2005_AgrCon_8 * 100))) & "," & _
                CStr(Long.Parse(CStr(AnnualizedPremium))) & "," & _
                CStr(objEBIInputParaObject(Year - 1).Growth8Annuity8) & "," & _
                CStr(objEBIInputParaObject(Year - 1).Growth8Annuity4) & ",'" & _
                Replace(cmbAnnuityOption.Text, "'", "''") & "')"

                ' Executes the statement held in strSQL through objDB before the array is reused
                ' for the scenario 2 row.
                objDB.ExecuteNonSql(strSQL)

                strSQL(0) = ""
                strSQL(0) = "Insert into SR "
                ' Scenario 2 row: same layout but using scenario 2's tax, fund, surrender,
                ' death-benefit and annuity figures, tagged 4 and 1, with the scenario 1
                ' commission field.
                strSQL(0) &= " values('" & CStr(objEBIInputParaObject(Year - 1).Year) & "','" & _
                (EbiInput.Age + Year - 1) & "','" & _
                objEBIInputParaObject(Year - 1).AnnualPremium & "','" & _
                objEBIInputParaObject(Year - 1).Cumulitive_AnnualPremium & "','" & _
                 objEBIInputParaObject(Year - 1).PremiumAllocationCharge & "','" & _
                objEBIInputParaObject(Year - 1).PolicyAdminCharge & "','" & _
                objEBIInputParaObject(Year - 1).AmountAvailableForInvestment & "','" & _
                 objEBIInputParaObject(Year - 1).Servicetax2 & "','" & _
                objEBIInputParaObject(Year - 1).OtherChargeScene2 & "','" & _
                CStr(Math.Round(objEBIInputParaObject(Year - 1).FundBeforeFMCScene2)) & "','" & _
                objEBIInputParaObject(Year - 1).FundManagementChargeScene2 & "','" & _
                objEBIInputParaObject(Year - 1).GuranteedChargeScene2 & "','" & _
                objEBIInputParaObject(Year - 1).LoyaltyAdditionScene2 & "','" & _
                objEBIInputParaObject(Year - 1).Final_FV2 & "','" & _
                objEBIInputParaObject(Year - 1).GCScene2 & "','" & _
                objEBIInputParaObject(Year - 1).SurrenderValueScene2 & "','" & _
                objEBIInputParaObject(Year - 1).GuaranteedDeathBenefitScene2 & "','" & _
                objEBIInputParaObject(Year - 1).DeathBenefitScene2 & "','" & _
                objEBIInputParaObject(Year - 1).TotalFMCScene2 & "','" & _
                Replace(EbiInput.FirstName, "'", "''") & "','" & _
                CStr(EbiInput.Term) & "','" & _
                CStr(CInt(EbiInput.PremiumPaymentTerm)) & "','" & _
                EbiInput.ModalPremium & "','" & _
                Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "','" & _
                CStr(4) & "','" & _
                CStr(YieldRateScene2) & "','" & _
                CStr(1) & "','" & _
                objEBIInputParaObject(Year - 1).AgentCommisiondScene1 & "','" & _
                Replace(EbiInput.SalesChannel, "'", "''") & "','" & _
                Replace(cmbPremPayOption.Text, "'", "''") & "','"


                strSQL(0) += Replace(EbiInput.Gender, "'", "''") & "','"

                strSQL(0) += Replace(cmbInvesmentOption.Text, "'", "''") & "'," & _
                CStr(Integer.Parse(CStr(March_2005_AgrCon_8 * 100))) & "," & _
                CStr(Long.Parse(CStr(AnnualizedPremium))) & "," & _
                CStr(objEBIInputParaObject(Year - 1).Growth4Annuity8) & "," & _
                CStr(objEBIInputParaObject(Year - 1).Growth4Annuity4) & ",'" & _
                Replace(cmbAnnuityOption.Text, "'", "''") & "')"

                objDB.ExecuteNonSql(strSQL)
            Next
        Catch ex As Exception
            ' Any failure, including from the lookups, conversions or inserts, is passed on to the
            ' caller.
            Throw ex
        End Try
    End Sub
End Class
