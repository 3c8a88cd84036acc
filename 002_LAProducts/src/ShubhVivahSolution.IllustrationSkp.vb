Imports System.Math

Partial Public Class ShubhVivahSolution
    Inherits Product

    ''' <summary>
    ''' Projects two growth scenarios and a net-of-tax yield series month by month and rolls each
    ''' year into objEBIOutputParameters. It then computes yields by IRR and writes
    ''' InvestmentReturn1, PremiumSummary1 and Fund1 in ds. It reads EbiInput_SKP and several form
    ''' controls directly.
    ''' </summary>
    Private Sub GenerateEBI_SKP()

        ' Used for table lookups and tax arithmetic: the fund split, charge rates, GetTax,
        ' mortality, waiver rates, commission and the yield investable amount. The guaranteed-fund
        ' charge and fund-value steps do not go through this instance. They call Shared methods on
        ' the EBIParameters type itself.
        Dim objEBIInputParameters As New EBIParameters
        ' Holds one annual row per policy year, indexed by year − 1. Each row is created at the
        ' top of its year and filled from the monthly grid once month 12 is done. Rows are rounded
        ' after the yields are computed and then copied one by one into InvestmentReturn1.
        Dim objEBIOutputParameters() As EBIOutputParameters
        ' Keeps every month's row for the whole run, not just the previous one. The month-12
        ' addition step reads months 3, 6, 9 and 12 of both the current and the previous year, so
        ' earlier cells must stay intact.
        Dim objEBIOutputParametersMM(,) As EBIOutputParameters

        ' ObjIRR gets one signed cash flow per month plus the closing fund value, and is passed to
        ' the IRR function once both loops finish. ReturnPremiumScene1 and ReturnPremiumScene2
        ' hold the two annualised yields that the premium summary reports.
        Dim ObjIRR(), MonthlyOutflow, AnnualisedInflow, SubTotalFund6, SubTotalFund10 As Double, ReturnPremiumScene1, ReturnPremiumScene2 As Double
        ' dFundValue6Yield takes FundValueForYieldScene1, so it feeds YieldScene1 and, through
        ' ReturnPremiumScene1, the Yield10 column. dFundValue10Yield takes the scenario 2 value
        ' and ends up in Yield6. The digits in these names do not follow the report columns.
        Dim dFundValue6Yield, dFundValue10Yield As Double
        ' Set again in every month just before the addition step, so no value carries from one
        ' month to the next.
        Dim InvestmentPercent As Double

        ' NetRGFFactor is computed with the same division as RGFFactor, so the two hold equal
        ' values.
        Dim TotalRGFFactor, RGFFactor, NetRGFFactor As Double
        Dim RGFFundValue1, RGFFundValue2, TotalRGFCharge1, TotalRGFCharge2 As Double
        Dim TotalRGFYieldCharge1, TotalRGFYieldCharge2 As Double

        Dim SkpRegularPay, SkpCommission, TotalCommission, ClientCommission As Double
        Dim TotalGuranteedCharge, TotalFMCForRGF, TotalFMCForFXorLC As Double
        Dim AnnualPremium, FMCForRGFTYield, CommissionandOther As Double
        Dim AdditionalFundValue, AdditionalFundValue1, YieldAdditionalFundValue, YieldAdditionalFundValue1 As Double
        Dim AddSumAssured, ReturnOfCharges1, ReturnOfCharges2, AgencyCommission As Double
        Dim PreAllocationCharge, PolicyAdmin, PrePolicyAdmin, TotalPremium As Double
        Dim FMC, RollBackServiceTax, MonthlyCharge, MonthlyCharge_New, MonthlyRollBackCharge_New, MonthlyRGFCharge, RGFCharge As Double
        ' Declared once for the whole projection rather than per month. Every month assigns both
        ' before reading them, except the first month on the guaranteed-fund path, where they are
        ' still at their starting value.
        Dim ApplicableChargeScene1, ApplicableChargeScene2 As Double
        ' Starts as the insured's age and may later be replaced by the spouse's age. The attained
        ' ages on the annual rows are built from EbiInput_SKP.Age, not from this variable.
        Dim LA_Age As Integer
        ' Sets up one annual entry per policy year, a years × 12 grid of months, and Term × 12 + 1
        ' cash-flow slots. The extra slot is for the closing fund value.
        Redim objEBIOutputParameters(EbiInput_SKP.Term - 1)
        ' A Term of 0 gives upper bounds of −1, which VB accepts as empty arrays. The year loop
        ' then does not run at all.
        Redim objEBIOutputParametersMM(EbiInput_SKP.Term - 1, 11)
        ReDim ObjIRR(EbiInput_SKP.Term * 12)
        ' VB already starts Double locals at 0, so these lines state the starting values rather
        ' than change them. The ones that matter for the projection are the RGF charge totals and
        ' the carried AddSumAssured, which must begin at 0 for year 1.
        SkpRegularPay = 0.0
        SkpCommission = 0.0
        TotalGuranteedCharge = 0.0
        TotalFMCForRGF = 0.0
        TotalFMCForFXorLC = 0.0
        ClientCommission = 0.0
        TotalCommission = 0.0
        SubTotalFund6 = 0.0
        SubTotalFund10 = 0.0
        RGFFundValue1 = 0.0
        dFundValue6Yield = 0.0
        dFundValue10Yield = 0.0
        AdditionalFundValue = 0.0
        AdditionalFundValue1 = 0.0
        YieldAdditionalFundValue = 0.0
        YieldAdditionalFundValue1 = 0.0
        AddSumAssured = 0.0
        ReturnOfCharges1 = 0.0
        ReturnOfCharges2 = 0.0
        TotalRGFCharge1 = 0.0
        TotalRGFCharge2 = 0.0
        TotalRGFYieldCharge1 = 0.0
        TotalRGFYieldCharge2 = 0.0
        AgencyCommission = 0.0
        ' Read before any gender check, so it always holds the input spouse age. The later switch
        ' of LA_Age for the waiver lookup copies from here.
        Dim SpouseAge As Integer = EbiInput_SKP.SpouseAge
        PreAllocationCharge = 0.0
        PolicyAdmin = 0.0

        ' Forced on, so every RequiredYield guard below passes and the net-of-tax yield series is
        ' always built. The flag is written into the shared EbiInput_SKP.
        EbiInput_SKP.RequiredYield = True
        Dim ServiceTaxCalAmnt As Double
        ' This flag alone sets ServiceTaxCalAmnt. Every taxed charge, every net figure obtained by
        ' dividing, and every tax part built from (ServiceTaxCalAmnt − 1) scales with it.
        If EbiInput_SKP.ServiceTaxNotApplicable = False Then
            ' When tax applies the multiplier is 1.1236, and the same value goes to GetTax as
            ' ULIPTaxPercent. Elsewhere charges are divided by it to give net figures, and
            ' (ServiceTaxCalAmnt − 1) scales out the tax part. Example: 250 × 1.1236 = 280.90, of
            ' which 30.90 is the tax part.
            ServiceTaxCalAmnt = 11236.0 / 10000.0
            EbiInput_SKP.ULIPTaxPercent = ServiceTaxCalAmnt
            ' Each FMC tax figure below is base × this rate × (ServiceTaxCalAmnt − 1). With the
            ' 1.1236 multiplier, a base of 100000 gives 100000 × 0.00112439 × 0.1236 ≈ 13.90 of
            ' tax for the month.
            RollBackServiceTax = 0.0011243882066516164
        Else
            ' With a multiplier of 1, every (ServiceTaxCalAmnt − 1) term is 0 and dividing by it
            ' leaves charges unchanged. RollBackServiceTax is only ever multiplied by
            ' (ServiceTaxCalAmnt − 1), so its value has no effect in this branch.
            ServiceTaxCalAmnt = 1
            EbiInput_SKP.ULIPTaxPercent = 1
            RollBackServiceTax = 0.0011243882066516164
        End If

        If EbiInput_SKP.PortfolioStratery = 1 Then
            FMC = 0.0135
        Else
            FMC = sumProduct(EbiInput_SKP.MultiCapGrowthPCT + EbiInput_SKP.BluechipPCT + EbiInput_SKP.OpportunityPCT + EbiInput_SKP.DynamicPEPCT + EbiInput_SKP.MultiCapBalPCT + EbiInput_SKP.IncomePCT, EbiInput_SKP.MoneyMarketPCT, 0, 0, objEBIInputParameters.getInvestmentManagmentChargesForPW(0), objEBIInputParameters.getInvestmentManagmentChargesForPW(6), 0, 0)
        End If
        bComplete = True
        ' The upper-cased payment mode is the text the waiver lookup compares with "YEARLY".
        EbiInput_SKP.PremiumPaymentFrequencyDesc = UCase(cmbPODPaymentMode.Text)
        ' The monthly loop passes this modal premium to GetAnnualPremium_SKP, while the annual
        ' rows take EbiInput_SKP.PremiumAmount. The two come from different inputs, and nothing
        ' here compares them.
        EbiInput_SKP.ModalPremium = SKP_Premium
        ' Any RGF term other than 5 uses the 10-year factor and tranche. TotalRGFFactor is applied
        ' per unit at the end of the guaranteed term, and RGFFactor, a tenth of it, is what the
        ' RGF fund-value calls receive.
        If EbiInput_SKP.RGFTerm = 5 Then
            TotalRGFFactor = RGFFactor5
            RGFFactor = RGFFactor5 / 10.0#
            RGF_TranchTerm = RGFTranch_5
        Else
            TotalRGFFactor = RGFFactor10
            RGFFactor = RGFFactor10 / 10.0#
            RGF_TranchTerm = RGFTranch_10
        End If
        ' Taken from the insured's own age first, because the fund-split lookup just below uses it
        ' as its key.
        LA_Age = EbiInput_SKP.Age
        GuaranteedReturnFactor = RGFFactor
        ' Strategy 0 splits by an age-based percentage from LSWII_FundPerc: a value of 60 puts
        ' 0.60 in MultiCapGrowth and 0.40 in Income. It reads LA_Age before that may be switched
        ' to the spouse's age.
        If EbiInput_SKP.PortfolioStratery = 0 Then
            Dim FundPercent As Double = objEBIInputParameters.getValueLookUp("LSWII_FundPerc", 1, LA_Age)
            EbiInput_SKP.MultiCapGrowthPCT = FundPercent / 100
            EbiInput_SKP.IncomePCT = 1 - (FundPercent / 100)
            FMC = sumProduct(EbiInput_SKP.OpportunityPCT + EbiInput_SKP.MultiCapGrowthPCT + EbiInput_SKP.BluechipPCT + EbiInput_SKP.MultiCapBalPCT + EbiInput_SKP.IncomePCT + EbiInput_SKP.DynamicPEPCT, EbiInput_SKP.MoneyMarketPCT, 0, 0, objEBIInputParameters.getInvestmentManagmentChargesForLSWII(0), objEBIInputParameters.getInvestmentManagmentChargesForLSWII(6), 0, 0)
        Else
            ' Strategy 2 uses a fixed 75/25 split between MultiCapGrowth and Income.
            If EbiInput_SKP.PortfolioStratery = 2 Then
                Dim FundPercent As Double = 75
                EbiInput_SKP.MultiCapGrowthPCT = FundPercent / 100
                EbiInput_SKP.IncomePCT = 1 - (FundPercent / 100)
                FMC = sumProduct(EbiInput_SKP.OpportunityPCT + EbiInput_SKP.MultiCapGrowthPCT + EbiInput_SKP.BluechipPCT + EbiInput_SKP.MultiCapBalPCT + EbiInput_SKP.IncomePCT + EbiInput_SKP.DynamicPEPCT, EbiInput_SKP.MoneyMarketPCT, 0, 0, objEBIInputParameters.getInvestmentManagmentChargesForLSWII(0), objEBIInputParameters.getInvestmentManagmentChargesForLSWII(6), 0, 0)
            Else
                ' FMC is assigned on every path through this If. Whatever was set earlier from
                ' PortfolioStratery = 1 or from the PW charges is replaced, and this rate is the
                ' one MonthlyCharge is built from.
                FMC = sumProduct(EbiInput_SKP.OpportunityPCT + EbiInput_SKP.MultiCapGrowthPCT + EbiInput_SKP.BluechipPCT + EbiInput_SKP.MultiCapBalPCT + EbiInput_SKP.IncomePCT + EbiInput_SKP.DynamicPEPCT, EbiInput_SKP.MoneyMarketPCT, 0, 0, objEBIInputParameters.getInvestmentManagmentChargesForLSWII(0), objEBIInputParameters.getInvestmentManagmentChargesForLSWII(6), 0, 0)
            End If
        End If
        NetRGFFactor = TotalRGFFactor / 10
        Dim RGFAdminCharge As Double = 0.0125
        Dim BankInterest As Double = 0.0025
        ' The two rates add to 0.015 a year. Its monthly form, MonthlyAdminCharge, only shrinks
        ' the scenario NAVs of the guaranteed fund. The yield NAVs use MonthlyCharge_New instead.
        Dim AdminCharge_Ann As Double = RGFAdminCharge + BankInterest
        Dim MonthlyAdminCharge, BeginingOfYearFactor, EndOfYearFactor As Double
        ' Converts an annual rate into a monthly deduction by compounding a daily rate over 365/12
        ' days. For the combined 1.5%: 1 − (1 − 0.015/365)^(365/12) ≈ 0.00125.
        MonthlyAdminCharge = 1 - System.Math.Pow(1 - (AdminCharge_Ann / 365), 365 / 12)
        ' Scenario 1 values grow by EndOfYearFactor each month and scenario 2 values by
        ' BeginingOfYearFactor. The report puts scenario 1 in the columns ending in 10 and
        ' scenario 2 in those ending in 6, so swapping the factors swaps the two illustrations.
        BeginingOfYearFactor = 1.004867550565343
        EndOfYearFactor = 1.0079741404289038

        ' Same conversion for the fund management charge. An FMC of 0.0135 gives about 0.001124
        ' per month.
        MonthlyCharge = 1 - System.Math.Pow(1 - (FMC / 365), 365 / 12)
        ' These three are fixed monthly rates, unlike MonthlyCharge. A change of FMC or portfolio
        ' strategy therefore does not alter the yield NAV growth, the guaranteed-fund charge, or
        ' how that charge is split between FMC and guarantee charge.
        MonthlyCharge_New = 0.001041142138869633
        MonthlyRollBackCharge_New = 0.0002083123467749859
        MonthlyRGFCharge = 0.0012492447289687014
        Dim dMortality1, dMortality2 As Double
        dMortality1 = 0
        dMortality2 = 0
        PrePolicyAdmin = 0
        ' Makes the same choice as the earlier RGFTerm check and writes RGFFactor and
        ' RGF_TranchTerm again. A change of factor has to be made in both places. The RGF
        ' fund-value calls see the value set here, while TotalRGFFactor, used by the end-of-term
        ' floor, is set only in the first block.
        If EbiInput_SKP.RGFTerm = 5 Then
            RGFFactor = RGFFactor5 / 10
            RGF_TranchTerm = RGFTranch_5
        Else
            RGFFactor = RGFFactor10 / 10
            RGF_TranchTerm = RGFTranch_10
        End If
        ' Upper-cased once and passed to both the mortality and the waiver lookups, so those
        ' tables are searched with a capitalised gender string.
        Dim strGender As String = EbiInput_SKP.Gender.ToUpper
        Dim iRowCountMort As Integer
        Dim iRowCountMonth As Integer

        ' The age is switched only after the fund split above has already used the insured's own
        ' age. From here on, LA_Age feeds only the waiver-rate lookup. For lives whose gender is
        ' not "MALE" and who have a spouse age above 0, that lookup runs on the spouse's age.
        If EbiInput_SKP.Gender.ToUpper <> "MALE" Then
            If (EbiInput_SKP.SpouseAge > 0) Then
                LA_Age = SpouseAge
            End If
        End If
        ' Starts at 0 before the first month and is never reset between years. The mortality call
        ' and the 105% death-benefit floor therefore always see everything paid to date, across
        ' all years.
        TotalPremium = 0
        ' Runs after the portfolio split and FMC are settled and before the first month is
        ' projected.
        ArrangeFunds()
        ' Outer loop over policy years with a nested month loop. Month 1 of each year reads the
        ' previous year's December entry (index 11), and later months read the previous month.
        ' Both loops must therefore run in order, and each entry must be filled before anything
        ' later reads it.
        For iRowCountMort = 1 To EbiInput_SKP.Term
            ' The row is created fresh each year, so fields not written during the year keep the
            ' starting values of a new EBIOutputParameters.
            objEBIOutputParameters(iRowCountMort - 1) = New EBIOutputParameters
            objEBIOutputParameters(iRowCountMort - 1).Year = iRowCountMort
            ' Attained age of the insured: an entry age of 30 gives 30 in year 1 and 34 in year 5.
            objEBIOutputParameters(iRowCountMort - 1).Age = iRowCountMort + EbiInput_SKP.Age - 1
            ' A fresh accumulator each year. Its charge fields become twelve-month sums, while its
            ' fund and surrender fields are overwritten every month and end with December's value.
            Dim objEBIOutputParametersAnnual As New EBIOutputParameters

            ' The annual premium applies only within the premium-paying term; later years show 0.
            If (iRowCountMort > EbiInput_SKP.PremiumPaymentTerm) Then
                objEBIOutputParameters(iRowCountMort - 1).AnnualPremium = 0
            Else
                objEBIOutputParameters(iRowCountMort - 1).AnnualPremium = EbiInput_SKP.PremiumAmount
            End If
            If iRowCountMort <= EbiInput_SKP.PremiumPaymentTerm Then
                objEBIOutputParameters(iRowCountMort - 1).AnnualPremium = EbiInput_SKP.PremiumAmount
            Else
                objEBIOutputParameters(iRowCountMort - 1).AnnualPremium = 0

            End If

            ' TopUp and SAOption are 0 in every year. Every term built from them below is 0 as
            ' well: the 2% allocation and commission add-ons, TopUp2Per and TopUp1Per, and the
            ' top-up part of the monthly cash flow.
            objEBIOutputParameters(iRowCountMort - 1).TopUp = 0
            objEBIOutputParameters(iRowCountMort - 1).SAOption = 0
            ' SAOption is always 0 here, so AddSumAssured stays 0. With nonzero options it would
            ' keep the latest nonzero value from year to year.
            If iRowCountMort = 1 Then
                ' In year 1 the carried sum assured is simply that year's option, which is 0 here.
                AddSumAssured = objEBIOutputParameters(iRowCountMort - 1).SAOption
            Else
                If objEBIOutputParameters(iRowCountMort - 1).SAOption = 0 Then
                    AddSumAssured = AddSumAssured
                Else
                    AddSumAssured = objEBIOutputParameters(iRowCountMort - 1).SAOption
                End If
            End If
            Dim TopUp2Per As Double = objEBIOutputParameters(iRowCountMort - 1).TopUp * 0.02
            Dim TopUp1Per As Double = objEBIOutputParameters(iRowCountMort - 1).TopUp * 0.01

            ' Months run from 1 to 12 and index the grid as month − 1. Within a year, every
            ' month-dependent read points at month − 2, the previous month.
            For iRowCountMonth = 1 To 12
                ' AdditionToFundScene1 is read in the investable amount below but assigned only
                ' near the end of this month's pass. The value seen there is whatever a new
                ' EBIOutputParameters holds for it.
                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1) = New EBIOutputParameters

                ' After the premium-paying term no premium arrives. The allocation charge,
                ' commission and investable amount for those months are then all built from 0.
                If (iRowCountMort > EbiInput_SKP.PremiumPaymentTerm) Then
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ModalPremium = 0
                Else
                    ' The month's premium comes from GetAnnualPremium_SKP, given the upper-cased
                    ' mode text, the year, the month and the modal premium. Every later step of
                    ' the month starts from what it returns, so the months in which money reaches
                    ' the fund depend on that call.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ModalPremium = GetAnnualPremium_SKP(EbiInput_SKP.PremiumPaymentFrequencyDesc, iRowCountMort, iRowCountMonth, EbiInput_SKP.ModalPremium)
                End If
                objEBIOutputParametersAnnual.ModalPremium += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ModalPremium
                objEBIOutputParametersAnnual.ModalPremium += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ModalPremium
                If iRowCountMonth = 1 Then
                    ' Top-ups are credited only in month 1, and they are always 0 here.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp = objEBIOutputParameters(iRowCountMort - 1).TopUp
                    ' SAOption is copied to every month of the year, whereas the year's top-up is
                    ' placed only in month 1.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).SAOption = objEBIOutputParameters(iRowCountMort - 1).SAOption
                Else
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp = 0
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).SAOption = objEBIOutputParameters(iRowCountMort - 1).SAOption
                    TopUp2Per = 0
                    TopUp1Per = 0
                End If
                ' Adds the month's top-up to the annual total: the year's top-up in month 1 and 0
                ' in the other months.
                objEBIOutputParametersAnnual.TopUp += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp
                ' Holds cumulative premiums and top-ups up to and including this month. The
                ' mortality call and the 105% death-benefit floor both read it, so it has to be
                ' updated before them.
                TotalPremium += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ModalPremium + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp
                ' The allocation charge depends on the mode text, the month's premium and the
                ' policy year. A month with no premium passes 0 as the amount.
                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PremiumAllocationCharge = GetPremiumAllocationChargesSKP(EbiInput_SKP.PremiumPaymentFrequencyDesc, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ModalPremium, iRowCountMort)
                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PremiumAllocationCharge = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PremiumAllocationCharge + (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp * 0.02)
                ' The untaxed allocation charge is captured before tax is applied on the next
                ' line. The yield amount for this month is built from this net figure, so the
                ' order of these lines matters.
                PreAllocationCharge = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PremiumAllocationCharge
                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PremiumAllocationCharge = objEBIInputParameters.GetTax(objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PremiumAllocationCharge, EbiInput_SKP.ULIPTaxPercent)
                ' The annual sum includes tax. It is turned back into a net figure by dividing by
                ' ServiceTaxCalAmnt when the year closes.
                objEBIOutputParametersAnnual.PremiumAllocationCharge += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PremiumAllocationCharge

                ' The same commission table serves the Agency branch and every other
                ' non-proprietary channel. Only AgencyCommission differs between them.
                Dim AgentTableName As String = "SKP_AgentCommisionRates"
                ' Proprietary sales pay no commission. Agency and all other channels read
                ' SKP_AgentCommisionRates while premiums are due, plus 2% of any top-up.
                If cmbSalesChannel.Text = "Proprietary" Then
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AgentCommisiondScene1 = 0
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AgentCommisiondScene2 = 0
                ElseIf cmbSalesChannel.Text = "Agency" Then
                    If (iRowCountMort > EbiInput_SKP.PremiumPaymentTerm) Then
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AgentCommisiondScene1 = 0
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AgentCommisiondScene2 = 0
                    Else
                        If (iRowCountMort = 1) Then
                            AgencyCommission = 0.05
                        Else
                            AgencyCommission = 0.02
                        End If
                        ' Both scenarios make the same table call with the month's premium and the
                        ' policy year, so scenario 1 and scenario 2 commission come out equal.
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AgentCommisiondScene1 = objEBIInputParameters.GetAgentCommisionRates(objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ModalPremium, iRowCountMort, AgentTableName)
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AgentCommisiondScene2 = objEBIInputParameters.GetAgentCommisionRates(objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ModalPremium, iRowCountMort, AgentTableName)

                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AgentCommisiondScene1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AgentCommisiondScene1 + (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp * 0.02)
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AgentCommisiondScene2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AgentCommisiondScene2 + (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp * 0.02)

                        ' Annual commission is summed only inside the premium-paying term. For
                        ' proprietary sales and for later years the annual figure is never added
                        ' to.
                        objEBIOutputParametersAnnual.AgentCommisiondScene1 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AgentCommisiondScene1
                        objEBIOutputParametersAnnual.AgentCommisiondScene2 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AgentCommisiondScene2
                    End If
                Else
                    ' Apart from the AgencyCommission value it stores, this branch works out
                    ' commission exactly as the Agency branch does.
                    If (iRowCountMort > EbiInput_SKP.PremiumPaymentTerm) Then
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AgentCommisiondScene1 = 0
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AgentCommisiondScene2 = 0
                    Else
                        If (iRowCountMort = 1) Then
                            AgencyCommission = 0.12
                        Else
                            AgencyCommission = 0.02
                        End If
                        ' The same table and arguments as the Agency branch, so for a given
                        ' premium and year the commission does not depend on which non-proprietary
                        ' channel was chosen.
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AgentCommisiondScene1 = objEBIInputParameters.GetAgentCommisionRates(objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ModalPremium, iRowCountMort, AgentTableName)
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AgentCommisiondScene2 = objEBIInputParameters.GetAgentCommisionRates(objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ModalPremium, iRowCountMort, AgentTableName)

                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AgentCommisiondScene1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AgentCommisiondScene1 + (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp * 0.02)
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AgentCommisiondScene2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AgentCommisiondScene2 + (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp * 0.02)

                        objEBIOutputParametersAnnual.AgentCommisiondScene1 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AgentCommisiondScene1
                        objEBIOutputParametersAnnual.AgentCommisiondScene2 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AgentCommisiondScene2
                    End If
                End If
                ' AmountAvailableForInvestment deducts the taxed allocation charge, while the
                ' WithOutST variant divides that charge by ServiceTaxCalAmnt first. Example: a
                ' premium of 5000 with a taxed charge of 280.90 leaves 4719.10 here and 4750 in
                ' the variant, at a multiplier of 1.1236.
                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ModalPremium + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AdditionToFundScene1 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PremiumAllocationCharge
                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ModalPremium + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AdditionToFundScene1 - (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PremiumAllocationCharge / ServiceTaxCalAmnt)

                ' Only the taxed-charge version is summed. The annual row does not use this sum,
                ' though: it rebuilds the investable amount at year end from the annual premium
                ' and the net allocation charge.
                objEBIOutputParametersAnnual.AmountAvailableForInvestment += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment
                ' Unlike the two amounts above, this one starts from the untaxed charge captured
                ' before GetTax. The premium, top-up and addition are passed to it as one sum.
                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentYeild = objEBIInputParameters.GetAmountAvailableForInvestment((objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ModalPremium + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AdditionToFundScene1), PreAllocationCharge)


                ' Within iPP_Term the monthly admin charge is 0.47% of the year's annual premium.
                ' After that, AnnualPremium is 0 and the charge is 0.1% of PremiumAmount instead.
                ' Example: 60000 a year gives 282 a month before tax, then 60 a month.
                ' Integer.Parse throws if iPP_Term is not a whole number.
                If iRowCountMort <= Integer.Parse(iPP_Term) Then
                    ' The admin charge switches to PremiumAmount × 0.001 by iPP_Term, while
                    ' AnnualPremium follows EbiInput_SKP.PremiumPaymentTerm. If iPP_Term is the
                    ' longer of the two, the years in between charge 0.47% of an AnnualPremium of
                    ' 0.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge = objEBIOutputParameters(iRowCountMort - 1).AnnualPremium * 0.0047
                Else
                    ' After iPP_Term the charge is a flat 0.1% of PremiumAmount, whatever the
                    ' annual row shows. With 60000 that is 60 before tax and 67.42 once the 1.1236
                    ' multiplier is applied.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge = EbiInput_SKP.PremiumAmount * 0.001
                End If
                ' PolicyAdmin keeps this month's untaxed admin charge. The yield series uses it in
                ' place of the taxed charge.
                PolicyAdmin = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge
                If (iRowCountMort = 1) And (iRowCountMonth = 1) Then
                    PrePolicyAdmin = PolicyAdmin
                End If
                ' Tax is applied only after PolicyAdmin has kept the net copy. The scenario series
                ' and the yield series therefore use different admin figures for the same month.
                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge = objEBIInputParameters.GetTax(objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge, EbiInput_SKP.ULIPTaxPercent)
                objEBIOutputParametersAnnual.PolicyAdminCharge += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge
                ' Every branch here makes the identical call with identical arguments. Mortality
                ' is recomputed each month from that month's TotalPremium and the year's attained
                ' ages of both lives.
                If (iRowCountMort = 1 And iRowCountMonth = 1) Then
                    ' The mortality call receives the death benefit plus added sum assured and the
                    ' premiums paid to date. It also receives the insured's attained age and the
                    ' spouse's age for this policy year.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene1 = objEBIInputParameters.GetMortalityChargesSKP(strGender, EbiInput_SKP.DeathBenefit + AddSumAssured, TotalPremium, objEBIOutputParameters(iRowCountMort - 1).Age, iRowCountMort + EbiInput_SKP.SpouseAge - 1, EbiInput_SKP.GenderID, "SKP_MortalityRate")
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene2 = objEBIInputParameters.GetMortalityChargesSKP(strGender, EbiInput_SKP.DeathBenefit + AddSumAssured, TotalPremium, objEBIOutputParameters(iRowCountMort - 1).Age, iRowCountMort + EbiInput_SKP.SpouseAge - 1, EbiInput_SKP.GenderID, "SKP_MortalityRate")
                Else
                    If (iRowCountMonth = 1) Then
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene1 = objEBIInputParameters.GetMortalityChargesSKP(strGender, EbiInput_SKP.DeathBenefit + AddSumAssured, TotalPremium, objEBIOutputParameters(iRowCountMort - 1).Age, iRowCountMort + EbiInput_SKP.SpouseAge - 1, EbiInput_SKP.GenderID, "SKP_MortalityRate")
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene2 = objEBIInputParameters.GetMortalityChargesSKP(strGender, EbiInput_SKP.DeathBenefit + AddSumAssured, TotalPremium, objEBIOutputParameters(iRowCountMort - 1).Age, iRowCountMort + EbiInput_SKP.SpouseAge - 1, EbiInput_SKP.GenderID, "SKP_MortalityRate")
                    Else
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene1 = objEBIInputParameters.GetMortalityChargesSKP(strGender, EbiInput_SKP.DeathBenefit + AddSumAssured, TotalPremium, objEBIOutputParameters(iRowCountMort - 1).Age, iRowCountMort + EbiInput_SKP.SpouseAge - 1, EbiInput_SKP.GenderID, "SKP_MortalityRate")
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene2 = objEBIInputParameters.GetMortalityChargesSKP(strGender, EbiInput_SKP.DeathBenefit + AddSumAssured, TotalPremium, objEBIOutputParameters(iRowCountMort - 1).Age, iRowCountMort + EbiInput_SKP.SpouseAge - 1, EbiInput_SKP.GenderID, "SKP_MortalityRate")
                    End If

                End If
                ' Other charges are 0 in every month, so every OtherCharge term in the charge and
                ' fund formulas below adds nothing.
                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OtherChargeScene1 = 0
                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OtherChargeScene2 = 0
                ' Reset each month so that a rate from an earlier month cannot reach the
                ' premium-free years, where no lookup runs.
                Dim rateWOP As Double = 0
                Dim iCol As Integer = 0
                Dim WOPterm As Integer = 0

                WOPterm = EbiInput_SKP.Term + 1 - iRowCountMort
                ' Attained age for the waiver lookup, built from LA_Age, which may be the spouse's
                ' age. The premium-term argument is the number of premium years left: in year 3 of
                ' a 10-year term, 10 + 1 − 3 = 8.
                iCol = iRowCountMort + LA_Age - 1
                If iRowCountMort > EbiInput_SKP.PremiumPaymentTerm Then
                    rateWOP = 0
                    rateWOP = 0
                Else
                    ' Annual mode uses its own waiver table. The mode text was upper-cased from
                    ' the payment-mode combo, so it has to read "YEARLY" to select it.
                    If EbiInput_SKP.PremiumPaymentFrequencyDesc.ToUpper = "YEARLY" Then
                        ' The arguments are the attained age from LA_Age, the spouse's attained
                        ' age, a fixed 3, the premium years left and the upper-cased gender. Only
                        ' the table name differs between the annual and non-annual calls.
                        rateWOP = objEBIInputParameters.GetPayerWaiverCharges(iCol, iRowCountMort + EbiInput_SKP.SpouseAge - 1, 3, EbiInput_SKP.PremiumPaymentTerm + 1 - iRowCountMort, strGender, "SKP_Payer_SL_Annual")
                    Else
                        rateWOP = objEBIInputParameters.GetPayerWaiverCharges(iCol, iRowCountMort + EbiInput_SKP.SpouseAge - 1, 3, EbiInput_SKP.PremiumPaymentTerm + 1 - iRowCountMort, strGender, "SKP_Payer_SL_NonAnnual")
                    End If

                End If
                ' The waiver rate is applied per 1000 of annual premium and spread over 12 months:
                ' a rate of 5 on 60000 gives 25 a month. After the premium term the rate is 0, so
                ' no waiver charge is taken.
                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).WOPChargeScene1 = rateWOP * objEBIOutputParameters(iRowCountMort - 1).AnnualPremium / 12000

                ' Scenario 2 uses the same rate and annual premium, so the two waiver charges are
                ' always equal.
                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).WOPChargeScene2 = rateWOP * objEBIOutputParameters(iRowCountMort - 1).AnnualPremium / 12000

                ' The waiver charge is folded into mortality before tax, so the reported mortality
                ' figures include it.
                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).WOPChargeScene1
                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).WOPChargeScene2
                ' Tax is applied after the waiver charge has been added, so the waiver charge is
                ' taxed together with mortality.
                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene1 = objEBIInputParameters.GetTax(objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene1, EbiInput_SKP.ULIPTaxPercent)
                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene2 = objEBIInputParameters.GetTax(objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene2, EbiInput_SKP.ULIPTaxPercent)

                ' These annual sums include both tax and the waiver charge. At year end they are
                ' divided by ServiceTaxCalAmnt to report net mortality.
                objEBIOutputParametersAnnual.MortalityChargeScene1 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene1
                objEBIOutputParametersAnnual.MortalityChargeScene2 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene2

                ''Calculation for RGF If User Selected RGF
                If EbiInput_SKP.RGF = True Then
                    If iRowCountMort = 1 And iRowCountMonth = 1 Then
                        ' Guaranteed-fund units start at a NAV of 10 in year 1 month 1. Each later
                        ' month opens at the previous closing NAV. After RGFTerm all NAVs are 0.
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAV1 = 10
                        ' The second scenario and both yield series also start at a NAV of 10, so
                        ' their first-month unit counts differ only through the amount invested.
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAV2 = 10
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAVYield1 = 10
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAVYield2 = 10
                    ElseIf (iRowCountMonth = 1) Then
                        If (iRowCountMort > EbiInput_SKP.RGFTerm) Then
                            ' From the first year after RGFTerm the opening NAVs are 0, so the
                            ' closing NAVs computed from them are 0 too.
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAV1 = 0
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAV2 = 0
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAVYield1 = 0
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAVYield2 = 0
                        Else
                            ' Across a year boundary the opening NAV is last December's closing
                            ' NAV, so NAV growth compounds without a break at year ends.
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAV1 = objEBIOutputParametersMM(iRowCountMort - 2, 11).ClosingNAV1
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAV2 = objEBIOutputParametersMM(iRowCountMort - 2, 11).ClosingNAV2
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAVYield1 = objEBIOutputParametersMM(iRowCountMort - 2, 11).ClosingNAVYield1
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAVYield2 = objEBIOutputParametersMM(iRowCountMort - 2, 11).ClosingNAVYield2
                        End If
                    Else
                        If (iRowCountMort > EbiInput_SKP.RGFTerm) Then
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAV1 = 0
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAV2 = 0
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAVYield1 = 0
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAVYield2 = 0
                        Else
                            ' Within a year the opening NAV is the previous month's closing NAV.
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAV1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).ClosingNAV1
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAV2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).ClosingNAV2
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAVYield1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).ClosingNAVYield1
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAVYield2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).ClosingNAVYield2
                        End If
                    End If
                    ' Scenario NAVs grow by their factor less the admin charge grossed up by tax.
                    ' The yield NAVs use MonthlyCharge_New with no tax.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ClosingNAV1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAV1 * EndOfYearFactor * (1 - MonthlyAdminCharge * ServiceTaxCalAmnt)
                    ' With an opening NAV of 10, EndOfYearFactor and the 1.1236 multiplier, the
                    ' scenario 1 closing NAV is 10 × 1.0079741 × (1 − 0.0012492 × 1.1236) ≈
                    ' 10.066.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ClosingNAV2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAV2 * BeginingOfYearFactor * (1 - MonthlyAdminCharge * ServiceTaxCalAmnt)
                    ' From the same opening NAV the yield series gives 10 × 1.0079741 × (1 −
                    ' 0.0010411) ≈ 10.069. That is slightly above the scenario NAV, because its
                    ' deduction carries no tax.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ClosingNAVYield1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAVYield1 * EndOfYearFactor * (1 - MonthlyCharge_New)
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ClosingNAVYield2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAVYield2 * BeginingOfYearFactor * (1 - MonthlyCharge_New)

                    If (iRowCountMort = 1) And (iRowCountMonth = 1) Then
                        ' Units are bought only once, from the year 1 month 1 investable amount.
                        ' Later premiums buy no guaranteed-fund units. Example: 50000 at a NAV of
                        ' 10 buys 5000 units.
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TotalAllocatedPremiumRGF1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TotalAllocatedPremiumRGF2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TotalAllocatedPremiumRGFYield1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TotalAllocatedPremiumRGFYield2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST
                        ' Dividing by the opening NAV of 10 gives the unit count. The yield series
                        ' buys with the amount net of allocation tax, so when tax applies it
                        ' starts with more units than the scenarios.
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).UnitsAllocated1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TotalAllocatedPremiumRGF1 / objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAV1
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).UnitsAllocated2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TotalAllocatedPremiumRGF2 / objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAV2
                        ' Yield units use the yield series' own opening NAV, which is also 10 in
                        ' the first month.
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).UnitsAllocatedYield1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TotalAllocatedPremiumRGFYield1 / objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAVYield1
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).UnitsAllocatedYield2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TotalAllocatedPremiumRGFYield2 / objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAVYield2
                    Else
                        ' No month after the first buys units. From then on FinalUnits can only
                        ' fall, through charges cancelled as units.
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TotalAllocatedPremiumRGF1 = 0
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TotalAllocatedPremiumRGF2 = 0
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TotalAllocatedPremiumRGFYield1 = 0
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TotalAllocatedPremiumRGFYield2 = 0
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).UnitsAllocated1 = 0
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).UnitsAllocated2 = 0
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).UnitsAllocatedYield1 = 0
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).UnitsAllocatedYield2 = 0
                    End If
                    If iRowCountMort > EbiInput_SKP.RGFTerm Then
                        ' Once the guaranteed term ends, every unit and charge column of the
                        ' guaranteed fund is zeroed. The guaranteed fund value itself is set to 0
                        ' later in the month.
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).Monthly_charge1 = 0
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).Monthly_charge2 = 0
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).Monthly_chargeYield1 = 0
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).Monthly_chargeYield2 = 0
                    Else
                        If (iRowCountMort = 1 And iRowCountMonth = 1) Then
                            ' In the very first month no other fund exists yet, so the whole admin
                            ' and mortality charge is taken from guaranteed-fund units.
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).Monthly_charge1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene1
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).Monthly_charge2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene2

                            ' The yield series charges only the net admin charge, with no
                            ' mortality.
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).Monthly_chargeYield1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge / ServiceTaxCalAmnt
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).Monthly_chargeYield2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge / ServiceTaxCalAmnt
                        ElseIf (iRowCountMonth = 1) Then
                            ' The month's charge is shared to the guaranteed fund by its share of
                            ' last month's guaranteed plus FX/LC fund plus the new money. With
                            ' 40000 guaranteed, 10000 elsewhere and 5000 new, about 72.7% of the
                            ' charge is taken in units. If all three are 0, the Double division
                            ' yields NaN rather than an error.
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).Monthly_charge1 = (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene1) * (objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForRGFScene1 / (objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForRGFScene1 + objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForFXorLCScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment))
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).Monthly_charge2 = (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene2) * (objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForRGFScene2 / (objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForRGFScene2 + objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForFXorLCScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment))

                            ' The yield share is worked out from the yield series' own guaranteed
                            ' and FX/LC values and its net investable amount, and it is applied to
                            ' the net admin charge only.
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).Monthly_chargeYield1 = (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge / ServiceTaxCalAmnt) * (objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForRGFYieldScene1 / (objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForRGFYieldScene1 + objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForFXorLCYieldScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST))
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).Monthly_chargeYield2 = (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge / ServiceTaxCalAmnt) * (objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForRGFYieldScene2 / (objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForRGFYieldScene2 + objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForFXorLCYieldScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST))
                        Else
                            ' Within a year the share comes from the previous month of the same
                            ' year, while month 1 takes it from last December. Both include the
                            ' current month's new money in the denominator.
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).Monthly_charge1 = (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene1) * (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForRGFScene1 / (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForRGFScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForFXorLCScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment))
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).Monthly_charge2 = (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene2) * (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForRGFScene2 / (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForRGFScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForFXorLCScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment))

                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).Monthly_chargeYield1 = (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge / ServiceTaxCalAmnt) * (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForRGFYieldScene1 / (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForRGFYieldScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForFXorLCYieldScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST))
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).Monthly_chargeYield2 = (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge / ServiceTaxCalAmnt) * (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForRGFYieldScene2 / (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForRGFYieldScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForFXorLCYieldScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST))
                        End If
                    End If
                    If iRowCountMort > EbiInput_SKP.RGFTerm Then
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ChargesInUnits1 = 0
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ChargesInUnits2 = 0
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ChargesInUnitsYield1 = 0
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ChargesInUnitsYield2 = 0
                    Else
                        ' Charges are turned into units at the opening NAV. After RGFTerm every
                        ' unit field is 0.
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ChargesInUnits1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).Monthly_charge1 / objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAV1
                        ' Scenario 2 charges are turned into units at scenario 2's own opening
                        ' NAV, which grows by BeginingOfYearFactor.
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ChargesInUnits2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).Monthly_charge2 / objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAV2

                        ' Yield charges are converted at the yield NAV, which grows with
                        ' MonthlyCharge_New rather than the taxed admin charge.
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ChargesInUnitsYield1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).Monthly_chargeYield1 / objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAVYield1
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ChargesInUnitsYield2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).Monthly_chargeYield2 / objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OpeningNAVYield2
                    End If
                    ' After the guaranteed term the units are 0, so the floor applied at the end
                    ' of the term has nothing to act on in any later year.
                    If iRowCountMort > EbiInput_SKP.RGFTerm Then
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FinalUnits1 = 0
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FinalUnits2 = 0
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FinalUnitsYield1 = 0
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FinalUnitsYield2 = 0
                    ElseIf (iRowCountMort = 1 And iRowCountMonth = 1) Then
                        ' Units carry forward: the previous balance, plus units bought, less units
                        ' cancelled for charges. The fund value is units × closing NAV.
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FinalUnits1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).UnitsAllocated1 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ChargesInUnits1
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FinalUnits2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).UnitsAllocated2 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ChargesInUnits2
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FinalUnitsYield1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).UnitsAllocatedYield1 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ChargesInUnitsYield1
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FinalUnitsYield2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).UnitsAllocatedYield2 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ChargesInUnitsYield2
                    ElseIf iRowCountMonth = 1 Then
                        ' Month 1 continues from last December's unit balance, so units run
                        ' without a break through the whole guaranteed term.
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FinalUnits1 = objEBIOutputParametersMM(iRowCountMort - 2, 11).FinalUnits1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).UnitsAllocated1 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ChargesInUnits1
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FinalUnits2 = objEBIOutputParametersMM(iRowCountMort - 2, 11).FinalUnits2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).UnitsAllocated2 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ChargesInUnits2
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FinalUnitsYield1 = objEBIOutputParametersMM(iRowCountMort - 2, 11).FinalUnitsYield1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).UnitsAllocatedYield1 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ChargesInUnitsYield1
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FinalUnitsYield2 = objEBIOutputParametersMM(iRowCountMort - 2, 11).FinalUnitsYield2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).UnitsAllocatedYield2 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ChargesInUnitsYield2
                    Else
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FinalUnits1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FinalUnits1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).UnitsAllocated1 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ChargesInUnits1
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FinalUnits2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FinalUnits2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).UnitsAllocated2 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ChargesInUnits2
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FinalUnitsYield1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FinalUnitsYield1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).UnitsAllocatedYield1 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ChargesInUnitsYield1
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FinalUnitsYield2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FinalUnitsYield2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).UnitsAllocatedYield2 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ChargesInUnitsYield2
                    End If
                    ' Units times closing NAV. The floor at the end of the guaranteed term does
                    ' not use these products; it uses the unit counts with TotalRGFFactor.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).Final_FV1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FinalUnits1 * objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ClosingNAV1
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).Final_FV2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FinalUnits2 * objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ClosingNAV2
                    ' The yield series' unit-based value comes from its own units and yield NAV.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).Final_FVYield1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FinalUnitsYield1 * objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ClosingNAVYield1
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).Final_FVYield2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FinalUnitsYield2 * objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ClosingNAVYield2

                End If

                ' Guaranteed-fund charges are worked out only when RGF is chosen and the year is
                ' within the guaranteed term. All other months take the zero branch further down.
                If EbiInput_SKP.RGF = True And iRowCountMort <= EbiInput_SKP.RGFTerm Then
                    If (iRowCountMort > EbiInput_SKP.RGFTerm) Then
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene1 = 0
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene2 = 0
                    Else
                        If (iRowCountMort = 1 And iRowCountMonth = 1) Then
                            ' The scenario calls receive the taxed admin, mortality and other
                            ' charges, plus the investable amount and last month's guaranteed and
                            ' total fund values (0 in year 1 month 1). The yield calls receive
                            ' only the net admin charge.
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene1 = EBIParameters.GetRGFCharges(iRowCountMort, iRowCountMonth, (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OtherChargeScene1), objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment, 0, 0)
                            ' Scenario 2 passes its own mortality and other charges together with
                            ' the same taxed admin charge and the same investable amount.
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene2 = EBIParameters.GetRGFCharges(iRowCountMort, iRowCountMonth, (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OtherChargeScene2), objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment, 0, 0)
                            ' The yield calls pass PolicyAdmin, this month's untaxed admin charge,
                            ' with the investable amount net of allocation tax.
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesForYieldScene1 = EBIParameters.GetRGFCharges(iRowCountMort, iRowCountMonth, PolicyAdmin, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST, 0, 0)
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesForYieldScene2 = EBIParameters.GetRGFCharges(iRowCountMort, iRowCountMonth, PolicyAdmin, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST, 0, 0)
                        Else
                            If (iRowCountMonth = 1) Then
                                ' Month 1 of later years passes last December's guaranteed and
                                ' total fund values. The yield calls use the yield series' own
                                ' December values.
                                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene1 = EBIParameters.GetRGFCharges(iRowCountMort, iRowCountMonth, (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OtherChargeScene1), objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment, objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForRGFScene1, objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueScene1)
                                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene2 = EBIParameters.GetRGFCharges(iRowCountMort, iRowCountMonth, (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OtherChargeScene2), objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment, objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForRGFScene2, objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueScene2)
                                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesForYieldScene1 = EBIParameters.GetRGFCharges(iRowCountMort, iRowCountMonth, PolicyAdmin, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST, objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForRGFYieldScene1, objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForYieldScene1)
                                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesForYieldScene2 = EBIParameters.GetRGFCharges(iRowCountMort, iRowCountMonth, PolicyAdmin, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST, objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForRGFYieldScene2, objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForYieldScene2)
                            Else
                                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene1 = EBIParameters.GetRGFCharges(iRowCountMort, iRowCountMonth, (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OtherChargeScene1), objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForRGFScene1, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueScene1)
                                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene2 = EBIParameters.GetRGFCharges(iRowCountMort, iRowCountMonth, (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OtherChargeScene2), objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForRGFScene2, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueScene2)
                                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesForYieldScene1 = EBIParameters.GetRGFCharges(iRowCountMort, iRowCountMonth, PolicyAdmin, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForRGFYieldScene1, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForYieldScene1)
                                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesForYieldScene2 = EBIParameters.GetRGFCharges(iRowCountMort, iRowCountMonth, PolicyAdmin, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForRGFYieldScene2, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForYieldScene2)
                            End If
                        End If
                        ' These running totals span the whole guaranteed term and are passed to
                        ' the RGF fund-value calls every month.
                        TotalRGFCharge1 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene1
                        TotalRGFCharge2 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene2
                        ' RequiredYield is forced True at the start, so the yield charge totals
                        ' always accumulate alongside the scenario totals.
                        If EbiInput_SKP.RequiredYield = True Then
                            TotalRGFYieldCharge1 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesForYieldScene1
                            TotalRGFYieldCharge2 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesForYieldScene2
                        End If
                    End If
                    If (iRowCountMort = 1 And iRowCountMonth = 1) Then
                        ' In year 1 month 1 the base is the investable amount. After that it is
                        ' the previous month's guaranteed fund value. In both cases it is reduced
                        ' by this month's RGF charges and grown by the scenario factor. The tax
                        ' part is 0 when ServiceTaxCalAmnt is 1.
                        ReturnOfCharges1 = (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene1) * EndOfYearFactor
                        ' With an investable 50000, RGF charges of 500 and EndOfYearFactor, the
                        ' base is 49500 × 1.0079741 ≈ 49894.7. Its tax part is 49894.7 ×
                        ' 0.00112439 × 0.1236 ≈ 6.93.
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFFCMServiceTaxScene1 = ReturnOfCharges1 * RollBackServiceTax * (ServiceTaxCalAmnt - 1)

                        ' Scenario 2 grows the same 49500 by BeginingOfYearFactor instead, giving
                        ' 49500 × 1.0048676 ≈ 49740.9 as its base.
                        ReturnOfCharges2 = (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene2) * BeginingOfYearFactor
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFFCMServiceTaxScene2 = ReturnOfCharges2 * RollBackServiceTax * (ServiceTaxCalAmnt - 1)
                    Else
                        If (iRowCountMonth = 1) Then
                            ' In month 1 of later years the base is last December's guaranteed
                            ' fund value, less this month's RGF charges.
                            ReturnOfCharges1 = (objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForRGFScene1 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene1) * EndOfYearFactor
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFFCMServiceTaxScene1 = ReturnOfCharges1 * RollBackServiceTax * (ServiceTaxCalAmnt - 1)

                            ReturnOfCharges2 = (objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForRGFScene2 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene2) * BeginingOfYearFactor
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFFCMServiceTaxScene2 = ReturnOfCharges2 * RollBackServiceTax * (ServiceTaxCalAmnt - 1)
                        Else
                            ' From month 2 the base is the previous month's guaranteed fund value
                            ' of the same year.
                            ReturnOfCharges1 = (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForRGFScene1 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene1) * EndOfYearFactor
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFFCMServiceTaxScene1 = ReturnOfCharges1 * RollBackServiceTax * (ServiceTaxCalAmnt - 1)

                            ReturnOfCharges2 = (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForRGFScene2 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene2) * BeginingOfYearFactor
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFFCMServiceTaxScene2 = ReturnOfCharges2 * RollBackServiceTax * (ServiceTaxCalAmnt - 1)
                        End If
                    End If

                    ' The gross guaranteed-fund charge is the base × MonthlyRGFCharge plus its
                    ' tax. The tax is taken off again before the split below.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFScene1 = ReturnOfCharges1 * MonthlyRGFCharge + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFFCMServiceTaxScene1
                    ' For the scenario 1 base of 49894.7 above, the gross charge is 49894.7 ×
                    ' 0.0012492 + 6.93 ≈ 62.33 + 6.93 = 69.26. Scenario 2 follows the same steps
                    ' with its own base.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFScene2 = ReturnOfCharges2 * MonthlyRGFCharge + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFFCMServiceTaxScene2

                    ' The net guaranteed-fund charge is split in the ratios MonthlyCharge_New /
                    ' MonthlyRGFCharge and MonthlyRollBackCharge_New / MonthlyRGFCharge. A net
                    ' charge of 100 gives about 83.34 as FMC and 16.68 as guarantee charge.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FMCForRGFScene1 = (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFScene1 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFFCMServiceTaxScene1) * (MonthlyCharge_New / MonthlyRGFCharge)
                    ' Scenario 2 is split with the same two fixed ratios as scenario 1, so only
                    ' the size of its base differs.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FMCForRGFScene2 = (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFScene2 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFFCMServiceTaxScene2) * (MonthlyCharge_New / MonthlyRGFCharge)
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).GuranteedChargeScene1 = (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFScene1 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFFCMServiceTaxScene1) * (MonthlyRollBackCharge_New / MonthlyRGFCharge)
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).GuranteedChargeScene2 = (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFScene2 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFFCMServiceTaxScene2) * (MonthlyRollBackCharge_New / MonthlyRGFCharge)
                Else
                    ' Outside the guaranteed term, or with RGF off, every guaranteed-fund charge
                    ' field is 0. The annual FMC is then the FX/LC part alone.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene1 = 0
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene2 = 0
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFScene1 = 0
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFScene2 = 0
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene1 = 0
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene2 = 0
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FMCForRGFScene1 = 0
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FMCForRGFScene2 = 0
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).GuranteedChargeScene1 = 0
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).GuranteedChargeScene2 = 0
                End If
                ' These are the net FMC and guarantee-charge parts of the guaranteed fund. At year
                ' end the guarantee charge is rounded as it is stored, and the FMC is combined
                ' with the FX/LC part.
                objEBIOutputParametersAnnual.FMCForRGFScene1 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FMCForRGFScene1
                objEBIOutputParametersAnnual.FMCForRGFScene2 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FMCForRGFScene2
                objEBIOutputParametersAnnual.GuranteedChargeScene1 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).GuranteedChargeScene1
                objEBIOutputParametersAnnual.GuranteedChargeScene2 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).GuranteedChargeScene2

                ' On this path the FMC base is the separate FX/LC balance carried in
                ' FundManagementChargeScene. On the other path it is the previous total fund.
                ' Leaving the guaranteed term therefore switches bases, and the first month
                ' afterwards picks up the guaranteed fund's December value.
                If EbiInput_SKP.RGF = True And iRowCountMort <= EbiInput_SKP.RGFTerm Then
                    If (iRowCountMort = 1 And iRowCountMonth = 1) Then
                        ' In year 1 month 1 there is no earlier FX/LC balance, so the tax is 0 and
                        ' ApplicableChargeScene1/2 keep their declared value of 0. The FMC below
                        ' is therefore 0 for that month.
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FCMServiceTaxScene1 = 0
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FCMServiceTaxScene2 = 0
                    Else
                        If (iRowCountMonth = 1) Then
                            ' In guaranteed-fund mode the previous month's
                            ' FundManagementChargeScene value is the running FX/LC balance, not a
                            ' charge. Each month stores its post-FMC balance there, and the next
                            ' month reads it back as its base. The amount deducted is the month's
                            ' mortality, other and admin charges less RGFChargesScene.
                            ApplicableChargeScene1 = (objEBIOutputParametersMM(iRowCountMort - 2, 11).FundManagementChargeScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment - (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OtherChargeScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene1)) * EndOfYearFactor
                            ' Scenario 2 carries its own FX/LC balance and grows it by
                            ' BeginingOfYearFactor.
                            ApplicableChargeScene2 = (objEBIOutputParametersMM(iRowCountMort - 2, 11).FundManagementChargeScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment - (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OtherChargeScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene2)) * BeginingOfYearFactor

                            ' The tax part follows the same rule as the guaranteed-fund FMC tax:
                            ' base × RollBackServiceTax × (ServiceTaxCalAmnt − 1), which is 0 when
                            ' tax does not apply.
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FCMServiceTaxScene1 = ApplicableChargeScene1 * RollBackServiceTax * (ServiceTaxCalAmnt - 1)
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FCMServiceTaxScene2 = ApplicableChargeScene2 * RollBackServiceTax * (ServiceTaxCalAmnt - 1)
                        Else
                            ' From month 2 the carried balance is the previous month's
                            ' FundManagementChargeScene of the same year.
                            ApplicableChargeScene1 = (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundManagementChargeScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment - (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OtherChargeScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene1)) * EndOfYearFactor
                            ApplicableChargeScene2 = (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundManagementChargeScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment - (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OtherChargeScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene2)) * BeginingOfYearFactor

                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FCMServiceTaxScene1 = ApplicableChargeScene1 * RollBackServiceTax * (ServiceTaxCalAmnt - 1)
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FCMServiceTaxScene2 = ApplicableChargeScene2 * RollBackServiceTax * (ServiceTaxCalAmnt - 1)
                        End If
                    End If
                    ' The FX/LC FMC is base × MonthlyCharge plus the tax part just computed. In
                    ' year 1 month 1 on this path the base is 0, so the charge is 0.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FMCForFXorLCScene1 = ApplicableChargeScene1 * MonthlyCharge + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FCMServiceTaxScene1
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FMCForFXorLCScene2 = ApplicableChargeScene2 * MonthlyCharge + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FCMServiceTaxScene2
                    ' The balance left after this month's FMC is kept here and becomes the base
                    ' for the next month.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundManagementChargeScene1 = ApplicableChargeScene1 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FMCForFXorLCScene1
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundManagementChargeScene2 = ApplicableChargeScene2 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FMCForFXorLCScene2
                Else
                    If (iRowCountMort = 1 And iRowCountMonth = 1) Then
                        ' Without the guaranteed fund, the first month's base is the investable
                        ' amount less charges, grown once. An investable 47000 with mortality 300
                        ' and admin 200 gives 46500 × 1.0079741 ≈ 46870.8.
                        ApplicableChargeScene1 = (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene1 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OtherChargeScene1 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge) * EndOfYearFactor
                        ApplicableChargeScene2 = (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene2 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OtherChargeScene2 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge) * BeginingOfYearFactor

                        ' The tax part is worked out from the grown base, as in every other month.
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FCMServiceTaxScene1 = ApplicableChargeScene1 * RollBackServiceTax * (ServiceTaxCalAmnt - 1)
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FCMServiceTaxScene2 = ApplicableChargeScene2 * RollBackServiceTax * (ServiceTaxCalAmnt - 1)
                    Else
                        If (iRowCountMonth = 1) Then
                            ' Without the guaranteed fund, the base is the previous month's total
                            ' fund, including any addition, plus new money less charges, grown by
                            ' the scenario factor. The FMC on it is base × MonthlyCharge plus the
                            ' tax part. At 1.35% FMC, a base of 100000 gives about 112.4 before
                            ' tax.
                            ApplicableChargeScene1 = (objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene1 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OtherChargeScene1 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge) * EndOfYearFactor
                            ' Month 1 reads last December's total fund, which includes that
                            ' month's addition. An addition is therefore charged FMC and grown
                            ' from the following month on.
                            ApplicableChargeScene2 = (objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene2 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OtherChargeScene2 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge) * BeginingOfYearFactor

                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FCMServiceTaxScene1 = ApplicableChargeScene1 * RollBackServiceTax * (ServiceTaxCalAmnt - 1)
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FCMServiceTaxScene2 = ApplicableChargeScene2 * RollBackServiceTax * (ServiceTaxCalAmnt - 1)
                        Else
                            ' From month 2 the previous month of the same year is used. That row's
                            ' addition is 0, so its total is just its FX/LC and guaranteed parts.
                            ApplicableChargeScene1 = (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene1 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OtherChargeScene1 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge) * EndOfYearFactor
                            ApplicableChargeScene2 = (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene2 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OtherChargeScene2 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge) * BeginingOfYearFactor

                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FCMServiceTaxScene1 = ApplicableChargeScene1 * RollBackServiceTax * (ServiceTaxCalAmnt - 1)
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FCMServiceTaxScene2 = ApplicableChargeScene2 * RollBackServiceTax * (ServiceTaxCalAmnt - 1)
                        End If
                    End If
                    ' The FX/LC fund value further down subtracts FMCForFXorLCScene from what
                    ' GetFundValueAsPerFMCSKP returns.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FMCForFXorLCScene1 = ApplicableChargeScene1 * MonthlyCharge + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FCMServiceTaxScene1
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FMCForFXorLCScene2 = ApplicableChargeScene2 * MonthlyCharge + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FCMServiceTaxScene2
                    ' As on the guaranteed-fund path, the post-FMC balance is stored here. On this
                    ' path the next month does not read it back, because it starts from the
                    ' previous total fund.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundManagementChargeScene1 = ApplicableChargeScene1 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FMCForFXorLCScene1
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundManagementChargeScene2 = ApplicableChargeScene2 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FMCForFXorLCScene2

                End If

                ' The FundManagementChargeScene sums are fund balances rather than charges. The
                ' annual row's FMC is built instead from FMCForRGF, FMCForFXorLC and
                ' FCMServiceTax.
                objEBIOutputParametersAnnual.FCMServiceTaxScene1 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FCMServiceTaxScene1
                objEBIOutputParametersAnnual.FCMServiceTaxScene2 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FCMServiceTaxScene2
                objEBIOutputParametersAnnual.FundManagementChargeScene1 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundManagementChargeScene1
                objEBIOutputParametersAnnual.FundManagementChargeScene2 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundManagementChargeScene2
                objEBIOutputParametersAnnual.FMCForFXorLCScene1 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FMCForFXorLCScene1
                objEBIOutputParametersAnnual.FMCForFXorLCScene2 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FMCForFXorLCScene2

                ' Guaranteed fund values come from GetRGFFundValueSKP for the scenarios and from
                ' GetYieldRGFFundValueSKP for the yield series. Each call receives the running
                ' charge total, RGFFactor, a year 1 month 1 investable amount and RGFTerm.
                If EbiInput_SKP.RGF = True And iRowCountMort <= EbiInput_SKP.RGFTerm Then
                    If (iRowCountMort = 1 And iRowCountMonth = 1) Then
                        ' Every call also receives the year 1 month 1 investable amount as a fixed
                        ' reference.
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFScene1 = EBIParameters.GetRGFFundValueSKP(iRowCountMort, iRowCountMonth, 1, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene1, 0, MonthlyRGFCharge, TotalRGFCharge1, RGFFactor, objEBIOutputParametersMM(0, 0).AmountAvailableForInvestment, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFScene1, EbiInput_SKP.RGFTerm)
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFScene2 = EBIParameters.GetRGFFundValueSKP(iRowCountMort, iRowCountMonth, 0, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene2, 0, MonthlyRGFCharge, TotalRGFCharge2, RGFFactor, objEBIOutputParametersMM(0, 0).AmountAvailableForInvestment, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFScene2, EbiInput_SKP.RGFTerm)
                        If EbiInput_SKP.RequiredYield = True Then
                            ' The yield call passes MonthlyCharge_New where the scenario call
                            ' passes MonthlyRGFCharge, together with the yield charge total. The
                            ' RGFScene value it receives is the scenario figure.
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFYieldScene1 = EBIParameters.GetYieldRGFFundValueSKP(iRowCountMort, iRowCountMonth, 1, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesForYieldScene1, 0, MonthlyCharge_New, TotalRGFYieldCharge1, RGFFactor, objEBIOutputParametersMM(0, 0).AmountAvailableForInvestmentWithOutST, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFScene1, EbiInput_SKP.RGFTerm)
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFYieldScene2 = EBIParameters.GetYieldRGFFundValueSKP(iRowCountMort, iRowCountMonth, 0, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesForYieldScene2, 0, MonthlyCharge_New, TotalRGFYieldCharge2, RGFFactor, objEBIOutputParametersMM(0, 0).AmountAvailableForInvestmentWithOutST, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFScene2, EbiInput_SKP.RGFTerm)
                        End If
                    Else
                        If (iRowCountMonth = 1) Then

                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFScene1 = EBIParameters.GetRGFFundValueSKP(iRowCountMort, iRowCountMonth, 1, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene1, objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForRGFScene1, MonthlyRGFCharge, TotalRGFCharge1, RGFFactor, objEBIOutputParametersMM(0, 0).AmountAvailableForInvestmentWithOutST, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFScene1, EbiInput_SKP.RGFTerm)
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFScene2 = EBIParameters.GetRGFFundValueSKP(iRowCountMort, iRowCountMonth, 0, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene2, objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForRGFScene2, MonthlyRGFCharge, TotalRGFCharge2, RGFFactor, objEBIOutputParametersMM(0, 0).AmountAvailableForInvestmentWithOutST, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFScene2, EbiInput_SKP.RGFTerm)
                            If EbiInput_SKP.RequiredYield = True Then
                                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFYieldScene1 = EBIParameters.GetYieldRGFFundValueSKP(iRowCountMort, iRowCountMonth, 1, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesForYieldScene1, objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForRGFYieldScene1, MonthlyCharge_New, TotalRGFYieldCharge1, RGFFactor, objEBIOutputParametersMM(0, 0).AmountAvailableForInvestmentWithOutST, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFScene1, EbiInput_SKP.RGFTerm)
                                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFYieldScene2 = EBIParameters.GetYieldRGFFundValueSKP(iRowCountMort, iRowCountMonth, 0, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesForYieldScene2, objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForRGFYieldScene2, MonthlyCharge_New, TotalRGFYieldCharge2, RGFFactor, objEBIOutputParametersMM(0, 0).AmountAvailableForInvestmentWithOutST, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFScene2, EbiInput_SKP.RGFTerm)
                            End If
                        Else
                            ' Within a year the previous month's guaranteed value is passed, while
                            ' month 1 passed last December's.
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFScene1 = EBIParameters.GetRGFFundValueSKP(iRowCountMort, iRowCountMonth, 1, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene1, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForRGFScene1, MonthlyRGFCharge, TotalRGFCharge1, RGFFactor, objEBIOutputParametersMM(0, 0).AmountAvailableForInvestment, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFScene1, EbiInput_SKP.RGFTerm)
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFScene2 = EBIParameters.GetRGFFundValueSKP(iRowCountMort, iRowCountMonth, 0, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene2, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForRGFScene2, MonthlyRGFCharge, TotalRGFCharge2, RGFFactor, objEBIOutputParametersMM(0, 0).AmountAvailableForInvestment, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFScene2, EbiInput_SKP.RGFTerm)
                            If EbiInput_SKP.RequiredYield = True Then
                                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFYieldScene1 = EBIParameters.GetYieldRGFFundValueSKP(iRowCountMort, iRowCountMonth, 1, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesForYieldScene1, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForRGFYieldScene1, MonthlyCharge_New, TotalRGFYieldCharge1, RGFFactor, objEBIOutputParametersMM(0, 0).AmountAvailableForInvestmentWithOutST, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFScene1, EbiInput_SKP.RGFTerm)
                                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFYieldScene2 = EBIParameters.GetYieldRGFFundValueSKP(iRowCountMort, iRowCountMonth, 0, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesForYieldScene2, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForRGFYieldScene2, MonthlyCharge_New, TotalRGFYieldCharge2, RGFFactor, objEBIOutputParametersMM(0, 0).AmountAvailableForInvestmentWithOutST, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFScene2, EbiInput_SKP.RGFTerm)
                            End If
                        End If
                    End If

                Else
                    ' With FundValueForRGF at 0, the total fund from here on is the FX/LC part
                    ' plus any addition.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFScene1 = 0
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFScene2 = 0
                End If

                ' At the last month of the guaranteed term, each guaranteed fund value is raised,
                ' if lower, to final units × TotalRGFFactor. With 4800 units the floor is 4800 ×
                ' TotalRGFFactor. When RGF is off the unit fields are 0, so the floor is 0 and the
                ' values stay as already set.
                If iRowCountMonth = 12 And iRowCountMort = EbiInput_SKP.RGFTerm Then
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFScene1 = Math.Max(objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFScene1, (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FinalUnits1 * TotalRGFFactor))
                    ' Scenario 2 is floored with the same TotalRGFFactor applied to its own final
                    ' units.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFScene2 = Math.Max(objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFScene2, (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FinalUnits2 * TotalRGFFactor))

                    ' The yield series is floored with its own final units, so the floor can lift
                    ' the yield fund even when the scenario fund is already above it.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFYieldScene1 = Math.Max(objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFYieldScene1, (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FinalUnitsYield1 * TotalRGFFactor))
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFYieldScene2 = Math.Max(objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFYieldScene2, (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FinalUnitsYield2 * TotalRGFFactor))
                End If
                ' When tax does not apply, the monthly service-tax fields are not written. The
                ' year-end tax adds (ServiceTaxCalAmnt − 1) × charges, which is then 0.
                If EbiInput_SKP.ServiceTaxNotApplicable = False Then
                    ' Monthly tax is the tax portion of the taxed mortality charge, that is 1 −
                    ' 1/1.1236 of it, so 112.36 gives 12.36. The FMC tax and the guaranteed-fund
                    ' FMC tax are added to it.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).Servicetax1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene1 * (1 - 1 / ServiceTaxCalAmnt) + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FCMServiceTaxScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFFCMServiceTaxScene1
                    ' Scenario 2 tax uses its own mortality and FMC tax parts. The allocation and
                    ' admin tax is added only in the year-end figure.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).Servicetax2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene2 * (1 - 1 / ServiceTaxCalAmnt) + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FCMServiceTaxScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFFCMServiceTaxScene2
                    ' Summed over the year, then rounded when the annual row is filled.
                    objEBIOutputParametersAnnual.Servicetax1 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).Servicetax1
                    objEBIOutputParametersAnnual.Servicetax2 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).Servicetax2
                End If
                If EbiInput_SKP.RGF = True And iRowCountMort <= EbiInput_SKP.RGFTerm Then

                    If (iRowCountMort = 1 And iRowCountMonth = 1) Then
                        ' The FX/LC fund starts at 0, because in year 1 month 1 the investable
                        ' amount is passed only to the guaranteed-fund calculation.
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCScene1 = 0
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCScene2 = 0

                        ' The yield FX/LC fund also starts at 0 in the first month of the
                        ' guaranteed-fund path.
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCYieldScene1 = 0
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCYieldScene2 = 0
                    Else
                        If (iRowCountMonth = 1) Then
                            ' From month 1 of year 2 on, the FX/LC fund is built from the previous
                            ' month's FX/LC and total values. The admin charge is passed net of
                            ' this month's RGF charges.
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCScene1 = EBIParameters.GetFundValueAsPerFMCSKP(2, 1, 1, (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene1), (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OtherChargeScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene1), objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PremiumAllocationCharge, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment, MonthlyCharge, objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForFXorLCScene1, objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueScene1, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp, 0, 0)
                            ' Scenario 2 differs only in the 0 flag and in its own charges,
                            ' balances and fund values.
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCScene2 = EBIParameters.GetFundValueAsPerFMCSKP(2, 1, 0, (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene2), (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OtherChargeScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene2), objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PremiumAllocationCharge, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment, MonthlyCharge, objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForFXorLCScene2, objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueScene2, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp, 0, 0)

                            ' The yield version passes the untaxed admin charge and 0 for both the
                            ' mortality-and-other and the allocation arguments, so the yield fund
                            ' bears no mortality charge.
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCYieldScene1 = EBIParameters.GetFundValueAsPerFMCForYieldSKP(2, 1, 1, (PolicyAdmin - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesForYieldScene1), 0, 0, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST, MonthlyCharge, objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForFXorLCYieldScene1, objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForYieldScene1, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp, 0, 0)
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCYieldScene2 = EBIParameters.GetFundValueAsPerFMCForYieldSKP(2, 1, 0, (PolicyAdmin - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesForYieldScene2), 0, 0, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST, MonthlyCharge, objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForFXorLCYieldScene2, objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForYieldScene2, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp, 0, 0)
                        Else
                            ' Months 2 to 12 pass the month number and the previous month's FX/LC
                            ' and total values.
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCScene1 = EBIParameters.GetFundValueAsPerFMCSKP(iRowCountMonth, 1, 1, (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene1), (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OtherChargeScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene1), objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PremiumAllocationCharge, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment, MonthlyCharge, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForFXorLCScene1, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueScene1, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp, 0, 0)
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCScene2 = EBIParameters.GetFundValueAsPerFMCSKP(iRowCountMonth, 1, 0, (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesScene2), (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OtherChargeScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene2), objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PremiumAllocationCharge, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment, MonthlyCharge, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForFXorLCScene2, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueScene2, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp, 0, 0)

                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCYieldScene1 = EBIParameters.GetFundValueAsPerFMCForYieldSKP(iRowCountMonth, 1, 1, (PolicyAdmin - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesForYieldScene1), 0, 0, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST, MonthlyCharge, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForFXorLCYieldScene1, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForYieldScene1, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp, 0, 0)
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCYieldScene2 = EBIParameters.GetFundValueAsPerFMCForYieldSKP(iRowCountMonth, 1, 0, (PolicyAdmin - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).RGFChargesForYieldScene2), 0, 0, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST, MonthlyCharge, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForFXorLCYieldScene2, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForYieldScene2, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp, 0, 0)
                        End If
                    End If
                    ' The FX/LC FMC worked out earlier in the month is taken off after the call.
                    ' The yield FX/LC values are not reduced this way.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCScene1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCScene1 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FMCForFXorLCScene1
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCScene2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCScene2 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FMCForFXorLCScene2
                Else

                    If (iRowCountMort = 1 And iRowCountMonth = 1) Then
                        ' Without the guaranteed fund, the FX/LC fund holds the whole account.
                        ' Later months pass the previous total fund value as both earlier
                        ' balances.
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCScene1 = EBIParameters.GetFundValueAsPerFMCSKP(iRowCountMort, 1, 1, (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge), (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OtherChargeScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene1), objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PremiumAllocationCharge, (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment), MonthlyCharge, 0, 0, 0, 0, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp)
                        objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCScene2 = EBIParameters.GetFundValueAsPerFMCSKP(iRowCountMort, 1, 0, (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge), (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OtherChargeScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene2), objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PremiumAllocationCharge, (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment), MonthlyCharge, 0, 0, 0, 0, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp)
                        If EbiInput_SKP.RequiredYield = True Then
                            ' The yield series again passes the untaxed admin charge with 0 for
                            ' mortality and allocation, and the net investable amount.
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCYieldScene1 = EBIParameters.GetFundValueAsPerFMCForYieldSKP(iRowCountMort, 1, 1, PolicyAdmin, 0, 0, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST, MonthlyCharge, 0, 0, 0, 0, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp)
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCYieldScene2 = EBIParameters.GetFundValueAsPerFMCForYieldSKP(iRowCountMort, 1, 0, PolicyAdmin, 0, 0, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST, MonthlyCharge, 0, 0, 0, 0, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp)
                        End If
                    Else
                        If (iRowCountMonth = 1) Then
                            ' The previous total fund is passed in both balance places. In the
                            ' first month after the guaranteed term that total still holds the
                            ' guaranteed fund's December value, so the guaranteed balance moves
                            ' into the FX/LC fund here.
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCScene1 = EBIParameters.GetFundValueAsPerFMCSKP(2, 1, 1, (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge), (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OtherChargeScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene1), objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PremiumAllocationCharge, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment, MonthlyCharge, objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueScene1, objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueScene1, 0, 0, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp)
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCScene2 = EBIParameters.GetFundValueAsPerFMCSKP(2, 1, 0, (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge), (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OtherChargeScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene2), objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PremiumAllocationCharge, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment, MonthlyCharge, objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueScene2, objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueScene2, 0, 0, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp)
                            If EbiInput_SKP.RequiredYield = True Then
                                ' The yield series passes its own previous total twice, so it
                                ' takes over its guaranteed balance the same way.
                                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCYieldScene1 = EBIParameters.GetFundValueAsPerFMCForYieldSKP(2, 1, 1, PolicyAdmin, 0, 0, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST, MonthlyCharge, objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForYieldScene1, objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForYieldScene1, 0, 0, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp)
                                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCYieldScene2 = EBIParameters.GetFundValueAsPerFMCForYieldSKP(2, 1, 0, PolicyAdmin, 0, 0, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST, MonthlyCharge, objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForYieldScene2, objEBIOutputParametersMM(iRowCountMort - 2, 11).FundValueForYieldScene2, 0, 0, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp)
                            End If
                        Else
                            ' Months 2 to 12 pass the month number and the previous month's total
                            ' fund twice.
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCScene1 = EBIParameters.GetFundValueAsPerFMCSKP(iRowCountMonth, 1, 1, (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge), (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OtherChargeScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene1), objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PremiumAllocationCharge, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment, MonthlyCharge, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueScene1, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueScene1, 0, 0, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp)
                            objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCScene2 = EBIParameters.GetFundValueAsPerFMCSKP(iRowCountMonth, 1, 0, (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PolicyAdminCharge), (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).OtherChargeScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).MortalityChargeScene2), objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).PremiumAllocationCharge, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestment, MonthlyCharge, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueScene2, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueScene2, 0, 0, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp)
                            If EbiInput_SKP.RequiredYield = True Then
                                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCYieldScene1 = EBIParameters.GetFundValueAsPerFMCForYieldSKP(iRowCountMonth, 1, 1, PolicyAdmin, 0, 0, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST, MonthlyCharge, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForYieldScene1, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForYieldScene1, 0, 0, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp)
                                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCYieldScene2 = EBIParameters.GetFundValueAsPerFMCForYieldSKP(iRowCountMonth, 1, 0, PolicyAdmin, 0, 0, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AmountAvailableForInvestmentWithOutST, MonthlyCharge, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForYieldScene2, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueForYieldScene2, 0, 0, objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp)
                            End If
                        End If
                    End If
                    ' As on the guaranteed-fund path, the FMC is taken off the FX/LC value after
                    ' the call.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCScene1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCScene1 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FMCForFXorLCScene1
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCScene2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCScene2 - objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FMCForFXorLCScene2
                End If
                ' Reset every month, so an addition appears only on the month-12 rows that pass
                ' the checks below. All other months carry 0 into AdditionToFund and the fund
                ' totals.
                AdditionalFundValue = 0
                ' Reset together with the scenario 1 amount, so neither scenario nor yield series
                ' keeps an addition past the month it belongs to.
                AdditionalFundValue1 = 0
                YieldAdditionalFundValue = 0
                YieldAdditionalFundValue1 = 0
                ' Years 10, 15, 20 and so on get 2%, but only while the year is also within
                ' iRowsPerPage_GSIP. Beyond that the rate is 0, even in a year divisible by 5.
                If (iRowCountMort >= 10 And iRowCountMort <= iRowsPerPage_GSIP) Then
                    If (iRowCountMort Mod 5 = 0) Then
                        InvestmentPercent = 0.02
                    Else
                        InvestmentPercent = 0
                    End If
                Else
                    InvestmentPercent = 0
                End If

                ' Additions are worked out only in month 12 of years 10 to 30, so the previous
                ' year's row iRowCountMort − 2 always exists. Years in that range whose
                ' InvestmentPercent is 0 produce an addition of 0. Example: in year 10, eight
                ' quarter-end values averaging 100000 add 100000 × 0.02 = 2000 to the December
                ' fund.
                If (iRowCountMort > 9 And iRowCountMort < 31) Then
                    If (iRowCountMort <= EbiInput_SKP.Term And iRowCountMonth = 12) Then
                        ' In the last year of the guaranteed term, the month-12 guaranteed value
                        ' read here is the floored one, because the floor runs earlier in this
                        ' same pass.
                        AdditionalFundValue += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFScene1
                        ' With iRowCountMonth = 12, the offsets −1, −4, −7 and −10 select months
                        ' 12, 9, 6 and 3. Together with the same months of the previous year's
                        ' row, this gives eight quarter-end total fund values over two years.
                        AdditionalFundValue += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 4).FundValueForFXorLCScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 4).FundValueForRGFScene1
                        AdditionalFundValue += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 7).FundValueForFXorLCScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 7).FundValueForRGFScene1
                        AdditionalFundValue += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 10).FundValueForFXorLCScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 10).FundValueForRGFScene1
                        ' Reads the previous year's row. Summing the FX/LC and guaranteed
                        ' components, rather than FundValueScene, leaves that year's own December
                        ' addition out of the average.
                        AdditionalFundValue += objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 1).FundValueForFXorLCScene1 + objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 1).FundValueForRGFScene1
                        AdditionalFundValue += objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 4).FundValueForFXorLCScene1 + objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 4).FundValueForRGFScene1
                        AdditionalFundValue += objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 7).FundValueForFXorLCScene1 + objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 7).FundValueForRGFScene1
                        AdditionalFundValue += objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 10).FundValueForFXorLCScene1 + objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 10).FundValueForRGFScene1
                        ' Averages the eight quarter-end totals, then applies the year's
                        ' percentage.
                        AdditionalFundValue = (AdditionalFundValue / 8) * InvestmentPercent

                        ' Scenario 2 repeats the eight-value average with its own fund values.
                        AdditionalFundValue1 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFScene2
                        AdditionalFundValue1 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 4).FundValueForFXorLCScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 4).FundValueForRGFScene2
                        AdditionalFundValue1 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 7).FundValueForFXorLCScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 7).FundValueForRGFScene2
                        AdditionalFundValue1 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 10).FundValueForFXorLCScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 10).FundValueForRGFScene2
                        AdditionalFundValue1 += objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 1).FundValueForFXorLCScene2 + objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 1).FundValueForRGFScene2
                        AdditionalFundValue1 += objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 4).FundValueForFXorLCScene2 + objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 4).FundValueForRGFScene2
                        AdditionalFundValue1 += objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 7).FundValueForFXorLCScene2 + objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 7).FundValueForRGFScene2
                        AdditionalFundValue1 += objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 10).FundValueForFXorLCScene2 + objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 10).FundValueForRGFScene2
                        ' Averaged and multiplied by the same InvestmentPercent as scenario 1.
                        AdditionalFundValue1 = (AdditionalFundValue1 / 8) * InvestmentPercent

                        ' The yield series gets its own addition, computed from the yield fund
                        ' values. It is added straight into FundValueForYield and is not stored as
                        ' a separate field on the row.
                        YieldAdditionalFundValue += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCYieldScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFYieldScene1
                        YieldAdditionalFundValue += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 4).FundValueForFXorLCYieldScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 4).FundValueForRGFYieldScene1
                        YieldAdditionalFundValue += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 7).FundValueForFXorLCYieldScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 7).FundValueForRGFYieldScene1
                        YieldAdditionalFundValue += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 10).FundValueForFXorLCYieldScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 10).FundValueForRGFYieldScene1
                        YieldAdditionalFundValue += objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 1).FundValueForFXorLCYieldScene1 + objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 1).FundValueForRGFYieldScene1
                        YieldAdditionalFundValue += objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 4).FundValueForFXorLCYieldScene1 + objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 4).FundValueForRGFYieldScene1
                        YieldAdditionalFundValue += objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 7).FundValueForFXorLCYieldScene1 + objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 7).FundValueForRGFYieldScene1
                        YieldAdditionalFundValue += objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 10).FundValueForFXorLCYieldScene1 + objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 10).FundValueForRGFYieldScene1
                        YieldAdditionalFundValue = (YieldAdditionalFundValue / 8) * InvestmentPercent

                        ' The scenario 2 yield addition reads the yield series' scenario 2
                        ' components at the same eight quarter-ends.
                        YieldAdditionalFundValue1 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCYieldScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFYieldScene2
                        YieldAdditionalFundValue1 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 4).FundValueForFXorLCYieldScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 4).FundValueForRGFYieldScene2
                        YieldAdditionalFundValue1 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 7).FundValueForFXorLCYieldScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 7).FundValueForRGFYieldScene2
                        YieldAdditionalFundValue1 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 10).FundValueForFXorLCYieldScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 10).FundValueForRGFYieldScene2
                        YieldAdditionalFundValue1 += objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 1).FundValueForFXorLCYieldScene2 + objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 1).FundValueForRGFYieldScene2
                        YieldAdditionalFundValue1 += objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 4).FundValueForFXorLCYieldScene2 + objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 4).FundValueForRGFYieldScene2
                        YieldAdditionalFundValue1 += objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 7).FundValueForFXorLCYieldScene2 + objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 7).FundValueForRGFYieldScene2
                        YieldAdditionalFundValue1 += objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 10).FundValueForFXorLCYieldScene2 + objEBIOutputParametersMM(iRowCountMort - 2, iRowCountMonth - 10).FundValueForRGFYieldScene2
                        YieldAdditionalFundValue1 = (YieldAdditionalFundValue1 / 8) * InvestmentPercent
                    End If
                End If
                ' Written on every month's row. Only month 12 of a qualifying year holds a nonzero
                ' amount.
                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AdditionToFundScene1 = AdditionalFundValue
                ' Scenario 2 stores its own addition, which feeds its total fund and its December
                ' balance.
                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AdditionToFundScene2 = AdditionalFundValue1
                objEBIOutputParametersAnnual.AdditionToFundScene1 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AdditionToFundScene1
                objEBIOutputParametersAnnual.AdditionToFundScene2 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AdditionToFundScene2
                ' Total fund is FX/LC plus guaranteed plus addition. The next month's FMC base and
                ' the later additions read this total.
                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueScene1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AdditionToFundScene1
                ' Scenario 2 total follows the same sum with its own parts.
                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueScene2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).AdditionToFundScene2

                If EbiInput_SKP.RequiredYield = True Then
                    ' The yield total adds the yield addition from the local variables, which are
                    ' 0 outside month 12 of a qualifying year.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForYieldScene1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCYieldScene1 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFYieldScene1 + YieldAdditionalFundValue
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForYieldScene2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForFXorLCYieldScene2 + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForRGFYieldScene2 + YieldAdditionalFundValue1
                End If

                ' Overwritten every month, so after month 12 the accumulator holds December's fund
                ' value.
                objEBIOutputParametersAnnual.FundValueScene1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueScene1
                objEBIOutputParametersAnnual.FundValueScene2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueScene2

                ' There is no surrender value in years 1 to 4. From year 5 it equals the fund
                ' value.
                If iRowCountMort > 4 Then
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).SurrenderValueScene1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueScene1
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).SurrenderValueScene2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueScene2
                Else
                    ' Years 1 to 4 report 0 surrender value in both scenarios, whatever the fund
                    ' holds.
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).SurrenderValueScene1 = 0
                    objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).SurrenderValueScene2 = 0
                End If
                ' Also overwritten each month, leaving December's surrender value on the
                ' accumulator.
                objEBIOutputParametersAnnual.SurrenderValueScene1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).SurrenderValueScene1
                objEBIOutputParametersAnnual.SurrenderValueScene2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).SurrenderValueScene2
                ' The death benefit is the larger of the sum assured plus added sum assured and
                ' 105% of premiums paid to date. Cover of 100000 with 120000 paid gives 126000.
                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).DeathBenefitScene1 = Math.Max(EbiInput_SKP.DeathBenefit + AddSumAssured, (1.05 * TotalPremium))
                ' Both scenarios get the same death benefit, since neither the sum assured nor the
                ' premiums depend on the scenario.
                objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).DeathBenefitScene2 = Math.Max(EbiInput_SKP.DeathBenefit + AddSumAssured, (1.05 * TotalPremium))
                ' Summed over twelve months on the accumulator, but the annual row copies month
                ' 12's death benefit instead of this sum.
                objEBIOutputParametersAnnual.DeathBenefitScene1 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).DeathBenefitScene1
                objEBIOutputParametersAnnual.DeathBenefitScene2 += objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).DeathBenefitScene2

                ' Every slot from 0 to Term × 12 − 1 is written in the month loop, so no earlier
                ' value remains in the premium part of the array when IRR reads it.
                ObjIRR((iRowCountMort - 1) * 12 + iRowCountMonth - 1) = 0.0
                ' Each month's outflow is stored as a negative at index (year − 1) × 12 + month −
                ' 1. The closing fund value is written after the loops as the positive flow.
                ObjIRR((iRowCountMort - 1) * 12 + iRowCountMonth - 1) = -1 * (objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).ModalPremium + objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).TopUp)
                If EbiInput_SKP.RequiredYield = True Then
                    ' Only the last assignment survives, so these end up holding the final month's
                    ' yield fund values for the IRR.
                    dFundValue6Yield = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForYieldScene1
                    dFundValue10Yield = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 1).FundValueForYieldScene2
                End If
            Next iRowCountMonth

            ' The inner For leaves iRowCountMonth at 13 once all twelve months have run, so this
            ' block always executes and iRowCountMonth − 2 points at month 12. Year-end balances
            ' are therefore December snapshots, while charges are twelve-month sums.
            If (iRowCountMonth = 13) Then
                ' Year figures are reported net of tax by dividing the twelve-month sums by
                ' ServiceTaxCalAmnt.
                objEBIOutputParameters(iRowCountMort - 1).PremiumAllocationCharge = objEBIOutputParametersAnnual.PremiumAllocationCharge / ServiceTaxCalAmnt
                ' The admin charge is reported net in the same way as the allocation charge.
                objEBIOutputParameters(iRowCountMort - 1).PolicyAdminCharge = objEBIOutputParametersAnnual.PolicyAdminCharge / ServiceTaxCalAmnt
                ' The accumulator's AdditionalUnitAllocation is never added to in the month loop.
                ' This copies the value a new EBIOutputParameters starts with.
                objEBIOutputParameters(iRowCountMort - 1).AdditionalUnitAllocation = objEBIOutputParametersAnnual.AdditionalUnitAllocation
                ' The annual investable amount is the annual premium less the net allocation
                ' charge: 60000 with a net charge of 3000 gives 57000. Unlike the monthly
                ' AmountAvailableForInvestment, tax on the charge is not taken off here.
                objEBIOutputParameters(iRowCountMort - 1).AmountAvailableForInvestment = objEBIOutputParameters(iRowCountMort - 1).AnnualPremium - objEBIOutputParameters(iRowCountMort - 1).PremiumAllocationCharge + objEBIOutputParametersAnnual.AdditionalUnitAllocation
                ' Annual tax adds the tax portion of the net allocation and admin charges to the
                ' monthly tax sums. Net charges of 6384 add 6384 × 0.1236 ≈ 789.
                objEBIOutputParameters(iRowCountMort - 1).Servicetax1 = System.Math.Round(objEBIOutputParametersAnnual.Servicetax1 + (objEBIOutputParameters(iRowCountMort - 1).PremiumAllocationCharge + objEBIOutputParameters(iRowCountMort - 1).PolicyAdminCharge) * (ServiceTaxCalAmnt - 1))
                ' Scenario 2 tax adds the same allocation and admin tax part as scenario 1.
                objEBIOutputParameters(iRowCountMort - 1).Servicetax2 = System.Math.Round(objEBIOutputParametersAnnual.Servicetax2 + (objEBIOutputParameters(iRowCountMort - 1).PremiumAllocationCharge + objEBIOutputParameters(iRowCountMort - 1).PolicyAdminCharge) * (ServiceTaxCalAmnt - 1))
                ' Other charges are 0 in every month, so both figures here are 0.
                objEBIOutputParameters(iRowCountMort - 1).OtherChargeScene1 = System.Math.Round(objEBIOutputParametersAnnual.OtherChargeScene1 / ServiceTaxCalAmnt)
                objEBIOutputParameters(iRowCountMort - 1).OtherChargeScene2 = System.Math.Round(objEBIOutputParametersAnnual.OtherChargeScene2 / ServiceTaxCalAmnt)
                ' Net mortality for the year: a taxed sum of 1123.60 is reported as 1000 at
                ' 1.1236.
                objEBIOutputParameters(iRowCountMort - 1).MortalityChargeScene1 = objEBIOutputParametersAnnual.MortalityChargeScene1 / ServiceTaxCalAmnt
                objEBIOutputParameters(iRowCountMort - 1).MortalityChargeScene2 = objEBIOutputParametersAnnual.MortalityChargeScene2 / ServiceTaxCalAmnt
                ' Fund, surrender and death values come from the December cell.
                objEBIOutputParameters(iRowCountMort - 1).FundValueScene1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueScene1
                objEBIOutputParameters(iRowCountMort - 1).FundValueScene2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).FundValueScene2
                objEBIOutputParameters(iRowCountMort - 1).SurrenderValueScene1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).SurrenderValueScene1
                objEBIOutputParameters(iRowCountMort - 1).SurrenderValueScene2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).SurrenderValueScene2
                ' Guarantee charges, other charges and tax are rounded as they are stored, while
                ' the fund values keep full precision at this point.
                objEBIOutputParameters(iRowCountMort - 1).GuranteedChargeScene1 = System.Math.Round(objEBIOutputParametersAnnual.GuranteedChargeScene1)
                objEBIOutputParameters(iRowCountMort - 1).GuranteedChargeScene2 = System.Math.Round(objEBIOutputParametersAnnual.GuranteedChargeScene2)
                objEBIOutputParameters(iRowCountMort - 1).AdditionToFundScene1 = objEBIOutputParametersAnnual.AdditionToFundScene1
                objEBIOutputParameters(iRowCountMort - 1).AdditionToFundScene2 = objEBIOutputParametersAnnual.AdditionToFundScene2
                ' Reported FMC combines the guaranteed-fund and FX/LC parts and removes their FMC
                ' tax. That tax is already included in the monthly service tax.
                objEBIOutputParameters(iRowCountMort - 1).FundManagementChargeScene1 = objEBIOutputParametersAnnual.FMCForRGFScene1 + objEBIOutputParametersAnnual.FMCForFXorLCScene1 - objEBIOutputParametersAnnual.FCMServiceTaxScene1
                objEBIOutputParameters(iRowCountMort - 1).FundManagementChargeScene2 = objEBIOutputParametersAnnual.FMCForRGFScene2 + objEBIOutputParametersAnnual.FMCForFXorLCScene2 - objEBIOutputParametersAnnual.FCMServiceTaxScene2
                ' The accumulator's total charges are not summed in the month loop, so these copy
                ' whatever a new accumulator starts with.
                objEBIOutputParameters(iRowCountMort - 1).TotalChargeScene1 = objEBIOutputParametersAnnual.TotalChargeScene1
                objEBIOutputParameters(iRowCountMort - 1).TotalChargeScene2 = objEBIOutputParametersAnnual.TotalChargeScene2
                ' Fund before FMC adds back the year's FMC and guarantee charge and removes the
                ' addition to fund.
                objEBIOutputParameters(iRowCountMort - 1).FundBeforeFMCScene1 = System.Math.Round(objEBIOutputParameters(iRowCountMort - 1).FundValueScene1 + objEBIOutputParameters(iRowCountMort - 1).FundManagementChargeScene1 + objEBIOutputParameters(iRowCountMort - 1).GuranteedChargeScene1 - objEBIOutputParameters(iRowCountMort - 1).AdditionToFundScene1)
                ' A fund of 100000 with FMC 1300, guarantee charge 200 and addition 2000 gives
                ' 100000 + 1300 + 200 − 2000 = 99500.
                objEBIOutputParameters(iRowCountMort - 1).FundBeforeFMCScene2 = System.Math.Round(objEBIOutputParameters(iRowCountMort - 1).FundValueScene2 + objEBIOutputParameters(iRowCountMort - 1).FundManagementChargeScene2 + objEBIOutputParameters(iRowCountMort - 1).GuranteedChargeScene2 - objEBIOutputParameters(iRowCountMort - 1).AdditionToFundScene2)
                ' December's death benefit, with the 105% floor using all premiums paid to the end
                ' of the year.
                objEBIOutputParameters(iRowCountMort - 1).DeathBenefitScene1 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).DeathBenefitScene1
                objEBIOutputParameters(iRowCountMort - 1).DeathBenefitScene2 = objEBIOutputParametersMM(iRowCountMort - 1, iRowCountMonth - 2).DeathBenefitScene2
                ' Adds the year's commission onto the annual row's starting value for the field.
                objEBIOutputParameters(iRowCountMort - 1).AgentCommisiondScene1 += objEBIOutputParametersAnnual.AgentCommisiondScene1
                objEBIOutputParameters(iRowCountMort - 1).AgentCommisiondScene2 += objEBIOutputParametersAnnual.AgentCommisiondScene2
            End If
        Next iRowCountMort
        ' IRR throws when it cannot converge or when the flows lack both a negative and a positive
        ' value, for example when every premium and the fund are 0. The catch leaves the yields
        ' and ReturnPremiumScene values as they were, which is 0 unless the first call already
        ' succeeded. With a Term below 1 the index here is negative and the exception is caught
        ' the same way.
        Try
            ' After both loops finish, iRowCountMort is Term + 1 and iRowCountMonth is 13, so this
            ' index is Term × 12, the one slot past the last monthly premium. For a 15-year term
            ' the premiums sit in slots 0 to 179 and the closing fund value goes in slot 180.
            ' Changing either loop, or reusing these counters before this point, moves the slot.
            ObjIRR((iRowCountMort - 2) * 12 + iRowCountMonth - 1) = dFundValue6Yield
            ' IRR runs on monthly cash flows, so the result is compounded to a year and turned
            ' into a percentage. A monthly rate of 0.5% gives (1.005^12 − 1) × 100 ≈ 6.17. The
            ' yield is stored only on the last year's row.
            objEBIOutputParameters(iRowCountMort - 2).YieldScene1 = ((1 + IRR(ObjIRR, 0)) ^ 12 - 1) * 100
            ' The scenario 1 yield is kept both on the last year's row and in ReturnPremiumScene1
            ' for the premium summary.
            ReturnPremiumScene1 = objEBIOutputParameters(iRowCountMort - 2).YieldScene1

            ' The same array is reused for the second series and only the final slot is
            ' overwritten, so the negative premium entries must stay untouched between the two IRR
            ' calls.
            ObjIRR((iRowCountMort - 2) * 12 + iRowCountMonth - 1) = dFundValue10Yield
            ' The second IRR reuses the same premium flows with only the closing value changed, so
            ' the two yields differ only through the final yield fund values.
            objEBIOutputParameters(iRowCountMort - 2).YieldScene2 = ((1 + IRR(ObjIRR, 0)) ^ 12 - 1) * 100
            ReturnPremiumScene2 = objEBIOutputParameters(iRowCountMort - 2).YieldScene2
        Catch ex As Exception

        End Try

        ' Runs after the yields are computed, so nothing above sees rounded annual values.
        For Each obNewOut As EBIOutputParameters In objEBIOutputParameters
            obNewOut.Round()
        Next obNewOut

        If EbiInput_SKP.RGF = True Then
            RGFCharge = TotalRGFFactor
        Else
            RGFCharge = 0
        End If
        Dim strPayFreq As String = "Regular pay"
        ' Strategy 0 maps to "LifeCycle Based", 2 to "Trigger" and any other value to "Fixed".
        Dim strPortfolio As String = IIf(EbiInput_SKP.PortfolioStratery = 0, "LifeCycle Based", IIf(EbiInput_SKP.PortfolioStratery = 2, "Trigger", "Fixed"))
        Dim dtIR As DataTable = ds.Tables("InvestmentReturn1")
        ' One row is appended per year and then addressed by index year − 1, so InvestmentReturn1
        ' must be empty on entry. Any existing rows would receive this data while the new rows
        ' stayed blank.
        For iRowCountMort = 1 To EbiInput_SKP.Term
            Dim drIR1 As DataRow = ds.Tables("InvestmentReturn1").NewRow
            ds.Tables("InvestmentReturn1").Rows.Add(drIR1)
            ' Year and age come straight from the annual rows, which have already been rounded.
            dtIR.Rows(iRowCountMort - 1)("Year") = objEBIOutputParameters(iRowCountMort - 1).Year
            dtIR.Rows(iRowCountMort - 1)("Age") = objEBIOutputParameters(iRowCountMort - 1).Age
            dtIR.Rows(iRowCountMort - 1)("AnnualPremium") = objEBIOutputParameters(iRowCountMort - 1).AnnualPremium
            dtIR.Rows(iRowCountMort - 1)("PremiumAllocationCharge") = objEBIOutputParameters(iRowCountMort - 1).PremiumAllocationCharge
            dtIR.Rows(iRowCountMort - 1)("PolicyAdminCharge") = objEBIOutputParameters(iRowCountMort - 1).PolicyAdminCharge
            ' AdditionalUnitAllocation, AddSumAssured, Withdrawl and Topup are written as 0
            ' outright rather than taken from the annual rows.
            dtIR.Rows(iRowCountMort - 1)("AdditionalUnitAllocation") = 0
            dtIR.Rows(iRowCountMort - 1)("AmountForInvestment") = objEBIOutputParameters(iRowCountMort - 1).AmountAvailableForInvestment
            dtIR.Rows(iRowCountMort - 1)("AddSumAssured") = 0
            dtIR.Rows(iRowCountMort - 1)("Withdrawl") = 0
            dtIR.Rows(iRowCountMort - 1)("Topup") = 0
            dtIR.Rows(iRowCountMort - 1)("GuaranteedFund") = objEBIOutputParameters(iRowCountMort - 1).AgentCommisiondScene2
            ' Commission is rounded to whole units from scenario 2, which equals scenario 1
            ' because both came from the same lookup.
            dtIR.Rows(iRowCountMort - 1)("Commission") = System.Math.Round(objEBIOutputParameters(iRowCountMort - 1).AgentCommisiondScene2)
            ' Columns ending in 6 take scenario 2 values and those ending in 10 take scenario 1,
            ' matching the growth factor each scenario used.
            dtIR.Rows(iRowCountMort - 1)("MortalityCharge6") = objEBIOutputParameters(iRowCountMort - 1).MortalityChargeScene2
            dtIR.Rows(iRowCountMort - 1)("GuaranteeCharge6") = objEBIOutputParameters(iRowCountMort - 1).GuranteedChargeScene2
            ' Other charges are written as 0 for this column group, matching the zero other
            ' charges of the projection.
            dtIR.Rows(iRowCountMort - 1)("OtherCharge6") = 0
            ' Fund before FMC for scenario 2 adds back its FMC and guarantee charge and removes
            ' its addition, rounded at year end.
            dtIR.Rows(iRowCountMort - 1)("FundBeforeFMC6") = objEBIOutputParameters(iRowCountMort - 1).FundBeforeFMCScene2
            dtIR.Rows(iRowCountMort - 1)("FMC6") = objEBIOutputParameters(iRowCountMort - 1).FundManagementChargeScene2
            dtIR.Rows(iRowCountMort - 1)("TotalCharge6") = objEBIOutputParameters(iRowCountMort - 1).TotalChargeScene2
            dtIR.Rows(iRowCountMort - 1)("ServiceTax6") = objEBIOutputParameters(iRowCountMort - 1).Servicetax2
            ' December fund value of scenario 2, including any addition made in that month.
            dtIR.Rows(iRowCountMort - 1)("FundValue6") = objEBIOutputParameters(iRowCountMort - 1).FundValueScene2
            dtIR.Rows(iRowCountMort - 1)("ATF6") = objEBIOutputParameters(iRowCountMort - 1).AdditionToFundScene2
            dtIR.Rows(iRowCountMort - 1)("SurrenderValue6") = objEBIOutputParameters(iRowCountMort - 1).SurrenderValueScene2
            dtIR.Rows(iRowCountMort - 1)("DeathBenefit6") = objEBIOutputParameters(iRowCountMort - 1).DeathBenefitScene2

            dtIR.Rows(iRowCountMort - 1)("MortalityCharge10") = objEBIOutputParameters(iRowCountMort - 1).MortalityChargeScene1
            dtIR.Rows(iRowCountMort - 1)("GuaranteeCharge10") = objEBIOutputParameters(iRowCountMort - 1).GuranteedChargeScene1
            dtIR.Rows(iRowCountMort - 1)("OtherCharge10") = 0
            dtIR.Rows(iRowCountMort - 1)("ServiceTax10") = objEBIOutputParameters(iRowCountMort - 1).Servicetax1
            dtIR.Rows(iRowCountMort - 1)("FundBeforeFMC10") = objEBIOutputParameters(iRowCountMort - 1).FundBeforeFMCScene1
            dtIR.Rows(iRowCountMort - 1)("FMC10") = objEBIOutputParameters(iRowCountMort - 1).FundManagementChargeScene1
            dtIR.Rows(iRowCountMort - 1)("TotalCharge10") = objEBIOutputParameters(iRowCountMort - 1).TotalChargeScene1
            dtIR.Rows(iRowCountMort - 1)("FundValue10") = objEBIOutputParameters(iRowCountMort - 1).FundValueScene1
            dtIR.Rows(iRowCountMort - 1)("ATF10") = objEBIOutputParameters(iRowCountMort - 1).AdditionToFundScene1
            dtIR.Rows(iRowCountMort - 1)("SurrenderValue10") = objEBIOutputParameters(iRowCountMort - 1).SurrenderValueScene1
            dtIR.Rows(iRowCountMort - 1)("DeathBenefit10") = objEBIOutputParameters(iRowCountMort - 1).DeathBenefitScene1
        Next iRowCountMort
        ' Clearing the local reference does not touch the table, which ds still holds together
        ' with its new rows.
        dtIR = Nothing
        ' PremiumSummary1 gets a single row holding the product figures and the two yields.
        Dim dtPremiumSummary As DataTable = ds.Tables("PremiumSummary1")
        ' The summary table, and Fund1 below, are written at row 0, so they too must start empty.
        Dim drPremiumSummary As DataRow = ds.Tables("PremiumSummary1").NewRow
        ds.Tables("PremiumSummary1").Rows.Add(drPremiumSummary)
        Dim Servicetax1, EduCess As Double
        Servicetax1 = System.Math.Round(GetServiceTax_Trad(PinSup_Premium))
        EduCess = System.Math.Round(GetEducationCess_Trad(PinSup_Premium))
        dtPremiumSummary.Rows(0)("ProductType") = "ULIP"
        dtPremiumSummary.Rows(0)("ProductName") = "Smart Kid Premiure"
        ' iTerm, a class field, chooses the story code: 10 gives "AR" and any other value gives
        ' "AS".
        If iTerm = 10 Then
            dtPremiumSummary.Rows(0)("StoryCode") = "AR"
        Else
            dtPremiumSummary.Rows(0)("StoryCode") = "AS"
        End If
        dtPremiumSummary.Rows(0)("StoryName") = "Sample Life " & StrProductName
        dtPremiumSummary.Rows(0)("ProductCode") = "U82"
        ' These columns are fixed text or SKP_Premium, so they do not change with the payment-mode
        ' combo or the tax flag.
        dtPremiumSummary.Rows(0)("ModeOfPayment") = "Yearly"
        dtPremiumSummary.Rows(0)("AnnualPremium") = SKP_Premium
        dtPremiumSummary.Rows(0)("Term") = EbiInput_SKP.Term
        ' The summary shows SKP_SumAssured, while the projection's death benefit and mortality use
        ' EbiInput_SKP.DeathBenefit.
        dtPremiumSummary.Rows(0)("DeathBenefit") = SKP_SumAssured
        dtPremiumSummary.Rows(0)("PremiumInstallmentWithTax") = SKP_Premium
        dtPremiumSummary.Rows(0)("TotalFirstPremium") = SKP_Premium
        dtPremiumSummary.Rows(0)("CoverageType") = "Single Life"
        ' The ATP fund and transfer month are copied from the combo text as shown, with no check
        ' against a list.
        dtPremiumSummary.Rows(0)("TargetFundATP") = CmbAtpFund.Text
        dtPremiumSummary.Rows(0)("ATPTransferDate") = CmbTransferMonth.Text
        ' The ATP amount is a twelfth of the premium, rounded: 60000 gives 5000.
        dtPremiumSummary.Rows(0)("ATPAmount") = System.Math.Round(SKP_Premium / 12.0#)
        ' Premium term and sales channel are taken from the same inputs the projection used.
        dtPremiumSummary.Rows(0)("PremiumPaymentTerm") = EbiInput_SKP.PremiumPaymentTerm
        dtPremiumSummary.Rows(0)("SalesChannel") = cmbSalesChannel.Text
        dtPremiumSummary.Rows(0)("PortfolioStrategy") = "Fixed"
        ' Yield6 comes from scenario 2 and Yield10 from scenario 1. Both are 0 if the IRR step
        ' failed before setting them.
        dtPremiumSummary.Rows(0)("Yield6") = System.Math.Round(ReturnPremiumScene2, 2)
        ' Yield10 is scenario 1's yield, rounded to two decimals.
        dtPremiumSummary.Rows(0)("Yield10") = System.Math.Round(ReturnPremiumScene1, 2)
        dtPremiumSummary = Nothing


        ' Fund1 gets a single row holding one fund name and its share.
        Dim objDrFund As DataTable = ds.Tables("Fund1")
        Dim drFund As DataRow = ds.Tables("Fund1").NewRow
        ds.Tables("Fund1").Rows.Add(drFund)
        ' Index 0 of cmbFunds reports the Income share, and any other index reports the money
        ' market share, as whole percentages.
        If cmbFunds.SelectedIndex = 0 Then
            objDrFund.Rows(0)("Name") = "Income Fund"
            ' An IncomePCT of 0.25 from the Trigger split shows as 25.
            objDrFund.Rows(0)("Value") = System.Math.Round(EbiInput_SKP.IncomePCT * 100)
        Else
            objDrFund.Rows(0)("Name") = "Money Market"
            ' The money-market share is reported the same way, as a whole percentage.
            objDrFund.Rows(0)("Value") = System.Math.Round(EbiInput_SKP.MoneyMarketPCT * 100)
        End If
        objDrFund = Nothing

        ' bComplete ends True, the same value it was given before the projection began.
        bComplete = True
    End Sub
End Class
