' Projects a unit-linked policy month by month over its term under two growth assumptions, then
' writes one database row per year for each scenario. For each month it works out premium and
' charge figures and advances three funds: the main fixed fund, an RGF pot that exists only in
' years 1 to 5, and a parallel yield fund that bears only the admin charge. Each month reads the
' record of the month before it, and month 1 reads month 12 of the prior year. The monthly records
' are rolled into yearly records and rounded. The last year's yield fund then feeds an IRR over
' the monthly premium outflows. The routine reads or writes the shared state EbiInput,
' NoServiceTax, cmbSalesChannel, Fund1 to Fund7, strSQL and objDB.
Partial Public Class Ace
    Inherits Product

    ''' <summary>
    ''' Scenario 1 uses dblPortfolioAssumedReturn1 and scenario 2 uses dblPortfolioAssumedReturn2
    ''' throughout. Each ...Scene1/...Scene2 pair repeats the same formula with the matching factor,
    ''' so an edit to one half of a pair must be mirrored in the other.
    ''' </summary>
    Sub EBI_Generate_Scenario_AC()
        Dim intYear As Integer, intModalStep As Integer
        ' One record per policy year at index year - 1, filled by adding up or copying from that
        ' year's twelve monthly records.
        Dim arrEBIOutputParams(EbiInput.Term - 1) As EBIOutputParameters
        ' Monthly records are indexed (year - 1, month). Column 0 is never filled because months
        ' run 1 to 12, and every recursion reads the record of the month before.
        Dim arrEBIOutputParamsM(EbiInput.Term - 1, 12) As EBIOutputParameters
        ' An upper bound of Term*12 gives Term*12 + 1 slots. Indices 0 to Term*12 - 1 hold the
        ' monthly premium outflows, and the extra last slot receives the closing yield-fund value
        ' before the IRR. A 10-year term gives 121 slots, with the fund value in slot 120.
        Dim arrRetVal(EbiInput.Term * 12) As Double

        ' dblRGFFMCRate and dblRGFGuaranteeRate are annual rates on the RGF pot, and their sum is
        ' the combined annual RGF rate.
        Dim dblRGFFMCRate As Double = 0.0125
        Dim dblRGFGuaranteeRate As Double = 0.0025
        Dim dblRGFChargeRate As Double = dblRGFFMCRate + dblRGFGuaranteeRate
        ' Each annual rate becomes a monthly deduction by compounding a daily rate over 365/12
        ' days. For 1.25 percent, 1 - (1 - 0.0125/365)^30.4167 is about 0.001041. The guarantee
        ' rate gives about 0.000208 and the combined 1.5 percent about 0.001249, so the two split
        ' parts add up to roughly the combined monthly rate.
        Dim dblRGFFMCMonthly As Double = 1 - (1 - dblRGFFMCRate / 365) ^ (365 / 12)
        Dim dblRGFGuaranteeMonthly As Double = 1 - (1 - dblRGFGuaranteeRate / 365) ^ (365 / 12)
        ' This holds the combined monthly RGF rate. The RGF charge split further down divides by
        ' it to share each RGF deduction between its fund-management part and its guarantee part.
        Dim dblPortfolioAvailableForLICF As Double = 1 - (1 - dblRGFChargeRate / 365) ^ (365 / 12)
        Dim dblPortfolioAssumedReturn2 As Double = 1.004867550565343     ''monthly growth at 6% a year
        Dim dblPortfolioAssumedReturn1 As Double = 1.0079741404289038    ''monthly growth at 10% a year
        ' Multiplier for the RGF floor set at the end of year 5: the first month's invested
        ' amount, less all RGF charges taken so far, is scaled by this factor.
        Dim dblRGFPercentage As Double = 1.3699999999999999

        ' Values carried across iterations. The sums of RGF charges accumulate over every month of
        ' the run, and the per-month working values are reassigned in the branch that uses them
        ' before being read.
        Dim dblAccumulatedMortalityChargeScene1 As Double = 0, dblAccumulatedMortalityChargeScene2 As Double = 0
        Dim dblTotalCharge1 As Double = 0, dblTotalCharge2 As Double = 0
        Dim dblFundValueAtEndOfPreviousBeforeInvestmentScene1 As Double = 0, dblFundValueAtEndOfPreviousBeforeInvestmentScene2 As Double = 0
        Dim dblFundBeforeFMCForYieldScene1 As Double = 0, dblFundBeforeFMCForYieldScene2 As Double = 0
        Dim dblFundValueForRGFFixedScene1 As Double = 0, dblFundValueForRGFScene1 As Double = 0, dblFundValueForYieldFixedScene1 As Double = 0, dblFundForRGFForYieldScene1 As Double = 0
        Dim dblFundValueForRGFFixedScene2 As Double = 0, dblFundValueForRGFScene2 As Double = 0, dblFundValueForYieldFixedScene2 As Double = 0, dblFundForRGFForYieldScene2 As Double = 0
        Dim dblSumOfRGFChargeScene1 As Double = 0, dblSumOfRGFChargeScene2 As Double = 0, dblSumOfRGFYieldChargeScene1 As Double = 0, dblSumOfRGFYieldChargeScene2 As Double = 0
        Dim dblFundValueScene1 As Double = 0, dblFundValueScene2 As Double = 0, dblFundBeforeFMCScene1 As Double = 0, dblFundBeforeFMCScene2 As Double = 0
        ' dblAmountAvailableForInvestment is a second invested amount used only by the yield fund.
        ' dblMerchnatAmout keeps its year-1 month-1 value for the yield floor.
        Dim dblAmountAvailableForInvestment As Double = 0, dblMerchnatAmout As Double = 0
        ' Last non-zero SA option seen so far, added to EbiInput.DeathBenefit for the sum at risk
        ' and for the death benefit.
        Dim dblPrevSAOption As Double = 0
        ' Source of the rate tables, charge helpers and allocation lookups used below.
        Dim objEbiParams As New EBIParameters
        Dim dblServicetax1ForY As Double, dblServicetax2ForY As Double, dblAdditionToFundScene1 As Double
        Dim dblServiceTax As Double, dblServiceTaxCIR As Double, dblInvestmentManagmentChargesForAC As Double

        ' dblServiceTax is a gross-up multiplier on charges. Every service-tax term below
        ' multiplies by (dblServiceTax - 1), so a value of 1.0 makes all of them zero, while 1.103
        ' gives a factor of 0.103. dblServiceTaxCIR is the same in both branches.
        If NoServiceTax = True Then
            dblServiceTax = 1.0
            dblServiceTaxCIR = 0.001124388
        Else
            dblServiceTax = 1.103
            dblServiceTaxCIR = 0.001124388
        End If

        ' Strategy 0 overwrites the fund split on the shared EbiInput to 75 percent MultiCapGrowth
        ' and 25 percent Income, and uses a fixed annual charge of 0.0135. Any other strategy
        ' derives the rate from the entered allocation percentages and two charge rates fetched
        ' from EBIParameters. The inserts label strategy 0 as "Trigger" and all others as "Fixed".
        If (EbiInput.PortfolioStratery = 0) Then
            EbiInput.MultiCapGrowthPCT = 0.75
            EbiInput.IncomePCT = 1 - EbiInput.MultiCapGrowthPCT
            dblInvestmentManagmentChargesForAC = 0.0135
        Else
            dblInvestmentManagmentChargesForAC = sumProduct(EbiInput.OpportunityPCT + EbiInput.MultiCapGrowthPCT + EbiInput.MultiCapBalPCT + EbiInput.BluechipPCT + EbiInput.IncomePCT + EbiInput.DynamicPEPCT, EbiInput.MoneyMarketPCT, 0, 0, objEbiParams.getInvestmentManagmentChargesForPW(0), objEbiParams.getInvestmentManagmentChargesForPW(6), 0, 0)
        End If
        ' Converts the annual investment management rate to a monthly deduction with the same
        ' daily-compounding formula used for the RGF rates. For example, 0.0135 becomes about
        ' 0.001124.
        dblInvestmentManagmentChargesForAC = 1 - (1 - dblInvestmentManagmentChargesForAC / 365) ^ (365 / 12)

        ' Runs once before the projection starts; Fund1 to Fund7 are read later in the inserts.
        Call ArrangeFunds()

        ' Any exception inside the projection is rethrown. No rows are inserted in that case,
        ' because the insert loop comes after this block.
        Try
            For intYear = 1 To EbiInput.Term
                ' Age is the entry age in year 1 and rises by one each year, so entry age 30 gives
                ' age 34 in year 5.
                arrEBIOutputParams(intYear - 1) = New EBIOutputParameters
                arrEBIOutputParams(intYear - 1).Year = intYear
                arrEBIOutputParams(intYear - 1).Age = intYear + EbiInput.Age - 1

                ' Top-up and SA option are looked up per policy year, and the whole top-up is
                ' invested in month 1.
                arrEBIOutputParams(intYear - 1).TopUp = TheTopUpAmount(intYear)
                arrEBIOutputParams(intYear - 1).SAOption = TheTopUpSumAssured(intYear)
                ' Carries the SA option forward, so a zero in a later year keeps the previous
                ' value. Yearly values of 50000, 0, 20000 give carried values of 50000, 50000,
                ' 20000. After the loop it holds the final year's carried value, which every
                ' inserted row uses.
                If (intYear = 1) Then
                    dblPrevSAOption = arrEBIOutputParams(intYear - 1).SAOption
                Else
                    If (Double.Parse(arrEBIOutputParams(intYear - 1).SAOption) = 0) Then
                        dblPrevSAOption = dblPrevSAOption
                    Else
                        dblPrevSAOption = arrEBIOutputParams(intYear - 1).SAOption
                    End If
                End If


                ' Each month depends on the previous month's stored results, so months must run in
                ' order and each year must finish before the next one starts.
                For intModalStep = 1 To 12
                    arrEBIOutputParamsM(intYear - 1, intModalStep) = New EBIOutputParameters

                    ' No premium is due after the premium payment term, but charges still apply
                    ' and the fund keeps rolling forward.
                    If intYear > EbiInput.PremiumPaymentTerm Then
                        arrEBIOutputParamsM(intYear - 1, intModalStep).AnnualPremium = 0
                    Else
                        ' GetAnnualPremium_AC receives the upper-cased frequency text, the year,
                        ' the month and the modal premium, and decides the premium falling in this
                        ' month.
                        arrEBIOutputParamsM(intYear - 1, intModalStep).AnnualPremium = _
                        GetAnnualPremium_AC(EbiInput.PremiumPaymentFrequencyDesc.ToUpper, intYear, intModalStep, EbiInput.ModalPremium)
                    End If

                    ' The additional allocation is this month's premium times a year-dependent
                    ' percentage, so it is zero whenever the premium is zero.
                    arrEBIOutputParamsM(intYear - 1, intModalStep).AdditionalUnitAllocation = arrEBIOutputParamsM(intYear - 1, intModalStep).AnnualPremium * objEbiParams.GetAdditionsToPremiumPerc(intYear)

                    ' The top-up is placed only in month 1; months 2 to 12 carry none.
                    If (intModalStep = 1) Then
                        arrEBIOutputParamsM(intYear - 1, intModalStep).TopUp = arrEBIOutputParams(intYear - 1).TopUp
                    Else
                        arrEBIOutputParamsM(intYear - 1, intModalStep).TopUp = 0
                    End If

                    ' The Proprietary channel pays no commission. Other channels get the table
                    ' rate on this month's premium plus 0.5 percent of any top-up, so a 10000
                    ' top-up adds 50. Commission is only reported and never enters the fund.
                    If cmbSalesChannel.Text = "Proprietary" Then
                        arrEBIOutputParamsM(intYear - 1, intModalStep).AgentCommisiondScene1 = 0   ''based on channel
                        arrEBIOutputParamsM(intYear - 1, intModalStep).AgentCommisiondScene2 = 0   ''based on channel
                    Else
                        arrEBIOutputParamsM(intYear - 1, intModalStep).AgentCommisiondScene1 = objEbiParams.GetAgentCommisionRates(arrEBIOutputParamsM(intYear - 1, intModalStep).AnnualPremium, intYear, "AC_AgentCommisionRates") + arrEBIOutputParamsM(intYear - 1, intModalStep).TopUp * 0.005   ''based on channel
                        arrEBIOutputParamsM(intYear - 1, intModalStep).AgentCommisiondScene2 = objEbiParams.GetAgentCommisionRates(arrEBIOutputParamsM(intYear - 1, intModalStep).AnnualPremium, intYear, "AC_AgentCommisionRates") + arrEBIOutputParamsM(intYear - 1, intModalStep).TopUp * 0.005    ''based on channel
                    End If

                    ' Here only top-ups bear an allocation charge, at 1 percent. A 10000 top-up in
                    ' month 1 is charged 100, and ordinary premiums are charged nothing.
                    arrEBIOutputParamsM(intYear - 1, intModalStep).PremiumAllocationCharge = 0
                    arrEBIOutputParamsM(intYear - 1, intModalStep).PremiumAllocationCharge += arrEBIOutputParamsM(intYear - 1, intModalStep).TopUp * 0.01

                    ' Invested amount for the main fund: premium plus additional allocation plus
                    ' top-up, less the allocation charge, passed through the EBIParameters helper.
                    arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment = objEbiParams.GetAmountAvailableForInvestment(arrEBIOutputParamsM(intYear - 1, intModalStep).AnnualPremium + arrEBIOutputParamsM(intYear - 1, intModalStep).AdditionalUnitAllocation + arrEBIOutputParamsM(intYear - 1, intModalStep).TopUp, arrEBIOutputParamsM(intYear - 1, intModalStep).PremiumAllocationCharge)
                    ' The yield fund's invested amount applies the helper to the premium alone,
                    ' then adds the additional allocation and the top-up afterwards.
                    dblAmountAvailableForInvestment = objEbiParams.GetAmountAvailableForInvestment(arrEBIOutputParamsM(intYear - 1, intModalStep).AnnualPremium, arrEBIOutputParamsM(intYear - 1, intModalStep).PremiumAllocationCharge)
                    dblAmountAvailableForInvestment += arrEBIOutputParamsM(intYear - 1, intModalStep).AdditionalUnitAllocation + arrEBIOutputParamsM(intYear - 1, intModalStep).TopUp

                    ' Captured once, in year 1 month 1, for the year-5 yield floor.
                    If intYear = 1 And intModalStep = 1 Then dblMerchnatAmout = dblAmountAvailableForInvestment

                    ' A flat admin charge of 60 applies every month, including months after the
                    ' premium term, so the yearly total is 720 before rounding.
                    arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge = 60
                    ' Sum at risk for mortality: death benefit plus the carried SA option, less
                    ' the previous month-end fund value and this month's invested amount, plus the
                    ' admin charge. Death benefit 500000, SA option 0, invested 100000 and admin
                    ' 60 in year 1 month 1 give 400060.
                    If intYear = 1 And intModalStep = 1 Then
                        dblAccumulatedMortalityChargeScene1 = EbiInput.DeathBenefit + dblPrevSAOption - arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge
                        dblAccumulatedMortalityChargeScene2 = EbiInput.DeathBenefit + dblPrevSAOption - arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge
                    Else
                        ' Month 1 of later years reads month 12 of the prior year, and other
                        ' months read the month just before.
                        If intModalStep = 1 Then
                            dblAccumulatedMortalityChargeScene1 = EbiInput.DeathBenefit + dblPrevSAOption - arrEBIOutputParamsM(intYear - 2, 12).FundValueScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge
                            dblAccumulatedMortalityChargeScene2 = EbiInput.DeathBenefit + dblPrevSAOption - arrEBIOutputParamsM(intYear - 2, 12).FundValueScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge
                        Else
                            dblAccumulatedMortalityChargeScene1 = EbiInput.DeathBenefit + dblPrevSAOption - arrEBIOutputParamsM(intYear - 1, intModalStep - 1).FundValueScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge
                            dblAccumulatedMortalityChargeScene2 = EbiInput.DeathBenefit + dblPrevSAOption - arrEBIOutputParamsM(intYear - 1, intModalStep - 1).FundValueScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge
                        End If
                    End If
                    ' Both scenarios use the same age, gender and table. They differ only through
                    ' the sum at risk, which depends on each scenario's own fund value.
                    arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene1 = objEbiParams.GetMortalityChargesACE(dblAccumulatedMortalityChargeScene1, arrEBIOutputParams(intYear - 1).Age, EbiInput.GenderID, "PW_MortalityCharges")
                    arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene2 = objEbiParams.GetMortalityChargesACE(dblAccumulatedMortalityChargeScene2, arrEBIOutputParams(intYear - 1).Age, EbiInput.GenderID, "PW_MortalityCharges")
                    ' GetTax grosses the charge up by dblServiceTax. The yearly totals later
                    ' divide by dblServiceTax again to report the amount before tax.
                    arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene1 = objEbiParams.GetTax(arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene1, dblServiceTax)
                    arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene2 = objEbiParams.GetTax(arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene2, dblServiceTax)

                    ' Rider charge from the ADBR sum assured is 0.9 per 1000 a year spread over 12
                    ' months, so 100000 gives 7.5 a month. The CIR charge from the AC_CIBRRates
                    ' table, by age and gender, is then added and the total is grossed up for tax.
                    arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene1 = 0.9 * EbiInput.ADBRSumAssured / 12000
                    arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene2 = 0.9 * EbiInput.ADBRSumAssured / 12000

                    arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene1 += objEbiParams.GetMortalityCharges(EbiInput.CIRSumAssured, arrEBIOutputParams(intYear - 1).Age, EbiInput.GenderID, "AC_CIBRRates")
                    arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene2 += objEbiParams.GetMortalityCharges(EbiInput.CIRSumAssured, arrEBIOutputParams(intYear - 1).Age, EbiInput.GenderID, "AC_CIBRRates")
                    arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene1 = objEbiParams.GetTax(arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene1, dblServiceTax)
                    arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene2 = objEbiParams.GetTax(arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene2, dblServiceTax)

                    ' RGF pot calculations apply only in years 1 to 5; from year 6 on, every RGF
                    ' field is zero.
                    If EbiInput.RGF = True Then '----------------------------------- Calculations based on RGF BCR(Prem Allocn Charge along with Admin Charge, RGF(part of admin charge linearly to be calculated) -----------------------------------
                        If intYear > 5 Then
                            arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene1 = 0
                            arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene2 = 0
                            arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeYieldScene1 = 0
                            arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeYieldScene2 = 0
                        Else
                            ' In the very first month the RGF pot receives the whole invested
                            ' amount, so it bears the full admin, mortality and other charges. The
                            ' yield version bears only the admin charge.
                            If (intYear = 1 And intModalStep = 1) Then
                                arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene1 = arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge + arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene1 + arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene1
                                arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene2 = arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge + arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene2 + arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene2
                                arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeYieldScene1 = arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge
                                arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeYieldScene2 = arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge
                            Else
                                If intModalStep = 1 Then
                                    ' Later months charge the RGF pot its proportional share of
                                    ' this month's charges: charges times the previous RGF pot,
                                    ' divided by invested amount plus previous total fund. Charges
                                    ' of 500, a previous pot of 80000, nothing invested and a
                                    ' previous total fund of 100000 give 400. The fixed fund bears
                                    ' the remaining 100 through the add-back in its base.
                                    arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene1 = (arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge + arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene1 + arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene1) * arrEBIOutputParamsM(intYear - 2, 12).FundValueForRGFScene1 / (arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 2, 12).FundValueScene1)
                                    arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene2 = (arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge + arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene2 + arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene2) * arrEBIOutputParamsM(intYear - 2, 12).FundValueForRGFScene2 / (arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 2, 12).FundValueScene2)
                                    ' Yield version: only the admin charge is shared, in the
                                    ' proportion of the previous yield RGF pot to the yield
                                    ' invested amount plus the previous total yield fund.
                                    arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeYieldScene1 = (arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge) * arrEBIOutputParamsM(intYear - 2, 12).FundValueForRGFYieldScene1 / (dblAmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 2, 12).FundValueForYieldScene1)
                                    arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeYieldScene2 = (arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge) * arrEBIOutputParamsM(intYear - 2, 12).FundValueForRGFYieldScene2 / (dblAmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 2, 12).FundValueForYieldScene2)
                                Else
                                    arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene1 = (arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge + arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene1 + arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene1) * arrEBIOutputParamsM(intYear - 1, intModalStep - 1).FundValueForRGFScene1 / (arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 1, intModalStep - 1).FundValueScene1)
                                    arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene2 = (arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge + arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene2 + arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene2) * arrEBIOutputParamsM(intYear - 1, intModalStep - 1).FundValueForRGFScene2 / (arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 1, intModalStep - 1).FundValueScene2)
                                    arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeYieldScene1 = (arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge) * arrEBIOutputParamsM(intYear - 1, intModalStep - 1).FundValueForRGFYieldScene1 / (dblAmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 1, intModalStep - 1).FundValueForYieldScene1)
                                    arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeYieldScene2 = (arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge) * arrEBIOutputParamsM(intYear - 1, intModalStep - 1).FundValueForRGFYieldScene2 / (dblAmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 1, intModalStep - 1).FundValueForYieldScene2)
                                End If
                            End If
                        End If

                        ' RGFScene is the monthly RGF deduction: the pot after its charge, grown
                        ' one month, times the combined monthly RGF rate. In year 1 month 1 the
                        ' starting point is the invested amount less its RGF charge.
                        If intYear > 5 Then
                            arrEBIOutputParamsM(intYear - 1, intModalStep).RGFScene1 = 0
                            arrEBIOutputParamsM(intYear - 1, intModalStep).RGFScene2 = 0
                        Else
                            If (intYear = 1 And intModalStep = 1) Then
                                arrEBIOutputParamsM(intYear - 1, intModalStep).RGFScene1 = (arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment - arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene1) * dblPortfolioAssumedReturn1 * dblPortfolioAvailableForLICF
                                arrEBIOutputParamsM(intYear - 1, intModalStep).RGFScene2 = (arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment - arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene2) * dblPortfolioAssumedReturn2 * dblPortfolioAvailableForLICF
                            Else
                                ' Month 1 of years 2 to 5 starts from the prior year's month-12
                                ' pot, and other months start from the previous month's pot.
                                If intModalStep = 1 Then
                                    arrEBIOutputParamsM(intYear - 1, intModalStep).RGFScene1 = (arrEBIOutputParamsM(intYear - 2, 12).FundValueForRGFScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene1) * dblPortfolioAssumedReturn1 * dblPortfolioAvailableForLICF
                                    arrEBIOutputParamsM(intYear - 1, intModalStep).RGFScene2 = (arrEBIOutputParamsM(intYear - 2, 12).FundValueForRGFScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene2) * dblPortfolioAssumedReturn2 * dblPortfolioAvailableForLICF
                                Else
                                    arrEBIOutputParamsM(intYear - 1, intModalStep).RGFScene1 = (arrEBIOutputParamsM(intYear - 1, intModalStep - 1).FundValueForRGFScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene1) * dblPortfolioAssumedReturn1 * dblPortfolioAvailableForLICF
                                    arrEBIOutputParamsM(intYear - 1, intModalStep).RGFScene2 = (arrEBIOutputParamsM(intYear - 1, intModalStep - 1).FundValueForRGFScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene2) * dblPortfolioAssumedReturn2 * dblPortfolioAvailableForLICF
                                End If
                            End If
                        End If
                        ' Service tax on the RGF deduction is the deduction times the growth
                        ' factor, times dblServiceTaxCIR, times (dblServiceTax - 1), so it is zero
                        ' when dblServiceTax is 1. Adding it makes RGFScene the deduction
                        ' including tax.
                        arrEBIOutputParamsM(intYear - 1, intModalStep).RGFFCMServiceTaxScene1 = arrEBIOutputParamsM(intYear - 1, intModalStep).RGFScene1 * dblPortfolioAssumedReturn1 * dblServiceTaxCIR * (dblServiceTax - 1)  ''Based on the same factor
                        arrEBIOutputParamsM(intYear - 1, intModalStep).RGFFCMServiceTaxScene2 = arrEBIOutputParamsM(intYear - 1, intModalStep).RGFScene2 * dblPortfolioAssumedReturn2 * dblServiceTaxCIR * (dblServiceTax - 1)  ''Based on the same factor
                        arrEBIOutputParamsM(intYear - 1, intModalStep).RGFScene1 += arrEBIOutputParamsM(intYear - 1, intModalStep).RGFFCMServiceTaxScene1
                        arrEBIOutputParamsM(intYear - 1, intModalStep).RGFScene2 += arrEBIOutputParamsM(intYear - 1, intModalStep).RGFFCMServiceTaxScene2
                    Else
                        ' Without RGF every RGF field is set to zero, so the shared formulas below
                        ' can add them in without checking.
                        arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene1 = 0
                        arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene2 = 0
                        arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeYieldScene1 = 0
                        arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeYieldScene2 = 0
                        arrEBIOutputParamsM(intYear - 1, intModalStep).RGFScene1 = 0
                        arrEBIOutputParamsM(intYear - 1, intModalStep).RGFScene2 = 0
                        arrEBIOutputParamsM(intYear - 1, intModalStep).RGFFCMServiceTaxScene1 = 0
                        arrEBIOutputParamsM(intYear - 1, intModalStep).RGFFCMServiceTaxScene2 = 0

                    End If
                    ' These sums run over the whole projection and feed the year-5 floor. Only
                    ' years 1 to 5 contribute, because RGF charges are zero after year 5 and when
                    ' RGF is off.
                    dblSumOfRGFChargeScene1 += arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene1
                    dblSumOfRGFChargeScene2 += arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene2
                    dblSumOfRGFYieldChargeScene1 += arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeYieldScene1
                    dblSumOfRGFYieldChargeScene2 += arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeYieldScene2

                    ' Splits the pre-tax RGF deduction by rate. The FMC part takes
                    ' dblRGFFMCMonthly over the combined monthly rate, about 0.001041/0.001249 or
                    ' 83 percent, and the guarantee part takes the rest.
                    arrEBIOutputParamsM(intYear - 1, intModalStep).FundManagementChargeForRGFScene1 = (arrEBIOutputParamsM(intYear - 1, intModalStep).RGFScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).RGFFCMServiceTaxScene1) * dblRGFFMCMonthly / dblPortfolioAvailableForLICF
                    arrEBIOutputParamsM(intYear - 1, intModalStep).FundManagementChargeForRGFScene2 = (arrEBIOutputParamsM(intYear - 1, intModalStep).RGFScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).RGFFCMServiceTaxScene2) * dblRGFFMCMonthly / dblPortfolioAvailableForLICF
                    arrEBIOutputParamsM(intYear - 1, intModalStep).RGFGuaranteeChargeScene1 = (arrEBIOutputParamsM(intYear - 1, intModalStep).RGFScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).RGFFCMServiceTaxScene1) * dblRGFGuaranteeMonthly / dblPortfolioAvailableForLICF
                    arrEBIOutputParamsM(intYear - 1, intModalStep).RGFGuaranteeChargeScene2 = (arrEBIOutputParamsM(intYear - 1, intModalStep).RGFScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).RGFFCMServiceTaxScene2) * dblRGFGuaranteeMonthly / dblPortfolioAvailableForLICF

                    ' Base of the fixed fund before its management charge. After year 5 it starts
                    ' from the previous total fund value, which at the end of year 5 includes the
                    ' RGF pot, so the pot merges into the fixed fund from year 6.
                    If intYear > 5 Then
                        If (intModalStep = 1) Then
                            dblTotalCharge1 = arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 2, 12).FundValueScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge - arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene1
                            dblTotalCharge2 = arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 2, 12).FundValueScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge - arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene2
                        Else
                            dblTotalCharge1 = arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 1, intModalStep - 1).FundValueScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge - arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene1
                            dblTotalCharge2 = arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 1, intModalStep - 1).FundValueScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge - arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene2
                        End If
                    Else
                        ' In years 1 to 5 the base starts from the previous fixed fund only and
                        ' adds back the RGF pot's share of this month's charges. With RGF, year 1
                        ' month 1 has a zero base because the whole invested amount went to the
                        ' RGF pot. Without RGF, the added-back RGF charge is zero.
                        If (intYear = 1 And intModalStep = 1) Then
                            If (EbiInput.RGF) Then
                                dblTotalCharge1 = 0
                                dblTotalCharge2 = 0
                            Else
                                dblTotalCharge1 = arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge - arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene1 + arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene1
                                dblTotalCharge2 = arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge - arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene2 + arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene2
                            End If
                        Else
                            ' Month 1 reads the prior year's month-12 fixed fund, and other months
                            ' read the previous month's.
                            If intModalStep = 1 Then
                                dblTotalCharge1 = arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 2, 12).FundValueForFXorLCScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge - arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene1 + arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene1
                                dblTotalCharge2 = arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 2, 12).FundValueForFXorLCScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge - arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene2 + arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene2
                            Else
                                dblTotalCharge1 = arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 1, intModalStep - 1).FundValueForFXorLCScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge - arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene1 + arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene1
                                dblTotalCharge2 = arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 1, intModalStep - 1).FundValueForFXorLCScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge - arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene2 + arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene2
                            End If
                        End If
                    End If
                    ' Fixed-fund management charge: the base grown one month times the monthly
                    ' management rate, plus service tax on the grown base at dblServiceTaxCIR
                    ' times (dblServiceTax - 1). A base of 100000 grown by about 1.00797, at a
                    ' rate of about 0.001124, gives roughly 113.3 before tax.
                    arrEBIOutputParamsM(intYear - 1, intModalStep).FundManagementChargeForFixedScene1 = dblTotalCharge1 * dblPortfolioAssumedReturn1 * dblInvestmentManagmentChargesForAC
                    arrEBIOutputParamsM(intYear - 1, intModalStep).FundManagementChargeForFixedScene2 = dblTotalCharge2 * dblPortfolioAssumedReturn2 * dblInvestmentManagmentChargesForAC
                    arrEBIOutputParamsM(intYear - 1, intModalStep).FCMServiceTaxScene1 = dblTotalCharge1 * dblPortfolioAssumedReturn1 * dblServiceTaxCIR * (dblServiceTax - 1)
                    arrEBIOutputParamsM(intYear - 1, intModalStep).FCMServiceTaxScene2 = dblTotalCharge2 * dblPortfolioAssumedReturn2 * dblServiceTaxCIR * (dblServiceTax - 1)
                    arrEBIOutputParamsM(intYear - 1, intModalStep).FundManagementChargeForFixedScene1 = dblTotalCharge1 * dblPortfolioAssumedReturn1 * dblInvestmentManagmentChargesForAC + arrEBIOutputParamsM(intYear - 1, intModalStep).FCMServiceTaxScene1
                    arrEBIOutputParamsM(intYear - 1, intModalStep).FundManagementChargeForFixedScene2 = dblTotalCharge2 * dblPortfolioAssumedReturn2 * dblInvestmentManagmentChargesForAC + arrEBIOutputParamsM(intYear - 1, intModalStep).FCMServiceTaxScene2

                    ' The monthly management charge combines the fixed-fund charge, including tax,
                    ' with the RGF FMC part. The total charge adds mortality, the RGF guarantee
                    ' part and other charges, but not the admin charge.
                    arrEBIOutputParamsM(intYear - 1, intModalStep).FundManagementChargeScene1 = arrEBIOutputParamsM(intYear - 1, intModalStep).FundManagementChargeForFixedScene1 + arrEBIOutputParamsM(intYear - 1, intModalStep).FundManagementChargeForRGFScene1
                    arrEBIOutputParamsM(intYear - 1, intModalStep).FundManagementChargeScene2 = arrEBIOutputParamsM(intYear - 1, intModalStep).FundManagementChargeForFixedScene2 + arrEBIOutputParamsM(intYear - 1, intModalStep).FundManagementChargeForRGFScene2
                    arrEBIOutputParamsM(intYear - 1, intModalStep).TotalChargeScene1 = arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene1 + arrEBIOutputParamsM(intYear - 1, intModalStep).FundManagementChargeScene1 + arrEBIOutputParamsM(intYear - 1, intModalStep).RGFGuaranteeChargeScene1 + arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene1
                    arrEBIOutputParamsM(intYear - 1, intModalStep).TotalChargeScene2 = arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene2 + arrEBIOutputParamsM(intYear - 1, intModalStep).FundManagementChargeScene2 + arrEBIOutputParamsM(intYear - 1, intModalStep).RGFGuaranteeChargeScene2 + arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene2

                    ' Service tax for the month: the tax inside the grossed-up mortality and other
                    ' charges, that is charge minus charge/dblServiceTax, plus both
                    ' management-charge taxes. Charges of 1103 with dblServiceTax 1.103 give 103
                    ' for the first part.
                    arrEBIOutputParamsM(intYear - 1, intModalStep).Servicetax1 = arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene1 + arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene1 - (arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene1 + arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene1) / dblServiceTax + arrEBIOutputParamsM(intYear - 1, intModalStep).FCMServiceTaxScene1 + arrEBIOutputParamsM(intYear - 1, intModalStep).RGFFCMServiceTaxScene1   ''Included Fcm tax For ST calculation on 3.1 
                    arrEBIOutputParamsM(intYear - 1, intModalStep).Servicetax2 = arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene2 + arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene2 - (arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene2 + arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene2) / dblServiceTax + arrEBIOutputParamsM(intYear - 1, intModalStep).FCMServiceTaxScene2 + arrEBIOutputParamsM(intYear - 1, intModalStep).RGFFCMServiceTaxScene2   ''Included Fcm tax For ST calculation on 3.1 

                    ' RGF pot value at month end in years 1 to 5 is the larger of the pot
                    ' projected from last month and a floor, less this month's RGF deduction. The
                    ' yield pot instead applies the monthly guarantee deduction through (1 -
                    ' dblRGFGuaranteeMonthly) and is not reduced by RGFScene.
                    If EbiInput.RGF = True Then
                        If intYear > 5 Then
                            arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueForRGFScene1 = 0
                            arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueForRGFScene2 = 0
                            arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueForRGFYieldScene1 = 0
                            arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueForRGFYieldScene2 = 0
                        Else
                            ' Projected pot: the previous pot less this month's RGF charge, grown
                            ' one month. Year 1 month 1 starts from the invested amount instead.
                            If (intYear = 1 And intModalStep = 1) Then
                                dblFundValueForRGFFixedScene1 = (arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment - arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene1) * dblPortfolioAssumedReturn1
                                dblFundValueForRGFFixedScene2 = (arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment - arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene2) * dblPortfolioAssumedReturn2
                                dblFundValueForYieldFixedScene1 = (dblAmountAvailableForInvestment - arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeYieldScene1) * dblPortfolioAssumedReturn1 * (1 - dblRGFGuaranteeMonthly)
                                dblFundValueForYieldFixedScene2 = (dblAmountAvailableForInvestment - arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeYieldScene2) * dblPortfolioAssumedReturn2 * (1 - dblRGFGuaranteeMonthly)
                            Else
                                If intModalStep = 1 Then
                                    dblFundValueForRGFFixedScene1 = (arrEBIOutputParamsM(intYear - 2, 12).FundValueForRGFScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene1) * dblPortfolioAssumedReturn1
                                    dblFundValueForRGFFixedScene2 = (arrEBIOutputParamsM(intYear - 2, 12).FundValueForRGFScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene2) * dblPortfolioAssumedReturn2
                                    dblFundValueForYieldFixedScene1 = (arrEBIOutputParamsM(intYear - 2, 12).FundValueForRGFYieldScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeYieldScene1) * dblPortfolioAssumedReturn1 * (1 - dblRGFGuaranteeMonthly)
                                    dblFundValueForYieldFixedScene2 = (arrEBIOutputParamsM(intYear - 2, 12).FundValueForRGFYieldScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeYieldScene2) * dblPortfolioAssumedReturn2 * (1 - dblRGFGuaranteeMonthly)
                                Else
                                    dblFundValueForRGFFixedScene1 = (arrEBIOutputParamsM(intYear - 1, intModalStep - 1).FundValueForRGFScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene1) * dblPortfolioAssumedReturn1
                                    dblFundValueForRGFFixedScene2 = (arrEBIOutputParamsM(intYear - 1, intModalStep - 1).FundValueForRGFScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene2) * dblPortfolioAssumedReturn2
                                    dblFundValueForYieldFixedScene1 = (arrEBIOutputParamsM(intYear - 1, intModalStep - 1).FundValueForRGFYieldScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeYieldScene1) * dblPortfolioAssumedReturn1 * (1 - dblRGFGuaranteeMonthly)
                                    dblFundValueForYieldFixedScene2 = (arrEBIOutputParamsM(intYear - 1, intModalStep - 1).FundValueForRGFYieldScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeYieldScene2) * dblPortfolioAssumedReturn2 * (1 - dblRGFGuaranteeMonthly)
                                End If
                            End If
                            ' The floor exists only at year 5 month 12; in every other month it is
                            ' zero, so Max picks the projection. The floor is the year-1 month-1
                            ' invested amount less all RGF charges so far, times dblRGFPercentage.
                            ' For 100000 less 5000, that is 95000 times 1.37, giving 130150. The
                            ' yield floor uses dblMerchnatAmout and the yield RGF charges.
                            If (intYear = 5 And intModalStep = 12) Then    ''added on 4.1 PW 
                                dblFundValueForRGFScene1 = (arrEBIOutputParamsM(intYear - 5, 1).AmountAvailableForInvestment - dblSumOfRGFChargeScene1) * dblRGFPercentage
                                dblFundValueForRGFScene2 = (arrEBIOutputParamsM(intYear - 5, 1).AmountAvailableForInvestment - dblSumOfRGFChargeScene2) * dblRGFPercentage
                                dblFundForRGFForYieldScene1 = (dblMerchnatAmout - dblSumOfRGFYieldChargeScene1) * dblRGFPercentage
                                dblFundForRGFForYieldScene2 = (dblMerchnatAmout - dblSumOfRGFYieldChargeScene2) * dblRGFPercentage
                            Else
                                dblFundValueForRGFScene1 = 0
                                dblFundValueForRGFScene2 = 0
                                dblFundForRGFForYieldScene1 = 0
                                dblFundForRGFForYieldScene2 = 0
                            End If

                            ' Max lifts the pot to the floor if growth fell short, and the RGF
                            ' deduction is still taken afterwards.
                            arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueForRGFScene1 = Math.Max(dblFundValueForRGFFixedScene1, dblFundValueForRGFScene1) - arrEBIOutputParamsM(intYear - 1, intModalStep).RGFScene1
                            arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueForRGFScene2 = Math.Max(dblFundValueForRGFFixedScene2, dblFundValueForRGFScene2) - arrEBIOutputParamsM(intYear - 1, intModalStep).RGFScene2
                            arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueForRGFYieldScene1 = Math.Max(dblFundValueForYieldFixedScene1, dblFundForRGFForYieldScene1)
                            arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueForRGFYieldScene2 = Math.Max(dblFundValueForYieldFixedScene2, dblFundForRGFForYieldScene2)
                        End If
                    Else
                        ' Without RGF the pots stay zero, so the total fund equals the fixed fund
                        ' plus any addition.
                        arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueForRGFScene1 = 0
                        arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueForRGFScene2 = 0
                        arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueForRGFYieldScene1 = 0
                        arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueForRGFYieldScene2 = 0
                    End If
                    ' Base of the fixed fund before growth, built the same way as the
                    ' management-charge base, together with the yield-fund base, which deducts
                    ' only the admin charge. After year 5 the yield base starts from the previous
                    ' total yield fund, so the yield RGF pot merges in as well.
                    If intYear > 5 Then
                        If (intModalStep = 1) Then
                            dblFundValueAtEndOfPreviousBeforeInvestmentScene1 = arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 2, 12).FundValueScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge - arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene1
                            dblFundValueAtEndOfPreviousBeforeInvestmentScene2 = arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 2, 12).FundValueScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge - arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene2
                            dblFundBeforeFMCForYieldScene1 = dblAmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 2, 12).FundValueForYieldScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge
                            dblFundBeforeFMCForYieldScene2 = dblAmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 2, 12).FundValueForYieldScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge
                        Else
                            dblFundValueAtEndOfPreviousBeforeInvestmentScene1 = arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 1, intModalStep - 1).FundValueScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge - arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene1
                            dblFundValueAtEndOfPreviousBeforeInvestmentScene2 = arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 1, intModalStep - 1).FundValueScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge - arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene2
                            dblFundBeforeFMCForYieldScene1 = dblAmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 1, intModalStep - 1).FundValueForYieldScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge
                            dblFundBeforeFMCForYieldScene2 = dblAmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 1, intModalStep - 1).FundValueForYieldScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge
                        End If
                    Else
                        ' With RGF, year 1 month 1 leaves both bases at zero, because everything
                        ' went into the RGF pots.
                        If (intYear = 1 And intModalStep = 1) Then
                            If EbiInput.RGF = True Then
                                dblFundValueAtEndOfPreviousBeforeInvestmentScene1 = 0
                                dblFundValueAtEndOfPreviousBeforeInvestmentScene2 = 0
                                dblFundBeforeFMCForYieldScene1 = 0
                                dblFundBeforeFMCForYieldScene2 = 0
                            Else
                                dblFundValueAtEndOfPreviousBeforeInvestmentScene1 = arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge - arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene1 + arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene1
                                dblFundValueAtEndOfPreviousBeforeInvestmentScene2 = arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge - arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene2 + arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene2
                                dblFundBeforeFMCForYieldScene1 = dblAmountAvailableForInvestment - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge + arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeYieldScene1
                                dblFundBeforeFMCForYieldScene2 = dblAmountAvailableForInvestment - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge + arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeYieldScene2
                            End If
                        Else
                            ' Years 2 to 5 add back the RGF share of charges in both bases,
                            ' starting from the previous fixed and yield-fixed funds.
                            If intModalStep = 1 Then
                                dblFundValueAtEndOfPreviousBeforeInvestmentScene1 = arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 2, 12).FundValueForFXorLCScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge - arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene1 + arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene1
                                dblFundValueAtEndOfPreviousBeforeInvestmentScene2 = arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 2, 12).FundValueForFXorLCScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge - arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene2 + arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene2
                                dblFundBeforeFMCForYieldScene1 = dblAmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 2, 12).FundValueForFXorLCYieldScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge + arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeYieldScene1
                                dblFundBeforeFMCForYieldScene2 = dblAmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 2, 12).FundValueForFXorLCYieldScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge + arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeYieldScene2
                            Else
                                dblFundValueAtEndOfPreviousBeforeInvestmentScene1 = arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 1, intModalStep - 1).FundValueForFXorLCScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge - arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene1 + arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene1
                                dblFundValueAtEndOfPreviousBeforeInvestmentScene2 = arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 1, intModalStep - 1).FundValueForFXorLCScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge - arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene2 + arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeScene2
                                dblFundBeforeFMCForYieldScene1 = dblAmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 1, intModalStep - 1).FundValueForFXorLCYieldScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge + arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeYieldScene1
                                dblFundBeforeFMCForYieldScene2 = dblAmountAvailableForInvestment + arrEBIOutputParamsM(intYear - 1, intModalStep - 1).FundValueForFXorLCYieldScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge + arrEBIOutputParamsM(intYear - 1, intModalStep).RGFChargeYieldScene2
                            End If
                        End If
                    End If
                    ' Fixed fund at month end is the base grown one month, less the management
                    ' charge with tax. The yield fixed fund instead keeps (1 - monthly management
                    ' rate) of its grown base and bears no tax.
                    arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueForFXorLCScene1 = dblFundValueAtEndOfPreviousBeforeInvestmentScene1 * dblPortfolioAssumedReturn1 - arrEBIOutputParamsM(intYear - 1, intModalStep).FundManagementChargeForFixedScene1
                    arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueForFXorLCScene2 = dblFundValueAtEndOfPreviousBeforeInvestmentScene2 * dblPortfolioAssumedReturn2 - arrEBIOutputParamsM(intYear - 1, intModalStep).FundManagementChargeForFixedScene2
                    arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueForFXorLCYieldScene1 = dblFundBeforeFMCForYieldScene1 * dblPortfolioAssumedReturn1 * (1 - dblInvestmentManagmentChargesForAC)
                    arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueForFXorLCYieldScene2 = dblFundBeforeFMCForYieldScene2 * dblPortfolioAssumedReturn2 * (1 - dblInvestmentManagmentChargesForAC)
                    ' Reset every month, so additions stay zero except where the block below sets
                    ' them.
                    dblFundValueScene1 = 0
                    dblFundValueScene2 = 0
                    dblFundBeforeFMCScene1 = 0
                    dblFundBeforeFMCScene2 = 0

                    ' The 2.5 percent rate applies only at month 12 of years 10, 15, 20, 25 and
                    ' 30. In other years from 10 to 30 the average is still computed, but it is
                    ' multiplied by zero.
                    dblAdditionToFundScene1 = 0
                    If ((intYear = 10 Or intYear = 15 Or intYear = 20 Or intYear = 25 Or intYear = 30) And (intModalStep = 12)) Then
                        dblAdditionToFundScene1 = 0.025
                    End If
                    ' Addition is the average of eight quarterly fixed-fund values, months 3, 6, 9
                    ' and 12 of this year and the previous one, times the rate. An average of
                    ' 200000 in year 10 adds 5000. The previous-year index is valid because this
                    ' block runs only from year 10 on.
                    If (intYear > 9) And (intYear < 31) Then
                        If (intModalStep = 12) Then
                            dblFundValueScene1 += arrEBIOutputParamsM(intYear - 1, intModalStep - 0).FundValueForFXorLCScene1
                            dblFundValueScene1 += arrEBIOutputParamsM(intYear - 1, intModalStep - 3).FundValueForFXorLCScene1
                            dblFundValueScene1 += arrEBIOutputParamsM(intYear - 1, intModalStep - 6).FundValueForFXorLCScene1
                            dblFundValueScene1 += arrEBIOutputParamsM(intYear - 1, intModalStep - 9).FundValueForFXorLCScene1
                            dblFundValueScene1 += arrEBIOutputParamsM(intYear - 2, intModalStep - 0).FundValueForFXorLCScene1
                            dblFundValueScene1 += arrEBIOutputParamsM(intYear - 2, intModalStep - 3).FundValueForFXorLCScene1
                            dblFundValueScene1 += arrEBIOutputParamsM(intYear - 2, intModalStep - 6).FundValueForFXorLCScene1
                            dblFundValueScene1 += arrEBIOutputParamsM(intYear - 2, intModalStep - 9).FundValueForFXorLCScene1
                            dblFundValueScene1 = (dblFundValueScene1 / 8) * dblAdditionToFundScene1

                            dblFundValueScene2 += arrEBIOutputParamsM(intYear - 1, intModalStep - 0).FundValueForFXorLCScene2
                            dblFundValueScene2 += arrEBIOutputParamsM(intYear - 1, intModalStep - 3).FundValueForFXorLCScene2
                            dblFundValueScene2 += arrEBIOutputParamsM(intYear - 1, intModalStep - 6).FundValueForFXorLCScene2
                            dblFundValueScene2 += arrEBIOutputParamsM(intYear - 1, intModalStep - 9).FundValueForFXorLCScene2
                            dblFundValueScene2 += arrEBIOutputParamsM(intYear - 2, intModalStep - 0).FundValueForFXorLCScene2
                            dblFundValueScene2 += arrEBIOutputParamsM(intYear - 2, intModalStep - 3).FundValueForFXorLCScene2
                            dblFundValueScene2 += arrEBIOutputParamsM(intYear - 2, intModalStep - 6).FundValueForFXorLCScene2
                            dblFundValueScene2 += arrEBIOutputParamsM(intYear - 2, intModalStep - 9).FundValueForFXorLCScene2
                            dblFundValueScene2 = (dblFundValueScene2 / 8) * dblAdditionToFundScene1

                            ' The same average is taken for the yield fixed fund, held in
                            ' dblFundBeforeFMCScene1 and dblFundBeforeFMCScene2 as the yield
                            ' addition.
                            dblFundBeforeFMCScene1 += arrEBIOutputParamsM(intYear - 1, intModalStep - 0).FundValueForFXorLCYieldScene1
                            dblFundBeforeFMCScene1 += arrEBIOutputParamsM(intYear - 1, intModalStep - 3).FundValueForFXorLCYieldScene1
                            dblFundBeforeFMCScene1 += arrEBIOutputParamsM(intYear - 1, intModalStep - 6).FundValueForFXorLCYieldScene1
                            dblFundBeforeFMCScene1 += arrEBIOutputParamsM(intYear - 1, intModalStep - 9).FundValueForFXorLCYieldScene1
                            dblFundBeforeFMCScene1 += arrEBIOutputParamsM(intYear - 2, intModalStep - 0).FundValueForFXorLCYieldScene1
                            dblFundBeforeFMCScene1 += arrEBIOutputParamsM(intYear - 2, intModalStep - 3).FundValueForFXorLCYieldScene1
                            dblFundBeforeFMCScene1 += arrEBIOutputParamsM(intYear - 2, intModalStep - 6).FundValueForFXorLCYieldScene1
                            dblFundBeforeFMCScene1 += arrEBIOutputParamsM(intYear - 2, intModalStep - 9).FundValueForFXorLCYieldScene1
                            dblFundBeforeFMCScene1 = (dblFundBeforeFMCScene1 / 8) * dblAdditionToFundScene1

                            dblFundBeforeFMCScene2 += arrEBIOutputParamsM(intYear - 1, intModalStep - 0).FundValueForFXorLCYieldScene2
                            dblFundBeforeFMCScene2 += arrEBIOutputParamsM(intYear - 1, intModalStep - 3).FundValueForFXorLCYieldScene2
                            dblFundBeforeFMCScene2 += arrEBIOutputParamsM(intYear - 1, intModalStep - 6).FundValueForFXorLCYieldScene2
                            dblFundBeforeFMCScene2 += arrEBIOutputParamsM(intYear - 1, intModalStep - 9).FundValueForFXorLCYieldScene2
                            dblFundBeforeFMCScene2 += arrEBIOutputParamsM(intYear - 2, intModalStep - 0).FundValueForFXorLCYieldScene2
                            dblFundBeforeFMCScene2 += arrEBIOutputParamsM(intYear - 2, intModalStep - 3).FundValueForFXorLCYieldScene2
                            dblFundBeforeFMCScene2 += arrEBIOutputParamsM(intYear - 2, intModalStep - 6).FundValueForFXorLCYieldScene2
                            dblFundBeforeFMCScene2 += arrEBIOutputParamsM(intYear - 2, intModalStep - 9).FundValueForFXorLCYieldScene2
                            dblFundBeforeFMCScene2 = (dblFundBeforeFMCScene2 / 8) * dblAdditionToFundScene1
                        End If
                    End If
                    ' Total fund = fixed fund + RGF pot + addition. The next month reads these
                    ' totals, so they must be stored before moving on.
                    arrEBIOutputParamsM(intYear - 1, intModalStep).AdditionToFundScene1 = dblFundValueScene1
                    arrEBIOutputParamsM(intYear - 1, intModalStep).AdditionToFundScene2 = dblFundValueScene2
                    arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueScene1 = arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueForFXorLCScene1 + arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueForRGFScene1 + arrEBIOutputParamsM(intYear - 1, intModalStep).AdditionToFundScene1
                    arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueScene2 = arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueForFXorLCScene2 + arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueForRGFScene2 + arrEBIOutputParamsM(intYear - 1, intModalStep).AdditionToFundScene2
                    arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueForYieldScene1 = arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueForFXorLCYieldScene1 + arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueForRGFYieldScene1 + dblFundBeforeFMCScene1
                    arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueForYieldScene2 = arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueForFXorLCYieldScene2 + arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueForRGFYieldScene2 + dblFundBeforeFMCScene2
                    ' In years 1 to 4, month 12 uses the next year's surrender factor because the
                    ' year is ending, and other months use the current year's. Year 2 month 12
                    ' therefore uses the year-3 factor.
                    If intModalStep Mod 12 = 0 And intYear <= 4 Then
                        arrEBIOutputParamsM(intYear - 1, intModalStep).SurrenderValueScene1 = EBIParameters.GetSurrenderValueNoDiv(arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueScene1, intYear + 1, 1 - objEbiParams.getSurrenderValueForAC(intYear + 1))
                        arrEBIOutputParamsM(intYear - 1, intModalStep).SurrenderValueScene2 = EBIParameters.GetSurrenderValueNoDiv(arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueScene2, intYear + 1, 1 - objEbiParams.getSurrenderValueForAC(intYear + 1))
                    ElseIf intYear > 4 Then
                        ' From year 5 on, the surrender value equals the fund value.
                        arrEBIOutputParamsM(intYear - 1, intModalStep).SurrenderValueScene1 = arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueScene1
                        arrEBIOutputParamsM(intYear - 1, intModalStep).SurrenderValueScene2 = arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueScene2
                    Else
                        arrEBIOutputParamsM(intYear - 1, intModalStep).SurrenderValueScene1 = EBIParameters.GetSurrenderValueNoDiv(arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueScene1, intYear, 1 - objEbiParams.getSurrenderValueForAC(intYear))
                        arrEBIOutputParamsM(intYear - 1, intModalStep).SurrenderValueScene2 = EBIParameters.GetSurrenderValueNoDiv(arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueScene2, intYear, 1 - objEbiParams.getSurrenderValueForAC(intYear))
                    End If

                    ' While year plus entry age is at most 7, the death benefit is the fund value
                    ' alone. Entry age 5 gives fund value in years 1 and 2, and GetDeathBenefit
                    ' from year 3 on.
                    If (intYear + EbiInput.Age) <= 7 Then
                        arrEBIOutputParamsM(intYear - 1, intModalStep).DeathBenefitScene1 = arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueScene1
                        arrEBIOutputParamsM(intYear - 1, intModalStep).DeathBenefitScene2 = arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueScene2
                    Else
                        ' GetDeathBenefit receives the attained age, death benefit plus carried SA
                        ' option, and the fund value.
                        arrEBIOutputParamsM(intYear - 1, intModalStep).DeathBenefitScene1 = EBIParameters.GetDeathBenefit(CInt(arrEBIOutputParams(intYear - 1).Age), EbiInput.DeathBenefit + dblPrevSAOption, arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueScene1, 0)
                        arrEBIOutputParamsM(intYear - 1, intModalStep).DeathBenefitScene2 = EBIParameters.GetDeathBenefit(CInt(arrEBIOutputParams(intYear - 1).Age), EbiInput.DeathBenefit + dblPrevSAOption, arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueScene2, 0)
                    End If

                    ' Yearly totals: flows and charges are summed over the months, while fund,
                    ' surrender and death values are overwritten each month, so the year keeps its
                    ' month-12 values. The yearly AnnualPremium includes the top-up.
                    arrEBIOutputParams(intYear - 1).AnnualPremium += arrEBIOutputParamsM(intYear - 1, intModalStep).AnnualPremium + arrEBIOutputParamsM(intYear - 1, intModalStep).TopUp

                    arrEBIOutputParams(intYear - 1).AdditionalUnitAllocation += arrEBIOutputParamsM(intYear - 1, intModalStep).AdditionalUnitAllocation
                    arrEBIOutputParams(intYear - 1).PremiumAllocationCharge += arrEBIOutputParamsM(intYear - 1, intModalStep).PremiumAllocationCharge
                    arrEBIOutputParams(intYear - 1).AmountAvailableForInvestment += arrEBIOutputParamsM(intYear - 1, intModalStep).AmountAvailableForInvestment
                    arrEBIOutputParams(intYear - 1).MortalityChargeScene1 += arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene1
                    arrEBIOutputParams(intYear - 1).MortalityChargeScene2 += arrEBIOutputParamsM(intYear - 1, intModalStep).MortalityChargeScene2
                    arrEBIOutputParams(intYear - 1).OtherChargeScene1 += arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene1
                    arrEBIOutputParams(intYear - 1).OtherChargeScene2 += arrEBIOutputParamsM(intYear - 1, intModalStep).OtherChargeScene2
                    arrEBIOutputParams(intYear - 1).PolicyAdminCharge += arrEBIOutputParamsM(intYear - 1, intModalStep).PolicyAdminCharge
                    arrEBIOutputParams(intYear - 1).AdditionToFundScene1 += arrEBIOutputParamsM(intYear - 1, intModalStep).AdditionToFundScene1
                    arrEBIOutputParams(intYear - 1).AdditionToFundScene2 += arrEBIOutputParamsM(intYear - 1, intModalStep).AdditionToFundScene2
                    arrEBIOutputParams(intYear - 1).Servicetax1 += arrEBIOutputParamsM(intYear - 1, intModalStep).Servicetax1
                    arrEBIOutputParams(intYear - 1).Servicetax2 += arrEBIOutputParamsM(intYear - 1, intModalStep).Servicetax2
                    ' The yearly management charge leaves out both service-tax parts, which are
                    ' reported within Servicetax1 and Servicetax2 instead.
                    arrEBIOutputParams(intYear - 1).FundManagementChargeScene1 += arrEBIOutputParamsM(intYear - 1, intModalStep).FundManagementChargeScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).FCMServiceTaxScene1 - arrEBIOutputParamsM(intYear - 1, intModalStep).RGFFCMServiceTaxScene1
                    arrEBIOutputParams(intYear - 1).FundManagementChargeScene2 += arrEBIOutputParamsM(intYear - 1, intModalStep).FundManagementChargeScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).FCMServiceTaxScene2 - arrEBIOutputParamsM(intYear - 1, intModalStep).RGFFCMServiceTaxScene2
                    arrEBIOutputParams(intYear - 1).RGFGuaranteeChargeScene1 += arrEBIOutputParamsM(intYear - 1, intModalStep).RGFGuaranteeChargeScene1
                    arrEBIOutputParams(intYear - 1).RGFGuaranteeChargeScene2 += arrEBIOutputParamsM(intYear - 1, intModalStep).RGFGuaranteeChargeScene2
                    arrEBIOutputParams(intYear - 1).FundValueScene1 = arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueScene1
                    arrEBIOutputParams(intYear - 1).FundValueScene2 = arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueScene2

                    arrEBIOutputParams(intYear - 1).FundValueForYieldScene1 = arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueForYieldScene1
                    arrEBIOutputParams(intYear - 1).FundValueForYieldScene2 = arrEBIOutputParamsM(intYear - 1, intModalStep).FundValueForYieldScene2
                    arrEBIOutputParams(intYear - 1).SurrenderValueScene1 = arrEBIOutputParamsM(intYear - 1, intModalStep).SurrenderValueScene1
                    arrEBIOutputParams(intYear - 1).SurrenderValueScene2 = arrEBIOutputParamsM(intYear - 1, intModalStep).SurrenderValueScene2
                    arrEBIOutputParams(intYear - 1).DeathBenefitScene1 = arrEBIOutputParamsM(intYear - 1, intModalStep).DeathBenefitScene1
                    arrEBIOutputParams(intYear - 1).DeathBenefitScene2 = arrEBIOutputParamsM(intYear - 1, intModalStep).DeathBenefitScene2
                    arrEBIOutputParams(intYear - 1).AgentCommisiondScene1 += arrEBIOutputParamsM(intYear - 1, intModalStep).AgentCommisiondScene1
                    arrEBIOutputParams(intYear - 1).AgentCommisiondScene2 += arrEBIOutputParamsM(intYear - 1, intModalStep).AgentCommisiondScene2
                    ' The monthly cash flow for the IRR is the negative of premium plus top-up,
                    ' stored at (year - 1)*12 + month - 1, so year 2 month 3 goes to slot 14.
                    arrRetVal((intYear - 1) * 12 + intModalStep - 1) = Nothing
                    arrRetVal((intYear - 1) * 12 + intModalStep - 1) = -1 * (arrEBIOutputParamsM(intYear - 1, intModalStep).AnnualPremium + arrEBIOutputParamsM(intYear - 1, intModalStep).TopUp)
                Next intModalStep

                ' Yearly rounding. AmountAvailableForInvestment is rebuilt as the yearly premium
                ' including top-up, less the rounded allocation charge, plus the additional
                ' allocation, replacing the monthly sum. Mortality and other charges are divided
                ' by dblServiceTax to report them before tax, so 1103 at 1.103 becomes 1000.
                arrEBIOutputParams(intYear - 1).PremiumAllocationCharge = Math.Round(arrEBIOutputParams(intYear - 1).PremiumAllocationCharge)
                arrEBIOutputParams(intYear - 1).AmountAvailableForInvestment = arrEBIOutputParams(intYear - 1).AnnualPremium - arrEBIOutputParams(intYear - 1).PremiumAllocationCharge + arrEBIOutputParams(intYear - 1).AdditionalUnitAllocation
                arrEBIOutputParams(intYear - 1).MortalityChargeScene1 = Math.Round(arrEBIOutputParams(intYear - 1).MortalityChargeScene1 / dblServiceTax)
                arrEBIOutputParams(intYear - 1).MortalityChargeScene2 = Math.Round(arrEBIOutputParams(intYear - 1).MortalityChargeScene2 / dblServiceTax)
                arrEBIOutputParams(intYear - 1).OtherChargeScene1 = Math.Round(arrEBIOutputParams(intYear - 1).OtherChargeScene1 / dblServiceTax)
                arrEBIOutputParams(intYear - 1).OtherChargeScene2 = Math.Round(arrEBIOutputParams(intYear - 1).OtherChargeScene2 / dblServiceTax)
                arrEBIOutputParams(intYear - 1).PolicyAdminCharge = Math.Round(arrEBIOutputParams(intYear - 1).PolicyAdminCharge)
                arrEBIOutputParams(intYear - 1).FundManagementChargeScene1 = Math.Round(arrEBIOutputParams(intYear - 1).FundManagementChargeScene1)
                arrEBIOutputParams(intYear - 1).FundManagementChargeScene2 = Math.Round(arrEBIOutputParams(intYear - 1).FundManagementChargeScene2)
                arrEBIOutputParams(intYear - 1).GuranteedChargeScene1 = Math.Round(arrEBIOutputParams(intYear - 1).RGFGuaranteeChargeScene1)
                arrEBIOutputParams(intYear - 1).GuranteedChargeScene2 = Math.Round(arrEBIOutputParams(intYear - 1).RGFGuaranteeChargeScene2)
                ' Fund before FMC is rebuilt as the month-12 fund value plus the rounded yearly
                ' management and guarantee charges.
                arrEBIOutputParams(intYear - 1).FundBeforeFMCScene1 = Math.Round(arrEBIOutputParams(intYear - 1).FundManagementChargeScene1 + arrEBIOutputParams(intYear - 1).FundValueScene1 + arrEBIOutputParams(intYear - 1).GuranteedChargeScene1)
                arrEBIOutputParams(intYear - 1).FundBeforeFMCScene2 = Math.Round(arrEBIOutputParams(intYear - 1).FundManagementChargeScene2 + arrEBIOutputParams(intYear - 1).FundValueScene2 + arrEBIOutputParams(intYear - 1).GuranteedChargeScene2)
                arrEBIOutputParams(intYear - 1).Servicetax1 = Math.Round(arrEBIOutputParams(intYear - 1).Servicetax1)
                arrEBIOutputParams(intYear - 1).Servicetax2 = Math.Round(arrEBIOutputParams(intYear - 1).Servicetax2)
            Next intYear

            ' After both loops intYear is Term + 1 and intModalStep is 13, so the index is
            ' Term*12, the extra last slot, and intYear - 2 is the last year. That slot gets the
            ' closing yield fund, and IRR returns a monthly rate annualised as (1 + r)^12 - 1 in
            ' percent. A 0.5 percent monthly rate gives about 6.17, and only the final year
            ' receives a yield.
            arrRetVal((intYear - 2) * 12 + intModalStep - 1) = arrEBIOutputParams(intYear - 2).FundValueForYieldScene1
            arrEBIOutputParams(intYear - 2).YieldScene1 = ((1 + IRR(arrRetVal, 0)) ^ 12 - 1) * 100

            ' The same array is reused for scenario 2 by overwriting only the final slot, since
            ' the outflows are identical for both scenarios.
            arrRetVal((intYear - 2) * 12 + intModalStep - 1) = arrEBIOutputParams(intYear - 2).FundValueForYieldScene2
            arrEBIOutputParams(intYear - 2).YieldScene2 = ((1 + IRR(arrRetVal, 0)) ^ 12 - 1) * 100
            ' These hold the final-year yields, which are written into every row of the matching
            ' scenario.
            dblServicetax2ForY = arrEBIOutputParams(intYear - 2).YieldScene2
            dblServicetax1ForY = arrEBIOutputParams(intYear - 2).YieldScene1
            ' Each yearly record's Round method runs before the rows are written.
            For Each oOP As EBIOutputParameters In arrEBIOutputParams : oOP.Round() : Next
        Catch ex As Exception
            Throw ex
        End Try

        ' Writes two rows per year: scenario 2 first, with the literals 6 and 2, then scenario 1,
        ' with 10 and 1. The 6 and 10 sit beside the scenarios whose growth factors are annotated
        ' as 6 and 10 percent a year.
        For intYear = 1 To EbiInput.Term
            strSQL(0) = ""
            strSQL(0) = "Insert into AC"
            strSQL(0) += " values('" & arrEBIOutputParams(intYear - 1).Year & "','" & EbiInput.Age & "','" & arrEBIOutputParams(intYear - 1).AnnualPremium & "',"
            strSQL(0) += " '" & arrEBIOutputParams(intYear - 1).TopUp & "','" & arrEBIOutputParams(intYear - 1).PremiumAllocationCharge & "', '" & arrEBIOutputParams(intYear - 1).PolicyAdminCharge & "',"
            strSQL(0) += " '" & arrEBIOutputParams(intYear - 1).AmountAvailableForInvestment & "','" & arrEBIOutputParams(intYear - 1).MortalityChargeScene2 & "', '" & arrEBIOutputParams(intYear - 1).OtherChargeScene2 & "',"
            strSQL(0) += " '" & arrEBIOutputParams(intYear - 1).RGFGuaranteeChargeScene2 & "','" & arrEBIOutputParams(intYear - 1).FundManagementChargeScene2 & "', '" & arrEBIOutputParams(intYear - 1).AmountAvailableForInvestment & "',"
            strSQL(0) += " '" & arrEBIOutputParams(intYear - 1).Servicetax2 & "'," & arrEBIOutputParams(intYear - 1).AdditionalUnitAllocation & ",'" & arrEBIOutputParams(intYear - 1).AdditionToFundScene2 & "', '" & arrEBIOutputParams(intYear - 1).FundBeforeFMCScene2 & "',"
            strSQL(0) += " '" & arrEBIOutputParams(intYear - 1).FundValueScene2 & "','" & arrEBIOutputParams(intYear - 1).SurrenderValueScene2 & "', '" & arrEBIOutputParams(intYear - 1).DeathBenefitScene2 & "',"

            ' Single quotes in these text values are doubled so that they fit inside the quoted
            ' SQL literals.
            strSQL(0) += " '" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','" & EbiInput.Term & "', '" & Replace(Fund1, "'", "''") & "',"
            strSQL(0) += " '" & Replace(Fund2, "'", "''") & "','" & Replace(Fund3, "'", "''") & "', '" & Replace(Fund4, "'", "''") & "',"
            strSQL(0) += " '" & Replace(Fund5, "'", "''") & "','" & Replace(Fund6, "'", "''") & "', '" & Replace(Fund7, "'", "''") & "',"

            ' Uses the SA option carried past the year loop, so every row shows the final year's
            ' value here, while the yearly SA option comes next.
            strSQL(0) += " '" & EbiInput.DeathBenefit + dblPrevSAOption & "','" & EbiInput.ADBRSumAssured & "', '" & EbiInput.ADBRTerm & "',"
            strSQL(0) += " '" & EbiInput.CIRSumAssured & "','" & EbiInput.CIRTerm & "', '" & arrEBIOutputParams(intYear - 1).SAOption & "',"
            strSQL(0) += " '" & 6 & "','" & dblServicetax2ForY & "', '" & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "',"
            strSQL(0) += " '" & EbiInput.ModalPremium & "','" & EbiInput.PremiumPaymentTerm & "','" & IIf(EbiInput.PortfolioStratery = 0, "Trigger", "Fixed") & "','" & IIf(EbiInput.RGF, "Yes", "No") & "'," & 2 & "," & arrEBIOutputParams(intYear - 1).AgentCommisiondScene2 & ",'" & Replace(cmbSalesChannel.Text, "'", "''") & "')"
            ' ExecuteNonSql receives the strSQL array, and only element 0 is set before each call.
            objDB.ExecuteNonSql(strSQL)
            strSQL(0) = ""
            ' The scenario 1 row has the same columns, with its own charges, fund values and
            ' yield.
            strSQL(0) = "Insert into AC"
            strSQL(0) += " values('" & arrEBIOutputParams(intYear - 1).Year & "','" & EbiInput.Age & "','" & arrEBIOutputParams(intYear - 1).AnnualPremium & "',"
            strSQL(0) += " '" & arrEBIOutputParams(intYear - 1).TopUp & "','" & arrEBIOutputParams(intYear - 1).PremiumAllocationCharge & "', '" & arrEBIOutputParams(intYear - 1).PolicyAdminCharge & "',"
            strSQL(0) += " '" & arrEBIOutputParams(intYear - 1).AmountAvailableForInvestment & "','" & arrEBIOutputParams(intYear - 1).MortalityChargeScene1 & "', '" & arrEBIOutputParams(intYear - 1).OtherChargeScene1 & "',"
            strSQL(0) += " '" & arrEBIOutputParams(intYear - 1).RGFGuaranteeChargeScene1 & "','" & arrEBIOutputParams(intYear - 1).FundManagementChargeScene1 & "', '" & arrEBIOutputParams(intYear - 1).AmountAvailableForInvestment & "',"
            strSQL(0) += " '" & arrEBIOutputParams(intYear - 1).Servicetax1 & "'," & arrEBIOutputParams(intYear - 1).AdditionalUnitAllocation & ",'" & arrEBIOutputParams(intYear - 1).AdditionToFundScene1 & "', '" & arrEBIOutputParams(intYear - 1).FundBeforeFMCScene1 & "',"
            strSQL(0) += " '" & arrEBIOutputParams(intYear - 1).FundValueScene1 & "','" & arrEBIOutputParams(intYear - 1).SurrenderValueScene1 & "', '" & arrEBIOutputParams(intYear - 1).DeathBenefitScene1 & "',"

            strSQL(0) += " '" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','" & EbiInput.Term & "', '" & Replace(Fund1, "'", "''") & "',"
            strSQL(0) += " '" & Replace(Fund2, "'", "''") & "','" & Replace(Fund3, "'", "''") & "', '" & Replace(Fund4, "'", "''") & "',"
            strSQL(0) += " '" & Replace(Fund5, "'", "''") & "','" & Replace(Fund6, "'", "''") & "', '" & Replace(Fund7, "'", "''") & "',"

            strSQL(0) += " '" & EbiInput.DeathBenefit + dblPrevSAOption & "','" & EbiInput.ADBRSumAssured & "', '" & EbiInput.ADBRTerm & "',"
            strSQL(0) += " '" & EbiInput.CIRSumAssured & "','" & EbiInput.CIRTerm & "', '" & arrEBIOutputParams(intYear - 1).SAOption & "',"
            strSQL(0) += " '" & 10 & "','" & dblServicetax1ForY & "', '" & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "',"
            strSQL(0) += " '" & EbiInput.ModalPremium & "','" & EbiInput.PremiumPaymentTerm & "','" & IIf(EbiInput.PortfolioStratery = 0, "Trigger", "Fixed") & "','" & IIf(EbiInput.RGF, "Yes", "No") & "'," & 1 & "," & arrEBIOutputParams(intYear - 1).AgentCommisiondScene1 & ",'" & Replace(cmbSalesChannel.Text, "'", "''") & "')"
            objDB.ExecuteNonSql(strSQL)
        Next
    End Sub

End Class
