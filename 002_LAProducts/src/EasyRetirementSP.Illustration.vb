' Projects a unit-linked policy month by month over EbiInput.Term years, derives annuity figures
' at maturity, and writes two illustration rows per year into the ERSP table. GenerateEBI has
' three stages. An outer yearly loop over i sets the charge bands and premium splits. A 12-month
' inner loop grows two unit funds (EBISegments index 1 and 2) under three rate paths named Scene1,
' Scene2 and Yield1. Yearly roll-ups are then stored in EBIYearlyParams. Each month opens at the
' previous month's closing NAV, units and fund value, so months must be computed strictly in
' order. After the loop the last year's record receives the annuity conversions and, when
' requested, a yield from the IRR of the monthly cash flows, before all records are rounded and
' inserted.
Option Strict Off
Option Explicit On

Partial Public Class EasyRetirementSP
    Inherits Product


    ''' <summary>
    ''' Reads EbiInput plus class members such as Gender, Age, serviceTaxRate and several form
    ''' controls, and returns nothing; its output is the rows inserted through objDB.
    ''' </summary>
    Private Sub GenerateEBI()
        ' One record per policy year at index year minus one; the loop fills every slot, and the
        ' annuity and yield steps after the loop write only the last slot.
        Dim EBIYearlyParams(EbiInput.Term - 1) As EBIOutputParameters
        Dim omc_hist, imc_hist As Double
        ' First index 0 holds policy-level totals for the month (premium, charges, total fund
        ' value, loyalty addition), index 1 the fund fed by temp1 and BalancedFund shares, index 2
        ' the fund fed by temp2 and SecuredFund shares; months use indices 1 to 12.
        Dim EBISegments(3, EbiInput.Term - 1, 12) As EBIOutputParameters
        Dim pol_anniv_hist(EbiInput.Term - 1, 5) As Double
        Dim YieldIrrArray() As Double
        Dim irrYield As Double
        ' Holds one cash flow per month at index (year-1)*12 + month-1, so 0 to Term*12-1, plus
        ' slot Term*12 for the final fund value before IRR is taken. Example: Term 10 gives 121
        ' elements, premiums in 0..119 and the fund value at 120.
        ReDim YieldIrrArray(EbiInput.Term * 12)
        Dim totalCommvalueScene1 As Double = 0
        Dim SereviceTaxFactor As Double
        ' Two switches remove tax: NoServiceTax zeroes this factor and ServiceTaxNotApplicable
        ' zeroes ServiceTaxFlag below, and taxed amounts multiply by both. Example: serviceTaxRate
        ' 18 gives a factor of 0.18, so a charge of 100 costs 118 while the flag is 1.
        SereviceTaxFactor = IIf(NoServiceTax = True, 0, serviceTaxRate) / 100
        ' Monthly NAV growth factors: the Scene1 and Yield1 paths compound by GrowthScene1 and
        ' Scene2 by GrowthScene2 in every month of the term.
        Dim GrowthScene1 As Double = 0.00643403011000343
        Dim GrowthScene2 As Double = 0.0032737397821989145
        Dim ModalPremium As Double = 0
        Dim integerPortionOfPremium As Double
        Dim cmc_hist As Double
        Dim lemc_hist As Double
        Dim rShareholder As Double
        Dim i As Integer
        Dim j As Integer
        Dim EbiHysYearly As EBIOutputParameters
        Dim ServiceTaxFlag As Short
        Dim KEY As String = ""
        Dim yieldRate As Double
        Dim yieldRateInc As Double
        yieldRate = 0.002
        yieldRateInc = yieldRate / 12
        Dim yieldRate1 As Double
        Dim yieldRateInc1 As Double
        yieldRate1 = 0.001
        yieldRateInc1 = yieldRate1 / 12

        ' Each month's guarantee charge is the grown NAV times costOfGuaranteeSP8 for fund 1 or
        ' costOfGuaranteeSP4 for fund 2; the management charges apply the same way,
        ' fundManagementChargeEbi to fund 1 and fundManagementChargeSP4 to fund 2.
        Dim guaranteeRateSP4 As Double = 0.001207627565354974
        Dim guaranteeRateSP8 As Double = 0.001290860215505285
        Dim costOfGuaranteeSP8 As Double = guaranteeRateSP8 * 0.002 / 0.0155
        Dim costOfGuaranteeSP4 As Double
        Dim fundManagementChargeEbi As Double = 0.0011242976070529901
        Dim fundManagementChargeSP4 As Double = 0.0011243429056753207

        Dim lumpsumFees As Double
        Dim overallFees As Double
        Dim lumpsumDeathBenefit As Double
        Dim factorFirst5 As Double
        Dim iMedium As Double
        Dim iCommScene1 As Double
        Dim Medium_YieldSP8 As Double
        Dim Medium_YieldSP4 As Double
        Dim TermConvert As Integer
        Dim NoServiceTaxDB8 As Double
        Dim age8 As Integer
        Dim NoServiceTaxDB81 As Double
        Dim NoServiceTaxDB41 As Double
        Dim NoServiceTaxDB82 As Double
        Dim NoServiceTaxDB42 As Double
        Dim NoServiceTaxDB83 As Double
        Dim NoServiceTaxDB43 As Double
        Dim lyfepayoutAnnuity4 As Double
        Dim lyfepayoutAnnuity8 As Double

        Try

            If ServiceTaxNotApplicable Then
                ServiceTaxFlag = 0
            Else
                ServiceTaxFlag = 1
            End If

            ' Converts the instalment into a yearly premium: frequency 0 keeps it, 1 doubles it, 2
            ' multiplies by 12, so 5000 monthly becomes 60000. Any other frequency leaves
            ' ModalPremium at 0, which then feeds zero into the charge bands, commission and
            ' guaranteed death benefit.
            If EbiInput.PremiumPaymentFrequency = 0 Then
                ModalPremium = EbiInput.ModalPremium
            ElseIf EbiInput.PremiumPaymentFrequency = 1 Then
                ModalPremium = EbiInput.ModalPremium * 2
            ElseIf EbiInput.PremiumPaymentFrequency = 2 Then
                ModalPremium = EbiInput.ModalPremium * 12
            End If


            Dim temp1 As Double
            ' temp1 and temp2 multiply premium amounts directly, while the top-up shares further
            ' down are divided by 100, so these are expected as fractions, e.g. 0.6 for 60
            ' percent.
            temp1 = EbiInput.BalancerPCT 'portion of the Modal Premm for payment into Balanced Fund
            Dim temp2 As Double
            temp2 = EbiInput.ProtectorPCT 'portion of the Modal Premm for payment into Secured Fund

            ' Years run 1 to Term and each year reads the previous year's month-12 segments. After
            ' the loop VB leaves i at Term + 1, which the annuity and yield code relies on.
            For i = 1 To EbiInput.Term
                EBIYearlyParams(i - 1) = New EBIOutputParameters
                ' EbiHysYearly is a fresh accumulator for each year; month values are summed into
                ' it and copied into the year record after the month loop.
                EbiHysYearly = New EBIOutputParameters
                overallFees = 0
                lumpsumFees = 0
                If i = 10 Then
                    rShareholder = 0.02
                Else
                    rShareholder = 0.005
                End If


                EBIYearlyParams(i - 1).Year = i
                ' Age for the year is entry age plus elapsed years, e.g. entry age 35 shows 37 in
                ' year 3.
                EBIYearlyParams(i - 1).Age = i + EbiInput.Age - 1

                EBIYearlyParams(i - 1).TopUp = TheTopUpAmount(i)

                EBIYearlyParams(i - 1).SecuredFund = TheTopUpSecuredFund(i)

                EBIYearlyParams(i - 1).BalancedFund = TheTopUpBalancedFund(i)

                ' SAOption is a 2 percent charge on the year's top-up, e.g. 200 on a top-up of
                ' 10000; it is taken with tax from the top-up in month 1 and added to the year's
                ' allocation charge.
                EBIYearlyParams(i - 1).SAOption = EBIYearlyParams(i - 1).TopUp * 0.02
                Dim BalanceFund_BOY As Double
                Dim SecureFund_BOY As Double
                ' Top-up split percentages arrive as whole numbers and become fractions here, e.g.
                ' 40 becomes 0.4.
                BalanceFund_BOY = EBIYearlyParams(i - 1).BalancedFund / 100
                SecureFund_BOY = EBIYearlyParams(i - 1).SecuredFund / 100

                ' Outside the premium term AnnualPremium keeps its constructed value, and only the
                ' top-up is added to it after the month loop.
                If i <= EbiInput.PremiumPaymentTerm Then
                    EBIYearlyParams(i - 1).AnnualPremium = ModalPremium
                End If


                Dim PPAC As Double ' premium allocation fee
                Dim AdminChargePerc As Double
                Dim AdminCharge As Double
                Dim servstaxperc As Double
                PPAC = 0
                AdminChargePerc = 0

                ' Bands are picked by annualized premium. Every band sets PPAC to zero, so the
                ' allocation charge comes out zero and only AdminChargePerc differs between bands.
                ' Example: 300000 falls in the second band with 0.0048.
                If ModalPremium < 200000 Then

                    PPAC = 0
                    AdminChargePerc = 0.0168
                ElseIf ModalPremium >= 200000 And ModalPremium < 500000 Then

                    PPAC = 0
                    AdminChargePerc = 0.0048
                ElseIf ModalPremium >= 500000 And ModalPremium < 1000000 Then

                    PPAC = 0
                    AdminChargePerc = 0.0012
                ElseIf ModalPremium >= 1000000 Then
                    PPAC = 0
                    AdminChargePerc = 0
                End If

                ' servstaxperc carries the allocation rate into the monthly charge only inside the
                ' premium term.
                If i <= EbiInput.PremiumPaymentTerm Then
                    servstaxperc = PPAC
                Else
                    servstaxperc = 0
                End If

                ' The admin rate applies only when PremiumPaymentTerm is 1 and only in years 1 to
                ' 5; every other case gets zero.
                If i <= 10 Then
                    AdminCharge = IIf(EbiInput.PremiumPaymentTerm = 1, IIf(i > 5, 0, AdminChargePerc), 0)
                Else
                    AdminCharge = 0
                End If

                ' Running total of top-ups paid through year i, added to premiums paid in the
                ' guaranteed death benefit.
                totalCommvalueScene1 = totalCommvalueScene1 + EBIYearlyParams(i - 1).TopUp


                ' Month loop; each month needs the previous month's FinalNAV, FinalUnits, Final_FV
                ' and distribution, so the order 1 to 12 must be kept.
                For j = 1 To 12
                    If j <= EbiInput.Term Then
                        ' This is zero only when the month number exceeds the term in years, which
                        ' can happen only for terms under 12.
                        costOfGuaranteeSP4 = guaranteeRateSP4 * 0.001 / 0.014499999999999999
                    Else
                        costOfGuaranteeSP4 = 0
                    End If

                    ' All three segments get fresh objects each month, so the only carry-over is
                    ' through the explicit reads of the previous month's slots.
                    EBISegments(0, i - 1, j) = New EBIOutputParameters
                    EBISegments(1, i - 1, j) = New EBIOutputParameters
                    EBISegments(2, i - 1, j) = New EBIOutputParameters
                    'deduct from modal premiums:
                    '    1. take premiums accordning to the payment frequency
                    '    2. take premium allocation fees
                    '    3. take Servic e Tax
                    If i <= EbiInput.PremiumPaymentTerm Then
                        ' Premium falls in month 1 of each premium-term year, also in month 7 for
                        ' frequency 1, and in every month for frequency 2, so the year's monthly
                        ' amounts add up to ModalPremium. Example: 30000 half-yearly lands in
                        ' months 1 and 7, totalling 60000.
                        If j = 1 OrElse (EbiInput.PremiumPaymentFrequency = 1 AndAlso j = 7) OrElse EbiInput.PremiumPaymentFrequency = 2 Then
                            EBISegments(0, i - 1, j).ModalPremium = EbiInput.ModalPremium
                        Else
                            EBISegments(0, i - 1, j).ModalPremium = 0
                        End If
                    Else
                        EBISegments(0, i - 1, j).ModalPremium = 0
                    End If
                    If i <= EbiInput.PremiumPaymentTerm Then
                        EBISegments(0, i - 1, j).PremiumAllocationCharge = EBISegments(0, i - 1, j).ModalPremium * servstaxperc
                    Else
                        EBISegments(0, i - 1, j).PremiumAllocationCharge = 0
                    End If
                    ' The year's sum of this charge is later combined with SAOption into the
                    ' year's allocation charge.
                    EbiHysYearly.PremiumAllocationCharge += EBISegments(0, i - 1, j).PremiumAllocationCharge
                    'amount available for investment 
                    'modal premium * portion + topup * portion - pac + service tax
                    EBISegments(0, i - 1, j).AmountAvailableForInvestment = EBISegments(0, i - 1, j).ModalPremium - EBISegments(0, i - 1, j).PremiumAllocationCharge * (1 + SereviceTaxFactor * ServiceTaxFlag)
                    If j = 1 Then
                        ' The top-up is invested only in month 1, as the full amount less SAOption
                        ' and its tax. Example: top-up 10000 with factor 0.18 invests 10000 - 236
                        ' = 9764.
                        EBISegments(0, i - 1, j).TopupAllocation = EBIYearlyParams(i - 1).TopUp - EBIYearlyParams(i - 1).SAOption * (1 + SereviceTaxFactor * ServiceTaxFlag)
                    Else
                        EBISegments(0, i - 1, j).TopupAllocation = 0
                    End If
                    EBISegments(0, i - 1, j).AmountAvailableForInvestmentYeild = EBISegments(0, i - 1, j).ModalPremium - EBISegments(0, i - 1, j).PremiumAllocationCharge

                    ' Monthly admin charge is annualized premium times the yearly rate over 12,
                    ' capped at 500. Example: 150000 at 0.0168 gives 210 a month.
                    EBISegments(0, i - 1, j).PolicyAdminCharge = Math.Min(500, ModalPremium * AdminCharge / 12)
                    EbiHysYearly.PolicyAdminCharge += EBISegments(0, i - 1, j).PolicyAdminCharge

                    ' Both funds open at NAV 10 in the first month; every later month opens at the
                    ' previous month's closing NAV, reaching back to month 12 of the prior year
                    ' when j is 1.
                    If i = 1 AndAlso j = 1 Then
                        EBISegments(1, i - 1, j).OpeningNAV1 = 10
                        EBISegments(1, i - 1, j).OpeningNAV2 = 10
                        EBISegments(1, i - 1, j).OpeningNAVYield1 = 10

                        EBISegments(2, i - 1, j).OpeningNAV1 = 10
                        EBISegments(2, i - 1, j).OpeningNAV2 = 10
                        EBISegments(2, i - 1, j).OpeningNAVYield1 = 10
                    Else
                        If j = 1 Then
                            EBISegments(1, i - 1, j).OpeningNAV1 = EBISegments(1, i - 2, 12).FinalNAVScene1
                            EBISegments(1, i - 1, j).OpeningNAV2 = EBISegments(1, i - 2, 12).FinalNAVScene2
                            EBISegments(1, i - 1, j).OpeningNAVYield1 = EBISegments(1, i - 2, 12).FinalNAVYield1
                            EBISegments(2, i - 1, j).OpeningNAV1 = EBISegments(2, i - 2, 12).FinalNAVScene1
                            EBISegments(2, i - 1, j).OpeningNAV2 = EBISegments(2, i - 2, 12).FinalNAVScene2
                            EBISegments(2, i - 1, j).OpeningNAVYield1 = EBISegments(2, i - 2, 12).FinalNAVYield1
                        Else
                            EBISegments(1, i - 1, j).OpeningNAV1 = EBISegments(1, i - 1, j - 1).FinalNAVScene1
                            EBISegments(1, i - 1, j).OpeningNAV2 = EBISegments(1, i - 1, j - 1).FinalNAVScene2
                            EBISegments(1, i - 1, j).OpeningNAVYield1 = EBISegments(1, i - 1, j - 1).FinalNAVYield1
                            EBISegments(2, i - 1, j).OpeningNAV1 = EBISegments(2, i - 1, j - 1).FinalNAVScene1
                            EBISegments(2, i - 1, j).OpeningNAV2 = EBISegments(2, i - 1, j - 1).FinalNAVScene2
                            EBISegments(2, i - 1, j).OpeningNAVYield1 = EBISegments(2, i - 1, j - 1).FinalNAVYield1
                        End If
                    End If

                    ' Growth is applied to the opening NAV first, and the guarantee and management
                    ' charges below are fractions of this grown NAV, so they are amounts per unit.
                    EBISegments(1, i - 1, j).NAVAfterGrowthScene1 = EBISegments(1, i - 1, j).OpeningNAV1 * (1 + GrowthScene1)
                    EBISegments(1, i - 1, j).NAVAfterGrowthScene2 = EBISegments(1, i - 1, j).OpeningNAV2 * (1 + GrowthScene2)
                    EBISegments(1, i - 1, j).NAVAfterGrowthYield1 = EBISegments(1, i - 1, j).OpeningNAVYield1 * (1 + GrowthScene1)
                    EBISegments(2, i - 1, j).NAVAfterGrowthScene1 = EBISegments(2, i - 1, j).OpeningNAV1 * (1 + GrowthScene1)
                    EBISegments(2, i - 1, j).NAVAfterGrowthScene2 = EBISegments(2, i - 1, j).OpeningNAV2 * (1 + GrowthScene2)
                    EBISegments(2, i - 1, j).NAVAfterGrowthYield1 = EBISegments(2, i - 1, j).OpeningNAVYield1 * (1 + GrowthScene1)

                    ' The Yield1 path carries no guarantee charge, so its NAV falls only by the
                    ' management charge.
                    EBISegments(1, i - 1, j).GCScene1 = EBISegments(1, i - 1, j).NAVAfterGrowthScene1 * costOfGuaranteeSP8
                    EBISegments(1, i - 1, j).GCScene2 = EBISegments(1, i - 1, j).NAVAfterGrowthScene2 * costOfGuaranteeSP8
                    EBISegments(1, i - 1, j).GCYield1 = 0
                    EBISegments(2, i - 1, j).GCScene1 = EBISegments(2, i - 1, j).NAVAfterGrowthScene1 * costOfGuaranteeSP4
                    EBISegments(2, i - 1, j).GCScene2 = EBISegments(2, i - 1, j).NAVAfterGrowthScene2 * costOfGuaranteeSP4
                    EBISegments(2, i - 1, j).GCYield1 = 0

                    EBISegments(1, i - 1, j).FundManagementChargeScene1 = EBISegments(1, i - 1, j).NAVAfterGrowthScene1 * fundManagementChargeEbi
                    EBISegments(1, i - 1, j).FundManagementChargeScene2 = EBISegments(1, i - 1, j).NAVAfterGrowthScene2 * fundManagementChargeEbi
                    EBISegments(1, i - 1, j).FundManagementChargeYield1 = EBISegments(1, i - 1, j).NAVAfterGrowthYield1 * fundManagementChargeEbi

                    EBISegments(2, i - 1, j).FundManagementChargeScene1 = EBISegments(2, i - 1, j).NAVAfterGrowthScene1 * fundManagementChargeSP4
                    EBISegments(2, i - 1, j).FundManagementChargeScene2 = EBISegments(2, i - 1, j).NAVAfterGrowthScene2 * fundManagementChargeSP4
                    EBISegments(2, i - 1, j).FundManagementChargeYield1 = EBISegments(2, i - 1, j).NAVAfterGrowthYield1 * fundManagementChargeSP4

                    ' Tax on the per-unit management and guarantee charges, which is deducted from
                    ' the NAV with them; Yield1 is untaxed.
                    EBISegments(1, i - 1, j).TotalTaxOnFMCScene1 = (EBISegments(1, i - 1, j).FundManagementChargeScene1 + EBISegments(1, i - 1, j).GCScene1) * SereviceTaxFactor * ServiceTaxFlag
                    EBISegments(1, i - 1, j).TotalTaxOnFMCScene2 = (EBISegments(1, i - 1, j).FundManagementChargeScene2 + EBISegments(1, i - 1, j).GCScene2) * SereviceTaxFactor * ServiceTaxFlag
                    EBISegments(1, i - 1, j).TotalTaxOnFMCYield1 = 0
                    EBISegments(2, i - 1, j).TotalTaxOnFMCScene1 = (EBISegments(2, i - 1, j).FundManagementChargeScene1 + EBISegments(2, i - 1, j).GCScene1) * SereviceTaxFactor * ServiceTaxFlag
                    EBISegments(2, i - 1, j).TotalTaxOnFMCScene2 = (EBISegments(2, i - 1, j).FundManagementChargeScene2 + EBISegments(2, i - 1, j).GCScene2) * SereviceTaxFactor * ServiceTaxFlag
                    EBISegments(2, i - 1, j).TotalTaxOnFMCYield1 = 0
                    EbiHysYearly.TotalTaxOnFMCScene1 = EbiHysYearly.TotalTaxOnFMCScene1 + EBISegments(1, i - 1, j).TotalTaxOnFMCScene1
                    EbiHysYearly.TotalTaxOnFMCScene2 = EbiHysYearly.TotalTaxOnFMCScene2 + EBISegments(1, i - 1, j).TotalTaxOnFMCScene2
                    EbiHysYearly.TotalTaxOnFMCYield1 = EbiHysYearly.TotalTaxOnFMCYield1 + EBISegments(2, i - 1, j).TotalTaxOnFMCYield1

                    ' Each fund gets its share of the net premium (temp1 or temp2) plus its share
                    ' of the net top-up; both Scene paths receive the same flow, and Yield1 uses
                    ' the untaxed net premium.
                    EBISegments(1, i - 1, j).PremiumFlowScene1 = EBISegments(0, i - 1, j).AmountAvailableForInvestment * temp1 + EBISegments(0, i - 1, j).TopupAllocation * BalanceFund_BOY
                    EBISegments(1, i - 1, j).PremiumFlowScene2 = EBISegments(0, i - 1, j).AmountAvailableForInvestment * temp1 + EBISegments(0, i - 1, j).TopupAllocation * BalanceFund_BOY

                    EBISegments(1, i - 1, j).PremiumFlowYield1 = EBISegments(0, i - 1, j).AmountAvailableForInvestmentYeild * temp1 + EBISegments(0, i - 1, j).TopupAllocation * BalanceFund_BOY
                    EBISegments(2, i - 1, j).PremiumFlowScene1 = EBISegments(0, i - 1, j).AmountAvailableForInvestment * temp2 + EBISegments(0, i - 1, j).TopupAllocation * SecureFund_BOY
                    EBISegments(2, i - 1, j).PremiumFlowScene2 = EBISegments(0, i - 1, j).AmountAvailableForInvestment * temp2 + EBISegments(0, i - 1, j).TopupAllocation * SecureFund_BOY
                    EBISegments(2, i - 1, j).PremiumFlowYield1 = EBISegments(0, i - 1, j).AmountAvailableForInvestmentYeild * temp2 + EBISegments(0, i - 1, j).TopupAllocation * SecureFund_BOY

                    ' In the very first month the units are just the first premium flow bought at
                    ' NAV 10, e.g. a flow of 90000 buys 9000 units.
                    If i = 1 And j = 1 Then
                        EBISegments(1, i - 1, j).OpeningUnitsScene1 = EBISegments(1, i - 1, j).PremiumFlowScene1 / EBISegments(1, i - 1, j).OpeningNAV1
                        EBISegments(1, i - 1, j).OpeningUnitsScene2 = EBISegments(1, i - 1, j).PremiumFlowScene2 / EBISegments(1, i - 1, j).OpeningNAV2
                        EBISegments(1, i - 1, j).OpeningUnitsYield1 = EBISegments(1, i - 1, j).PremiumFlowYield1 / EBISegments(1, i - 1, j).OpeningNAVYield1
                        EBISegments(2, i - 1, j).OpeningUnitsScene1 = EBISegments(2, i - 1, j).PremiumFlowScene1 / EBISegments(2, i - 1, j).OpeningNAV1
                        EBISegments(2, i - 1, j).OpeningUnitsScene2 = EBISegments(2, i - 1, j).PremiumFlowScene2 / EBISegments(2, i - 1, j).OpeningNAV2
                        EBISegments(2, i - 1, j).OpeningUnitsYield1 = EBISegments(2, i - 1, j).PremiumFlowYield1 / EBISegments(2, i - 1, j).OpeningNAVYield1
                    Else
                        ' closing units for year t-1 + monthly premium + roll up of the distribited fonds for the year t-1
                        If j = 1 Then
                            ' The prior units here come from month 12 of the previous year, which
                            ' is where a loyalty addition is credited, so that addition is bought
                            ' into units at this month's opening NAV in temp1 and temp2
                            ' proportions.
                            EBISegments(1, i - 1, j).OpeningUnitsScene1 = EBISegments(1, i - 2, 12).FinalUnits1 + (EBISegments(1, i - 1, j).PremiumFlowScene1 + EBISegments(0, i - 2, 12).DistributionFundsScene1 * temp1) / EBISegments(1, i - 1, j).OpeningNAV1
                            EBISegments(1, i - 1, j).OpeningUnitsScene2 = EBISegments(1, i - 2, 12).FinalUnits2 + (EBISegments(1, i - 1, j).PremiumFlowScene2 + EBISegments(0, i - 2, 12).DistributionFundsScene2 * temp1) / EBISegments(1, i - 1, j).OpeningNAV2
                            EBISegments(1, i - 1, j).OpeningUnitsYield1 = EBISegments(1, i - 2, 12).FinalUnitsYield1 + (EBISegments(1, i - 1, j).PremiumFlowYield1 + EBISegments(0, i - 2, 12).DistributionFundsYield1 * temp1) / EBISegments(1, i - 1, j).OpeningNAVYield1
                            EBISegments(2, i - 1, j).OpeningUnitsScene1 = EBISegments(2, i - 2, 12).FinalUnits1 + (EBISegments(2, i - 1, j).PremiumFlowScene1 + EBISegments(0, i - 2, 12).DistributionFundsScene1 * temp2) / EBISegments(2, i - 1, j).OpeningNAV1
                            EBISegments(2, i - 1, j).OpeningUnitsScene2 = EBISegments(2, i - 2, 12).FinalUnits2 + (EBISegments(2, i - 1, j).PremiumFlowScene2 + EBISegments(0, i - 2, 12).DistributionFundsScene2 * temp2) / EBISegments(2, i - 1, j).OpeningNAV2
                            EBISegments(2, i - 1, j).OpeningUnitsYield1 = EBISegments(2, i - 2, 12).FinalUnitsYield1 + (EBISegments(2, i - 1, j).PremiumFlowYield1 + EBISegments(0, i - 2, 12).DistributionFundsYield1 * temp2) / EBISegments(2, i - 1, j).OpeningNAVYield1

                        Else
                            ' Distributions are non-zero only in month 12, so these months add no
                            ' distribution in practice and just carry the previous month's units
                            ' plus the new premium flow.
                            EBISegments(1, i - 1, j).OpeningUnitsScene1 = EBISegments(1, i - 1, j - 1).FinalUnits1 + (EBISegments(1, i - 1, j).PremiumFlowScene1 + EBISegments(0, i - 1, j - 1).DistributionFundsScene1 * temp1) / EBISegments(1, i - 1, j).OpeningNAV1
                            EBISegments(1, i - 1, j).OpeningUnitsScene2 = EBISegments(1, i - 1, j - 1).FinalUnits2 + (EBISegments(1, i - 1, j).PremiumFlowScene2 + EBISegments(0, i - 1, j - 1).DistributionFundsScene2 * temp1) / EBISegments(1, i - 1, j).OpeningNAV2
                            EBISegments(1, i - 1, j).OpeningUnitsYield1 = EBISegments(1, i - 1, j - 1).FinalUnitsYield1 + (EBISegments(1, i - 1, j).PremiumFlowYield1 + EBISegments(0, i - 1, j - 1).DistributionFundsYield1 * temp1) / EBISegments(1, i - 1, j).OpeningNAVYield1
                            EBISegments(2, i - 1, j).OpeningUnitsScene1 = EBISegments(2, i - 1, j - 1).FinalUnits1 + (EBISegments(2, i - 1, j).PremiumFlowScene1 + EBISegments(0, i - 1, j - 1).DistributionFundsScene1 * temp2) / EBISegments(2, i - 1, j).OpeningNAV1
                            EBISegments(2, i - 1, j).OpeningUnitsScene2 = EBISegments(2, i - 1, j - 1).FinalUnits2 + (EBISegments(2, i - 1, j).PremiumFlowScene2 + EBISegments(0, i - 1, j - 1).DistributionFundsScene2 * temp2) / EBISegments(2, i - 1, j).OpeningNAV2
                            EBISegments(2, i - 1, j).OpeningUnitsYield1 = EBISegments(2, i - 1, j - 1).FinalUnitsYield1 + (EBISegments(2, i - 1, j).PremiumFlowYield1 + EBISegments(0, i - 1, j - 1).DistributionFundsYield1 * temp2) / EBISegments(2, i - 1, j).OpeningNAVYield1
                        End If
                    End If

                    ' Fund value at the opening NAV, used to split the policy admin charge between
                    ' the two funds.
                    EBISegments(1, i - 1, j).OpeningFVScene1 = EBISegments(1, i - 1, j).OpeningUnitsScene1 * EBISegments(1, i - 1, j).OpeningNAV1
                    EBISegments(1, i - 1, j).OpeningFVScene2 = EBISegments(1, i - 1, j).OpeningUnitsScene2 * EBISegments(1, i - 1, j).OpeningNAV2
                    EBISegments(1, i - 1, j).OpeningFVYield1 = EBISegments(1, i - 1, j).OpeningUnitsYield1 * EBISegments(1, i - 1, j).OpeningNAVYield1
                    EBISegments(2, i - 1, j).OpeningFVScene1 = EBISegments(2, i - 1, j).OpeningUnitsScene1 * EBISegments(2, i - 1, j).OpeningNAV1
                    EBISegments(2, i - 1, j).OpeningFVScene2 = EBISegments(2, i - 1, j).OpeningUnitsScene2 * EBISegments(2, i - 1, j).OpeningNAV2
                    EBISegments(2, i - 1, j).OpeningFVYield1 = EBISegments(2, i - 1, j).OpeningUnitsYield1 * EBISegments(2, i - 1, j).OpeningNAVYield1

                    ' Month-begin total is this month's net premium plus last month's total
                    ' closing value including any loyalty addition, without the top-up; it is the
                    ' denominator of the admin-charge split, so a zero total gives NaN from the
                    ' Double division.
                    If i = 1 And j = 1 Then
                        EBISegments(0, i - 1, j).BmTotalFVatMonthBeginScene1 = EBISegments(0, i - 1, j).AmountAvailableForInvestment
                        EBISegments(0, i - 1, j).BmTotalFVatMonthBeginScene2 = EBISegments(0, i - 1, j).AmountAvailableForInvestment
                        EBISegments(0, i - 1, j).BmTotalFVatMonthBeginYield1 = EBISegments(0, i - 1, j).AmountAvailableForInvestmentYeild
                    Else
                        If j = 1 Then
                            EBISegments(0, i - 1, j).BmTotalFVatMonthBeginScene1 = EBISegments(0, i - 1, j).AmountAvailableForInvestment + EBISegments(0, i - 2, 12).Final_FV1
                            EBISegments(0, i - 1, j).BmTotalFVatMonthBeginScene2 = EBISegments(0, i - 1, j).AmountAvailableForInvestment + EBISegments(0, i - 2, 12).Final_FV2
                            EBISegments(0, i - 1, j).BmTotalFVatMonthBeginYield1 = EBISegments(0, i - 1, j).AmountAvailableForInvestmentYeild + EBISegments(0, i - 2, 12).Final_FVYield1
                        Else
                            EBISegments(0, i - 1, j).BmTotalFVatMonthBeginScene1 = EBISegments(0, i - 1, j).AmountAvailableForInvestment + EBISegments(0, i - 1, j - 1).Final_FV1
                            EBISegments(0, i - 1, j).BmTotalFVatMonthBeginScene2 = EBISegments(0, i - 1, j).AmountAvailableForInvestment + EBISegments(0, i - 1, j - 1).Final_FV2
                            EBISegments(0, i - 1, j).BmTotalFVatMonthBeginYield1 = EBISegments(0, i - 1, j).AmountAvailableForInvestmentYeild + EBISegments(0, i - 1, j - 1).Final_FVYield1
                        End If
                    End If

                    ' Each fund bears the taxed admin charge in proportion to its opening value
                    ' over the month-begin total, plus its taxed guarantee charge. Example: admin
                    ' 140, no tax, fund 1 holding 60000 of 100000 bears 84. Yield1 takes only the
                    ' untaxed admin share.
                    EBISegments(1, i - 1, j).AbsoluteChargesScene1 = EBISegments(0, i - 1, j).PolicyAdminCharge * (1 + SereviceTaxFactor * ServiceTaxFlag) * EBISegments(1, i - 1, j).OpeningFVScene1 / EBISegments(0, i - 1, j).BmTotalFVatMonthBeginScene1 + EBISegments(1, i - 1, j).GCScene1 * (1 + SereviceTaxFactor * ServiceTaxFlag)
                    EBISegments(1, i - 1, j).AbsoluteChargesScene2 = EBISegments(0, i - 1, j).PolicyAdminCharge * (1 + SereviceTaxFactor * ServiceTaxFlag) * EBISegments(1, i - 1, j).OpeningFVScene2 / EBISegments(0, i - 1, j).BmTotalFVatMonthBeginScene2 + EBISegments(1, i - 1, j).GCScene2 * (1 + SereviceTaxFactor * ServiceTaxFlag)
                    EBISegments(1, i - 1, j).AbsoluteChargesYield1 = EBISegments(0, i - 1, j).PolicyAdminCharge * (EBISegments(1, i - 1, j).OpeningFVYield1 / EBISegments(0, i - 1, j).BmTotalFVatMonthBeginYield1)
                    EBISegments(2, i - 1, j).AbsoluteChargesScene1 = EBISegments(0, i - 1, j).PolicyAdminCharge * (1 + SereviceTaxFactor * ServiceTaxFlag) * EBISegments(2, i - 1, j).OpeningFVScene1 / EBISegments(0, i - 1, j).BmTotalFVatMonthBeginScene1 + EBISegments(2, i - 1, j).GCScene1 * (1 + SereviceTaxFactor * ServiceTaxFlag)
                    EBISegments(2, i - 1, j).AbsoluteChargesScene2 = EBISegments(0, i - 1, j).PolicyAdminCharge * (1 + SereviceTaxFactor * ServiceTaxFlag) * EBISegments(2, i - 1, j).OpeningFVScene2 / EBISegments(0, i - 1, j).BmTotalFVatMonthBeginScene2 + EBISegments(2, i - 1, j).GCScene2 * (1 + SereviceTaxFactor * ServiceTaxFlag)
                    EBISegments(2, i - 1, j).AbsoluteChargesYield1 = EBISegments(0, i - 1, j).PolicyAdminCharge * (EBISegments(2, i - 1, j).OpeningFVYield1 / EBISegments(0, i - 1, j).BmTotalFVatMonthBeginYield1)

                    ' Only the taxed admin share is cancelled as units for the Scene paths;
                    ' guarantee, management and their tax are removed through the NAV instead.
                    EBISegments(1, i - 1, j).UnitsDeductedScene1 = EBISegments(0, i - 1, j).PolicyAdminCharge * (1 + SereviceTaxFactor * ServiceTaxFlag) * EBISegments(1, i - 1, j).OpeningFVScene1 / EBISegments(0, i - 1, j).BmTotalFVatMonthBeginScene1 / EBISegments(1, i - 1, j).OpeningNAV1
                    EBISegments(1, i - 1, j).UnitsDeductedScene2 = EBISegments(0, i - 1, j).PolicyAdminCharge * (1 + SereviceTaxFactor * ServiceTaxFlag) * EBISegments(1, i - 1, j).OpeningFVScene2 / EBISegments(0, i - 1, j).BmTotalFVatMonthBeginScene2 / EBISegments(1, i - 1, j).OpeningNAV2
                    EBISegments(1, i - 1, j).UnitsDeductedYield1 = EBISegments(1, i - 1, j).AbsoluteChargesYield1 / EBISegments(1, i - 1, j).OpeningNAVYield1
                    EBISegments(2, i - 1, j).UnitsDeductedScene1 = EBISegments(0, i - 1, j).PolicyAdminCharge * (1 + SereviceTaxFactor * ServiceTaxFlag) * EBISegments(2, i - 1, j).OpeningFVScene1 / EBISegments(0, i - 1, j).BmTotalFVatMonthBeginScene1 / EBISegments(2, i - 1, j).OpeningNAV1
                    EBISegments(2, i - 1, j).UnitsDeductedScene2 = EBISegments(0, i - 1, j).PolicyAdminCharge * (1 + SereviceTaxFactor * ServiceTaxFlag) * EBISegments(2, i - 1, j).OpeningFVScene2 / EBISegments(0, i - 1, j).BmTotalFVatMonthBeginScene2 / EBISegments(2, i - 1, j).OpeningNAV2
                    EBISegments(2, i - 1, j).UnitsDeductedYield1 = EBISegments(2, i - 1, j).AbsoluteChargesYield1 / EBISegments(2, i - 1, j).OpeningNAVYield1

                    ' Closing units are opening units less the units cancelled for the admin
                    ' charge; they feed next month's opening units.
                    EBISegments(1, i - 1, j).FinalUnits1 = EBISegments(1, i - 1, j).OpeningUnitsScene1 - EBISegments(1, i - 1, j).UnitsDeductedScene1
                    EBISegments(1, i - 1, j).FinalUnits2 = EBISegments(1, i - 1, j).OpeningUnitsScene2 - EBISegments(1, i - 1, j).UnitsDeductedScene2
                    EBISegments(1, i - 1, j).FinalUnitsYield1 = EBISegments(1, i - 1, j).OpeningUnitsYield1 - EBISegments(1, i - 1, j).UnitsDeductedYield1
                    EBISegments(2, i - 1, j).FinalUnits1 = EBISegments(2, i - 1, j).OpeningUnitsScene1 - EBISegments(2, i - 1, j).UnitsDeductedScene1
                    EBISegments(2, i - 1, j).FinalUnits2 = EBISegments(2, i - 1, j).OpeningUnitsScene2 - EBISegments(2, i - 1, j).UnitsDeductedScene2
                    EBISegments(2, i - 1, j).FinalUnitsYield1 = EBISegments(2, i - 1, j).OpeningUnitsYield1 - EBISegments(2, i - 1, j).UnitsDeductedYield1

                    ' Closing NAV is the grown NAV less the management charge, guarantee charge
                    ' and their tax, and becomes next month's opening NAV.
                    EBISegments(1, i - 1, j).FinalNAVScene1 = EBISegments(1, i - 1, j).NAVAfterGrowthScene1 - EBISegments(1, i - 1, j).FundManagementChargeScene1 - EBISegments(1, i - 1, j).GCScene1 - EBISegments(1, i - 1, j).TotalTaxOnFMCScene1
                    EBISegments(1, i - 1, j).FinalNAVScene2 = EBISegments(1, i - 1, j).NAVAfterGrowthScene2 - EBISegments(1, i - 1, j).FundManagementChargeScene2 - EBISegments(1, i - 1, j).GCScene2 - EBISegments(1, i - 1, j).TotalTaxOnFMCScene2
                    EBISegments(1, i - 1, j).FinalNAVYield1 = EBISegments(1, i - 1, j).NAVAfterGrowthYield1 - EBISegments(1, i - 1, j).FundManagementChargeYield1 - EBISegments(1, i - 1, j).TotalTaxOnFMCYield1
                    EBISegments(2, i - 1, j).FinalNAVScene1 = EBISegments(2, i - 1, j).NAVAfterGrowthScene1 - EBISegments(2, i - 1, j).FundManagementChargeScene1 - EBISegments(2, i - 1, j).GCScene1 - EBISegments(2, i - 1, j).TotalTaxOnFMCScene1
                    EBISegments(2, i - 1, j).FinalNAVScene2 = EBISegments(2, i - 1, j).NAVAfterGrowthScene2 - EBISegments(2, i - 1, j).FundManagementChargeScene2 - EBISegments(2, i - 1, j).GCScene2 - EBISegments(2, i - 1, j).TotalTaxOnFMCScene2
                    EBISegments(2, i - 1, j).FinalNAVYield1 = EBISegments(2, i - 1, j).NAVAfterGrowthYield1 - EBISegments(2, i - 1, j).FundManagementChargeYield1 - EBISegments(2, i - 1, j).TotalTaxOnFMCYield1

                    ' Closing fund value at closing NAV; the two funds are summed below into the
                    ' policy value.
                    EBISegments(1, i - 1, j).FinalFVScene1 = EBISegments(1, i - 1, j).FinalUnits1 * EBISegments(1, i - 1, j).FinalNAVScene1
                    EBISegments(1, i - 1, j).FinalFVScene2 = EBISegments(1, i - 1, j).FinalUnits2 * EBISegments(1, i - 1, j).FinalNAVScene2
                    EBISegments(1, i - 1, j).FinalFVYield1 = EBISegments(1, i - 1, j).FinalUnitsYield1 * EBISegments(1, i - 1, j).FinalNAVYield1
                    EBISegments(2, i - 1, j).FinalFVScene1 = EBISegments(2, i - 1, j).FinalUnits1 * EBISegments(2, i - 1, j).FinalNAVScene1
                    EBISegments(2, i - 1, j).FinalFVScene2 = EBISegments(2, i - 1, j).FinalUnits2 * EBISegments(2, i - 1, j).FinalNAVScene2
                    EBISegments(2, i - 1, j).FinalFVYield1 = EBISegments(2, i - 1, j).FinalUnitsYield1 * EBISegments(2, i - 1, j).FinalNAVYield1

                    ' Per-unit management charge times closing units turns the charge into money,
                    ' summed across both funds for the month.
                    EBISegments(0, i - 1, j).SumTotalFMCScene1 = EBISegments(1, i - 1, j).FundManagementChargeScene1 * EBISegments(1, i - 1, j).FinalUnits1 + EBISegments(2, i - 1, j).FundManagementChargeScene1 * EBISegments(2, i - 1, j).FinalUnits1
                    EBISegments(0, i - 1, j).SumTotalFMCScene2 = EBISegments(1, i - 1, j).FundManagementChargeScene2 * EBISegments(1, i - 1, j).FinalUnits2 + EBISegments(2, i - 1, j).FundManagementChargeScene2 * EBISegments(2, i - 1, j).FinalUnits2
                    EBISegments(0, i - 1, j).SumTotalFMCYield1 = EBISegments(1, i - 1, j).FundManagementChargeYield1 * EBISegments(1, i - 1, j).FinalUnitsYield1 + EBISegments(2, i - 1, j).FundManagementChargeYield1 * EBISegments(2, i - 1, j).FinalUnitsYield1
                    EbiHysYearly.SumTotalFMCScene1 = EbiHysYearly.SumTotalFMCScene1 + EBISegments(0, i - 1, j).SumTotalFMCScene1
                    EbiHysYearly.SumTotalFMCScene2 = EbiHysYearly.SumTotalFMCScene2 + EBISegments(0, i - 1, j).SumTotalFMCScene2
                    EbiHysYearly.SumTotalFMCYield1 = EbiHysYearly.SumTotalFMCYield1 + EBISegments(0, i - 1, j).SumTotalFMCYield1

                    EBISegments(0, i - 1, j).SumTotalGCScene1 = EBISegments(2, i - 1, j).GCScene1 * EBISegments(2, i - 1, j).FinalUnits1 + EBISegments(1, i - 1, j).GCScene1 * EBISegments(1, i - 1, j).FinalUnits1
                    EBISegments(0, i - 1, j).SumTotalGCScene2 = EBISegments(2, i - 1, j).GCScene2 * EBISegments(2, i - 1, j).FinalUnits2 + EBISegments(1, i - 1, j).GCScene2 * EBISegments(1, i - 1, j).FinalUnits2
                    ' The Yield1 guarantee total adds the two per-unit zeros without unit
                    ' weighting, so it stays zero.
                    EBISegments(0, i - 1, j).SumTotalGCYield1 = EBISegments(1, i - 1, j).GCYield1 + EBISegments(2, i - 1, j).GCYield1
                    EbiHysYearly.SumTotalGCScene1 = EbiHysYearly.SumTotalGCScene1 + EBISegments(0, i - 1, j).SumTotalGCScene1
                    EbiHysYearly.SumTotalGCScene2 = EbiHysYearly.SumTotalGCScene2 + EBISegments(0, i - 1, j).SumTotalGCScene2
                    EbiHysYearly.SumTotalGCYield1 = EbiHysYearly.SumTotalGCYield1 + EBISegments(0, i - 1, j).SumTotalGCYield1

                    ' Month 1 also taxes SAOption, since the top-up charge is taken once a year in
                    ' that month; the Yield1 tax is zero in every month.
                    If j = 1 Then
                        EBISegments(0, i - 1, j).TaxOnTotalFMCScene1 = (EBISegments(0, i - 1, j).PremiumAllocationCharge + EBIYearlyParams(i - 1).SAOption + EBISegments(0, i - 1, j).PolicyAdminCharge + EBISegments(0, i - 1, j).SumTotalFMCScene1 + EBISegments(0, i - 1, j).SumTotalGCScene1) * SereviceTaxFactor * ServiceTaxFlag
                        EBISegments(0, i - 1, j).TaxOnTotalFMCScene2 = (EBISegments(0, i - 1, j).PremiumAllocationCharge + EBIYearlyParams(i - 1).SAOption + EBISegments(0, i - 1, j).PolicyAdminCharge + EBISegments(0, i - 1, j).SumTotalFMCScene2 + EBISegments(0, i - 1, j).SumTotalGCScene2) * SereviceTaxFactor * ServiceTaxFlag
                        EBISegments(0, i - 1, j).TaxOnTotalFMCYield1 = 0
                    Else
                        EBISegments(0, i - 1, j).TaxOnTotalFMCScene1 = (EBISegments(0, i - 1, j).PremiumAllocationCharge + EBISegments(0, i - 1, j).PolicyAdminCharge + EBISegments(0, i - 1, j).SumTotalFMCScene1 + EBISegments(0, i - 1, j).SumTotalGCScene1) * SereviceTaxFactor * ServiceTaxFlag
                        EBISegments(0, i - 1, j).TaxOnTotalFMCScene2 = (EBISegments(0, i - 1, j).PremiumAllocationCharge + EBISegments(0, i - 1, j).PolicyAdminCharge + EBISegments(0, i - 1, j).SumTotalFMCScene2 + EBISegments(0, i - 1, j).SumTotalGCScene2) * SereviceTaxFactor * ServiceTaxFlag
                        EBISegments(0, i - 1, j).TaxOnTotalFMCYield1 = 0
                    End If

                    EbiHysYearly.TaxOnTotalFMCScene1 = EbiHysYearly.TaxOnTotalFMCScene1 + EBISegments(0, i - 1, j).TaxOnTotalFMCScene1
                    EbiHysYearly.TaxOnTotalFMCScene2 = EbiHysYearly.TaxOnTotalFMCScene2 + EBISegments(0, i - 1, j).TaxOnTotalFMCScene2
                    EbiHysYearly.TaxOnTotalFMCYield1 = EbiHysYearly.TaxOnTotalFMCYield1 + EBISegments(0, i - 1, j).TaxOnTotalFMCYield1

                    ' Policy value before any loyalty addition is the sum of both funds' closing
                    ' values.
                    EBISegments(0, i - 1, j).TotalFVBeforeLAScene1 = EBISegments(1, i - 1, j).FinalFVScene1 + EBISegments(2, i - 1, j).FinalFVScene1
                    EBISegments(0, i - 1, j).TotalFVBeforeLAScene2 = EBISegments(1, i - 1, j).FinalFVScene2 + EBISegments(2, i - 1, j).FinalFVScene2
                    EBISegments(0, i - 1, j).TotalFVBeforeLAYield1 = EBISegments(1, i - 1, j).FinalFVYield1 + EBISegments(2, i - 1, j).FinalFVYield1


                    ' Loyalty rate is 0.0225 in years that are multiples of 5 and 0.0025 in other
                    ' years.
                    If i Mod 5 = 0 Then
                        irrYield = 0.0225
                    Else
                        irrYield = 0.0025
                    End If


                    ' From year 6, month 12 credits the average of the year's twelve pre-addition
                    ' totals times the rate; months 1 to 11 are already filled when j is 12.
                    ' Example: an average of 200000 gives 4500 in year 10 and 500 in year 7.
                    If i > 5 And j = 12 Then
                        EBISegments(0, i - 1, j).LoyaltyAdditionScene1 = (EBISegments(0, i - 1, 1).TotalFVBeforeLAScene1 + EBISegments(0, i - 1, 2).TotalFVBeforeLAScene1 + EBISegments(0, i - 1, 3).TotalFVBeforeLAScene1 + EBISegments(0, i - 1, 4).TotalFVBeforeLAScene1 + EBISegments(0, i - 1, 5).TotalFVBeforeLAScene1 + EBISegments(0, i - 1, 6).TotalFVBeforeLAScene1 + EBISegments(0, i - 1, 7).TotalFVBeforeLAScene1 + EBISegments(0, i - 1, 8).TotalFVBeforeLAScene1 + EBISegments(0, i - 1, 9).TotalFVBeforeLAScene1 + EBISegments(0, i - 1, 10).TotalFVBeforeLAScene1 + EBISegments(0, i - 1, 11).TotalFVBeforeLAScene1 + EBISegments(0, i - 1, 12).TotalFVBeforeLAScene1) / 12 * irrYield
                        EBISegments(0, i - 1, j).LoyaltyAdditionScene2 = (EBISegments(0, i - 1, 1).TotalFVBeforeLAScene2 + EBISegments(0, i - 1, 2).TotalFVBeforeLAScene2 + EBISegments(0, i - 1, 3).TotalFVBeforeLAScene2 + EBISegments(0, i - 1, 4).TotalFVBeforeLAScene2 + EBISegments(0, i - 1, 5).TotalFVBeforeLAScene2 + EBISegments(0, i - 1, 6).TotalFVBeforeLAScene2 + EBISegments(0, i - 1, 7).TotalFVBeforeLAScene2 + EBISegments(0, i - 1, 8).TotalFVBeforeLAScene2 + EBISegments(0, i - 1, 9).TotalFVBeforeLAScene2 + EBISegments(0, i - 1, 10).TotalFVBeforeLAScene2 + EBISegments(0, i - 1, 11).TotalFVBeforeLAScene2 + EBISegments(0, i - 1, 12).TotalFVBeforeLAScene2) / 12 * irrYield
                        EBISegments(0, i - 1, j).LoyaltyAdditionYield1 = (EBISegments(0, i - 1, 1).TotalFVBeforeLAYield1 + EBISegments(0, i - 1, 2).TotalFVBeforeLAYield1 + EBISegments(0, i - 1, 3).TotalFVBeforeLAYield1 + EBISegments(0, i - 1, 4).TotalFVBeforeLAYield1 + EBISegments(0, i - 1, 5).TotalFVBeforeLAYield1 + EBISegments(0, i - 1, 6).TotalFVBeforeLAYield1 + EBISegments(0, i - 1, 7).TotalFVBeforeLAYield1 + EBISegments(0, i - 1, 8).TotalFVBeforeLAYield1 + EBISegments(0, i - 1, 9).TotalFVBeforeLAYield1 + EBISegments(0, i - 1, 10).TotalFVBeforeLAYield1 + EBISegments(0, i - 1, 11).TotalFVBeforeLAYield1 + EBISegments(0, i - 1, 12).TotalFVBeforeLAYield1) / 12 * irrYield
                    Else
                        EBISegments(0, i - 1, j).LoyaltyAdditionScene1 = 0
                        EBISegments(0, i - 1, j).LoyaltyAdditionScene2 = 0
                        EBISegments(0, i - 1, j).LoyaltyAdditionYield1 = 0
                    End If
                    ' The addition is also recorded as a distribution so that month 1 of the next
                    ' year buys it into units; Final_FV already counts it, which keeps the policy
                    ' total in line with the unit holdings.
                    EBISegments(0, i - 1, j).DistributionFundsScene1 = EBISegments(0, i - 1, j).LoyaltyAdditionScene1
                    EBISegments(0, i - 1, j).DistributionFundsScene2 = EBISegments(0, i - 1, j).LoyaltyAdditionScene2
                    EBISegments(0, i - 1, j).DistributionFundsYield1 = EBISegments(0, i - 1, j).LoyaltyAdditionYield1

                    EbiHysYearly.LoyaltyAdditionScene1 = EbiHysYearly.LoyaltyAdditionScene1 + EBISegments(0, i - 1, j).LoyaltyAdditionScene1
                    EbiHysYearly.LoyaltyAdditionScene2 = EbiHysYearly.LoyaltyAdditionScene2 + EBISegments(0, i - 1, j).LoyaltyAdditionScene2
                    EbiHysYearly.LoyaltyAdditionYield1 = EbiHysYearly.LoyaltyAdditionYield1 + EBISegments(0, i - 1, j).LoyaltyAdditionYield1

                    ' Policy closing value including the addition; it feeds next month's
                    ' month-begin total and the year-end figures.
                    EBISegments(0, i - 1, j).Final_FV1 = EBISegments(0, i - 1, j).TotalFVBeforeLAScene1 + EBISegments(0, i - 1, j).LoyaltyAdditionScene1
                    EBISegments(0, i - 1, j).Final_FV2 = EBISegments(0, i - 1, j).TotalFVBeforeLAScene2 + EBISegments(0, i - 1, j).LoyaltyAdditionScene2
                    EBISegments(0, i - 1, j).Final_FVYield1 = EBISegments(0, i - 1, j).TotalFVBeforeLAYield1 + EBISegments(0, i - 1, j).LoyaltyAdditionYield1

                    factorFirst5 = 1.05
                    ' Monthly death benefit is the larger of 105 percent of premiums paid to date
                    ' plus top-ups, and the fund value, with premiums counted up to the premium
                    ' term only. Example: single pay 100000 with no top-ups gives 105000 until the
                    ' fund exceeds it.
                    EBISegments(0, i - 1, j).DeathBenefitScene1 = Math.Max(factorFirst5 * (Math.Min(i, EbiInput.PremiumPaymentTerm) * ModalPremium + totalCommvalueScene1), EBISegments(0, i - 1, j).Final_FV1)
                    EBISegments(0, i - 1, j).DeathBenefitScene2 = Math.Max(factorFirst5 * (Math.Min(i, EbiInput.PremiumPaymentTerm) * ModalPremium + totalCommvalueScene1), EBISegments(0, i - 1, j).Final_FV2)

                    ' Cash flows are stored as negatives because they are paid in; only the first
                    ' month of year 1 includes a top-up.
                    YieldIrrArray(((i - 1) * 12) + j - 1) = Nothing

                    If i = 1 And j = 1 Then
                        YieldIrrArray((i - 1) * 12 + j - 1) = -1 * (EBISegments(0, i - 1, j).ModalPremium + EBIYearlyParams(i - 1).TopUp)
                    Else
                        YieldIrrArray((i - 1) * 12 + j - 1) = -1 * (EBISegments(0, i - 1, j).ModalPremium)
                    End If
                Next
                ' The yearly premium shown includes the year's top-up, and the cumulative figure
                ' is a running sum from year 1.
                EBIYearlyParams(i - 1).AnnualPremium = EBIYearlyParams(i - 1).AnnualPremium + EBIYearlyParams(i - 1).TopUp
                If i = 1 Then
                    EBIYearlyParams(i - 1).Cumulitive_AnnualPremium = EBIYearlyParams(i - 1).AnnualPremium
                Else
                    EBIYearlyParams(i - 1).Cumulitive_AnnualPremium = EBIYearlyParams(i - 2).Cumulitive_AnnualPremium + EBIYearlyParams(i - 1).AnnualPremium
                End If
                ' The yearly allocation charge adds SAOption, and the investable amount nets it
                ' with tax, mirroring the monthly formula.
                EBIYearlyParams(i - 1).PremiumAllocationCharge = EbiHysYearly.PremiumAllocationCharge + EBIYearlyParams(i - 1).SAOption
                EBIYearlyParams(i - 1).AmountAvailableForInvestment = EBIYearlyParams(i - 1).AnnualPremium - EBIYearlyParams(i - 1).PremiumAllocationCharge * (1 + SereviceTaxFactor * ServiceTaxFlag)

                EBIYearlyParams(i - 1).PolicyAdminCharge = EbiHysYearly.PolicyAdminCharge
                ' Tax shown for the year is the month sum of TaxOnTotalFMC, covering allocation,
                ' SAOption, admin, management and guarantee charges.
                EBIYearlyParams(i - 1).Servicetax1 = EbiHysYearly.TaxOnTotalFMCScene1
                EBIYearlyParams(i - 1).Servicetax2 = EbiHysYearly.TaxOnTotalFMCScene2
                EBIYearlyParams(i - 1).OtherChargeScene1 = 0
                EBIYearlyParams(i - 1).OtherChargeScene2 = 0

                EBIYearlyParams(i - 1).FundManagementChargeScene1 = EbiHysYearly.SumTotalFMCScene1
                EBIYearlyParams(i - 1).FundManagementChargeScene2 = EbiHysYearly.SumTotalFMCScene2

                EBIYearlyParams(i - 1).GuranteedChargeScene1 = EbiHysYearly.SumTotalGCScene1
                EBIYearlyParams(i - 1).GuranteedChargeScene2 = EbiHysYearly.SumTotalGCScene2


                EBIYearlyParams(i - 1).LoyaltyAdditionScene1 = EbiHysYearly.LoyaltyAdditionScene1
                EBIYearlyParams(i - 1).LoyaltyAdditionScene2 = EbiHysYearly.LoyaltyAdditionScene2
                ' Year-end fund values are month 12's closing values, after any loyalty addition.
                EBIYearlyParams(i - 1).Final_FV1 = EBISegments(0, i - 1, 12).Final_FV1
                EBIYearlyParams(i - 1).Final_FV2 = EBISegments(0, i - 1, 12).Final_FV2
                EBIYearlyParams(i - 1).Final_FVYield1 = EBISegments(0, i - 1, 12).Final_FVYield1

                ' Surrender value is zero in years 1 to 4 and the rounded, non-negative fund value
                ' from year 5.
                If i < 5 Then
                    EBIYearlyParams(i - 1).SurrenderValueScene1 = 0
                    EBIYearlyParams(i - 1).SurrenderValueScene2 = 0
                Else
                    EBIYearlyParams(i - 1).SurrenderValueScene1 = Math.Round(Math.Max(EBIYearlyParams(i - 1).Final_FV1, 0))
                    EBIYearlyParams(i - 1).SurrenderValueScene2 = Math.Round(Math.Max(EBIYearlyParams(i - 1).Final_FV2, 0))
                End If

                ' Uses the same 105 percent formula as the monthly benefit; the death benefit
                ' shown is the larger of it and the year-end fund value, rounded.
                EBIYearlyParams(i - 1).GuaranteedDeathBenefitScene1 = factorFirst5 * (Math.Min(i, EbiInput.PremiumPaymentTerm) * ModalPremium + totalCommvalueScene1)
                EBIYearlyParams(i - 1).GuaranteedDeathBenefitScene2 = factorFirst5 * (Math.Min(i, EbiInput.PremiumPaymentTerm) * ModalPremium + totalCommvalueScene1)
                EBIYearlyParams(i - 1).DeathBenefitScene1 = Math.Round(Math.Max(EBIYearlyParams(i - 1).Final_FV1, EBIYearlyParams(i - 1).GuaranteedDeathBenefitScene1))
                EBIYearlyParams(i - 1).DeathBenefitScene2 = Math.Round(Math.Max(EBIYearlyParams(i - 1).Final_FV2, EBIYearlyParams(i - 1).GuaranteedDeathBenefitScene2))

                ' Adds back the taxed management and guarantee charges and removes the loyalty
                ' addition, giving the fund before those yearly items.
                EBIYearlyParams(i - 1).FundBeforeFMCScene1 = Math.Round(EBIYearlyParams(i - 1).Final_FV1 + (EBIYearlyParams(i - 1).GuranteedChargeScene1 + EBIYearlyParams(i - 1).FundManagementChargeScene1) * (1 + SereviceTaxFactor * ServiceTaxFlag) - EBIYearlyParams(i - 1).LoyaltyAdditionScene1)
                EBIYearlyParams(i - 1).FundBeforeFMCScene2 = Math.Round(EBIYearlyParams(i - 1).Final_FV2 + (EBIYearlyParams(i - 1).GuranteedChargeScene2 + EBIYearlyParams(i - 1).FundManagementChargeScene2) * (1 + SereviceTaxFactor * ServiceTaxFlag) - EBIYearlyParams(i - 1).LoyaltyAdditionScene2)

                'commission rate
                If EbiInput.SalesChannel <> "Proprietary" Then
                    If ModalPremium < 1000000 And i = 1 Then
                        iCommScene1 = 0.02
                    ElseIf (ModalPremium < 1000000) Then
                        iCommScene1 = 0.02
                    Else
                        iCommScene1 = 0.005
                    End If
                Else
                    iCommScene1 = 0
                End If


                ' Commission on the annualized premium is paid only within the premium term, and
                ' both year branches use the same formula.
                If EbiInput.SalesChannel = "Proprietary" Then
                    EBIYearlyParams(i - 1).AgentCommisiondScene1 = 0
                ElseIf (i > EbiInput.PremiumPaymentTerm) Then
                    EBIYearlyParams(i - 1).AgentCommisiondScene1 = 0
                Else
                    If i = 1 Then
                        EBIYearlyParams(i - 1).AgentCommisiondScene1 = ModalPremium * iCommScene1
                    Else
                        EBIYearlyParams(i - 1).AgentCommisiondScene1 = ModalPremium * iCommScene1
                    End If
                End If


                ' Top-ups add a further 2 percent commission for non-proprietary channels, in any
                ' year.
                If EbiInput.SalesChannel <> "Proprietary" Then
                    EBIYearlyParams(i - 1).AgentCommisiondScene1 = EBIYearlyParams(i - 1).AgentCommisiondScene1 + EBIYearlyParams(i - 1).TopUp * 0.02
                End If

                ' In the final year the TotalFMC fields hold the maturity amount, the larger of
                ' 101 percent of total premiums and the fund value. Example: single pay 100000
                ' with a fund of 95000 gives 101000. lumpsumDeathBenefit is not assigned in this
                ' method, so it adds its default of zero.
                If i = EbiInput.Term Then
                    Dim ebihys_maturity As New EBIParameters
                    Dim KModifier As Integer
                    If EbiInput.PremiumPaymentTerm = 5 Then
                        KModifier = 0
                    Else
                        KModifier = 0
                    End If
                    Dim fYEAR_TOTAL As Integer
                    fYEAR_TOTAL = (EbiInput.Term / 5) - 1
                    iMedium = 1.01

                    EBIYearlyParams(i - 1).TotalFMCScene1 = Math.Max((iMedium * EbiInput.PremiumPaymentTerm * (ModalPremium) + lumpsumDeathBenefit), EBIYearlyParams(i - 1).Final_FV1)
                    EBIYearlyParams(i - 1).TotalFMCScene2 = Math.Max((iMedium * EbiInput.PremiumPaymentTerm * (ModalPremium) + lumpsumDeathBenefit), EBIYearlyParams(i - 1).Final_FV2)
                    ' The rounded 101 percent amount is kept for the ERSP rows written later.
                    NoServiceTaxDB8 = Math.Round((iMedium * EbiInput.PremiumPaymentTerm * (ModalPremium) + lumpsumDeathBenefit))
                Else
                    EBIYearlyParams(i - 1).TotalFMCScene1 = 0
                    EBIYearlyParams(i - 1).TotalFMCScene2 = 0
                End If
                ' Rounding happens only after the surrender, death benefit and fund-before-charge
                ' values were computed from the unrounded figures; the segments used by the next
                ' year stay unrounded.
                EBIYearlyParams(i - 1).FundManagementChargeScene1 = Math.Round(EBIYearlyParams(i - 1).FundManagementChargeScene1)
                EBIYearlyParams(i - 1).FundManagementChargeScene2 = Math.Round(EBIYearlyParams(i - 1).FundManagementChargeScene2)
                EBIYearlyParams(i - 1).Final_FV1 = Math.Round(EBIYearlyParams(i - 1).Final_FV1)
                EBIYearlyParams(i - 1).Final_FV2 = Math.Round(EBIYearlyParams(i - 1).Final_FV2)
                EBIYearlyParams(i - 1).LoyaltyAdditionScene1 = Math.Round(EBIYearlyParams(i - 1).LoyaltyAdditionScene1)
                EBIYearlyParams(i - 1).LoyaltyAdditionScene2 = Math.Round(EBIYearlyParams(i - 1).LoyaltyAdditionScene2)
                EBIYearlyParams(i - 1).GuranteedChargeScene1 = Math.Round(EBIYearlyParams(i - 1).GuranteedChargeScene1)
                EBIYearlyParams(i - 1).GuranteedChargeScene2 = Math.Round(EBIYearlyParams(i - 1).GuranteedChargeScene2)
                EBIYearlyParams(i - 1).TotalFMCScene1 = Math.Round(EBIYearlyParams(i - 1).TotalFMCScene1)
                EBIYearlyParams(i - 1).TotalFMCScene2 = Math.Round(EBIYearlyParams(i - 1).TotalFMCScene2)
            Next

            ' ebihys only supplies the annuity rate lookups and is separate from the yearly
            ' accumulator EbiHysYearly.
            Dim ebihys As New EBIParameters

            Dim annuityAge As Integer
            Dim paymentOption As Integer
            Dim oYear As Long
            Dim Annuity8 As Double
            Dim Annuity4 As Double
            Dim loadingFactor As Double
            Dim MC_BD_8 As Double

            annuityAge = 0
            paymentOption = 0

            ' Annuity age is the maturity age with a floor of 45, taken four years younger for a
            ' non-male life. Example: female, entry age 40, term 10 gives max(45, 46) = 46.
            If UCase(Gender) = "MALE" Then
                annuityAge = Math.Max(45, (EbiInput.Term + EbiInput.Age))
            Else
                annuityAge = Math.Max(45, (EbiInput.Term + EbiInput.Age - 4))
            End If


            ' These read form controls; Convert.ToInt64 throws FormatException on non-numeric
            ' text, and the Catch passes it on.
            TermConvert = Convert.ToInt64(txtPODSpouseAge.Text) + Convert.ToInt64(cmbPolicyTerm.Text)

            age8 = 0
            ' age8 reduces to Age minus the spouse age, since the term cancels out; the sign is
            ' flipped for non-male lives.
            If UCase(Gender) = "MALE" Then
                age8 = Age + Convert.ToInt64(cmbPolicyTerm.Text) - TermConvert
            Else
                age8 = -1 * (Age + Convert.ToInt64(cmbPolicyTerm.Text) - TermConvert)
            End If

            ' Buckets the age gap into 0, 5, 10 or 15. Example: a gap of 7 gives 10, and any gap
            ' of zero or below gives 0.
            oYear = 0
            If age8 <= 0 Then
                oYear = 0
            ElseIf age8 <= 5 Then
                oYear = 5
            ElseIf age8 <= 10 Then
                oYear = 10
            Else
                oYear = 15
            End If


            ' Maps the annuity text to a lookup option code. Joint life without return gives 4 for
            ' bucket 0, otherwise 4 + 2*(oYear/5), so 6, 8 or 10; any other text reaches the last
            ' branch, giving 3, or 5, 7, 9. Example: oYear 10 gives 8 or 7.
            If cmbAnnuityOption.Text = "Life Annuity without Return of Purchase Price" Then
                paymentOption = 2
            ElseIf cmbAnnuityOption.Text = "Life Annuity with Return of Purchase Price" Then
                paymentOption = 1
            ElseIf cmbAnnuityOption.Text = "Life Annuity Guaranteed for 5 years" Then
                paymentOption = 11
            ElseIf cmbAnnuityOption.Text = "Life Annuity Guaranteed for 10 years" Then
                paymentOption = 12
            ElseIf cmbAnnuityOption.Text = "Life Annuity Guaranteed for 15 years" Then
                paymentOption = 13
            ElseIf cmbAnnuityOption.Text = "Joint Life, Last Survivor without Return of Purchase Price" Then
                If oYear <= 0 Then
                    paymentOption = 4
                Else
                    paymentOption = 4 + (oYear / 5) * 2
                End If
            Else
                If oYear <= 0 Then
                    paymentOption = 3
                Else
                    paymentOption = 4 + (oYear / 5) * 2 - 1
                End If
            End If


            ' Rates come from two tables keyed by option code and annuity age, and the arithmetic
            ' below treats them as per 1000.
            Annuity8 = ebihys.getValueLookUp("SR_Tied_8", paymentOption, annuityAge)
            Annuity4 = ebihys.getValueLookUp("SR_Tied_4", paymentOption, annuityAge)

            lyfepayoutAnnuity8 = 100 * Annuity8 / 1000
            ' Thresholds for the size-based loading are 24000, 48000 and 120000 scaled by the rate
            ' per 1000 with small discounts; the maturity amounts are compared against them below.
            NoServiceTaxDB81 = 24000 * Annuity8 * 0.996 / 1000
            NoServiceTaxDB82 = 48000 * Annuity8 * 0.994 / 1000
            NoServiceTaxDB83 = 120000 * Annuity8 * 0.993 / 1000

            lyfepayoutAnnuity4 = 100 * Annuity4 / 1000
            NoServiceTaxDB41 = 24000 * Annuity4 * 0.996 / 1000
            NoServiceTaxDB42 = 48000 * Annuity4 * 0.994 / 1000
            NoServiceTaxDB43 = 120000 * Annuity4 * 0.993 / 1000

            loadingFactor = 0.0
            MC_BD_8 = 0
            ' With i at Term + 1, i - 2 is the final year. Each maturity amount, from both growth
            ' paths, is converted through both tables as amount / rate * 1000.
            EBIYearlyParams(i - 2).Growth8Annuity8 = EBIYearlyParams(i - 2).TotalFMCScene1 / Annuity8 * 1000
            EBIYearlyParams(i - 2).Growth8Annuity4 = EBIYearlyParams(i - 2).TotalFMCScene1 / Annuity4 * 1000
            EBIYearlyParams(i - 2).Growth4Annuity8 = EBIYearlyParams(i - 2).TotalFMCScene2 / Annuity8 * 1000
            EBIYearlyParams(i - 2).Growth4Annuity4 = EBIYearlyParams(i - 2).TotalFMCScene2 / Annuity4 * 1000


            ' Loading is 0, 0.004, 0.006 or 0.007 according to the threshold band; the converted
            ' value is divided by 1 - loading and rounded, so 100000 at 0.007 becomes 100705.
            If EBIYearlyParams(i - 2).TotalFMCScene1 < NoServiceTaxDB81 Then
                loadingFactor = 0
            ElseIf EBIYearlyParams(i - 2).TotalFMCScene1 < NoServiceTaxDB82 Then
                loadingFactor = 0.004
            ElseIf EBIYearlyParams(i - 2).TotalFMCScene1 < NoServiceTaxDB83 Then
                loadingFactor = 0.006
            Else
                loadingFactor = 0.007
            End If
            EBIYearlyParams(i - 2).Growth8Annuity8 = Math.Round(EBIYearlyParams(i - 2).Growth8Annuity8 / (1 - loadingFactor))

            ' This block checks Scene1 against the table-4 thresholds, and the next two check
            ' Scene2 against table 8 and then table 4, one for each Growth field.
            If EBIYearlyParams(i - 2).TotalFMCScene1 < NoServiceTaxDB41 Then
                loadingFactor = 0
            ElseIf EBIYearlyParams(i - 2).TotalFMCScene1 < NoServiceTaxDB42 Then
                loadingFactor = 0.004
            ElseIf EBIYearlyParams(i - 2).TotalFMCScene1 < NoServiceTaxDB43 Then
                loadingFactor = 0.006
            Else
                loadingFactor = 0.007
            End If
            EBIYearlyParams(i - 2).Growth8Annuity4 = Math.Round(EBIYearlyParams(i - 2).Growth8Annuity4 / (1 - loadingFactor))

            If EBIYearlyParams(i - 2).TotalFMCScene2 < NoServiceTaxDB81 Then
                loadingFactor = 0
            ElseIf EBIYearlyParams(i - 2).TotalFMCScene2 < NoServiceTaxDB82 Then
                loadingFactor = 0.004
            ElseIf EBIYearlyParams(i - 2).TotalFMCScene2 < NoServiceTaxDB83 Then
                loadingFactor = 0.006
            Else
                loadingFactor = 0.007
            End If
            EBIYearlyParams(i - 2).Growth4Annuity8 = Math.Round(EBIYearlyParams(i - 2).Growth4Annuity8 / (1 - loadingFactor))

            If EBIYearlyParams(i - 2).TotalFMCScene2 < NoServiceTaxDB41 Then
                loadingFactor = 0
            ElseIf EBIYearlyParams(i - 2).TotalFMCScene2 < NoServiceTaxDB42 Then
                loadingFactor = 0.004
            ElseIf EBIYearlyParams(i - 2).TotalFMCScene2 < NoServiceTaxDB43 Then
                loadingFactor = 0.006
            Else
                loadingFactor = 0.007
            End If
            EBIYearlyParams(i - 2).Growth4Annuity4 = Math.Round(EBIYearlyParams(i - 2).Growth4Annuity4 / (1 - loadingFactor))

            ' j is 13 after the month loop, so j - 1 is month 12 of the final year.
            EBIYearlyParams(i - 2).FundValueForYieldScene1 = EBISegments(0, i - 2, j - 1).Final_FVYield1

            ' The final fund value fills the last array slot as the closing inflow. IRR returns a
            ' monthly rate from guess 0, annualized as (1 + r)^12 - 1 in percent; 0.5 percent a
            ' month gives about 6.17. Only the Yield1 path is used, and the SP4 yield is zero.
            If EbiInput.RequiredYield = True Then

                YieldIrrArray(((i - 2) * 12) + j - 1) = EBIYearlyParams(i - 2).FundValueForYieldScene1
                EBIYearlyParams(i - 2).YieldScene1 = ((1 + IRR(YieldIrrArray, 0)) ^ 12 - 1) * 100
                Medium_YieldSP8 = EBIYearlyParams(i - 2).YieldScene1
                Medium_YieldSP4 = 0
            End If


            ' Each yearly record is rounded through its own Round method before being written.
            For Each EBIHistParams As EBIOutputParameters In EBIYearlyParams
                EBIHistParams.Round()
            Next


            ' Two rows per year. The first has Scene1 values, fund code 8, the Yield1-based yield
            ' and flag 0; the second has Scene2 values, code 4, yield 0 and flag 1. VALUES has no
            ' column list, so the order must match the ERSP columns. Text inputs have single
            ' quotes doubled.
            For i = 1 To EbiInput.Term
                strSQL(0) = ""
                strSQL(0) = "Insert into ERSP "

                ' Year and age come from the loop counter and entry age rather than from the
                ' record's Age field.
                strSQL(0) = strSQL(0) & " values('" & EBIYearlyParams(i - 1).Year & "','" & (EbiInput.Age + i - 1) & "','" & EBIYearlyParams(i - 1).AnnualPremium & "','" & EBIYearlyParams(i - 1).Cumulitive_AnnualPremium & "','" & EBIYearlyParams(i - 1).PremiumAllocationCharge & "','"
                strSQL(0) = strSQL(0) & EBIYearlyParams(i - 1).PolicyAdminCharge & "','" & EBIYearlyParams(i - 1).AmountAvailableForInvestment & "','"
                strSQL(0) = strSQL(0) & EBIYearlyParams(i - 1).Servicetax1 & "','" & EBIYearlyParams(i - 1).OtherChargeScene1 & "','" & Math.Round(EBIYearlyParams(i - 1).FundBeforeFMCScene1) & "','"
                strSQL(0) = strSQL(0) & EBIYearlyParams(i - 1).FundManagementChargeScene1 & "','" & EBIYearlyParams(i - 1).GuranteedChargeScene1 & "','" & EBIYearlyParams(i - 1).LoyaltyAdditionScene1 & "','" & EBIYearlyParams(i - 1).Final_FV1 & "','" & EBIYearlyParams(i - 1).GCScene1 & "','" & EBIYearlyParams(i - 1).SurrenderValueScene1 & "','"
                strSQL(0) = strSQL(0) & EBIYearlyParams(i - 1).GuaranteedDeathBenefitScene1 & "','" & EBIYearlyParams(i - 1).DeathBenefitScene1 & "','" & EBIYearlyParams(i - 1).TotalFMCScene1 & "','" & Replace(EbiInput.FirstName, "'", "''") & "','" & EbiInput.Term & "','" & "Single Premium" & "','" & EbiInput.ModalPremium & "','"
                strSQL(0) = strSQL(0) & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "','" & 8 & "','" & Medium_YieldSP8 & "','"
                strSQL(0) = strSQL(0) & 0 & "','" & EBIYearlyParams(i - 1).AgentCommisiondScene1 & "','" & Replace(EbiInput.SalesChannel, "'", "''") & "','" & 0 & "','"
                strSQL(0) = strSQL(0) & Replace(EbiInput.Gender, "'", "''") & "','"
                ' Growth8Annuity8 is set only on the final year's record, so earlier rows carry
                ' the record's default. iMedium * 100 gives 101, parsed as Integer, and the
                ' rounded NoServiceTaxDB8 parses as Long; the fund textboxes must hold whole
                ' numbers or Convert.ToInt64 throws.
                strSQL(0) = strSQL(0) & "'," & Integer.Parse(CStr(iMedium * 100)) & "," & Long.Parse(CStr(NoServiceTaxDB8)) & "," & EBIYearlyParams(i - 1).Growth8Annuity8 & "," & 8 & ",'" & Replace(cmbAnnuityOption.Text, "'", "''") & "'," & Convert.ToInt64(TxtBalancedFund.Text) & "," & Convert.ToInt64(TxtSecureFund.Text) & ",'" & serviceTaxRate & "')"

                ' Runs the single statement in strSQL(0) through objDB before the second row
                ' overwrites it.
                objDB.ExecuteNonSql(strSQL)

                strSQL(0) = ""
                strSQL(0) = "Insert into ERSP "

                strSQL(0) = strSQL(0) & " values('" & EBIYearlyParams(i - 1).Year & "','" & (EbiInput.Age + i - 1) & "','" & EBIYearlyParams(i - 1).AnnualPremium & "','" & EBIYearlyParams(i - 1).Cumulitive_AnnualPremium & "','" & EBIYearlyParams(i - 1).PremiumAllocationCharge & "','"
                strSQL(0) = strSQL(0) & EBIYearlyParams(i - 1).PolicyAdminCharge & "','" & EBIYearlyParams(i - 1).AmountAvailableForInvestment & "','"
                strSQL(0) = strSQL(0) & EBIYearlyParams(i - 1).Servicetax2 & "','" & EBIYearlyParams(i - 1).OtherChargeScene2 & "','" & Math.Round(EBIYearlyParams(i - 1).FundBeforeFMCScene2) & "','"
                strSQL(0) = strSQL(0) & EBIYearlyParams(i - 1).FundManagementChargeScene2 & "','" & EBIYearlyParams(i - 1).GuranteedChargeScene2 & "','" & EBIYearlyParams(i - 1).LoyaltyAdditionScene2 & "','" & EBIYearlyParams(i - 1).Final_FV2 & "','" & EBIYearlyParams(i - 1).GCScene2 & "','" & EBIYearlyParams(i - 1).SurrenderValueScene2 & "','"
                strSQL(0) = strSQL(0) & EBIYearlyParams(i - 1).GuaranteedDeathBenefitScene2 & "','" & EBIYearlyParams(i - 1).DeathBenefitScene2 & "','" & EBIYearlyParams(i - 1).TotalFMCScene2 & "','" & Replace(EbiInput.FirstName, "'", "''") & "','" & EbiInput.Term & "','" & "Single Premium" & "','" & EbiInput.ModalPremium & "','"
                strSQL(0) = strSQL(0) & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "','" & 4 & "','" & Medium_YieldSP4 & "','"
                strSQL(0) = strSQL(0) & 1 & "','" & EBIYearlyParams(i - 1).AgentCommisiondScene1 & "','" & Replace(EbiInput.SalesChannel, "'", "''") & "','" & 0 & "','"
                strSQL(0) = strSQL(0) & Replace(EbiInput.Gender, "'", "''") & "','"
                ' The second row carries Growth4Annuity4, the Scene2 maturity amount converted
                ' through table 4.
                strSQL(0) = strSQL(0) & "'," & Integer.Parse(CStr(iMedium * 100)) & "," & Long.Parse(CStr(NoServiceTaxDB8)) & "," & EBIYearlyParams(i - 1).Growth4Annuity4 & "," & 4 & ",'" & Replace(cmbAnnuityOption.Text, "'", "''") & "'," & Convert.ToInt64(TxtBalancedFund.Text) & "," & Convert.ToInt64(TxtSecureFund.Text) & ",'" & serviceTaxRate & "')"

                objDB.ExecuteNonSql(strSQL)

            Next

        Catch ex As Exception
            ' Any failure, including parse, lookup and database errors, reaches the caller, and
            ' rows inserted before it remain written.
            Throw ex
        End Try

    End Sub


End Class
