' Projects a single-premium unit-linked retirement policy month by month under two fund-growth
' scenarios and writes a yearly illustration table. GenerateEBI first fills a year-by-month grid,
' Cum, in which each month's fund value carries into the next month. It then rolls each year's
' twelve months into one row of ebioutputCum. After the loop it converts the final-year maturity
' value into annuity amounts using rate tables keyed by annuity option and vesting age, and
' optionally computes an annualised yield with IRR. Finally it inserts two SRSP rows per year, one
' per scenario, through objDB.
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.Office.Interop
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Partial Public Class ShubhRetirementSP
    Inherits Product

#Region "EBI"
    ''' <summary>
    ''' Reads EbiInput, form controls (cmbCategory, cmbAnnuityOption, cmbPolicyTerm,
    ''' txtPODSpouseAge) and the members Gender and Age, so those must be populated before the call.
    ''' The monthly loop must run to completion before the annuity and yield block, because that
    ''' block reads the last year through i - 2 and j - 1.
    ''' </summary>
    Private Sub GenerateEBI()
        ' One summary row per policy year, indexed 0 to Term - 1, so year i lives at i - 1.
        Dim ebioutputCum(EbiInput.Term - 1) As EBIOutputParameters

        ' Monthly detail grid indexed by (year - 1, month). Months run 1 to 12, so column 0 is
        ' never filled.
        Dim Cum(EbiInput.Term - 1, 12) As EBIOutputParameters
        ' The ebipremalloc array is not read anywhere in this method.
        Dim ebipremalloc(EbiInput.Term - 1, 5) As Double

        Dim dblYield() As Double
        ' One monthly cash-flow slot per month of the term, plus one extra slot, for the IRR call.
        ' ReDim uses an upper bound of Term * 12, giving Term * 12 + 1 elements.
        ReDim dblYield(EbiInput.Term * 12)

        'Constant 
        Dim ServiceTaxEBI As Short 'Service tax for EBI

        Dim PremiumAllocationChareInPercent As Double = 0
        Dim ServiceTaxRate As Double = 0.1236

        ' Monthly factors: each month the fund is multiplied by 1 plus the "Without" value in
        ' scenario 1, or 1 plus the "With" value in scenario 2. The
        ' "GuranteedChargeInPercentScenWith" value is the monthly charge rate applied in both
        ' scenarios.
        Dim FundManagementChargeInPercentForScenWith As Double = 0.0032737397821989145
        Dim FundManagementChargeInPercentForScenWithout As Double = 0.00643403011000343
        Dim GuranteedChargeInPercentScenWith As Double = 0.0011243882066516164
        Dim GuranteedChargeInPercentScenWithout As Double = 0.00016666666666666666

        Dim AgentCommisionOnRise As Double

        Dim ModalPremiumValue As Double

        ModalPremiumValue = 0

        ' These two accumulators are never reset at the start of a year, only after their month-12
        ' use, so they gather exactly one year's twelve values.
        Dim ZeroCumulitiveBeforeYield As Double
        Dim ZeroCumulitiveBeforeYieldScen2 As Double
        Dim YieldSce1 As Double
        Dim YieldSce2 As Double
        Dim LoyaltyBaseScenario1 As Double
        Dim LoyaltyBaseScenario2 As Double
        Dim LoyAddi As Double
        Dim AccidentDeathContribution As Double
        Dim RequiredPremium As Double
        Dim TotalFMC As Double
        Dim i As Integer
        Dim j As Integer
        Try
            If ServiceTaxNotApplicable Then
                ServiceTaxEBI = 0
            Else
                ServiceTaxEBI = 1
            End If

            ModalPremiumValue = EbiInput.ModalPremium

            ' Each pass builds one policy year. The cumObj object gathers that year's monthly
            ' charges into annual totals.
            For i = 1 To EbiInput.Term
                ebioutputCum(i - 1) = New EBIOutputParameters
                Dim cumObj As New EBIOutputParameters
                ' The loyalty bases restart every year, so each loyalty addition reflects only the
                ' current year's twelve month-end values.
                LoyaltyBaseScenario1 = 0
                LoyaltyBaseScenario2 = 0

                ' Year 10 gets 2% and every other year 0.5%. Loyalty is only paid from year 10
                ' onward (see the i < 10 branch), so in practice years 11 and later get 0.5%.
                If i = 10 Then
                    LoyAddi = 0.02
                Else
                    LoyAddi = 0.005
                End If

                ebioutputCum(i - 1).Year = i

                ebioutputCum(i - 1).Age = i + EbiInput.Age - 1

                ' Premium is paid only once, in year 1. Later years leave AnnualPremium as the
                ' object created it.
                If i = 1 Then
                    ebioutputCum(i - 1).AnnualPremium = ModalPremiumValue
                End If

                ' The allocation rate is chosen once, in year 1, and kept for later years. Premium
                ' is zero after the first month, so the rate has no effect after that. Category
                ' index 0 gives 1%; any other category gives 3%.
                If i = 1 Then
                    If cmbCategory.SelectedIndex = 0 Then
                        PremiumAllocationChareInPercent = 0.01
                    Else
                        PremiumAllocationChareInPercent = 0.03
                    End If
                End If

                For j = 1 To 12

                    Cum(i - 1, j) = New EBIOutputParameters

                    ' The whole single premium enters in month 1 of year 1, and every later month
                    ' has zero premium. The death floor, AccidentDeathContribution, is fixed here
                    ' at 101% of the premium and kept for all later months. For example, a premium
                    ' of 100000 gives a floor of 101000.
                    If (i = 1 And j = 1) Then
                        Cum(i - 1, j).ModalPremium = EbiInput.ModalPremium
                        AccidentDeathContribution = 1.01 * Cum(i - 1, j).ModalPremium
                    Else
                        Cum(i - 1, j).ModalPremium = 0
                    End If

                    Cum(i - 1, j).PremiumAllocationCharge = Cum(i - 1, j).ModalPremium * PremiumAllocationChareInPercent
                    cumObj.PremiumAllocationCharge = cumObj.PremiumAllocationCharge + Cum(i - 1, j).PremiumAllocationCharge
                    ' Amount invested is premium minus allocation charge grossed up by tax.
                    ' Example: premium 100000 in category 0 gives a charge of 1000, so 100000 -
                    ' 1000 × 1.1236 = 98876. The yield track on the next line deducts the charge
                    ' without tax.
                    Cum(i - 1, j).AmountAvailableForInvestment = Cum(i - 1, j).ModalPremium - Cum(i - 1, j).PremiumAllocationCharge * (1 + ServiceTaxRate * ServiceTaxEBI)
                    Cum(i - 1, j).AmountAvailableForInvestmentYeild = Cum(i - 1, j).ModalPremium - Cum(i - 1, j).PremiumAllocationCharge

                    ' Flat admin charge of 50 per month during years 1 to 3 only, that is, the
                    ' first 36 months.
                    If i <= 3 Then
                        Cum(i - 1, j).PolicyAdminCharge = 50
                    Else
                        Cum(i - 1, j).PolicyAdminCharge = 0
                    End If
                    cumObj.PolicyAdminCharge = cumObj.PolicyAdminCharge + Cum(i - 1, j).PolicyAdminCharge

                    ' The first month has no earlier balance to carry forward. Continuing the
                    ' example, the opening fund is 98876 - 50 × 1.1236 = 98819.82.
                    If i = 1 AndAlso j = 1 Then
                        Cum(i - 1, j).FundBalValueScene1 = Cum(i - 1, j).AmountAvailableForInvestment - Cum(i - 1, j).PolicyAdminCharge * (1 + ServiceTaxRate * ServiceTaxEBI)
                        Cum(i - 1, j).FundBalValueScene2 = Cum(i - 1, j).AmountAvailableForInvestment - Cum(i - 1, j).PolicyAdminCharge * (1 + ServiceTaxRate * ServiceTaxEBI)
                        Cum(i - 1, j).FundValueForYieldScene1 = Cum(i - 1, j).AmountAvailableForInvestmentYeild - Cum(i - 1, j).PolicyAdminCharge
                        Cum(i - 1, j).FundValueForYieldScene2 = Cum(i - 1, j).AmountAvailableForInvestmentYeild - Cum(i - 1, j).PolicyAdminCharge
                    Else
                        ' Month 1 of a later year carries in the month-12 final values of the
                        ' previous year. Other months carry in the previous month's values. This
                        ' chaining is why months must be computed strictly in order.
                        If j = 1 Then
                            Cum(i - 1, j).FundBalValueScene1 = Cum(i - 1, j).AmountAvailableForInvestment - Cum(i - 1, j).PolicyAdminCharge * (1 + ServiceTaxRate * ServiceTaxEBI) + Cum(i - 2, 12).Final_FV1
                            Cum(i - 1, j).FundBalValueScene2 = Cum(i - 1, j).AmountAvailableForInvestment - Cum(i - 1, j).PolicyAdminCharge * (1 + ServiceTaxRate * ServiceTaxEBI) + Cum(i - 2, 12).Final_FV2
                            Cum(i - 1, j).FundValueForYieldScene1 = Cum(i - 1, j).AmountAvailableForInvestmentYeild - Cum(i - 1, j).PolicyAdminCharge + Cum(i - 2, 12).Final_FVYield1
                            Cum(i - 1, j).FundValueForYieldScene2 = Cum(i - 1, j).AmountAvailableForInvestmentYeild - Cum(i - 1, j).PolicyAdminCharge + Cum(i - 2, 12).Final_FVYield2
                        Else
                            Cum(i - 1, j).FundBalValueScene1 = Cum(i - 1, j).AmountAvailableForInvestment - Cum(i - 1, j).PolicyAdminCharge * (1 + ServiceTaxRate * ServiceTaxEBI) + Cum(i - 1, j - 1).Final_FV1
                            Cum(i - 1, j).FundBalValueScene2 = Cum(i - 1, j).AmountAvailableForInvestment - Cum(i - 1, j).PolicyAdminCharge * (1 + ServiceTaxRate * ServiceTaxEBI) + Cum(i - 1, j - 1).Final_FV2
                            Cum(i - 1, j).FundValueForYieldScene1 = Cum(i - 1, j).AmountAvailableForInvestmentYeild - Cum(i - 1, j).PolicyAdminCharge + Cum(i - 1, j - 1).Final_FVYield1
                            Cum(i - 1, j).FundValueForYieldScene2 = Cum(i - 1, j).AmountAvailableForInvestmentYeild - Cum(i - 1, j).PolicyAdminCharge + Cum(i - 1, j - 1).Final_FVYield2
                        End If
                    End If
                    ' Each charge is taken on the balance after one month's growth. The two
                    ' scenarios use the same charge rates and differ only in the growth factor
                    ' applied to FundBalValue.
                    Cum(i - 1, j).FundManagementChargeScene1 = Cum(i - 1, j).FundBalValueScene1 * (1 + FundManagementChargeInPercentForScenWithout) * GuranteedChargeInPercentScenWith
                    Cum(i - 1, j).FundManagementChargeScene2 = Cum(i - 1, j).FundBalValueScene2 * (1 + FundManagementChargeInPercentForScenWith) * GuranteedChargeInPercentScenWith

                    cumObj.FundManagementChargeScene1 = cumObj.FundManagementChargeScene1 + Cum(i - 1, j).FundManagementChargeScene1
                    cumObj.FundManagementChargeScene2 = cumObj.FundManagementChargeScene2 + Cum(i - 1, j).FundManagementChargeScene2

                    Cum(i - 1, j).GuranteedChargeScene1 = Cum(i - 1, j).FundBalValueScene1 * (1 + FundManagementChargeInPercentForScenWithout) * GuranteedChargeInPercentScenWithout
                    Cum(i - 1, j).GuranteedChargeScene2 = Cum(i - 1, j).FundBalValueScene2 * (1 + FundManagementChargeInPercentForScenWith) * GuranteedChargeInPercentScenWithout

                    cumObj.GuranteedChargeScene1 = cumObj.GuranteedChargeScene1 + Cum(i - 1, j).GuranteedChargeScene1
                    cumObj.GuranteedChargeScene2 = cumObj.GuranteedChargeScene2 + Cum(i - 1, j).GuranteedChargeScene2

                    ' Tax is computed on the sum of the allocation, admin, fund-management and
                    ' guaranteed charges for the month. It is zero when ServiceTaxEBI is 0.
                    Cum(i - 1, j).TotalTaxOnFMCScene1 = (Cum(i - 1, j).PremiumAllocationCharge + Cum(i - 1, j).PolicyAdminCharge + Cum(i - 1, j).FundManagementChargeScene1 + Cum(i - 1, j).GuranteedChargeScene1) * ServiceTaxRate * ServiceTaxEBI
                    Cum(i - 1, j).TotalTaxOnFMCScene2 = (Cum(i - 1, j).PremiumAllocationCharge + Cum(i - 1, j).PolicyAdminCharge + Cum(i - 1, j).FundManagementChargeScene2 + Cum(i - 1, j).GuranteedChargeScene2) * ServiceTaxRate * ServiceTaxEBI

                    cumObj.TotalTaxOnFMCScene1 = cumObj.TotalTaxOnFMCScene1 + Cum(i - 1, j).TotalTaxOnFMCScene1
                    cumObj.TotalTaxOnFMCScene2 = cumObj.TotalTaxOnFMCScene2 + Cum(i - 1, j).TotalTaxOnFMCScene2

                    ' Grows the balance one month and then takes the fund-management charge plus
                    ' its tax as a proportion. The guaranteed charge with tax is subtracted on the
                    ' following lines.
                    Cum(i - 1, j).TotalFVBeforeGCScene1 = Cum(i - 1, j).FundBalValueScene1 * (1 + FundManagementChargeInPercentForScenWithout) * (1 - GuranteedChargeInPercentScenWith * (1 + ServiceTaxRate * ServiceTaxEBI))
                    Cum(i - 1, j).TotalFVBeforeGCScene2 = Cum(i - 1, j).FundBalValueScene2 * (1 + FundManagementChargeInPercentForScenWith) * (1 - GuranteedChargeInPercentScenWith * (1 + ServiceTaxRate * ServiceTaxEBI))

                    Cum(i - 1, j).TotalFVBeforeLAScene1 = Cum(i - 1, j).TotalFVBeforeGCScene1 - Cum(i - 1, j).GuranteedChargeScene1 * (1 + ServiceTaxRate * ServiceTaxEBI)
                    Cum(i - 1, j).TotalFVBeforeLAScene2 = Cum(i - 1, j).TotalFVBeforeGCScene2 - Cum(i - 1, j).GuranteedChargeScene2 * (1 + ServiceTaxRate * ServiceTaxEBI)

                    ' The yield track grows and deducts only the fund-management rate, with no tax
                    ' and no guaranteed charge. This produces a separate fund series that is used
                    ' only for the IRR.
                    Cum(i - 1, j).TotalFVBeforeLAYield1 = Cum(i - 1, j).FundValueForYieldScene1 * (1 + FundManagementChargeInPercentForScenWithout) * (1 - GuranteedChargeInPercentScenWith)
                    Cum(i - 1, j).TotalFVBeforeLAYield2 = Cum(i - 1, j).FundValueForYieldScene2 * (1 + FundManagementChargeInPercentForScenWith) * (1 - GuranteedChargeInPercentScenWith)

                    If i < 10 Then
                        Cum(i - 1, j).LoyaltyAdditionScene1 = 0
                        Cum(i - 1, j).LoyaltyAdditionScene2 = 0
                    Else
                        ' From year 10 onward the twelve month-end values are summed. At month 12,
                        ' their average times LoyAddi is added as the loyalty amount. For example,
                        ' monthly values averaging 200000 in year 10 give 200000 × 0.02 = 4000.
                        LoyaltyBaseScenario1 += Cum(i - 1, j).TotalFVBeforeLAScene1
                        LoyaltyBaseScenario2 += Cum(i - 1, j).TotalFVBeforeLAScene2

                        ZeroCumulitiveBeforeYield += Cum(i - 1, j).TotalFVBeforeLAYield1
                        ZeroCumulitiveBeforeYieldScen2 += Cum(i - 1, j).TotalFVBeforeLAYield2

                        If j = 12 Then
                            Cum(i - 1, j).LoyaltyAdditionScene1 = (LoyaltyBaseScenario1 / 12) * LoyAddi
                            Cum(i - 1, j).LoyaltyAdditionScene2 = (LoyaltyBaseScenario2 / 12) * LoyAddi

                            Cum(i - 1, j).LoyaltyAdditionYield1 = (ZeroCumulitiveBeforeYield / 12) * LoyAddi
                            Cum(i - 1, j).LoyaltyAdditionYield2 = (ZeroCumulitiveBeforeYieldScen2 / 12) * LoyAddi

                            ZeroCumulitiveBeforeYield = 0
                            ZeroCumulitiveBeforeYieldScen2 = 0
                        End If
                    End If

                    cumObj.LoyaltyAdditionScene1 = cumObj.LoyaltyAdditionScene1 + Cum(i - 1, j).LoyaltyAdditionScene1
                    cumObj.LoyaltyAdditionScene2 = cumObj.LoyaltyAdditionScene2 + Cum(i - 1, j).LoyaltyAdditionScene2

                    ' Final month value is the fund after charges plus any loyalty amount. The
                    ' next month, or month 1 of the next year, starts from this value.
                    Cum(i - 1, j).Final_FV1 = Cum(i - 1, j).TotalFVBeforeLAScene1 + Cum(i - 1, j).LoyaltyAdditionScene1
                    Cum(i - 1, j).Final_FV2 = Cum(i - 1, j).TotalFVBeforeLAScene2 + Cum(i - 1, j).LoyaltyAdditionScene2

                    Cum(i - 1, j).Final_FVYield1 = Cum(i - 1, j).TotalFVBeforeLAYield1 + Cum(i - 1, j).LoyaltyAdditionYield1
                    Cum(i - 1, j).Final_FVYield2 = Cum(i - 1, j).TotalFVBeforeLAYield2 + Cum(i - 1, j).LoyaltyAdditionYield2

                    Dim Objrisk As New EBIParameters

                    ' Death benefit is the larger of the fund and the 101% premium floor.
                    Cum(i - 1, j).DeathBenefitScene1 = Math.Max(AccidentDeathContribution, Cum(i - 1, j).Final_FV1)
                    Cum(i - 1, j).DeathBenefitScene2 = Math.Max(AccidentDeathContribution, Cum(i - 1, j).Final_FV2)

                    dblYield((i - 1) * 12 + j - 1) = Nothing
                    ' Cash-flow series for IRR: minus the premium in month 1 and zero in every
                    ' other month. The last month's slot is overwritten with the maturity fund
                    ' value after the loop.
                    dblYield((i - 1) * 12 + j - 1) = -1 * Cum(i - 1, j).ModalPremium

                Next

                ' Running total of annual premiums paid to date.
                If i = 1 Then
                    ebioutputCum(i - 1).SumFinalFVScene1 = ebioutputCum(i - 1).AnnualPremium
                Else
                    ebioutputCum(i - 1).SumFinalFVScene1 = ebioutputCum(i - 2).SumFinalFVScene1 + ebioutputCum(i - 1).AnnualPremium
                End If


                ebioutputCum(i - 1).PremiumAllocationCharge = cumObj.PremiumAllocationCharge

                ' The annual amount available for investment is set only for year 1, the only year
                ' with a premium.
                If i = 1 Then
                    ebioutputCum(i - 1).AmountAvailableForInvestment = ebioutputCum(i - 1).AnnualPremium - ebioutputCum(i - 1).PremiumAllocationCharge * (1 + ServiceTaxRate * ServiceTaxEBI)
                End If

                ebioutputCum(i - 1).Cumulitive_AnnualPremium = ModalPremiumValue
                ebioutputCum(i - 1).Servicetax1 = cumObj.TotalTaxOnFMCScene1
                ebioutputCum(i - 1).Servicetax2 = cumObj.TotalTaxOnFMCScene2
                ebioutputCum(i - 1).PolicyAdminCharge = cumObj.PolicyAdminCharge
                ebioutputCum(i - 1).OtherChargeScene1 = 0
                ebioutputCum(i - 1).OtherChargeScene2 = 0
                ebioutputCum(i - 1).FundManagementChargeScene1 = cumObj.FundManagementChargeScene1
                ebioutputCum(i - 1).FundManagementChargeScene2 = cumObj.FundManagementChargeScene2
                ebioutputCum(i - 1).GuranteedChargeScene1 = cumObj.GuranteedChargeScene1
                ebioutputCum(i - 1).GuranteedChargeScene2 = cumObj.GuranteedChargeScene2

                ebioutputCum(i - 1).LoyaltyAdditionScene1 = cumObj.LoyaltyAdditionScene1
                ebioutputCum(i - 1).LoyaltyAdditionScene2 = cumObj.LoyaltyAdditionScene2
                ebioutputCum(i - 1).FundManagementChargeScene1 = ebioutputCum(i - 1).FundManagementChargeScene1
                ebioutputCum(i - 1).FundManagementChargeScene2 = ebioutputCum(i - 1).FundManagementChargeScene2

                ebioutputCum(i - 1).GuranteedChargeScene1 = ebioutputCum(i - 1).GuranteedChargeScene1
                ebioutputCum(i - 1).GuranteedChargeScene2 = ebioutputCum(i - 1).GuranteedChargeScene2

                ebioutputCum(i - 1).LoyaltyAdditionScene1 = ebioutputCum(i - 1).LoyaltyAdditionScene1
                ebioutputCum(i - 1).LoyaltyAdditionScene2 = ebioutputCum(i - 1).LoyaltyAdditionScene2

                ebioutputCum(i - 1).Final_FV1 = Cum(i - 1, 12).Final_FV1
                ebioutputCum(i - 1).Final_FV2 = Cum(i - 1, 12).Final_FV2

                ebioutputCum(i - 1).Final_FV1 = ebioutputCum(i - 1).Final_FV1
                ebioutputCum(i - 1).Final_FV2 = ebioutputCum(i - 1).Final_FV2

                ' Rebuilds a pre-charge figure for the year by adding back the annual guaranteed
                ' and fund-management charges grossed up by tax, and removing the year's loyalty
                ' amount.
                ebioutputCum(i - 1).FundBeforeFMCScene1 = ebioutputCum(i - 1).Final_FV1 + (ebioutputCum(i - 1).GuranteedChargeScene1 + ebioutputCum(i - 1).FundManagementChargeScene1) * (1 + ServiceTaxRate * ServiceTaxEBI) - ebioutputCum(i - 1).LoyaltyAdditionScene1
                ebioutputCum(i - 1).FundBeforeFMCScene2 = ebioutputCum(i - 1).Final_FV2 + (ebioutputCum(i - 1).GuranteedChargeScene2 + ebioutputCum(i - 1).FundManagementChargeScene2) * (1 + ServiceTaxRate * ServiceTaxEBI) - ebioutputCum(i - 1).LoyaltyAdditionScene2

                ' Only the final year gets a maturity amount: the larger of the fund and
                ' round(1.01 × premium). For example, a premium of 100000 gives a floor of 101000.
                ' All earlier years hold 0.
                If i = EbiInput.Term Then
                    Dim objRiskTerm As New EBIParameters
                    RequiredPremium = 1.01
                    TotalFMC = System.Math.Round(RequiredPremium * ModalPremiumValue)
                    ebioutputCum(i - 1).TotalFMCScene1 = Math.Max(TotalFMC, ebioutputCum(i - 1).Final_FV1)
                    ebioutputCum(i - 1).TotalFMCScene2 = Math.Max(TotalFMC, ebioutputCum(i - 1).Final_FV2)

                Else
                    ebioutputCum(i - 1).TotalFMCScene1 = 0
                    ebioutputCum(i - 1).TotalFMCScene2 = 0
                End If
                ebioutputCum(i - 1).TotalFMCScene1 = System.Math.Round(ebioutputCum(i - 1).TotalFMCScene1)
                ebioutputCum(i - 1).TotalFMCScene2 = System.Math.Round(ebioutputCum(i - 1).TotalFMCScene2)

                Dim objRiskG As New EBIParameters
                ' From year 5 onward both scenario values are fixed at 60% of the single premium;
                ' for example, 100000 gives 60000. Before year 5 they are 0.
                Dim SurrenderFactor As Double = 0.6

                If i < 5 Then
                    ebioutputCum(i - 1).GCScene1 = 0
                    ebioutputCum(i - 1).GCScene2 = 0
                Else
                    ebioutputCum(i - 1).GCScene1 = SurrenderFactor * ModalPremiumValue
                    ebioutputCum(i - 1).GCScene2 = SurrenderFactor * ModalPremiumValue
                End If

                If i < 5 Then
                    ebioutputCum(i - 1).SurrenderValueScene1 = 0
                    ebioutputCum(i - 1).SurrenderValueScene2 = 0
                Else
                    ebioutputCum(i - 1).SurrenderValueScene1 = System.Math.Round(0.6 * ModalPremiumValue)
                    ebioutputCum(i - 1).SurrenderValueScene2 = System.Math.Round(0.6 * ModalPremiumValue)
                End If

                ebioutputCum(i - 1).DeathBenefitScene1 = Cum(i - 1, 12).DeathBenefitScene1
                ebioutputCum(i - 1).DeathBenefitScene2 = Cum(i - 1, 12).DeathBenefitScene2

                ' From year 5 onward this equals the year-end fund, floored at 0.
                If i < 5 Then
                    ebioutputCum(i - 1).GuaranteedDeathBenefitScene1 = 0
                    ebioutputCum(i - 1).GuaranteedDeathBenefitScene2 = 0
                Else
                    ebioutputCum(i - 1).GuaranteedDeathBenefitScene1 = Math.Max(ebioutputCum(i - 1).Final_FV1, 0)
                    ebioutputCum(i - 1).GuaranteedDeathBenefitScene2 = Math.Max(ebioutputCum(i - 1).Final_FV2, 0)
                End If

                ' Recomputes the yearly death benefit from the year-end fund and the 101% floor,
                ' replacing the month-12 copy taken just above.
                ebioutputCum(i - 1).DeathBenefitScene1 = Math.Max(ebioutputCum(i - 1).Final_FV1, AccidentDeathContribution)
                ebioutputCum(i - 1).DeathBenefitScene2 = Math.Max(ebioutputCum(i - 1).Final_FV2, AccidentDeathContribution)

                Dim AA As Double

                ' Commission is paid in year 1 only. It is 0 for the "Proprietary" sales channel
                ' or for category index 0, and otherwise 2% of the premium; for example, 100000
                ' gives 2000.
                If i = 1 Then
                    'Calculatin AgentCommision
                    If EbiInput.SalesChannel = "Proprietary" Then
                        ebioutputCum(i - 1).AgentCommisiondScene1 = 0
                    ElseIf cmbCategory.SelectedIndex = 0 Then
                        ebioutputCum(i - 1).AgentCommisiondScene1 = 0
                    Else
                        ebioutputCum(i - 1).AgentCommisiondScene1 = ModalPremiumValue * 0.02
                    End If
                Else
                    ebioutputCum(i - 1).AgentCommisiondScene1 = 0
                End If
            Next
            Dim objrisk11 As New EBIParameters
            ' Calculate Annuity and Lumpsum benefit
            Dim Sql As String = ""
            Dim intTerm1 As Integer = 0
            Dim AnnuityOption As Integer = 0
            Dim intTerm2 As Integer

            ' Vesting age used as the rate-table column: the age at the end of the term, but never
            ' below 45.
            intTerm1 = Math.Max(45, EbiInput.Term + EbiInput.Age)

            ' Spouse's age at the end of the term. Convert.ToInt64 throws if either text box does
            ' not hold a number.
            intTerm2 = Convert.ToInt64(txtPODSpouseAge.Text) + Convert.ToInt64(cmbPolicyTerm.Text)

            Dim YearsForPensionPayment As Integer = 0

            ' Age gap at vesting between the life assured and the spouse, taken as own age minus
            ' spouse's age for a male and the reverse otherwise. For example, a male aged 40 with
            ' a spouse aged 33 and a 20-year term gives 60 - 53 = 7.
            If UCase(Gender) = "MALE" Then
                YearsForPensionPayment = Age + Convert.ToInt64(cmbPolicyTerm.Text) - intTerm2
            Else
                YearsForPensionPayment = -1 * Age - Convert.ToInt64(cmbPolicyTerm.Text) + intTerm2
            End If

            Dim x As Long = 0

            ' Buckets the gap into 0, 5, 10 or 15. For example, a gap of 7 falls in the 10 bucket;
            ' a gap of 0 or less gives 0.
            If YearsForPensionPayment <= 0 Then
                x = 0
            Else
                If YearsForPensionPayment <= 5 Then
                    x = 5
                ElseIf YearsForPensionPayment <= 10 Then
                    x = 10
                Else
                    x = 15
                End If
            End If

            ' Maps the annuity option text to a rate-table row. Any text not listed explicitly
            ' falls to the final Else branch.
            If cmbAnnuityOption.Text = "Life Annuity without Return of Purchase Price" Then
                AnnuityOption = 2
            ElseIf cmbAnnuityOption.Text = "Life Annuity with Return of Purchase Price" Then
                AnnuityOption = 1
            ElseIf cmbAnnuityOption.Text = "Life Annuity Guaranteed for 5 years" Then
                AnnuityOption = 11
            ElseIf cmbAnnuityOption.Text = "Life Annuity Guaranteed for 10 years" Then
                AnnuityOption = 12
            ElseIf cmbAnnuityOption.Text = "Life Annuity Guaranteed for 15 years" Then
                AnnuityOption = 13
            ElseIf cmbAnnuityOption.Text = "Joint Life, Last Survivor without Return of Purchase Price" Then
                If x <= 0 Then
                    AnnuityOption = 4   'Life Annuity
                Else
                    ' Joint-life row chosen by the age-gap bucket: x = 5, 10 or 15 gives rows 6, 8
                    ' or 10. The Else branch below gives rows 5, 7 or 9 for the same buckets, and
                    ' row 3 when there is no gap.
                    AnnuityOption = (4 + x / 5 * 2)
                End If

            Else
                If x <= 0 Then
                    AnnuityOption = 3    'Joint Life, Last Survivor
                Else
                    AnnuityOption = (4 + x / 5 * 2 - 1)
                End If
            End If

            ' Two rates are fetched for the same row and vesting age, one from the "SR_Tied_8"
            ' table and one from "SR_Tied_4". Each is then used as a per-1000 figure.
            Dim iAnnuityRate As Double = objrisk11.getValueLookUp("SR_Tied_8", AnnuityOption, intTerm1)
            Dim iAnnuityRate4 As Double = objrisk11.getValueLookUp("SR_Tied_4", AnnuityOption, intTerm1)

            Dim iAnnuityAt60 As Double = 100 * iAnnuityRate / 1000
            ' Band limits scale with the rate. In units of the rate per 1000, the limits are
            ' 24000, 48000 and 120000, each trimmed slightly (×0.996, ×0.994, ×0.993).
            Dim iMinimumAnnuityCorpus3 As Double = 24000 * iAnnuityRate * 0.996 / 1000
            Dim iMinimumAnnuityCorpus3to5 As Double = 48000 * iAnnuityRate * 0.994 / 1000
            Dim iMinimumAnnuityCorpus5 As Double = 120000 * iAnnuityRate * 0.993 / 1000

            Dim iAnnuityAt60_4 As Double = 100 * iAnnuityRate4 / 1000
            Dim iMinimumAnnuityCorpus3_4 As Double = 24000 * iAnnuityRate4 * 0.996 / 1000
            Dim iMinimumAnnuityCorpus3to5_4 As Double = 48000 * iAnnuityRate4 * 0.994 / 1000
            Dim iMinimumAnnuityCorpus5_4 As Double = 120000 * iAnnuityRate4 * 0.993 / 1000

            Dim CRMfactor As Double = 0
            Dim CRMfactor4 As Double = 0

            ' After the loop, i is Term + 1, so i - 2 is the final year's row. Each maturity
            ' amount is divided by the per-1000 rate. For example, a maturity of 120000 at a rate
            ' of 1000 gives 120000.
            ebioutputCum(i - 2).Growth8Annuity8 = ebioutputCum(i - 2).TotalFMCScene1 / iAnnuityRate * 1000
            ebioutputCum(i - 2).Growth8Annuity4 = ebioutputCum(i - 2).TotalFMCScene1 / iAnnuityRate4 * 1000
            ebioutputCum(i - 2).Growth4Annuity8 = ebioutputCum(i - 2).TotalFMCScene2 / iAnnuityRate * 1000
            ebioutputCum(i - 2).Growth4Annuity4 = ebioutputCum(i - 2).TotalFMCScene2 / iAnnuityRate4 * 1000

            ' The corpus is placed in a band with factor 0, 0.004, 0.006 or 0.007. The result is
            ' then divided by 1 minus the factor and rounded; for example, factor 0.007 raises the
            ' amount by about 0.7%. The same banding is repeated for each scenario-and-table pair.
            If ebioutputCum(i - 2).TotalFMCScene1 < iMinimumAnnuityCorpus3 Then
                CRMfactor = 0
            ElseIf ebioutputCum(i - 2).TotalFMCScene1 < iMinimumAnnuityCorpus3to5 Then
                CRMfactor = 0.004
            ElseIf ebioutputCum(i - 2).TotalFMCScene1 < iMinimumAnnuityCorpus5 Then
                CRMfactor = 0.006
            Else
                CRMfactor = 0.007
            End If

            ebioutputCum(i - 2).Growth8Annuity8 = Math.Round(ebioutputCum(i - 2).Growth8Annuity8 / (1 - CRMfactor))

            ' Still tests scenario 1's maturity, but against the limits built from the second
            ' table's rate.
            If ebioutputCum(i - 2).TotalFMCScene1 < iMinimumAnnuityCorpus3_4 Then
                CRMfactor = 0
            ElseIf ebioutputCum(i - 2).TotalFMCScene1 < iMinimumAnnuityCorpus3to5_4 Then
                CRMfactor = 0.004
            ElseIf ebioutputCum(i - 2).TotalFMCScene1 < iMinimumAnnuityCorpus5_4 Then
                CRMfactor = 0.006
            Else
                CRMfactor = 0.007
            End If

            ebioutputCum(i - 2).Growth8Annuity4 = Math.Round(ebioutputCum(i - 2).Growth8Annuity4 / (1 - CRMfactor))

            ' Scenario 2's maturity is banded against the limits from the first table's rate, then
            ' the second table's rate below.
            If ebioutputCum(i - 2).TotalFMCScene2 < iMinimumAnnuityCorpus3 Then
                CRMfactor = 0
            ElseIf ebioutputCum(i - 2).TotalFMCScene2 < iMinimumAnnuityCorpus3to5 Then
                CRMfactor = 0.004
            ElseIf ebioutputCum(i - 2).TotalFMCScene2 < iMinimumAnnuityCorpus5 Then
                CRMfactor = 0.006
            Else
                CRMfactor = 0.007
            End If

            ebioutputCum(i - 2).Growth4Annuity8 = Math.Round(ebioutputCum(i - 2).Growth4Annuity8 / (1 - CRMfactor))

            If ebioutputCum(i - 2).TotalFMCScene2 < iMinimumAnnuityCorpus3_4 Then
                CRMfactor = 0
            ElseIf ebioutputCum(i - 2).TotalFMCScene2 < iMinimumAnnuityCorpus3to5_4 Then
                CRMfactor = 0.004
            ElseIf ebioutputCum(i - 2).TotalFMCScene2 < iMinimumAnnuityCorpus5_4 Then
                CRMfactor = 0.006
            Else
                CRMfactor = 0.007
            End If

            ebioutputCum(i - 2).Growth4Annuity4 = Math.Round(ebioutputCum(i - 2).Growth4Annuity4 / (1 - CRMfactor))

            ' After the inner loop, j is 13, so j - 1 is month 12 of the final year.
            ebioutputCum(i - 2).FundValueForYieldScene1 = Cum(i - 2, j - 1).Final_FVYield1
            ebioutputCum(i - 2).FundValueForYieldScene2 = Cum(i - 2, j - 1).Final_FVYield2

            ' When a yield is requested, the last cash-flow slot becomes the maturity fund value.
            ' IRR returns a monthly rate, which is annualised as ((1 + r)^12 - 1) × 100. For
            ' example, a monthly 0.5% gives about 6.17%. The slot is then overwritten for scenario
            ' 2. If no yield is requested, both yields stay 0.
            If EbiInput.RequiredYield Then

                '1.Yield for Scenario1 start
                dblYield((i - 2) * 12 + j - 1) = ebioutputCum(i - 2).FundValueForYieldScene1
                ebioutputCum(i - 2).YieldScene1 = (((1 + IRR(dblYield, 0)) ^ 12) - 1) * 100
                YieldSce1 = ebioutputCum(i - 2).YieldScene1
                dblYield((i - 2) * 12 + j - 1) = ebioutputCum(i - 2).FundValueForYieldScene2
                ebioutputCum(i - 2).YieldScene2 = (((1 + IRR(dblYield, 0)) ^ 12) - 1) * 100
                YieldSce2 = ebioutputCum(i - 2).YieldScene2
                ' end
            End If

            ' Round is applied to every yearly row before any row is written, so the inserted
            ' figures are whatever Round leaves.
            For Each p As EBIOutputParameters In ebioutputCum
                p.Round()
            Next

            ' Writes two rows per year, scenario 1 tagged 8 and 0, and scenario 2 tagged 4 and 1.
            ' There is no column list, so values bind by position and must match SRSP's column
            ' order. Text fields have their single quotes doubled. Numbers are embedded through
            ' default string conversion.
            For i = 1 To EbiInput.Term
                strSQL(0) = ""
                strSQL(0) = "Insert into SRSP "
                strSQL(0) = strSQL(0) & " values('" & ebioutputCum(i - 1).Year & "','" & EbiInput.Age + i - 1 & "','" & ebioutputCum(i - 1).AnnualPremium & "','" & ebioutputCum(i - 1).Cumulitive_AnnualPremium & "','" & ebioutputCum(i - 1).PremiumAllocationCharge & "','"
                strSQL(0) = strSQL(0) & ebioutputCum(i - 1).PolicyAdminCharge & "','" & ebioutputCum(i - 1).AmountAvailableForInvestment & "','"
                strSQL(0) = strSQL(0) & ebioutputCum(i - 1).Servicetax1 & "','" & ebioutputCum(i - 1).OtherChargeScene1 & "','" & System.Math.Round(ebioutputCum(i - 1).FundBeforeFMCScene1) & "','"
                strSQL(0) = strSQL(0) & ebioutputCum(i - 1).FundManagementChargeScene1 & "','" & ebioutputCum(i - 1).GuranteedChargeScene1 & "','" & ebioutputCum(i - 1).LoyaltyAdditionScene1 & "','" & ebioutputCum(i - 1).Final_FV1 & "','" & ebioutputCum(i - 1).GCScene1 & "','" & ebioutputCum(i - 1).SurrenderValueScene1 & "','"
                strSQL(0) = strSQL(0) & ebioutputCum(i - 1).GuaranteedDeathBenefitScene1 & "','" & System.Math.Round(ebioutputCum(i - 1).DeathBenefitScene1) & "','" & System.Math.Round(ebioutputCum(i - 1).TotalFMCScene1) & "','" & Replace(EbiInput.FirstName, "'", "''") & "','" & EbiInput.Term & "','" & EbiInput.PremiumPaymentTerm & "','" & EbiInput.ModalPremium & "','"
                strSQL(0) = strSQL(0) & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "','" & 8 & "','" & YieldSce1 & "','"
                strSQL(0) = strSQL(0) & 0 & "','" & ebioutputCum(i - 1).AgentCommisiondScene1 & "','" & Replace(EbiInput.SalesChannel, "'", "''") & "','" & "Single Premium" & "','"
                strSQL(0) = strSQL(0) & Replace(EbiInput.Gender, "'", "''") & "','"
                ' Ends with the required-premium percentage (101), the rounded 101% floor, the two
                ' scenario-1 annuity amounts (table 8 first, then table 4) and the option text.
                strSQL(0) = strSQL(0) & Replace(cmbCategory.Text, "'", "''") & "'," & Integer.Parse(RequiredPremium * 100) & "," & Integer.Parse(TotalFMC) & "," & ebioutputCum(i - 1).Growth8Annuity8 & "," & ebioutputCum(i - 1).Growth8Annuity4 & ",'" & Replace(cmbAnnuityOption.Text, "'", "''") & "')"

                ' Only element 0 of strSQL is filled before each ExecuteNonSql call.
                objDB.ExecuteNonSql(strSQL)


                strSQL(0) = ""
                strSQL(0) = "Insert into SRSP "
                strSQL(0) = strSQL(0) & " values('" & ebioutputCum(i - 1).Year & "','" & EbiInput.Age + i - 1 & "','" & ebioutputCum(i - 1).AnnualPremium & "','" & ebioutputCum(i - 1).Cumulitive_AnnualPremium & "','" & ebioutputCum(i - 1).PremiumAllocationCharge & "','"
                strSQL(0) = strSQL(0) & ebioutputCum(i - 1).PolicyAdminCharge & "','" & ebioutputCum(i - 1).AmountAvailableForInvestment & "','"
                strSQL(0) = strSQL(0) & ebioutputCum(i - 1).Servicetax2 & "','" & ebioutputCum(i - 1).OtherChargeScene2 & "','" & System.Math.Round(ebioutputCum(i - 1).FundBeforeFMCScene2) & "','"
                strSQL(0) = strSQL(0) & ebioutputCum(i - 1).FundManagementChargeScene2 & "','" & ebioutputCum(i - 1).GuranteedChargeScene2 & "','" & ebioutputCum(i - 1).LoyaltyAdditionScene2 & "','" & ebioutputCum(i - 1).Final_FV2 & "','" & ebioutputCum(i - 1).GCScene2 & "','" & ebioutputCum(i - 1).SurrenderValueScene2 & "','"
                strSQL(0) = strSQL(0) & ebioutputCum(i - 1).GuaranteedDeathBenefitScene2 & "','" & System.Math.Round(ebioutputCum(i - 1).DeathBenefitScene2) & "','" & System.Math.Round(ebioutputCum(i - 1).TotalFMCScene2) & "','" & Replace(EbiInput.FirstName, "'", "''") & "','" & EbiInput.Term & "','" & EbiInput.PremiumPaymentTerm & "','" & EbiInput.ModalPremium & "','"
                strSQL(0) = strSQL(0) & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "','" & 4 & "','" & YieldSce2 & "','"
                strSQL(0) = strSQL(0) & 1 & "','" & ebioutputCum(i - 1).AgentCommisiondScene1 & "','" & Replace(EbiInput.SalesChannel, "'", "''") & "','" & "Single Premium" & "','"
                strSQL(0) = strSQL(0) & Replace(EbiInput.Gender, "'", "''") & "','"
                ' The scenario-2 row lists the table-4 annuity amount before the table-8 amount,
                ' the reverse of the scenario-1 row.
                strSQL(0) = strSQL(0) & Replace(cmbCategory.Text, "'", "''") & "'," & Integer.Parse(RequiredPremium * 100) & "," & Integer.Parse(TotalFMC) & "," & ebioutputCum(i - 1).Growth4Annuity4 & "," & ebioutputCum(i - 1).Growth4Annuity8 & ",'" & Replace(cmbAnnuityOption.Text, "'", "''") & "')"
                objDB.ExecuteNonSql(strSQL)
            Next

        Catch ex As Exception
            ' Any exception from the calculation, the lookups or the inserts is passed on to the
            ' caller. Rows already inserted stay inserted.
            Throw ex
        End Try

    End Sub
#End Region
End Class
