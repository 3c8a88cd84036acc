' Projects a policy month by month over its whole term under two growth scenarios and writes a
' yearly illustration to the LTPR table. EBI_Generate_Scenario_LTPP fills a Term x 12 grid of
' EBIOutputParameters strictly in order, because each month reads fund values, NAVs and units from
' the previous month, or from the previous December. After each year's twelve months it rolls the
' monthly values up into one yearly record. Each charged scenario has a matching yield track built
' from amounts without service tax, and the last yield fund values plus the monthly outflows feed
' Financial.IRR. When EbiInput.RGF is set, the fund is split into an RGF part and an FXorLC part
' for the first RGFTerm years, and two rows per year are then inserted through objDB.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports LAProducts.RiderMaturity
Imports LAProducts.clsOutlook
Imports LAProducts.PDFGeneration
Imports LAProducts.DB

Partial Public Class LifeTimePremier
    Inherits Product


    Public Sub EBI_Generate_Scenario_LTPP()
        ' YearlyDRF holds one record per policy year, indices 0 to Term-1, and MonthlyDRF holds
        ' one record per month, where cell (y-1, m-1) is year y, month m. Both must be filled in
        ' order. Most monthly formulas read cell (y-1, m-2), or (y-2, 11) for month 1 of a later
        ' year, which is the previous December.
        Dim YearlyDRF(EbiInput.Term - 1) As EBIOutputParameters
        Dim MonthlyDRF(EbiInput.Term - 1, 11) As EBIOutputParameters
        ' TotalDRFForTheYear is recreated at the start of every year. It either sums monthly
        ' values (charges, taxes, commissions) or is overwritten with the latest month (fund,
        ' surrender and death values). After month 12 it therefore holds year totals alongside
        ' December values.
        Dim TotalDRFForTheYear As EBIOutputParameters
        Dim YearNumber As Integer
        Dim YearsForIRR As Integer
        Dim MonthCounter As Integer
        ' IRR is the cash-flow array passed to Financial.IRR. Yield1 and Yield2 are overwritten
        ' every month, so after the loop they hold the final month's yield fund values, which
        ' become the closing positive flow.
        Dim IRR(), Yield1, Yield2, ServiceTaxRate, PremiumAllocationServiceTax As Double
        Dim AdditionToFund, AdditionToFundScene2, AdditionToFundForYield, AdditionToFundForYieldScene2 As Double
        ' StrFixed is the premium for the current year and drops to zero after the premium payment
        ' term. It is booked in month 1 and also sets the 105% floor in the mortality sum-at-risk
        ' test.
        Dim StrFixed As Double
        ' TailSA carries the latest non-zero SAOption forward from year to year. It is added to
        ' the death benefit in the mortality test, the death benefit value and the database rows.
        Dim TailSA As Double
        Dim RGFTermToBeUsed As Integer
        Dim TempTopupCharge, MaxTopUp, IRRForYield As Double
        Dim RGFFMCandGC, RGFFMCandGCScene2 As Double
        Dim TotalRGFChargesScene1, TotalRGFChargesScene2, TotalRGFChargeYieldScene1, TotalRGFChargeYieldScene2 As Double
        ' Fund_A and Fund_B are per-month scratch values for the RGF fund. Fund_A is the
        ' rolled-forward fund and Fund_B is the guaranteed amount at the end of the RGF term. The
        ' larger of the two becomes the RGF fund value.
        Dim Fund_A, Fund_A_Scene2, Fund_A_Yield, Fund_A_YieldScene2 As Double
        Dim Fund_B, Fund_B_Scene2, Fund_B_Yield, Fund_B_YieldScene2 As Double
        Dim basicInflation, InflationRate, InflationRateScene2, RGFConstant As Double

        ' EBIParams supplies the rate-table lookups (commission, payout, allocation, mortality,
        ' tax and amount invested). GetRGFCharges and GetRGFFMCandGC are instead called on the
        ' EBIParameters type itself.
        Dim EBIParams As New LAProducts.EBIParameters

        '***For Printing and premium payment frequency and terms IRR computation
        Dim yield_fund1, Yield_fund2 As Double
        Dim PaymentTerm As String

        ' The IRR array gets YearsForIRR * 12 + 1 slots: one outflow per month plus one extra slot
        ' for the terminal fund value written after both loops. For Term 20 that is 241 slots,
        ' with indices 0 to 239 for the months and 240 for the final value.
        YearsForIRR = Math.Min(30, EbiInput.Term)
        IRR = New Double(YearsForIRR * 12) {}

        ' The accumulators and scratch funds are locals reset here, so each call starts from zero
        ' and nothing carries over from a previous illustration.
        Yield1 = 0
        Yield2 = 0
        TailSA = 0
        RGFFMCandGC = 0
        RGFFMCandGCScene2 = 0
        TotalRGFChargesScene1 = 0
        TotalRGFChargesScene2 = 0
        TotalRGFChargeYieldScene1 = 0
        TotalRGFChargeYieldScene2 = 0
        ' ServiceTaxRate works as a gross-up multiplier. Charges are multiplied by it to add tax
        ' and divided by it to strip tax, and (ServiceTaxRate - 1) is the tax share. The value is
        ' reassigned just below according to NoServiceTax.
        ServiceTaxRate = 1.1236
        AdditionToFund = 0
        AdditionToFundScene2 = 0
        AdditionToFundForYield = 0
        AdditionToFundForYieldScene2 = 0
        Fund_A = 0
        Fund_B = 0
        Fund_A_Yield = 0
        Fund_B_Yield = 0
        Fund_A_Scene2 = 0
        Fund_B_Scene2 = 0
        Fund_A_YieldScene2 = 0
        Fund_B_YieldScene2 = 0
        IRRForYield = 0

        'RGF Changes
        If (EbiInput.RGF = True) Then
            ' The RGF term is read from the combo box text. Convert.ToInt32 throws a
            ' FormatException if that text is not an integer, which stops the run before any
            ' projection.
            RGFTermToBeUsed = Convert.ToInt32(cmbRGFTerm.Text)
        Else
            RGFTermToBeUsed = 0
        End If

        '***Here we are setting the variables for NO SERVICE TAX OPTIONS
        If NoServiceTax = True Then
            ' With NoServiceTax the rate becomes 1.0, so every (ServiceTaxRate - 1) factor below
            ' is zero. The FMC tax, the RGF FMC tax and the allocation tax line then vanish, and
            ' dividing charges by the rate leaves them unchanged. PremiumAllocationServiceTax is
            ' identical in both branches.
            ServiceTaxRate = 1.0
            PremiumAllocationServiceTax = 0.001124388
        Else
            ServiceTaxRate = 1.1236
            PremiumAllocationServiceTax = 0.001124388
        End If

        Dim t1, t2, t5, t7 As Double
        Dim NetReturnRate As Double

        '***Taking the backend inflation assumptions
        If EbiInput.PortfolioStratery = 0 Then
            ' Strategy 0 overwrites the user's fund split with a fixed 75/25 split and a fixed
            ' basicInflation of 0.0135. Any other strategy derives basicInflation from sumProduct
            ' over the fund percentages and the two charge rates read from EBIParams.
            EbiInput.MultiCapGrowthPCT = 0.75
            EbiInput.IncomePCT = 1 - EbiInput.MultiCapGrowthPCT
            basicInflation = 0.0135
        Else
            basicInflation = sumProduct(EbiInput.OpportunityPCT + EbiInput.MultiCapGrowthPCT + _
            EbiInput.MultiCapBalPCT + EbiInput.BluechipPCT + _
            EbiInput.IncomePCT + EbiInput.DynamicPEPCT, _
            EbiInput.MoneyMarketPCT, 0, 0, _
            EBIParams.getInvestmentManagmentChargesForPW(0), _
            EBIParams.getInvestmentManagmentChargesForPW(6), 0, 0)
        End If

        ' Converts the annual rate to a monthly one by daily compounding over 365/12 days. For
        ' basicInflation 0.0135 the daily rate is about 0.000036986, and 1 - (1 -
        ' 0.000036986)^30.4167 is about 0.0011244. The result multiplies the fund base to give the
        ' monthly FXorLC fund management charge.
        NetReturnRate = 1 - (1 - (basicInflation) / 365) ^ (365 / 12)

        ' t1, t2 and t5 are fixed monthly rates. t5 goes into the RGF FMC-and-guarantee call and
        ' the decay of the charged NAVs. t1 drives the decay of the yield-track NAVs and funds.
        ' The ratios t1/t5 and t2/t5 split the RGF charge into its fund-management and guarantee
        ' parts.
        t1 = 0.001041142138869633
        t2 = 0.0002083123467749859
        t5 = 0.0012492447289687014
        RGFConstant = 0

        ' These are the monthly growth multipliers for scenario 2 and scenario 1. The same two
        ' literals are repeated in the closing NAV formulas, so changing a rate here needs the
        ' same change there.
        InflationRateScene2 = 1.004867550565343
        InflationRate = 1.0079741404289038


        ArrangeFunds()
        ' The premium payment term comes from the check boxes: Limited gives 5 years and Regular
        ' gives the full Term. Regular is tested second, so it wins if both are ticked. If neither
        ' is ticked, the value already in EbiInput is kept.
        If ChkLimited.Checked = True Then
            EbiInput.PremiumPaymentTerm = 5
        End If
        If ChkRegular.Checked = True Then
            EbiInput.PremiumPaymentTerm = EbiInput.Term
        End If

        '*** RGF
        If EbiInput.RGFTerm = 5 Then
            ' RGFTerm 5 selects the 5-year factor and tranche, and any other value selects the
            ' 10-year ones. RGFConstant is the factor divided by 10, and Fund_B later multiplies
            ' units by RGFConstant * 10, so the guaranteed value is units times the raw factor.
            ' The constant is also stored in GuaranteedReturnFactor on the instance.
            RGFConstant = RGFFactor5 / 10
            RGF_TranchTerm = RGFTranch_5
        Else
            RGFConstant = RGFFactor10 / 10
            RGF_TranchTerm = RGFTranch_10
        End If
        GuaranteedReturnFactor = RGFConstant

        ' Outer loop, one policy year per pass. Each pass creates the yearly record, runs twelve
        ' monthly steps and then rolls the months up into that record.
        For YearNumber = 1 To EbiInput.Term
            YearlyDRF(YearNumber - 1) = New EBIOutputParameters
            YearlyDRF(YearNumber - 1).Year = YearNumber
            ' Age is the entry age plus completed years, so entry age 35 gives 35 in year 1 and 44
            ' in year 10. It selects the mortality rate and decides the under-7 death benefit
            ' rule.
            YearlyDRF(YearNumber - 1).Age = YearNumber + EbiInput.Age - 1
            TotalDRFForTheYear = New EBIOutputParameters

            YearlyDRF(YearNumber - 1).AnnualPremium = EbiInput.PremiumAmount
            ' The top-up amount and top-up sum assured are looked up by 1-based policy year.
            YearlyDRF(YearNumber - 1).TopUp = TheTopUpAmount(YearNumber)
            YearlyDRF(YearNumber - 1).SAOption = TheTopUpSumAssured(YearNumber)

            ' TailSA takes year 1's SAOption and afterwards changes only in years whose SAOption
            ' is non-zero. For example, SAOption 200000 in year 2 and 0 in year 3 leaves TailSA at
            ' 200000 in year 3.
            If YearNumber = 1 Then
                TailSA = YearlyDRF(YearNumber - 1).SAOption
            Else
                If Double.Parse(CStr(YearlyDRF(YearNumber - 1).SAOption)) = 0 Then
                    TailSA = TailSA
                Else
                    TailSA = YearlyDRF(YearNumber - 1).SAOption
                End If

            End If

            ' Past the premium payment term both the yearly premium and StrFixed are zero. With
            ' Limited pay (5 years), years 6 onwards are therefore premium-free and their month-1
            ' premium is zero.
            If (YearNumber > EbiInput.PremiumPaymentTerm) Then
                YearlyDRF(YearNumber - 1).AnnualPremium = 0
            End If

            If (YearNumber > EbiInput.PremiumPaymentTerm) Then
                StrFixed = 0
            Else
                StrFixed = EbiInput.ModalPremium
            End If

            ' Inner loop, one month per pass. When the loop completes, MonthCounter is 13, and
            ' both the yearly roll-up test and the post-loop IRR index rely on that value.
            For MonthCounter = 1 To 12
                MonthlyDRF(YearNumber - 1, MonthCounter - 1) = New EBIOutputParameters

                ' The whole year's premium is booked in month 1 and months 2 to 12 get zero. As a
                ' result, every premium-driven charge, commission and IRR outflow lands in month
                ' 1.
                If MonthCounter = 1 Then
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).ModalPremium = StrFixed
                Else
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).ModalPremium = 0
                End If

                MonthlyDRF(YearNumber - 1, MonthCounter - 1).AnnualPremium = MonthlyDRF(YearNumber - 1, MonthCounter - 1).ModalPremium 'premium per month
                TotalDRFForTheYear.ModalPremium += MonthlyDRF(YearNumber - 1, MonthCounter - 1).ModalPremium 'Summing up the premiums at the year level
                ' Adding topup only at first month
                If MonthCounter = 1 Then
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp = YearlyDRF(YearNumber - 1).TopUp
                Else

                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp = 0
                End If

                TempTopupCharge = 0
                ' The top-up charge is 2% of the top-up grossed up by ServiceTaxRate: a 10000
                ' top-up gives 10000 * 0.02 * 1.1236 = 224.72. It is added to the allocation
                ' charge and also passed to the non-RGF yield fund calls.
                If MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp <> 0 Then
                    TempTopupCharge = MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp * 0.02 * ServiceTaxRate
                End If

                ' Commission depends on the sales channel text. Proprietary pays nothing. Agency
                ' and "CA,Brokers & Others" use LTP_Commision_Tied plus 2% of the top-up, and any
                ' other channel uses LTP_Commision_Company plus 0.5% of the top-up. Only month 1
                ' is assigned, and both scenarios get the same amounts.
                If cmbSalesChannel.Text = "Proprietary" Then
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).AgentCommisiondScene1 = 0
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).AgentCommisiondScene2 = 0

                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).AgentPayout1 = 0
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).AgentPayout2 = 0

                ElseIf cmbSalesChannel.Text = "Agency" Or cmbSalesChannel.Text = "CA,Brokers & Others" Then
                    If MonthCounter = 1 Then
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).AgentCommisiondScene1 = EBIParams.GetAgentCommisionRates(MonthlyDRF(YearNumber - 1, MonthCounter - 1).AnnualPremium, YearNumber, "LTP_Commision_Tied") + (MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp * 0.02)
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).AgentCommisiondScene2 = EBIParams.GetAgentCommisionRates(MonthlyDRF(YearNumber - 1, MonthCounter - 1).AnnualPremium, YearNumber, "LTP_Commision_Tied") + (MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp * 0.02)

                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).AgentPayout1 = EBIParams.GetAgentPayoutRates(MonthlyDRF(YearNumber - 1, MonthCounter - 1).AnnualPremium, YearNumber, "LTP_Commision_Tied")
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).AgentPayout2 = EBIParams.GetAgentPayoutRates(MonthlyDRF(YearNumber - 1, MonthCounter - 1).AnnualPremium, YearNumber, "LTP_Commision_Tied")

                    End If
                Else

                    If MonthCounter = 1 Then
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).AgentCommisiondScene1 = EBIParams.GetAgentCommisionRates(MonthlyDRF(YearNumber - 1, MonthCounter - 1).AnnualPremium, YearNumber, "LTP_Commision_Company") + (MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp * 0.005)
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).AgentCommisiondScene2 = EBIParams.GetAgentCommisionRates(MonthlyDRF(YearNumber - 1, MonthCounter - 1).AnnualPremium, YearNumber, "LTP_Commision_Company") + (MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp * 0.005)

                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).AgentPayout1 = EBIParams.GetAgentPayoutRates(MonthlyDRF(YearNumber - 1, MonthCounter - 1).AnnualPremium, YearNumber, "LTP_Commision_Company")
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).AgentPayout2 = EBIParams.GetAgentPayoutRates(MonthlyDRF(YearNumber - 1, MonthCounter - 1).AnnualPremium, YearNumber, "LTP_Commision_Company")
                    End If
                End If

                ' Commission and payout sums are kept per year and copied onto the yearly record
                ' at the roll-up.
                TotalDRFForTheYear.AgentCommisiondScene1 = TotalDRFForTheYear.AgentCommisiondScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AgentCommisiondScene1
                TotalDRFForTheYear.AgentCommisiondScene2 = TotalDRFForTheYear.AgentCommisiondScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AgentCommisiondScene2
                TotalDRFForTheYear.AgentPayout1 = TotalDRFForTheYear.AgentPayout1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AgentPayout1
                TotalDRFForTheYear.AgentPayout2 = TotalDRFForTheYear.AgentPayout2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AgentPayout2

                ' The allocation charge comes from the LTP_PremiumAllocationFactor table by
                ' premium and year, with 2 passed for product code U72 and 1 otherwise. It is
                ' grossed up by ServiceTaxRate and the top-up charge is added. In months 2 to 12
                ' the premium passed to the lookup is zero.
                MonthlyDRF(YearNumber - 1, MonthCounter - 1).PremiumAllocationCharge = EBIParams.GetPremiumAllocationFactor_LTP(MonthlyDRF(YearNumber - 1, MonthCounter - 1).AnnualPremium, IIf(EbiInput.ProductCode = "U72", 2, 1), YearNumber, "LTP_PremiumAllocationFactor") * (ServiceTaxRate)

                MonthlyDRF(YearNumber - 1, MonthCounter - 1).PremiumAllocationCharge = MonthlyDRF(YearNumber - 1, MonthCounter - 1).PremiumAllocationCharge + TempTopupCharge
                TotalDRFForTheYear.PremiumAllocationCharge = TotalDRFForTheYear.PremiumAllocationCharge + MonthlyDRF(YearNumber - 1, MonthCounter - 1).PremiumAllocationCharge

                ' GetAmountAvailableForInvestment works from the gross inflow (premium + top-up +
                ' the month's addition field) and the allocation charge. The WithOutST variant
                ' first divides the charge by ServiceTaxRate, and only the yield tracks use it, so
                ' the yield fund is built without service tax.
                MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment = EBIParams.GetAmountAvailableForInvestment(MonthlyDRF(YearNumber - 1, MonthCounter - 1).ModalPremium + MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AdditionToFundScene1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PremiumAllocationCharge)
                MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestmentWithOutST = EBIParams.GetAmountAvailableForInvestment(MonthlyDRF(YearNumber - 1, MonthCounter - 1).ModalPremium + MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AdditionToFundScene1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PremiumAllocationCharge / (ServiceTaxRate))
                TotalDRFForTheYear.AmountAvailableForInvestment += MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment + MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp

                If YearNumber = 1 And MonthCounter = 1 Then
                    IRRForYield = MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestmentWithOutST
                End If

                ' The policy administration charge is fixed at zero. Every later formula that
                ' includes it is therefore unaffected by it.
                MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge = 0

                '********Mortality Charges computed below

                If YearNumber = 1 And MonthCounter = 1 Then
                    ' t7 is the total cover: death benefit + prior fund + TailSA + this month's
                    ' investment. If t7 exceeds 105% of the year's premium, the sum at risk is
                    ' DeathBenefit + TailSA; otherwise it is 105% of premium less the fund.
                    ' Example: DeathBenefit 500000, TailSA 0 and StrFixed 100000 give t7 above
                    ' 105000, so 500000 is priced. The prior fund term is absent in year 1 month
                    ' 1.
                    t7 = EbiInput.DeathBenefit + TailSA + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment - MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge
                    If t7 > (1.05 * StrFixed) Then
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1 = TailSA + EbiInput.DeathBenefit
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2 = TailSA + EbiInput.DeathBenefit
                    Else
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1 = 1.05 * StrFixed - (MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment - MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge)
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2 = 1.05 * StrFixed - (MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment - MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge)
                    End If
                Else
                    If (MonthCounter = 1) Then
                        t7 = EbiInput.DeathBenefit + MonthlyDRF(YearNumber - 2, 11).FundValueScene1 + TailSA + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment - MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge
                        If t7 > (1.05 * StrFixed) Then
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1 = TailSA + EbiInput.DeathBenefit

                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2 = TailSA + EbiInput.DeathBenefit
                        Else
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1 = 1.05 * StrFixed - (MonthlyDRF(YearNumber - 2, 11).FundValueScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment - MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge)

                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2 = 1.05 * StrFixed - (MonthlyDRF(YearNumber - 2, 11).FundValueScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment - MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge)

                        End If
                    Else
                        t7 = EbiInput.DeathBenefit + MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueScene1 + TailSA + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment - MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge
                        If t7 > (1.05 * StrFixed) Then
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1 = TailSA + EbiInput.DeathBenefit

                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2 = TailSA + EbiInput.DeathBenefit
                        Else
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1 = 1.05 * StrFixed - (MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment - MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge)
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2 = 1.05 * StrFixed - (MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment - MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge)

                        End If
                    End If
                End If
                ' The sum at risk becomes a charge through the LTP_MortalityCharges table by age
                ' and gender, and GetTax then applies ServiceTaxRate. The yearly record later
                ' divides the summed charge by ServiceTaxRate to show it without tax.
                MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1 = EBIParams.GetMortalityCharges(MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1, YearlyDRF(YearNumber - 1).Age, EbiInput.GenderID, "LTP_MortalityCharges")
                MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2 = EBIParams.GetMortalityCharges(MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2, YearlyDRF(YearNumber - 1).Age, EbiInput.GenderID, "LTP_MortalityCharges")


                MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1 = EBIParams.GetTax(MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1, ServiceTaxRate)
                MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2 = EBIParams.GetTax(MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2, ServiceTaxRate)

                TotalDRFForTheYear.MortalityChargeScene1 = TotalDRFForTheYear.MortalityChargeScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1
                TotalDRFForTheYear.MortalityChargeScene2 = TotalDRFForTheYear.MortalityChargeScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2
                '********Mortality Charges computed above

                MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene1 = 0
                ' Other charges are zero in both scenarios, so they add nothing to totals, service
                ' tax or fund deductions.
                MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene2 = 0


                ' The RGF charge block runs only when the rider is chosen and the year is within
                ' RGFTerm. Every prior-value lookup inside it uses nothing in year 1 month 1, the
                ' previous December (y-2, 11) in month 1 of later years, and the previous month
                ' (y-1, m-2) otherwise.
                If EbiInput.RGF = True And YearNumber <= EbiInput.RGFTerm Then
                    '-------Rider Guaranteed Fund Computations
                    If YearNumber = 1 And MonthCounter = 1 Then
                        ' GetRGFCharges receives year, month, the month's deductions, the amount
                        ' invested and the prior RGF and total fund values. The scenario versions
                        ' pass admin + mortality + other as deductions. The yield versions pass
                        ' only admin and use the amount invested without service tax.
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene1 = EBIParameters.GetRGFCharges(YearNumber, MonthCounter, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge + MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment, 0, 0)
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene2 = EBIParameters.GetRGFCharges(YearNumber, MonthCounter, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge + MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene2, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment, 0, 0)

                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesForYieldScene1 = EBIParameters.GetRGFCharges(YearNumber, MonthCounter, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestmentWithOutST, 0, 0)
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesForYieldScene2 = EBIParameters.GetRGFCharges(YearNumber, MonthCounter, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestmentWithOutST, 0, 0)
                    ElseIf MonthCounter = 1 Then
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene1 = EBIParameters.GetRGFCharges(YearNumber, MonthCounter, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge + MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment, MonthlyDRF(YearNumber - 2, 11).FundValueForRGFScene1, MonthlyDRF(YearNumber - 2, 11).FundValueScene1)
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene2 = EBIParameters.GetRGFCharges(YearNumber, MonthCounter, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge + MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene2, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment, MonthlyDRF(YearNumber - 2, 11).FundValueForRGFScene2, MonthlyDRF(YearNumber - 2, 11).FundValueScene2)

                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesForYieldScene1 = EBIParameters.GetRGFCharges(YearNumber, MonthCounter, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestmentWithOutST, MonthlyDRF(YearNumber - 2, 11).FundValueForRGFYieldScene1, MonthlyDRF(YearNumber - 2, 11).FundValueForYieldScene1)
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesForYieldScene2 = EBIParameters.GetRGFCharges(YearNumber, MonthCounter, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestmentWithOutST, MonthlyDRF(YearNumber - 2, 11).FundValueForRGFYieldScene2, MonthlyDRF(YearNumber - 2, 11).FundValueForYieldScene2)
                    Else
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene1 = EBIParameters.GetRGFCharges(YearNumber, MonthCounter, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge + MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment, MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForRGFScene1, MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueScene1)
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene2 = EBIParameters.GetRGFCharges(YearNumber, MonthCounter, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge + MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene2, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment, MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForRGFScene2, MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueScene2)

                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesForYieldScene1 = EBIParameters.GetRGFCharges(YearNumber, MonthCounter, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestmentWithOutST, MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForRGFYieldScene1, MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForYieldScene1)
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesForYieldScene2 = EBIParameters.GetRGFCharges(YearNumber, MonthCounter, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestmentWithOutST, MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForRGFYieldScene2, MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForYieldScene2)
                    End If

                    TotalRGFChargesScene1 = TotalRGFChargesScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene1
                    TotalRGFChargesScene2 = TotalRGFChargesScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene2

                    TotalRGFChargeYieldScene1 = TotalRGFChargeYieldScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesForYieldScene1
                    TotalRGFChargeYieldScene2 = TotalRGFChargeYieldScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesForYieldScene2
                    '*******Guarantee Charge computation
                    If YearNumber = 1 And MonthCounter = 1 Then

                        ' GetRGFFMCandGC takes a scenario flag (1 for scenario 1, 0 for scenario
                        ' 2), the rate t5, the amount invested, the prior RGF fund and this
                        ' month's RGF charge. Its result is held in a local that is overwritten
                        ' every month rather than stored per month.
                        RGFFMCandGC = EBIParameters.GetRGFFMCandGC(YearNumber, MonthCounter, 1, t5, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment, 0, MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene1)
                        RGFFMCandGCScene2 = EBIParameters.GetRGFFMCandGC(YearNumber, MonthCounter, 0, t5, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment, 0, MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene2)

                    Else
                        If MonthCounter = 1 Then
                            RGFFMCandGC = EBIParameters.GetRGFFMCandGC(YearNumber, MonthCounter, 1, t5, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment, MonthlyDRF(YearNumber - 2, 11).FundValueForRGFScene1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene1)
                            RGFFMCandGCScene2 = EBIParameters.GetRGFFMCandGC(YearNumber, MonthCounter, 0, t5, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment, MonthlyDRF(YearNumber - 2, 11).FundValueForRGFScene2, MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene2)
                        Else
                            RGFFMCandGC = EBIParameters.GetRGFFMCandGC(YearNumber, MonthCounter, 1, t5, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment, MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForRGFScene1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene1)
                            RGFFMCandGCScene2 = EBIParameters.GetRGFFMCandGC(YearNumber, MonthCounter, 0, t5, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment, MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForRGFScene2, MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene2)

                        End If

                    End If
                    If YearNumber > EbiInput.RGFTerm Then
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFFCMServiceTaxScene1 = 0
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFFCMServiceTaxScene2 = 0
                    Else
                        ' The base for the RGF FMC service tax is the RGF fund less this month's
                        ' RGF charge, using the amount invested in the very first month. The base
                        ' is then multiplied by the growth factor, PremiumAllocationServiceTax and
                        ' the tax share (ServiceTaxRate - 1), so it becomes zero under
                        ' NoServiceTax.
                        If YearNumber = 1 And MonthCounter = 1 Then
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFFCMServiceTaxScene1 = (MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene1)
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFFCMServiceTaxScene2 = (MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene2)
                        Else

                            If MonthCounter = 1 Then
                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFFCMServiceTaxScene1 = (MonthlyDRF(YearNumber - 2, 11).FundValueForRGFScene1 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene1)
                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFFCMServiceTaxScene2 = ((MonthlyDRF(YearNumber - 2, 11).FundValueForRGFScene2 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene2))
                            Else
                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFFCMServiceTaxScene1 = (MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForRGFScene1 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene1)
                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFFCMServiceTaxScene2 = ((MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForRGFScene2 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene2))

                            End If
                        End If
                    End If
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFFCMServiceTaxScene1 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFFCMServiceTaxScene1 * InflationRate * PremiumAllocationServiceTax * (ServiceTaxRate - 1)
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFFCMServiceTaxScene2 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFFCMServiceTaxScene2 * InflationRateScene2 * PremiumAllocationServiceTax * (ServiceTaxRate - 1)

                    TotalDRFForTheYear.RGFFCMServiceTaxScene1 = TotalDRFForTheYear.RGFFCMServiceTaxScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFFCMServiceTaxScene1
                    TotalDRFForTheYear.RGFFCMServiceTaxScene2 = TotalDRFForTheYear.RGFFCMServiceTaxScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFFCMServiceTaxScene2

                    ' RGFScene is the FMC-and-guarantee amount plus its tax. The untaxed part is
                    ' split by the fixed ratios t1/t5 and t2/t5 into fund management and guarantee
                    ' cost, so 1000 untaxed gives about 833.4 of FMC and 166.75 of guarantee cost.
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFScene1 = RGFFMCandGC + MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFFCMServiceTaxScene1
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFScene2 = RGFFMCandGCScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFFCMServiceTaxScene2

                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForRGFScene1 = (MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFScene1 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFFCMServiceTaxScene1) * (t1 / t5)
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForRGFScene2 = (MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFScene2 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFFCMServiceTaxScene2) * (t1 / t5)

                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).CostOfInvestmentGuaranteeScene1 = (MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFScene1 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFFCMServiceTaxScene1) * (t2 / t5)
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).CostOfInvestmentGuaranteeScene2 = (MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFScene2 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFFCMServiceTaxScene2) * (t2 / t5)

                Else 'only in case of nonRGF
                    ' Without the rider, or after RGFTerm, the RGF charges, the FMC split and the
                    ' guarantee cost are zeroed. The later sums and fund formulas can then read
                    ' them without further checks.
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene1 = 0
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene2 = 0
                    RGFFMCandGC = 0
                    RGFFMCandGCScene2 = 0

                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForRGFScene1 = 0
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForRGFScene2 = 0

                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).CostOfInvestmentGuaranteeScene1 = 0
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).CostOfInvestmentGuaranteeScene2 = 0


                End If
                ' Guarantee cost is summed every month and is zero outside the RGF period. The
                ' yearly record shows the sum rounded as RGFGuaranteeCharge.
                TotalDRFForTheYear.CostOfInvestmentGuaranteeScene1 = TotalDRFForTheYear.CostOfInvestmentGuaranteeScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).CostOfInvestmentGuaranteeScene1
                TotalDRFForTheYear.CostOfInvestmentGuaranteeScene2 = TotalDRFForTheYear.CostOfInvestmentGuaranteeScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).CostOfInvestmentGuaranteeScene2

                '******FMC charges

                If EbiInput.RGF = True And YearNumber <= EbiInput.RGFTerm Then

                    ' FMC on the FXorLC part uses a base of prior fund + amount invested -
                    ' (mortality + other + admin - RGF charge). During the RGF term the prior fund
                    ' is the FXorLC fund; otherwise it is the total fund. The charge is base *
                    ' growth * NetReturnRate, and its tax is base * growth *
                    ' PremiumAllocationServiceTax * (ServiceTaxRate - 1).
                    If YearNumber = 1 And MonthCounter = 1 Then
                        ' In the first RGF month the FXorLC fund starts at zero (set in the fund
                        ' step below), so its FMC is zero here.
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForFXorLCScene1 = 0
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForFXorLCScene2 = 0
                    Else
                        If MonthCounter = 1 Then


                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForFXorLCScene1 = ((MonthlyDRF(YearNumber - 2, 11).FundValueForFXorLCScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment) - (MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene1)) * InflationRate * NetReturnRate
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForFXorLCScene2 = ((MonthlyDRF(YearNumber - 2, 11).FundValueForFXorLCScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment) - (MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene2)) * InflationRateScene2 * NetReturnRate

                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FCMServiceTaxScene1 = ((MonthlyDRF(YearNumber - 2, 11).FundValueForFXorLCScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment) - (MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene1)) * InflationRate * PremiumAllocationServiceTax * (ServiceTaxRate - 1)
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FCMServiceTaxScene2 = ((MonthlyDRF(YearNumber - 2, 11).FundValueForFXorLCScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment) - (MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene2)) * InflationRateScene2 * PremiumAllocationServiceTax * (ServiceTaxRate - 1)
                        Else
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForFXorLCScene1 = ((MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForFXorLCScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment) - (MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene1)) * InflationRate * NetReturnRate
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForFXorLCScene2 = ((MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForFXorLCScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment) - (MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene2)) * InflationRateScene2 * NetReturnRate

                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FCMServiceTaxScene1 = ((MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForFXorLCScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment) - (MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene1)) * InflationRate * PremiumAllocationServiceTax * (ServiceTaxRate - 1)
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FCMServiceTaxScene2 = ((MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForFXorLCScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment) - (MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene2)) * InflationRateScene2 * PremiumAllocationServiceTax * (ServiceTaxRate - 1)
                        End If
                    End If

                Else
                    If YearNumber = 1 And MonthCounter = 1 Then

                        ' Year 1 month 1 without the rider has no prior fund, so the base is just
                        ' the amount invested less the month's deductions.
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForFXorLCScene1 = ((MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment - MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene1 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge)) * InflationRate * NetReturnRate
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForFXorLCScene2 = ((MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment - MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene2 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge)) * InflationRateScene2 * NetReturnRate

                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).FCMServiceTaxScene1 = ((MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment - MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene1 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge)) * InflationRate * PremiumAllocationServiceTax * (ServiceTaxRate - 1)
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).FCMServiceTaxScene2 = ((MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment - MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene2 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge)) * InflationRateScene2 * PremiumAllocationServiceTax * (ServiceTaxRate - 1)
                    Else
                        If MonthCounter = 1 Then
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForFXorLCScene1 = (MonthlyDRF(YearNumber - 2, 11).FundValueScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment - MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene1 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge) * InflationRate * NetReturnRate
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForFXorLCScene2 = (MonthlyDRF(YearNumber - 2, 11).FundValueScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment - MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene2 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge) * InflationRateScene2 * NetReturnRate

                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FCMServiceTaxScene1 = (MonthlyDRF(YearNumber - 2, 11).FundValueScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment - MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene1 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge) * InflationRate * PremiumAllocationServiceTax * (ServiceTaxRate - 1)
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FCMServiceTaxScene2 = (MonthlyDRF(YearNumber - 2, 11).FundValueScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment - MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene2 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge) * InflationRateScene2 * PremiumAllocationServiceTax * (ServiceTaxRate - 1)
                        Else
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForFXorLCScene1 = (MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment - MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge) * InflationRate * NetReturnRate
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FCMServiceTaxScene1 = (MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment - MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene1 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge) * InflationRate * PremiumAllocationServiceTax * (ServiceTaxRate - 1)

                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForFXorLCScene2 = (MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment - MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge) * InflationRateScene2 * NetReturnRate
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FCMServiceTaxScene2 = (MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment - MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene2 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge) * InflationRateScene2 * PremiumAllocationServiceTax * (ServiceTaxRate - 1)

                        End If
                    End If

                End If

                TotalDRFForTheYear.FCMServiceTaxScene1 = TotalDRFForTheYear.FCMServiceTaxScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).FCMServiceTaxScene1
                TotalDRFForTheYear.FCMServiceTaxScene2 = TotalDRFForTheYear.FCMServiceTaxScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).FCMServiceTaxScene2

                ' The FMC tax is folded into the FXorLC FMC here. The yearly record subtracts the
                ' summed FCM tax again, so the printed FMC excludes tax.
                MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForFXorLCScene1 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForFXorLCScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).FCMServiceTaxScene1
                MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForFXorLCScene2 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForFXorLCScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).FCMServiceTaxScene2

                ' Total FMC is the RGF part plus the FXorLC part, and either part is zero when its
                ' fund is not in use.
                MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundManagementChargeScene1 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForRGFScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForFXorLCScene1
                MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundManagementChargeScene2 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForRGFScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForFXorLCScene2

                TotalDRFForTheYear.FundManagementChargeScene1 = TotalDRFForTheYear.FundManagementChargeScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundManagementChargeScene1
                TotalDRFForTheYear.FundManagementChargeScene2 = TotalDRFForTheYear.FundManagementChargeScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundManagementChargeScene2

                ' The total monthly charge is allocation + admin + mortality + other + guarantee
                ' cost + total FMC. The yearly record copies the summed total without removing
                ' tax.
                MonthlyDRF(YearNumber - 1, MonthCounter - 1).TotalChargeScene1 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).PremiumAllocationCharge + MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge + MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).CostOfInvestmentGuaranteeScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundManagementChargeScene1
                MonthlyDRF(YearNumber - 1, MonthCounter - 1).TotalChargeScene2 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).PremiumAllocationCharge + MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge + MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).CostOfInvestmentGuaranteeScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundManagementChargeScene2

                TotalDRFForTheYear.TotalChargeScene1 = TotalDRFForTheYear.TotalChargeScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).TotalChargeScene1
                TotalDRFForTheYear.TotalChargeScene2 = TotalDRFForTheYear.TotalChargeScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).TotalChargeScene2


                ' Unit and NAV tracking for the RGF fund runs whenever the rider is chosen. NAVs
                ' open at 10 in year 1 month 1 and then take the previous closing NAV. After
                ' RGFTerm they are zero, which also zeroes the unit fund values built from them.
                If EbiInput.RGF = True Then
                    'Opening NAV
                    If YearNumber = 1 And MonthCounter = 1 Then
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAV1 = 10
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAV2 = 10
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAVYield1 = 10
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAVYield2 = 10

                    Else
                        If (MonthCounter = 1) Then
                            If (YearNumber > EbiInput.RGFTerm) Then
                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAV1 = 0
                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAV2 = 0
                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAVYield1 = 0
                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAVYield2 = 0
                            Else
                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAV1 = MonthlyDRF(YearNumber - 2, 11).ClosingNAV1
                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAV2 = MonthlyDRF(YearNumber - 2, 11).ClosingNAV2
                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAVYield1 = MonthlyDRF(YearNumber - 2, 11).ClosingNAVYield1
                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAVYield2 = MonthlyDRF(YearNumber - 2, 11).ClosingNAVYield2
                            End If

                        Else
                            If (YearNumber > EbiInput.RGFTerm) Then
                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAV1 = 0
                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAV2 = 0
                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAVYield1 = 0
                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAVYield2 = 0
                            Else
                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAV1 = MonthlyDRF(YearNumber - 1, MonthCounter - 2).ClosingNAV1
                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAV2 = MonthlyDRF(YearNumber - 1, MonthCounter - 2).ClosingNAV2
                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAVYield1 = MonthlyDRF(YearNumber - 1, MonthCounter - 2).ClosingNAVYield1
                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAVYield2 = MonthlyDRF(YearNumber - 1, MonthCounter - 2).ClosingNAVYield2

                            End If

                        End If
                    End If
                    'Closing NAV calculations
                    '***********closing NAV is calculated from monthly basis
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).ClosingNAV1 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAV1 * 1.0079741404289038 * (1 - t5 * ServiceTaxRate)
                    ' Closing NAV is opening NAV * scenario growth * (1 - t5 * ServiceTaxRate) for
                    ' the charged tracks, and opening NAV * scenario growth * (1 - t1) for the
                    ' yield tracks. For example, an opening NAV of 10 in scenario 1 gives 10 *
                    ' 1.0079741 * (1 - t5 * 1.1236), about 10.066.
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).ClosingNAV2 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAV2 * 1.004867550565343 * (1 - t5 * ServiceTaxRate)
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).ClosingNAVYield1 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAVYield1 * 1.0079741404289038 * (1 - t1)
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).ClosingNAVYield2 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAVYield2 * 1.004867550565343 * (1 - t1)


                    ' Units are bought only in year 1 month 1, as the amount invested divided by
                    ' the opening NAV of 10; 95000 invested buys 9500 units. Every later month
                    ' allocates zero units, so later premiums do not add to the RGF unit count.
                    If YearNumber = 1 And MonthCounter = 1 Then
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).TotalAllocatedPremiumRGF1 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment

                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).TotalAllocatedPremiumRGF2 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).TotalAllocatedPremiumRGFYield1 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestmentWithOutST
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).TotalAllocatedPremiumRGFYield2 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestmentWithOutST

                        'CHURNING OF UNITS
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).UnitsAllocated1 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).TotalAllocatedPremiumRGF1 / MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAV1

                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).UnitsAllocated2 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).TotalAllocatedPremiumRGF2 / MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAV2
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).UnitsAllocatedYield1 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).TotalAllocatedPremiumRGFYield1 / MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAVYield1
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).UnitsAllocatedYield2 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).TotalAllocatedPremiumRGFYield2 / MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAVYield2
                    Else
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).TotalAllocatedPremiumRGF1 = 0
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).TotalAllocatedPremiumRGF2 = 0
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).TotalAllocatedPremiumRGFYield1 = 0
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).TotalAllocatedPremiumRGFYield2 = 0
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).UnitsAllocated1 = 0
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).UnitsAllocated2 = 0
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).UnitsAllocatedYield1 = 0
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).UnitsAllocatedYield2 = 0
                    End If
                    'Monthly Rider Charge


                    If (YearNumber > EbiInput.RGFTerm) Then
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).Monthly_charge1 = 0
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).Monthly_charge2 = 0
                    Else
                        ' The RGF monthly charge is admin + mortality; after RGFTerm it was set to
                        ' zero just above. After the first month it is scaled by the RGF fund's
                        ' share of prior RGF fund + prior FXorLC fund + amount invested. For
                        ' example, 60000, 30000 and 10000 give a share of 60000 / 100000 = 0.6.
                        If YearNumber = 1 And MonthCounter = 1 Then
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).Monthly_charge1 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge + MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).Monthly_charge2 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge + MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2
                        Else
                            If MonthCounter = 1 Then
                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).Monthly_charge1 = (MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge + MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1) * (MonthlyDRF(YearNumber - 2, 11).FundValueForRGFScene1 / (MonthlyDRF(YearNumber - 2, 11).FundValueForRGFScene1 + MonthlyDRF(YearNumber - 2, 11).FundValueForFXorLCScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment))
                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).Monthly_charge2 = (MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge + MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2) * (MonthlyDRF(YearNumber - 2, 11).FundValueForRGFScene2 / (MonthlyDRF(YearNumber - 2, 11).FundValueForRGFScene2 + MonthlyDRF(YearNumber - 2, 11).FundValueForFXorLCScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment))
                            Else ' Monthly_charge1 = total_monCharge * (FundValueForRGFScene1(month before)) / (FundValueForRGFScene1(month before) + FundValueForFXorLCScene1(month before) + AmountAvailableForInvestment)

                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).Monthly_charge1 = (MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge + MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1) * (MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForRGFScene1 / (MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForRGFScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForFXorLCScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment))

                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).Monthly_charge2 = (MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge + MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2) * (MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForRGFScene2 / (MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForRGFScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForFXorLCScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment))

                            End If
                        End If
                    End If
                    ' Charge units divide by the opening NAV, which is zero after RGFTerm. The
                    ' RGFTerm test keeps that division from running in those years.
                    If (YearNumber > EbiInput.RGFTerm) Then
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).ChargesInUnits1 = 0
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).ChargesInUnits2 = 0
                    Else
                        'Charges in Units

                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).ChargesInUnits1 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).Monthly_charge1 / MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAV1
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).ChargesInUnits2 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).Monthly_charge2 / MonthlyDRF(YearNumber - 1, MonthCounter - 1).OpeningNAV2
                    End If

                    ' Final units accumulate as previous final units + units allocated - charge
                    ' units, and the yield tracks deduct no charge units. After RGFTerm all final
                    ' units are zero.
                    If (YearNumber > EbiInput.RGFTerm) Then
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).FinalUnits1 = 0

                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).FinalUnits2 = 0


                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).FinalUnitsYield1 = 0
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).FinalUnitsYield2 = 0
                    Else
                        If YearNumber = 1 And MonthCounter = 1 Then
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FinalUnits1 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).UnitsAllocated1 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).ChargesInUnits1
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FinalUnits2 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).UnitsAllocated2 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).ChargesInUnits2
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FinalUnitsYield1 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).UnitsAllocatedYield1
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FinalUnitsYield2 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).UnitsAllocatedYield2
                        Else
                            If MonthCounter = 1 Then
                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).FinalUnits1 = MonthlyDRF(YearNumber - 2, 11).FinalUnits1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).UnitsAllocated1 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).ChargesInUnits1

                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).FinalUnits2 = MonthlyDRF(YearNumber - 2, 11).FinalUnits2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).UnitsAllocated2 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).ChargesInUnits2

                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).FinalUnitsYield1 = MonthlyDRF(YearNumber - 2, 11).FinalUnitsYield1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).UnitsAllocatedYield1
                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).FinalUnitsYield2 = MonthlyDRF(YearNumber - 2, 11).FinalUnitsYield2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).UnitsAllocatedYield2

                            Else
                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).FinalUnits1 = MonthlyDRF(YearNumber - 1, MonthCounter - 2).FinalUnits1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).UnitsAllocated1 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).ChargesInUnits1

                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).FinalUnits2 = MonthlyDRF(YearNumber - 1, MonthCounter - 2).FinalUnits2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).UnitsAllocated2 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).ChargesInUnits2

                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).FinalUnitsYield1 = MonthlyDRF(YearNumber - 1, MonthCounter - 2).FinalUnitsYield1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).UnitsAllocatedYield1
                                MonthlyDRF(YearNumber - 1, MonthCounter - 1).FinalUnitsYield2 = MonthlyDRF(YearNumber - 1, MonthCounter - 2).FinalUnitsYield2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).UnitsAllocatedYield2

                            End If
                        End If
                    End If

                    ' The unit fund value is final units times the month's closing NAV for each of
                    ' the four tracks.
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).Final_FV1 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).FinalUnits1 * MonthlyDRF(YearNumber - 1, MonthCounter - 1).ClosingNAV1
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).Final_FV2 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).FinalUnits2 * MonthlyDRF(YearNumber - 1, MonthCounter - 1).ClosingNAV2
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).Final_FVYield1 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).FinalUnitsYield1 * MonthlyDRF(YearNumber - 1, MonthCounter - 1).ClosingNAVYield1
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).Final_FVYield2 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).FinalUnitsYield2 * MonthlyDRF(YearNumber - 1, MonthCounter - 1).ClosingNAVYield2

                End If 'end of RGF


                ' Within the RGF term the RGF fund value is the larger of Fund_A and Fund_B. It is
                ' zero after the term, and zero for every month without the rider.
                If EbiInput.RGF = True Then

                    If YearNumber > EbiInput.RGFTerm Then
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForRGFScene1 = 0
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForRGFScene2 = 0
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForRGFYieldScene1 = 0
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForRGFYieldScene2 = 0
                    Else
                        ' Fund_A rolls the prior RGF fund forward, using the amount invested in
                        ' the first month. It subtracts the RGF charge, grows by the scenario
                        ' multiplier, then subtracts the taxed RGF FMC-and-guarantee. The yield
                        ' tracks instead grow by the multiplier and (1 - t1), and subtract no RGF
                        ' FMC.
                        If YearNumber = 1 And MonthCounter = 1 Then
                            Fund_A = (MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene1) * InflationRate - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFScene1

                            Fund_A_Scene2 = (MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene2) * InflationRateScene2 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFScene2

                            Fund_A_Yield = (MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestmentWithOutST - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargeYieldScene1) * InflationRate * (1 - t1)
                            Fund_A_YieldScene2 = (MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestmentWithOutST - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargeYieldScene2) * InflationRateScene2 * (1 - t1)
                        Else
                            If MonthCounter = 1 Then
                                Fund_A = (MonthlyDRF(YearNumber - 2, 11).FundValueForRGFScene1 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene1) * InflationRate - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFScene1

                                Fund_A_Scene2 = (MonthlyDRF(YearNumber - 2, 11).FundValueForRGFScene2 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene2) * InflationRateScene2 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFScene2

                                Fund_A_Yield = (MonthlyDRF(YearNumber - 2, 11).FundValueForRGFYieldScene1 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargeYieldScene1) * InflationRate * (1 - t1)
                                Fund_A_YieldScene2 = (MonthlyDRF(YearNumber - 2, 11).FundValueForRGFYieldScene2 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargeYieldScene2) * InflationRateScene2 * (1 - t1)
                            Else
                                Fund_A = (MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForRGFScene1 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene1) * InflationRate - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFScene1

                                Fund_A_Scene2 = (MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForRGFScene2 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene2) * InflationRateScene2 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFScene2

                                Fund_A_Yield = (MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForRGFYieldScene1 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargeYieldScene1) * InflationRate * (1 - t1)
                                Fund_A_YieldScene2 = (MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForRGFYieldScene2 - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargeYieldScene2) * InflationRateScene2 * (1 - t1)
                            End If
                        End If

                        ' Fund_B is non-zero only in month 12 of the final RGF year, where it
                        ' equals final units * RGFConstant * 10. For example, 9500 units with an
                        ' RGF factor of 12 give RGFConstant 1.2 and Fund_B 114000, which replaces
                        ' Fund_A if larger. In every other month Fund_B is zero, so Math.Max
                        ' returns Fund_A, or zero if Fund_A is negative.
                        If YearNumber = EbiInput.RGFTerm And MonthCounter = 12 Then
                            Fund_B = MonthlyDRF(YearNumber - 1, MonthCounter - 1).FinalUnits1 * (RGFConstant) * 10
                            Fund_B_Scene2 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).FinalUnits2 * (RGFConstant) * 10
                            Fund_B_Yield = MonthlyDRF(YearNumber - 1, MonthCounter - 1).FinalUnitsYield1 * (RGFConstant) * 10
                            Fund_B_YieldScene2 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).FinalUnitsYield2 * (RGFConstant) * 10
                        Else
                            Fund_B = 0
                            Fund_B_Scene2 = 0
                            Fund_B_Yield = 0
                            Fund_B_YieldScene2 = 0

                        End If
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForRGFScene1 = Math.Max(Fund_A, Fund_B)
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForRGFScene2 = Math.Max(Fund_A_Scene2, Fund_B_Scene2)
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForRGFYieldScene1 = Math.Max(Fund_A_Yield, Fund_B_Yield)


                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForRGFYieldScene2 = Math.Max(Fund_A_YieldScene2, Fund_B_YieldScene2)
                    End If
                Else
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForRGFScene1 = 0
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForRGFScene2 = 0
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForRGFYieldScene1 = 0
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForRGFYieldScene2 = 0

                End If


                ' During the RGF term the FXorLC fund starts at zero in the first month. After
                ' that it comes from GetFundValueAsPerFMC with the prior FXorLC fund and the prior
                ' total fund, less this month's FXorLC FMC. A month argument of 2 is passed for
                ' month 1 of later years and the real month otherwise. The yield calls pass zero
                ' for the mortality and allocation charges.
                If EbiInput.RGF = True And YearNumber <= EbiInput.RGFTerm Then
                    'RGF Related Changes in Fund Value calc
                    If YearNumber = 1 And MonthCounter = 1 Then
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCScene1 = 0
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCScene2 = 0
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCYieldScene1 = 0
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCYieldScene2 = 0
                    Else

                        If MonthCounter = 1 Then ' RGF Fund value change 
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCScene1 = (GetFundValueAsPerFMC(2, 1, 1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PremiumAllocationCharge, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment, NetReturnRate, MonthlyDRF(YearNumber - 2, 11).FundValueForFXorLCScene1, MonthlyDRF(YearNumber - 2, 11).FundValueScene1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp, 0, 0) - MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForFXorLCScene1)
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCScene2 = (GetFundValueAsPerFMC(2, 1, 0, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene2, MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PremiumAllocationCharge, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment, NetReturnRate, MonthlyDRF(YearNumber - 2, 11).FundValueForFXorLCScene2, MonthlyDRF(YearNumber - 2, 11).FundValueScene2, MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp, 0, 0) - MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForFXorLCScene2)

                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCYieldScene1 = GetFundValueAsPerFMCForYield(2, 1, 1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesForYieldScene1, 0, 0, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestmentWithOutST, NetReturnRate, MonthlyDRF(YearNumber - 2, 11).FundValueForFXorLCYieldScene1, MonthlyDRF(YearNumber - 2, 11).FundValueForYieldScene1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp, 0, 0)
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCYieldScene2 = GetFundValueAsPerFMCForYield(2, 1, 0, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesForYieldScene2, 0, 0, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestmentWithOutST, NetReturnRate, MonthlyDRF(YearNumber - 2, 11).FundValueForFXorLCYieldScene2, MonthlyDRF(YearNumber - 2, 11).FundValueForYieldScene2, MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp, 0, 0)

                        Else
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCScene1 = (GetFundValueAsPerFMC(MonthCounter, 1, 1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PremiumAllocationCharge, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment, NetReturnRate, MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForFXorLCScene1, MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueScene1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp, 0, 0) - MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForFXorLCScene1)

                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCScene2 = (GetFundValueAsPerFMC(MonthCounter, 1, 0, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesScene2, MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PremiumAllocationCharge, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment, NetReturnRate, MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForFXorLCScene2, MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueScene2, MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp, 0, 0) - MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForFXorLCScene2)
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCYieldScene1 = GetFundValueAsPerFMCForYield(MonthCounter, 1, 1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesForYieldScene1, 0, 0, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestmentWithOutST, NetReturnRate, MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForFXorLCYieldScene1, MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForYieldScene1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp, 0, 0)
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCYieldScene2 = GetFundValueAsPerFMCForYield(MonthCounter, 1, 0, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge - MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFChargesForYieldScene2, 0, 0, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestmentWithOutST, NetReturnRate, MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForFXorLCYieldScene2, MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForYieldScene2, MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp, 0, 0)
                        End If
                    End If

                Else
                    ' Without the rider, or after RGFTerm, the whole fund is the FXorLC fund.
                    ' GetFundValueAsPerFMC receives the prior total fund in both fund arguments,
                    ' or zeros in year 1 month 1, and the yield calls also receive the top-up
                    ' charge.
                    If YearNumber = 1 And MonthCounter = 1 Then
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCScene1 = (GetFundValueAsPerFMC(YearNumber, 1, 1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge, MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PremiumAllocationCharge, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment, NetReturnRate, 0, 0, MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp, 0, 0) - MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForFXorLCScene1)
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCScene2 = (GetFundValueAsPerFMC(YearNumber, 1, 0, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge, MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene2, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PremiumAllocationCharge, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment, NetReturnRate, 0, 0, MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp, 0, 0) - MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForFXorLCScene2)

                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCYieldScene1 = GetFundValueAsPerFMCForYield(YearNumber, 1, 1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge, 0, 0, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestmentWithOutST, NetReturnRate, 0, 0, MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp, TempTopupCharge, 0)
                        MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCYieldScene2 = GetFundValueAsPerFMCForYield(YearNumber, 1, 0, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge, 0, 0, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestmentWithOutST, NetReturnRate, 0, 0, MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp, TempTopupCharge, 0)

                    Else
                        If MonthCounter = 1 Then
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCScene1 = (GetFundValueAsPerFMC(2, 1, 1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge, MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PremiumAllocationCharge, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment, NetReturnRate, MonthlyDRF(YearNumber - 2, 11).FundValueScene1, MonthlyDRF(YearNumber - 2, 11).FundValueScene1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp, 0, 0) - MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForFXorLCScene1)
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCScene2 = (GetFundValueAsPerFMC(2, 1, 0, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge, MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene2, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PremiumAllocationCharge, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment, NetReturnRate, MonthlyDRF(YearNumber - 2, 11).FundValueScene2, MonthlyDRF(YearNumber - 2, 11).FundValueScene2, MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp, 0, 0) - MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForFXorLCScene2)

                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCYieldScene1 = GetFundValueAsPerFMCForYield(2, 1, 1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge, 0, 0, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestmentWithOutST, NetReturnRate, MonthlyDRF(YearNumber - 2, 11).FundValueForYieldScene1, MonthlyDRF(YearNumber - 2, 11).FundValueForYieldScene1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp, TempTopupCharge, 0)
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCYieldScene2 = GetFundValueAsPerFMCForYield(2, 1, 0, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge, 0, 0, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestmentWithOutST, NetReturnRate, MonthlyDRF(YearNumber - 2, 11).FundValueForYieldScene2, MonthlyDRF(YearNumber - 2, 11).FundValueForYieldScene2, MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp, TempTopupCharge, 0)

                        Else
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCScene1 = (GetFundValueAsPerFMC(MonthCounter, 1, 1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge, MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PremiumAllocationCharge, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment, NetReturnRate, MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueScene1, MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueScene1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp, 0, 0) - MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForFXorLCScene1)

                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCScene2 = (GetFundValueAsPerFMC(MonthCounter, 1, 0, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge, MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene2, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PremiumAllocationCharge, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestment, NetReturnRate, MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueScene2, MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueScene2, MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp, 0, 0) - MonthlyDRF(YearNumber - 1, MonthCounter - 1).FMCForFXorLCScene2)

                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCYieldScene1 = GetFundValueAsPerFMCForYield(MonthCounter, 1, 1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge, 0, 0, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestmentWithOutST, NetReturnRate, MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForYieldScene1, MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForYieldScene1, MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp, TempTopupCharge, 0)
                            MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCYieldScene2 = GetFundValueAsPerFMCForYield(MonthCounter, 1, 0, MonthlyDRF(YearNumber - 1, MonthCounter - 1).PolicyAdminCharge, 0, 0, MonthlyDRF(YearNumber - 1, MonthCounter - 1).AmountAvailableForInvestmentWithOutST, NetReturnRate, MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForYieldScene2, MonthlyDRF(YearNumber - 1, MonthCounter - 2).FundValueForYieldScene2, MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp, TempTopupCharge, 0)

                        End If
                    End If
                End If

                ' These are provisional totals without the addition. The addition step below reads
                ' this month's FundValueScene1 from here, and the totals are rebuilt with the
                ' addition afterwards.
                MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueScene1 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForRGFScene1
                MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueScene2 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForRGFScene2

                MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForYieldScene1 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCYieldScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForRGFYieldScene1
                MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForYieldScene2 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCYieldScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForRGFYieldScene2


                'SERVICE TAX CALCULATION


                MonthlyDRF(YearNumber - 1, MonthCounter - 1).Servicetax1 = (MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene1) * (1 - (1 / ServiceTaxRate)) + MonthlyDRF(YearNumber - 1, MonthCounter - 1).FCMServiceTaxScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFFCMServiceTaxScene1

                ' Monthly service tax is the tax share (1 - 1/ServiceTaxRate) of mortality and
                ' other charges, plus the FMC tax and the RGF FMC tax. At a rate of 1.1236, a
                ' taxed mortality charge of 1123.6 contributes 123.6.
                MonthlyDRF(YearNumber - 1, MonthCounter - 1).Servicetax2 = (MonthlyDRF(YearNumber - 1, MonthCounter - 1).MortalityChargeScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).OtherChargeScene2) * (1 - (1 / ServiceTaxRate)) + MonthlyDRF(YearNumber - 1, MonthCounter - 1).FCMServiceTaxScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).RGFFCMServiceTaxScene2
                TotalDRFForTheYear.Servicetax1 = TotalDRFForTheYear.Servicetax1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).Servicetax1
                TotalDRFForTheYear.Servicetax2 = TotalDRFForTheYear.Servicetax2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).Servicetax2

                ' The additions are reset every month, so they are non-zero only in the months
                ' selected below.
                AdditionToFund = 0
                AdditionToFundScene2 = 0
                AdditionToFundForYield = 0
                AdditionToFundForYieldScene2 = 0
                MaxTopUp = 0
                ' MaxTopUp is 2% only in month 12 of years 10, 15, 20, 25 and 30, and the outer
                ' test that follows selects exactly those same months.
                If ((YearNumber = 10 Or YearNumber = 15 Or YearNumber = 20 Or YearNumber = 25 Or YearNumber = 30) And MonthCounter = 12) Then
                    MaxTopUp = 0.02
                End If

                ' The addition averages eight fund values, months 12, 9, 6 and 3 of this year and
                ' the previous year (column indices 11, 8, 5 and 2), and takes MaxTopUp of that
                ' average. With all eight values at 100000 the sum is 800000, divided by 8 and
                ' times 0.02 gives 2000. Because the year is at least 10, the previous year always
                ' exists.
                If (YearNumber > 9 And YearNumber < 31) Then
                    If ((YearNumber Mod 5 = 0) And MonthCounter = 12) Then

                        AdditionToFund = AdditionToFund + MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueScene1
                        AdditionToFund = AdditionToFund + MonthlyDRF(YearNumber - 1, MonthCounter - 4).FundValueScene1
                        AdditionToFund = AdditionToFund + MonthlyDRF(YearNumber - 1, MonthCounter - 7).FundValueScene1
                        AdditionToFund = AdditionToFund + MonthlyDRF(YearNumber - 1, MonthCounter - 10).FundValueScene1
                        AdditionToFund = AdditionToFund + MonthlyDRF(YearNumber - 2, MonthCounter - 1).FundValueScene1
                        AdditionToFund = AdditionToFund + MonthlyDRF(YearNumber - 2, MonthCounter - 4).FundValueScene1
                        AdditionToFund = AdditionToFund + MonthlyDRF(YearNumber - 2, MonthCounter - 7).FundValueScene1
                        AdditionToFund = AdditionToFund + MonthlyDRF(YearNumber - 2, MonthCounter - 10).FundValueScene1

                        AdditionToFund = AdditionToFund / 8 * MaxTopUp

                        AdditionToFundScene2 = AdditionToFundScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueScene2
                        AdditionToFundScene2 = AdditionToFundScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 4).FundValueScene2
                        AdditionToFundScene2 = AdditionToFundScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 7).FundValueScene2
                        AdditionToFundScene2 = AdditionToFundScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 10).FundValueScene2
                        AdditionToFundScene2 = AdditionToFundScene2 + MonthlyDRF(YearNumber - 2, MonthCounter - 1).FundValueScene2
                        AdditionToFundScene2 = AdditionToFundScene2 + MonthlyDRF(YearNumber - 2, MonthCounter - 4).FundValueScene2
                        AdditionToFundScene2 = AdditionToFundScene2 + MonthlyDRF(YearNumber - 2, MonthCounter - 7).FundValueScene2
                        AdditionToFundScene2 = AdditionToFundScene2 + MonthlyDRF(YearNumber - 2, MonthCounter - 10).FundValueScene2

                        AdditionToFundScene2 = AdditionToFundScene2 / 8 * MaxTopUp

                        AdditionToFundForYield = AdditionToFundForYield + MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForYieldScene1
                        AdditionToFundForYield = AdditionToFundForYield + MonthlyDRF(YearNumber - 1, MonthCounter - 4).FundValueForYieldScene1
                        AdditionToFundForYield = AdditionToFundForYield + MonthlyDRF(YearNumber - 1, MonthCounter - 7).FundValueForYieldScene1
                        AdditionToFundForYield = AdditionToFundForYield + MonthlyDRF(YearNumber - 1, MonthCounter - 10).FundValueForYieldScene1
                        AdditionToFundForYield = AdditionToFundForYield + MonthlyDRF(YearNumber - 2, MonthCounter - 1).FundValueForYieldScene1
                        AdditionToFundForYield = AdditionToFundForYield + MonthlyDRF(YearNumber - 2, MonthCounter - 4).FundValueForYieldScene1
                        AdditionToFundForYield = AdditionToFundForYield + MonthlyDRF(YearNumber - 2, MonthCounter - 7).FundValueForYieldScene1
                        AdditionToFundForYield = AdditionToFundForYield + MonthlyDRF(YearNumber - 2, MonthCounter - 10).FundValueForYieldScene1

                        AdditionToFundForYield = AdditionToFundForYield / 8 * MaxTopUp

                        AdditionToFundForYieldScene2 = AdditionToFundForYieldScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForYieldScene2
                        AdditionToFundForYieldScene2 = AdditionToFundForYieldScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 4).FundValueForYieldScene2
                        AdditionToFundForYieldScene2 = AdditionToFundForYieldScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 7).FundValueForYieldScene2
                        AdditionToFundForYieldScene2 = AdditionToFundForYieldScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 10).FundValueForYieldScene2
                        AdditionToFundForYieldScene2 = AdditionToFundForYieldScene2 + MonthlyDRF(YearNumber - 2, MonthCounter - 1).FundValueForYieldScene2
                        AdditionToFundForYieldScene2 = AdditionToFundForYieldScene2 + MonthlyDRF(YearNumber - 2, MonthCounter - 4).FundValueForYieldScene2
                        AdditionToFundForYieldScene2 = AdditionToFundForYieldScene2 + MonthlyDRF(YearNumber - 2, MonthCounter - 7).FundValueForYieldScene2
                        AdditionToFundForYieldScene2 = AdditionToFundForYieldScene2 + MonthlyDRF(YearNumber - 2, MonthCounter - 10).FundValueForYieldScene2

                        AdditionToFundForYieldScene2 = AdditionToFundForYieldScene2 / 8 * MaxTopUp

                    End If
                End If

                ' The scenario additions are stored per month and summed for the year. The yield
                ' additions stay local and go straight into the yield fund values.
                MonthlyDRF(YearNumber - 1, MonthCounter - 1).AdditionToFundScene1 = AdditionToFund
                MonthlyDRF(YearNumber - 1, MonthCounter - 1).AdditionToFundScene2 = AdditionToFundScene2

                TotalDRFForTheYear.AdditionToFundScene1 = TotalDRFForTheYear.AdditionToFundScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AdditionToFundScene1
                TotalDRFForTheYear.AdditionToFundScene2 = TotalDRFForTheYear.AdditionToFundScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AdditionToFundScene2
                ' These are the final fund values including the addition. They are what the next
                ' month, the surrender and death values, and the IRR read.
                MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueScene1 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForRGFScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AdditionToFundScene1
                MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueScene2 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForRGFScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).AdditionToFundScene2


                MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForYieldScene1 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCYieldScene1 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForRGFYieldScene1 + AdditionToFundForYield
                MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForYieldScene2 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForFXorLCYieldScene2 + MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForRGFYieldScene2 + AdditionToFundForYieldScene2


                ' These fields are overwritten every month, so the yearly record receives the
                ' December value.
                TotalDRFForTheYear.FundValueScene1 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueScene1
                TotalDRFForTheYear.FundValueScene2 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueScene2


                ' Surrender value is zero in policy years 1 to 4 and equals the fund value from
                ' year 5 onwards.
                If YearNumber < 5 Then
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).SurrenderValueScene1 = 0
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).SurrenderValueScene2 = 0
                Else
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).SurrenderValueScene1 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueScene1
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).SurrenderValueScene2 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueScene2
                End If
                TotalDRFForTheYear.SurrenderValueScene1 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).SurrenderValueScene1
                TotalDRFForTheYear.SurrenderValueScene2 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).SurrenderValueScene2

                ' Below age 7 the death benefit is just the fund value. Otherwise it is the larger
                ' of ModalPremium * year * 1.05 and fund + DeathBenefit + TailSA. ModalPremium is
                ' zero outside month 1, so the December value kept for the year always uses the
                ' fund-plus-cover term.
                If YearlyDRF(YearNumber - 1).Age < 7 Then
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).DeathBenefitScene1 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueScene1
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).DeathBenefitScene2 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueScene2
                Else
                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).DeathBenefitScene1 = Math.Max(MonthlyDRF(YearNumber - 1, MonthCounter - 1).ModalPremium * (YearNumber) * 1.05, (MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueScene1 + EbiInput.DeathBenefit + TailSA))

                    MonthlyDRF(YearNumber - 1, MonthCounter - 1).DeathBenefitScene2 = Math.Max(MonthlyDRF(YearNumber - 1, MonthCounter - 1).ModalPremium * (YearNumber) * 1.05, (MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueScene2 + EbiInput.DeathBenefit + TailSA))
                End If
                TotalDRFForTheYear.DeathBenefitScene1 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).DeathBenefitScene1
                TotalDRFForTheYear.DeathBenefitScene2 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).DeathBenefitScene2

                ' Each month's slot holds minus that month's premium plus top-up, so only month-1
                ' slots can be non-zero. The slot index is (year - 1) * 12 + month - 1; for
                ' example, year 2 month 1 is slot 12.
                IRR(((YearNumber - 1) * 12) + MonthCounter - 1) = CDbl(0)
                IRR(((YearNumber - 1) * 12) + MonthCounter - 1) = CDbl(-1 * (MonthlyDRF(YearNumber - 1, MonthCounter - 1).ModalPremium + MonthlyDRF(YearNumber - 1, MonthCounter - 1).TopUp))
                ' Overwritten every month, so after the loop these hold the final month's yield
                ' fund values.
                Yield1 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForYieldScene1
                Yield2 = MonthlyDRF(YearNumber - 1, MonthCounter - 1).FundValueForYieldScene2

            Next
            ' A completed For loop leaves MonthCounter at 13, so this roll-up runs once after each
            ' year's twelve months.
            If MonthCounter = 13 Then
                ' The yearly premium includes the top-up, which only month 1 carries. Allocation
                ' and mortality totals are divided by ServiceTaxRate to show them untaxed. For
                ' example, an allocation of 1123.6 at 1.1236 is reported as 1000, and 1000 *
                ' 0.1236 = 123.6 is added to the service tax line.
                YearlyDRF(YearNumber - 1).AnnualPremium = YearlyDRF(YearNumber - 1).AnnualPremium + MonthlyDRF(YearNumber - 1, 0).TopUp
                YearlyDRF(YearNumber - 1).PremiumAllocationCharge = TotalDRFForTheYear.PremiumAllocationCharge / (ServiceTaxRate)

                YearlyDRF(YearNumber - 1).PolicyAdminCharge = TotalDRFForTheYear.PolicyAdminCharge
                ' The yearly amount for investment is the premium (with top-up) less the untaxed
                ' allocation charge, recomputed here instead of summed from the months.
                YearlyDRF(YearNumber - 1).AmountAvailableForInvestment = (YearlyDRF(YearNumber - 1).AnnualPremium - YearlyDRF(YearNumber - 1).PremiumAllocationCharge)
                YearlyDRF(YearNumber - 1).Servicetax1 = Math.Round(TotalDRFForTheYear.Servicetax1) + YearlyDRF(YearNumber - 1).PremiumAllocationCharge * (ServiceTaxRate - 1)


                YearlyDRF(YearNumber - 1).Servicetax2 = Math.Round(TotalDRFForTheYear.Servicetax2) + YearlyDRF(YearNumber - 1).PremiumAllocationCharge * (ServiceTaxRate - 1)


                YearlyDRF(YearNumber - 1).OtherChargeScene1 = Math.Round(TotalDRFForTheYear.OtherChargeScene1 / (ServiceTaxRate))
                YearlyDRF(YearNumber - 1).OtherChargeScene2 = Math.Round(TotalDRFForTheYear.OtherChargeScene2 / (ServiceTaxRate))

                YearlyDRF(YearNumber - 1).MortalityChargeScene1 = TotalDRFForTheYear.MortalityChargeScene1 / (ServiceTaxRate)
                YearlyDRF(YearNumber - 1).MortalityChargeScene2 = TotalDRFForTheYear.MortalityChargeScene2 / (ServiceTaxRate)
                ' The FMC is shown without its tax, which was folded into the monthly FMC.
                YearlyDRF(YearNumber - 1).FundManagementChargeScene1 = TotalDRFForTheYear.FundManagementChargeScene1 - TotalDRFForTheYear.FCMServiceTaxScene1
                YearlyDRF(YearNumber - 1).FundManagementChargeScene2 = TotalDRFForTheYear.FundManagementChargeScene2 - TotalDRFForTheYear.FCMServiceTaxScene2
                YearlyDRF(YearNumber - 1).TotalChargeScene1 = TotalDRFForTheYear.TotalChargeScene1
                YearlyDRF(YearNumber - 1).TotalChargeScene2 = TotalDRFForTheYear.TotalChargeScene2

                YearlyDRF(YearNumber - 1).RGFGuaranteeChargeScene1 = Math.Round(TotalDRFForTheYear.CostOfInvestmentGuaranteeScene1)
                YearlyDRF(YearNumber - 1).RGFGuaranteeChargeScene2 = Math.Round(TotalDRFForTheYear.CostOfInvestmentGuaranteeScene2)

                ' Fund before FMC takes the December fund, adds back the year's guarantee and FMC,
                ' removes the year's addition, and rounds the result.
                YearlyDRF(YearNumber - 1).FundBeforeFMCScene1 = Math.Round(TotalDRFForTheYear.FundValueScene1 + YearlyDRF(YearNumber - 1).RGFGuaranteeChargeScene1 + YearlyDRF(YearNumber - 1).FundManagementChargeScene1 - TotalDRFForTheYear.AdditionToFundScene1)
                YearlyDRF(YearNumber - 1).FundBeforeFMCScene2 = Math.Round(TotalDRFForTheYear.FundValueScene2 + YearlyDRF(YearNumber - 1).RGFGuaranteeChargeScene2 + YearlyDRF(YearNumber - 1).FundManagementChargeScene2 - TotalDRFForTheYear.AdditionToFundScene2)

                YearlyDRF(YearNumber - 1).FundValueScene1 = TotalDRFForTheYear.FundValueScene1
                YearlyDRF(YearNumber - 1).FundValueScene2 = TotalDRFForTheYear.FundValueScene2
                YearlyDRF(YearNumber - 1).AdditionToFundScene1 = TotalDRFForTheYear.AdditionToFundScene1
                YearlyDRF(YearNumber - 1).AdditionToFundScene2 = TotalDRFForTheYear.AdditionToFundScene2

                YearlyDRF(YearNumber - 1).SurrenderValueScene1 = TotalDRFForTheYear.SurrenderValueScene1
                YearlyDRF(YearNumber - 1).SurrenderValueScene2 = TotalDRFForTheYear.SurrenderValueScene2
                YearlyDRF(YearNumber - 1).DeathBenefitScene1 = TotalDRFForTheYear.DeathBenefitScene1
                YearlyDRF(YearNumber - 1).DeathBenefitScene2 = TotalDRFForTheYear.DeathBenefitScene2

                ' Commission and payout sums for the year are accumulated onto the new yearly
                ' record.
                YearlyDRF(YearNumber - 1).AgentCommisiondScene1 = YearlyDRF(YearNumber - 1).AgentCommisiondScene1 + TotalDRFForTheYear.AgentCommisiondScene1
                YearlyDRF(YearNumber - 1).AgentCommisiondScene2 = YearlyDRF(YearNumber - 1).AgentCommisiondScene2 + TotalDRFForTheYear.AgentCommisiondScene2
                YearlyDRF(YearNumber - 1).AgentPayout1 = YearlyDRF(YearNumber - 1).AgentPayout1 + TotalDRFForTheYear.AgentPayout1
                YearlyDRF(YearNumber - 1).AgentPayout2 = YearlyDRF(YearNumber - 1).AgentPayout2 + TotalDRFForTheYear.AgentPayout2

            End If
        Next

        ' After both loops YearNumber is Term + 1 and MonthCounter is 13. The index (YearNumber -
        ' 2) * 12 + 12 = Term * 12 is therefore the extra last slot, and YearNumber - 2 points at
        ' the last year. For Term 20 the final yield fund goes into slot 240. The same slot is
        ' overwritten with Yield2 before scenario 2 is computed.
        IRR(((YearNumber - 2) * 12) + MonthCounter - 1) = Yield1
        ' Financial.IRR returns a monthly rate, starting from a guess of 0. The rate is annualised
        ' as (1 + r)^12 - 1 and shown as a percentage, so a monthly 0.5% becomes about 6.17.
        ' Financial.IRR throws an ArgumentException if the array lacks a negative or a positive
        ' value.
        YearlyDRF(YearNumber - 2).YieldScene1 = (((Microsoft.VisualBasic.Financial.IRR(IRR, 0)) + 1) ^ 12 - 1) * 100

        IRR(((YearNumber - 2) * 12) + MonthCounter - 1) = Yield2
        YearlyDRF(YearNumber - 2).YieldScene2 = (((Microsoft.VisualBasic.Financial.IRR(IRR, 0)) + 1) ^ 12 - 1) * 100
        yield_fund1 = YearlyDRF(YearNumber - 2).YieldScene1
        Yield_fund2 = YearlyDRF(YearNumber - 2).YieldScene2

        ' Round is applied to every yearly record before any value is written out.
        Dim obj As EBIOutputParameters
        For Each obj In YearlyDRF

            obj.Round()

        Next

        ' PaymentTerm is only a label for the database rows; the premium term itself was set
        ' earlier from the same check boxes.
        If ChkLimited.Checked = True Then 'payment terms
            PaymentTerm = "Limited Pay"
        Else
            PaymentTerm = "Regular Pay"
        End If

        yield_fund1 = YearlyDRF(YearNumber - 2).YieldScene1
        Yield_fund2 = YearlyDRF(YearNumber - 2).YieldScene2

        ' Two rows per policy year go into LTPR: scenario 2 first, then scenario 1. Values are
        ' concatenated into the SQL text, and single quotes in text fields are doubled so names
        ' containing apostrophes keep the statement well-formed.
        For YearNumber = 1 To EbiInput.Term


            ' Only element 0 of strSQL is built, and objDB.ExecuteNonSql receives the whole array.
            strSQL(0) = ""

            strSQL(0) = "Insert into LTPR"
            strSQL(0) = strSQL(0) + " values('" & CStr(YearlyDRF(YearNumber - 1).Year) & "','" & EbiInput.Age & "','" & CStr(YearlyDRF(YearNumber - 1).AnnualPremium) & "',"
            strSQL(0) = strSQL(0) + " '" & CStr(YearlyDRF(YearNumber - 1).TopUp) & "','" & CStr(YearlyDRF(YearNumber - 1).PremiumAllocationCharge) & "', '" & CStr(YearlyDRF(YearNumber - 1).PolicyAdminCharge) & "',"
            strSQL(0) = strSQL(0) + " '" & CStr(YearlyDRF(YearNumber - 1).AmountAvailableForInvestment) & "','" & CStr(YearlyDRF(YearNumber - 1).MortalityChargeScene2) & "', '" & CStr(YearlyDRF(YearNumber - 1).OtherChargeScene2) & "',"
            strSQL(0) = strSQL(0) + " '" & CStr(YearlyDRF(YearNumber - 1).RGFGuaranteeChargeScene2) & "','" & CStr(YearlyDRF(YearNumber - 1).FundManagementChargeScene2) & "', '" & CStr(YearlyDRF(YearNumber - 1).AmountAvailableForInvestment) & "',"
            strSQL(0) = strSQL(0) + " '" & CStr(YearlyDRF(YearNumber - 1).Servicetax2) & "'," & CStr(YearlyDRF(YearNumber - 1).AdditionalUnitAllocation) & ",'" & CStr(YearlyDRF(YearNumber - 1).AdditionToFundScene2) & "', '" & CStr(YearlyDRF(YearNumber - 1).FundBeforeFMCScene2) & "',"
            strSQL(0) = strSQL(0) + " '" & CStr(YearlyDRF(YearNumber - 1).FundValueScene2) & "','" & CStr(YearlyDRF(YearNumber - 1).SurrenderValueScene2) & "', '" & CStr(YearlyDRF(YearNumber - 1).DeathBenefitScene2) & "',"
            strSQL(0) = strSQL(0) + " '" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','" & CStr(EbiInput.Term) & "', '" & Replace(Fund1, "'", "''") & "',"
            strSQL(0) = strSQL(0) + " '" & Replace(Fund2, "'", "''") & "','" & Replace(Fund3, "'", "''") & "', '" & Replace(Fund4, "'", "''") & "',"
            strSQL(0) = strSQL(0) + " '" & Replace(Fund5, "'", "''") & "','" & Replace(Fund6, "'", "''") & "', '" & Replace(Fund7, "'", "''") & "',"
            strSQL(0) = strSQL(0) + " '" & EbiInput.DeathBenefit + TailSA & "','" & CStr(YearlyDRF(YearNumber - 1).SAOption) & "',"
            ' The scenario 2 row carries the literal 6, the scenario 2 yield and scenario flag 2.
            ' The yield is the same value in every year's row.
            strSQL(0) = strSQL(0) + " '" & 6 & "','" & CStr(Yield_fund2) & "', '" & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "',"
            ' The rider values are read from text boxes with Convert.ToInt64, which throws a
            ' FormatException on non-numeric text and ends the remaining inserts.
            ' EbiInput.DeathBenefit + TailSA uses the TailSA left by the final year.
            strSQL(0) = strSQL(0) + " '" & CStr(EbiInput.ModalPremium) & "'," & 10 & ",'" & IIf(EbiInput.PortfolioStratery = 0, "Trigger", "Fixed") & "','" & IIf(EbiInput.RGF = True, "Yes", "No") & "','" & 2 & "'," & "'" & Replace(EbiInput.ProductName, "'", "''") & "'," & "'" & Replace(EbiInput.ProductCode, "'", "''") & "','" & CStr(YearlyDRF(YearNumber - 1).AgentCommisiondScene2) & "','" & Replace(cmbSalesChannel.Text, "'", "''") & "'," & CStr(YearlyDRF(YearNumber - 1).AgentPayout2) & ",'" & PaymentTerm & "'," & EbiInput.RGFTerm & "," & Convert.ToInt64(txtFRDRiderSA3.Text) & "," & Convert.ToInt64(txtFRDRiderTerm3.Text) & "," & Convert.ToInt64(txtFRDRiderTotalPremium.Text) & "," & Convert.ToInt64(EbiInput.GenderID) & ")"

            objDB.ExecuteNonSql(strSQL)


            ' The same buffer is rebuilt for the scenario 1 row. The layout is unchanged, and the
            ' scenario-dependent columns take their scenario 1 values.
            strSQL(0) = ""

            strSQL(0) = "Insert into LTPR"
            strSQL(0) = strSQL(0) + " values('" & CStr(YearlyDRF(YearNumber - 1).Year) & "','" & EbiInput.Age & "','" & CStr(YearlyDRF(YearNumber - 1).AnnualPremium) & "',"
            strSQL(0) = strSQL(0) + " '" & CStr(YearlyDRF(YearNumber - 1).TopUp) & "','" & CStr(YearlyDRF(YearNumber - 1).PremiumAllocationCharge) & "', '" & CStr(YearlyDRF(YearNumber - 1).PolicyAdminCharge) & "',"
            strSQL(0) = strSQL(0) + " '" & CStr(YearlyDRF(YearNumber - 1).AmountAvailableForInvestment) & "','" & CStr(YearlyDRF(YearNumber - 1).MortalityChargeScene1) & "', '" & CStr(YearlyDRF(YearNumber - 1).OtherChargeScene1) & "',"
            strSQL(0) = strSQL(0) + " '" & CStr(YearlyDRF(YearNumber - 1).RGFGuaranteeChargeScene1) & "','" & CStr(YearlyDRF(YearNumber - 1).FundManagementChargeScene1) & "', '" & CStr(YearlyDRF(YearNumber - 1).AmountAvailableForInvestment) & "',"
            strSQL(0) = strSQL(0) + " '" & CStr(YearlyDRF(YearNumber - 1).Servicetax1) & "'," & CStr(YearlyDRF(YearNumber - 1).AdditionalUnitAllocation) & ",'" & CStr(YearlyDRF(YearNumber - 1).AdditionToFundScene1) & "', '" & CStr(YearlyDRF(YearNumber - 1).FundBeforeFMCScene1) & "',"
            strSQL(0) = strSQL(0) + " '" & CStr(YearlyDRF(YearNumber - 1).FundValueScene1) & "','" & CStr(YearlyDRF(YearNumber - 1).SurrenderValueScene1) & "', '" & CStr(YearlyDRF(YearNumber - 1).DeathBenefitScene1) & "',"
            strSQL(0) = strSQL(0) + " '" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','" & CStr(EbiInput.Term) & "', '" & Replace(Fund1, "'", "''") & "',"
            strSQL(0) = strSQL(0) + " '" & Replace(Fund2, "'", "''") & "','" & Replace(Fund3, "'", "''") & "', '" & Replace(Fund4, "'", "''") & "',"
            strSQL(0) = strSQL(0) + " '" & Replace(Fund5, "'", "''") & "','" & Replace(Fund6, "'", "''") & "', '" & Replace(Fund7, "'", "''") & "',"
            strSQL(0) = strSQL(0) + " '" & EbiInput.DeathBenefit + TailSA & "','" & CStr(YearlyDRF(YearNumber - 1).SAOption) & "',"
            ' The scenario 1 row carries the literal 10, yield_fund1 and scenario flag 1 where the
            ' scenario 2 row had 6, Yield_fund2 and 2.
            strSQL(0) = strSQL(0) + " '" & 10 & "','" & CStr(yield_fund1) & "', '" & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "',"
            strSQL(0) = strSQL(0) + " '" & CStr(EbiInput.ModalPremium) & "'," & 10 & ",'" & IIf(EbiInput.PortfolioStratery = 0, "Trigger", "Fixed") & "','" & IIf(EbiInput.RGF = True, "Yes", "No") & "','" & 1 & "'," & "'" & Replace(EbiInput.ProductName, "'", "''") & "'," & "'" & Replace(EbiInput.ProductCode, "'", "''") & "','" & CStr(YearlyDRF(YearNumber - 1).AgentCommisiondScene1) & "','" & Replace(cmbSalesChannel.Text, "'", "''") & "'," & CStr(YearlyDRF(YearNumber - 1).AgentPayout1) & ",'" & PaymentTerm & "'," & EbiInput.RGFTerm & "," & Convert.ToInt64(txtFRDRiderSA3.Text) & "," & Convert.ToInt64(txtFRDRiderTerm3.Text) & "," & Convert.ToInt64(txtFRDRiderTotalPremium.Text) & "," & Convert.ToInt64(EbiInput.GenderID) & ")"

            objDB.ExecuteNonSql(strSQL)


        Next


    End Sub


End Class
