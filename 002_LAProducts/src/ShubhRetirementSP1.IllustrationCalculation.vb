' Projects a policy funded by one premium month by month over EbiInput.Term years, under two fund
' scenarios, and stores the results in the SRSP table. The inner loop fills colEBI for each month,
' carrying each month's Final_FV into the next month and across years. The outer loop condenses
' each year into rowEBI, and the final year's value is turned into annuity amounts using lookup
' factors. A monthly cash-flow array drives an optional IRR yield, and then each year is inserted
' twice, once per scenario. The code after the loops reads the loop counters' final values, so the
' loops must finish before it runs.
#Region "Imports"

Imports System.Data.SqlClient
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

#End Region

Partial Public Class ShubhRetirementSP1
    Inherits Product

    ''' <summary>
    ''' Builds the monthly and yearly projection in memory, then writes it out as SQL inserts. It
    ''' reads EbiInput, the form controls cmbCategory, txtPODSpouseAge, cmbPolicyTerm and
    ''' cmbAnnuityOption, and the members Age and Gender.
    ''' </summary>
    Private Sub GenerateEBI()
        Dim FVB4YielScene1, FVB4YielScene2 As Double
        Dim dblGCPercent, dblGCPercentage As Double
        Dim intCurrentRow, intCurrentColumn As Integer

        Dim dblAnnualPremium As Double
        Dim rtof_guaranteed As Double = 0
        Dim dblMaxDB1 As Double
        Dim dblFVAvgYield1, dblFVAvgYield2 As Double


        ' rowEBI is indexed by year minus 1. colEBI uses columns 1 to 12 for months, so column 0
        ' is never filled.
        Dim rowEBI(EbiInput.Term - 1) As EBIOutputParameters
        Dim colEBI(EbiInput.Term - 1, 12) As EBIOutputParameters
        Dim Serv_FM1(EbiInput.Term - 1, 5) As Double
        Dim arrCashFlows() As Double
        ' The upper bound Term*12 gives Term*12+1 slots. Slots 0 to Term*12-1 hold one cash flow
        ' per month, and the extra last slot receives the fund value in the yield step.
        ReDim arrCashFlows(EbiInput.Term * 12)
        dblGCPercent = 0
        ' Charges are grossed up as (1 + dblTax_Prem * int_column), which is 1.1236 when tax
        ' applies and exactly 1 when it does not.
        Dim dblTax_Prem As Double = 0.1236
        ' Scenario 2 balances are multiplied by (1 + dblTax_FMC2) each month, while scenario 1
        ' uses dblTax_FMC on the next line. These two factors are the only thing that separates
        ' the two scenarios.
        Dim dblTax_FMC2 As Double = 0.0032737397821989145
        Dim dblTax_FMC As Double = 0.00643403011000343
        ' This fraction of the grown balance is taken every month as the fund management charge.
        Dim dblTax_Guaranteed As Double = 0.0011243882066516164

        ' This fraction of the grown balance is taken every month as the guarantee charge.
        Dim dblGC_cost As Double = 0.00016666666666666666
        Dim dblinitial_Premium As Double = 0

        Dim dblServiceTax As Double
        Dim int_column As Short
        Dim dummy_FMC As String = ""

        Try
            ' int_column works as a 0/1 switch: every tax term is multiplied by it, so setting it
            ' to 0 removes tax from all charges and deductions.
            If ServiceTaxNotApplicable Then
                int_column = 0
            Else
                int_column = 1
            End If

            dblinitial_Premium = EbiInput.ModalPremium
            For intCurrentRow = 1 To EbiInput.Term
                rowEBI(intCurrentRow - 1) = New EBIOutputParameters

                Dim objEBIOutputRowTotal As New EBIOutputParameters
                Dim dblTotalFV1 As Double = 0
                Dim dblTotalFV2 As Double = 0
                Dim dblLoyaltyBooster As Double

                If intCurrentRow = 10 Then
                    dblLoyaltyBooster = 0.02
                Else
                    dblLoyaltyBooster = 0.005
                End If


                rowEBI(intCurrentRow - 1).Year = intCurrentRow
                rowEBI(intCurrentRow - 1).Age = intCurrentRow + EbiInput.Age - 1

                ' Only year 1 receives an AnnualPremium, which reflects that the premium is paid
                ' once.
                If intCurrentRow = 1 Then
                    rowEBI(intCurrentRow - 1).AnnualPremium = dblinitial_Premium
                End If

                ' The allocation rate is chosen once in year 1 and then kept. It is 1% when the
                ' first category is selected and 3% otherwise. It only affects months where
                ' ModalPremium is non-zero.
                If intCurrentRow = 1 Then
                    If Me.cmbCategory.SelectedIndex = 0 Then
                        dblGCPercent = 0.01
                    Else
                        dblGCPercent = 0.03
                    End If
                End If

                For intCurrentColumn = 1 To 12
                    colEBI(intCurrentRow - 1, intCurrentColumn) = New EBIOutputParameters

                    ' Only year 1, month 1 carries the premium; every other month is 0.
                    ' dblAnnualPremium (1.01 × premium) is set here and stays in place as the
                    ' floor for every later death benefit.
                    If intCurrentRow = 1 And intCurrentColumn = 1 Then
                        colEBI(intCurrentRow - 1, intCurrentColumn).ModalPremium = EbiInput.ModalPremium
                        dblAnnualPremium = (1.01 * (colEBI(intCurrentRow - 1, intCurrentColumn).ModalPremium))
                    Else
                        colEBI(intCurrentRow - 1, intCurrentColumn).ModalPremium = 0
                    End If

                    colEBI(intCurrentRow - 1, intCurrentColumn).PremiumAllocationCharge = colEBI(intCurrentRow - 1, intCurrentColumn).ModalPremium * dblGCPercent
                    objEBIOutputRowTotal.PremiumAllocationCharge += colEBI(intCurrentRow - 1, intCurrentColumn).PremiumAllocationCharge

                    ' Worked example: premium 100000 with the 3% rate gives a charge of 3000. With
                    ' tax, 100000 − 3000×1.1236 = 96629.2 is available for investment.
                    colEBI(intCurrentRow - 1, intCurrentColumn).AmountAvailableForInvestment = colEBI(intCurrentRow - 1, intCurrentColumn).ModalPremium - (colEBI(intCurrentRow - 1, intCurrentColumn).PremiumAllocationCharge * (1 + dblTax_Prem * int_column))
                    ' The yield track deducts the same charge but no tax, so the same example
                    ' gives 97000.
                    colEBI(intCurrentRow - 1, intCurrentColumn).AmountAvailableForInvestmentYeild = colEBI(intCurrentRow - 1, intCurrentColumn).ModalPremium - (colEBI(intCurrentRow - 1, intCurrentColumn).PremiumAllocationCharge)


                    ' A flat 50 per month applies in years 1–3, which is 36 deductions in total,
                    ' and nothing is charged afterwards.
                    If intCurrentRow <= 3 Then
                        colEBI(intCurrentRow - 1, intCurrentColumn).PolicyAdminCharge = 50
                    Else
                        colEBI(intCurrentRow - 1, intCurrentColumn).PolicyAdminCharge = 0
                    End If
                    objEBIOutputRowTotal.PolicyAdminCharge += colEBI(intCurrentRow - 1, intCurrentColumn).PolicyAdminCharge

                    '1st Row
                    If intCurrentRow = 1 AndAlso intCurrentColumn = 1 Then
                        ' The first month has no earlier balance. It starts from the invested
                        ' amount less the taxed admin charge, for example 96629.2 − 50×1.1236 =
                        ' 96573.02.
                        colEBI(intCurrentRow - 1, intCurrentColumn).FundBalValueScene1 = colEBI(intCurrentRow - 1, intCurrentColumn).AmountAvailableForInvestment - (colEBI(intCurrentRow - 1, intCurrentColumn).PolicyAdminCharge * (1 + dblTax_Prem * int_column))
                        colEBI(intCurrentRow - 1, intCurrentColumn).FundBalValueScene2 = colEBI(intCurrentRow - 1, intCurrentColumn).AmountAvailableForInvestment - (colEBI(intCurrentRow - 1, intCurrentColumn).PolicyAdminCharge * (1 + dblTax_Prem * int_column))
                        'Performing with Respect to Yield
                        colEBI(intCurrentRow - 1, intCurrentColumn).FundValueForYieldScene1 = colEBI(intCurrentRow - 1, intCurrentColumn).AmountAvailableForInvestmentYeild - colEBI(intCurrentRow - 1, intCurrentColumn).PolicyAdminCharge
                        colEBI(intCurrentRow - 1, intCurrentColumn).FundValueForYieldScene2 = colEBI(intCurrentRow - 1, intCurrentColumn).AmountAvailableForInvestmentYeild - colEBI(intCurrentRow - 1, intCurrentColumn).PolicyAdminCharge

                    ElseIf intCurrentColumn = 1 Then
                        ' Month 1 of a later year starts from month 12 of the year before. That
                        ' only works because the year before has already been fully computed.
                        colEBI(intCurrentRow - 1, intCurrentColumn).FundBalValueScene1 = colEBI(intCurrentRow - 1, intCurrentColumn).AmountAvailableForInvestment - (colEBI(intCurrentRow - 1, intCurrentColumn).PolicyAdminCharge * (1 + dblTax_Prem * int_column)) + colEBI(intCurrentRow - 2, 12).Final_FV1
                        colEBI(intCurrentRow - 1, intCurrentColumn).FundBalValueScene2 = colEBI(intCurrentRow - 1, intCurrentColumn).AmountAvailableForInvestment - (colEBI(intCurrentRow - 1, intCurrentColumn).PolicyAdminCharge * (1 + dblTax_Prem * int_column)) + colEBI(intCurrentRow - 2, 12).Final_FV2
                        colEBI(intCurrentRow - 1, intCurrentColumn).FundValueForYieldScene1 = colEBI(intCurrentRow - 1, intCurrentColumn).AmountAvailableForInvestmentYeild - colEBI(intCurrentRow - 1, intCurrentColumn).PolicyAdminCharge + colEBI(intCurrentRow - 2, 12).Final_FVYield1
                        colEBI(intCurrentRow - 1, intCurrentColumn).FundValueForYieldScene2 = colEBI(intCurrentRow - 1, intCurrentColumn).AmountAvailableForInvestmentYeild - colEBI(intCurrentRow - 1, intCurrentColumn).PolicyAdminCharge + colEBI(intCurrentRow - 2, 12).Final_FVYield2
                    Else
                        ' Every other month builds on the previous month's Final_FV, so the months
                        ' have to be processed in order from 1 to 12.
                        colEBI(intCurrentRow - 1, intCurrentColumn).FundBalValueScene1 = colEBI(intCurrentRow - 1, intCurrentColumn).AmountAvailableForInvestment - (colEBI(intCurrentRow - 1, intCurrentColumn).PolicyAdminCharge * (1 + dblTax_Prem * int_column)) + colEBI(intCurrentRow - 1, intCurrentColumn - 1).Final_FV1
                        colEBI(intCurrentRow - 1, intCurrentColumn).FundBalValueScene2 = colEBI(intCurrentRow - 1, intCurrentColumn).AmountAvailableForInvestment - (colEBI(intCurrentRow - 1, intCurrentColumn).PolicyAdminCharge * (1 + dblTax_Prem * int_column)) + colEBI(intCurrentRow - 1, intCurrentColumn - 1).Final_FV2
                        colEBI(intCurrentRow - 1, intCurrentColumn).FundValueForYieldScene1 = colEBI(intCurrentRow - 1, intCurrentColumn).AmountAvailableForInvestmentYeild - colEBI(intCurrentRow - 1, intCurrentColumn).PolicyAdminCharge + colEBI(intCurrentRow - 1, intCurrentColumn - 1).Final_FVYield1
                        colEBI(intCurrentRow - 1, intCurrentColumn).FundValueForYieldScene2 = colEBI(intCurrentRow - 1, intCurrentColumn).AmountAvailableForInvestmentYeild - colEBI(intCurrentRow - 1, intCurrentColumn).PolicyAdminCharge + colEBI(intCurrentRow - 1, intCurrentColumn - 1).Final_FVYield2
                    End If


                    ' The charge is taken on the balance after it has been grown by the scenario
                    ' factor. The yearly totals gather in objEBIOutputRowTotal.
                    colEBI(intCurrentRow - 1, intCurrentColumn).FundManagementChargeScene1 = colEBI(intCurrentRow - 1, intCurrentColumn).FundBalValueScene1 * (1 + dblTax_FMC) * dblTax_Guaranteed
                    colEBI(intCurrentRow - 1, intCurrentColumn).FundManagementChargeScene2 = colEBI(intCurrentRow - 1, intCurrentColumn).FundBalValueScene2 * (1 + dblTax_FMC2) * dblTax_Guaranteed
                    objEBIOutputRowTotal.FundManagementChargeScene1 += colEBI(intCurrentRow - 1, intCurrentColumn).FundManagementChargeScene1
                    objEBIOutputRowTotal.FundManagementChargeScene2 += colEBI(intCurrentRow - 1, intCurrentColumn).FundManagementChargeScene2

                    colEBI(intCurrentRow - 1, intCurrentColumn).GuranteedChargeScene1 = colEBI(intCurrentRow - 1, intCurrentColumn).FundBalValueScene1 * (1 + dblTax_FMC) * dblGC_cost
                    colEBI(intCurrentRow - 1, intCurrentColumn).GuranteedChargeScene2 = colEBI(intCurrentRow - 1, intCurrentColumn).FundBalValueScene2 * (1 + dblTax_FMC2) * dblGC_cost
                    objEBIOutputRowTotal.GuranteedChargeScene1 += colEBI(intCurrentRow - 1, intCurrentColumn).GuranteedChargeScene1
                    objEBIOutputRowTotal.GuranteedChargeScene2 += colEBI(intCurrentRow - 1, intCurrentColumn).GuranteedChargeScene2

                    ' Tax is applied to the sum of all four charges for the month. It becomes 0
                    ' when int_column is 0.
                    colEBI(intCurrentRow - 1, intCurrentColumn).TotalTaxOnFMCScene1 = (colEBI(intCurrentRow - 1, intCurrentColumn).PremiumAllocationCharge + colEBI(intCurrentRow - 1, intCurrentColumn).PolicyAdminCharge + colEBI(intCurrentRow - 1, intCurrentColumn).FundManagementChargeScene1 + colEBI(intCurrentRow - 1, intCurrentColumn).GuranteedChargeScene1) * dblTax_Prem * int_column
                    colEBI(intCurrentRow - 1, intCurrentColumn).TotalTaxOnFMCScene2 = (colEBI(intCurrentRow - 1, intCurrentColumn).PremiumAllocationCharge + colEBI(intCurrentRow - 1, intCurrentColumn).PolicyAdminCharge + colEBI(intCurrentRow - 1, intCurrentColumn).FundManagementChargeScene2 + colEBI(intCurrentRow - 1, intCurrentColumn).GuranteedChargeScene2) * dblTax_Prem * int_column
                    objEBIOutputRowTotal.TotalTaxOnFMCScene1 += colEBI(intCurrentRow - 1, intCurrentColumn).TotalTaxOnFMCScene1
                    objEBIOutputRowTotal.TotalTaxOnFMCScene2 += colEBI(intCurrentRow - 1, intCurrentColumn).TotalTaxOnFMCScene2

                    ' The balance is grown, then reduced by the taxed management fraction, for
                    ' example FundBal × (1 + dblTax_FMC) × (1 − dblTax_Guaranteed × 1.1236).
                    colEBI(intCurrentRow - 1, intCurrentColumn).TotalFVBeforeGCScene1 = colEBI(intCurrentRow - 1, intCurrentColumn).FundBalValueScene1 * (1 + dblTax_FMC) * (1 - dblTax_Guaranteed * (1 + dblTax_Prem * int_column))
                    colEBI(intCurrentRow - 1, intCurrentColumn).TotalFVBeforeGCScene2 = colEBI(intCurrentRow - 1, intCurrentColumn).FundBalValueScene2 * (1 + dblTax_FMC2) * (1 - dblTax_Guaranteed * (1 + dblTax_Prem * int_column))

                    ' Next, the guarantee charge is subtracted together with its tax.
                    colEBI(intCurrentRow - 1, intCurrentColumn).TotalFVBeforeLAScene1 = colEBI(intCurrentRow - 1, intCurrentColumn).TotalFVBeforeGCScene1 - colEBI(intCurrentRow - 1, intCurrentColumn).GuranteedChargeScene1 * (1 + dblTax_Prem * int_column)
                    colEBI(intCurrentRow - 1, intCurrentColumn).TotalFVBeforeLAScene2 = colEBI(intCurrentRow - 1, intCurrentColumn).TotalFVBeforeGCScene2 - colEBI(intCurrentRow - 1, intCurrentColumn).GuranteedChargeScene2 * (1 + dblTax_Prem * int_column)

                    ' The yield track deducts only the untaxed management fraction and leaves out
                    ' the guarantee charge.
                    colEBI(intCurrentRow - 1, intCurrentColumn).TotalFVBeforeLAYield1 = colEBI(intCurrentRow - 1, intCurrentColumn).FundValueForYieldScene1 * (1 + dblTax_FMC) * (1 - dblTax_Guaranteed)
                    colEBI(intCurrentRow - 1, intCurrentColumn).TotalFVBeforeLAYield2 = colEBI(intCurrentRow - 1, intCurrentColumn).FundValueForYieldScene2 * (1 + dblTax_FMC2) * (1 - dblTax_Guaranteed)


                    ' Loyalty is earned from year 10 onward. It is based on the average of that
                    ' year's twelve monthly balances before loyalty, and it is credited in month
                    ' 12.
                    If intCurrentRow < 10 Then
                        colEBI(intCurrentRow - 1, intCurrentColumn).LoyaltyAdditionScene1 = 0
                        colEBI(intCurrentRow - 1, intCurrentColumn).LoyaltyAdditionScene2 = 0
                    Else
                        dblTotalFV1 += colEBI(intCurrentRow - 1, intCurrentColumn).TotalFVBeforeLAScene1
                        dblTotalFV2 += colEBI(intCurrentRow - 1, intCurrentColumn).TotalFVBeforeLAScene2

                        'Loyalty on FVbeforeLA for Yield
                        FVB4YielScene1 += colEBI(intCurrentRow - 1, intCurrentColumn).TotalFVBeforeLAYield1
                        FVB4YielScene2 += colEBI(intCurrentRow - 1, intCurrentColumn).TotalFVBeforeLAYield2

                        If intCurrentColumn = 12 Then
                            ' Worked example: if the monthly balances in year 10 average 100000,
                            ' the addition is 100000 × 0.02 = 2000. At a 0.5% rate it would be
                            ' 500.
                            colEBI(intCurrentRow - 1, intCurrentColumn).LoyaltyAdditionScene1 = dblTotalFV1 / 12 * dblLoyaltyBooster
                            colEBI(intCurrentRow - 1, intCurrentColumn).LoyaltyAdditionScene2 = dblTotalFV2 / 12 * dblLoyaltyBooster
                            'Loyalty on FVbeforeLA for Yield
                            colEBI(intCurrentRow - 1, intCurrentColumn).LoyaltyAdditionYield1 = FVB4YielScene1 / 12 * dblLoyaltyBooster
                            colEBI(intCurrentRow - 1, intCurrentColumn).LoyaltyAdditionYield2 = FVB4YielScene2 / 12 * dblLoyaltyBooster

                            'Re-setting the total of the FVBefore loyalty for the Yields
                            FVB4YielScene1 = 0
                            ' Clearing the yield totals here stops one year's balances from adding
                            ' to the next year's loyalty.
                            FVB4YielScene2 = 0
                        End If
                    End If
                    ' Every month is added into the yearly total, but in practice only month 12 of
                    ' year 10 or later adds anything non-zero.
                    objEBIOutputRowTotal.LoyaltyAdditionScene1 += colEBI(intCurrentRow - 1, intCurrentColumn).LoyaltyAdditionScene1
                    objEBIOutputRowTotal.LoyaltyAdditionScene2 += colEBI(intCurrentRow - 1, intCurrentColumn).LoyaltyAdditionScene2

                    'Final Fund Value at the end of the Month

                    colEBI(intCurrentRow - 1, intCurrentColumn).Final_FV1 = colEBI(intCurrentRow - 1, intCurrentColumn).TotalFVBeforeLAScene1 + colEBI(intCurrentRow - 1, intCurrentColumn).LoyaltyAdditionScene1
                    ' Month-end values are what the next month (or month 1 of the next year) reads
                    ' as its carried-in balance.
                    colEBI(intCurrentRow - 1, intCurrentColumn).Final_FV2 = colEBI(intCurrentRow - 1, intCurrentColumn).TotalFVBeforeLAScene2 + colEBI(intCurrentRow - 1, intCurrentColumn).LoyaltyAdditionScene2

                    'Final Fund Yield Value at the end of the Month
                    colEBI(intCurrentRow - 1, intCurrentColumn).Final_FVYield1 = colEBI(intCurrentRow - 1, intCurrentColumn).TotalFVBeforeLAYield1 + colEBI(intCurrentRow - 1, intCurrentColumn).LoyaltyAdditionYield1
                    ' The yield track keeps its own chain of month-end values, and that chain
                    ' later feeds the IRR.
                    colEBI(intCurrentRow - 1, intCurrentColumn).Final_FVYield2 = colEBI(intCurrentRow - 1, intCurrentColumn).TotalFVBeforeLAYield2 + colEBI(intCurrentRow - 1, intCurrentColumn).LoyaltyAdditionYield2

                    Dim objDeathBenefit1 As New EBIParameters

                    ' The death benefit is the larger of 1.01 × premium and the month-end fund.
                    ' With a fund of 95000 on a premium of 100000, the result is 101000.
                    colEBI(intCurrentRow - 1, intCurrentColumn).DeathBenefitScene1 = Math.Max(dblAnnualPremium, colEBI(intCurrentRow - 1, intCurrentColumn).Final_FV1)

                    colEBI(intCurrentRow - 1, intCurrentColumn).DeathBenefitScene2 = Math.Max(dblAnnualPremium, colEBI(intCurrentRow - 1, intCurrentColumn).Final_FV2)

                    ' Each premium is stored as a negative outflow at slot (year−1)×12 + month−1.
                    ' That leaves −premium in slot 0 and zeros in every other monthly slot.
                    arrCashFlows((intCurrentRow - 1) * 12 + intCurrentColumn - 1) = 0
                    arrCashFlows((intCurrentRow - 1) * 12 + intCurrentColumn - 1) = -1 * colEBI(intCurrentRow - 1, intCurrentColumn).ModalPremium
                Next
                ' This is a running total of AnnualPremium. Because only year 1 has a premium, it
                ' stays at the single premium in every year.
                If intCurrentRow = 1 Then
                    rowEBI(intCurrentRow - 1).SumFinalFVScene1 = rowEBI(intCurrentRow - 1).AnnualPremium
                Else
                    rowEBI(intCurrentRow - 1).SumFinalFVScene1 = rowEBI(intCurrentRow - 2).SumFinalFVScene1 + rowEBI(intCurrentRow - 1).AnnualPremium
                End If

                rowEBI(intCurrentRow - 1).PremiumAllocationCharge = objEBIOutputRowTotal.PremiumAllocationCharge

                ' The investable amount is computed only for year 1, the only year with a premium.
                If intCurrentRow = 1 Then
                    rowEBI(intCurrentRow - 1).AmountAvailableForInvestment = rowEBI(intCurrentRow - 1).AnnualPremium - (rowEBI(intCurrentRow - 1).PremiumAllocationCharge * (1 + dblTax_Prem * int_column))
                End If

                ' Every year reports the single premium as the cumulative premium.
                rowEBI(intCurrentRow - 1).Cumulitive_AnnualPremium = dblinitial_Premium
                rowEBI(intCurrentRow - 1).Servicetax1 = objEBIOutputRowTotal.TotalTaxOnFMCScene1
                rowEBI(intCurrentRow - 1).Servicetax2 = objEBIOutputRowTotal.TotalTaxOnFMCScene2

                rowEBI(intCurrentRow - 1).PolicyAdminCharge = objEBIOutputRowTotal.PolicyAdminCharge
                rowEBI(intCurrentRow - 1).OtherChargeScene1 = 0
                rowEBI(intCurrentRow - 1).OtherChargeScene2 = 0

                rowEBI(intCurrentRow - 1).FundManagementChargeScene1 = objEBIOutputRowTotal.FundManagementChargeScene1
                rowEBI(intCurrentRow - 1).FundManagementChargeScene2 = objEBIOutputRowTotal.FundManagementChargeScene2
                rowEBI(intCurrentRow - 1).GuranteedChargeScene1 = objEBIOutputRowTotal.GuranteedChargeScene1
                rowEBI(intCurrentRow - 1).GuranteedChargeScene2 = objEBIOutputRowTotal.GuranteedChargeScene2
                rowEBI(intCurrentRow - 1).LoyaltyAdditionScene1 = objEBIOutputRowTotal.LoyaltyAdditionScene1
                rowEBI(intCurrentRow - 1).LoyaltyAdditionScene2 = objEBIOutputRowTotal.LoyaltyAdditionScene2

                'SUM TOTAL FOR LAC,LAY,GCMF & GD
                rowEBI(intCurrentRow - 1).FundManagementChargeScene1 = rowEBI(intCurrentRow - 1).FundManagementChargeScene1
                rowEBI(intCurrentRow - 1).FundManagementChargeScene2 = rowEBI(intCurrentRow - 1).FundManagementChargeScene2

                rowEBI(intCurrentRow - 1).GuranteedChargeScene1 = rowEBI(intCurrentRow - 1).GuranteedChargeScene1
                rowEBI(intCurrentRow - 1).GuranteedChargeScene2 = rowEBI(intCurrentRow - 1).GuranteedChargeScene2
                rowEBI(intCurrentRow - 1).LoyaltyAdditionScene1 = rowEBI(intCurrentRow - 1).LoyaltyAdditionScene1
                rowEBI(intCurrentRow - 1).LoyaltyAdditionScene2 = rowEBI(intCurrentRow - 1).LoyaltyAdditionScene2
                rowEBI(intCurrentRow - 1).Final_FV1 = colEBI(intCurrentRow - 1, 12).Final_FV1
                rowEBI(intCurrentRow - 1).Final_FV2 = colEBI(intCurrentRow - 1, 12).Final_FV2

                rowEBI(intCurrentRow - 1).Final_FV1 = rowEBI(intCurrentRow - 1).Final_FV1
                rowEBI(intCurrentRow - 1).Final_FV2 = rowEBI(intCurrentRow - 1).Final_FV2
                ' Rebuilds the year's fund before charges: it takes the year-end value, adds back
                ' the taxed management and guarantee charges, and removes the loyalty credited.
                rowEBI(intCurrentRow - 1).FundBeforeFMCScene1 = rowEBI(intCurrentRow - 1).Final_FV1 + (rowEBI(intCurrentRow - 1).GuranteedChargeScene1 + rowEBI(intCurrentRow - 1).FundManagementChargeScene1) * (1 + dblTax_Prem * int_column) - rowEBI(intCurrentRow - 1).LoyaltyAdditionScene1
                rowEBI(intCurrentRow - 1).FundBeforeFMCScene2 = rowEBI(intCurrentRow - 1).Final_FV2 + (rowEBI(intCurrentRow - 1).GuranteedChargeScene2 + rowEBI(intCurrentRow - 1).FundManagementChargeScene2) * (1 + dblTax_Prem * int_column) - rowEBI(intCurrentRow - 1).LoyaltyAdditionScene2


                ' Only the final year gets a value here. It is the larger of the rounded 1.01 ×
                ' premium and the year-end fund, and every other year gets 0.
                If intCurrentRow = EbiInput.Term Then

                    'Total FMC should be computed only at the maturity of the Product
                    Dim objFinalMaxDeathBenefit As New EBIParameters

                    rtof_guaranteed = 1.01
                    ' Worked example: a premium of 100000 gives Math.Round(101000) = 101000.
                    ' Because the value is already rounded, it later converts cleanly in
                    ' Integer.Parse.
                    dblMaxDB1 = Math.Round(rtof_guaranteed * dblinitial_Premium)


                    rowEBI(intCurrentRow - 1).TotalFMCScene1 = Math.Max(dblMaxDB1, rowEBI(intCurrentRow - 1).Final_FV1)

                    rowEBI(intCurrentRow - 1).TotalFMCScene2 = Math.Max(dblMaxDB1, rowEBI(intCurrentRow - 1).Final_FV2)

                Else
                    rowEBI(intCurrentRow - 1).TotalFMCScene1 = 0
                    rowEBI(intCurrentRow - 1).TotalFMCScene2 = 0

                End If

                'Decimals Rounding for the above maximum CDB1 and CDB2
                rowEBI(intCurrentRow - 1).TotalFMCScene1 = Math.Round(rowEBI(intCurrentRow - 1).TotalFMCScene1)
                rowEBI(intCurrentRow - 1).TotalFMCScene2 = Math.Round(rowEBI(intCurrentRow - 1).TotalFMCScene2)


                'For Computing Sum(Prem in Yr)*GCMF for year for the computation of GC
                Dim objGC_Charges As New EBIParameters
                dblGCPercentage = 0.6
                ' From year 5 onward, both scenarios report 60% of the premium for GC and for the
                ' surrender value. Years 1–4 report 0.
                If intCurrentRow < 5 Then
                    rowEBI(intCurrentRow - 1).GCScene1 = 0
                    rowEBI(intCurrentRow - 1).GCScene2 = 0
                Else
                    rowEBI(intCurrentRow - 1).GCScene1 = dblGCPercentage * dblinitial_Premium
                    rowEBI(intCurrentRow - 1).GCScene2 = dblGCPercentage * dblinitial_Premium
                End If

                If intCurrentRow < 5 Then
                    rowEBI(intCurrentRow - 1).SurrenderValueScene1 = 0
                    rowEBI(intCurrentRow - 1).SurrenderValueScene2 = 0
                Else
                    rowEBI(intCurrentRow - 1).SurrenderValueScene1 = Math.Round(0.6 * dblinitial_Premium)
                    rowEBI(intCurrentRow - 1).SurrenderValueScene2 = Math.Round(0.6 * dblinitial_Premium)
                End If

                rowEBI(intCurrentRow - 1).DeathBenefitScene1 = colEBI(intCurrentRow - 1, 12).DeathBenefitScene1
                rowEBI(intCurrentRow - 1).DeathBenefitScene2 = colEBI(intCurrentRow - 1, 12).DeathBenefitScene2
                ' From year 5 onward, the guaranteed death benefit is the year-end fund, never
                ' below 0.
                If intCurrentRow < 5 Then
                    rowEBI(intCurrentRow - 1).GuaranteedDeathBenefitScene1 = 0
                    rowEBI(intCurrentRow - 1).GuaranteedDeathBenefitScene2 = 0
                Else
                    rowEBI(intCurrentRow - 1).GuaranteedDeathBenefitScene1 = Math.Max(rowEBI(intCurrentRow - 1).Final_FV1, 0)
                    rowEBI(intCurrentRow - 1).GuaranteedDeathBenefitScene2 = Math.Max(rowEBI(intCurrentRow - 1).Final_FV2, 0)
                End If
                ' The yearly death benefit applies the same floor as the monthly one, using the
                ' year-end fund against 1.01 × premium.
                rowEBI(intCurrentRow - 1).DeathBenefitScene1 = Math.Max(rowEBI(intCurrentRow - 1).Final_FV1, dblAnnualPremium)
                rowEBI(intCurrentRow - 1).DeathBenefitScene2 = Math.Max(rowEBI(intCurrentRow - 1).Final_FV2, dblAnnualPremium)

                'For Computing the Agent Commission
                If intCurrentRow = 1 Then
                    ' Commission is paid only in year 1, at 2% of the premium. It is 0 for the
                    ' "Proprietary" channel and when the first category is selected.
                    If EbiInput.SalesChannel = "Proprietary" Then
                        rowEBI(intCurrentRow - 1).AgentCommisiondScene1 = 0
                    Else
                        If Me.cmbCategory.SelectedIndex = 0 Then
                            rowEBI(intCurrentRow - 1).AgentCommisiondScene1 = 0
                        Else
                            rowEBI(intCurrentRow - 1).AgentCommisiondScene1 = dblinitial_Premium * 0.02
                        End If
                    End If
                Else
                    rowEBI(intCurrentRow - 1).AgentCommisiondScene1 = 0
                End If
            Next


            Dim objConditionalParameter As New EBIParameters

            Dim A_TIED_ANNUITY8_FS As Double
            Dim A_TIED_ANNUITY4_FS As Double
            Dim GTCMF_8 As Double
            Dim GTSC_8 As Double
            Dim GVSC_8 As Double
            Dim GHSC_8 As Double
            Dim GTCMF_4 As Double
            Dim GTSC_4 As Double
            Dim GVSC_4 As Double
            Dim GHSC_4 As Double


            Dim int_age_term, int_Art_Option As Integer

            int_age_term = 0
            int_Art_Option = 0
            ' Used as the lookup age, with a minimum of 45. For example, Age 40 with Term 3 gives
            ' 45, and Age 50 with Term 10 gives 60.
            int_age_term = Math.Max(45, EbiInput.Term + EbiInput.Age)
            ' This is the spouse's age plus the policy term, read from the form. Convert.ToInt64
            ' throws on text that is not numeric, and the catch block then rethrows.
            Dim int_att_age As Integer = Convert.ToInt64(Me.txtPODSpouseAge.Text) + Convert.ToInt64(Me.cmbPolicyTerm.Text)

            Dim int_POD_age As Integer = 0

            ' The term cancels out. For MALE the gap is Age − spouse age, and for any other value
            ' it is spouse age − Age. For example, Age 50 with spouse 44 gives 6 for MALE and −6
            ' otherwise.
            If UCase(Gender) = "MALE" Then
                int_POD_age = (Age + Convert.ToInt64(Me.cmbPolicyTerm.Text)) - int_att_age
            Else
                int_POD_age = ((-1 * Age) - Convert.ToInt64(Me.cmbPolicyTerm.Text)) + int_att_age
            End If

            Dim annuity_POD_ROF As Long = 0

            ' The gap is bucketed to 0, 5, 10 or 15. For example, 6 becomes 10, and any gap of 11
            ' or more becomes 15.
            If int_POD_age <= 0 Then
                annuity_POD_ROF = 0
            ElseIf int_POD_age <= 5 Then
                annuity_POD_ROF = 5
            ElseIf int_POD_age <= 10 Then
                annuity_POD_ROF = 10
            Else
                annuity_POD_ROF = 15
            End If

            ' The chosen annuity text is mapped to the option code that the lookup tables expect.
            ' Any text not listed falls into Case Else.
            Select Case Me.cmbAnnuityOption.Text
                Case "Life Annuity without Return of Purchase Price"
                    int_Art_Option = 2
                Case "Life Annuity with Return of Purchase Price"
                    int_Art_Option = 1
                Case "Life Annuity Guaranteed for 5 years"
                    int_Art_Option = 11
                Case "Life Annuity Guaranteed for 10 years"
                    int_Art_Option = 12
                Case "Life Annuity Guaranteed for 15 years"
                    int_Art_Option = 13
                Case "Joint Life, Last Survivor without Return of Purchase Price"
                    If annuity_POD_ROF <= 0 Then
                        int_Art_Option = 4
                    Else
                        ' With a bucket of 10 the code is 4 + (10/5)×2 = 8, and with 5 it is 6.
                        ' Because the buckets are multiples of 5, the division is always a whole
                        ' number.
                        int_Art_Option = (4 + (annuity_POD_ROF / 5) * 2)
                    End If
                Case Else
                    If annuity_POD_ROF <= 0 Then
                        int_Art_Option = 3
                    Else
                        ' This is one less than the joint-life case, so a bucket of 10 gives 7,
                        ' and a gap of 0 or less gives 3.
                        int_Art_Option = (4 + (annuity_POD_ROF / 5) * 2) - 1
                    End If

            End Select


            ' Gets an annuity factor for each of the two rate tables, keyed by option code and
            ' lookup age. Later steps apply it per 1000 of fund.
            A_TIED_ANNUITY8_FS = objConditionalParameter.getValueLookUp("SR_Tied_8", CType(int_Art_Option, Short), int_age_term)
            A_TIED_ANNUITY4_FS = objConditionalParameter.getValueLookUp("SR_Tied_4", CType(int_Art_Option, Short), int_age_term)

            GTCMF_8 = (100 * A_TIED_ANNUITY8_FS) / 1000
            ' The band limits are fixed amounts converted through the factor. For example, a
            ' factor of 80 gives 24000×80×0.996/1000 = 1912.32.
            GTSC_8 = (24000 * A_TIED_ANNUITY8_FS * 0.996) / 1000
            GVSC_8 = (48000 * A_TIED_ANNUITY8_FS * 0.994) / 1000
            GHSC_8 = (120000 * A_TIED_ANNUITY8_FS * 0.993) / 1000


            GTCMF_4 = (100 * A_TIED_ANNUITY4_FS) / 1000
            GTSC_4 = (24000 * A_TIED_ANNUITY4_FS * 0.996) / 1000
            GVSC_4 = (48000 * A_TIED_ANNUITY4_FS * 0.994) / 1000
            GHSC_4 = (120000 * A_TIED_ANNUITY4_FS * 0.993) / 1000


            Dim Growth_8 As Double
            Dim Growth_4 As Double


            Growth_8 = 0
            Growth_4 = 0

            ' After the year loop ends, intCurrentRow equals Term + 1, so intCurrentRow − 2 points
            ' at the final year. The annuity is the maturity value divided by the factor and
            ' multiplied by 1000.
            rowEBI(intCurrentRow - 2).Growth8Annuity8 = rowEBI(intCurrentRow - 2).TotalFMCScene1 / (A_TIED_ANNUITY8_FS) * 1000
            rowEBI(intCurrentRow - 2).Growth8Annuity4 = rowEBI(intCurrentRow - 2).TotalFMCScene1 / (A_TIED_ANNUITY4_FS) * 1000
            rowEBI(intCurrentRow - 2).Growth4Annuity8 = rowEBI(intCurrentRow - 2).TotalFMCScene2 / (A_TIED_ANNUITY8_FS) * 1000
            rowEBI(intCurrentRow - 2).Growth4Annuity4 = rowEBI(intCurrentRow - 2).TotalFMCScene2 / (A_TIED_ANNUITY4_FS) * 1000


            ' The maturity value is compared with the band limits to pick a rate of 0, 0.4%, 0.6%
            ' or 0.7%.
            If rowEBI(intCurrentRow - 2).TotalFMCScene1 < GTSC_8 Then
                dblServiceTax = 0
            ElseIf rowEBI(intCurrentRow - 2).TotalFMCScene1 < GVSC_8 Then
                dblServiceTax = 0.004
            ElseIf rowEBI(intCurrentRow - 2).TotalFMCScene1 < GHSC_8 Then
                dblServiceTax = 0.006
            Else
                dblServiceTax = 0.007
            End If
            ' The annuity is grossed up by the band rate and rounded. For example, 5000 in the
            ' 0.6% band becomes Math.Round(5000/0.994) = 5030.
            rowEBI(intCurrentRow - 2).Growth8Annuity8 = Math.Round(rowEBI(intCurrentRow - 2).Growth8Annuity8 / (1 - dblServiceTax))

            ' The scenario 1 maturity value is compared against the bands derived from the second
            ' table's factor.
            If rowEBI(intCurrentRow - 2).TotalFMCScene1 < GTSC_4 Then
                dblServiceTax = 0
            ElseIf rowEBI(intCurrentRow - 2).TotalFMCScene1 < GVSC_4 Then
                dblServiceTax = 0.004
            ElseIf rowEBI(intCurrentRow - 2).TotalFMCScene1 < GHSC_4 Then
                dblServiceTax = 0.006
            Else
                dblServiceTax = 0.007
            End If

            rowEBI(intCurrentRow - 2).Growth8Annuity4 = Math.Round(rowEBI(intCurrentRow - 2).Growth8Annuity4 / (1 - dblServiceTax))

            ' The scenario 2 maturity value goes through the same banding, first against the first
            ' table's limits and then against the second's.
            If rowEBI(intCurrentRow - 2).TotalFMCScene2 < GTSC_8 Then
                dblServiceTax = 0
            ElseIf rowEBI(intCurrentRow - 2).TotalFMCScene2 < GVSC_8 Then
                dblServiceTax = 0.004
            ElseIf rowEBI(intCurrentRow - 2).TotalFMCScene2 < GHSC_8 Then
                dblServiceTax = 0.006
            Else
                dblServiceTax = 0.007
            End If

            rowEBI(intCurrentRow - 2).Growth4Annuity8 = Math.Round(rowEBI(intCurrentRow - 2).Growth4Annuity8 / (1 - dblServiceTax))

            If rowEBI(intCurrentRow - 2).TotalFMCScene2 < GTSC_4 Then
                dblServiceTax = 0
            ElseIf rowEBI(intCurrentRow - 2).TotalFMCScene2 < GVSC_4 Then
                dblServiceTax = 0.004
            ElseIf rowEBI(intCurrentRow - 2).TotalFMCScene2 < GHSC_4 Then
                dblServiceTax = 0.006
            Else
                dblServiceTax = 0.007
            End If

            rowEBI(intCurrentRow - 2).Growth4Annuity4 = Math.Round(rowEBI(intCurrentRow - 2).Growth4Annuity4 / (1 - dblServiceTax))

            ' After the month loop ends, intCurrentColumn equals 13, so intCurrentColumn − 1
            ' points at month 12 of the final year.
            rowEBI(intCurrentRow - 2).FundValueForYieldScene1 = colEBI(intCurrentRow - 2, intCurrentColumn - 1).Final_FVYield1
            rowEBI(intCurrentRow - 2).FundValueForYieldScene2 = colEBI(intCurrentRow - 2, intCurrentColumn - 1).Final_FVYield2

            'Yield on Inv in Optg.Asset Scenario1 & 2
            If EbiInput.RequiredYield = True Then
                'For Computing the YIELDs assuming the monthly IRR
                arrCashFlows((intCurrentRow - 2) * 12 + intCurrentColumn - 1) = rowEBI(intCurrentRow - 2).FundValueForYieldScene1
                ' The final yield value goes into the extra last slot, and IRR then returns a
                ' monthly rate, which is annualised as ((1+r)^12 − 1)×100. For example, 100000
                ' growing to 150000 over 10 years gives about 4.14. IRR needs at least one
                ' negative and one positive flow.
                rowEBI(intCurrentRow - 2).YieldScene1 = (((1 + IRR(arrCashFlows, 0)) ^ 12) - 1) * 100
                dblFVAvgYield1 = rowEBI(intCurrentRow - 2).YieldScene1
                ' The same slot is overwritten for scenario 2, so each IRR sees only its own final
                ' value. When RequiredYield is False, both yields keep their default of 0.
                arrCashFlows((intCurrentRow - 2) * 12 + intCurrentColumn - 1) = rowEBI(intCurrentRow - 2).FundValueForYieldScene2
                rowEBI(intCurrentRow - 2).YieldScene2 = (((1 + IRR(arrCashFlows, 0)) ^ 12) - 1) * 100
                dblFVAvgYield2 = rowEBI(intCurrentRow - 2).YieldScene2
            End If

            ' Round is called on every yearly row before any of its values are written out.
            For Each objEBIOutputParameters As EBIOutputParameters In rowEBI
                objEBIOutputParameters.Round()
            Next

            ' Each year produces two inserts, first for scenario 1 and then for scenario 2. The
            ' columns are positional, so the order of the values must match the SRSP table.
            For intCurrentRow = 1 To EbiInput.Term
                strSQL(0) = ""
                strSQL(0) = "Insert into SRSP "


                ' Every value up to the category is written as a quoted string literal.
                strSQL(0) += " values('" & rowEBI(intCurrentRow - 1).Year & "','" & EbiInput.Age + intCurrentRow - 1 & "','" _
                & rowEBI(intCurrentRow - 1).AnnualPremium & "','" _
                & rowEBI(intCurrentRow - 1).Cumulitive_AnnualPremium & "','" _
                & rowEBI(intCurrentRow - 1).PremiumAllocationCharge & "','"

                strSQL(0) += rowEBI(intCurrentRow - 1).PolicyAdminCharge & "','" _
                & rowEBI(intCurrentRow - 1).AmountAvailableForInvestment & "','"

                strSQL(0) += rowEBI(intCurrentRow - 1).Servicetax1 & "','"
                strSQL(0) += rowEBI(intCurrentRow - 1).OtherChargeScene1 & "','"
                strSQL(0) += Math.Round(rowEBI(intCurrentRow - 1).FundBeforeFMCScene1) & "','"

                strSQL(0) += rowEBI(intCurrentRow - 1).FundManagementChargeScene1 & "','" _
                & rowEBI(intCurrentRow - 1).GuranteedChargeScene1 & "','" & rowEBI(intCurrentRow - 1).LoyaltyAdditionScene1 & "','" _
                & rowEBI(intCurrentRow - 1).Final_FV1 & "','" _
                & rowEBI(intCurrentRow - 1).GCScene1 & "','" _
                & rowEBI(intCurrentRow - 1).SurrenderValueScene1 & "','"

                ' Free-text fields double their single quotes so that the quoting of the statement
                ' stays intact.
                strSQL(0) += rowEBI(intCurrentRow - 1).GuaranteedDeathBenefitScene1 & "','" _
                 & Math.Round(rowEBI(intCurrentRow - 1).DeathBenefitScene1) & "','" _
                 & Math.Round(rowEBI(intCurrentRow - 1).TotalFMCScene1) & "','" _
                 & Replace(EbiInput.FirstName, "'", "''") & "','" & EbiInput.Term & "','" & CType(EbiInput.PremiumPaymentTerm, Integer) & "','" & EbiInput.ModalPremium & "','"

                ' Scenario 1 rows are tagged with IllustrationOption.Eight and carry the scenario
                ' 1 yield.
                strSQL(0) += Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "','" & CType(EbiInput.IllustrationOption.Eight, Short) & "','" _
                 & dblFVAvgYield1 & "','"

                ' Scenario 1 rows are tagged with ProductType.NonGuarenteeReturn, and "Single
                ' Premium" is written as a fixed value.
                strSQL(0) += CType(EbiInput.ProductType.NonGuarenteeReturn, Short) & "','" _
                 & rowEBI(intCurrentRow - 1).AgentCommisiondScene1 & "','" _
                 & Replace(EbiInput.SalesChannel, "'", "''") & "','Single Premium','"


                strSQL(0) += Replace(EbiInput.Gender, "'", "''") & "','"

                ' The last numeric fields are written without quotes. Integer.Parse requires CStr
                ' to produce whole-number text, which holds for 1.01×100 and for the rounded
                ' dblMaxDB1. Scenario 1 writes its own-rate annuity first.
                strSQL(0) += Replace(Me.cmbCategory.Text, "'", "''") & "'," _
                        & Integer.Parse(CStr(rtof_guaranteed * 100)) & "," _
                        & Integer.Parse(CStr(dblMaxDB1)) & "," _
                        & rowEBI(intCurrentRow - 1).Growth8Annuity8 & "," _
                        & rowEBI(intCurrentRow - 1).Growth8Annuity4 & ",'" _
                        & Replace(Me.cmbAnnuityOption.Text, "'", "''") & "')"
                ' The statement is built in strSQL(0), and then the whole strSQL array is passed
                ' for execution.
                objDB.ExecuteNonSql(strSQL)


                strSQL(0) = ""
                strSQL(0) = "Insert into SRSP "


                ' The second insert repeats the layout with the scenario 2 tax, fund and benefit
                ' values.
                strSQL(0) += " values('" & rowEBI(intCurrentRow - 1).Year & "','" & EbiInput.Age + intCurrentRow - 1 & "','" _
                & rowEBI(intCurrentRow - 1).AnnualPremium & "','" _
                & rowEBI(intCurrentRow - 1).Cumulitive_AnnualPremium & "','" _
                & rowEBI(intCurrentRow - 1).PremiumAllocationCharge & "','"

                strSQL(0) += rowEBI(intCurrentRow - 1).PolicyAdminCharge & "','" _
                & rowEBI(intCurrentRow - 1).AmountAvailableForInvestment & "','"

                strSQL(0) += rowEBI(intCurrentRow - 1).Servicetax2 & "','"
                strSQL(0) += rowEBI(intCurrentRow - 1).OtherChargeScene2 & "','"
                strSQL(0) += Math.Round(rowEBI(intCurrentRow - 1).FundBeforeFMCScene2) & "','"

                strSQL(0) += rowEBI(intCurrentRow - 1).FundManagementChargeScene2 & "','" _
                & rowEBI(intCurrentRow - 1).GuranteedChargeScene2 & "','" & rowEBI(intCurrentRow - 1).LoyaltyAdditionScene2 & "','" _
                & rowEBI(intCurrentRow - 1).Final_FV2 & "','" _
                & rowEBI(intCurrentRow - 1).GCScene2 & "','" _
                & rowEBI(intCurrentRow - 1).SurrenderValueScene2 & "','"

                strSQL(0) += rowEBI(intCurrentRow - 1).GuaranteedDeathBenefitScene2 & "','" _
                 & Math.Round(rowEBI(intCurrentRow - 1).DeathBenefitScene2) & "','" _
                 & Math.Round(rowEBI(intCurrentRow - 1).TotalFMCScene2) & "','" _
                 & Replace(EbiInput.FirstName, "'", "''") & "','" & EbiInput.Term & "','" & CType(EbiInput.PremiumPaymentTerm, Integer) & "','" & EbiInput.ModalPremium & "','"

                ' Scenario 2 rows are tagged with IllustrationOption.Four and carry the scenario 2
                ' yield.
                strSQL(0) += Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "','" & CType(EbiInput.IllustrationOption.Four, Short) & "','" _
                & dblFVAvgYield2 & "','"

                ' Scenario 2 rows are tagged ProductType.Guarenteed but reuse the scenario 1
                ' commission figure.
                strSQL(0) += CType(EbiInput.ProductType.Guarenteed, Short) & "','" _
                 & rowEBI(intCurrentRow - 1).AgentCommisiondScene1 & "','" _
                 & Replace(EbiInput.SalesChannel, "'", "''") & "','Single Premium','"


                strSQL(0) += Replace(EbiInput.Gender, "'", "''") & "','"

                ' Scenario 2 also writes its own-rate annuity first (Growth4Annuity4), which keeps
                ' the column meaning the same as in scenario 1.
                strSQL(0) += Replace(Me.cmbCategory.Text, "'", "''") & "'," _
                        & Integer.Parse(CStr(rtof_guaranteed * 100)) & "," _
                        & Integer.Parse(CStr(dblMaxDB1)) & "," _
                        & rowEBI(intCurrentRow - 1).Growth4Annuity4 & "," _
                        & rowEBI(intCurrentRow - 1).Growth4Annuity8 & ",'" _
                        & Replace(Me.cmbAnnuityOption.Text, "'", "''") & "')"
                objDB.ExecuteNonSql(strSQL)


            Next

        Catch objExp As Exception
            ' Any failure, such as a non-numeric form field or a database error, is passed on to
            ' the caller. Rows already inserted remain in the table.
            Throw (objExp)
        End Try
    End Sub
End Class
