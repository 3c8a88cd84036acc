' Projects a unit-linked pension policy month by month over the illustration term under two fixed
' monthly growth scenarios, then writes two rows per policy year, one per scenario, to the LLPSP
' table. EBI_Generate_Scenario_LLPSP copies the form controls into the shared EbiInput object and
' runs a year loop with an inner twelve-month loop. That loop fills a year-by-month grid of
' EBIOutputParameters and rolls each month into a per-year row. Each month reads the previous
' month's closing NAV, unit count and fund value, crossing into month 12 of the previous year at
' the start of each year, so months must be computed strictly in order. After the loop the method
' derives yields with IRR over a monthly cash-flow array and annuity amounts from the final fund
' values, and stores them in class fields that the insert statements read.
Partial Public Class LifeLinkPensionSP
    Inherits Product


#Region "EBI SCENARIO"
    ''' <summary>
    ''' Runs the whole projection and the database write in one pass. It reads EbiInput, the form
    ''' controls, the class name and gender fields, Fund1 to Fund7, objDB and strSQL. As side
    ''' effects it sets GuaranteedReturnFactor, YieldForScene1, YieldForScene2, dAnnuEBI10_LTPM and
    ''' dAnnuEBI6_LTPM, which the inserts at the end read back.
    ''' </summary>
    Private Sub EBI_Generate_Scenario_LLPSP()
        ' One row per policy year, at index year - 1. Each row holds the year's summed charges and
        ' the year-end fund, surrender and death values that are written to the database.
        Dim FundVAlue_LLPSP(EbiInput.Term - 1) As EBIOutputParameters
        ' Monthly working grid indexed (year - 1, month). Only month slots 1 to 12 are filled, so
        ' slot 0 of each year stays Nothing.
        Dim FundVAlueAMC_LLPSP(EbiInput.Term - 1, 15) As EBIOutputParameters
        ' Monthly cash flows for IRR. Slot (year - 1) * 12 + month - 1 holds the negative premium
        ' paid that month, and slot Term * 12 later receives the final yield fund value. Slots
        ' past that stay 0, and trailing zero flows do not change an IRR.
        Dim FundArray(EbiInput.Term * 15) As Double
        Dim Yield_LLPSP(EbiInput.Term) As EBIOutputParameters
        Dim FundForBondSwitchScene1, AdditionToFund1, AdditionToFund2, AdditionToFundOpp1, AdditionToFundOpp2, Correction, FundForYield, FundForYield1, FundForYield2, _
        FundBeforeFMCForRGFScene1, FundBeforeFMCForRGFScene2, FundForFXC1, FundForFXC2, FundForScene1, FundForScene2, FundReturn, _
        sNAV1, sNAV2, sNAV1Yield1, sNAV2Yield2, FundAMCChargeScene1, FundAMCChargeScene2, RGFFactor, MonthlyFundReturn, _
        ULIPGuaranteeChargeScene1, ULIPGuaranteeChargeScene2, ULIPGuaranteeChargeScene1_2, ULIPGuaranteeChargeScene1MAA, ULIPGuaranteeChargeScene2MAA, ULIPGuaranteeChargeScene1_2MAA, _
        MortalityChargeScene1a, MortalityChargeScene2a, PolicyAdminChargeGuarantee, _
        FXC_Opp_BC_Scene2, FXC_Opp_MG_Scene2, FXC_Opp_MB_Scene2, FXC_Opp_IA_Scene2, FXC_Opp_BC_Scene1, FXC_Opp_MG_Scene1, FXC_Opp_MB_Scene1, FXC_Opp_IA_Scene1, _
        Servicetax, ServiceTaxRate, FundForTopUp, TopUpFundManagementCharges, AdminPremiumChargeScene1, TotalPolicyAdminCharge, _
        TotalRGFChargeScene1, TotalRGFChargeScene2, TotalRGFChargeYieldScene1, TotalRGFChargeYieldScene2 As Double
        Dim year, monthCtr As Integer
        Dim PolicyMonthTemp As Integer

        '----ULIP Guarantee Charge Scenario1
        ULIPGuaranteeChargeScene1 = 0.0125

        '----ULIP Guarantee Charge Scenario2
        ULIPGuaranteeChargeScene2 = 0.0025

        ' Each annual rate here is turned into a monthly deduction by compounding a daily rate
        ' (annual / 365) over 365 / 12 = 30.4167 days. So 0.0125 gives about 0.00104 a month,
        ' 0.0025 about 0.00021, and the combined 0.015 about 0.00125.
        ULIPGuaranteeChargeScene1_2 = ULIPGuaranteeChargeScene1 + ULIPGuaranteeChargeScene2

        '----Monthly Guarantee Charge Scenario1
        ULIPGuaranteeChargeScene1MAA = 1.0 - (1.0 - ULIPGuaranteeChargeScene1 / 365.0) ^ 30.416666666666668
        '----Monthly Guarantee Charge Scenario2 
        ULIPGuaranteeChargeScene2MAA = 1.0 - (1.0 - ULIPGuaranteeChargeScene2 / 365.0) ^ 30.416666666666668

        '----Monthly Guarantee Charge Scenario1+2
        ULIPGuaranteeChargeScene1_2MAA = 1.0 - (1.0 - ULIPGuaranteeChargeScene1_2 / 365.0) ^ 30.416666666666668


        '----Fund Growth Scenario 2
        FundAMCChargeScene2 = 1.004867550565343
        '----Fund Growth Scenario 1
        FundAMCChargeScene1 = 1.0079741404289038

        ' RGFFactor10 is divided by 10 here and multiplied by 10 again at the guarantee check. The
        ' floor per unit in the final month is therefore RGFFactor10 itself, set against units
        ' that start at a NAV of 10.
        RGFFactor = RGFFactor10 / 10
        ' GuaranteedReturnFactor is a class-level field, so the factor is still available after
        ' this method returns.
        GuaranteedReturnFactor = RGFFactor

        ' All these working values are locals, so they start at zero on every call. Nothing from a
        ' previous illustration leaks into the sums or into the month-1 formulas.
        MortalityChargeScene1a = 0
        MortalityChargeScene2a = 0
        FundBeforeFMCForRGFScene1 = 0
        FundBeforeFMCForRGFScene2 = 0
        FundForFXC1 = 0
        FundForFXC2 = 0
        FundForScene1 = 0
        FundForScene2 = 0
        FXC_Opp_BC_Scene2 = 0
        FXC_Opp_MG_Scene2 = 0
        FXC_Opp_MB_Scene2 = 0
        FXC_Opp_IA_Scene2 = 0
        FXC_Opp_BC_Scene1 = 0
        FXC_Opp_MG_Scene1 = 0
        FXC_Opp_MB_Scene1 = 0
        FXC_Opp_IA_Scene1 = 0
        TotalRGFChargeScene1 = 0
        TotalRGFChargeScene2 = 0
        TotalRGFChargeYieldScene1 = 0
        TotalRGFChargeYieldScene2 = 0
        AdditionToFund1 = 0
        AdditionToFund2 = 0
        AdditionToFundOpp1 = 0
        AdditionToFundOpp2 = 0
        FundForYield1 = 0
        FundForYield2 = 0
        ' sNAV1, sNAV2 and their yield counterparts must stay 0 until the last month of the term.
        ' Until then the Math.Max floors below only clip a negative fund value to zero.
        sNAV1 = 0
        sNAV2 = 0
        sNAV1Yield1 = 0
        sNAV2Yield2 = 0
        FundForYield = 0
        TotalPolicyAdminCharge = 0
        FundForBondSwitchScene1 = 0
        FundForTopUp = 0
        TopUpFundManagementCharges = 0

        ' DeathBenefit holds the sum assured from the form and is written into every database row.
        ' It is separate from the monthly death benefit, which is set equal to the fund value.
        Dim DeathBenefit As Double = 0
        AdminPremiumChargeScene1 = 0
        ' A single helper instance supplies the charge rates, commission, tax, surrender value and
        ' annuity lookups used throughout the method.
        Dim InvestmentMgmntChargeForLTPM As New EBIParameters
        PolicyAdminChargeGuarantee = 0

        '----Service tax
        If Not EbiInput.ServiceTaxNotApplicable Then
            ' Tax is applied in two forms that must change together. Servicetax is a multiplier of
            ' 1.103 on charges, and ULIPTaxPercent is the 0.103 rate passed to GetTax. Later steps
            ' strip tax by dividing by Servicetax, so the two must agree.
            Servicetax = 1.103
            EbiInput.ULIPTaxPercent = 0.103
            ServiceTaxRate = 0.001124388
        Else
            ' With tax off, the multiplier is 1 and ULIPTaxPercent is 0. Every division by
            ' Servicetax below then leaves values unchanged, and both the monthly and the yearly
            ' tax columns come out as 0.
            Servicetax = 1
            ServiceTaxRate = 0.001124388
            EbiInput.ULIPTaxPercent = 0
        End If

        ' Strategy index 0 uses a fixed 1.35% annual rate and a 75/25 split. Any other index
        ' passes three things to sumProduct: the combined non-money-market share, the money-market
        ' share, and two charges from getInvestmentManagmentChargesForLTPM (indexes 0 and 6).
        If (EbiInput.PortfolioStratery = 0) Then
            '----Trigger fund
            EbiInput.MultiCapGrowthPCT = 0.75

            EbiInput.IncomePCT = 0.25
            FundReturn = 0.0135
        Else
            FundReturn = sumProduct(EbiInput.OpportunityPCT + EbiInput.MultiCapGrowthPCT + EbiInput.BluechipPCT + EbiInput.MultiCapBalPCT + EbiInput.IncomePCT + EbiInput.DynamicPEPCT, EbiInput.MoneyMarketPCT, 0.0, 0.0, InvestmentMgmntChargeForLTPM.getInvestmentManagmentChargesForLTPM(0), InvestmentMgmntChargeForLTPM.getInvestmentManagmentChargesForLTPM(6), 0.0, 0.0)
        End If


        ' Uses the same daily-compounding conversion as the guarantee charges, so 0.0135 a year
        ' gives about 0.001125 a month. This rate is only used in the FXorLC fund values.
        MonthlyFundReturn = 1 - (1.0 - FundReturn / 365.0) ^ 30.416666666666668

        ' EbiInput is refilled here from the class fields and form controls. The year loop, the
        ' annuity calls and the inserts all read these values, not the ones present on entry.
        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        EbiInput.Age = Age
        ' Val returns 0 for text that is not numeric. An empty term combo therefore gives Term 0,
        ' and the year loop does not run. The annuity step then indexes year - 2 = -1, which
        ' throws, and the outer Catch rethrows the error. The arrays above were sized from
        ' EbiInput.Term as it stood on entry.
        EbiInput.Term = CInt(Val(cmbPODTermofIllustration.Text))
        ' The premium payment term is stored as the illustration term.
        EbiInput.PremiumPaymentTerm = CShort(CInt(Val(cmbPODTermofIllustration.Text)))
        EbiInput.DeathBenefit = CDbl(Val(txtPODSumAssured.Text))
        EbiInput.PremiumPaymentFrequencyDesc = UCase(cmbPODPaymentMode.Text)
        EbiInput.PremiumAmount = CDbl(Val(txtPODAnnualPremium.Text))
        EbiInput.ModalPremium = CDbl(Val(txtPODModalPremium.Text))
        EbiInput.PortfolioStratery = cmbPODPortfolioStratergy.SelectedIndex
        ' Fund percentages typed as whole numbers are stored as fractions, so 25 becomes 0.25.
        EbiInput.OpportunityPCT = CDbl(Val(txtFRDOpportunity.Text)) / 100
        EbiInput.MultiCapGrowthPCT = CDbl(Val(txtFRDMulticapGrowth.Text)) / 100
        EbiInput.BluechipPCT = CDbl(Val(txtFRDBlueChip.Text)) / 100
        EbiInput.MultiCapBalPCT = CDbl(Val(txtFRDMulticapBal.Text)) / 100
        EbiInput.IncomePCT = CDbl(Val(txtFRDIncome.Text)) / 100
        EbiInput.MoneyMarketPCT = CDbl(Val(txtFRDMoneyMarket.Text)) / 100

        ' -
        DeathBenefit = CDbl(Val(txtPODSumAssured.Text))

        ' GenderID is 1 for "MALE" in any letter case and 2 for anything else, including empty
        ' text. The inserts use it to choose the Mr/Ms column.
        If EbiInput.Gender.ToUpper = "MALE" Then
            EbiInput.GenderID = 1
        Else
            EbiInput.GenderID = 2
        End If

        ' The salutation is taken from the class Gender field, not from EbiInput.Gender. It is
        ' prefixed to the first name that goes into the database name column.
        If Gender.toupper = "MALE" Then
            EbiInput.FirstName = "Mr." & FirstName
        Else
            EbiInput.FirstName = "Ms." & FirstName
        End If

        ' RGF is set to True just before the loop, so in this method the guaranteed-fund branches
        ' below are the ones that run.
        EbiInput.RGF = True
        Try
            For year = 1 To EbiInput.Term
                ' Each year row is created fresh, so its summed fields start from the type's
                ' default values before the month loop adds to them.
                FundVAlue_LLPSP(year - 1) = New EBIOutputParameters
                FundVAlue_LLPSP(year - 1).Year = year
                ' Age on the row counts up from the entry age, so entry age 40 gives 40, 41, 42
                ' and so on.
                FundVAlue_LLPSP(year - 1).Age = year + EbiInput.Age - 1
                FundForBondSwitchScene1 = 0

                ' Takes 1% of the year row's TopUp into FundForTopUp. The row was created two
                ' lines above, so this reads its default TopUp.
                TopUpFundManagementCharges = FundVAlue_LLPSP(year - 1).TopUp * 0.01
                FundForTopUp = FundForTopUp - TopUpFundManagementCharges

                For monthCtr = 1 To 12
                    FundVAlueAMC_LLPSP(year - 1, monthCtr) = New EBIOutputParameters
                    '----Premium allocation
                    If year = 1 And monthCtr = 1 Then
                        ' Only the very first month of the policy receives a premium, equal to the
                        ' modal premium. Every later month has zero premium, so after month 1 all
                        ' fund movement comes from growth and deductions.
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).AnnualPremium = EbiInput.ModalPremium
                    Else
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).AnnualPremium = 0
                    End If

                    ' ModalPremium mirrors the month's premium. The commission and the allocation
                    ' charge are therefore zero in every month except the first.
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).ModalPremium = FundVAlueAMC_LLPSP(year - 1, monthCtr).AnnualPremium

                    ' Additional allocation and top-up are zero each month but still flow through
                    ' the sums and cash flows below.
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).AdditionalUnitAllocation = 0

                    FundVAlueAMC_LLPSP(year - 1, monthCtr).TopUp = 0


                    '----Commision
                    If (cmbSalesChannel.Text = "Proprietary") Then
                        ' Commission depends on the sales channel text. The proprietary channel
                        ' pays none. A channel text that matches none of the branches leaves the
                        ' commission and payout fields at their defaults.
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentCommisiondScene1 = 0
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentCommisiondScene2 = 0
                    ElseIf (cmbSalesChannel.Text = "Agency") Then


                        ' Commission comes from GetAgentCommisionForLLPSP using the month's
                        ' premium, the policy year and the "LLPSP_Commision_Tied" key. Both
                        ' scenarios get the same figure and the payouts are zero.
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentCommisiondScene1 = InvestmentMgmntChargeForLTPM.GetAgentCommisionForLLPSP(FundVAlueAMC_LLPSP(year - 1, monthCtr).ModalPremium, year, "LLPSP_Commision_Tied")

                        FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentCommisiondScene2 = FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentCommisiondScene1
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentPayout1 = 0
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentPayout2 = 0
                    ElseIf (cmbSalesChannel.Text = "CA, Brokers & Others") Then

                        FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentCommisiondScene1 = InvestmentMgmntChargeForLTPM.GetAgentCommisionForLLPSP(FundVAlueAMC_LLPSP(year - 1, monthCtr).ModalPremium, year, "LLPSP_Commision_Tied")

                        FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentCommisiondScene2 = FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentCommisiondScene1
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentPayout1 = 0
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentPayout2 = 0
                    ElseIf (cmbSalesChannel.Text = "ICICI Bank") Or (cmbSalesChannel.Text = "Brokers") Or (cmbSalesChannel.Text = "Bajaj Capital") Then


                        ' These channels use the same tied key and the same copy-to-scenario-2
                        ' pattern as the branches above.
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentCommisiondScene1 = InvestmentMgmntChargeForLTPM.GetAgentCommisionForLLPSP(FundVAlueAMC_LLPSP(year - 1, monthCtr).ModalPremium, year, "LLPSP_Commision_Tied")

                        FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentCommisiondScene2 = FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentCommisiondScene1
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentPayout1 = 0
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentPayout2 = 0
                    ElseIf (cmbSalesChannel.Text = "ICICI Securities") Then


                        FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentCommisiondScene1 = InvestmentMgmntChargeForLTPM.GetAgentCommisionForLLPSP(FundVAlueAMC_LLPSP(year - 1, monthCtr).ModalPremium, year, "LLPSP_Commision_Tied")

                        FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentCommisiondScene2 = FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentCommisiondScene1
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentPayout1 = 0
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentPayout2 = 0

                    ElseIf (cmbSalesChannel.Text = "Bluechip") Then

                        ' This is the only branch that uses the "LLPSP_Commision_Company" key.
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentCommisiondScene1 = InvestmentMgmntChargeForLTPM.GetAgentCommisionForLLPSP(FundVAlueAMC_LLPSP(year - 1, monthCtr).ModalPremium, year, "LLPSP_Commision_Company")

                        FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentCommisiondScene2 = FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentCommisiondScene1
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentPayout1 = 0
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentPayout2 = 0
                    End If
                    ' Allocation charge bands: 5% up to 499,999 and 4% above it. For example,
                    ' 499,999 gives 24,999.95 and 500,000 gives 20,000. A fractional premium just
                    ' above 499,999 already falls into the 4% band.
                    If (FundVAlueAMC_LLPSP(year - 1, monthCtr).ModalPremium <= 499999.0) Then
                        '----Modified on 2-May-09
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).PremiumAllocationCharge = (FundVAlueAMC_LLPSP(year - 1, monthCtr).ModalPremium * 0.05)
                    Else
                        '----Modified on 2-May-09
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).PremiumAllocationCharge = (FundVAlueAMC_LLPSP(year - 1, monthCtr).ModalPremium * 0.04)

                    End If
                    '----GST
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).PremiumAllocationCharge = FundVAlueAMC_LLPSP(year - 1, monthCtr).PremiumAllocationCharge + InvestmentMgmntChargeForLTPM.GetTax(FundVAlueAMC_LLPSP(year - 1, monthCtr).PremiumAllocationCharge, EbiInput.ULIPTaxPercent)


                    ' The investable amount comes from GetAmountAvailableForInvestment using the
                    ' premium and the tax-inclusive allocation charge. Additional allocation and
                    ' top-up are then added on top.
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).AmountAvailableForInvestment = InvestmentMgmntChargeForLTPM.GetAmountAvailableForInvestment(FundVAlueAMC_LLPSP(year - 1, monthCtr).ModalPremium, FundVAlueAMC_LLPSP(year - 1, monthCtr).PremiumAllocationCharge)
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).AmountAvailableForInvestment = FundVAlueAMC_LLPSP(year - 1, monthCtr).AmountAvailableForInvestment + (FundVAlueAMC_LLPSP(year - 1, monthCtr).AdditionalUnitAllocation + FundVAlueAMC_LLPSP(year - 1, monthCtr).TopUp)
                    '----------------------------------------------------------
                    '----Yield Calculation----------------------------------
                    FundForYield1 = InvestmentMgmntChargeForLTPM.GetAmountAvailableForInvestment(FundVAlueAMC_LLPSP(year - 1, monthCtr).AnnualPremium, FundVAlueAMC_LLPSP(year - 1, monthCtr).PremiumAllocationCharge / Servicetax)
                    ' FundForYield1 is rebuilt every month from that month's premium, with the
                    ' allocation charge stripped of tax by dividing by Servicetax. It is nonzero
                    ' only in the first month and is added into the tax-free yield track each
                    ' month.
                    FundForYield1 = FundForYield1 + (FundVAlueAMC_LLPSP(year - 1, monthCtr).AdditionalUnitAllocation + FundVAlueAMC_LLPSP(year - 1, monthCtr).TopUp)

                    ' The first month's amounts are kept for the whole run. FundForYield
                    ' (tax-inclusive) seeds the guaranteed fund and the main unit allocation.
                    ' FundForYield2 (tax-free) seeds the yield unit allocation.
                    If (year = 1 And monthCtr = 1) Then
                        FundForYield2 = FundForYield1
                        FundForYield = FundVAlueAMC_LLPSP(year - 1, monthCtr).AmountAvailableForInvestment
                    End If


                    '   Guarantee CHarge-----------10/10/2013
                    If (year > 3) Then
                        ' The policy admin charge is 60 a month in years 1 to 3 and 0 from year 4
                        ' onwards. PolicyAdminChargeGuarantee keeps the pre-tax amount for the
                        ' yield unit tracks.
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge = 0
                        PolicyAdminChargeGuarantee = 0
                    Else
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge = 60
                        PolicyAdminChargeGuarantee = 60
                    End If

                    '----GST
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge = FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge + InvestmentMgmntChargeForLTPM.GetTax(FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge, EbiInput.ULIPTaxPercent)

                    ' TotalPolicyAdminCharge accumulates the tax-inclusive admin charge over the
                    ' whole term.
                    TotalPolicyAdminCharge = TotalPolicyAdminCharge + FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge

                    ' NAV starts at 10 in the first month. Every later month opens at the previous
                    ' month's closing NAV.
                    If (year = 1 And monthCtr = 1) Then
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).OpeningNAV1 = 10.0
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).OpeningNAV2 = 10.0
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).OpeningNAVYield1 = 10.0
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).OpeningNAVYield2 = 10.0
                    Else
                        If (monthCtr = 1) Then
                            ' Month 1 of a later year reads month 12 of the previous year's row,
                            ' so that year must already be complete.
                            FundVAlueAMC_LLPSP(year - 1, monthCtr).OpeningNAV1 = FundVAlueAMC_LLPSP(year - 2, 12).ClosingNAV1
                            FundVAlueAMC_LLPSP(year - 1, monthCtr).OpeningNAV2 = FundVAlueAMC_LLPSP(year - 2, 12).ClosingNAV2
                            FundVAlueAMC_LLPSP(year - 1, monthCtr).OpeningNAVYield1 = FundVAlueAMC_LLPSP(year - 2, 12).ClosingNAVYield1
                            FundVAlueAMC_LLPSP(year - 1, monthCtr).OpeningNAVYield2 = FundVAlueAMC_LLPSP(year - 2, 12).ClosingNAVYield2
                        Else
                            FundVAlueAMC_LLPSP(year - 1, monthCtr).OpeningNAV1 = FundVAlueAMC_LLPSP(year - 1, monthCtr - 1).ClosingNAV1
                            FundVAlueAMC_LLPSP(year - 1, monthCtr).OpeningNAV2 = FundVAlueAMC_LLPSP(year - 1, monthCtr - 1).ClosingNAV2
                            FundVAlueAMC_LLPSP(year - 1, monthCtr).OpeningNAVYield1 = FundVAlueAMC_LLPSP(year - 1, monthCtr - 1).ClosingNAVYield1
                            FundVAlueAMC_LLPSP(year - 1, monthCtr).OpeningNAVYield2 = FundVAlueAMC_LLPSP(year - 1, monthCtr - 1).ClosingNAVYield2
                        End If
                    End If
                    '----Modified on 3-May-09
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).ClosingNAV1 = (FundVAlueAMC_LLPSP(year - 1, monthCtr).OpeningNAV1 * FundAMCChargeScene1 * (1.0 - ULIPGuaranteeChargeScene1_2MAA * Servicetax))
                    ' Each NAV grows by the scenario factor and loses the combined monthly charge
                    ' grossed up by tax. For example, scenario 1's first month gives 10 x
                    ' 1.0079741 x (1 - 0.0012492 x 1.103), which is about 10.0659. The yield NAVs
                    ' use the same formula, so they track the main NAVs exactly.
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).ClosingNAV2 = (FundVAlueAMC_LLPSP(year - 1, monthCtr).OpeningNAV2 * FundAMCChargeScene2 * (1.0 - ULIPGuaranteeChargeScene1_2MAA * Servicetax))
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).ClosingNAVYield1 = (FundVAlueAMC_LLPSP(year - 1, monthCtr).OpeningNAVYield1 * FundAMCChargeScene1 * (1.0 - ULIPGuaranteeChargeScene1_2MAA * Servicetax))
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).ClosingNAVYield2 = (FundVAlueAMC_LLPSP(year - 1, monthCtr).OpeningNAVYield2 * FundAMCChargeScene2 * (1.0 - ULIPGuaranteeChargeScene1_2MAA * Servicetax))
                    '------------------------------

                    If (year = 1 And monthCtr = 1) Then
                        ' Premium is allocated to units only in the first month; later months
                        ' carry zero allocation.
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).TotalAllocatedPremiumRGF1 = FundForYield
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).TotalAllocatedPremiumRGF2 = FundForYield
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).TotalAllocatedPremiumRGFYield1 = FundForYield2
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).TotalAllocatedPremiumRGFYield2 = FundForYield2
                    Else
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).TotalAllocatedPremiumRGF1 = 0
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).TotalAllocatedPremiumRGF2 = 0
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).TotalAllocatedPremiumRGFYield1 = 0
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).TotalAllocatedPremiumRGFYield2 = 0
                    End If
                    If (year = 1 And monthCtr = 1) Then
                        ' Units are bought at the opening NAV of 10, so an investable amount of
                        ' 95,000 buys 9,500 units.
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).UnitsAllocated1 = FundVAlueAMC_LLPSP(year - 1, monthCtr).TotalAllocatedPremiumRGF1 / FundVAlueAMC_LLPSP(year - 1, monthCtr).OpeningNAV1
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).UnitsAllocated2 = FundVAlueAMC_LLPSP(year - 1, monthCtr).TotalAllocatedPremiumRGF2 / FundVAlueAMC_LLPSP(year - 1, monthCtr).OpeningNAV2
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).UnitsAllocatedYield1 = FundVAlueAMC_LLPSP(year - 1, monthCtr).TotalAllocatedPremiumRGFYield1 / FundVAlueAMC_LLPSP(year - 1, monthCtr).OpeningNAVYield1
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).UnitsAllocatedYield2 = FundVAlueAMC_LLPSP(year - 1, monthCtr).TotalAllocatedPremiumRGFYield2 / FundVAlueAMC_LLPSP(year - 1, monthCtr).OpeningNAVYield2
                    Else
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).UnitsAllocated1 = 0
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).UnitsAllocated2 = 0
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).UnitsAllocatedYield1 = 0
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).UnitsAllocatedYield2 = 0
                    End If
                    ' The main unit tracks are charged the tax-inclusive admin charge. The yield
                    ' tracks are charged the pre-tax amount.
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).Monthly_charge1 = FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).Monthly_charge2 = FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).Monthly_chargeYield1 = PolicyAdminChargeGuarantee
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).Monthly_chargeYield2 = PolicyAdminChargeGuarantee

                    ' Charges are taken as units at the opening NAV, so a charge of 60 at NAV 10
                    ' cancels 6 units.
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).ChargesInUnits1 = FundVAlueAMC_LLPSP(year - 1, monthCtr).Monthly_charge1 / FundVAlueAMC_LLPSP(year - 1, monthCtr).OpeningNAV1
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).ChargesInUnits2 = FundVAlueAMC_LLPSP(year - 1, monthCtr).Monthly_charge2 / FundVAlueAMC_LLPSP(year - 1, monthCtr).OpeningNAV2
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).ChargesInUnitsYield1 = FundVAlueAMC_LLPSP(year - 1, monthCtr).Monthly_chargeYield1 / FundVAlueAMC_LLPSP(year - 1, monthCtr).OpeningNAVYield1
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).ChargesInUnitsYield2 = FundVAlueAMC_LLPSP(year - 1, monthCtr).Monthly_chargeYield2 / FundVAlueAMC_LLPSP(year - 1, monthCtr).OpeningNAVYield2
                    ' Units carry forward from the previous month (or from month 12 of the prior
                    ' year), plus allocations, minus charge units. Once the admin charge stops
                    ' after year 3, the unit count stays flat.
                    If (year = 1 And monthCtr = 1) Then
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).FinalUnits1 = FundVAlueAMC_LLPSP(year - 1, monthCtr).UnitsAllocated1 - FundVAlueAMC_LLPSP(year - 1, monthCtr).ChargesInUnits1
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).FinalUnits2 = FundVAlueAMC_LLPSP(year - 1, monthCtr).UnitsAllocated2 - FundVAlueAMC_LLPSP(year - 1, monthCtr).ChargesInUnits2
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).FinalUnitsYield1 = FundVAlueAMC_LLPSP(year - 1, monthCtr).UnitsAllocatedYield1 - FundVAlueAMC_LLPSP(year - 1, monthCtr).ChargesInUnitsYield1
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).FinalUnitsYield2 = FundVAlueAMC_LLPSP(year - 1, monthCtr).UnitsAllocatedYield2 - FundVAlueAMC_LLPSP(year - 1, monthCtr).ChargesInUnitsYield2
                    Else
                        If (monthCtr = 1) Then
                            FundVAlueAMC_LLPSP(year - 1, monthCtr).FinalUnits1 = FundVAlueAMC_LLPSP(year - 2, 12).FinalUnits1 + FundVAlueAMC_LLPSP(year - 1, monthCtr).UnitsAllocated1 - FundVAlueAMC_LLPSP(year - 1, monthCtr).ChargesInUnits1
                            FundVAlueAMC_LLPSP(year - 1, monthCtr).FinalUnits2 = FundVAlueAMC_LLPSP(year - 2, 12).FinalUnits2 + FundVAlueAMC_LLPSP(year - 1, monthCtr).UnitsAllocated2 - FundVAlueAMC_LLPSP(year - 1, monthCtr).ChargesInUnits2
                            FundVAlueAMC_LLPSP(year - 1, monthCtr).FinalUnitsYield1 = FundVAlueAMC_LLPSP(year - 2, 12).FinalUnitsYield1 + FundVAlueAMC_LLPSP(year - 1, monthCtr).UnitsAllocatedYield1 - FundVAlueAMC_LLPSP(year - 1, monthCtr).ChargesInUnitsYield1
                            FundVAlueAMC_LLPSP(year - 1, monthCtr).FinalUnitsYield2 = FundVAlueAMC_LLPSP(year - 2, 12).FinalUnitsYield2 + FundVAlueAMC_LLPSP(year - 1, monthCtr).UnitsAllocatedYield2 - FundVAlueAMC_LLPSP(year - 1, monthCtr).ChargesInUnitsYield2
                        Else
                            FundVAlueAMC_LLPSP(year - 1, monthCtr).FinalUnits1 = FundVAlueAMC_LLPSP(year - 1, monthCtr - 1).FinalUnits1 + FundVAlueAMC_LLPSP(year - 1, monthCtr).UnitsAllocated1 - FundVAlueAMC_LLPSP(year - 1, monthCtr).ChargesInUnits1
                            FundVAlueAMC_LLPSP(year - 1, monthCtr).FinalUnits2 = FundVAlueAMC_LLPSP(year - 1, monthCtr - 1).FinalUnits2 + FundVAlueAMC_LLPSP(year - 1, monthCtr).UnitsAllocated2 - FundVAlueAMC_LLPSP(year - 1, monthCtr).ChargesInUnits2
                            FundVAlueAMC_LLPSP(year - 1, monthCtr).FinalUnitsYield1 = FundVAlueAMC_LLPSP(year - 1, monthCtr - 1).FinalUnitsYield1 + FundVAlueAMC_LLPSP(year - 1, monthCtr).UnitsAllocatedYield1 - FundVAlueAMC_LLPSP(year - 1, monthCtr).ChargesInUnitsYield1
                            FundVAlueAMC_LLPSP(year - 1, monthCtr).FinalUnitsYield2 = FundVAlueAMC_LLPSP(year - 1, monthCtr - 1).FinalUnitsYield2 + FundVAlueAMC_LLPSP(year - 1, monthCtr).UnitsAllocatedYield2 - FundVAlueAMC_LLPSP(year - 1, monthCtr).ChargesInUnitsYield2
                        End If
                    End If
                    ' Unit-based fund values use the closing NAV. The same unit counts set the
                    ' guarantee floor in the final month.
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).Final_FV1 = FundVAlueAMC_LLPSP(year - 1, monthCtr).FinalUnits1 * FundVAlueAMC_LLPSP(year - 1, monthCtr).ClosingNAV1
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).Final_FV2 = FundVAlueAMC_LLPSP(year - 1, monthCtr).FinalUnits2 * FundVAlueAMC_LLPSP(year - 1, monthCtr).ClosingNAV2
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).Final_FVYield1 = FundVAlueAMC_LLPSP(year - 1, monthCtr).FinalUnitsYield1 * FundVAlueAMC_LLPSP(year - 1, monthCtr).ClosingNAVYield1
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).Final_FVYield2 = FundVAlueAMC_LLPSP(year - 1, monthCtr).FinalUnitsYield2 * FundVAlueAMC_LLPSP(year - 1, monthCtr).ClosingNAVYield2

                    ' The mortality charge is set to zero every month before GetTax adds tax on
                    ' it.
                    MortalityChargeScene1a = 0
                    MortalityChargeScene2a = 0
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).MortalityChargeScene1 = MortalityChargeScene1a
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).MortalityChargeScene2 = MortalityChargeScene2a
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).MortalityChargeScene1 = FundVAlueAMC_LLPSP(year - 1, monthCtr).MortalityChargeScene1 + InvestmentMgmntChargeForLTPM.GetTax(FundVAlueAMC_LLPSP(year - 1, monthCtr).MortalityChargeScene1, EbiInput.ULIPTaxPercent)

                    FundVAlueAMC_LLPSP(year - 1, monthCtr).MortalityChargeScene2 = FundVAlueAMC_LLPSP(year - 1, monthCtr).MortalityChargeScene2 + InvestmentMgmntChargeForLTPM.GetTax(FundVAlueAMC_LLPSP(year - 1, monthCtr).MortalityChargeScene2, EbiInput.ULIPTaxPercent)

                    '---Changed on 15-May-09
                    If (EbiInput.RGF = True) Then
                        ' The RGF charge fields are zeroed in both branches. Their totals, and the
                        ' FundBeforeFMC terms that subtract them, therefore stay at zero.
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFChargeScene1 = 0
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFChargeScene2 = 0

                        FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFChargeYieldScene1 = 0
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFChargeYieldScene2 = 0

                        If (year = 1 And monthCtr = 1) Then
                            ' RGFScene is the month's combined fund deduction in money. The base
                            ' is the first investable amount, or in later months the investable
                            ' amount plus the previous guaranteed-fund value, less the admin
                            ' charge. That base is grown by the scenario factor and multiplied by
                            ' the combined monthly rate grossed up by tax.
                            FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFScene1 = ((FundForYield) - FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge) * FundAMCChargeScene1 * ULIPGuaranteeChargeScene1_2MAA * Servicetax
                            FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFScene2 = ((FundForYield) - FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge) * FundAMCChargeScene2 * ULIPGuaranteeChargeScene1_2MAA * Servicetax
                        Else
                            If (monthCtr = 1) Then
                                ' Month 1 of a later year reads the previous year's month-12
                                ' guaranteed-fund value.
                                FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFScene1 = ((FundVAlueAMC_LLPSP(year - 1, monthCtr).AmountAvailableForInvestment + FundVAlueAMC_LLPSP(year - 2, 12).FundValueForRGFScene1 - FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge)) * FundAMCChargeScene1 * ULIPGuaranteeChargeScene1_2MAA * Servicetax
                                FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFScene2 = ((FundVAlueAMC_LLPSP(year - 1, monthCtr).AmountAvailableForInvestment + FundVAlueAMC_LLPSP(year - 2, 12).FundValueForRGFScene2 - FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge)) * FundAMCChargeScene2 * ULIPGuaranteeChargeScene1_2MAA * Servicetax
                            Else
                                FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFScene1 = ((FundVAlueAMC_LLPSP(year - 1, monthCtr).AmountAvailableForInvestment + FundVAlueAMC_LLPSP(year - 1, monthCtr - 1).FundValueForRGFScene1 - FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge)) * FundAMCChargeScene1 * ULIPGuaranteeChargeScene1_2MAA * Servicetax
                                FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFScene2 = ((FundVAlueAMC_LLPSP(year - 1, monthCtr).AmountAvailableForInvestment + FundVAlueAMC_LLPSP(year - 1, monthCtr - 1).FundValueForRGFScene2 - FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge)) * FundAMCChargeScene2 * ULIPGuaranteeChargeScene1_2MAA * Servicetax
                            End If
                        End If

                    Else
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFChargeScene1 = 0
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFChargeScene2 = 0

                        FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFChargeYieldScene1 = 0
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFChargeYieldScene2 = 0
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFScene1 = 0
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFScene2 = 0

                    End If

                    ' These running totals add the RGF charge fields, which are zeroed above.
                    TotalRGFChargeScene1 = TotalRGFChargeScene1 + FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFChargeScene1
                    TotalRGFChargeScene2 = TotalRGFChargeScene2 + FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFChargeScene2

                    TotalRGFChargeYieldScene1 = TotalRGFChargeYieldScene1 + FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFChargeYieldScene1
                    TotalRGFChargeYieldScene2 = TotalRGFChargeYieldScene2 + FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFChargeYieldScene2


                    ' Splits the tax-free part of RGFScene in proportion to the two monthly rates.
                    ' The fund management share takes the 0.0125 leg, about 0.00104 / 0.00125, or
                    ' roughly 5/6. The guarantee share takes the 0.0025 leg, roughly 1/6.
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).FundManagementChargeForRGFScene1 = (FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFScene1 / Servicetax) * (ULIPGuaranteeChargeScene1MAA / ULIPGuaranteeChargeScene1_2MAA)
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).FundManagementChargeForRGFScene2 = (FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFScene2 / Servicetax) * (ULIPGuaranteeChargeScene1MAA / ULIPGuaranteeChargeScene1_2MAA)
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFGuaranteeChargeScene1 = (FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFScene1 / Servicetax) * (ULIPGuaranteeChargeScene2MAA) / (ULIPGuaranteeChargeScene1_2MAA)
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFGuaranteeChargeScene2 = (FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFScene2 / Servicetax) * (ULIPGuaranteeChargeScene2MAA) / (ULIPGuaranteeChargeScene1_2MAA)


                    If (year = 1 And monthCtr = 1) Then
                        ' FundBeforeFMCForRGF is the same base that RGFScene was built on: the
                        ' fund before growth and before the combined deduction.
                        FundBeforeFMCForRGFScene1 = (FundForYield) - FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge - FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFChargeScene1
                        FundBeforeFMCForRGFScene2 = (FundForYield) - FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge - FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFChargeScene2

                    Else
                        ' From the second month onwards, the base uses the previous month's
                        ' guaranteed-fund value. That is why FundValueForRGF must be written
                        ' before the next month starts.
                        If (monthCtr = 1) Then
                            FundBeforeFMCForRGFScene1 = (FundVAlueAMC_LLPSP(year - 1, monthCtr).AmountAvailableForInvestment + FundVAlueAMC_LLPSP(year - 2, 12).FundValueForRGFScene1 - FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge)
                            FundBeforeFMCForRGFScene2 = (FundVAlueAMC_LLPSP(year - 1, monthCtr).AmountAvailableForInvestment + FundVAlueAMC_LLPSP(year - 2, 12).FundValueForRGFScene2 - FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge)
                        Else
                            FundBeforeFMCForRGFScene1 = (FundVAlueAMC_LLPSP(year - 1, monthCtr).AmountAvailableForInvestment + FundVAlueAMC_LLPSP(year - 1, monthCtr - 1).FundValueForRGFScene1 - FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge)
                            FundBeforeFMCForRGFScene2 = (FundVAlueAMC_LLPSP(year - 1, monthCtr).AmountAvailableForInvestment + FundVAlueAMC_LLPSP(year - 1, monthCtr - 1).FundValueForRGFScene2 - FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge)
                        End If
                    End If

                    ' FundManagementChargeForFixed holds the grown base less the RGF charge, which
                    ' is zero here. It is a fund amount rather than a charge.
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).FundManagementChargeForFixedScene1 = (FundBeforeFMCForRGFScene1 * FundAMCChargeScene1) - FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFChargeScene1
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).FundManagementChargeForFixedScene2 = (FundBeforeFMCForRGFScene2 * FundAMCChargeScene2) - FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFChargeScene2

                    ' The reported fund management charge is the fund-management share of RGFScene
                    ' computed above.
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).FundManagementChargeScene1 = FundVAlueAMC_LLPSP(year - 1, monthCtr).FundManagementChargeForRGFScene1
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).FundManagementChargeScene2 = FundVAlueAMC_LLPSP(year - 1, monthCtr).FundManagementChargeForRGFScene2

                    ' The monthly total adds four things: the tax-inclusive allocation and admin
                    ' charges, the mortality charge, both shares of the fund deduction, and the
                    ' other-charge field, which this method does not assign.
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).TotalChargeScene1 = FundVAlueAMC_LLPSP(year - 1, monthCtr).PremiumAllocationCharge + CDbl(FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge) + FundVAlueAMC_LLPSP(year - 1, monthCtr).MortalityChargeScene1 + FundVAlueAMC_LLPSP(year - 1, monthCtr).FundManagementChargeScene1 + FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFGuaranteeChargeScene1 + FundVAlueAMC_LLPSP(year - 1, monthCtr).OtherChargeScene1
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).TotalChargeScene2 = FundVAlueAMC_LLPSP(year - 1, monthCtr).PremiumAllocationCharge + CDbl(FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge) + FundVAlueAMC_LLPSP(year - 1, monthCtr).MortalityChargeScene2 + FundVAlueAMC_LLPSP(year - 1, monthCtr).FundManagementChargeScene2 + FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFGuaranteeChargeScene2 + FundVAlueAMC_LLPSP(year - 1, monthCtr).OtherChargeScene2

                    ' Tax contained in the month's fund deduction. With Servicetax at 1.103, a
                    ' deduction of 110.3 contains 10.3 of tax.
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).Servicetax1 = FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFScene1 * (Servicetax - 1) / Servicetax
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).Servicetax2 = FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFScene2 * (Servicetax - 1) / Servicetax


                    If (EbiInput.RGF = True) Then
                        ' Guaranteed fund value equals the base times growth minus RGFScene, which
                        ' is the base x growth x (1 - combined monthly rate x Servicetax). So it
                        ' moves in step with the NAV, apart from admin charges and new money.
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForRGFScene1 = FundBeforeFMCForRGFScene1 * FundAMCChargeScene1 - FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFScene1
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForRGFScene2 = FundBeforeFMCForRGFScene2 * FundAMCChargeScene2 - FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFScene2

                        ' Guarantee calculation
                        If (year = EbiInput.Term And monthCtr = 12) Then
                            ' Only in the last month of the term, the floor becomes the final
                            ' units times RGFFactor10. In earlier months sNAV1 and sNAV2 are still
                            ' 0.
                            sNAV1 = FundVAlueAMC_LLPSP(year - 1, monthCtr).FinalUnits1 * (RGFFactor * 10)
                            sNAV2 = FundVAlueAMC_LLPSP(year - 1, monthCtr).FinalUnits2 * (RGFFactor * 10)
                        End If
                        ' The floor is applied after the deduction, so it only raises the value,
                        ' never lowers it. The raised value is what the next month builds on and
                        ' what goes into FundValueScene.
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForRGFScene1 = Math.Max(FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForRGFScene1, sNAV1)
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForRGFScene2 = Math.Max(FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForRGFScene2, sNAV2)

                        If (year = 1 And monthCtr = 1) Then
                            ' The yield track runs free of tax. The admin charge is divided by
                            ' Servicetax, the fund grows by the scenario factor, and only the
                            ' 0.0125 leg's monthly rate of about 0.00104 is deducted. The
                            ' guarantee leg is not deducted.
                            FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForRGFYieldScene1 = (FundForYield1 - FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge / Servicetax) * FundAMCChargeScene1 * (1 - ULIPGuaranteeChargeScene1MAA)
                            FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForRGFYieldScene2 = (FundForYield1 - FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge / Servicetax) * FundAMCChargeScene2 * (1 - ULIPGuaranteeChargeScene1MAA)
                        Else
                            If (monthCtr = 1) Then
                                ' The yield track rolls forward from its own previous value,
                                ' separately from the guaranteed fund, starting from month 12 of
                                ' the prior year in month 1.
                                FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForRGFYieldScene1 = (FundForYield1 + FundVAlueAMC_LLPSP(year - 2, 12).FundValueForRGFYieldScene1 - FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge / Servicetax) * FundAMCChargeScene1 * (1 - ULIPGuaranteeChargeScene1MAA)
                                FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForRGFYieldScene2 = (FundForYield1 + FundVAlueAMC_LLPSP(year - 2, 12).FundValueForRGFYieldScene2 - FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge / Servicetax) * FundAMCChargeScene2 * (1 - ULIPGuaranteeChargeScene1MAA)
                            Else
                                FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForRGFYieldScene1 = (FundForYield1 + FundVAlueAMC_LLPSP(year - 1, monthCtr - 1).FundValueForRGFYieldScene1 - FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge / Servicetax) * FundAMCChargeScene1 * (1 - ULIPGuaranteeChargeScene1MAA)
                                FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForRGFYieldScene2 = (FundForYield1 + FundVAlueAMC_LLPSP(year - 1, monthCtr - 1).FundValueForRGFYieldScene2 - FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge / Servicetax) * FundAMCChargeScene2 * (1 - ULIPGuaranteeChargeScene1MAA)
                            End If
                        End If

                        '----Emp yield with guarantee
                        If (year = EbiInput.Term And monthCtr = 12) Then
                            ' Same final-month floor as above, applied to the yield track using
                            ' the yield unit counts.
                            sNAV1Yield1 = FundVAlueAMC_LLPSP(year - 1, monthCtr).FinalUnitsYield1 * (RGFFactor * 10)
                            sNAV2Yield2 = FundVAlueAMC_LLPSP(year - 1, monthCtr).FinalUnitsYield2 * (RGFFactor * 10)
                        End If

                        ' Before the final month, this Math.Max only clips a negative yield fund
                        ' value to zero.
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForRGFYieldScene1 = Math.Max(FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForRGFYieldScene1, sNAV1Yield1)
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForRGFYieldScene2 = Math.Max(FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForRGFYieldScene2, sNAV2Yield2)
                        '----------------------------------------------------
                    Else
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForRGFScene1 = 0
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForRGFScene2 = 0
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForRGFYieldScene1 = 0
                        FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForRGFYieldScene2 = 0
                    End If

                    ' FundForFXC1 and FundForFXC2 stay at zero in this method. These FXorLC values
                    ' are therefore zero, and each scenario's fund value comes from the guaranteed
                    ' fund plus any addition.
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForFXorLCScene1 = FundForFXC1 * FundAMCChargeScene1 * (1 - MonthlyFundReturn * Servicetax)
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForFXorLCScene2 = FundForFXC2 * FundAMCChargeScene2 * (1 - MonthlyFundReturn * Servicetax)

                    ' The yield FXorLC values are copies of the guaranteed yield fund values.
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForFXorLCYieldScene1 = FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForRGFYieldScene1
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForFXorLCYieldScene2 = FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForRGFYieldScene2

                    ' The additions are reset every month, so they are nonzero only in the single
                    ' month chosen below.
                    AdditionToFund1 = 0
                    AdditionToFund2 = 0
                    AdditionToFundOpp1 = 0
                    AdditionToFundOpp2 = 0

                    ' Addition rate by annual premium band: none below 50,000, 1.5% below 100,000,
                    ' 2% below 500,000, and 2.5% otherwise. For example, a premium of exactly
                    ' 100,000 falls in the 2% band.
                    If EbiInput.PremiumAmount < 50000 Then
                        Correction = 0
                    ElseIf EbiInput.PremiumAmount < 100000 Then
                        Correction = 0.015
                    ElseIf EbiInput.PremiumAmount < 500000 Then
                        Correction = 0.02
                    Else
                        Correction = 0.025
                    End If
                    ' This runs only at month 12 of year 10, so a term shorter than 10 years never
                    ' gets an addition. The addition averages eight quarter-end fund values
                    ' (months 3, 6, 9 and 12 of years 9 and 10) and applies the band rate. An
                    ' average of 200,000 at 2% adds 4,000.
                    If ((year = 10 And monthCtr = 12)) Then
                        AdditionToFund1 = AdditionToFund1 + FundVAlueAMC_LLPSP(year - 1, monthCtr - 0).FundValueForRGFScene1
                        AdditionToFund1 = AdditionToFund1 + FundVAlueAMC_LLPSP(year - 1, monthCtr - 3).FundValueForRGFScene1
                        AdditionToFund1 = AdditionToFund1 + FundVAlueAMC_LLPSP(year - 1, monthCtr - 6).FundValueForRGFScene1
                        AdditionToFund1 = AdditionToFund1 + FundVAlueAMC_LLPSP(year - 1, monthCtr - 9).FundValueForRGFScene1
                        AdditionToFund1 = AdditionToFund1 + FundVAlueAMC_LLPSP(year - 2, monthCtr - 0).FundValueForRGFScene1
                        AdditionToFund1 = AdditionToFund1 + FundVAlueAMC_LLPSP(year - 2, monthCtr - 3).FundValueForRGFScene1
                        AdditionToFund1 = AdditionToFund1 + FundVAlueAMC_LLPSP(year - 2, monthCtr - 6).FundValueForRGFScene1
                        AdditionToFund1 = AdditionToFund1 + FundVAlueAMC_LLPSP(year - 2, monthCtr - 9).FundValueForRGFScene1
                        ' Dividing by 8 averages the eight quarter-end values before the band rate
                        ' is applied.
                        AdditionToFund1 = AdditionToFund1 / 8.0 * Correction

                        AdditionToFund2 = AdditionToFund2 + FundVAlueAMC_LLPSP(year - 1, monthCtr - 0).FundValueForRGFScene2
                        AdditionToFund2 = AdditionToFund2 + FundVAlueAMC_LLPSP(year - 1, monthCtr - 3).FundValueForRGFScene2
                        AdditionToFund2 = AdditionToFund2 + FundVAlueAMC_LLPSP(year - 1, monthCtr - 6).FundValueForRGFScene2
                        AdditionToFund2 = AdditionToFund2 + FundVAlueAMC_LLPSP(year - 1, monthCtr - 9).FundValueForRGFScene2
                        AdditionToFund2 = AdditionToFund2 + FundVAlueAMC_LLPSP(year - 2, monthCtr - 0).FundValueForRGFScene2
                        AdditionToFund2 = AdditionToFund2 + FundVAlueAMC_LLPSP(year - 2, monthCtr - 3).FundValueForRGFScene2
                        AdditionToFund2 = AdditionToFund2 + FundVAlueAMC_LLPSP(year - 2, monthCtr - 6).FundValueForRGFScene2
                        AdditionToFund2 = AdditionToFund2 + FundVAlueAMC_LLPSP(year - 2, monthCtr - 9).FundValueForRGFScene2
                        AdditionToFund2 = AdditionToFund2 / 8.0 * Correction


                        '---Yield---non guarnt
                        AdditionToFundOpp1 = AdditionToFundOpp1 + FundVAlueAMC_LLPSP(year - 1, monthCtr - 0).FundValueForRGFYieldScene1
                        ' The same eight-point average and band rate are applied to the yield fund
                        ' values of each scenario.
                        AdditionToFundOpp1 = AdditionToFundOpp1 + FundVAlueAMC_LLPSP(year - 1, monthCtr - 3).FundValueForRGFYieldScene1
                        AdditionToFundOpp1 = AdditionToFundOpp1 + FundVAlueAMC_LLPSP(year - 1, monthCtr - 6).FundValueForRGFYieldScene1
                        AdditionToFundOpp1 = AdditionToFundOpp1 + FundVAlueAMC_LLPSP(year - 1, monthCtr - 9).FundValueForRGFYieldScene1
                        AdditionToFundOpp1 = AdditionToFundOpp1 + FundVAlueAMC_LLPSP(year - 2, monthCtr - 0).FundValueForRGFYieldScene1
                        AdditionToFundOpp1 = AdditionToFundOpp1 + FundVAlueAMC_LLPSP(year - 2, monthCtr - 3).FundValueForRGFYieldScene1
                        AdditionToFundOpp1 = AdditionToFundOpp1 + FundVAlueAMC_LLPSP(year - 2, monthCtr - 6).FundValueForRGFYieldScene1
                        AdditionToFundOpp1 = AdditionToFundOpp1 + FundVAlueAMC_LLPSP(year - 2, monthCtr - 9).FundValueForRGFYieldScene1
                        AdditionToFundOpp1 = AdditionToFundOpp1 / 8.0 * Correction

                        AdditionToFundOpp2 = AdditionToFundOpp2 + FundVAlueAMC_LLPSP(year - 1, monthCtr - 0).FundValueForRGFYieldScene2
                        AdditionToFundOpp2 = AdditionToFundOpp2 + FundVAlueAMC_LLPSP(year - 1, monthCtr - 3).FundValueForRGFYieldScene2
                        AdditionToFundOpp2 = AdditionToFundOpp2 + FundVAlueAMC_LLPSP(year - 1, monthCtr - 6).FundValueForRGFYieldScene2
                        AdditionToFundOpp2 = AdditionToFundOpp2 + FundVAlueAMC_LLPSP(year - 1, monthCtr - 9).FundValueForRGFYieldScene2
                        AdditionToFundOpp2 = AdditionToFundOpp2 + FundVAlueAMC_LLPSP(year - 2, monthCtr - 0).FundValueForRGFYieldScene2
                        AdditionToFundOpp2 = AdditionToFundOpp2 + FundVAlueAMC_LLPSP(year - 2, monthCtr - 3).FundValueForRGFYieldScene2
                        AdditionToFundOpp2 = AdditionToFundOpp2 + FundVAlueAMC_LLPSP(year - 2, monthCtr - 6).FundValueForRGFYieldScene2
                        AdditionToFundOpp2 = AdditionToFundOpp2 + FundVAlueAMC_LLPSP(year - 2, monthCtr - 9).FundValueForRGFYieldScene2
                        AdditionToFundOpp2 = AdditionToFundOpp2 / 8.0 * Correction

                    End If
                    ' The addition enters only this month's fund value. It is not added to
                    ' FundValueForRGF, so the next month's fund value falls back to the
                    ' guaranteed-fund path without it.
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).AdditionToFundScene1 = AdditionToFund1
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).AdditionToFundScene2 = AdditionToFund2
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueScene1 = FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForFXorLCScene1 + FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForRGFScene1 + FundVAlueAMC_LLPSP(year - 1, monthCtr).AdditionToFundScene1
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueScene2 = FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForFXorLCScene2 + FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForRGFScene2 + FundVAlueAMC_LLPSP(year - 1, monthCtr).AdditionToFundScene2

                    ' The yield fund values include the yield addition in the same one-month way.
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForYieldScene1 = FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForFXorLCYieldScene1 + AdditionToFundOpp1
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForYieldScene2 = FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForFXorLCYieldScene2 + AdditionToFundOpp2

                    ' At month 12 the surrender lookup uses the next policy year, so month 12 of
                    ' year 5 passes 6. Earlier months pass the current year.
                    If (monthCtr = 12) Then
                        PolicyMonthTemp = year + 1
                    Else
                        PolicyMonthTemp = year
                    End If

                    ' The surrender value comes from GetSurrenderValueLLPSP using the scenario
                    ' fund value and that policy year.
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).SurrenderValueScene1 = InvestmentMgmntChargeForLTPM.GetSurrenderValueLLPSP(FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueScene1, PolicyMonthTemp)
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).SurrenderValueScene2 = InvestmentMgmntChargeForLTPM.GetSurrenderValueLLPSP(FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueScene2, PolicyMonthTemp)

                    ' The monthly death benefit equals the scenario fund value. The sum assured
                    ' from the form is not used in the monthly figures.
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).DeathBenefitScene1 = FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueScene1
                    FundVAlueAMC_LLPSP(year - 1, monthCtr).DeathBenefitScene2 = FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueScene2

                    ' Flow items are summed over the twelve months: premium, allocation,
                    ' mortality, admin and other charges, additions, tax, fund management and
                    ' guarantee shares, and commission.
                    FundVAlue_LLPSP(year - 1).AnnualPremium = FundVAlue_LLPSP(year - 1).AnnualPremium + FundVAlueAMC_LLPSP(year - 1, monthCtr).AnnualPremium + FundVAlueAMC_LLPSP(year - 1, monthCtr).TopUp
                    FundVAlue_LLPSP(year - 1).AdditionalUnitAllocation = FundVAlue_LLPSP(year - 1).AdditionalUnitAllocation + FundVAlueAMC_LLPSP(year - 1, monthCtr).AdditionalUnitAllocation
                    FundVAlue_LLPSP(year - 1).PremiumAllocationCharge = FundVAlue_LLPSP(year - 1).PremiumAllocationCharge + FundVAlueAMC_LLPSP(year - 1, monthCtr).PremiumAllocationCharge
                    FundVAlue_LLPSP(year - 1).AmountAvailableForInvestment = FundVAlue_LLPSP(year - 1).AmountAvailableForInvestment + FundVAlueAMC_LLPSP(year - 1, monthCtr).AmountAvailableForInvestment
                    FundVAlue_LLPSP(year - 1).MortalityChargeScene1 = FundVAlue_LLPSP(year - 1).MortalityChargeScene1 + FundVAlueAMC_LLPSP(year - 1, monthCtr).MortalityChargeScene1
                    FundVAlue_LLPSP(year - 1).MortalityChargeScene2 = FundVAlue_LLPSP(year - 1).MortalityChargeScene2 + FundVAlueAMC_LLPSP(year - 1, monthCtr).MortalityChargeScene2
                    FundVAlue_LLPSP(year - 1).OtherChargeScene1 = FundVAlue_LLPSP(year - 1).OtherChargeScene1 + FundVAlueAMC_LLPSP(year - 1, monthCtr).OtherChargeScene1
                    FundVAlue_LLPSP(year - 1).OtherChargeScene2 = FundVAlue_LLPSP(year - 1).OtherChargeScene2 + FundVAlueAMC_LLPSP(year - 1, monthCtr).OtherChargeScene2
                    FundVAlue_LLPSP(year - 1).TotalChargeScene1 = FundVAlue_LLPSP(year - 1).TotalChargeScene1 + FundVAlueAMC_LLPSP(year - 1, monthCtr).TotalChargeScene1
                    FundVAlue_LLPSP(year - 1).TotalChargeScene2 = FundVAlue_LLPSP(year - 1).TotalChargeScene2 + FundVAlueAMC_LLPSP(year - 1, monthCtr).TotalChargeScene2
                    FundVAlue_LLPSP(year - 1).PolicyAdminCharge = FundVAlue_LLPSP(year - 1).PolicyAdminCharge + FundVAlueAMC_LLPSP(year - 1, monthCtr).PolicyAdminCharge

                    FundVAlue_LLPSP(year - 1).AdditionToFundScene1 = FundVAlue_LLPSP(year - 1).AdditionToFundScene1 + FundVAlueAMC_LLPSP(year - 1, monthCtr).AdditionToFundScene1
                    FundVAlue_LLPSP(year - 1).AdditionToFundScene2 = FundVAlue_LLPSP(year - 1).AdditionToFundScene2 + FundVAlueAMC_LLPSP(year - 1, monthCtr).AdditionToFundScene2
                    '----Service TAx
                    FundVAlue_LLPSP(year - 1).Servicetax1 = FundVAlue_LLPSP(year - 1).Servicetax1 + FundVAlueAMC_LLPSP(year - 1, monthCtr).Servicetax1
                    FundVAlue_LLPSP(year - 1).Servicetax2 = FundVAlue_LLPSP(year - 1).Servicetax2 + FundVAlueAMC_LLPSP(year - 1, monthCtr).Servicetax2

                    FundVAlue_LLPSP(year - 1).FundManagementChargeScene1 = FundVAlue_LLPSP(year - 1).FundManagementChargeScene1 + FundVAlueAMC_LLPSP(year - 1, monthCtr).FundManagementChargeScene1
                    FundVAlue_LLPSP(year - 1).FundManagementChargeScene2 = FundVAlue_LLPSP(year - 1).FundManagementChargeScene2 + FundVAlueAMC_LLPSP(year - 1, monthCtr).FundManagementChargeScene2
                    FundVAlue_LLPSP(year - 1).RGFGuaranteeChargeScene1 = FundVAlue_LLPSP(year - 1).RGFGuaranteeChargeScene1 + FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFGuaranteeChargeScene1
                    FundVAlue_LLPSP(year - 1).RGFGuaranteeChargeScene2 = FundVAlue_LLPSP(year - 1).RGFGuaranteeChargeScene2 + FundVAlueAMC_LLPSP(year - 1, monthCtr).RGFGuaranteeChargeScene2
                    ' Balance items are overwritten every month, so the year row keeps month 12's
                    ' fund, yield fund, surrender and death values.
                    FundVAlue_LLPSP(year - 1).FundValueScene1 = FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueScene1
                    FundVAlue_LLPSP(year - 1).FundValueScene2 = FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueScene2
                    FundVAlue_LLPSP(year - 1).FundValueForYieldScene1 = FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForYieldScene1
                    FundVAlue_LLPSP(year - 1).FundValueForYieldScene2 = FundVAlueAMC_LLPSP(year - 1, monthCtr).FundValueForYieldScene2
                    FundVAlue_LLPSP(year - 1).SurrenderValueScene1 = FundVAlueAMC_LLPSP(year - 1, monthCtr).SurrenderValueScene1
                    FundVAlue_LLPSP(year - 1).SurrenderValueScene2 = FundVAlueAMC_LLPSP(year - 1, monthCtr).SurrenderValueScene2
                    FundVAlue_LLPSP(year - 1).DeathBenefitScene1 = FundVAlueAMC_LLPSP(year - 1, monthCtr).DeathBenefitScene1
                    FundVAlue_LLPSP(year - 1).DeathBenefitScene2 = FundVAlueAMC_LLPSP(year - 1, monthCtr).DeathBenefitScene2
                    '----Agent Commision
                    FundVAlue_LLPSP(year - 1).AgentCommisiondScene1 = FundVAlue_LLPSP(year - 1).AgentCommisiondScene1 + FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentCommisiondScene1
                    FundVAlue_LLPSP(year - 1).AgentCommisiondScene2 = FundVAlue_LLPSP(year - 1).AgentCommisiondScene2 + FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentCommisiondScene2
                    FundVAlue_LLPSP(year - 1).AgentPayout1 = FundVAlue_LLPSP(year - 1).AgentPayout1 + FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentPayout1
                    FundVAlue_LLPSP(year - 1).AgentPayout2 = FundVAlue_LLPSP(year - 1).AgentPayout2 + FundVAlueAMC_LLPSP(year - 1, monthCtr).AgentPayout2

                    ' This month's cash flow is minus the premium and top-up. Only slot 0 is
                    ' nonzero, for example -100,000.
                    FundArray((year - 1) * 12 + monthCtr - 1) = 0
                    FundArray((year - 1) * 12 + monthCtr - 1) = -1 * (FundVAlueAMC_LLPSP(year - 1, monthCtr).AnnualPremium + FundVAlueAMC_LLPSP(year - 1, monthCtr).TopUp)
                Next

                ' The yearly allocation, mortality and admin charges are reported without tax
                ' (divided by Servicetax) and then rounded.
                FundVAlue_LLPSP(year - 1).PremiumAllocationCharge = Math.Round(FundVAlue_LLPSP(year - 1).PremiumAllocationCharge / Servicetax)
                ' The investable amount is recomputed from the premium and the rounded pre-tax
                ' allocation charge, replacing the monthly sum taken above.
                FundVAlue_LLPSP(year - 1).AmountAvailableForInvestment = FundVAlue_LLPSP(year - 1).AnnualPremium - FundVAlue_LLPSP(year - 1).PremiumAllocationCharge + FundVAlue_LLPSP(year - 1).AdditionalUnitAllocation
                FundVAlue_LLPSP(year - 1).MortalityChargeScene1 = Math.Round(FundVAlue_LLPSP(year - 1).MortalityChargeScene1 / Servicetax)
                FundVAlue_LLPSP(year - 1).MortalityChargeScene2 = Math.Round(FundVAlue_LLPSP(year - 1).MortalityChargeScene2 / Servicetax)
                FundVAlue_LLPSP(year - 1).PolicyAdminCharge = Math.Round(FundVAlue_LLPSP(year - 1).PolicyAdminCharge / Servicetax)

                ' The fund management and guarantee shares were already computed free of tax, so
                ' they are only rounded.
                FundVAlue_LLPSP(year - 1).FundManagementChargeScene1 = Math.Round(FundVAlue_LLPSP(year - 1).FundManagementChargeScene1)
                FundVAlue_LLPSP(year - 1).FundManagementChargeScene2 = Math.Round(FundVAlue_LLPSP(year - 1).FundManagementChargeScene2)


                FundVAlue_LLPSP(year - 1).RGFGuaranteeChargeScene1 = Math.Round(FundVAlue_LLPSP(year - 1).RGFGuaranteeChargeScene1)
                FundVAlue_LLPSP(year - 1).RGFGuaranteeChargeScene2 = Math.Round(FundVAlue_LLPSP(year - 1).RGFGuaranteeChargeScene2)

                ' Fund before fund management adds the year's fund management and guarantee shares
                ' back to the year-end fund value and removes the year's addition.
                FundVAlue_LLPSP(year - 1).FundBeforeFMCScene1 = Math.Round(FundVAlue_LLPSP(year - 1).FundManagementChargeScene1 + FundVAlue_LLPSP(year - 1).FundValueScene1 + FundVAlue_LLPSP(year - 1).RGFGuaranteeChargeScene1 - FundVAlue_LLPSP(year - 1).AdditionToFundScene1)
                FundVAlue_LLPSP(year - 1).FundBeforeFMCScene2 = Math.Round(FundVAlue_LLPSP(year - 1).FundManagementChargeScene2 + FundVAlue_LLPSP(year - 1).FundValueScene2 + FundVAlue_LLPSP(year - 1).RGFGuaranteeChargeScene2 - FundVAlue_LLPSP(year - 1).AdditionToFundScene2)

                '----Service tax
                FundVAlue_LLPSP(year - 1).Servicetax1 = Math.Round(FundVAlue_LLPSP(year - 1).Servicetax1 + (FundVAlue_LLPSP(year - 1).PremiumAllocationCharge + FundVAlue_LLPSP(year - 1).PolicyAdminCharge) * (Servicetax - 1))
                ' Each yearly tax column is the tax inside the fund deductions plus tax on the
                ' pre-tax allocation and admin charges. For example, (5,000 + 720) x 0.103 adds
                ' 589.16 before rounding.
                FundVAlue_LLPSP(year - 1).Servicetax2 = Math.Round(FundVAlue_LLPSP(year - 1).Servicetax2 + (FundVAlue_LLPSP(year - 1).PremiumAllocationCharge + FundVAlue_LLPSP(year - 1).PolicyAdminCharge) * (Servicetax - 1))
            Next

            'Function to Calculate the Yield Scenario 1 and 2 values
            Try
                '----Emp yield with guarantee
                FundArray((year - 2) * 12 + monthCtr - 1) = FundVAlue_LLPSP(year - 2).FundValueForYieldScene1
                ' After the loop, year is Term + 1 and monthCtr is 13, so the slot index (year -
                ' 2) * 12 + monthCtr - 1 equals Term * 12. That is one past the last monthly
                ' outflow; a 10-year term puts the final yield value at slot 120. IRR returns a
                ' monthly rate, which is annualised as (1 + r)^12 - 1 and shown as a percentage.
                FundVAlue_LLPSP(year - 2).YieldScene1 = (((1 + IRR(FundArray, 0)) ^ 12) - 1) * 100
                ' The yield is kept on the last year row and in the class field that both inserts
                ' read.
                YieldForScene1 = FundVAlue_LLPSP(year - 2).YieldScene1
                ' The same slot is overwritten with scenario 2's value, so each IRR sees only its
                ' own terminal value. If IRR throws, the empty Catch leaves the yields at their
                ' previous values.
                FundArray((year - 2) * 12 + monthCtr - 1) = FundVAlue_LLPSP(year - 2).FundValueForYieldScene2
                FundVAlue_LLPSP(year - 2).YieldScene2 = (((1 + IRR(FundArray, 0)) ^ 12) - 1) * 100
                YieldForScene2 = FundVAlue_LLPSP(year - 2).YieldScene2

            Catch ex As Exception

            End Try

            ' Annuity amounts are taken from the final year's fund values: dAnnuEBI10_LTPM from
            ' scenario 1 and dAnnuEBI6_LTPM from scenario 2. The age passed is year + Age - 2, the
            ' age in the final policy year; entry age 40 with a 10-year term gives 49.
            If EbiInput.Gender = "2" Then
                '----Annuity Value 
                dAnnuityValue_LTPM = InvestmentMgmntChargeForLTPM.getAnnuity(iRepricingYears_LTPM, EbiInput.PensionMode, EbiInput.PensionType, year + EbiInput.Age - 2, EbiInput.SpouseAge, FundVAlue_LLPSP(year - 2).FundValueScene1, EbiInput.Term, EbiInput.PremiumAmount, EbiInput.Gender)
                dAnnuEBI10_LTPM = dAnnuityValue_LTPM
                '----Annuity Value
                dAnnuityValue_LTPM = InvestmentMgmntChargeForLTPM.getAnnuity(iRepricingYears_LTPM, EbiInput.PensionMode, EbiInput.PensionType, year + EbiInput.Age - 2, EbiInput.SpouseAge, FundVAlue_LLPSP(year - 2).FundValueScene2, EbiInput.Term, EbiInput.PremiumAmount, EbiInput.Gender)
                dAnnuEBI6_LTPM = dAnnuityValue_LTPM
            Else
                '----Annuity Value
                dAnnuityValue_LTPM = InvestmentMgmntChargeForLTPM.getAnnuity(iRepricingYears_LTPM, EbiInput.PensionMode, EbiInput.PensionType, year + EbiInput.Age - 2, EbiInput.SpouseAge, FundVAlue_LLPSP(year - 2).FundValueScene1, EbiInput.Term, EbiInput.PremiumAmount, EbiInput.Gender)
                dAnnuEBI10_LTPM = dAnnuityValue_LTPM
                '----Annuity Value 
                dAnnuityValue_LTPM = InvestmentMgmntChargeForLTPM.getAnnuity(iRepricingYears_LTPM, EbiInput.PensionMode, EbiInput.PensionType, year + EbiInput.Age - 2, EbiInput.SpouseAge, FundVAlue_LLPSP(year - 2).FundValueScene2, EbiInput.Term, EbiInput.PremiumAmount, EbiInput.Gender)
                dAnnuEBI6_LTPM = dAnnuityValue_LTPM
            End If

            '---------------------------------------

        Catch ex As Exception
            ' Any failure in the projection leaves the method here, so no rows are inserted for a
            ' failed run.
            Throw ex
        End Try

        'Insert Ebi values in database
        For i As Integer = 1 To EbiInput.Term
            ' Each policy year produces two positional inserts with no column list, so the order
            ' of the values must match the column order of the LLPSP table.
            strSQL(0) = ""
            strSQL(0) = "Insert into LLPSP "
            ' Text values have their apostrophes doubled. Numbers are concatenated through string
            ' conversion, so they take the current culture's number format.
            strSQL(0) += " values('" & FundVAlue_LLPSP(i - 1).Year & "','" & EbiInput.Age & "','" & FundVAlue_LLPSP(i - 1).AnnualPremium & "','" & FundVAlue_LLPSP(i - 1).PremiumAllocationCharge & "','" & FundVAlue_LLPSP(i - 1).AdditionalUnitAllocation & "', '" & FundVAlue_LLPSP(i - 1).PolicyAdminCharge & "',"

            strSQL(0) += " '" & FundVAlue_LLPSP(i - 1).AmountAvailableForInvestment & "','" & FundVAlue_LLPSP(i - 1).MortalityChargeScene2 & "', '" & FundVAlue_LLPSP(i - 1).Servicetax2 & "',"

            strSQL(0) += " '" & FundVAlue_LLPSP(i - 1).OtherChargeScene2 & "','" & FundVAlue_LLPSP(i - 1).TotalChargeScene2 & "', '" & FundVAlue_LLPSP(i - 1).AdditionToFundScene2 & "',"


            strSQL(0) += " '" & FundVAlue_LLPSP(i - 1).FundBeforeFMCScene2 & "','" & FundVAlue_LLPSP(i - 1).FundManagementChargeScene2 & "', '" & FundVAlue_LLPSP(i - 1).RGFGuaranteeChargeScene2 & "',"


            strSQL(0) += " '" & FundVAlue_LLPSP(i - 1).FundValueScene2 & "','" & FundVAlue_LLPSP(i - 1).SurrenderValueScene2 & "', '" & FundVAlue_LLPSP(i - 1).DeathBenefitScene2 & "',"

            ' The name column joins the salutation-prefixed first name and the last name with a
            ' space, and the term is written twice.
            strSQL(0) += " '" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','" & EbiInput.Term & "', '" & EbiInput.Term & "',"

            ' Fund names are prefixed with "Pension " and written in the order 1, 2, 3, 5, 4, 6,
            ' 7.
            strSQL(0) += " '" & EbiInput.ModalPremium & "','" & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "','Pension " & Replace(Fund1, "'", "''") & "',"
            strSQL(0) += " 'Pension " & Replace(Fund2, "'", "''") & "','Pension " & Replace(Fund3, "'", "''") & "', 'Pension " & Replace(Fund5, "'", "''") & "',"
            strSQL(0) += " 'Pension " & Replace(Fund4, "'", "''") & "','Pension " & Replace(Fund6, "'", "''") & "', 'Pension " & Replace(Fund7, "'", "''") & "',"

            strSQL(0) += " '" & DeathBenefit & "','" & FundVAlue_LLPSP(i - 1).TopUp & "','" & FundVAlue_LLPSP(i - 1).AdditionToFundScene2 & "',"


            ' The scenario 2 row is labelled ' 6 ' and 2, and carries scenario 2's yield,
            ' dAnnuEBI6_LTPM and commission. The trigger/fixed and RGF flags come from EbiInput.
            strSQL(0) += " ' 6 ','" & YieldForScene2 & "','" & IIf(EbiInput.PortfolioStratery = 0, "Trigger", "Fixed") & "','" & IIf((EbiInput.RGF = True), "Yes", "No") & "','" & 2 & "'," & dAnnuEBI6_LTPM & ",'" & Replace(cmbFRDFrequencyofPension.Text, "'", "''") & "','" & Replace(sAnnuOpt1_LTPM, "'", "''") & "','" & IIf(EbiInput.GenderID = 1, "Mr", "Ms") & "'," & FundVAlue_LLPSP(i - 1).AgentCommisiondScene2 & ",'" & Replace(cmbSalesChannel.Text, "'", "''") & "'," & FundVAlue_LLPSP(i - 1).AgentPayout1 & ")"
            '---EMP Yield Table
            objDB.ExecuteNonSql(strSQL)

            '---- EMp Illustrations Table
            strSQL(0) = ""
            ' The second row for the same year carries scenario 1's values in the same positions.
            strSQL(0) = "Insert into LLPSP"

            strSQL(0) += " values('" & FundVAlue_LLPSP(i - 1).Year & "','" & EbiInput.Age & "','" & FundVAlue_LLPSP(i - 1).AnnualPremium & "','" & FundVAlue_LLPSP(i - 1).PremiumAllocationCharge & "','" & FundVAlue_LLPSP(i - 1).AdditionalUnitAllocation & "', '" & FundVAlue_LLPSP(i - 1).PolicyAdminCharge & "',"

            strSQL(0) += " '" & FundVAlue_LLPSP(i - 1).AmountAvailableForInvestment & "','" & FundVAlue_LLPSP(i - 1).MortalityChargeScene1 & "', '" & FundVAlue_LLPSP(i - 1).Servicetax1 & "',"

            strSQL(0) += " '" & FundVAlue_LLPSP(i - 1).OtherChargeScene1 & "','" & FundVAlue_LLPSP(i - 1).TotalChargeScene1 & "', '" & FundVAlue_LLPSP(i - 1).AdditionToFundScene1 & "',"

            strSQL(0) += " '" & FundVAlue_LLPSP(i - 1).FundBeforeFMCScene1 & "','" & FundVAlue_LLPSP(i - 1).FundManagementChargeScene1 & "', '" & FundVAlue_LLPSP(i - 1).RGFGuaranteeChargeScene1 & "',"

            strSQL(0) += " '" & FundVAlue_LLPSP(i - 1).FundValueScene1 & "','" & FundVAlue_LLPSP(i - 1).SurrenderValueScene1 & "', '" & FundVAlue_LLPSP(i - 1).DeathBenefitScene1 & "',"
            strSQL(0) += " '" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','" & EbiInput.Term & "', '" & EbiInput.Term & "',"

            strSQL(0) += " '" & EbiInput.ModalPremium & "','" & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "','Pension " & Replace(Fund1, "'", "''") & "',"
            strSQL(0) += " 'Pension " & Replace(Fund2, "'", "''") & "','Pension " & Replace(Fund3, "'", "''") & "', 'Pension " & Replace(Fund5, "'", "''") & "',"
            strSQL(0) += " 'Pension " & Replace(Fund4, "'", "''") & "','Pension " & Replace(Fund6, "'", "''") & "', 'Pension " & Replace(Fund7, "'", "''") & "',"

            strSQL(0) += " '" & DeathBenefit & "','" & FundVAlue_LLPSP(i - 1).TopUp & "','" & FundVAlue_LLPSP(i - 1).AdditionToFundScene1 & "',"

            ' The scenario 1 row is labelled ' 10 ' and 1, and carries scenario 1's yield,
            ' dAnnuEBI10_LTPM and commission.
            strSQL(0) += " ' 10 ','" & YieldForScene1 & "','" & IIf(EbiInput.PortfolioStratery = 0, "Trigger", "Fixed") & "','" & IIf((EbiInput.RGF = True), "Yes", "No") & "','" & 1 & "'," & dAnnuEBI10_LTPM & ",'" & Replace(cmbFRDFrequencyofPension.Text, "'", "''") & "','" & Replace(sAnnuOpt1_LTPM, "'", "''") & "','" & IIf(EbiInput.GenderID = 1, "Mr", "Ms") & "'," & FundVAlue_LLPSP(i - 1).AgentCommisiondScene1 & ",'" & Replace(cmbSalesChannel.Text, "'", "''") & "'," & FundVAlue_LLPSP(i - 1).AgentPayout1 & ")"

            ' The whole strSQL array is passed, and only its first element is set by this method.
            objDB.ExecuteNonSql(strSQL)
        Next

    End Sub


#End Region

End Class
