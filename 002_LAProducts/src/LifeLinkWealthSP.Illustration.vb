' Projects a single-premium unit-linked policy month by month over EbiInput.Term years and stores
' a yearly benefit illustration in the LLW table. GenerateEBI_LLW fills a year-by-month grid of
' EBIOutputParameters for two growth scenarios, Scene1 and Scene2. Each scenario has a charged
' fund and a parallel "Yield" fund that leaves out tax and mortality, and when EbiInput.RGF is set
' the fund is split into a guaranteed (RGF) part and the rest for the first RGFTerm years. Each
' month reads the previous month's cell, or column 12 of the previous year for month 1, so cells
' must be filled in strict year-then-month order. Monthly values are folded into one row per year,
' yields come from an IRR over the monthly cash flows, and two rows per year are inserted through
' objDB, using class state such as EbiInput, cmbSalesChannel, the RGF factor members, Fund1 to
' Fund7 and strSQL.
Partial Public Class LifeLinkWealthSP
    Inherits Product

#Region "Generating EBI"

    ''' <summary>
    ''' Runs the whole illustration in one pass and returns nothing: its results are database rows
    ''' plus side effects on RGF_TranchTerm, GuaranteedReturnFactor and, for strategy 0, EbiInput.
    ''' The work has three stages: set up monthly rates, run the nested year/month projection with
    ''' yearly roll-ups and yields, then write the rows. Any exception from the first or third stage
    ''' is rethrown to the caller. A failure in the yield step is ignored, and the yields then stay
    ''' 0.
    ''' </summary>
    Public Sub GenerateEBI_LLW()
        Dim Yield() As Double
        Dim i As Integer, j As Integer
        Dim AddCharge As Double, AddCharge1 As Double, AddCharge2 As Double, AddChargeYield As Double, AddChargeYield1 As Double, AddChargeYield2 As Double
        Dim TopupFM As Double, ObjTotalInvestedAmount As Double, TheInitialInvestmentAmount As Double
        Dim FCD_Fund_Value_Scene1 As Double, FCD_Fund_Value_Scene2 As Double
        Dim Fund_Before_FC_1 As Double, Fund_Before_FC_2 As Double, RGFYield_Fund_Before_FMC1 As Double, RGFYield_Fund_Before_FMC2 As Double
        Dim RGF_Scene1 As Double, RGF_Scene2 As Double
        Dim FC_Guarantee_Scene1 As Double, FC_Guarantee_Scene2 As Double
        Dim RGFYield As Double, FCS_Fixed_F2_Yield As Double, FCS_Fixed_F2 As Double
        Dim FMC_Scene1 As Double, FMC_Scene2 As Double, TNav As Double
        Dim dblDeathBenefit As Double, dblDeathBenefitLCHNAV As Double
        Dim FV_Start_Scene1 As Double, FV_Start_Scene2 As Double, FV_Start_Scene1_y As Double, FV_Start_Scene2_y As Double
        Dim GI As Double, ADBRGuarantee As Double, GIYield As Double, ADBRGuaranteeYield As Double
        Dim PA_CWI_FTC As Double, FundManagementCharge As Double, FirstYear As Double, FC_GC As Double, ObjTotalTopUpAmount As Double
        Dim CurrentRGFInvestmentScene1 As Double, CurrentRGFInvestmentScene2 As Double, CurrentRGFInvestmentScene1_Yield As Double, CurrentRGFInvestmentScene2_Yield As Double
        ' One summary row per policy year, indexed 0 to Term-1, so year i lives at index i-1. Flow
        ' amounts are summed into these rows month by month. Point-in-time values such as fund,
        ' surrender and death benefit are overwritten each month, so after month 12 they hold the
        ' year-end figures.
        Dim ObjDEBIOutputs(EbiInput.Term - 1) As EBIOutputParameters
        ' Monthly grid indexed (year-1, month), with the month running 1 to 12. Column 0 is
        ' allocated but never assigned, so it stays Nothing. Month 1 of a year looks back to (i-2,
        ' 12), the previous year's last month, and month j>1 looks back to (i-1, j-1).
        Dim ObjEBIOutputs(EbiInput.Term - 1, 12) As EBIOutputParameters
        Dim Row As Integer
        Dim dblServiceTaxApplicable As Double
        Dim ObjEBI_Parameters As New EBIParameters
        ' Holds Term*12 + 1 monthly cash flows, indices 0 to Term*12. Each month writes its
        ' outflow at (i-1)*12 + (j-1), which leaves the last slot, Term*12, free for the terminal
        ' fund value added just before the IRR is computed.
        ReDim Yield(EbiInput.Term * 12)
        Dim Yield1 As Double, Yield2 As Double
        Dim TU_PCT_Scene1 As Double, PAC As Double

        ' Two annual charge components are set here: TNav is 1.25% and the guarantee part is
        ' 0.25%. FC_Guarantee_Scene1 is their sum, 0.0125 + 0.0025 = 0.015, and is the total
        ' annual rate charged on the RGF portion.
        TNav = 0.0125 ' 1.25%
        FC_Guarantee_Scene2 = 0.0025 ' .25%
        FC_Guarantee_Scene1 = TNav + FC_Guarantee_Scene2

        ' Each annual rate is turned into a monthly deduction by compounding a daily rate over
        ' 365/12 days: 1 - (1 - r/365)^(365/12). For TNav = 0.0125 that gives FMC_Scene1 ≈
        ' 0.0010412. FMC_Scene2 from 0.0025 is ≈ 0.0002083.
        FMC_Scene1 = 1 - (1 - TNav / 365) ^ (365 / 12)
        FMC_Scene2 = 1 - (1 - FC_Guarantee_Scene2 / 365) ^ (365 / 12)
        ' FCS_Fixed_F2 is the monthly equivalent of the combined 1.5% rate, ≈ 0.0012492. It is the
        ' charge rate applied to the RGF portion, and it is also the divisor later used to split
        ' that charge back into its TNav and guarantee shares.
        FCS_Fixed_F2 = 1 - (1 - FC_Guarantee_Scene1 / 365) ^ (365 / 12)

        'NAV
        RGF_Scene2 = 1.004867550565343

        ' RGF_Scene1 and RGF_Scene2 are the per-month growth multipliers for the two scenarios.
        ' Every fund value is multiplied by one of them once per month. The same two literals are
        ' written again in the NAV formulas further down, so a change here must be repeated there.
        RGF_Scene1 = 1.0079741404289038

        ' An RGFTerm of 5 picks the 5-year factor and tranche. Any other value, including 0, takes
        ' the 10-year branch. RGFYield is the factor divided by 10, and the guarantee later
        ' multiplies by 10 again, so the guaranteed amount works out to units times the raw
        ' factor.
        If EbiInput.RGFTerm = 5 Then
            RGFYield = RGFFactor5 / 10
            RGF_TranchTerm = RGFTranch_5
        Else
            RGFYield = RGFFactor10 / 10

            RGF_TranchTerm = RGFTranch_10
        End If

        ' Copies the chosen factor into a class member so the value chosen for this run is kept on
        ' the object after the method returns.
        GuaranteedReturnFactor = RGFYield

        ' These accumulators and per-month working values carry over between loop passes. Several
        ' are only assigned inside some branches, so starting them at zero defines what an
        ' untouched branch contributes.
        dblDeathBenefit = 0
        dblDeathBenefitLCHNAV = 0
        FCD_Fund_Value_Scene1 = 0
        FCD_Fund_Value_Scene2 = 0
        Fund_Before_FC_1 = 0
        Fund_Before_FC_2 = 0
        RGFYield_Fund_Before_FMC1 = 0
        RGFYield_Fund_Before_FMC2 = 0
        FV_Start_Scene1 = 0
        GI = 0
        FV_Start_Scene1_y = 0
        GIYield = 0
        FV_Start_Scene2 = 0
        ADBRGuarantee = 0
        FV_Start_Scene2_y = 0
        ADBRGuaranteeYield = 0
        CurrentRGFInvestmentScene1 = 0
        CurrentRGFInvestmentScene2 = 0
        CurrentRGFInvestmentScene1_Yield = 0
        CurrentRGFInvestmentScene2_Yield = 0
        AddCharge1 = 0
        AddCharge2 = 0
        AddChargeYield1 = 0
        AddChargeYield2 = 0
        ObjTotalInvestedAmount = 0
        TheInitialInvestmentAmount = 0

        AddCharge = 0
        AddChargeYield = 0

        FirstYear = 0
        dblServiceTaxApplicable = 0
        ObjTotalTopUpAmount = 0

        ' PA_CWI_FTC is the tax multiplier applied to charges. Multiplying by it adds tax,
        ' dividing by it removes tax, and (PA_CWI_FTC - 1) isolates the tax part. For example, a
        ' charge of 1,000 becomes 1,123.60, of which 123.60 is tax. When tax does not apply the
        ' multiplier is 1, and every tax amount computed with (PA_CWI_FTC - 1) becomes 0.
        If EbiInput.ServiceTaxNotApplicable = False Then
            PA_CWI_FTC = 1.1236
            ' Monthly rate used only to work out tax on the non-RGF fund charge. It is the same in
            ' both branches. When tax does not apply, that tax is still zeroed, because it is
            ' multiplied by (PA_CWI_FTC - 1).
            FundManagementCharge = 0.001124388
        Else
            PA_CWI_FTC = 1
            FundManagementCharge = 0.001124388
        End If

        Row = EbiInput.RGFTerm

        ' Strategy 0 writes a fixed 75/25 split into EbiInput itself, so callers see the changed
        ' percentages, and uses a flat 1.35% annual fund charge. Other strategies get the annual
        ' rate from sumProduct over the combined equity-fund share, the money market share and the
        ' charge table entries at index 0 and 6. The result is treated as an annual rate by the
        ' next conversion.
        If EbiInput.PortfolioStratery = 0 Then
            EbiInput.MultiCapGrowthPCT = 0.75
            EbiInput.IncomePCT = 0.25
            FCS_Fixed_F2_Yield = 0.0135 '1.35
        Else
            FCS_Fixed_F2_Yield = sumProduct( _
            EbiInput.OpportunityPCT + _
            EbiInput.MultiCapGrowthPCT + _
            EbiInput.MultiCapBalPCT + _
            EbiInput.BluechipPCT + _
            EbiInput.IncomePCT + _
            EbiInput.DynamicPEPCT, _
            EbiInput.MoneyMarketPCT, _
            0, _
            0, _
            ObjEBI_Parameters.getInvestmentManagmentChargesForLLW(0), _
            ObjEBI_Parameters.getInvestmentManagmentChargesForLLW(6), _
            0, _
            0 _
            )
        End If

        ' Called once, before the monthly projection starts and before the fund labels Fund1 to
        ' Fund7 are written to the database.
        ArrangeFunds()
        ' Converts the annual fund charge into a monthly deduction with the same daily-compounding
        ' formula used for TNav. For strategy 0, 0.0135 becomes ≈ 0.0011244. This monthly value is
        ' what the non-RGF fund charge and the Yield fund use each month.
        FCS_Fixed_F2_Yield = 1 - (1 - FCS_Fixed_F2_Yield / 365) ^ (365 / 12)
        ' Commission rate applied to top-ups. For example, a 100,000 top-up adds 100,000 × 0.005 =
        ' 500 of commission in the month it is paid.
        FC_GC = 0.005 ' GC is constant
        ' Revised Main Loop
        Try
            ' Outer loop over policy years 1 to Term, inner loop over months 1 to 12. After both
            ' loops end, i is Term+1 and j is 13, and the yield step below relies on exactly those
            ' values.
            For i = 1 To EbiInput.Term
                ObjDEBIOutputs(i - 1) = New EBIOutputParameters
                ObjDEBIOutputs(i - 1).Year = i
                ObjDEBIOutputs(i - 1).Age = i + EbiInput.Age - 1
                ' Top-up and top-up sum-assured option are looked up per policy year. SAOption is
                ' kept as text and parsed where a number is needed.
                ObjDEBIOutputs(i - 1).TopUp = TheTopUpAmount(i)
                ObjDEBIOutputs(i - 1).SAOption = TheTopUpSumAssured(i)

                ' ObjTotalTopUpAmount carries the latest nonzero SAOption forward. Year 1 takes
                ' SAOption as it is, by implicit conversion. A later year replaces it only when
                ' its SAOption parses to nonzero, so a 0 in year 3 keeps the year-2 amount. Text
                ' that Double.Parse cannot read throws, and the outer handler rethrows it.
                If i = 1 Then
                    ObjTotalTopUpAmount = ObjDEBIOutputs(i - 1).SAOption
                Else
                    If Double.Parse(ObjDEBIOutputs(i - 1).SAOption) = 0 Then
                        ObjTotalTopUpAmount = ObjTotalTopUpAmount
                    Else
                        ObjTotalTopUpAmount = ObjDEBIOutputs(i - 1).SAOption
                    End If
                End If

                For j = 1 To 12
                    ObjEBIOutputs(i - 1, j) = New EBIOutputParameters
                    ' The premium enters only in month 1 of year 1 (single premium). Every other
                    ' month has zero premium, so the premium-driven charges and commission below
                    ' are nonzero only there.
                    If j = 1 And i = 1 Then
                        ObjEBIOutputs(i - 1, j).AnnualPremium = EbiInput.ModalPremium
                    Else
                        ObjEBIOutputs(i - 1, j).AnnualPremium = 0
                    End If

                    ObjEBIOutputs(i - 1, j).AdditionalUnitAllocation = 0

                    ' A year's top-up is invested in its first month only. That is why the "year
                    ' TopUp > 0" test below adds commission in month 1 alone: in later months the
                    ' monthly TopUp is 0.
                    If j = 1 Then
                        ObjEBIOutputs(i - 1, j).TopUp = ObjDEBIOutputs(i - 1).TopUp
                    Else
                        ObjEBIOutputs(i - 1, j).TopUp = 0
                    End If


                    ' The premium allocation charge comes from the LLW table for the policy year
                    ' and is grossed up for tax. The whole top-up is then added, also times the
                    ' tax multiplier. This total, tax included, is what the annual roll-up later
                    ' divides back out.
                    ObjEBIOutputs(i - 1, j).PremiumAllocationCharge = ObjEBI_Parameters.GetPremiumAllocationChargesForLLW(ObjEBIOutputs(i - 1, j).AnnualPremium, i, "LLW_PremiumAllocationCharges") * PA_CWI_FTC
                    ObjEBIOutputs(i - 1, j).PremiumAllocationCharge = ObjEBIOutputs(i - 1, j).PremiumAllocationCharge + (ObjEBIOutputs(i - 1, j).TopUp * PA_CWI_FTC)

                    TU_PCT_Scene1 = 0.02

                    ' The sales channel text chooses the commission table key. "Proprietary" gets
                    ' zero. Each other listed channel uses the key "LLW_Commision_Tied ", passed
                    ' exactly as written with its trailing space. Any text not listed falls to
                    ' "LLW_Commision_Company". Commission is computed on this month's
                    ' AnnualPremium, and agent payouts are zero in every branch.
                    If cmbSalesChannel.Text = "Proprietary" Then
                        ObjEBIOutputs(i - 1, j).AgentCommisiondScene1 = 0
                        ObjEBIOutputs(i - 1, j).AgentCommisiondScene2 = 0
                        ObjEBIOutputs(i - 1, j).AgentPayout1 = 0
                        ObjEBIOutputs(i - 1, j).AgentPayout2 = 0
                    ElseIf cmbSalesChannel.Text = "Agency" Then
                        ObjEBIOutputs(i - 1, j).AgentCommisiondScene1 = ObjEBI_Parameters.GetAgentCommisionForLLWSP(ObjEBIOutputs(i - 1, j).AnnualPremium, i, "LLW_Commision_Tied ")
                        ObjEBIOutputs(i - 1, j).AgentCommisiondScene2 = ObjEBI_Parameters.GetAgentCommisionForLLWSP(ObjEBIOutputs(i - 1, j).AnnualPremium, i, "LLW_Commision_Tied ")
                        ObjEBIOutputs(i - 1, j).AgentPayout1 = 0
                        ObjEBIOutputs(i - 1, j).AgentPayout2 = 0
                    ElseIf cmbSalesChannel.Text = "CA, Brokers & Others" Then
                        ObjEBIOutputs(i - 1, j).AgentCommisiondScene1 = ObjEBI_Parameters.GetAgentCommisionForLLWSP(ObjEBIOutputs(i - 1, j).AnnualPremium, i, "LLW_Commision_Tied ")
                        ObjEBIOutputs(i - 1, j).AgentCommisiondScene2 = ObjEBI_Parameters.GetAgentCommisionForLLWSP(ObjEBIOutputs(i - 1, j).AnnualPremium, i, "LLW_Commision_Tied ")
                        ObjEBIOutputs(i - 1, j).AgentPayout1 = 0
                        ObjEBIOutputs(i - 1, j).AgentPayout2 = 0
                    ElseIf cmbSalesChannel.Text = "OBTERO Bank" Or cmbSalesChannel.Text = "Brokers" Or cmbSalesChannel.Text = "Bajaj Capital" Then
                        ObjEBIOutputs(i - 1, j).AgentCommisiondScene1 = ObjEBI_Parameters.GetAgentCommisionForLLWSP(ObjEBIOutputs(i - 1, j).AnnualPremium, i, "LLW_Commision_Tied ")
                        ObjEBIOutputs(i - 1, j).AgentCommisiondScene2 = ObjEBI_Parameters.GetAgentCommisionForLLWSP(ObjEBIOutputs(i - 1, j).AnnualPremium, i, "LLW_Commision_Tied ")
                        ObjEBIOutputs(i - 1, j).AgentPayout1 = 0
                        ObjEBIOutputs(i - 1, j).AgentPayout2 = 0
                    ElseIf cmbSalesChannel.Text = "OBTERO Securities" Then
                        ObjEBIOutputs(i - 1, j).AgentCommisiondScene1 = ObjEBI_Parameters.GetAgentCommisionForLLWSP(ObjEBIOutputs(i - 1, j).AnnualPremium, i, "LLW_Commision_Tied ")
                        ObjEBIOutputs(i - 1, j).AgentCommisiondScene2 = ObjEBI_Parameters.GetAgentCommisionForLLWSP(ObjEBIOutputs(i - 1, j).AnnualPremium, i, "LLW_Commision_Tied ")
                        ObjEBIOutputs(i - 1, j).AgentPayout1 = 0
                        ObjEBIOutputs(i - 1, j).AgentPayout2 = 0
                    ElseIf cmbSalesChannel.Text = "Bluechip" Then
                        ObjEBIOutputs(i - 1, j).AgentCommisiondScene1 = ObjEBI_Parameters.GetAgentCommisionForLLWSP(ObjEBIOutputs(i - 1, j).AnnualPremium, i, "LLW_Commision_Tied ")
                        ObjEBIOutputs(i - 1, j).AgentCommisiondScene2 = ObjEBI_Parameters.GetAgentCommisionForLLWSP(ObjEBIOutputs(i - 1, j).AnnualPremium, i, "LLW_Commision_Tied ")
                        ObjEBIOutputs(i - 1, j).AgentPayout1 = 0
                        ObjEBIOutputs(i - 1, j).AgentPayout2 = 0
                    ElseIf cmbSalesChannel.Text = "Tied agency and others" Then
                        ObjEBIOutputs(i - 1, j).AgentCommisiondScene1 = ObjEBI_Parameters.GetAgentCommisionForLLWSP(ObjEBIOutputs(i - 1, j).AnnualPremium, i, "LLW_Commision_Tied ")
                        ObjEBIOutputs(i - 1, j).AgentCommisiondScene2 = ObjEBI_Parameters.GetAgentCommisionForLLWSP(ObjEBIOutputs(i - 1, j).AnnualPremium, i, "LLW_Commision_Tied ")
                        ObjEBIOutputs(i - 1, j).AgentPayout1 = 0
                        ObjEBIOutputs(i - 1, j).AgentPayout2 = 0
                    Else
                        ObjEBIOutputs(i - 1, j).AgentCommisiondScene1 = ObjEBI_Parameters.GetAgentCommisionForLLWSP(ObjEBIOutputs(i - 1, j).AnnualPremium, i, "LLW_Commision_Company")
                        ObjEBIOutputs(i - 1, j).AgentCommisiondScene2 = ObjEBI_Parameters.GetAgentCommisionForLLWSP(ObjEBIOutputs(i - 1, j).AnnualPremium, i, "LLW_Commision_Company")
                        ObjEBIOutputs(i - 1, j).AgentPayout1 = 0
                        ObjEBIOutputs(i - 1, j).AgentPayout2 = 0
                    End If

                    'Agent Commision
                    If cmbSalesChannel.Text = "Proprietary" Then
                        ObjEBIOutputs(i - 1, j).AgentCommisiondScene1 = 0
                        ObjEBIOutputs(i - 1, j).AgentCommisiondScene2 = 0
                    Else
                        If ObjDEBIOutputs(i - 1).TopUp > 0 Then
                            ObjEBIOutputs(i - 1, j).AgentCommisiondScene1 = ObjEBIOutputs(i - 1, j).AgentCommisiondScene1 + (ObjEBIOutputs(i - 1, j).TopUp * FC_GC)
                            ObjEBIOutputs(i - 1, j).AgentCommisiondScene2 = ObjEBIOutputs(i - 1, j).AgentCommisiondScene2 + (ObjEBIOutputs(i - 1, j).TopUp * FC_GC)
                        End If
                    End If

                    ' Amount invested in the charged fund is built from the premium and the
                    ' tax-inclusive allocation charge via GetAmountAvailableForInvestment.
                    ' AdditionalUnitAllocation, always 0 in this method, and the top-up are then
                    ' added.
                    ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment = ObjEBI_Parameters.GetAmountAvailableForInvestment(ObjEBIOutputs(i - 1, j).AnnualPremium, ObjEBIOutputs(i - 1, j).PremiumAllocationCharge)
                    ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment = ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment + (ObjEBIOutputs(i - 1, j).AdditionalUnitAllocation + ObjEBIOutputs(i - 1, j).TopUp)
                    ' Same amount for the Yield fund, but the allocation charge has its tax
                    ' removed first. It holds only the current month's amount; it is not a running
                    ' total. Every Yield-fund formula below adds it as that month's new money.
                    ObjTotalInvestedAmount = ObjEBI_Parameters.GetAmountAvailableForInvestment(ObjEBIOutputs(i - 1, j).AnnualPremium, (ObjEBIOutputs(i - 1, j).PremiumAllocationCharge / PA_CWI_FTC))
                    ObjTotalInvestedAmount = ObjTotalInvestedAmount + (ObjEBIOutputs(i - 1, j).AdditionalUnitAllocation + ObjEBIOutputs(i - 1, j).TopUp)
                    If i = 1 And j = 1 Then
                        TheInitialInvestmentAmount = ObjTotalInvestedAmount
                    End If

                    'Admin Fee
                    If i > 3 Then
                        ObjEBIOutputs(i - 1, j).PolicyAdminCharge = 0
                    Else
                        ' The policy admin charge is taken monthly in years 1 to 3 from the first
                        ' entry of the "LLW_PolicyAdminCharges" array, grossed up for tax. From
                        ' year 4 onward it is 0.
                        PAC = ObjEBI_Parameters.getValueForSArray("LLW_PolicyAdminCharges", 0)
                        ObjEBIOutputs(i - 1, j).PolicyAdminCharge = PAC * PA_CWI_FTC
                    End If

                    ' Sum at risk for mortality is death benefit plus top-up sum assured, less the
                    ' previous month's fund, less this month's investment, plus the admin charge.
                    ' In the first month there is no previous fund. For example, 1,250,000 + 0 −
                    ' 1,000,000 − 0 + 100 = 250,100. Scene1 and Scene2 each use their own fund
                    ' values.
                    If i = 1 And j = 1 Then
                        dblDeathBenefit = EbiInput.DeathBenefit + ObjTotalTopUpAmount - ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment + ObjEBIOutputs(i - 1, j).PolicyAdminCharge
                        dblDeathBenefitLCHNAV = EbiInput.DeathBenefit + ObjTotalTopUpAmount - ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment + ObjEBIOutputs(i - 1, j).PolicyAdminCharge
                    Else
                        ' to get December month end value from the previous year
                        If j = 1 Then
                            ' Month 1 of a later year reads column 12 of row i-2, which is last
                            ' year's final month. That cell must already hold FundValueScene,
                            ' which is why years are processed in ascending order.
                            dblDeathBenefit = EbiInput.DeathBenefit + ObjTotalTopUpAmount - ObjEBIOutputs(i - 2, 12).FundValueScene1 - ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment + ObjEBIOutputs(i - 1, j).PolicyAdminCharge
                            dblDeathBenefitLCHNAV = EbiInput.DeathBenefit + ObjTotalTopUpAmount - ObjEBIOutputs(i - 2, 12).FundValueScene2 - ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment + ObjEBIOutputs(i - 1, j).PolicyAdminCharge
                        Else
                            dblDeathBenefit = EbiInput.DeathBenefit + ObjTotalTopUpAmount - ObjEBIOutputs(i - 1, j - 1).FundValueScene1 - ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment + ObjEBIOutputs(i - 1, j).PolicyAdminCharge
                            dblDeathBenefitLCHNAV = EbiInput.DeathBenefit + ObjTotalTopUpAmount - ObjEBIOutputs(i - 1, j - 1).FundValueScene2 - ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment + ObjEBIOutputs(i - 1, j).PolicyAdminCharge
                        End If
                    End If

                    ' Mortality is looked up by attained age (entry age + year − 1) and gender on
                    ' each scenario's sum at risk. GetTax then applies the tax multiplier, so the
                    ' stored mortality charges include tax.
                    ObjEBIOutputs(i - 1, j).MortalityChargeScene1 = ObjEBI_Parameters.GetMortalityChargesLLW(dblDeathBenefit, ObjDEBIOutputs(i - 1).Age, EbiInput.GenderID, "LLW_MortalityCharges")
                    ObjEBIOutputs(i - 1, j).MortalityChargeScene2 = ObjEBI_Parameters.GetMortalityChargesLLW(dblDeathBenefitLCHNAV, ObjDEBIOutputs(i - 1).Age, EbiInput.GenderID, "LLW_MortalityCharges")
                    ObjEBIOutputs(i - 1, j).MortalityChargeScene1 = ObjEBI_Parameters.GetTax(ObjEBIOutputs(i - 1, j).MortalityChargeScene1, PA_CWI_FTC)
                    ObjEBIOutputs(i - 1, j).MortalityChargeScene2 = ObjEBI_Parameters.GetTax(ObjEBIOutputs(i - 1, j).MortalityChargeScene2, PA_CWI_FTC)

                    'RGF Charges
                    If EbiInput.RGF = True Then

                        ' When RGF is on, no guaranteed portion exists after RGFTerm, so its share
                        ' of charges is zero from that year onward.
                        If i > EbiInput.RGFTerm Then

                            ObjEBIOutputs(i - 1, j).RGFChargeScene1 = 0
                            ObjEBIOutputs(i - 1, j).RGFChargeScene2 = 0
                            ObjEBIOutputs(i - 1, j).RGFChargeYieldScene1 = 0
                            ObjEBIOutputs(i - 1, j).RGFChargeYieldScene2 = 0
                        Else
                            ' In the very first month all money goes into the RGF portion, so that
                            ' portion bears the whole admin-plus-mortality charge. The Yield track
                            ' bears only the admin charge, without tax.
                            If i = 1 And j = 1 Then
                                ObjEBIOutputs(i - 1, j).RGFChargeScene1 = ObjEBIOutputs(i - 1, j).PolicyAdminCharge + ObjEBIOutputs(i - 1, j).MortalityChargeScene1
                                ObjEBIOutputs(i - 1, j).RGFChargeScene2 = ObjEBIOutputs(i - 1, j).PolicyAdminCharge + ObjEBIOutputs(i - 1, j).MortalityChargeScene2
                                ObjEBIOutputs(i - 1, j).RGFChargeYieldScene1 = ObjEBIOutputs(i - 1, j).PolicyAdminCharge / PA_CWI_FTC
                                ObjEBIOutputs(i - 1, j).RGFChargeYieldScene2 = ObjEBIOutputs(i - 1, j).PolicyAdminCharge / PA_CWI_FTC
                            Else
                                If j = 1 Then
                                    ' Later months split admin plus mortality in proportion to the
                                    ' prior RGF fund over the prior total fund plus new money. For
                                    ' example, 1,000 × 600,000 / (0 + 1,000,000) = 600. The Yield
                                    ' split uses only the tax-free admin charge, over the prior
                                    ' Yield fund plus ObjTotalInvestedAmount.
                                    ObjEBIOutputs(i - 1, j).RGFChargeScene1 = (ObjEBIOutputs(i - 1, j).PolicyAdminCharge + ObjEBIOutputs(i - 1, j).MortalityChargeScene1) * ObjEBIOutputs(i - 2, 12).FundValueForRGFScene1 / (ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment + ObjEBIOutputs(i - 2, 12).FundValueScene1)
                                    ObjEBIOutputs(i - 1, j).RGFChargeScene2 = (ObjEBIOutputs(i - 1, j).PolicyAdminCharge + ObjEBIOutputs(i - 1, j).MortalityChargeScene2) * ObjEBIOutputs(i - 2, 12).FundValueForRGFScene2 / (ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment + ObjEBIOutputs(i - 2, 12).FundValueScene2)
                                    ObjEBIOutputs(i - 1, j).RGFChargeYieldScene1 = ObjEBIOutputs(i - 1, j).PolicyAdminCharge / PA_CWI_FTC * ObjEBIOutputs(i - 2, 12).FundValueForRGFYieldScene1 / (ObjTotalInvestedAmount + ObjEBIOutputs(i - 2, 12).FundValueForYieldScene1)
                                    ObjEBIOutputs(i - 1, j).RGFChargeYieldScene2 = ObjEBIOutputs(i - 1, j).PolicyAdminCharge / PA_CWI_FTC * ObjEBIOutputs(i - 2, 12).FundValueForRGFYieldScene2 / (ObjTotalInvestedAmount + ObjEBIOutputs(i - 2, 12).FundValueForYieldScene2)
                                Else
                                    ObjEBIOutputs(i - 1, j).RGFChargeScene1 = (ObjEBIOutputs(i - 1, j).PolicyAdminCharge + ObjEBIOutputs(i - 1, j).MortalityChargeScene1) * ObjEBIOutputs(i - 1, j - 1).FundValueForRGFScene1 / (ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment + ObjEBIOutputs(i - 1, j - 1).FundValueScene1)
                                    ObjEBIOutputs(i - 1, j).RGFChargeScene2 = (ObjEBIOutputs(i - 1, j).PolicyAdminCharge + ObjEBIOutputs(i - 1, j).MortalityChargeScene2) * ObjEBIOutputs(i - 1, j - 1).FundValueForRGFScene2 / (ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment + ObjEBIOutputs(i - 1, j - 1).FundValueScene2)
                                    ObjEBIOutputs(i - 1, j).RGFChargeYieldScene1 = ObjEBIOutputs(i - 1, j).PolicyAdminCharge / PA_CWI_FTC * ObjEBIOutputs(i - 1, j - 1).FundValueForRGFYieldScene1 / (ObjTotalInvestedAmount + ObjEBIOutputs(i - 1, j - 1).FundValueForYieldScene1)
                                    ObjEBIOutputs(i - 1, j).RGFChargeYieldScene2 = ObjEBIOutputs(i - 1, j).PolicyAdminCharge / PA_CWI_FTC * ObjEBIOutputs(i - 1, j - 1).FundValueForRGFYieldScene2 / (ObjTotalInvestedAmount + ObjEBIOutputs(i - 1, j - 1).FundValueForYieldScene2)
                                End If
                            End If
                        End If

                        If i > EbiInput.RGFTerm Then
                            ObjEBIOutputs(i - 1, j).RGFScene1 = 0
                            ObjEBIOutputs(i - 1, j).RGFScene2 = 0
                        Else
                            If i = 1 And j = 1 Then
                                ' Fund charge on the RGF portion: the portion after its charge
                                ' share is grown by the scenario multiplier and charged at
                                ' FCS_Fixed_F2. For example, 100,000 with no charge share gives
                                ' 100,000 × 1.0079741 × 0.0012492 ≈ 125.92 for Scene1.
                                ObjEBIOutputs(i - 1, j).RGFScene1 = (ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment - ObjEBIOutputs(i - 1, j).RGFChargeScene1) * RGF_Scene1 * FCS_Fixed_F2
                                ObjEBIOutputs(i - 1, j).RGFScene2 = (ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment - ObjEBIOutputs(i - 1, j).RGFChargeScene2) * RGF_Scene2 * FCS_Fixed_F2
                            Else
                                If j = 1 Then
                                    ObjEBIOutputs(i - 1, j).RGFScene1 = (ObjEBIOutputs(i - 2, 12).FundValueForRGFScene1 - ObjEBIOutputs(i - 1, j).RGFChargeScene1) * RGF_Scene1 * FCS_Fixed_F2
                                    ObjEBIOutputs(i - 1, j).RGFScene2 = (ObjEBIOutputs(i - 2, 12).FundValueForRGFScene2 - ObjEBIOutputs(i - 1, j).RGFChargeScene2) * RGF_Scene2 * FCS_Fixed_F2
                                Else
                                    ObjEBIOutputs(i - 1, j).RGFScene1 = (ObjEBIOutputs(i - 1, j - 1).FundValueForRGFScene1 - ObjEBIOutputs(i - 1, j).RGFChargeScene1) * RGF_Scene1 * FCS_Fixed_F2
                                    ObjEBIOutputs(i - 1, j).RGFScene2 = (ObjEBIOutputs(i - 1, j - 1).FundValueForRGFScene2 - ObjEBIOutputs(i - 1, j).RGFChargeScene2) * RGF_Scene2 * FCS_Fixed_F2
                                End If
                            End If
                        End If

                        ' Tax on the RGF fund charge is the charge times 0.1236 (≈ 15.56 on 125.92
                        ' when tax applies) and is added to the charge. It is kept separately so
                        ' the untaxed share can be recovered below.
                        ObjEBIOutputs(i - 1, j).RGFFCMServiceTaxScene1 = ObjEBIOutputs(i - 1, j).RGFScene1 * (PA_CWI_FTC - 1)
                        ObjEBIOutputs(i - 1, j).RGFFCMServiceTaxScene2 = ObjEBIOutputs(i - 1, j).RGFScene2 * (PA_CWI_FTC - 1)

                        ObjEBIOutputs(i - 1, j).RGFScene1 = ObjEBIOutputs(i - 1, j).RGFScene1 + ObjEBIOutputs(i - 1, j).RGFFCMServiceTaxScene1
                        ObjEBIOutputs(i - 1, j).RGFScene2 = ObjEBIOutputs(i - 1, j).RGFScene2 + ObjEBIOutputs(i - 1, j).RGFFCMServiceTaxScene2

                    Else
                        ObjEBIOutputs(i - 1, j).RGFChargeScene1 = 0
                        ObjEBIOutputs(i - 1, j).RGFChargeScene2 = 0
                        ObjEBIOutputs(i - 1, j).RGFChargeYieldScene1 = 0
                        ObjEBIOutputs(i - 1, j).RGFChargeYieldScene2 = 0
                        ObjEBIOutputs(i - 1, j).RGFScene1 = 0
                        ObjEBIOutputs(i - 1, j).RGFScene2 = 0
                    End If

                    CurrentRGFInvestmentScene1 = CurrentRGFInvestmentScene1 + ObjEBIOutputs(i - 1, j).RGFChargeScene1
                    CurrentRGFInvestmentScene2 = CurrentRGFInvestmentScene2 + ObjEBIOutputs(i - 1, j).RGFChargeScene2
                    CurrentRGFInvestmentScene1_Yield = CurrentRGFInvestmentScene1_Yield + ObjEBIOutputs(i - 1, j).RGFChargeYieldScene1
                    CurrentRGFInvestmentScene2_Yield = CurrentRGFInvestmentScene2_Yield + ObjEBIOutputs(i - 1, j).RGFChargeYieldScene2

                    'FMC for RGF Charges
                    ObjEBIOutputs(i - 1, j).FundManagementChargeForRGFScene1 = ((ObjEBIOutputs(i - 1, j).RGFScene1 - ObjEBIOutputs(i - 1, j).RGFFCMServiceTaxScene1) * FMC_Scene1) / FCS_Fixed_F2
                    ' The untaxed RGF fund charge is split by rate ratio into a fund-management
                    ' share (FMC_Scene1 / FCS_Fixed_F2) and a guarantee share (FMC_Scene2 /
                    ' FCS_Fixed_F2). FMC_Scene1 is used for both scenarios because it is a rate,
                    ' not a growth factor. For 125.92 that gives ≈ 104.95 and ≈ 21.00; the two do
                    ' not add back exactly, because of compounding.
                    ObjEBIOutputs(i - 1, j).FundManagementChargeForRGFScene2 = ((ObjEBIOutputs(i - 1, j).RGFScene2 - ObjEBIOutputs(i - 1, j).RGFFCMServiceTaxScene2) * FMC_Scene1) / FCS_Fixed_F2
                    ObjEBIOutputs(i - 1, j).RGFGuaranteeChargeScene1 = ((ObjEBIOutputs(i - 1, j).RGFScene1 - ObjEBIOutputs(i - 1, j).RGFFCMServiceTaxScene1) * FMC_Scene2) / FCS_Fixed_F2
                    ObjEBIOutputs(i - 1, j).RGFGuaranteeChargeScene2 = ((ObjEBIOutputs(i - 1, j).RGFScene2 - ObjEBIOutputs(i - 1, j).RGFFCMServiceTaxScene2) * FMC_Scene2) / FCS_Fixed_F2

                    ' FCD_Fund_Value is the non-RGF fund before its fund charge. After RGFTerm the
                    ' whole fund is used: last month's total fund value plus new money, less admin
                    ' and mortality.
                    If i > EbiInput.RGFTerm Then
                        If i = 1 And j = 1 Then
                            FCD_Fund_Value_Scene1 = ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment - ObjEBIOutputs(i - 1, j).PolicyAdminCharge - ObjEBIOutputs(i - 1, j).MortalityChargeScene1
                            FCD_Fund_Value_Scene2 = ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment - ObjEBIOutputs(i - 1, j).PolicyAdminCharge - ObjEBIOutputs(i - 1, j).MortalityChargeScene2
                        Else
                            If j = 1 Then
                                FCD_Fund_Value_Scene1 = ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment + ObjEBIOutputs(i - 2, 12).FundValueScene1 - ObjEBIOutputs(i - 1, j).PolicyAdminCharge - ObjEBIOutputs(i - 1, j).MortalityChargeScene1
                                FCD_Fund_Value_Scene2 = ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment + ObjEBIOutputs(i - 2, 12).FundValueScene2 - ObjEBIOutputs(i - 1, j).PolicyAdminCharge - ObjEBIOutputs(i - 1, j).MortalityChargeScene2
                            Else
                                FCD_Fund_Value_Scene1 = ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment + ObjEBIOutputs(i - 1, j - 1).FundValueScene1 - ObjEBIOutputs(i - 1, j).PolicyAdminCharge - ObjEBIOutputs(i - 1, j).MortalityChargeScene1
                                FCD_Fund_Value_Scene2 = ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment + ObjEBIOutputs(i - 1, j - 1).FundValueScene2 - ObjEBIOutputs(i - 1, j).PolicyAdminCharge - ObjEBIOutputs(i - 1, j).MortalityChargeScene2

                            End If
                        End If
                    Else
                        ' When RGF is on and it is the first month, everything sits in the RGF
                        ' portion, so the rest of the fund is zero and bears no charge.
                        If EbiInput.RGF = True And i = 1 And j = 1 Then
                            FCD_Fund_Value_Scene1 = 0
                            FCD_Fund_Value_Scene2 = 0
                        Else
                            If i = 1 And j = 1 Then
                                FCD_Fund_Value_Scene1 = ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment - ObjEBIOutputs(i - 1, j).PolicyAdminCharge - ObjEBIOutputs(i - 1, j).MortalityChargeScene1 + ObjEBIOutputs(i - 1, j).RGFChargeScene1
                                FCD_Fund_Value_Scene2 = ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment - ObjEBIOutputs(i - 1, j).PolicyAdminCharge - ObjEBIOutputs(i - 1, j).MortalityChargeScene2 + ObjEBIOutputs(i - 1, j).RGFChargeScene2
                            Else
                                If j = 1 Then
                                    ' Within the RGF term, the non-RGF part starts from last
                                    ' month's FundValueForFXorLC. The full admin and mortality
                                    ' charges are deducted, then the RGF portion's share is added
                                    ' back, so this part bears only its own share. With RGF off,
                                    ' that share is 0 and this part bears everything.
                                    FCD_Fund_Value_Scene1 = ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment + ObjEBIOutputs(i - 2, 12).FundValueForFXorLCScene1 - ObjEBIOutputs(i - 1, j).PolicyAdminCharge - ObjEBIOutputs(i - 1, j).MortalityChargeScene1 + ObjEBIOutputs(i - 1, j).RGFChargeScene1
                                    FCD_Fund_Value_Scene2 = ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment + ObjEBIOutputs(i - 2, 12).FundValueForFXorLCScene2 - ObjEBIOutputs(i - 1, j).PolicyAdminCharge - ObjEBIOutputs(i - 1, j).MortalityChargeScene2 + ObjEBIOutputs(i - 1, j).RGFChargeScene2
                                Else
                                    FCD_Fund_Value_Scene1 = ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment + ObjEBIOutputs(i - 1, j - 1).FundValueForFXorLCScene1 - ObjEBIOutputs(i - 1, j).PolicyAdminCharge - ObjEBIOutputs(i - 1, j).MortalityChargeScene1 + ObjEBIOutputs(i - 1, j).RGFChargeScene1
                                    FCD_Fund_Value_Scene2 = ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment + ObjEBIOutputs(i - 1, j - 1).FundValueForFXorLCScene2 - ObjEBIOutputs(i - 1, j).PolicyAdminCharge - ObjEBIOutputs(i - 1, j).MortalityChargeScene2 + ObjEBIOutputs(i - 1, j).RGFChargeScene2

                                End If
                            End If
                        End If
                    End If

                    ObjEBIOutputs(i - 1, j).FundManagementChargeForFixedScene1 = FCD_Fund_Value_Scene1 * RGF_Scene1 * FCS_Fixed_F2_Yield
                    ObjEBIOutputs(i - 1, j).FundManagementChargeForFixedScene2 = FCD_Fund_Value_Scene2 * RGF_Scene2 * FCS_Fixed_F2_Yield
                    ObjEBIOutputs(i - 1, j).FCMServiceTaxScene1 = FCD_Fund_Value_Scene1 * RGF_Scene1 * FundManagementCharge * (PA_CWI_FTC - 1)
                    ObjEBIOutputs(i - 1, j).FCMServiceTaxScene2 = FCD_Fund_Value_Scene2 * RGF_Scene2 * FundManagementCharge * (PA_CWI_FTC - 1)
                    ObjEBIOutputs(i - 1, j).FundManagementChargeForFixedScene1 = ObjEBIOutputs(i - 1, j).FundManagementChargeForFixedScene1 + ObjEBIOutputs(i - 1, j).FCMServiceTaxScene1
                    ObjEBIOutputs(i - 1, j).FundManagementChargeForFixedScene2 = ObjEBIOutputs(i - 1, j).FundManagementChargeForFixedScene2 + ObjEBIOutputs(i - 1, j).FCMServiceTaxScene2

                    ' Reported fund management charge is the taxed non-RGF charge with its tax
                    ' taken off again, plus the RGF portion's fund-management share. It therefore
                    ' carries no tax, while the tax is reported separately in Servicetax.
                    ObjEBIOutputs(i - 1, j).FundManagementChargeScene1 = ObjEBIOutputs(i - 1, j).FundManagementChargeForFixedScene1 + ObjEBIOutputs(i - 1, j).FundManagementChargeForRGFScene1 - ObjEBIOutputs(i - 1, j).FCMServiceTaxScene1
                    ObjEBIOutputs(i - 1, j).FundManagementChargeScene2 = ObjEBIOutputs(i - 1, j).FundManagementChargeForFixedScene2 + ObjEBIOutputs(i - 1, j).FundManagementChargeForRGFScene2 - ObjEBIOutputs(i - 1, j).FCMServiceTaxScene2

                    ' Total monthly charge per scenario adds allocation, admin, mortality, fund
                    ' management, guarantee and other charges. Allocation, admin and mortality are
                    ' tax-inclusive at this point.
                    ObjEBIOutputs(i - 1, j).TotalChargeScene1 = ObjEBIOutputs(i - 1, j).PremiumAllocationCharge + ObjEBIOutputs(i - 1, j).PolicyAdminCharge + ObjEBIOutputs(i - 1, j).MortalityChargeScene1 + ObjEBIOutputs(i - 1, j).FundManagementChargeScene1 + ObjEBIOutputs(i - 1, j).RGFGuaranteeChargeScene1 + ObjEBIOutputs(i - 1, j).OtherChargeScene1
                    ObjEBIOutputs(i - 1, j).TotalChargeScene2 = ObjEBIOutputs(i - 1, j).PremiumAllocationCharge + ObjEBIOutputs(i - 1, j).PolicyAdminCharge + ObjEBIOutputs(i - 1, j).MortalityChargeScene2 + ObjEBIOutputs(i - 1, j).FundManagementChargeScene2 + ObjEBIOutputs(i - 1, j).RGFGuaranteeChargeScene2 + ObjEBIOutputs(i - 1, j).OtherChargeScene2

                    'Service tax 
                    ObjEBIOutputs(i - 1, j).Servicetax1 = ObjEBIOutputs(i - 1, j).MortalityChargeScene1 - (ObjEBIOutputs(i - 1, j).MortalityChargeScene1 / PA_CWI_FTC) + ObjEBIOutputs(i - 1, j).FCMServiceTaxScene1 + ObjEBIOutputs(i - 1, j).RGFFCMServiceTaxScene1
                    ' Monthly tax is the tax part of the mortality charge (m − m / PA_CWI_FTC, for
                    ' example 1,123.60 → 123.60) plus the fund-charge tax on both portions. Tax on
                    ' allocation and admin charges is added only in the yearly roll-up.
                    ObjEBIOutputs(i - 1, j).Servicetax2 = ObjEBIOutputs(i - 1, j).MortalityChargeScene2 - (ObjEBIOutputs(i - 1, j).MortalityChargeScene2 / PA_CWI_FTC) + ObjEBIOutputs(i - 1, j).FCMServiceTaxScene2 + ObjEBIOutputs(i - 1, j).RGFFCMServiceTaxScene2
                    ' Unit and NAV bookkeeping for the RGF portion is done only when RGF is on. It
                    ' feeds the guaranteed amount at the end of the RGF term through FinalUnits.
                    If EbiInput.RGF = True Then

                        If i = 1 And j = 1 Then
                            ' Units start at a NAV of 10 in the first month of the policy.
                            ObjEBIOutputs(i - 1, j).OpeningNAV1 = 10
                            ObjEBIOutputs(i - 1, j).OpeningNAV2 = 10
                            ObjEBIOutputs(i - 1, j).OpeningNAVYield1 = 10
                            ObjEBIOutputs(i - 1, j).OpeningNAVYield2 = 10
                        Else
                            If j = 1 Then

                                ' After RGFTerm the NAVs are zero. Every division by the opening
                                ' NAV below sits behind the same "i > RGFTerm" test, so a zero NAV
                                ' is never divided by.
                                If i > EbiInput.RGFTerm Then
                                    ObjEBIOutputs(i - 1, j).OpeningNAV1 = 0
                                    ObjEBIOutputs(i - 1, j).OpeningNAV2 = 0
                                    ObjEBIOutputs(i - 1, j).OpeningNAVYield1 = 0
                                    ObjEBIOutputs(i - 1, j).OpeningNAVYield2 = 0
                                Else
                                    ObjEBIOutputs(i - 1, j).OpeningNAV1 = ObjEBIOutputs(i - 2, 12).ClosingNAV1
                                    ObjEBIOutputs(i - 1, j).OpeningNAV2 = ObjEBIOutputs(i - 2, 12).ClosingNAV2
                                    ObjEBIOutputs(i - 1, j).OpeningNAVYield1 = ObjEBIOutputs(i - 2, 12).ClosingNAVYield1
                                    ObjEBIOutputs(i - 1, j).OpeningNAVYield2 = ObjEBIOutputs(i - 2, 12).ClosingNAVYield2
                                End If
                            Else
                                If i > EbiInput.RGFTerm Then
                                    ObjEBIOutputs(i - 1, j).OpeningNAV1 = 0
                                    ObjEBIOutputs(i - 1, j).OpeningNAV2 = 0
                                    ObjEBIOutputs(i - 1, j).OpeningNAVYield1 = 0
                                    ObjEBIOutputs(i - 1, j).OpeningNAVYield2 = 0
                                Else
                                    ObjEBIOutputs(i - 1, j).OpeningNAV1 = ObjEBIOutputs(i - 1, j - 1).ClosingNAV1
                                    ObjEBIOutputs(i - 1, j).OpeningNAV2 = ObjEBIOutputs(i - 1, j - 1).ClosingNAV2
                                    ObjEBIOutputs(i - 1, j).OpeningNAVYield1 = ObjEBIOutputs(i - 1, j - 1).ClosingNAVYield1
                                    ObjEBIOutputs(i - 1, j).OpeningNAVYield2 = ObjEBIOutputs(i - 1, j - 1).ClosingNAVYield2
                                End If
                            End If
                        End If

                        ' Closing NAV grows by the scenario multiplier and is cut by the taxed RGF
                        ' charge rate. For example, 10 × 1.0079741 × (1 − 0.0012492 × 1.1236) ≈
                        ' 10.0656. The Yield NAVs use the untaxed FMC_Scene1 rate instead. The
                        ' growth literals repeat RGF_Scene1 and RGF_Scene2.
                        ObjEBIOutputs(i - 1, j).ClosingNAV1 = ObjEBIOutputs(i - 1, j).OpeningNAV1 * 1.0079741404289038 * (1 - FCS_Fixed_F2 * PA_CWI_FTC)
                        ObjEBIOutputs(i - 1, j).ClosingNAV2 = ObjEBIOutputs(i - 1, j).OpeningNAV2 * 1.004867550565343 * (1 - FCS_Fixed_F2 * PA_CWI_FTC)
                        ObjEBIOutputs(i - 1, j).ClosingNAVYield1 = ObjEBIOutputs(i - 1, j).OpeningNAVYield1 * 1.0079741404289038 * (1 - FMC_Scene1)
                        ObjEBIOutputs(i - 1, j).ClosingNAVYield2 = ObjEBIOutputs(i - 1, j).OpeningNAVYield2 * 1.004867550565343 * (1 - FMC_Scene1)

                        ' Units are bought only with the first month's money at NAV 10, for
                        ' example 1,000,000 / 10 = 100,000 units. Later top-ups buy no units in
                        ' this bookkeeping.
                        If i = 1 And j = 1 Then
                            ObjEBIOutputs(i - 1, j).TotalAllocatedPremiumRGF1 = ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment
                            ObjEBIOutputs(i - 1, j).TotalAllocatedPremiumRGF2 = ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment
                            ObjEBIOutputs(i - 1, j).TotalAllocatedPremiumRGFYield1 = ObjTotalInvestedAmount
                            ObjEBIOutputs(i - 1, j).TotalAllocatedPremiumRGFYield2 = ObjTotalInvestedAmount
                            ObjEBIOutputs(i - 1, j).UnitsAllocated1 = ObjEBIOutputs(i - 1, j).TotalAllocatedPremiumRGF1 / ObjEBIOutputs(i - 1, j).OpeningNAV1
                            ObjEBIOutputs(i - 1, j).UnitsAllocated2 = ObjEBIOutputs(i - 1, j).TotalAllocatedPremiumRGF2 / ObjEBIOutputs(i - 1, j).OpeningNAV2
                            ObjEBIOutputs(i - 1, j).UnitsAllocatedYield1 = ObjEBIOutputs(i - 1, j).TotalAllocatedPremiumRGFYield1 / ObjEBIOutputs(i - 1, j).OpeningNAVYield1
                            ObjEBIOutputs(i - 1, j).UnitsAllocatedYield2 = ObjEBIOutputs(i - 1, j).TotalAllocatedPremiumRGFYield2 / ObjEBIOutputs(i - 1, j).OpeningNAVYield2
                        Else
                            ObjEBIOutputs(i - 1, j).TotalAllocatedPremiumRGF1 = 0
                            ObjEBIOutputs(i - 1, j).TotalAllocatedPremiumRGF2 = 0
                            ObjEBIOutputs(i - 1, j).TotalAllocatedPremiumRGFYield1 = 0
                            ObjEBIOutputs(i - 1, j).TotalAllocatedPremiumRGFYield2 = 0
                            ObjEBIOutputs(i - 1, j).UnitsAllocated1 = 0
                            ObjEBIOutputs(i - 1, j).UnitsAllocated2 = 0
                            ObjEBIOutputs(i - 1, j).UnitsAllocatedYield1 = 0
                            ObjEBIOutputs(i - 1, j).UnitsAllocatedYield2 = 0
                        End If


                        ' Monthly charge in money terms is admin plus mortality times the RGF
                        ' portion's share of (prior RGF + prior non-RGF + new money). It differs
                        ' from the RGFCharge split only in using the two portions instead of the
                        ' total fund in the denominator.
                        If i > EbiInput.RGFTerm Then
                            ObjEBIOutputs(i - 1, j).Monthly_charge1 = 0
                            ObjEBIOutputs(i - 1, j).Monthly_charge2 = 0
                            ObjEBIOutputs(i - 1, j).Monthly_chargeYield1 = 0
                            ObjEBIOutputs(i - 1, j).Monthly_chargeYield2 = 0
                        Else
                            If i = 1 And j = 1 Then
                                ObjEBIOutputs(i - 1, j).Monthly_charge1 = ObjEBIOutputs(i - 1, j).PolicyAdminCharge + ObjEBIOutputs(i - 1, j).MortalityChargeScene1
                                ObjEBIOutputs(i - 1, j).Monthly_charge2 = ObjEBIOutputs(i - 1, j).PolicyAdminCharge + ObjEBIOutputs(i - 1, j).MortalityChargeScene2
                                ObjEBIOutputs(i - 1, j).Monthly_chargeYield1 = ObjEBIOutputs(i - 1, j).PolicyAdminCharge / PA_CWI_FTC
                                ObjEBIOutputs(i - 1, j).Monthly_chargeYield2 = ObjEBIOutputs(i - 1, j).PolicyAdminCharge / PA_CWI_FTC
                            Else
                                If j = 1 Then
                                    ObjEBIOutputs(i - 1, j).Monthly_charge1 = (ObjEBIOutputs(i - 1, j).PolicyAdminCharge + ObjEBIOutputs(i - 1, j).MortalityChargeScene1) * (ObjEBIOutputs(i - 2, 12).FundValueForRGFScene1 / (ObjEBIOutputs(i - 2, 12).FundValueForRGFScene1 + ObjEBIOutputs(i - 2, 12).FundValueForFXorLCScene1 + ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment))
                                    ObjEBIOutputs(i - 1, j).Monthly_charge2 = (ObjEBIOutputs(i - 1, j).PolicyAdminCharge + ObjEBIOutputs(i - 1, j).MortalityChargeScene2) * (ObjEBIOutputs(i - 2, 12).FundValueForRGFScene2 / (ObjEBIOutputs(i - 2, 12).FundValueForRGFScene2 + ObjEBIOutputs(i - 2, 12).FundValueForFXorLCScene2 + ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment))
                                    ObjEBIOutputs(i - 1, j).Monthly_chargeYield1 = ObjEBIOutputs(i - 1, j).PolicyAdminCharge / PA_CWI_FTC * (ObjEBIOutputs(i - 2, 12).FundValueForRGFYieldScene1 / (ObjEBIOutputs(i - 2, 12).FundValueForRGFYieldScene1 + ObjEBIOutputs(i - 2, 12).FundValueForFXorLCYieldScene1 + ObjTotalInvestedAmount))
                                    ObjEBIOutputs(i - 1, j).Monthly_chargeYield2 = ObjEBIOutputs(i - 1, j).PolicyAdminCharge / PA_CWI_FTC * (ObjEBIOutputs(i - 2, 12).FundValueForRGFYieldScene2 / (ObjEBIOutputs(i - 2, 12).FundValueForRGFYieldScene2 + ObjEBIOutputs(i - 2, 12).FundValueForFXorLCYieldScene2 + ObjTotalInvestedAmount))
                                Else
                                    ObjEBIOutputs(i - 1, j).Monthly_charge1 = (ObjEBIOutputs(i - 1, j).PolicyAdminCharge + ObjEBIOutputs(i - 1, j).MortalityChargeScene1) * (ObjEBIOutputs(i - 1, j - 1).FundValueForRGFScene1 / (ObjEBIOutputs(i - 1, j - 1).FundValueForRGFScene1 + ObjEBIOutputs(i - 1, j - 1).FundValueForFXorLCScene1 + ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment))
                                    ObjEBIOutputs(i - 1, j).Monthly_charge2 = (ObjEBIOutputs(i - 1, j).PolicyAdminCharge + ObjEBIOutputs(i - 1, j).MortalityChargeScene2) * (ObjEBIOutputs(i - 1, j - 1).FundValueForRGFScene2 / (ObjEBIOutputs(i - 1, j - 1).FundValueForRGFScene2 + ObjEBIOutputs(i - 1, j - 1).FundValueForFXorLCScene2 + ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment))
                                    ObjEBIOutputs(i - 1, j).Monthly_chargeYield1 = ObjEBIOutputs(i - 1, j).PolicyAdminCharge / PA_CWI_FTC * (ObjEBIOutputs(i - 1, j - 1).FundValueForRGFYieldScene1 / (ObjEBIOutputs(i - 1, j - 1).FundValueForRGFYieldScene1 + ObjEBIOutputs(i - 1, j - 1).FundValueForFXorLCYieldScene1 + ObjTotalInvestedAmount))
                                    ObjEBIOutputs(i - 1, j).Monthly_chargeYield2 = ObjEBIOutputs(i - 1, j).PolicyAdminCharge / PA_CWI_FTC * (ObjEBIOutputs(i - 1, j - 1).FundValueForRGFYieldScene2 / (ObjEBIOutputs(i - 1, j - 1).FundValueForRGFYieldScene2 + ObjEBIOutputs(i - 1, j - 1).FundValueForFXorLCYieldScene2 + ObjTotalInvestedAmount))
                                End If

                            End If
                        End If

                        If i > EbiInput.RGFTerm Then
                            ObjEBIOutputs(i - 1, j).ChargesInUnits1 = 0
                            ObjEBIOutputs(i - 1, j).ChargesInUnits2 = 0
                            ObjEBIOutputs(i - 1, j).ChargesInUnitsYield1 = 0
                            ObjEBIOutputs(i - 1, j).ChargesInUnitsYield2 = 0
                        Else
                            ' The money charge is turned into units at the opening NAV, so units
                            ' fall each month by charge / NAV.
                            ObjEBIOutputs(i - 1, j).ChargesInUnits1 = ObjEBIOutputs(i - 1, j).Monthly_charge1 / ObjEBIOutputs(i - 1, j).OpeningNAV1
                            ObjEBIOutputs(i - 1, j).ChargesInUnits2 = ObjEBIOutputs(i - 1, j).Monthly_charge2 / ObjEBIOutputs(i - 1, j).OpeningNAV2
                            ObjEBIOutputs(i - 1, j).ChargesInUnitsYield1 = ObjEBIOutputs(i - 1, j).Monthly_chargeYield1 / ObjEBIOutputs(i - 1, j).OpeningNAVYield1
                            ObjEBIOutputs(i - 1, j).ChargesInUnitsYield2 = ObjEBIOutputs(i - 1, j).Monthly_chargeYield2 / ObjEBIOutputs(i - 1, j).OpeningNAVYield2
                        End If

                        ' Units carry forward: last month's units plus units bought less units
                        ' cancelled, with month 1 reading the previous year's month 12. After
                        ' RGFTerm they are zero.
                        If i > EbiInput.RGFTerm Then
                            ObjEBIOutputs(i - 1, j).FinalUnits1 = 0
                            ObjEBIOutputs(i - 1, j).FinalUnits2 = 0
                            ObjEBIOutputs(i - 1, j).FinalUnitsYield1 = 0
                            ObjEBIOutputs(i - 1, j).FinalUnitsYield2 = 0
                        Else
                            If i = 1 And j = 1 Then
                                ObjEBIOutputs(i - 1, j).FinalUnits1 = ObjEBIOutputs(i - 1, j).UnitsAllocated1 - ObjEBIOutputs(i - 1, j).ChargesInUnits1
                                ObjEBIOutputs(i - 1, j).FinalUnits2 = ObjEBIOutputs(i - 1, j).UnitsAllocated2 - ObjEBIOutputs(i - 1, j).ChargesInUnits2
                                ObjEBIOutputs(i - 1, j).FinalUnitsYield1 = ObjEBIOutputs(i - 1, j).UnitsAllocatedYield1 - ObjEBIOutputs(i - 1, j).ChargesInUnitsYield1
                                ObjEBIOutputs(i - 1, j).FinalUnitsYield2 = ObjEBIOutputs(i - 1, j).UnitsAllocatedYield2 - ObjEBIOutputs(i - 1, j).ChargesInUnitsYield2
                            Else
                                If j = 1 Then
                                    ObjEBIOutputs(i - 1, j).FinalUnits1 = ObjEBIOutputs(i - 2, 12).FinalUnits1 + ObjEBIOutputs(i - 1, j).UnitsAllocated1 - ObjEBIOutputs(i - 1, j).ChargesInUnits1
                                    ObjEBIOutputs(i - 1, j).FinalUnits2 = ObjEBIOutputs(i - 2, 12).FinalUnits2 + ObjEBIOutputs(i - 1, j).UnitsAllocated2 - ObjEBIOutputs(i - 1, j).ChargesInUnits2
                                    ObjEBIOutputs(i - 1, j).FinalUnitsYield1 = ObjEBIOutputs(i - 2, 12).FinalUnitsYield1 + ObjEBIOutputs(i - 1, j).UnitsAllocatedYield1 - ObjEBIOutputs(i - 1, j).ChargesInUnitsYield1
                                    ObjEBIOutputs(i - 1, j).FinalUnitsYield2 = ObjEBIOutputs(i - 2, 12).FinalUnitsYield2 + ObjEBIOutputs(i - 1, j).UnitsAllocatedYield2 - ObjEBIOutputs(i - 1, j).ChargesInUnitsYield2

                                Else
                                    ObjEBIOutputs(i - 1, j).FinalUnits1 = ObjEBIOutputs(i - 1, j - 1).FinalUnits1 + ObjEBIOutputs(i - 1, j).UnitsAllocated1 - ObjEBIOutputs(i - 1, j).ChargesInUnits1
                                    ObjEBIOutputs(i - 1, j).FinalUnits2 = ObjEBIOutputs(i - 1, j - 1).FinalUnits2 + ObjEBIOutputs(i - 1, j).UnitsAllocated2 - ObjEBIOutputs(i - 1, j).ChargesInUnits2
                                    ObjEBIOutputs(i - 1, j).FinalUnitsYield1 = ObjEBIOutputs(i - 1, j - 1).FinalUnitsYield1 + ObjEBIOutputs(i - 1, j).UnitsAllocatedYield1 - ObjEBIOutputs(i - 1, j).ChargesInUnitsYield1
                                    ObjEBIOutputs(i - 1, j).FinalUnitsYield2 = ObjEBIOutputs(i - 1, j - 1).FinalUnitsYield2 + ObjEBIOutputs(i - 1, j).UnitsAllocatedYield2 - ObjEBIOutputs(i - 1, j).ChargesInUnitsYield2
                                End If
                            End If
                        End If

                        ' Unit-based fund value is units times the closing NAV, in each scenario
                        ' and in each Yield track.
                        ObjEBIOutputs(i - 1, j).Final_FV1 = ObjEBIOutputs(i - 1, j).FinalUnits1 * ObjEBIOutputs(i - 1, j).ClosingNAV1
                        ObjEBIOutputs(i - 1, j).Final_FV2 = ObjEBIOutputs(i - 1, j).FinalUnits2 * ObjEBIOutputs(i - 1, j).ClosingNAV2

                        ObjEBIOutputs(i - 1, j).Final_FVYield1 = ObjEBIOutputs(i - 1, j).FinalUnitsYield1 * ObjEBIOutputs(i - 1, j).ClosingNAVYield1
                        ObjEBIOutputs(i - 1, j).Final_FVYield2 = ObjEBIOutputs(i - 1, j).FinalUnitsYield2 * ObjEBIOutputs(i - 1, j).ClosingNAVYield2

                    End If

                    ' FundValueForRGF is the RGF portion after charges and growth. It is zero
                    ' whenever RGF is off or the year is past RGFTerm.
                    If EbiInput.RGF = True Then
                        If i > EbiInput.RGFTerm Then
                            ObjEBIOutputs(i - 1, j).FundValueForRGFScene1 = 0
                            ObjEBIOutputs(i - 1, j).FundValueForRGFScene2 = 0
                            ObjEBIOutputs(i - 1, j).FundValueForRGFYieldScene1 = 0
                            ObjEBIOutputs(i - 1, j).FundValueForRGFYieldScene2 = 0
                        Else
                            If i = 1 And j = 1 Then
                                ' The charged track grows (new money − charge share) and then
                                ' subtracts the taxed RGF fund charge. The Yield track instead
                                ' multiplies by (1 − FMC_Scene1), so it bears only the untaxed
                                ' fund-management rate.
                                FV_Start_Scene1 = ((ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment - ObjEBIOutputs(i - 1, j).RGFChargeScene1) * RGF_Scene1) - ObjEBIOutputs(i - 1, j).RGFScene1
                                FV_Start_Scene2 = ((ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment - ObjEBIOutputs(i - 1, j).RGFChargeScene2) * RGF_Scene2) - ObjEBIOutputs(i - 1, j).RGFScene2
                                FV_Start_Scene1_y = (ObjTotalInvestedAmount - ObjEBIOutputs(i - 1, j).RGFChargeYieldScene1) * RGF_Scene1 * (1 - FMC_Scene1)
                                FV_Start_Scene2_y = (ObjTotalInvestedAmount - ObjEBIOutputs(i - 1, j).RGFChargeYieldScene2) * RGF_Scene2 * (1 - FMC_Scene1)
                            Else
                                If j = 1 Then
                                    FV_Start_Scene1 = ((ObjEBIOutputs(i - 2, 12).FundValueForRGFScene1 - ObjEBIOutputs(i - 1, j).RGFChargeScene1) * RGF_Scene1) - ObjEBIOutputs(i - 1, j).RGFScene1
                                    FV_Start_Scene2 = ((ObjEBIOutputs(i - 2, 12).FundValueForRGFScene2 - ObjEBIOutputs(i - 1, j).RGFChargeScene2) * RGF_Scene2) - ObjEBIOutputs(i - 1, j).RGFScene2
                                    FV_Start_Scene1_y = (ObjEBIOutputs(i - 2, 12).FundValueForRGFYieldScene1 - ObjEBIOutputs(i - 1, j).RGFChargeYieldScene1) * RGF_Scene1 * (1 - FMC_Scene1)
                                    FV_Start_Scene2_y = (ObjEBIOutputs(i - 2, 12).FundValueForRGFYieldScene2 - ObjEBIOutputs(i - 1, j).RGFChargeYieldScene2) * RGF_Scene2 * (1 - FMC_Scene1)
                                Else
                                    FV_Start_Scene1 = ((ObjEBIOutputs(i - 1, j - 1).FundValueForRGFScene1 - ObjEBIOutputs(i - 1, j).RGFChargeScene1) * RGF_Scene1) - ObjEBIOutputs(i - 1, j).RGFScene1
                                    FV_Start_Scene2 = ((ObjEBIOutputs(i - 1, j - 1).FundValueForRGFScene2 - ObjEBIOutputs(i - 1, j).RGFChargeScene2) * RGF_Scene2) - ObjEBIOutputs(i - 1, j).RGFScene2
                                    FV_Start_Scene1_y = (ObjEBIOutputs(i - 1, j - 1).FundValueForRGFYieldScene1 - ObjEBIOutputs(i - 1, j).RGFChargeYieldScene1) * RGF_Scene1 * (1 - FMC_Scene1)
                                    FV_Start_Scene2_y = (ObjEBIOutputs(i - 1, j - 1).FundValueForRGFYieldScene2 - ObjEBIOutputs(i - 1, j).RGFChargeYieldScene2) * RGF_Scene2 * (1 - FMC_Scene1)
                                End If
                            End If

                            ' The guarantee is set only in the last month of the RGF term: final
                            ' units × RGFYield × 10. For example, 95,000 units with a factor of 13
                            ' (RGFYield 1.3) give 1,235,000. In every other month it is 0.
                            If EbiInput.RGFTerm = i And j = 12 Then
                                GI = ObjEBIOutputs(i - 1, j).FinalUnits1 * RGFYield * 10
                                ADBRGuarantee = ObjEBIOutputs(i - 1, j).FinalUnits2 * RGFYield * 10
                                GIYield = ObjEBIOutputs(i - 1, j).FinalUnitsYield1 * RGFYield * 10
                                ADBRGuaranteeYield = ObjEBIOutputs(i - 1, j).FinalUnitsYield2 * RGFYield * 10
                            Else
                                GI = 0
                                ADBRGuarantee = 0
                                GIYield = 0
                                ADBRGuaranteeYield = 0
                            End If

                            ' Taking the maximum floors the RGF value at the guarantee in the
                            ' term's last month. In other months the guarantee is 0, so the
                            ' maximum only keeps the value from going below zero.
                            ObjEBIOutputs(i - 1, j).FundValueForRGFScene1 = Math.Max(FV_Start_Scene1, GI)
                            ObjEBIOutputs(i - 1, j).FundValueForRGFScene2 = Math.Max(FV_Start_Scene2, ADBRGuarantee)
                            ObjEBIOutputs(i - 1, j).FundValueForRGFYieldScene1 = Math.Max(FV_Start_Scene1_y, GIYield)
                            ObjEBIOutputs(i - 1, j).FundValueForRGFYieldScene2 = Math.Max(FV_Start_Scene2_y, ADBRGuaranteeYield)
                        End If
                    Else
                        ObjEBIOutputs(i - 1, j).FundValueForRGFScene1 = 0
                        ObjEBIOutputs(i - 1, j).FundValueForRGFScene2 = 0
                        ObjEBIOutputs(i - 1, j).FundValueForRGFYieldScene1 = 0
                        ObjEBIOutputs(i - 1, j).FundValueForRGFYieldScene2 = 0
                    End If

                    ' Fund_Before_FC repeats the base used for the fund charge and becomes the
                    ' value that is actually grown. After RGFTerm it covers the whole fund; the
                    ' Yield version adds ObjTotalInvestedAmount and last month's Yield fund and
                    ' deducts only the untaxed admin charge.
                    If i > EbiInput.RGFTerm Then
                        If i = 1 And j = 1 Then
                            Fund_Before_FC_1 = ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment - ObjEBIOutputs(i - 1, j).PolicyAdminCharge - ObjEBIOutputs(i - 1, j).MortalityChargeScene1
                            Fund_Before_FC_2 = ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment - ObjEBIOutputs(i - 1, j).PolicyAdminCharge - ObjEBIOutputs(i - 1, j).MortalityChargeScene2
                            RGFYield_Fund_Before_FMC1 = ObjTotalInvestedAmount - (ObjEBIOutputs(i - 1, j).PolicyAdminCharge / PA_CWI_FTC)
                            RGFYield_Fund_Before_FMC2 = ObjTotalInvestedAmount - (ObjEBIOutputs(i - 1, j).PolicyAdminCharge / PA_CWI_FTC)

                        Else
                            If j = 1 Then
                                Fund_Before_FC_1 = ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment + ObjEBIOutputs(i - 2, 12).FundValueScene1 - ObjEBIOutputs(i - 1, j).PolicyAdminCharge - ObjEBIOutputs(i - 1, j).MortalityChargeScene1
                                Fund_Before_FC_2 = ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment + ObjEBIOutputs(i - 2, 12).FundValueScene2 - ObjEBIOutputs(i - 1, j).PolicyAdminCharge - ObjEBIOutputs(i - 1, j).MortalityChargeScene2
                                RGFYield_Fund_Before_FMC1 = ObjTotalInvestedAmount + ObjEBIOutputs(i - 2, 12).FundValueForYieldScene1 - (ObjEBIOutputs(i - 1, j).PolicyAdminCharge / PA_CWI_FTC)
                                RGFYield_Fund_Before_FMC2 = ObjTotalInvestedAmount + ObjEBIOutputs(i - 2, 12).FundValueForYieldScene2 - (ObjEBIOutputs(i - 1, j).PolicyAdminCharge / PA_CWI_FTC)
                            Else
                                Fund_Before_FC_1 = ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment + ObjEBIOutputs(i - 1, j - 1).FundValueScene1 - ObjEBIOutputs(i - 1, j).PolicyAdminCharge - ObjEBIOutputs(i - 1, j).MortalityChargeScene1
                                Fund_Before_FC_2 = ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment + ObjEBIOutputs(i - 1, j - 1).FundValueScene2 - ObjEBIOutputs(i - 1, j).PolicyAdminCharge - ObjEBIOutputs(i - 1, j).MortalityChargeScene2
                                RGFYield_Fund_Before_FMC1 = ObjTotalInvestedAmount + ObjEBIOutputs(i - 1, j - 1).FundValueForYieldScene1 - (ObjEBIOutputs(i - 1, j).PolicyAdminCharge / PA_CWI_FTC)
                                RGFYield_Fund_Before_FMC2 = ObjTotalInvestedAmount + ObjEBIOutputs(i - 1, j - 1).FundValueForYieldScene2 - (ObjEBIOutputs(i - 1, j).PolicyAdminCharge / PA_CWI_FTC)
                            End If
                        End If
                    Else
                        If i = 1 And j = 1 Then

                            ' First month with RGF on: nothing sits outside the RGF portion yet,
                            ' in either the charged or the Yield track.
                            If EbiInput.RGF = True Then
                                Fund_Before_FC_1 = 0
                                Fund_Before_FC_2 = 0
                                RGFYield_Fund_Before_FMC1 = 0
                                RGFYield_Fund_Before_FMC2 = 0
                            Else
                                Fund_Before_FC_1 = ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment - ObjEBIOutputs(i - 1, j).PolicyAdminCharge - ObjEBIOutputs(i - 1, j).MortalityChargeScene1 + ObjEBIOutputs(i - 1, j).RGFChargeScene1
                                Fund_Before_FC_2 = ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment - ObjEBIOutputs(i - 1, j).PolicyAdminCharge - ObjEBIOutputs(i - 1, j).MortalityChargeScene2 + ObjEBIOutputs(i - 1, j).RGFChargeScene2
                                RGFYield_Fund_Before_FMC1 = ObjTotalInvestedAmount - ObjEBIOutputs(i - 1, j).PolicyAdminCharge / PA_CWI_FTC + ObjEBIOutputs(i - 1, j).RGFChargeYieldScene1
                                RGFYield_Fund_Before_FMC2 = ObjTotalInvestedAmount - ObjEBIOutputs(i - 1, j).PolicyAdminCharge / PA_CWI_FTC + ObjEBIOutputs(i - 1, j).RGFChargeYieldScene2
                            End If
                        Else
                            If j = 1 Then
                                Fund_Before_FC_1 = ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment + ObjEBIOutputs(i - 2, 12).FundValueForFXorLCScene1 - ObjEBIOutputs(i - 1, j).PolicyAdminCharge - ObjEBIOutputs(i - 1, j).MortalityChargeScene1 + ObjEBIOutputs(i - 1, j).RGFChargeScene1
                                Fund_Before_FC_2 = ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment + ObjEBIOutputs(i - 2, 12).FundValueForFXorLCScene2 - ObjEBIOutputs(i - 1, j).PolicyAdminCharge - ObjEBIOutputs(i - 1, j).MortalityChargeScene2 + ObjEBIOutputs(i - 1, j).RGFChargeScene2
                                RGFYield_Fund_Before_FMC1 = ObjTotalInvestedAmount + ObjEBIOutputs(i - 2, 12).FundValueForFXorLCYieldScene1 - ObjEBIOutputs(i - 1, j).PolicyAdminCharge / PA_CWI_FTC + ObjEBIOutputs(i - 1, j).RGFChargeYieldScene1
                                RGFYield_Fund_Before_FMC2 = ObjTotalInvestedAmount + ObjEBIOutputs(i - 2, 12).FundValueForFXorLCYieldScene2 - ObjEBIOutputs(i - 1, j).PolicyAdminCharge / PA_CWI_FTC + ObjEBIOutputs(i - 1, j).RGFChargeYieldScene2
                            Else
                                ' Unlike the other branches, months 2 to 12 within the RGF term
                                ' also subtract OtherChargeScene from the non-RGF base.
                                Fund_Before_FC_1 = ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment + ObjEBIOutputs(i - 1, j - 1).FundValueForFXorLCScene1 - ObjEBIOutputs(i - 1, j).PolicyAdminCharge - ObjEBIOutputs(i - 1, j).MortalityChargeScene1 - ObjEBIOutputs(i - 1, j).OtherChargeScene1 + ObjEBIOutputs(i - 1, j).RGFChargeScene1
                                Fund_Before_FC_2 = ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment + ObjEBIOutputs(i - 1, j - 1).FundValueForFXorLCScene2 - ObjEBIOutputs(i - 1, j).PolicyAdminCharge - ObjEBIOutputs(i - 1, j).MortalityChargeScene2 - ObjEBIOutputs(i - 1, j).OtherChargeScene2 + ObjEBIOutputs(i - 1, j).RGFChargeScene2
                                RGFYield_Fund_Before_FMC1 = ObjTotalInvestedAmount + ObjEBIOutputs(i - 1, j - 1).FundValueForFXorLCYieldScene1 - ObjEBIOutputs(i - 1, j).PolicyAdminCharge / PA_CWI_FTC + ObjEBIOutputs(i - 1, j).RGFChargeYieldScene1
                                RGFYield_Fund_Before_FMC2 = ObjTotalInvestedAmount + ObjEBIOutputs(i - 1, j - 1).FundValueForFXorLCYieldScene2 - ObjEBIOutputs(i - 1, j).PolicyAdminCharge / PA_CWI_FTC + ObjEBIOutputs(i - 1, j).RGFChargeYieldScene2
                            End If
                        End If
                    End If
                    'MAIN
                    ObjEBIOutputs(i - 1, j).FundValueForFXorLCScene1 = Fund_Before_FC_1 * RGF_Scene1 - ObjEBIOutputs(i - 1, j).FundManagementChargeForFixedScene1
                    ' Non-RGF fund value is the grown base less its taxed fund charge. The Yield
                    ' versions on the next lines instead multiply by (1 − monthly rate), with no
                    ' tax and no mortality.
                    ObjEBIOutputs(i - 1, j).FundValueForFXorLCScene2 = Fund_Before_FC_2 * RGF_Scene2 - ObjEBIOutputs(i - 1, j).FundManagementChargeForFixedScene2

                    ObjEBIOutputs(i - 1, j).FundValueForFXorLCYieldScene1 = RGFYield_Fund_Before_FMC1 * RGF_Scene1 * (1 - FCS_Fixed_F2_Yield)
                    ObjEBIOutputs(i - 1, j).FundValueForFXorLCYieldScene2 = RGFYield_Fund_Before_FMC2 * RGF_Scene2 * (1 - FCS_Fixed_F2_Yield)

                    ' Loyalty additions are reset every month, so only the qualifying month of a
                    ' qualifying year gets a nonzero amount.
                    AddCharge1 = 0
                    AddCharge2 = 0
                    AddChargeYield1 = 0
                    AddChargeYield2 = 0
                    ' The addition rate is tiered on EbiInput.PremiumAmount: under 50,000 → 0,
                    ' under 100,000 → 1.5%, under 500,000 → 2%, otherwise 2.5%. For example,
                    ' 300,000 gives 0.02.
                    If EbiInput.PremiumAmount < 50000 Then
                        TopupFM = 0
                    ElseIf EbiInput.PremiumAmount < 100000 Then
                        TopupFM = 0.015
                    ElseIf EbiInput.PremiumAmount < 500000 Then
                        TopupFM = 0.02
                    Else
                        TopupFM = 0.025
                    End If
                    ' Additions are paid in month 12 of years 10, 15, 20, 25 and 30 only. Each is
                    ' the average of eight quarter-end values (months 12, 9, 6 and 3 of this year
                    ' and the previous one) of non-RGF plus RGF fund, times the tier rate. For
                    ' example, an average of 200,000 at 2% gives 4,000.
                    If i > 9 And i < 31 Then
                        If i Mod 5 = 0 And j = 12 Then
                            ' The j - 0 terms read this month's values, so these sums must stay
                            ' after the FundValueForFXorLC and FundValueForRGF assignments above.
                            ' Row i-2 always exists here because i is at least 10.
                            AddCharge1 = AddCharge1 + (ObjEBIOutputs(i - 1, j - 0).FundValueForFXorLCScene1 + ObjEBIOutputs(i - 1, j - 0).FundValueForRGFScene1)
                            AddCharge1 = AddCharge1 + (ObjEBIOutputs(i - 1, j - 3).FundValueForFXorLCScene1 + ObjEBIOutputs(i - 1, j - 3).FundValueForRGFScene1)
                            AddCharge1 = AddCharge1 + (ObjEBIOutputs(i - 1, j - 6).FundValueForFXorLCScene1 + ObjEBIOutputs(i - 1, j - 6).FundValueForRGFScene1)
                            AddCharge1 = AddCharge1 + (ObjEBIOutputs(i - 1, j - 9).FundValueForFXorLCScene1 + ObjEBIOutputs(i - 1, j - 9).FundValueForRGFScene1)
                            AddCharge1 = AddCharge1 + (ObjEBIOutputs(i - 2, j - 0).FundValueForFXorLCScene1 + ObjEBIOutputs(i - 2, j - 0).FundValueForRGFScene1)
                            AddCharge1 = AddCharge1 + (ObjEBIOutputs(i - 2, j - 3).FundValueForFXorLCScene1 + ObjEBIOutputs(i - 2, j - 3).FundValueForRGFScene1)
                            AddCharge1 = AddCharge1 + (ObjEBIOutputs(i - 2, j - 6).FundValueForFXorLCScene1 + ObjEBIOutputs(i - 2, j - 6).FundValueForRGFScene1)
                            AddCharge1 = AddCharge1 + (ObjEBIOutputs(i - 2, j - 9).FundValueForFXorLCScene1 + ObjEBIOutputs(i - 2, j - 9).FundValueForRGFScene1)
                            AddCharge1 = (AddCharge1 / 8) * TopupFM
                            AddCharge2 = AddCharge2 + (ObjEBIOutputs(i - 1, j - 0).FundValueForFXorLCScene2 + ObjEBIOutputs(i - 1, j - 0).FundValueForRGFScene2)
                            AddCharge2 = AddCharge2 + (ObjEBIOutputs(i - 1, j - 3).FundValueForFXorLCScene2 + ObjEBIOutputs(i - 1, j - 3).FundValueForRGFScene2)
                            AddCharge2 = AddCharge2 + (ObjEBIOutputs(i - 1, j - 6).FundValueForFXorLCScene2 + ObjEBIOutputs(i - 1, j - 6).FundValueForRGFScene2)
                            AddCharge2 = AddCharge2 + (ObjEBIOutputs(i - 1, j - 9).FundValueForFXorLCScene2 + ObjEBIOutputs(i - 1, j - 9).FundValueForRGFScene2)
                            AddCharge2 = AddCharge2 + (ObjEBIOutputs(i - 2, j - 0).FundValueForFXorLCScene2 + ObjEBIOutputs(i - 2, j - 0).FundValueForRGFScene2)
                            AddCharge2 = AddCharge2 + (ObjEBIOutputs(i - 2, j - 3).FundValueForFXorLCScene2 + ObjEBIOutputs(i - 2, j - 3).FundValueForRGFScene2)
                            AddCharge2 = AddCharge2 + (ObjEBIOutputs(i - 2, j - 6).FundValueForFXorLCScene2 + ObjEBIOutputs(i - 2, j - 6).FundValueForRGFScene2)
                            AddCharge2 = AddCharge2 + (ObjEBIOutputs(i - 2, j - 9).FundValueForFXorLCScene2 + ObjEBIOutputs(i - 2, j - 9).FundValueForRGFScene2)
                            AddCharge2 = (AddCharge2 / 8) * TopupFM

                            'Addition to the fund for Yield
                            AddChargeYield1 = AddChargeYield1 + (ObjEBIOutputs(i - 1, j - 0).FundValueForFXorLCYieldScene1 + ObjEBIOutputs(i - 1, j - 0).FundValueForRGFYieldScene1)
                            AddChargeYield1 = AddChargeYield1 + (ObjEBIOutputs(i - 1, j - 3).FundValueForFXorLCYieldScene1 + ObjEBIOutputs(i - 1, j - 3).FundValueForRGFYieldScene1)
                            AddChargeYield1 = AddChargeYield1 + (ObjEBIOutputs(i - 1, j - 6).FundValueForFXorLCYieldScene1 + ObjEBIOutputs(i - 1, j - 6).FundValueForRGFYieldScene1)
                            AddChargeYield1 = AddChargeYield1 + (ObjEBIOutputs(i - 1, j - 9).FundValueForFXorLCYieldScene1 + ObjEBIOutputs(i - 1, j - 9).FundValueForRGFYieldScene1)
                            AddChargeYield1 = AddChargeYield1 + (ObjEBIOutputs(i - 2, j - 0).FundValueForFXorLCYieldScene1 + ObjEBIOutputs(i - 2, j - 0).FundValueForRGFYieldScene1)
                            AddChargeYield1 = AddChargeYield1 + (ObjEBIOutputs(i - 2, j - 3).FundValueForFXorLCYieldScene1 + ObjEBIOutputs(i - 2, j - 3).FundValueForRGFYieldScene1)
                            AddChargeYield1 = AddChargeYield1 + (ObjEBIOutputs(i - 2, j - 6).FundValueForFXorLCYieldScene1 + ObjEBIOutputs(i - 2, j - 6).FundValueForRGFYieldScene1)
                            AddChargeYield1 = AddChargeYield1 + (ObjEBIOutputs(i - 2, j - 9).FundValueForFXorLCYieldScene1 + ObjEBIOutputs(i - 2, j - 9).FundValueForRGFYieldScene1)
                            AddChargeYield1 = (AddChargeYield1 / 8) * TopupFM
                            AddChargeYield2 = AddChargeYield2 + (ObjEBIOutputs(i - 1, j - 0).FundValueForFXorLCYieldScene2 + ObjEBIOutputs(i - 1, j - 0).FundValueForRGFYieldScene2)
                            AddChargeYield2 = AddChargeYield2 + (ObjEBIOutputs(i - 1, j - 3).FundValueForFXorLCYieldScene2 + ObjEBIOutputs(i - 1, j - 3).FundValueForRGFYieldScene2)
                            AddChargeYield2 = AddChargeYield2 + (ObjEBIOutputs(i - 1, j - 6).FundValueForFXorLCYieldScene2 + ObjEBIOutputs(i - 1, j - 6).FundValueForRGFYieldScene2)
                            AddChargeYield2 = AddChargeYield2 + (ObjEBIOutputs(i - 1, j - 9).FundValueForFXorLCYieldScene2 + ObjEBIOutputs(i - 1, j - 9).FundValueForRGFYieldScene2)
                            AddChargeYield2 = AddChargeYield2 + (ObjEBIOutputs(i - 2, j - 0).FundValueForFXorLCYieldScene2 + ObjEBIOutputs(i - 2, j - 0).FundValueForRGFYieldScene2)
                            AddChargeYield2 = AddChargeYield2 + (ObjEBIOutputs(i - 2, j - 3).FundValueForFXorLCYieldScene2 + ObjEBIOutputs(i - 2, j - 3).FundValueForRGFYieldScene2)
                            AddChargeYield2 = AddChargeYield2 + (ObjEBIOutputs(i - 2, j - 6).FundValueForFXorLCYieldScene2 + ObjEBIOutputs(i - 2, j - 6).FundValueForRGFYieldScene2)
                            AddChargeYield2 = AddChargeYield2 + (ObjEBIOutputs(i - 2, j - 9).FundValueForFXorLCYieldScene2 + ObjEBIOutputs(i - 2, j - 9).FundValueForRGFYieldScene2)
                            AddChargeYield2 = (AddChargeYield2 / 8) * TopupFM

                        End If
                    End If
                    ' The addition is stored per month so the yearly roll-up can total it and
                    ' subtract it from the fund-before-charges figure.
                    ObjEBIOutputs(i - 1, j).AdditionToFundScene1 = AddCharge1
                    ObjEBIOutputs(i - 1, j).AdditionToFundScene2 = AddCharge2

                    ' Total fund for each scenario is the non-RGF part, plus the RGF part, plus
                    ' any addition this month. This is the value the next month's sum at risk and
                    ' post-term charges read.
                    ObjEBIOutputs(i - 1, j).FundValueScene1 = ObjEBIOutputs(i - 1, j).FundValueForFXorLCScene1 + ObjEBIOutputs(i - 1, j).FundValueForRGFScene1 + ObjEBIOutputs(i - 1, j).AdditionToFundScene1
                    ObjEBIOutputs(i - 1, j).FundValueScene2 = ObjEBIOutputs(i - 1, j).FundValueForFXorLCScene2 + ObjEBIOutputs(i - 1, j).FundValueForRGFScene2 + ObjEBIOutputs(i - 1, j).AdditionToFundScene2

                    ObjEBIOutputs(i - 1, j).FundValueForYieldScene1 = ObjEBIOutputs(i - 1, j).FundValueForFXorLCYieldScene1 + ObjEBIOutputs(i - 1, j).FundValueForRGFYieldScene1 + AddChargeYield1
                    ObjEBIOutputs(i - 1, j).FundValueForYieldScene2 = ObjEBIOutputs(i - 1, j).FundValueForFXorLCYieldScene2 + ObjEBIOutputs(i - 1, j).FundValueForRGFYieldScene2 + AddChargeYield2

                    'Calculate Surrender Value
                    If j Mod 12 = 0 Then
                        ' At month 12 the surrender value uses the next policy year's surrender
                        ' table entry, for example year 5 month 12 uses year 6. Other months use
                        ' the current year's entry.
                        ObjEBIOutputs(i - 1, j).SurrenderValueScene1 = EBIParameters.GetSurrenderValueLLW(ObjEBIOutputs(i - 1, j).FundValueScene1, i + 1, ObjEBI_Parameters.getSurrenderValueForLLW(i + 1))
                        ObjEBIOutputs(i - 1, j).SurrenderValueScene2 = EBIParameters.GetSurrenderValueLLW(ObjEBIOutputs(i - 1, j).FundValueScene2, i + 1, ObjEBI_Parameters.getSurrenderValueForLLW(i + 1))
                    Else
                        ObjEBIOutputs(i - 1, j).SurrenderValueScene1 = EBIParameters.GetSurrenderValueLLW(ObjEBIOutputs(i - 1, j).FundValueScene1, i, ObjEBI_Parameters.getSurrenderValueForLLW(i))
                        ObjEBIOutputs(i - 1, j).SurrenderValueScene2 = EBIParameters.GetSurrenderValueLLW(ObjEBIOutputs(i - 1, j).FundValueScene2, i, ObjEBI_Parameters.getSurrenderValueForLLW(i))
                    End If

                    ' The death benefit is derived from attained age, death benefit plus top-up
                    ' sum assured, and the scenario's fund value, with 0 passed as the last
                    ' argument.
                    ObjEBIOutputs(i - 1, j).DeathBenefitScene1 = EBIParameters.GetDeathBenefitLLW(ObjDEBIOutputs(i - 1).Age, EbiInput.DeathBenefit + ObjTotalTopUpAmount, ObjEBIOutputs(i - 1, j).FundValueScene1, 0)
                    ObjEBIOutputs(i - 1, j).DeathBenefitScene2 = EBIParameters.GetDeathBenefitLLW(ObjDEBIOutputs(i - 1).Age, EbiInput.DeathBenefit + ObjTotalTopUpAmount, ObjEBIOutputs(i - 1, j).FundValueScene2, 0)
                    ' Yearly roll-up: premium and top-up, charges, additions, tax and commission
                    ' are summed over the 12 months. Fund, Yield fund, surrender and death values
                    ' are overwritten each month, so month 12's values remain.
                    ObjDEBIOutputs(i - 1).AnnualPremium = ObjDEBIOutputs(i - 1).AnnualPremium + (ObjEBIOutputs(i - 1, j).AnnualPremium + ObjEBIOutputs(i - 1, j).TopUp)
                    ObjDEBIOutputs(i - 1).AdditionalUnitAllocation = ObjDEBIOutputs(i - 1).AdditionalUnitAllocation + ObjEBIOutputs(i - 1, j).AdditionalUnitAllocation
                    ObjDEBIOutputs(i - 1).PremiumAllocationCharge = ObjDEBIOutputs(i - 1).PremiumAllocationCharge + ObjEBIOutputs(i - 1, j).PremiumAllocationCharge
                    ObjDEBIOutputs(i - 1).AmountAvailableForInvestment = ObjDEBIOutputs(i - 1).AmountAvailableForInvestment + ObjEBIOutputs(i - 1, j).AmountAvailableForInvestment
                    ObjDEBIOutputs(i - 1).MortalityChargeScene1 = ObjDEBIOutputs(i - 1).MortalityChargeScene1 + ObjEBIOutputs(i - 1, j).MortalityChargeScene1
                    ObjDEBIOutputs(i - 1).MortalityChargeScene2 = ObjDEBIOutputs(i - 1).MortalityChargeScene2 + ObjEBIOutputs(i - 1, j).MortalityChargeScene2
                    ObjDEBIOutputs(i - 1).OtherChargeScene1 = ObjDEBIOutputs(i - 1).OtherChargeScene1 + ObjEBIOutputs(i - 1, j).OtherChargeScene1
                    ObjDEBIOutputs(i - 1).OtherChargeScene2 = ObjDEBIOutputs(i - 1).OtherChargeScene2 + ObjEBIOutputs(i - 1, j).OtherChargeScene2
                    ObjDEBIOutputs(i - 1).PolicyAdminCharge = ObjDEBIOutputs(i - 1).PolicyAdminCharge + ObjEBIOutputs(i - 1, j).PolicyAdminCharge
                    ObjDEBIOutputs(i - 1).AdditionToFundScene1 = ObjDEBIOutputs(i - 1).AdditionToFundScene1 + ObjEBIOutputs(i - 1, j).AdditionToFundScene1
                    ObjDEBIOutputs(i - 1).AdditionToFundScene2 = ObjDEBIOutputs(i - 1).AdditionToFundScene2 + ObjEBIOutputs(i - 1, j).AdditionToFundScene2
                    ObjDEBIOutputs(i - 1).Servicetax1 = ObjDEBIOutputs(i - 1).Servicetax1 + ObjEBIOutputs(i - 1, j).Servicetax1
                    ObjDEBIOutputs(i - 1).Servicetax2 = ObjDEBIOutputs(i - 1).Servicetax2 + ObjEBIOutputs(i - 1, j).Servicetax2
                    ObjDEBIOutputs(i - 1).FundManagementChargeScene1 = ObjDEBIOutputs(i - 1).FundManagementChargeScene1 + ObjEBIOutputs(i - 1, j).FundManagementChargeScene1
                    ObjDEBIOutputs(i - 1).FundManagementChargeScene2 = ObjDEBIOutputs(i - 1).FundManagementChargeScene2 + ObjEBIOutputs(i - 1, j).FundManagementChargeScene2
                    ObjDEBIOutputs(i - 1).RGFGuaranteeChargeScene1 = ObjDEBIOutputs(i - 1).RGFGuaranteeChargeScene1 + ObjEBIOutputs(i - 1, j).RGFGuaranteeChargeScene1
                    ObjDEBIOutputs(i - 1).RGFGuaranteeChargeScene2 = ObjDEBIOutputs(i - 1).RGFGuaranteeChargeScene2 + ObjEBIOutputs(i - 1, j).RGFGuaranteeChargeScene2
                    ObjDEBIOutputs(i - 1).FundValueScene1 = ObjEBIOutputs(i - 1, j).FundValueScene1
                    ObjDEBIOutputs(i - 1).FundValueScene2 = ObjEBIOutputs(i - 1, j).FundValueScene2
                    ObjDEBIOutputs(i - 1).FundValueForYieldScene1 = ObjEBIOutputs(i - 1, j).FundValueForYieldScene1
                    ObjDEBIOutputs(i - 1).FundValueForYieldScene2 = ObjEBIOutputs(i - 1, j).FundValueForYieldScene2
                    ObjDEBIOutputs(i - 1).SurrenderValueScene1 = ObjEBIOutputs(i - 1, j).SurrenderValueScene1
                    ObjDEBIOutputs(i - 1).SurrenderValueScene2 = ObjEBIOutputs(i - 1, j).SurrenderValueScene2
                    ObjDEBIOutputs(i - 1).DeathBenefitScene1 = ObjEBIOutputs(i - 1, j).DeathBenefitScene1
                    ObjDEBIOutputs(i - 1).DeathBenefitScene2 = ObjEBIOutputs(i - 1, j).DeathBenefitScene2
                    ObjDEBIOutputs(i - 1).FCMServiceTaxScene1 = ObjDEBIOutputs(i - 1).FCMServiceTaxScene1 + ObjEBIOutputs(i - 1, j).FCMServiceTaxScene1
                    ObjDEBIOutputs(i - 1).FCMServiceTaxScene2 = ObjDEBIOutputs(i - 1).FCMServiceTaxScene2 + ObjEBIOutputs(i - 1, j).FCMServiceTaxScene2
                    ObjDEBIOutputs(i - 1).AgentCommisiondScene1 = ObjDEBIOutputs(i - 1).AgentCommisiondScene1 + ObjEBIOutputs(i - 1, j).AgentCommisiondScene1
                    ObjDEBIOutputs(i - 1).AgentCommisiondScene2 = ObjDEBIOutputs(i - 1).AgentCommisiondScene2 + ObjEBIOutputs(i - 1, j).AgentCommisiondScene2
                    ObjDEBIOutputs(i - 1).AgentPayout1 = ObjDEBIOutputs(i - 1).AgentPayout1 + ObjEBIOutputs(i - 1, j).AgentPayout1
                    ObjDEBIOutputs(i - 1).AgentPayout2 = ObjDEBIOutputs(i - 1).AgentPayout2 + ObjEBIOutputs(i - 1, j).AgentPayout2

                    ' Each month's premium plus top-up goes in as a negative cash flow at its
                    ' month index, for example year 3 month 4 → 2 × 12 + 3 = 27. The first
                    ' assignment is overwritten by the second.
                    Yield((i - 1) * 12 + (j - 1)) = 0
                    Yield((i - 1) * 12 + (j - 1)) = -1 * (ObjEBIOutputs(i - 1, j).AnnualPremium + ObjEBIOutputs(i - 1, j).TopUp)
                Next

                ' Yearly allocation and admin charges are rounded while still taxed, then divided
                ' by the multiplier, for example Round(11,236) / 1.1236 = 10,000. Mortality and
                ' other charges are divided first and rounded after, so those come out as whole
                ' numbers without tax.
                ObjDEBIOutputs(i - 1).PremiumAllocationCharge = (Math.Round(ObjDEBIOutputs(i - 1).PremiumAllocationCharge)) / PA_CWI_FTC
                ' Amount invested is recomputed from yearly totals as premium plus top-up, less
                ' the tax-free allocation charge, plus additional units. It replaces the monthly
                ' sum accumulated above.
                ObjDEBIOutputs(i - 1).AmountAvailableForInvestment = ObjDEBIOutputs(i - 1).AnnualPremium - ObjDEBIOutputs(i - 1).PremiumAllocationCharge + ObjDEBIOutputs(i - 1).AdditionalUnitAllocation
                ObjDEBIOutputs(i - 1).MortalityChargeScene1 = Math.Round(ObjDEBIOutputs(i - 1).MortalityChargeScene1 / PA_CWI_FTC)
                ObjDEBIOutputs(i - 1).MortalityChargeScene2 = Math.Round(ObjDEBIOutputs(i - 1).MortalityChargeScene2 / PA_CWI_FTC)
                ObjDEBIOutputs(i - 1).OtherChargeScene1 = Math.Round(ObjDEBIOutputs(i - 1).OtherChargeScene1 / PA_CWI_FTC)
                ObjDEBIOutputs(i - 1).OtherChargeScene2 = Math.Round(ObjDEBIOutputs(i - 1).OtherChargeScene2 / PA_CWI_FTC)
                ObjDEBIOutputs(i - 1).PolicyAdminCharge = Math.Round(ObjDEBIOutputs(i - 1).PolicyAdminCharge) / PA_CWI_FTC
                ObjDEBIOutputs(i - 1).FundManagementChargeScene1 = Math.Round(ObjDEBIOutputs(i - 1).FundManagementChargeScene1)
                ObjDEBIOutputs(i - 1).FundManagementChargeScene2 = Math.Round(ObjDEBIOutputs(i - 1).FundManagementChargeScene2)
                ' The guarantee charge is copied into GuranteedCharge, rounded. The
                ' RGFGuaranteeCharge sum itself stays unrounded.
                ObjDEBIOutputs(i - 1).GuranteedChargeScene1 = Math.Round(ObjDEBIOutputs(i - 1).RGFGuaranteeChargeScene1)
                ObjDEBIOutputs(i - 1).GuranteedChargeScene2 = Math.Round(ObjDEBIOutputs(i - 1).RGFGuaranteeChargeScene2)
                ' Fund before charges is rebuilt backwards from the year-end fund: add back the
                ' rounded fund management and guarantee charges and take off the year's additions.
                ObjDEBIOutputs(i - 1).FundBeforeFMCScene1 = Math.Round(ObjDEBIOutputs(i - 1).FundManagementChargeScene1 + ObjDEBIOutputs(i - 1).FundValueScene1 + ObjDEBIOutputs(i - 1).GuranteedChargeScene1 - ObjDEBIOutputs(i - 1).AdditionToFundScene1)
                ObjDEBIOutputs(i - 1).FundBeforeFMCScene2 = Math.Round(ObjDEBIOutputs(i - 1).FundManagementChargeScene2 + ObjDEBIOutputs(i - 1).FundValueScene2 + ObjDEBIOutputs(i - 1).GuranteedChargeScene2 - ObjDEBIOutputs(i - 1).AdditionToFundScene2)
                ' Tax on allocation and admin charges is added here, at 0.1236 of their tax-free
                ' yearly totals, on top of the rounded monthly tax. For example, 10,000 + 1,200
                ' adds 1,384.32.
                ObjDEBIOutputs(i - 1).Servicetax1 = Math.Round(ObjDEBIOutputs(i - 1).Servicetax1) + ((ObjDEBIOutputs(i - 1).PremiumAllocationCharge + ObjDEBIOutputs(i - 1).PolicyAdminCharge) * (PA_CWI_FTC - 1))
                ObjDEBIOutputs(i - 1).Servicetax2 = Math.Round(ObjDEBIOutputs(i - 1).Servicetax2) + ((ObjDEBIOutputs(i - 1).PremiumAllocationCharge + ObjDEBIOutputs(i - 1).PolicyAdminCharge) * (PA_CWI_FTC - 1))

            Next

            Try
                ' Uses the post-loop values i = Term+1 and j = 13, so the index is (Term-1) × 12 +
                ' 12 = Term × 12, the reserved last slot. For Term 10 that is index 120. It
                ' receives the final year's Yield fund value as the terminal inflow.
                Yield((i - 2) * 12 + j - 1) = ObjDEBIOutputs(i - 2).FundValueForYieldScene1

                ' IRR over the monthly flows gives a monthly rate, which is annualised and shown
                ' as a percentage. For example, a monthly rate of 0.006 gives (1.006^12 − 1) × 100
                ' ≈ 7.44.
                ObjDEBIOutputs(i - 2).YieldScene1 = ((1 + IRR(Yield, 0)) ^ 12 - 1) * 100

                Yield1 = ObjDEBIOutputs(i - 2).YieldScene1

                ' The same array is reused for Scene2 by replacing only the terminal value. Any
                ' exception in this block, including an IRR failure, is swallowed, and Yield1 and
                ' Yield2 then stay at their default of 0.
                Yield((i - 2) * 12 + j - 1) = ObjDEBIOutputs(i - 2).FundValueForYieldScene2

                ObjDEBIOutputs(i - 2).YieldScene2 = ((1 + IRR(Yield, 0)) ^ 12 - 1) * 100

                Yield2 = ObjDEBIOutputs(i - 2).YieldScene2
            Catch ex As Exception

            End Try

            ' Round is applied to every yearly row after the yields are set, so the inserted
            ' values are the ones after that call.
            For Each ObjOutput As EBIOutputParameters In ObjDEBIOutputs
                ObjOutput.Round()
            Next

        Catch exp_Object As Exception
            ' Rethrows the same exception object. A failure in the projection therefore stops the
            ' method before any row is inserted.
            Throw exp_Object
        End Try

        Try
            ' Each policy year produces two inserts into LLW: first the Scene2 row, then the
            ' Scene1 row. Both rows carry the same policy-level inputs.
            For i = 1 To EbiInput.Term

                ' Only element 0 of strSQL is filled, and the whole array is passed to
                ' ExecuteNonSql.
                strSQL(0) = ""
                strSQL(0) = "Insert into LLW"

                ' The INSERT has no column list. Values must match the LLW table's column order by
                ' position, and each statement supplies 46 of them. Numbers are concatenated using
                ' their default string conversion.
                strSQL(0) = strSQL(0) _
             & " values('" & ObjDEBIOutputs(i - 1).Year _
             & "','" & EbiInput.Age _
             & "','" & ObjDEBIOutputs(i - 1).AnnualPremium & "',"

                strSQL(0) = strSQL(0) _
             & " '" & ObjDEBIOutputs(i - 1).TopUp _
             & "','" & ObjDEBIOutputs(i - 1).PremiumAllocationCharge _
             & "', '" & ObjDEBIOutputs(i - 1).PolicyAdminCharge & "',"

                ' AmountAvailableForInvestment is written in two column positions of the same row.
                strSQL(0) = strSQL(0) _
             & " '" & ObjDEBIOutputs(i - 1).AmountAvailableForInvestment _
             & "','" & ObjDEBIOutputs(i - 1).MortalityChargeScene2 _
             & "', '" & ObjDEBIOutputs(i - 1).OtherChargeScene2 & "',"

                strSQL(0) = strSQL(0) _
             & " '" & ObjDEBIOutputs(i - 1).GuranteedChargeScene2 _
             & "','" & ObjDEBIOutputs(i - 1).FundManagementChargeScene2 _
             & "', '" & ObjDEBIOutputs(i - 1).AmountAvailableForInvestment & "',"

                strSQL(0) = strSQL(0) _
             & " '" & ObjDEBIOutputs(i - 1).Servicetax2 _
             & "'," & ObjDEBIOutputs(i - 1).AdditionalUnitAllocation & ",'" & ObjDEBIOutputs(i - 1).AdditionToFundScene2 & "', '" & ObjDEBIOutputs(i - 1).FundBeforeFMCScene2 & "',"

                strSQL(0) = strSQL(0) _
             & " '" & ObjDEBIOutputs(i - 1).FundValueScene2 _
             & "','" & ObjDEBIOutputs(i - 1).SurrenderValueScene2 _
             & "', '" & ObjDEBIOutputs(i - 1).DeathBenefitScene2 & "',"

                ' Free-text values such as names, fund labels, SAOption, premium frequency and
                ' sales channel have single quotes doubled so they stay inside the quoted SQL
                ' literals.
                strSQL(0) = strSQL(0) _
             & " '" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") _
             & "','" & EbiInput.Term _
             & "', '" & Replace(Fund1, "'", "''") & "',"

                strSQL(0) = strSQL(0) _
             & " '" & Replace(Fund2, "'", "''") _
             & "','" & Replace(Fund3, "'", "''") _
             & "', '" & Replace(Fund4, "'", "''") & "',"

                strSQL(0) = strSQL(0) _
             & " '" & Replace(Fund5, "'", "''") _
             & "','" & Replace(Fund6, "'", "''") _
             & "', '" & Replace(Fund7, "'", "''") & "',"

                ' The sum assured stored is the base death benefit plus the top-up sum assured
                ' carried from the last year with a nonzero option.
                strSQL(0) = strSQL(0) _
             & " '" & (EbiInput.DeathBenefit + ObjTotalTopUpAmount) _
             & "','" & EbiInput.ADBRSumAssured _
             & "', '" & EbiInput.ADBRTerm & "',"

                strSQL(0) = strSQL(0) _
             & " '" & EbiInput.CIRSumAssured _
             & "','" & EbiInput.CIRTerm _
             & "', '" & Replace(ObjDEBIOutputs(i - 1).SAOption, "'", "''") & "',"

                ' The Scene2 row is tagged with the literal 6 and its annualised Scene2 yield.
                strSQL(0) = strSQL(0) _
             & " '" & 6 _
             & "','" & Yield2 _
             & "', '" & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "',"

                ' Strategy 0 is labelled "Trigger" and any other strategy "Fixed". RGF is stored
                ' as Yes or No, and 2 marks the scenario number for this row.
                strSQL(0) = strSQL(0) _
             & " '" & EbiInput.ModalPremium _
             & "','" & EbiInput.PremiumPaymentTerm _
             & "','" & IIf(EbiInput.PortfolioStratery = 0, "Trigger", "Fixed") _
             & "','" & IIf(EbiInput.RGF = True, "Yes", "No") _
             & "','" & 2 _
             & "'," & ObjDEBIOutputs(i - 1).AgentCommisiondScene2 _
             & "," & ObjDEBIOutputs(i - 1).AgentPayout2 _
             & ",'" & Replace(cmbSalesChannel.Text, "'", "''") _
             & "'," & EbiInput.RGFTerm & ")"

                ' Each row is executed on its own; nothing here groups the year's two inserts into
                ' one unit.
                objDB.ExecuteNonSql(strSQL)

                ' Second row for the same year, using the Scene1 figures.
                strSQL(0) = ""
                strSQL(0) = "Insert into LLW"

                strSQL(0) = strSQL(0) _
             & " values('" & ObjDEBIOutputs(i - 1).Year _
             & "','" & EbiInput.Age _
             & "','" & ObjDEBIOutputs(i - 1).AnnualPremium & "',"

                strSQL(0) = strSQL(0) _
             & " '" & ObjDEBIOutputs(i - 1).TopUp _
             & "','" & ObjDEBIOutputs(i - 1).PremiumAllocationCharge _
             & "', '" & ObjDEBIOutputs(i - 1).PolicyAdminCharge & "',"

                strSQL(0) = strSQL(0) _
             & " '" & ObjDEBIOutputs(i - 1).AmountAvailableForInvestment _
             & "','" & ObjDEBIOutputs(i - 1).MortalityChargeScene1 _
             & "', '" & ObjDEBIOutputs(i - 1).OtherChargeScene1 & "',"

                strSQL(0) = strSQL(0) _
             & " '" & ObjDEBIOutputs(i - 1).GuranteedChargeScene1 _
             & "','" & ObjDEBIOutputs(i - 1).FundManagementChargeScene1 _
             & "', '" & ObjDEBIOutputs(i - 1).AmountAvailableForInvestment & "',"

                strSQL(0) = strSQL(0) _
             & " '" & ObjDEBIOutputs(i - 1).Servicetax1 _
             & "'," & ObjDEBIOutputs(i - 1).AdditionalUnitAllocation & ",'" & ObjDEBIOutputs(i - 1).AdditionToFundScene1 & "', '" & ObjDEBIOutputs(i - 1).FundBeforeFMCScene1 & "',"

                strSQL(0) = strSQL(0) _
             & " '" & ObjDEBIOutputs(i - 1).FundValueScene1 _
             & "','" & ObjDEBIOutputs(i - 1).SurrenderValueScene1 _
             & "', '" & ObjDEBIOutputs(i - 1).DeathBenefitScene1 & "',"

                strSQL(0) = strSQL(0) _
             & " '" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") _
             & "','" & EbiInput.Term _
             & "', '" & Replace(Fund1, "'", "''") & "',"

                strSQL(0) = strSQL(0) _
             & " '" & Replace(Fund2, "'", "''") _
             & "','" & Replace(Fund3, "'", "''") _
             & "', '" & Replace(Fund4, "'", "''") & "',"

                strSQL(0) = strSQL(0) _
             & " '" & Replace(Fund5, "'", "''") _
             & "','" & Replace(Fund6, "'", "''") _
             & "', '" & Replace(Fund7, "'", "''") & "',"

                strSQL(0) = strSQL(0) _
             & " '" & (EbiInput.DeathBenefit + ObjTotalTopUpAmount) _
             & "','" & EbiInput.ADBRSumAssured _
             & "', '" & EbiInput.ADBRTerm & "',"

                strSQL(0) = strSQL(0) _
             & " '" & EbiInput.CIRSumAssured _
             & "','" & EbiInput.CIRTerm _
             & "', '" & Replace(ObjDEBIOutputs(i - 1).SAOption, "'", "''") & "',"

                ' The Scene1 row is tagged with the literal 10 and its annualised Scene1 yield.
                strSQL(0) = strSQL(0) _
             & " '" & 10 _
             & "','" & Yield1 _
             & "', '" & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "',"

                ' Scenario number 1 marks this row; otherwise the trailing fields repeat the first
                ' row's policy inputs.
                strSQL(0) = strSQL(0) _
             & " '" & EbiInput.ModalPremium _
             & "','" & EbiInput.PremiumPaymentTerm _
             & "','" & IIf(EbiInput.PortfolioStratery = 0, "Trigger", "Fixed") _
             & "','" & IIf(EbiInput.RGF = True, "Yes", "No") _
             & "','" & 1 _
             & "'," & ObjDEBIOutputs(i - 1).AgentCommisiondScene2 _
             & "," & ObjDEBIOutputs(i - 1).AgentPayout1 _
             & ",'" & Replace(cmbSalesChannel.Text, "'", "''") _
             & "'," & EbiInput.RGFTerm & ")"

                ' Executes the Scene1 insert. An exception here stops the remaining years, and
                ' rows already inserted are not undone by this method.
                objDB.ExecuteNonSql(strSQL)

            Next
        Catch exp As Exception
            ' Rethrows any database exception to the caller.
            Throw exp
        End Try


    End Sub

#End Region


End Class
