Imports LAProducts.ProductParams
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class EliteWealthRetirement
    Inherits Product

    ''' <summary>
    ''' Projects the policy month by month in four columns. Scene1 and Yield1 grow by Growth_10;
    ''' Scene2 and Yield2 grow by Growth_6. The reports label Scene2 as "6" and Scene1 as "10". The
    ''' Scene columns carry every charge with tax. The Yield columns carry no guarantee charge, no
    ''' mortality charge and no tax, and feed only the yield figures. Afterwards the method fills
    ''' the report tables, builds the PDF and opens it. Any exception ends in a message box and no
    ''' file is made.
    ''' </summary>
    Private Sub EBI_Generate_Scenario_EL()
        ' Two handlers nest here. The projection loops sit in an inner block whose handler passes
        ' each exception straight on, so a failure anywhere in this method lands in the handler at
        ' the end of this block and never reaches the caller. That includes failures while filling
        ' the DataSet and inside CreatePDF after the loops.
        Try
            ' Year and Month are declared at method level, not by the For statements, so they keep
            ' their last values after the loops end. The closing IRR slot, the EBIOUT(Year - 2)
            ' lookups and the "+" row of ComboInvestmentReturn all read those leftover values.
            ' Turning either one into a loop-declared variable would break all three.
            Dim Year, Month As Integer
            ' EBIOUT holds one yearly summary per policy year. EBIOUT1 is indexed (bucket, year -
            ' 1, month). Bucket 0 holds policy-level cash flows and totals, and buckets 1 to 4 are
            ' the four unit funds. Months run 1 to 12, so index 0 of the last dimension is not
            ' used. Bucket 1 lives in years 1 to 5, bucket 2 in years 1 to 10, and buckets 3 and 4
            ' for the whole term.
            Dim EBIOUT(EbiInput.Term - 1) As EBIOutputParameters, EBIOUT1(5, EbiInput.Term - 1, 12) As EBIOutputParameters, ASW As New EBIParameters
            ' TmpIRR_Array has Term * 12 + 1 slots: one premium outflow per month plus the closing
            ' fund value set after the loops.
            Dim NII(EbiInput.Term - 1, 5) As Double, TmpIRR_Array(EbiInput.Term * 12) As Double
            ' SurrenderScene1 and SurrenderScene2 stay 0 until the final policy year sets them
            ' from that year's rounded fund values. After the loops they serve as the annuity
            ' purchase prices and as the terminal death benefit figures of the "+" row.
            Dim inflation, GST, Preserver_PCT, InflationPreserver, Growth_6, Growth_10, FEMC, SAOption, SchemeCharge, ULIPTax, TopUpChargeRate, MortalityTax, MortalityScene1, MortalityScene2, AgentCommision, GST_DB, PolicyAdminCharge As Double, SurrenderScene1, SurrenderScene2 As Double
            Dim FMC_Equity, FMC_Preserver, FMC_Base, IPVF_Base, PAC_Base As Double
            Dim BmTotalFVatMonthBeginScene1, BmTotalFVatMonthBeginScene2, AmtForInvestmentBaseScene1, AmtForInvestmentBaseScene2, AmtForInvestmentTopupYield1, AmtForInvestmentTopupYield2 As Double
            ' Once read below, all six of these are fractions, not percents.
            ' SumOfRegGrw5_10_BaseScene1, SumOfRegGrw10_10_BaseScene1 and
            ' SumOfRegGrw5_10_BaseScene2 are the year-1 shares of buckets 1, 2 and 3, and
            ' Preserver_PCT_Scene1 is bucket 4's year-1 share. The two names ending in Yield1
            ' first hold the second set of typed percentages and are then overwritten with the
            ' shares buckets 3 and 4 use from year 2.
            Dim SumOfRegGrw5_10_BaseScene1, SumOfRegGrw10_10_BaseScene1, SumOfRegGrw5_10_BaseScene2, Preserver_PCT_Scene1, SumOfRegGrw5_10_BaseScene1Yield1, Preserver_PCT_Scene1Yield1 As Double
            Dim InitialVariableFFTot, AssetMgmtCharge_RGFNewScene1, AssetMgmtCharge_RGFNewScene2, AvgServTax_RGF, OneTimeMortalityTaxScene1, OneTimeMortalityTaxScene2 As Double
            Dim RGFWeight, Avg1Time_RGF, AssetMgmtCharge_RGF, IPVF_RGF, FMCMonthly_RGF, InitialProjectionRate_RGF As Double
            Dim SumRGFFund_Scene1, Fund1Sum, Fund2Sum, AvgOngoingCharge_Scene1, AvgOngoingCharge_Scene2, AssetMgmtCharge_Scene1, AssetMgmtCharge_FUND, Avg1Time_FUND, IPVF_FUND, FMCMonthly_FUND, InitialProjectionRate_FUND, IPAC_RGFNew, Avgfund_FUND, AvgServTx_FUND As Double
            Dim HighNavGrowthFund, AssetMgmtCharge_HighNav, Avg1Time_HighNav, IPVF_HighNav, FMCMonthly_HighNav, InitialProjectionRate_HighNav, AvgfundHighNAV, AvgServTx_HighNAV As Double
            ' AssetMgmtCharge is overwritten by each table lookup in turn, so each bucket's FMC or
            ' guarantee calculation must follow directly after its own lookup. Moving a lookup
            ' would make the buckets after it use another bucket's rate.
            Dim crtITD, CalcITD, AssetMgmtCharge, GSTSurCharge, Yield6, Yield10 As Double

            ' ULIPTax is the multiplier applied to charges in the Scene columns, and its part
            ' above 1 is the tax. The Yield columns deduct the same charges without it.
            SAOption = 0# : inflation = 0.0135 : Preserver_PCT = 0.001 : InflationPreserver = inflation + Preserver_PCT
            ' With tax, every Scene charge C costs C × 1.1236. A 2,000 allocation charge therefore
            ' takes 2,247.20 from the premium, and the total tax field records 2,000 × 0.1236 =
            ' 247.20 for it.
            ULIPTax = 1.1236 : TopUpChargeRate = 0.02 : Avg1Time_RGF = 0#
            ' When tax does not apply, ULIPTax is 1. Every (ULIPTax - 1) term then becomes 0 and
            ' the Scene charges equal the Yield charges. EbiInput.ULIPTaxPercent records the
            ' multiplier actually used.
            If EbiInput.ServiceTaxNotApplicable = False Then
                GST = 0.001124388
                EbiInput.ULIPTaxPercent = ULIPTax
            Else
                ' Setting ULIPTax to exactly 1 is what turns tax off, because the flag is never
                ' tested inside the monthly loop. Scene deductions multiply by 1, and every tax
                ' term multiplies by ULIPTax - 1, which is 0.
                ULIPTax = 1
                GST = 0.001124388
                EbiInput.ULIPTaxPercent = 1
            End If

            FMC_Equity = inflation * ULIPTax : FMC_Preserver = InflationPreserver * ULIPTax : FMC_Base = inflation
            SchemeCharge = 0# : BmTotalFVatMonthBeginScene1 = 0# : BmTotalFVatMonthBeginScene2 = 0# : FEMC = 0#
            AmtForInvestmentBaseScene1 = 0# : AmtForInvestmentBaseScene2 = 0# : AmtForInvestmentTopupYield1 = 0# : AmtForInvestmentTopupYield2 = 0#
            ' Growth_6 and Growth_10 are monthly NAV multipliers, applied once a month, so each
            ' compounds twelve times a year.
            Growth_6 = 1.004867550565343 : Growth_10 = 1.0079741404289038 : IPVF_Base = 1 - (1 - inflation / 365) ^ (365 / 12) : PAC_Base = 1 - (1 - Preserver_PCT / 365) ^ (365 / 12)
            MortalityTax = 0# : InitialVariableFFTot = 0# : AssetMgmtCharge_RGFNewScene1 = 0# : AssetMgmtCharge_RGFNewScene2 = 0# : AvgServTax_RGF = 0#
            FMCMonthly_RGF = 0# : AssetMgmtCharge_RGF = 0# : IPVF_RGF = 0# : InitialProjectionRate_RGF = 0# : RGFWeight = 0#
            OneTimeMortalityTaxScene1 = 0# : OneTimeMortalityTaxScene2 = 0#
            ' crtITD and CalcITD are per-unit NAV floors. crtITD applies to bucket 1 at the end of
            ' year 5 and CalcITD to bucket 2 at the end of year 10.
            crtITD = 14.43
            CalcITD = 20

            SumOfRegGrw5_10_BaseScene1 = Convert.ToDouble(txtFRDRGFFund5.Text) / 100 : SumOfRegGrw10_10_BaseScene1 = Convert.ToDouble(txtFRDRGFFund10.Text) / 100 : SumOfRegGrw5_10_BaseScene2 = ((Convert.ToDouble(txtFRDGrowth.Text) + Convert.ToDouble(txtFRDMultiplier.Text) + Convert.ToDouble(txtFRDRICH.Text) + Convert.ToDouble(txtFRDFlexiBal.Text) + Convert.ToDouble(txtFRDBalance.Text) + Convert.ToDouble(txtFRDProtecter.Text) + Convert.ToDouble(txtFRDMaxV.Text)) / 100) : Preserver_PCT_Scene1 = Convert.ToDouble(txtFRDPreserver.Text) / 100 : SumOfRegGrw5_10_BaseScene1Yield1 = ((Convert.ToDouble(txtFRDGrowth2.Text) + Convert.ToDouble(txtFRDMultiplier2.Text) + Convert.ToDouble(txtFRDRICH2.Text) + Convert.ToDouble(txtFRDFlexiBal2.Text) + Convert.ToDouble(txtFRDBalance2.Text) + Convert.ToDouble(txtFRDProtecter2.Text) + Convert.ToDouble(txtFRDMaxV2.Text)) / 100) : Preserver_PCT_Scene1Yield1 = Convert.ToDouble(txtFRDPreserver2.Text) / 100
            ' With no return guarantee allocation, the split from year 2 on equals the year-1
            ' split. Otherwise the guarantee share is spread over the other funds by the second
            ' set of percentages and added to their base share. This is needed because buckets 1
            ' and 2 receive premium only in year 1. Example: RGF 5 at 20 and RGF 10 at 10 make 0.3
            ' together, other funds 50 and Preserver 20. With a second set of 60 and 40, the
            ' year-2 base share is 0.3 × 0.6 + 0.5 = 0.68 and Preserver is 0.3 × 0.4 + 0.2 = 0.32,
            ' which sum to 1.
            If SumOfRegGrw5_10_BaseScene1 + SumOfRegGrw10_10_BaseScene1 = 0 Then
                ' Copying the year-1 shares keeps the bucket 3 and 4 split the same in every year.
                ' In this case the second set of boxes is read but has no effect.
                SumOfRegGrw5_10_BaseScene1Yield1 = SumOfRegGrw5_10_BaseScene2
                ' Bucket 4's share from year 2 is then its year-1 share, for example 0.2 in both
                ' periods.
                Preserver_PCT_Scene1Yield1 = Preserver_PCT_Scene1
            Else
                ' The year-2 shares add to 1 only when the year-1 shares add to 1 and the second
                ' set adds to 100. With any other totals, buckets 3 and 4 together receive more or
                ' less than the amount invested each month from year 2.
                SumOfRegGrw5_10_BaseScene1Yield1 = (SumOfRegGrw5_10_BaseScene1 + SumOfRegGrw10_10_BaseScene1) * SumOfRegGrw5_10_BaseScene1Yield1 + SumOfRegGrw5_10_BaseScene2
                Preserver_PCT_Scene1Yield1 = (SumOfRegGrw5_10_BaseScene1 + SumOfRegGrw10_10_BaseScene1) * Preserver_PCT_Scene1Yield1 + Preserver_PCT_Scene1
            End If

            Avg1Time_FUND = 0# : FMCMonthly_FUND = 0# : AssetMgmtCharge_Scene1 = 0# : IPVF_FUND = 0# : IPAC_RGFNew = 0#
            HighNavGrowthFund = 0# : Avg1Time_HighNav = 0# : FMCMonthly_HighNav = 0# : AssetMgmtCharge_HighNav = 0# : IPVF_HighNav = 0# : InitialProjectionRate_HighNav = 0#

            'RGF
            RGFWeight = EbiInput.RGF5PCT + EbiInput.RGF10PCT
            If RGFWeight > 0 Then
                Avg1Time_RGF = (EbiInput.RGF5PCT * 0.0025 + EbiInput.RGF10PCT * 0.0025) / (EbiInput.RGF5PCT + EbiInput.RGF10PCT)
                AssetMgmtCharge_RGF = (EbiInput.RGF5PCT * 0.0125 + EbiInput.RGF10PCT * 0.0125) / (EbiInput.RGF5PCT + EbiInput.RGF10PCT)
            End If
            IPVF_RGF = 1 - (1 - AssetMgmtCharge_RGF / 365) ^ (365 / 12)
            FMCMonthly_RGF = 1 - (1 - Avg1Time_RGF / 365) ^ (365 / 12)
            InitialProjectionRate_RGF = 1 - (1 - (Avg1Time_RGF + AssetMgmtCharge_RGF) / 365) ^ (365 / 12)

            Fund1Sum = 0# : Fund2Sum = 0#
            AssetMgmtCharge_FUND = 0# : InitialProjectionRate_FUND = 0#
            AvgOngoingCharge_Scene1 = 0# : AvgOngoingCharge_Scene2 = 0#
            SumRGFFund_Scene1 = EbiInput.RGF5PCT + EbiInput.RGF10PCT
            Fund1Sum = EbiInput.OpportunityPCT + EbiInput.MultiCapGrowthPCT + EbiInput.BluechipPCT + EbiInput.MultiCapBalPCT + EbiInput.IncomePCT + EbiInput.MoneyMarketPCT + EbiInput.DynamicPEPCT + EbiInput.MaximizerPCT
            Fund2Sum = EbiInput.OpportunityPCT2 + EbiInput.MultiCapGrowthPCT2 + EbiInput.BluechipPCT2 + EbiInput.MultiCapBalPCT2 + EbiInput.IncomePCT2 + EbiInput.MoneyMarketPCT2 + EbiInput.DynamicPEPCT2 + EbiInput.MaximizerPCT2
            AvgOngoingCharge_Scene1 = (EbiInput.OpportunityPCT + EbiInput.MultiCapGrowthPCT + EbiInput.BluechipPCT + EbiInput.MultiCapBalPCT + EbiInput.IncomePCT + EbiInput.DynamicPEPCT + EbiInput.MaximizerPCT) * 0.0135 + EbiInput.MoneyMarketPCT * 0.0075
            AvgOngoingCharge_Scene2 = (EbiInput.OpportunityPCT2 + EbiInput.MultiCapGrowthPCT2 + EbiInput.BluechipPCT2 + EbiInput.MultiCapBalPCT2 + EbiInput.IncomePCT2 + EbiInput.DynamicPEPCT2 + EbiInput.MaximizerPCT2) * 0.0135 + EbiInput.MoneyMarketPCT2 * 0.0075
            If Fund1Sum = 0 Then
                AssetMgmtCharge_Scene1 = 0.0135
            Else
                AssetMgmtCharge_Scene1 = AvgOngoingCharge_Scene1 / Fund1Sum
            End If

            If Fund1Sum + Fund2Sum = 0 Then
                AssetMgmtCharge_FUND = 0.0135
            Else
                AssetMgmtCharge_FUND = AvgOngoingCharge_Scene2 * (SumRGFFund_Scene1 / (SumRGFFund_Scene1 + Fund1Sum)) + AssetMgmtCharge_Scene1 * (Fund1Sum / (SumRGFFund_Scene1 + Fund1Sum))
            End If

            Avg1Time_FUND = 0#
            IPVF_FUND = 1 - (1 - AssetMgmtCharge_Scene1 / 365) ^ (365 / 12)
            FMCMonthly_FUND = 1 - (1 - Avg1Time_FUND / 365) ^ (365 / 12)
            InitialProjectionRate_FUND = 1 - (1 - AssetMgmtCharge_FUND / 365) ^ (365 / 12)

            'HighNAV
            HighNavGrowthFund = EbiInput.HighNAVAPCT + EbiInput.HighNAVBPCT + EbiInput.HighNAVCPCT
            If HighNavGrowthFund > 0 Then
                AssetMgmtCharge_HighNav = (EbiInput.HighNAVAPCT * 0.0135 + EbiInput.HighNAVBPCT * 0.0135 + EbiInput.HighNAVCPCT * 0.0125) / HighNavGrowthFund
                Avg1Time_HighNav = (EbiInput.HighNAVAPCT * 0.005 + EbiInput.HighNAVBPCT * 0.005 + EbiInput.HighNAVCPCT * 0.005) / HighNavGrowthFund
            End If

            IPVF_HighNav = 1 - (1 - AssetMgmtCharge_HighNav / 365) ^ (365 / 12)
            FMCMonthly_HighNav = 1 - (1 - Avg1Time_HighNav / 365) ^ (365 / 12)
            InitialProjectionRate_HighNav = 1 - (1 - (Avg1Time_HighNav + AssetMgmtCharge_HighNav) / 365) ^ (365 / 12)
            AvgfundHighNAV = 0#
            AvgServTx_HighNAV = 0#
            Avgfund_FUND = 0#
            AvgServTx_FUND = 0#

            ' The handler of this inner block catches and rethrows, so it adds no recovery. A
            ' failure in the projection still ends in the outer message box with no report.
            Try
                GST_DB = 0#
                ' Years must run in order, because month 1 of each year reads December of the year
                ' before. The maturity, floor and loyalty steps depend on the absolute year
                ' numbers 5 and 10. Term must be at least 1, since the code after this loop reads
                ' EBIOUT(Year - 2), which exists only once a year has run.
                For Year = 1 To EbiInput.Term
                    ' A new yearly object is created each policy year. The monthly += totals below
                    ' rely on it being new for every year.
                    EBIOUT(Year - 1) = New EBIOutputParameters
                    EBIOUT(Year - 1).Year = Year
                    ' Age is the entry age in year 1 and rises by one each year.
                    EBIOUT(Year - 1).Age = Year + EbiInput.Age - 1
                    ' Because TopUp is set to 0 here, the top-up terms that follow all evaluate to
                    ' 0 in this method. These are MortalityScene1, MortalityTax and both
                    ' TFinalAmount values. The yearly premium then equals month 1's AnnualPremium
                    ' alone.
                    EBIOUT(Year - 1).TopUp = 0#
                    ' The yearly SAOption is set to 0 as well. The branch below therefore keeps
                    ' the running SAOption at 0, and the sum at risk and the death benefit add
                    ' nothing for it.
                    EBIOUT(Year - 1).SAOption = 0
                    ' A zero yearly SA option keeps the SAOption already in force, and a non-zero
                    ' one replaces it. SAOption is added to the cover in both the sum at risk and
                    ' the death benefit.
                    If Year = 1 Then
                        SAOption = EBIOUT(Year - 1).SAOption
                    Else
                        If Double.Parse(EBIOUT(Year - 1).SAOption) = 0 Then
                            SAOption = SAOption
                        Else
                            SAOption = EBIOUT(Year - 1).SAOption
                        End If
                    End If

                    ' These top-up charges count only in month 1, because months 2 to 12 reset
                    ' them to 0. MortalityScene1 is added to the yearly allocation charge.
                    MortalityScene1 = EBIOUT(Year - 1).TopUp * 0.02
                    MortalityScene2 = EBIOUT(Year - 1).TopUp * 0.01

                    ' Inside a month the steps run in a fixed order: NAV, fund-value ratios, units
                    ' bought, opening fund, sum at risk, charges, units deducted and closing fund.
                    ' Each step reads fields set by an earlier step of the same month. The next
                    ' month reads this month's closing NAV, units and fund value, so reordering
                    ' the blocks changes every figure after the first month.
                    For Month = 1 To 12
                        ' Fresh objects each month mean any field this month does not assign keeps
                        ' what a new EBIOutputParameters holds. The earlier months' objects stay
                        ' in EBIOUT1, so their FinalNAV, ELFinalUnits, FinalFV and
                        ' DistributionFunds can still be read back by later months.
                        EBIOUT1(0, Year - 1, Month) = New EBIOutputParameters
                        EBIOUT1(1, Year - 1, Month) = New EBIOutputParameters
                        EBIOUT1(2, Year - 1, Month) = New EBIOutputParameters
                        EBIOUT1(3, Year - 1, Month) = New EBIOutputParameters
                        EBIOUT1(4, Year - 1, Month) = New EBIOutputParameters
                        ' The typed modal premium is invested only in month 1 of years 1 to 5.
                        ' Every other month invests only what the top-up and allocation figures
                        ' give.
                        If Month = 1 And Year <= 5 Then
                            EBIOUT1(0, Year - 1, Month).ModalPremium = Convert.ToDouble(txtPODModalPremium.Text)
                        Else
                            ' Months 2 to 12, and every month from year 6, have no typed premium
                            ' to invest.
                            EBIOUT1(0, Year - 1, Month).ModalPremium = 0#
                        End If
                        ' AnnualPremium drives the commission, the allocation charge and the IRR
                        ' outflows. It is 0 after the premium payment term.
                        If Year > EbiInput.PremiumPaymentTerm Then
                            ' Past the premium payment term, the allocation charge, commission and
                            ' IRR outflow for the month all become 0, because each is a multiple
                            ' of this value.
                            EBIOUT1(0, Year - 1, Month).AnnualPremium = 0
                        Else
                            ' The value returned for a month is charged at the allocation rate in
                            ' that month, even when ModalPremium is 0. A month with AnnualPremium
                            ' but no ModalPremium therefore gives a negative BFinalAmount, and
                            ' that negative amount lowers units through the premium flows below.
                            EBIOUT1(0, Year - 1, Month).AnnualPremium = EBIParameters.GetAnnualPremium(EbiInput.PremiumPaymentFrequencyDesc.ToUpper, Year, Month, EbiInput.ModalPremium)
                        End If
                        If Month = 1 Then
                            ' Month 1 carries the yearly TopUp and SAOption into the month record.
                            ' Months 2 to 12 get a TopUp of 0 but still copy SAOption.
                            EBIOUT1(0, Year - 1, Month).TopUp = EBIOUT(Year - 1).TopUp
                            EBIOUT1(0, Year - 1, Month).SAOption = EBIOUT(Year - 1).SAOption
                        Else
                            EBIOUT1(0, Year - 1, Month).TopUp = 0#
                            EBIOUT1(0, Year - 1, Month).SAOption = EBIOUT(Year - 1).SAOption
                            MortalityScene1 = 0
                            MortalityScene2 = 0
                        End If

                        ' The first matching branch wins, so the order of these tests sets the
                        ' rate. For example, a "CA and Brokers" policy with a premium payment term
                        ' of 1 gets 0.02 from the earlier branch and never reaches the 0.08
                        ' first-year branch. Agency gets 0.02 in every year.
                        If EbiInput.SalesChannel = "Agency" And Year = 1 And EbiInput.PremiumPaymentTerm = 1 Then
                            ' An Agency single-premium policy gets the same rate here as from the
                            ' next branch.
                            AgentCommision = 0.02
                        ElseIf EbiInput.SalesChannel = "Agency" And Year <= 5 Then
                            AgentCommision = 0.02
                        ElseIf (EbiInput.SalesChannel = "OBTERO Bank" Or EbiInput.SalesChannel = "Brokers" Or EbiInput.SalesChannel = "Bajaj Capital" Or EbiInput.SalesChannel = "CA and Brokers") And EbiInput.PremiumPaymentTerm = 1 Then
                            ' All four names in this group, including "CA and Brokers", stop here
                            ' with a term of 1, before their channel-specific year tests are
                            ' reached.
                            AgentCommision = 0.02
                        ElseIf EbiInput.SalesChannel = "CA and Brokers" And Year = 1 Then
                            ' This branch is reached only when the term is not 1, because a term
                            ' of 1 was caught by the group test above. Example: an AnnualPremium
                            ' of 200,000 in year 1 gives 16,000.
                            AgentCommision = 0.08
                        ElseIf EbiInput.SalesChannel = "CA and Brokers" And Year <= 5 Then
                            ' Years 2 to 5 for this channel get the lowest rate in the chain. From
                            ' year 6 the channel falls to the final Else, but no commission is
                            ' paid after year 5 in any case.
                            AgentCommision = 0.01
                        ElseIf (EbiInput.SalesChannel = "OBTERO Bank" Or EbiInput.SalesChannel = "Brokers" Or EbiInput.SalesChannel = "Bajaj Capital" Or EbiInput.SalesChannel = "CA") And Year = 1 Then
                            ' The text "CA" alone is a different channel from "CA and Brokers".
                            ' Only this group gets 0.12, and only in year 1. From year 2 these
                            ' channels fall to the final Else.
                            AgentCommision = 0.12
                        Else
                            ' Any year not matched above lands here, including all years from 6,
                            ' though commission is paid only up to year 5.
                            AgentCommision = 0.02
                        End If

                        ' The proprietary channel pays no commission whatever rate was picked.
                        ' Other channels are paid only within the premium payment term and only in
                        ' years 1 to 5, as a rate on AnnualPremium. Example: AnnualPremium 200,000
                        ' at 0.12 gives 24,000.
                        If EbiInput.SalesChannel = "Proprietary" Then
                            EBIOUT1(0, Year - 1, Month).AgentCommisiondScene1 = 0#
                            EBIOUT1(0, Year - 1, Month).AgentCommisiondScene2 = 0#
                        Else
                            ' Years past the premium payment term pay nothing even within years 1
                            ' to 5, so with a term of 1 only year 1 earns commission.
                            If Year > EbiInput.PremiumPaymentTerm Then
                                EBIOUT1(0, Year - 1, Month).AgentCommisiondScene1 = 0
                                EBIOUT1(0, Year - 1, Month).AgentCommisiondScene2 = 0
                            Else
                                ' There is no Else. Within the premium term but from year 6, the
                                ' commission fields are not assigned and keep what the new object
                                ' holds.
                                If Year < 6 Then
                                    ' Scene1 and Scene2 commission are worked out identically and
                                    ' capped identically, so the two columns always hold the same
                                    ' amount. The report prints the Scene1 figure.
                                    EBIOUT1(0, Year - 1, Month).AgentCommisiondScene1 = EBIOUT1(0, Year - 1, Month).AnnualPremium * AgentCommision
                                    EBIOUT1(0, Year - 1, Month).AgentCommisiondScene2 = EBIOUT1(0, Year - 1, Month).AnnualPremium * AgentCommision
                                End If
                            End If
                        End If

                        If EbiInput.SalesChannel = "Agency" Then
                            ' Agency commission is capped at 100,000 per month in each column.
                            EBIOUT1(0, Year - 1, Month).AgentCommisiondScene1 = Math.Min(EBIOUT1(0, Year - 1, Month).AgentCommisiondScene1, 100000)
                            EBIOUT1(0, Year - 1, Month).AgentCommisiondScene2 = Math.Min(EBIOUT1(0, Year - 1, Month).AgentCommisiondScene2, 100000)
                        End If

                        ' The top-up mortality deduction is 2% of the top-up. The Scene column
                        ' deducts it with tax and the Yield column without.
                        MortalityTax = 0#
                        If EBIOUT1(0, Year - 1, Month).TopUp <> 0 Then
                            ' With TopUp at 0 this branch is skipped and MortalityTax stays 0. A
                            ' top-up of 50,000 would make it 1,000.
                            MortalityTax = EBIOUT1(0, Year - 1, Month).TopUp * 0.02
                        End If
                        ' Example: a 50,000 top-up with a 1,000 deduction invests 50,000 -
                        ' 1,123.60 = 48,876.40 in the Scene column.
                        EBIOUT1(0, Year - 1, Month).TFinalAmountScene1 = EBIOUT1(0, Year - 1, Month).TopUp - MortalityTax * ULIPTax
                        ' The Yield column deducts the untaxed 1,000, so the same top-up invests
                        ' 49,000.
                        EBIOUT1(0, Year - 1, Month).TFinalAmountYield1 = EBIOUT1(0, Year - 1, Month).TopUp - MortalityTax

                        ' GST_DB serves here as the premium allocation rate: 2% of AnnualPremium
                        ' when the premium payment term is 5, otherwise 3%. Example: 100,000 at
                        ' term 5 gives an allocation charge of 2,000.
                        If EbiInput.PremiumPaymentTerm = 5 Then
                            GST_DB = 0.02
                        Else
                            GST_DB = 0.03
                        End If
                        ' FEMC is reassigned every month, so it holds only the current month's
                        ' charge. The yearly total is built from PremiumAllocationCharge instead.
                        FEMC = EBIOUT1(0, Year - 1, Month).AnnualPremium * GST_DB

                        EBIOUT1(0, Year - 1, Month).PremiumAllocationCharge = FEMC

                        ' The amount invested is the modal premium less the allocation charge. The
                        ' Scene column deducts the charge times ULIPTax. Example: premium 100,000
                        ' and charge 2,000 give 97,752.80 for Scene and 98,000 for Yield.
                        EBIOUT1(0, Year - 1, Month).BFinalAmountScene1 = EBIOUT1(0, Year - 1, Month).ModalPremium - EBIOUT1(0, Year - 1, Month).PremiumAllocationCharge * ULIPTax
                        EBIOUT1(0, Year - 1, Month).BFinalAmountYield1 = EBIOUT1(0, Year - 1, Month).ModalPremium - EBIOUT1(0, Year - 1, Month).PremiumAllocationCharge
                        ' The Scene figure feeds the Scene1 and Scene2 premium flows, and the
                        ' Yield figure feeds the Yield1 and Yield2 flows. Both growth rates
                        ' therefore share one invested amount per column type, and the columns
                        ' differ only in growth and charges.
                        EBIOUT1(0, Year - 1, Month).AmountAvailableForInvestment = EBIOUT1(0, Year - 1, Month).BFinalAmountScene1 + EBIOUT1(0, Year - 1, Month).TFinalAmountScene1
                        EBIOUT1(0, Year - 1, Month).AmountAvailableForInvestmentYeild = EBIOUT1(0, Year - 1, Month).BFinalAmountYield1 + EBIOUT1(0, Year - 1, Month).TFinalAmountYield1
                        ' The yearly amount for investment adds up the Scene figures only.
                        EBIOUT(Year - 1).AmountAvailableForInvestment += EBIOUT1(0, Year - 1, Month).AmountAvailableForInvestment

                        'Policy Admin Charge
                        PolicyAdminCharge = 0#
                        ' The admin charge is 500 a month in years 1 to 5 and nothing after. It is
                        ' taken out of units through the absolute charges and taxed in the total
                        ' tax.
                        If Year <= 5 Then
                            ' Over a year this comes to 12 × 500 = 6,000 in each of years 1 to 5,
                            ' which the yearly PolicyAdminCharge total shows.
                            EBIOUT1(0, Year - 1, Month).PolicyAdminCharge = 500
                        Else
                            EBIOUT1(0, Year - 1, Month).PolicyAdminCharge = 0#
                        End If
                        ' All buckets start at NAV 10 in all four columns. Every later NAV chains
                        ' from the previous month's final NAV.
                        If Year = 1 And Month = 1 Then
                            EBIOUT1(1, Year - 1, Month).ELOpeningNAVScene1 = 10
                            EBIOUT1(1, Year - 1, Month).ELOpeningNAVScene2 = 10
                            EBIOUT1(1, Year - 1, Month).ELOpeningNAVYield1 = 10
                            EBIOUT1(1, Year - 1, Month).ELOpeningNAVYield2 = 10
                            EBIOUT1(2, Year - 1, Month).ELOpeningNAVScene1 = 10
                            EBIOUT1(2, Year - 1, Month).ELOpeningNAVScene2 = 10
                            EBIOUT1(2, Year - 1, Month).ELOpeningNAVYield1 = 10
                            EBIOUT1(2, Year - 1, Month).ELOpeningNAVYield2 = 10
                            EBIOUT1(3, Year - 1, Month).ELOpeningNAVScene1 = 10
                            EBIOUT1(3, Year - 1, Month).ELOpeningNAVScene2 = 10
                            EBIOUT1(3, Year - 1, Month).ELOpeningNAVYield1 = 10
                            EBIOUT1(3, Year - 1, Month).ELOpeningNAVYield2 = 10
                            EBIOUT1(4, Year - 1, Month).ELOpeningNAVScene1 = 10
                            EBIOUT1(4, Year - 1, Month).ELOpeningNAVScene2 = 10
                            EBIOUT1(4, Year - 1, Month).ELOpeningNAVYield1 = 10
                            EBIOUT1(4, Year - 1, Month).ELOpeningNAVYield2 = 10
                        Else
                            ' Month 1 opens at last December's final NAV, and this path runs only
                            ' from year 2. Bucket 1 after year 5 and bucket 2 after year 10 are
                            ' held at NAV 0, which also zeroes their growth, charges and units.
                            If Month = 1 Then
                                ' Bucket 1's last live December is in year 5, so year 6 is the
                                ' first year to open at 0 here. The bucket then stays at 0 for the
                                ' rest of the term.
                                If Year <= 5 Then
                                    EBIOUT1(1, Year - 1, Month).ELOpeningNAVScene1 = EBIOUT1(1, Year - 2, 12).FinalNAVScene1
                                    EBIOUT1(1, Year - 1, Month).ELOpeningNAVScene2 = EBIOUT1(1, Year - 2, 12).FinalNAVScene2
                                    EBIOUT1(1, Year - 1, Month).ELOpeningNAVYield1 = EBIOUT1(1, Year - 2, 12).FinalNAVYield1
                                    EBIOUT1(1, Year - 1, Month).ELOpeningNAVYield2 = EBIOUT1(1, Year - 2, 12).FinalNAVYield2
                                Else
                                    EBIOUT1(1, Year - 1, Month).ELOpeningNAVScene1 = 0#
                                    EBIOUT1(1, Year - 1, Month).ELOpeningNAVScene2 = 0#
                                    EBIOUT1(1, Year - 1, Month).ELOpeningNAVYield1 = 0#
                                    EBIOUT1(1, Year - 1, Month).ELOpeningNAVYield2 = 0#
                                End If

                                ' Bucket 2 follows the same rule up to year 10, and year 11 is its
                                ' first zero year.
                                If Year <= 10 Then
                                    EBIOUT1(2, Year - 1, Month).ELOpeningNAVScene1 = EBIOUT1(2, Year - 2, 12).FinalNAVScene1
                                    EBIOUT1(2, Year - 1, Month).ELOpeningNAVScene2 = EBIOUT1(2, Year - 2, 12).FinalNAVScene2
                                    EBIOUT1(2, Year - 1, Month).ELOpeningNAVYield1 = EBIOUT1(2, Year - 2, 12).FinalNAVYield1
                                    EBIOUT1(2, Year - 1, Month).ELOpeningNAVYield2 = EBIOUT1(2, Year - 2, 12).FinalNAVYield2
                                Else
                                    EBIOUT1(2, Year - 1, Month).ELOpeningNAVScene1 = 0#
                                    EBIOUT1(2, Year - 1, Month).ELOpeningNAVScene2 = 0#
                                    EBIOUT1(2, Year - 1, Month).ELOpeningNAVYield1 = 0#
                                    EBIOUT1(2, Year - 1, Month).ELOpeningNAVYield2 = 0#
                                End If

                                ' Buckets 3 and 4 never mature, so they always chain from the
                                ' previous December.
                                EBIOUT1(3, Year - 1, Month).ELOpeningNAVScene1 = EBIOUT1(3, Year - 2, 12).FinalNAVScene1
                                EBIOUT1(3, Year - 1, Month).ELOpeningNAVScene2 = EBIOUT1(3, Year - 2, 12).FinalNAVScene2
                                EBIOUT1(3, Year - 1, Month).ELOpeningNAVYield1 = EBIOUT1(3, Year - 2, 12).FinalNAVYield1
                                EBIOUT1(3, Year - 1, Month).ELOpeningNAVYield2 = EBIOUT1(3, Year - 2, 12).FinalNAVYield2

                                EBIOUT1(4, Year - 1, Month).ELOpeningNAVScene1 = EBIOUT1(4, Year - 2, 12).FinalNAVScene1
                                EBIOUT1(4, Year - 1, Month).ELOpeningNAVScene2 = EBIOUT1(4, Year - 2, 12).FinalNAVScene2
                                EBIOUT1(4, Year - 1, Month).ELOpeningNAVYield1 = EBIOUT1(4, Year - 2, 12).FinalNAVYield1
                                EBIOUT1(4, Year - 1, Month).ELOpeningNAVYield2 = EBIOUT1(4, Year - 2, 12).FinalNAVYield2
                            Else
                                ' Months 2 to 12 open at the final NAV of the month before.
                                If Year <= 5 Then
                                    ' Within a year, month M opens at the final NAV of month M -
                                    ' 1. The NAV therefore compounds growth and charges month by
                                    ' month without any reset.
                                    EBIOUT1(1, Year - 1, Month).ELOpeningNAVScene1 = EBIOUT1(1, Year - 1, Month - 1).FinalNAVScene1
                                    EBIOUT1(1, Year - 1, Month).ELOpeningNAVScene2 = EBIOUT1(1, Year - 1, Month - 1).FinalNAVScene2
                                    EBIOUT1(1, Year - 1, Month).ELOpeningNAVYield1 = EBIOUT1(1, Year - 1, Month - 1).FinalNAVYield1
                                    EBIOUT1(1, Year - 1, Month).ELOpeningNAVYield2 = EBIOUT1(1, Year - 1, Month - 1).FinalNAVYield2
                                Else
                                    EBIOUT1(1, Year - 1, Month).ELOpeningNAVScene1 = 0#
                                    EBIOUT1(1, Year - 1, Month).ELOpeningNAVScene2 = 0#
                                    EBIOUT1(1, Year - 1, Month).ELOpeningNAVYield1 = 0#
                                    EBIOUT1(1, Year - 1, Month).ELOpeningNAVYield2 = 0#
                                End If

                                If Year <= 10 Then
                                    EBIOUT1(2, Year - 1, Month).ELOpeningNAVScene1 = EBIOUT1(2, Year - 1, Month - 1).FinalNAVScene1
                                    EBIOUT1(2, Year - 1, Month).ELOpeningNAVScene2 = EBIOUT1(2, Year - 1, Month - 1).FinalNAVScene2
                                    EBIOUT1(2, Year - 1, Month).ELOpeningNAVYield1 = EBIOUT1(2, Year - 1, Month - 1).FinalNAVYield1
                                    EBIOUT1(2, Year - 1, Month).ELOpeningNAVYield2 = EBIOUT1(2, Year - 1, Month - 1).FinalNAVYield2
                                Else
                                    EBIOUT1(2, Year - 1, Month).ELOpeningNAVScene1 = 0#
                                    EBIOUT1(2, Year - 1, Month).ELOpeningNAVScene2 = 0#
                                    EBIOUT1(2, Year - 1, Month).ELOpeningNAVYield1 = 0#
                                    EBIOUT1(2, Year - 1, Month).ELOpeningNAVYield2 = 0#
                                End If
                                EBIOUT1(3, Year - 1, Month).ELOpeningNAVScene1 = EBIOUT1(3, Year - 1, Month - 1).FinalNAVScene1
                                EBIOUT1(3, Year - 1, Month).ELOpeningNAVScene2 = EBIOUT1(3, Year - 1, Month - 1).FinalNAVScene2
                                EBIOUT1(3, Year - 1, Month).ELOpeningNAVYield1 = EBIOUT1(3, Year - 1, Month - 1).FinalNAVYield1
                                EBIOUT1(3, Year - 1, Month).ELOpeningNAVYield2 = EBIOUT1(3, Year - 1, Month - 1).FinalNAVYield2

                                EBIOUT1(4, Year - 1, Month).ELOpeningNAVScene1 = EBIOUT1(4, Year - 1, Month - 1).FinalNAVScene1
                                EBIOUT1(4, Year - 1, Month).ELOpeningNAVScene2 = EBIOUT1(4, Year - 1, Month - 1).FinalNAVScene2
                                EBIOUT1(4, Year - 1, Month).ELOpeningNAVYield1 = EBIOUT1(4, Year - 1, Month - 1).FinalNAVYield1
                                EBIOUT1(4, Year - 1, Month).ELOpeningNAVYield2 = EBIOUT1(4, Year - 1, Month - 1).FinalNAVYield2
                            End If
                        End If
                        ' A matured bucket gets no growth. The zero NAV keeps all its later values
                        ' at 0.
                        If Year <= 5 Then
                            ' Example: an opening NAV of 10 grows to 10 × 1.0079741404289038 =
                            ' 10.0797 in the Growth_10 columns.
                            EBIOUT1(1, Year - 1, Month).NAVAfterGrowthScene1 = EBIOUT1(1, Year - 1, Month).ELOpeningNAVScene1 * Growth_10
                            ' The Growth_6 columns take the same opening NAV of 10 to 10 ×
                            ' 1.004867550565343 = 10.0487.
                            EBIOUT1(1, Year - 1, Month).NAVAfterGrowthScene2 = EBIOUT1(1, Year - 1, Month).ELOpeningNAVScene2 * Growth_6
                            EBIOUT1(1, Year - 1, Month).NAVAfterGrowthYield1 = EBIOUT1(1, Year - 1, Month).ELOpeningNAVYield1 * Growth_10
                            ' The Yield columns grow from their own NAV history, which carries no
                            ' guarantee charge or tax. After a few months their NAV is therefore
                            ' higher than the Scene NAV at the same growth rate.
                            EBIOUT1(1, Year - 1, Month).NAVAfterGrowthYield2 = EBIOUT1(1, Year - 1, Month).ELOpeningNAVYield2 * Growth_6
                        Else
                            EBIOUT1(1, Year - 1, Month).NAVAfterGrowthScene1 = 0#
                            EBIOUT1(1, Year - 1, Month).NAVAfterGrowthScene2 = 0#
                            EBIOUT1(1, Year - 1, Month).NAVAfterGrowthYield1 = 0#
                            EBIOUT1(1, Year - 1, Month).NAVAfterGrowthYield2 = 0#
                        End If
                        If Year <= 10 Then
                            ' Bucket 2 grows under the same rule, but through year 10 instead of
                            ' year 5.
                            EBIOUT1(2, Year - 1, Month).NAVAfterGrowthScene1 = EBIOUT1(2, Year - 1, Month).ELOpeningNAVScene1 * Growth_10
                            EBIOUT1(2, Year - 1, Month).NAVAfterGrowthScene2 = EBIOUT1(2, Year - 1, Month).ELOpeningNAVScene2 * Growth_6
                            EBIOUT1(2, Year - 1, Month).NAVAfterGrowthYield1 = EBIOUT1(2, Year - 1, Month).ELOpeningNAVYield1 * Growth_10
                            EBIOUT1(2, Year - 1, Month).NAVAfterGrowthYield2 = EBIOUT1(2, Year - 1, Month).ELOpeningNAVYield2 * Growth_6
                        Else
                            EBIOUT1(2, Year - 1, Month).NAVAfterGrowthScene1 = 0#
                            EBIOUT1(2, Year - 1, Month).NAVAfterGrowthScene2 = 0#
                            EBIOUT1(2, Year - 1, Month).NAVAfterGrowthYield1 = 0#
                            EBIOUT1(2, Year - 1, Month).NAVAfterGrowthYield2 = 0#
                        End If
                        ' Buckets 3 and 4 grow every month of the term because they have no
                        ' maturity.
                        EBIOUT1(3, Year - 1, Month).NAVAfterGrowthScene1 = EBIOUT1(3, Year - 1, Month).ELOpeningNAVScene1 * Growth_10
                        EBIOUT1(3, Year - 1, Month).NAVAfterGrowthScene2 = EBIOUT1(3, Year - 1, Month).ELOpeningNAVScene2 * Growth_6
                        EBIOUT1(3, Year - 1, Month).NAVAfterGrowthYield1 = EBIOUT1(3, Year - 1, Month).ELOpeningNAVYield1 * Growth_10
                        EBIOUT1(3, Year - 1, Month).NAVAfterGrowthYield2 = EBIOUT1(3, Year - 1, Month).ELOpeningNAVYield2 * Growth_6

                        EBIOUT1(4, Year - 1, Month).NAVAfterGrowthScene1 = EBIOUT1(4, Year - 1, Month).ELOpeningNAVScene1 * Growth_10
                        EBIOUT1(4, Year - 1, Month).NAVAfterGrowthScene2 = EBIOUT1(4, Year - 1, Month).ELOpeningNAVScene2 * Growth_6
                        EBIOUT1(4, Year - 1, Month).NAVAfterGrowthYield1 = EBIOUT1(4, Year - 1, Month).ELOpeningNAVYield1 * Growth_10
                        EBIOUT1(4, Year - 1, Month).NAVAfterGrowthYield2 = EBIOUT1(4, Year - 1, Month).ELOpeningNAVYield2 * Growth_6

                        ' Rates come from EL_FMCDetail. The row is the bucket number minus 1.
                        ' Column 3 is the FMC rate, column 4 the guarantee charge and column 6 the
                        ' tax on both (row 0 for every bucket). The rates apply to the NAV per
                        ' unit after growth, so these charges lower the NAV rather than the units.
                        ' Example: with grown NAV N, FMC rate f, guarantee rate c and tax t, the
                        ' final NAV is N × (1 - (f + c) × (1 + t)). The yield columns keep only f.
                        AssetMgmtCharge = ASW.getValueForDArray("EL_FMCDetail", 0, 3)
                        ' Example: if row 0, column 3 held 0.001, a grown NAV of 10.0797 would
                        ' give an FMC of 0.01008 per unit. The money total later multiplies this
                        ' by the bucket's closing units.
                        EBIOUT1(1, Year - 1, Month).FMCScene1 = EBIOUT1(1, Year - 1, Month).NAVAfterGrowthScene1 * AssetMgmtCharge
                        EBIOUT1(1, Year - 1, Month).FMCScene2 = EBIOUT1(1, Year - 1, Month).NAVAfterGrowthScene2 * AssetMgmtCharge
                        EBIOUT1(1, Year - 1, Month).FMCYield1 = EBIOUT1(1, Year - 1, Month).NAVAfterGrowthYield1 * AssetMgmtCharge
                        EBIOUT1(1, Year - 1, Month).FMCYield2 = EBIOUT1(1, Year - 1, Month).NAVAfterGrowthYield2 * AssetMgmtCharge

                        ' Bucket 2 reads row 1, bucket 3 row 2 and bucket 4 row 3, so each bucket
                        ' can carry its own FMC rate.
                        AssetMgmtCharge = ASW.getValueForDArray("EL_FMCDetail", 1, 3)
                        EBIOUT1(2, Year - 1, Month).FMCScene1 = EBIOUT1(2, Year - 1, Month).NAVAfterGrowthScene1 * AssetMgmtCharge
                        EBIOUT1(2, Year - 1, Month).FMCScene2 = EBIOUT1(2, Year - 1, Month).NAVAfterGrowthScene2 * AssetMgmtCharge
                        EBIOUT1(2, Year - 1, Month).FMCYield1 = EBIOUT1(2, Year - 1, Month).NAVAfterGrowthYield1 * AssetMgmtCharge
                        EBIOUT1(2, Year - 1, Month).FMCYield2 = EBIOUT1(2, Year - 1, Month).NAVAfterGrowthYield2 * AssetMgmtCharge

                        AssetMgmtCharge = ASW.getValueForDArray("EL_FMCDetail", 2, 3)
                        EBIOUT1(3, Year - 1, Month).FMCScene1 = EBIOUT1(3, Year - 1, Month).NAVAfterGrowthScene1 * AssetMgmtCharge
                        EBIOUT1(3, Year - 1, Month).FMCScene2 = EBIOUT1(3, Year - 1, Month).NAVAfterGrowthScene2 * AssetMgmtCharge
                        EBIOUT1(3, Year - 1, Month).FMCYield1 = EBIOUT1(3, Year - 1, Month).NAVAfterGrowthYield1 * AssetMgmtCharge
                        EBIOUT1(3, Year - 1, Month).FMCYield2 = EBIOUT1(3, Year - 1, Month).NAVAfterGrowthYield2 * AssetMgmtCharge

                        AssetMgmtCharge = ASW.getValueForDArray("EL_FMCDetail", 3, 3)
                        EBIOUT1(4, Year - 1, Month).FMCScene1 = EBIOUT1(4, Year - 1, Month).NAVAfterGrowthScene1 * AssetMgmtCharge
                        EBIOUT1(4, Year - 1, Month).FMCScene2 = EBIOUT1(4, Year - 1, Month).NAVAfterGrowthScene2 * AssetMgmtCharge
                        EBIOUT1(4, Year - 1, Month).FMCYield1 = EBIOUT1(4, Year - 1, Month).NAVAfterGrowthYield1 * AssetMgmtCharge
                        EBIOUT1(4, Year - 1, Month).FMCYield2 = EBIOUT1(4, Year - 1, Month).NAVAfterGrowthYield2 * AssetMgmtCharge

                        AssetMgmtCharge = ASW.getValueForDArray("EL_FMCDetail", 0, 4)
                        ' Example: a guarantee rate of 0.0005 on a grown NAV of 10.0797 gives
                        ' 0.00504 per unit in both Scene columns.
                        EBIOUT1(1, Year - 1, Month).GCScene1 = EBIOUT1(1, Year - 1, Month).NAVAfterGrowthScene1 * AssetMgmtCharge
                        EBIOUT1(1, Year - 1, Month).GCScene2 = EBIOUT1(1, Year - 1, Month).NAVAfterGrowthScene2 * AssetMgmtCharge
                        ' The yield columns carry no guarantee charge, so their final NAV is
                        ' reduced by FMC alone.
                        EBIOUT1(1, Year - 1, Month).GCYield1 = 0#
                        EBIOUT1(1, Year - 1, Month).GCYield2 = 0#

                        AssetMgmtCharge = ASW.getValueForDArray("EL_FMCDetail", 1, 4)
                        EBIOUT1(2, Year - 1, Month).GCScene1 = EBIOUT1(2, Year - 1, Month).NAVAfterGrowthScene1 * AssetMgmtCharge
                        EBIOUT1(2, Year - 1, Month).GCScene2 = EBIOUT1(2, Year - 1, Month).NAVAfterGrowthScene2 * AssetMgmtCharge
                        EBIOUT1(2, Year - 1, Month).GCYield1 = 0#
                        EBIOUT1(2, Year - 1, Month).GCYield2 = 0#

                        AssetMgmtCharge = ASW.getValueForDArray("EL_FMCDetail", 2, 4)
                        EBIOUT1(3, Year - 1, Month).GCScene1 = EBIOUT1(3, Year - 1, Month).NAVAfterGrowthScene1 * AssetMgmtCharge
                        EBIOUT1(3, Year - 1, Month).GCScene2 = EBIOUT1(3, Year - 1, Month).NAVAfterGrowthScene2 * AssetMgmtCharge
                        EBIOUT1(3, Year - 1, Month).GCYield1 = 0#
                        EBIOUT1(3, Year - 1, Month).GCYield2 = 0#

                        AssetMgmtCharge = ASW.getValueForDArray("EL_FMCDetail", 3, 4)
                        EBIOUT1(4, Year - 1, Month).GCScene1 = EBIOUT1(4, Year - 1, Month).NAVAfterGrowthScene1 * AssetMgmtCharge
                        EBIOUT1(4, Year - 1, Month).GCScene2 = EBIOUT1(4, Year - 1, Month).NAVAfterGrowthScene2 * AssetMgmtCharge
                        EBIOUT1(4, Year - 1, Month).GCYield1 = 0#
                        EBIOUT1(4, Year - 1, Month).GCYield2 = 0#

                        ' Example: an FMC of 0.01008 plus a guarantee charge of 0.00504 gives a
                        ' total of 0.01512 per unit in Scene. The Yield total is the 0.01008 FMC
                        ' alone.
                        EBIOUT1(1, Year - 1, Month).TotalFMCScene1 = EBIOUT1(1, Year - 1, Month).FMCScene1 + EBIOUT1(1, Year - 1, Month).GCScene1
                        EBIOUT1(1, Year - 1, Month).TotalFMCScene2 = EBIOUT1(1, Year - 1, Month).FMCScene2 + EBIOUT1(1, Year - 1, Month).GCScene2
                        EBIOUT1(1, Year - 1, Month).TotalFMCYield1 = EBIOUT1(1, Year - 1, Month).FMCYield1 + EBIOUT1(1, Year - 1, Month).GCYield1
                        EBIOUT1(1, Year - 1, Month).TotalFMCYield2 = EBIOUT1(1, Year - 1, Month).FMCYield2 + EBIOUT1(1, Year - 1, Month).GCYield2

                        EBIOUT1(2, Year - 1, Month).TotalFMCScene1 = EBIOUT1(2, Year - 1, Month).FMCScene1 + EBIOUT1(2, Year - 1, Month).GCScene1
                        EBIOUT1(2, Year - 1, Month).TotalFMCScene2 = EBIOUT1(2, Year - 1, Month).FMCScene2 + EBIOUT1(2, Year - 1, Month).GCScene2
                        EBIOUT1(2, Year - 1, Month).TotalFMCYield1 = EBIOUT1(2, Year - 1, Month).FMCYield1 + EBIOUT1(2, Year - 1, Month).GCYield1
                        EBIOUT1(2, Year - 1, Month).TotalFMCYield2 = EBIOUT1(2, Year - 1, Month).FMCYield2 + EBIOUT1(2, Year - 1, Month).GCYield2

                        EBIOUT1(3, Year - 1, Month).TotalFMCScene1 = EBIOUT1(3, Year - 1, Month).FMCScene1 + EBIOUT1(3, Year - 1, Month).GCScene1
                        EBIOUT1(3, Year - 1, Month).TotalFMCScene2 = EBIOUT1(3, Year - 1, Month).FMCScene2 + EBIOUT1(3, Year - 1, Month).GCScene2
                        EBIOUT1(3, Year - 1, Month).TotalFMCYield1 = EBIOUT1(3, Year - 1, Month).FMCYield1 + EBIOUT1(3, Year - 1, Month).GCYield1
                        EBIOUT1(3, Year - 1, Month).TotalFMCYield2 = EBIOUT1(3, Year - 1, Month).FMCYield2 + EBIOUT1(3, Year - 1, Month).GCYield2

                        EBIOUT1(4, Year - 1, Month).TotalFMCScene1 = EBIOUT1(4, Year - 1, Month).FMCScene1 + EBIOUT1(4, Year - 1, Month).GCScene1
                        EBIOUT1(4, Year - 1, Month).TotalFMCScene2 = EBIOUT1(4, Year - 1, Month).FMCScene2 + EBIOUT1(4, Year - 1, Month).GCScene2
                        EBIOUT1(4, Year - 1, Month).TotalFMCYield1 = EBIOUT1(4, Year - 1, Month).FMCYield1 + EBIOUT1(4, Year - 1, Month).GCYield1
                        EBIOUT1(4, Year - 1, Month).TotalFMCYield2 = EBIOUT1(4, Year - 1, Month).FMCYield2 + EBIOUT1(4, Year - 1, Month).GCYield2

                        GSTSurCharge = ASW.getValueForDArray("EL_FMCDetail", 0, 6)

                        ' Example: with a tax rate of 0.18, a total charge of 0.01512 per unit
                        ' adds 0.00272 of tax per unit.
                        EBIOUT1(1, Year - 1, Month).TaxOnTotalFMCScene1 = EBIOUT1(1, Year - 1, Month).TotalFMCScene1 * GSTSurCharge
                        EBIOUT1(1, Year - 1, Month).TaxOnTotalFMCScene2 = EBIOUT1(1, Year - 1, Month).TotalFMCScene2 * GSTSurCharge
                        ' The yield columns carry no tax on FMC.
                        EBIOUT1(1, Year - 1, Month).TaxOnTotalFMCYield1 = 0#
                        EBIOUT1(1, Year - 1, Month).TaxOnTotalFMCYield2 = 0#

                        EBIOUT1(2, Year - 1, Month).TaxOnTotalFMCScene1 = EBIOUT1(2, Year - 1, Month).TotalFMCScene1 * GSTSurCharge
                        EBIOUT1(2, Year - 1, Month).TaxOnTotalFMCScene2 = EBIOUT1(2, Year - 1, Month).TotalFMCScene2 * GSTSurCharge
                        EBIOUT1(2, Year - 1, Month).TaxOnTotalFMCYield1 = 0#
                        EBIOUT1(2, Year - 1, Month).TaxOnTotalFMCYield2 = 0#

                        EBIOUT1(3, Year - 1, Month).TaxOnTotalFMCScene1 = EBIOUT1(3, Year - 1, Month).TotalFMCScene1 * GSTSurCharge
                        EBIOUT1(3, Year - 1, Month).TaxOnTotalFMCScene2 = EBIOUT1(3, Year - 1, Month).TotalFMCScene2 * GSTSurCharge
                        EBIOUT1(3, Year - 1, Month).TaxOnTotalFMCYield1 = 0#
                        EBIOUT1(3, Year - 1, Month).TaxOnTotalFMCYield2 = 0#

                        ' This reads the same row 0, column 6 again, so bucket 4 uses the same tax
                        ' rate as the other buckets.
                        GSTSurCharge = ASW.getValueForDArray("EL_FMCDetail", 0, 6)

                        EBIOUT1(4, Year - 1, Month).TaxOnTotalFMCScene1 = EBIOUT1(4, Year - 1, Month).TotalFMCScene1 * GSTSurCharge
                        EBIOUT1(4, Year - 1, Month).TaxOnTotalFMCScene2 = EBIOUT1(4, Year - 1, Month).TotalFMCScene2 * GSTSurCharge
                        EBIOUT1(4, Year - 1, Month).TaxOnTotalFMCYield1 = 0#
                        EBIOUT1(4, Year - 1, Month).TaxOnTotalFMCYield2 = 0#

                        ' Final NAV is the grown NAV less FMC, guarantee charge and their tax. It
                        ' becomes next month's opening NAV.
                        EBIOUT1(1, Year - 1, Month).FinalNAVScene1 = EBIOUT1(1, Year - 1, Month).NAVAfterGrowthScene1 - EBIOUT1(1, Year - 1, Month).TotalFMCScene1 - EBIOUT1(1, Year - 1, Month).TaxOnTotalFMCScene1
                        EBIOUT1(1, Year - 1, Month).FinalNAVScene2 = EBIOUT1(1, Year - 1, Month).NAVAfterGrowthScene2 - EBIOUT1(1, Year - 1, Month).TotalFMCScene2 - EBIOUT1(1, Year - 1, Month).TaxOnTotalFMCScene2
                        ' Yield1 deducts only the FMC, so the same grown NAV ends at 10.0797 -
                        ' 0.01008 = 10.0697.
                        EBIOUT1(1, Year - 1, Month).FinalNAVYield1 = EBIOUT1(1, Year - 1, Month).NAVAfterGrowthYield1 - EBIOUT1(1, Year - 1, Month).TotalFMCYield1 - EBIOUT1(1, Year - 1, Month).TaxOnTotalFMCYield1
                        EBIOUT1(1, Year - 1, Month).FinalNAVYield2 = EBIOUT1(1, Year - 1, Month).NAVAfterGrowthYield2 - EBIOUT1(1, Year - 1, Month).TotalFMCYield2 - EBIOUT1(1, Year - 1, Month).TaxOnTotalFMCYield2

                        EBIOUT1(2, Year - 1, Month).FinalNAVScene1 = EBIOUT1(2, Year - 1, Month).NAVAfterGrowthScene1 - EBIOUT1(2, Year - 1, Month).TotalFMCScene1 - EBIOUT1(2, Year - 1, Month).TaxOnTotalFMCScene1
                        EBIOUT1(2, Year - 1, Month).FinalNAVScene2 = EBIOUT1(2, Year - 1, Month).NAVAfterGrowthScene2 - EBIOUT1(2, Year - 1, Month).TotalFMCScene2 - EBIOUT1(2, Year - 1, Month).TaxOnTotalFMCScene2
                        EBIOUT1(2, Year - 1, Month).FinalNAVYield1 = EBIOUT1(2, Year - 1, Month).NAVAfterGrowthYield1 - EBIOUT1(2, Year - 1, Month).TotalFMCYield1 - EBIOUT1(2, Year - 1, Month).TaxOnTotalFMCYield1
                        EBIOUT1(2, Year - 1, Month).FinalNAVYield2 = EBIOUT1(2, Year - 1, Month).NAVAfterGrowthYield2 - EBIOUT1(2, Year - 1, Month).TotalFMCYield2 - EBIOUT1(2, Year - 1, Month).TaxOnTotalFMCYield2

                        ' Buckets 3 and 4 work out their final NAV the same way every month, and
                        ' no floor applies to them.
                        EBIOUT1(3, Year - 1, Month).FinalNAVScene1 = EBIOUT1(3, Year - 1, Month).NAVAfterGrowthScene1 - EBIOUT1(3, Year - 1, Month).TotalFMCScene1 - EBIOUT1(3, Year - 1, Month).TaxOnTotalFMCScene1
                        EBIOUT1(3, Year - 1, Month).FinalNAVScene2 = EBIOUT1(3, Year - 1, Month).NAVAfterGrowthScene2 - EBIOUT1(3, Year - 1, Month).TotalFMCScene2 - EBIOUT1(3, Year - 1, Month).TaxOnTotalFMCScene2
                        EBIOUT1(3, Year - 1, Month).FinalNAVYield1 = EBIOUT1(3, Year - 1, Month).NAVAfterGrowthYield1 - EBIOUT1(3, Year - 1, Month).TotalFMCYield1 - EBIOUT1(3, Year - 1, Month).TaxOnTotalFMCYield1
                        EBIOUT1(3, Year - 1, Month).FinalNAVYield2 = EBIOUT1(3, Year - 1, Month).NAVAfterGrowthYield2 - EBIOUT1(3, Year - 1, Month).TotalFMCYield2 - EBIOUT1(3, Year - 1, Month).TaxOnTotalFMCYield2

                        EBIOUT1(4, Year - 1, Month).FinalNAVScene1 = EBIOUT1(4, Year - 1, Month).NAVAfterGrowthScene1 - EBIOUT1(4, Year - 1, Month).TotalFMCScene1 - EBIOUT1(4, Year - 1, Month).TaxOnTotalFMCScene1
                        EBIOUT1(4, Year - 1, Month).FinalNAVScene2 = EBIOUT1(4, Year - 1, Month).NAVAfterGrowthScene2 - EBIOUT1(4, Year - 1, Month).TotalFMCScene2 - EBIOUT1(4, Year - 1, Month).TaxOnTotalFMCScene2
                        EBIOUT1(4, Year - 1, Month).FinalNAVYield1 = EBIOUT1(4, Year - 1, Month).NAVAfterGrowthYield1 - EBIOUT1(4, Year - 1, Month).TotalFMCYield1 - EBIOUT1(4, Year - 1, Month).TaxOnTotalFMCYield1
                        EBIOUT1(4, Year - 1, Month).FinalNAVYield2 = EBIOUT1(4, Year - 1, Month).NAVAfterGrowthYield2 - EBIOUT1(4, Year - 1, Month).TotalFMCYield2 - EBIOUT1(4, Year - 1, Month).TaxOnTotalFMCYield2

                        ' In year 1 the amount invested is split by the typed shares. Buckets 1
                        ' and 2 take premium only in year 1 and hold it until they mature.
                        If Year = 1 Then
                            ' Example: a Scene amount of 97,752.80 and a bucket 1 share of 0.2 put
                            ' 19,550.56 into bucket 1, and the Yield amount of 98,000 puts in
                            ' 19,600. Scene2 and Yield2 receive the same sums as Scene1 and Yield1
                            ' and differ only in growth.
                            EBIOUT1(1, Year - 1, Month).PremiumFlowScene1 = EBIOUT1(0, Year - 1, Month).AmountAvailableForInvestment * SumOfRegGrw5_10_BaseScene1
                            EBIOUT1(1, Year - 1, Month).PremiumFlowScene2 = EBIOUT1(0, Year - 1, Month).AmountAvailableForInvestment * SumOfRegGrw5_10_BaseScene1
                            EBIOUT1(1, Year - 1, Month).PremiumFlowYield1 = EBIOUT1(0, Year - 1, Month).AmountAvailableForInvestmentYeild * SumOfRegGrw5_10_BaseScene1
                            EBIOUT1(1, Year - 1, Month).PremiumFlowYield2 = EBIOUT1(0, Year - 1, Month).AmountAvailableForInvestmentYeild * SumOfRegGrw5_10_BaseScene1
                        Else
                            EBIOUT1(1, Year - 1, Month).PremiumFlowScene1 = 0#
                            EBIOUT1(1, Year - 1, Month).PremiumFlowScene2 = 0#
                            EBIOUT1(1, Year - 1, Month).PremiumFlowYield1 = 0#
                            EBIOUT1(1, Year - 1, Month).PremiumFlowYield2 = 0#

                        End If

                        If Year = 1 Then
                            ' With a bucket 2 share of 0.1, the same example puts 9,775.28 into
                            ' bucket 2 in Scene and 9,800 in Yield.
                            EBIOUT1(2, Year - 1, Month).PremiumFlowScene1 = EBIOUT1(0, Year - 1, Month).AmountAvailableForInvestment * SumOfRegGrw10_10_BaseScene1
                            EBIOUT1(2, Year - 1, Month).PremiumFlowScene2 = EBIOUT1(0, Year - 1, Month).AmountAvailableForInvestment * SumOfRegGrw10_10_BaseScene1
                            EBIOUT1(2, Year - 1, Month).PremiumFlowYield1 = EBIOUT1(0, Year - 1, Month).AmountAvailableForInvestmentYeild * SumOfRegGrw10_10_BaseScene1
                            EBIOUT1(2, Year - 1, Month).PremiumFlowYield2 = EBIOUT1(0, Year - 1, Month).AmountAvailableForInvestmentYeild * SumOfRegGrw10_10_BaseScene1
                        Else
                            EBIOUT1(2, Year - 1, Month).PremiumFlowScene1 = 0#
                            EBIOUT1(2, Year - 1, Month).PremiumFlowScene2 = 0#
                            EBIOUT1(2, Year - 1, Month).PremiumFlowYield1 = 0#
                            EBIOUT1(2, Year - 1, Month).PremiumFlowYield2 = 0#

                        End If

                        If Year = 1 Then
                            ' From year 2, buckets 3 and 4 use the redistributed shares, which
                            ' absorb the guarantee share. Together they take the whole amount
                            ' invested.
                            EBIOUT1(3, Year - 1, Month).PremiumFlowScene1 = EBIOUT1(0, Year - 1, Month).AmountAvailableForInvestment * SumOfRegGrw5_10_BaseScene2
                            ' The Growth_6 column receives the same year-1 bucket 3 amount as
                            ' Scene1, for example 97,752.80 × 0.5 = 48,876.40.
                            EBIOUT1(3, Year - 1, Month).PremiumFlowScene2 = EBIOUT1(0, Year - 1, Month).AmountAvailableForInvestment * SumOfRegGrw5_10_BaseScene2
                            EBIOUT1(3, Year - 1, Month).PremiumFlowYield1 = EBIOUT1(0, Year - 1, Month).AmountAvailableForInvestmentYeild * SumOfRegGrw5_10_BaseScene2
                            EBIOUT1(3, Year - 1, Month).PremiumFlowYield2 = EBIOUT1(0, Year - 1, Month).AmountAvailableForInvestmentYeild * SumOfRegGrw5_10_BaseScene2
                        Else
                            ' Example: with a redistributed share of 0.68, a year-2 Scene amount
                            ' of 97,752.80 puts 66,471.90 into bucket 3.
                            EBIOUT1(3, Year - 1, Month).PremiumFlowScene1 = EBIOUT1(0, Year - 1, Month).AmountAvailableForInvestment * SumOfRegGrw5_10_BaseScene1Yield1
                            EBIOUT1(3, Year - 1, Month).PremiumFlowScene2 = EBIOUT1(0, Year - 1, Month).AmountAvailableForInvestment * SumOfRegGrw5_10_BaseScene1Yield1
                            EBIOUT1(3, Year - 1, Month).PremiumFlowYield1 = EBIOUT1(0, Year - 1, Month).AmountAvailableForInvestmentYeild * SumOfRegGrw5_10_BaseScene1Yield1
                            EBIOUT1(3, Year - 1, Month).PremiumFlowYield2 = EBIOUT1(0, Year - 1, Month).AmountAvailableForInvestmentYeild * SumOfRegGrw5_10_BaseScene1Yield1
                        End If

                        If Year = 1 Then
                            ' With a share of 0.2, bucket 4 receives 19,550.56 in year 1. At the
                            ' redistributed share of 0.32 it receives 31,280.90 of the same amount
                            ' from year 2, and together with bucket 3's 66,471.90 that is the
                            ' whole 97,752.80.
                            EBIOUT1(4, Year - 1, Month).PremiumFlowScene1 = EBIOUT1(0, Year - 1, Month).AmountAvailableForInvestment * Preserver_PCT_Scene1
                            EBIOUT1(4, Year - 1, Month).PremiumFlowScene2 = EBIOUT1(0, Year - 1, Month).AmountAvailableForInvestment * Preserver_PCT_Scene1
                            EBIOUT1(4, Year - 1, Month).PremiumFlowYield1 = EBIOUT1(0, Year - 1, Month).AmountAvailableForInvestmentYeild * Preserver_PCT_Scene1
                            EBIOUT1(4, Year - 1, Month).PremiumFlowYield2 = EBIOUT1(0, Year - 1, Month).AmountAvailableForInvestmentYeild * Preserver_PCT_Scene1
                        Else
                            EBIOUT1(4, Year - 1, Month).PremiumFlowScene1 = EBIOUT1(0, Year - 1, Month).AmountAvailableForInvestment * Preserver_PCT_Scene1Yield1
                            EBIOUT1(4, Year - 1, Month).PremiumFlowScene2 = EBIOUT1(0, Year - 1, Month).AmountAvailableForInvestment * Preserver_PCT_Scene1Yield1
                            EBIOUT1(4, Year - 1, Month).PremiumFlowYield1 = EBIOUT1(0, Year - 1, Month).AmountAvailableForInvestmentYeild * Preserver_PCT_Scene1Yield1
                            EBIOUT1(4, Year - 1, Month).PremiumFlowYield2 = EBIOUT1(0, Year - 1, Month).AmountAvailableForInvestmentYeild * Preserver_PCT_Scene1Yield1
                        End If

                        ' These shares are the fallback for FVRatioIII when a bucket is still
                        ' empty. Year 1 uses the base shares and later years use the redistributed
                        ' ones.
                        Dim SumOfRegGrw5_10_BaseScene1New As Double
                        Dim Preserver_PCT_Scene1New As Double

                        SumOfRegGrw5_10_BaseScene1New = 0#
                        Preserver_PCT_Scene1New = 0#
                        If Year = 1 Then
                            SumOfRegGrw5_10_BaseScene1New = SumOfRegGrw5_10_BaseScene2
                            Preserver_PCT_Scene1New = Preserver_PCT_Scene1
                        Else
                            ' From year 2 the fallbacks are the redistributed shares, for example
                            ' 0.68 for bucket 3 and 0.32 for bucket 4.
                            SumOfRegGrw5_10_BaseScene1New = SumOfRegGrw5_10_BaseScene1Yield1
                            Preserver_PCT_Scene1New = Preserver_PCT_Scene1Yield1
                        End If

                        ' FVRatioIII is bucket 3's share of the combined bucket 3 and 4 value at
                        ' the end of the previous month. Bucket 4 uses the mirror ratio. The ratio
                        ' splits DistributionFunds (a matured guarantee bucket plus any loyalty
                        ' addition) between the two open-ended buckets. Example: bucket 3 ends a
                        ' month at 60,000 and bucket 4 at 40,000, so the ratios are 0.6 and 0.4
                        ' and a 10,000 distribution goes in as 6,000 and 4,000. In the first month
                        ' of the policy there is no earlier value, so all ratios are 0.
                        If Year = 1 And Month = 1 Then
                            EBIOUT1(3, Year - 1, Month).FVRatioIII = 0#
                            EBIOUT1(4, Year - 1, Month).FVRatioIII = 0#
                            EBIOUT1(3, Year - 1, Month).FVRatioIIIScene2 = 0#
                            EBIOUT1(4, Year - 1, Month).FVRatioIIIScene2 = 0#
                        ElseIf Month = 1 Then

                            ' Case order matters. A zero opening NAV gives a ratio of 0. If the
                            ' previous value is 0 and the planned share is also 0, the ratio stays
                            ' 0. If the previous value is 0 but there is a planned share, the
                            ' ratio falls back to that share. Only when the bucket's previous
                            ' value is non-zero is the value ratio taken, so the division never
                            ' has a zero numerator bucket or an empty sum. Month 1 reads December
                            ' of the prior year (Year - 2, 12). That path runs only from year 2,
                            ' so Year - 2 is never negative.
                            If EBIOUT1(3, Year - 1, Month).ELOpeningNAVScene1 = 0 Then
                                EBIOUT1(3, Year - 1, Month).FVRatioIII = 0
                            ElseIf EBIOUT1(3, Year - 2, 12).FinalFVScene1 = 0 And SumOfRegGrw5_10_BaseScene1New = 0 Then
                                EBIOUT1(3, Year - 1, Month).FVRatioIII = 0
                            ElseIf EBIOUT1(3, Year - 2, 12).FinalFVScene1 = 0 Then
                                ' Example: if bucket 3 ended last December at 0 while its share is
                                ' 0.68, it takes 0.68 of the distribution in this month.
                                EBIOUT1(3, Year - 1, Month).FVRatioIII = SumOfRegGrw5_10_BaseScene1New
                            Else
                                EBIOUT1(3, Year - 1, Month).FVRatioIII = EBIOUT1(3, Year - 2, 12).FinalFVScene1 / (EBIOUT1(3, Year - 2, 12).FinalFVScene1 + EBIOUT1(4, Year - 2, 12).FinalFVScene1)
                            End If

                            If EBIOUT1(3, Year - 1, Month).ELOpeningNAVScene2 = 0 Then
                                EBIOUT1(3, Year - 1, Month).FVRatioIIIScene2 = 0
                            ElseIf EBIOUT1(3, Year - 2, 12).FinalFVScene2 = 0 And SumOfRegGrw5_10_BaseScene1New = 0 Then
                                EBIOUT1(3, Year - 1, Month).FVRatioIIIScene2 = 0
                            ElseIf EBIOUT1(3, Year - 2, 12).FinalFVScene2 = 0 Then
                                EBIOUT1(3, Year - 1, Month).FVRatioIIIScene2 = SumOfRegGrw5_10_BaseScene1New
                            Else
                                EBIOUT1(3, Year - 1, Month).FVRatioIIIScene2 = EBIOUT1(3, Year - 2, 12).FinalFVScene2 / (EBIOUT1(3, Year - 2, 12).FinalFVScene2 + EBIOUT1(4, Year - 2, 12).FinalFVScene2)
                            End If

                            If EBIOUT1(4, Year - 1, Month).ELOpeningNAVScene1 = 0 Then
                                EBIOUT1(4, Year - 1, Month).FVRatioIII = 0
                            ElseIf EBIOUT1(4, Year - 2, 12).FinalFVScene1 = 0 And Preserver_PCT_Scene1New = 0 Then
                                EBIOUT1(4, Year - 1, Month).FVRatioIII = 0
                            ElseIf EBIOUT1(4, Year - 2, 12).FinalFVScene1 = 0 Then
                                EBIOUT1(4, Year - 1, Month).FVRatioIII = Preserver_PCT_Scene1New
                            Else
                                EBIOUT1(4, Year - 1, Month).FVRatioIII = EBIOUT1(4, Year - 2, 12).FinalFVScene1 / (EBIOUT1(4, Year - 2, 12).FinalFVScene1 + EBIOUT1(3, Year - 2, 12).FinalFVScene1)
                            End If

                            If EBIOUT1(4, Year - 1, Month).ELOpeningNAVScene2 = 0 Then
                                EBIOUT1(4, Year - 1, Month).FVRatioIIIScene2 = 0
                            ElseIf EBIOUT1(4, Year - 2, 12).FinalFVScene2 = 0 And Preserver_PCT_Scene1New = 0 Then
                                EBIOUT1(4, Year - 1, Month).FVRatioIIIScene2 = 0
                            ElseIf EBIOUT1(4, Year - 2, 12).FinalFVScene2 = 0 Then
                                EBIOUT1(4, Year - 1, Month).FVRatioIIIScene2 = Preserver_PCT_Scene1New
                            Else
                                EBIOUT1(4, Year - 1, Month).FVRatioIIIScene2 = EBIOUT1(4, Year - 2, 12).FinalFVScene2 / (EBIOUT1(4, Year - 2, 12).FinalFVScene2 + EBIOUT1(3, Year - 2, 12).FinalFVScene2)
                            End If

                        Else

                            ' Months 2 to 12 take the ratios from the month before within the same
                            ' year. The fallback shares and zero checks follow the same order as
                            ' in month 1.
                            If EBIOUT1(3, Year - 1, Month).ELOpeningNAVScene1 = 0 Then
                                EBIOUT1(3, Year - 1, Month).FVRatioIII = 0
                            ElseIf EBIOUT1(3, Year - 1, Month - 1).FinalFVScene1 = 0 And SumOfRegGrw5_10_BaseScene1New = 0 Then
                                EBIOUT1(3, Year - 1, Month).FVRatioIII = 0
                            ElseIf EBIOUT1(3, Year - 1, Month - 1).FinalFVScene1 = 0 Then
                                EBIOUT1(3, Year - 1, Month).FVRatioIII = SumOfRegGrw5_10_BaseScene1New
                            Else
                                ' Example: bucket 3 closing the previous month at 48,845.27 and
                                ' bucket 4 at 19,538.11 give 48,845.27 / 68,383.38 = 0.714. This
                                ' ratio matters only in a month that follows a December with a
                                ' distribution.
                                EBIOUT1(3, Year - 1, Month).FVRatioIII = EBIOUT1(3, Year - 1, Month - 1).FinalFVScene1 / (EBIOUT1(3, Year - 1, Month - 1).FinalFVScene1 + EBIOUT1(4, Year - 1, Month - 1).FinalFVScene1)
                            End If

                            If EBIOUT1(3, Year - 1, Month).ELOpeningNAVScene2 = 0 Then
                                EBIOUT1(3, Year - 1, Month).FVRatioIIIScene2 = 0
                            ElseIf EBIOUT1(3, Year - 1, Month - 1).FinalFVScene2 = 0 And SumOfRegGrw5_10_BaseScene1New = 0 Then
                                EBIOUT1(3, Year - 1, Month).FVRatioIIIScene2 = 0
                            ElseIf EBIOUT1(3, Year - 1, Month - 1).FinalFVScene2 = 0 Then
                                EBIOUT1(3, Year - 1, Month).FVRatioIIIScene2 = SumOfRegGrw5_10_BaseScene1New
                            Else
                                EBIOUT1(3, Year - 1, Month).FVRatioIIIScene2 = EBIOUT1(3, Year - 1, Month - 1).FinalFVScene2 / (EBIOUT1(3, Year - 1, Month - 1).FinalFVScene2 + EBIOUT1(4, Year - 1, Month - 1).FinalFVScene2)
                            End If

                            If EBIOUT1(4, Year - 1, Month).ELOpeningNAVScene1 = 0 Then
                                EBIOUT1(4, Year - 1, Month).FVRatioIII = 0
                            ElseIf EBIOUT1(4, Year - 1, Month - 1).FinalFVScene1 = 0 And Preserver_PCT_Scene1New = 0 Then
                                EBIOUT1(4, Year - 1, Month).FVRatioIII = 0
                            ElseIf EBIOUT1(4, Year - 1, Month - 1).FinalFVScene1 = 0 Then
                                EBIOUT1(4, Year - 1, Month).FVRatioIII = Preserver_PCT_Scene1New
                            Else
                                ' Bucket 4's mirror ratio in that example is 19,538.11 / 68,383.38
                                ' = 0.286, and 0.714 + 0.286 = 1.
                                EBIOUT1(4, Year - 1, Month).FVRatioIII = EBIOUT1(4, Year - 1, Month - 1).FinalFVScene1 / (EBIOUT1(4, Year - 1, Month - 1).FinalFVScene1 + EBIOUT1(3, Year - 1, Month - 1).FinalFVScene1)
                            End If

                            If EBIOUT1(4, Year - 1, Month).ELOpeningNAVScene2 = 0 Then
                                EBIOUT1(4, Year - 1, Month).FVRatioIIIScene2 = 0
                            ElseIf EBIOUT1(4, Year - 1, Month - 1).FinalFVScene2 = 0 And Preserver_PCT_Scene1New = 0 Then
                                EBIOUT1(4, Year - 1, Month).FVRatioIIIScene2 = 0
                            ElseIf EBIOUT1(4, Year - 1, Month - 1).FinalFVScene2 = 0 Then
                                EBIOUT1(4, Year - 1, Month).FVRatioIIIScene2 = Preserver_PCT_Scene1New
                            Else
                                EBIOUT1(4, Year - 1, Month).FVRatioIIIScene2 = EBIOUT1(4, Year - 1, Month - 1).FinalFVScene2 / (EBIOUT1(4, Year - 1, Month - 1).FinalFVScene2 + EBIOUT1(3, Year - 1, Month - 1).FinalFVScene2)
                            End If
                        End If
                        ' These are the same ratios for the two yield columns. They need their own
                        ' ratios because those columns carry fewer charges and so have different
                        ' fund values. FVRatioIIIYield pairs with Yield1, and
                        ' FVRatioIIIYieldScene2 pairs with Yield2.
                        If Year = 1 And Month = 1 Then
                            EBIOUT1(3, Year - 1, Month).FVRatioIIIYield = 0#
                            EBIOUT1(4, Year - 1, Month).FVRatioIIIYield = 0#
                            EBIOUT1(3, Year - 1, Month).FVRatioIIIYieldScene2 = 0#
                            EBIOUT1(4, Year - 1, Month).FVRatioIIIYieldScene2 = 0#
                        ElseIf Month = 1 Then

                            If EBIOUT1(3, Year - 1, Month).ELOpeningNAVYield1 = 0 Then
                                EBIOUT1(3, Year - 1, Month).FVRatioIIIYield = 0
                            ElseIf EBIOUT1(3, Year - 2, 12).FinalFVYield1 = 0 And SumOfRegGrw5_10_BaseScene1New = 0 Then
                                EBIOUT1(3, Year - 1, Month).FVRatioIIIYield = 0
                            ElseIf EBIOUT1(3, Year - 2, 12).FinalFVYield1 = 0 Then
                                EBIOUT1(3, Year - 1, Month).FVRatioIIIYield = SumOfRegGrw5_10_BaseScene1New
                            Else
                                ' The Yield1 ratio uses Yield1 closing values. These are higher
                                ' than the Scene values because they carry fewer charges, so the
                                ' Yield split of a distribution can differ slightly from the Scene
                                ' split.
                                EBIOUT1(3, Year - 1, Month).FVRatioIIIYield = EBIOUT1(3, Year - 2, 12).FinalFVYield1 / (EBIOUT1(3, Year - 2, 12).FinalFVYield1 + EBIOUT1(4, Year - 2, 12).FinalFVYield1)
                            End If

                            If EBIOUT1(3, Year - 1, Month).ELOpeningNAVYield2 = 0 Then
                                EBIOUT1(3, Year - 1, Month).FVRatioIIIYieldScene2 = 0
                            ElseIf EBIOUT1(3, Year - 2, 12).FinalFVYield2 = 0 And SumOfRegGrw5_10_BaseScene1New = 0 Then
                                EBIOUT1(3, Year - 1, Month).FVRatioIIIYieldScene2 = 0
                            ElseIf EBIOUT1(3, Year - 2, 12).FinalFVYield2 = 0 Then
                                EBIOUT1(3, Year - 1, Month).FVRatioIIIYieldScene2 = SumOfRegGrw5_10_BaseScene1New
                            Else
                                EBIOUT1(3, Year - 1, Month).FVRatioIIIYieldScene2 = EBIOUT1(3, Year - 2, 12).FinalFVYield2 / (EBIOUT1(3, Year - 2, 12).FinalFVYield2 + EBIOUT1(4, Year - 2, 12).FinalFVYield2)
                            End If

                            If EBIOUT1(4, Year - 1, Month).ELOpeningNAVYield1 = 0 Then
                                EBIOUT1(4, Year - 1, Month).FVRatioIIIYield = 0
                            ElseIf EBIOUT1(4, Year - 2, 12).FinalFVYield1 = 0 And Preserver_PCT_Scene1New = 0 Then
                                EBIOUT1(4, Year - 1, Month).FVRatioIIIYield = 0
                            ElseIf EBIOUT1(4, Year - 2, 12).FinalFVYield1 = 0 Then
                                EBIOUT1(4, Year - 1, Month).FVRatioIIIYield = Preserver_PCT_Scene1New
                            Else
                                EBIOUT1(4, Year - 1, Month).FVRatioIIIYield = EBIOUT1(4, Year - 2, 12).FinalFVYield1 / (EBIOUT1(4, Year - 2, 12).FinalFVYield1 + EBIOUT1(3, Year - 2, 12).FinalFVYield1)
                            End If

                            If EBIOUT1(4, Year - 1, Month).ELOpeningNAVYield2 = 0 Then
                                EBIOUT1(4, Year - 1, Month).FVRatioIIIYieldScene2 = 0
                            ElseIf EBIOUT1(4, Year - 2, 12).FinalFVYield2 = 0 And Preserver_PCT_Scene1New = 0 Then
                                EBIOUT1(4, Year - 1, Month).FVRatioIIIYieldScene2 = 0
                            ElseIf EBIOUT1(4, Year - 2, 12).FinalFVYield2 = 0 Then
                                EBIOUT1(4, Year - 1, Month).FVRatioIIIYieldScene2 = Preserver_PCT_Scene1New
                            Else
                                EBIOUT1(4, Year - 1, Month).FVRatioIIIYieldScene2 = EBIOUT1(4, Year - 2, 12).FinalFVYield2 / (EBIOUT1(4, Year - 2, 12).FinalFVYield2 + EBIOUT1(3, Year - 2, 12).FinalFVYield2)
                            End If

                        Else

                            If EBIOUT1(3, Year - 1, Month).ELOpeningNAVYield1 = 0 Then
                                EBIOUT1(3, Year - 1, Month).FVRatioIIIYield = 0
                            ElseIf EBIOUT1(3, Year - 1, Month - 1).FinalFVYield1 = 0 And SumOfRegGrw5_10_BaseScene1New = 0 Then
                                EBIOUT1(3, Year - 1, Month).FVRatioIIIYield = 0
                            ElseIf EBIOUT1(3, Year - 1, Month - 1).FinalFVYield1 = 0 Then
                                EBIOUT1(3, Year - 1, Month).FVRatioIIIYield = SumOfRegGrw5_10_BaseScene1New
                            Else
                                EBIOUT1(3, Year - 1, Month).FVRatioIIIYield = EBIOUT1(3, Year - 1, Month - 1).FinalFVYield1 / (EBIOUT1(3, Year - 1, Month - 1).FinalFVYield1 + EBIOUT1(4, Year - 1, Month - 1).FinalFVYield1)
                            End If

                            If EBIOUT1(3, Year - 1, Month).ELOpeningNAVYield2 = 0 Then
                                EBIOUT1(3, Year - 1, Month).FVRatioIIIYieldScene2 = 0
                            ElseIf EBIOUT1(3, Year - 1, Month - 1).FinalFVYield2 = 0 And SumOfRegGrw5_10_BaseScene1New = 0 Then
                                EBIOUT1(3, Year - 1, Month).FVRatioIIIYieldScene2 = 0
                            ElseIf EBIOUT1(3, Year - 1, Month - 1).FinalFVYield2 = 0 Then
                                EBIOUT1(3, Year - 1, Month).FVRatioIIIYieldScene2 = SumOfRegGrw5_10_BaseScene1New
                            Else
                                EBIOUT1(3, Year - 1, Month).FVRatioIIIYieldScene2 = EBIOUT1(3, Year - 1, Month - 1).FinalFVYield2 / (EBIOUT1(3, Year - 1, Month - 1).FinalFVYield2 + EBIOUT1(4, Year - 1, Month - 1).FinalFVYield2)
                            End If

                            If EBIOUT1(4, Year - 1, Month).ELOpeningNAVYield1 = 0 Then
                                EBIOUT1(4, Year - 1, Month).FVRatioIIIYield = 0
                            ElseIf EBIOUT1(4, Year - 1, Month - 1).FinalFVYield1 = 0 And Preserver_PCT_Scene1New = 0 Then
                                EBIOUT1(4, Year - 1, Month).FVRatioIIIYield = 0
                            ElseIf EBIOUT1(4, Year - 1, Month - 1).FinalFVYield1 = 0 Then
                                EBIOUT1(4, Year - 1, Month).FVRatioIIIYield = Preserver_PCT_Scene1New
                            Else
                                EBIOUT1(4, Year - 1, Month).FVRatioIIIYield = EBIOUT1(4, Year - 1, Month - 1).FinalFVYield1 / (EBIOUT1(4, Year - 1, Month - 1).FinalFVYield1 + EBIOUT1(3, Year - 1, Month - 1).FinalFVYield1)
                            End If

                            If EBIOUT1(4, Year - 1, Month).ELOpeningNAVYield2 = 0 Then
                                EBIOUT1(4, Year - 1, Month).FVRatioIIIYieldScene2 = 0
                            ElseIf EBIOUT1(4, Year - 1, Month - 1).FinalFVYield2 = 0 And Preserver_PCT_Scene1New = 0 Then
                                EBIOUT1(4, Year - 1, Month).FVRatioIIIYieldScene2 = 0
                            ElseIf EBIOUT1(4, Year - 1, Month - 1).FinalFVYield2 = 0 Then
                                EBIOUT1(4, Year - 1, Month).FVRatioIIIYieldScene2 = Preserver_PCT_Scene1New
                            Else
                                EBIOUT1(4, Year - 1, Month).FVRatioIIIYieldScene2 = EBIOUT1(4, Year - 1, Month - 1).FinalFVYield2 / (EBIOUT1(4, Year - 1, Month - 1).FinalFVYield2 + EBIOUT1(3, Year - 1, Month - 1).FinalFVYield2)
                            End If
                        End If

                        ' Units bought are the premium share divided by the opening NAV, added to
                        ' the previous closing units. For a matured bucket, units are set to 0
                        ' directly, so its zero NAV is never a divisor.
                        If Year <= 5 Then
                            If Year = 1 And Month = 1 Then
                                ' Year 1, month 1 has no earlier units, so units are simply
                                ' premium over NAV: 19,550.56 / 10 = 1,955.056 units in the worked
                                ' example.
                                EBIOUT1(1, Year - 1, Month).OpeningUnitsScene1 = EBIOUT1(1, Year - 1, Month).PremiumFlowScene1 / EBIOUT1(1, Year - 1, Month).ELOpeningNAVScene1
                                EBIOUT1(1, Year - 1, Month).OpeningUnitsScene2 = EBIOUT1(1, Year - 1, Month).PremiumFlowScene2 / EBIOUT1(1, Year - 1, Month).ELOpeningNAVScene2
                                ' Yield1 buys 19,600 / 10 = 1,960 units in the same month.
                                EBIOUT1(1, Year - 1, Month).OpeningUnitsYield1 = EBIOUT1(1, Year - 1, Month).PremiumFlowYield1 / EBIOUT1(1, Year - 1, Month).ELOpeningNAVYield1
                                EBIOUT1(1, Year - 1, Month).OpeningUnitsYield2 = EBIOUT1(1, Year - 1, Month).PremiumFlowYield2 / EBIOUT1(1, Year - 1, Month).ELOpeningNAVYield2
                            ElseIf Month = 1 Then
                                ' Month 1 of years 2 to 5 adds that month's purchase, which is 0
                                ' after year 1, to last December's closing units. From year 2 the
                                ' count can therefore only fall, through charges.
                                EBIOUT1(1, Year - 1, Month).OpeningUnitsScene1 = EBIOUT1(1, Year - 1, Month).PremiumFlowScene1 / EBIOUT1(1, Year - 1, Month).ELOpeningNAVScene1 + EBIOUT1(1, Year - 2, 12).ELFinalUnitsScene1
                                EBIOUT1(1, Year - 1, Month).OpeningUnitsScene2 = EBIOUT1(1, Year - 1, Month).PremiumFlowScene2 / EBIOUT1(1, Year - 1, Month).ELOpeningNAVScene2 + EBIOUT1(1, Year - 2, 12).ELFinalUnitsScene2
                                EBIOUT1(1, Year - 1, Month).OpeningUnitsYield1 = EBIOUT1(1, Year - 1, Month).PremiumFlowYield1 / EBIOUT1(1, Year - 1, Month).ELOpeningNAVYield1 + EBIOUT1(1, Year - 2, 12).ELFinalUnitsYield1
                                EBIOUT1(1, Year - 1, Month).OpeningUnitsYield2 = EBIOUT1(1, Year - 1, Month).PremiumFlowYield2 / EBIOUT1(1, Year - 1, Month).ELOpeningNAVYield2 + EBIOUT1(1, Year - 2, 12).ELFinalUnitsYield2
                            Else
                                ' Months 2 to 12 add any flow of the month bought at the opening
                                ' NAV. In year 1 this is the share of that month's amount
                                ' invested, and from year 2 it is 0.
                                EBIOUT1(1, Year - 1, Month).OpeningUnitsScene1 = EBIOUT1(1, Year - 1, Month).PremiumFlowScene1 / EBIOUT1(1, Year - 1, Month).ELOpeningNAVScene1 + EBIOUT1(1, Year - 1, Month - 1).ELFinalUnitsScene1
                                EBIOUT1(1, Year - 1, Month).OpeningUnitsScene2 = EBIOUT1(1, Year - 1, Month).PremiumFlowScene2 / EBIOUT1(1, Year - 1, Month).ELOpeningNAVScene2 + EBIOUT1(1, Year - 1, Month - 1).ELFinalUnitsScene2
                                EBIOUT1(1, Year - 1, Month).OpeningUnitsYield1 = EBIOUT1(1, Year - 1, Month).PremiumFlowYield1 / EBIOUT1(1, Year - 1, Month).ELOpeningNAVYield1 + EBIOUT1(1, Year - 1, Month - 1).ELFinalUnitsYield1
                                EBIOUT1(1, Year - 1, Month).OpeningUnitsYield2 = EBIOUT1(1, Year - 1, Month).PremiumFlowYield2 / EBIOUT1(1, Year - 1, Month).ELOpeningNAVYield2 + EBIOUT1(1, Year - 1, Month - 1).ELFinalUnitsYield2
                            End If
                        Else
                            EBIOUT1(1, Year - 1, Month).OpeningUnitsScene1 = 0#
                            EBIOUT1(1, Year - 1, Month).OpeningUnitsScene2 = 0#
                            EBIOUT1(1, Year - 1, Month).OpeningUnitsYield1 = 0#
                            EBIOUT1(1, Year - 1, Month).OpeningUnitsYield2 = 0#
                        End If

                        If Year <= 10 Then
                            If Year = 1 And Month = 1 Then
                                ' Bucket 2 buys 9,775.28 / 10 = 977.528 units in the worked
                                ' example.
                                EBIOUT1(2, Year - 1, Month).OpeningUnitsScene1 = EBIOUT1(2, Year - 1, Month).PremiumFlowScene1 / EBIOUT1(2, Year - 1, Month).ELOpeningNAVScene1
                                EBIOUT1(2, Year - 1, Month).OpeningUnitsScene2 = EBIOUT1(2, Year - 1, Month).PremiumFlowScene2 / EBIOUT1(2, Year - 1, Month).ELOpeningNAVScene2
                                EBIOUT1(2, Year - 1, Month).OpeningUnitsYield1 = EBIOUT1(2, Year - 1, Month).PremiumFlowYield1 / EBIOUT1(2, Year - 1, Month).ELOpeningNAVYield1
                                EBIOUT1(2, Year - 1, Month).OpeningUnitsYield2 = EBIOUT1(2, Year - 1, Month).PremiumFlowYield2 / EBIOUT1(2, Year - 1, Month).ELOpeningNAVYield2
                            ElseIf Month = 1 Then
                                EBIOUT1(2, Year - 1, Month).OpeningUnitsScene1 = EBIOUT1(2, Year - 1, Month).PremiumFlowScene1 / EBIOUT1(2, Year - 1, Month).ELOpeningNAVScene1 + EBIOUT1(2, Year - 2, 12).ELFinalUnitsScene1
                                EBIOUT1(2, Year - 1, Month).OpeningUnitsScene2 = EBIOUT1(2, Year - 1, Month).PremiumFlowScene2 / EBIOUT1(2, Year - 1, Month).ELOpeningNAVScene2 + EBIOUT1(2, Year - 2, 12).ELFinalUnitsScene2
                                EBIOUT1(2, Year - 1, Month).OpeningUnitsYield1 = EBIOUT1(2, Year - 1, Month).PremiumFlowYield1 / EBIOUT1(2, Year - 1, Month).ELOpeningNAVYield1 + EBIOUT1(2, Year - 2, 12).ELFinalUnitsYield1
                                EBIOUT1(2, Year - 1, Month).OpeningUnitsYield2 = EBIOUT1(2, Year - 1, Month).PremiumFlowYield2 / EBIOUT1(2, Year - 1, Month).ELOpeningNAVYield2 + EBIOUT1(2, Year - 2, 12).ELFinalUnitsYield2
                            Else
                                EBIOUT1(2, Year - 1, Month).OpeningUnitsScene1 = EBIOUT1(2, Year - 1, Month).PremiumFlowScene1 / EBIOUT1(2, Year - 1, Month).ELOpeningNAVScene1 + EBIOUT1(2, Year - 1, Month - 1).ELFinalUnitsScene1
                                EBIOUT1(2, Year - 1, Month).OpeningUnitsScene2 = EBIOUT1(2, Year - 1, Month).PremiumFlowScene2 / EBIOUT1(2, Year - 1, Month).ELOpeningNAVScene2 + EBIOUT1(2, Year - 1, Month - 1).ELFinalUnitsScene2
                                EBIOUT1(2, Year - 1, Month).OpeningUnitsYield1 = EBIOUT1(2, Year - 1, Month).PremiumFlowYield1 / EBIOUT1(2, Year - 1, Month).ELOpeningNAVYield1 + EBIOUT1(2, Year - 1, Month - 1).ELFinalUnitsYield1
                                EBIOUT1(2, Year - 1, Month).OpeningUnitsYield2 = EBIOUT1(2, Year - 1, Month).PremiumFlowYield2 / EBIOUT1(2, Year - 1, Month).ELOpeningNAVYield2 + EBIOUT1(2, Year - 1, Month - 1).ELFinalUnitsYield2
                            End If
                        Else
                            EBIOUT1(2, Year - 1, Month).OpeningUnitsScene1 = 0#
                            EBIOUT1(2, Year - 1, Month).OpeningUnitsScene2 = 0#
                            EBIOUT1(2, Year - 1, Month).OpeningUnitsYield1 = 0#
                            EBIOUT1(2, Year - 1, Month).OpeningUnitsYield2 = 0#
                        End If

                        If Year = 1 And Month = 1 Then
                            ' No distribution exists before the first December, so the first
                            ' purchase for bucket 3 is premium only: 48,876.40 / 10 = 4,887.64
                            ' units in the example.
                            EBIOUT1(3, Year - 1, Month).OpeningUnitsScene1 = EBIOUT1(3, Year - 1, Month).PremiumFlowScene1 / EBIOUT1(3, Year - 1, Month).ELOpeningNAVScene1
                            EBIOUT1(3, Year - 1, Month).OpeningUnitsScene2 = EBIOUT1(3, Year - 1, Month).PremiumFlowScene2 / EBIOUT1(3, Year - 1, Month).ELOpeningNAVScene2
                            EBIOUT1(3, Year - 1, Month).OpeningUnitsYield1 = EBIOUT1(3, Year - 1, Month).PremiumFlowYield1 / EBIOUT1(3, Year - 1, Month).ELOpeningNAVYield1
                            EBIOUT1(3, Year - 1, Month).OpeningUnitsYield2 = EBIOUT1(3, Year - 1, Month).PremiumFlowYield2 / EBIOUT1(3, Year - 1, Month).ELOpeningNAVYield2
                        ElseIf Month = 1 Then

                            ' Month-1 units in bucket 3 come from this year's premium share plus
                            ' the bucket's ratio of last December's DistributionFunds. Both are
                            ' bought at the opening NAV and added to last December's closing
                            ' units. Example: premium share 20,000, ratio 0.6, distribution
                            ' 50,000, opening NAV 12.5 give (20,000 + 30,000) / 12.5 = 4,000 new
                            ' units. This is how a matured guarantee bucket and the loyalty
                            ' additions are turned back into units.
                            EBIOUT1(3, Year - 1, Month).OpeningUnitsScene1 = (EBIOUT1(3, Year - 1, Month).PremiumFlowScene1 + EBIOUT1(3, Year - 1, Month).FVRatioIII * EBIOUT1(0, Year - 2, 12).DistributionFundsScene1) / EBIOUT1(3, Year - 1, Month).ELOpeningNAVScene1 + EBIOUT1(3, Year - 2, 12).ELFinalUnitsScene1
                            EBIOUT1(3, Year - 1, Month).OpeningUnitsScene2 = (EBIOUT1(3, Year - 1, Month).PremiumFlowScene2 + EBIOUT1(3, Year - 1, Month).FVRatioIIIScene2 * EBIOUT1(0, Year - 2, 12).DistributionFundsScene2) / EBIOUT1(3, Year - 1, Month).ELOpeningNAVScene2 + EBIOUT1(3, Year - 2, 12).ELFinalUnitsScene2
                            EBIOUT1(3, Year - 1, Month).OpeningUnitsYield1 = (EBIOUT1(3, Year - 1, Month).PremiumFlowYield1 + EBIOUT1(3, Year - 1, Month).FVRatioIIIYield * EBIOUT1(0, Year - 2, 12).DistributionFundsYield1) / EBIOUT1(3, Year - 1, Month).ELOpeningNAVYield1 + EBIOUT1(3, Year - 2, 12).ELFinalUnitsYield1
                            EBIOUT1(3, Year - 1, Month).OpeningUnitsYield2 = (EBIOUT1(3, Year - 1, Month).PremiumFlowYield2 + EBIOUT1(3, Year - 1, Month).FVRatioIIIYieldScene2 * EBIOUT1(0, Year - 2, 12).DistributionFundsYield2) / EBIOUT1(3, Year - 1, Month).ELOpeningNAVYield2 + EBIOUT1(3, Year - 2, 12).ELFinalUnitsYield2
                        Else
                            ' In months 2 to 12 the previous month is never a December, and
                            ' DistributionFunds is set only in December. The distribution term
                            ' here therefore adds nothing, and units change only through the
                            ' premium share.
                            EBIOUT1(3, Year - 1, Month).OpeningUnitsScene1 = (EBIOUT1(3, Year - 1, Month).PremiumFlowScene1 + EBIOUT1(3, Year - 1, Month).FVRatioIII * EBIOUT1(0, Year - 1, Month - 1).DistributionFundsScene1) / EBIOUT1(3, Year - 1, Month).ELOpeningNAVScene1 + EBIOUT1(3, Year - 1, Month - 1).ELFinalUnitsScene1
                            EBIOUT1(3, Year - 1, Month).OpeningUnitsScene2 = (EBIOUT1(3, Year - 1, Month).PremiumFlowScene2 + EBIOUT1(3, Year - 1, Month).FVRatioIIIScene2 * EBIOUT1(0, Year - 1, Month - 1).DistributionFundsScene2) / EBIOUT1(3, Year - 1, Month).ELOpeningNAVScene2 + EBIOUT1(3, Year - 1, Month - 1).ELFinalUnitsScene2
                            EBIOUT1(3, Year - 1, Month).OpeningUnitsYield1 = (EBIOUT1(3, Year - 1, Month).PremiumFlowYield1 + EBIOUT1(3, Year - 1, Month).FVRatioIIIYield * EBIOUT1(0, Year - 1, Month - 1).DistributionFundsYield1) / EBIOUT1(3, Year - 1, Month).ELOpeningNAVYield1 + EBIOUT1(3, Year - 1, Month - 1).ELFinalUnitsYield1
                            EBIOUT1(3, Year - 1, Month).OpeningUnitsYield2 = (EBIOUT1(3, Year - 1, Month).PremiumFlowYield2 + EBIOUT1(3, Year - 1, Month).FVRatioIIIYieldScene2 * EBIOUT1(0, Year - 1, Month - 1).DistributionFundsYield2) / EBIOUT1(3, Year - 1, Month).ELOpeningNAVYield2 + EBIOUT1(3, Year - 1, Month - 1).ELFinalUnitsYield2
                        End If

                        If Year = 1 And Month = 1 Then
                            ' Bucket 4 likewise buys 19,550.56 / 10 = 1,955.056 units.
                            EBIOUT1(4, Year - 1, Month).OpeningUnitsScene1 = EBIOUT1(4, Year - 1, Month).PremiumFlowScene1 / EBIOUT1(4, Year - 1, Month).ELOpeningNAVScene1
                            EBIOUT1(4, Year - 1, Month).OpeningUnitsScene2 = EBIOUT1(4, Year - 1, Month).PremiumFlowScene2 / EBIOUT1(4, Year - 1, Month).ELOpeningNAVScene2
                            EBIOUT1(4, Year - 1, Month).OpeningUnitsYield1 = EBIOUT1(4, Year - 1, Month).PremiumFlowYield1 / EBIOUT1(4, Year - 1, Month).ELOpeningNAVYield1
                            EBIOUT1(4, Year - 1, Month).OpeningUnitsYield2 = EBIOUT1(4, Year - 1, Month).PremiumFlowYield2 / EBIOUT1(4, Year - 1, Month).ELOpeningNAVYield2
                        ElseIf Month = 1 Then
                            ' Bucket 4 takes its mirror ratio of the same distribution. When both
                            ' previous values are non-zero the two ratios add to 1, so the whole
                            ' distribution goes back into units, split by value.
                            EBIOUT1(4, Year - 1, Month).OpeningUnitsScene1 = (EBIOUT1(4, Year - 1, Month).PremiumFlowScene1 + EBIOUT1(4, Year - 1, Month).FVRatioIII * EBIOUT1(0, Year - 2, 12).DistributionFundsScene1) / EBIOUT1(4, Year - 1, Month).ELOpeningNAVScene1 + EBIOUT1(4, Year - 2, 12).ELFinalUnitsScene1
                            EBIOUT1(4, Year - 1, Month).OpeningUnitsScene2 = (EBIOUT1(4, Year - 1, Month).PremiumFlowScene2 + EBIOUT1(4, Year - 1, Month).FVRatioIIIScene2 * EBIOUT1(0, Year - 2, 12).DistributionFundsScene2) / EBIOUT1(4, Year - 1, Month).ELOpeningNAVScene2 + EBIOUT1(4, Year - 2, 12).ELFinalUnitsScene2
                            EBIOUT1(4, Year - 1, Month).OpeningUnitsYield1 = (EBIOUT1(4, Year - 1, Month).PremiumFlowYield1 + EBIOUT1(4, Year - 1, Month).FVRatioIIIYield * EBIOUT1(0, Year - 2, 12).DistributionFundsYield1) / EBIOUT1(4, Year - 1, Month).ELOpeningNAVYield1 + EBIOUT1(4, Year - 2, 12).ELFinalUnitsYield1
                            EBIOUT1(4, Year - 1, Month).OpeningUnitsYield2 = (EBIOUT1(4, Year - 1, Month).PremiumFlowYield2 + EBIOUT1(4, Year - 1, Month).FVRatioIIIYieldScene2 * EBIOUT1(0, Year - 2, 12).DistributionFundsYield2) / EBIOUT1(4, Year - 1, Month).ELOpeningNAVYield2 + EBIOUT1(4, Year - 2, 12).ELFinalUnitsYield2
                        Else
                            EBIOUT1(4, Year - 1, Month).OpeningUnitsScene1 = (EBIOUT1(4, Year - 1, Month).PremiumFlowScene1 + EBIOUT1(4, Year - 1, Month).FVRatioIII * EBIOUT1(0, Year - 1, Month - 1).DistributionFundsScene1) / EBIOUT1(4, Year - 1, Month).ELOpeningNAVScene1 + EBIOUT1(4, Year - 1, Month - 1).ELFinalUnitsScene1
                            EBIOUT1(4, Year - 1, Month).OpeningUnitsScene2 = (EBIOUT1(4, Year - 1, Month).PremiumFlowScene2 + EBIOUT1(4, Year - 1, Month).FVRatioIIIScene2 * EBIOUT1(0, Year - 1, Month - 1).DistributionFundsScene2) / EBIOUT1(4, Year - 1, Month).ELOpeningNAVScene2 + EBIOUT1(4, Year - 1, Month - 1).ELFinalUnitsScene2
                            EBIOUT1(4, Year - 1, Month).OpeningUnitsYield1 = (EBIOUT1(4, Year - 1, Month).PremiumFlowYield1 + EBIOUT1(4, Year - 1, Month).FVRatioIIIYield * EBIOUT1(0, Year - 1, Month - 1).DistributionFundsYield1) / EBIOUT1(4, Year - 1, Month).ELOpeningNAVYield1 + EBIOUT1(4, Year - 1, Month - 1).ELFinalUnitsYield1
                            EBIOUT1(4, Year - 1, Month).OpeningUnitsYield2 = (EBIOUT1(4, Year - 1, Month).PremiumFlowYield2 + EBIOUT1(4, Year - 1, Month).FVRatioIIIYieldScene2 * EBIOUT1(0, Year - 1, Month - 1).DistributionFundsYield2) / EBIOUT1(4, Year - 1, Month).ELOpeningNAVYield2 + EBIOUT1(4, Year - 1, Month - 1).ELFinalUnitsYield2
                        End If

                        ' Opening fund value uses the units after this month's purchase, so new
                        ' money counts in the month-start fund and in the charge split.
                        EBIOUT1(1, Year - 1, Month).OpeningFVScene1 = EBIOUT1(1, Year - 1, Month).ELOpeningNAVScene1 * EBIOUT1(1, Year - 1, Month).OpeningUnitsScene1
                        EBIOUT1(1, Year - 1, Month).OpeningFVScene2 = EBIOUT1(1, Year - 1, Month).ELOpeningNAVScene2 * EBIOUT1(1, Year - 1, Month).OpeningUnitsScene2
                        EBIOUT1(1, Year - 1, Month).OpeningFVYield1 = EBIOUT1(1, Year - 1, Month).ELOpeningNAVYield1 * EBIOUT1(1, Year - 1, Month).OpeningUnitsYield1
                        EBIOUT1(1, Year - 1, Month).OpeningFVYield2 = EBIOUT1(1, Year - 1, Month).ELOpeningNAVYield2 * EBIOUT1(1, Year - 1, Month).OpeningUnitsYield2

                        EBIOUT1(2, Year - 1, Month).OpeningFVScene1 = EBIOUT1(2, Year - 1, Month).ELOpeningNAVScene1 * EBIOUT1(2, Year - 1, Month).OpeningUnitsScene1
                        EBIOUT1(2, Year - 1, Month).OpeningFVScene2 = EBIOUT1(2, Year - 1, Month).ELOpeningNAVScene2 * EBIOUT1(2, Year - 1, Month).OpeningUnitsScene2
                        EBIOUT1(2, Year - 1, Month).OpeningFVYield1 = EBIOUT1(2, Year - 1, Month).ELOpeningNAVYield1 * EBIOUT1(2, Year - 1, Month).OpeningUnitsYield1
                        EBIOUT1(2, Year - 1, Month).OpeningFVYield2 = EBIOUT1(2, Year - 1, Month).ELOpeningNAVYield2 * EBIOUT1(2, Year - 1, Month).OpeningUnitsYield2

                        EBIOUT1(3, Year - 1, Month).OpeningFVScene1 = EBIOUT1(3, Year - 1, Month).ELOpeningNAVScene1 * EBIOUT1(3, Year - 1, Month).OpeningUnitsScene1
                        EBIOUT1(3, Year - 1, Month).OpeningFVScene2 = EBIOUT1(3, Year - 1, Month).ELOpeningNAVScene2 * EBIOUT1(3, Year - 1, Month).OpeningUnitsScene2
                        EBIOUT1(3, Year - 1, Month).OpeningFVYield1 = EBIOUT1(3, Year - 1, Month).ELOpeningNAVYield1 * EBIOUT1(3, Year - 1, Month).OpeningUnitsYield1
                        EBIOUT1(3, Year - 1, Month).OpeningFVYield2 = EBIOUT1(3, Year - 1, Month).ELOpeningNAVYield2 * EBIOUT1(3, Year - 1, Month).OpeningUnitsYield2

                        EBIOUT1(4, Year - 1, Month).OpeningFVScene1 = EBIOUT1(4, Year - 1, Month).ELOpeningNAVScene1 * EBIOUT1(4, Year - 1, Month).OpeningUnitsScene1
                        EBIOUT1(4, Year - 1, Month).OpeningFVScene2 = EBIOUT1(4, Year - 1, Month).ELOpeningNAVScene2 * EBIOUT1(4, Year - 1, Month).OpeningUnitsScene2
                        EBIOUT1(4, Year - 1, Month).OpeningFVYield1 = EBIOUT1(4, Year - 1, Month).ELOpeningNAVYield1 * EBIOUT1(4, Year - 1, Month).OpeningUnitsYield1
                        EBIOUT1(4, Year - 1, Month).OpeningFVYield2 = EBIOUT1(4, Year - 1, Month).ELOpeningNAVYield2 * EBIOUT1(4, Year - 1, Month).OpeningUnitsYield2

                        ' The month-start fund across the four buckets feeds the sum at risk and
                        ' the pro-rata charge split.
                        EBIOUT1(0, Year - 1, Month).BmTotalFVatMonthBeginScene1 = EBIOUT1(1, Year - 1, Month).OpeningFVScene1 + EBIOUT1(2, Year - 1, Month).OpeningFVScene1 + EBIOUT1(3, Year - 1, Month).OpeningFVScene1 + EBIOUT1(4, Year - 1, Month).OpeningFVScene1
                        EBIOUT1(0, Year - 1, Month).BmTotalFVatMonthBeginScene2 = EBIOUT1(1, Year - 1, Month).OpeningFVScene2 + EBIOUT1(2, Year - 1, Month).OpeningFVScene2 + EBIOUT1(3, Year - 1, Month).OpeningFVScene2 + EBIOUT1(4, Year - 1, Month).OpeningFVScene2
                        ' The Yield totals use Yield units and NAVs, so they feed only the Yield
                        ' sum at risk and the Yield charge split.
                        EBIOUT1(0, Year - 1, Month).BmTotalFVatMonthBeginYield1 = EBIOUT1(1, Year - 1, Month).OpeningFVYield1 + EBIOUT1(2, Year - 1, Month).OpeningFVYield1 + EBIOUT1(3, Year - 1, Month).OpeningFVYield1 + EBIOUT1(4, Year - 1, Month).OpeningFVYield1
                        EBIOUT1(0, Year - 1, Month).BmTotalFVatMonthBeginYield2 = EBIOUT1(1, Year - 1, Month).OpeningFVYield2 + EBIOUT1(2, Year - 1, Month).OpeningFVYield2 + EBIOUT1(3, Year - 1, Month).OpeningFVYield2 + EBIOUT1(4, Year - 1, Month).OpeningFVYield2

                        ' Sum at risk is death benefit plus SA option, less the fund at month
                        ' start, plus the admin charge, never below 0. The Scene columns add the
                        ' admin charge with tax; the Yield columns subtract it without tax.
                        ' Example: death benefit 1,000,000, fund 300,000, admin 500 and ULIPTax
                        ' 1.1236 give 700,561.80 for Scene and 699,500 for Yield. Once the fund
                        ' exceeds the cover, the charge base is 0.
                        EBIOUT1(0, Year - 1, Month).BmSumAtRiskScene1 = Math.Max(0, EbiInput.DeathBenefit + SAOption - EBIOUT1(0, Year - 1, Month).BmTotalFVatMonthBeginScene1 + EBIOUT1(0, Year - 1, Month).PolicyAdminCharge * ULIPTax)
                        ' Scene2 uses its own fund. In month 1 both Scene funds are 97,752.80,
                        ' which with a cover of 1,000,000 gives 1,000,000 - 97,752.80 + 561.80 =
                        ' 902,809 in each column.
                        EBIOUT1(0, Year - 1, Month).BmSumAtRiskScene2 = Math.Max(0, EbiInput.DeathBenefit + SAOption - EBIOUT1(0, Year - 1, Month).BmTotalFVatMonthBeginScene2 + EBIOUT1(0, Year - 1, Month).PolicyAdminCharge * ULIPTax)
                        ' Yield1 subtracts the untaxed admin charge: 1,000,000 - 98,000 - 500 =
                        ' 901,500 in month 1 of the example. The figure is stored, but the Yield
                        ' mortality charge below is 0 whatever it is.
                        EBIOUT1(0, Year - 1, Month).BmSumAtRiskYield1 = Math.Max(0, EbiInput.DeathBenefit + SAOption - EBIOUT1(0, Year - 1, Month).BmTotalFVatMonthBeginYield1 - EBIOUT1(0, Year - 1, Month).PolicyAdminCharge)
                        EBIOUT1(0, Year - 1, Month).BmSumAtRiskYield2 = Math.Max(0, EbiInput.DeathBenefit + SAOption - EBIOUT1(0, Year - 1, Month).BmTotalFVatMonthBeginYield2 - EBIOUT1(0, Year - 1, Month).PolicyAdminCharge)

                        ' Attained age is the row used in EL_MortalityCharge. Column 1 is used
                        ' only when Gender is exactly "Male"; any other text uses column 2.
                        Dim AttainedAge As Double = EbiInput.Age + Year - 1
                        Dim MortalityChargeFactor As Double
                        If EbiInput.Gender = "Male" Then
                            ' The attained age indexes rows directly, so the mortality table must
                            ' have a row for every age reached over the term.
                            MortalityChargeFactor = ASW.getValueForDArray("EL_MortalityCharge", AttainedAge, 1)
                        Else
                            MortalityChargeFactor = ASW.getValueForDArray("EL_MortalityCharge", AttainedAge, 2)
                        End If

                        ' Dividing by 12000 spreads the table factor per 1000 over twelve months.
                        ' Example: sum at risk 700,000 with factor 2.4 gives 700,000 × 2.4 / 12000
                        ' = 140 a month.
                        EBIOUT1(0, Year - 1, Month).BmMoratalityChargeScene1 = EBIOUT1(0, Year - 1, Month).BmSumAtRiskScene1 * MortalityChargeFactor / 12000
                        EBIOUT1(0, Year - 1, Month).BmMoratalityChargeScene2 = EBIOUT1(0, Year - 1, Month).BmSumAtRiskScene2 * MortalityChargeFactor / 12000
                        ' The yield columns carry no mortality charge and no mortality tax.
                        EBIOUT1(0, Year - 1, Month).BmMoratalityChargeYield1 = 0#
                        EBIOUT1(0, Year - 1, Month).BmMoratalityChargeYield2 = 0#

                        ' Mortality tax is the charge times the part of ULIPTax above 1. Example:
                        ' 140 × 0.1236 = 17.30.
                        EBIOUT1(0, Year - 1, Month).BmMoratalityTaxScene1 = EBIOUT1(0, Year - 1, Month).BmMoratalityChargeScene1 * (ULIPTax - 1)
                        EBIOUT1(0, Year - 1, Month).BmMoratalityTaxScene2 = EBIOUT1(0, Year - 1, Month).BmMoratalityChargeScene2 * (ULIPTax - 1)
                        EBIOUT1(0, Year - 1, Month).BmMoratalityTaxYield1 = 0#
                        EBIOUT1(0, Year - 1, Month).BmMoratalityTaxYield2 = 0#

                        ' BmCharge holds mortality only. The admin charge is added on its own
                        ' where units are deducted.
                        EBIOUT1(0, Year - 1, Month).BmChargeScene1 = EBIOUT1(0, Year - 1, Month).BmMoratalityChargeScene1
                        ' BmCharge feeds both the unit deduction and the yearly mortality total,
                        ' so it must hold mortality only for the admin charge not to be counted
                        ' twice.
                        EBIOUT1(0, Year - 1, Month).BmChargeScene2 = EBIOUT1(0, Year - 1, Month).BmMoratalityChargeScene2
                        EBIOUT1(0, Year - 1, Month).BmChargeYield1 = 0#
                        EBIOUT1(0, Year - 1, Month).BmChargeYield2 = 0#

                        ' Total tax also taxes the top-up mortality, the allocation charge and the
                        ' admin charge. Example: allocation 2,000 and admin 500 with ULIPTax
                        ' 1.1236 add 2,500 × 0.1236 = 309 to the mortality tax.
                        EBIOUT1(0, Year - 1, Month).BmTotalTaxScene1 = EBIOUT1(0, Year - 1, Month).BmMoratalityTaxScene1 + (MortalityTax + EBIOUT1(0, Year - 1, Month).PremiumAllocationCharge + EBIOUT1(0, Year - 1, Month).PolicyAdminCharge) * (ULIPTax - 1)
                        EBIOUT1(0, Year - 1, Month).BmTotalTaxScene2 = EBIOUT1(0, Year - 1, Month).BmMoratalityTaxScene2 + (MortalityTax + EBIOUT1(0, Year - 1, Month).PremiumAllocationCharge + EBIOUT1(0, Year - 1, Month).PolicyAdminCharge) * (ULIPTax - 1)
                        EBIOUT1(0, Year - 1, Month).BmTotalTaxYield1 = 0#
                        EBIOUT1(0, Year - 1, Month).BmTotalTaxYield2 = 0#

                        ' The admin and mortality charges, with tax, are taken from each bucket in
                        ' proportion to its share of the month-start fund. Example: admin 500 and
                        ' mortality 140 give 640 × 1.1236 = 719.10. A bucket holding 40% of the
                        ' fund pays 287.64. Buckets that have matured are skipped so they never
                        ' get a share. The month-start total is the divisor, so a non-zero opening
                        ' fund is assumed.
                        If Year <= 5 Then
                            ' In the worked example the whole charge is (500 + 90.28) × 1.1236 =
                            ' 663.24. Bucket 1 holds 19,550.56 of 97,752.80, so it pays one fifth,
                            ' 132.65.
                            EBIOUT1(1, Year - 1, Month).AbsoluteChargesScene1 = (EBIOUT1(0, Year - 1, Month).PolicyAdminCharge + EBIOUT1(0, Year - 1, Month).BmChargeScene1) * ULIPTax * EBIOUT1(1, Year - 1, Month).OpeningFVScene1 / EBIOUT1(0, Year - 1, Month).BmTotalFVatMonthBeginScene1
                            EBIOUT1(1, Year - 1, Month).AbsoluteChargesScene2 = (EBIOUT1(0, Year - 1, Month).PolicyAdminCharge + EBIOUT1(0, Year - 1, Month).BmChargeScene2) * ULIPTax * EBIOUT1(1, Year - 1, Month).OpeningFVScene2 / EBIOUT1(0, Year - 1, Month).BmTotalFVatMonthBeginScene2
                            ' The Yield charge is the admin charge alone, because BmChargeYield1
                            ' is 0. Bucket 1, holding a fifth of 98,000, pays 500 / 5 = 100.
                            EBIOUT1(1, Year - 1, Month).AbsoluteChargesYield1 = (EBIOUT1(0, Year - 1, Month).PolicyAdminCharge + EBIOUT1(0, Year - 1, Month).BmChargeYield1) * EBIOUT1(1, Year - 1, Month).OpeningFVYield1 / EBIOUT1(0, Year - 1, Month).BmTotalFVatMonthBeginYield1
                            EBIOUT1(1, Year - 1, Month).AbsoluteChargesYield2 = (EBIOUT1(0, Year - 1, Month).PolicyAdminCharge + EBIOUT1(0, Year - 1, Month).BmChargeYield2) * EBIOUT1(1, Year - 1, Month).OpeningFVYield2 / EBIOUT1(0, Year - 1, Month).BmTotalFVatMonthBeginYield2
                        Else
                            EBIOUT1(1, Year - 1, Month).AbsoluteChargesScene1 = 0#
                            EBIOUT1(1, Year - 1, Month).AbsoluteChargesScene2 = 0#
                            EBIOUT1(1, Year - 1, Month).AbsoluteChargesYield1 = 0#
                            EBIOUT1(1, Year - 1, Month).AbsoluteChargesYield2 = 0#
                        End If

                        If Year <= 10 Then
                            ' Bucket 2, holding a tenth of the Scene fund in the example, pays
                            ' 66.32.
                            EBIOUT1(2, Year - 1, Month).AbsoluteChargesScene1 = (EBIOUT1(0, Year - 1, Month).PolicyAdminCharge + EBIOUT1(0, Year - 1, Month).BmChargeScene1) * ULIPTax * EBIOUT1(2, Year - 1, Month).OpeningFVScene1 / EBIOUT1(0, Year - 1, Month).BmTotalFVatMonthBeginScene1
                            EBIOUT1(2, Year - 1, Month).AbsoluteChargesScene2 = (EBIOUT1(0, Year - 1, Month).PolicyAdminCharge + EBIOUT1(0, Year - 1, Month).BmChargeScene2) * ULIPTax * EBIOUT1(2, Year - 1, Month).OpeningFVScene2 / EBIOUT1(0, Year - 1, Month).BmTotalFVatMonthBeginScene2
                            EBIOUT1(2, Year - 1, Month).AbsoluteChargesYield1 = (EBIOUT1(0, Year - 1, Month).PolicyAdminCharge + EBIOUT1(0, Year - 1, Month).BmChargeYield1) * EBIOUT1(2, Year - 1, Month).OpeningFVYield1 / EBIOUT1(0, Year - 1, Month).BmTotalFVatMonthBeginYield1
                            EBIOUT1(2, Year - 1, Month).AbsoluteChargesYield2 = (EBIOUT1(0, Year - 1, Month).PolicyAdminCharge + EBIOUT1(0, Year - 1, Month).BmChargeYield2) * EBIOUT1(2, Year - 1, Month).OpeningFVYield2 / EBIOUT1(0, Year - 1, Month).BmTotalFVatMonthBeginYield2
                        Else
                            EBIOUT1(2, Year - 1, Month).AbsoluteChargesScene1 = 0#
                            EBIOUT1(2, Year - 1, Month).AbsoluteChargesScene2 = 0#
                            EBIOUT1(2, Year - 1, Month).AbsoluteChargesYield1 = 0#
                            EBIOUT1(2, Year - 1, Month).AbsoluteChargesYield2 = 0#
                        End If

                        ' Bucket 3 holds half the fund in the example, so it pays 331.62 in Scene1
                        ' and 250 in Yield1.
                        EBIOUT1(3, Year - 1, Month).AbsoluteChargesScene1 = (EBIOUT1(0, Year - 1, Month).PolicyAdminCharge + EBIOUT1(0, Year - 1, Month).BmChargeScene1) * ULIPTax * EBIOUT1(3, Year - 1, Month).OpeningFVScene1 / EBIOUT1(0, Year - 1, Month).BmTotalFVatMonthBeginScene1
                        EBIOUT1(3, Year - 1, Month).AbsoluteChargesScene2 = (EBIOUT1(0, Year - 1, Month).PolicyAdminCharge + EBIOUT1(0, Year - 1, Month).BmChargeScene2) * ULIPTax * EBIOUT1(3, Year - 1, Month).OpeningFVScene2 / EBIOUT1(0, Year - 1, Month).BmTotalFVatMonthBeginScene2
                        EBIOUT1(3, Year - 1, Month).AbsoluteChargesYield1 = (EBIOUT1(0, Year - 1, Month).PolicyAdminCharge + EBIOUT1(0, Year - 1, Month).BmChargeYield1) * EBIOUT1(3, Year - 1, Month).OpeningFVYield1 / EBIOUT1(0, Year - 1, Month).BmTotalFVatMonthBeginYield1
                        EBIOUT1(3, Year - 1, Month).AbsoluteChargesYield2 = (EBIOUT1(0, Year - 1, Month).PolicyAdminCharge + EBIOUT1(0, Year - 1, Month).BmChargeYield2) * EBIOUT1(3, Year - 1, Month).OpeningFVYield2 / EBIOUT1(0, Year - 1, Month).BmTotalFVatMonthBeginYield2

                        ' The divisor is the sum of all four opening values, and a matured
                        ' bucket's value is 0. When the total is non-zero, the live buckets'
                        ' shares therefore add to 1 and the whole charge is taken.
                        EBIOUT1(4, Year - 1, Month).AbsoluteChargesScene1 = (EBIOUT1(0, Year - 1, Month).PolicyAdminCharge + EBIOUT1(0, Year - 1, Month).BmChargeScene1) * ULIPTax * EBIOUT1(4, Year - 1, Month).OpeningFVScene1 / EBIOUT1(0, Year - 1, Month).BmTotalFVatMonthBeginScene1
                        EBIOUT1(4, Year - 1, Month).AbsoluteChargesScene2 = (EBIOUT1(0, Year - 1, Month).PolicyAdminCharge + EBIOUT1(0, Year - 1, Month).BmChargeScene2) * ULIPTax * EBIOUT1(4, Year - 1, Month).OpeningFVScene2 / EBIOUT1(0, Year - 1, Month).BmTotalFVatMonthBeginScene2
                        EBIOUT1(4, Year - 1, Month).AbsoluteChargesYield1 = (EBIOUT1(0, Year - 1, Month).PolicyAdminCharge + EBIOUT1(0, Year - 1, Month).BmChargeYield1) * EBIOUT1(4, Year - 1, Month).OpeningFVYield1 / EBIOUT1(0, Year - 1, Month).BmTotalFVatMonthBeginYield1
                        EBIOUT1(4, Year - 1, Month).AbsoluteChargesYield2 = (EBIOUT1(0, Year - 1, Month).PolicyAdminCharge + EBIOUT1(0, Year - 1, Month).BmChargeYield2) * EBIOUT1(4, Year - 1, Month).OpeningFVYield2 / EBIOUT1(0, Year - 1, Month).BmTotalFVatMonthBeginYield2

                        ' Charge money becomes units at the opening NAV. A matured bucket deducts
                        ' 0 directly, which avoids dividing by its zero NAV.
                        If Year <= 5 Then
                            ' Example: 132.65 / 10 = 13.265 units leave bucket 1 in the first
                            ' month.
                            EBIOUT1(1, Year - 1, Month).UnitsDeductedScene1 = EBIOUT1(1, Year - 1, Month).AbsoluteChargesScene1 / EBIOUT1(1, Year - 1, Month).ELOpeningNAVScene1
                            EBIOUT1(1, Year - 1, Month).UnitsDeductedScene2 = EBIOUT1(1, Year - 1, Month).AbsoluteChargesScene2 / EBIOUT1(1, Year - 1, Month).ELOpeningNAVScene2
                            EBIOUT1(1, Year - 1, Month).UnitsDeductedYield1 = EBIOUT1(1, Year - 1, Month).AbsoluteChargesYield1 / EBIOUT1(1, Year - 1, Month).ELOpeningNAVYield1
                            EBIOUT1(1, Year - 1, Month).UnitsDeductedYield2 = EBIOUT1(1, Year - 1, Month).AbsoluteChargesYield2 / EBIOUT1(1, Year - 1, Month).ELOpeningNAVYield2
                        Else
                            EBIOUT1(1, Year - 1, Month).UnitsDeductedScene1 = 0#
                            EBIOUT1(1, Year - 1, Month).UnitsDeductedScene2 = 0#
                            EBIOUT1(1, Year - 1, Month).UnitsDeductedYield1 = 0#
                            EBIOUT1(1, Year - 1, Month).UnitsDeductedYield2 = 0#
                        End If

                        If Year <= 10 Then
                            ' Bucket 2 in the example gives up 66.32 / 10 = 6.632 units.
                            EBIOUT1(2, Year - 1, Month).UnitsDeductedScene1 = EBIOUT1(2, Year - 1, Month).AbsoluteChargesScene1 / EBIOUT1(2, Year - 1, Month).ELOpeningNAVScene1
                            EBIOUT1(2, Year - 1, Month).UnitsDeductedScene2 = EBIOUT1(2, Year - 1, Month).AbsoluteChargesScene2 / EBIOUT1(2, Year - 1, Month).ELOpeningNAVScene2
                            EBIOUT1(2, Year - 1, Month).UnitsDeductedYield1 = EBIOUT1(2, Year - 1, Month).AbsoluteChargesYield1 / EBIOUT1(2, Year - 1, Month).ELOpeningNAVYield1
                            EBIOUT1(2, Year - 1, Month).UnitsDeductedYield2 = EBIOUT1(2, Year - 1, Month).AbsoluteChargesYield2 / EBIOUT1(2, Year - 1, Month).ELOpeningNAVYield2
                        Else
                            EBIOUT1(2, Year - 1, Month).UnitsDeductedScene1 = 0#
                            EBIOUT1(2, Year - 1, Month).UnitsDeductedScene2 = 0#
                            EBIOUT1(2, Year - 1, Month).UnitsDeductedYield1 = 0#
                            EBIOUT1(2, Year - 1, Month).UnitsDeductedYield2 = 0#
                        End If

                        ' Bucket 3 in the example gives up 331.62 / 10 = 33.162 units.
                        EBIOUT1(3, Year - 1, Month).UnitsDeductedScene1 = EBIOUT1(3, Year - 1, Month).AbsoluteChargesScene1 / EBIOUT1(3, Year - 1, Month).ELOpeningNAVScene1
                        EBIOUT1(3, Year - 1, Month).UnitsDeductedScene2 = EBIOUT1(3, Year - 1, Month).AbsoluteChargesScene2 / EBIOUT1(3, Year - 1, Month).ELOpeningNAVScene2
                        EBIOUT1(3, Year - 1, Month).UnitsDeductedYield1 = EBIOUT1(3, Year - 1, Month).AbsoluteChargesYield1 / EBIOUT1(3, Year - 1, Month).ELOpeningNAVYield1
                        EBIOUT1(3, Year - 1, Month).UnitsDeductedYield2 = EBIOUT1(3, Year - 1, Month).AbsoluteChargesYield2 / EBIOUT1(3, Year - 1, Month).ELOpeningNAVYield2

                        ' Bucket 4 gives up 132.65 / 10 = 13.265 units.
                        EBIOUT1(4, Year - 1, Month).UnitsDeductedScene1 = EBIOUT1(4, Year - 1, Month).AbsoluteChargesScene1 / EBIOUT1(4, Year - 1, Month).ELOpeningNAVScene1
                        EBIOUT1(4, Year - 1, Month).UnitsDeductedScene2 = EBIOUT1(4, Year - 1, Month).AbsoluteChargesScene2 / EBIOUT1(4, Year - 1, Month).ELOpeningNAVScene2
                        EBIOUT1(4, Year - 1, Month).UnitsDeductedYield1 = EBIOUT1(4, Year - 1, Month).AbsoluteChargesYield1 / EBIOUT1(4, Year - 1, Month).ELOpeningNAVYield1
                        EBIOUT1(4, Year - 1, Month).UnitsDeductedYield2 = EBIOUT1(4, Year - 1, Month).AbsoluteChargesYield2 / EBIOUT1(4, Year - 1, Month).ELOpeningNAVYield2

                        ' Closing units are the opening units less the units taken for charges.
                        EBIOUT1(1, Year - 1, Month).ELFinalUnitsScene1 = EBIOUT1(1, Year - 1, Month).OpeningUnitsScene1 - EBIOUT1(1, Year - 1, Month).UnitsDeductedScene1
                        EBIOUT1(1, Year - 1, Month).ELFinalUnitsScene2 = EBIOUT1(1, Year - 1, Month).OpeningUnitsScene2 - EBIOUT1(1, Year - 1, Month).UnitsDeductedScene2
                        EBIOUT1(1, Year - 1, Month).ELFinalUnitsYield1 = EBIOUT1(1, Year - 1, Month).OpeningUnitsYield1 - EBIOUT1(1, Year - 1, Month).UnitsDeductedYield1
                        EBIOUT1(1, Year - 1, Month).ELFinalUnitsYield2 = EBIOUT1(1, Year - 1, Month).OpeningUnitsYield2 - EBIOUT1(1, Year - 1, Month).UnitsDeductedYield2

                        ' Bucket 2 closes with 977.528 - 6.632 = 970.896 units.
                        EBIOUT1(2, Year - 1, Month).ELFinalUnitsScene1 = EBIOUT1(2, Year - 1, Month).OpeningUnitsScene1 - EBIOUT1(2, Year - 1, Month).UnitsDeductedScene1
                        EBIOUT1(2, Year - 1, Month).ELFinalUnitsScene2 = EBIOUT1(2, Year - 1, Month).OpeningUnitsScene2 - EBIOUT1(2, Year - 1, Month).UnitsDeductedScene2
                        EBIOUT1(2, Year - 1, Month).ELFinalUnitsYield1 = EBIOUT1(2, Year - 1, Month).OpeningUnitsYield1 - EBIOUT1(2, Year - 1, Month).UnitsDeductedYield1
                        EBIOUT1(2, Year - 1, Month).ELFinalUnitsYield2 = EBIOUT1(2, Year - 1, Month).OpeningUnitsYield2 - EBIOUT1(2, Year - 1, Month).UnitsDeductedYield2

                        ' Bucket 3 closes with 4,887.64 - 33.162 = 4,854.478 units.
                        EBIOUT1(3, Year - 1, Month).ELFinalUnitsScene1 = EBIOUT1(3, Year - 1, Month).OpeningUnitsScene1 - EBIOUT1(3, Year - 1, Month).UnitsDeductedScene1
                        EBIOUT1(3, Year - 1, Month).ELFinalUnitsScene2 = EBIOUT1(3, Year - 1, Month).OpeningUnitsScene2 - EBIOUT1(3, Year - 1, Month).UnitsDeductedScene2
                        EBIOUT1(3, Year - 1, Month).ELFinalUnitsYield1 = EBIOUT1(3, Year - 1, Month).OpeningUnitsYield1 - EBIOUT1(3, Year - 1, Month).UnitsDeductedYield1
                        EBIOUT1(3, Year - 1, Month).ELFinalUnitsYield2 = EBIOUT1(3, Year - 1, Month).OpeningUnitsYield2 - EBIOUT1(3, Year - 1, Month).UnitsDeductedYield2

                        ' Bucket 4 closes with 1,955.056 - 13.265 = 1,941.791 units.
                        EBIOUT1(4, Year - 1, Month).ELFinalUnitsScene1 = EBIOUT1(4, Year - 1, Month).OpeningUnitsScene1 - EBIOUT1(4, Year - 1, Month).UnitsDeductedScene1
                        EBIOUT1(4, Year - 1, Month).ELFinalUnitsScene2 = EBIOUT1(4, Year - 1, Month).OpeningUnitsScene2 - EBIOUT1(4, Year - 1, Month).UnitsDeductedScene2
                        EBIOUT1(4, Year - 1, Month).ELFinalUnitsYield1 = EBIOUT1(4, Year - 1, Month).OpeningUnitsYield1 - EBIOUT1(4, Year - 1, Month).UnitsDeductedYield1
                        EBIOUT1(4, Year - 1, Month).ELFinalUnitsYield2 = EBIOUT1(4, Year - 1, Month).OpeningUnitsYield2 - EBIOUT1(4, Year - 1, Month).UnitsDeductedYield2

                        ' Closing value is closing units times final NAV. Admin and mortality
                        ' reduce units, while FMC and guarantee charges reduce NAV.
                        EBIOUT1(1, Year - 1, Month).FinalFVScene1 = EBIOUT1(1, Year - 1, Month).ELFinalUnitsScene1 * EBIOUT1(1, Year - 1, Month).FinalNAVScene1
                        EBIOUT1(1, Year - 1, Month).FinalFVScene2 = EBIOUT1(1, Year - 1, Month).ELFinalUnitsScene2 * EBIOUT1(1, Year - 1, Month).FinalNAVScene2
                        EBIOUT1(1, Year - 1, Month).FinalFVYield1 = EBIOUT1(1, Year - 1, Month).ELFinalUnitsYield1 * EBIOUT1(1, Year - 1, Month).FinalNAVYield1
                        EBIOUT1(1, Year - 1, Month).FinalFVYield2 = EBIOUT1(1, Year - 1, Month).ELFinalUnitsYield2 * EBIOUT1(1, Year - 1, Month).FinalNAVYield2

                        EBIOUT1(2, Year - 1, Month).FinalFVScene1 = EBIOUT1(2, Year - 1, Month).ELFinalUnitsScene1 * EBIOUT1(2, Year - 1, Month).FinalNAVScene1
                        EBIOUT1(2, Year - 1, Month).FinalFVScene2 = EBIOUT1(2, Year - 1, Month).ELFinalUnitsScene2 * EBIOUT1(2, Year - 1, Month).FinalNAVScene2
                        EBIOUT1(2, Year - 1, Month).FinalFVYield1 = EBIOUT1(2, Year - 1, Month).ELFinalUnitsYield1 * EBIOUT1(2, Year - 1, Month).FinalNAVYield1
                        EBIOUT1(2, Year - 1, Month).FinalFVYield2 = EBIOUT1(2, Year - 1, Month).ELFinalUnitsYield2 * EBIOUT1(2, Year - 1, Month).FinalNAVYield2

                        ' Bucket 3 in the example closes at 4,854.478 × 10.0619 = 48,845.27.
                        EBIOUT1(3, Year - 1, Month).FinalFVScene1 = EBIOUT1(3, Year - 1, Month).ELFinalUnitsScene1 * EBIOUT1(3, Year - 1, Month).FinalNAVScene1
                        EBIOUT1(3, Year - 1, Month).FinalFVScene2 = EBIOUT1(3, Year - 1, Month).ELFinalUnitsScene2 * EBIOUT1(3, Year - 1, Month).FinalNAVScene2
                        EBIOUT1(3, Year - 1, Month).FinalFVYield1 = EBIOUT1(3, Year - 1, Month).ELFinalUnitsYield1 * EBIOUT1(3, Year - 1, Month).FinalNAVYield1
                        EBIOUT1(3, Year - 1, Month).FinalFVYield2 = EBIOUT1(3, Year - 1, Month).ELFinalUnitsYield2 * EBIOUT1(3, Year - 1, Month).FinalNAVYield2

                        ' Bucket 4 closes at 1,941.791 × 10.0619 = 19,538.11, the value the next
                        ' month's ratio example uses.
                        EBIOUT1(4, Year - 1, Month).FinalFVScene1 = EBIOUT1(4, Year - 1, Month).ELFinalUnitsScene1 * EBIOUT1(4, Year - 1, Month).FinalNAVScene1
                        EBIOUT1(4, Year - 1, Month).FinalFVScene2 = EBIOUT1(4, Year - 1, Month).ELFinalUnitsScene2 * EBIOUT1(4, Year - 1, Month).FinalNAVScene2
                        EBIOUT1(4, Year - 1, Month).FinalFVYield1 = EBIOUT1(4, Year - 1, Month).ELFinalUnitsYield1 * EBIOUT1(4, Year - 1, Month).FinalNAVYield1
                        EBIOUT1(4, Year - 1, Month).FinalFVYield2 = EBIOUT1(4, Year - 1, Month).ELFinalUnitsYield2 * EBIOUT1(4, Year - 1, Month).FinalNAVYield2

                        ' At the end of year 5, bucket 1 is valued at no less than crtITD per
                        ' unit. At the end of year 10, bucket 2 is valued at no less than CalcITD
                        ' per unit. Only FinalFV is floored; FinalNAV keeps the market figure.
                        ' Example: 1,000 units at a final NAV of 13.90 are valued at 1,000 × 14.43
                        ' = 14,430. The following year the bucket's NAV and units are set to 0, so
                        ' this floored value leaves only through DistributionFunds.
                        If Year = 5 And Month = 12 Then
                            ' The Yield columns are floored too, so the floored amount also
                            ' reaches the Yield fund values and, through them, the yield figures.
                            EBIOUT1(1, Year - 1, Month).FinalFVScene1 = EBIOUT1(1, Year - 1, Month).ELFinalUnitsScene1 * Math.Max(EBIOUT1(1, Year - 1, Month).FinalNAVScene1, crtITD)
                            EBIOUT1(1, Year - 1, Month).FinalFVScene2 = EBIOUT1(1, Year - 1, Month).ELFinalUnitsScene2 * Math.Max(EBIOUT1(1, Year - 1, Month).FinalNAVScene2, crtITD)
                            EBIOUT1(1, Year - 1, Month).FinalFVYield1 = EBIOUT1(1, Year - 1, Month).ELFinalUnitsYield1 * Math.Max(EBIOUT1(1, Year - 1, Month).FinalNAVYield1, crtITD)
                            EBIOUT1(1, Year - 1, Month).FinalFVYield2 = EBIOUT1(1, Year - 1, Month).ELFinalUnitsYield2 * Math.Max(EBIOUT1(1, Year - 1, Month).FinalNAVYield2, crtITD)
                        End If

                        If Year = 10 And Month = 12 Then
                            ' Example: 977.528 units at a final NAV of 18.50 are valued at 977.528
                            ' × 20 = 19,550.56. At a final NAV of 21 the market figure of
                            ' 20,528.09 is kept.
                            EBIOUT1(2, Year - 1, Month).FinalFVScene1 = EBIOUT1(2, Year - 1, Month).ELFinalUnitsScene1 * Math.Max(EBIOUT1(2, Year - 1, Month).FinalNAVScene1, CalcITD)
                            EBIOUT1(2, Year - 1, Month).FinalFVScene2 = EBIOUT1(2, Year - 1, Month).ELFinalUnitsScene2 * Math.Max(EBIOUT1(2, Year - 1, Month).FinalNAVScene2, CalcITD)
                            EBIOUT1(2, Year - 1, Month).FinalFVYield1 = EBIOUT1(2, Year - 1, Month).ELFinalUnitsYield1 * Math.Max(EBIOUT1(2, Year - 1, Month).FinalNAVYield1, CalcITD)
                            EBIOUT1(2, Year - 1, Month).FinalFVYield2 = EBIOUT1(2, Year - 1, Month).ELFinalUnitsYield2 * Math.Max(EBIOUT1(2, Year - 1, Month).FinalNAVYield2, CalcITD)
                        End If

                        ' Per-unit charges times closing units give the money charged this month
                        ' in each bucket. These feed the yearly FMC, guarantee charge and tax
                        ' totals.
                        EBIOUT1(0, Year - 1, Month).SumTotalFMCScene1 = EBIOUT1(1, Year - 1, Month).FMCScene1 * EBIOUT1(1, Year - 1, Month).ELFinalUnitsScene1 + EBIOUT1(2, Year - 1, Month).FMCScene1 * EBIOUT1(2, Year - 1, Month).ELFinalUnitsScene1 + EBIOUT1(3, Year - 1, Month).FMCScene1 * EBIOUT1(3, Year - 1, Month).ELFinalUnitsScene1 + EBIOUT1(4, Year - 1, Month).FMCScene1 * EBIOUT1(4, Year - 1, Month).ELFinalUnitsScene1
                        EBIOUT1(0, Year - 1, Month).SumTotalFMCScene2 = EBIOUT1(1, Year - 1, Month).FMCScene2 * EBIOUT1(1, Year - 1, Month).ELFinalUnitsScene2 + EBIOUT1(2, Year - 1, Month).FMCScene2 * EBIOUT1(2, Year - 1, Month).ELFinalUnitsScene2 + EBIOUT1(3, Year - 1, Month).FMCScene2 * EBIOUT1(3, Year - 1, Month).ELFinalUnitsScene2 + EBIOUT1(4, Year - 1, Month).FMCScene2 * EBIOUT1(4, Year - 1, Month).ELFinalUnitsScene2
                        EBIOUT1(0, Year - 1, Month).SumTotalFMCYield1 = EBIOUT1(1, Year - 1, Month).FMCYield1 * EBIOUT1(1, Year - 1, Month).ELFinalUnitsYield1 + EBIOUT1(2, Year - 1, Month).FMCYield1 * EBIOUT1(2, Year - 1, Month).ELFinalUnitsYield1 + EBIOUT1(3, Year - 1, Month).FMCYield1 * EBIOUT1(3, Year - 1, Month).ELFinalUnitsYield1 + EBIOUT1(4, Year - 1, Month).FMCYield1 * EBIOUT1(4, Year - 1, Month).ELFinalUnitsYield1
                        EBIOUT1(0, Year - 1, Month).SumTotalFMCYield2 = EBIOUT1(1, Year - 1, Month).FMCYield2 * EBIOUT1(1, Year - 1, Month).ELFinalUnitsYield2 + EBIOUT1(2, Year - 1, Month).FMCYield2 * EBIOUT1(2, Year - 1, Month).ELFinalUnitsYield2 + EBIOUT1(3, Year - 1, Month).FMCYield2 * EBIOUT1(3, Year - 1, Month).ELFinalUnitsYield2 + EBIOUT1(4, Year - 1, Month).FMCYield2 * EBIOUT1(4, Year - 1, Month).ELFinalUnitsYield2

                        ' In the Scene columns this gives the money taken as guarantee charge. The
                        ' Yield sums come to 0 because GCYield is 0 in every bucket.
                        EBIOUT1(0, Year - 1, Month).SumTotalGCScene1 = EBIOUT1(1, Year - 1, Month).GCScene1 * EBIOUT1(1, Year - 1, Month).ELFinalUnitsScene1 + EBIOUT1(2, Year - 1, Month).GCScene1 * EBIOUT1(2, Year - 1, Month).ELFinalUnitsScene1 + EBIOUT1(3, Year - 1, Month).GCScene1 * EBIOUT1(3, Year - 1, Month).ELFinalUnitsScene1 + EBIOUT1(4, Year - 1, Month).GCScene1 * EBIOUT1(4, Year - 1, Month).ELFinalUnitsScene1
                        EBIOUT1(0, Year - 1, Month).SumTotalGCScene2 = EBIOUT1(1, Year - 1, Month).GCScene2 * EBIOUT1(1, Year - 1, Month).ELFinalUnitsScene2 + EBIOUT1(2, Year - 1, Month).GCScene2 * EBIOUT1(2, Year - 1, Month).ELFinalUnitsScene2 + EBIOUT1(3, Year - 1, Month).GCScene2 * EBIOUT1(3, Year - 1, Month).ELFinalUnitsScene2 + EBIOUT1(4, Year - 1, Month).GCScene2 * EBIOUT1(4, Year - 1, Month).ELFinalUnitsScene2
                        EBIOUT1(0, Year - 1, Month).SumTotalGCYield1 = EBIOUT1(1, Year - 1, Month).GCYield1 * EBIOUT1(1, Year - 1, Month).ELFinalUnitsYield1 + EBIOUT1(2, Year - 1, Month).GCYield1 * EBIOUT1(2, Year - 1, Month).ELFinalUnitsYield1 + EBIOUT1(3, Year - 1, Month).GCYield1 * EBIOUT1(3, Year - 1, Month).ELFinalUnitsYield1 + EBIOUT1(4, Year - 1, Month).GCYield1 * EBIOUT1(4, Year - 1, Month).ELFinalUnitsYield1
                        EBIOUT1(0, Year - 1, Month).SumTotalGCYield2 = EBIOUT1(1, Year - 1, Month).GCYield2 * EBIOUT1(1, Year - 1, Month).ELFinalUnitsYield2 + EBIOUT1(2, Year - 1, Month).GCYield2 * EBIOUT1(2, Year - 1, Month).ELFinalUnitsYield2 + EBIOUT1(3, Year - 1, Month).GCYield2 * EBIOUT1(3, Year - 1, Month).ELFinalUnitsYield2 + EBIOUT1(4, Year - 1, Month).GCYield2 * EBIOUT1(4, Year - 1, Month).ELFinalUnitsYield2

                        ' TaxOnTotalFMC already covers both FMC and guarantee charge, so this is
                        ' the whole per-unit tax turned into money: 0.00272 × 4,854.478 = 13.20
                        ' for bucket 3.
                        EBIOUT1(0, Year - 1, Month).TotalTaxOnFMCScene1 = EBIOUT1(1, Year - 1, Month).TaxOnTotalFMCScene1 * EBIOUT1(1, Year - 1, Month).ELFinalUnitsScene1 + EBIOUT1(2, Year - 1, Month).TaxOnTotalFMCScene1 * EBIOUT1(2, Year - 1, Month).ELFinalUnitsScene1 + EBIOUT1(3, Year - 1, Month).TaxOnTotalFMCScene1 * EBIOUT1(3, Year - 1, Month).ELFinalUnitsScene1 + EBIOUT1(4, Year - 1, Month).TaxOnTotalFMCScene1 * EBIOUT1(4, Year - 1, Month).ELFinalUnitsScene1
                        EBIOUT1(0, Year - 1, Month).TotalTaxOnFMCScene2 = EBIOUT1(1, Year - 1, Month).TaxOnTotalFMCScene2 * EBIOUT1(1, Year - 1, Month).ELFinalUnitsScene2 + EBIOUT1(2, Year - 1, Month).TaxOnTotalFMCScene2 * EBIOUT1(2, Year - 1, Month).ELFinalUnitsScene2 + EBIOUT1(3, Year - 1, Month).TaxOnTotalFMCScene2 * EBIOUT1(3, Year - 1, Month).ELFinalUnitsScene2 + EBIOUT1(4, Year - 1, Month).TaxOnTotalFMCScene2 * EBIOUT1(4, Year - 1, Month).ELFinalUnitsScene2
                        EBIOUT1(0, Year - 1, Month).TotalTaxOnFMCYield1 = EBIOUT1(1, Year - 1, Month).TaxOnTotalFMCYield1 * EBIOUT1(1, Year - 1, Month).ELFinalUnitsYield1 + EBIOUT1(2, Year - 1, Month).TaxOnTotalFMCYield1 * EBIOUT1(2, Year - 1, Month).ELFinalUnitsYield1 + EBIOUT1(3, Year - 1, Month).TaxOnTotalFMCYield1 * EBIOUT1(3, Year - 1, Month).ELFinalUnitsYield1 + EBIOUT1(4, Year - 1, Month).TaxOnTotalFMCYield1 * EBIOUT1(4, Year - 1, Month).ELFinalUnitsYield1
                        EBIOUT1(0, Year - 1, Month).TotalTaxOnFMCYield2 = EBIOUT1(1, Year - 1, Month).TaxOnTotalFMCYield2 * EBIOUT1(1, Year - 1, Month).ELFinalUnitsYield2 + EBIOUT1(2, Year - 1, Month).TaxOnTotalFMCYield2 * EBIOUT1(2, Year - 1, Month).ELFinalUnitsYield2 + EBIOUT1(3, Year - 1, Month).TaxOnTotalFMCYield2 * EBIOUT1(3, Year - 1, Month).ELFinalUnitsYield2 + EBIOUT1(4, Year - 1, Month).TaxOnTotalFMCYield2 * EBIOUT1(4, Year - 1, Month).ELFinalUnitsYield2

                        ' The fund total before loyalty feeds the December loyalty average and is
                        ' the base the loyalty amount is added to.
                        EBIOUT1(0, Year - 1, Month).TotalFVBeforeLAScene1 = EBIOUT1(1, Year - 1, Month).FinalFVScene1 + EBIOUT1(2, Year - 1, Month).FinalFVScene1 + EBIOUT1(3, Year - 1, Month).FinalFVScene1 + EBIOUT1(4, Year - 1, Month).FinalFVScene1
                        EBIOUT1(0, Year - 1, Month).TotalFVBeforeLAScene2 = EBIOUT1(1, Year - 1, Month).FinalFVScene2 + EBIOUT1(2, Year - 1, Month).FinalFVScene2 + EBIOUT1(3, Year - 1, Month).FinalFVScene2 + EBIOUT1(4, Year - 1, Month).FinalFVScene2
                        EBIOUT1(0, Year - 1, Month).TotalFVBeforeLAYield1 = EBIOUT1(1, Year - 1, Month).FinalFVYield1 + EBIOUT1(2, Year - 1, Month).FinalFVYield1 + EBIOUT1(3, Year - 1, Month).FinalFVYield1 + EBIOUT1(4, Year - 1, Month).FinalFVYield1
                        EBIOUT1(0, Year - 1, Month).TotalFVBeforeLAYield2 = EBIOUT1(1, Year - 1, Month).FinalFVYield2 + EBIOUT1(2, Year - 1, Month).FinalFVYield2 + EBIOUT1(3, Year - 1, Month).FinalFVYield2 + EBIOUT1(4, Year - 1, Month).FinalFVYield2

                        ' FMCChargeOld is the loyalty rate: 2.5 per 1000 up to year 10 and 6 per
                        ' 1000 from year 11.
                        Dim FMCChargeOld As Double
                        ' Year 10 still uses 2.5 per 1000, and the switch comes in year 11.
                        If Year <= 10 Then
                            FMCChargeOld = 2.5 / 1000
                        Else
                            FMCChargeOld = 6 / 1000
                        End If

                        ' From year 6, each December adds a loyalty amount. It is the average of
                        ' the twelve month-end totals before loyalty, times FMCChargeOld. Example:
                        ' month-end totals averaging 500,000 give 1,250 in year 8 (2.5 per 1000)
                        ' and 3,000 in year 12 (6 per 1000). The addition is not turned into units
                        ' here; it enters buckets 3 and 4 the next month through
                        ' DistributionFunds.
                        If Year > 5 And Month = 12 Then
                            EBIOUT1(0, Year - 1, Month).LoyaltyAdditionScene1 = (EBIOUT1(0, Year - 1, 1).TotalFVBeforeLAScene1 + EBIOUT1(0, Year - 1, 2).TotalFVBeforeLAScene1 + EBIOUT1(0, Year - 1, 3).TotalFVBeforeLAScene1 + EBIOUT1(0, Year - 1, 4).TotalFVBeforeLAScene1 + EBIOUT1(0, Year - 1, 5).TotalFVBeforeLAScene1 + EBIOUT1(0, Year - 1, 6).TotalFVBeforeLAScene1 + EBIOUT1(0, Year - 1, 7).TotalFVBeforeLAScene1 + EBIOUT1(0, Year - 1, 8).TotalFVBeforeLAScene1 + EBIOUT1(0, Year - 1, 9).TotalFVBeforeLAScene1 + EBIOUT1(0, Year - 1, 10).TotalFVBeforeLAScene1 + EBIOUT1(0, Year - 1, 11).TotalFVBeforeLAScene1 + EBIOUT1(0, Year - 1, 12).TotalFVBeforeLAScene1) / 12 * FMCChargeOld
                            EBIOUT1(0, Year - 1, Month).LoyaltyAdditionScene2 = (EBIOUT1(0, Year - 1, 1).TotalFVBeforeLAScene2 + EBIOUT1(0, Year - 1, 2).TotalFVBeforeLAScene2 + EBIOUT1(0, Year - 1, 3).TotalFVBeforeLAScene2 + EBIOUT1(0, Year - 1, 4).TotalFVBeforeLAScene2 + EBIOUT1(0, Year - 1, 5).TotalFVBeforeLAScene2 + EBIOUT1(0, Year - 1, 6).TotalFVBeforeLAScene2 + EBIOUT1(0, Year - 1, 7).TotalFVBeforeLAScene2 + EBIOUT1(0, Year - 1, 8).TotalFVBeforeLAScene2 + EBIOUT1(0, Year - 1, 9).TotalFVBeforeLAScene2 + EBIOUT1(0, Year - 1, 10).TotalFVBeforeLAScene2 + EBIOUT1(0, Year - 1, 11).TotalFVBeforeLAScene2 + EBIOUT1(0, Year - 1, 12).TotalFVBeforeLAScene2) / 12 * FMCChargeOld
                            EBIOUT1(0, Year - 1, Month).LoyaltyAdditionYield1 = (EBIOUT1(0, Year - 1, 1).TotalFVBeforeLAYield1 + EBIOUT1(0, Year - 1, 2).TotalFVBeforeLAYield1 + EBIOUT1(0, Year - 1, 3).TotalFVBeforeLAYield1 + EBIOUT1(0, Year - 1, 4).TotalFVBeforeLAYield1 + EBIOUT1(0, Year - 1, 5).TotalFVBeforeLAYield1 + EBIOUT1(0, Year - 1, 6).TotalFVBeforeLAYield1 + EBIOUT1(0, Year - 1, 7).TotalFVBeforeLAYield1 + EBIOUT1(0, Year - 1, 8).TotalFVBeforeLAYield1 + EBIOUT1(0, Year - 1, 9).TotalFVBeforeLAYield1 + EBIOUT1(0, Year - 1, 10).TotalFVBeforeLAYield1 + EBIOUT1(0, Year - 1, 11).TotalFVBeforeLAYield1 + EBIOUT1(0, Year - 1, 12).TotalFVBeforeLAYield1) / 12 * FMCChargeOld
                            EBIOUT1(0, Year - 1, Month).LoyaltyAdditionYield2 = (EBIOUT1(0, Year - 1, 1).TotalFVBeforeLAYield2 + EBIOUT1(0, Year - 1, 2).TotalFVBeforeLAYield2 + EBIOUT1(0, Year - 1, 3).TotalFVBeforeLAYield2 + EBIOUT1(0, Year - 1, 4).TotalFVBeforeLAYield2 + EBIOUT1(0, Year - 1, 5).TotalFVBeforeLAYield2 + EBIOUT1(0, Year - 1, 6).TotalFVBeforeLAYield2 + EBIOUT1(0, Year - 1, 7).TotalFVBeforeLAYield2 + EBIOUT1(0, Year - 1, 8).TotalFVBeforeLAYield2 + EBIOUT1(0, Year - 1, 9).TotalFVBeforeLAYield2 + EBIOUT1(0, Year - 1, 10).TotalFVBeforeLAYield2 + EBIOUT1(0, Year - 1, 11).TotalFVBeforeLAYield2 + EBIOUT1(0, Year - 1, 12).TotalFVBeforeLAYield2) / 12 * FMCChargeOld
                        Else
                            EBIOUT1(0, Year - 1, Month).LoyaltyAdditionScene1 = 0#
                            EBIOUT1(0, Year - 1, Month).LoyaltyAdditionScene2 = 0#
                            EBIOUT1(0, Year - 1, Month).LoyaltyAdditionYield1 = 0#
                            EBIOUT1(0, Year - 1, Month).LoyaltyAdditionYield2 = 0#
                        End If

                        ' SumFinalFV is the reported month-end fund, including any loyalty
                        ' addition.
                        EBIOUT1(0, Year - 1, Month).SumFinalFVScene1 = EBIOUT1(0, Year - 1, Month).TotalFVBeforeLAScene1 + EBIOUT1(0, Year - 1, Month).LoyaltyAdditionScene1
                        EBIOUT1(0, Year - 1, Month).SumFinalFVScene2 = EBIOUT1(0, Year - 1, Month).TotalFVBeforeLAScene2 + EBIOUT1(0, Year - 1, Month).LoyaltyAdditionScene2
                        EBIOUT1(0, Year - 1, Month).SumFinalFVYield1 = EBIOUT1(0, Year - 1, Month).TotalFVBeforeLAYield1 + EBIOUT1(0, Year - 1, Month).LoyaltyAdditionYield1
                        EBIOUT1(0, Year - 1, Month).SumFinalFVYield2 = EBIOUT1(0, Year - 1, Month).TotalFVBeforeLAYield2 + EBIOUT1(0, Year - 1, Month).LoyaltyAdditionYield2

                        ' These are declared with an initialiser, so unlike the earlier loop-body
                        ' locals they are reset to 0 on every pass. A month that is not a maturity
                        ' December therefore passes on no bucket value.
                        Dim Tmp_FinalFVForFund2Scene1 As Double = 0
                        Dim Tmp_FinalFVForFund2Scene2 As Double = 0
                        Dim Tmp_FinalFVForFund2Yield1 As Double = 0
                        Dim Tmp_FinalFVForFund2Yield2 As Double = 0

                        ' A guarantee bucket matures only in December of year 5 (bucket 1) or year
                        ' 10 (bucket 2). Its floored value is passed on through DistributionFunds.
                        ' The two checks can never both hold, so their order does not matter. In
                        ' every other month the temporary values stay 0.
                        If Year = 10 And Month = 12 Then
                            ' Bucket 2's floored December value of year 10 is picked up here, for
                            ' example 19,550.56 from the floor.
                            Tmp_FinalFVForFund2Scene1 = EBIOUT1(2, Year - 1, Month).FinalFVScene1
                            Tmp_FinalFVForFund2Scene2 = EBIOUT1(2, Year - 1, Month).FinalFVScene2
                            Tmp_FinalFVForFund2Yield1 = EBIOUT1(2, Year - 1, Month).FinalFVYield1
                            Tmp_FinalFVForFund2Yield2 = EBIOUT1(2, Year - 1, Month).FinalFVYield2
                        End If
                        If Year = 5 And Month = 12 Then
                            ' In year 5 this takes bucket 1's floored value, for example the
                            ' 14,430 from 1,000 units.
                            Tmp_FinalFVForFund2Scene1 = EBIOUT1(1, Year - 1, Month).FinalFVScene1
                            Tmp_FinalFVForFund2Scene2 = EBIOUT1(1, Year - 1, Month).FinalFVScene2
                            Tmp_FinalFVForFund2Yield1 = EBIOUT1(1, Year - 1, Month).FinalFVYield1
                            Tmp_FinalFVForFund2Yield2 = EBIOUT1(1, Year - 1, Month).FinalFVYield2
                        End If
                        ' From year 5 every December produces a distribution. In year 5 it holds
                        ' only the floored bucket 1 value, because loyalty additions start after
                        ' year 5. In year 10 it holds the floored bucket 2 value plus that year's
                        ' loyalty addition. In any other year it holds the loyalty addition alone.
                        ' The last December's distribution is not reinvested because the loop
                        ' ends, but SumFinalFV already includes that loyalty addition.
                        If Year >= 5 And Month = 12 Then
                            ' Example: year 5 gives 14,430 + 0 = 14,430. A year-8 December with a
                            ' loyalty of 1,250 gives 1,250, and the next month splits that across
                            ' buckets 3 and 4 by their fund-value ratios.
                            EBIOUT1(0, Year - 1, Month).DistributionFundsScene1 = EBIOUT1(0, Year - 1, Month).LoyaltyAdditionScene1 + Tmp_FinalFVForFund2Scene1
                            EBIOUT1(0, Year - 1, Month).DistributionFundsScene2 = EBIOUT1(0, Year - 1, Month).LoyaltyAdditionScene2 + Tmp_FinalFVForFund2Scene2
                            EBIOUT1(0, Year - 1, Month).DistributionFundsYield1 = EBIOUT1(0, Year - 1, Month).LoyaltyAdditionYield1 + Tmp_FinalFVForFund2Yield1
                            EBIOUT1(0, Year - 1, Month).DistributionFundsYield2 = EBIOUT1(0, Year - 1, Month).LoyaltyAdditionYield2 + Tmp_FinalFVForFund2Yield2
                        Else
                            EBIOUT1(0, Year - 1, Month).DistributionFundsScene1 = 0#
                            EBIOUT1(0, Year - 1, Month).DistributionFundsScene2 = 0#
                            EBIOUT1(0, Year - 1, Month).DistributionFundsYield1 = 0#
                            EBIOUT1(0, Year - 1, Month).DistributionFundsYield2 = 0#
                        End If
                        ' The slot is cleared here and set to this month's premium outflow at the
                        ' end of the month.
                        TmpIRR_Array((Year - 1) * 12 + Month - 1) = 0.0#

                        ' These fields accumulate twelve monthly values into the yearly summary.
                        EBIOUT(Year - 1).PolicyAdminCharge += EBIOUT1(0, Year - 1, Month).PolicyAdminCharge
                        ' Only the Scene mortality is totalled, and the Yield mortality is 0 in
                        ' any case. Twelve months at about 90 give a yearly figure near 1,080
                        ' before rounding.
                        EBIOUT(Year - 1).MortalityChargeScene1 += EBIOUT1(0, Year - 1, Month).BmChargeScene1
                        EBIOUT(Year - 1).MortalityChargeScene2 += EBIOUT1(0, Year - 1, Month).BmChargeScene2

                        ' These money totals come from the bucket sums. They reach the report as
                        ' the yearly FMC and guarantee charge, and they are added back in
                        ' FundBeforeFMC.
                        EBIOUT(Year - 1).FMCScene1 += EBIOUT1(0, Year - 1, Month).SumTotalFMCScene1
                        EBIOUT(Year - 1).FMCScene2 += EBIOUT1(0, Year - 1, Month).SumTotalFMCScene2
                        EBIOUT(Year - 1).GuranteedChargeScene1 += EBIOUT1(0, Year - 1, Month).SumTotalGCScene1
                        EBIOUT(Year - 1).GuranteedChargeScene2 += EBIOUT1(0, Year - 1, Month).SumTotalGCScene2
                        ' Yearly tax is the policy-level tax plus the tax on FMC and guarantee
                        ' charges in all buckets.
                        EBIOUT(Year - 1).Servicetax1 += EBIOUT1(0, Year - 1, Month).BmTotalTaxScene1 + EBIOUT1(0, Year - 1, Month).TotalTaxOnFMCScene1
                        EBIOUT(Year - 1).Servicetax2 += EBIOUT1(0, Year - 1, Month).BmTotalTaxScene2 + EBIOUT1(0, Year - 1, Month).TotalTaxOnFMCScene2

                        ' Loyalty is non-zero only in December, so the yearly total equals that
                        ' single December amount.
                        EBIOUT(Year - 1).LoyaltyAdditionScene1 += EBIOUT1(0, Year - 1, Month).LoyaltyAdditionScene1
                        EBIOUT(Year - 1).LoyaltyAdditionScene2 += EBIOUT1(0, Year - 1, Month).LoyaltyAdditionScene2
                        ' Fund value is taken from December only.
                        If Month = 12 Then
                            EBIOUT(Year - 1).FundValueScene1 = EBIOUT1(0, Year - 1, Month).SumFinalFVScene1
                            EBIOUT(Year - 1).FundValueScene2 = EBIOUT1(0, Year - 1, Month).SumFinalFVScene2
                            ' Surrender value is 0 before year 5 and equals the fund value from
                            ' year 5.
                            If Year >= 5 Then
                                EBIOUT(Year - 1).SurrenderValueScene1 = EBIOUT(Year - 1).FundValueScene1
                                EBIOUT(Year - 1).SurrenderValueScene2 = EBIOUT(Year - 1).FundValueScene2
                            Else
                                EBIOUT(Year - 1).SurrenderValueScene1 = 0#
                                EBIOUT(Year - 1).SurrenderValueScene2 = 0#
                            End If
                        End If

                        ' Death benefit is the higher of the sum assured plus SA option and the
                        ' fund value. It is recomputed every month; the value left after month 12
                        ' uses the December fund value.
                        EBIOUT(Year - 1).DeathBenefitScene1 = Math.Max(dSumAssured + SAOption, EBIOUT(Year - 1).FundValueScene1)
                        EBIOUT(Year - 1).DeathBenefitScene2 = Math.Max(dSumAssured + SAOption, EBIOUT(Year - 1).FundValueScene2)

                        ' Fund before FMC adds back the year's FMC and guarantee charges and
                        ' removes the loyalty addition. Only the month-12 result is kept.
                        EBIOUT(Year - 1).FundBeforeFMCScene1 = EBIOUT(Year - 1).FundValueScene1 + EBIOUT(Year - 1).FMCScene1 + EBIOUT(Year - 1).GuranteedChargeScene1 - EBIOUT(Year - 1).LoyaltyAdditionScene1
                        ' Example: a fund of 500,000 with an FMC of 4,000, a guarantee charge of
                        ' 1,000 and a loyalty of 1,250 gives 503,750.
                        EBIOUT(Year - 1).FundBeforeFMCScene2 = EBIOUT(Year - 1).FundValueScene2 + EBIOUT(Year - 1).FMCScene2 + EBIOUT(Year - 1).GuranteedChargeScene2 - EBIOUT(Year - 1).LoyaltyAdditionScene2

                        ' The yearly premium is taken from month 1 and includes the top-up.
                        If Month = 1 Then
                            EBIOUT(Year - 1).AnnualPremium = EBIOUT1(0, Year - 1, Month).AnnualPremium + EBIOUT(Year - 1).TopUp
                        End If
                        ' All twelve months are summed, so the yearly commission is the sum of the
                        ' rate times each month's AnnualPremium. A year whose AnnualPremium is
                        ' non-zero only in month 1 shows that single month's commission.
                        EBIOUT(Year - 1).AgentCommisiondScene1 += EBIOUT1(0, Year - 1, Month).AgentCommisiondScene1
                        EBIOUT(Year - 1).AgentCommisiondScene2 += EBIOUT1(0, Year - 1, Month).AgentCommisiondScene2
                        ' The yearly allocation charge includes the top-up mortality counted in
                        ' month 1.
                        EBIOUT(Year - 1).PremiumAllocationCharge += EBIOUT1(0, Year - 1, Month).PremiumAllocationCharge + MortalityScene1
                        ' Each month overwrites these, so December's yield fund values remain.
                        EBIOUT(Year - 1).FundValueForYieldScene1 = EBIOUT1(0, Year - 1, Month).SumFinalFVYield1
                        EBIOUT(Year - 1).FundValueForYieldScene2 = EBIOUT1(0, Year - 1, Month).SumFinalFVYield2

                        TmpIRR_Array((Year - 1) * 12 + Month - 1) = 0.0#
                        ' Premium flows are negative from the holder's side. The closing fund
                        ' value set after the loops is the positive flow.
                        TmpIRR_Array((Year - 1) * 12 + Month - 1) = -1.0# * (EBIOUT1(0, Year - 1, Month).AnnualPremium + EBIOUT1(0, Year - 1, Month).TopUp)
                    Next

                    EBIOUT(Year - 1).AnnualPremium = EBIOUT(Year - 1).AnnualPremium
                    ' Math.Round uses banker's rounding by default, so 2.5 becomes 2 and 3.5
                    ' becomes 4.
                    EBIOUT(Year - 1).PremiumAllocationCharge = Math.Round(EBIOUT(Year - 1).PremiumAllocationCharge)
                    EBIOUT(Year - 1).AmountAvailableForInvestment = EBIOUT(Year - 1).AmountAvailableForInvestment
                    ' Mortality is rounded once per year, after the unrounded months are summed.
                    ' Twelve charges of 90.28 therefore become 1,083, not twelve rounded 90s.
                    EBIOUT(Year - 1).MortalityChargeScene1 = Math.Round(EBIOUT(Year - 1).MortalityChargeScene1)
                    EBIOUT(Year - 1).MortalityChargeScene2 = Math.Round(EBIOUT(Year - 1).MortalityChargeScene2)
                    EBIOUT(Year - 1).PolicyAdminCharge = Math.Round(EBIOUT(Year - 1).PolicyAdminCharge)
                    ' Guarantee charge and FMC are money totals at this point and are rounded to
                    ' whole units like the other yearly charges.
                    EBIOUT(Year - 1).GuranteedChargeScene1 = Math.Round(EBIOUT(Year - 1).GuranteedChargeScene1)
                    EBIOUT(Year - 1).GuranteedChargeScene2 = Math.Round(EBIOUT(Year - 1).GuranteedChargeScene2)
                    EBIOUT(Year - 1).FMCScene1 = Math.Round(EBIOUT(Year - 1).FMCScene1)
                    EBIOUT(Year - 1).FMCScene2 = Math.Round(EBIOUT(Year - 1).FMCScene2)

                    ' AdditionToFund is the rounded yearly loyalty, so 1,249.60 shows as 1,250.
                    ' The unrounded loyalty field is kept alongside it.
                    EBIOUT(Year - 1).AdditionToFundScene1 = Math.Round(EBIOUT(Year - 1).LoyaltyAdditionScene1)
                    EBIOUT(Year - 1).AdditionToFundScene2 = Math.Round(EBIOUT(Year - 1).LoyaltyAdditionScene2)
                    ' SurrenderValue was copied from the unrounded fund value, so after this line
                    ' the two can differ by less than one until the report rounds the surrender
                    ' value as well.
                    EBIOUT(Year - 1).FundValueScene1 = Math.Round(EBIOUT(Year - 1).FundValueScene1)
                    EBIOUT(Year - 1).FundValueScene2 = Math.Round(EBIOUT(Year - 1).FundValueScene2)
                    EBIOUT(Year - 1).FundBeforeFMCScene1 = Math.Round(EBIOUT(Year - 1).FundBeforeFMCScene1)
                    EBIOUT(Year - 1).FundBeforeFMCScene2 = Math.Round(EBIOUT(Year - 1).FundBeforeFMCScene2)

                    ' Without tax, the yearly tax is shown as 0 whatever was accumulated. Negative
                    ' totals are clipped to 0 below.
                    If EbiInput.ServiceTaxNotApplicable = False Then
                        EBIOUT(Year - 1).Servicetax1 = Math.Round(EBIOUT(Year - 1).Servicetax1)
                        EBIOUT(Year - 1).Servicetax2 = Math.Round(EBIOUT(Year - 1).Servicetax2)
                    Else
                        EBIOUT(Year - 1).Servicetax1 = 0#
                        EBIOUT(Year - 1).Servicetax2 = 0#
                    End If

                    If EBIOUT(Year - 1).Servicetax1 < 0# Then EBIOUT(Year - 1).Servicetax1 = 0#
                    If EBIOUT(Year - 1).Servicetax2 < 0# Then EBIOUT(Year - 1).Servicetax2 = 0#

                    EBIOUT(Year - 1).SurrenderValueScene1 = EBIOUT(Year - 1).SurrenderValueScene1
                    EBIOUT(Year - 1).SurrenderValueScene2 = EBIOUT(Year - 1).SurrenderValueScene2

                    ' The final year's rounded fund values become the annuity purchase prices and
                    ' the "+" row values.
                    If Year = EbiInput.Term Then
                        ' Both values taken here are already rounded to whole units, so the
                        ' annuity and the purchase price start from a whole number.
                        SurrenderScene2 = EBIOUT(Year - 1).FundValueScene2
                        SurrenderScene1 = EBIOUT(Year - 1).FundValueScene1
                    End If
                Next
                ' After both loops finish, Year is Term + 1 and Month is 13. This index is
                ' therefore (Term - 1) * 12 + 12 = Term * 12, the one slot after the monthly
                ' premium flows. TmpIRR_Array was sized Term * 12 + 1 to hold it. The last
                ' December's fund value in the Yield1 column becomes the closing inflow. Example:
                ' with Term = 10 the premiums sit in slots 0 to 119 and the fund value goes in
                ' slot 120. Any change to how the loops end, or to their counters, moves this
                ' index.
                TmpIRR_Array((Year - 2) * 12 + Month - 1) = EBIOUT(Year - 2).FundValueForYieldScene1
                ' IRR works on the monthly flows, so it returns a monthly rate. (1 + r) ^ 12 - 1
                ' turns that into an annual rate, which is shown as a percent to two places.
                ' Example: r = 0.006 gives 1.006 ^ 12 - 1 ≈ 0.0744, so Yield6 = 7.44.
                ' Financial.IRR needs at least one negative and one positive value in the array.
                ' Without them it throws, and the outer handler shows the message and no report is
                ' made.
                Yield6 = Math.Round(((1 + IRR(TmpIRR_Array, 0)) ^ 12 - 1) * 100, 2)
                ' Only the closing slot is replaced here, now with the Yield2 fund value. All the
                ' premium outflows stay as they were, so the two yields share one payment stream
                ' and differ only in the end value.
                TmpIRR_Array((Year - 2) * 12 + Month - 1) = EBIOUT(Year - 2).FundValueForYieldScene2
                Yield10 = Math.Round(((1 + IRR(TmpIRR_Array, 0)) ^ 12 - 1) * 100, 2)

                ' The yields are computed before this call, so they use the values as they stood
                ' then.
                For Each tt As EBIOutputParameters In EBIOUT
                    tt.Round()
                Next

            Catch exp1 As System.Exception
                Throw exp1
            End Try
            ' SurrenderScene2 is the Growth_6 fund and SurrenderScene1 the Growth_10 fund, so each
            ' annuity matches its report column.
            Dim Annuity_Scene6 As Double = Calculation_Annuaty(SurrenderScene2, EbiInput.Term)
            Dim Annuity_Scene10 As Double = Calculation_Annuaty(SurrenderScene1, EbiInput.Term)

            ' A spouse age above 60 is replaced by the holder's age less 5. Convert.ToInt64 throws
            ' on non-numeric text, which goes to the outer handler.
            If Convert.ToInt64(txtPODSpouseAge.Text) > 60 Then
                ' Age here is a class member, not EbiInput.Age. Example: a typed spouse age of 65
                ' with a holder aged 62 gives 57.
                intSpouseAge = Age - 5
            Else
                ' The text is converted a second time here, so a typed 58 is used as 58.
                intSpouseAge = Convert.ToInt64(txtPODSpouseAge.Text)
            End If
            ' DataSet.Clone copies the table structure without any rows, so every table starts
            ' empty and row 0 is the first row added.
            Dim ds_new As DataSet = create_dataSet().Clone
            Dim Dr As DataRow = ds_new.Tables("EBIResponse").NewRow
            ds_new.Tables("EBIResponse").Rows.Add(Dr)
            ' Rows(0) is the row just added.
            With ds_new.Tables("EBIResponse")
                .Rows(0)("FirstName") = EbiInput.FirstName
                .Rows(0)("LastName") = EbiInput.LastName
                ' DateOfBirth is a class member, written as day, three-letter month and four-digit
                ' year. The month name follows the current culture.
                .Rows(0)("DateOfBirth") = Format(DateOfBirth, "dd-MMM-yyyy")
                .Rows(0)("Gender") = EbiInput.Gender
                ' MaritalStatus, Staff and AgeProof are written as fixed values, whatever the
                ' inputs hold.
                .Rows(0)("MaritalStatus") = 0
                .Rows(0)("Age") = Age
                ' SpouseAge is the adjusted value, so an entered age over 60 appears here as the
                ' holder's age less 5.
                .Rows(0)("SpouseAge") = intSpouseAge
                .Rows(0)("Staff") = False
                .Rows(0)("AgeProof") = 0
            End With

            ' One row is appended per year in order, so Rows(Year - 1) is the row just added. The
            ' "6" columns come from Scene2 and the "10" columns from Scene1.
            With ds_new.Tables("ComboInvestmentReturn")
                ' The method-level Year is reused, so it ends at Term + 1 after this loop. The
                ' next table's loop sets it again to the same end value.
                For Year = 1 To EbiInput.Term
                    Dim Dr_inv As DataRow = ds_new.Tables("ComboInvestmentReturn").NewRow
                    ds_new.Tables("ComboInvestmentReturn").Rows.Add(Dr_inv)
                    .Rows(Year - 1)("PolicyYear") = EBIOUT(Year - 1).Year
                    .Rows(Year - 1)("Age") = EBIOUT(Year - 1).Age
                    ' AnnualPremium passes through Integer.Parse via its text form. A whole-number
                    ' premium such as 100,000 parses, but a value with a fraction would throw and
                    ' end in the outer handler.
                    .Rows(Year - 1)("AnnualPremium") = Math.Round(Integer.Parse(EBIOUT(Year - 1).AnnualPremium))
                    ' Fund values were rounded at year end, so rounding them again here leaves
                    ' them as they are. The death benefit columns take the Scene2 and Scene1
                    ' figures.
                    .Rows(Year - 1)("DeathBenefit6") = Math.Round(EBIOUT(Year - 1).DeathBenefitScene2)
                    .Rows(Year - 1)("DeathBenefit10") = Math.Round(EBIOUT(Year - 1).DeathBenefitScene1)
                    ' The income-annuity death benefit columns and the annual income columns are 0
                    ' for every policy year. Only the closing "+" row carries an income.
                    .Rows(Year - 1)("DeathBenefit_IA6") = 0
                    .Rows(Year - 1)("DeathBenefit_IA10") = 0
                    .Rows(Year - 1)("FundValue6") = Math.Round(EBIOUT(Year - 1).FundValueScene2)
                    .Rows(Year - 1)("FundValue10") = Math.Round(EBIOUT(Year - 1).FundValueScene1)
                    .Rows(Year - 1)("ATF6") = Math.Round(EBIOUT(Year - 1).AdditionToFundScene2)
                    .Rows(Year - 1)("ATF10") = Math.Round(EBIOUT(Year - 1).AdditionToFundScene1)
                    .Rows(Year - 1)("AnnualIncome6") = 0
                    .Rows(Year - 1)("AnnualIncome10") = 0
                Next
            End With

            ' This table follows the same row order. Charges come from the yearly rounded figures,
            ' and commission is shown from the Scene1 column.
            With ds_new.Tables("InvestmentReturn")
                For Year = 1 To EbiInput.Term
                    Dim Dr_inv As DataRow = ds_new.Tables("InvestmentReturn").NewRow
                    ds_new.Tables("InvestmentReturn").Rows.Add(Dr_inv)
                    .Rows(Year - 1)("Year") = EBIOUT(Year - 1).Year
                    .Rows(Year - 1)("Age") = EBIOUT(Year - 1).Age
                    ' AnnualPremium includes the month-1 TopUp, which is 0 in this method.
                    .Rows(Year - 1)("AnnualPremium") = Math.Round(EBIOUT(Year - 1).AnnualPremium)
                    .Rows(Year - 1)("PremiumAllocationCharge") = Math.Round(EBIOUT(Year - 1).PremiumAllocationCharge)
                    .Rows(Year - 1)("PolicyAdminCharge") = Math.Round(EBIOUT(Year - 1).PolicyAdminCharge)
                    ' AmountForInvestment is the sum of the year's monthly Scene amounts, so it
                    ' reflects the taxed allocation charge. In the example's first year it is
                    ' 97,752.80 if the later months invest nothing.
                    .Rows(Year - 1)("AmountForInvestment") = Math.Round(EBIOUT(Year - 1).AmountAvailableForInvestment)
                    ' Top-up is written as 0 regardless of EbiInput.
                    .Rows(Year - 1)("Topup") = Math.Round(0)
                    .Rows(Year - 1)("Commission") = Math.Round(EBIOUT(Year - 1).AgentCommisiondScene1)
                    .Rows(Year - 1)("MortalityCharge6") = Math.Round(EBIOUT(Year - 1).MortalityChargeScene2)
                    ' ServiceTax6 is the Scene2 yearly tax. It is already 0 when tax does not
                    ' apply and never negative after the clipping at year end.
                    .Rows(Year - 1)("ServiceTax6") = Math.Round(EBIOUT(Year - 1).Servicetax2)
                    .Rows(Year - 1)("GuaranteeCharge6") = Math.Round(EBIOUT(Year - 1).GuranteedChargeScene2)
                    .Rows(Year - 1)("FMC6") = Math.Round(EBIOUT(Year - 1).FMCScene2)
                    .Rows(Year - 1)("FundBeforeFMC6") = Math.Round(EBIOUT(Year - 1).FundBeforeFMCScene2)
                    ' The TotalCharge columns are written as 0 for each year.
                    .Rows(Year - 1)("TotalCharge6") = 0
                    .Rows(Year - 1)("FundValue6") = Math.Round(EBIOUT(Year - 1).FundValueScene2)
                    .Rows(Year - 1)("ATF6") = Math.Round(EBIOUT(Year - 1).AdditionToFundScene2)
                    ' The surrender value is 0 for years 1 to 4 and the December fund value from
                    ' year 5.
                    .Rows(Year - 1)("SurrenderValue6") = Math.Round(EBIOUT(Year - 1).SurrenderValueScene2)
                    .Rows(Year - 1)("DeathBenefit6") = Math.Round(EBIOUT(Year - 1).DeathBenefitScene2)
                    .Rows(Year - 1)("MortalityCharge10") = Math.Round(EBIOUT(Year - 1).MortalityChargeScene1)
                    .Rows(Year - 1)("ServiceTax10") = Math.Round(EBIOUT(Year - 1).Servicetax1)
                    .Rows(Year - 1)("GuaranteeCharge10") = Math.Round(EBIOUT(Year - 1).GuranteedChargeScene1)
                    .Rows(Year - 1)("FMC10") = Math.Round(EBIOUT(Year - 1).FMCScene1)
                    .Rows(Year - 1)("FundBeforeFMC10") = Math.Round(EBIOUT(Year - 1).FundBeforeFMCScene1)
                    .Rows(Year - 1)("TotalCharge10") = 0
                    .Rows(Year - 1)("FundValue10") = Math.Round(EBIOUT(Year - 1).FundValueScene1)
                    .Rows(Year - 1)("ATF10") = Math.Round(EBIOUT(Year - 1).AdditionToFundScene1)
                    .Rows(Year - 1)("SurrenderValue10") = Math.Round(EBIOUT(Year - 1).SurrenderValueScene1)
                    .Rows(Year - 1)("DeathBenefit10") = Math.Round(EBIOUT(Year - 1).DeathBenefitScene1)

                Next
            End With

            ' This table already holds Term rows, one per policy year. After the loop above, Year
            ' equals Term + 1, so Rows(Year - 1) is the row added just here. This closing row puts
            ' the terminal fund values in the death benefit columns and the annuity in the income
            ' columns, with zero fund values.
            With ds_new.Tables("ComboInvestmentReturn")
                Dim Dr_inv As DataRow = ds_new.Tables("ComboInvestmentReturn").NewRow
                ds_new.Tables("ComboInvestmentReturn").Rows.Add(Dr_inv)
                ' EBIOUT(Year - 2) is the last policy year, so the label reads, for example, "20+"
                ' for a 20-year term. Age uses the same last-year age with "+".
                .Rows(Year - 1)("PolicyYear") = EBIOUT(Year - 2).Year & "+"
                ' & binds more loosely than +, so the age sum is formed first and then joined to
                ' "+". An entry age of 35 with a 20-year term gives "54+".
                .Rows(Year - 1)("Age") = EbiInput.Age + EbiInput.Term - 1 & "+"
                .Rows(Year - 1)("AnnualPremium") = 0
                ' The terminal death benefit columns carry the rounded final fund values, while
                ' the fund value and addition columns are 0 in this row.
                .Rows(Year - 1)("DeathBenefit6") = Math.Round(SurrenderScene2)
                .Rows(Year - 1)("DeathBenefit10") = Math.Round(SurrenderScene1)
                .Rows(Year - 1)("DeathBenefit_IA6") = 0
                .Rows(Year - 1)("DeathBenefit_IA10") = 0
                .Rows(Year - 1)("FundValue6") = 0
                .Rows(Year - 1)("FundValue10") = 0
                .Rows(Year - 1)("ATF6") = 0
                .Rows(Year - 1)("ATF10") = 0
                ' The annual incomes are the annuities worked out from the final fund values,
                ' rounded here.
                .Rows(Year - 1)("AnnualIncome6") = Math.Round(Annuity_Scene6)
                .Rows(Year - 1)("AnnualIncome10") = Math.Round(Annuity_Scene10)
            End With

            ' SpouseAge is advanced by the term, giving the spouse's age when the annuity starts.
            With ds_new.Tables("AnnuityDetails")
                Dim Dr_Annuity As DataRow = ds_new.Tables("AnnuityDetails").NewRow
                ds_new.Tables("AnnuityDetails").Rows.Add(Dr_Annuity)
                ' Age is the holder's current age, while SpouseAge below is moved forward by the
                ' term.
                .Rows(0)("Age") = Age
                ' Example: an adjusted spouse age of 55 and a 20-year term give 75.
                .Rows(0)("SpouseAge") = intSpouseAge + EbiInput.Term
                .Rows(0)("ModeOfPayment") = "Annual"
                .Rows(0)("AnnuityOption") = "Joint Life, Last Survivor with Return of Purchase Price"
            End With

            ' The purchase price is the final Growth_6 fund value, with tax and cess worked on
            ' that amount.
            With ds_new.Tables("Annuity6")
                Dim Dr_Annuity As DataRow = ds_new.Tables("Annuity6").NewRow
                ds_new.Tables("Annuity6").Rows.Add(Dr_Annuity)
                .Rows(0)("PurchasePrice") = Math.Round(SurrenderScene2)
                ' GetServiceTax_Trad and GetEducationCess_Trad receive the rounded purchase price,
                ' and their results are rounded before they are stored.
                .Rows(0)("ServiceTax") = Math.Round(GetServiceTax_Trad(SurrenderScene2))
                .Rows(0)("EduCess") = Math.Round(Math.Round(GetEducationCess_Trad(SurrenderScene2)))
                ' Both cells hold numbers boxed as Object, so the late-bound + adds them. The
                ' total is the sum of the two rounded figures, not a rounding of an unrounded sum.
                .Rows(0)("ServiceTaxAndEduCess") = .Rows(0)("ServiceTax") + .Rows(0)("EduCess")
                .Rows(0)("AnnuityAmount") = Math.Round(Annuity_Scene6)
            End With

            ' The Growth_10 annuity is built the same way from the final Growth_10 fund value.
            With ds_new.Tables("Annuity10")
                Dim Dr_Annuity As DataRow = ds_new.Tables("Annuity10").NewRow
                ds_new.Tables("Annuity10").Rows.Add(Dr_Annuity)
                ' The steps match the Growth_6 table, using the final Scene1 fund value.
                .Rows(0)("PurchasePrice") = Math.Round(SurrenderScene1)
                .Rows(0)("ServiceTax") = Math.Round(GetServiceTax_Trad(SurrenderScene1))
                .Rows(0)("EduCess") = Math.Round(Math.Round(GetEducationCess_Trad(SurrenderScene1)))
                .Rows(0)("ServiceTaxAndEduCess") = .Rows(0)("ServiceTax") + .Rows(0)("EduCess")
                .Rows(0)("AnnuityAmount") = Math.Round(Annuity_Scene10)
            End With

            Dim InsuredAge As Integer
            If UCase(MaritalStatus) = "MARRIED" Then
                InsuredAge = Integer.Parse(txtPODSpouseAge.Text)

            Else
                If Gender.ToUpper = "FEMALE" Then
                    InsuredAge = Age + 5
                Else
                    InsuredAge = Age - 5
                End If
            End If

            ' PremiumSummary holds a single row. The drawdown branch below adds its transfer
            ' columns to this same Rows(0).
            Dim Dr_prem As DataRow = ds_new.Tables("PremiumSummary").NewRow
            ds_new.Tables("PremiumSummary").Rows.Add(Dr_prem)
            With ds_new.Tables("PremiumSummary")
                ' These six fields are fixed labels, written as given for this product.
                .Rows(0)("ProductType") = "ULIP"
                .Rows(0)("ProductName") = "Elite Life"
                .Rows(0)("StoryCode") = "AP"
                .Rows(0)("StoryName") = "Contoso Life Elite Retirement Solution"
                .Rows(0)("ProductCode") = "U91"
                .Rows(0)("ModeOfPayment") = "Annual"
                ' Integer.Parse accepts whole numbers only. A premium typed with a decimal point
                ' raises FormatException.
                .Rows(0)("AnnualPremium") = Math.Round(Integer.Parse(txtPODModalPremium.Text))
                .Rows(0)("Term") = EbiInput.Term
                .Rows(0)("DeathBenefit") = Math.Round(EbiInput.DeathBenefit)
                ' PremiumInstallmentWithTax and TotalFirstPremium are written as 0.
                .Rows(0)("PremiumInstallmentWithTax") = 0
                .Rows(0)("TotalFirstPremium") = 0
                ' intPPT goes through Integer.Parse, which accepts only whole-number text and
                ' otherwise throws to the outer handler.
                .Rows(0)("PremiumPaymentTerm") = Math.Round(Integer.Parse(intPPT))
                ' The channel shown is the combo box text, not the EbiInput.SalesChannel used for
                ' the commission rates.
                .Rows(0)("SalesChannel") = cmbSalesChannel.Text
                .Rows(0)("PortfolioStrategy") = ""
                ' Yield6 is the annualised IRR percentage rounded to two places, for example 7.44.
                .Rows(0)("Yield6") = Yield6
                .Rows(0)("Yield10") = Yield6
                ' The annuities go in unrounded here, unlike the rounded AnnuityAmount in the two
                ' annuity tables.
                .Rows(0)("AnnuityScene6") = Annuity_Scene6
                .Rows(0)("AnnuityScene10") = Annuity_Scene10
            End With

            ' Each fund with a non-zero share gets a row. The share is a fraction, so × 100 gives
            ' the percent shown. Example: 0.25 shows as 25.
            If RdbFundAllc.Checked Then

                ' This block writes to Rows(0) after adding the row. That is correct only while it
                ' is the first row, so it must stay ahead of the other fund blocks.
                If EbiInput.MultiCapGrowthPCT > 0 Then
                    With ds_new.Tables("Fund")
                        Dim Dr_Fund As DataRow = ds_new.Tables("Fund").NewRow
                        ds_new.Tables("Fund").Rows.Add(Dr_Fund)
                        .Rows(0)("Name") = "MultiCap Growth Fund"
                        .Rows(0)("Value") = Math.Round(EbiInput.MultiCapGrowthPCT * 100)
                    End With
                End If

                ' Fund rows are filled by position: column 0 is Name and column 1 is Value,
                ' matching the column order given in create_dataSet. Rows appear in the report in
                ' the order of these checks.
                If EbiInput.BluechipPCT > 0 Then
                    With ds_new.Tables("Fund")
                        Dim Dr_Fund As DataRow = ds_new.Tables("Fund").NewRow
                        Dr_Fund(0) = "Bluechip Fund"
                        ' Example: a share of 0.3 shows as 30. A share of 0.125 shows as 12,
                        ' because Math.Round takes 12.5 to the even neighbour.
                        Dr_Fund(1) = Math.Round(EbiInput.BluechipPCT * 100)
                        ds_new.Tables("Fund").Rows.Add(Dr_Fund)
                    End With
                End If
                If EbiInput.OpportunityPCT > 0 Then
                    With ds_new.Tables("Fund")
                        Dim Dr_Fund As DataRow = ds_new.Tables("Fund").NewRow
                        Dr_Fund(0) = "Opportunities Fund"
                        Dr_Fund(1) = Math.Round(EbiInput.OpportunityPCT * 100)
                        ds_new.Tables("Fund").Rows.Add(Dr_Fund)
                    End With
                End If
                If EbiInput.DynamicPEPCT > 0 Then
                    With ds_new.Tables("Fund")
                        Dim Dr_Fund As DataRow = ds_new.Tables("Fund").NewRow
                        Dr_Fund(0) = "Dynamic P/E Fund"
                        Dr_Fund(1) = Math.Round(EbiInput.DynamicPEPCT * 100)
                        ds_new.Tables("Fund").Rows.Add(Dr_Fund)
                    End With
                End If

                If EbiInput.MultiCapBalPCT > 0 Then
                    With ds_new.Tables("Fund")
                        Dim Dr_Fund As DataRow = ds_new.Tables("Fund").NewRow
                        Dr_Fund(0) = "MultiCap Balanced Fund"
                        Dr_Fund(1) = Math.Round(EbiInput.MultiCapBalPCT * 100)
                        ds_new.Tables("Fund").Rows.Add(Dr_Fund)
                    End With
                End If
                If EbiInput.IncomePCT > 0 Then
                    With ds_new.Tables("Fund")
                        Dim Dr_Fund As DataRow = ds_new.Tables("Fund").NewRow
                        Dr_Fund(0) = "Income Fund"
                        Dr_Fund(1) = Math.Round(EbiInput.IncomePCT * 100)
                        ds_new.Tables("Fund").Rows.Add(Dr_Fund)
                    End With
                End If
                If EbiInput.MoneyMarketPCT > 0 Then
                    With ds_new.Tables("Fund")
                        Dim Dr_Fund As DataRow = ds_new.Tables("Fund").NewRow
                        Dr_Fund(0) = "Money Market Fund"
                        Dr_Fund(1) = Math.Round(EbiInput.MoneyMarketPCT * 100)
                        ds_new.Tables("Fund").Rows.Add(Dr_Fund)
                    End With
                End If
                If EbiInput.HighNAVAPCT > 0 Then
                    With ds_new.Tables("Fund")
                        Dim Dr_Fund As DataRow = ds_new.Tables("Fund").NewRow
                        Dr_Fund(0) = "Highest NAV Fund A"
                        Dr_Fund(1) = Math.Round(EbiInput.HighNAVAPCT * 100)
                        ds_new.Tables("Fund").Rows.Add(Dr_Fund)
                    End With
                End If
                If EbiInput.HighNAVBPCT > 0 Then
                    With ds_new.Tables("Fund")
                        Dim Dr_Fund As DataRow = ds_new.Tables("Fund").NewRow
                        Dr_Fund(0) = "Highest NAV Fund B"
                        Dr_Fund(1) = Math.Round(EbiInput.HighNAVBPCT * 100)
                        ds_new.Tables("Fund").Rows.Add(Dr_Fund)
                    End With
                End If
                If EbiInput.HighNAVCPCT > 0 Then
                    With ds_new.Tables("Fund")
                        Dim Dr_Fund As DataRow = ds_new.Tables("Fund").NewRow
                        Dr_Fund(0) = "Highest NAV Fund C"
                        Dr_Fund(1) = Math.Round(EbiInput.HighNAVCPCT * 100)
                        ds_new.Tables("Fund").Rows.Add(Dr_Fund)
                    End With
                End If
                ' The guarantee funds appear only when their EbiInput share is above 0. The
                ' guarantee percentages used in the projection come from the text boxes, not from
                ' these fields.
                If EbiInput.RGF5PCT > 0 Then
                    With ds_new.Tables("Fund")
                        Dim Dr_Fund As DataRow = ds_new.Tables("Fund").NewRow
                        Dr_Fund(0) = "Return Guarantee Fund 5"
                        Dr_Fund(1) = Math.Round(EbiInput.RGF5PCT * 100)
                        ds_new.Tables("Fund").Rows.Add(Dr_Fund)
                    End With
                End If
                If EbiInput.RGF10PCT > 0 Then
                    With ds_new.Tables("Fund")
                        Dim Dr_Fund As DataRow = ds_new.Tables("Fund").NewRow
                        Dr_Fund(0) = "Return Guarantee Fund 10"
                        Dr_Fund(1) = Math.Round(EbiInput.RGF10PCT * 100)
                        ds_new.Tables("Fund").Rows.Add(Dr_Fund)
                    End With
                End If
                If EbiInput.MaximizerPCT > 0 Then
                    With ds_new.Tables("Fund")
                        Dim Dr_Fund As DataRow = ds_new.Tables("Fund").NewRow
                        ' The label, including its trailing " :", is written as it stands.
                        Dr_Fund(0) = "Maximiser V :"
                        Dr_Fund(1) = Math.Round(EbiInput.MaximizerPCT * 100)
                        ds_new.Tables("Fund").Rows.Add(Dr_Fund)
                    End With
                End If
            Else
                'DRAWDOWN Fund
                With ds_new.Tables("Fund")
                    ' In drawdown mode the report shows one fund from the combo box at 100%, plus
                    ' the transfer details.
                    Dim Dr_Fund As DataRow = ds_new.Tables("Fund").NewRow
                    ' Rows(0) is correct here because the fund table is still empty in this
                    ' branch.
                    ds_new.Tables("Fund").Rows.Add(Dr_Fund)
                    ' The fund name is whatever the combo box shows, at a fixed value of 100.
                    .Rows(0)("Name") = cmbFunds.Text
                    .Rows(0)("Value") = 100
                End With


                With ds_new.Tables("PremiumSummary")
                    ' These transfer columns stay empty in fund-allocation mode, because only this
                    ' branch sets them.
                    .Rows(0)("TargetFundATP") = CmbAtpFund.Text
                    ' The transfer month text must be a whole number. Integer.Parse throws
                    ' otherwise, and the outer handler shows the message.
                    .Rows(0)("ATPTransferDate") = Integer.Parse(CmbTransferMonth.Text)
                    ' The monthly transfer is the modal premium divided by 12 and rounded.
                    ' Example: 100,000 / 12 = 8,333.33, shown as 8,333.
                    .Rows(0)("ATPAmount") = Math.Round(Integer.Parse(txtPODModalPremium.Text) / 12)
                End With
            End If

            Dim strOutputPeriod As String = "Yearly"
            Dim strPdfFilePath As String
            ' The PDF opens with the default viewer only when the returned path exists.
            strPdfFilePath = CreatePDF(ds_new)
            If System.IO.File.Exists(strPdfFilePath) = True Then System.Diagnostics.Process.Start(strPdfFilePath)

        Catch ex As Exception
            ' Every failure in this method ends here: bad input text, an IRR with no sign change,
            ' or a table lookup. The user sees the message and no report is made.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Empty illustration tables that EBI_Generate clones and fills: one entry per table, its
    ''' columns after the colon. Columns hold the values as written (type Object).
    ''' </summary>
    Function create_dataSet() As DataSet
        ' EbiTables receives one string per table: the table name before the colon and its
        ' comma-separated column names after it. The scenario method above looks tables up by
        ' these names and fills Fund columns by position, so a rename or reorder here must be
        ' matched there. An unknown table name makes Tables(...) return Nothing, and the first use
        ' of it throws.
        Return SaveProductRows.EbiTables( _
            "EBIResponse:FirstName,LastName,DateOfBirth,Gender,MaritalStatus,Age,SpouseAge,Staff,AgeProof", _
            "ComboInvestmentReturn:PolicyYear,Age,AnnualPremium,DeathBenefit6,DeathBenefit10,DeathBenefit_IA6," & _
            "DeathBenefit_IA10,FundValue6,FundValue10,ATF6,ATF10,AnnualIncome6,AnnualIncome10", _
            "InvestmentReturn:Year,Age,AnnualPremium,PremiumAllocationCharge,PolicyAdminCharge,AmountForInvestment,Topup," & _
            "Commission,MortalityCharge6,ServiceTax6,GuaranteeCharge6,FMC6,FundBeforeFMC6,TotalCharge6," & _
            "FundValue6,ATF6,SurrenderValue6,DeathBenefit6,MortalityCharge10,ServiceTax10," & _
            "GuaranteeCharge10,FMC10,FundBeforeFMC10,TotalCharge10,FundValue10,ATF10,SurrenderValue10," & _
            "DeathBenefit10", _
            "AnnuityDetails:Age,SpouseAge,ModeOfPayment,AnnuityOption", _
            "Annuity6:PurchasePrice,ServiceTax,EduCess,ServiceTaxAndEduCess,AnnuityAmount", _
            "Annuity10:PurchasePrice,ServiceTax,EduCess,ServiceTaxAndEduCess,AnnuityAmount", _
            "PremiumSummary:ProductType,ProductName,StoryCode,StoryName,ProductCode,ModeOfPayment,AnnualPremium,Term," & _
            "DeathBenefit,PremiumInstallmentWithTax,TotalFirstPremium,PremiumPaymentTerm,SalesChannel," & _
            "PortfolioStrategy,Yield6,Yield10,AnnuityScene6,AnnuityScene10,TargetFundATP,ATPTransferDate," & _
            "ATPAmount", _
            "Fund:Name,Value")
    End Function
End Class
