Imports System.Math
Imports System.Data.OleDb
''' <summary>
''' Builds benefit illustrations for products EL2, WB2, EW2, GWP and UA8. Each growth scenario runs
''' on two tracks. The plain track deducts every charge and tax. The track whose names end in Y
''' deducts only allocation, top-up, admin and fund management charges, untaxed, and that track
''' feeds the yield. A helper that meets an unlisted product id falls off the end of its Function
''' and returns 0.
''' </summary>
Public Class ULIPCalculation
    ''' <summary>
    ''' Replaced with a new EBIParameters on each helper call that reads a lookup.
    ''' </summary>
    Dim objParameterToRead As EBIParameters
    ''' <summary>
    ''' Returns one row per policy year, so term rows in all. topUp_UI and topUpSumAssured_UI are
    ''' read at index policyYear - 1 for every year, so both need at least term entries. Growth
    ''' rates come in whole percent, so 8 means 8% a year. The two scenarios share premiums, charges
    ''' and commission, and each keeps its own unit, price and fund state.
    ''' </summary>
    Public Function generateEBIULIP(ByVal productId As String, ByVal ebiInput As TradInputParameter, _
    ByVal upperGrowthRate As Integer, ByVal lowerGrowthRate As Integer, ByVal topUp_UI() As Double, _
    ByVal topUpSumAssured_UI() As Double) As TraditionalOutputParameters()

        ' The core policy inputs are copied into locals once. annualPremium drives the
        ' allocation-free charges, admin and commission, while the money actually invested each
        ' month comes from ModalPremium.
        Dim annualPremium As Double = ebiInput.AnnualPremium
        ' term fixes the number of output rows and the length of the two cash-flow arrays. It also
        ' fixes the year in which the yield is worked out; the year loop runs from 1 to term.
        Dim term As Integer = ebiInput.Term
        ' premiumPayingTerm decides in which years premiums are paid, commission is earned and the
        ' premium-paying loyalty rate is added. From year premiumPayingTerm + 1 on, only top-ups,
        ' growth, charges and additions move the fund.
        Dim premiumPayingTerm As Integer = ebiInput.PremiumPaymentTerm
        Dim sumAssured As Double = ebiInput.SumAssured
        Dim salesChannel As String = ebiInput.salesChannel
        Dim dateOfBirth As Date = ebiInput.DateOfBirth

        ' Counters
        Dim policyYear As Integer
        Dim month As Integer
        Dim currentAge As Integer
        Dim adbrTerm As Integer
        Dim ibrTerm As Integer
        Dim fundTerm1 As Integer, fundTerm2 As Integer, fundTerm3 As Integer, fundTerm4 As Integer
        Dim fundTerm5 As Integer, fundTerm6 As Integer, fundTerm7 As Integer

        ' Yearly inputs and results
        Dim yieldScene1 As Double, yieldScene2 As Double
        ' Each IRR result is a rate per month, because the cash flows hold one entry per month. It
        ' is annualised before it is stored in the row.
        Dim monthlyIrr1 As Double, monthlyIrr2 As Double
        Dim premiumScene1 As Double, premiumScene2 As Double
        Dim topUpSaToDate As Double
        ' Sum assured plus every top-up sum assured to date. Both the monthly sum at risk and the
        ' yearly death benefit start from this amount.
        Dim sumAssuredOnDeath As Double
        ' Monthly admin amount for the current policy year. It is taken from the funds in every
        ' month and shown twelve times over in the yearly row.
        Dim adminCharge As Double
        ' The monthly mortality charge is this rate times the sum at risk over 12000, so the rate
        ' acts per 1,000 of sum at risk a year, spread over twelve months.
        Dim mortalityRate As Double
        Dim loyaltyRate As Double
        Dim ppLoyaltyRate As Double
        Dim pwbFactor As Double
        Dim wealthBoosterRate As Double
        ' Running totals of the yearly premiums, top-ups included, for each scenario. They feed
        ' the 105% floor in the yearly death benefit; the monthly sum at risk uses premiumsPaid
        ' and topUpsPaid instead.
        Dim premiumsToDate1 As Double, premiumsToDate2 As Double
        ' allocationChargeTotal2 is only ever a copy of allocationChargeTotal, because allocation
        ' and top-up charges come from premiums and not from fund growth.
        Dim allocationChargeTotal As Double, allocationChargeTotal2 As Double
        Dim amountInvested1 As Double, amountInvested2 As Double
        Dim mortalityOut1 As Double, mortalityOut2 As Double
        Dim serviceTaxOut1 As Double, serviceTaxOut2 As Double
        Dim adminOut1 As Double, adminOut2 As Double
        Dim otherOut1 As Double, otherOut2 As Double
        Dim fmcOut1 As Double, fmcOut2 As Double
        Dim gcOut1 As Double, gcOut2 As Double
        Dim loyaltyOut1 As Double, loyaltyOut2 As Double
        Dim boosterOut1 As Double, boosterOut2 As Double
        Dim fundAtEnd1 As Double, fundAtEnd2 As Double
        Dim surrender1 As Double, surrender2 As Double
        Dim deathBenefit1 As Double, deathBenefit2 As Double
        Dim commissionRate As Double
        ' commission is the rate part, topUpCommission the flat 2% on the year's top-up, and
        ' totalCommission their sum. All three are worked out once per year, after the month loop.
        Dim commission As Double
        Dim topUpCommission As Double
        Dim totalCommission As Double
        Dim commission1 As Double, commission2 As Double
        ' Fund value before the fund management charge for each scenario. It is rebuilt from the
        ' year-end fund by adding back the year's fund charges with tax and taking out additions,
        ' with a rule that differs by product.
        Dim fundBeforeFmc1 As Double, fundBeforeFmc2 As Double

        ' Monthly premium flows
        Dim premiumThisMonth As Double
        ' topUpThisMonth is the top-up counted as paid, which feeds topUpsPaid and the cash flow.
        ' additionalPremium below is the amount that is charged and invested.
        Dim topUpThisMonth As Double
        Dim allocationRate As Double
        Dim allocationCharge As Double
        Dim additionalPremium As Double
        Dim topUpChargeAmount As Double
        ' Net amounts for the two tracks: the plain one after the taxed allocation charge, the Y
        ' one after the untaxed charge. Both are recomputed every month from that month's
        ' instalment.
        Dim netPremium As Double, netPremiumY As Double
        Dim netTopUp As Double, netTopUpY As Double
        ' allocationN is the fraction for fund N built from the inputs and fundShareN the fraction
        ' applied that month. The two hold the same value in every month.
        Dim allocation1 As Double, allocation2 As Double, allocation3 As Double, allocation4 As Double, allocation5 As Double
        Dim fundShare1 As Double, fundShare2 As Double, fundShare3 As Double, fundShare4 As Double, fundShare5 As Double
        ' investN and investNY are the cash put into fund N this month on the plain and Y tracks.
        ' They are recomputed for scenario 2 from the same inputs and so come out equal.
        Dim invest1 As Double, invest1Y As Double, invest2 As Double, invest2Y As Double, invest3 As Double
        Dim invest3Y As Double, invest4 As Double, invest4Y As Double, invest5 As Double, invest5Y As Double

        ' Unit prices at the start of the month
        Dim open1S1 As Double, open1S1Y As Double, open1S2 As Double, open1S2Y As Double
        Dim open2S1 As Double, open2S1Y As Double, open2S2 As Double, open2S2Y As Double
        Dim open3S1 As Double, open3S1Y As Double, open3S2 As Double, open3S2Y As Double
        Dim open4S1 As Double, open4S1Y As Double, open4S2 As Double, open4S2Y As Double
        Dim open5S1 As Double, open5S1Y As Double, open5S2 As Double, open5S2Y As Double
        ' Unit prices after growth
        Dim grown1S1 As Double, grown1S1Y As Double, grown1S2 As Double, grown1S2Y As Double
        Dim grown2S1 As Double, grown2S1Y As Double, grown2S2 As Double, grown2S2Y As Double
        Dim grown3S1 As Double, grown3S1Y As Double, grown3S2 As Double, grown3S2Y As Double
        Dim grown4S1 As Double, grown4S1Y As Double, grown4S2 As Double, grown4S2Y As Double
        Dim grown5S1 As Double, grown5S1Y As Double, grown5S2 As Double, grown5S2Y As Double
        ' Fund management charges per unit
        Dim fmc1S1 As Double, fmc1S1Y As Double, fmc1S2 As Double, fmc1S2Y As Double
        Dim fmc2S1 As Double, fmc2S1Y As Double, fmc2S2 As Double, fmc2S2Y As Double
        Dim fmc3S1 As Double, fmc3S1Y As Double, fmc3S2 As Double, fmc3S2Y As Double
        Dim fmc4S1 As Double, fmc4S1Y As Double, fmc4S2 As Double, fmc4S2Y As Double
        Dim fmc5S1 As Double, fmc5S1Y As Double, fmc5S2 As Double, fmc5S2Y As Double
        ' Guarantee charges per unit
        Dim gc1S1 As Double, gc1S1Y As Double, gc1S2 As Double, gc1S2Y As Double
        Dim gc2S1 As Double, gc2S1Y As Double, gc2S2 As Double, gc2S2Y As Double
        Dim gc3S1 As Double, gc3S1Y As Double, gc3S2 As Double, gc3S2Y As Double
        Dim gc4S1 As Double, gc4S1Y As Double, gc4S2 As Double, gc4S2Y As Double
        Dim gc5S1 As Double, gc5S1Y As Double, gc5S2 As Double, gc5S2Y As Double
        ' Total fund charges per unit
        Dim fundCharge1S1 As Double, fundCharge1S1Y As Double, fundCharge1S2 As Double, fundCharge1S2Y As Double
        Dim fundCharge2S1 As Double, fundCharge2S1Y As Double, fundCharge2S2 As Double, fundCharge2S2Y As Double
        Dim fundCharge3S1 As Double, fundCharge3S1Y As Double, fundCharge3S2 As Double, fundCharge3S2Y As Double
        Dim fundCharge4S1 As Double, fundCharge4S1Y As Double, fundCharge4S2 As Double, fundCharge4S2Y As Double
        Dim fundCharge5S1 As Double, fundCharge5S1Y As Double, fundCharge5S2 As Double, fundCharge5S2Y As Double
        ' Unit prices at the end of the month
        Dim closePrice1S1 As Double, closePrice1S1Y As Double, closePrice1S2 As Double, closePrice1S2Y As Double
        Dim closePrice2S1 As Double, closePrice2S1Y As Double, closePrice2S2 As Double, closePrice2S2Y As Double
        Dim closePrice3S1 As Double, closePrice3S1Y As Double, closePrice3S2 As Double, closePrice3S2Y As Double
        Dim closePrice4S1 As Double, closePrice4S1Y As Double, closePrice4S2 As Double, closePrice4S2Y As Double
        Dim closePrice5S1 As Double, closePrice5S1Y As Double, closePrice5S2 As Double, closePrice5S2Y As Double
        ' Units after allocation
        Dim alloc1S1 As Double, alloc1S1Y As Double, alloc1S2 As Double, alloc1S2Y As Double
        Dim alloc2S1 As Double, alloc2S1Y As Double, alloc2S2 As Double, alloc2S2Y As Double
        Dim alloc3S1 As Double, alloc3S1Y As Double, alloc3S2 As Double, alloc3S2Y As Double
        Dim alloc4S1 As Double, alloc4S1Y As Double, alloc4S2 As Double, alloc4S2Y As Double
        Dim alloc5S1 As Double, alloc5S1Y As Double, alloc5S2 As Double, alloc5S2Y As Double
        ' Value of units after allocation
        Dim value1S1 As Double, value1S1Y As Double, value1S2 As Double, value1S2Y As Double
        Dim value2S1 As Double, value2S1Y As Double, value2S2 As Double, value2S2Y As Double
        Dim value3S1 As Double, value3S1Y As Double, value3S2 As Double, value3S2Y As Double
        Dim value4S1 As Double, value4S1Y As Double, value4S2 As Double, value4S2Y As Double
        Dim value5S1 As Double, value5S1Y As Double, value5S2 As Double, value5S2Y As Double
        ' Charges deducted from each fund
        Dim deduct1S1 As Double, deduct1S1Y As Double, deduct1S2 As Double, deduct1S2Y As Double
        Dim deduct2S1 As Double, deduct2S1Y As Double, deduct2S2 As Double, deduct2S2Y As Double
        Dim deduct3S1 As Double, deduct3S1Y As Double, deduct3S2 As Double, deduct3S2Y As Double
        Dim deduct4S1 As Double, deduct4S1Y As Double, deduct4S2 As Double, deduct4S2Y As Double
        Dim deduct5S1 As Double, deduct5S1Y As Double, deduct5S2 As Double, deduct5S2Y As Double
        ' Units cancelled for the charges
        Dim cancel1S1 As Double, cancel1S1Y As Double, cancel1S2 As Double, cancel1S2Y As Double
        Dim cancel2S1 As Double, cancel2S1Y As Double, cancel2S2 As Double, cancel2S2Y As Double
        Dim cancel3S1 As Double, cancel3S1Y As Double, cancel3S2 As Double, cancel3S2Y As Double
        Dim cancel4S1 As Double, cancel4S1Y As Double, cancel4S2 As Double, cancel4S2Y As Double
        Dim cancel5S1 As Double, cancel5S1Y As Double, cancel5S2 As Double, cancel5S2Y As Double
        ' Fund values
        Dim fund1ValueS1 As Double, fund1ValueS1Y As Double, fund1ValueS2 As Double, fund1ValueS2Y As Double
        Dim fund2ValueS1 As Double, fund2ValueS1Y As Double, fund2ValueS2 As Double, fund2ValueS2Y As Double
        Dim fund3ValueS1 As Double, fund3ValueS1Y As Double, fund3ValueS2 As Double, fund3ValueS2Y As Double
        Dim fund4ValueS1 As Double, fund4ValueS1Y As Double, fund4ValueS2 As Double, fund4ValueS2Y As Double
        Dim fundS1 As Double, fundS1Y As Double, fundS2 As Double, fundS2Y As Double
        ' End-of-month fund with that month's loyalty and booster. It becomes the next month's
        ' opening base for the sum at risk and the charge split, and it is 0 before the first
        ' month.
        Dim fundEndS1 As Double, fundEndS1Y As Double, fundEndS2 As Double, fundEndS2Y As Double
        Dim finalFundS1Y As Double, finalFundS2Y As Double
        ' Opening base of the month for each scenario and track. It divides every fund deduction,
        ' so each fund's share of the charges is its value over this base.
        Dim totalFundS1 As Double, totalFundS1Y As Double, totalFundS2 As Double, totalFundS2Y As Double
        Dim quarterFundS1 As Double, quarterFundS1Y As Double, quarterFundS2 As Double, quarterFundS2Y As Double
        ' Booster and loyalty hold amounts only in month 12 and are 0 in every other month. That
        ' keeps the yearly totals equal to the month 12 amounts.
        Dim boosterS1 As Double, boosterS1Y As Double, boosterS2 As Double, boosterS2Y As Double
        Dim loyaltyS1 As Double, loyaltyS1Y As Double, loyaltyS2 As Double, loyaltyS2Y As Double
        ' Mortality, tax and fund charges
        Dim sumAtRiskS1 As Double, sumAtRiskS2 As Double
        Dim mortalityS1 As Double, mortalityS2 As Double
        Dim chargesTaxS1 As Double, chargesTaxS2 As Double
        Dim fundTaxS1 As Double, fundTaxS2 As Double
        Dim serviceTaxS1 As Double, serviceTaxS2 As Double
        Dim fmcTotalS1 As Double, fmcTotalS2 As Double
        Dim gcTotalS1 As Double, gcTotalS2 As Double
        ' Twelve-month sums of month-end values for each scenario and track, cleared after every
        ' year. Only the EL2 and EW2 loyalty divides them by 12.
        Dim fundSumYearlyS1 As Double, fundSumYearlyS1Y As Double, fundSumYearlyS2 As Double, fundSumYearlyS2Y As Double

        ' Free-text channel names are reduced to one of the four spellings that getCommisionRate
        ' compares against. Text that passes none of the tests stays as given; it later takes the
        ' non-proprietary commission branch, or 0 for GWP.
        If salesChannel.ToUpper().IndexOf("CA") > 0 Then
            salesChannel = "CA"
        ElseIf salesChannel.ToUpper().IndexOf("AGENCY") > 0 Then
            salesChannel = "AGENCY"
        ElseIf salesChannel.ToUpper().IndexOf("OBTERO") > 0 Or salesChannel.ToUpper().IndexOf("BLUECHIP") > 0 Or salesChannel.ToUpper().IndexOf("BROKERS") > 0 Or salesChannel.ToUpper().IndexOf("BAJAJ") > 0 Then
            salesChannel = "OBTERO"
        ElseIf salesChannel.ToUpper().IndexOf("PROPRIETARY") > 0 Then
            salesChannel = "PROPRIETARY"
        End If
        ' The instalment paid in each due month. Charges, admin and commission work from
        ' annualPremium or the yearly premium instead.
        Dim modalPremium As Double = ebiInput.ModalPremium

        ' Rider sums assured. With 0, the matching rider charge is 0 whatever the rider rate.
        Dim adbrSumAssured As Double = ebiInput.ADBRSumAssured
        Dim ibrSumAssured As Double = ebiInput.IBRSumAssured
        ' Normalises frequency text to YEARLY, HALF-YEARLY or MONTHLY; the month loop,
        ' getPWBFactor and the charge tables compare against these spellings.
        Dim PPF As String = ebiInput.PremiumPaymentFrequencyDesc.ToUpper()
        ' Text that matches none of the three tests is kept upper-cased as given. getPWBFactor and
        ' the charge tables then treat it as a non-yearly mode.
        If PPF.ToUpper() = "YEARLY" Or PPF.ToUpper() = "ANNUAL" Or PPF.StartsWith("YEARLY") Then
            PPF = "YEARLY"
        ElseIf PPF.ToUpper() = "HALF YEARLY" Or PPF.ToUpper() = "HALF-YEARLY" Or PPF.StartsWith("HALF") Then
            PPF = "HALF-YEARLY"
        ElseIf PPF.ToUpper() = "MONTHLY" Or PPF.StartsWith("MONTHLY") Then
            PPF = "MONTHLY"
        End If

        ' Entry age as supplied. It fixes the rider terms and rates, the first currentAge and the
        ' WB2 age-50 switches in the sum at risk and death benefit.
        Dim age As Integer = ebiInput.Age
        ' With this flag off, getCharges returns 0 for every tax name. The plain track then
        ' differs from the Y track only by mortality, rider and guarantee charges.
        Dim serviceTaxApplicableFlag As Boolean = Not ebiInput.ServiceTaxNotApplicable
        ' A term of 0 gives an empty array, and the year loop does not run.
        Dim result(term - 1) As TraditionalOutputParameters

        'Top up and Top Up SA
        Dim additionInPpt(term - 1) As Double
        Dim additionInSa(term - 1) As Double
        ReDim additionInPpt(term - 1)
        ReDim additionInSa(term - 1)
        ' From here additionInPpt and additionInSa refer to the arrays of the caller; entry i
        ' holds the top-up and top-up sum assured of policy year i + 1.
        additionInPpt = topUp_UI
        additionInSa = topUpSumAssured_UI

        ' Fund allocation
        Dim fund1Pct As Double = 0
        Dim fund2Pct As Double = 0
        ' Seven input percentages are pooled into fund 3, and the money-market percentage alone
        ' goes to fund 4. The pooling happens each month at allocation3 below.
        Dim multiCapGrowthPct As Double = ebiInput.MultiCapGrowthPCT
        Dim bluechipPct As Double = ebiInput.BluechipPCT
        Dim opportunityPct As Double = ebiInput.OpportunityPCT
        Dim maximizerPct As Double = ebiInput.MaximizerPCT
        Dim multiCapBalancedPct As Double = ebiInput.MultiCapBalPCT
        Dim incomePct As Double = ebiInput.IncomePCT
        Dim moneyMarketPct As Double = ebiInput.MoneyMarketPCT
        Dim maximiserIndiaPct As Double = ebiInput.MaximiserIndiaFund
        Dim fund5PctA As Double = 0
        Dim fund5PctB As Double = 0
        Dim fund5PctC As Double = 0

        ' Charge rates are fetched once before the loops and stay fixed for the whole projection.
        ' serviceTax taxes the allocation, top-up, admin, mortality and rider charges; the five
        ' fund tax rates are taken out through each fund's close price.
        Dim serviceTax As Double = getCharges(productId, "SERVICETAX", serviceTaxApplicableFlag)
        ' topupCharge is 0.02 for every listed product except GWP, which returns 0, so GWP top-ups
        ' are invested in full.
        Dim topupCharge As Double = getCharges(productId, "TOPUPCHARGE", serviceTaxApplicableFlag)
        Dim serviceTaxFund1 As Double = getCharges(productId, "SERVICETAXFUND1", serviceTaxApplicableFlag)
        Dim serviceTaxFund2 As Double = getCharges(productId, "SERVICETAXFUND2", serviceTaxApplicableFlag)
        Dim serviceTaxFund3 As Double = getCharges(productId, "SERVICETAXFUND3", serviceTaxApplicableFlag)
        Dim serviceTaxFund4 As Double = getCharges(productId, "SERVICETAXFUND4", serviceTaxApplicableFlag)
        Dim serviceTaxFund5 As Double = getCharges(productId, "SERVICETAXFUND5", serviceTaxApplicableFlag)

        ' 8 becomes 0.08. Each month the price grows by (1 + 0.08) ^ (1/12), about 1.006434, so
        ' twelve months compound back to exactly 8%.
        Dim upperRate As Double = upperGrowthRate / 100
        ' The second scenario uses the same conversion. With 4 the price grows by 1.04 ^ (1/12),
        ' about 1.003274 a month.
        Dim lowerRate As Double = lowerGrowthRate / 100

        ' Initial unit prices
        Dim price1S1 As Double = 10
        Dim price2S1 As Double = 10
        Dim price3S1 As Double = 10
        Dim price4S1 As Double = 10
        Dim price5S1 As Double = 10
        Dim price1S2 As Double = 10
        Dim price2S2 As Double = 10
        Dim price3S2 As Double = 10
        Dim price4S2 As Double = 10
        Dim price5S2 As Double = 10
        Dim price1S1Y As Double = 10
        Dim price2S1Y As Double = 10
        Dim price3S1Y As Double = 10
        Dim price4S1Y As Double = 10
        Dim price5S1Y As Double = 10
        Dim price1S2Y As Double = 10
        Dim price2S2Y As Double = 10
        Dim price3S2Y As Double = 10
        Dim price4S2Y As Double = 10
        Dim price5S2Y As Double = 10
        ' monthCounter runs 1 to 24 and wraps at 25. For EL2, WB2 and EW2, counts 1 to 12 (odd
        ' policy years) write month-end values to the Prev arrays and counts 13 to 24 (even years)
        ' write to the Cur arrays. Together the two arrays always hold the two latest policy
        ' years.
        Dim monthCounter1 As Integer = 1
        ' Scenario 2 keeps its own counter, advanced at the same point in each month, so the two
        ' counters always hold the same value.
        Dim monthCounter2 As Integer = 1
        ' Holds the top-up sum assured added up to the previous year, so that topUpSaToDate can
        ' add this year's entry to it.
        Dim topUpSaCarried As Double = 0

        ' Units held
        Dim units1S1 As Double = 0
        Dim units2S1 As Double = 0
        Dim units3S1 As Double = 0
        Dim units4S1 As Double = 0
        Dim units5S1 As Double = 0
        Dim units1S2 As Double = 0
        Dim units2S2 As Double = 0
        Dim units3S2 As Double = 0
        Dim units4S2 As Double = 0
        Dim units5S2 As Double = 0
        Dim units1S1Y As Double = 0
        Dim units2S1Y As Double = 0
        Dim units3S1Y As Double = 0
        Dim units4S1Y As Double = 0
        Dim units5S1Y As Double = 0
        Dim units1S2Y As Double = 0
        Dim units2S2Y As Double = 0
        Dim units3S2Y As Double = 0
        Dim units4S2Y As Double = 0
        Dim units5S2Y As Double = 0

        ' Split of loyalty and booster additions between funds
        Dim share3S1 As Double = 0
        Dim share4S1 As Double = 0
        Dim additionS1 As Double = 0
        Dim share3S1Y As Double = 0
        Dim share4S1Y As Double = 0
        Dim additionS1Y As Double = 0
        Dim share3S2 As Double = 0
        Dim share4S2 As Double = 0
        Dim additionS2 As Double = 0
        Dim share3S2Y As Double = 0
        Dim share4S2Y As Double = 0
        Dim additionS2Y As Double = 0

        ' Cash flows for the yield
        Dim cashFlowsS1(term * 12) As Double
        Dim cashFlowsS2(term * 12) As Double

        ' Yearly totals
        Dim riderChargesYearly1 As Double = 0
        Dim riderChargesYearly2 As Double = 0
        Dim allocationChargesYearly As Double = 0
        Dim netPremiumYearly As Double = 0
        Dim topUpChargesYearly As Double = 0
        Dim netTopUpYearly As Double = 0
        Dim mortalityYearly1 As Double = 0
        Dim mortalityYearly2 As Double = 0
        Dim serviceTaxYearly1 As Double = 0
        Dim serviceTaxYearly2 As Double = 0
        Dim fmcYearly1 As Double = 0
        Dim fmcYearly2 As Double = 0
        Dim gcYearly1 As Double = 0
        Dim gcYearly2 As Double = 0
        fundSumYearlyS1 = 0
        fundSumYearlyS2 = 0
        Dim loyaltyYearly1 As Double = 0
        Dim loyaltyYearly2 As Double = 0
        Dim premiumsPaid As Double = 0
        Dim topUpsPaid As Double = 0
        ' Declared without a value, so each starts at 0 like any Double local, and it is cleared
        ' again after every year.
        Dim boosterYearly1 As Double
        Dim boosterYearly2 As Double

        ' Monthly fund values of the previous and the current year
        Dim fundPrevS1(11) As Double
        Dim fundCurS1(11) As Double
        Dim fundPrevS2(11) As Double
        Dim fundCurS2(11) As Double
        Dim fundPrevS1Y(11) As Double
        Dim fundCurS1Y(11) As Double
        Dim fundPrevS2Y(11) As Double
        Dim fundCurS2Y(11) As Double

        ' Calculation of Fund Management charge
        Dim fmc1Multiplier As Double = getFmcMultiplier(productId, 1)
        Dim fmc2Multiplier As Double = getFmcMultiplier(productId, 2)
        Dim fmc3Multiplier As Double = getFmcMultiplier(productId, 3)
        Dim fmc4Multiplier As Double = getFmcMultiplier(productId, 4)
        Dim fmc5Multiplier As Double = getFmcMultiplier(productId, 5)
        Dim fmc6Multiplier As Double = getFmcMultiplier(productId, 6)
        Dim fmc7Multiplier As Double = getFmcMultiplier(productId, 7)

        'Calculation of GC
        Dim gc1Multiplier As Double = getGcMultiplier(productId, 1)
        Dim gc2Multiplier As Double = getGcMultiplier(productId, 2)
        Dim gc3Multiplier As Double = getGcMultiplier(productId, 3)
        Dim gc4Multiplier As Double = getGcMultiplier(productId, 4)
        Dim gc5Multiplier As Double = getGcMultiplier(productId, 5)
        Dim gc6Multiplier As Double = getGcMultiplier(productId, 6)
        Dim gc7Multiplier As Double = getGcMultiplier(productId, 7)

        ' Set one below the entry age because the year loop adds 1 first, so year 1 uses the entry
        ' age.
        currentAge = age - 1
        ' For GWP the term is 0. Above age 65 the term comes out negative, and
        ' getRiderChargeMonthly does not use the term for ADBR.
        adbrTerm = getRiderTerm(productId, "ADBR", term, age)
        ' IBRTerm from the input only switches the rider on. The term actually used is recomputed
        ' from policy term and age by getRiderTerm.
        If ebiInput.IBRTerm > 0 Then
            ibrTerm = getRiderTerm(productId, "IBR", term, age)
        Else
            ibrTerm = 0
        End If

        ' With no IBR rider (term 0) the table lookup would read column -9, outside the table.
        Dim IBRiderRateMonthly As Double = If(ibrTerm > 0, getRiderChargeMonthly(productId, "IBR", ibrTerm, age), 0)
        ' The ADBR rate does not depend on adbrTerm: it is 0.9 for every listed product except
        ' GWP, which gives 0.
        Dim ADBRiderRateMonthly As Double = getRiderChargeMonthly(productId, "ADBR", adbrTerm, age)

        currentAge = age - 1
        ' Rider charges are fixed once and deducted in every month of every policy year. The rate
        ' is divided by 12000, so 0.9 on a rider sum assured of 1,000,000 gives 75 a month.
        Dim riderCharge_ADBR As Double = ADBRiderRateMonthly * adbrSumAssured / 12000
        ' With no IBR term, IBRiderRateMonthly is 0, so this charge is 0 even when an IBR sum
        ' assured was entered.
        Dim riderCharge_IBR As Double = IBRiderRateMonthly * ibrSumAssured / 12000

        ' Each pass produces one output row. State that must carry between years is declared
        ' outside this loop: units, prices, end funds, quarter arrays, payments to date and
        ' additions. The yearly totals are cleared at the end of each pass.
        For policyYear = 1 To term
            ' Year 1 therefore uses the entry age and each later year is one older, so year 10 for
            ' an entry age of 35 reads the mortality row for age 44.
            currentAge = currentAge + 1

            ' While premiums are due, the premium of the year is the annual premium plus that
            ' year's top-up; afterwards it is the top-up alone.
            If policyYear <= premiumPayingTerm Then
                ' premiumScene1 and premiumScene2 are the amounts shown in the row and used for
                ' commission and premiumsToDate. The money actually invested comes month by month
                ' from modalPremium.
                premiumScene1 = annualPremium + additionInPpt(policyYear - 1)
                premiumScene2 = annualPremium + additionInPpt(policyYear - 1)
            Else
                ' After the premium paying term, the year's premium is only that year's top-up,
                ' and the commission rate is not applied to it.
                premiumScene1 = additionInPpt(policyYear - 1)
                premiumScene2 = additionInPpt(policyYear - 1)
            End If

            ' Top-up sums assured accumulate: 50,000 added in year 2 and 30,000 in year 4 give
            ' 80,000 from year 4 on, and sumAssuredOnDeath includes that amount.
            topUpSaToDate = additionInSa(policyYear - 1) + topUpSaCarried
            topUpSaCarried = topUpSaToDate

            'Calculate policy admin yearly
            adminCharge = getPolicyAdminCharge(productId, policyYear, annualPremium, premiumPayingTerm, term)
            ' Fund terms depend only on term: fund 1 stays open 5 years, fund 2 for 10 years or
            ' the term if shorter, and the rest for the whole term. Once policyYear passes the
            ' term of a fund, its opening price and units are set to 0 and it takes no money or
            ' charges.
            fundTerm1 = getFundTerm(productId, term, 1)
            ' Fund terms are fetched again each year although they depend only on term, so every
            ' year gets the same values.
            fundTerm2 = getFundTerm(productId, term, 2)
            fundTerm3 = getFundTerm(productId, term, 3)
            fundTerm4 = getFundTerm(productId, term, 4)
            fundTerm5 = getFundTerm(productId, term, 5)
            fundTerm6 = getFundTerm(productId, term, 6)
            fundTerm7 = getFundTerm(productId, term, 7)

            'getMortalityCharges
            mortalityRate = getMortalityRate(productId, currentAge, ebiInput.Gender, ebiInput.DeathBenefit)

            ' These rates depend on the year and are fetched once per year; loyalty and booster
            ' rates are 0 in most years and only matter in month 12.
            loyaltyRate = getLoyaltyAddition(productId, policyYear)
            ' pwbFactor is nonzero only for UA8, where it is added to the sum at risk. The mode
            ' passed is the normalised PPF.
            pwbFactor = getPWBFactor(productId, premiumPayingTerm, PPF, policyYear)
            ppLoyaltyRate = getppWiseLoyaltyAddition(productId, policyYear)
            wealthBoosterRate = getwealthBoosterCharges(productId, policyYear, premiumPayingTerm)

            ' month is reset each year. The test at the bottom of the Do ... Loop While runs the
            ' body exactly 12 times, for months 1 to 12.
            month = 1
            Do
                ' Premium due in this month
                If policyYear <= premiumPayingTerm Then
                    ' And binds tighter than Or, so this reads as (month 1 and YEARLY) or (month 1
                    ' and ANNUAL). Yearly pays in month 1, half-yearly in months 1 and 7, and
                    ' monthly in every month; any other frequency text pays nothing in any month.
                    If month = 1 And PPF.ToUpper() = "YEARLY" Or month = 1 And PPF.ToUpper() = "ANNUAL" Then
                        ' Every due month invests the same modalPremium, so a half-yearly plan
                        ' pays it twice a year and a monthly plan twelve times.
                        premiumThisMonth = modalPremium
                    ElseIf (month = 7 Or month = 1) And (PPF.ToUpper() = "HALF-YEARLY" Or PPF.ToUpper() = "HALF YEARLY") Then
                        ' Months 1 and 7 both pay, so half-yearly instalments land at cash-flow
                        ' offsets 0 and 6 within each policy year.
                        premiumThisMonth = modalPremium
                    ElseIf PPF.ToUpper() = "MONTHLY" Then
                        ' Monthly plans pay in every month of every year within the premium paying
                        ' term.
                        premiumThisMonth = modalPremium
                    Else
                        premiumThisMonth = 0
                    End If
                Else
                    premiumThisMonth = 0
                End If
                ' premiumsPaid and topUpsPaid run across the whole term and feed the 105% floors
                ' in the sum at risk.
                premiumsPaid = premiumsPaid + premiumThisMonth

                ' Top-ups count as paid, and enter the cash flow, only in month 1 of a year within
                ' the premium paying term.
                If policyYear <= premiumPayingTerm Then
                    If month = 1 Then
                        topUpThisMonth = additionInPpt(policyYear - 1)
                    Else
                        topUpThisMonth = 0
                    End If
                Else
                    topUpThisMonth = 0
                End If
                ' topUpsPaid joins premiumsPaid in the 105% floors of the UA8, EL2 and EW2 sums at
                ' risk; WB2 uses premiumsPaid alone.
                topUpsPaid = topUpsPaid + topUpThisMonth

                ' Year 3, month 4 lands at index 27. Payments go in as negatives so that IRR sees
                ' money paid in against the positive maturity value.
                cashFlowsS1(12 * (policyYear - 1) + (month - 1)) = -premiumThisMonth - topUpThisMonth
                ' Payments do not depend on growth, so both scenarios get the same entries.
                cashFlowsS2(12 * (policyYear - 1) + (month - 1)) = -premiumThisMonth - topUpThisMonth

                ' The rate depends only on year, mode and term, yet it is read each month. It
                ' applies to the instalment paid that month, so months without a premium carry no
                ' charge.
                allocationRate = getBasePremiumCharges(productId, policyYear, PPF, premiumPayingTerm)
                ' The charge is taken on the instalment, not on the annual premium: a monthly
                ' instalment of 5,000 at a rate of 0.04 costs 200 in each month.
                allocationCharge = premiumThisMonth * allocationRate
                ' Summed over the year for the row before tax. The tax on it is counted in the
                ' service tax totals.
                allocationChargesYearly = allocationChargesYearly + allocationCharge

                ' Top-ups are invested once a year, in month 1, less topupCharge; at 0.02 a top-up
                ' of 5,000 costs 100.
                If month = 1 Then
                    additionalPremium = additionInPpt(policyYear - 1)
                Else
                    additionalPremium = 0
                End If
                ' With a top-up charge of 0 for GWP, this is 0 for GWP whatever the top-up.
                topUpChargeAmount = topupCharge * additionalPremium
                topUpChargesYearly = topUpChargesYearly + topUpChargeAmount

                ' The plain track also pays tax on the allocation charge, and the Y track does
                ' not. Premium 10,000, rate 0.06 and tax 0.18 give a charge of 600, a net premium
                ' of 9,292, and 9,400 on the Y track.
                netPremium = premiumThisMonth - allocationCharge * (1 + serviceTax)
                netPremiumY = premiumThisMonth - allocationCharge
                ' Only plain-track net amounts are summed for the row, so the amount shown as
                ' available for investment is after tax.
                netPremiumYearly = netPremiumYearly + netPremium
                ' The same rule applies to top-ups: 5,000 with charge 0.02 and tax 0.18 gives
                ' 4,882, or 4,900 on the Y track.
                netTopUp = additionalPremium - topUpChargeAmount * (1 + serviceTax)
                netTopUpY = additionalPremium - topUpChargeAmount
                ' Yearly net top-up on the plain track, added to netPremiumYearly for the row.
                netTopUpYearly = netTopUpYearly + netTopUp

                ' Recomputed each month from the yearly topUpSaToDate, so it stays the same within
                ' a year.
                sumAssuredOnDeath = sumAssured + topUpSaToDate

                allocation1 = fund1Pct
                allocation2 = fund2Pct
                ' The shares multiply the net amount directly: with 0.6 and 0.4, a net premium of
                ' 9,292 puts 5,575.2 into fund 3 and 3,716.8 into fund 4.
                allocation3 = multiCapGrowthPct + bluechipPct + opportunityPct + maximizerPct + multiCapBalancedPct + incomePct + maximiserIndiaPct
                ' Fund 4 gets the money-market percentage alone.
                allocation4 = moneyMarketPct
                allocation5 = fund5PctA + fund5PctB + fund5PctC

                If policyYear = 1 And month = 1 Then
                    fundShare1 = allocation1
                    fundShare2 = allocation2
                    fundShare3 = allocation3
                    fundShare4 = allocation4
                    fundShare5 = allocation5
                Else
                    fundShare1 = allocation1
                    fundShare2 = allocation2
                    fundShare3 = allocation3
                    fundShare4 = allocation4
                    fundShare5 = allocation5
                End If

                ' Scenario 1: upper growth rate
                invest1 = fundShare1 * (netPremium + netTopUp)
                ' The Y track applies the same share to its untaxed net amounts.
                invest1Y = fundShare1 * (netPremiumY + netTopUpY)
                ' Only open funds grow and charge. A closed fund leaves its price untouched and
                ' reports an opening price of 0.
                If policyYear <= fundTerm1 Then
                    open1S1 = price1S1
                    ' The price first grows for the month; then the fund management and guarantee
                    ' charges are taken as fractions of the grown price, and the tax on them goes
                    ' too. With a multiplier of 0.001, no guarantee charge and tax 0.18, 10 grows
                    ' to 10.06434, the charge is 0.010064, and the close price is about 10.05246.
                    grown1S1 = open1S1 * Pow(1 + upperRate, 0.08333333333333333)
                    fmc1S1 = grown1S1 * fmc1Multiplier
                    ' Guarantee charge per unit at the grown price. The Y price below leaves it
                    ' out.
                    gc1S1 = grown1S1 * gc1Multiplier
                    fundCharge1S1 = fmc1S1 + gc1S1
                    closePrice1S1 = grown1S1 - fundCharge1S1 * serviceTaxFund1 - fundCharge1S1
                    ' The close price becomes next month's opening price, so growth and charges
                    ' compound month by month.
                    price1S1 = closePrice1S1
                    ' The Y price grows at the same rate but loses only the fund management
                    ' charge, with no guarantee charge and no tax on it.
                    open1S1Y = price1S1Y
                    ' With the same multiplier of 0.001, the Y price closes at about 10.05428, a
                    ' little above the plain price, because nothing else is taken.
                    grown1S1Y = open1S1Y * Pow(1 + upperRate, 0.08333333333333333)
                    fmc1S1Y = grown1S1Y * fmc1Multiplier
                    gc1S1Y = 0
                    fundCharge1S1Y = fmc1S1Y + gc1S1Y
                    closePrice1S1Y = grown1S1Y - fundCharge1S1Y
                    price1S1Y = closePrice1S1Y
                Else
                    ' The zero opening price makes value1S1 below come out 0, so a closed fund
                    ' takes no share of the charges.
                    open1S1 = 0
                    open1S1Y = 0
                End If
                ' The same fund-term test gates the unit purchase, so a closed fund never divides
                ' by its zero opening price here.
                If policyYear <= fundTerm1 Then
                    ' New units are the net amount over the opening price, added to the units
                    ' carried from last month.
                    alloc1S1 = invest1 / open1S1 + units1S1
                    alloc1S1Y = invest1Y / open1S1Y + units1S1Y
                Else
                    alloc1S1 = 0
                    alloc1S1Y = 0
                End If
                ' Units are bought and valued at the opening price, before this month's growth.
                ' 1,000 units at an opening price of 12 give a value of 12,000, which is this
                ' fund's weight when the month's charges are split.
                value1S1 = alloc1S1 * open1S1
                value1S1Y = alloc1S1Y * open1S1Y

                ' Fund 2 repeats the fund 1 steps with its own term, multipliers and tax rate.
                invest2 = fundShare2 * (netPremium + netTopUp)
                invest2Y = fundShare2 * (netPremiumY + netTopUpY)
                If policyYear <= fundTerm2 Then
                    open2S1 = price2S1
                    grown2S1 = open2S1 * Pow(1 + upperRate, 0.08333333333333333)
                    fmc2S1 = grown2S1 * fmc2Multiplier
                    gc2S1 = grown2S1 * gc2Multiplier
                    fundCharge2S1 = fmc2S1 + gc2S1
                    closePrice2S1 = grown2S1 - fundCharge2S1 * serviceTaxFund2 - fundCharge2S1
                    price2S1 = closePrice2S1
                    open2S1Y = price2S1Y
                    grown2S1Y = open2S1Y * Pow(1 + upperRate, 0.08333333333333333)
                    fmc2S1Y = grown2S1Y * fmc2Multiplier
                    gc2S1Y = 0
                    fundCharge2S1Y = fmc2S1Y + gc2S1Y
                    closePrice2S1Y = grown2S1Y - fundCharge2S1Y
                    price2S1Y = closePrice2S1Y
                Else
                    open2S1 = 0
                    open2S1Y = 0
                End If
                If policyYear <= fundTerm2 Then
                    alloc2S1 = invest2 / open2S1 + units2S1
                    alloc2S1Y = invest2Y / open2S1Y + units2S1Y
                Else
                    alloc2S1 = 0
                    alloc2S1Y = 0
                End If
                value2S1 = alloc2S1 * open2S1
                value2S1Y = alloc2S1Y * open2S1Y

                ' Fund 3 follows the same steps and, unlike funds 1, 2 and 5, also buys its share
                ' of the additions.
                invest3 = fundShare3 * (netPremium + netTopUp)
                invest3Y = fundShare3 * (netPremiumY + netTopUpY)
                If policyYear <= fundTerm3 Then
                    open3S1 = price3S1
                    grown3S1 = open3S1 * Pow(1 + upperRate, 0.08333333333333333)
                    fmc3S1 = grown3S1 * fmc3Multiplier
                    gc3S1 = grown3S1 * gc3Multiplier
                    fundCharge3S1 = fmc3S1 + gc3S1
                    closePrice3S1 = grown3S1 - fundCharge3S1 * serviceTaxFund3 - fundCharge3S1
                    price3S1 = closePrice3S1
                    open3S1Y = price3S1Y
                    grown3S1Y = open3S1Y * Pow(1 + upperRate, 0.08333333333333333)
                    fmc3S1Y = grown3S1Y * fmc3Multiplier
                    gc3S1Y = 0
                    fundCharge3S1Y = fmc3S1Y + gc3S1Y
                    closePrice3S1Y = grown3S1Y - fundCharge3S1Y
                    price3S1Y = closePrice3S1Y
                Else
                    open3S1 = 0
                    open3S1Y = 0
                End If
                If policyYear <= fundTerm3 Then
                    ' Funds 3 and 4 also receive their share of last year's loyalty and booster
                    ' additions and, in years 5 and 10, of the closing value of fund 1 or fund 2.
                    alloc3S1 = (invest3 + share3S1 * additionS1) / open3S1 + units3S1
                    alloc3S1Y = (invest3Y + share3S1Y * additionS1Y) / open3S1Y + units3S1Y
                Else
                    alloc3S1 = 0
                    alloc3S1Y = 0
                End If
                ' The value includes the additions bought this month, so a fund that received them
                ' carries a larger share of the charges.
                value3S1 = alloc3S1 * open3S1
                value3S1Y = alloc3S1Y * open3S1Y

                ' Fund 4 mirrors fund 3 and takes the other share of the additions.
                invest4 = fundShare4 * (netPremium + netTopUp)
                invest4Y = fundShare4 * (netPremiumY + netTopUpY)
                If policyYear <= fundTerm4 Then
                    open4S1 = price4S1
                    grown4S1 = open4S1 * Pow(1 + upperRate, 0.08333333333333333)
                    fmc4S1 = grown4S1 * fmc4Multiplier
                    gc4S1 = grown4S1 * gc4Multiplier
                    fundCharge4S1 = fmc4S1 + gc4S1
                    closePrice4S1 = grown4S1 - fundCharge4S1 * serviceTaxFund4 - fundCharge4S1
                    price4S1 = closePrice4S1
                    open4S1Y = price4S1Y
                    grown4S1Y = open4S1Y * Pow(1 + upperRate, 0.08333333333333333)
                    fmc4S1Y = grown4S1Y * fmc4Multiplier
                    gc4S1Y = 0
                    fundCharge4S1Y = fmc4S1Y + gc4S1Y
                    closePrice4S1Y = grown4S1Y - fundCharge4S1Y
                    price4S1Y = closePrice4S1Y
                Else
                    open4S1 = 0
                    open4S1Y = 0
                End If
                If policyYear <= fundTerm4 Then
                    ' Fund 4 takes share4S1 of the addition: with shares of 0.6 and 0.4, an
                    ' addition of 10,000 buys 4,000 worth of fund 4 at its opening price.
                    alloc4S1 = (invest4 + share4S1 * additionS1) / open4S1 + units4S1
                    alloc4S1Y = (invest4Y + share4S1Y * additionS1Y) / open4S1Y + units4S1Y
                Else
                    alloc4S1 = 0
                    alloc4S1Y = 0
                End If
                value4S1 = alloc4S1 * open4S1
                value4S1Y = alloc4S1Y * open4S1Y

                ' Fund 5 mirrors fund 1 and takes no additions.
                invest5 = fundShare5 * (netPremium + netTopUp)
                invest5Y = fundShare5 * (netPremiumY + netTopUpY)
                If policyYear <= fundTerm5 Then
                    open5S1 = price5S1
                    grown5S1 = open5S1 * Pow(1 + upperRate, 0.08333333333333333)
                    fmc5S1 = grown5S1 * fmc5Multiplier
                    gc5S1 = grown5S1 * gc5Multiplier
                    fundCharge5S1 = fmc5S1 + gc5S1
                    closePrice5S1 = grown5S1 - fundCharge5S1 * serviceTaxFund5 - fundCharge5S1
                    price5S1 = closePrice5S1
                    open5S1Y = price5S1Y
                    grown5S1Y = open5S1Y * Pow(1 + upperRate, 0.08333333333333333)
                    fmc5S1Y = grown5S1Y * fmc5Multiplier
                    gc5S1Y = 0
                    fundCharge5S1Y = fmc5S1Y + gc5S1Y
                    closePrice5S1Y = grown5S1Y - fundCharge5S1Y
                    price5S1Y = closePrice5S1Y
                Else
                    open5S1 = 0
                    open5S1Y = 0
                End If
                If policyYear <= fundTerm5 Then
                    ' Fund 5 buys only with its share of the net premium and top-up.
                    alloc5S1 = invest5 / open5S1 + units5S1
                    alloc5S1Y = invest5Y / open5S1Y + units5S1Y
                Else
                    alloc5S1 = 0
                    alloc5S1Y = 0
                End If
                value5S1 = alloc5S1 * open5S1
                value5S1Y = alloc5S1Y * open5S1Y

                ' Opening base for the month: last month's end fund, including any additions, plus
                ' this month's net premium and top-up. It drives the sum at risk and splits the
                ' month's charges across funds.
                totalFundS1 = netPremium + fundEndS1 + netTopUp
                ' The Y base uses the Y track's own net amounts and end fund.
                totalFundS1Y = netPremiumY + fundEndS1Y + netTopUpY

                ' Sum at risk
                If productId = "WB2" Then
                    ' For an entry age under 50, the sum at risk is the sum assured alone. From 50
                    ' it is the larger of the sum assured and 105% of premiumsPaid, less the fund,
                    ' plus the taxed admin charge, never below 0. Sum assured 500,000, fund
                    ' 120,000, admin 252 and tax 0.18 give 380,297.36.
                    sumAtRiskS1 = sumAssuredOnDeath * IIf(age >= 50, 0, 1) + (1 - IIf(age >= 50, 0, 1)) * Max(0.0, Max(1.05 * premiumsPaid, sumAssuredOnDeath) - totalFundS1 + adminCharge * (1 + serviceTax))
                ElseIf productId = "UA8" Then
                    ' Here the fund is never subtracted. A sum assured of 1,000,000 with 60,000
                    ' paid stays at 1,000,000, and a pwbFactor of 6.13 on an annual premium of
                    ' 100,000 adds 613,000, giving 1,613,000.
                    sumAtRiskS1 = Max(sumAssuredOnDeath, 1.05 * (premiumsPaid + topUpsPaid)) + pwbFactor * annualPremium
                ElseIf productId = "EW2" Or productId = "EL2" Then
                    ' For any non-negative entry age, the last term drops out. This is then the
                    ' largest of sum assured, fund and 105% of all payments, less the fund, plus
                    ' the taxed admin charge. Sum assured 500,000, fund 120,000, admin 400 and tax
                    ' 0.18 give 380,472; once the fund passes both the sum assured and the floor,
                    ' only the 472 is left.
                    sumAtRiskS1 = Max(Max(sumAssuredOnDeath, totalFundS1), 1.05 * (premiumsPaid + topUpsPaid)) - totalFundS1 + adminCharge * (1 + serviceTax) * IIf(age >= 0, 1, 0) + sumAssuredOnDeath * (1 - IIf(age >= 0, 1, 0))
                Else
                    ' For GWP and any other id, with a non-negative age, this is the sum assured
                    ' less the fund plus the taxed admin charge, floored at 0. No 105% floor
                    ' applies.
                    sumAtRiskS1 = Max(0.0, sumAssuredOnDeath - totalFundS1 + adminCharge * (1 + serviceTax)) * IIf(age >= 0, 1, 0) + sumAssuredOnDeath * (1 - IIf(age >= 0, 1, 0))
                End If

                ' Rate over 12000 per month: a rate of 1.5 on 400,000 at risk gives 50.
                mortalityS1 = mortalityRate * sumAtRiskS1 / 12000

                ' Deduct the charges from each fund
                deduct1S1 = (adminCharge + mortalityS1 + riderCharge_ADBR + riderCharge_IBR) * (1 + serviceTax) * value1S1 / totalFundS1
                ' A closed fund has value 0 and so a deduction of 0, and this test skips dividing
                ' by its opening price of 0.
                If deduct1S1 = 0 Then
                    cancel1S1 = 0
                Else
                    ' Units are cancelled at the opening price too: a deduction of 300 at an
                    ' opening price of 12 removes 25 units.
                    cancel1S1 = deduct1S1 / open1S1
                End If
                ' These are the units carried into next month and valued at the close price for
                ' the month-end fund.
                units1S1 = alloc1S1 - cancel1S1

                ' The Y track cancels units for the admin charge only, with no tax and no
                ' mortality or rider charge.
                deduct1S1Y = adminCharge * value1S1 / totalFundS1
                ' The same zero guard as the plain track, for the Y opening price.
                If deduct1S1Y = 0 Then
                    cancel1S1Y = 0
                Else
                    cancel1S1Y = deduct1S1Y / open1S1Y
                End If
                ' Y-track units carry into next month separately from plain-track units.
                units1S1Y = alloc1S1Y - cancel1S1Y

                ' Every fund bears the same taxed charge total in proportion to its value at the
                ' opening price.
                deduct2S1 = (adminCharge + mortalityS1 + riderCharge_ADBR + riderCharge_IBR) * (1 + serviceTax) * value2S1 / totalFundS1
                If deduct2S1 = 0 Then
                    cancel2S1 = 0
                Else
                    cancel2S1 = deduct2S1 / open2S1
                End If
                units2S1 = alloc2S1 - cancel2S1

                ' Weighted by the Y value against the Y base.
                deduct2S1Y = adminCharge * value2S1Y / totalFundS1Y
                If deduct2S1Y = 0 Then
                    cancel2S1Y = 0
                Else
                    cancel2S1Y = deduct2S1Y / open2S1Y
                End If
                units2S1Y = alloc2S1Y - cancel2S1Y

                ' An example split: admin 400, mortality 500 and riders 100, taxed at 0.18, make
                ' 1,180. Values of 7,000 in fund 3 and 3,000 in fund 4, out of a base of 10,000,
                ' take 826 and 354. When the fund shares add up to 1 and every addition is
                ' invested, the values add up to the base and the five deductions add up to the
                ' whole charge.
                deduct3S1 = (adminCharge + mortalityS1 + riderCharge_ADBR + riderCharge_IBR) * (1 + serviceTax) * value3S1 / totalFundS1
                If deduct3S1 = 0 Then
                    cancel3S1 = 0
                Else
                    cancel3S1 = deduct3S1 / open3S1
                End If
                units3S1 = alloc3S1 - cancel3S1

                deduct3S1Y = adminCharge * value3S1Y / totalFundS1Y
                If deduct3S1Y = 0 Then
                    cancel3S1Y = 0
                Else
                    cancel3S1Y = deduct3S1Y / open3S1Y
                End If
                units3S1Y = alloc3S1Y - cancel3S1Y

                deduct4S1 = (adminCharge + mortalityS1 + riderCharge_ADBR + riderCharge_IBR) * (1 + serviceTax) * value4S1 / totalFundS1
                If deduct4S1 = 0 Then
                    cancel4S1 = 0
                Else
                    cancel4S1 = deduct4S1 / open4S1
                End If
                units4S1 = alloc4S1 - cancel4S1

                deduct4S1Y = adminCharge * value4S1Y / totalFundS1Y
                If deduct4S1Y = 0 Then
                    cancel4S1Y = 0
                Else
                    cancel4S1Y = deduct4S1Y / open4S1Y
                End If
                units4S1Y = alloc4S1Y - cancel4S1Y

                deduct5S1 = (adminCharge + mortalityS1 + riderCharge_ADBR + riderCharge_IBR) * (1 + serviceTax) * value5S1 / totalFundS1
                If deduct5S1 = 0 Then
                    cancel5S1 = 0
                Else
                    cancel5S1 = deduct5S1 / open5S1
                End If
                units5S1 = alloc5S1 - cancel5S1

                deduct5S1Y = adminCharge * value5S1Y / totalFundS1Y
                If deduct5S1Y = 0 Then
                    cancel5S1Y = 0
                Else
                    cancel5S1Y = deduct5S1Y / open5S1Y
                End If
                units5S1Y = alloc5S1Y - cancel5S1Y

                ' Mortality and rider amounts are summed before tax; their tax is counted in the
                ' service tax total instead.
                mortalityYearly1 = mortalityYearly1 + mortalityS1
                ' Rider charges are the same fixed amounts every month, so the yearly figure is
                ' twelve times the monthly sum: 75 a month gives 900.
                riderChargesYearly1 = riderChargesYearly1 + riderCharge_ADBR + riderCharge_IBR

                ' Tax on the charges of this month, including the allocation and top-up charges
                ' already taken from the premium.
                chargesTaxS1 = serviceTax * mortalityS1 + serviceTax * riderCharge_ADBR + serviceTax * riderCharge_IBR + serviceTax * (allocationCharge + topUpChargeAmount + adminCharge)
                ' Fund tax was already taken through the close price, so this only reports it, per
                ' unit held after cancellation.
                fundTaxS1 = units1S1 * (fundCharge1S1 * serviceTaxFund1) + units2S1 * (fundCharge2S1 * serviceTaxFund2) + units3S1 * (fundCharge3S1 * serviceTaxFund3) + units4S1 * (fundCharge4S1 * serviceTaxFund4) + units5S1 * (fundCharge5S1 * serviceTaxFund5)
                ' Combines the tax on premium-side charges, on fund-side charges and, through
                ' prices, on fund charges into one monthly figure for the row.
                serviceTaxS1 = chargesTaxS1 + fundTaxS1
                ' Yearly service tax for scenario 1. Scenario 2 keeps its own total, because its
                ' mortality and units differ.
                serviceTaxYearly1 = serviceTaxYearly1 + serviceTaxS1

                ' Reported, not deducted, because the fund management and guarantee charges are
                ' already inside the close price.
                fmcTotalS1 = fmc1S1 * units1S1 + fmc2S1 * units2S1 + fmc3S1 * units3S1 + fmc4S1 * units4S1 + fmc5S1 * units5S1
                ' Fund management charge of the month in money: the per-unit charge at the grown
                ' price times the units held after cancellation.
                fmcYearly1 = fmcTotalS1 + fmcYearly1

                ' The same for the guarantee charge; it is 0 for any fund with a guarantee
                ' multiplier of 0.
                gcTotalS1 = gc1S1 * units1S1 + gc2S1 * units2S1 + gc3S1 * units3S1 + gc4S1 * units4S1 + gc5S1 * units5S1
                gcYearly1 = gcTotalS1 + gcYearly1

                ' Month-end value at close prices, before loyalty and booster; the quarter and
                ' year averages use this value.
                fundS1 = units1S1 * closePrice1S1 + units2S1 * closePrice2S1 + units3S1 * closePrice3S1 + units4S1 * closePrice4S1 + units5S1 * closePrice5S1
                ' Y month-end value, the source of the Y loyalty, the Y booster and the maturity
                ' value used for the yield.
                fundS1Y = units1S1Y * closePrice1S1Y + units2S1Y * closePrice2S1Y + units3S1Y * closePrice3S1Y + units4S1Y * closePrice4S1Y + units5S1Y * closePrice5S1Y

                ' For these products this month's value is stored before the quarter sums below,
                ' so in month 12 the sum includes the current month.
                If productId = "EL2" Or productId = "WB2" Or productId = "EW2" Then
                    ' For these products, counts 1 to 12 mark odd policy years, so this month's
                    ' value goes into Prev.
                    If monthCounter1 <= 12 Then
                        fundPrevS1(month - 1) = fundS1
                        fundPrevS1Y(month - 1) = fundS1Y
                    End If
                    ' Counts 13 to 24 mark even policy years, so the value goes into Cur.
                    If monthCounter1 > 12 Then
                        fundCurS1(month - 1) = fundS1
                        fundCurS1Y(month - 1) = fundS1Y
                    End If
                End If

                ' Fund values of the last eight quarters
                If policyYear > 2 Then
                    ' Quarter sums are made only from year 3, so in years 1 and 2 quarterFundS1
                    ' stays 0. Only the sum made in month 12 is read, by the booster and loyalty
                    ' lines; sums made in other months are replaced before then.
                    If month = 1 Or month = 4 Or month = 7 Or month = 10 Then
                        ' For GWP and UA8, months outside 3, 6, 9 and 12 leave the sum as it was;
                        ' their rolling arrays are summed only at quarter ends.
                        If productId = "GWP" Or productId = "UA8" Then
                        Else
                            ' For products other than GWP and UA8, this adds entries 0, 3, 6 and 9
                            ' of both arrays: the month 1, 4, 7 and 10 values of the two latest
                            ' years.
                            quarterFundS1 = fundPrevS1(0) + fundPrevS1(3) + fundPrevS1(6) + fundPrevS1(9) + fundCurS1(0) + fundCurS1(3) + fundCurS1(6) + fundCurS1(9)
                            quarterFundS1Y = fundPrevS1Y(0) + fundPrevS1Y(3) + fundPrevS1Y(6) + fundPrevS1Y(9) + fundCurS1Y(0) + fundCurS1Y(3) + fundCurS1Y(6) + fundCurS1Y(9)
                        End If
                    ElseIf month = 2 Or month = 5 Or month = 8 Or month = 11 Then
                        If productId = "GWP" Or productId = "UA8" Then
                        Else
                            quarterFundS1 = fundPrevS1(4) + fundPrevS1(7) + fundPrevS1(10) + fundCurS1(1) + fundCurS1(4) + fundCurS1(7) + fundCurS1Y(10) + fundCurS1(10)
                            quarterFundS1Y = fundPrevS1Y(1) + fundPrevS1Y(4) + fundPrevS1Y(7) + fundPrevS1Y(10) + fundCurS1Y(1) + fundCurS1Y(4) + fundCurS1Y(7) + fundCurS1Y(10)
                        End If
                    ElseIf month = 3 Or month = 6 Or month = 9 Or month = 12 Then
                        ' GWP and UA8 read their arrays before this month's shift. Prev holds last
                        ' year's months 3, 6 and 9, and Cur holds this year's months 3, 6 and 9
                        ' plus last year's month 12. fundS1 adds this month, which makes eight
                        ' quarter-ends.
                        If productId = "GWP" Or productId = "UA8" Then
                            quarterFundS1 = fundPrevS1(5) + fundPrevS1(8) + fundPrevS1(2) + fundCurS1(2) + fundCurS1(5) + fundCurS1(8) + fundCurS1(11) + fundS1
                            quarterFundS1Y = fundPrevS1Y(5) + fundPrevS1Y(8) + fundPrevS1Y(2) + fundCurS1Y(2) + fundCurS1Y(5) + fundCurS1Y(8) + fundCurS1Y(11) + fundS1Y
                        Else
                            ' At month 12 this takes months 3, 6, 9 and 12 of each of the two
                            ' latest years, eight quarter-end values in all.
                            quarterFundS1 = fundPrevS1(2) + fundPrevS1(5) + fundPrevS1(8) + fundPrevS1(11) + fundCurS1(2) + fundCurS1(5) + fundCurS1(8) + fundCurS1(11)
                            quarterFundS1Y = fundPrevS1Y(2) + fundPrevS1Y(5) + fundPrevS1Y(8) + fundPrevS1Y(11) + fundCurS1Y(2) + fundCurS1Y(5) + fundCurS1Y(8) + fundCurS1Y(11)
                        End If
                    End If
                End If

                ' Sum of the twelve month-end values; divided by 12 it gives the yearly average
                ' used for EL2 and EW2 loyalty.
                fundSumYearlyS1 = fundSumYearlyS1 + fundS1
                ' Y-track counterpart, cleared with the other yearly sums after each year.
                fundSumYearlyS1Y = fundSumYearlyS1Y + fundS1Y

                ' Closing values per fund after this month's charges. Funds 3 and 4 set the split
                ' of additions, and funds 1 and 2 supply the values moved in years 5 and 10.
                fund1ValueS1 = units1S1 * closePrice1S1
                fund2ValueS1 = units2S1 * closePrice2S1
                fund3ValueS1 = units3S1 * closePrice3S1
                fund4ValueS1 = units4S1 * closePrice4S1
                ' Y closing values set the Y split of additions and the Y amounts moved in years 5
                ' and 10.
                fund1ValueS1Y = units1S1Y * closePrice1S1Y
                fund2ValueS1Y = units2S1Y * closePrice2S1Y
                fund3ValueS1Y = units3S1Y * closePrice3S1Y
                fund4ValueS1Y = units4S1Y * closePrice4S1Y

                ' If both funds are empty, or fund 3 has closed, the shares are 0 and the
                ' additions are not invested.
                If open3S1 = 0 Or fund3ValueS1 + fund4ValueS1 = 0 Then
                    share3S1 = 0
                    share4S1 = 0
                Else
                    ' A fund 3 value of 60,000 and a fund 4 value of 40,000 split next month's
                    ' addition 0.6 and 0.4.
                    share3S1 = fund3ValueS1 / (fund3ValueS1 + fund4ValueS1)
                    share4S1 = fund4ValueS1 / (fund3ValueS1 + fund4ValueS1)
                End If
                ' The Y track uses its own values, so its split can differ from the plain one.
                If open3S1Y = 0 Or fund3ValueS1Y + fund4ValueS1Y = 0 Then
                    share3S1Y = 0
                    share4S1Y = 0
                Else
                    share3S1Y = fund3ValueS1Y / (fund3ValueS1Y + fund4ValueS1Y)
                    share4S1Y = fund4ValueS1Y / (fund3ValueS1Y + fund4ValueS1Y)
                End If

                ' The booster is the rate times the average of the eight quarter-end values: rate
                ' 0.0325 on an average of 200,000 gives 6,500.
                If month = 12 Then
                    boosterS1 = wealthBoosterRate * (quarterFundS1 / 8)
                    ' The Y booster uses the Y quarter sum. Both boosters are 0 in any year whose
                    ' booster rate is 0.
                    boosterS1Y = wealthBoosterRate * (quarterFundS1Y / 8)
                Else
                    boosterS1 = 0
                    boosterS1Y = 0
                End If

                ' Loyalty and additions are worked out only in month 12. The additions are bought
                ' as units in month 1 of the next year.
                If month = 12 Then
                    If productId = "WB2" Or productId = "GWP" Or productId = "UA8" Then
                        ' The premium-paying loyalty rate is added only while policyYear is within
                        ' the premium paying term. WB2, GWP and UA8 apply the rates to the
                        ' eight-quarter average, so 0.0025 + 0.0025 on 200,000 gives 1,000.
                        loyaltyS1 = (loyaltyRate + IIf(policyYear > premiumPayingTerm, 0, ppLoyaltyRate)) * (quarterFundS1 / 8)
                        loyaltyS1Y = (loyaltyRate + IIf(policyYear > premiumPayingTerm, 0, ppLoyaltyRate)) * (quarterFundS1Y / 8)
                    Else
                        ' Other products use the twelve-month average: 0.005 + 0.0025 on 150,000
                        ' gives 1,125.
                        loyaltyS1 = (loyaltyRate + IIf(policyYear > premiumPayingTerm, 0, ppLoyaltyRate)) * (fundSumYearlyS1 / 12)
                        loyaltyS1Y = (loyaltyRate + IIf(policyYear > premiumPayingTerm, 0, ppLoyaltyRate)) * (fundSumYearlyS1Y / 12)
                    End If

                    ' Fund 1 closes after year 5 and fund 2 after year 10, so their closing values
                    ' join the additions and move into funds 3 and 4 next month.
                    If policyYear = 5 Then
                        ' In year 5 the whole closing value of fund 1 joins the additions. In year
                        ' 6 fund 1 is closed, its units drop to 0, and that value reappears as
                        ' units of funds 3 and 4, split by the month 12 shares.
                        additionS1 = loyaltyS1 + boosterS1 + fund1ValueS1
                        additionS1Y = loyaltyS1Y + boosterS1Y + fund1ValueS1Y
                    ElseIf policyYear = 10 Then
                        ' Year 10 does the same for fund 2, which closes after year 10. With a
                        ' term under 10, the loop ends first and this branch never runs.
                        additionS1 = loyaltyS1 + boosterS1 + fund2ValueS1
                        additionS1Y = loyaltyS1Y + boosterS1Y + fund2ValueS1Y
                    Else
                        ' In every other year, only loyalty and booster are carried over.
                        additionS1 = loyaltyS1 + boosterS1
                        additionS1Y = loyaltyS1Y + boosterS1Y
                    End If
                Else
                    ' Outside month 12 nothing is carried, so the share terms in next month's
                    ' allocation add 0.
                    loyaltyS1 = 0
                    loyaltyS1Y = 0
                    additionS1 = loyaltyS1
                    additionS1Y = loyaltyS1Y
                End If

                ' Maturity value for the yield: the last month-end value of the Y track with its
                ' last additions.
                If month = 12 And policyYear = term Then
                    ' Set only once, in month 12 of the final year. It becomes the last entry of
                    ' scenario 1's cash flows.
                    finalFundS1Y = loyaltyS1Y + boosterS1Y + fundS1Y
                End If

                ' Carried into next month's opening base. In the final year the month 12 additions
                ' are counted here but never bought as units.
                fundEndS1 = loyaltyS1 + fundS1 + boosterS1
                ' The Y counterpart is next month's Y opening base.
                fundEndS1Y = loyaltyS1Y + fundS1Y + boosterS1Y

                ' Both are paid only in month 12, so each yearly total equals that month's amount.
                loyaltyYearly1 = loyaltyS1 + loyaltyYearly1
                boosterYearly1 = boosterS1 + boosterYearly1

                ' GWP and UA8 keep a rolling pair per calendar month: the old Cur value moves to
                ' Prev and Cur takes this month's end value with additions. Each index therefore
                ' holds the same month of the last two years.
                If productId = "GWP" Or productId = "UA8" Then
                    ' Placed after fundEndS1 is set, so that Cur holds the month-end value with
                    ' additions.
                    fundPrevS1(month - 1) = fundCurS1(month - 1)
                    fundPrevS1Y(month - 1) = fundCurS1Y(month - 1)
                    fundCurS1(month - 1) = fundEndS1
                    fundCurS1Y(month - 1) = fundEndS1Y
                End If

                ' Wraps after 24, so counts 1 to 12 and 13 to 24 alternate by policy year.
                monthCounter1 = monthCounter1 + 1
                If monthCounter1 = 25 Then
                    monthCounter1 = 1
                End If

                ' Scenario 2: lower growth rate
                invest1 = fundShare1 * (netPremium + netTopUp)
                invest1Y = fundShare1 * (netPremiumY + netTopUpY)
                If policyYear <= fundTerm1 Then
                    open1S2 = price1S2
                    grown1S2 = open1S2 * Pow(1 + lowerRate, 0.08333333333333333)
                    fmc1S2 = grown1S2 * fmc1Multiplier
                    gc1S2 = grown1S2 * gc1Multiplier
                    fundCharge1S2 = fmc1S2 + gc1S2
                    closePrice1S2 = grown1S2 - fundCharge1S2 * serviceTaxFund1 - fundCharge1S2
                    price1S2 = closePrice1S2
                    open1S2Y = price1S2Y
                    grown1S2Y = open1S2Y * Pow(1 + lowerRate, 0.08333333333333333)
                    fmc1S2Y = grown1S2Y * fmc1Multiplier
                    gc1S2Y = 0
                    fundCharge1S2Y = fmc1S2Y + gc1S2Y
                    closePrice1S2Y = grown1S2Y - fundCharge1S2Y
                    price1S2Y = closePrice1S2Y
                Else
                    open1S2 = 0
                    open1S2Y = 0
                End If
                If policyYear <= fundTerm1 Then
                    alloc1S2 = invest1 / open1S2 + units1S2
                    alloc1S2Y = invest1Y / open1S2Y + units1S2Y
                Else
                    alloc1S2 = 0
                    alloc1S2Y = 0
                End If
                value1S2 = alloc1S2 * open1S2
                value1S2Y = alloc1S2Y * open1S2Y

                invest2 = fundShare2 * (netPremium + netTopUp)
                invest2Y = fundShare2 * (netPremiumY + netTopUpY)
                If policyYear <= fundTerm2 Then
                    open2S2 = price2S2
                    grown2S2 = open2S2 * Pow(1 + lowerRate, 0.08333333333333333)
                    fmc2S2 = grown2S2 * fmc2Multiplier
                    gc2S2 = grown2S2 * gc2Multiplier
                    fundCharge2S2 = fmc2S2 + gc2S2
                    closePrice2S2 = grown2S2 - fundCharge2S2 * serviceTaxFund2 - fundCharge2S2
                    price2S2 = closePrice2S2
                    open2S2Y = price2S2Y
                    grown2S2Y = open2S2Y * Pow(1 + lowerRate, 0.08333333333333333)
                    fmc2S2Y = grown2S2Y * fmc2Multiplier
                    gc2S2Y = 0
                    fundCharge2S2Y = fmc2S2Y + gc2S2Y
                    closePrice2S2Y = grown2S2Y - fundCharge2S2Y
                    price2S2Y = closePrice2S2Y
                Else
                    open2S2 = 0
                    open2S2Y = 0
                End If
                If policyYear <= fundTerm2 Then
                    alloc2S2 = invest2 / open2S2 + units2S2
                    alloc2S2Y = invest2Y / open2S2Y + units2S2Y
                Else
                    alloc2S2 = 0
                    alloc2S2Y = 0
                End If
                value2S2 = alloc2S2 * open2S2
                value2S2Y = alloc2S2Y * open2S2Y

                invest3 = fundShare3 * (netPremium + netTopUp)
                invest3Y = fundShare3 * (netPremiumY + netTopUpY)
                If policyYear <= fundTerm3 Then
                    open3S2 = price3S2
                    grown3S2 = open3S2 * Pow(1 + lowerRate, 0.08333333333333333)
                    fmc3S2 = grown3S2 * fmc3Multiplier
                    gc3S2 = grown3S2 * gc3Multiplier
                    fundCharge3S2 = fmc3S2 + gc3S2
                    closePrice3S2 = grown3S2 - fundCharge3S2 * serviceTaxFund3 - fundCharge3S2
                    price3S2 = closePrice3S2
                    open3S2Y = price3S2Y
                    grown3S2Y = open3S2Y * Pow(1 + lowerRate, 0.08333333333333333)
                    fmc3S2Y = grown3S2Y * fmc3Multiplier
                    gc3S2Y = 0
                    fundCharge3S2Y = fmc3S2Y + gc3S2Y
                    closePrice3S2Y = grown3S2Y - fundCharge3S2Y
                    price3S2Y = closePrice3S2Y
                Else
                    open3S2 = 0
                    open3S2Y = 0
                End If
                If policyYear <= fundTerm3 Then
                    ' Scenario 2 buys additions with the shares and additions set at month 12 by
                    ' scenario 2 itself.
                    alloc3S2 = (invest3 + share3S2 * additionS2) / open3S2 + units3S2
                    alloc3S2Y = (invest3Y + share3S2Y * additionS2Y) / open3S2Y + units3S2Y
                Else
                    alloc3S2 = 0
                    alloc3S2Y = 0
                End If
                value3S2 = alloc3S2 * open3S2
                value3S2Y = alloc3S2Y * open3S2Y

                invest4 = fundShare4 * (netPremium + netTopUp)
                invest4Y = fundShare4 * (netPremiumY + netTopUpY)
                If policyYear <= fundTerm4 Then
                    open4S2 = price4S2
                    grown4S2 = open4S2 * Pow(1 + lowerRate, 0.08333333333333333)
                    fmc4S2 = grown4S2 * fmc4Multiplier
                    gc4S2 = grown4S2 * gc4Multiplier
                    fundCharge4S2 = fmc4S2 + gc4S2
                    closePrice4S2 = grown4S2 - fundCharge4S2 * serviceTaxFund4 - fundCharge4S2
                    price4S2 = closePrice4S2
                    open4S2Y = price4S2Y
                    grown4S2Y = open4S2Y * Pow(1 + lowerRate, 0.08333333333333333)
                    fmc4S2Y = grown4S2Y * fmc4Multiplier
                    gc4S2Y = 0
                    fundCharge4S2Y = fmc4S2Y + gc4S2Y
                    closePrice4S2Y = grown4S2Y - fundCharge4S2Y
                    price4S2Y = closePrice4S2Y
                Else
                    open4S2 = 0
                    open4S2Y = 0
                End If
                If policyYear <= fundTerm4 Then
                    alloc4S2 = (invest4 + share4S2 * additionS2) / open4S2 + units4S2
                    alloc4S2Y = (invest4Y + share4S2Y * additionS2Y) / open4S2Y + units4S2Y
                Else
                    alloc4S2 = 0
                    alloc4S2Y = 0
                End If
                value4S2 = alloc4S2 * open4S2
                value4S2Y = alloc4S2Y * open4S2Y

                invest5 = fundShare5 * (netPremium + netTopUp)
                invest5Y = fundShare5 * (netPremiumY + netTopUpY)
                If policyYear <= fundTerm5 Then
                    open5S2 = price5S2
                    grown5S2 = open5S2 * Pow(1 + lowerRate, 0.08333333333333333)
                    fmc5S2 = grown5S2 * fmc5Multiplier
                    gc5S2 = grown5S2 * gc5Multiplier
                    fundCharge5S2 = fmc5S2 + gc5S2
                    closePrice5S2 = grown5S2 - fundCharge5S2 * serviceTaxFund5 - fundCharge5S2
                    price5S2 = closePrice5S2
                    open5S2Y = price5S2Y
                    grown5S2Y = open5S2Y * Pow(1 + lowerRate, 0.08333333333333333)
                    fmc5S2Y = grown5S2Y * fmc5Multiplier
                    gc5S2Y = 0
                    fundCharge5S2Y = fmc5S2Y + gc5S2Y
                    closePrice5S2Y = grown5S2Y - fundCharge5S2Y
                    price5S2Y = closePrice5S2Y
                Else
                    open5S2 = 0
                    open5S2Y = 0
                End If
                If policyYear <= fundTerm5 Then
                    alloc5S2 = invest5 / open5S2 + units5S2
                    alloc5S2Y = invest5Y / open5S2Y + units5S2Y
                Else
                    alloc5S2 = 0
                    alloc5S2Y = 0
                End If
                value5S2 = alloc5S2 * open5S2
                value5S2Y = alloc5S2Y * open5S2Y

                ' Built from scenario 2's own end fund, so its sum at risk and mortality can
                ' differ from scenario 1's.
                totalFundS2 = netPremium + fundEndS2 + netTopUp
                totalFundS2Y = netPremiumY + fundEndS2Y + netTopUpY

                ' Sum at risk
                If productId = "WB2" Then
                    ' The sum-at-risk rules are the same as in scenario 1, applied to the scenario
                    ' 2 base.
                    sumAtRiskS2 = sumAssuredOnDeath * IIf(age >= 50, 0, 1) + (1 - IIf(age >= 50, 0, 1)) * Max(0.0, Max(1.05 * premiumsPaid, sumAssuredOnDeath) - totalFundS2 + adminCharge * (1 + serviceTax))
                ElseIf productId = "UA8" Then
                    sumAtRiskS2 = Max(sumAssuredOnDeath, 1.05 * (premiumsPaid + topUpsPaid)) + pwbFactor * annualPremium
                ElseIf productId = "EW2" Or productId = "EL2" Then
                    sumAtRiskS2 = Max(Max(sumAssuredOnDeath, totalFundS2), 1.05 * (premiumsPaid + topUpsPaid)) - totalFundS2 + adminCharge * (1 + serviceTax) * IIf(age >= 0, 1, 0) + sumAssuredOnDeath * (1 - IIf(age >= 0, 1, 0))
                Else
                    sumAtRiskS2 = Max(0.0, sumAssuredOnDeath - totalFundS2 + adminCharge * (1 + serviceTax)) * IIf(age >= 0, 1, 0) + sumAssuredOnDeath * (1 - IIf(age >= 0, 1, 0))
                End If

                ' Monthly mortality for scenario 2, by the same rate over 12000.
                mortalityS2 = mortalityRate * sumAtRiskS2 / 12000

                ' Deduct the charges from each fund
                deduct1S2 = (adminCharge + mortalityS2 + riderCharge_ADBR + riderCharge_IBR) * (1 + serviceTax) * value1S2 / totalFundS2
                If deduct1S2 = 0 Then
                    cancel1S2 = 0
                Else
                    cancel1S2 = deduct1S2 / open1S2
                End If
                units1S2 = alloc1S2 - cancel1S2

                deduct2S2 = (adminCharge + mortalityS2 + riderCharge_ADBR + riderCharge_IBR) * (1 + serviceTax) * value1S2 / totalFundS2
                If deduct2S2 = 0 Then
                    cancel2S2 = 0
                Else
                    cancel2S2 = deduct2S2 / open2S2
                End If
                units2S2 = alloc2S2 - cancel2S2

                deduct3S2 = (adminCharge + mortalityS2 + riderCharge_ADBR + riderCharge_IBR) * (1 + serviceTax) * value3S2 / totalFundS2
                If deduct3S2 = 0 Then
                    cancel3S2 = 0
                Else
                    cancel3S2 = deduct3S2 / open3S2
                End If
                units3S2 = alloc3S2 - cancel3S2

                deduct4S2 = (adminCharge + mortalityS2 + riderCharge_ADBR + riderCharge_IBR) * (1 + serviceTax) * value4S2 / totalFundS2
                If deduct4S2 = 0 Then
                    cancel4S2 = 0
                Else
                    cancel4S2 = deduct4S2 / open4S2
                End If
                units4S2 = alloc4S2 - cancel4S2

                deduct5S2 = (adminCharge + mortalityS2 + riderCharge_ADBR + riderCharge_IBR) * (1 + serviceTax) * value5S2 / totalFundS2
                If deduct5S2 = 0 Then
                    cancel5S2 = 0
                Else
                    cancel5S2 = deduct5S2 / open5S2
                End If
                units5S2 = alloc5S2 - cancel5S2

                ' Scenario 2 runs its Y-track deductions after all five plain ones. Each deduction
                ' reads only its own track's values, so the order changes no result.
                deduct1S2Y = adminCharge * value1S2Y / totalFundS2Y
                If deduct1S2Y = 0 Then
                    cancel1S2Y = 0
                Else
                    cancel1S2Y = deduct1S2Y / open1S2Y
                End If
                units1S2Y = alloc1S2Y - cancel1S2Y

                deduct2S2Y = adminCharge * value2S2Y / totalFundS2Y
                If deduct2S2Y = 0 Then
                    cancel2S2Y = 0
                Else
                    cancel2S2Y = deduct2S2Y / open2S2Y
                End If
                units2S2Y = alloc2S2Y - cancel2S2Y

                deduct3S2Y = adminCharge * value3S2Y / totalFundS2Y
                If deduct3S2Y = 0 Then
                    cancel3S2Y = 0
                Else
                    cancel3S2Y = deduct3S2Y / open3S2Y
                End If
                units3S2Y = alloc3S2Y - cancel3S2Y

                deduct4S2Y = adminCharge * value4S2Y / totalFundS2Y
                If deduct4S2Y = 0 Then
                    cancel4S2Y = 0
                Else
                    cancel4S2Y = deduct4S2Y / open4S2Y
                End If
                units4S2Y = alloc4S2Y - cancel4S2Y

                deduct5S2Y = adminCharge * value5S2Y / totalFundS2Y
                If deduct5S2Y = 0 Then
                    cancel5S2Y = 0
                Else
                    cancel5S2Y = deduct5S2Y / open5S2Y
                End If
                units5S2Y = alloc5S2Y - cancel5S2Y

                ' Scenario 2 keeps its own mortality and rider totals; the rider amount is the
                ' same as in scenario 1.
                mortalityYearly2 = mortalityYearly2 + mortalityS2
                riderChargesYearly2 = riderChargesYearly2 + riderCharge_ADBR + riderCharge_IBR

                ' Premium-side tax equals scenario 1's; only the mortality part differs.
                chargesTaxS2 = serviceTax * mortalityS2 + serviceTax * riderCharge_ADBR + serviceTax * riderCharge_IBR + serviceTax * (allocationCharge + topUpChargeAmount + adminCharge)
                ' This is the same fund tax as in scenario 1, written without brackets, which
                ' gives the same products.
                fundTaxS2 = units1S2 * fundCharge1S2 * serviceTaxFund1 + units2S2 * fundCharge2S2 * serviceTaxFund2 + units3S2 * fundCharge3S2 * serviceTaxFund3 + units4S2 * fundCharge4S2 * serviceTaxFund4 + units5S2 * fundCharge5S2 * serviceTaxFund5
                serviceTaxS2 = chargesTaxS2 + fundTaxS2
                serviceTaxYearly2 = serviceTaxYearly2 + serviceTaxS2

                fmcTotalS2 = fmc1S2 * units1S2 + fmc2S2 * units2S2 + fmc3S2 * units3S2 + fmc4S2 * units4S2 + fmc5S2 * units5S2
                fmcYearly2 = fmcTotalS2 + fmcYearly2

                gcTotalS2 = gc1S2 * units1S2 + gc2S2 * units2S2 + gc3S2 * units3S2 + gc4S2 * units4S2 + gc5S2 * units5S2
                gcYearly2 = gcTotalS2 + gcYearly2

                ' Scenario 2 month-end values at the lower-rate close prices.
                fundS2 = units1S2 * closePrice1S2 + units2S2 * closePrice2S2 + units3S2 * closePrice3S2 + units4S2 * closePrice4S2 + units5S2 * closePrice5S2
                fundS2Y = units1S2Y * closePrice1S2Y + units2S2Y * closePrice2S2Y + units3S2Y * closePrice3S2Y + units4S2Y * closePrice4S2Y + units5S2Y * closePrice5S2Y

                If productId = "EL2" Or productId = "WB2" Or productId = "EW2" Then
                    ' The same odd and even year filing as scenario 1, driven by monthCounter2.
                    If monthCounter2 <= 12 Then
                        fundPrevS2(month - 1) = fundS2
                        fundPrevS2Y(month - 1) = fundS2Y
                    End If
                    If monthCounter2 > 12 Then
                        fundCurS2(month - 1) = fundS2
                        fundCurS2Y(month - 1) = fundS2Y
                    End If
                End If

                ' Fund values of the last eight quarters
                If policyYear > 2 Then
                    If month = 1 Or month = 4 Or month = 7 Or month = 10 Then
                        If productId = "GWP" Or productId = "UA8" Then
                        Else
                            quarterFundS2 = fundPrevS2(0) + fundPrevS2(3) + fundPrevS2(6) + fundPrevS2(9) + fundCurS1(0) + fundCurS1(3) + fundCurS1(6) + fundCurS1(9)
                            quarterFundS2Y = fundPrevS2Y(0) + fundPrevS2Y(3) + fundPrevS2Y(6) + fundPrevS2Y(9) + fundCurS2Y(0) + fundCurS2Y(3) + fundCurS2Y(6) + fundCurS2Y(9)
                        End If
                    ElseIf month = 2 Or month = 5 Or month = 8 Or month = 11 Then
                        If productId = "GWP" Or productId = "UA8" Then
                        Else
                            quarterFundS2 = fundPrevS2(1) + fundPrevS2(4) + fundPrevS2(7) + fundPrevS2(10) + fundCurS2(1) + fundCurS2(4) + fundCurS2(7) + fundCurS2(10)
                            quarterFundS2Y = fundPrevS2Y(1) + fundPrevS2Y(4) + fundPrevS2Y(7) + fundPrevS2Y(10) + fundCurS2Y(1) + fundCurS2Y(4) + fundCurS2Y(7) + fundCurS2Y(10)
                        End If
                    ElseIf month = 3 Or month = 6 Or month = 9 Or month = 12 Then
                        If productId = "GWP" Or productId = "UA8" Then
                            quarterFundS2 = fundPrevS2(5) + fundPrevS2(8) + fundPrevS2(2) + fundCurS2(2) + fundCurS2(5) + fundCurS2(8) + fundCurS2(11) + fundS2
                            quarterFundS2Y = fundPrevS2Y(5) + fundPrevS2Y(8) + fundPrevS2Y(2) + fundCurS2Y(2) + fundCurS2Y(5) + fundCurS2Y(8) + fundCurS2Y(11) + fundS2Y
                        Else
                            quarterFundS2 = fundPrevS2(2) + fundPrevS2(5) + fundPrevS2(8) + fundPrevS2(11) + fundCurS2(2) + fundCurS2(5) + fundCurS2(8) + fundCurS2(11)
                            quarterFundS2Y = fundPrevS2Y(2) + fundPrevS2Y(5) + fundPrevS2Y(8) + fundPrevS2Y(11) + fundCurS2Y(2) + fundCurS2Y(5) + fundCurS2Y(8) + fundCurS2Y(11)
                        End If
                    End If
                End If

                ' Twelve-month sums for scenario 2, used by the EL2 and EW2 loyalty.
                fundSumYearlyS2 = fundSumYearlyS2 + fundS2
                fundSumYearlyS2Y = fundSumYearlyS2Y + fundS2Y

                ' Scenario 2 closing values per fund, used for its own split of additions.
                fund1ValueS2 = units1S2 * closePrice1S2
                fund2ValueS2 = units2S2 * closePrice2S2
                fund3ValueS2 = units3S2 * closePrice3S2
                fund4ValueS2 = units4S2 * closePrice4S2
                fund1ValueS2Y = units1S2Y * closePrice1S2Y
                fund2ValueS2Y = units2S2Y * closePrice2S2Y
                fund3ValueS2Y = units3S2Y * closePrice3S2Y
                fund4ValueS2Y = units4S2Y * closePrice4S2Y

                If open3S2 = 0 Or fund3ValueS2 + fund4ValueS2 = 0 Then
                    share3S2 = 0
                    share4S2 = 0
                Else
                    share3S2 = fund3ValueS2 / (fund3ValueS2 + fund4ValueS2)
                    share4S2 = fund4ValueS2 / (fund3ValueS2 + fund4ValueS2)
                End If
                If open3S2Y = 0 Or fund3ValueS2Y + fund4ValueS2Y = 0 Then
                    share3S2Y = 0
                    share4S2Y = 0
                Else
                    share3S2Y = fund3ValueS2Y / (fund3ValueS2Y + fund4ValueS2Y)
                    share4S2Y = fund4ValueS2Y / (fund3ValueS2Y + fund4ValueS2Y)
                End If

                If month = 12 Then
                    ' Scenario 2 booster on its own eight-quarter average.
                    boosterS2 = wealthBoosterRate * (quarterFundS2 / 8)
                    boosterS2Y = wealthBoosterRate * (quarterFundS2Y / 8)
                Else
                    boosterS2 = 0
                    boosterS2Y = 0
                End If

                fund1ValueS2 = units1S2 * closePrice1S2
                fund2ValueS2 = units2S2 * closePrice2S2
                fund3ValueS2 = units3S2 * closePrice3S2
                fund4ValueS2 = units4S2 * closePrice4S2
                fund1ValueS2Y = units1S2Y * closePrice1S2Y
                fund2ValueS2Y = units2S2Y * closePrice2S2Y
                fund3ValueS2Y = units3S2Y * closePrice3S2Y
                fund4ValueS2Y = units4S2Y * closePrice4S2Y

                If open3S2 = 0 Or fund3ValueS2 + fund4ValueS2 = 0 Then
                    share3S2 = 0
                    share4S2 = 0
                Else
                    share3S2 = fund3ValueS2 / (fund3ValueS2 + fund4ValueS2)
                    share4S2 = fund4ValueS2 / (fund3ValueS2 + fund4ValueS2)
                End If
                If open3S2Y = 0 Or fund3ValueS2Y + fund4ValueS2Y = 0 Then
                    share3S2Y = 0
                    share4S2Y = 0
                Else
                    share3S2Y = fund3ValueS2Y / (fund3ValueS2Y + fund4ValueS2Y)
                    share4S2Y = fund4ValueS2Y / (fund3ValueS2Y + fund4ValueS2Y)
                End If

                ' Scenario 2 loyalty and additions follow the same rules as scenario 1.
                If month = 12 Then
                    If productId = "WB2" Or productId = "GWP" Or productId = "UA8" Then
                        loyaltyS2 = (loyaltyRate + IIf(policyYear > premiumPayingTerm, 0, ppLoyaltyRate)) * (quarterFundS2 / 8)
                        loyaltyS2Y = (loyaltyRate + IIf(policyYear > premiumPayingTerm, 0, ppLoyaltyRate)) * (quarterFundS2Y / 8)
                    Else
                        loyaltyS2 = (loyaltyRate + IIf(policyYear > premiumPayingTerm, 0, ppLoyaltyRate)) * (fundSumYearlyS2 / 12)
                        loyaltyS2Y = (loyaltyRate + IIf(policyYear > premiumPayingTerm, 0, ppLoyaltyRate)) * (fundSumYearlyS2Y / 12)
                    End If

                    If policyYear = 5 Then
                        additionS2 = loyaltyS2 + boosterS2 + fund1ValueS2
                        additionS2Y = loyaltyS2Y + boosterS2Y + fund1ValueS2Y
                    ElseIf policyYear = 10 Then
                        additionS2 = loyaltyS2 + boosterS2 + fund2ValueS2
                        additionS2Y = loyaltyS2Y + boosterS2Y + fund1ValueS2Y
                    Else
                        additionS2 = loyaltyS2 + boosterS2
                        additionS2Y = loyaltyS2Y + boosterS2Y
                    End If
                Else
                    loyaltyS2 = 0
                    additionS2 = loyaltyS2
                    loyaltyS2Y = 0
                    additionS2Y = loyaltyS2Y
                End If

                ' Scenario 2 maturity value, which becomes the last entry of its cash flows.
                If month = 12 And policyYear = term Then
                    finalFundS2Y = loyaltyS2Y + boosterS2Y + fundS2Y
                End If

                ' Next month's scenario 2 opening base.
                fundEndS2 = loyaltyS2 + fundS2 + boosterS2
                fundEndS2Y = loyaltyS2Y + fundS2Y + boosterS2Y

                loyaltyYearly2 = loyaltyS2 + loyaltyYearly2
                boosterYearly2 = boosterS2 + boosterYearly2

                ' Scenario 2 rolling arrays for GWP and UA8, shifted after fundEndS2 is known.
                If productId = "GWP" Or productId = "UA8" Then
                    fundPrevS2(month - 1) = fundCurS2(month - 1)
                    fundPrevS2Y(month - 1) = fundCurS2Y(month - 1)
                    fundCurS2(month - 1) = fundEndS2
                    fundCurS2Y(month - 1) = fundEndS2Y
                End If

                ' Scenario 2 counter, wrapping at 25 like monthCounter1.
                monthCounter2 = monthCounter2 + 1
                If monthCounter2 = 25 Then
                    monthCounter2 = 1
                End If
                ' Advanced last, so every step above sees the same month for both scenarios.
                month = month + 1
            Loop While month <= 12

            ' Scenario 1 yearly values
            premiumsToDate1 = premiumsToDate1 + premiumScene1
            ' Allocation and top-up charges before tax; amountInvested is after tax.
            allocationChargeTotal = allocationChargesYearly + topUpChargesYearly
            ' A net premium of 9,292 and a net top-up of 4,882 for the year show 14,174 as
            ' available for investment.
            amountInvested1 = netPremiumYearly + netTopUpYearly
            ' Yearly figures are copied into the row variables before the totals are cleared
            ' below.
            mortalityOut1 = mortalityYearly1
            ' The year's service tax covers premium-side, charge and fund taxes together.
            serviceTaxOut1 = serviceTaxYearly1
            ' adminCharge is a monthly amount, deducted in each of the 12 months.
            adminOut1 = adminCharge * 12
            ' Other charges are the rider charges, ADBR plus IBR, before tax.
            otherOut1 = riderChargesYearly1
            ' FMC and GC totals are reported in money. They were already taken through the unit
            ' prices and are not deducted again.
            fmcOut1 = fmcYearly1
            gcOut1 = gcYearly1
            loyaltyOut1 = loyaltyYearly1
            ' boosterOut1 and loyaltyOut1 both hold only the month 12 amounts.
            boosterOut1 = boosterYearly1

            ' boosterYearly equals the month 12 booster, because the booster is paid only in month
            ' 12.
            fundAtEnd1 = fundS1 + loyaltyS1 + boosterYearly1
            ' No surrender value is shown in years 1 to 4; from year 5 it equals the fund.
            If policyYear > 4 Then
                surrender1 = fundAtEnd1
            Else
                surrender1 = 0
            End If

            ' WB2 with more than one premium and entry age under 50 pays sum assured plus fund, at
            ' least 105% of premiums; otherwise it pays the largest of sum assured, fund and 105%
            ' of premiums. Sum assured 500,000, fund 200,000 and premiums 150,000 give 700,000 in
            ' the first case and 500,000 in the second.
            If productId = "WB2" Then
                ' The 105% floor here uses premiumsToDate1, the running total of yearly premiums
                ' with top-ups, while the sum at risk uses the monthly payments.
                deathBenefit1 = IIf(IIf(premiumPayingTerm = 1, 0, IIf(age >= 50, 0, 1)) = 1, Max(sumAssuredOnDeath + fundAtEnd1, 1.05 * premiumsToDate1), Max(sumAssuredOnDeath, Max(fundAtEnd1, 1.05 * premiumsToDate1)))
            ElseIf productId = "UA8" Then
                ' UA8 leaves the fund out of the death benefit.
                deathBenefit1 = Max(sumAssuredOnDeath, 1.05 * premiumsToDate1)
            Else
                ' Sum assured 500,000, fund 620,000 and premiums 150,000 give 620,000, because the
                ' fund is the largest.
                deathBenefit1 = Max(sumAssuredOnDeath, Max(fundAtEnd1, 1.05 * premiumsToDate1))
            End If

            ' Commission is paid on the premium of the year, top-up included, within the premium
            ' paying term, plus 2% of the top-up. An annual premium of 90,000 and a top-up of
            ' 10,000 at rate 0.06 give 6,000 + 200 = 6,200.
            commissionRate = getCommisionRate(productId, premiumPayingTerm, salesChannel, policyYear, PPF)
            If policyYear <= premiumPayingTerm Then
                commission = premiumScene1 * commissionRate
            Else
                commission = 0
            End If
            ' The 2% on the top-up applies in every year the input holds a top-up, inside or after
            ' the premium paying term.
            topUpCommission = additionInPpt(policyYear - 1) * 0.02
            totalCommission = commission + topUpCommission
            ' commission1 is the row value, and scenario 2 copies it.
            commission1 = totalCommission

            ' Adds back the fund charges of the year with tax and takes out the additions, giving
            ' the fund before fund management charges. GWP also adds back the guarantee charge,
            ' and UA8 keeps the booster in.
            If productId = "GWP" Then
                ' A fund of 200,000 with fund management 2,000 and guarantee 500, tax 0.18 and no
                ' additions gives 202,950.
                fundBeforeFmc1 = fundAtEnd1 + (gcOut1 + fmcOut1) * (1 + serviceTax) - (loyaltyOut1 + boosterOut1)
            ElseIf productId = "UA8" Then
                ' UA8 takes out loyalty only, so its booster stays in the figure.
                fundBeforeFmc1 = fundAtEnd1 - loyaltyOut1 + fmcOut1 * (1 + serviceTax)
            Else
                ' Other products add back only the taxed fund management charge; the guarantee
                ' charge stays deducted.
                fundBeforeFmc1 = fundAtEnd1 - loyaltyOut1 - boosterOut1 + fmcOut1 * (1 + serviceTax)
            End If

            ' Scenario 2 yearly values
            premiumsToDate2 = premiumsToDate2 + premiumScene2
            ' Premium-side figures do not depend on growth, so scenario 2 reuses those of scenario
            ' 1.
            allocationChargeTotal2 = allocationChargeTotal
            amountInvested2 = amountInvested1
            ' From here scenario 2 uses its own totals, because mortality, fund charges and
            ' additions depend on the fund path.
            mortalityOut2 = mortalityYearly2
            serviceTaxOut2 = serviceTaxYearly2
            adminOut2 = adminCharge * 12
            otherOut2 = riderChargesYearly2
            fmcOut2 = fmcYearly2
            gcOut2 = gcYearly2
            loyaltyOut2 = loyaltyYearly2
            boosterOut2 = boosterYearly2

            ' The same year-end rule as scenario 1: the month 12 close value plus the month 12
            ' loyalty and booster.
            fundAtEnd2 = fundS2 + loyaltyS2 + boosterYearly2
            If policyYear > 4 Then
                surrender2 = fundAtEnd2
            Else
                surrender2 = 0
            End If

            If productId = "WB2" Then
                ' The same WB2 rule as scenario 1, using scenario 2's fund and premium total.
                deathBenefit2 = IIf(IIf(premiumPayingTerm = 1, 0, IIf(age >= 50, 0, 1)) = 1, Max(sumAssuredOnDeath + fundAtEnd2, 1.05 * premiumsToDate2), Max(sumAssuredOnDeath, Max(fundAtEnd2, 1.05 * premiumsToDate2)))
            ElseIf productId = "UA8" Then
                deathBenefit2 = Max(sumAssuredOnDeath, 1.05 * premiumsToDate2)
            Else
                ' Other products use the largest of sum assured, fund and 105% of premiums, as in
                ' scenario 1.
                deathBenefit2 = Max(sumAssuredOnDeath, Max(fundAtEnd2, 1.05 * premiumsToDate2))
            End If

            ' Commission depends only on premiums, so scenario 2 shows the same amount.
            commission2 = commission1

            If productId = "GWP" Then
                ' The same product adjustments as scenario 1, on scenario 2's totals.
                fundBeforeFmc2 = fundAtEnd2 + (gcOut2 + fmcOut2) * (1 + serviceTax) - (loyaltyOut2 + boosterOut2)
            ElseIf productId = "UA8" Then
                fundBeforeFmc2 = fundAtEnd2 - loyaltyOut2 + fmcOut2 * (1 + serviceTax)
            Else
                fundBeforeFmc2 = fundAtEnd2 - loyaltyOut2 - boosterOut2 + fmcOut2 * (1 + serviceTax)
            End If

            ' Reset the yearly totals
            allocationChargesYearly = 0
            netPremiumYearly = 0
            topUpChargesYearly = 0
            netTopUpYearly = 0
            mortalityYearly1 = 0
            mortalityYearly2 = 0
            serviceTaxYearly1 = 0
            serviceTaxYearly2 = 0
            fmcYearly1 = 0
            fmcYearly2 = 0
            gcYearly1 = 0
            gcYearly2 = 0
            fundSumYearlyS1 = 0
            fundSumYearlyS2 = 0
            loyaltyYearly1 = 0
            loyaltyYearly2 = 0
            fundSumYearlyS2Y = 0
            fundSumYearlyS1Y = 0
            boosterYearly1 = 0
            boosterYearly2 = 0
            riderChargesYearly1 = 0
            riderChargesYearly2 = 0
            ' Quarter sums are cleared too, so in years 1 and 2, where no sum is made, month 12
            ' reads 0.
            quarterFundS1 = 0
            quarterFundS1Y = 0
            quarterFundS2 = 0
            quarterFundS2Y = 0

            ' The yield is worked out once, in the last year, so earlier rows carry 0.
            ' Financial.IRR needs at least one negative and one positive entry and throws
            ' otherwise.
            If policyYear = term Then
                ' Index 12 * term is one past the last payment, index 120 for a 10-year term. Both
                ' scenarios take their maturity value from the Y track.
                cashFlowsS1(12 * policyYear) = finalFundS1Y
                cashFlowsS2(12 * policyYear) = finalFundS2Y
                ' IRR is called with a guess of 0 and returns the rate per period of the array,
                ' here per month.
                monthlyIrr1 = IRR(cashFlowsS1, 0)
                ' Both IRR calls run only in the final year, one per scenario.
                monthlyIrr2 = IRR(cashFlowsS2, 0)
                ' A monthly rate of 0.005 annualises to 1.005 ^ 12 - 1, about 0.0617, shown as
                ' 6.17.
                yieldScene1 = Pow(1 + monthlyIrr1, 12) - 1
                ' The same annualising for scenario 2.
                yieldScene2 = Pow(1 + monthlyIrr2, 12) - 1
            End If

            ' Each row is a new object, filled only in this year's pass.
            result(policyYear - 1) = New TraditionalOutputParameters
            result(policyYear - 1).Year = policyYear
            ' Attained age for the year, which is the entry age in year 1.
            result(policyYear - 1).Age = currentAge

            ' Scenario 1 columns come from the upper growth rate and scenario 2 columns from the
            ' lower.
            result(policyYear - 1).annualisedPremium_Scene1 = premiumScene1
            result(policyYear - 1).premiumAllocationCharge_Scene1 = allocationChargeTotal
            result(policyYear - 1).amtAvailableForInvestment_Scene1 = amountInvested1
            result(policyYear - 1).mortalityCharge_Scene1 = mortalityOut1
            result(policyYear - 1).serviceTaxYearly_Scene1 = serviceTaxOut1
            result(policyYear - 1).polAdminChargeYearly_Scene1 = adminOut1
            result(policyYear - 1).otherCharges_Scene1 = otherOut1
            result(policyYear - 1).totalFMCYearly_Scene1 = fmcOut1
            result(policyYear - 1).totalGCYearly_Scene1 = gcOut1
            result(policyYear - 1).loyaltyAdditionYearly_Scene1 = loyaltyOut1
            result(policyYear - 1).wealthBoosterYearly_Scene1 = boosterOut1
            result(policyYear - 1).fundAtEnd_Scene1 = fundAtEnd1
            result(policyYear - 1).surrenderValue_Scene1 = surrender1
            result(policyYear - 1).deathBenefit_Scene1 = deathBenefit1
            result(policyYear - 1).commisionBrokerage_Scene1 = commission1
            result(policyYear - 1).fundBeforeFMC_Scene1 = fundBeforeFmc1

            ' Scenario 2 columns take the lower-rate figures; the premium-side ones equal scenario
            ' 1's.
            result(policyYear - 1).annualisedPremium_Scene2 = premiumScene2
            result(policyYear - 1).premiumAllocationCharge_Scene2 = allocationChargeTotal
            result(policyYear - 1).amtAvailableForInvestment_Scene2 = amountInvested2
            result(policyYear - 1).premiumAllocationCharge_Scene2 = allocationChargeTotal2
            result(policyYear - 1).mortalityCharge_Scene2 = mortalityOut2
            result(policyYear - 1).serviceTaxYearly_Scene2 = serviceTaxOut2
            result(policyYear - 1).polAdminChargeYearly_Scene2 = adminOut2
            result(policyYear - 1).otherCharges_Scene2 = otherOut2
            result(policyYear - 1).totalFMCYearly_Scene2 = fmcOut2
            result(policyYear - 1).totalGCYearly_Scene2 = gcOut2
            result(policyYear - 1).loyaltyAdditionYearly_Scene2 = loyaltyOut2
            result(policyYear - 1).wealthBoosterYearly_Scene2 = boosterOut2
            result(policyYear - 1).fundAtEnd_Scene2 = fundAtEnd2
            result(policyYear - 1).surrenderValue_Scene2 = surrender2
            result(policyYear - 1).deathBenefit_Scene2 = deathBenefit2
            result(policyYear - 1).commisionBrokerage_Scene2 = commission2
            result(policyYear - 1).fundBeforeFMC_Scene2 = fundBeforeFmc2

            ' annualIRR10 and YieldScene1 get the same value, as do annualIRR6 and YieldScene2: a
            ' percent with two decimals.
            result(policyYear - 1).annualIRR10 = Math.Round(yieldScene1 * 100, 2)
            result(policyYear - 1).annualIRR6 = Math.Round(yieldScene2 * 100, 2)
            ' Math.Round with no digits rounds to a whole number, with halves going to the even
            ' neighbour, so 1,234.5 shows as 1,234.
            result(policyYear - 1).AnnualPremium = Math.Round(premiumScene1)
            result(policyYear - 1).YieldScene1 = Math.Round(yieldScene1 * 100, 2)
            result(policyYear - 1).YieldScene2 = Math.Round(yieldScene2 * 100, 2)
        Next

        ' Each row's own Round method runs before the array is returned.
        For Each toValidate As TraditionalOutputParameters In result
            toValidate.Round()
        Next
        ' With a term of 0, the empty array is returned as it is.
        Return result
    End Function

    ''' <summary>
    ''' Per-unit charge fraction per product and fund type, applied to the grown price each month.
    ''' An unlisted product or type falls through and returns 0, which means no charge.
    ''' </summary>
    Private Function getFmcMultiplier(ByVal productId As String, ByVal fundType As Integer) As Double

        ' For a listed product, a fund type outside 1 to 7 also falls through and returns 0.
        Select Case productId
            ' EL2 and EW2 hold identical values for every fund type.
            Case "EL2"
                Select Case fundType
                    Case 1
                        Return 0.0010410372741405847
                    Case 2
                        Return 0.0010410372741405847
                    Case 3
                        Return 0.0011243882066516164
                    Case 4
                        Return 0.0006248111454916216
                    Case 5
                        Return 0.001124161725281925
                    Case 6
                        Return 0.0011243882066516164
                    Case 7
                        Return 0.0011243882066516164
                End Select

            ' WB2 and UA8 hold identical values, with a lower value for fund 4 than for the
            ' others.
            Case "WB2"
                Select Case fundType
                    Case 1
                        Return 0.0011243882066516164
                    Case 2
                        Return 0.0011243882066516164
                    Case 3
                        Return 0.0011243882066516164
                    Case 4
                        Return 0.0006248111454916216
                    Case 5
                        Return 0.0011243882066516164
                    Case 6
                        Return 0.0011243882066516164
                    Case 7
                        Return 0.0011243882066516164
                End Select

            Case "EW2"
                Select Case fundType
                    Case 1
                        Return 0.0010410372741405847
                    Case 2
                        Return 0.0010410372741405847
                    Case 3
                        Return 0.0011243882066516164
                    Case 4
                        Return 0.0006248111454916216
                    Case 5
                        Return 0.001124161725281925
                    Case 6
                        Return 0.0011243882066516164
                    Case 7
                        Return 0.0011243882066516164
                End Select

            ' GWP charges only fund 3; every other slot gives 0.
            Case "GWP"
                Select Case fundType
                    Case 1
                        Return 0.0
                    Case 2
                        Return 0.0
                    Case 3
                        Return 0.001124161725281925
                    Case 4
                        Return 0.0
                    Case 5
                        Return 0.0
                    Case 6
                        Return 0.0
                    Case 7
                        Return 0.0
                End Select
            Case "UA8"
                Select Case fundType
                    Case 1
                        Return 0.0011243882066516164
                    Case 2
                        Return 0.0011243882066516164
                    Case 3
                        Return 0.0011243882066516164
                    Case 4
                        Return 0.0006248111454916216
                    Case 5
                        Return 0.0011243882066516164
                    Case 6
                        Return 0.0011243882066516164
                    Case 7
                        Return 0.0011243882066516164
                End Select

        End Select
    End Function

    ''' <summary>
    ''' Same layout for the guarantee charge; it affects only the plain track, never the Y prices.
    ''' </summary>
    Private Function getGcMultiplier(ByVal productId As String, ByVal fundType As Integer) As Double

        ' As in getFmcMultiplier, a fund type outside 1 to 7 gives 0.
        Select Case productId

            ' EL2 and EW2 charge funds 1, 2 and 5, with fund 5 at a higher rate than funds 1 and
            ' 2.
            Case "EL2"
                Select Case fundType
                    Case 1
                        Return 0.00020820745482811692
                    Case 2
                        Return 0.00020820745482811692
                    Case 3
                        Return 0.0
                    Case 4
                        Return 0.0
                    Case 5
                        Return 0.0004163561945488611
                    Case 6
                        Return 0.0
                    Case 7
                        Return 0.0
                End Select

            ' WB2 and UA8 return 0 for every fund, so their plain and Y prices differ only by the
            ' tax on the fund management charge.
            Case "WB2"
                Select Case fundType
                    Case 1
                        Return 0.0
                    Case 2
                        Return 0.0
                    Case 3
                        Return 0.0
                    Case 4
                        Return 0.0
                    Case 5
                        Return 0.0
                    Case 6
                        Return 0.0
                    Case 7
                        Return 0.0
                End Select

            Case "EW2"
                Select Case fundType
                    Case 1
                        Return 0.00020820745482811692
                    Case 2
                        Return 0.00020820745482811692
                    Case 3
                        Return 0.0
                    Case 4
                        Return 0.0
                    Case 5
                        Return 0.0004163561945488611
                    Case 6
                        Return 0.0
                    Case 7
                        Return 0.0
                End Select

            ' GWP charges only fund 3, the same fund that carries its fund management charge.
            Case "GWP"
                Select Case fundType
                    Case 1
                        Return 0.0
                    Case 2
                        Return 0.0
                    Case 3
                        Return 0.0004163561945488611
                    Case 4
                        Return 0.0
                    Case 5
                        Return 0.0
                    Case 6
                        Return 0.0
                    Case 7
                        Return 0.0
                End Select
            Case "UA8"
                Select Case fundType
                    Case 1
                        Return 0.0
                    Case 2
                        Return 0.0
                    Case 3
                        Return 0.0
                    Case 4
                        Return 0.0
                    Case 5
                        Return 0.0
                    Case 6
                        Return 0.0
                    Case 7
                        Return 0.0
                End Select

        End Select
    End Function

    ''' <summary>
    ''' The rider term is the least of policy term, years to age 65 and 25, so age 45 with term 30
    ''' gives 20. GWP has no riders. Above age 65 the result is negative.
    ''' </summary>
    Private Function getRiderTerm(ByVal productId As String, ByVal riderType As String, ByVal term As Integer, ByVal age As Integer) As Integer
        ' riderType is upper-cased before comparing, so "adbr" matches "ADBR"; any other rider
        ' name returns 0.
        Select Case productId
            Case "EL2"
                ' Age 30 with term 40 gives Min(40, 35, 25) = 25; age 60 with term 15 gives 5.
                If riderType.ToUpper() = "ADBR" Then
                    Return Min(Min(term, 65 - age), 25)
                ElseIf riderType.ToUpper() = "IBR" Then
                    Return Min(Min(term, 65 - age), 25)
                End If

            Case "WB2"
                If riderType.ToUpper() = "ADBR" Then
                    Return Min(Min(term, 65 - age), 25)
                ElseIf riderType.ToUpper() = "IBR" Then
                    Return Min(Min(term, 65 - age), 25)
                End If

            Case "EW2"
                If riderType.ToUpper() = "ADBR" Then
                    Return Min(Min(term, 65 - age), 25)
                ElseIf riderType.ToUpper() = "IBR" Then
                    Return Min(Min(term, 65 - age), 25)
                End If

            ' GWP returns 0 for both riders.
            Case "GWP"
                If riderType.ToUpper() = "ADBR" Then
                    Return 0
                ElseIf riderType.ToUpper() = "IBR" Then
                    Return 0
                End If

            Case "UA8"
                If riderType.ToUpper() = "ADBR" Then
                    Return Min(Min(term, 65 - age), 25)
                ElseIf riderType.ToUpper() = "IBR" Then
                    Return Min(Min(term, 65 - age), 25)
                End If

        End Select
    End Function
    ''' <summary>
    ''' ADBR is a flat 0.9 rate. The IBR rate comes from a lookup keyed on riderTerm - 9 and age, so
    ''' a 20-year rider reads key 11. UA8 returns 0 for IBR when the term is 0 or less, as happens
    ''' when no IBR term was given.
    ''' </summary>
    Private Function getRiderChargeMonthly(ByVal productId As String, ByVal riderType As String, ByVal riderTerm As Integer, ByVal age As Integer) As Double
        ' A fresh EBIParameters is created on every call, for every product, and kept in the
        ' field.
        objParameterToRead = New EBIParameters
        Select Case productId
            Case "EL2"
                If riderType.ToUpper() = "ADBR" Then
                    Return 0.9
                ElseIf riderType.ToUpper() = "IBR" Then
                    ' A 10-year rider reads key 1 and a 25-year rider reads key 16.
                    Return objParameterToRead.getValueLookUp("ELII_IBRiderCharge", riderTerm - 9, age)
                End If

            Case "WB2"
                If riderType.ToUpper() = "ADBR" Then
                    Return 0.9
                ElseIf riderType.ToUpper() = "IBR" Then
                    Return objParameterToRead.getValueLookUp("ELII_IBRiderCharge", riderTerm - 9, age)
                End If

            Case "EW2"
                If riderType.ToUpper() = "ADBR" Then
                    Return 0.9
                ElseIf riderType.ToUpper() = "IBR" Then
                    Return objParameterToRead.getValueLookUp("ELII_IBRiderCharge", riderTerm - 9, age)
                End If

            ' GWP has no rider charges.
            Case "GWP"
                If riderType.ToUpper() = "ADBR" Then
                    Return 0.0
                ElseIf riderType.ToUpper() = "IBR" Then
                    Return 0.0
                End If

            ' UA8 reads its IBR rate from dbUtility.getIBRCharge with the rider term and age, not
            ' from the EBIParameters lookup.
            Case "UA8"
                If riderType.ToUpper() = "ADBR" Then
                    Return 0.9
                ElseIf riderType.ToUpper() = "IBR" Then
                    Dim dbu As New dbUtility
                    If riderTerm > 0 Then
                        Return dbUtility.getIBRCharge("sksuper", riderTerm, age)
                    Else
                        Return 0
                    End If
                End If

        End Select
    End Function
    ''' <summary>
    ''' Reads one mortality rate from the Jet database, once per policy year. A sum assured up to
    ''' 1,000,000 uses column 1, above that and under 5,000,000 column 2, and 5,000,000 or more
    ''' column 3.
    ''' </summary>
    Private Function getMortalityRate(ByVal productId As String, ByVal currentAge As Integer, ByVal gender As String, ByVal sumAssured As Double) As Double
        ' A new connection is opened on every call; with one call per policy year, a 20-year term
        ' opens 20 connections.
        Dim connection As New OleDbConnection(), command As OleDbCommand = New OleDbCommand(), commandGreaterThanAge2 As OleDbCommand = New OleDbCommand(), connectionString As String = dbUtility.getDbPath()
        Dim returnValue As Double
        ' The Jet provider reads the database file at the path dbUtility.getDbPath returns.
        connection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + connectionString + ";Persist Security Info=False"
        ' The Finally block disposes the connection whether the query succeeds or throws. There is
        ' no Catch, so errors reach the caller.
        Try
        ' Open runs inside Try, so a failed open still reaches the Finally block.
        connection.Open()
        objParameterToRead = New EBIParameters
        Dim SAslab_WBII As Integer, SAslab_EBI As Integer, SAslab_EW2 As Integer, SAslab_GWP As Integer, SAslab_sksuper As Integer
        ' sumAssured here is whatever the caller passes, which in generateEBIULIP is
        ' ebiInput.DeathBenefit.
        Select Case productId
            Case "EL2"

                ' The slab number becomes the bracketed column name, so 2,500,000 reads column [2]
                ' and exactly 5,000,000 reads column [3].
                If sumAssured <= 1000000 Then
                    SAslab_WBII = 1
                ElseIf (sumAssured > 1000000 And sumAssured < 5000000) Then
                    SAslab_WBII = 2
                Else
                    SAslab_WBII = 3
                End If

                ' Gender text other than male or female, in any case, matches neither branch and
                ' returns 0.
                If gender.ToString().ToLower() = "male" Then
                    ' The Integer age is appended to the query text, so age 35 in slab 1 reads
                    ' column [1] of the row whose age is 35.
                    command.CommandText = "Select WBII_MortalityRate.[" & SAslab_WBII & "] from  WBII_MortalityRate Where age=" & currentAge
                    command.CommandType = CommandType.Text
                    command.Connection = connection
                    ' ExecuteScalar returns Nothing when no row matches the age, and that converts
                    ' to 0; a DBNull cell cannot convert to Double and throws.
                    returnValue = command.ExecuteScalar()
                    command.Dispose()
                ElseIf gender.ToString().ToLower() = "female" Then
                    ' Female lives read the table two years younger, never below age 0. Ages 76 to
                    ' 80 use the fixed rates below, and a female above 80 gets 0.
                    If currentAge <= 2 Then
                        ' Female ages 0, 1 and 2 all read the row for age 0.
                        command.CommandText = "Select WBII_MortalityRate.[" & SAslab_WBII & "] from WBII_MortalityRate Where age=" & 0
                        command.CommandType = CommandType.Text
                        command.Connection = connection
                        returnValue = command.ExecuteScalar()
                        command.Dispose()

                    ElseIf (currentAge > 2 And currentAge < 76) Then
                        ' A female aged 30 reads the row for age 28.
                        commandGreaterThanAge2.CommandText = "Select WBII_MortalityRate.[" & SAslab_WBII & "] from WBII_MortalityRate Where age=" & currentAge - 2
                        commandGreaterThanAge2.CommandType = CommandType.Text
                        commandGreaterThanAge2.Connection = connection
                        returnValue = commandGreaterThanAge2.ExecuteScalar()
                        commandGreaterThanAge2.Dispose()
                    ElseIf currentAge = 76 Then
                        returnValue = 63.75
                    ElseIf currentAge = 77 Then
                        returnValue = 71.25
                    ElseIf currentAge = 78 Then
                        returnValue = 79.58
                    ElseIf currentAge = 79 Then
                        returnValue = 88.81
                    ElseIf currentAge = 80 Then
                        returnValue = 99.06
                    End If
                End If
            ' WB2 reads the same table with the same slabs and female rules as EL2.
            Case "WB2"
                If sumAssured <= 1000000 Then
                    SAslab_EBI = 1

                ElseIf (sumAssured > 1000000 And sumAssured < 5000000) Then

                    SAslab_EBI = 2
                Else
                    SAslab_EBI = 3
                End If
                If gender.ToString().ToLower() = "male" Then
                    command.CommandText = "Select WBII_MortalityRate.[" & SAslab_EBI & "] from  WBII_MortalityRate Where age=" & currentAge
                    command.CommandType = CommandType.Text
                    command.Connection = connection
                    returnValue = command.ExecuteScalar()
                    command.Dispose()
                ElseIf gender.ToString().ToLower() = "female" Then
                    If currentAge <= 2 Then
                        command.CommandText = "Select WBII_MortalityRate.[" & SAslab_EBI & "] from WBII_MortalityRate Where age=" & 0
                        command.CommandType = CommandType.Text
                        command.Connection = connection
                        returnValue = command.ExecuteScalar()
                        command.Dispose()
                    ElseIf (currentAge > 2 And currentAge < 76) Then
                        commandGreaterThanAge2.CommandText = "Select WBII_MortalityRate.[" & SAslab_EBI & "] from WBII_MortalityRate Where age=" & currentAge - 2
                        commandGreaterThanAge2.CommandType = CommandType.Text
                        commandGreaterThanAge2.Connection = connection
                        returnValue = commandGreaterThanAge2.ExecuteScalar()
                        commandGreaterThanAge2.Dispose()
                    ElseIf currentAge = 76 Then
                        returnValue = 63.75
                    ElseIf currentAge = 77 Then
                        returnValue = 71.25
                    ElseIf currentAge = 78 Then
                        returnValue = 79.58
                    ElseIf currentAge = 79 Then
                        returnValue = 88.81
                    ElseIf currentAge = 80 Then
                        returnValue = 99.06
                    End If
                End If
            ' EW2 also reads that table with the same rules.
            Case "EW2"

                If sumAssured <= 1000000 Then
                    SAslab_EW2 = 1

                ElseIf (sumAssured > 1000000 And sumAssured < 5000000) Then

                    SAslab_EW2 = 2
                Else
                    SAslab_EW2 = 3
                End If
                If gender.ToString().ToLower() = "male" Then
                    command.CommandText = "Select WBII_MortalityRate.[" & SAslab_EW2 & "] from  WBII_MortalityRate Where age=" & currentAge
                    command.CommandType = CommandType.Text
                    command.Connection = connection
                    returnValue = command.ExecuteScalar()
                    command.Dispose()
                ElseIf gender.ToString().ToLower() = "female" Then
                    If currentAge <= 2 Then
                        command.CommandText = "Select WBII_MortalityRate.[" & SAslab_EW2 & "] from WBII_MortalityRate Where age=" & 0
                        command.CommandType = CommandType.Text
                        command.Connection = connection
                        returnValue = command.ExecuteScalar()
                        command.Dispose()
                    ElseIf (currentAge > 2 And currentAge < 76) Then
                        commandGreaterThanAge2.CommandText = "Select WBII_MortalityRate.[" & SAslab_EW2 & "] from WBII_MortalityRate Where age=" & currentAge - 2
                        commandGreaterThanAge2.CommandType = CommandType.Text
                        commandGreaterThanAge2.Connection = connection
                        returnValue = commandGreaterThanAge2.ExecuteScalar()
                        commandGreaterThanAge2.Dispose()
                    ElseIf currentAge = 76 Then
                        returnValue = 63.75
                    ElseIf currentAge = 77 Then
                        returnValue = 71.25
                    ElseIf currentAge = 78 Then
                        returnValue = 79.58
                    ElseIf currentAge = 79 Then
                        returnValue = 88.81
                    ElseIf currentAge = 80 Then
                        returnValue = 99.06
                    End If
                End If
            ' GWP reads its own table with the same slab boundaries.
            Case "GWP"

                If sumAssured <= 1000000 Then
                    SAslab_GWP = 1

                ElseIf (sumAssured > 1000000 And sumAssured < 5000000) Then

                    SAslab_GWP = 2
                Else
                    SAslab_GWP = 3
                End If
                If gender.ToString().ToLower() = "male" Then
                    command.CommandText = "Select GWP_MortalityRate.[" & SAslab_GWP & "] from  GWP_MortalityRate Where age=" & currentAge
                    command.CommandType = CommandType.Text
                    command.Connection = connection
                    returnValue = command.ExecuteScalar()
                    command.Dispose()
                ElseIf gender.ToString().ToLower() = "female" Then
                    ' GWP has no fixed rates for older ages; every female age reads two years
                    ' younger, floored at 0.
                    command.CommandText = "Select GWP_MortalityRate.[" & SAslab_GWP & "] from GWP_MortalityRate Where age=" & Max(0, currentAge - 2)
                    command.CommandType = CommandType.Text
                    command.Connection = connection
                    returnValue = command.ExecuteScalar()
                    command.Dispose()
                End If
            ' UA8 reads its own table. Females from 0 to 75 read two years younger, floored at 0,
            ' and a negative age matches no branch and gives 0.
            Case "UA8"
                If sumAssured <= 1000000 Then
                    SAslab_sksuper = 1

                ElseIf (sumAssured > 1000000 And sumAssured < 5000000) Then
                    SAslab_sksuper = 2
                Else
                    SAslab_sksuper = 3
                End If
                If gender.ToString().ToLower() = "male" Then
                    command.CommandText = "Select sksuper_MortalityRate.[" & SAslab_sksuper & "] from  sksuper_MortalityRate Where age=" & currentAge
                    command.CommandType = CommandType.Text
                    command.Connection = connection
                    returnValue = command.ExecuteScalar()
                    command.Dispose()
                ElseIf gender.ToString().ToLower() = "female" Then
                    If currentAge >= 0 And currentAge < 76 Then
                        command.CommandText = "Select sksuper_MortalityRate.[" & SAslab_sksuper & "] from sksuper_MortalityRate Where age=" & Max(0, currentAge - 2)
                        command.CommandType = CommandType.Text
                        command.Connection = connection
                        returnValue = command.ExecuteScalar()
                        command.Dispose()
                    ElseIf currentAge = 76 Then
                        ' UA8 uses the same fixed rates for female ages 76 to 80 as EL2, WB2 and
                        ' EW2.
                        returnValue = 63.75
                    ElseIf currentAge = 77 Then
                        returnValue = 71.25
                    ElseIf currentAge = 78 Then
                        returnValue = 79.58
                    ElseIf currentAge = 79 Then
                        returnValue = 88.81
                    ElseIf currentAge = 80 Then
                        returnValue = 99.06
                    End If
                End If

        End Select
        ' Returning inside Try still runs the Finally block before the method leaves.
        Return returnValue
        Finally
            ' Disposing the connection also closes it.
            connection.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' UA8 looks up the years of premium left, PPT + 1 - counterY, so PPT 10 in year 3 gives key 8
    ''' and 6.13. Keys outside 1 to 25 match no case and leave 0.
    ''' </summary>
    Public Shared Function getPWBFactor(ByVal productId As String, ByVal PPT As Integer, ByVal mode As String, ByVal counterY As Integer) As Double
        ' Shared, so it needs no instance. Ids other than UA8 return 0, whether they are listed or
        ' not.
        Select Case productId
            Case "EL2"
                Return 0.0

            ' ULA5 and ULA3 are listed only to return 0.
            Case "ULA5"
                Return 0.0

            Case "UA8"
                ' PPT 20 in year 1 gives key 20 and 13.4. In the last premium year the key is 1
                ' and the table gives 0.
                Select Case PPT + 1 - counterY
                    Case 1
                        getPWBFactor = 0.0
                    Case 2
                        getPWBFactor = 0.99
                    Case 3
                        getPWBFactor = 1.93
                    Case 4
                        getPWBFactor = 2.84
                    Case 5
                        getPWBFactor = 3.71
                    Case 6
                        getPWBFactor = 4.54
                    Case 7
                        getPWBFactor = 5.35
                    Case 8
                        getPWBFactor = 6.13
                    Case 9
                        getPWBFactor = 6.87
                    Case 10
                        getPWBFactor = 7.59
                    Case 11
                        getPWBFactor = 8.28
                    Case 12
                        getPWBFactor = 8.94
                    Case 13
                        getPWBFactor = 9.58
                    Case 14
                        getPWBFactor = 10.19
                    Case 15
                        getPWBFactor = 10.78
                    Case 16
                        getPWBFactor = 11.34
                    Case 17
                        getPWBFactor = 11.89
                    Case 18
                        getPWBFactor = 12.41
                    Case 19
                        getPWBFactor = 12.92
                    Case 20
                        getPWBFactor = 13.4
                    Case 21
                        getPWBFactor = 13.86
                    Case 22
                        getPWBFactor = 14.31
                    Case 23
                        getPWBFactor = 14.74
                    Case 24
                        getPWBFactor = 15.16
                    Case 25
                        getPWBFactor = 15.55

                End Select
                ' A single premium always gives 0. Any mode other than YEARLY adds 0.5, so year 3
                ' of a 10-year monthly plan gives 6.63.
                getPWBFactor = IIf(PPT = 1, 0, IIf(mode.ToUpper() = "YEARLY", getPWBFactor, getPWBFactor + 0.5))

            Case "GWP"
                Return 0.0
            Case "ULA3"
                Return 0.0
        End Select
    End Function

    ''' <summary>
    ''' Loyalty rate by policy year. Years past the last band return 0, so EL2 and EW2 pay nothing
    ''' after year 30 and GWP nothing after year 10.
    ''' </summary>
    Private Function getLoyaltyAddition(ByVal productId As String, ByVal counterY As Integer) As Double
        ' Combined with getppWiseLoyaltyAddition, EL2 in year 8 within the premium paying term
        ' uses 0.003 + 0.0025 = 0.0055.
        Select Case productId
            Case "EL2"
                If counterY <= 5 Then
                    Return 0.0
                ElseIf counterY > 5 And counterY <= 10 Then
                    Return 0.003
                ElseIf counterY > 10 And counterY <= 30 Then
                    Return 0.005

                End If
            ' WB2 and UA8 pay 0.0025 from year 6, with no upper band.
            Case "WB2"
                If counterY <= 5 Then
                    Return 0.0
                ElseIf counterY > 5 Then
                    Return 0.0025
                End If
            Case "EW2"
                If counterY <= 5 Then
                    Return 0.0
                ElseIf counterY > 5 And counterY <= 10 Then
                    Return 0.004
                ElseIf counterY > 10 And counterY <= 30 Then
                    Return 0.006
                End If
            Case "GWP"
                If counterY <= 5 Then
                    Return 0.0
                ElseIf counterY > 5 And counterY <= 10 Then
                    Return 0.0025
                End If

            Case "UA8"
                If counterY <= 5 Then
                    Return 0.0
                ElseIf counterY > 5 Then
                    Return 0.0025
                End If

        End Select
    End Function

    ''' <summary>
    ''' An extra 0.0025 from year 6 for all products but GWP; the caller adds it only within the
    ''' premium paying term.
    ''' </summary>
    Private Function getppWiseLoyaltyAddition(ByVal productId As String, ByVal counterY As Integer) As Double
        Select Case productId
            Case "EL2"
                If counterY <= 5 Then
                    Return 0.0
                ElseIf counterY > 5 Then
                    Return 0.0025

                End If
            Case "WB2"
                If counterY <= 5 Then
                    Return 0.0
                ElseIf counterY > 5 Then
                    Return 0.0025
                End If
            Case "EW2"
                If counterY <= 5 Then
                    Return 0.0
                ElseIf counterY > 5 Then
                    Return 0.0025
                End If
            Case "GWP"
                Return 0.0
            Case "UA8"
                If counterY <= 5 Then
                    Return 0.0
                ElseIf counterY > 5 Then
                    Return 0.0025
                End If

        End Select
    End Function
    ''' <summary>
    ''' Booster years are the multiples of 5 after year 5, that is 10, 15, 20 and on; GWP pays only
    ''' in year 10. WB2 and GWP pay 0.015 for a single premium and 0.0325 otherwise.
    ''' </summary>
    Private Function getwealthBoosterCharges(ByVal productId As String, ByVal counterY As Integer, ByVal ppt As Integer) As Double
        Select Case productId
            Case "EL2"
                ' In booster years EL2 pays 0.015 and EW2 0.01 whatever the premium term, while
                ' UA8 pays 0.0325.
                If counterY > 5 And counterY Mod 5 = 0 Then
                    Return 0.015
                Else
                    Return 0.0
                End If
            Case "WB2"
                If counterY > 5 And counterY Mod 5 = 0 Then
                    Return IIf(ppt = 1, 0.015, 0.0325)
                Else
                    Return 0.0
                End If
            Case "EW2"
                If counterY > 5 And counterY Mod 5 = 0 Then
                    Return 0.01
                Else
                    Return 0.0
                End If
            Case "GWP"
                If counterY = 10 Then
                    Return IIf(ppt = 1, 0.015, 0.0325)
                Else
                    Return 0.0
                End If
            Case "UA8"
                If counterY > 5 And counterY Mod 5 = 0 Then
                    Return 0.0325
                Else
                    Return 0.0
                End If
        End Select
    End Function
    ''' <summary>
    ''' Allocation rate by policy year and mode. Mode is the normalised frequency, so only YEARLY
    ''' takes the first branch, and HALF-YEARLY and MONTHLY take the second. From year 6 the rate is
    ''' a flat 0.02, except GWP, which drops to 0 once the premium paying term is over.
    ''' </summary>
    Private Function getBasePremiumCharges(ByVal productId As String, ByVal counterY As Integer, ByVal mode As String, ByVal ppt As Integer) As Double

        ' IIf evaluates both of its arms; every arm here is a constant, so that has no effect.
        Select Case productId
            Case "EL2"
                If counterY = 1 Then
                    ' For EL2 both mode arms give 0.04, so year 1 is 0.03 for a single premium and
                    ' 0.04 otherwise.
                    Return IIf(ppt = 1, 0.03, IIf(mode.ToUpper() = "YEARLY", 0.04, 0.04))
                ElseIf counterY = 2 Or counterY = 3 Then
                    Return IIf(mode.ToUpper() = "YEARLY", 0.04, 0.04)
                ElseIf counterY = 4 Or counterY = 5 Then
                    ' EL2 years 4 and 5 give 0.04 for YEARLY and 0.03 for other modes.
                    Return IIf(mode.ToUpper() = "YEARLY", 0.04, 0.03)
                Else
                    Return 0.02
                End If

            Case "WB2"
                ' WB2 yearly in year 1 charges 0.06, so 6,000 on a premium of 100,000.
                If counterY = 1 Then
                    Return IIf(ppt = 1, 0.03, IIf(mode.ToUpper() = "YEARLY", 0.06, 0.04))
                ElseIf counterY = 2 Then
                    Return IIf(mode.ToUpper() = "YEARLY", 0.05, 0.04)
                ElseIf counterY = 3 Then
                    Return IIf(mode.ToUpper() = "YEARLY", 0.04, 0.035)
                ElseIf counterY = 4 Or counterY = 5 Then
                    Return IIf(mode.ToUpper() = "YEARLY", 0.04, 0.03)
                Else
                    Return 0.02
                End If

            Case "EW2"
                If counterY = 1 Then
                    Return IIf(ppt = 1, 0.03, IIf(mode.ToUpper() = "YEARLY", 0.03, 0.04))
                ElseIf counterY = 2 Or counterY = 3 Then
                    Return IIf(mode.ToUpper() = "YEARLY", 0.03, 0.04)
                ElseIf counterY = 4 Or counterY = 5 Then
                    Return IIf(mode.ToUpper() = "YEARLY", 0.03, 0.03)
                Else
                    Return 0.02
                End If
            ' GWP returns 0 in years 2 to 5 for a single premium.
            Case "GWP"
                If counterY = 1 Then
                    Return IIf(ppt = 1, 0.03, IIf(mode.ToUpper() = "YEARLY", 0.06, 0.04))
                ElseIf counterY = 2 Then
                    Return IIf(ppt = 1, 0, IIf(mode.ToUpper() = "YEARLY", 0.05, 0.04))
                ElseIf counterY = 3 Then
                    Return IIf(ppt = 1, 0, IIf(mode.ToUpper() = "YEARLY", 0.04, 0.035))
                ElseIf counterY = 4 Or counterY = 5 Then
                    Return IIf(ppt = 1, 0, IIf(mode.ToUpper() = "YEARLY", 0.04, 0.03))
                Else
                    ' From year 6, GWP charges 0.03 for YEARLY within the premium paying term and
                    ' 0.02 for other modes; past the term the rate is 0.
                    Return IIf(counterY > ppt, 0, IIf(mode.ToUpper() = "YEARLY", 0.03, 0.02))
                End If
            Case "UA8"
                If counterY = 1 Then
                    Return IIf(ppt = 1, 0.03, IIf(mode.ToUpper() = "YEARLY", 0.06, 0.04))
                ElseIf counterY = 2 Then
                    Return IIf(mode.ToUpper() = "YEARLY", 0.05, 0.04)
                ElseIf counterY = 3 Then
                    Return IIf(mode.ToUpper() = "YEARLY", 0.04, 0.035)
                ElseIf counterY = 4 Or counterY = 5 Then
                    Return IIf(mode.ToUpper() = "YEARLY", 0.04, 0.03)
                Else
                    Return 0.02
                End If

        End Select
    End Function

    ''' <summary>
    ''' Monthly admin charge, capped at 500. EL2 and EW2 charge 400 a month in years 1 to 5, or 60
    ''' for a single premium, and 0 after.
    ''' </summary>
    Private Function getPolicyAdminCharge(ByVal productId As String, ByVal counterY As Integer, ByVal annualPremium As Double, ByVal ppt As Integer, ByVal term As Integer) As Double

        ' The cap of 500 can only bite for WB2, GWP and UA8, where the charge includes a fraction
        ' of the annual premium; EL2 and EW2 never exceed 400.
        Select Case productId
            Case "EL2"
                Return Math.Min(500, IIf(counterY > 5, 0, IIf(ppt = 1, 60, 400)) + 0.0 * annualPremium)

            Case "WB2"
                ' A WB2 single premium pays 60 a month in years 1 to 5 and 0 after, since the
                ' premium fraction is 0 when ppt is 1.
                If ppt = 1 Then
                    Return Math.Min(500, IIf(counterY > 5, 0, IIf(ppt = 1, 60, 0)) + IIf(ppt = 1, 0, 0.0015) * annualPremium)
                Else
                    ' For regular premiums both arms of the year test give 0.0021 of the annual
                    ' premium within the premium paying term and 0.001 after. An annual premium of
                    ' 120,000 in year 3 of a 10-year term gives 252 a month.
                    Return Math.Min(500, IIf(counterY > 5, 0, IIf(ppt = 1, 60, 0)) + IIf(counterY = 1 Or counterY > 5, IIf(ppt = 1, 0, IIf(counterY <= ppt, 0.0021, 0.001)), IIf(ppt = 1, 0.0015, IIf(counterY <= ppt, 0.0021, 0.001))) * annualPremium)
                End If

            Case "EW2"
                Return Math.Min(500, IIf(counterY > 5, 0, IIf(ppt = 1, 60, 400)) + 0.0 * annualPremium)

            Case "GWP"
                ' GWP charges nothing after the term, and a single premium pays 60 a month in
                ' years 1 to 5 only.
                Return Math.Min(500, IIf(counterY > 5, 0, IIf(ppt = 1, 60, 0)) + IIf(ppt = 1, 0, IIf(counterY > term, 0, IIf(counterY <= ppt, 0.0021, 0.001))) * annualPremium)

            Case "UA8"
                ' UA8 regular premiums pay 0.0021 of the annual premium within the paying term and
                ' 0.001 after; 300,000 gives 630, capped at 500.
                Return Math.Min(500, IIf(counterY > 5, 0, IIf(ppt = 1, 60, 0)) + IIf(ppt = 1, 0, IIf(counterY <= ppt, 0.0021, 0.001)) * annualPremium)

        End Select

    End Function

    ''' <summary>
    ''' Product.serviceTaxRate is a percentage, so 18 gives 0.18. All tax charges are 0 when tax
    ''' does not apply, and the top-up charge is not affected by that flag. Unknown names return 0.
    ''' </summary>
    Private Function getCharges(ByVal productId As String, ByVal chargeName As String, ByVal isServiceTaxApplicable As Boolean) As Double
        ' Product.serviceTaxRate is read on every call, so a change to it between calls changes
        ' later results.
        Dim serviceTaxRate As Double = Product.serviceTaxRate / 100
        Select Case productId

            Case "EL2"
                ' chargeName is upper-cased, so its case does not matter; an unlisted name falls
                ' through to 0.
                Select Case chargeName.ToUpper()
                    Case "SERVICETAX"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                    Case "TOPUPCHARGE"
                        Return 0.02
                    Case "SERVICETAXFUND1"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                    Case "SERVICETAXFUND2"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                    Case "SERVICETAXFUND3"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                    Case "SERVICETAXFUND4"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                    Case "SERVICETAXFUND5"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                End Select
            Case "WB2"
                Select Case chargeName.ToUpper()
                    Case "SERVICETAX"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                    Case "TOPUPCHARGE"
                        Return 0.02
                    Case "SERVICETAXFUND1"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                    Case "SERVICETAXFUND2"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                    Case "SERVICETAXFUND3"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                    Case "SERVICETAXFUND4"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                    Case "SERVICETAXFUND5"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                End Select
            Case "EW2"
                Select Case chargeName.ToUpper()
                    Case "SERVICETAX"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                    Case "TOPUPCHARGE"
                        Return 0.02
                    Case "SERVICETAXFUND1"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                    Case "SERVICETAXFUND2"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                    Case "SERVICETAXFUND3"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                    Case "SERVICETAXFUND4"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                    Case "SERVICETAXFUND5"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                End Select
            Case "GWP"
                Select Case chargeName.ToUpper()
                    Case "SERVICETAX"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                    ' GWP is the only listed product with a top-up charge of 0.
                    Case "TOPUPCHARGE"
                        Return 0.0
                    Case "SERVICETAXFUND1"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                    Case "SERVICETAXFUND2"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                    Case "SERVICETAXFUND3"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                    Case "SERVICETAXFUND4"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                    Case "SERVICETAXFUND5"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                End Select
            Case "UA8"
                Select Case chargeName.ToUpper()
                    Case "SERVICETAX"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                    Case "TOPUPCHARGE"
                        Return 0.02
                    Case "SERVICETAXFUND1"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                    Case "SERVICETAXFUND2"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                    Case "SERVICETAXFUND3"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                    Case "SERVICETAXFUND4"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                    Case "SERVICETAXFUND5"
                        Return IIf(isServiceTaxApplicable, serviceTaxRate, 0)
                End Select

        End Select
    End Function

    ''' <summary>
    ''' Fund 1 runs 5 years and fund 2 runs 10 years or the term if shorter, for every product, and
    ''' the rest run the full term. With a term under 5, fund 1 still reports 5, which has no effect
    ''' because the year loop stops at term.
    ''' </summary>
    Private Function getFundTerm(ByVal productId As String, ByVal term As Integer, ByVal fundType As Integer) As Integer

        ' All five products give the same terms, so the product switch only decides whether an id
        ' is known.
        Select Case productId

            Case "EL2"

                Select Case fundType
                    Case 1
                        Return 5
                    Case 2
                        ' A term of 8 closes fund 2 with the policy, after year 8.
                        Return Min(10, term)
                    Case 3
                        Return term
                    Case 4
                        Return term
                    Case 5
                        Return term
                    Case 6
                        Return term
                    Case 7
                        Return term
                End Select

            Case "WB2"

                Select Case fundType
                    Case 1
                        Return 5
                    Case 2
                        Return Min(10, term)
                    Case 3
                        Return term
                    Case 4
                        Return term
                    Case 5
                        Return term
                    Case 6
                        Return term
                    Case 7
                        Return term
                End Select
            Case "EW2"

                Select Case fundType
                    Case 1
                        Return 5
                    Case 2
                        Return Min(10, term)
                    Case 3
                        Return term
                    Case 4
                        Return term
                    Case 5
                        Return term
                    Case 6
                        Return term
                    Case 7
                        Return term
                End Select
            Case "GWP"
                Select Case fundType
                    Case 1
                        Return 5
                    Case 2
                        Return Min(10, term)
                    Case 3
                        Return term
                    Case 4
                        Return term
                    Case 5
                        Return term
                    Case 6
                        Return term
                    Case 7
                        Return term
                End Select

            Case "UA8"

                Select Case fundType
                    Case 1
                        Return 5
                    Case 2
                        Return Min(10, term)
                    Case 3
                        Return term
                    Case 4
                        Return term
                    Case 5
                        Return term
                    Case 6
                        Return term
                    Case 7
                        Return term
                End Select

        End Select
    End Function

    ''' <summary>
    ''' The proprietary channel earns nothing. GWP pays only for AGENCY, CA and OBTERO and stops
    ''' after the premium paying term; other channel text returns 0. WB2 and UA8 pay 0.06 in year 1
    ''' and 0.02 after, or 0.02 throughout for a single premium.
    ''' </summary>
    Private Function getCommisionRate(ByVal productId As String, ByVal ppt As Integer, ByVal salesChannel As String, ByVal counterY As Integer, ByVal mode As String) As Double
        ' salesChannel arrives already normalised by generateEBIULIP and is upper-cased again
        ' here.
        Select Case productId
            Case "EL2"
                If salesChannel.ToUpper() = "PROPRIETARY" Then
                    Return 0.0
                Else
                    ' EL2 gives 0.04 in year 1 for any mode, or 0.02 for a single premium, then
                    ' 0.03 in years 2 and 3 and 0.02 after.
                    Return IIf(counterY = 1, IIf(ppt = 1, 0.02, IIf(mode.ToUpper() = "YEARLY", 0.04, 0.04)), IIf(counterY = 2 Or counterY = 3, 0.03, 0.02))

                End If

            Case "WB2"
                If salesChannel.ToUpper() = "PROPRIETARY" Then
                    Return 0.0
                Else
                    Return IIf(counterY = 1, IIf(ppt = 1, 0.02, 0.06), 0.02)

                End If
            Case "EW2"
                If salesChannel.ToUpper() = "PROPRIETARY" Then
                    Return 0.0
                Else
                    ' EW2 pays a flat 0.02 in every year.
                    Return 0.02

                End If
            Case "GWP"
                If salesChannel.ToUpper() = "PROPRIETARY" Then
                    Return 0.0
                Else
                    ' The three channels share one rate: 0.06 in year 1, or 0.02 for a single
                    ' premium, then 0.02 within the paying term and 0 after.
                    If salesChannel.ToUpper() = "AGENCY" Then
                        Return IIf(counterY = 1, IIf(ppt = 1, 0.02, 0.06), IIf(counterY <= ppt, 0.02, 0))
                    ElseIf salesChannel.ToUpper() = "CA" Then
                        Return IIf(counterY = 1, IIf(ppt = 1, 0.02, 0.06), IIf(counterY <= ppt, 0.02, 0))
                    ElseIf salesChannel.ToUpper() = "OBTERO" Then
                        Return IIf(counterY = 1, IIf(ppt = 1, 0.02, 0.06), IIf(counterY <= ppt, 0.02, 0))
                    End If

                End If

            Case "UA8"
                If salesChannel.ToUpper() = "PROPRIETARY" Then
                    Return 0.0
                Else
                    Return IIf(counterY = 1, IIf(ppt = 1, 0.02, 0.06), 0.02)

                End If

        End Select
    End Function

    ''' <summary>
    ''' Age nearest birthday: completed years, plus 1 when six or more months have passed since the
    ''' last birthday. modYearDiff holds today's month and modMonthDiff today's year. 44 years and 7
    ''' months gives 45, and 44 years and 5 months gives 44.
    ''' </summary>
    Public Function ageCalculation(ByVal date_of_birth As DateTime) As Integer
        Dim modDayDiff As Integer
        ' Today's month, year and day are each turned to text and back to Integer, which leaves
        ' the values unchanged.
        Dim modYearDiff As Integer = CInt(Date.Today.Month.ToString())
        Dim modMonthDiff As Integer = CInt(Date.Today.Year.ToString())
        modDayDiff = CInt(Date.Today.Day.ToString())
        Dim modAdjustedMonths As Integer
        Dim modWrappedMonths As Integer
        ' Raw differences in year, month and day between today and the birth date; each may be
        ' negative.
        Dim modFinalYear As Integer = Convert.ToInt16(modMonthDiff) - Convert.ToInt16(date_of_birth.Year)
        Dim modFinalMonths As Integer = Convert.ToInt16(modYearDiff) - Convert.ToInt16(date_of_birth.Month)
        Dim modFinalDays As Integer = Convert.ToInt16(modDayDiff) - Convert.ToInt16(date_of_birth.Day)
        ' If the day of the month of birth has not yet been reached, the current month counts as
        ' incomplete.
        If (modFinalDays < 0) Then
            modAdjustedMonths = modFinalMonths - 1
        Else
            modAdjustedMonths = modFinalMonths
        End If
        ' Negative months wrap into the previous year: 3 months before the birth month counts as 9
        ' months past, one year fewer.
        If (modAdjustedMonths < 0) Then
            modWrappedMonths = modAdjustedMonths + 12
        Else
            modWrappedMonths = modAdjustedMonths
        End If
        ' The year is reduced with the same test that wrapped the months, so years and months stay
        ' consistent.
        If (modAdjustedMonths < 0) Then
            modFinalYear = modFinalYear - 1
        End If
        ' For example, birth month 8, day 20, and today month 3, day 10. The days give -10, so the
        ' months go from -5 to -6, wrap to 6, and the year drops by 1; 6 months reaches the
        ' threshold, so the year is added back.
        If (modWrappedMonths >= 6 And modFinalYear >= 0) Then
            Return modFinalYear + 1
        Else
            Return modFinalYear
        End If
    End Function

    ''' <summary>
    ''' Age last birthday: completed years, with the same day and month adjustment.
    ''' </summary>
    Public Function ageCalculation_IA(ByVal date_of_birth As DateTime) As Integer
        ' The same steps as ageCalculation, without the rounding up.
        Dim modDayDiff As Integer
        Dim modYearDiff As Integer = CInt(Date.Today.Month.ToString())
        Dim modMonthDiff As Integer = CInt(Date.Today.Year.ToString())
        modDayDiff = CInt(Date.Today.Day.ToString())
        Dim modAdjustedMonths As Integer
        Dim modWrappedMonths As Integer
        Dim modFinalYear As Integer = Convert.ToInt16(modMonthDiff) - Convert.ToInt16(date_of_birth.Year)
        Dim modFinalMonths As Integer = Convert.ToInt16(modYearDiff) - Convert.ToInt16(date_of_birth.Month)
        Dim modFinalDays As Integer = Convert.ToInt16(modDayDiff) - Convert.ToInt16(date_of_birth.Day)
        If (modFinalDays < 0) Then
            modAdjustedMonths = modFinalMonths - 1
        Else
            modAdjustedMonths = modFinalMonths
        End If
        If (modAdjustedMonths < 0) Then
            modWrappedMonths = modAdjustedMonths + 12
        Else
            modWrappedMonths = modAdjustedMonths
        End If
        If (modAdjustedMonths < 0) Then
            modFinalYear = modFinalYear - 1
        End If
        If (modWrappedMonths < 0) Then
            Return modFinalYear - 1
        Else
            ' For completed years, the same example (birth month 8 day 20, today month 3 day 10)
            ' gives the year difference less 1.
            Return modFinalYear
        End If

    End Function

End Class
