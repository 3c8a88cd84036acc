' Projects a single-premium unit-linked policy month by month for EbiInput.Term years under two
' growth scenarios, then stores the yearly results as rows of the LLW table. GenerateEBI_LLW_1
' fills a grid of monthly records in strict order. Each month reads the previous month's closing
' values, or the previous year's month 12 at the start of a year, and works out the charges, an
' optional guaranteed fund (RGF) that is floored at the end of its term, a fixed fund, periodic
' fund additions, and the resulting fund, surrender and death values. Monthly figures roll up into
' one record per year. A separate lighter-charged yield fund and the monthly premium outflows feed
' an IRR that gives each scenario's yield. The yearly records are then rounded and inserted as two
' rows per year.
Imports System.Math
Partial Public Class LifeLinkWealthSP
    Inherits Product


    ''' <summary>
    ''' Nothing is returned. The method reads EbiInput, cmbSalesChannel.Text, RGFFactor5/10,
    ''' RGFTranch_5/10, Fund1 to Fund7, strSQL and objDB from the class, and writes back to EbiInput
    ''' and RGF_TranchTerm. Its stages must run in this order: monthly projection, yield, yearly
    ''' rounding, inserts. Each stage consumes state the previous one leaves behind, including loop
    ''' counters left one past their last value. A Term of 0 leaves every loop empty, the yield step
    ''' fails inside its own Try so both yields stay 0, and no row is written.
    ''' </summary>
    Public Sub GenerateEBI_LLW_1()
        Dim IRRInputArray() As Double
        Dim Year_Index As Integer
        Dim TempFundValueScene1 As Double
        Dim TempFundValueScene2 As Double
        ' Holds one yearly record per policy year at index Year_Index - 1, so a Term of 10 gives
        ' entries 0 to 9. Flow items are summed into these records month by month. Fund, surrender
        ' and death values are overwritten every month, so they end the year holding month 12's
        ' values.
        Dim EbiOutputArray(EbiInput.Term - 1) As EBIOutputParameters
        Dim EbiOutputArray_Month(,) As EBIOutputParameters
        Dim Temp_EbiOutputArray As EBIOutputParameters
        ' The monthly grid is indexed by (year - 1, month). Its second bound of 12 gives columns 0
        ' to 12, and only columns 1 to 12 are filled, so month j lives in column j. Every month
        ' reads the cell to its left, or column 12 of the row above when j = 1, so cells must be
        ' computed strictly in order.
        EbiOutputArray_Month = New EBIOutputParameters(EbiInput.Term - 1, 12) {}
        Dim j As Integer
        ' This instance supplies the charge, commission, mortality and surrender tables. The
        ' shared GetSurrenderValueLLW and GetDeathBenefitLLW are called through the type name
        ' instead of through this instance.
        Dim EBIParam As New EBIParameters
        ' The upper bound Term * 12 gives Term * 12 + 1 slots. Slots 0 to Term * 12 - 1 take one
        ' negated premium-plus-top-up outflow per policy month. The extra last slot, index Term *
        ' 12, later takes the closing yield-fund value as the single inflow. For Term = 10, slots
        ' 0 to 119 hold outflows and slot 120 holds the inflow.
        ReDim IRRInputArray(EbiInput.Term * 12)

        ' dblServiceTax is the multiplier that grosses charges up for tax, and dblServiceTax - 1
        ' is the tax share of a grossed-up charge. dblServiceTax_M1 is a fixed monthly factor used
        ' only to size the tax on the fixed-fund management charge.
        Dim dblServiceTax, dblServiceTax_M1 As Double

        ' dblGrowthRateMonthly drives every Scene1, Plus and yield-scene-1 value.
        ' dblGrowthRateMonthlyScene2 drives every Scene2, Minus and yield-scene-2 value. Each fund
        ' line multiplies by its factor once per month.
        Dim dblGrowthRateMonthly, dblGrowthRateMonthlyScene2 As Double
        ' This is the rate applied to the eight-quarter average fund when an addition is credited.
        ' It is picked from the EbiInput.PremiumAmount bands inside the month loop.
        Dim AdditionToFundX As Double
        ' These are monthly equivalents of annual rates. The guaranteed-fund trio is kept
        ' separately so the combined guaranteed-fund charge can be split by ratio into its
        ' management part and its guarantee part.
        Dim dblMonthlyAMCRateFixed, dblMonthlyAMCRateRGF, dblMonthlyFMCRateRGF, dblMonthlyGuaranteeRateRGF As Double
        Dim dblFMCRateRGF, dblGuaranteeRateRGF, dblAMCRateRGF As Double
        ' This is the multiplier on the guaranteed floor, taken from the 5-year or 10-year factor
        ' and divided by 10.
        Dim dblRGFFactor As Double

        ' These are working bases for the current month only. The FXorLC Plus/Minus pair sizes the
        ' fixed-fund management charge, the Net pair becomes the fixed-fund value, and the Yield
        ' pairs feed the yield track. The RGF Plus/Minus pairs hold the guaranteed floor, which is
        ' nonzero only in month 12 of the RGF term's last year. Plus always pairs with scene 1 and
        ' Minus with scene 2.
        Dim FundValueForFXorLCPlus, FundValueForFXorLCMinus, FundValueForFXorLCYieldPlus, FundValueForFXorLCYieldMinus, FundValueForRGFPlus, FundValueForRGFMinus, FundValueForRGFYieldPlus, FundValueForRGFYieldMinus As Double
        Dim FundValueForFXorLCNetPlus, FundValueForFXorLCNetMinus As Double
        ' These running totals add up every monthly guaranteed-fund charge from year 1 onward and
        ' are never reset. Past the RGF term the monthly charges are zero, so the totals stop
        ' moving. They are read once, at the last month of the term, to reduce the floor.
        Dim SumOfRGFChargeUptoRGFTerm As Double
        Dim SumOfRGFCharge_Scene2UptoRGFTerm As Double
        ' This holds the guaranteed-fund value after a month of growth and charges, before the
        ' floor is applied with Max.
        Dim TempFundForRGF As Double
        Dim TempFundForRGFScene2 As Double
        Dim TempFundForYield, TempFundForYieldScene2 As Double
        Dim SumOfRGFCharge_Yield_Scene1_UptoRGFTerm As Double
        Dim SumOfRGFCharge_Yield_Scene2_UptoRGFTerm As Double
        ' These are the additions credited this month. They are reset to zero every month, so they
        ' are nonzero only in month 12 of a qualifying year.
        Dim AdditionToFundScene1, AdditionToFundScene2, AdditionToFundXYld, AdditionToFundXYldScene2 As Double

        ' This is computed each month exactly as AmountAvailableForInvestment is: the premium net
        ' of the allocation charge, plus additional allocation and top-up. It is kept separate
        ' because it drives the yield track and the guaranteed-fund yield split.
        Dim PortfolioPurchase_Amount As Double
        ' This captures the year 1 month 1 purchase amount, which is the single premium after its
        ' allocation charge. It is the principal of the yield-track guaranteed floor.
        Dim AdditionalUnitCharge As Double
        Dim dblAdminChargeRate As Double

        Dim intAGTopUpRate As Double
        ' This is the extra sum assured carried from year to year. It is added to
        ' EbiInput.DeathBenefit wherever cover is needed: in the mortality base, the death benefit
        ' and the inserted cover column.
        Dim dblSAOption As Double
        ' These are whole-term yields in percent, set once after the projection. They stay 0 if
        ' the IRR cannot be computed, and the same value goes onto every year's row of its
        ' scenario.
        Dim dblYieldScene1, dblYieldScene2 As Double

        'Guaranteed fund charges (annual and monthly)
        dblFMCRateRGF = 0.0125
        ' This annual guarantee rate is added to the 1.25% management rate, giving the 1.5%
        ' combined guaranteed-fund rate set next.
        dblGuaranteeRateRGF = 0.0025
        dblAMCRateRGF = dblFMCRateRGF + dblGuaranteeRateRGF
        ' Compounds the daily rate over an average month of 365 / 12 = 30.4167 days: monthly = 1 -
        ' (1 - annual / 365) ^ 30.4167. For 0.0125 this gives about 0.0010411, a little below the
        ' simple 0.0125 / 12 = 0.0010417.
        dblMonthlyFMCRateRGF = 1 - ((1 - dblFMCRateRGF / 365) ^ 30.416666666666668)
        dblMonthlyGuaranteeRateRGF = 1 - ((1 - dblGuaranteeRateRGF / 365) ^ 30.416666666666668)
        ' The combined 0.015 becomes about 0.001249 a month. The management and guarantee monthly
        ' rates divided by it are about 0.834 and 0.167, which are the ratios used to split the
        ' guaranteed-fund charge.
        dblMonthlyAMCRateRGF = 1 - ((1 - dblAMCRateRGF / 365) ^ 30.416666666666668)

        'Monthly growth factors for the 6% (scene 2) and 10% (scene 1) illustrations
        dblGrowthRateMonthlyScene2 = 1.004867550565343
        dblGrowthRateMonthly = 1.0079741404289038

        ' Only RGFTerm = 5 selects the 5-year factor and tranche. Any other value, including one
        ' set while RGF is off, falls through to the 10-year pair. The stored factor is divided by
        ' 10, so a stored 10 gives a multiplier of 1 and leaves the floor equal to the net
        ' principal.
        If EbiInput.RGFTerm = 5 Then
            dblRGFFactor = RGFFactor5 / 10
            RGF_TranchTerm = RGFTranch_5
        Else
            dblRGFFactor = RGFFactor10 / 10
            RGF_TranchTerm = RGFTranch_10
        End If

        ' Every working value and running total starts at zero. This matters most for the RGF
        ' charge sums, which keep accumulating across all years of the loop.
        TempFundValueScene1 = 0
        TempFundValueScene2 = 0
        FundValueForFXorLCPlus = 0
        FundValueForFXorLCMinus = 0
        FundValueForFXorLCNetPlus = 0
        FundValueForFXorLCNetMinus = 0
        FundValueForFXorLCYieldPlus = 0
        FundValueForFXorLCYieldMinus = 0
        TempFundForRGF = 0
        FundValueForRGFPlus = 0
        TempFundForYield = 0
        FundValueForRGFYieldPlus = 0
        TempFundForRGFScene2 = 0
        FundValueForRGFMinus = 0
        TempFundForYieldScene2 = 0
        FundValueForRGFYieldMinus = 0
        SumOfRGFChargeUptoRGFTerm = 0
        SumOfRGFCharge_Scene2UptoRGFTerm = 0
        SumOfRGFCharge_Yield_Scene1_UptoRGFTerm = 0
        SumOfRGFCharge_Yield_Scene2_UptoRGFTerm = 0
        AdditionToFundScene1 = 0
        AdditionToFundScene2 = 0
        AdditionToFundXYld = 0
        AdditionToFundXYldScene2 = 0
        PortfolioPurchase_Amount = 0
        AdditionalUnitCharge = 0
        dblSAOption = 0

        ' When tax applies, charges are grossed up by 1.1236 and their tax share is 0.1236. When
        ' it does not, the multiplier is 1, so every (dblServiceTax - 1) term becomes 0 and every
        ' division by dblServiceTax is neutral. dblServiceTax_M1 keeps its value either way
        ' because it is always multiplied by that share.
        If Not EbiInput.ServiceTaxNotApplicable Then
            dblServiceTax = 1.1236
            dblServiceTax_M1 = 0.001124388
        Else
            dblServiceTax = 1
            dblServiceTax_M1 = 0.001124388
        End If

        ' Strategy 0 writes a fixed 75% / 25% split back into EbiInput and uses a flat annual
        ' management rate of 1.35%. Any other strategy gets its annual rate from sumProduct over
        ' the fund percentages and the two rates getInvestmentManagmentChargesForLLW returns for
        ' positions 0 and 6. The value stays annual until it is converted after ArrangeFunds.
        If EbiInput.PortfolioStratery = 0 Then
            EbiInput.MultiCapGrowthPCT = 0.75
            EbiInput.IncomePCT = 0.25
            dblMonthlyAMCRateFixed = 0.0135
        Else
            ' The six non-money-market percentages are summed into a single first argument, and
            ' MoneyMarketPCT is passed on its own.
            dblMonthlyAMCRateFixed =
             sumProduct(EbiInput.OpportunityPCT + EbiInput.MultiCapGrowthPCT + EbiInput.MultiCapBalPCT +
              EbiInput.BluechipPCT + EbiInput.IncomePCT + EbiInput.DynamicPEPCT, EbiInput.MoneyMarketPCT, 0, 0, EBIParam.getInvestmentManagmentChargesForLLW(0),
              EBIParam.getInvestmentManagmentChargesForLLW(6), 0, 0)

        End If
        ' ArrangeFunds runs after the strategy branch, so it sees any percentages that branch
        ' wrote into EbiInput.
        ArrangeFunds()
        ' This uses the same daily-compounding conversion as the guaranteed-fund rates, so the
        ' 0.0135 of strategy 0 becomes roughly 0.0011 a month.
        dblMonthlyAMCRateFixed = 1 - ((1 - dblMonthlyAMCRateFixed / 365) ^ 30.416666666666668)

        ' This is the commission rate on top-ups. A 200,000 top-up adds 200,000 × 0.005 = 1,000 to
        ' month 1's commission in both scenarios.
        intAGTopUpRate = 0.005

        ' Any failure while projecting is rethrown below, so the insert loop after this block
        ' never starts when a month cannot be computed.
        Try
            ' Policy years run from 1 to Term. When the loop finishes, Year_Index is Term + 1, and
            ' the yield step after the loop depends on that value.
            For Year_Index = 1 To EbiInput.Term
                EbiOutputArray(Year_Index - 1) = New EBIOutputParameters()
                EbiOutputArray(Year_Index - 1).Year = Year_Index
                ' This is the age at the start of each policy year: the entry age in year 1, the
                ' entry age + 1 in year 2, and so on. Mortality and death benefit use it for all
                ' 12 months of the year.
                EbiOutputArray(Year_Index - 1).Age = Year_Index + (EbiInput.Age) - 1
                ' Top-up and SA option are looked up by policy year. The top-up is paid in month 1
                ' of its year.
                EbiOutputArray(Year_Index - 1).TopUp = TheTopUpAmount(Year_Index)
                EbiOutputArray(Year_Index - 1).SAOption = TheTopUpSumAssured(Year_Index)
                ' Year 1 takes its SA option as it stands. In later years a zero keeps the
                ' previous value and any nonzero value replaces it. For example, entries of
                ' 100,000, 0, 0 and 50,000 give 100,000, 100,000, 100,000 and 50,000 for years 1
                ' to 4.
                If (Year_Index = 1) Then
                    dblSAOption = EbiOutputArray(Year_Index - 1).SAOption
                Else

                    If Double.Parse(CStr(EbiOutputArray(Year_Index - 1).SAOption)) = 0 Then
                        dblSAOption = dblSAOption
                    Else
                        dblSAOption = EbiOutputArray(Year_Index - 1).SAOption
                    End If
                End If

                ' Months run from 1 to 12. After the loop ends, j is 13, which the yield step also
                ' relies on.
                For j = 1 To 12
                    EbiOutputArray_Month(Year_Index - 1, j) = New EBIOutputParameters
                    ' The modal premium is paid only once, in year 1 month 1. Every other month
                    ' carries money only through a top-up, and the admin charge, a percentage of
                    ' this premium, can be nonzero only in that first month.
                    If j = 1 And Year_Index = 1 Then
                        EbiOutputArray_Month(Year_Index - 1, j).AnnualPremium = EbiInput.ModalPremium
                    Else
                        EbiOutputArray_Month(Year_Index - 1, j).AnnualPremium = 0
                    End If


                    'Additional Unit Allocation
                    EbiOutputArray_Month(Year_Index - 1, j).AdditionalUnitAllocation = 0

                    'Top Up
                    If j = 1 Then
                        ' The year's whole top-up enters in month 1, so top-up charges and top-up
                        ' commission also fall only in month 1.
                        EbiOutputArray_Month(Year_Index - 1, j).TopUp = EbiOutputArray(Year_Index - 1).TopUp
                    Else
                        EbiOutputArray_Month(Year_Index - 1, j).TopUp = 0
                    End If

                    'Premium Allocation Charge
                    EbiOutputArray_Month(Year_Index - 1, j).PremiumAllocationCharge =
                    EBIParam.GetPremiumAllocationChargesForLLW(EbiOutputArray_Month(Year_Index - 1, j).AnnualPremium,
                        Year_Index, "LLW_PremiumAllocationCharges")
                    ' Adds 1% of the top-up to the table charge on the premium. A 100,000 top-up
                    ' in month 1 adds 1,000.
                    EbiOutputArray_Month(Year_Index - 1, j).PremiumAllocationCharge =
                    EbiOutputArray_Month(Year_Index - 1, j).PremiumAllocationCharge + EbiOutputArray_Month(Year_Index - 1, j).TopUp * 0.01

                    'Agent Commision
                    If cmbSalesChannel.Text = "Proprietary" Then
                        ' The Proprietary channel pays no commission in either scenario.
                        EbiOutputArray_Month(Year_Index - 1, j).AgentCommisiondScene1 = 0
                        EbiOutputArray_Month(Year_Index - 1, j).AgentCommisiondScene2 = 0
                        EbiOutputArray_Month(Year_Index - 1, j).AgentPayout1 = 0
                        EbiOutputArray_Month(Year_Index - 1, j).AgentPayout2 = 0
                    ElseIf cmbSalesChannel.Text = "Agency" Then
                        ' Agency, CA/Brokers, both OBTERO channels, Bluechip and Tied agency all
                        ' read the same "LLW_Commision_Tied " table, with its trailing space, for
                        ' both scenarios. Only a channel text matching none of the listed names
                        ' falls to "LLW_Commision_Company".
                        EbiOutputArray_Month(Year_Index - 1, j).AgentCommisiondScene1 =
                         EBIParam.GetAgentCommisionForLLWSP(EbiOutputArray_Month(Year_Index - 1, j).AnnualPremium, Year_Index, "LLW_Commision_Tied ")

                        EbiOutputArray_Month(Year_Index - 1, j).AgentCommisiondScene2 =
                         EBIParam.GetAgentCommisionForLLWSP(EbiOutputArray_Month(Year_Index - 1, j).AnnualPremium, Year_Index, "LLW_Commision_Tied ")

                        ' Payouts are zero on every branch, so the yearly payout totals and the
                        ' payout columns written to the table stay zero.
                        EbiOutputArray_Month(Year_Index - 1, j).AgentPayout1 = 0
                        EbiOutputArray_Month(Year_Index - 1, j).AgentPayout2 = 0
                    ElseIf cmbSalesChannel.Text = "CA, Brokers & Others" Then
                        EbiOutputArray_Month(Year_Index - 1, j).AgentCommisiondScene1 =
                                 EBIParam.GetAgentCommisionForLLWSP(EbiOutputArray_Month(Year_Index - 1, j).AnnualPremium, Year_Index, "LLW_Commision_Tied ")

                        EbiOutputArray_Month(Year_Index - 1, j).AgentCommisiondScene2 =
                         EBIParam.GetAgentCommisionForLLWSP(EbiOutputArray_Month(Year_Index - 1, j).AnnualPremium, Year_Index, "LLW_Commision_Tied ")
                        EbiOutputArray_Month(Year_Index - 1, j).AgentPayout1 = 0
                        EbiOutputArray_Month(Year_Index - 1, j).AgentPayout2 = 0
                    ElseIf cmbSalesChannel.Text = "OBTERO Bank" Then
                        EbiOutputArray_Month(Year_Index - 1, j).AgentCommisiondScene1 =
                                 EBIParam.GetAgentCommisionForLLWSP(EbiOutputArray_Month(Year_Index - 1, j).AnnualPremium, Year_Index, "LLW_Commision_Tied ")

                        EbiOutputArray_Month(Year_Index - 1, j).AgentCommisiondScene2 =
                         EBIParam.GetAgentCommisionForLLWSP(EbiOutputArray_Month(Year_Index - 1, j).AnnualPremium, Year_Index, "LLW_Commision_Tied ")
                        EbiOutputArray_Month(Year_Index - 1, j).AgentPayout1 = 0
                        EbiOutputArray_Month(Year_Index - 1, j).AgentPayout2 = 0
                    ElseIf cmbSalesChannel.Text = "OBTERO Securities" Then
                        EbiOutputArray_Month(Year_Index - 1, j).AgentCommisiondScene1 =
                                EBIParam.GetAgentCommisionForLLWSP(EbiOutputArray_Month(Year_Index - 1, j).AnnualPremium, Year_Index, "LLW_Commision_Tied ")

                        EbiOutputArray_Month(Year_Index - 1, j).AgentCommisiondScene2 =
                         EBIParam.GetAgentCommisionForLLWSP(EbiOutputArray_Month(Year_Index - 1, j).AnnualPremium, Year_Index, "LLW_Commision_Tied ")
                        EbiOutputArray_Month(Year_Index - 1, j).AgentPayout1 = 0
                        EbiOutputArray_Month(Year_Index - 1, j).AgentPayout2 = 0
                    ElseIf cmbSalesChannel.Text = "Bluechip" Then
                        EbiOutputArray_Month(Year_Index - 1, j).AgentCommisiondScene1 =
                         EBIParam.GetAgentCommisionForLLWSP(EbiOutputArray_Month(Year_Index - 1, j).AnnualPremium, Year_Index, "LLW_Commision_Tied ")

                        EbiOutputArray_Month(Year_Index - 1, j).AgentCommisiondScene2 =
                         EBIParam.GetAgentCommisionForLLWSP(EbiOutputArray_Month(Year_Index - 1, j).AnnualPremium, Year_Index, "LLW_Commision_Tied ")
                        EbiOutputArray_Month(Year_Index - 1, j).AgentPayout1 = 0
                        EbiOutputArray_Month(Year_Index - 1, j).AgentPayout2 = 0
                    ElseIf cmbSalesChannel.Text = "Tied agency and others" Then
                        EbiOutputArray_Month(Year_Index - 1, j).AgentCommisiondScene1 =
                         EBIParam.GetAgentCommisionForLLWSP(EbiOutputArray_Month(Year_Index - 1, j).AnnualPremium, Year_Index, "LLW_Commision_Tied ")

                        EbiOutputArray_Month(Year_Index - 1, j).AgentCommisiondScene2 =
                         EBIParam.GetAgentCommisionForLLWSP(EbiOutputArray_Month(Year_Index - 1, j).AnnualPremium, Year_Index, "LLW_Commision_Tied ")
                        EbiOutputArray_Month(Year_Index - 1, j).AgentPayout1 = 0
                        EbiOutputArray_Month(Year_Index - 1, j).AgentPayout2 = 0
                    Else
                        ' This branch is reached only when the channel text matches none of the
                        ' names above.
                        EbiOutputArray_Month(Year_Index - 1, j).AgentCommisiondScene1 =
                          EBIParam.GetAgentCommisionForLLWSP(EbiOutputArray_Month(Year_Index - 1, j).AnnualPremium, Year_Index, "LLW_Commision_Company")

                        EbiOutputArray_Month(Year_Index - 1, j).AgentCommisiondScene2 =
                            EBIParam.GetAgentCommisionForLLWSP(EbiOutputArray_Month(Year_Index - 1, j).AnnualPremium, Year_Index, "LLW_Commision_Company")
                        EbiOutputArray_Month(Year_Index - 1, j).AgentPayout1 = 0
                        EbiOutputArray_Month(Year_Index - 1, j).AgentPayout2 = 0
                    End If

                    ' This second pass zeroes Proprietary again. Every other channel gets 0.5% of
                    ' this month's top-up added, but only in a year whose top-up is positive, and
                    ' since top-ups sit in month 1, only that month changes.
                    If cmbSalesChannel.Text = "Proprietary" Then
                        EbiOutputArray_Month(Year_Index - 1, j).AgentCommisiondScene1 = 0
                        EbiOutputArray_Month(Year_Index - 1, j).AgentCommisiondScene2 = 0
                    Else
                        'Agent Commision for Top Up
                        If EbiOutputArray(Year_Index - 1).TopUp > 0 Then

                            EbiOutputArray_Month(Year_Index - 1, j).AgentCommisiondScene1 = EbiOutputArray_Month(Year_Index - 1, j).AgentCommisiondScene1 + EbiOutputArray_Month(Year_Index - 1, j).TopUp * intAGTopUpRate
                            EbiOutputArray_Month(Year_Index - 1, j).AgentCommisiondScene2 = EbiOutputArray_Month(Year_Index - 1, j).AgentCommisiondScene2 + EbiOutputArray_Month(Year_Index - 1, j).TopUp * intAGTopUpRate

                        End If
                    End If

                    ' The allocation charge passed in already includes the 1% top-up charge. The
                    ' top-up itself is then added in full, so a 100,000 top-up adds 100,000 here
                    ' and its 1,000 charge leaves through the charge argument.
                    EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment =
                     EBIParam.GetAmountAvailableForInvestment(EbiOutputArray_Month(Year_Index - 1, j).AnnualPremium,
                      EbiOutputArray_Month(Year_Index - 1, j).PremiumAllocationCharge)

                    EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment =
                        EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment +
                        (EbiOutputArray_Month(Year_Index - 1, j).AdditionalUnitAllocation +
                        EbiOutputArray_Month(Year_Index - 1, j).TopUp)

                    ' Same sum as the line above, kept in its own variable for the yield track.
                    PortfolioPurchase_Amount = EBIParam.GetAmountAvailableForInvestment(EbiOutputArray_Month(Year_Index - 1, j).AnnualPremium, EbiOutputArray_Month(Year_Index - 1, j).PremiumAllocationCharge)

                    PortfolioPurchase_Amount = PortfolioPurchase_Amount + (EbiOutputArray_Month(Year_Index - 1, j).AdditionalUnitAllocation + EbiOutputArray_Month(Year_Index - 1, j).TopUp)

                    ' Only the year 1 month 1 amount is kept, because that is when the single
                    ' premium is invested. Later months must not overwrite it.
                    If Year_Index = 1 And j = 1 Then
                        AdditionalUnitCharge = PortfolioPurchase_Amount
                    End If

                    ' The admin charge applies only in policy years 1 to 3 and only as a share of
                    ' this month's premium, so in practice just year 1 month 1 carries it. The
                    ' rate is 5% below a 500,000 premium and 4% from 500,000 up, grossed up for
                    ' tax. A 400,000 premium gives 0.05 × 400,000 × 1.1236 = 22,472.
                    If Year_Index > 3 Then
                        EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge = 0
                    Else
                        If EbiOutputArray_Month(Year_Index - 1, j).AnnualPremium < 500000.0# Then
                            dblAdminChargeRate = 0.05
                        Else
                            dblAdminChargeRate = 0.04
                        End If
                        EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge = dblAdminChargeRate * EbiOutputArray_Month(Year_Index - 1, j).AnnualPremium * dblServiceTax
                    End If

                    ' This is the month's sum at risk: cover (DeathBenefit plus the carried SA
                    ' option), less the fund already held, less the money entering this month,
                    ' plus back the admin charge leaving it. The fund already held is last month's
                    ' close, or last year's month 12 when j = 1. With cover 1,000,000, a prior
                    ' fund of 600,000 and nothing else, the base is 400,000. When the fund exceeds
                    ' the cover, the base goes negative and is passed on as it stands.
                    If Year_Index = 1 And j = 1 Then
                        TempFundValueScene1 = EbiInput.DeathBenefit + dblSAOption - EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment + EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge
                        TempFundValueScene2 = EbiInput.DeathBenefit + dblSAOption - EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment + EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge
                    Else
                        If j = 1 Then
                            TempFundValueScene1 = EbiInput.DeathBenefit + dblSAOption - EbiOutputArray_Month(Year_Index - 2, 12).FundValueScene1 - EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment + EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge
                            TempFundValueScene2 = EbiInput.DeathBenefit + dblSAOption - EbiOutputArray_Month(Year_Index - 2, 12).FundValueScene2 - EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment + EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge
                        Else
                            TempFundValueScene1 = EbiInput.DeathBenefit + dblSAOption - EbiOutputArray_Month(Year_Index - 1, j - 1).FundValueScene1 - EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment + EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge
                            TempFundValueScene2 = EbiInput.DeathBenefit + dblSAOption - EbiOutputArray_Month(Year_Index - 1, j - 1).FundValueScene2 - EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment + EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge
                        End If

                    End If

                    ' Each scenario gets its own mortality charge because the sum at risk depends
                    ' on that scenario's fund.
                    EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene1 = EBIParam.GetMortalityChargesLLW(TempFundValueScene1, EbiOutputArray(Year_Index - 1).Age, EbiInput.GenderID, "LLW_MortalityCharges")
                    EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene2 = EBIParam.GetMortalityChargesLLW(TempFundValueScene2, EbiOutputArray(Year_Index - 1).Age, EbiInput.GenderID, "LLW_MortalityCharges")

                    ' GetTax is applied with the tax multiplier. Servicetax1 and the yearly
                    ' division by dblServiceTax later treat the result as tax-inclusive.
                    EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene1 = EBIParam.GetTax(EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene1, dblServiceTax)
                    EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene2 = EBIParam.GetTax(EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene2, dblServiceTax)

                    ' While the guaranteed fund is on and within its term, it bears its share of
                    ' this month's admin, mortality and other charges. In year 1 month 1 it bears
                    ' all of them, because the whole allocation is invested there. In later months
                    ' the charges split by the guaranteed fund's share of new money plus the
                    ' previous total fund: charges of 1,000 with a guaranteed fund of 300,000 out
                    ' of 600,000 put 500 on it.
                    If EbiInput.RGF Then

                        ' Past the RGF term all four guaranteed-fund charges are zero, so the
                        ' running sums stop growing.
                        If Year_Index > EbiInput.RGFTerm Then
                            EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene1 = 0
                            EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene2 = 0
                            EbiOutputArray_Month(Year_Index - 1, j).RGFChargeYieldScene1 = 0
                            EbiOutputArray_Month(Year_Index - 1, j).RGFChargeYieldScene2 = 0
                        ElseIf Year_Index = 1 And j = 1 Then
                            EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene1 = EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge + EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene1 + EbiOutputArray_Month(Year_Index - 1, j).OtherChargeScene1
                            EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene2 = EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge + EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene2 + EbiOutputArray_Month(Year_Index - 1, j).OtherChargeScene2
                            ' The yield track carries only the admin charge, stripped of tax. For
                            ' example, 22,472 / 1.1236 = 20,000.
                            EbiOutputArray_Month(Year_Index - 1, j).RGFChargeYieldScene1 = EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge / dblServiceTax
                            EbiOutputArray_Month(Year_Index - 1, j).RGFChargeYieldScene2 = EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge / dblServiceTax
                        ElseIf j = 1 Then
                            ' The denominator is this month's new money plus last year's month-12
                            ' total fund. If both are zero, the numerator is also zero and the
                            ' Double division yields NaN rather than raising an error.
                            EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene1 = (EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge + EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene1 + EbiOutputArray_Month(Year_Index - 1, j).OtherChargeScene1) * EbiOutputArray_Month(Year_Index - 2, 12).FundValueForRGFScene1 / (EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment + EbiOutputArray_Month(Year_Index - 2, 12).FundValueScene1)
                            EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene2 = (EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge + EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene2 + EbiOutputArray_Month(Year_Index - 1, j).OtherChargeScene2) * EbiOutputArray_Month(Year_Index - 2, 12).FundValueForRGFScene2 / (EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment + EbiOutputArray_Month(Year_Index - 2, 12).FundValueScene2)
                            ' The yield-track split uses PortfolioPurchase_Amount and the
                            ' yield-track fund values in place of the allocation and the total
                            ' fund.
                            EbiOutputArray_Month(Year_Index - 1, j).RGFChargeYieldScene1 = EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge / dblServiceTax * EbiOutputArray_Month(Year_Index - 2, 12).FundValueForRGFYieldScene1 / (PortfolioPurchase_Amount + EbiOutputArray_Month(Year_Index - 2, 12).FundValueForYieldScene1)
                            EbiOutputArray_Month(Year_Index - 1, j).RGFChargeYieldScene2 = EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge / dblServiceTax * EbiOutputArray_Month(Year_Index - 2, 12).FundValueForRGFYieldScene2 / (PortfolioPurchase_Amount + EbiOutputArray_Month(Year_Index - 2, 12).FundValueForYieldScene2)
                        Else
                            ' Same split as at the start of a year, but it reads the previous
                            ' month of this year.
                            EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene1 = (EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge + EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene1 + EbiOutputArray_Month(Year_Index - 1, j).OtherChargeScene1) * EbiOutputArray_Month(Year_Index - 1, j - 1).FundValueForRGFScene1 / (EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment + EbiOutputArray_Month(Year_Index - 1, j - 1).FundValueScene1)
                            EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene2 = (EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge + EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene2 + EbiOutputArray_Month(Year_Index - 1, j).OtherChargeScene2) * EbiOutputArray_Month(Year_Index - 1, j - 1).FundValueForRGFScene2 / (EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment + EbiOutputArray_Month(Year_Index - 1, j - 1).FundValueScene2)
                            EbiOutputArray_Month(Year_Index - 1, j).RGFChargeYieldScene1 = EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge / dblServiceTax * EbiOutputArray_Month(Year_Index - 1, j - 1).FundValueForRGFYieldScene1 / (PortfolioPurchase_Amount + EbiOutputArray_Month(Year_Index - 1, j - 1).FundValueForYieldScene1)
                            EbiOutputArray_Month(Year_Index - 1, j).RGFChargeYieldScene2 = EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge / dblServiceTax * EbiOutputArray_Month(Year_Index - 1, j - 1).FundValueForRGFYieldScene2 / (PortfolioPurchase_Amount + EbiOutputArray_Month(Year_Index - 1, j - 1).FundValueForYieldScene2)
                        End If

                        ' RGFScene becomes the guaranteed fund's combined charge in money: the
                        ' fund after its share of charges, grown one month, times the combined
                        ' monthly rate. A guaranteed fund of 1,000,000 in scene 1 gives about
                        ' 1,000,000 × 1.00797 × 0.001249 ≈ 1,259 before tax.
                        If Year_Index > EbiInput.RGFTerm Then
                            EbiOutputArray_Month(Year_Index - 1, j).RGFScene1 = 0
                            EbiOutputArray_Month(Year_Index - 1, j).RGFScene2 = 0
                        ElseIf Year_Index = 1 And j = 1 Then
                            EbiOutputArray_Month(Year_Index - 1, j).RGFScene1 = (EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment - EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene1) * dblGrowthRateMonthly * dblMonthlyAMCRateRGF
                            EbiOutputArray_Month(Year_Index - 1, j).RGFScene2 = (EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment - EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene2) * dblGrowthRateMonthlyScene2 * dblMonthlyAMCRateRGF
                        ElseIf j = 1 Then
                            EbiOutputArray_Month(Year_Index - 1, j).RGFScene1 = (EbiOutputArray_Month(Year_Index - 2, 12).FundValueForRGFScene1 - EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene1) * dblGrowthRateMonthly * dblMonthlyAMCRateRGF
                            EbiOutputArray_Month(Year_Index - 1, j).RGFScene2 = (EbiOutputArray_Month(Year_Index - 2, 12).FundValueForRGFScene2 - EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene2) * dblGrowthRateMonthlyScene2 * dblMonthlyAMCRateRGF
                        Else
                            EbiOutputArray_Month(Year_Index - 1, j).RGFScene1 = (EbiOutputArray_Month(Year_Index - 1, j - 1).FundValueForRGFScene1 - EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene1) * dblGrowthRateMonthly * dblMonthlyAMCRateRGF
                            EbiOutputArray_Month(Year_Index - 1, j).RGFScene2 = (EbiOutputArray_Month(Year_Index - 1, j - 1).FundValueForRGFScene2 - EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene2) * dblGrowthRateMonthlyScene2 * dblMonthlyAMCRateRGF
                        End If
                        ' The tax on that charge is its (dblServiceTax - 1) share, for example
                        ' 1,259 × 0.1236 ≈ 156, and RGFScene is then made tax-inclusive. The
                        ' guarantee-charge lines below recover the pre-tax amount as RGFScene
                        ' minus this tax.
                        EbiOutputArray_Month(Year_Index - 1, j).RGFFCMServiceTaxScene1 = (EbiOutputArray_Month(Year_Index - 1, j).RGFScene1 * (dblServiceTax - 1))
                        EbiOutputArray_Month(Year_Index - 1, j).RGFFCMServiceTaxScene2 = EbiOutputArray_Month(Year_Index - 1, j).RGFScene2 * (dblServiceTax - 1)
                        EbiOutputArray_Month(Year_Index - 1, j).RGFScene1 = EbiOutputArray_Month(Year_Index - 1, j).RGFScene1 _
                            + EbiOutputArray_Month(Year_Index - 1, j).RGFFCMServiceTaxScene1

                        EbiOutputArray_Month(Year_Index - 1, j).RGFScene2 = EbiOutputArray_Month(Year_Index - 1, j).RGFScene2 _
                            + EbiOutputArray_Month(Year_Index - 1, j).RGFFCMServiceTaxScene2
                    Else
                        ' With the guaranteed fund off, every guaranteed-fund charge is zero. The
                        ' split and floor logic then has no effect on the fixed fund.
                        EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene1 = 0
                        EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene2 = 0
                        EbiOutputArray_Month(Year_Index - 1, j).RGFChargeYieldScene1 = 0
                        EbiOutputArray_Month(Year_Index - 1, j).RGFChargeYieldScene2 = 0
                        EbiOutputArray_Month(Year_Index - 1, j).RGFScene1 = 0
                        EbiOutputArray_Month(Year_Index - 1, j).RGFScene2 = 0

                    End If

                    ' These sums include every month since year 1. They are read only at the end
                    ' of the RGF term to lower the floor.
                    SumOfRGFChargeUptoRGFTerm = SumOfRGFChargeUptoRGFTerm + EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene1
                    SumOfRGFCharge_Scene2UptoRGFTerm = SumOfRGFCharge_Scene2UptoRGFTerm + EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene2
                    SumOfRGFCharge_Yield_Scene1_UptoRGFTerm = SumOfRGFCharge_Yield_Scene1_UptoRGFTerm + EbiOutputArray_Month(Year_Index - 1, j).RGFChargeYieldScene1
                    SumOfRGFCharge_Yield_Scene2_UptoRGFTerm = SumOfRGFCharge_Yield_Scene2_UptoRGFTerm + EbiOutputArray_Month(Year_Index - 1, j).RGFChargeYieldScene2

                    ' Takes the management part of the tax-inclusive combined charge using the
                    ' ratio of monthly rates, about 0.834. It is zero whenever RGFScene1 is zero.
                    EbiOutputArray_Month(Year_Index - 1, j).FundManagementChargeForRGFScene1 =
                     EbiOutputArray_Month(Year_Index - 1, j).RGFScene1 * dblMonthlyFMCRateRGF / dblMonthlyAMCRateRGF

                    EbiOutputArray_Month(Year_Index - 1, j).FundManagementChargeForRGFScene2 =
                     EbiOutputArray_Month(Year_Index - 1, j).RGFScene2 * dblMonthlyFMCRateRGF / dblMonthlyAMCRateRGF

                    ' Takes the guarantee part of the pre-tax combined charge using its rate
                    ' ratio, about 0.167.
                    EbiOutputArray_Month(Year_Index - 1, j).RGFGuaranteeChargeScene1 =
                     (EbiOutputArray_Month(Year_Index - 1, j).RGFScene1 - EbiOutputArray_Month(Year_Index - 1, j).RGFFCMServiceTaxScene1) * dblMonthlyGuaranteeRateRGF / dblMonthlyAMCRateRGF

                    EbiOutputArray_Month(Year_Index - 1, j).RGFGuaranteeChargeScene2 =
                     (EbiOutputArray_Month(Year_Index - 1, j).RGFScene2 - EbiOutputArray_Month(Year_Index - 1, j).RGFFCMServiceTaxScene2) * dblMonthlyGuaranteeRateRGF / dblMonthlyAMCRateRGF

                    ' This first pass at the fixed-fund base only sizes the fixed-fund management
                    ' charge. Past the RGF term, the whole previous total fund, including what the
                    ' guaranteed fund held, flows into it. Within the term, it builds on the
                    ' previous fixed-fund value and adds back the guaranteed fund's share of
                    ' charges, since that share was borne by the guaranteed fund.
                    If Year_Index > EbiInput.RGFTerm Then
                        ' Year 1 can be past the RGF term only when RGFTerm is below 1, because
                        ' Year_Index = 1 otherwise fails the test above.
                        If Year_Index = 1 And j = 1 Then
                            'Fund for Fixed Interest Fund
                            FundValueForFXorLCPlus = EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge - EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene1
                            FundValueForFXorLCMinus = EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge - EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene2

                        ElseIf j = 1 Then
                            'Fund for Fixed Interest Fund
                            FundValueForFXorLCPlus = EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment + EbiOutputArray_Month(Year_Index - 2, 12).FundValueScene1 - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge - EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene1
                            FundValueForFXorLCMinus = EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment + EbiOutputArray_Month(Year_Index - 2, 12).FundValueScene2 - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge - EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene2
                        Else
                            'Fund for Fixed Interest Fund
                            FundValueForFXorLCPlus = EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment + EbiOutputArray_Month(Year_Index - 1, j - 1).FundValueScene1 - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge - EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene1
                            FundValueForFXorLCMinus = EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment + EbiOutputArray_Month(Year_Index - 1, j - 1).FundValueScene2 - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge - EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene2
                        End If
                    Else
                        ' With the guaranteed fund on, year 1 month 1 puts the whole allocation
                        ' into it, so the fixed fund starts at zero.
                        If EbiInput.RGF = True And Year_Index = 1 And j = 1 Then
                            FundValueForFXorLCPlus = 0
                            FundValueForFXorLCMinus = 0
                        ElseIf Year_Index = 1 And j = 1 Then
                            FundValueForFXorLCPlus = EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge - EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene1 + EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene1
                            FundValueForFXorLCMinus = EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge - EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene2 + EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene2
                        ElseIf j = 1 Then
                            FundValueForFXorLCPlus = EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment + EbiOutputArray_Month(Year_Index - 2, 12).FundValueForFXorLCScene1 - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge - EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene1 + EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene1
                            FundValueForFXorLCMinus = EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment + EbiOutputArray_Month(Year_Index - 2, 12).FundValueForFXorLCScene2 - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge - EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene2 + EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene2
                        Else
                            FundValueForFXorLCPlus = EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment + EbiOutputArray_Month(Year_Index - 1, j - 1).FundValueForFXorLCScene1 - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge - EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene1 + EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene1
                            FundValueForFXorLCMinus = EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment + EbiOutputArray_Month(Year_Index - 1, j - 1).FundValueForFXorLCScene2 - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge - EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene2 + EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene2
                        End If
                    End If

                    ' The management charge on the fixed fund is the base grown one month times
                    ' the monthly fixed rate. With roughly 0.00112 a month, a base of 500,000
                    ' grows to 503,987 and is charged about 565 in scene 1.
                    EbiOutputArray_Month(Year_Index - 1, j).FundManagementChargeForFixedScene1 = FundValueForFXorLCPlus * dblGrowthRateMonthly * dblMonthlyAMCRateFixed
                    EbiOutputArray_Month(Year_Index - 1, j).FundManagementChargeForFixedScene2 = FundValueForFXorLCMinus * dblGrowthRateMonthlyScene2 * dblMonthlyAMCRateFixed

                    ' The tax on the fixed-fund charge is sized with the constant dblServiceTax_M1
                    ' whatever the strategy, times the 0.1236 share. It is then folded in, so
                    ' FundManagementChargeForFixed is tax-inclusive.
                    EbiOutputArray_Month(Year_Index - 1, j).FCMServiceTaxScene1 = FundValueForFXorLCPlus * dblGrowthRateMonthly * dblServiceTax_M1 * (dblServiceTax - 1)
                    EbiOutputArray_Month(Year_Index - 1, j).FCMServiceTaxScene2 = FundValueForFXorLCMinus * dblGrowthRateMonthlyScene2 * dblServiceTax_M1 * (dblServiceTax - 1)
                    EbiOutputArray_Month(Year_Index - 1, j).FundManagementChargeForFixedScene1 = EbiOutputArray_Month(Year_Index - 1, j).FundManagementChargeForFixedScene1 + EbiOutputArray_Month(Year_Index - 1, j).FCMServiceTaxScene1
                    EbiOutputArray_Month(Year_Index - 1, j).FundManagementChargeForFixedScene2 = EbiOutputArray_Month(Year_Index - 1, j).FundManagementChargeForFixedScene2 + EbiOutputArray_Month(Year_Index - 1, j).FCMServiceTaxScene2
                    ' The scenario's total management charge adds the guaranteed fund's management
                    ' part to the fixed part. The full total is later subtracted from the fixed
                    ' fund's value.
                    EbiOutputArray_Month(Year_Index - 1, j).FundManagementChargeScene1 =
                     EbiOutputArray_Month(Year_Index - 1, j).FundManagementChargeForFixedScene1 + EbiOutputArray_Month(Year_Index - 1, j).FundManagementChargeForRGFScene1

                    EbiOutputArray_Month(Year_Index - 1, j).FundManagementChargeScene2 =
                     EbiOutputArray_Month(Year_Index - 1, j).FundManagementChargeForFixedScene2 + EbiOutputArray_Month(Year_Index - 1, j).FundManagementChargeForRGFScene2


                    ' The month's total charge is tax-inclusive. It is not carried into the yearly
                    ' record.
                    EbiOutputArray_Month(Year_Index - 1, j).TotalChargeScene1 = EbiOutputArray_Month(Year_Index - 1, j).PremiumAllocationCharge _
                                                                                    + EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge _
                                                                                    + EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene1 _
                                                                                    + EbiOutputArray_Month(Year_Index - 1, j).FundManagementChargeScene1 _
                                                                                    + EbiOutputArray_Month(Year_Index - 1, j).RGFGuaranteeChargeScene1 _
                        + EbiOutputArray_Month(Year_Index - 1, j).OtherChargeScene1
                    EbiOutputArray_Month(Year_Index - 1, j).TotalChargeScene2 = EbiOutputArray_Month(Year_Index - 1, j).PremiumAllocationCharge _
                                                                                    + EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge _
                                                                                    + EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene2 _
                                                                                    + EbiOutputArray_Month(Year_Index - 1, j).FundManagementChargeScene2 _
                                                                                    + EbiOutputArray_Month(Year_Index - 1, j).RGFGuaranteeChargeScene2 _
                                                                                    + EbiOutputArray_Month(Year_Index - 1, j).OtherChargeScene2
                    ' This is the tax collected this month: the tax inside the mortality charge
                    ' plus the fixed-fund and guaranteed-fund charge taxes. The mortality part is
                    ' the charge minus the charge / tax, so 1,123.6 gives 123.6. Tax on the
                    ' allocation and admin charges is added only in the yearly step.
                    EbiOutputArray_Month(Year_Index - 1, j).Servicetax1 = (EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene1 - (EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene1 / dblServiceTax)) _
                                                                                + EbiOutputArray_Month(Year_Index - 1, j).FCMServiceTaxScene1 + EbiOutputArray_Month(Year_Index - 1, j).RGFFCMServiceTaxScene1
                    EbiOutputArray_Month(Year_Index - 1, j).Servicetax2 = (EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene2 - (EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene2 / dblServiceTax)) _
                                                                           + EbiOutputArray_Month(Year_Index - 1, j).FCMServiceTaxScene2 + EbiOutputArray_Month(Year_Index - 1, j).RGFFCMServiceTaxScene2

                    'Guaranteed fund values
                    If EbiInput.RGF Then
                        ' Past the RGF term the guaranteed fund is empty. Its last value already
                        ' reached the fixed fund through the previous total fund.
                        If Year_Index > EbiInput.RGFTerm Then
                            EbiOutputArray_Month(Year_Index - 1, j).FundValueForRGFScene1 = 0
                            EbiOutputArray_Month(Year_Index - 1, j).FundValueForRGFScene2 = 0
                            EbiOutputArray_Month(Year_Index - 1, j).FundValueForRGFYieldScene1 = 0
                            EbiOutputArray_Month(Year_Index - 1, j).FundValueForRGFYieldScene2 = 0
                        Else
                            ' The guaranteed fund rolls forward from the allocation (year 1 month
                            ' 1) or its previous value, less its share of charges, grown one
                            ' month, and reduced by the combined rate grossed up for tax. The
                            ' yield versions deduct only the untaxed management rate, about 0.104%
                            ' a month, with no guarantee charge.
                            If Year_Index = 1 And j = 1 Then
                                TempFundForRGF = (EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment - EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene1) * dblGrowthRateMonthly * (1 - dblMonthlyAMCRateRGF * dblServiceTax)

                                TempFundForRGFScene2 = (EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment - EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene2) * dblGrowthRateMonthlyScene2 * (1 - (dblMonthlyAMCRateRGF * dblServiceTax))

                                TempFundForYield = (PortfolioPurchase_Amount - EbiOutputArray_Month(Year_Index - 1, j).RGFChargeYieldScene1) * dblGrowthRateMonthly * (1 - dblMonthlyFMCRateRGF)
                                TempFundForYieldScene2 = (PortfolioPurchase_Amount - EbiOutputArray_Month(Year_Index - 1, j).RGFChargeYieldScene2) * dblGrowthRateMonthlyScene2 * (1 - (dblMonthlyFMCRateRGF))

                            ElseIf j = 1 Then
                                ' At month 1 of a later year, the roll-forward reads month 12 of
                                ' the previous year.
                                TempFundForRGF = (EbiOutputArray_Month(Year_Index - 2, 12).FundValueForRGFScene1 - EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene1) * dblGrowthRateMonthly * (1 - (dblMonthlyAMCRateRGF * dblServiceTax))

                                TempFundForRGFScene2 = (EbiOutputArray_Month(Year_Index - 2, 12).FundValueForRGFScene2 - EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene2) * dblGrowthRateMonthlyScene2 * (1 - ((dblMonthlyAMCRateRGF * dblServiceTax)))

                                TempFundForYield = (EbiOutputArray_Month(Year_Index - 2, 12).FundValueForRGFYieldScene1 - EbiOutputArray_Month(Year_Index - 1, j).RGFChargeYieldScene1) * dblGrowthRateMonthly * (1 - (dblMonthlyFMCRateRGF))

                                TempFundForYieldScene2 = (EbiOutputArray_Month(Year_Index - 2, 12).FundValueForRGFYieldScene2 - EbiOutputArray_Month(Year_Index - 1, j).RGFChargeYieldScene2) * dblGrowthRateMonthlyScene2 * (1 - (dblMonthlyFMCRateRGF))
                            Else
                                TempFundForRGF = (EbiOutputArray_Month(Year_Index - 1, j - 1).FundValueForRGFScene1 - EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene1) * dblGrowthRateMonthly * (1 - (dblMonthlyAMCRateRGF * dblServiceTax))
                                TempFundForRGFScene2 = (EbiOutputArray_Month(Year_Index - 1, j - 1).FundValueForRGFScene2 - EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene2) * dblGrowthRateMonthlyScene2 * (1 - (dblMonthlyAMCRateRGF * dblServiceTax))

                                TempFundForYield = (EbiOutputArray_Month(Year_Index - 1, j - 1).FundValueForRGFYieldScene1 - EbiOutputArray_Month(Year_Index - 1, j).RGFChargeYieldScene1) * dblGrowthRateMonthly * (1 - (dblMonthlyFMCRateRGF))

                                TempFundForYieldScene2 = (EbiOutputArray_Month(Year_Index - 1, j - 1).FundValueForRGFYieldScene2 - EbiOutputArray_Month(Year_Index - 1, j).RGFChargeYieldScene2) * dblGrowthRateMonthlyScene2 * (1 - (dblMonthlyFMCRateRGF))
                            End If
                            ' At the last month of the RGF term the floor is set. It starts from
                            ' the year 1 month 1 investment, since row Year_Index - RGFTerm is row
                            ' 0 here, less every guaranteed-fund charge taken so far, times
                            ' dblRGFFactor. For example, 1,000,000 invested, 30,000 of charges and
                            ' a multiplier of 1 give a floor of 970,000. In every other month the
                            ' floor is 0.
                            If Year_Index = EbiInput.RGFTerm And j = 12 Then
                                FundValueForRGFPlus = (EbiOutputArray_Month(Year_Index - EbiInput.RGFTerm, 1).AmountAvailableForInvestment - SumOfRGFChargeUptoRGFTerm) * dblRGFFactor
                                FundValueForRGFMinus = (EbiOutputArray_Month(Year_Index - EbiInput.RGFTerm, 1).AmountAvailableForInvestment - SumOfRGFCharge_Scene2UptoRGFTerm) * dblRGFFactor
                                FundValueForRGFYieldPlus = (AdditionalUnitCharge - SumOfRGFCharge_Yield_Scene1_UptoRGFTerm) * dblRGFFactor
                                FundValueForRGFYieldMinus = (AdditionalUnitCharge - SumOfRGFCharge_Yield_Scene2_UptoRGFTerm) * dblRGFFactor
                            Else
                                FundValueForRGFPlus = 0
                                FundValueForRGFMinus = 0
                                FundValueForRGFYieldPlus = 0
                                FundValueForRGFYieldMinus = 0
                            End If

                            ' Each guaranteed value takes the larger of its grown value and the
                            ' floor. At term end it is lifted to the floor if it fell short, and
                            ' in other months a negative grown value is clipped to 0.
                            EbiOutputArray_Month(Year_Index - 1, j).FundValueForRGFScene1 = Max(TempFundForRGF, FundValueForRGFPlus)
                            EbiOutputArray_Month(Year_Index - 1, j).FundValueForRGFScene2 = Max(TempFundForRGFScene2, FundValueForRGFMinus)

                            EbiOutputArray_Month(Year_Index - 1, j).FundValueForRGFYieldScene1 = Max(TempFundForYield, FundValueForRGFYieldPlus)
                            EbiOutputArray_Month(Year_Index - 1, j).FundValueForRGFYieldScene2 = Max(TempFundForYieldScene2, FundValueForRGFYieldMinus)
                        End If
                    Else
                        ' With the guaranteed fund off, all four guaranteed values stay zero, so
                        ' the totals consist of the fixed fund plus additions.
                        EbiOutputArray_Month(Year_Index - 1, j).FundValueForRGFScene1 = 0
                        EbiOutputArray_Month(Year_Index - 1, j).FundValueForRGFScene2 = 0
                        EbiOutputArray_Month(Year_Index - 1, j).FundValueForRGFYieldScene1 = 0
                        EbiOutputArray_Month(Year_Index - 1, j).FundValueForRGFYieldScene2 = 0


                    End If

                    ' This second pass at the fixed-fund base also deducts other charges, and it
                    ' becomes the fund value; the first pass only sized the charge. The yield
                    ' bases add PortfolioPurchase_Amount to the previous yield fund with no
                    ' mortality charge. Past the term they deduct the admin charge net of tax.
                    If Year_Index > EbiInput.RGFTerm Then
                        If j = 1 Then
                            FundValueForFXorLCNetPlus = EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment + EbiOutputArray_Month(Year_Index - 2, 12).FundValueScene1 - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge - EbiOutputArray_Month(Year_Index - 1, j).OtherChargeScene1 - EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene1
                            FundValueForFXorLCNetMinus = EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment + EbiOutputArray_Month(Year_Index - 2, 12).FundValueScene2 - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge - EbiOutputArray_Month(Year_Index - 1, j).OtherChargeScene2 - EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene2
                            FundValueForFXorLCYieldPlus = PortfolioPurchase_Amount + EbiOutputArray_Month(Year_Index - 2, 12).FundValueForYieldScene1 - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge / dblServiceTax
                            FundValueForFXorLCYieldMinus = PortfolioPurchase_Amount + EbiOutputArray_Month(Year_Index - 2, 12).FundValueForYieldScene2 - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge / dblServiceTax
                        Else
                            FundValueForFXorLCNetPlus = EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment + EbiOutputArray_Month(Year_Index - 1, j - 1).FundValueScene1 - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge - EbiOutputArray_Month(Year_Index - 1, j).OtherChargeScene1 - EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene1
                            FundValueForFXorLCNetMinus = EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment + EbiOutputArray_Month(Year_Index - 1, j - 1).FundValueScene2 - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge - EbiOutputArray_Month(Year_Index - 1, j).OtherChargeScene2 - EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene2
                            FundValueForFXorLCYieldPlus = PortfolioPurchase_Amount + EbiOutputArray_Month(Year_Index - 1, j - 1).FundValueForYieldScene1 - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge / dblServiceTax
                            FundValueForFXorLCYieldMinus = PortfolioPurchase_Amount + EbiOutputArray_Month(Year_Index - 1, j - 1).FundValueForYieldScene2 - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge / dblServiceTax
                        End If
                    Else
                        ' With the guaranteed fund on, year 1 month 1 leaves all four bases at
                        ' zero because the whole allocation sits in the guaranteed fund.
                        If Year_Index = 1 And j = 1 Then
                            If EbiInput.RGF Then
                                FundValueForFXorLCNetPlus = 0
                                FundValueForFXorLCNetMinus = 0
                                FundValueForFXorLCYieldPlus = 0
                                FundValueForFXorLCYieldMinus = 0
                            Else
                                FundValueForFXorLCNetPlus = EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge - EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene1 - EbiOutputArray_Month(Year_Index - 1, j).OtherChargeScene1 + EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene1
                                FundValueForFXorLCNetMinus = EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge - EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene2 - EbiOutputArray_Month(Year_Index - 1, j).OtherChargeScene2 + EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene2
                                FundValueForFXorLCYieldPlus = PortfolioPurchase_Amount - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge + EbiOutputArray_Month(Year_Index - 1, j).RGFChargeYieldScene1
                                FundValueForFXorLCYieldMinus = PortfolioPurchase_Amount - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge + EbiOutputArray_Month(Year_Index - 1, j).RGFChargeYieldScene2
                            End If
                        ElseIf j = 1 Then
                            ' Within the term, the fixed part builds on its own previous value
                            ' rather than the total, and adds back the guaranteed fund's share of
                            ' charges. The yield bases deduct the admin charge gross and add back
                            ' the guaranteed fund's yield charge.
                            FundValueForFXorLCNetPlus = EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment + EbiOutputArray_Month(Year_Index - 2, 12).FundValueForFXorLCScene1 - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge - EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene1 - EbiOutputArray_Month(Year_Index - 1, j).OtherChargeScene1 + EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene1
                            FundValueForFXorLCNetMinus = EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment + EbiOutputArray_Month(Year_Index - 2, 12).FundValueForFXorLCScene2 - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge - EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene2 - EbiOutputArray_Month(Year_Index - 1, j).OtherChargeScene2 + EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene2
                            FundValueForFXorLCYieldPlus = PortfolioPurchase_Amount + EbiOutputArray_Month(Year_Index - 2, 12).FundValueForFXorLCYieldScene1 - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge + EbiOutputArray_Month(Year_Index - 1, j).RGFChargeYieldScene1
                            FundValueForFXorLCYieldMinus = PortfolioPurchase_Amount + EbiOutputArray_Month(Year_Index - 2, 12).FundValueForFXorLCYieldScene2 - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge + EbiOutputArray_Month(Year_Index - 1, j).RGFChargeYieldScene2
                        Else
                            FundValueForFXorLCNetPlus = EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment + EbiOutputArray_Month(Year_Index - 1, j - 1).FundValueForFXorLCScene1 - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge - EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene1 - EbiOutputArray_Month(Year_Index - 1, j).OtherChargeScene1 + EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene1
                            FundValueForFXorLCNetMinus = EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment + EbiOutputArray_Month(Year_Index - 1, j - 1).FundValueForFXorLCScene2 - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge - EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene2 - EbiOutputArray_Month(Year_Index - 1, j).OtherChargeScene2 + EbiOutputArray_Month(Year_Index - 1, j).RGFChargeScene2
                            FundValueForFXorLCYieldPlus = PortfolioPurchase_Amount + EbiOutputArray_Month(Year_Index - 1, j - 1).FundValueForFXorLCYieldScene1 - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge + EbiOutputArray_Month(Year_Index - 1, j).RGFChargeYieldScene1
                            FundValueForFXorLCYieldMinus = PortfolioPurchase_Amount + EbiOutputArray_Month(Year_Index - 1, j - 1).FundValueForFXorLCYieldScene2 - EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge + EbiOutputArray_Month(Year_Index - 1, j).RGFChargeYieldScene2
                        End If
                    End If

                    ' The fixed-fund value is the base grown one month less the whole management
                    ' charge. For example, 500,000 × 1.00797 - 565 ≈ 503,422.
                    EbiOutputArray_Month(Year_Index - 1, j).FundValueForFXorLCScene1 = FundValueForFXorLCNetPlus * dblGrowthRateMonthly - EbiOutputArray_Month(Year_Index - 1, j).FundManagementChargeScene1
                    EbiOutputArray_Month(Year_Index - 1, j).FundValueForFXorLCScene2 = FundValueForFXorLCNetMinus * dblGrowthRateMonthlyScene2 - EbiOutputArray_Month(Year_Index - 1, j).FundManagementChargeScene2
                    ' The yield track is charged as a rate, (1 - monthly fixed rate), with no tax
                    ' and no guaranteed-fund management part.
                    EbiOutputArray_Month(Year_Index - 1, j).FundValueForFXorLCYieldScene1 = FundValueForFXorLCYieldPlus * dblGrowthRateMonthly * (1 - dblMonthlyAMCRateFixed)
                    EbiOutputArray_Month(Year_Index - 1, j).FundValueForFXorLCYieldScene2 = FundValueForFXorLCYieldMinus * dblGrowthRateMonthlyScene2 * (1 - (dblMonthlyAMCRateFixed))

                    'Calculation of additions to the fund

                    AdditionToFundScene1 = 0
                    ' These additions are cleared every month, so a value from a qualifying month
                    ' never carries into the next month.
                    AdditionToFundScene2 = 0
                    AdditionToFundXYld = 0
                    AdditionToFundXYldScene2 = 0


                    ' The rate depends on the EbiInput.PremiumAmount band: nothing below 50,000,
                    ' 1.5% below 100,000, 2% below 500,000, and 2.5% otherwise. For example,
                    ' 200,000 gives 0.02, and exactly 100,000 also falls in the 2% band.
                    Select Case EbiInput.PremiumAmount
                        Case Is < 50000.0#
                            AdditionToFundX = 0
                        Case Is < 100000.0#
                            AdditionToFundX = 0.015
                        Case Is < 500000.0#
                            AdditionToFundX = 0.02
                        Case Else
                            AdditionToFundX = 0.025
                    End Select

                    ' Additions are credited only in policy years 10, 15, 20, 25 and 30, at month
                    ' 12. Year_Index - 2 is then at least 8, so the previous year's row always
                    ' exists.
                    If Year_Index > 9 And Year_Index < 31 Then
                        If Year_Index Mod 5 = 0 And j = 12 Then
                            ' Averages the fund at months 12, 9, 6 and 3 of this year and of last
                            ' year, taking the fixed plus guaranteed parts and leaving out earlier
                            ' additions, then applies the rate. An average of 1,000,000 at 2%
                            ' credits 20,000. This month's fixed and guaranteed values were
                            ' already set above, so month 12 of the current year is included.
                            AdditionToFundScene1 += EbiOutputArray_Month(Year_Index - 1, j - 0).FundValueForFXorLCScene1 + EbiOutputArray_Month(Year_Index - 1, j - 0).FundValueForRGFScene1
                            AdditionToFundScene1 += EbiOutputArray_Month(Year_Index - 1, j - 3).FundValueForFXorLCScene1 + EbiOutputArray_Month(Year_Index - 1, j - 3).FundValueForRGFScene1
                            AdditionToFundScene1 += EbiOutputArray_Month(Year_Index - 1, j - 6).FundValueForFXorLCScene1 + EbiOutputArray_Month(Year_Index - 1, j - 6).FundValueForRGFScene1
                            AdditionToFundScene1 += EbiOutputArray_Month(Year_Index - 1, j - 9).FundValueForFXorLCScene1 + EbiOutputArray_Month(Year_Index - 1, j - 9).FundValueForRGFScene1
                            AdditionToFundScene1 += EbiOutputArray_Month(Year_Index - 2, j - 0).FundValueForFXorLCScene1 + EbiOutputArray_Month(Year_Index - 2, j - 0).FundValueForRGFScene1
                            AdditionToFundScene1 += EbiOutputArray_Month(Year_Index - 2, j - 3).FundValueForFXorLCScene1 + EbiOutputArray_Month(Year_Index - 2, j - 3).FundValueForRGFScene1
                            AdditionToFundScene1 += EbiOutputArray_Month(Year_Index - 2, j - 6).FundValueForFXorLCScene1 + EbiOutputArray_Month(Year_Index - 2, j - 6).FundValueForRGFScene1
                            AdditionToFundScene1 += EbiOutputArray_Month(Year_Index - 2, j - 9).FundValueForFXorLCScene1 + EbiOutputArray_Month(Year_Index - 2, j - 9).FundValueForRGFScene1
                            AdditionToFundScene1 = AdditionToFundScene1 / 8 * AdditionToFundX

                            ' Scene 2 gets the same eight-quarter average, built from its own fund
                            ' values.
                            AdditionToFundScene2 += EbiOutputArray_Month(Year_Index - 1, j - 0).FundValueForFXorLCScene2 + EbiOutputArray_Month(Year_Index - 1, j - 0).FundValueForRGFScene2
                            AdditionToFundScene2 += EbiOutputArray_Month(Year_Index - 1, j - 3).FundValueForFXorLCScene2 + EbiOutputArray_Month(Year_Index - 1, j - 3).FundValueForRGFScene2
                            AdditionToFundScene2 += EbiOutputArray_Month(Year_Index - 1, j - 6).FundValueForFXorLCScene2 + EbiOutputArray_Month(Year_Index - 1, j - 6).FundValueForRGFScene2
                            AdditionToFundScene2 += EbiOutputArray_Month(Year_Index - 1, j - 9).FundValueForFXorLCScene2 + EbiOutputArray_Month(Year_Index - 1, j - 9).FundValueForRGFScene2
                            AdditionToFundScene2 += EbiOutputArray_Month(Year_Index - 2, j - 0).FundValueForFXorLCScene2 + EbiOutputArray_Month(Year_Index - 2, j - 0).FundValueForRGFScene2
                            AdditionToFundScene2 += EbiOutputArray_Month(Year_Index - 2, j - 3).FundValueForFXorLCScene2 + EbiOutputArray_Month(Year_Index - 2, j - 3).FundValueForRGFScene2
                            AdditionToFundScene2 += EbiOutputArray_Month(Year_Index - 2, j - 6).FundValueForFXorLCScene2 + EbiOutputArray_Month(Year_Index - 2, j - 6).FundValueForRGFScene2
                            AdditionToFundScene2 += EbiOutputArray_Month(Year_Index - 2, j - 9).FundValueForFXorLCScene2 + EbiOutputArray_Month(Year_Index - 2, j - 9).FundValueForRGFScene2
                            AdditionToFundScene2 = AdditionToFundScene2 / 8 * AdditionToFundX

                            ' The yield track gets its own addition from the yield-fund values at
                            ' the same rate, so the IRR reflects additions too.
                            AdditionToFundXYld += EbiOutputArray_Month(Year_Index - 1, j - 0).FundValueForFXorLCYieldScene1 + EbiOutputArray_Month(Year_Index - 1, j - 0).FundValueForRGFYieldScene1
                            AdditionToFundXYld += EbiOutputArray_Month(Year_Index - 1, j - 3).FundValueForFXorLCYieldScene1 + EbiOutputArray_Month(Year_Index - 1, j - 3).FundValueForRGFYieldScene1
                            AdditionToFundXYld += EbiOutputArray_Month(Year_Index - 1, j - 6).FundValueForFXorLCYieldScene1 + EbiOutputArray_Month(Year_Index - 1, j - 6).FundValueForRGFYieldScene1
                            AdditionToFundXYld += EbiOutputArray_Month(Year_Index - 1, j - 9).FundValueForFXorLCYieldScene1 + EbiOutputArray_Month(Year_Index - 1, j - 9).FundValueForRGFYieldScene1
                            AdditionToFundXYld += EbiOutputArray_Month(Year_Index - 2, j - 0).FundValueForFXorLCYieldScene1 + EbiOutputArray_Month(Year_Index - 2, j - 0).FundValueForRGFYieldScene1
                            AdditionToFundXYld += EbiOutputArray_Month(Year_Index - 2, j - 3).FundValueForFXorLCYieldScene1 + EbiOutputArray_Month(Year_Index - 2, j - 3).FundValueForRGFYieldScene1
                            AdditionToFundXYld += EbiOutputArray_Month(Year_Index - 2, j - 6).FundValueForFXorLCYieldScene1 + EbiOutputArray_Month(Year_Index - 2, j - 6).FundValueForRGFYieldScene1
                            AdditionToFundXYld += EbiOutputArray_Month(Year_Index - 2, j - 9).FundValueForFXorLCYieldScene1 + EbiOutputArray_Month(Year_Index - 2, j - 9).FundValueForRGFYieldScene1
                            AdditionToFundXYld = AdditionToFundXYld / 8 * AdditionToFundX

                            AdditionToFundXYldScene2 += EbiOutputArray_Month(Year_Index - 1, j - 0).FundValueForFXorLCYieldScene2 + EbiOutputArray_Month(Year_Index - 1, j - 0).FundValueForRGFYieldScene2
                            AdditionToFundXYldScene2 += EbiOutputArray_Month(Year_Index - 1, j - 3).FundValueForFXorLCYieldScene2 + EbiOutputArray_Month(Year_Index - 1, j - 3).FundValueForRGFYieldScene2
                            AdditionToFundXYldScene2 += EbiOutputArray_Month(Year_Index - 1, j - 6).FundValueForFXorLCYieldScene2 + EbiOutputArray_Month(Year_Index - 1, j - 6).FundValueForRGFYieldScene2
                            AdditionToFundXYldScene2 += EbiOutputArray_Month(Year_Index - 1, j - 9).FundValueForFXorLCYieldScene2 + EbiOutputArray_Month(Year_Index - 1, j - 9).FundValueForRGFYieldScene2
                            AdditionToFundXYldScene2 += EbiOutputArray_Month(Year_Index - 2, j - 0).FundValueForFXorLCYieldScene2 + EbiOutputArray_Month(Year_Index - 2, j - 0).FundValueForRGFYieldScene2
                            AdditionToFundXYldScene2 += EbiOutputArray_Month(Year_Index - 2, j - 3).FundValueForFXorLCYieldScene2 + EbiOutputArray_Month(Year_Index - 2, j - 3).FundValueForRGFYieldScene2
                            AdditionToFundXYldScene2 += EbiOutputArray_Month(Year_Index - 2, j - 6).FundValueForFXorLCYieldScene2 + EbiOutputArray_Month(Year_Index - 2, j - 6).FundValueForRGFYieldScene2
                            AdditionToFundXYldScene2 += EbiOutputArray_Month(Year_Index - 2, j - 9).FundValueForFXorLCYieldScene2 + EbiOutputArray_Month(Year_Index - 2, j - 9).FundValueForRGFYieldScene2
                            AdditionToFundXYldScene2 = AdditionToFundXYldScene2 / 8 * AdditionToFundX
                        End If
                    End If
                    ' The total fund is the fixed part plus the guaranteed part plus this month's
                    ' addition. The next month reads this total back for the sum at risk, the
                    ' guaranteed-fund split and, past the term, the fixed-fund base.
                    EbiOutputArray_Month(Year_Index - 1, j).AdditionToFundScene1 = AdditionToFundScene1
                    EbiOutputArray_Month(Year_Index - 1, j).AdditionToFundScene2 = AdditionToFundScene2
                    EbiOutputArray_Month(Year_Index - 1, j).FundValueScene1 =
                                                        EbiOutputArray_Month(Year_Index - 1, j).FundValueForFXorLCScene1 _
                                                                    + EbiOutputArray_Month(Year_Index - 1, j).FundValueForRGFScene1 _
                                                                    + EbiOutputArray_Month(Year_Index - 1, j).AdditionToFundScene1

                    EbiOutputArray_Month(Year_Index - 1, j).FundValueScene2 = _
                     EbiOutputArray_Month(Year_Index - 1, j).FundValueForFXorLCScene2 _
                                + EbiOutputArray_Month(Year_Index - 1, j).FundValueForRGFScene2 _
                                + EbiOutputArray_Month(Year_Index - 1, j).AdditionToFundScene2


                    ' This yield-track total is what finally closes the IRR cash flows, after it
                    ' is copied into the yearly record.
                    EbiOutputArray_Month(Year_Index - 1, j).FundValueForYieldScene1 =
                    EbiOutputArray_Month(Year_Index - 1, j).FundValueForFXorLCYieldScene1 _
                                + EbiOutputArray_Month(Year_Index - 1, j).FundValueForRGFYieldScene1 _
                                + AdditionToFundXYld

                    EbiOutputArray_Month(Year_Index - 1, j).FundValueForYieldScene2 =
                    EbiOutputArray_Month(Year_Index - 1, j).FundValueForFXorLCYieldScene2 _
                                + EbiOutputArray_Month(Year_Index - 1, j).FundValueForRGFYieldScene2 + AdditionToFundXYldScene2

                    'At the end of a policy year the next year's surrender factor applies
                    If j Mod 12 = 0 Then
                        ' GetSurrenderValueLLW receives the fund, a policy year and the factor for
                        ' that year. At month 12 both the year and the factor are for Year_Index +
                        ' 1, so for Term = 10 the final month asks for year 11.
                        EbiOutputArray_Month(Year_Index - 1, j).SurrenderValueScene1 = EBIParameters.GetSurrenderValueLLW(EbiOutputArray_Month(Year_Index - 1, j).FundValueScene1, Year_Index + 1, EBIParam.getSurrenderValueForLLW(Year_Index + 1))
                        EbiOutputArray_Month(Year_Index - 1, j).SurrenderValueScene2 = EBIParameters.GetSurrenderValueLLW(EbiOutputArray_Month(Year_Index - 1, j).FundValueScene2, Year_Index + 1, EBIParam.getSurrenderValueForLLW(Year_Index + 1))
                    Else
                        EbiOutputArray_Month(Year_Index - 1, j).SurrenderValueScene1 = EBIParameters.GetSurrenderValueLLW(EbiOutputArray_Month(Year_Index - 1, j).FundValueScene1, Year_Index, EBIParam.getSurrenderValueForLLW(Year_Index))
                        EbiOutputArray_Month(Year_Index - 1, j).SurrenderValueScene2 = EBIParameters.GetSurrenderValueLLW(EbiOutputArray_Month(Year_Index - 1, j).FundValueScene2, Year_Index, EBIParam.getSurrenderValueForLLW(Year_Index))
                    End If

                    ' Uses the year's age, the current cover including the carried SA option, and
                    ' the scenario's fund. The last argument is always 0 here.
                    EbiOutputArray_Month(Year_Index - 1, j).DeathBenefitScene1 = EBIParameters.GetDeathBenefitLLW(EbiOutputArray(Year_Index - 1).Age, EbiInput.DeathBenefit + dblSAOption, EbiOutputArray_Month(Year_Index - 1, j).FundValueScene1, 0)
                    EbiOutputArray_Month(Year_Index - 1, j).DeathBenefitScene2 = EBIParameters.GetDeathBenefitLLW(EbiOutputArray(Year_Index - 1).Age, EbiInput.DeathBenefit + dblSAOption, EbiOutputArray_Month(Year_Index - 1, j).FundValueScene2, 0)

                    'Addition for Year
                    EbiOutputArray(Year_Index - 1).AnnualPremium = EbiOutputArray(Year_Index - 1).AnnualPremium + (EbiOutputArray_Month(Year_Index - 1, j).AnnualPremium + EbiOutputArray_Month(Year_Index - 1, j).TopUp)
                    ' Every month's additional unit allocation is set to 0 above, so this total
                    ' gains nothing. The premium total just before it adds top-ups to the premium.
                    EbiOutputArray(Year_Index - 1).AdditionalUnitAllocation = EbiOutputArray(Year_Index - 1).AdditionalUnitAllocation + EbiOutputArray_Month(Year_Index - 1, j).AdditionalUnitAllocation
                    EbiOutputArray(Year_Index - 1).PremiumAllocationCharge = EbiOutputArray(Year_Index - 1).PremiumAllocationCharge + EbiOutputArray_Month(Year_Index - 1, j).PremiumAllocationCharge
                    EbiOutputArray(Year_Index - 1).AmountAvailableForInvestment = EbiOutputArray(Year_Index - 1).AmountAvailableForInvestment + EbiOutputArray_Month(Year_Index - 1, j).AmountAvailableForInvestment

                    ' The charge totals stay tax-inclusive until the yearly step after the month
                    ' loop divides out the tax.
                    EbiOutputArray(Year_Index - 1).MortalityChargeScene1 = EbiOutputArray(Year_Index - 1).MortalityChargeScene1 + EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene1
                    EbiOutputArray(Year_Index - 1).MortalityChargeScene2 = EbiOutputArray(Year_Index - 1).MortalityChargeScene2 + EbiOutputArray_Month(Year_Index - 1, j).MortalityChargeScene2
                    EbiOutputArray(Year_Index - 1).OtherChargeScene1 = EbiOutputArray(Year_Index - 1).OtherChargeScene1 + EbiOutputArray_Month(Year_Index - 1, j).OtherChargeScene1
                    EbiOutputArray(Year_Index - 1).OtherChargeScene2 = EbiOutputArray(Year_Index - 1).OtherChargeScene2 + EbiOutputArray_Month(Year_Index - 1, j).OtherChargeScene2
                    EbiOutputArray(Year_Index - 1).PolicyAdminCharge = EbiOutputArray(Year_Index - 1).PolicyAdminCharge + EbiOutputArray_Month(Year_Index - 1, j).PolicyAdminCharge
                    EbiOutputArray(Year_Index - 1).AdditionToFundScene1 = EbiOutputArray(Year_Index - 1).AdditionToFundScene1 + EbiOutputArray_Month(Year_Index - 1, j).AdditionToFundScene1
                    EbiOutputArray(Year_Index - 1).AdditionToFundScene2 = EbiOutputArray(Year_Index - 1).AdditionToFundScene2 + EbiOutputArray_Month(Year_Index - 1, j).AdditionToFundScene2
                    EbiOutputArray(Year_Index - 1).Servicetax1 = EbiOutputArray(Year_Index - 1).Servicetax1 + EbiOutputArray_Month(Year_Index - 1, j).Servicetax1
                    EbiOutputArray(Year_Index - 1).Servicetax2 = EbiOutputArray(Year_Index - 1).Servicetax2 + EbiOutputArray_Month(Year_Index - 1, j).Servicetax2
                    ' The yearly management charge is kept net of the fixed-fund tax, which is
                    ' tracked in FCMServiceTax and in Servicetax instead. The guaranteed fund's
                    ' management part stays in as computed.
                    EbiOutputArray(Year_Index - 1).FundManagementChargeScene1 = EbiOutputArray(Year_Index - 1).FundManagementChargeScene1 + (EbiOutputArray_Month(Year_Index - 1, j).FundManagementChargeScene1 - EbiOutputArray_Month(Year_Index - 1, j).FCMServiceTaxScene1)
                    EbiOutputArray(Year_Index - 1).FundManagementChargeScene2 = EbiOutputArray(Year_Index - 1).FundManagementChargeScene2 + (EbiOutputArray_Month(Year_Index - 1, j).FundManagementChargeScene2 - EbiOutputArray_Month(Year_Index - 1, j).FCMServiceTaxScene2)
                    EbiOutputArray(Year_Index - 1).RGFGuaranteeChargeScene1 = EbiOutputArray(Year_Index - 1).RGFGuaranteeChargeScene1 + EbiOutputArray_Month(Year_Index - 1, j).RGFGuaranteeChargeScene1
                    EbiOutputArray(Year_Index - 1).RGFGuaranteeChargeScene2 = EbiOutputArray(Year_Index - 1).RGFGuaranteeChargeScene2 + EbiOutputArray_Month(Year_Index - 1, j).RGFGuaranteeChargeScene2


                    ' Point-in-time values are overwritten every month, so after month 12 they
                    ' hold the year-end fund, surrender and death values.
                    EbiOutputArray(Year_Index - 1).FundValueScene1 = EbiOutputArray_Month(Year_Index - 1, j).FundValueScene1
                    EbiOutputArray(Year_Index - 1).FundValueScene2 = EbiOutputArray_Month(Year_Index - 1, j).FundValueScene2
                    ' The year-end yield fund of the final year closes the IRR cash flows.
                    EbiOutputArray(Year_Index - 1).FundValueForYieldScene1 = EbiOutputArray_Month(Year_Index - 1, j).FundValueForYieldScene1
                    EbiOutputArray(Year_Index - 1).FundValueForYieldScene2 = EbiOutputArray_Month(Year_Index - 1, j).FundValueForYieldScene2
                    EbiOutputArray(Year_Index - 1).SurrenderValueScene1 = EbiOutputArray_Month(Year_Index - 1, j).SurrenderValueScene1
                    EbiOutputArray(Year_Index - 1).SurrenderValueScene2 = EbiOutputArray_Month(Year_Index - 1, j).SurrenderValueScene2
                    EbiOutputArray(Year_Index - 1).DeathBenefitScene1 = EbiOutputArray_Month(Year_Index - 1, j).DeathBenefitScene1
                    EbiOutputArray(Year_Index - 1).DeathBenefitScene2 = EbiOutputArray_Month(Year_Index - 1, j).DeathBenefitScene2
                    EbiOutputArray(Year_Index - 1).FCMServiceTaxScene1 = EbiOutputArray(Year_Index - 1).FCMServiceTaxScene1 + EbiOutputArray_Month(Year_Index - 1, j).FCMServiceTaxScene1
                    EbiOutputArray(Year_Index - 1).FCMServiceTaxScene2 = EbiOutputArray(Year_Index - 1).FCMServiceTaxScene2 + EbiOutputArray_Month(Year_Index - 1, j).FCMServiceTaxScene2
                    ' The commission totals include the 0.5% top-up part added in month 1.
                    EbiOutputArray(Year_Index - 1).AgentCommisiondScene1 = EbiOutputArray(Year_Index - 1).AgentCommisiondScene1 + EbiOutputArray_Month(Year_Index - 1, j).AgentCommisiondScene1
                    EbiOutputArray(Year_Index - 1).AgentCommisiondScene2 = EbiOutputArray(Year_Index - 1).AgentCommisiondScene2 + EbiOutputArray_Month(Year_Index - 1, j).AgentCommisiondScene2
                    EbiOutputArray(Year_Index - 1).AgentPayout1 = EbiOutputArray(Year_Index - 1).AgentPayout1 + EbiOutputArray_Month(Year_Index - 1, j).AgentPayout1
                    EbiOutputArray(Year_Index - 1).AgentPayout2 = EbiOutputArray(Year_Index - 1).AgentPayout2 + EbiOutputArray_Month(Year_Index - 1, j).AgentPayout2

                    'Mapping the IRR Array
                    IRRInputArray((Year_Index - 1) * 12 + j - 1) = 0
                    ' Outflows are negative. Month j of year y goes to index (y - 1) × 12 + j - 1,
                    ' so year 2 month 3 is slot 14, and a 100,000 premium in year 1 month 1
                    ' becomes -100,000 in slot 0.
                    IRRInputArray((Year_Index - 1) * 12 + j - 1) = -1 * (EbiOutputArray_Month(Year_Index - 1, j).AnnualPremium + EbiOutputArray_Month(Year_Index - 1, j).TopUp)
                Next
                'Yearly round off
                EbiOutputArray(Year_Index - 1).PremiumAllocationCharge = Math.Round(EbiOutputArray(Year_Index - 1).PremiumAllocationCharge) / dblServiceTax
                ' The summed allocation charge was rounded and then divided by the tax multiplier
                ' on the line before. The yearly investment amount is rebuilt from that net
                ' charge, as premium plus top-ups less the charge plus additional allocation, so
                ' it need not equal the sum of the monthly amounts.
                EbiOutputArray(Year_Index - 1).AmountAvailableForInvestment = EbiOutputArray(Year_Index - 1).AnnualPremium - EbiOutputArray(Year_Index - 1).PremiumAllocationCharge + EbiOutputArray(Year_Index - 1).AdditionalUnitAllocation
                ' Mortality and other charges are divided by the tax multiplier before rounding,
                ' so a summed mortality of 11,236 gives 10,000.
                EbiOutputArray(Year_Index - 1).MortalityChargeScene1 = Math.Round(EbiOutputArray(Year_Index - 1).MortalityChargeScene1 / dblServiceTax)
                EbiOutputArray(Year_Index - 1).MortalityChargeScene2 = Math.Round(EbiOutputArray(Year_Index - 1).MortalityChargeScene2 / dblServiceTax)
                EbiOutputArray(Year_Index - 1).OtherChargeScene1 = Math.Round(EbiOutputArray(Year_Index - 1).OtherChargeScene1 / dblServiceTax)
                EbiOutputArray(Year_Index - 1).OtherChargeScene2 = Math.Round(EbiOutputArray(Year_Index - 1).OtherChargeScene2 / dblServiceTax)

                ' The admin charge is rounded first and then divided. A summed 22,472 gives 20,000
                ' net.
                EbiOutputArray(Year_Index - 1).PolicyAdminCharge = Math.Round(EbiOutputArray(Year_Index - 1).PolicyAdminCharge) / dblServiceTax

                ' The management totals were already kept net of the fixed-fund tax, so here they
                ' are only rounded.
                EbiOutputArray(Year_Index - 1).FundManagementChargeScene1 = Math.Round(EbiOutputArray(Year_Index - 1).FundManagementChargeScene1)
                EbiOutputArray(Year_Index - 1).FundManagementChargeScene2 = Math.Round(EbiOutputArray(Year_Index - 1).FundManagementChargeScene2)

                ' The guarantee charge total is copied into the Guranteed field as a rounded
                ' value. The RGFGuaranteeCharge field keeps the unrounded sum.
                EbiOutputArray(Year_Index - 1).GuranteedChargeScene1 = Math.Round(EbiOutputArray(Year_Index - 1).RGFGuaranteeChargeScene1)
                EbiOutputArray(Year_Index - 1).GuranteedChargeScene2 = Math.Round(EbiOutputArray(Year_Index - 1).RGFGuaranteeChargeScene2)

                'Fund Before FMC

                EbiOutputArray(Year_Index - 1).FundBeforeFMCScene1 = Math.Round(EbiOutputArray(Year_Index - 1).FundManagementChargeScene1 _
                + EbiOutputArray(Year_Index - 1).FundValueScene1 _
                + EbiOutputArray(Year_Index - 1).GuranteedChargeScene1 - EbiOutputArray(Year_Index - 1).AdditionToFundScene1)
                ' Both FundBeforeFMC figures add the year's rounded management and guarantee
                ' charges back to the closing fund and remove the year's addition. For example, a
                ' closing fund of 500,000 with charges of 6,000 and 1,000 and no addition gives
                ' 507,000.
                EbiOutputArray(Year_Index - 1).FundBeforeFMCScene2 = Math.Round(EbiOutputArray(Year_Index - 1).FundManagementChargeScene2 _
                                                            + EbiOutputArray(Year_Index - 1).FundValueScene2 _
                                                            + EbiOutputArray(Year_Index - 1).GuranteedChargeScene2 - EbiOutputArray(Year_Index - 1).AdditionToFundScene2)

                ' The year's tax is the rounded monthly tax plus the tax share of the net
                ' allocation and admin charges. A net admin charge of 20,000 adds 20,000 × 0.1236
                ' = 2,472.
                EbiOutputArray(Year_Index - 1).Servicetax1 = Math.Round(EbiOutputArray(Year_Index - 1).Servicetax1) + (EbiOutputArray(Year_Index - 1).PremiumAllocationCharge + EbiOutputArray(Year_Index - 1).PolicyAdminCharge) * (dblServiceTax - 1)
                EbiOutputArray(Year_Index - 1).Servicetax2 = Math.Round(EbiOutputArray(Year_Index - 1).Servicetax2) + (EbiOutputArray(Year_Index - 1).PremiumAllocationCharge + EbiOutputArray(Year_Index - 1).PolicyAdminCharge) * (dblServiceTax - 1)

            Next

            ' Closes the cash flows with the final yield fund. The loops left Year_Index = Term +
            ' 1 and j = 13, so (Year_Index - 2) × 12 + j - 1 = Term × 12, the spare last slot, and
            ' Year_Index - 2 is the final year's record. IRR throws when it finds no answer; the
            ' Catch then leaves the yields at 0, and a failure in scene 1 also skips scene 2.
            Try
                IRRInputArray((Year_Index - 2) * 12 + j - 1) = EbiOutputArray(Year_Index - 2).FundValueForYieldScene1
                ' IRR gives a monthly rate because the flows are monthly, and it is compounded
                ' here to an annual percentage. A monthly 0.5% gives (1.005 ^ 12 - 1) × 100 ≈
                ' 6.17. Only the final year's record gets a YieldScene value.
                EbiOutputArray(Year_Index - 2).YieldScene1 = ((1 + IRR(IRRInputArray, 0)) ^ (12) - 1) * 100
                dblYieldScene1 = EbiOutputArray(Year_Index - 2).YieldScene1

                ' Scene 2 reuses the same array and overwrites only the closing slot, because the
                ' premium and top-up outflows are the same in both scenarios.
                IRRInputArray((Year_Index - 2) * 12 + j - 1) = EbiOutputArray(Year_Index - 2).FundValueForYieldScene2
                EbiOutputArray(Year_Index - 2).YieldScene2 = ((1 + IRR(IRRInputArray, 0)) ^ (12) - 1) * 100
                dblYieldScene2 = EbiOutputArray(Year_Index - 2).YieldScene2
            Catch ex As Exception
                'The yield stays zero when it cannot be calculated
            End Try

            ' Round is called on every yearly record only after the yields are stored, so the IRR
            ' works on the unrounded yield fund.
            For Each Temp_EbiOutputArray In EbiOutputArray
                Temp_EbiOutputArray.Round()
            Next
        Catch ex As Exception
            ' Rethrowing leaves the method before the insert block, so no row is written for a
            ' failed projection.
            Throw ex
        End Try

        ' Each policy year produces two LLW rows, scene 2 first and then scene 1. Values go in by
        ' column position, so the order of the concatenated values must match the table's columns.
        Try
            For Year_Index = 1 To EbiInput.Term
                ' strSQL is an array, and only element 0 is filled before each ExecuteNonSql call,
                ' so each call carries one insert.
                strSQL(0) = ""
                strSQL(0) = "Insert into LLW"


                ' Each row carries the entry age, not the year's age, next to that year's figures.
                strSQL(0) = strSQL(0) & " values('" & EbiOutputArray(Year_Index - 1).Year & "','" & EbiInput.Age & "','" & EbiOutputArray(Year_Index - 1).AnnualPremium & "',"
                strSQL(0) = strSQL(0) & " '" & EbiOutputArray(Year_Index - 1).TopUp & "','" & EbiOutputArray(Year_Index - 1).PremiumAllocationCharge & "', '" & EbiOutputArray(Year_Index - 1).PolicyAdminCharge & "',"
                strSQL(0) = strSQL(0) & " '" & EbiOutputArray(Year_Index - 1).AmountAvailableForInvestment & "','" & EbiOutputArray(Year_Index - 1).MortalityChargeScene2 & "', '" & EbiOutputArray(Year_Index - 1).OtherChargeScene2 & "',"
                ' AmountAvailableForInvestment fills two positions in the value list.
                strSQL(0) = strSQL(0) & " '" & EbiOutputArray(Year_Index - 1).GuranteedChargeScene2 & "','" & EbiOutputArray(Year_Index - 1).FundManagementChargeScene2 & "', '" & EbiOutputArray(Year_Index - 1).AmountAvailableForInvestment & "',"
                strSQL(0) = strSQL(0) & " '" & EbiOutputArray(Year_Index - 1).Servicetax2 & "'," & EbiOutputArray(Year_Index - 1).AdditionalUnitAllocation & ",'" & EbiOutputArray(Year_Index - 1).AdditionToFundScene2 & "', '" & EbiOutputArray(Year_Index - 1).FundBeforeFMCScene2 & "',"
                strSQL(0) = strSQL(0) & " '" & EbiOutputArray(Year_Index - 1).FundValueScene2 & "','" & EbiOutputArray(Year_Index - 1).SurrenderValueScene2 & "', '" & EbiOutputArray(Year_Index - 1).DeathBenefitScene2 & "',"
                ' Apostrophes in the client's names, and in the sales channel later, are doubled
                ' so the text stays inside its quoted literal. The numbers are written with their
                ' default string conversion.
                strSQL(0) = strSQL(0) & " '" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','" & EbiInput.Term & "', '" & Fund1 & "',"
                strSQL(0) = strSQL(0) & " '" & Fund2 & "','" & Fund3 & "', '" & Fund4 & "',"
                strSQL(0) = strSQL(0) & " '" & Fund5 & "','" & Fund6 & "', '" & Fund7 & "',"
                ' dblSAOption now holds its value from the last policy year, so every row gets the
                ' final cover. The SA option column two positions later holds each year's own
                ' entry.
                strSQL(0) = strSQL(0) & " '" & (EbiInput.DeathBenefit + dblSAOption) & "','" & EbiInput.ADBRSumAssured & "', '" & EbiInput.ADBRTerm & "',"
                strSQL(0) = strSQL(0) & " '" & EbiInput.CIRSumAssured & "','" & EbiInput.CIRTerm & "', '" & EbiOutputArray(Year_Index - 1).SAOption & "',"
                ' The literal 6 and the code 2 later on the row go with the scene 2 figures.
                ' dblYieldScene2 is the whole-term yield, repeated on every year's row.
                strSQL(0) = strSQL(0) & " '" & 6 & "','" & dblYieldScene2 & "', '" & EbiInput.PremiumPaymentFrequencyDesc & "',"

                ' Strategy 0 is written as "Trigger" and any other as "Fixed", and RGF as "Yes" or
                ' "No". Additional allocation, commission, payout and RGFTerm are the values
                ' written without quotes.
                strSQL(0) = strSQL(0) & " '" & EbiInput.ModalPremium & "','" & EbiInput.PremiumPaymentTerm & "','" & IIf(EbiInput.PortfolioStratery = 0, "Trigger", "Fixed") & "','" & IIf(EbiInput.RGF, "Yes", "No") & "','" & 2 & "'," & EbiOutputArray(Year_Index - 1).AgentCommisiondScene2 & "," & EbiOutputArray(Year_Index - 1).AgentPayout2 & ",'" & Replace(cmbSalesChannel.Text, "'", "''") & "'," & EbiInput.RGFTerm & ")"

                ' Each insert runs in its own call, so an exception here stops the loop at the
                ' current year and is rethrown.
                objDB.ExecuteNonSql(strSQL)

                strSQL(0) = ""
                ' The second row for the year carries the scene 1 figures, in the same column
                ' order as the first.
                strSQL(0) = "Insert into LLW"


                strSQL(0) = strSQL(0) & " values('" & EbiOutputArray(Year_Index - 1).Year & "','" & EbiInput.Age & "','" & EbiOutputArray(Year_Index - 1).AnnualPremium & "',"
                strSQL(0) = strSQL(0) & " '" & EbiOutputArray(Year_Index - 1).TopUp & "','" & EbiOutputArray(Year_Index - 1).PremiumAllocationCharge & "', '" & EbiOutputArray(Year_Index - 1).PolicyAdminCharge & "',"

                strSQL(0) = strSQL(0) & " '" & EbiOutputArray(Year_Index - 1).AmountAvailableForInvestment & "','" & EbiOutputArray(Year_Index - 1).MortalityChargeScene1 & "', '" & EbiOutputArray(Year_Index - 1).OtherChargeScene1 & "',"
                strSQL(0) = strSQL(0) & " '" & EbiOutputArray(Year_Index - 1).GuranteedChargeScene1 & "','" & EbiOutputArray(Year_Index - 1).FundManagementChargeScene1 & "', '" & EbiOutputArray(Year_Index - 1).AmountAvailableForInvestment & "',"

                strSQL(0) = strSQL(0) & " '" & EbiOutputArray(Year_Index - 1).Servicetax1 & "'," & EbiOutputArray(Year_Index - 1).AdditionalUnitAllocation & ",'" & EbiOutputArray(Year_Index - 1).AdditionToFundScene1 & "', '" & EbiOutputArray(Year_Index - 1).FundBeforeFMCScene1 & "',"

                strSQL(0) = strSQL(0) & " '" & EbiOutputArray(Year_Index - 1).FundValueScene1 & "','" & EbiOutputArray(Year_Index - 1).SurrenderValueScene1 & "', '" & EbiOutputArray(Year_Index - 1).DeathBenefitScene1 & "',"
                strSQL(0) = strSQL(0) & " '" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','" & EbiInput.Term & "', '" & Fund1 & "',"
                strSQL(0) = strSQL(0) & " '" & Fund2 & "','" & Fund3 & "', '" & Fund4 & "',"
                strSQL(0) = strSQL(0) & " '" & Fund5 & "','" & Fund6 & "', '" & Fund7 & "',"
                strSQL(0) = strSQL(0) & " '" & (EbiInput.DeathBenefit + dblSAOption) & "','" & EbiInput.ADBRSumAssured & "', '" & EbiInput.ADBRTerm & "',"
                strSQL(0) = strSQL(0) & " '" & EbiInput.CIRSumAssured & "','" & EbiInput.CIRTerm & "', '" & EbiOutputArray(Year_Index - 1).SAOption & "',"
                ' The literal 10, dblYieldScene1 and the code 1 later on the row go with the scene
                ' 1 figures.
                strSQL(0) = strSQL(0) & " '" & 10 & "','" & dblYieldScene1 & "', '" & EbiInput.PremiumPaymentFrequencyDesc & "',"
                strSQL(0) = strSQL(0) & " '" & EbiInput.ModalPremium & "','" & EbiInput.PremiumPaymentTerm & "','" & IIf(EbiInput.PortfolioStratery = 0, "Trigger", "Fixed") & "','" & IIf(EbiInput.RGF, "Yes", "No") & "','" & 1 & "'," & EbiOutputArray(Year_Index - 1).AgentCommisiondScene2 & "," & EbiOutputArray(Year_Index - 1).AgentPayout1 & ",'" & Replace(cmbSalesChannel.Text, "'", "''") & "'," & EbiInput.RGFTerm & ")"
                objDB.ExecuteNonSql(strSQL)
            Next

        Catch Ex As Exception
            ' An insert failure reaches the caller after any rows already sent for earlier years
            ' or scenarios.
            Throw Ex
        End Try


    End Sub

End Class
