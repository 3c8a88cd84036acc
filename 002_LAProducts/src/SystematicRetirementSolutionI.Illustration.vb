Imports iTextSharp.text.pdf
Imports System.Data.OleDb
Imports System.IO
Imports iTextSharp.text
Imports System.Drawing.Printing

Partial Public Class SystematicRetirementSolutionI
    Inherits Product

    ''' <summary>
    ''' Projects one illustration month by month for each policy year, across four funds and four
    ''' columns. Scene1 and Scene2 are the two growth scenarios with all charges and taxes. Yield1
    ''' and Yield2 use the same growth without mortality, guarantee charge and tax, and feed only
    ''' the yield figures. The method then rolls months up into yearly rows, computes yields and
    ''' annuities, fills the report dataset and opens the PDF.
    ''' </summary>
    Private Sub EBI_Generate_Scenario_WB()

        ' Holds one yearly summary per policy year; monthly amounts are added into it and rounded
        ' after month 12.
        Dim EBIResults(EbiInput.Term - 1) As EBIOutputParameters

        ' The array is declared without bounds so the ReDim below can size it from EbiInput.Term
        ' at run time. Every element starts as Nothing. The month loop creates components 0 to 4
        ' for each year and month before it sets any field. Later steps read only month m - 1 or
        ' year n - 1, and those objects already exist by the time they are read.
        Dim EBIResultsB(,,) As EBIOutputParameters ' (Components, Policy Year, month number)
        ' Component 0 holds policy-level monthly figures. 1 and 2 are the RGF5 and RGF10 funds, as
        ' the inline notes name them. 3 takes the PremiumBPCT share and 4 the money-market share.
        ' Months run from 1 to 12, so month slot 0 and component 5 are allocated but not filled
        ' here.
        ReDim EBIResultsB(5, EbiInput.Term - 1, 12)

        ' PremiumBPCT and PremiumMMPCT are the first-month shares of components 3 and 4.
        ' PremiumBPCT2 and PremiumMMPCT2 start as the user's split for redirected RGF money. They
        ' are then rebuilt below into the blended split that every later premium uses, so nothing
        ' may read them before that rebuild.
        Dim PremiumBPCT As Double
        Dim PremiumMMPCT As Double
        Dim PremiumRGF5PCT As Double
        Dim PremiumRGF10PCT As Double
        Dim PremiumBPCT2 As Double
        Dim PremiumMMPCT2 As Double

        Dim EBIFundManagementPCT(,) As Double ' [Investment Manmagment Charges (1 to 6), Policy year]

        ' A single parameter object serves every table lookup in this method: the WB_FMCDetail
        ' rows and columns, the WB_MortalityCharge rows by age, and the charge values passed to
        ' SumProduct. It is created before the strategy branches that call it and is reused
        ' unchanged inside the month loop.
        Dim EBIParametersF1 As EBIParameters
        EBIParametersF1 = New EBIParameters

        ReDim EBIFundManagementPCT(EbiInput.Term - 1, 5)

        ' Slot k maps to policy year n (counted from 0) and month m (1 to 12) as k = n*12 + m - 1.
        ' So year 1 month 12 is slot 11, and year 2 month 1 is slot 12. The array goes to IRR
        ' twice, so every slot except the last must hold the same outflows in both calls.
        Dim CumulativePremiump As Double()
        ' An upper bound of Term*12 gives Term*12 + 1 slots: one outflow per month, plus a final
        ' slot for the closing fund value that IRR needs.
        ReDim CumulativePremiump(EbiInput.Term * 12)

        ' The sum at risk and the death benefit read this every month. It changes only through the
        ' per-year SAOption check at the top of the year loop.
        Dim SAOptionPercent As Double
        SAOptionPercent = 0

        Dim AGPct As Double = 0.0135
        Dim CMPct As Double = 0.001
        Dim AGCMPct As Double = AGPct + CMPct
        Dim ServiceTax180711 As Double = 1.1236
        Dim TopupCommissionRate As Double = 0.02
        Dim InterestRateCMPCT As Double = 0

        Dim ClientAge As Double

        Dim PremiumAlloc As Double
        Dim ServiceTaxAdj As Double

        Dim FMC As Double
        Dim GuaranteeCharge As Double
        Dim ServiceTaxAdjRGF As Double
        Dim MortalityChargeYield As Double

        Dim FVInsufficency3 As Double
        Dim CumulativeInsufficency As Double
        Dim TotalFMC As Double

        Dim TotalComboFMC As Double
        Dim TotalComboGC As Double

        Dim AnnualITR As Double
        Dim AnnualITR2 As Double
        Dim AnnualITR11 As Double

        Dim IRR As Double

        Dim Annuity6pct As Double
        Dim AnnuityST10 As Double
        Dim Death6 As Double
        Dim Death10 As Double

        Dim Monthcount As Double
        Dim MonthcountScene2 As Double

        Dim MCSA As Double
        Dim MCM As Double
        Dim MCSACM As Double
        Dim MCSANAVCM As Double
        Dim MCSANAVAGCM As Double
        Dim InterestRateAGPCT As Double
        Dim Interest12PctRGF As Double
        Dim NAVDecline As Double
        Dim PremiumPaymentCM As Double
        Dim PAC As Double
        Dim SumTotalGCPAC As Double

        Dim ServiceTax As Double
        Dim TaxTopup As Double
        Dim SAMaxNAV5 As Double

        Dim PreviousSACommission As Double

        Dim ExcessAllocationCharge As Double
        Dim AGRate As Double
        Dim CMRate As Double
        Dim AGCharge As Double
        Dim TotalRGF10 As Double
        Dim TotalRGF5AGCM As Double
        Dim FundValueRGF15 As Double
        Dim VestingBonusPct As Double
        Dim SumTotalFMC As Double
        Dim SumTotalGC As Double
        Dim FVSum As Double

        Dim TNBP As Double
        Dim TNBP10 As Double

        Dim SCRate As Double
        Dim AAGP As Double

        Dim AG As Double
        Dim AG502 As Double
        Dim AGDeath5 As Double
        Dim MCAG As Double
        Dim MCAG502 As Double
        Dim MCAGDeath5 As Double

        Dim BalancedPCT As Double
        Dim BalancedPCTSc2 As Double
        Dim CMAGIncome As Double
        Dim CMAGIncomeSc2 As Double

        ' When tax applies, charges are multiplied by 1.1236, and the excess over 1 is used as the
        ' tax rate on each charge, so a charge of 100 carries 12.36 of tax. With a multiplier of 1
        ' every tax term below becomes 0. The same multiplier is written back onto EbiInput.
        If (EbiInput.ServiceTaxNotApplicable = False) Then
            ServiceTax180711 = 1.1236
            ServiceTaxAdj = 0.001124388
            EbiInput.ULIPTaxPercent = 1.1236
        Else
            ServiceTax180711 = 1
            ServiceTaxAdj = 0.001124388
            EbiInput.ULIPTaxPercent = 1
        End If

        AGRate = AGPct * ServiceTax180711
        CMRate = AGCMPct * ServiceTax180711
        AGCharge = AGPct
        FVInsufficency3 = 0
        CumulativeInsufficency = 0
        TotalFMC = 0
        ExcessAllocationCharge = 0
        TotalComboFMC = 0
        TotalComboGC = 0
        SumTotalGC = 0
        SumTotalFMC = 0

        ' These are the monthly NAV growth factors. Scene1 and Yield1 use Monthcount; Scene2 and
        ' Yield2 use MonthcountScene2. Each is applied once a month, so its twelfth power is the
        ' growth over a policy year before charges.
        MonthcountScene2 = 1.004867550565343
        Monthcount = 1.0079741404289038
        ' Turns a yearly rate into a monthly fraction by compounding the daily rate over 365/12 =
        ' 30.4167 days. A rate of 0.0135 gives about 0.0011244 per month.
        MCSA = 1 - Math.Pow(1 - AGPct / 365, 30.416666666666668)
        MCM = 1 - Math.Pow(1 - CMPct / 365, 30.416666666666668)
        PreviousSACommission = 0
        NAVDecline = 0
        PremiumPaymentCM = 0
        SumTotalGCPAC = 0
        SAMaxNAV5 = 0
        MCSANAVCM = 0
        InterestRateAGPCT = 0
        MCSACM = 0
        MCSANAVAGCM = 0
        TotalRGF10 = 0
        FundValueRGF15 = 0
        VestingBonusPct = 0

        ' These are the NAV floors applied when RGF5 matures (TNBP10) and when RGF10 matures
        ' (TNBP).
        TNBP10 = 14.43
        TNBP = 20

        ' These branches overwrite fund percentages on the shared EbiInput. Strategy 2 sets 0.75
        ' growth and 0.25 income; any strategy other than 1 or 2 puts the whole share in income.
        ' Strategy 1 keeps the entered values. Other fund percentages are left as entered and
        ' still add into PremiumBPCT.
        If EbiInput.PortfolioStratery = 2 Then

            EbiInput.MultiCapGrowthPCT = 0.75
            EbiInput.IncomePCT = 1 - EbiInput.MultiCapGrowthPCT

            AGRate = 0.0135

        ElseIf EbiInput.PortfolioStratery = 1 Then

            AGRate = SumProduct(EbiInput.OpportunityPCT + EbiInput.MultiCapGrowthPCT + EbiInput.MultiCapBalPCT + _
                            EbiInput.BluechipPCT + EbiInput.IncomePCT + EbiInput.DynamicPEPCT + EbiInput.MaximizerPCT, _
                            EbiInput.MoneyMarketPCT, _
                            0, _
                            0, _
                            EBIParametersF1.getInvestmentManagmentChargesForPW(0), _
                            EBIParametersF1.getInvestmentManagmentChargesForPW(6), _
                            0, _
                            0)
        Else
            EbiInput.MultiCapGrowthPCT = 0
            EbiInput.IncomePCT = 1 - EbiInput.MultiCapGrowthPCT

            AGRate = 0.0135
        End If

        ' These copies are the only way the RGF shares reach the money flows. Month 1 of year 1
        ' multiplies them by the amount available for investment. Every later premium uses the
        ' blended split built just below instead.
        PremiumRGF5PCT = EbiInput.RGF5PCT
        PremiumRGF10PCT = EbiInput.RGF10PCT


        ' This is the first-month share of component 3. Money market is excluded here and goes to
        ' component 4. The overrides above must run first, because they change two of the terms.
        PremiumBPCT = EbiInput.MultiCapGrowthPCT + EbiInput.BluechipPCT + EbiInput.OpportunityPCT + EbiInput.DynamicPEPCT + EbiInput.MultiCapBalPCT + EbiInput.IncomePCT + EbiInput.MaximizerPCT
        ' The money-market share is kept apart from PremiumBPCT, so the first month's money-market
        ' part goes to component 4 at its own weight and not into component 3.
        PremiumMMPCT = EbiInput.MoneyMarketPCT

        ' These values only feed the blend below. The If that follows always overwrites both
        ' variables: one branch copies the first-month split, and the other replaces them with the
        ' blend.
        PremiumBPCT2 = EbiInput.MultiCapGrowthPCT2 + EbiInput.BluechipPCT2 + EbiInput.OpportunityPCT2 + EbiInput.DynamicPEPCT2 + EbiInput.MultiCapBalPCT2 + EbiInput.IncomePCT2 + EbiInput.MaximizerPCT2
        PremiumMMPCT2 = EbiInput.MoneyMarketPCT2


        ' This is the split of every premium after the very first month between components 3 and
        ' 4. Only month 1 of year 1 feeds the RGF funds. After that, the RGF share is divided in
        ' the proportions of the ...2 percentages and added to the direct shares. Example: RGF5
        ' 0.3, RGF10 0.2, PremiumBPCT 0.5, PremiumMMPCT 0, BPCT2 0.8 and MMPCT2 0.2 give 0.5*0.8 +
        ' 0.5 = 0.9 and 0.5*0.2 + 0 = 0.1.
        If (PremiumRGF5PCT + PremiumRGF10PCT) = 0 Then
            ' With no RGF share there is nothing to redirect, so later premiums copy the
            ' first-month split exactly. The user's second split then plays no part in any flow.
            PremiumBPCT2 = PremiumBPCT
            PremiumMMPCT2 = PremiumMMPCT
        Else
            ' Adding the two results gives the RGF share times (PremiumBPCT2 + PremiumMMPCT2),
            ' plus the two direct shares. So the later split sums to 1 only when the user's second
            ' split sums to 1 and all first-month shares together also sum to 1.
            PremiumBPCT2 = (PremiumRGF5PCT + PremiumRGF10PCT) * PremiumBPCT2 + PremiumBPCT
            PremiumMMPCT2 = (PremiumRGF5PCT + PremiumRGF10PCT) * PremiumMMPCT2 + PremiumMMPCT
        End If

        AG502 = 0
        MCAG502 = 0
        AG = 0
        MCAG = 0
        IRR = 0

        TotalRGF10 = EbiInput.RGF5PCT + EbiInput.RGF10PCT

        If TotalRGF10 > 0 Then

            ' Both fund rates are the same constant, so whenever any RGF share exists the weighted
            ' average is just that constant. The guard keeps the rates at 0 and avoids dividing by
            ' zero when there is no RGF share.
            InterestRateCMPCT = (EbiInput.RGF5PCT * 0.0025 + EbiInput.RGF10PCT * 0.0025) / (EbiInput.RGF5PCT + EbiInput.RGF10PCT)
            InterestRateAGPCT = (EbiInput.RGF5PCT * 0.0125 + EbiInput.RGF10PCT * 0.0125) / (EbiInput.RGF5PCT + EbiInput.RGF10PCT)

        End If


        MCSACM = 1 - Math.Pow(1 - InterestRateAGPCT / 365, 30.416666666666668)

        MCSANAVCM = 1 - Math.Pow(1 - InterestRateCMPCT / 365, 30.416666666666668)

        MCSANAVAGCM = 1 - Math.Pow(1 - (InterestRateCMPCT + InterestRateAGPCT) / 365, 30.416666666666668)

        BalancedPCT = 0
        BalancedPCTSc2 = 0
        AGDeath5 = 0
        MCAGDeath5 = 0
        CMAGIncome = 0
        CMAGIncomeSc2 = 0

        TotalRGF5AGCM = EbiInput.RGF5PCT + EbiInput.RGF10PCT

        ' Unlike PremiumBPCT, this sum includes the money-market share. It is the divisor that
        ' turns CMAGIncome into an average rate.
        BalancedPCT = EbiInput.OpportunityPCT + EbiInput.MultiCapGrowthPCT + EbiInput.BluechipPCT + EbiInput.MultiCapBalPCT + EbiInput.IncomePCT + EbiInput.MoneyMarketPCT + EbiInput.DynamicPEPCT + EbiInput.MaximizerPCT
        BalancedPCTSc2 = EbiInput.OpportunityPCT2 + EbiInput.MultiCapGrowthPCT2 + EbiInput.BluechipPCT2 + EbiInput.MultiCapBalPCT2 + EbiInput.IncomePCT2 + EbiInput.MoneyMarketPCT2 + EbiInput.DynamicPEPCT2 + EbiInput.MaximizerPCT2

        ' Each percent carries its own rate: 0.0135 for the listed funds and 0.0075 for money
        ' market. Example: 0.8 and 0.2 give 0.0108 + 0.0015 = 0.0123. Dividing by a BalancedPCT of
        ' 1.0 makes AG 0.0123.
        CMAGIncome = (EbiInput.OpportunityPCT + EbiInput.MultiCapGrowthPCT + EbiInput.BluechipPCT + EbiInput.MultiCapBalPCT + EbiInput.IncomePCT + EbiInput.DynamicPEPCT + EbiInput.MaximizerPCT) * 0.0135 + EbiInput.MoneyMarketPCT * 0.0075

        CMAGIncomeSc2 = (EbiInput.OpportunityPCT2 + EbiInput.MultiCapGrowthPCT2 + EbiInput.BluechipPCT2 + EbiInput.MultiCapBalPCT2 + EbiInput.IncomePCT2 + EbiInput.DynamicPEPCT2 + EbiInput.MaximizerPCT2) * 0.0135 + EbiInput.MoneyMarketPCT2 * 0.0075

        If BalancedPCT = 0 Then
            AG = 0.0135
        Else
            AG = CMAGIncome / BalancedPCT

        End If


        If (BalancedPCT + BalancedPCTSc2 = 0) Then
            AGDeath5 = 0.0135
        Else

            ' Blends the scenario-2 rate, weighted by the RGF share, with AG, weighted by the
            ' direct share. Example: a 0.5 RGF share with CMAGIncomeSc2 0.0135 and 0.5 direct with
            ' AG 0.0123 gives 0.0129. CMAGIncomeSc2 is not divided by BalancedPCTSc2 here.
            AGDeath5 = CMAGIncomeSc2 * (TotalRGF5AGCM / (TotalRGF5AGCM + BalancedPCT)) + AG * (BalancedPCT / (TotalRGF5AGCM + BalancedPCT))

        End If


        AG502 = 0


        ' Converts each rate to a monthly fraction, as above; with AG502 at 0, MCAG502 is 0.
        MCAG = 1 - Math.Pow(1 - AG / 365, 30.416666666666668)
        MCAG502 = 1 - Math.Pow(1 - AG502 / 365, 30.416666666666668)
        MCAGDeath5 = 1 - Math.Pow(1 - AGDeath5 / 365, 30.416666666666668)

        AnnualITR11 = 0
        Interest12PctRGF = 0
        FVSum = 0


        ' This runs once, between the rate set-up and the projection loop. It sits outside the Try
        ' below, so an exception raised inside it is not handled by that Catch and passes up to
        ' this method's caller.
        ArrangeFunds()

        Try

            ' Both counters are declared here, not in the For statements, so they keep their final
            ' values after the loops end. The slot that receives the closing fund value for IRR is
            ' computed from those values.
            Dim n As Integer
            Dim m As Integer

            PremiumAlloc = 0
            ' Each year runs all 12 months before the next year starts. This order is required
            ' because month 1 of year n reads month 12 of year n - 1, and the loyalty addition
            ' reads year n - 1's quarter ends. With a Term of 0 the body never runs, and the
            ' closing-value step after the loop then indexes below 0, which throws and ends in the
            ' Catch.
            For n = 0 To EbiInput.Term - 1

                ' Each year gets a new summary object. Its charge, tax, commission and loyalty
                ' fields are built by adding each month's amount, so they depend on starting at
                ' zero in a freshly created EBIOutputParameters.
                EBIResults(n) = New EBIOutputParameters
                EBIResults(n).Year = n + 1
                ' The row's age is the entry age plus the completed policy years: entry age 35
                ' shows 35 in year 1 and 44 in year 10. The mortality lookup later in the month
                ' uses the same age.
                EBIResults(n).Age = n + EbiInput.Age

                ' Both are fixed at 0 for every year. As a result, every amount built from the
                ' top-up below comes out as 0: the 2% top-up commission, the top-up deduction, the
                ' top-up part of the allocation charge, and the tax on top-up commission.
                EBIResults(n).TopUp = 0
                EBIResults(n).SAOption = 0


                ' SAOption is set to 0 just above, so SAOptionPercent stays 0 here. A nonzero
                ' value would carry forward into every later year until another nonzero value
                ' replaces it.
                If n = 0 Then
                    SAOptionPercent = EBIResults(n).SAOption

                Else

                    If Double.Parse(EBIResults(n).SAOption) = 0 Then
                        SAOptionPercent = SAOptionPercent
                    Else
                        SAOptionPercent = EBIResults(n).SAOption

                    End If

                End If

                ' These are 2% and 1% of the year's top-up. Months 2 to 12 reset them to 0, so
                ' they count only once a year. ServiceTax is added into the yearly
                ' PremiumAllocationCharge.
                ServiceTax = EBIResults(n).TopUp * 0.02
                TaxTopup = EBIResults(n).TopUp * 0.01

                ' Month slot 0 is skipped. Within a month the steps run in a fixed order: premium
                ' and charges for component 0, then NAVs, premium flows, distribution ratios,
                ' units, charge deduction, fund values, loyalty addition, and distribution. Each
                ' step reads values set earlier in the same month or in month m - 1, so reordering
                ' them would read empty or stale fields.
                For m = 1 To 12

                    ' All five objects are created at the top of each month, before any field is
                    ' set. Nothing from an earlier month therefore leaks into this month's fields
                    ' through a reused object.
                    EBIResultsB(0, n, m) = New EBIOutputParameters
                    EBIResultsB(1, n, m) = New EBIOutputParameters
                    EBIResultsB(2, n, m) = New EBIOutputParameters
                    EBIResultsB(3, n, m) = New EBIOutputParameters
                    EBIResultsB(4, n, m) = New EBIOutputParameters


                    ' Premium is paid once a year, in month 1, only in years within the term
                    ' chosen in CmbPPT. Both boxes are parsed here; text that is not numeric
                    ' throws and ends the run through the Catch.
                    If m = 1 And n + 1 <= Convert.ToInt16(CmbPPT.Text) Then
                        EBIResultsB(0, n, m).ModalPremium = Convert.ToDouble(txtPODModalPremium.Text)
                    Else
                        EBIResultsB(0, n, m).ModalPremium = 0

                    End If

                    ' This uses EbiInput's term and premium, not the form boxes read above, and is
                    ' set in every month of a paying year. It drives commission and the yearly
                    ' premium column.
                    If n + 1 > EbiInput.PremiumPaymentTerm Then
                        EBIResultsB(0, n, m).AnnualPremium = 0

                    Else
                        EBIResultsB(0, n, m).AnnualPremium = EbiInput.ModalPremium

                    End If

                    ' A top-up enters only in month 1; the other months carry 0 so it is not
                    ' counted twelve times.
                    If m = 1 Then

                        EBIResultsB(0, n, m).TopUp = EBIResults(n).TopUp
                        EBIResultsB(0, n, m).SAOption = EBIResults(n).SAOption

                    Else

                        EBIResultsB(0, n, m).TopUp = 0
                        EBIResultsB(0, n, m).SAOption = EBIResults(n).SAOption

                        ServiceTax = 0
                        TaxTopup = 0

                    End If

                    ' The commission rate is 8% in year 1 for Agency, 12% in year 1 for the listed
                    ' channels, and 2% in every other case, including all renewal years. Channel
                    ' names are compared as exact strings.
                    If EbiInput.SalesChannel = "Agency" And n = 0 Then

                        SCRate = 0.08

                    ElseIf (EbiInput.SalesChannel = "OBTERO Bank" Or EbiInput.SalesChannel = "Brokers" Or EbiInput.SalesChannel = "Bajaj Capital" Or EbiInput.SalesChannel = "CA and Brokers") And n = 0 Then

                        SCRate = 0.12

                    Else

                        SCRate = 0.02

                    End If


                    ' Proprietary never earns commission. Beyond the premium term nothing is paid.
                    ' Within it, commission is paid only in month 1.
                    If EbiInput.SalesChannel = "Proprietary" Then
                        EBIResultsB(0, n, m).AgentCommisiondScene1 = 0
                        EBIResultsB(0, n, m).AgentCommisiondScene2 = 0

                    ElseIf n + 1 > EbiInput.PremiumPaymentTerm Then

                        EBIResultsB(0, n, m).AgentCommisiondScene1 = 0
                        EBIResultsB(0, n, m).AgentCommisiondScene2 = 0


                    ElseIf n + 1 <= EbiInput.PremiumPaymentTerm And m = 1 Then

                        ' Commission is capped at 100,000 per year. Example: 1,000,000 at 12% is
                        ' 120,000, which pays 100,000; 500,000 at 8% pays 40,000.
                        EBIResultsB(0, n, m).AgentCommisiondScene1 = Math.Min((EBIResultsB(0, n, m).AnnualPremium * SCRate + EBIResults(n).TopUp * 0.02), 100000)
                        ' Scenario 2 uses the same formula and inputs as scenario 1, so the two
                        ' commission columns are always equal.
                        EBIResultsB(0, n, m).AgentCommisiondScene2 = Math.Min((EBIResultsB(0, n, m).AnnualPremium * SCRate + EBIResults(n).TopUp * 0.02), 100000)

                    Else

                        ' Months 2 to 12 of a paying year reach this branch. Each paying year
                        ' therefore carries one commission amount, set in month 1, and the yearly
                        ' sum equals that single amount.
                        EBIResultsB(0, n, m).AgentCommisiondScene1 = 0
                        EBIResultsB(0, n, m).AgentCommisiondScene2 = 0


                    End If


                    ' Top-up commission is 2% of the top-up. Example: a top-up of 10,000 costs
                    ' 200, so Scene gets 10,000 - 200*1.1236 = 9,775.28 and Yield gets 9,800.
                    PreviousSACommission = 0
                    If EBIResultsB(0, n, m).TopUp <> 0 Then
                        PreviousSACommission = EBIResultsB(0, n, m).TopUp * 0.02

                    End If

                    EBIResultsB(0, n, m).TFinalAmountScene1 = EBIResultsB(0, n, m).TopUp - PreviousSACommission * ServiceTax180711
                    EBIResultsB(0, n, m).TFinalAmountYield1 = EBIResultsB(0, n, m).TopUp - PreviousSACommission


                    ' Premium deductions do not depend on the growth rate, so scenario 2 copies
                    ' scenario 1.
                    EBIResultsB(0, n, m).TFinalAmountScene2 = EBIResultsB(0, n, m).TFinalAmountScene1

                    EBIResultsB(0, n, m).TFinalAmountYield2 = EBIResultsB(0, n, m).TFinalAmountYield1

                    ' The allocation rate by policy year is 3% in year 1, 2% in year 2, 1% in
                    ' years 3 to 5, and 0 afterwards. Example: a year-1 premium of 100,000 pays
                    ' 3,000, so Scene invests 100,000 - 3,000*1.1236 = 96,629.2 and Yield invests
                    ' 97,000.
                    If n = 0 Then
                        PremiumAlloc = 0.03
                    ElseIf n = 1 Then
                        PremiumAlloc = 0.02
                    ElseIf n <= 4 Then
                        ' Years 1 and 2 (n = 0 and 1) are caught by the earlier tests, so this
                        ' branch covers n = 2, 3 and 4, which are policy years 3 to 5.
                        PremiumAlloc = 0.01
                    Else
                        PremiumAlloc = 0
                    End If

                    ' ModalPremium is 0 outside month 1 of paying years, so this charge is too.
                    ExcessAllocationCharge = EBIResultsB(0, n, m).ModalPremium * PremiumAlloc

                    EBIResultsB(0, n, m).PremiumAllocationCharge = ExcessAllocationCharge

                    ' The Scene columns deduct the charge grossed up by the tax multiplier. When
                    ' tax does not apply the multiplier is 1, so the Scene and Yield premium
                    ' amounts become equal. The two then differ only in the charges taken later
                    ' inside the funds.
                    EBIResultsB(0, n, m).BFinalAmountScene1 = EBIResultsB(0, n, m).ModalPremium - EBIResultsB(0, n, m).PremiumAllocationCharge * ServiceTax180711

                    EBIResultsB(0, n, m).BFinalAmountScene2 = EBIResultsB(0, n, m).BFinalAmountScene1
                    EBIResultsB(0, n, m).BFinalAmountYield1 = EBIResultsB(0, n, m).ModalPremium - EBIResultsB(0, n, m).PremiumAllocationCharge
                    EBIResultsB(0, n, m).BFinalAmountYield2 = EBIResultsB(0, n, m).BFinalAmountYield1

                    ' This is net premium plus net top-up on the Scene basis. The premium-flow
                    ' steps below split this total across the four funds. Outside month 1 of
                    ' paying years both parts are 0, so those months buy no new units from
                    ' premium.
                    EBIResultsB(0, n, m).AmountAvailableForInvestment = EBIResultsB(0, n, m).BFinalAmountScene1 + EBIResultsB(0, n, m).TFinalAmountScene1
                    EBIResultsB(0, n, m).AmountAvailableForInvestmentYeild = EBIResultsB(0, n, m).BFinalAmountYield1 + EBIResultsB(0, n, m).TFinalAmountYield1
                    EBIResults(n).AmountAvailableForInvestment = EBIResults(n).AmountAvailableForInvestment + EBIResultsB(0, n, m).AmountAvailableForInvestment

                    PAC = 0

                    ' The admin charge is taken every month: 0.47% of the yearly premium during
                    ' the premium term and 0.1% after it. Example: 100,000 gives 470 a month, and
                    ' 100 a month once premiums stop.
                    If n + 1 <= EbiInput.PremiumPaymentTerm Then
                        EBIResultsB(0, n, m).PolicyAdminCharge = 0.0047 * EbiInput.ModalPremium
                    Else
                        EBIResultsB(0, n, m).PolicyAdminCharge = 0.001 * EbiInput.ModalPremium

                    End If

                    ' The monthly cap is 500; a premium of 200,000 would give 940 and is cut to
                    ' 500.
                    EBIResultsB(0, n, m).PolicyAdminCharge = Math.Min(500, EBIResultsB(0, n, m).PolicyAdminCharge)

                    ' All four funds start at NAV 10 in the first month.
                    If n = 0 And m = 1 Then

                        EBIResultsB(1, n, m).ELOpeningNAVScene1 = 10
                        EBIResultsB(1, n, m).ELOpeningNAVScene2 = 10
                        EBIResultsB(1, n, m).ELOpeningNAVYield1 = 10
                        EBIResultsB(1, n, m).ELOpeningNAVYield2 = 10
                        EBIResultsB(2, n, m).ELOpeningNAVScene1 = 10
                        EBIResultsB(2, n, m).ELOpeningNAVScene2 = 10
                        EBIResultsB(2, n, m).ELOpeningNAVYield1 = 10
                        EBIResultsB(2, n, m).ELOpeningNAVYield2 = 10
                        EBIResultsB(3, n, m).ELOpeningNAVScene1 = 10
                        EBIResultsB(3, n, m).ELOpeningNAVScene2 = 10
                        EBIResultsB(3, n, m).ELOpeningNAVYield1 = 10
                        EBIResultsB(3, n, m).ELOpeningNAVYield2 = 10
                        EBIResultsB(4, n, m).ELOpeningNAVScene1 = 10
                        EBIResultsB(4, n, m).ELOpeningNAVScene2 = 10
                        EBIResultsB(4, n, m).ELOpeningNAVYield1 = 10
                        EBIResultsB(4, n, m).ELOpeningNAVYield2 = 10

                    Else

                        ' Month 1 opens at month 12's closing NAV from the previous year; other
                        ' months open at the previous month's closing NAV.
                        If m = 1 Then

                            'RGF5
                            If (n) <= 4 Then
                                ' RGF5 holds value only in policy years 1 to 5 (n 0 to 4). From
                                ' year 6 its NAV is 0, and the unit steps below skip dividing by
                                ' it.
                                EBIResultsB(1, n, m).ELOpeningNAVScene1 = EBIResultsB(1, n - 1, 12).FinalNAVScene1
                                EBIResultsB(1, n, m).ELOpeningNAVScene2 = EBIResultsB(1, n - 1, 12).FinalNAVScene2
                                EBIResultsB(1, n, m).ELOpeningNAVYield1 = EBIResultsB(1, n - 1, 12).FinalNAVYield1
                                EBIResultsB(1, n, m).ELOpeningNAVYield2 = EBIResultsB(1, n - 1, 12).FinalNAVYield2

                            Else

                                EBIResultsB(1, n, m).ELOpeningNAVScene1 = 0
                                EBIResultsB(1, n, m).ELOpeningNAVScene2 = 0
                                EBIResultsB(1, n, m).ELOpeningNAVYield1 = 0
                                EBIResultsB(1, n, m).ELOpeningNAVYield2 = 0

                            End If

                            'RGF10
                            If (n) <= 9 Then
                                ' RGF10 holds value only in policy years 1 to 10 (n 0 to 9), then
                                ' drops to NAV 0.
                                EBIResultsB(2, n, m).ELOpeningNAVScene1 = EBIResultsB(2, n - 1, 12).FinalNAVScene1
                                EBIResultsB(2, n, m).ELOpeningNAVScene2 = EBIResultsB(2, n - 1, 12).FinalNAVScene2
                                EBIResultsB(2, n, m).ELOpeningNAVYield1 = EBIResultsB(2, n - 1, 12).FinalNAVYield1
                                EBIResultsB(2, n, m).ELOpeningNAVYield2 = EBIResultsB(2, n - 1, 12).FinalNAVYield2
                            Else

                                EBIResultsB(2, n, m).ELOpeningNAVScene1 = 0
                                EBIResultsB(2, n, m).ELOpeningNAVScene2 = 0
                                EBIResultsB(2, n, m).ELOpeningNAVYield1 = 0
                                EBIResultsB(2, n, m).ELOpeningNAVYield2 = 0

                            End If

                            ' Components 3 and 4 never mature, so month 1 of every year opens at
                            ' last year's month-12 closing NAV, with no cut-off year.
                            EBIResultsB(3, n, m).ELOpeningNAVScene1 = EBIResultsB(3, n - 1, 12).FinalNAVScene1
                            EBIResultsB(3, n, m).ELOpeningNAVScene2 = EBIResultsB(3, n - 1, 12).FinalNAVScene2
                            EBIResultsB(3, n, m).ELOpeningNAVYield1 = EBIResultsB(3, n - 1, 12).FinalNAVYield1
                            EBIResultsB(3, n, m).ELOpeningNAVYield2 = EBIResultsB(3, n - 1, 12).FinalNAVYield2

                            EBIResultsB(4, n, m).ELOpeningNAVScene1 = EBIResultsB(4, n - 1, 12).FinalNAVScene1
                            EBIResultsB(4, n, m).ELOpeningNAVScene2 = EBIResultsB(4, n - 1, 12).FinalNAVScene2
                            EBIResultsB(4, n, m).ELOpeningNAVYield1 = EBIResultsB(4, n - 1, 12).FinalNAVYield1
                            EBIResultsB(4, n, m).ELOpeningNAVYield2 = EBIResultsB(4, n - 1, 12).FinalNAVYield2


                        Else
                            'RGF5
                            If (n) <= 4 Then

                                ' The same maturity rule applies within a year: RGF5 carries its
                                ' NAV forward only while n is at most 4, and RGF10 only while n is
                                ' at most 9.
                                EBIResultsB(1, n, m).ELOpeningNAVScene1 = EBIResultsB(1, n, m - 1).FinalNAVScene1
                                EBIResultsB(1, n, m).ELOpeningNAVScene2 = EBIResultsB(1, n, m - 1).FinalNAVScene2
                                EBIResultsB(1, n, m).ELOpeningNAVYield1 = EBIResultsB(1, n, m - 1).FinalNAVYield1
                                EBIResultsB(1, n, m).ELOpeningNAVYield2 = EBIResultsB(1, n, m - 1).FinalNAVYield2

                            Else

                                EBIResultsB(1, n, m).ELOpeningNAVScene1 = 0
                                EBIResultsB(1, n, m).ELOpeningNAVScene2 = 0
                                EBIResultsB(1, n, m).ELOpeningNAVYield1 = 0
                                EBIResultsB(1, n, m).ELOpeningNAVYield2 = 0
                            End If

                            'RGF10
                            If (n) <= 9 Then

                                EBIResultsB(2, n, m).ELOpeningNAVScene1 = EBIResultsB(2, n, m - 1).FinalNAVScene1
                                EBIResultsB(2, n, m).ELOpeningNAVScene2 = EBIResultsB(2, n, m - 1).FinalNAVScene2
                                EBIResultsB(2, n, m).ELOpeningNAVYield1 = EBIResultsB(2, n, m - 1).FinalNAVYield1
                                EBIResultsB(2, n, m).ELOpeningNAVYield2 = EBIResultsB(2, n, m - 1).FinalNAVYield2
                            Else

                                EBIResultsB(2, n, m).ELOpeningNAVScene1 = 0
                                EBIResultsB(2, n, m).ELOpeningNAVScene2 = 0
                                EBIResultsB(2, n, m).ELOpeningNAVYield1 = 0
                                EBIResultsB(2, n, m).ELOpeningNAVYield2 = 0
                            End If

                            EBIResultsB(3, n, m).ELOpeningNAVScene1 = EBIResultsB(3, n, m - 1).FinalNAVScene1
                            EBIResultsB(3, n, m).ELOpeningNAVScene2 = EBIResultsB(3, n, m - 1).FinalNAVScene2
                            EBIResultsB(3, n, m).ELOpeningNAVYield1 = EBIResultsB(3, n, m - 1).FinalNAVYield1
                            EBIResultsB(3, n, m).ELOpeningNAVYield2 = EBIResultsB(3, n, m - 1).FinalNAVYield2

                            EBIResultsB(4, n, m).ELOpeningNAVScene1 = EBIResultsB(4, n, m - 1).FinalNAVScene1
                            EBIResultsB(4, n, m).ELOpeningNAVScene2 = EBIResultsB(4, n, m - 1).FinalNAVScene2
                            EBIResultsB(4, n, m).ELOpeningNAVYield1 = EBIResultsB(4, n, m - 1).FinalNAVYield1
                            EBIResultsB(4, n, m).ELOpeningNAVYield2 = EBIResultsB(4, n, m - 1).FinalNAVYield2
                        End If


                    End If

                    If n <= 4 Then
                        ' Growth is applied before charges. Example: NAV 10 grows to 10 *
                        ' 1.0079741404289038 = 10.0797 in scenario 1.
                        EBIResultsB(1, n, m).NAVAfterGrowthScene1 = EBIResultsB(1, n, m).ELOpeningNAVScene1 * Monthcount
                        EBIResultsB(1, n, m).NAVAfterGrowthScene2 = EBIResultsB(1, n, m).ELOpeningNAVScene2 * MonthcountScene2
                        EBIResultsB(1, n, m).NAVAfterGrowthYield1 = EBIResultsB(1, n, m).ELOpeningNAVYield1 * Monthcount
                        EBIResultsB(1, n, m).NAVAfterGrowthYield2 = EBIResultsB(1, n, m).ELOpeningNAVYield2 * MonthcountScene2
                    Else
                        ' After maturity the grown NAV is 0. FMC, GC, tax and FinalNAV for the
                        ' fund are then all 0 as well, so its FinalFV is 0 whatever units the
                        ' month would otherwise hold.
                        EBIResultsB(1, n, m).NAVAfterGrowthScene1 = 0
                        EBIResultsB(1, n, m).NAVAfterGrowthScene2 = 0
                        EBIResultsB(1, n, m).NAVAfterGrowthYield1 = 0
                        EBIResultsB(1, n, m).NAVAfterGrowthYield2 = 0
                    End If

                    If n <= 9 Then
                        EBIResultsB(2, n, m).NAVAfterGrowthScene1 = EBIResultsB(2, n, m).ELOpeningNAVScene1 * Monthcount
                        EBIResultsB(2, n, m).NAVAfterGrowthScene2 = EBIResultsB(2, n, m).ELOpeningNAVScene2 * MonthcountScene2
                        EBIResultsB(2, n, m).NAVAfterGrowthYield1 = EBIResultsB(2, n, m).ELOpeningNAVYield1 * Monthcount
                        EBIResultsB(2, n, m).NAVAfterGrowthYield2 = EBIResultsB(2, n, m).ELOpeningNAVYield2 * MonthcountScene2
                    Else
                        EBIResultsB(2, n, m).NAVAfterGrowthScene1 = 0
                        EBIResultsB(2, n, m).NAVAfterGrowthScene2 = 0
                        EBIResultsB(2, n, m).NAVAfterGrowthYield1 = 0
                        EBIResultsB(2, n, m).NAVAfterGrowthYield2 = 0
                    End If

                    ' Components 3 and 4 have no maturity, so they grow in every month of the term
                    ' at the scenario's monthly factor.
                    EBIResultsB(3, n, m).NAVAfterGrowthScene1 = EBIResultsB(3, n, m).ELOpeningNAVScene1 * Monthcount
                    EBIResultsB(3, n, m).NAVAfterGrowthScene2 = EBIResultsB(3, n, m).ELOpeningNAVScene2 * MonthcountScene2
                    EBIResultsB(3, n, m).NAVAfterGrowthYield1 = EBIResultsB(3, n, m).ELOpeningNAVYield1 * Monthcount
                    EBIResultsB(3, n, m).NAVAfterGrowthYield2 = EBIResultsB(3, n, m).ELOpeningNAVYield2 * MonthcountScene2

                    EBIResultsB(4, n, m).NAVAfterGrowthScene1 = EBIResultsB(4, n, m).ELOpeningNAVScene1 * Monthcount
                    EBIResultsB(4, n, m).NAVAfterGrowthScene2 = EBIResultsB(4, n, m).ELOpeningNAVScene2 * MonthcountScene2
                    EBIResultsB(4, n, m).NAVAfterGrowthYield1 = EBIResultsB(4, n, m).ELOpeningNAVYield1 * Monthcount
                    EBIResultsB(4, n, m).NAVAfterGrowthYield2 = EBIResultsB(4, n, m).ELOpeningNAVYield2 * MonthcountScene2

                    ' Each fund reads its own row of WB_FMCDetail (rows 0 to 3 for components 1 to
                    ' 4), column 3, as a fraction of the grown NAV.
                    FMC = EBIParametersF1.getValueForDArray("WB_FMCDetail", 0, 3)
                    EBIResultsB(1, n, m).FMCScene1 = EBIResultsB(1, n, m).NAVAfterGrowthScene1 * FMC
                    EBIResultsB(1, n, m).FMCScene2 = EBIResultsB(1, n, m).NAVAfterGrowthScene2 * FMC
                    EBIResultsB(1, n, m).FMCYield1 = EBIResultsB(1, n, m).NAVAfterGrowthYield1 * FMC
                    EBIResultsB(1, n, m).FMCYield2 = EBIResultsB(1, n, m).NAVAfterGrowthYield2 * FMC

                    FMC = EBIParametersF1.getValueForDArray("WB_FMCDetail", 1, 3)
                    EBIResultsB(2, n, m).FMCScene1 = EBIResultsB(2, n, m).NAVAfterGrowthScene1 * FMC
                    EBIResultsB(2, n, m).FMCScene2 = EBIResultsB(2, n, m).NAVAfterGrowthScene2 * FMC
                    EBIResultsB(2, n, m).FMCYield1 = EBIResultsB(2, n, m).NAVAfterGrowthYield1 * FMC
                    EBIResultsB(2, n, m).FMCYield2 = EBIResultsB(2, n, m).NAVAfterGrowthYield2 * FMC

                    FMC = EBIParametersF1.getValueForDArray("WB_FMCDetail", 2, 3)
                    EBIResultsB(3, n, m).FMCScene1 = EBIResultsB(3, n, m).NAVAfterGrowthScene1 * FMC
                    EBIResultsB(3, n, m).FMCScene2 = EBIResultsB(3, n, m).NAVAfterGrowthScene2 * FMC
                    EBIResultsB(3, n, m).FMCYield1 = EBIResultsB(3, n, m).NAVAfterGrowthYield1 * FMC
                    EBIResultsB(3, n, m).FMCYield2 = EBIResultsB(3, n, m).NAVAfterGrowthYield2 * FMC

                    FMC = EBIParametersF1.getValueForDArray("WB_FMCDetail", 3, 3)
                    EBIResultsB(4, n, m).FMCScene1 = EBIResultsB(4, n, m).NAVAfterGrowthScene1 * FMC
                    EBIResultsB(4, n, m).FMCScene2 = EBIResultsB(4, n, m).NAVAfterGrowthScene2 * FMC
                    EBIResultsB(4, n, m).FMCYield1 = EBIResultsB(4, n, m).NAVAfterGrowthYield1 * FMC
                    EBIResultsB(4, n, m).FMCYield2 = EBIResultsB(4, n, m).NAVAfterGrowthYield2 * FMC

                    ' The guarantee charge comes from column 4 of the same rows and applies to all
                    ' four components in both scenarios. The Yield columns are kept free of it.
                    GuaranteeCharge = EBIParametersF1.getValueForDArray("WB_FMCDetail", 0, 4)
                    EBIResultsB(1, n, m).GCScene1 = EBIResultsB(1, n, m).NAVAfterGrowthScene1 * GuaranteeCharge
                    EBIResultsB(1, n, m).GCScene2 = EBIResultsB(1, n, m).NAVAfterGrowthScene2 * GuaranteeCharge
                    EBIResultsB(1, n, m).GCYield1 = 0
                    EBIResultsB(1, n, m).GCYield2 = 0

                    GuaranteeCharge = EBIParametersF1.getValueForDArray("WB_FMCDetail", 1, 4)
                    EBIResultsB(2, n, m).GCScene1 = EBIResultsB(2, n, m).NAVAfterGrowthScene1 * GuaranteeCharge
                    EBIResultsB(2, n, m).GCScene2 = EBIResultsB(2, n, m).NAVAfterGrowthScene2 * GuaranteeCharge
                    EBIResultsB(2, n, m).GCYield1 = 0
                    EBIResultsB(2, n, m).GCYield2 = 0

                    GuaranteeCharge = EBIParametersF1.getValueForDArray("WB_FMCDetail", 2, 4)
                    EBIResultsB(3, n, m).GCScene1 = EBIResultsB(3, n, m).NAVAfterGrowthScene1 * GuaranteeCharge
                    EBIResultsB(3, n, m).GCScene2 = EBIResultsB(3, n, m).NAVAfterGrowthScene2 * GuaranteeCharge
                    EBIResultsB(3, n, m).GCYield1 = 0
                    EBIResultsB(3, n, m).GCYield2 = 0

                    GuaranteeCharge = EBIParametersF1.getValueForDArray("WB_FMCDetail", 3, 4)
                    EBIResultsB(4, n, m).GCScene1 = EBIResultsB(4, n, m).NAVAfterGrowthScene1 * GuaranteeCharge
                    EBIResultsB(4, n, m).GCScene2 = EBIResultsB(4, n, m).NAVAfterGrowthScene2 * GuaranteeCharge
                    EBIResultsB(4, n, m).GCYield1 = 0
                    EBIResultsB(4, n, m).GCYield2 = 0

                    ' TotalFMC is the per-unit FMC plus the per-unit GC. In the Yield columns GC
                    ' is always 0, so there it equals the FMC alone.
                    EBIResultsB(1, n, m).TotalFMCScene1 = EBIResultsB(1, n, m).FMCScene1 + EBIResultsB(1, n, m).GCScene1
                    EBIResultsB(1, n, m).TotalFMCScene2 = EBIResultsB(1, n, m).FMCScene2 + EBIResultsB(1, n, m).GCScene2
                    EBIResultsB(1, n, m).TotalFMCYield1 = EBIResultsB(1, n, m).FMCYield1 + EBIResultsB(1, n, m).GCYield1
                    EBIResultsB(1, n, m).TotalFMCYield2 = EBIResultsB(1, n, m).FMCYield2 + EBIResultsB(1, n, m).GCYield2

                    EBIResultsB(2, n, m).TotalFMCScene1 = EBIResultsB(2, n, m).FMCScene1 + EBIResultsB(2, n, m).GCScene1
                    EBIResultsB(2, n, m).TotalFMCScene2 = EBIResultsB(2, n, m).FMCScene2 + EBIResultsB(2, n, m).GCScene2
                    EBIResultsB(2, n, m).TotalFMCYield1 = EBIResultsB(2, n, m).FMCYield1 + EBIResultsB(2, n, m).GCYield1
                    EBIResultsB(2, n, m).TotalFMCYield2 = EBIResultsB(2, n, m).FMCYield2 + EBIResultsB(2, n, m).GCYield2

                    EBIResultsB(3, n, m).TotalFMCScene1 = EBIResultsB(3, n, m).FMCScene1 + EBIResultsB(3, n, m).GCScene1
                    EBIResultsB(3, n, m).TotalFMCScene2 = EBIResultsB(3, n, m).FMCScene2 + EBIResultsB(3, n, m).GCScene2
                    EBIResultsB(3, n, m).TotalFMCYield1 = EBIResultsB(3, n, m).FMCYield1 + EBIResultsB(3, n, m).GCYield1
                    EBIResultsB(3, n, m).TotalFMCYield2 = EBIResultsB(3, n, m).FMCYield2 + EBIResultsB(3, n, m).GCYield2

                    EBIResultsB(4, n, m).TotalFMCScene1 = EBIResultsB(4, n, m).FMCScene1 + EBIResultsB(4, n, m).GCScene1
                    EBIResultsB(4, n, m).TotalFMCScene2 = EBIResultsB(4, n, m).FMCScene2 + EBIResultsB(4, n, m).GCScene2
                    EBIResultsB(4, n, m).TotalFMCYield1 = EBIResultsB(4, n, m).FMCYield1 + EBIResultsB(4, n, m).GCYield1
                    EBIResultsB(4, n, m).TotalFMCYield2 = EBIResultsB(4, n, m).FMCYield2 + EBIResultsB(4, n, m).GCYield2

                    ' Every fund uses the tax fraction from row 0, column 6; it is 0 when tax does
                    ' not apply.
                    If (EbiInput.ServiceTaxNotApplicable = False) Then

                        ServiceTaxAdjRGF = EBIParametersF1.getValueForDArray("WB_FMCDetail", 0, 6)
                    Else
                        ServiceTaxAdjRGF = 0

                    End If

                    ' Tax is charged on FMC plus GC, not on FMC alone. A nonzero guarantee charge
                    ' therefore also raises the tax taken from the NAV.
                    EBIResultsB(1, n, m).TaxOnTotalFMCScene1 = EBIResultsB(1, n, m).TotalFMCScene1 * ServiceTaxAdjRGF
                    EBIResultsB(1, n, m).TaxOnTotalFMCScene2 = EBIResultsB(1, n, m).TotalFMCScene2 * ServiceTaxAdjRGF
                    EBIResultsB(1, n, m).TaxOnTotalFMCYield1 = 0
                    EBIResultsB(1, n, m).TaxOnTotalFMCYield2 = 0

                    EBIResultsB(2, n, m).TaxOnTotalFMCScene1 = EBIResultsB(2, n, m).TotalFMCScene1 * ServiceTaxAdjRGF
                    EBIResultsB(2, n, m).TaxOnTotalFMCScene2 = EBIResultsB(2, n, m).TotalFMCScene2 * ServiceTaxAdjRGF
                    EBIResultsB(2, n, m).TaxOnTotalFMCYield1 = 0
                    EBIResultsB(2, n, m).TaxOnTotalFMCYield2 = 0

                    EBIResultsB(3, n, m).TaxOnTotalFMCScene1 = EBIResultsB(3, n, m).TotalFMCScene1 * ServiceTaxAdjRGF
                    EBIResultsB(3, n, m).TaxOnTotalFMCScene2 = EBIResultsB(3, n, m).TotalFMCScene2 * ServiceTaxAdjRGF
                    EBIResultsB(3, n, m).TaxOnTotalFMCYield1 = 0
                    EBIResultsB(3, n, m).TaxOnTotalFMCYield2 = 0

                    EBIResultsB(4, n, m).TaxOnTotalFMCScene1 = EBIResultsB(4, n, m).TotalFMCScene1 * ServiceTaxAdjRGF
                    EBIResultsB(4, n, m).TaxOnTotalFMCScene2 = EBIResultsB(4, n, m).TotalFMCScene2 * ServiceTaxAdjRGF
                    EBIResultsB(4, n, m).TaxOnTotalFMCYield1 = 0
                    EBIResultsB(4, n, m).TaxOnTotalFMCYield2 = 0

                    ' FMC, GC and tax are taken out of the NAV, not as units. For example, if the
                    ' FMC fraction were 0.001 with no GC and no tax, a grown NAV of 10.0797 would
                    ' close at 10.0696.
                    EBIResultsB(1, n, m).FinalNAVScene1 = EBIResultsB(1, n, m).NAVAfterGrowthScene1 - EBIResultsB(1, n, m).TotalFMCScene1 - EBIResultsB(1, n, m).TaxOnTotalFMCScene1
                    EBIResultsB(1, n, m).FinalNAVScene2 = EBIResultsB(1, n, m).NAVAfterGrowthScene2 - EBIResultsB(1, n, m).TotalFMCScene2 - EBIResultsB(1, n, m).TaxOnTotalFMCScene2
                    EBIResultsB(1, n, m).FinalNAVYield1 = EBIResultsB(1, n, m).NAVAfterGrowthYield1 - EBIResultsB(1, n, m).TotalFMCYield1 - EBIResultsB(1, n, m).TaxOnTotalFMCYield1
                    EBIResultsB(1, n, m).FinalNAVYield2 = EBIResultsB(1, n, m).NAVAfterGrowthYield2 - EBIResultsB(1, n, m).TotalFMCYield2 - EBIResultsB(1, n, m).TaxOnTotalFMCYield2

                    EBIResultsB(2, n, m).FinalNAVScene1 = EBIResultsB(2, n, m).NAVAfterGrowthScene1 - EBIResultsB(2, n, m).TotalFMCScene1 - EBIResultsB(2, n, m).TaxOnTotalFMCScene1
                    EBIResultsB(2, n, m).FinalNAVScene2 = EBIResultsB(2, n, m).NAVAfterGrowthScene2 - EBIResultsB(2, n, m).TotalFMCScene2 - EBIResultsB(2, n, m).TaxOnTotalFMCScene2
                    EBIResultsB(2, n, m).FinalNAVYield1 = EBIResultsB(2, n, m).NAVAfterGrowthYield1 - EBIResultsB(2, n, m).TotalFMCYield1 - EBIResultsB(2, n, m).TaxOnTotalFMCYield1
                    EBIResultsB(2, n, m).FinalNAVYield2 = EBIResultsB(2, n, m).NAVAfterGrowthYield2 - EBIResultsB(2, n, m).TotalFMCYield2 - EBIResultsB(2, n, m).TaxOnTotalFMCYield2

                    EBIResultsB(3, n, m).FinalNAVScene1 = EBIResultsB(3, n, m).NAVAfterGrowthScene1 - EBIResultsB(3, n, m).TotalFMCScene1 - EBIResultsB(3, n, m).TaxOnTotalFMCScene1
                    EBIResultsB(3, n, m).FinalNAVScene2 = EBIResultsB(3, n, m).NAVAfterGrowthScene2 - EBIResultsB(3, n, m).TotalFMCScene2 - EBIResultsB(3, n, m).TaxOnTotalFMCScene2
                    EBIResultsB(3, n, m).FinalNAVYield1 = EBIResultsB(3, n, m).NAVAfterGrowthYield1 - EBIResultsB(3, n, m).TotalFMCYield1 - EBIResultsB(3, n, m).TaxOnTotalFMCYield1
                    EBIResultsB(3, n, m).FinalNAVYield2 = EBIResultsB(3, n, m).NAVAfterGrowthYield2 - EBIResultsB(3, n, m).TotalFMCYield2 - EBIResultsB(3, n, m).TaxOnTotalFMCYield2

                    EBIResultsB(4, n, m).FinalNAVScene1 = EBIResultsB(4, n, m).NAVAfterGrowthScene1 - EBIResultsB(4, n, m).TotalFMCScene1 - EBIResultsB(4, n, m).TaxOnTotalFMCScene1
                    EBIResultsB(4, n, m).FinalNAVScene2 = EBIResultsB(4, n, m).NAVAfterGrowthScene2 - EBIResultsB(4, n, m).TotalFMCScene2 - EBIResultsB(4, n, m).TaxOnTotalFMCScene2
                    EBIResultsB(4, n, m).FinalNAVYield1 = EBIResultsB(4, n, m).NAVAfterGrowthYield1 - EBIResultsB(4, n, m).TotalFMCYield1 - EBIResultsB(4, n, m).TaxOnTotalFMCYield1
                    EBIResultsB(4, n, m).FinalNAVYield2 = EBIResultsB(4, n, m).NAVAfterGrowthYield2 - EBIResultsB(4, n, m).TotalFMCYield2 - EBIResultsB(4, n, m).TaxOnTotalFMCYield2

                    'Cumulative Premium for IRR

                    If (n = 0 And m = 1) Then
                        ' RGF funds receive money only in the very first month. Every later
                        ' premium goes to components 3 and 4 through PremiumBPCT2 and
                        ' PremiumMMPCT2.
                        EBIResultsB(1, n, m).PremiumFlowScene1 = EBIResultsB(0, n, m).AmountAvailableForInvestment * PremiumRGF5PCT
                        EBIResultsB(1, n, m).PremiumFlowScene2 = EBIResultsB(0, n, m).AmountAvailableForInvestment * PremiumRGF5PCT
                        EBIResultsB(1, n, m).PremiumFlowYield1 = EBIResultsB(0, n, m).AmountAvailableForInvestmentYeild * PremiumRGF5PCT
                        EBIResultsB(1, n, m).PremiumFlowYield2 = EBIResultsB(0, n, m).AmountAvailableForInvestmentYeild * PremiumRGF5PCT
                    Else
                        ' From the second month on, RGF5 receives no premium. Its units change
                        ' only through the monthly charge deductions until it matures.
                        EBIResultsB(1, n, m).PremiumFlowScene1 = 0
                        EBIResultsB(1, n, m).PremiumFlowScene2 = 0
                        EBIResultsB(1, n, m).PremiumFlowYield1 = 0
                        EBIResultsB(1, n, m).PremiumFlowYield2 = 0
                    End If

                    'For RGF10

                    If (n = 0 And m = 1) Then
                        EBIResultsB(2, n, m).PremiumFlowScene1 = EBIResultsB(0, n, m).AmountAvailableForInvestment * PremiumRGF10PCT
                        EBIResultsB(2, n, m).PremiumFlowScene2 = EBIResultsB(0, n, m).AmountAvailableForInvestment * PremiumRGF10PCT
                        EBIResultsB(2, n, m).PremiumFlowYield1 = EBIResultsB(0, n, m).AmountAvailableForInvestmentYeild * PremiumRGF10PCT
                        EBIResultsB(2, n, m).PremiumFlowYield2 = EBIResultsB(0, n, m).AmountAvailableForInvestmentYeild * PremiumRGF10PCT
                    Else
                        EBIResultsB(2, n, m).PremiumFlowScene1 = 0
                        EBIResultsB(2, n, m).PremiumFlowScene2 = 0
                        EBIResultsB(2, n, m).PremiumFlowYield1 = 0
                        EBIResultsB(2, n, m).PremiumFlowYield2 = 0
                    End If

                    If (n = 0 And m = 1) Then
                        ' The first month uses the direct share; all later months use the blended
                        ' share that also carries the RGF portion.
                        EBIResultsB(3, n, m).PremiumFlowScene1 = EBIResultsB(0, n, m).AmountAvailableForInvestment * PremiumBPCT
                        EBIResultsB(3, n, m).PremiumFlowScene2 = EBIResultsB(0, n, m).AmountAvailableForInvestment * PremiumBPCT
                        EBIResultsB(3, n, m).PremiumFlowYield1 = EBIResultsB(0, n, m).AmountAvailableForInvestmentYeild * PremiumBPCT
                        EBIResultsB(3, n, m).PremiumFlowYield2 = EBIResultsB(0, n, m).AmountAvailableForInvestmentYeild * PremiumBPCT

                    Else
                        EBIResultsB(3, n, m).PremiumFlowScene1 = EBIResultsB(0, n, m).AmountAvailableForInvestment * PremiumBPCT2
                        EBIResultsB(3, n, m).PremiumFlowScene2 = EBIResultsB(0, n, m).AmountAvailableForInvestment * PremiumBPCT2
                        EBIResultsB(3, n, m).PremiumFlowYield1 = EBIResultsB(0, n, m).AmountAvailableForInvestmentYeild * PremiumBPCT2
                        EBIResultsB(3, n, m).PremiumFlowYield2 = EBIResultsB(0, n, m).AmountAvailableForInvestmentYeild * PremiumBPCT2
                    End If
                    ' Money market follows the same pattern as component 3: PremiumMMPCT for the
                    ' first month, and the blended PremiumMMPCT2 for every later premium.
                    If (n = 0 And m = 1) Then
                        EBIResultsB(4, n, m).PremiumFlowScene1 = EBIResultsB(0, n, m).AmountAvailableForInvestment * PremiumMMPCT
                        EBIResultsB(4, n, m).PremiumFlowScene2 = EBIResultsB(0, n, m).AmountAvailableForInvestment * PremiumMMPCT
                        EBIResultsB(4, n, m).PremiumFlowYield1 = EBIResultsB(0, n, m).AmountAvailableForInvestmentYeild * PremiumMMPCT
                        EBIResultsB(4, n, m).PremiumFlowYield2 = EBIResultsB(0, n, m).AmountAvailableForInvestmentYeild * PremiumMMPCT

                    Else
                        EBIResultsB(4, n, m).PremiumFlowScene1 = EBIResultsB(0, n, m).AmountAvailableForInvestment * PremiumMMPCT2
                        EBIResultsB(4, n, m).PremiumFlowScene2 = EBIResultsB(0, n, m).AmountAvailableForInvestment * PremiumMMPCT2
                        EBIResultsB(4, n, m).PremiumFlowYield1 = EBIResultsB(0, n, m).AmountAvailableForInvestmentYeild * PremiumMMPCT2
                        EBIResultsB(4, n, m).PremiumFlowYield2 = EBIResultsB(0, n, m).AmountAvailableForInvestmentYeild * PremiumMMPCT2
                    End If


                    ' A VB local declared inside a loop body without an initializer keeps its
                    ' value from the previous pass. The explicit resets to 0 below keep each month
                    ' from starting with last month's fallback shares.
                    Dim AnnualITR1 As Double
                    Dim AnnualITR11Scene2 As Double


                    AnnualITR1 = 0
                    AnnualITR11Scene2 = 0

                    ' These are the fallback shares used when a fund had no value last month. Year
                    ' 1 uses the first-premium split; later years use the split of later premiums.
                    If n = 0 Then
                        AnnualITR1 = PremiumBPCT
                        ' AnnualITR11Scene2 holds the money-market share. It is component 4's
                        ' fallback in all four columns, while AnnualITR1 is component 3's
                        ' fallback.
                        AnnualITR11Scene2 = PremiumMMPCT
                    Else
                        AnnualITR1 = PremiumBPCT2
                        AnnualITR11Scene2 = PremiumMMPCT2
                    End If

                    ' The very first month has no earlier fund values and no distribution to
                    ' share, so all ratios start at 0.
                    If n = 0 And m = 1 Then

                        EBIResultsB(3, n, m).FVRatioIII = 0
                        EBIResultsB(4, n, m).FVRatioIII = 0
                        EBIResultsB(3, n, m).FVRatioIIIScene2 = 0
                        EBIResultsB(4, n, m).FVRatioIIIScene2 = 0



                    ElseIf m = 1 Then

                        ' FVRatioIII is this fund's share of last month's combined value of
                        ' components 3 and 4, and is used to split DistributionFunds between them.
                        ' Example: closing values of 60,000 and 40,000 give 0.6 here and 0.4 for
                        ' component 4. If the opening NAV is 0 the share is 0. If last month's
                        ' value is 0, the premium share for the year (AnnualITR1) is used instead,
                        ' which avoids dividing by zero.
                        If EBIResultsB(3, n, m).ELOpeningNAVScene1 = 0 Then
                            ' The zero-NAV test is checked first. A fund with no opening NAV
                            ' therefore gets ratio 0 even when its last closing value was
                            ' positive, and the fallback share is used only when the NAV is
                            ' nonzero and last month's value was 0.
                            EBIResultsB(3, n, m).FVRatioIII = 0
                        ElseIf EBIResultsB(3, n - 1, 12).FinalFVScene1 = 0 And AnnualITR1 = 0 Then
                            EBIResultsB(3, n, m).FVRatioIII = 0

                        ElseIf EBIResultsB(3, n - 1, 12).FinalFVScene1 = 0 Then
                            EBIResultsB(3, n, m).FVRatioIII = AnnualITR1

                        Else
                            EBIResultsB(3, n, m).FVRatioIII = EBIResultsB(3, n - 1, 12).FinalFVScene1 / (EBIResultsB(3, n - 1, 12).FinalFVScene1 + EBIResultsB(4, n - 1, 12).FinalFVScene1)

                        End If

                        ' Scenario 2 runs the same three tests on its own closing values. The two
                        ' scenarios can therefore split the same kind of distribution in different
                        ' proportions.
                        If EBIResultsB(3, n, m).ELOpeningNAVScene2 = 0 Then
                            EBIResultsB(3, n, m).FVRatioIIIScene2 = 0
                        ElseIf EBIResultsB(3, n - 1, 12).FinalFVScene2 = 0 And AnnualITR1 = 0 Then
                            EBIResultsB(3, n, m).FVRatioIIIScene2 = 0

                        ElseIf EBIResultsB(3, n - 1, 12).FinalFVScene2 = 0 Then
                            EBIResultsB(3, n, m).FVRatioIIIScene2 = AnnualITR1
                        Else


                            EBIResultsB(3, n, m).FVRatioIIIScene2 = EBIResultsB(3, n - 1, 12).FinalFVScene2 / (EBIResultsB(3, n - 1, 12).FinalFVScene2 + EBIResultsB(4, n - 1, 12).FinalFVScene2)

                        End If


                        ' Component 4 is tested the same way with the two funds swapped. Its last
                        ' branch divides its own value by the same two-fund total, so when both
                        ' closing values are positive the ratios of components 3 and 4 add up to
                        ' 1.
                        If EBIResultsB(4, n, m).ELOpeningNAVScene1 = 0 Then
                            EBIResultsB(4, n, m).FVRatioIII = 0
                        ElseIf EBIResultsB(4, n - 1, 12).FinalFVScene1 = 0 And AnnualITR11Scene2 = 0 Then
                            EBIResultsB(4, n, m).FVRatioIII = 0
                        ElseIf EBIResultsB(4, n - 1, 12).FinalFVScene1 = 0 Then
                            EBIResultsB(4, n, m).FVRatioIII = AnnualITR11Scene2
                        Else
                            EBIResultsB(4, n, m).FVRatioIII = EBIResultsB(4, n - 1, 12).FinalFVScene1 / (EBIResultsB(4, n - 1, 12).FinalFVScene1 + EBIResultsB(3, n - 1, 12).FinalFVScene1)

                        End If

                        If EBIResultsB(4, n, m).ELOpeningNAVScene2 = 0 Then
                            EBIResultsB(4, n, m).FVRatioIIIScene2 = 0
                        ElseIf EBIResultsB(4, n - 1, 12).FinalFVScene2 = 0 And AnnualITR11Scene2 = 0 Then
                            EBIResultsB(4, n, m).FVRatioIIIScene2 = 0
                        ElseIf EBIResultsB(4, n - 1, 12).FinalFVScene2 = 0 Then
                            EBIResultsB(4, n, m).FVRatioIIIScene2 = AnnualITR11Scene2
                        Else
                            EBIResultsB(4, n, m).FVRatioIIIScene2 = EBIResultsB(4, n - 1, 12).FinalFVScene2 / (EBIResultsB(4, n - 1, 12).FinalFVScene2 + EBIResultsB(3, n - 1, 12).FinalFVScene2)
                        End If


                    Else

                        ' For months 2 to 12 the tests compare against month m - 1 of this year.
                        ' These ratios multiply month m - 1's DistributionFunds, which is 0 in
                        ' these months, so they do not change the units bought.
                        If EBIResultsB(3, n, m).ELOpeningNAVScene1 = 0 Then
                            EBIResultsB(3, n, m).FVRatioIII = 0
                        ElseIf EBIResultsB(3, n, m - 1).FinalFVScene1 = 0 And AnnualITR1 = 0 Then
                            EBIResultsB(3, n, m).FVRatioIII = 0
                        ElseIf EBIResultsB(3, n, m - 1).FinalFVScene1 = 0 Then
                            EBIResultsB(3, n, m).FVRatioIII = AnnualITR1
                        Else
                            EBIResultsB(3, n, m).FVRatioIII = EBIResultsB(3, n, m - 1).FinalFVScene1 / (EBIResultsB(3, n, m - 1).FinalFVScene1 + EBIResultsB(4, n, m - 1).FinalFVScene1)
                        End If


                        If EBIResultsB(3, n, m).ELOpeningNAVScene2 = 0 Then
                            EBIResultsB(3, n, m).FVRatioIIIScene2 = 0
                        ElseIf EBIResultsB(3, n, m - 1).FinalFVScene2 = 0 And AnnualITR1 = 0 Then
                            EBIResultsB(3, n, m).FVRatioIIIScene2 = 0
                        ElseIf EBIResultsB(3, n, m - 1).FinalFVScene2 = 0 Then
                            EBIResultsB(3, n, m).FVRatioIIIScene2 = AnnualITR1
                        Else
                            EBIResultsB(3, n, m).FVRatioIIIScene2 = EBIResultsB(3, n, m - 1).FinalFVScene2 / (EBIResultsB(3, n, m - 1).FinalFVScene2 + EBIResultsB(4, n, m - 1).FinalFVScene2)
                        End If


                        If EBIResultsB(4, n, m).ELOpeningNAVScene1 = 0 Then
                            EBIResultsB(4, n, m).FVRatioIII = 0
                        ElseIf EBIResultsB(4, n, m - 1).FinalFVScene1 = 0 And AnnualITR11Scene2 = 0 Then
                            EBIResultsB(4, n, m).FVRatioIII = 0
                        ElseIf EBIResultsB(4, n, m - 1).FinalFVScene1 = 0 Then
                            EBIResultsB(4, n, m).FVRatioIII = AnnualITR11Scene2
                        Else
                            EBIResultsB(4, n, m).FVRatioIII = EBIResultsB(4, n, m - 1).FinalFVScene1 / (EBIResultsB(4, n, m - 1).FinalFVScene1 + EBIResultsB(3, n, m - 1).FinalFVScene1)
                        End If

                        If EBIResultsB(4, n, m).ELOpeningNAVScene2 = 0 Then
                            EBIResultsB(4, n, m).FVRatioIIIScene2 = 0
                        ElseIf EBIResultsB(4, n, m - 1).FinalFVScene2 = 0 And AnnualITR11Scene2 = 0 Then
                            EBIResultsB(4, n, m).FVRatioIIIScene2 = 0
                        ElseIf EBIResultsB(4, n, m - 1).FinalFVScene2 = 0 Then
                            EBIResultsB(4, n, m).FVRatioIIIScene2 = AnnualITR11Scene2

                        Else
                            EBIResultsB(4, n, m).FVRatioIIIScene2 = EBIResultsB(4, n, m - 1).FinalFVScene2 / (EBIResultsB(4, n, m - 1).FinalFVScene2 + EBIResultsB(3, n, m - 1).FinalFVScene2)
                        End If
                    End If

                    ' The Yield columns repeat the ratio logic with their own closing values. The
                    ' Yield projection thus splits its distributions by its own fund mix, not by
                    ' the Scene mix.
                    If (n = 0 And m = 1) Then

                        EBIResultsB(3, n, m).FVRatioIIIYield = 0
                        EBIResultsB(4, n, m).FVRatioIIIYield = 0
                        EBIResultsB(3, n, m).FVRatioIIIYieldScene2 = 0
                        EBIResultsB(4, n, m).FVRatioIIIYieldScene2 = 0

                    ElseIf m = 1 Then

                        ' In month 1 of later years, the Yield ratios look back to month 12 of
                        ' year n - 1, as the Scene block does.
                        If EBIResultsB(3, n, m).ELOpeningNAVYield1 = 0 Then
                            EBIResultsB(3, n, m).FVRatioIIIYield = 0
                        ElseIf EBIResultsB(3, n - 1, 12).FinalFVYield1 = 0 And AnnualITR1 = 0 Then
                            EBIResultsB(3, n, m).FVRatioIIIYield = 0

                        ElseIf EBIResultsB(3, n - 1, 12).FinalFVYield1 = 0 Then
                            EBIResultsB(3, n, m).FVRatioIIIYield = AnnualITR1

                        Else


                            EBIResultsB(3, n, m).FVRatioIIIYield = EBIResultsB(3, n - 1, 12).FinalFVYield1 / (EBIResultsB(3, n - 1, 12).FinalFVYield1 + EBIResultsB(4, n - 1, 12).FinalFVYield1)

                        End If


                        If EBIResultsB(3, n, m).ELOpeningNAVYield2 = 0 Then
                            EBIResultsB(3, n, m).FVRatioIIIYieldScene2 = 0
                        ElseIf EBIResultsB(3, n - 1, 12).FinalFVYield2 = 0 And AnnualITR1 = 0 Then
                            EBIResultsB(3, n, m).FVRatioIIIYieldScene2 = 0
                        ElseIf EBIResultsB(3, n - 1, 12).FinalFVYield2 = 0 Then
                            EBIResultsB(3, n, m).FVRatioIIIYieldScene2 = AnnualITR1

                        Else


                            EBIResultsB(3, n, m).FVRatioIIIYieldScene2 = EBIResultsB(3, n - 1, 12).FinalFVYield2 / (EBIResultsB(3, n - 1, 12).FinalFVYield2 + EBIResultsB(4, n - 1, 12).FinalFVYield2)

                        End If

                        If EBIResultsB(4, n, m).ELOpeningNAVYield1 = 0 Then
                            EBIResultsB(4, n, m).FVRatioIIIYield = 0

                        ElseIf EBIResultsB(4, n - 1, 12).FinalFVYield1 = 0 And AnnualITR11Scene2 = 0 Then
                            EBIResultsB(4, n, m).FVRatioIIIYield = 0

                        ElseIf EBIResultsB(4, n - 1, 12).FinalFVYield1 = 0 Then
                            EBIResultsB(4, n, m).FVRatioIIIYield = AnnualITR11Scene2

                        Else


                            EBIResultsB(4, n, m).FVRatioIIIYield = EBIResultsB(4, n - 1, 12).FinalFVYield1 / (EBIResultsB(4, n - 1, 12).FinalFVYield1 + EBIResultsB(3, n - 1, 12).FinalFVYield1)

                        End If


                        If EBIResultsB(4, n, m).ELOpeningNAVYield2 = 0 Then
                            EBIResultsB(4, n, m).FVRatioIIIYieldScene2 = 0
                        ElseIf EBIResultsB(4, n - 1, 12).FinalFVYield2 = 0 And AnnualITR11Scene2 = 0 Then
                            EBIResultsB(4, n, m).FVRatioIIIYieldScene2 = 0
                        ElseIf EBIResultsB(4, n - 1, 12).FinalFVYield2 = 0 Then
                            EBIResultsB(4, n, m).FVRatioIIIYieldScene2 = AnnualITR11Scene2

                        Else


                            EBIResultsB(4, n, m).FVRatioIIIYieldScene2 = EBIResultsB(4, n - 1, 12).FinalFVYield2 / (EBIResultsB(4, n - 1, 12).FinalFVYield2 + EBIResultsB(3, n - 1, 12).FinalFVYield2)

                        End If


                    Else

                        ' Within-year months for the Yield columns run the same tests as the Scene
                        ' block above, reading month m - 1.
                        If EBIResultsB(3, n, m).ELOpeningNAVYield1 = 0 Then
                            EBIResultsB(3, n, m).FVRatioIIIYield = 0
                        ElseIf EBIResultsB(3, n, m - 1).FinalFVYield1 = 0 And AnnualITR1 = 0 Then
                            EBIResultsB(3, n, m).FVRatioIIIYield = 0

                        ElseIf EBIResultsB(3, n, m - 1).FinalFVYield1 = 0 Then
                            EBIResultsB(3, n, m).FVRatioIIIYield = AnnualITR1

                        Else

                            EBIResultsB(3, n, m).FVRatioIIIYield = EBIResultsB(3, n, m - 1).FinalFVYield1 / (EBIResultsB(3, n, m - 1).FinalFVYield1 + EBIResultsB(4, n, m - 1).FinalFVYield1)

                        End If


                        If EBIResultsB(3, n, m).ELOpeningNAVYield2 = 0 Then
                            EBIResultsB(3, n, m).FVRatioIIIYieldScene2 = 0
                        ElseIf EBIResultsB(3, n, m - 1).FinalFVYield2 = 0 And AnnualITR1 = 0 Then
                            EBIResultsB(3, n, m).FVRatioIIIYieldScene2 = 0

                        ElseIf EBIResultsB(3, n, m - 1).FinalFVYield2 = 0 Then
                            EBIResultsB(3, n, m).FVRatioIIIYieldScene2 = AnnualITR1

                        Else


                            EBIResultsB(3, n, m).FVRatioIIIYieldScene2 = EBIResultsB(3, n, m - 1).FinalFVYield2 / (EBIResultsB(3, n, m - 1).FinalFVYield2 + EBIResultsB(4, n, m - 1).FinalFVYield2)
                        End If

                        If EBIResultsB(4, n, m).ELOpeningNAVYield1 = 0 Then
                            EBIResultsB(4, n, m).FVRatioIIIYield = 0
                        ElseIf EBIResultsB(4, n, m - 1).FinalFVYield1 = 0 And AnnualITR11Scene2 = 0 Then
                            EBIResultsB(4, n, m).FVRatioIIIYield = 0

                        ElseIf EBIResultsB(4, n, m - 1).FinalFVYield1 = 0 Then
                            EBIResultsB(4, n, m).FVRatioIIIYield = AnnualITR11Scene2

                        Else

                            EBIResultsB(4, n, m).FVRatioIIIYield = EBIResultsB(4, n, m - 1).FinalFVYield1 / (EBIResultsB(4, n, m - 1).FinalFVYield1 + EBIResultsB(3, n, m - 1).FinalFVYield1)

                        End If


                        If EBIResultsB(4, n, m).ELOpeningNAVYield2 = 0 Then
                            EBIResultsB(4, n, m).FVRatioIIIYieldScene2 = 0

                        ElseIf EBIResultsB(4, n, m - 1).FinalFVYield2 = 0 And AnnualITR11Scene2 = 0 Then
                            EBIResultsB(4, n, m).FVRatioIIIYieldScene2 = 0

                        ElseIf EBIResultsB(4, n, m - 1).FinalFVYield2 = 0 Then
                            EBIResultsB(4, n, m).FVRatioIIIYieldScene2 = AnnualITR11Scene2

                        Else

                            EBIResultsB(4, n, m).FVRatioIIIYieldScene2 = EBIResultsB(4, n, m - 1).FinalFVYield2 / (EBIResultsB(4, n, m - 1).FinalFVYield2 + EBIResultsB(3, n, m - 1).FinalFVYield2)

                        End If
                    End If


                    If n <= 4 Then
                        ' The first-month case must come first. Its divisor is the fixed starting
                        ' NAV of 10, and there are no earlier units to add.
                        If (n = 0 And m = 1) Then
                            ' Year 1 month 1 buys units at NAV 10. For example, 50,000 of premium
                            ' flow gives 5,000 units.
                            EBIResultsB(1, n, m).OpeningUnitsScene1 = EBIResultsB(1, n, m).PremiumFlowScene1 / EBIResultsB(1, n, m).ELOpeningNAVScene1
                            EBIResultsB(1, n, m).OpeningUnitsScene2 = EBIResultsB(1, n, m).PremiumFlowScene2 / EBIResultsB(1, n, m).ELOpeningNAVScene2
                            EBIResultsB(1, n, m).OpeningUnitsYield1 = EBIResultsB(1, n, m).PremiumFlowYield1 / EBIResultsB(1, n, m).ELOpeningNAVYield1
                            EBIResultsB(1, n, m).OpeningUnitsYield2 = EBIResultsB(1, n, m).PremiumFlowYield2 / EBIResultsB(1, n, m).ELOpeningNAVYield2
                        Else
                            If m = 1 Then

                                ' Later months add new units to the previous month's closing
                                ' units; month 1 takes them from month 12 of the previous year.
                                EBIResultsB(1, n, m).OpeningUnitsScene1 = (EBIResultsB(1, n, m).PremiumFlowScene1 / EBIResultsB(1, n, m).ELOpeningNAVScene1) + EBIResultsB(1, n - 1, 12).ELFinalUnitsScene1
                                ' Example: if last year closed with 5,000 units and no premium
                                ' flow arrives, the month opens with 0/NAV + 5,000 = 5,000 units.
                                EBIResultsB(1, n, m).OpeningUnitsScene2 = (EBIResultsB(1, n, m).PremiumFlowScene2 / EBIResultsB(1, n, m).ELOpeningNAVScene2) + EBIResultsB(1, n - 1, 12).ELFinalUnitsScene2
                                EBIResultsB(1, n, m).OpeningUnitsYield1 = (EBIResultsB(1, n, m).PremiumFlowYield1 / EBIResultsB(1, n, m).ELOpeningNAVYield1) + EBIResultsB(1, n - 1, 12).ELFinalUnitsYield1
                                EBIResultsB(1, n, m).OpeningUnitsYield2 = (EBIResultsB(1, n, m).PremiumFlowYield2 / EBIResultsB(1, n, m).ELOpeningNAVYield2) + EBIResultsB(1, n - 1, 12).ELFinalUnitsYield2

                            Else
                                ' Within a year RGF5 takes no new premium, so the units carried
                                ' forward are last month's closing units unchanged.
                                EBIResultsB(1, n, m).OpeningUnitsScene1 = (EBIResultsB(1, n, m).PremiumFlowScene1 / EBIResultsB(1, n, m).ELOpeningNAVScene1) + EBIResultsB(1, n, (m - 1)).ELFinalUnitsScene1
                                EBIResultsB(1, n, m).OpeningUnitsScene2 = (EBIResultsB(1, n, m).PremiumFlowScene2 / EBIResultsB(1, n, m).ELOpeningNAVScene2) + EBIResultsB(1, n, (m - 1)).ELFinalUnitsScene2
                                EBIResultsB(1, n, m).OpeningUnitsYield1 = (EBIResultsB(1, n, m).PremiumFlowYield1 / EBIResultsB(1, n, m).ELOpeningNAVYield1) + EBIResultsB(1, n, (m - 1)).ELFinalUnitsYield1
                                EBIResultsB(1, n, m).OpeningUnitsYield2 = (EBIResultsB(1, n, m).PremiumFlowYield2 / EBIResultsB(1, n, m).ELOpeningNAVYield2) + EBIResultsB(1, n, (m - 1)).ELFinalUnitsYield2
                            End If
                        End If
                    Else
                        ' Zero units after maturity make this fund's opening value, charge share
                        ' and closing value all 0. Its worth leaves the totals once it has been
                        ' moved into DistributionFunds at the maturing year end.
                        EBIResultsB(1, n, m).OpeningUnitsScene1 = 0
                        EBIResultsB(1, n, m).OpeningUnitsScene2 = 0
                        EBIResultsB(1, n, m).OpeningUnitsYield1 = 0
                        EBIResultsB(1, n, m).OpeningUnitsYield2 = 0
                    End If

                    If n <= 9 Then
                        If (n = 0 And m = 1) Then
                            ' RGF10 units follow the same pattern as RGF5, but for ten policy
                            ' years. Only the first month buys units, at the starting NAV of 10.
                            EBIResultsB(2, n, m).OpeningUnitsScene1 = EBIResultsB(2, n, m).PremiumFlowScene1 / EBIResultsB(2, n, m).ELOpeningNAVScene1
                            EBIResultsB(2, n, m).OpeningUnitsScene2 = EBIResultsB(2, n, m).PremiumFlowScene2 / EBIResultsB(2, n, m).ELOpeningNAVScene2
                            EBIResultsB(2, n, m).OpeningUnitsYield1 = EBIResultsB(2, n, m).PremiumFlowYield1 / EBIResultsB(2, n, m).ELOpeningNAVYield1
                            EBIResultsB(2, n, m).OpeningUnitsYield2 = EBIResultsB(2, n, m).PremiumFlowYield2 / EBIResultsB(2, n, m).ELOpeningNAVYield2
                        Else
                            If m = 1 Then

                                EBIResultsB(2, n, m).OpeningUnitsScene1 = (EBIResultsB(2, n, m).PremiumFlowScene1 / EBIResultsB(2, n, m).ELOpeningNAVScene1) + EBIResultsB(2, n - 1, 12).ELFinalUnitsScene1
                                EBIResultsB(2, n, m).OpeningUnitsScene2 = (EBIResultsB(2, n, m).PremiumFlowScene2 / EBIResultsB(2, n, m).ELOpeningNAVScene2) + EBIResultsB(2, n - 1, 12).ELFinalUnitsScene2
                                EBIResultsB(2, n, m).OpeningUnitsYield1 = (EBIResultsB(2, n, m).PremiumFlowYield1 / EBIResultsB(2, n, m).ELOpeningNAVYield1) + EBIResultsB(2, n - 1, 12).ELFinalUnitsYield1
                                EBIResultsB(2, n, m).OpeningUnitsYield2 = (EBIResultsB(2, n, m).PremiumFlowYield2 / EBIResultsB(2, n, m).ELOpeningNAVYield2) + EBIResultsB(2, n - 1, 12).ELFinalUnitsYield2
                            Else
                                EBIResultsB(2, n, m).OpeningUnitsScene1 = (EBIResultsB(2, n, m).PremiumFlowScene1 / EBIResultsB(2, n, m).ELOpeningNAVScene1) + EBIResultsB(2, n, (m - 1)).ELFinalUnitsScene1
                                EBIResultsB(2, n, m).OpeningUnitsScene2 = (EBIResultsB(2, n, m).PremiumFlowScene2 / EBIResultsB(2, n, m).ELOpeningNAVScene2) + EBIResultsB(2, n, (m - 1)).ELFinalUnitsScene2
                                EBIResultsB(2, n, m).OpeningUnitsYield1 = (EBIResultsB(2, n, m).PremiumFlowYield1 / EBIResultsB(2, n, m).ELOpeningNAVYield1) + EBIResultsB(2, n, (m - 1)).ELFinalUnitsYield1
                                EBIResultsB(2, n, m).OpeningUnitsYield2 = (EBIResultsB(2, n, m).PremiumFlowYield2 / EBIResultsB(2, n, m).ELOpeningNAVYield2) + EBIResultsB(2, n, (m - 1)).ELFinalUnitsYield2
                            End If
                        End If
                    Else
                        EBIResultsB(2, n, m).OpeningUnitsScene1 = 0
                        EBIResultsB(2, n, m).OpeningUnitsScene2 = 0
                        EBIResultsB(2, n, m).OpeningUnitsYield1 = 0
                        EBIResultsB(2, n, m).OpeningUnitsYield2 = 0
                    End If

                    If (n = 0 And m = 1) Then
                        ' Component 3's first-month units come only from its premium flow, because
                        ' no distribution exists before the first year end.
                        EBIResultsB(3, n, m).OpeningUnitsScene1 = EBIResultsB(3, n, m).PremiumFlowScene1 / EBIResultsB(3, n, m).ELOpeningNAVScene1
                        EBIResultsB(3, n, m).OpeningUnitsScene2 = EBIResultsB(3, n, m).PremiumFlowScene2 / EBIResultsB(3, n, m).ELOpeningNAVScene2
                        EBIResultsB(3, n, m).OpeningUnitsYield1 = EBIResultsB(3, n, m).PremiumFlowYield1 / EBIResultsB(3, n, m).ELOpeningNAVYield1
                        EBIResultsB(3, n, m).OpeningUnitsYield2 = EBIResultsB(3, n, m).PremiumFlowYield2 / EBIResultsB(3, n, m).ELOpeningNAVYield2
                    Else
                        If m = 1 Then
                            ' Month 1 also buys units with this fund's share (FVRatioIII) of the
                            ' previous year-end DistributionFunds. Example: a distribution of
                            ' 50,000 at ratio 0.6 plus a premium flow of 45,000 at NAV 12 adds
                            ' (45,000 + 30,000) / 12 = 6,250 units to last month's closing units.
                            EBIResultsB(3, n, m).OpeningUnitsScene1 = (EBIResultsB(3, n, m).PremiumFlowScene1 + EBIResultsB(3, n, m).FVRatioIII * EBIResultsB(0, n - 1, 12).DistributionFundsScene1) / EBIResultsB(3, n, m).ELOpeningNAVScene1 + EBIResultsB(3, n - 1, 12).ELFinalUnitsScene1
                            EBIResultsB(3, n, m).OpeningUnitsScene2 = (EBIResultsB(3, n, m).PremiumFlowScene2 + EBIResultsB(3, n, m).FVRatioIIIScene2 * EBIResultsB(0, n - 1, 12).DistributionFundsScene2) / EBIResultsB(3, n, m).ELOpeningNAVScene2 + EBIResultsB(3, n - 1, 12).ELFinalUnitsScene2
                            EBIResultsB(3, n, m).OpeningUnitsYield1 = (EBIResultsB(3, n, m).PremiumFlowYield1 + EBIResultsB(3, n, m).FVRatioIIIYield * EBIResultsB(0, n - 1, 12).DistributionFundsYield1) / EBIResultsB(3, n, m).ELOpeningNAVYield1 + EBIResultsB(3, n - 1, 12).ELFinalUnitsYield1
                            EBIResultsB(3, n, m).OpeningUnitsYield2 = (EBIResultsB(3, n, m).PremiumFlowYield2 + EBIResultsB(3, n, m).FVRatioIIIYieldScene2 * EBIResultsB(0, n - 1, 12).DistributionFundsYield2) / EBIResultsB(3, n, m).ELOpeningNAVYield2 + EBIResultsB(3, n - 1, 12).ELFinalUnitsYield2
                        Else
                            ' DistributionFunds is set only at month 12, so the (n, m - 1) term is
                            ' 0 in months 2 to 12. In practice only month 1 takes in distributed
                            ' money.
                            EBIResultsB(3, n, m).OpeningUnitsScene1 = (EBIResultsB(3, n, m).PremiumFlowScene1 + EBIResultsB(3, n, m).FVRatioIII * EBIResultsB(0, n, (m - 1)).DistributionFundsScene1) / EBIResultsB(3, n, m).ELOpeningNAVScene1 + EBIResultsB(3, n, (m - 1)).ELFinalUnitsScene1
                            EBIResultsB(3, n, m).OpeningUnitsScene2 = (EBIResultsB(3, n, m).PremiumFlowScene2 + EBIResultsB(3, n, m).FVRatioIIIScene2 * EBIResultsB(0, n, (m - 1)).DistributionFundsScene2) / EBIResultsB(3, n, m).ELOpeningNAVScene2 + EBIResultsB(3, n, (m - 1)).ELFinalUnitsScene2
                            EBIResultsB(3, n, m).OpeningUnitsYield1 = (EBIResultsB(3, n, m).PremiumFlowYield1 + EBIResultsB(3, n, m).FVRatioIIIYield * EBIResultsB(0, n, (m - 1)).DistributionFundsYield1) / EBIResultsB(3, n, m).ELOpeningNAVYield1 + EBIResultsB(3, n, (m - 1)).ELFinalUnitsYield1
                            EBIResultsB(3, n, m).OpeningUnitsYield2 = (EBIResultsB(3, n, m).PremiumFlowYield2 + EBIResultsB(3, n, m).FVRatioIIIYieldScene2 * EBIResultsB(0, n, (m - 1)).DistributionFundsYield2) / EBIResultsB(3, n, m).ELOpeningNAVYield2 + EBIResultsB(3, n, (m - 1)).ELFinalUnitsYield2
                        End If

                    End If

                    If (n = 0 And m = 1) Then
                        ' Component 4 mirrors component 3 with its own flow and ratio. When the
                        ' two ratios add up to 1, the pair together receive the whole
                        ' distribution.
                        EBIResultsB(4, n, m).OpeningUnitsScene1 = EBIResultsB(4, n, m).PremiumFlowScene1 / EBIResultsB(4, n, m).ELOpeningNAVScene1
                        EBIResultsB(4, n, m).OpeningUnitsScene2 = EBIResultsB(4, n, m).PremiumFlowScene2 / EBIResultsB(4, n, m).ELOpeningNAVScene2
                        EBIResultsB(4, n, m).OpeningUnitsYield1 = EBIResultsB(4, n, m).PremiumFlowYield1 / EBIResultsB(4, n, m).ELOpeningNAVYield1
                        EBIResultsB(4, n, m).OpeningUnitsYield2 = EBIResultsB(4, n, m).PremiumFlowYield2 / EBIResultsB(4, n, m).ELOpeningNAVYield2
                    Else
                        If m = 1 Then
                            EBIResultsB(4, n, m).OpeningUnitsScene1 = (EBIResultsB(4, n, m).PremiumFlowScene1 + EBIResultsB(4, n, m).FVRatioIII * EBIResultsB(0, n - 1, 12).DistributionFundsScene1) / EBIResultsB(4, n, m).ELOpeningNAVScene1 + EBIResultsB(4, n - 1, 12).ELFinalUnitsScene1
                            EBIResultsB(4, n, m).OpeningUnitsScene2 = (EBIResultsB(4, n, m).PremiumFlowScene2 + EBIResultsB(4, n, m).FVRatioIIIScene2 * EBIResultsB(0, n - 1, 12).DistributionFundsScene2) / EBIResultsB(4, n, m).ELOpeningNAVScene2 + EBIResultsB(4, n - 1, 12).ELFinalUnitsScene2
                            EBIResultsB(4, n, m).OpeningUnitsYield1 = (EBIResultsB(4, n, m).PremiumFlowYield1 + EBIResultsB(4, n, m).FVRatioIIIYield * EBIResultsB(0, n - 1, 12).DistributionFundsYield1) / EBIResultsB(4, n, m).ELOpeningNAVYield1 + EBIResultsB(4, n - 1, 12).ELFinalUnitsYield1
                            EBIResultsB(4, n, m).OpeningUnitsYield2 = (EBIResultsB(4, n, m).PremiumFlowYield2 + EBIResultsB(4, n, m).FVRatioIIIYieldScene2 * EBIResultsB(0, n - 1, 12).DistributionFundsYield2) / EBIResultsB(4, n, m).ELOpeningNAVYield2 + EBIResultsB(4, n - 1, 12).ELFinalUnitsYield2
                        Else
                            EBIResultsB(4, n, m).OpeningUnitsScene1 = (EBIResultsB(4, n, m).PremiumFlowScene1 + EBIResultsB(4, n, m).FVRatioIII * EBIResultsB(0, n, (m - 1)).DistributionFundsScene1) / EBIResultsB(4, n, m).ELOpeningNAVScene1 + EBIResultsB(4, n, (m - 1)).ELFinalUnitsScene1
                            EBIResultsB(4, n, m).OpeningUnitsScene2 = (EBIResultsB(4, n, m).PremiumFlowScene2 + EBIResultsB(4, n, m).FVRatioIIIScene2 * EBIResultsB(0, n, (m - 1)).DistributionFundsScene2) / EBIResultsB(4, n, m).ELOpeningNAVScene2 + EBIResultsB(4, n, (m - 1)).ELFinalUnitsScene2
                            EBIResultsB(4, n, m).OpeningUnitsYield1 = (EBIResultsB(4, n, m).PremiumFlowYield1 + EBIResultsB(4, n, m).FVRatioIIIYield * EBIResultsB(0, n, (m - 1)).DistributionFundsYield1) / EBIResultsB(4, n, m).ELOpeningNAVYield1 + EBIResultsB(4, n, (m - 1)).ELFinalUnitsYield1
                            EBIResultsB(4, n, m).OpeningUnitsYield2 = (EBIResultsB(4, n, m).PremiumFlowYield2 + EBIResultsB(4, n, m).FVRatioIIIYieldScene2 * EBIResultsB(0, n, (m - 1)).DistributionFundsYield2) / EBIResultsB(4, n, m).ELOpeningNAVYield2 + EBIResultsB(4, n, (m - 1)).ELFinalUnitsYield2
                        End If
                    End If

                    ' This values the units at the opening NAV, before this month's growth. It is
                    ' each fund's weight when charges are spread.
                    EBIResultsB(1, n, m).OpeningFVScene1 = EBIResultsB(1, n, m).ELOpeningNAVScene1 * EBIResultsB(1, n, m).OpeningUnitsScene1
                    ' Example: 5,000 opening units at an opening NAV of 10.5 give an opening value
                    ' of 52,500. This value, divided by the month-begin total, sets the fund's
                    ' share of the charges.
                    EBIResultsB(1, n, m).OpeningFVScene2 = EBIResultsB(1, n, m).ELOpeningNAVScene2 * EBIResultsB(1, n, m).OpeningUnitsScene2
                    EBIResultsB(1, n, m).OpeningFVYield1 = EBIResultsB(1, n, m).ELOpeningNAVYield1 * EBIResultsB(1, n, m).OpeningUnitsYield1
                    EBIResultsB(1, n, m).OpeningFVYield2 = EBIResultsB(1, n, m).ELOpeningNAVYield2 * EBIResultsB(1, n, m).OpeningUnitsYield2

                    EBIResultsB(2, n, m).OpeningFVScene1 = EBIResultsB(2, n, m).ELOpeningNAVScene1 * EBIResultsB(2, n, m).OpeningUnitsScene1
                    EBIResultsB(2, n, m).OpeningFVScene2 = EBIResultsB(2, n, m).ELOpeningNAVScene2 * EBIResultsB(2, n, m).OpeningUnitsScene2
                    EBIResultsB(2, n, m).OpeningFVYield1 = EBIResultsB(2, n, m).ELOpeningNAVYield1 * EBIResultsB(2, n, m).OpeningUnitsYield1
                    EBIResultsB(2, n, m).OpeningFVYield2 = EBIResultsB(2, n, m).ELOpeningNAVYield2 * EBIResultsB(2, n, m).OpeningUnitsYield2

                    EBIResultsB(3, n, m).OpeningFVScene1 = EBIResultsB(3, n, m).ELOpeningNAVScene1 * EBIResultsB(3, n, m).OpeningUnitsScene1
                    EBIResultsB(3, n, m).OpeningFVScene2 = EBIResultsB(3, n, m).ELOpeningNAVScene2 * EBIResultsB(3, n, m).OpeningUnitsScene2
                    EBIResultsB(3, n, m).OpeningFVYield1 = EBIResultsB(3, n, m).ELOpeningNAVYield1 * EBIResultsB(3, n, m).OpeningUnitsYield1
                    EBIResultsB(3, n, m).OpeningFVYield2 = EBIResultsB(3, n, m).ELOpeningNAVYield2 * EBIResultsB(3, n, m).OpeningUnitsYield2

                    EBIResultsB(4, n, m).OpeningFVScene1 = EBIResultsB(4, n, m).ELOpeningNAVScene1 * EBIResultsB(4, n, m).OpeningUnitsScene1
                    EBIResultsB(4, n, m).OpeningFVScene2 = EBIResultsB(4, n, m).ELOpeningNAVScene2 * EBIResultsB(4, n, m).OpeningUnitsScene2
                    EBIResultsB(4, n, m).OpeningFVYield1 = EBIResultsB(4, n, m).ELOpeningNAVYield1 * EBIResultsB(4, n, m).OpeningUnitsYield1
                    EBIResultsB(4, n, m).OpeningFVYield2 = EBIResultsB(4, n, m).ELOpeningNAVYield2 * EBIResultsB(4, n, m).OpeningUnitsYield2

                    ' This is the denominator for spreading charges: this month's net premium and
                    ' top-up plus last month's closing total, which includes any loyalty addition.
                    ' Month 1 of year 1 has no earlier total.
                    If (n = 0 And m = 1) Then

                        ' In the first month all four opening values come straight from the
                        ' premium flows at NAV 10. When the first-month shares add up to 1, they
                        ' sum to this total and the charges are spread in full.
                        EBIResultsB(0, n, m).BmTotalFVatMonthBeginScene1 = EBIResultsB(0, n, m).TFinalAmountScene1 + EBIResultsB(0, n, m).BFinalAmountScene1
                        EBIResultsB(0, n, m).BmTotalFVatMonthBeginScene2 = EBIResultsB(0, n, m).TFinalAmountScene2 + EBIResultsB(0, n, m).BFinalAmountScene2
                        EBIResultsB(0, n, m).BmTotalFVatMonthBeginYield1 = EBIResultsB(0, n, m).TFinalAmountYield1 + EBIResultsB(0, n, m).BFinalAmountYield1
                        EBIResultsB(0, n, m).BmTotalFVatMonthBeginYield2 = EBIResultsB(0, n, m).TFinalAmountYield2 + EBIResultsB(0, n, m).BFinalAmountYield2
                    Else
                        If m = 1 Then

                            ' Last year's month-12 total already contains any matured RGF value
                            ' and the loyalty addition that month 1 reinvests. So when the later
                            ' split and the ratios each add up to 1, the fund shares of the
                            ' charges still add up to this total. Example: a net premium of
                            ' 96,629.2 plus a closing total of 200,000 gives 296,629.2.
                            EBIResultsB(0, n, m).BmTotalFVatMonthBeginScene1 = EBIResultsB(0, n, m).TFinalAmountScene1 + EBIResultsB(0, n, m).BFinalAmountScene1 + EBIResultsB(0, n - 1, 12).SumFinalFVScene1
                            EBIResultsB(0, n, m).BmTotalFVatMonthBeginScene2 = EBIResultsB(0, n, m).TFinalAmountScene2 + EBIResultsB(0, n, m).BFinalAmountScene2 + EBIResultsB(0, n - 1, 12).SumFinalFVScene2
                            EBIResultsB(0, n, m).BmTotalFVatMonthBeginYield1 = EBIResultsB(0, n, m).TFinalAmountYield1 + EBIResultsB(0, n, m).BFinalAmountYield1 + EBIResultsB(0, n - 1, 12).SumFinalFVYield1
                            EBIResultsB(0, n, m).BmTotalFVatMonthBeginYield2 = EBIResultsB(0, n, m).TFinalAmountYield2 + EBIResultsB(0, n, m).BFinalAmountYield2 + EBIResultsB(0, n - 1, 12).SumFinalFVYield2
                        Else
                            EBIResultsB(0, n, m).BmTotalFVatMonthBeginScene1 = EBIResultsB(0, n, m).TFinalAmountScene1 + EBIResultsB(0, n, m).BFinalAmountScene1 + EBIResultsB(0, n, m - 1).SumFinalFVScene1
                            EBIResultsB(0, n, m).BmTotalFVatMonthBeginScene2 = EBIResultsB(0, n, m).TFinalAmountScene2 + EBIResultsB(0, n, m).BFinalAmountScene2 + EBIResultsB(0, n, m - 1).SumFinalFVScene2
                            EBIResultsB(0, n, m).BmTotalFVatMonthBeginYield1 = EBIResultsB(0, n, m).TFinalAmountYield1 + EBIResultsB(0, n, m).BFinalAmountYield1 + EBIResultsB(0, n, m - 1).SumFinalFVYield1
                            EBIResultsB(0, n, m).BmTotalFVatMonthBeginYield2 = EBIResultsB(0, n, m).TFinalAmountYield2 + EBIResultsB(0, n, m).BFinalAmountYield2 + EBIResultsB(0, n, m - 1).SumFinalFVYield2
                        End If
                    End If

                    ' The sum at risk is the death benefit plus SAOptionPercent, the same in all
                    ' four columns and not reduced by the fund value.
                    EBIResultsB(0, n, m).BmSumAtRiskScene1 = EbiInput.DeathBenefit + SAOptionPercent
                    EBIResultsB(0, n, m).BmSumAtRiskScene2 = EbiInput.DeathBenefit + SAOptionPercent
                    EBIResultsB(0, n, m).BmSumAtRiskYield1 = EbiInput.DeathBenefit + SAOptionPercent
                    EBIResultsB(0, n, m).BmSumAtRiskYield2 = EbiInput.DeathBenefit + SAOptionPercent

                    ' This is the same age as the yearly row's Age. It serves as the row index
                    ' into the mortality table below.
                    ClientAge = EbiInput.Age + n

                    ' The mortality rate is looked up by the age reached this policy year: column
                    ' 1 for "Male", column 2 for any other gender text.
                    If EbiInput.Gender = "Male" Then
                        ' CShort converts ClientAge to a whole Short before the lookup.
                        ' Whole-number ages pass through unchanged.
                        MortalityChargeYield = EBIParametersF1.getValueForDArray("WB_MortalityCharge", CShort(ClientAge), 1)
                    Else
                        MortalityChargeYield = EBIParametersF1.getValueForDArray("WB_MortalityCharge", CShort(ClientAge), 2)
                    End If

                    ' Dividing by 12000 turns the table value into a monthly charge per unit of
                    ' sum at risk. Example: 1,000,000 at a table value of 2.4 costs 200 a month.
                    EBIResultsB(0, n, m).BmMoratalityChargeScene1 = EBIResultsB(0, n, m).BmSumAtRiskScene1 * MortalityChargeYield / 12000
                    EBIResultsB(0, n, m).BmMoratalityChargeScene2 = EBIResultsB(0, n, m).BmSumAtRiskScene2 * MortalityChargeYield / 12000
                    EBIResultsB(0, n, m).BmMoratalityChargeYield1 = 0
                    EBIResultsB(0, n, m).BmMoratalityChargeYield2 = 0

                    ' Tax is the charge times the multiplier's excess over 1; 200 carries 24.72.
                    EBIResultsB(0, n, m).BmMoratalityTaxScene1 = EBIResultsB(0, n, m).BmMoratalityChargeScene1 * (ServiceTax180711 - 1)
                    EBIResultsB(0, n, m).BmMoratalityTaxScene2 = EBIResultsB(0, n, m).BmMoratalityChargeScene2 * (ServiceTax180711 - 1)
                    EBIResultsB(0, n, m).BmMoratalityTaxYield1 = 0
                    EBIResultsB(0, n, m).BmMoratalityTaxYield2 = 0


                    ' BmCharge holds the mortality charge alone. The admin charge is added to it
                    ' only when the charges are spread over the funds below.
                    EBIResultsB(0, n, m).BmChargeScene1 = EBIResultsB(0, n, m).BmMoratalityChargeScene1
                    EBIResultsB(0, n, m).BmChargeScene2 = EBIResultsB(0, n, m).BmMoratalityChargeScene2
                    EBIResultsB(0, n, m).BmChargeYield1 = 0
                    EBIResultsB(0, n, m).BmChargeYield2 = 0

                    ' This month's tax sums the tax on mortality, top-up commission, allocation
                    ' charge and admin charge. It feeds the yearly service tax column along with
                    ' the tax on FMC.
                    EBIResultsB(0, n, m).BmTotalTaxScene1 = (EBIResultsB(0, n, m).BmMoratalityTaxScene1 + (PreviousSACommission + EBIResultsB(0, n, m).PremiumAllocationCharge + EBIResultsB(0, n, m).PolicyAdminCharge) * (ServiceTax180711 - 1))
                    EBIResultsB(0, n, m).BmTotalTaxScene2 = (EBIResultsB(0, n, m).BmMoratalityTaxScene2 + (PreviousSACommission + EBIResultsB(0, n, m).PremiumAllocationCharge + EBIResultsB(0, n, m).PolicyAdminCharge) * (ServiceTax180711 - 1))

                    EBIResultsB(0, n, m).BmTotalTaxYield1 = 0
                    EBIResultsB(0, n, m).BmTotalTaxYield2 = 0

                    'Absolute charges deduction 1
                    If n <= 4 Then
                        ' Admin plus mortality charge for the month, grossed up by the tax
                        ' multiplier, is spread over the funds in proportion to each fund's
                        ' opening value within the month-begin total. Example: (470 + 200) *
                        ' 1.1236 = 752.81; a fund holding 60% of the total bears 451.69. The Yield
                        ' columns carry no mortality charge and no tax, so only the admin charge
                        ' is spread there.
                        EBIResultsB(1, n, m).AbsoluteChargesScene1 = (((EBIResultsB(0, n, m).PolicyAdminCharge) + EBIResultsB(0, n, m).BmChargeScene1) * ServiceTax180711 * EBIResultsB(1, n, m).OpeningFVScene1 / EBIResultsB(0, n, m).BmTotalFVatMonthBeginScene1) 'RGF5 Scene 1
                        EBIResultsB(1, n, m).AbsoluteChargesScene2 = (((EBIResultsB(0, n, m).PolicyAdminCharge) + EBIResultsB(0, n, m).BmChargeScene2) * ServiceTax180711 * EBIResultsB(1, n, m).OpeningFVScene2 / EBIResultsB(0, n, m).BmTotalFVatMonthBeginScene2) 'RGF5 Scene 2
                        EBIResultsB(1, n, m).AbsoluteChargesYield1 = (((EBIResultsB(0, n, m).PolicyAdminCharge) + EBIResultsB(0, n, m).BmChargeYield1) * EBIResultsB(1, n, m).OpeningFVYield1 / EBIResultsB(0, n, m).BmTotalFVatMonthBeginYield1) 'RGF5 Yield 1
                        EBIResultsB(1, n, m).AbsoluteChargesYield2 = (((EBIResultsB(0, n, m).PolicyAdminCharge) + EBIResultsB(0, n, m).BmChargeYield2) * EBIResultsB(1, n, m).OpeningFVYield2 / EBIResultsB(0, n, m).BmTotalFVatMonthBeginYield2) 'RGF5 Yield 2
                    Else
                        EBIResultsB(1, n, m).AbsoluteChargesScene1 = 0
                        EBIResultsB(1, n, m).AbsoluteChargesScene2 = 0
                        EBIResultsB(1, n, m).AbsoluteChargesYield1 = 0
                        EBIResultsB(1, n, m).AbsoluteChargesYield2 = 0
                    End If

                    'Absolute charges deduction 2
                    If n <= 9 Then
                        ' RGF10 takes its share of the spread while it holds units, through n = 9.
                        ' After that its opening value is 0, and so is its share.
                        EBIResultsB(2, n, m).AbsoluteChargesScene1 = (((EBIResultsB(0, n, m).PolicyAdminCharge) + EBIResultsB(0, n, m).BmChargeScene1) * ServiceTax180711 * EBIResultsB(2, n, m).OpeningFVScene1 / EBIResultsB(0, n, m).BmTotalFVatMonthBeginScene1) ' RGF10 Scene 1
                        EBIResultsB(2, n, m).AbsoluteChargesScene2 = (((EBIResultsB(0, n, m).PolicyAdminCharge) + EBIResultsB(0, n, m).BmChargeScene2) * ServiceTax180711 * EBIResultsB(2, n, m).OpeningFVScene2 / EBIResultsB(0, n, m).BmTotalFVatMonthBeginScene2) ' RGF10 Scene 2
                        EBIResultsB(2, n, m).AbsoluteChargesYield1 = (((EBIResultsB(0, n, m).PolicyAdminCharge) + EBIResultsB(0, n, m).BmChargeYield1) * EBIResultsB(2, n, m).OpeningFVYield1 / EBIResultsB(0, n, m).BmTotalFVatMonthBeginYield1) 'RGF10 Yield 1
                        EBIResultsB(2, n, m).AbsoluteChargesYield2 = (((EBIResultsB(0, n, m).PolicyAdminCharge) + EBIResultsB(0, n, m).BmChargeYield2) * EBIResultsB(2, n, m).OpeningFVYield2 / EBIResultsB(0, n, m).BmTotalFVatMonthBeginYield2) 'RGF10 Yield 2
                    Else
                        EBIResultsB(2, n, m).AbsoluteChargesScene1 = 0
                        EBIResultsB(2, n, m).AbsoluteChargesScene2 = 0
                        EBIResultsB(2, n, m).AbsoluteChargesYield1 = 0
                        EBIResultsB(2, n, m).AbsoluteChargesYield2 = 0
                    End If

                    'Absolute charges deduction 3
                    EBIResultsB(3, n, m).AbsoluteChargesScene1 = (((EBIResultsB(0, n, m).PolicyAdminCharge) + EBIResultsB(0, n, m).BmChargeScene1) * ServiceTax180711 * EBIResultsB(3, n, m).OpeningFVScene1 / EBIResultsB(0, n, m).BmTotalFVatMonthBeginScene1) 'BPCT Scene 1
                    EBIResultsB(3, n, m).AbsoluteChargesScene2 = (((EBIResultsB(0, n, m).PolicyAdminCharge) + EBIResultsB(0, n, m).BmChargeScene2) * ServiceTax180711 * EBIResultsB(3, n, m).OpeningFVScene2 / EBIResultsB(0, n, m).BmTotalFVatMonthBeginScene2) 'BPCT Scene 2
                    EBIResultsB(3, n, m).AbsoluteChargesYield1 = (((EBIResultsB(0, n, m).PolicyAdminCharge) + EBIResultsB(0, n, m).BmChargeYield1) * EBIResultsB(3, n, m).OpeningFVYield1 / EBIResultsB(0, n, m).BmTotalFVatMonthBeginYield1) 'BPCT Yield 1
                    EBIResultsB(3, n, m).AbsoluteChargesYield2 = (((EBIResultsB(0, n, m).PolicyAdminCharge) + EBIResultsB(0, n, m).BmChargeYield2) * EBIResultsB(3, n, m).OpeningFVYield2 / EBIResultsB(0, n, m).BmTotalFVatMonthBeginYield2) 'BPCT Yield 2

                    EBIResultsB(4, n, m).AbsoluteChargesScene1 = (((EBIResultsB(0, n, m).PolicyAdminCharge) + EBIResultsB(0, n, m).BmChargeScene1) * ServiceTax180711 * EBIResultsB(4, n, m).OpeningFVScene1 / EBIResultsB(0, n, m).BmTotalFVatMonthBeginScene1)
                    EBIResultsB(4, n, m).AbsoluteChargesScene2 = (((EBIResultsB(0, n, m).PolicyAdminCharge) + EBIResultsB(0, n, m).BmChargeScene2) * ServiceTax180711 * EBIResultsB(4, n, m).OpeningFVScene2 / EBIResultsB(0, n, m).BmTotalFVatMonthBeginScene2)


                    EBIResultsB(4, n, m).AbsoluteChargesYield1 = (((EBIResultsB(0, n, m).PolicyAdminCharge) + EBIResultsB(0, n, m).BmChargeYield1) * EBIResultsB(4, n, m).OpeningFVYield1 / EBIResultsB(0, n, m).BmTotalFVatMonthBeginYield1)
                    EBIResultsB(4, n, m).AbsoluteChargesYield2 = (((EBIResultsB(0, n, m).PolicyAdminCharge) + EBIResultsB(0, n, m).BmChargeYield2) * EBIResultsB(4, n, m).OpeningFVYield2 / EBIResultsB(0, n, m).BmTotalFVatMonthBeginYield2)


                    If n <= 4 Then
                        ' Charges are removed as units priced at the opening NAV. The remaining
                        ' units are then valued at the closing NAV after growth, FMC, GC and tax.
                        EBIResultsB(1, n, m).UnitsDeductedScene1 = EBIResultsB(1, n, m).AbsoluteChargesScene1 / EBIResultsB(1, n, m).ELOpeningNAVScene1
                        ' Example: a charge share of 451.69 at an opening NAV of 10 removes 45.169
                        ' units.
                        EBIResultsB(1, n, m).UnitsDeductedScene2 = EBIResultsB(1, n, m).AbsoluteChargesScene2 / EBIResultsB(1, n, m).ELOpeningNAVScene2
                        EBIResultsB(1, n, m).UnitsDeductedYield1 = EBIResultsB(1, n, m).AbsoluteChargesYield1 / EBIResultsB(1, n, m).ELOpeningNAVYield1
                        EBIResultsB(1, n, m).UnitsDeductedYield2 = EBIResultsB(1, n, m).AbsoluteChargesYield2 / EBIResultsB(1, n, m).ELOpeningNAVYield2
                    Else
                        EBIResultsB(1, n, m).UnitsDeductedScene1 = 0
                        EBIResultsB(1, n, m).UnitsDeductedScene2 = 0
                        EBIResultsB(1, n, m).UnitsDeductedYield1 = 0
                        EBIResultsB(1, n, m).UnitsDeductedYield2 = 0
                    End If

                    If n <= 9 Then
                        EBIResultsB(2, n, m).UnitsDeductedScene1 = EBIResultsB(2, n, m).AbsoluteChargesScene1 / EBIResultsB(2, n, m).ELOpeningNAVScene1
                        EBIResultsB(2, n, m).UnitsDeductedScene2 = EBIResultsB(2, n, m).AbsoluteChargesScene2 / EBIResultsB(2, n, m).ELOpeningNAVScene2
                        EBIResultsB(2, n, m).UnitsDeductedYield1 = EBIResultsB(2, n, m).AbsoluteChargesYield1 / EBIResultsB(2, n, m).ELOpeningNAVYield1
                        EBIResultsB(2, n, m).UnitsDeductedYield2 = EBIResultsB(2, n, m).AbsoluteChargesYield2 / EBIResultsB(2, n, m).ELOpeningNAVYield2
                    Else
                        EBIResultsB(2, n, m).UnitsDeductedScene1 = 0
                        EBIResultsB(2, n, m).UnitsDeductedScene2 = 0
                        EBIResultsB(2, n, m).UnitsDeductedYield1 = 0
                        EBIResultsB(2, n, m).UnitsDeductedYield2 = 0
                    End If


                    EBIResultsB(3, n, m).UnitsDeductedScene1 = EBIResultsB(3, n, m).AbsoluteChargesScene1 / EBIResultsB(3, n, m).ELOpeningNAVScene1
                    EBIResultsB(3, n, m).UnitsDeductedScene2 = EBIResultsB(3, n, m).AbsoluteChargesScene2 / EBIResultsB(3, n, m).ELOpeningNAVScene2
                    EBIResultsB(3, n, m).UnitsDeductedYield1 = EBIResultsB(3, n, m).AbsoluteChargesYield1 / EBIResultsB(3, n, m).ELOpeningNAVYield1
                    EBIResultsB(3, n, m).UnitsDeductedYield2 = EBIResultsB(3, n, m).AbsoluteChargesYield2 / EBIResultsB(3, n, m).ELOpeningNAVYield2

                    EBIResultsB(4, n, m).UnitsDeductedScene1 = EBIResultsB(4, n, m).AbsoluteChargesScene1 / EBIResultsB(4, n, m).ELOpeningNAVScene1
                    EBIResultsB(4, n, m).UnitsDeductedScene2 = EBIResultsB(4, n, m).AbsoluteChargesScene2 / EBIResultsB(4, n, m).ELOpeningNAVScene2
                    EBIResultsB(4, n, m).UnitsDeductedYield1 = EBIResultsB(4, n, m).AbsoluteChargesYield1 / EBIResultsB(4, n, m).ELOpeningNAVYield1
                    EBIResultsB(4, n, m).UnitsDeductedYield2 = EBIResultsB(4, n, m).AbsoluteChargesYield2 / EBIResultsB(4, n, m).ELOpeningNAVYield2

                    'ELFinalUnits 5
                    EBIResultsB(1, n, m).ELFinalUnitsScene1 = EBIResultsB(1, n, m).OpeningUnitsScene1 - EBIResultsB(1, n, m).UnitsDeductedScene1
                    EBIResultsB(1, n, m).ELFinalUnitsScene2 = EBIResultsB(1, n, m).OpeningUnitsScene2 - EBIResultsB(1, n, m).UnitsDeductedScene2
                    EBIResultsB(1, n, m).ELFinalUnitsYield1 = EBIResultsB(1, n, m).OpeningUnitsYield1 - EBIResultsB(1, n, m).UnitsDeductedYield1
                    EBIResultsB(1, n, m).ELFinalUnitsYield2 = EBIResultsB(1, n, m).OpeningUnitsYield2 - EBIResultsB(1, n, m).UnitsDeductedYield2

                    'ELFinalUnits 10
                    EBIResultsB(2, n, m).ELFinalUnitsScene1 = EBIResultsB(2, n, m).OpeningUnitsScene1 - EBIResultsB(2, n, m).UnitsDeductedScene1
                    EBIResultsB(2, n, m).ELFinalUnitsScene2 = EBIResultsB(2, n, m).OpeningUnitsScene2 - EBIResultsB(2, n, m).UnitsDeductedScene2
                    EBIResultsB(2, n, m).ELFinalUnitsYield1 = EBIResultsB(2, n, m).OpeningUnitsYield1 - EBIResultsB(2, n, m).UnitsDeductedYield1
                    EBIResultsB(2, n, m).ELFinalUnitsYield2 = EBIResultsB(2, n, m).OpeningUnitsYield2 - EBIResultsB(2, n, m).UnitsDeductedYield2


                    EBIResultsB(3, n, m).ELFinalUnitsScene1 = EBIResultsB(3, n, m).OpeningUnitsScene1 - EBIResultsB(3, n, m).UnitsDeductedScene1
                    EBIResultsB(3, n, m).ELFinalUnitsScene2 = EBIResultsB(3, n, m).OpeningUnitsScene2 - EBIResultsB(3, n, m).UnitsDeductedScene2
                    EBIResultsB(3, n, m).ELFinalUnitsYield1 = EBIResultsB(3, n, m).OpeningUnitsYield1 - EBIResultsB(3, n, m).UnitsDeductedYield1
                    EBIResultsB(3, n, m).ELFinalUnitsYield2 = EBIResultsB(3, n, m).OpeningUnitsYield2 - EBIResultsB(3, n, m).UnitsDeductedYield2


                    EBIResultsB(4, n, m).ELFinalUnitsScene1 = EBIResultsB(4, n, m).OpeningUnitsScene1 - EBIResultsB(4, n, m).UnitsDeductedScene1
                    EBIResultsB(4, n, m).ELFinalUnitsScene2 = EBIResultsB(4, n, m).OpeningUnitsScene2 - EBIResultsB(4, n, m).UnitsDeductedScene2
                    EBIResultsB(4, n, m).ELFinalUnitsYield1 = EBIResultsB(4, n, m).OpeningUnitsYield1 - EBIResultsB(4, n, m).UnitsDeductedYield1
                    EBIResultsB(4, n, m).ELFinalUnitsYield2 = EBIResultsB(4, n, m).OpeningUnitsYield2 - EBIResultsB(4, n, m).UnitsDeductedYield2

                    ' Fund value is the remaining units times the closing NAV; the maturity floors
                    ' below can replace this for the RGF funds.
                    EBIResultsB(1, n, m).FinalFVScene1 = EBIResultsB(1, n, m).ELFinalUnitsScene1 * EBIResultsB(1, n, m).FinalNAVScene1
                    EBIResultsB(1, n, m).FinalFVScene2 = EBIResultsB(1, n, m).ELFinalUnitsScene2 * EBIResultsB(1, n, m).FinalNAVScene2
                    EBIResultsB(1, n, m).FinalFVYield1 = EBIResultsB(1, n, m).ELFinalUnitsYield1 * EBIResultsB(1, n, m).FinalNAVYield1
                    EBIResultsB(1, n, m).FinalFVYield2 = EBIResultsB(1, n, m).ELFinalUnitsYield2 * EBIResultsB(1, n, m).FinalNAVYield2

                    ' Example: 4,954.831 units at a closing NAV of 10.0696 are worth about 49,893.
                    EBIResultsB(2, n, m).FinalFVScene1 = EBIResultsB(2, n, m).ELFinalUnitsScene1 * EBIResultsB(2, n, m).FinalNAVScene1
                    EBIResultsB(2, n, m).FinalFVScene2 = EBIResultsB(2, n, m).ELFinalUnitsScene2 * EBIResultsB(2, n, m).FinalNAVScene2
                    EBIResultsB(2, n, m).FinalFVYield1 = EBIResultsB(2, n, m).ELFinalUnitsYield1 * EBIResultsB(2, n, m).FinalNAVYield1
                    EBIResultsB(2, n, m).FinalFVYield2 = EBIResultsB(2, n, m).ELFinalUnitsYield2 * EBIResultsB(2, n, m).FinalNAVYield2

                    EBIResultsB(3, n, m).FinalFVScene1 = EBIResultsB(3, n, m).ELFinalUnitsScene1 * EBIResultsB(3, n, m).FinalNAVScene1
                    EBIResultsB(3, n, m).FinalFVScene2 = EBIResultsB(3, n, m).ELFinalUnitsScene2 * EBIResultsB(3, n, m).FinalNAVScene2
                    EBIResultsB(3, n, m).FinalFVYield1 = EBIResultsB(3, n, m).ELFinalUnitsYield1 * EBIResultsB(3, n, m).FinalNAVYield1
                    EBIResultsB(3, n, m).FinalFVYield2 = EBIResultsB(3, n, m).ELFinalUnitsYield2 * EBIResultsB(3, n, m).FinalNAVYield2

                    EBIResultsB(4, n, m).FinalFVScene1 = EBIResultsB(4, n, m).ELFinalUnitsScene1 * EBIResultsB(4, n, m).FinalNAVScene1
                    EBIResultsB(4, n, m).FinalFVScene2 = EBIResultsB(4, n, m).ELFinalUnitsScene2 * EBIResultsB(4, n, m).FinalNAVScene2
                    EBIResultsB(4, n, m).FinalFVYield1 = EBIResultsB(4, n, m).ELFinalUnitsYield1 * EBIResultsB(4, n, m).FinalNAVYield1
                    EBIResultsB(4, n, m).FinalFVYield2 = EBIResultsB(4, n, m).ELFinalUnitsYield2 * EBIResultsB(4, n, m).FinalNAVYield2


                    ' At the end of policy year 5 the RGF5 value uses a NAV no lower than TNBP10.
                    ' Against the starting NAV of 10, that means a unit is worth at least 14.43 at
                    ' that point. Only FinalFV is floored, not FinalNAV, and this floored value is
                    ' what moves into DistributionFunds.
                    If n = 4 And m = 12 Then

                        ' Example: 6,000 units with a closing NAV of 13 are valued at 6,000 *
                        ' 14.43 = 86,580. With a closing NAV of 15 the Max has no effect. With no
                        ' RGF5 share the units are 0, so the floor adds nothing.
                        EBIResultsB(1, n, m).FinalFVScene1 = EBIResultsB(1, n, m).ELFinalUnitsScene1 * Math.Max(EBIResultsB(1, n, m).FinalNAVScene1, TNBP10)
                        EBIResultsB(1, n, m).FinalFVScene2 = EBIResultsB(1, n, m).ELFinalUnitsScene2 * Math.Max(EBIResultsB(1, n, m).FinalNAVScene2, TNBP10)
                        EBIResultsB(1, n, m).FinalFVYield1 = EBIResultsB(1, n, m).ELFinalUnitsYield1 * Math.Max(EBIResultsB(1, n, m).FinalNAVYield1, TNBP10)
                        EBIResultsB(1, n, m).FinalFVYield2 = EBIResultsB(1, n, m).ELFinalUnitsYield2 * Math.Max(EBIResultsB(1, n, m).FinalNAVYield2, TNBP10)


                    End If

                    ' At the end of policy year 10 the RGF10 value uses a NAV of at least TNBP,
                    ' i.e. at least twice the starting NAV of 10, before the fund's value is
                    ' passed on through BalanceFund12_5.
                    If n = 9 And m = 12 Then
                        ' Example: 3,000 units with a closing NAV of 18 are valued at 3,000 * 20 =
                        ' 60,000 instead of 54,000.
                        EBIResultsB(2, n, m).FinalFVScene1 = EBIResultsB(2, n, m).ELFinalUnitsScene1 * Math.Max(EBIResultsB(2, n, m).FinalNAVScene1, TNBP)
                        EBIResultsB(2, n, m).FinalFVScene2 = EBIResultsB(2, n, m).ELFinalUnitsScene2 * Math.Max(EBIResultsB(2, n, m).FinalNAVScene2, TNBP)
                        EBIResultsB(2, n, m).FinalFVYield1 = EBIResultsB(2, n, m).ELFinalUnitsYield1 * Math.Max(EBIResultsB(2, n, m).FinalNAVYield1, TNBP)
                        EBIResultsB(2, n, m).FinalFVYield2 = EBIResultsB(2, n, m).ELFinalUnitsYield2 * Math.Max(EBIResultsB(2, n, m).FinalNAVYield2, TNBP)
                    End If

                    ' FMC, GC and tax are per-unit amounts, so multiplying by the units held gives
                    ' this month's charge in money.
                    EBIResultsB(0, n, m).SumTotalFMCScene1 = (EBIResultsB(1, n, m).FMCScene1 * EBIResultsB(1, n, m).ELFinalUnitsScene1 + _
                                                              EBIResultsB(2, n, m).FMCScene1 * EBIResultsB(2, n, m).ELFinalUnitsScene1 + _
                                                              EBIResultsB(3, n, m).FMCScene1 * EBIResultsB(3, n, m).ELFinalUnitsScene1 + _
                                                              EBIResultsB(4, n, m).FMCScene1 * EBIResultsB(4, n, m).ELFinalUnitsScene1)
                    ' The closing units are used, so each month's charge is measured on the units
                    ' left after that month's deductions. Example: a per-unit FMC of 0.01 on
                    ' 4,954.831 units gives 49.55.
                    EBIResultsB(0, n, m).SumTotalFMCScene2 = (EBIResultsB(1, n, m).FMCScene2 * EBIResultsB(1, n, m).ELFinalUnitsScene2 + _
                                                              EBIResultsB(2, n, m).FMCScene2 * EBIResultsB(2, n, m).ELFinalUnitsScene2 + _
                                                              EBIResultsB(3, n, m).FMCScene2 * EBIResultsB(3, n, m).ELFinalUnitsScene2 + _
                                                              EBIResultsB(4, n, m).FMCScene2 * EBIResultsB(4, n, m).ELFinalUnitsScene2)

                    EBIResultsB(0, n, m).SumTotalFMCYield1 = (EBIResultsB(1, n, m).FMCYield1 * EBIResultsB(1, n, m).ELFinalUnitsYield1 + _
                                                              EBIResultsB(2, n, m).FMCYield1 * EBIResultsB(2, n, m).ELFinalUnitsYield1 + _
                                                              EBIResultsB(3, n, m).FMCYield1 * EBIResultsB(3, n, m).ELFinalUnitsYield1 + _
                                                              EBIResultsB(4, n, m).FMCYield1 * EBIResultsB(4, n, m).ELFinalUnitsYield1)
                    EBIResultsB(0, n, m).SumTotalFMCYield2 = (EBIResultsB(1, n, m).FMCYield2 * EBIResultsB(1, n, m).ELFinalUnitsYield2 + _
                                                              EBIResultsB(2, n, m).FMCYield2 * EBIResultsB(2, n, m).ELFinalUnitsYield2 + _
                                                              EBIResultsB(3, n, m).FMCYield2 * EBIResultsB(3, n, m).ELFinalUnitsYield2 + _
                                                              EBIResultsB(4, n, m).FMCYield2 * EBIResultsB(4, n, m).ELFinalUnitsYield2)

                    ' GC totals are built the same way. In the Yield columns they are always 0,
                    ' because GCYield is 0 for every fund.
                    EBIResultsB(0, n, m).SumTotalGCScene1 = (EBIResultsB(1, n, m).GCScene1 * EBIResultsB(1, n, m).ELFinalUnitsScene1 + _
                                                              EBIResultsB(2, n, m).GCScene1 * EBIResultsB(2, n, m).ELFinalUnitsScene1 + _
                                                              EBIResultsB(3, n, m).GCScene1 * EBIResultsB(3, n, m).ELFinalUnitsScene1 + _
                                                              EBIResultsB(4, n, m).GCScene1 * EBIResultsB(4, n, m).ELFinalUnitsScene1)

                    EBIResultsB(0, n, m).SumTotalGCScene2 = (EBIResultsB(1, n, m).GCScene2 * EBIResultsB(1, n, m).ELFinalUnitsScene2 + _
                                                              EBIResultsB(2, n, m).GCScene2 * EBIResultsB(2, n, m).ELFinalUnitsScene2 + _
                                                              EBIResultsB(3, n, m).GCScene2 * EBIResultsB(3, n, m).ELFinalUnitsScene2 + _
                                                              EBIResultsB(4, n, m).GCScene2 * EBIResultsB(4, n, m).ELFinalUnitsScene2)

                    EBIResultsB(0, n, m).SumTotalGCYield1 = (EBIResultsB(1, n, m).GCYield1 * EBIResultsB(1, n, m).ELFinalUnitsYield1 + _
                                                              EBIResultsB(2, n, m).GCYield1 * EBIResultsB(2, n, m).ELFinalUnitsYield1 + _
                                                              EBIResultsB(3, n, m).GCYield1 * EBIResultsB(3, n, m).ELFinalUnitsYield1 + _
                                                              EBIResultsB(4, n, m).GCYield1 * EBIResultsB(4, n, m).ELFinalUnitsYield1)
                    EBIResultsB(0, n, m).SumTotalGCYield2 = (EBIResultsB(1, n, m).GCYield2 * EBIResultsB(1, n, m).ELFinalUnitsYield2 + _
                                                              EBIResultsB(2, n, m).GCYield2 * EBIResultsB(2, n, m).ELFinalUnitsYield2 + _
                                                              EBIResultsB(3, n, m).GCYield2 * EBIResultsB(3, n, m).ELFinalUnitsYield2 + _
                                                              EBIResultsB(4, n, m).GCYield2 * EBIResultsB(4, n, m).ELFinalUnitsYield2)
                    'Tax

                    EBIResultsB(0, n, m).TotalTaxOnFMCScene1 = (EBIResultsB(1, n, m).TaxOnTotalFMCScene1 * EBIResultsB(1, n, m).ELFinalUnitsScene1 + _
                                                               EBIResultsB(2, n, m).TaxOnTotalFMCScene1 * EBIResultsB(2, n, m).ELFinalUnitsScene1 + _
                                                               EBIResultsB(3, n, m).TaxOnTotalFMCScene1 * EBIResultsB(3, n, m).ELFinalUnitsScene1 + _
                                                               EBIResultsB(4, n, m).TaxOnTotalFMCScene1 * EBIResultsB(4, n, m).ELFinalUnitsScene1)
                    ' Tax on FMC and GC is a per-unit amount like FMC, so its money total also
                    ' multiplies by the closing units of each fund.
                    EBIResultsB(0, n, m).TotalTaxOnFMCScene2 = (EBIResultsB(1, n, m).TaxOnTotalFMCScene2 * EBIResultsB(1, n, m).ELFinalUnitsScene2 + _
                                                               EBIResultsB(2, n, m).TaxOnTotalFMCScene2 * EBIResultsB(2, n, m).ELFinalUnitsScene2 + _
                                                               EBIResultsB(3, n, m).TaxOnTotalFMCScene2 * EBIResultsB(3, n, m).ELFinalUnitsScene2 + _
                                                               EBIResultsB(4, n, m).TaxOnTotalFMCScene2 * EBIResultsB(4, n, m).ELFinalUnitsScene2)


                    EBIResultsB(0, n, m).TotalTaxOnFMCYield1 = (EBIResultsB(1, n, m).TaxOnTotalFMCYield1 * EBIResultsB(1, n, m).ELFinalUnitsYield1 + _
                                                               EBIResultsB(2, n, m).TaxOnTotalFMCYield1 * EBIResultsB(2, n, m).ELFinalUnitsYield1 + _
                                                               EBIResultsB(3, n, m).TaxOnTotalFMCYield1 * EBIResultsB(3, n, m).ELFinalUnitsYield1 + _
                                                               EBIResultsB(4, n, m).TaxOnTotalFMCYield1 * EBIResultsB(4, n, m).ELFinalUnitsYield1)
                    EBIResultsB(0, n, m).TotalTaxOnFMCYield2 = (EBIResultsB(1, n, m).TaxOnTotalFMCYield2 * EBIResultsB(1, n, m).ELFinalUnitsYield2 + _
                                                               EBIResultsB(2, n, m).TaxOnTotalFMCYield2 * EBIResultsB(2, n, m).ELFinalUnitsYield2 + _
                                                               EBIResultsB(3, n, m).TaxOnTotalFMCYield2 * EBIResultsB(3, n, m).ELFinalUnitsYield2 + _
                                                               EBIResultsB(4, n, m).TaxOnTotalFMCYield2 * EBIResultsB(4, n, m).ELFinalUnitsYield2)

                    ' This is the sum of the four closing values after the RGF floors, so a
                    ' maturing fund's floored value is part of this month's total. It is the base
                    ' for the loyalty addition. Together with the addition, it becomes next
                    ' month's starting total.
                    EBIResultsB(0, n, m).TotalFVBeforeLAScene1 = EBIResultsB(1, n, m).FinalFVScene1 + EBIResultsB(2, n, m).FinalFVScene1 + EBIResultsB(3, n, m).FinalFVScene1 + EBIResultsB(4, n, m).FinalFVScene1
                    EBIResultsB(0, n, m).TotalFVBeforeLAScene2 = EBIResultsB(1, n, m).FinalFVScene2 + EBIResultsB(2, n, m).FinalFVScene2 + EBIResultsB(3, n, m).FinalFVScene2 + EBIResultsB(4, n, m).FinalFVScene2
                    EBIResultsB(0, n, m).TotalFVBeforeLAYield1 = EBIResultsB(1, n, m).FinalFVYield1 + EBIResultsB(2, n, m).FinalFVYield1 + EBIResultsB(3, n, m).FinalFVYield1 + EBIResultsB(4, n, m).FinalFVYield1
                    EBIResultsB(0, n, m).TotalFVBeforeLAYield2 = EBIResultsB(1, n, m).FinalFVYield2 + EBIResultsB(2, n, m).FinalFVYield2 + EBIResultsB(3, n, m).FinalFVYield2 + EBIResultsB(4, n, m).FinalFVYield2

                    ' Policy year 10 (n = 9) always gets 0.02. Later years get 0.0075 when
                    ' premiums are paid for the whole term, otherwise 0.005. The rate is used only
                    ' at month 12 from n = 9 on, so earlier years never earn an addition.
                    If n = 9 Then

                        AAGP = 0.02

                    ElseIf EbiInput.PremiumPaymentTerm = EbiInput.Term Then

                        AAGP = 0.0075
                    Else

                        ' Example: with a premium term shorter than the policy term, a quarter-end
                        ' average of 1,000,000 after year 10 earns 5,000 instead of 7,500.
                        AAGP = 0.005

                    End If

                    ' A VB local inside a loop body keeps its last value between passes. The
                    ' resets to 0 just below stop the previous month's addition from carrying
                    ' over.
                    Dim LAScene1 As Double
                    Dim LAScene2 As Double
                    Dim LAYield1 As Double
                    Dim LAYield2 As Double

                    LAScene1 = 0
                    LAScene2 = 0
                    LAYield1 = 0
                    LAYield2 = 0

                    ' The loyalty addition is the average of eight quarter-end totals: months 3,
                    ' 6, 9 and 12 of this year and of the previous year, times AAGP. Example:
                    ' quarter-end totals averaging 1,000,000 in year 10 give 1,000,000 * 0.02 =
                    ' 20,000. It reads year n - 1, so it runs only from n = 9. It runs at month 12
                    ' so that every quarter-end of this year is already filled.
                    If n >= 9 And m = 12 Then

                        ' The eight values read here are months 3, 6, 9 and 12 of this year and of
                        ' the year before. For n = 9 the earlier year is n = 8, which has already
                        ' been fully computed.
                        LAScene1 += EBIResultsB(0, n, 3).TotalFVBeforeLAScene1
                        LAScene1 += EBIResultsB(0, n, 6).TotalFVBeforeLAScene1
                        LAScene1 += EBIResultsB(0, n, 9).TotalFVBeforeLAScene1
                        LAScene1 += EBIResultsB(0, n - 1, 3).TotalFVBeforeLAScene1
                        LAScene1 += EBIResultsB(0, n - 1, 6).TotalFVBeforeLAScene1
                        LAScene1 += EBIResultsB(0, n - 1, 9).TotalFVBeforeLAScene1
                        ' Year n - 1's month 12 is read as TotalFVBeforeLA, so the average
                        ' excludes that year's own loyalty addition.
                        LAScene1 += EBIResultsB(0, n - 1, 12).TotalFVBeforeLAScene1
                        LAScene1 += EBIResultsB(0, n, 12).TotalFVBeforeLAScene1
                        LAScene1 = LAScene1 / 8 * AAGP

                        LAScene2 += EBIResultsB(0, n, 3).TotalFVBeforeLAScene2
                        LAScene2 += EBIResultsB(0, n, 6).TotalFVBeforeLAScene2
                        LAScene2 += EBIResultsB(0, n, 9).TotalFVBeforeLAScene2
                        LAScene2 += EBIResultsB(0, n - 1, 3).TotalFVBeforeLAScene2
                        LAScene2 += EBIResultsB(0, n - 1, 6).TotalFVBeforeLAScene2
                        LAScene2 += EBIResultsB(0, n - 1, 9).TotalFVBeforeLAScene2
                        LAScene2 += EBIResultsB(0, n - 1, 12).TotalFVBeforeLAScene2
                        LAScene2 += EBIResultsB(0, n, 12).TotalFVBeforeLAScene2
                        LAScene2 = LAScene2 / 8 * AAGP

                        LAYield1 += EBIResultsB(0, n, 3).TotalFVBeforeLAYield1
                        LAYield1 += EBIResultsB(0, n, 6).TotalFVBeforeLAYield1
                        LAYield1 += EBIResultsB(0, n, 9).TotalFVBeforeLAYield1
                        LAYield1 += EBIResultsB(0, n - 1, 3).TotalFVBeforeLAYield1
                        LAYield1 += EBIResultsB(0, n - 1, 6).TotalFVBeforeLAYield1
                        LAYield1 += EBIResultsB(0, n - 1, 9).TotalFVBeforeLAYield1
                        LAYield1 += EBIResultsB(0, n - 1, 12).TotalFVBeforeLAYield1
                        LAYield1 += EBIResultsB(0, n, 12).TotalFVBeforeLAYield1
                        LAYield1 = LAYield1 / 8 * AAGP

                        LAYield2 += EBIResultsB(0, n, 3).TotalFVBeforeLAYield2
                        LAYield2 += EBIResultsB(0, n, 6).TotalFVBeforeLAYield2
                        LAYield2 += EBIResultsB(0, n, 9).TotalFVBeforeLAYield2
                        LAYield2 += EBIResultsB(0, n - 1, 3).TotalFVBeforeLAYield2
                        LAYield2 += EBIResultsB(0, n - 1, 6).TotalFVBeforeLAYield2
                        LAYield2 += EBIResultsB(0, n - 1, 9).TotalFVBeforeLAYield2
                        LAYield2 += EBIResultsB(0, n - 1, 12).TotalFVBeforeLAYield2
                        LAYield2 += EBIResultsB(0, n, 12).TotalFVBeforeLAYield2
                        LAYield2 = LAYield2 / 8 * AAGP
                    End If


                    ' Outside month 12 of years from n = 9, the addition is written as 0, so the
                    ' yearly sum collects exactly one amount for each eligible year.
                    If n >= 9 And m = 12 Then
                        EBIResultsB(0, n, m).LoyaltyAdditionScene1 = LAScene1
                        EBIResultsB(0, n, m).LoyaltyAdditionScene2 = LAScene2
                        EBIResultsB(0, n, m).LoyaltyAdditionYield1 = LAYield1
                        EBIResultsB(0, n, m).LoyaltyAdditionYield2 = LAYield2

                    Else
                        EBIResultsB(0, n, m).LoyaltyAdditionScene1 = 0
                        EBIResultsB(0, n, m).LoyaltyAdditionScene2 = 0
                        EBIResultsB(0, n, m).LoyaltyAdditionYield1 = 0
                        EBIResultsB(0, n, m).LoyaltyAdditionYield2 = 0


                    End If

                    ' The closing total includes the loyalty addition, which is reinvested through
                    ' DistributionFunds next month. For the last policy year it stays only in the
                    ' fund value.
                    EBIResultsB(0, n, m).SumFinalFVScene1 = EBIResultsB(0, n, m).TotalFVBeforeLAScene1 + EBIResultsB(0, n, m).LoyaltyAdditionScene1
                    EBIResultsB(0, n, m).SumFinalFVScene2 = EBIResultsB(0, n, m).TotalFVBeforeLAScene2 + EBIResultsB(0, n, m).LoyaltyAdditionScene2
                    EBIResultsB(0, n, m).SumFinalFVYield1 = EBIResultsB(0, n, m).TotalFVBeforeLAYield1 + EBIResultsB(0, n, m).LoyaltyAdditionYield1
                    EBIResultsB(0, n, m).SumFinalFVYield2 = EBIResultsB(0, n, m).TotalFVBeforeLAYield2 + EBIResultsB(0, n, m).LoyaltyAdditionYield2

                    ' These are reset to 0 each month for the same reason as the loyalty locals
                    ' above. Otherwise a matured value from month 12 could linger into a later
                    ' pass.
                    Dim BalanceFund12_5Scene1 As Double
                    Dim BalanceFund12_5Scene2 As Double
                    Dim BalanceFund12_5Yield1 As Double
                    Dim BalanceFund12_5Yield2 As Double


                    BalanceFund12_5Scene1 = 0

                    BalanceFund12_5Scene2 = 0

                    BalanceFund12_5Yield1 = 0

                    BalanceFund12_5Yield2 = 0

                    ' Only the fund that matures at this year end is moved. RGF10 matures at n = 9
                    ' and RGF5 at n = 4, so the two blocks never both apply.
                    If n = 9 And m = 12 Then

                        BalanceFund12_5Scene1 = EBIResultsB(2, n, m).FinalFVScene1
                        BalanceFund12_5Scene2 = EBIResultsB(2, n, m).FinalFVScene2
                        BalanceFund12_5Yield1 = EBIResultsB(2, n, m).FinalFVYield1
                        BalanceFund12_5Yield2 = EBIResultsB(2, n, m).FinalFVYield2

                    End If

                    If n = 4 And m = 12 Then

                        BalanceFund12_5Scene1 = EBIResultsB(1, n, m).FinalFVScene1
                        BalanceFund12_5Scene2 = EBIResultsB(1, n, m).FinalFVScene2
                        BalanceFund12_5Yield1 = EBIResultsB(1, n, m).FinalFVYield1
                        BalanceFund12_5Yield2 = EBIResultsB(1, n, m).FinalFVYield2

                    End If


                    ' At each year end from policy year 5, the money to reinvest is the loyalty
                    ' addition plus any RGF fund maturing that month. Year 5 carries only the RGF5
                    ' value, since there is no addition before n = 9. Year 10 carries the addition
                    ' plus the RGF10 value. Later years carry the addition only. Components 3 and
                    ' 4 buy units with it in the next month.
                    If n >= 4 And m = 12 Then
                        ' Because n = 4 is included, the floored RGF5 value is passed on before
                        ' any loyalty addition exists. For n from 5 to 8 both parts are 0, so
                        ' nothing is distributed. Example: in year 10, an addition of 20,000 plus
                        ' an RGF10 value of 60,000 gives 80,000 to reinvest in month 1 of year 11.
                        EBIResultsB(0, n, m).DistributionFundsScene1 = EBIResultsB(0, n, m).LoyaltyAdditionScene1 + BalanceFund12_5Scene1

                        EBIResultsB(0, n, m).DistributionFundsScene2 = EBIResultsB(0, n, m).LoyaltyAdditionScene2 + BalanceFund12_5Scene2

                        EBIResultsB(0, n, m).DistributionFundsYield1 = EBIResultsB(0, n, m).LoyaltyAdditionYield1 + BalanceFund12_5Yield1

                        EBIResultsB(0, n, m).DistributionFundsYield2 = EBIResultsB(0, n, m).LoyaltyAdditionYield2 + BalanceFund12_5Yield2
                    Else

                        EBIResultsB(0, n, m).DistributionFundsScene1 = 0
                        EBIResultsB(0, n, m).DistributionFundsScene2 = 0
                        EBIResultsB(0, n, m).DistributionFundsYield1 = 0
                        EBIResultsB(0, n, m).DistributionFundsYield2 = 0

                    End If


                    ' Each monthly slot holds minus the premium and top-up paid that month, so
                    ' most months carry 0.
                    CumulativePremiump((n * 12) + m - 1) = 0
                    ' Example: an admin charge of 470 in each of the 12 months adds up to 5,640
                    ' for the year.
                    EBIResults(n).PolicyAdminCharge = EBIResults(n).PolicyAdminCharge + EBIResultsB(0, n, m).PolicyAdminCharge

                    ' The yearly mortality figure uses BmCharge, so it excludes the tax on
                    ' mortality, which goes into the service tax column instead.
                    EBIResults(n).MortalityChargeScene1 = EBIResults(n).MortalityChargeScene1 + EBIResultsB(0, n, m).BmChargeScene1
                    EBIResults(n).MortalityChargeScene2 = EBIResults(n).MortalityChargeScene2 + EBIResultsB(0, n, m).BmChargeScene2

                    ' FMC and GC stay in separate yearly columns. SumTotalFMC holds the FMC part
                    ' only, not the combined TotalFMC.
                    EBIResults(n).FMCScene1 = EBIResults(n).FMCScene1 + EBIResultsB(0, n, m).SumTotalFMCScene1
                    EBIResults(n).FMCScene2 = EBIResults(n).FMCScene2 + EBIResultsB(0, n, m).SumTotalFMCScene2

                    EBIResults(n).GuranteedChargeScene1 = EBIResults(n).GuranteedChargeScene1 + EBIResultsB(0, n, m).SumTotalGCScene1
                    EBIResults(n).GuranteedChargeScene2 = EBIResults(n).GuranteedChargeScene2 + EBIResultsB(0, n, m).SumTotalGCScene2

                    'Service Tax
                    EBIResults(n).Servicetax1 = EBIResults(n).Servicetax1 + (EBIResultsB(0, n, m).BmTotalTaxScene1 + EBIResultsB(0, n, m).TotalTaxOnFMCScene1)
                    ' Each month adds the tax on the policy-level charges and the tax on FMC and
                    ' GC, so the year's total covers all twelve months of both.
                    EBIResults(n).Servicetax2 = EBIResults(n).Servicetax2 + (EBIResultsB(0, n, m).BmTotalTaxScene2 + EBIResultsB(0, n, m).TotalTaxOnFMCScene2)
                    ' Only month 12 can carry a nonzero addition, so the yearly figure equals that
                    ' one month's amount.
                    EBIResults(n).LoyaltyAdditionScene1 = EBIResults(n).LoyaltyAdditionScene1 + EBIResultsB(0, n, m).LoyaltyAdditionScene1
                    EBIResults(n).LoyaltyAdditionScene2 = EBIResults(n).LoyaltyAdditionScene2 + EBIResultsB(0, n, m).LoyaltyAdditionScene2

                    ' The yearly fund value is month 12's closing total; months 1 to 11 leave it
                    ' unchanged.
                    If m = 12 Then

                        ' The yearly fund value includes that year's loyalty addition, because
                        ' SumFinalFV does.
                        EBIResults(n).FundValueScene1 = EBIResultsB(0, n, m).SumFinalFVScene1
                        EBIResults(n).FundValueScene2 = EBIResultsB(0, n, m).SumFinalFVScene2

                        ' Surrender value equals the fund value from policy year 5 (n = 4) and is
                        ' 0 before that.
                        If n >= 4 Then
                            EBIResults(n).SurrenderValueScene1 = EBIResults(n).FundValueScene1
                            EBIResults(n).SurrenderValueScene2 = EBIResults(n).FundValueScene2
                        Else
                            EBIResults(n).SurrenderValueScene1 = 0
                            EBIResults(n).SurrenderValueScene2 = 0
                        End If

                    End If

                    ' This is recomputed every month, so the year keeps month 12's figure. Months
                    ' before that see the fund value as it stood before month 12.
                    EBIResults(n).DeathBenefitScene1 = Math.Round(dSumAssured + SAOptionPercent + EBIResults(n).FundValueScene1)
                    ' The death benefit adds dSumAssured to the fund value, whereas the sum at
                    ' risk used EbiInput.DeathBenefit. Math.Round with no digits rounds halves to
                    ' even, so 2.5 becomes 2 and 3.5 becomes 4.
                    EBIResults(n).DeathBenefitScene2 = Math.Round(dSumAssured + SAOptionPercent + EBIResults(n).FundValueScene2)
                    ' Adds back the year's FMC and GC so far and removes the loyalty additions,
                    ' giving the fund value before those charges.
                    EBIResults(n).FundBeforeFMCScene1 = EBIResults(n).FundValueScene1 + EBIResults(n).FMCScene1 + EBIResults(n).GuranteedChargeScene1 - EBIResults(n).LoyaltyAdditionScene1
                    EBIResults(n).FundBeforeFMCScene2 = EBIResults(n).FundValueScene2 + EBIResults(n).FMCScene2 + EBIResults(n).GuranteedChargeScene2 - EBIResults(n).LoyaltyAdditionScene2

                    ' The yearly premium is month 1's premium plus top-up, and 0 after the premium
                    ' term.
                    If m = 1 Then
                        ' EBIResults(n).TopUp is 0 in every year, so this is the yearly premium
                        ' alone.
                        EBIResults(n).AnnualPremium = EBIResultsB(0, n, m).AnnualPremium + EBIResults(n).TopUp
                    End If
                    ' Years past the premium term show 0 here, even if month 1 had set a value.
                    If n + 1 > EbiInput.PremiumPaymentTerm Then
                        EBIResults(n).AnnualPremium = 0
                    End If

                    EBIResults(n).AgentCommisiondScene1 = EBIResults(n).AgentCommisiondScene1 + EBIResultsB(0, n, m).AgentCommisiondScene1
                    EBIResults(n).AgentCommisiondScene2 = EBIResults(n).AgentCommisiondScene2 + EBIResultsB(0, n, m).AgentCommisiondScene2

                    ' The top-up part (ServiceTax) is nonzero only in month 1, so it is added once
                    ' a year.
                    EBIResults(n).PremiumAllocationCharge = EBIResults(n).PremiumAllocationCharge + (EBIResultsB(0, n, m).PremiumAllocationCharge + ServiceTax)

                    ' The last month written wins, so the yearly row keeps month 12's Yield
                    ' totals. The final year's value closes the IRR series.
                    EBIResults(n).FundValueForYieldScene1 = EBIResultsB(0, n, m).SumFinalFVYield1
                    ' The Yield closing values come from SumFinalFV, so they include any loyalty
                    ' addition in the Yield columns.
                    EBIResults(n).FundValueForYieldScene2 = EBIResultsB(0, n, m).SumFinalFVYield2

                    CumulativePremiump(((n * 12) + m) - 1) = 0
                    ' The slot is cleared and then written with the month's outflow as a negative
                    ' number, because IRR needs money paid in to be negative.
                    CumulativePremiump((n * 12) + m - 1) = -1.0 * (EBIResultsB(0, n, m).ModalPremium + EBIResultsB(0, n, m).TopUp)


                Next

                ' For a year-1 premium of 100,000, the next two steps give a rounded charge of
                ' 3,000 and an amount for investment of 97,000. The tax on the charge is not taken
                ' off here, unlike the 96,629.2 that the Scene projection invests.
                EBIResults(n).AnnualPremium = EBIResults(n).AnnualPremium
                ' The charge is rounded before the amount for investment below is derived from it,
                ' so the two columns add up in the report.
                EBIResults(n).PremiumAllocationCharge = Math.Round(EBIResults(n).PremiumAllocationCharge)

                ' This replaces the monthly total built up inside the loop with the yearly premium
                ' less the rounded allocation charge.
                EBIResults(n).AmountAvailableForInvestment = EBIResults(n).AnnualPremium - EBIResults(n).PremiumAllocationCharge


                ' Each yearly charge is rounded on its own, and halves round to even, so a rounded
                ' column may differ by 1 from the sum of its rounded monthly parts.
                EBIResults(n).MortalityChargeScene1 = Math.Round(EBIResults(n).MortalityChargeScene1)

                EBIResults(n).MortalityChargeScene2 = Math.Round(EBIResults(n).MortalityChargeScene2)

                EBIResults(n).PolicyAdminCharge = Math.Round(EBIResults(n).PolicyAdminCharge)

                EBIResults(n).GuranteedChargeScene1 = Math.Round(EBIResults(n).GuranteedChargeScene1)

                EBIResults(n).GuranteedChargeScene2 = Math.Round(EBIResults(n).GuranteedChargeScene2)
                EBIResults(n).FMCScene1 = Math.Round(EBIResults(n).FMCScene1)
                EBIResults(n).FMCScene2 = Math.Round(EBIResults(n).FMCScene2)
                ' The report's ATF columns are this rounded yearly loyalty addition, 0 in every
                ' year before the additions begin at n = 9.
                EBIResults(n).AdditionToFundScene1 = Math.Round(EBIResults(n).LoyaltyAdditionScene1)
                EBIResults(n).AdditionToFundScene2 = Math.Round(EBIResults(n).LoyaltyAdditionScene2)
                ' FundBeforeFMC was built inside the loop from unrounded figures, so rounding it
                ' separately can leave it 1 away from the rounded parts it came from.
                EBIResults(n).FundValueScene1 = Math.Round(EBIResults(n).FundValueScene1)
                EBIResults(n).FundValueScene2 = Math.Round(EBIResults(n).FundValueScene2)
                EBIResults(n).FundBeforeFMCScene1 = Math.Round(EBIResults(n).FundBeforeFMCScene1)
                EBIResults(n).FundBeforeFMCScene2 = Math.Round(EBIResults(n).FundBeforeFMCScene2)

                ' Service tax is shown only when tax applies, and negative totals are shown as 0.
                If (EbiInput.ServiceTaxNotApplicable = False) Then
                    EBIResults(n).Servicetax1 = Math.Round(EBIResults(n).Servicetax1)
                    EBIResults(n).Servicetax2 = Math.Round(EBIResults(n).Servicetax2)
                Else
                    EBIResults(n).Servicetax1 = 0
                    EBIResults(n).Servicetax2 = 0
                End If

                If EBIResults(n).Servicetax1 < 0 Then
                    EBIResults(n).Servicetax1 = 0
                End If
                If EBIResults(n).Servicetax2 < 0 Then
                    EBIResults(n).Servicetax2 = 0
                End If


                EBIResults(n).SurrenderValueScene1 = EBIResults(n).SurrenderValueScene1
                EBIResults(n).SurrenderValueScene2 = EBIResults(n).SurrenderValueScene2

                ' The final policy year's fund values become the amounts used to buy annuities:
                ' Death6 from scenario 2 and Death10 from scenario 1, matching the 6 and 10 report
                ' columns.
                If n + 1 = EbiInput.Term Then
                    ' The fund values were rounded just above, so both vesting amounts, and the
                    ' annuity inputs that use them, are whole numbers.
                    Death6 = EBIResults(n).FundValueScene2
                    Death10 = EBIResults(n).FundValueScene1


                End If


            Next

            ' After both loops finish, VB leaves n at Term and m at 13. This index is therefore
            ' Term*12, the one extra slot the ReDim added after the monthly outflows. Storing the
            ' closing yield fund value there makes the series Term*12 monthly premium outflows
            ' followed by one positive closing value. Changing either loop's bounds, or reusing n
            ' or m before this line, moves the index.
            CumulativePremiump(((n - 1) * 12) + m - 1) = EBIResults(n - 1).FundValueForYieldScene1

            ' The flows are monthly, so IRR returns a monthly rate. (1 + r)^12 - 1 turns it into a
            ' yearly rate and * 100 turns that into a percent. For example, a monthly IRR of 0.01
            ' gives (1.01^12 - 1) * 100 = 12.68. Financial.IRR throws when the flows have no sign
            ' change or do not converge; the Catch below then only shows the message and no report
            ' is built.
            AnnualITR = (Math.Pow(1 + Microsoft.VisualBasic.Financial.IRR(CumulativePremiump, 0), 12) - 1) * 100

            ' Only the last slot is replaced. The premium outflows are the same in both scenarios,
            ' so the second yield reuses the same array with the scenario 2 closing value.
            CumulativePremiump(((n - 1) * 12) + m - 1) = EBIResults(n - 1).FundValueForYieldScene2
            ' The fields holding the Yield closing values are not among those rounded at year end,
            ' so both IRR calls see unrounded closing values.
            AnnualITR2 = (Math.Pow(1 + Microsoft.VisualBasic.Financial.IRR(CumulativePremiump, 0), 12) - 1) * 100


            ' This runs after both yields are computed, so the yields use the values before this
            ' step.
            For Each EbiOutput As EBIOutputParameters In EBIResults

                ' Death6 and Death10 were copied from the yearly rows during the loop, so they
                ' also keep their values from before this call.
                EbiOutput.Round()

            Next

            'Adding into dataset- Start To Dataset

            Annuity6pct = Calculation_Annuaty(Death6, EbiInput.Term)
            ' Annuity6pct is paired with Death6 from scenario 2, and AnnuityST10 with Death10 from
            ' scenario 1, matching the 6 and 10 columns they fill below.
            AnnuityST10 = Calculation_Annuaty(Death10, EbiInput.Term)

            ' Parsing a blank or non-numeric spouse age throws and ends the run through the Catch.
            ' An age over 60 is replaced with Age - 5.
            If Convert.ToInt64(txtPODSpouseAge.Text) > 60 Then

                ' Age here is a class member, not the EbiInput.Age used by the projection. The
                ' replacement is based on that member.
                intSpouseAge = Age - 5

            Else

                intSpouseAge = Convert.ToInt64(txtPODSpouseAge.Text)

            End If

            Dim objDesiredDataSet As DataSet
            ' Clone copies only the table structure, so each table starts empty and rows are added
            ' before they are filled.
            objDesiredDataSet = create_dataSet.Clone()
            Dim row As DataRow
            ' The customer table gets a single row that is filled through Rows(0). This works
            ' because the cloned table starts with no rows.
            row = objDesiredDataSet.Tables("EBIResponse").NewRow
            Dim drRow As DataRow
            objDesiredDataSet.Tables("EBIResponse").Rows.Add(row)
            With objDesiredDataSet.Tables("EBIResponse")
                ' Name and gender come from EbiInput. The birth date is formatted as a two-digit
                ' day, an abbreviated month name and a four-digit year, using the current
                ' culture's month names.
                .Rows(0)("FirstName") = EbiInput.FirstName
                .Rows(0)("LastName") = EbiInput.LastName
                .Rows(0)("DateOfBirth") = Format(DateOfBirth, "dd-MMM-yyyy")
                .Rows(0)("Gender") = EbiInput.Gender
                ' These three columns are written as fixed values for this report.
                .Rows(0)("MaritalStatus") = 0
                .Rows(0)("Age") = Age
                .Rows(0)("SpouseAge") = intSpouseAge
                .Rows(0)("Staff") = False
                .Rows(0)("AgeProof") = 0
            End With

            ' Year is declared outside the loops because the extra vesting row below uses its
            ' value after the second loop ends.
            Dim Year As Integer

            ' Columns ending in 6 come from scenario 2 and columns ending in 10 from scenario 1,
            ' throughout the report.
            With objDesiredDataSet.Tables("ComboInvestmentReturn")

                ' One row is added per policy year and filled by index Year - 1. This lines up
                ' only because the table starts empty, so row k holds EBIResults(k).
                For Year = 1 To EbiInput.Term
                    drRow = objDesiredDataSet.Tables("ComboInvestmentReturn").NewRow
                    objDesiredDataSet.Tables("ComboInvestmentReturn").Rows.Add(drRow)
                    .Rows(Year - 1)("PolicyYear") = EBIResults(Year - 1).Year
                    .Rows(Year - 1)("Age") = EBIResults(Year - 1).Age
                    ' The premium goes through Integer.Parse, so it must convert to text that is a
                    ' whole number. A value that does not parse throws and ends the run in the
                    ' Catch. The InvestmentReturn table below rounds the same value without
                    ' parsing it.
                    .Rows(Year - 1)("AnnualPremium") = Math.Round(Integer.Parse(EBIResults(Year - 1).AnnualPremium))
                    .Rows(Year - 1)("DeathBenefit6") = Math.Round(EBIResults(Year - 1).DeathBenefitScene2)
                    .Rows(Year - 1)("DeathBenefit10") = Math.Round(EBIResults(Year - 1).DeathBenefitScene1)
                    ' The IA columns and the AnnualIncome columns stay 0 in the yearly rows. Only
                    ' the vesting row added after the loop fills AnnualIncome.
                    .Rows(Year - 1)("DeathBenefit_IA6") = 0
                    .Rows(Year - 1)("DeathBenefit_IA10") = 0
                    .Rows(Year - 1)("FundValue6") = Math.Round(EBIResults(Year - 1).FundValueScene2)
                    .Rows(Year - 1)("FundValue10") = Math.Round(EBIResults(Year - 1).FundValueScene1)
                    .Rows(Year - 1)("ATF6") = Math.Round(EBIResults(Year - 1).AdditionToFundScene2)
                    .Rows(Year - 1)("ATF10") = Math.Round(EBIResults(Year - 1).AdditionToFundScene1)
                    .Rows(Year - 1)("AnnualIncome6") = 0
                    .Rows(Year - 1)("AnnualIncome10") = 0
                Next Year

            End With

            ' The detailed table shows both scenarios side by side. Amounts that do not depend on
            ' growth appear once: premium, allocation charge, admin charge, investment amount and
            ' commission.
            With objDesiredDataSet.Tables("InvestmentReturn")

                For Year = 1 To EbiInput.Term
                    drRow = objDesiredDataSet.Tables("InvestmentReturn").NewRow
                    objDesiredDataSet.Tables("InvestmentReturn").Rows.Add(drRow)
                    .Rows(Year - 1)("Year") = EBIResults(Year - 1).Year
                    .Rows(Year - 1)("Age") = EBIResults(Year - 1).Age
                    .Rows(Year - 1)("AnnualPremium") = Math.Round(EBIResults(Year - 1).AnnualPremium)
                    .Rows(Year - 1)("PremiumAllocationCharge") = Math.Round(EBIResults(Year - 1).PremiumAllocationCharge)
                    .Rows(Year - 1)("PolicyAdminCharge") = Math.Round(EBIResults(Year - 1).PolicyAdminCharge)
                    .Rows(Year - 1)("AmountForInvestment") = Math.Round(EBIResults(Year - 1).AmountAvailableForInvestment)
                    ' Top-up is written as 0 in every row, which matches EBIResults(n).TopUp,
                    ' itself fixed at 0.
                    .Rows(Year - 1)("Topup") = Math.Round(Decimal.Zero)
                    ' Commission is read from the scenario 1 total. Scenario 2 computes the same
                    ' amount, so the single column serves both.
                    .Rows(Year - 1)("Commission") = Math.Round(EBIResults(Year - 1).AgentCommisiondScene1)
                    .Rows(Year - 1)("MortalityCharge6") = Math.Round(EBIResults(Year - 1).MortalityChargeScene2)
                    .Rows(Year - 1)("ServiceTax6") = Math.Round(EBIResults(Year - 1).Servicetax2)

                    .Rows(Year - 1)("GuaranteeCharge6") = Math.Round(EBIResults(Year - 1).GuranteedChargeScene2)
                    .Rows(Year - 1)("FMC6") = Math.Round(EBIResults(Year - 1).FMCScene2)
                    .Rows(Year - 1)("FundBeforeFMC6") = Math.Round(EBIResults(Year - 1).FundBeforeFMCScene2)
                    .Rows(Year - 1)("TotalCharge6") = 0
                    .Rows(Year - 1)("FundValue6") = Math.Round(EBIResults(Year - 1).FundValueScene2)
                    .Rows(Year - 1)("ATF6") = Math.Round(EBIResults(Year - 1).AdditionToFundScene2)
                    .Rows(Year - 1)("SurrenderValue6") = Math.Round(EBIResults(Year - 1).SurrenderValueScene2)
                    .Rows(Year - 1)("DeathBenefit6") = Math.Round(EBIResults(Year - 1).DeathBenefitScene2)
                    .Rows(Year - 1)("MortalityCharge10") = Math.Round(EBIResults(Year - 1).MortalityChargeScene1)
                    .Rows(Year - 1)("ServiceTax10") = Math.Round(EBIResults(Year - 1).Servicetax1)
                    .Rows(Year - 1)("GuaranteeCharge10") = Math.Round(EBIResults(Year - 1).GuranteedChargeScene1)
                    .Rows(Year - 1)("FMC10") = Math.Round(EBIResults(Year - 1).FMCScene1)
                    .Rows(Year - 1)("FundBeforeFMC10") = Math.Round(EBIResults(Year - 1).FundBeforeFMCScene1)
                    .Rows(Year - 1)("TotalCharge10") = 0
                    .Rows(Year - 1)("FundValue10") = Math.Round(EBIResults(Year - 1).FundValueScene1)
                    .Rows(Year - 1)("ATF10") = Math.Round(EBIResults(Year - 1).AdditionToFundScene1)
                    .Rows(Year - 1)("SurrenderValue10") = Math.Round(EBIResults(Year - 1).SurrenderValueScene1)
                    .Rows(Year - 1)("DeathBenefit10") = Math.Round(EBIResults(Year - 1).DeathBenefitScene1)
                Next Year


            End With

            With objDesiredDataSet.Tables("ComboInvestmentReturn")
                drRow = objDesiredDataSet.Tables("ComboInvestmentReturn").NewRow
                objDesiredDataSet.Tables("ComboInvestmentReturn").Rows.Add(drRow)
                ' After the loop above, Year is Term + 1. Rows(Year - 1) is therefore the row just
                ' added after the Term yearly rows, and EBIResults(Year - 2) is the final policy
                ' year. This extra row carries the vesting amounts and the yearly annuity in place
                ' of fund values.
                .Rows(Year - 1)("PolicyYear") = EBIResults(Year - 2).Year & "+"
                ' VB applies the arithmetic before the & join, so this shows the age in the final
                ' policy year followed by "+". Entry age 35 with a 20-year term gives "54+".
                .Rows(Year - 1)("Age") = EbiInput.Age + EbiInput.Term - 1 & "+"
                .Rows(Year - 1)("AnnualPremium") = 0
                ' In this row the death benefit columns carry the vesting amounts, and the fund
                ' value and ATF columns are set to 0.
                .Rows(Year - 1)("DeathBenefit6") = Math.Round(Death6)
                .Rows(Year - 1)("DeathBenefit10") = Math.Round(Death10)
                .Rows(Year - 1)("DeathBenefit_IA6") = 0
                .Rows(Year - 1)("DeathBenefit_IA10") = 0
                .Rows(Year - 1)("FundValue6") = 0
                .Rows(Year - 1)("FundValue10") = 0
                .Rows(Year - 1)("ATF6") = 0
                .Rows(Year - 1)("ATF10") = 0
                .Rows(Year - 1)("AnnualIncome6") = Math.Round(Annuity6pct)
                .Rows(Year - 1)("AnnualIncome10") = Math.Round(AnnuityST10)
            End With

            With objDesiredDataSet.Tables("AnnuityDetails")
                drRow = objDesiredDataSet.Tables("AnnuityDetails").NewRow
                objDesiredDataSet.Tables("AnnuityDetails").Rows.Add(drRow)
                ' The annuity table gets a single row, filled through Rows(0), with the member Age
                ' and the spouse age at vesting.
                .Rows(0)("Age") = Age
                ' This is the spouse's age when the policy vests, i.e. the current age plus the
                ' term.
                .Rows(0)("SpouseAge") = intSpouseAge + EbiInput.Term
                ' The payment mode and annuity option are fixed texts for this report.
                .Rows(0)("ModeOfPayment") = "Yearly"
                .Rows(0)("AnnuityOption") = "Joint Life, Last Survivor with Return of Purchase Price"
            End With

            With objDesiredDataSet.Tables("Annuity6")
                drRow = objDesiredDataSet.Tables("Annuity6").NewRow
                objDesiredDataSet.Tables("Annuity6").Rows.Add(drRow)
                ' The purchase price is the scenario 2 vesting amount. The tax and cess come from
                ' helper functions applied to that same amount and are rounded to whole units.
                .Rows(0)("PurchasePrice") = Math.Round(Death6)
                .Rows(0)("ServiceTax") = Math.Round(GetServiceTax_Trad(Death6))
                .Rows(0)("EduCess") = Math.Round(GetEducationCess_Trad(Death6))
                ' Both parts are rounded first, so the total always equals the two shown figures.
                .Rows(0)("ServiceTaxAndEduCess") = CDbl(.Rows(0)("ServiceTax")) + CDbl(.Rows(0)("EduCess"))
                .Rows(0)("AnnuityAmount") = Math.Round(Annuity6pct)
            End With

            With objDesiredDataSet.Tables("Annuity10")
                drRow = objDesiredDataSet.Tables("Annuity10").NewRow
                objDesiredDataSet.Tables("Annuity10").Rows.Add(drRow)
                .Rows(0)("PurchasePrice") = Math.Round(Death10)
                .Rows(0)("ServiceTax") = Math.Round(GetServiceTax_Trad(Death10))
                .Rows(0)("EduCess") = Math.Round(GetEducationCess_Trad(Death10))
                .Rows(0)("ServiceTaxAndEduCess") = CDbl(.Rows(0)("ServiceTax")) + CDbl(.Rows(0)("EduCess"))
                .Rows(0)("AnnuityAmount") = Math.Round(AnnuityST10)
            End With

            Dim ProductCode As String
            Dim SpouseAge As Integer

            ' For the married case this parses the entered spouse age; otherwise the age is set
            ' from the gender, 5 years above for "FEMALE" and 5 below for any other gender.
            If UCase(MaritalStatus) = "MARRIED" Then
                SpouseAge = Integer.Parse(txtPODSpouseAge.Text)
            Else
                If Gender.ToUpper = "FEMALE" Then
                    SpouseAge = Age + 5
                Else
                    SpouseAge = Age - 5
                End If
            End If

            Dim rowPremiumSummary As DataRow
            rowPremiumSummary = objDesiredDataSet.Tables("PremiumSummary").NewRow
            objDesiredDataSet.Tables("PremiumSummary").Rows.Add(rowPremiumSummary)
            With objDesiredDataSet.Tables("PremiumSummary")
                ' The product identification columns are fixed strings written for every
                ' illustration produced by this method.
                .Rows(0)("ProductType") = "ULIP"
                .Rows(0)("ProductName") = "Wealth Builder II"
                .Rows(0)("StoryCode") = "AP"
                .Rows(0)("StoryName") = "OBTERO Prudential Systematic Retirement Solution"
                .Rows(0)("ProductCode") = "U91"
                .Rows(0)("ModeOfPayment") = "Yearly"
                ' This is re-read from the form text, not from EbiInput.ModalPremium. The text
                ' must parse as an integer, or the run ends in the Catch.
                .Rows(0)("AnnualPremium") = Math.Round(Integer.Parse(txtPODModalPremium.Text))
                .Rows(0)("Term") = EbiInput.Term
                .Rows(0)("DeathBenefit") = Math.Round(EbiInput.DeathBenefit)
                .Rows(0)("PremiumInstallmentWithTax") = 0
                .Rows(0)("TotalFirstPremium") = 0
                ' The target fund and transfer month come straight from the form. A transfer month
                ' whose text does not parse as an integer throws and ends the run in the Catch.
                .Rows(0)("TargetFundATP") = CmbAtpFund.Text
                .Rows(0)("ATPTransferDate") = Integer.Parse(CmbTransferMonth.Text)
                ' The monthly amount is one twelfth of the yearly premium from the form; the text
                ' must parse as an integer.
                .Rows(0)("ATPAmount") = Math.Round(Integer.Parse(txtPODModalPremium.Text) / 12)
                ' The premium term comes from CmbPPT, the same box that controlled which years
                ' received ModalPremium in the month loop.
                .Rows(0)("PremiumPaymentTerm") = Math.Round(Integer.Parse(CmbPPT.Text))
                .Rows(0)("SalesChannel") = cmbSalesChannel.Text.ToString
                .Rows(0)("PortfolioStrategy") = ""
                ' AnnualITR2 was computed with the scenario 2 closing value, so it goes to Yield6.
                ' Both yields are stored unrounded as yearly percentages.
                .Rows(0)("Yield6") = AnnualITR2
                .Rows(0)("Yield10") = AnnualITR
                .Rows(0)("AnnuityScene6") = Annuity6pct
                .Rows(0)("AnnuityScene10") = AnnuityST10
            End With

            With objDesiredDataSet.Tables("Fund")
                drRow = objDesiredDataSet.Tables("Fund").NewRow
                objDesiredDataSet.Tables("Fund").Rows.Add(drRow)
                ' A single fund row shows the fund selected on the form, with a fixed value of
                ' 100.
                .Rows(0)("Name") = cmbFunds.Text
                .Rows(0)("Value") = 100
            End With

            'End To Dataset

            ProductCode = "Yearly"
            ' The PDF is opened with the default application only if the file exists after
            ' CreatePDF returns.
            Dim AnnualITRPDFFile As String = CreatePDF(objDesiredDataSet)
            If System.IO.File.Exists(AnnualITRPDFFile) = True Then
                System.Diagnostics.Process.Start(AnnualITRPDFFile)
            End If
        Catch ex As Exception
            ' Any failure above, including parsing, IRR or a missing table, ends here with only
            ' the message shown, and no report is opened.
            MessageBox.Show(ex.Message)
        End Try

    End Sub


End Class
