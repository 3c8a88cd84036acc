' Projects a unit-linked policy month by month over its whole term under two growth scenarios,
' then writes a yearly illustration into the PW table. One routine fills a year-by-month grid of
' EBIOutputParameters in strict time order, because each month reads the previous month's values,
' or the previous December's in January. It then rolls the months up into one record per year. In
' years 1–5, when EbiInput.RGF is set, the fund is kept as an RGF fund and a fixed fund; from year
' 6 these continue as one fund. A parallel "yield" fund carries fewer charges and feeds an
' internal rate of return for each scenario. Charge rates come from table lookups on
' EBIParameters, and inputs come from EbiInput, the Fund1 to Fund7 fields and the sales-channel
' combo box.
Imports System.Math
Imports itextsharp.text.pdf
Imports itextsharp.text
Imports System.Data.OleDb

Partial Public Class PremierWealth
    Inherits LAProducts.Product

    ' Index of a fund in the PW_Investmanagementchares array.
    Private Enum AssetClassID
        ''' <summary>
        ''' Position 0 in the investment-management charge list, read only for the non-default
        ''' portfolio strategy; position 6 is read alongside it for the money-market share.
        ''' </summary>
        Opportunity = 0
        MoneyMarket = 6
    End Enum

#Region "Generate Scenario Routines"

    ''' <summary>
    ''' Runs the whole projection. It sets up the monthly rates, loops over years 1 to Term and
    ''' months 1 to 12 computing charges and fund values for scenes 1 and 2, and aggregates each
    ''' year into aPW. It then derives both yields from the monthly cash flows and inserts two rows
    ''' per year. EbiInput.Term must be at least 1, and the rate tables named in the lookups must be
    ''' available. If the calculation throws, nothing is written.
    ''' </summary>
    Public Sub EBI_Generate_Scenario_PW()
        ' Declared outside the loops because their values after the loops end (Term + 1 and 13)
        ' are used to find the last year's record and the final cash-flow slot.
        Dim eachMonth As Integer
        Dim eachYear As Integer

        Dim objEBIParameters As New EBIParameters
        Dim dblPaymentAmount() As Double
        ' One aggregated record per policy year, at index year − 1; each holds sums of the monthly
        ' flows and the December values of the funds.
        Dim aPW(EbiInput.Term - 1) As EBIOutputParameters
        ' Monthly grid with the first index year − 1 and the second index month 1 to 12. Column 0
        ' is allocated but never filled, so the previous December is always at (year − 2, 12).
        Dim arrPW_Data(EbiInput.Term - 1, 12) As EBIOutputParameters

        Dim dblTop_Up_SA As Double = 0

        ' Size Term × 12 + 1. Slots 0 to Term × 12 − 1 hold each month's outflow, and slot Term ×
        ' 12 receives the final fund value before the IRR. Example: Term 10 gives 121 slots, with
        ' outflows in 0–119 and the fund value in 120.
        ReDim dblPaymentAmount(EbiInput.Term * 12)
        Dim dblAnnualMortaCharge As Double = 0.0125
        Dim dblAnnualAdditionGuarantyCharge As Double = 0.0025
        Dim dblAnnualTotalGuarantyCharge As Double
        ' Combined annual rate charged on the RGF fund: 0.0125 + 0.0025 = 0.015.
        dblAnnualTotalGuarantyCharge = dblAnnualMortaCharge + dblAnnualAdditionGuarantyCharge
        ' Despite the names, these three hold monthly fractions: each annual rate is split over
        ' 365 days and compounded over 365/12 days. Example: 0.0125 gives 1 − (1 −
        ' 0.0000342)^30.42 ≈ 0.00104 per month, 0.0025 gives ≈ 0.000208, and the total 0.015 gives
        ' ≈ 0.00125.
        Dim dblDailyMortaCharge As Double = 1 - (1 - dblAnnualMortaCharge / 365) ^ (365 / 12)
        Dim dblDailyAdditionGuarantyCharge As Double = 1 - (1 - dblAnnualAdditionGuarantyCharge / 365) ^ (365 / 12)
        Dim dblDailyTotalGuarantyCharge As Double = 1 - (1 - dblAnnualTotalGuarantyCharge / 365) ^ (365 / 12)

        Dim dblAnnualInvestmentMgmtCharges As Double
        Dim dblMonthlyInvestmentMgmtCharges As Double

        ' Monthly growth multipliers. FV_NME grows every scene-1 amount and FV_NME_LC every
        ' scene-2 amount, so the two scenarios grow at different rates from the same inputs.
        Dim FV_NME_LC As Double = 1.004867550565343
        Dim FV_NME As Double = 1.0079741404289038
        ' Multiplier applied to the RGF floor that is computed once, at the end of year 5.
        Dim dblRGFmultiplier As Double = 1.37

        ' Per-month working values: the fixed-fund and RGF-fund amounts before growth, for the
        ' main and yield funds of each scene. Each is reassigned on the path it is used in and
        ' carries no meaning from one month to the next.
        Dim dblFundValueForFixedScene_Scene1 As Double = 0
        Dim dblFundValueForFixedScene_Scene2 As Double = 0
        Dim dblFundValueForFixedYieldScene_Scene1 As Double = 0
        Dim dblFundValueForFixedYieldScene_Scene2 As Double = 0
        Dim dblFundValueForRGFScene_Scene1 As Double = 0
        Dim dblFundValueForRGFScene_Scene2 As Double = 0
        Dim dblFundValueForRGFYieldScene_Scene1 As Double = 0
        Dim dblFundValueForRGFYieldScene_Scene2 As Double = 0
        ' Running totals of RGF charges since the start of the policy. Only years 1–5 add nonzero
        ' amounts, and the totals are read once, at year 5 month 12, to build the floor.
        Dim dblRGFFund_Scene_Scene1 As Double = 0
        Dim dblRGFFund_Scene_Scene2 As Double = 0
        Dim dblRGFFundYield_Scene1 As Double = 0
        Dim dblRGFFundYield_Scene2 As Double = 0

        ' Receive the annual yields of scene 2 and scene 1 after the loops; the same pair is
        ' written into every year's rows.
        Dim sciExponential2Double As Double
        Dim sciExponential As Double

        ' Floor values for the RGF funds. They are nonzero only at year 5 month 12 and zero in
        ' every other month, so the Max that follows keeps the rolled fund.
        Dim dblFundValueForRGF_PriceRiseScene_Scene1 As Double = 0
        Dim dblFundValueForRGF_PriceRiseScene_Scene2 As Double = 0
        Dim dblFundValueForRGFYield_PriceRiseScene_Scene1 As Double = 0
        Dim dblFundValueForRGFYield_PriceRiseScene_Scene2 As Double = 0

        ' Fund additions for the current month. They are reset to zero each month and set only at
        ' the quarter-average points in years 10, 15, 20, 25 and 30.
        Dim dblFixedFundValueForRGF1 As Double = 0
        Dim dblFixedFundValueForRGF2 As Double = 0
        Dim dblFixedFundValueForRGFYield1 As Double = 0
        Dim dblFixedFundValueForRGFYield2 As Double = 0

        ' dblServicetaxRate1 is used as a gross-up factor: charges are multiplied by it through
        ' GetTax and later divided by it to show them net of tax, and dblServicetaxRate1 − 1 is
        ' the tax share. dblServicetaxRate is a further multiplier on the base used for the tax on
        ' fund charges.
        Dim dblServicetaxRate1 As Double
        Dim dblServicetaxRate As Double

        ' Investable amount for the yield fund, recomputed each month in the same way as
        ' AmountAvailableForInvestment. Its year 1 month 1 value is kept in
        ' dblFirstAmountAvailableForInvestmentYield for the RGF yield floor.
        Dim dblhelperForAmountAvailableForInvestmentYield As Double = 0
        Dim dblFirstAmountAvailableForInvestmentYield As Double = 0
        ' Sums at risk for scene 1 (dblAdditionalSumAssured) and scene 2 (dblTotalSumAssured),
        ' despite the names; both are recomputed every month from that scene's previous fund.
        Dim dblAdditionalSumAssured As Double = 0
        Dim dblTotalSumAssured As Double = 0
        ' Base on which the fixed fund's management charge and its tax are computed for the month,
        ' one per scene.
        Dim dblAmountAvailableForInvestment_Scene1_Helper As Double = 0
        Dim dblAmountAvailableForInvestment_Scene2_Helper As Double = 0

        ' When there is no service tax the factor is 1. GetTax then receives 1, dividing by it
        ' changes nothing, and (factor − 1) turns the FMC tax into zero. dblServicetaxRate is the
        ' same in both branches.
        If NoServiceTax = True Then
            dblServicetaxRate1 = 1
            dblServicetaxRate = 0.001124388
        Else
            dblServicetaxRate1 = 1.103
            dblServicetaxRate = 0.001124388
        End If

        '' Change In Logic of FMC for Premier Wealth Policy

        If EbiInput.PortfolioStratery = 0 Then
            ' Default strategy: the split is forced to 75/25 before ArrangeFunds runs, and the
            ' annual FMC is fixed at 0.0135 whatever the other shares hold.
            EbiInput.MultiCapGrowthPCT = 0.75
            EbiInput.IncomePCT = 0.25

            'multicap balanced is zero
            dblAnnualInvestmentMgmtCharges = 0.0135

        Else
            ' Other strategies: the six fund shares are added into one weight and paired with the
            ' charge at position Opportunity. The money-market share is paired with the charge at
            ' position MoneyMarket, and the remaining weight and charge arguments are zero.
            dblAnnualInvestmentMgmtCharges = sumProduct(EbiInput.OpportunityPCT + EbiInput.MultiCapGrowthPCT + EbiInput.MultiCapBalPCT + EbiInput.BluechipPCT + EbiInput.IncomePCT + EbiInput.DynamicPEPCT, EbiInput.MoneyMarketPCT, 0, 0, objEBIParameters.getInvestmentManagmentChargesForPW(AssetClassID.Opportunity), objEBIParameters.getInvestmentManagmentChargesForPW(AssetClassID.MoneyMarket), 0, 0)

        End If
        ' Annual FMC to a monthly fraction, using the same day-compounding as the guarantee rates
        ' above.
        dblMonthlyInvestmentMgmtCharges = 1 - (1 - dblAnnualInvestmentMgmtCharges / 365) ^ (365 / 12)

        ' Called after the default 75/25 split is applied, so it sees those shares.
        ArrangeFunds()

        ' Only the calculation is guarded. Because the catch rethrows, the database inserts after
        ' End Try run only when the whole projection has succeeded.
        Try
            For eachYear = 1 To EbiInput.Term
                aPW(eachYear - 1) = New EBIOutputParameters
                aPW(eachYear - 1).Year = eachYear
                ' Attained age: the entry age in year 1, then one more each year; it drives the
                ' mortality, rider and death-benefit lookups.
                aPW(eachYear - 1).Age = eachYear + EbiInput.Age - 1
                ' The year's top-up premium and top-up sum assured come from TheTopUpAmount and
                ' TheTopUpSumAssured, keyed by policy year.
                aPW(eachYear - 1).TopUp = TheTopUpAmount(eachYear)
                aPW(eachYear - 1).SAOption = TheTopUpSumAssured(eachYear)
                ' The top-up sum assured carries forward. Year 1 takes its own value, and later
                ' years replace it only when their value parses to nonzero. Example: 50,000 in
                ' year 1, 0 in years 2–3 and 80,000 in year 4 give 50,000, 50,000, 50,000 and
                ' 80,000.
                If eachYear = 1 Then
                    dblTop_Up_SA = aPW(eachYear - 1).SAOption
                Else
                    If Double.Parse(aPW(eachYear - 1).SAOption) = 0 Then
                        dblTop_Up_SA = dblTop_Up_SA
                    Else
                        dblTop_Up_SA = aPW(eachYear - 1).SAOption
                    End If
                End If
                For eachMonth = 1 To 12
                    ' A fresh record each month. The steps below are ordered so that each reads
                    ' only fields already set this month or set in the previous month's record.
                    arrPW_Data(eachYear - 1, eachMonth) = New EBIOutputParameters

                    ' No premium after the premium payment term. Within the term,
                    ' GetAnnualPremium_PW decides the month's amount from the upper-cased
                    ' frequency text, the year, the month and the modal premium.
                    If eachYear > EbiInput.PremiumPaymentTerm Then
                        arrPW_Data(eachYear - 1, eachMonth).AnnualPremium = 0
                    Else
                        arrPW_Data(eachYear - 1, eachMonth).AnnualPremium = GetAnnualPremium_PW(EbiInput.PremiumPaymentFrequencyDesc.ToUpper, eachYear, eachMonth, EbiInput.ModalPremium)
                    End If

                    ' From year 6 an extra 2% of the month's premium is allocated to the fund.
                    ' Example: a premium of 100,000 gives 2,000; a month with no premium gives 0.
                    If eachYear > 5 Then
                        arrPW_Data(eachYear - 1, eachMonth).AdditionalUnitAllocation = arrPW_Data(eachYear - 1, eachMonth).AnnualPremium * 0.02
                    Else
                        arrPW_Data(eachYear - 1, eachMonth).AdditionalUnitAllocation = 0
                    End If

                    ' The year's top-up is paid in month 1 only; months 2–12 carry zero.
                    If eachMonth = 1 Then
                        arrPW_Data(eachYear - 1, eachMonth).TopUp = aPW(eachYear - 1).TopUp
                    Else
                        arrPW_Data(eachYear - 1, eachMonth).TopUp = 0
                    End If


                    ' Table charge on the premium from PW_PremiumAllocationCharges, plus 1% of the
                    ' top-up. Example: a top-up of 50,000 adds 500.
                    arrPW_Data(eachYear - 1, eachMonth).PremiumAllocationCharge = objEBIParameters.GetPremiumAllocationCharges(arrPW_Data(eachYear - 1, eachMonth).AnnualPremium, eachYear, "PW_PremiumAllocationCharges")
                    arrPW_Data(eachYear - 1, eachMonth).PremiumAllocationCharge = arrPW_Data(eachYear - 1, eachMonth).PremiumAllocationCharge + (arrPW_Data(eachYear - 1, eachMonth).TopUp * 0.01)
                    ' The Proprietary channel earns no commission. Other channels get the table
                    ' rate plus 0.5% of the top-up, the same amount for both scenes. Commission is
                    ' only summed and written out; it never reduces the fund.
                    If cmbSalesChannel.Text = "Proprietary" Then
                        arrPW_Data(eachYear - 1, eachMonth).AgentCommisiondScene1 = 0
                        arrPW_Data(eachYear - 1, eachMonth).AgentCommisiondScene2 = 0
                    Else
                        arrPW_Data(eachYear - 1, eachMonth).AgentCommisiondScene1 = objEBIParameters.GetAgentCommisionForPW(arrPW_Data(eachYear - 1, eachMonth).AnnualPremium, eachYear, "PW_AgentCommisionRates") + (arrPW_Data(eachYear - 1, eachMonth).TopUp * 0.005)
                        arrPW_Data(eachYear - 1, eachMonth).AgentCommisiondScene2 = objEBIParameters.GetAgentCommisionForPW(arrPW_Data(eachYear - 1, eachMonth).AnnualPremium, eachYear, "PW_AgentCommisionRates") + (arrPW_Data(eachYear - 1, eachMonth).TopUp * 0.005)
                    End If

                    ' Investable amount: the base from GetAmountAvailableForInvestment for the
                    ' premium and its allocation charge, plus the extra allocation and the full
                    ' top-up.
                    arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment = objEBIParameters.GetAmountAvailableForInvestment(arrPW_Data(eachYear - 1, eachMonth).AnnualPremium, arrPW_Data(eachYear - 1, eachMonth).PremiumAllocationCharge)
                    arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment += arrPW_Data(eachYear - 1, eachMonth).AdditionalUnitAllocation + arrPW_Data(eachYear - 1, eachMonth).TopUp

                    ' Recomputed into a separate variable because the yield fund formulas read
                    ' this value rather than the record's field.
                    dblhelperForAmountAvailableForInvestmentYield = objEBIParameters.GetAmountAvailableForInvestment(arrPW_Data(eachYear - 1, eachMonth).AnnualPremium, arrPW_Data(eachYear - 1, eachMonth).PremiumAllocationCharge)
                    dblhelperForAmountAvailableForInvestmentYield += arrPW_Data(eachYear - 1, eachMonth).AdditionalUnitAllocation + arrPW_Data(eachYear - 1, eachMonth).TopUp
                    ' The year 1 month 1 value is fixed here for the RGF yield floor at the end of
                    ' year 5.
                    If eachYear = 1 And eachMonth = 1 Then
                        dblFirstAmountAvailableForInvestmentYield = dblhelperForAmountAvailableForInvestmentYield
                    End If
                    '--- code should be changed if Policy admin charges/ other charges changed from end of a year to begining of a year or vise versa
                    Dim policyAdminChargeCoeffA As Double
                    ' The policy admin charge applies in every month of years 1–5, whether or not
                    ' a premium falls due. It is 0.4% of PremiumAmount below 200,000 and 0.3% from
                    ' 200,000. Example: 150,000 gives 600 a month and 250,000 gives 750. Years 6
                    ' onward pay none.
                    If eachYear > 5 Then
                        arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge = 0
                    Else
                        If EbiInput.PremiumAmount < 200000 Then
                            policyAdminChargeCoeffA = 0.004
                        Else
                            policyAdminChargeCoeffA = 0.003
                        End If
                        arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge = EbiInput.PremiumAmount * policyAdminChargeCoeffA

                    End If


                    ' Sum at risk = death benefit + carried top-up sum assured − last month's fund
                    ' − this month's investable amount + admin charge. Each scene uses its own
                    ' previous fund, and the first month has none. Example: 1,000,000 + 0 −
                    ' 200,000 − 10,000 + 600 = 790,600.
                    If eachYear = 1 And eachMonth = 1 Then

                        dblAdditionalSumAssured = EbiInput.DeathBenefit + dblTop_Up_SA - arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment + arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge
                        dblTotalSumAssured = EbiInput.DeathBenefit + dblTop_Up_SA - arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment + arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge

                    ElseIf eachMonth = 1 Then

                        ' In January the previous fund is December of the prior year, which sits
                        ' in row year − 2.
                        dblAdditionalSumAssured = EbiInput.DeathBenefit + dblTop_Up_SA - arrPW_Data(eachYear - 2, 12).FundValueScene1 - arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment + arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge
                        dblTotalSumAssured = EbiInput.DeathBenefit + dblTop_Up_SA - arrPW_Data(eachYear - 2, 12).FundValueScene2 - arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment + arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge

                    Else

                        dblAdditionalSumAssured = EbiInput.DeathBenefit + dblTop_Up_SA - arrPW_Data(eachYear - 1, eachMonth - 1).FundValueScene1 - arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment + arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge
                        dblTotalSumAssured = EbiInput.DeathBenefit + dblTop_Up_SA - arrPW_Data(eachYear - 1, eachMonth - 1).FundValueScene2 - arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment + arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge

                    End If

                    ' Mortality is rated on each scene's own sum at risk at the year's attained
                    ' age, then grossed up by the tax factor through GetTax. The yearly totals
                    ' divide the factor back out later.
                    arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene1 = objEBIParameters.GetMortalityCharges(dblAdditionalSumAssured, aPW(eachYear - 1).Age, EbiInput.GenderID, "PW_MortalityCharges")
                    arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene2 = objEBIParameters.GetMortalityCharges(dblTotalSumAssured, aPW(eachYear - 1).Age, EbiInput.GenderID, "PW_MortalityCharges")

                    arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene1 = objEBIParameters.GetTax(arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene1, dblServicetaxRate1)
                    arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene2 = objEBIParameters.GetTax(arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene2, dblServicetaxRate1)

                    ' Rider charges: a flat 0.9 per 1,000 of ADBR sum assured a year, spread over
                    ' 12 months (example: 500,000 gives 37.5 a month). The CIR charge is added
                    ' from the PW_CIBRRates table through the same lookup used for mortality. Both
                    ' scenes pay the same rider amount before tax.
                    If eachYear <= EbiInput.ADBRTerm Then
                        arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene1 = 0.9 * EbiInput.ADBRSumAssured / 12000
                        arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene2 = 0.9 * EbiInput.ADBRSumAssured / 12000
                    End If
                    If eachYear <= EbiInput.CIRTerm Then
                        arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene1 = arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene1 + objEBIParameters.GetMortalityCharges(EbiInput.CIRSumAssured, aPW(eachYear - 1).Age, EbiInput.GenderID, "PW_CIBRRates")
                        arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene2 = arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene2 + objEBIParameters.GetMortalityCharges(EbiInput.CIRSumAssured, aPW(eachYear - 1).Age, EbiInput.GenderID, "PW_CIBRRates")
                    End If

                    ' Riders are grossed up by the same tax factor as mortality, so the
                    ' service-tax figure below can strip both in one step.
                    arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene1 = objEBIParameters.GetTax(arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene1, dblServicetaxRate1)
                    arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene2 = objEBIParameters.GetTax(arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene2, dblServicetaxRate1)

                    ' RGF charges exist only when the option is on and only in years 1–5.
                    ' Otherwise every RGF field is set to zero, so the running totals and fund
                    ' formulas below see zero.
                    If EbiInput.RGF = True Then
                        If eachYear > 5 Then
                            arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene1 = 0
                            arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene2 = 0
                            arrPW_Data(eachYear - 1, eachMonth).RGFChargeYieldScene1 = 0
                            arrPW_Data(eachYear - 1, eachMonth).RGFChargeYieldScene2 = 0
                        Else

                            ' In year 1 month 1 the whole first allocation sits in the RGF fund,
                            ' so it bears all admin, mortality and rider charges. The yield
                            ' version bears only the admin charge, net of the tax factor.
                            If eachYear = 1 And eachMonth = 1 Then
                                arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene1 = arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge + arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene1 + arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene1
                                arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene2 = arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge + arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene2 + arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene2

                                'Changed base formula
                                arrPW_Data(eachYear - 1, eachMonth).RGFChargeYieldScene1 = arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge / dblServicetaxRate1

                                'Changed base formula
                                arrPW_Data(eachYear - 1, eachMonth).RGFChargeYieldScene2 = arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge / dblServicetaxRate1
                            Else

                                If eachMonth = 1 Then


                                    ' After the first month, the deductions fall on the RGF fund
                                    ' in proportion to its share of (this month's investable
                                    ' amount + last month's total fund). Example: deductions
                                    ' 1,000, RGF fund 60,000, investable 10,000 and total fund
                                    ' 90,000 give 1,000 × 60,000 / 100,000 = 600. A zero
                                    ' denominator yields NaN or Infinity rather than an exception.
                                    arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene1 = (arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge + arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene1 + arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene1) * arrPW_Data(eachYear - 2, 12).FundValueForRGFScene1 / (arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment + arrPW_Data(eachYear - 2, 12).FundValueScene1)
                                    arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene2 = (arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge + arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene2 + arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene2) * arrPW_Data(eachYear - 2, 12).FundValueForRGFScene2 / (arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment + arrPW_Data(eachYear - 2, 12).FundValueScene2)

                                    'Changed base formula
                                    arrPW_Data(eachYear - 1, eachMonth).RGFChargeYieldScene1 = arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge / dblServicetaxRate1 * arrPW_Data(eachYear - 2, 12).FundValueForRGFYieldScene1 / (dblhelperForAmountAvailableForInvestmentYield + arrPW_Data(eachYear - 2, 12).FundValueForYieldScene1)

                                    'Changed base formula
                                    arrPW_Data(eachYear - 1, eachMonth).RGFChargeYieldScene2 = arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge / dblServicetaxRate1 * arrPW_Data(eachYear - 2, 12).FundValueForRGFYieldScene2 / (dblhelperForAmountAvailableForInvestmentYield + arrPW_Data(eachYear - 2, 12).FundValueForYieldScene2)

                                Else

                                    ' The same proportional split, but the previous values come
                                    ' from the prior month of the same year.
                                    arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene1 = (arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge + arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene1 + arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene1) * arrPW_Data(eachYear - 1, eachMonth - 1).FundValueForRGFScene1 / (arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment + arrPW_Data(eachYear - 1, eachMonth - 1).FundValueScene1)
                                    arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene2 = (arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge + arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene2 + arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene2) * arrPW_Data(eachYear - 1, eachMonth - 1).FundValueForRGFScene2 / (arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment + arrPW_Data(eachYear - 1, eachMonth - 1).FundValueScene2)

                                    'Changed base formula
                                    arrPW_Data(eachYear - 1, eachMonth).RGFChargeYieldScene1 = arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge / dblServicetaxRate1 * arrPW_Data(eachYear - 1, eachMonth - 1).FundValueForRGFYieldScene1 / (dblhelperForAmountAvailableForInvestmentYield + arrPW_Data(eachYear - 1, eachMonth - 1).FundValueForYieldScene1)

                                    'Changed base formula
                                    arrPW_Data(eachYear - 1, eachMonth).RGFChargeYieldScene2 = arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge / dblServicetaxRate1 * arrPW_Data(eachYear - 1, eachMonth - 1).FundValueForRGFYieldScene2 / (dblhelperForAmountAvailableForInvestmentYield + arrPW_Data(eachYear - 1, eachMonth - 1).FundValueForYieldScene2)
                                End If
                            End If

                        End If

                        ' Combined monthly charge on the RGF fund: (previous RGF fund − its share
                        ' of deductions) × scene growth × total guarantee rate × tax factor. In
                        ' the first month the base is the whole investable amount. Example: a base
                        ' of 100,000 at FV_NME and ≈ 0.00125, with factor 1, gives about 126.
                        If eachYear > 5 Then
                            arrPW_Data(eachYear - 1, eachMonth).RGFScene1 = 0
                            arrPW_Data(eachYear - 1, eachMonth).RGFScene2 = 0
                        Else
                            'Modified RGFScene1 formula as given in base doc

                            If eachYear = 1 And eachMonth = 1 Then
                                arrPW_Data(eachYear - 1, eachMonth).RGFScene1 = (arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment - arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene1) * FV_NME * dblDailyTotalGuarantyCharge * dblServicetaxRate1
                                arrPW_Data(eachYear - 1, eachMonth).RGFScene2 = (arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment - arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene2) * FV_NME_LC * dblDailyTotalGuarantyCharge * dblServicetaxRate1

                            Else

                                If eachMonth = 1 Then
                                    arrPW_Data(eachYear - 1, eachMonth).RGFScene1 = (arrPW_Data(eachYear - 2, 12).FundValueForRGFScene1 - arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene1) * FV_NME * dblDailyTotalGuarantyCharge * dblServicetaxRate1
                                    arrPW_Data(eachYear - 1, eachMonth).RGFScene2 = (arrPW_Data(eachYear - 2, 12).FundValueForRGFScene2 - arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene2) * FV_NME_LC * dblDailyTotalGuarantyCharge * dblServicetaxRate1
                                Else
                                    arrPW_Data(eachYear - 1, eachMonth).RGFScene1 = (arrPW_Data(eachYear - 1, eachMonth - 1).FundValueForRGFScene1 - arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene1) * FV_NME * dblDailyTotalGuarantyCharge * dblServicetaxRate1
                                    arrPW_Data(eachYear - 1, eachMonth).RGFScene2 = (arrPW_Data(eachYear - 1, eachMonth - 1).FundValueForRGFScene2 - arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene2) * FV_NME_LC * dblDailyTotalGuarantyCharge * dblServicetaxRate1
                                End If
                            End If

                        End If

                    Else
                        arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene1 = 0
                        arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene2 = 0
                        arrPW_Data(eachYear - 1, eachMonth).RGFChargeYieldScene1 = 0
                        arrPW_Data(eachYear - 1, eachMonth).RGFChargeYieldScene2 = 0
                        arrPW_Data(eachYear - 1, eachMonth).RGFScene1 = 0
                        arrPW_Data(eachYear - 1, eachMonth).RGFScene2 = 0
                    End If


                    ' Cumulative RGF charges run across all months. From year 6 the charges are
                    ' zero, so the totals stop changing after year 5.
                    dblRGFFund_Scene_Scene1 = dblRGFFund_Scene_Scene1 + arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene1
                    dblRGFFund_Scene_Scene2 = dblRGFFund_Scene_Scene2 + arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene2
                    dblRGFFundYield_Scene1 = dblRGFFundYield_Scene1 + arrPW_Data(eachYear - 1, eachMonth).RGFChargeYieldScene1
                    dblRGFFundYield_Scene2 = dblRGFFundYield_Scene2 + arrPW_Data(eachYear - 1, eachMonth).RGFChargeYieldScene2

                    ' The RGF charge is split in two. FundManagementChargeForRGF takes the
                    ' mortality-rate share of it, and the guarantee charge takes the addition-rate
                    ' share of that part. Example: an RGF charge of 100 gives 100 ×
                    ' 0.00104/0.00125 ≈ 83.4, then 83.4 × 0.000208/0.00125 ≈ 13.9.
                    arrPW_Data(eachYear - 1, eachMonth).FundManagementChargeForRGFScene1 = arrPW_Data(eachYear - 1, eachMonth).RGFScene1 * dblDailyMortaCharge / dblDailyTotalGuarantyCharge
                    arrPW_Data(eachYear - 1, eachMonth).FundManagementChargeForRGFScene2 = arrPW_Data(eachYear - 1, eachMonth).RGFScene2 * dblDailyMortaCharge / dblDailyTotalGuarantyCharge
                    arrPW_Data(eachYear - 1, eachMonth).RGFGuaranteeChargeScene1 = arrPW_Data(eachYear - 1, eachMonth).FundManagementChargeForRGFScene1 * dblDailyAdditionGuarantyCharge / dblDailyTotalGuarantyCharge
                    arrPW_Data(eachYear - 1, eachMonth).RGFGuaranteeChargeScene2 = arrPW_Data(eachYear - 1, eachMonth).FundManagementChargeForRGFScene2 * dblDailyAdditionGuarantyCharge / dblDailyTotalGuarantyCharge


                    ' Base for the fixed fund's FMC. From year 6 there is a single fund, so the
                    ' base is the investable amount + last month's total fund − admin, rider and
                    ' mortality charges.
                    If eachYear > 5 Then

                        If eachMonth = 1 Then
                            '### refer formula doent for column N (in table 4) and O ( in table 5)
                            dblAmountAvailableForInvestment_Scene1_Helper = arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment + arrPW_Data(eachYear - 2, 12).FundValueScene1 - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge - arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene1 - arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene1
                            dblAmountAvailableForInvestment_Scene2_Helper = arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment + arrPW_Data(eachYear - 2, 12).FundValueScene2 - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge - arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene2 - arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene2
                        Else
                            dblAmountAvailableForInvestment_Scene1_Helper = arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment + arrPW_Data(eachYear - 1, eachMonth - 1).FundValueScene1 - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge - arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene1 - arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene1
                            dblAmountAvailableForInvestment_Scene2_Helper = arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment + arrPW_Data(eachYear - 1, eachMonth - 1).FundValueScene2 - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge - arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene2 - arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene2


                        End If

                    Else
                        ' In year 1 month 1 with RGF on, everything went to the RGF fund, so the
                        ' fixed base is zero. Without RGF the RGF charge is zero and the base is
                        ' the investable amount less the deductions.
                        If eachYear = 1 And eachMonth = 1 Then
                            If EbiInput.RGF = True Then
                                dblAmountAvailableForInvestment_Scene1_Helper = 0
                                dblAmountAvailableForInvestment_Scene2_Helper = 0
                            Else
                                dblAmountAvailableForInvestment_Scene1_Helper = arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge - arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene1 - arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene1 + arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene1
                                dblAmountAvailableForInvestment_Scene2_Helper = arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge - arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene2 - arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene2 + arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene2
                            End If

                        Else
                            ' In years 1–5 after the first month, the fixed fund continues from
                            ' its own previous value (FundValueForFXorLC). It takes the full
                            ' deductions and gets back the RGF fund's share, so it bears only its
                            ' own part.
                            If eachMonth = 1 Then
                                dblAmountAvailableForInvestment_Scene1_Helper = arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment + arrPW_Data(eachYear - 2, 12).FundValueForFXorLCScene1 - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge - arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene1 - arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene1 + arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene1
                                dblAmountAvailableForInvestment_Scene2_Helper = arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment + arrPW_Data(eachYear - 2, 12).FundValueForFXorLCScene2 - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge - arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene2 - arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene2 + arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene2

                            Else

                                dblAmountAvailableForInvestment_Scene1_Helper = arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment + arrPW_Data(eachYear - 1, eachMonth - 1).FundValueForFXorLCScene1 - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge - arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene1 - arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene1 + arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene1
                                dblAmountAvailableForInvestment_Scene2_Helper = arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment + arrPW_Data(eachYear - 1, eachMonth - 1).FundValueForFXorLCScene2 - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge - arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene2 - arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene2 + arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene2


                            End If
                        End If


                    End If

                    ' Tax on fund charges: base × growth × dblServicetaxRate × (factor − 1). It is
                    ' zero whenever the factor is 1.
                    arrPW_Data(eachYear - 1, eachMonth).FCMServiceTaxScene1 = dblAmountAvailableForInvestment_Scene1_Helper * FV_NME * dblServicetaxRate * (dblServicetaxRate1 - 1)
                    arrPW_Data(eachYear - 1, eachMonth).FCMServiceTaxScene2 = dblAmountAvailableForInvestment_Scene2_Helper * FV_NME_LC * dblServicetaxRate * (dblServicetaxRate1 - 1)

                    'Changed formula as instructed, despite referring the formula document
                    arrPW_Data(eachYear - 1, eachMonth).FundManagementChargeForFixedScene1 = dblAmountAvailableForInvestment_Scene1_Helper * FV_NME * dblMonthlyInvestmentMgmtCharges + arrPW_Data(eachYear - 1, eachMonth).FCMServiceTaxScene1
                    arrPW_Data(eachYear - 1, eachMonth).FundManagementChargeForFixedScene2 = dblAmountAvailableForInvestment_Scene2_Helper * FV_NME_LC * dblMonthlyInvestmentMgmtCharges + arrPW_Data(eachYear - 1, eachMonth).FCMServiceTaxScene2

                    arrPW_Data(eachYear - 1, eachMonth).FundManagementChargeScene1 = arrPW_Data(eachYear - 1, eachMonth).FundManagementChargeForFixedScene1 + arrPW_Data(eachYear - 1, eachMonth).FundManagementChargeForRGFScene1
                    arrPW_Data(eachYear - 1, eachMonth).FundManagementChargeScene2 = arrPW_Data(eachYear - 1, eachMonth).FundManagementChargeForFixedScene2 + arrPW_Data(eachYear - 1, eachMonth).FundManagementChargeForRGFScene2


                    arrPW_Data(eachYear - 1, eachMonth).FundManagementChargeScene1 = dblAmountAvailableForInvestment_Scene1_Helper * FV_NME * dblMonthlyInvestmentMgmtCharges + arrPW_Data(eachYear - 1, eachMonth).FCMServiceTaxScene1
                    arrPW_Data(eachYear - 1, eachMonth).FundManagementChargeScene2 = dblAmountAvailableForInvestment_Scene2_Helper * FV_NME_LC * dblMonthlyInvestmentMgmtCharges + arrPW_Data(eachYear - 1, eachMonth).FCMServiceTaxScene2

                    ' Total charge for the month per scene; it is kept for the record and not
                    ' subtracted from any fund here.
                    arrPW_Data(eachYear - 1, eachMonth).TotalChargeScene1 = arrPW_Data(eachYear - 1, eachMonth).PremiumAllocationCharge + arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge + arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene1 + arrPW_Data(eachYear - 1, eachMonth).FundManagementChargeScene1 + arrPW_Data(eachYear - 1, eachMonth).RGFGuaranteeChargeScene1 + arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene1
                    arrPW_Data(eachYear - 1, eachMonth).TotalChargeScene2 = arrPW_Data(eachYear - 1, eachMonth).PremiumAllocationCharge + arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge + arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene2 + arrPW_Data(eachYear - 1, eachMonth).FundManagementChargeScene2 + arrPW_Data(eachYear - 1, eachMonth).RGFGuaranteeChargeScene2 + arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene2

                    ' The tax inside the grossed-up mortality and rider charges is gross −
                    ' gross/factor, and the FMC tax is added to it. Example: 1,103 gross at factor
                    ' 1.103 gives 103.
                    arrPW_Data(eachYear - 1, eachMonth).Servicetax1 = arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene1 + arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene1 - (arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene1 + arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene1) / dblServicetaxRate1 + arrPW_Data(eachYear - 1, eachMonth).FCMServiceTaxScene1
                    arrPW_Data(eachYear - 1, eachMonth).Servicetax2 = arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene2 + arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene2 - (arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene2 + arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene2) / dblServicetaxRate1 + arrPW_Data(eachYear - 1, eachMonth).FCMServiceTaxScene2

                    ' RGF fund values exist only in years 1–5. From year 6 they are zero, and the
                    ' RGF money survives inside FundValueScene, which the single-fund base then
                    ' continues from.
                    If EbiInput.RGF = True Then
                        If eachYear > 5 Then
                            arrPW_Data(eachYear - 1, eachMonth).FundValueForRGFScene1 = 0
                            arrPW_Data(eachYear - 1, eachMonth).FundValueForRGFScene2 = 0
                            arrPW_Data(eachYear - 1, eachMonth).FundValueForRGFYieldScene1 = 0
                            arrPW_Data(eachYear - 1, eachMonth).FundValueForRGFYieldScene2 = 0
                        Else
                            ' Main RGF fund: (base − RGF share of deductions) × growth × (1 −
                            ' total guarantee rate × tax factor). Yield RGF fund: the same roll,
                            ' but net of the addition guarantee rate only and without the tax
                            ' factor.
                            If eachYear = 1 And eachMonth = 1 Then

                                'Modified Fund Value For RGF Scene1 as per base doc 
                                dblFundValueForRGFScene_Scene1 = (arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment - arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene1) * FV_NME * (1 - dblDailyTotalGuarantyCharge * dblServicetaxRate1)
                                dblFundValueForRGFScene_Scene2 = (arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment - arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene2) * FV_NME_LC * (1 - dblDailyTotalGuarantyCharge * dblServicetaxRate1)

                                'Modified fund for whether RGf yields
                                dblFundValueForRGFYieldScene_Scene1 = (dblhelperForAmountAvailableForInvestmentYield - arrPW_Data(eachYear - 1, eachMonth).RGFChargeYieldScene1) * FV_NME * (1 - dblDailyAdditionGuarantyCharge)
                                dblFundValueForRGFYieldScene_Scene2 = (dblhelperForAmountAvailableForInvestmentYield - arrPW_Data(eachYear - 1, eachMonth).RGFChargeYieldScene2) * FV_NME_LC * (1 - dblDailyAdditionGuarantyCharge)
                            Else

                                If eachMonth = 1 Then
                                    dblFundValueForRGFScene_Scene1 = (arrPW_Data(eachYear - 2, 12).FundValueForRGFScene1 - arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene1) * FV_NME * (1 - dblDailyTotalGuarantyCharge * dblServicetaxRate1)
                                    dblFundValueForRGFScene_Scene2 = (arrPW_Data(eachYear - 2, 12).FundValueForRGFScene2 - arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene2) * FV_NME_LC * (1 - dblDailyTotalGuarantyCharge * dblServicetaxRate1)
                                    dblFundValueForRGFYieldScene_Scene1 = (arrPW_Data(eachYear - 2, 12).FundValueForRGFYieldScene1 - arrPW_Data(eachYear - 1, eachMonth).RGFChargeYieldScene1) * FV_NME * (1 - dblDailyAdditionGuarantyCharge)
                                    dblFundValueForRGFYieldScene_Scene2 = (arrPW_Data(eachYear - 2, 12).FundValueForRGFYieldScene2 - arrPW_Data(eachYear - 1, eachMonth).RGFChargeYieldScene2) * FV_NME_LC * (1 - dblDailyAdditionGuarantyCharge)
                                Else

                                    dblFundValueForRGFScene_Scene1 = (arrPW_Data(eachYear - 1, eachMonth - 1).FundValueForRGFScene1 - arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene1) * FV_NME * (1 - dblDailyTotalGuarantyCharge * dblServicetaxRate1)
                                    dblFundValueForRGFScene_Scene2 = (arrPW_Data(eachYear - 1, eachMonth - 1).FundValueForRGFScene2 - arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene2) * FV_NME_LC * (1 - dblDailyTotalGuarantyCharge * dblServicetaxRate1)
                                    dblFundValueForRGFYieldScene_Scene1 = (arrPW_Data(eachYear - 1, eachMonth - 1).FundValueForRGFYieldScene1 - arrPW_Data(eachYear - 1, eachMonth).RGFChargeYieldScene1) * FV_NME * (1 - dblDailyAdditionGuarantyCharge)
                                    dblFundValueForRGFYieldScene_Scene2 = (arrPW_Data(eachYear - 1, eachMonth - 1).FundValueForRGFYieldScene2 - arrPW_Data(eachYear - 1, eachMonth).RGFChargeYieldScene2) * FV_NME_LC * (1 - dblDailyAdditionGuarantyCharge)

                                End If
                            End If

                            ' At the end of year 5 the RGF fund is floored at (first month's
                            ' investable amount − all RGF charges so far) × 1.37. Example: 100,000
                            ' − 8,000 = 92,000, which gives 126,040. Row year − 5 is row 0, the
                            ' first policy year.
                            If eachYear = 5 And eachMonth = 12 Then
                                dblFundValueForRGF_PriceRiseScene_Scene1 = (arrPW_Data(eachYear - 5, 1).AmountAvailableForInvestment - dblRGFFund_Scene_Scene1) * dblRGFmultiplier
                                dblFundValueForRGF_PriceRiseScene_Scene2 = (arrPW_Data(eachYear - 5, 1).AmountAvailableForInvestment - dblRGFFund_Scene_Scene2) * dblRGFmultiplier

                                dblFundValueForRGFYield_PriceRiseScene_Scene1 = (dblFirstAmountAvailableForInvestmentYield - dblRGFFundYield_Scene1) * dblRGFmultiplier
                                dblFundValueForRGFYield_PriceRiseScene_Scene2 = (dblFirstAmountAvailableForInvestmentYield - dblRGFFundYield_Scene2) * dblRGFmultiplier

                            Else
                                dblFundValueForRGF_PriceRiseScene_Scene1 = 0
                                dblFundValueForRGF_PriceRiseScene_Scene2 = 0
                                dblFundValueForRGFYield_PriceRiseScene_Scene1 = 0
                                dblFundValueForRGFYield_PriceRiseScene_Scene2 = 0
                            End If

                            ' Max keeps the rolled value unless the floor is higher. In months
                            ' with a zero floor, a negative rolled value becomes zero.
                            arrPW_Data(eachYear - 1, eachMonth).FundValueForRGFScene1 = Max(dblFundValueForRGFScene_Scene1, dblFundValueForRGF_PriceRiseScene_Scene1)
                            arrPW_Data(eachYear - 1, eachMonth).FundValueForRGFScene2 = Max(dblFundValueForRGFScene_Scene2, dblFundValueForRGF_PriceRiseScene_Scene2)
                            arrPW_Data(eachYear - 1, eachMonth).FundValueForRGFYieldScene1 = Max(dblFundValueForRGFYieldScene_Scene1, dblFundValueForRGFYield_PriceRiseScene_Scene1)
                            arrPW_Data(eachYear - 1, eachMonth).FundValueForRGFYieldScene2 = Max(dblFundValueForRGFYieldScene_Scene2, dblFundValueForRGFYield_PriceRiseScene_Scene2)
                        End If
                    Else
                        arrPW_Data(eachYear - 1, eachMonth).FundValueForRGFScene1 = 0
                        arrPW_Data(eachYear - 1, eachMonth).FundValueForRGFScene2 = 0
                        arrPW_Data(eachYear - 1, eachMonth).FundValueForRGFYieldScene1 = 0
                        arrPW_Data(eachYear - 1, eachMonth).FundValueForRGFYieldScene2 = 0
                    End If

                    ' Fixed-fund base before growth and FMC, built like the FMC base above. The
                    ' yield variant deducts only the admin charge, and in years 1–5 it adds back
                    ' the RGF yield share.
                    If eachYear > 5 Then

                        If eachMonth = 1 Then

                            dblFundValueForFixedScene_Scene1 = arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment + arrPW_Data(eachYear - 2, 12).FundValueScene1 - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge - arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene1 - arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene1
                            dblFundValueForFixedScene_Scene2 = arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment + arrPW_Data(eachYear - 2, 12).FundValueScene2 - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge - arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene2 - arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene2

                            dblFundValueForFixedYieldScene_Scene1 = dblhelperForAmountAvailableForInvestmentYield + arrPW_Data(eachYear - 2, 12).FundValueForYieldScene1 - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge
                            dblFundValueForFixedYieldScene_Scene2 = dblhelperForAmountAvailableForInvestmentYield + arrPW_Data(eachYear - 2, 12).FundValueForYieldScene2 - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge
                        Else
                            dblFundValueForFixedScene_Scene1 = arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment + arrPW_Data(eachYear - 1, eachMonth - 1).FundValueScene1 - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge - arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene1 - arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene1
                            dblFundValueForFixedScene_Scene2 = arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment + arrPW_Data(eachYear - 1, eachMonth - 1).FundValueScene2 - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge - arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene2 - arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene2

                            dblFundValueForFixedYieldScene_Scene1 = dblhelperForAmountAvailableForInvestmentYield + arrPW_Data(eachYear - 1, eachMonth - 1).FundValueForYieldScene1 - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge
                            dblFundValueForFixedYieldScene_Scene2 = dblhelperForAmountAvailableForInvestmentYield + arrPW_Data(eachYear - 1, eachMonth - 1).FundValueForYieldScene2 - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge

                        End If
                    Else

                        ' This mirrors the FMC base: all four values are zero when the first
                        ' allocation sits entirely in the RGF fund.
                        If eachYear = 1 And eachMonth = 1 Then
                            If EbiInput.RGF = True Then
                                dblFundValueForFixedScene_Scene1 = 0
                                dblFundValueForFixedScene_Scene2 = 0
                                dblFundValueForFixedYieldScene_Scene1 = 0
                                dblFundValueForFixedYieldScene_Scene2 = 0
                            Else
                                dblFundValueForFixedScene_Scene1 = arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge - arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene1 - arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene1 + arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene1
                                dblFundValueForFixedScene_Scene2 = arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge - arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene2 - arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene2 + arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene2

                                dblFundValueForFixedYieldScene_Scene1 = dblhelperForAmountAvailableForInvestmentYield - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge + arrPW_Data(eachYear - 1, eachMonth).RGFChargeYieldScene1
                                dblFundValueForFixedYieldScene_Scene2 = dblhelperForAmountAvailableForInvestmentYield - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge + arrPW_Data(eachYear - 1, eachMonth).RGFChargeYieldScene2
                            End If
                        Else
                            If eachMonth = 1 Then
                                dblFundValueForFixedScene_Scene1 = arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment + arrPW_Data(eachYear - 2, 12).FundValueForFXorLCScene1 - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge - arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene1 - arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene1 + arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene1
                                dblFundValueForFixedScene_Scene2 = arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment + arrPW_Data(eachYear - 2, 12).FundValueForFXorLCScene2 - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge - arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene2 - arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene2 + arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene2

                                dblFundValueForFixedYieldScene_Scene1 = dblhelperForAmountAvailableForInvestmentYield + arrPW_Data(eachYear - 2, 12).FundValueForFXorLCYieldScene1 - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge + arrPW_Data(eachYear - 1, eachMonth).RGFChargeYieldScene1
                                dblFundValueForFixedYieldScene_Scene2 = dblhelperForAmountAvailableForInvestmentYield + arrPW_Data(eachYear - 2, 12).FundValueForFXorLCYieldScene2 - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge + arrPW_Data(eachYear - 1, eachMonth).RGFChargeYieldScene2

                            Else
                                dblFundValueForFixedScene_Scene1 = arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment + arrPW_Data(eachYear - 1, eachMonth - 1).FundValueForFXorLCScene1 - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge - arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene1 - arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene1 + arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene1
                                dblFundValueForFixedScene_Scene2 = arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment + arrPW_Data(eachYear - 1, eachMonth - 1).FundValueForFXorLCScene2 - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge - arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene2 - arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene2 + arrPW_Data(eachYear - 1, eachMonth).RGFChargeScene2

                                dblFundValueForFixedYieldScene_Scene1 = dblhelperForAmountAvailableForInvestmentYield + arrPW_Data(eachYear - 1, eachMonth - 1).FundValueForFXorLCYieldScene1 - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge + arrPW_Data(eachYear - 1, eachMonth).RGFChargeYieldScene1
                                dblFundValueForFixedYieldScene_Scene2 = dblhelperForAmountAvailableForInvestmentYield + arrPW_Data(eachYear - 1, eachMonth - 1).FundValueForFXorLCYieldScene2 - arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge + arrPW_Data(eachYear - 1, eachMonth).RGFChargeYieldScene2

                            End If
                        End If

                    End If


                    ' Fixed fund after growth and FMC; from year 6 it is the whole fund before any
                    ' addition. The yield version applies the FMC as a plain rate, without tax.
                    arrPW_Data(eachYear - 1, eachMonth).FundValueForFXorLCScene1 = (dblFundValueForFixedScene_Scene1 * FV_NME - arrPW_Data(eachYear - 1, eachMonth).FundManagementChargeScene1)

                    arrPW_Data(eachYear - 1, eachMonth).FundValueForFXorLCScene2 = (dblFundValueForFixedScene_Scene2 * FV_NME_LC - arrPW_Data(eachYear - 1, eachMonth).FundManagementChargeScene2)
                    arrPW_Data(eachYear - 1, eachMonth).FundValueForFXorLCYieldScene1 = dblFundValueForFixedYieldScene_Scene1 * FV_NME * (1 - dblMonthlyInvestmentMgmtCharges)
                    arrPW_Data(eachYear - 1, eachMonth).FundValueForFXorLCYieldScene2 = dblFundValueForFixedYieldScene_Scene2 * FV_NME_LC * (1 - dblMonthlyInvestmentMgmtCharges)

                    ' Reset every month so that AdditionToFund is nonzero only at the addition
                    ' points.
                    dblFixedFundValueForRGF1 = 0
                    dblFixedFundValueForRGF2 = 0
                    dblFixedFundValueForRGFYield1 = 0
                    dblFixedFundValueForRGFYield2 = 0
                    ' Additions are made at the end of years 10, 15, 20, 25 and 30. Each is 2% of
                    ' the average of eight quarter-end fixed-fund values: months 12, 9, 6 and 3 of
                    ' this year and of last year. Example: an average of 500,000 gives 10,000. The
                    ' current month's value is taken before the addition is applied.
                    If eachYear > 9 And eachYear < 31 Then

                        If eachYear Mod 5 = 0 And eachMonth = 12 Then
                            '### current FundValueForFXorLCScene1 + the last 8 quaterlies FundValueForFXorLCScene1 / 8 * 2 %

                            dblFixedFundValueForRGF1 = dblFixedFundValueForRGF1 + arrPW_Data(eachYear - 1, eachMonth - 0).FundValueForFXorLCScene1
                            dblFixedFundValueForRGF1 = dblFixedFundValueForRGF1 + arrPW_Data(eachYear - 1, eachMonth - 3).FundValueForFXorLCScene1
                            dblFixedFundValueForRGF1 = dblFixedFundValueForRGF1 + arrPW_Data(eachYear - 1, eachMonth - 6).FundValueForFXorLCScene1
                            dblFixedFundValueForRGF1 = dblFixedFundValueForRGF1 + arrPW_Data(eachYear - 1, eachMonth - 9).FundValueForFXorLCScene1
                            dblFixedFundValueForRGF1 = dblFixedFundValueForRGF1 + arrPW_Data(eachYear - 2, eachMonth - 0).FundValueForFXorLCScene1
                            dblFixedFundValueForRGF1 = dblFixedFundValueForRGF1 + arrPW_Data(eachYear - 2, eachMonth - 3).FundValueForFXorLCScene1
                            dblFixedFundValueForRGF1 = dblFixedFundValueForRGF1 + arrPW_Data(eachYear - 2, eachMonth - 6).FundValueForFXorLCScene1
                            dblFixedFundValueForRGF1 = dblFixedFundValueForRGF1 + arrPW_Data(eachYear - 2, eachMonth - 9).FundValueForFXorLCScene1
                            dblFixedFundValueForRGF1 = dblFixedFundValueForRGF1 / 8 * 0.02

                            dblFixedFundValueForRGF2 = dblFixedFundValueForRGF2 + arrPW_Data(eachYear - 1, eachMonth - 0).FundValueForFXorLCScene2
                            dblFixedFundValueForRGF2 = dblFixedFundValueForRGF2 + arrPW_Data(eachYear - 1, eachMonth - 3).FundValueForFXorLCScene2
                            dblFixedFundValueForRGF2 = dblFixedFundValueForRGF2 + arrPW_Data(eachYear - 1, eachMonth - 6).FundValueForFXorLCScene2
                            dblFixedFundValueForRGF2 = dblFixedFundValueForRGF2 + arrPW_Data(eachYear - 1, eachMonth - 9).FundValueForFXorLCScene2
                            dblFixedFundValueForRGF2 = dblFixedFundValueForRGF2 + arrPW_Data(eachYear - 2, eachMonth - 0).FundValueForFXorLCScene2
                            dblFixedFundValueForRGF2 = dblFixedFundValueForRGF2 + arrPW_Data(eachYear - 2, eachMonth - 3).FundValueForFXorLCScene2
                            dblFixedFundValueForRGF2 = dblFixedFundValueForRGF2 + arrPW_Data(eachYear - 2, eachMonth - 6).FundValueForFXorLCScene2
                            dblFixedFundValueForRGF2 = dblFixedFundValueForRGF2 + arrPW_Data(eachYear - 2, eachMonth - 9).FundValueForFXorLCScene2
                            dblFixedFundValueForRGF2 = dblFixedFundValueForRGF2 / 8 * 0.02

                            dblFixedFundValueForRGFYield1 = dblFixedFundValueForRGFYield1 + arrPW_Data(eachYear - 1, eachMonth - 0).FundValueForFXorLCYieldScene1
                            dblFixedFundValueForRGFYield1 = dblFixedFundValueForRGFYield1 + arrPW_Data(eachYear - 1, eachMonth - 3).FundValueForFXorLCYieldScene1
                            dblFixedFundValueForRGFYield1 = dblFixedFundValueForRGFYield1 + arrPW_Data(eachYear - 1, eachMonth - 6).FundValueForFXorLCYieldScene1
                            dblFixedFundValueForRGFYield1 = dblFixedFundValueForRGFYield1 + arrPW_Data(eachYear - 1, eachMonth - 9).FundValueForFXorLCYieldScene1
                            dblFixedFundValueForRGFYield1 = dblFixedFundValueForRGFYield1 + arrPW_Data(eachYear - 2, eachMonth - 0).FundValueForFXorLCYieldScene1
                            dblFixedFundValueForRGFYield1 = dblFixedFundValueForRGFYield1 + arrPW_Data(eachYear - 2, eachMonth - 3).FundValueForFXorLCYieldScene1
                            dblFixedFundValueForRGFYield1 = dblFixedFundValueForRGFYield1 + arrPW_Data(eachYear - 2, eachMonth - 6).FundValueForFXorLCYieldScene1
                            dblFixedFundValueForRGFYield1 = dblFixedFundValueForRGFYield1 + arrPW_Data(eachYear - 2, eachMonth - 9).FundValueForFXorLCYieldScene1
                            dblFixedFundValueForRGFYield1 = dblFixedFundValueForRGFYield1 / 8 * 0.02

                            dblFixedFundValueForRGFYield2 = dblFixedFundValueForRGFYield2 + arrPW_Data(eachYear - 1, eachMonth - 0).FundValueForFXorLCYieldScene2
                            dblFixedFundValueForRGFYield2 = dblFixedFundValueForRGFYield2 + arrPW_Data(eachYear - 1, eachMonth - 3).FundValueForFXorLCYieldScene2
                            dblFixedFundValueForRGFYield2 = dblFixedFundValueForRGFYield2 + arrPW_Data(eachYear - 1, eachMonth - 6).FundValueForFXorLCYieldScene2
                            dblFixedFundValueForRGFYield2 = dblFixedFundValueForRGFYield2 + arrPW_Data(eachYear - 1, eachMonth - 9).FundValueForFXorLCYieldScene2
                            dblFixedFundValueForRGFYield2 = dblFixedFundValueForRGFYield2 + arrPW_Data(eachYear - 2, eachMonth - 0).FundValueForFXorLCYieldScene2
                            dblFixedFundValueForRGFYield2 = dblFixedFundValueForRGFYield2 + arrPW_Data(eachYear - 2, eachMonth - 3).FundValueForFXorLCYieldScene2
                            dblFixedFundValueForRGFYield2 = dblFixedFundValueForRGFYield2 + arrPW_Data(eachYear - 2, eachMonth - 6).FundValueForFXorLCYieldScene2
                            dblFixedFundValueForRGFYield2 = dblFixedFundValueForRGFYield2 + arrPW_Data(eachYear - 2, eachMonth - 9).FundValueForFXorLCYieldScene2
                            dblFixedFundValueForRGFYield2 = dblFixedFundValueForRGFYield2 / 8 * 0.02

                        End If

                    End If

                    ' Only the scene additions are recorded here; the yield additions go straight
                    ' into FundValueForYield.
                    arrPW_Data(eachYear - 1, eachMonth).AdditionToFundScene1 = dblFixedFundValueForRGF1
                    arrPW_Data(eachYear - 1, eachMonth).AdditionToFundScene2 = dblFixedFundValueForRGF2

                    ' Total fund = fixed fund after growth and charge, plus the RGF fund, plus any
                    ' addition. From year 6 the fixed fund continues from this total.
                    arrPW_Data(eachYear - 1, eachMonth).FundValueScene1 = dblFundValueForFixedScene_Scene1 * FV_NME - arrPW_Data(eachYear - 1, eachMonth).FundManagementChargeScene1 + arrPW_Data(eachYear - 1, eachMonth).FundValueForRGFScene1 + dblFixedFundValueForRGF1
                    arrPW_Data(eachYear - 1, eachMonth).FundValueScene2 = dblFundValueForFixedScene_Scene2 * FV_NME_LC - arrPW_Data(eachYear - 1, eachMonth).FundManagementChargeScene2 + arrPW_Data(eachYear - 1, eachMonth).FundValueForRGFScene2 + dblFixedFundValueForRGF2

                    ' Yield fund total = fixed yield part + RGF yield part + yield addition. It
                    ' feeds the next month and, after the last month, the IRR.
                    arrPW_Data(eachYear - 1, eachMonth).FundValueForYieldScene1 = arrPW_Data(eachYear - 1, eachMonth).FundValueForFXorLCYieldScene1 + arrPW_Data(eachYear - 1, eachMonth).FundValueForRGFYieldScene1 + dblFixedFundValueForRGFYield1
                    arrPW_Data(eachYear - 1, eachMonth).FundValueForYieldScene2 = arrPW_Data(eachYear - 1, eachMonth).FundValueForFXorLCYieldScene2 + arrPW_Data(eachYear - 1, eachMonth).FundValueForRGFYieldScene2 + dblFixedFundValueForRGFYield2


                    ' In month 12 the surrender factor of the next policy year is used, otherwise
                    ' the current year's. Example: December of year 3 uses year 4's factor. The
                    ' third argument is 1 minus the table value.
                    If eachMonth Mod 12 = 0 Then
                        arrPW_Data(eachYear - 1, eachMonth).SurrenderValueScene1 = EBIParameters.GetSurrenderValueNoDiv(arrPW_Data(eachYear - 1, eachMonth).FundValueScene1, eachYear + 1, 1 - objEBIParameters.getSurrenderValueForPW(eachYear + 1))
                        arrPW_Data(eachYear - 1, eachMonth).SurrenderValueScene2 = EBIParameters.GetSurrenderValueNoDiv(arrPW_Data(eachYear - 1, eachMonth).FundValueScene2, eachYear + 1, 1 - objEBIParameters.getSurrenderValueForPW(eachYear + 1))
                    Else
                        arrPW_Data(eachYear - 1, eachMonth).SurrenderValueScene1 = EBIParameters.GetSurrenderValueNoDiv(arrPW_Data(eachYear - 1, eachMonth).FundValueScene1, eachYear, 1 - objEBIParameters.getSurrenderValueForPW(eachYear))
                        arrPW_Data(eachYear - 1, eachMonth).SurrenderValueScene2 = EBIParameters.GetSurrenderValueNoDiv(arrPW_Data(eachYear - 1, eachMonth).FundValueScene2, eachYear, 1 - objEBIParameters.getSurrenderValueForPW(eachYear))
                    End If
                    ' Death benefit from the attained age, the death benefit plus the carried
                    ' top-up sum assured, and the scene's fund value.
                    arrPW_Data(eachYear - 1, eachMonth).DeathBenefitScene1 = EBIParameters.GetDeathBenefit(aPW(eachYear - 1).Age, EbiInput.DeathBenefit + dblTop_Up_SA, arrPW_Data(eachYear - 1, eachMonth).FundValueScene1, 0)
                    arrPW_Data(eachYear - 1, eachMonth).DeathBenefitScene2 = EBIParameters.GetDeathBenefit(aPW(eachYear - 1).Age, EbiInput.DeathBenefit + dblTop_Up_SA, arrPW_Data(eachYear - 1, eachMonth).FundValueScene2, 0)

                    ' Flow items are summed over the months; the annual premium here includes
                    ' top-ups.
                    aPW(eachYear - 1).AnnualPremium += arrPW_Data(eachYear - 1, eachMonth).AnnualPremium + arrPW_Data(eachYear - 1, eachMonth).TopUp
                    aPW(eachYear - 1).AdditionalUnitAllocation = aPW(eachYear - 1).AdditionalUnitAllocation + arrPW_Data(eachYear - 1, eachMonth).AdditionalUnitAllocation
                    aPW(eachYear - 1).PremiumAllocationCharge = aPW(eachYear - 1).PremiumAllocationCharge + arrPW_Data(eachYear - 1, eachMonth).PremiumAllocationCharge
                    aPW(eachYear - 1).AmountAvailableForInvestment = aPW(eachYear - 1).AmountAvailableForInvestment + arrPW_Data(eachYear - 1, eachMonth).AmountAvailableForInvestment
                    aPW(eachYear - 1).MortalityChargeScene1 = aPW(eachYear - 1).MortalityChargeScene1 + arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene1
                    aPW(eachYear - 1).MortalityChargeScene2 = aPW(eachYear - 1).MortalityChargeScene2 + arrPW_Data(eachYear - 1, eachMonth).MortalityChargeScene2
                    aPW(eachYear - 1).OtherChargeScene1 = aPW(eachYear - 1).OtherChargeScene1 + arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene1
                    aPW(eachYear - 1).OtherChargeScene2 = aPW(eachYear - 1).OtherChargeScene2 + arrPW_Data(eachYear - 1, eachMonth).OtherChargeScene2
                    aPW(eachYear - 1).PolicyAdminCharge = aPW(eachYear - 1).PolicyAdminCharge + arrPW_Data(eachYear - 1, eachMonth).PolicyAdminCharge
                    aPW(eachYear - 1).AdditionToFundScene1 = aPW(eachYear - 1).AdditionToFundScene1 + arrPW_Data(eachYear - 1, eachMonth).AdditionToFundScene1
                    aPW(eachYear - 1).AdditionToFundScene2 = aPW(eachYear - 1).AdditionToFundScene2 + arrPW_Data(eachYear - 1, eachMonth).AdditionToFundScene2
                    aPW(eachYear - 1).Servicetax1 = aPW(eachYear - 1).Servicetax1 + arrPW_Data(eachYear - 1, eachMonth).Servicetax1
                    aPW(eachYear - 1).Servicetax2 = aPW(eachYear - 1).Servicetax2 + arrPW_Data(eachYear - 1, eachMonth).Servicetax2
                    ' FMC is summed net of its tax, and that tax is summed separately in
                    ' FCMServiceTax.
                    aPW(eachYear - 1).FundManagementChargeScene1 += arrPW_Data(eachYear - 1, eachMonth).FundManagementChargeScene1 - arrPW_Data(eachYear - 1, eachMonth).FCMServiceTaxScene1
                    aPW(eachYear - 1).FundManagementChargeScene2 += arrPW_Data(eachYear - 1, eachMonth).FundManagementChargeScene2 - arrPW_Data(eachYear - 1, eachMonth).FCMServiceTaxScene2
                    aPW(eachYear - 1).RGFGuaranteeChargeScene1 = aPW(eachYear - 1).RGFGuaranteeChargeScene1 + arrPW_Data(eachYear - 1, eachMonth).RGFGuaranteeChargeScene1
                    aPW(eachYear - 1).RGFGuaranteeChargeScene2 = aPW(eachYear - 1).RGFGuaranteeChargeScene2 + arrPW_Data(eachYear - 1, eachMonth).RGFGuaranteeChargeScene2

                    ' Point-in-time values are overwritten each month, so after month 12 the year
                    ' holds December's fund, surrender and death-benefit values.
                    aPW(eachYear - 1).FundValueScene1 = arrPW_Data(eachYear - 1, eachMonth).FundValueScene1
                    aPW(eachYear - 1).FundValueScene2 = arrPW_Data(eachYear - 1, eachMonth).FundValueScene2


                    aPW(eachYear - 1).FundValueForYieldScene1 = arrPW_Data(eachYear - 1, eachMonth).FundValueForYieldScene1
                    aPW(eachYear - 1).FundValueForYieldScene2 = arrPW_Data(eachYear - 1, eachMonth).FundValueForYieldScene2
                    aPW(eachYear - 1).SurrenderValueScene1 = arrPW_Data(eachYear - 1, eachMonth).SurrenderValueScene1
                    aPW(eachYear - 1).SurrenderValueScene2 = arrPW_Data(eachYear - 1, eachMonth).SurrenderValueScene2

                    aPW(eachYear - 1).DeathBenefitScene1 = arrPW_Data(eachYear - 1, eachMonth).DeathBenefitScene1
                    aPW(eachYear - 1).DeathBenefitScene2 = arrPW_Data(eachYear - 1, eachMonth).DeathBenefitScene2


                    aPW(eachYear - 1).FCMServiceTaxScene1 = aPW(eachYear - 1).FCMServiceTaxScene1 + arrPW_Data(eachYear - 1, eachMonth).FCMServiceTaxScene1
                    aPW(eachYear - 1).FCMServiceTaxScene2 = aPW(eachYear - 1).FCMServiceTaxScene2 + arrPW_Data(eachYear - 1, eachMonth).FCMServiceTaxScene2
                    aPW(eachYear - 1).AgentCommisiondScene1 = aPW(eachYear - 1).AgentCommisiondScene1 + arrPW_Data(eachYear - 1, eachMonth).AgentCommisiondScene1
                    aPW(eachYear - 1).AgentCommisiondScene2 = aPW(eachYear - 1).AgentCommisiondScene2 + arrPW_Data(eachYear - 1, eachMonth).AgentCommisiondScene2

                    ' Monthly cash flow for the IRR: premium plus top-up as a negative amount at
                    ' slot (year − 1) × 12 + month − 1. Example: year 2 month 3 gives slot 14.
                    dblPaymentAmount(((eachYear - 1) * 12 + eachMonth) - 1) = Nothing
                    dblPaymentAmount(((eachYear - 1) * 12 + eachMonth) - 1) = -1 * (arrPW_Data(eachYear - 1, eachMonth).AnnualPremium + arrPW_Data(eachYear - 1, eachMonth).TopUp)
                Next

                ' Year-end: the summed charges are rounded to whole units.
                aPW(eachYear - 1).PremiumAllocationCharge = Math.Round(aPW(eachYear - 1).PremiumAllocationCharge)
                ' The summed monthly investable amount is replaced by premium (top-ups included) −
                ' rounded allocation charge + extra allocation.
                aPW(eachYear - 1).AmountAvailableForInvestment = aPW(eachYear - 1).AnnualPremium - aPW(eachYear - 1).PremiumAllocationCharge + aPW(eachYear - 1).AdditionalUnitAllocation

                ' Reported mortality and rider charges exclude tax because the factor is divided
                ' back out.
                aPW(eachYear - 1).MortalityChargeScene1 = Math.Round(aPW(eachYear - 1).MortalityChargeScene1 / dblServicetaxRate1) 'Added service tax issue
                aPW(eachYear - 1).MortalityChargeScene2 = Math.Round(aPW(eachYear - 1).MortalityChargeScene2 / dblServicetaxRate1) 'Added service tax issue

                aPW(eachYear - 1).OtherChargeScene1 = Math.Round(aPW(eachYear - 1).OtherChargeScene1 / dblServicetaxRate1) 'Added service tax issue
                aPW(eachYear - 1).OtherChargeScene2 = Math.Round(aPW(eachYear - 1).OtherChargeScene2 / dblServicetaxRate1) 'Added service tax issue

                aPW(eachYear - 1).PolicyAdminCharge = Math.Round(aPW(eachYear - 1).PolicyAdminCharge)
                aPW(eachYear - 1).FundManagementChargeScene1 = Math.Round(aPW(eachYear - 1).FundManagementChargeScene1)
                aPW(eachYear - 1).FundManagementChargeScene2 = Math.Round(aPW(eachYear - 1).FundManagementChargeScene2)
                aPW(eachYear - 1).RGFGuaranteeChargeScene1 = Math.Round(aPW(eachYear - 1).RGFGuaranteeChargeScene1)
                aPW(eachYear - 1).RGFGuaranteeChargeScene2 = Math.Round(aPW(eachYear - 1).RGFGuaranteeChargeScene2)


                ' Fund before FMC rebuilds a pre-charge December figure: December fund + the
                ' year's FMC net of tax + guarantee charges − additions.
                aPW(eachYear - 1).FundBeforeFMCScene1 = Math.Round(aPW(eachYear - 1).FundManagementChargeScene1 + aPW(eachYear - 1).FundValueScene1 + aPW(eachYear - 1).RGFGuaranteeChargeScene1 - aPW(eachYear - 1).AdditionToFundScene1)
                aPW(eachYear - 1).FundBeforeFMCScene2 = Math.Round(aPW(eachYear - 1).FundManagementChargeScene2 + aPW(eachYear - 1).FundValueScene2 + aPW(eachYear - 1).RGFGuaranteeChargeScene2 - aPW(eachYear - 1).AdditionToFundScene2)

                aPW(eachYear - 1).Servicetax1 = Math.Round(aPW(eachYear - 1).Servicetax1)
                aPW(eachYear - 1).Servicetax2 = Math.Round(aPW(eachYear - 1).Servicetax2)


            Next

            ' After the loops eachYear is Term + 1 and eachMonth is 13. Row eachYear − 2 is
            ' therefore the last year, and slot ((Term − 1) × 12 + 13) − 1 = Term × 12 is the
            ' final slot. The last yield fund value goes there as an inflow; example: Term 10
            ' gives slot 120.
            dblPaymentAmount(((eachYear - 2) * 12 + eachMonth) - 1) = aPW(eachYear - 2).FundValueForYieldScene1
            ' IRR with a guess of 0 returns a monthly rate, which is compounded to an annual rate
            ' and expressed as a percentage. Example: 0.5% a month gives (1.005^12 − 1) × 100 ≈
            ' 6.17.
            aPW(eachYear - 2).YieldScene1 = (Math.Pow((1 + Microsoft.VisualBasic.Financial.IRR(dblPaymentAmount, 0)), 12) - 1) * 100

            ' The same array is reused for scene 2: only the final slot is replaced, and the
            ' premium outflows stay as they are.
            dblPaymentAmount(((eachYear - 2) * 12 + eachMonth) - 1) = aPW(eachYear - 2).FundValueForYieldScene2
            aPW(eachYear - 2).YieldScene2 = (Math.Pow((1 + Microsoft.VisualBasic.Financial.IRR(dblPaymentAmount, 0)), 12) - 1) * 100


            ' Only the last year's record holds the yields; these two values are what every
            ' inserted row carries.
            sciExponential2Double = aPW(eachYear - 2).YieldScene2
            sciExponential = aPW(eachYear - 2).YieldScene1

            ' Round is applied to each yearly record after the yields have been set.
            For Each oItem As EBIOutputParameters In aPW
                oItem.Round()
            Next


        Catch ex As Exception
            Throw ex
        End Try

        ' Two rows per year go into PW, scene 2 first and then scene 1. Values are positional with
        ' no column list, so their order must match the table's columns. Free-text inputs have
        ' their single quotes doubled before being embedded.
        For eachYear = 1 To EbiInput.Term
            strSQL(0) = ""
            'TABLE1
            strSQL(0) = "Insert into PW"
            strSQL(0) += " values('" & aPW(eachYear - 1).Year & "','" & EbiInput.Age & "','" & aPW(eachYear - 1).AnnualPremium & "',"
            strSQL(0) += " '" & aPW(eachYear - 1).TopUp & "','" & aPW(eachYear - 1).PremiumAllocationCharge & "', '" & aPW(eachYear - 1).PolicyAdminCharge & "',"
            strSQL(0) += " '" & aPW(eachYear - 1).AmountAvailableForInvestment & "','" & aPW(eachYear - 1).MortalityChargeScene2 & "', '" & aPW(eachYear - 1).OtherChargeScene2 & "',"
            strSQL(0) += " '" & aPW(eachYear - 1).RGFGuaranteeChargeScene2 & "','" & aPW(eachYear - 1).FundManagementChargeScene2 & "', '" & aPW(eachYear - 1).AmountAvailableForInvestment & "',"
            strSQL(0) += " '" & aPW(eachYear - 1).Servicetax2 & "'," & aPW(eachYear - 1).AdditionalUnitAllocation & ",'" & aPW(eachYear - 1).AdditionToFundScene2 & "', '" & aPW(eachYear - 1).FundBeforeFMCScene2 & "',"
            strSQL(0) += " '" & aPW(eachYear - 1).FundValueScene2 & "','" & aPW(eachYear - 1).SurrenderValueScene2 & "', '" & aPW(eachYear - 1).DeathBenefitScene2 & "',"
            strSQL(0) += " '" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','" & EbiInput.Term & "', '" & Replace(Fund1, "'", "''") & "',"
            strSQL(0) += " '" & Replace(Fund2, "'", "''") & "','" & Replace(Fund3, "'", "''") & "', '" & Replace(Fund4, "'", "''") & "',"
            strSQL(0) += " '" & Replace(Fund5, "'", "''") & "','" & Replace(Fund6, "'", "''") & "', '" & Replace(Fund7, "'", "''") & "',"
            ' The sum-assured column is DeathBenefit plus this year's own SAOption, not the
            ' carried top-up sum assured used in the projection.
            strSQL(0) += " '" & EbiInput.DeathBenefit + aPW(eachYear - 1).SAOption & "','" & EbiInput.ADBRSumAssured & "', '" & EbiInput.ADBRTerm & "',"
            strSQL(0) += " '" & EbiInput.CIRSumAssured & "','" & EbiInput.CIRTerm & "', '" & aPW(eachYear - 1).SAOption & "',"
            ' The scene-2 row writes 6 and the scene-2 yield in these places; the scene-1 row
            ' writes 10 and the scene-1 yield.
            strSQL(0) += " '" & (6) & "','" & sciExponential2Double & "', '" & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "',"
            ' Strategy text is Trigger for strategy 0 and Fixed otherwise, followed by RGF Yes/No,
            ' scene number 2, the scene-2 commission and the channel text.
            strSQL(0) &= " '" & EbiInput.ModalPremium & "','" & EbiInput.PremiumPaymentTerm & "','" & IIf(EbiInput.PortfolioStratery = 0, "Trigger", "Fixed") & "','" & IIf(EbiInput.RGF, "Yes", "No") & "','" & 2 & "'," & aPW(eachYear - 1).AgentCommisiondScene2 & ",'" & Replace(cmbSalesChannel.Text, "'", "''") & "')"
            ' strSQL is an array whose first element holds the statement, and ExecuteNonSql
            ' receives the whole array.
            objDB.ExecuteNonSql(strSQL)

            ' Cleared and rebuilt for the scene-1 row, which uses the same columns with scene-1
            ' values.
            strSQL(0) = ""
            'TABLE2
            strSQL(0) = "Insert into PW"
            strSQL(0) += " values('" & aPW(eachYear - 1).Year & "','" & EbiInput.Age & "','" & aPW(eachYear - 1).AnnualPremium & "',"
            strSQL(0) += " '" & aPW(eachYear - 1).TopUp & "','" & aPW(eachYear - 1).PremiumAllocationCharge & "', '" & aPW(eachYear - 1).PolicyAdminCharge & "',"
            strSQL(0) += " '" & aPW(eachYear - 1).AmountAvailableForInvestment & "','" & aPW(eachYear - 1).MortalityChargeScene1 & "', '" & aPW(eachYear - 1).OtherChargeScene1 & "',"
            strSQL(0) += " '" & aPW(eachYear - 1).RGFGuaranteeChargeScene1 & "','" & aPW(eachYear - 1).FundManagementChargeScene1 & "', '" & aPW(eachYear - 1).AmountAvailableForInvestment & "',"
            strSQL(0) += " '" & aPW(eachYear - 1).Servicetax1 & "'," & aPW(eachYear - 1).AdditionalUnitAllocation & ",'" & aPW(eachYear - 1).AdditionToFundScene1 & "', '" & aPW(eachYear - 1).FundBeforeFMCScene1 & "',"
            strSQL(0) += " '" & aPW(eachYear - 1).FundValueScene1 & "','" & aPW(eachYear - 1).SurrenderValueScene1 & "', '" & aPW(eachYear - 1).DeathBenefitScene1 & "',"
            strSQL(0) += " '" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','" & EbiInput.Term & "', '" & Replace(Fund1, "'", "''") & "',"
            strSQL(0) += " '" & Replace(Fund2, "'", "''") & "','" & Replace(Fund3, "'", "''") & "', '" & Replace(Fund4, "'", "''") & "',"
            strSQL(0) += " '" & Replace(Fund5, "'", "''") & "','" & Replace(Fund6, "'", "''") & "', '" & Replace(Fund7, "'", "''") & "',"
            strSQL(0) += " '" & EbiInput.DeathBenefit + aPW(eachYear - 1).SAOption & "','" & EbiInput.ADBRSumAssured & "', '" & EbiInput.ADBRTerm & "',"
            strSQL(0) += " '" & EbiInput.CIRSumAssured & "','" & EbiInput.CIRTerm & "', '" & aPW(eachYear - 1).SAOption & "',"
            ' 10 and the scene-1 yield fill the places that hold 6 and the scene-2 yield in the
            ' first row.
            strSQL(0) += " '" & 10 & "','" & sciExponential & "', '" & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "',"
            ' Scene number 1 and the scene-1 commission end the row.
            strSQL(0) &= " '" & EbiInput.ModalPremium & "','" & EbiInput.PremiumPaymentTerm & "','" & IIf(EbiInput.PortfolioStratery = 0, "Trigger", "Fixed") & "','" & IIf(EbiInput.RGF, "Yes", "No") & "','" & 1 & "'," & aPW(eachYear - 1).AgentCommisiondScene1 & ",'" & Replace(cmbSalesChannel.Text, "'", "''") & "')"
            objDB.ExecuteNonSql(strSQL)

        Next

    End Sub
#End Region


End Class
