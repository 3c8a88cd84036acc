Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.data
Imports LAProducts.Re

Partial Public Class LifestageWealthII
    Inherits Product

    ''' <summary>
    ''' Builds the illustration month by month for three growth scenarios. Each scenario has a
    ''' charge leg and a yield leg, and may carry an RGF fund beside the other fund. The months
    ''' are rolled into yearly rows, a yield is worked out by IRR, and two or three rows per
    ''' year are saved to LSWII. Month rows must be filled strictly in order because each month
    ''' reads the one before it.
    ''' </summary>
    Private Sub GenerateEBI_LSWII()
        ' objEBIParam is the source of every table lookup in this run: fund shares, management
        ' charges, tax, agent commission, mortality and rider limits. The shared helpers for rider
        ' charges, RGF charges and fund values are called on EBIParameters directly and take all
        ' their inputs as arguments.
        Dim objEBIParam As New EBIParameters()
        ' Yearly rows use index 0 to Term - 1, so year i sits at i - 1. EbiInput.Term comes from
        ' cmbTerm in EBI_Generate. The premium payment term and the admin charge limit come from
        ' cmbPODTermOfIllustration instead, so the two can differ.
        Dim aobjEBIOutputParameters(EbiInput.Term - 1) As EBIOutputParameters
        ' Month j of year i sits at (i - 1, j - 1).
        Dim aobjEBIOutputParametersMonthly(EbiInput.Term - 1, 11) As EBIOutputParameters
        ' VB array bounds are inclusive, so this holds Term * 12 + 1 values. There is one
        ' outflow per month plus a final slot that receives the closing fund value after the
        ' loops.
        Dim dblarrIRR(EbiInput.Term * 12) As Double
        Dim dblCumRGFAMFCServicetaxforFund3M3 As Double = 0
        ' These running totals, with the M1 and M2 pairs below, are passed into the RGF fund value
        ' helpers every month. The Fund3Months ones add up the charge legs' RGF charges. The
        ' AMFCforFund3 ones add up the yield legs'. The digits 1, 2 and 3 follow the scene
        ' numbers.
        Dim dblCumRGFFund3MonthsAMFC3 As Double = 0
        Dim dblCumRGFAMFCforFund3M3 As Double = 0
        ' dblPrevFundValue1 to 3 hold last month's total fund for each scene. Because they start
        ' at 0, the first month's sum at risk test and other fund base see no earlier fund.
        Dim dblPrevFundValue3 As Double = 0
        ' YIELDFUND to YIELDFUND3 take each scene's latest yield fund value every month. After the
        ' loops they hold the closing values passed to IRR.
        Dim YIELDFUND As Double = 0
        Dim YIELDFUND2 As Double = 0
        Dim YIELDFUND3 As Double = 0
        Dim dblSurrenderVal As Double = 0
        Dim dblCumRGFAMFCServicetaxforFund3M1 As Double = 0
        Dim dblCumRGFAMFCServicetaxforFund3M2 As Double = 0
        Dim dblCumRGFFund3MonthsAMFC1 As Double = 0
        Dim dblCumRGFFund3MonthsAMFC2 As Double = 0
        Dim dblCumRGFAMFCforFund3M1 As Double = 0
        Dim dblCumRGFAMFCforFund3M2 As Double = 0
        Dim dblPrevFundValue1 As Double = 0
        Dim dblPrevFundValue2 As Double = 0
        ' dblOtherCharge is overwritten every month with the untaxed admin charge, before tax is
        ' added to the row's PolicyAdminCharge.
        Dim dblOtherCharge As Double = 0
        ' CumulativePremium has no initializer, so it starts from the Double default of 0. It then
        ' runs across the whole term and is not reset each year.
        Dim CumulativePremium As Double
        Dim RGFFactor As Double
        Dim dblGuaranteedReturnFactor As Double
        Dim dblServiceTaxFactor As Double
        Dim DblMonthlyAmcForRGF As Double
        Dim dblFMCForFXorLC1 As Double
        Dim dblFMCForFXorLC2 As Double
        Dim dblFMCForFXorLC3 As Double

        ' The description is upper-cased so GetAnnualPremium_LSWII can compare it with "YEARLY",
        ' "HALF-YEARLY" and the "MONTHLY" prefix. The upper-cased text is also what every saved
        ' row stores as the frequency.
        EbiInput.PremiumPaymentFrequencyDesc = UCase(cmbPODPaymentMode.Text)
        ' Val reads only a leading number and takes a period as the decimal point. So "12,000"
        ' gives 12, and text with no leading number gives 0.
        EbiInput.ModalPremium = Convert.ToDouble(Val(txtPODModalPremium.Text))
        bComplete = True

        ' With service tax on, charges are grossed up by 12.36%, and factors of
        ' (dblServiceTaxFactor - 1) below pull that tax out. With it off the factor is 1:
        ' those tax terms become 0, and dividing by the factor changes nothing.
        ' DblMonthlyAmcForRGF is the same either way.
        If EbiInput.ServiceTaxNotApplicable = False Then
            ' The tax factor is used in three ways. Allocation, admin and mortality charges are
            ' taxed through GetTax with ULIPTaxPercent. Yearly figures are divided by the factor
            ' to show them without tax. (factor - 1) gives the tax on a base. With tax on, 0.1236
            ' and 1.1236 describe the same 12.36%.
            dblServiceTaxFactor = 1.1236
            EbiInput.ULIPTaxPercent = 0.1236
            DblMonthlyAmcForRGF = 0.0011243882066516201
        Else
            dblServiceTaxFactor = 1
            EbiInput.ULIPTaxPercent = 0
            DblMonthlyAmcForRGF = 0.0011243882066516201
        End If

        ' Any RGFTerm other than 5 takes the 10-year factor and tranche. The guaranteed return
        ' factor is the RGF factor divided by 10.
        If EbiInput.RGFTerm = 5 Then
            ' RGFFactor5, RGFFactor10, RGFTranch_5 and RGFTranch_10 are class members set outside
            ' this method. RGF_TranchTerm and GuaranteedReturnFactor are written to the instance,
            ' so other members read the values of the latest run. With RGF off, RGFTerm is 0, so
            ' the 10-year values are taken. Example: a factor of 0.5 would give a guaranteed
            ' return factor of 0.05.
            RGFFactor = RGFFactor5
            dblGuaranteedReturnFactor = RGFFactor5 / 10
            RGF_TranchTerm = RGFTranch_5
        Else
            RGFFactor = RGFFactor10
            dblGuaranteedReturnFactor = RGFFactor10 / 10
            RGF_TranchTerm = RGFTranch_10
        End If
        GuaranteedReturnFactor = dblGuaranteedReturnFactor

        Dim dblOppPct As Double
        Dim FundMangementCharges1 As Double
        ' Portfolio 0 looks up the growth fund share by age and puts the rest into income.
        ' Portfolio 2 fixes it at 75 and 25. Any other value keeps the shares already in
        ' EbiInput. The six shares are passed as one summed argument, so only their total
        ' affects FundMangementCharges1. Example: a lookup of 60 gives 0.6 and 0.4.
        If EbiInput.PortfolioStratery = 0 Then ''Lifecycle based portfolio
            ' The lookup reads column 1 of LSWII_FundPerc at the entry age, converted to Double.
            ' The result replaces the growth and income shares EBI_Generate read from the form
            ' boxes. ArrangeFunds builds the fund labels from these replaced shares.
            dblOppPct = objEBIParam.getValueLookUp("LSWII_FundPerc", 1, CDbl(Age))
            EbiInput.MultiCapGrowthPCT = dblOppPct / 100
            EbiInput.IncomePCT = (1 - (dblOppPct / 100))
            ' The other four shares in the summed argument are not cleared in this branch, so any
            ' values they kept from the form are still added to growth and income.
            FundMangementCharges1 = sumProduct(EbiInput.OpportunityPCT + EbiInput.MultiCapGrowthPCT + EbiInput.BluechipPCT + EbiInput.MultiCapBalPCT + EbiInput.IncomePCT + EbiInput.DynamicPEPCT, EbiInput.MoneyMarketPCT, 0, 0, objEBIParam.getInvestmentManagmentChargesForLSWII(0), objEBIParam.getInvestmentManagmentChargesForLSWII(6), 0, 0)

        ElseIf EbiInput.PortfolioStratery = 2 Then
            ' 75 is a percentage. Like the lookup result, it becomes 0.75 for growth and 0.25 for
            ' income, and the other shares keep their form values.
            dblOppPct = 75
            EbiInput.MultiCapGrowthPCT = dblOppPct / 100
            EbiInput.IncomePCT = (1 - (dblOppPct / 100))
            FundMangementCharges1 = sumProduct(EbiInput.OpportunityPCT + EbiInput.MultiCapGrowthPCT + EbiInput.BluechipPCT + EbiInput.MultiCapBalPCT + EbiInput.IncomePCT + EbiInput.DynamicPEPCT, EbiInput.MoneyMarketPCT, 0, 0, objEBIParam.getInvestmentManagmentChargesForLSWII(0), objEBIParam.getInvestmentManagmentChargesForLSWII(6), 0, 0)

        Else
            ' For the fixed strategy, or any value other than 0 and 2, the shares are the form
            ' values that EBI_Generate divided by 100.
            FundMangementCharges1 = sumProduct(EbiInput.OpportunityPCT + EbiInput.MultiCapGrowthPCT + EbiInput.BluechipPCT + EbiInput.MultiCapBalPCT + EbiInput.IncomePCT + EbiInput.DynamicPEPCT, EbiInput.MoneyMarketPCT, 0, 0, objEBIParam.getInvestmentManagmentChargesForLSWII(0), objEBIParam.getInvestmentManagmentChargesForLSWII(6), 0, 0)
        End If

        Dim dblRGFFundManagementCharge As Double
        dblRGFFundManagementCharge = RGFFactor / 10

        Dim dblAnnualMortalityRate As Double
        Dim dblAnnualService As Double
        Dim dblAnnualGICRate As Double
        Dim dblYearlyGIC As Double
        Dim dblYearlyAMCforFund3 As Double
        Dim dblYearlyAMCforFund7 As Double
        Dim dblYearlyAMCforYieldFund As Double
        Dim dblAnnualAMC1 As Double
        ' dblAnnualMortalityRate and dblAnnualService only feed dblAnnualGICRate, and through it
        ' dblYearlyGIC. dblYearlyGIC is then used in the month's RGF charge and in the guarantee
        ' deduction of the NAV ledger.
        dblAnnualMortalityRate = 0.0125
        dblAnnualService = 0.0025
        dblAnnualGICRate = dblAnnualMortalityRate + dblAnnualService

        ' This turns the annual rate into a monthly one by compounding a daily rate over 365 /
        ' 12 days. Example: 0.015 gives 1 - (1 - 0.015 / 365) ^ 30.4167, about 0.00124924.
        dblYearlyGIC = 1 - (System.Math.Pow(1 - dblAnnualGICRate / 365, 30.416666666666668))

        ' These are the monthly growth factors: Fund3 for scene 1, Fund7 for scene 2 and
        ' YieldFund for scene 3. Every fund value and charge base for a scene is multiplied by
        ' its factor once a month.
        dblYearlyAMCforFund3 = 1.004867550565343
        dblYearlyAMCforFund7 = 1.0079741404289038
        dblYearlyAMCforYieldFund = 1.0064340301100034
        Dim dblAnnualAMC1YieldFund As Double
        ' This is the same daily-to-monthly conversion, applied to the portfolio's management
        ' charge. Example: 0.012 a year gives about 0.0009995 a month.
        dblAnnualAMC1 = (1 - ((1 - (FundMangementCharges1 / 365)) ^ 30.416666666666668))
        ' These three monthly rates match the dblYearlyGIC formula applied to 0.0125, 0.0025
        ' and their sum 0.015. DblAnnualGuaranteeCharge therefore equals dblYearlyGIC for the
        ' rates set above. Changing dblAnnualMortalityRate or dblAnnualService does not update
        ' these literals, so change them together.
        dblAnnualAMC1YieldFund = 0.001041142138869633
        ' dblAnnualServicCharge and DblAnnualGuaranteeCharge are used only as a ratio, to split
        ' the RGF charge into its management and guarantee parts. DblAnnualGuaranteeCharge is
        ' never applied to a fund directly.
        Dim dblAnnualServicCharge As Double = 0.0002083123467749859
        Dim DblAnnualGuaranteeCharge As Double = 0.0012492447289687014

        ' dblFXorLCFund1 to 3 carry the other fund's value from one month to the next for each
        ' scene. Inside the RGF window they are the base of that fund's charge and value. They
        ' start at 0, which matches a first month where the other fund holds nothing.
        Dim dblFXorLCFund1 As Double = 0
        Dim dblFXorLCFund2 As Double = 0
        Dim dblFXorLCFund3 As Double = 0
        ' ArrangeFunds runs after the strategy branches, so the Fund1 to Fund7 labels saved with
        ' each row show the shares this method actually used.
        ArrangeFunds()

        Dim i As Integer
        Dim j As Integer
        ' Each year fills twelve monthly rows and then rolls them into its yearly row.
        ' objEBIOutputParametersTotal starts fresh every year.
        For i = 1 To EbiInput.Term
            aobjEBIOutputParameters(i - 1) = New EBIOutputParameters
            ' Year is saved as the first column of each row, and Age feeds the mortality and CIR
            ' rate lookups below.
            aobjEBIOutputParameters(i - 1).Year = i
            ' Example: entry age 30 gives a row age of 30 in year 1 and 39 in year 10.
            aobjEBIOutputParameters(i - 1).Age = i + EbiInput.Age - 1
            Dim objEBIOutputParametersTotal As New EBIOutputParameters
            If i <= EbiInput.PremiumPaymentTerm Then
                ' AnnualPremium comes from the annual premium box, not from the monthly premiums.
                ' The admin charge within the illustration term and the saved premium column both
                ' use it.
                aobjEBIOutputParameters(i - 1).AnnualPremium = EbiInput.PremiumAmount
            Else
                aobjEBIOutputParameters(i - 1).AnnualPremium = 0
            End If

            ' Top-up and top-up sum assured are set per year, and the top-up is invested in
            ' month 1 only.
            aobjEBIOutputParameters(i - 1).TopUp = Me.TheTopUpAmount(i)
            ' TheTopUpAmount and TheTopUpSumAssured are read by policy year number, starting from
            ' 1.
            aobjEBIOutputParameters(i - 1).SAOption = Me.TheTopUpSumAssured(i)
            ' dblSurrenderVal carries the latest non-zero top-up sum assured. Year 1 takes its
            ' value even when it is 0. Later years keep the previous amount when theirs is 0.
            ' It is added to DeathBenefit in every death benefit and sum at risk below.
            If i = 1 Then
                dblSurrenderVal = aobjEBIOutputParameters(i - 1).SAOption
            Else
                If Double.Parse(CStr(aobjEBIOutputParameters(i - 1).SAOption)) = 0 Then
                    dblSurrenderVal = dblSurrenderVal
                Else
                    dblSurrenderVal = aobjEBIOutputParameters(i - 1).SAOption
                End If
            End If

            Dim dblPACWithoutServiceTax As Double
            Dim dblPACYieldWithoutServiceTax As Double

            ' The top-up allocation charge is 2% with the tax gross-up for the charge legs and
            ' 1% without tax for the yield legs. Example: a 10000 top-up gives 224.72 and 100.
            ' Both are cleared in months 2 to 12, so only month 1 takes them, which is the
            ' month the top-up is invested.
            dblPACWithoutServiceTax = (aobjEBIOutputParameters(i - 1).TopUp * 0.02) * (dblServiceTaxFactor)
            dblPACYieldWithoutServiceTax = (aobjEBIOutputParameters(i - 1).TopUp * 0.01)
            For j = 1 To 12
                ' A new monthly row is created each month. Any field read before it is set in the
                ' same month holds the new object's starting value.
                aobjEBIOutputParametersMonthly(i - 1, j - 1) = New EBIOutputParameters
                'code to pick premium according to the payment frequency
                If i <= EbiInput.PremiumPaymentTerm Then
                    ' The monthly premium follows the payment frequency, so months with no
                    ' payment due hold 0. Nothing is paid after PremiumPaymentTerm.
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).ModalPremium = GetAnnualPremium_LSWII(EbiInput.PremiumPaymentFrequencyDesc, i, j, EbiInput.ModalPremium)
                Else
                    ' After the premium payment term no premium is due, so CumulativePremium stops
                    ' growing. From then on the sum at risk test compares a fixed 105% figure.
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).ModalPremium = 0
                End If
                ' Monthly premiums add up for each year. Example: a half-yearly modal premium of
                ' 5000 is paid in months 1 and 7, for a total of 10000. This total is not copied
                ' to the yearly row.
                objEBIOutputParametersTotal.ModalPremium += aobjEBIOutputParametersMonthly(i - 1, j - 1).ModalPremium ''for year wise total
                ''the Topup is added in the first month of the year only

                If j = 1 Then
                    ' The top-up amount appears only on the month-1 row, so only month 1 invests
                    ' it and only month 1 pays commission on it.
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).TopUp = aobjEBIOutputParameters(i - 1).TopUp
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).SAOption = aobjEBIOutputParameters(i - 1).SAOption
                Else
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).TopUp = 0
                    ' Later months keep the year's top-up sum assured on the row while their
                    ' top-up amount is 0.
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).SAOption = aobjEBIOutputParameters(i - 1).SAOption
                    dblPACWithoutServiceTax = 0
                    dblPACYieldWithoutServiceTax = 0
                End If
                Dim intMPP As Short
                If cmbPODPaymentMode.Text = "Yearly" Then
                    intMPP = 1
                ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                    intMPP = 2
                ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Then
                    intMPP = 3
                End If
                ' Regular premiums carry an allocation charge only in year 1: 2% plus GetTax
                ' at ULIPTaxPercent, plus the top-up charge. Example: a 5000 premium month
                ' starts from 100 before tax. From year 2 only the top-up charge is left.
                If i <= 1 Then
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).PremiumAllocationCharge = (0.02 * (aobjEBIOutputParametersMonthly(i - 1, j - 1).ModalPremium))
                    ' The yield copy is taken before tax. The yield leg's charge is therefore the
                    ' plain 2% plus the untaxed 1% top-up charge.
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).PremiumAllocationChargeYeild = aobjEBIOutputParametersMonthly(i - 1, j - 1).PremiumAllocationCharge
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).PremiumAllocationCharge = aobjEBIOutputParametersMonthly(i - 1, j - 1).PremiumAllocationCharge + objEBIParam.GetTax(aobjEBIOutputParametersMonthly(i - 1, j - 1).PremiumAllocationCharge, EbiInput.ULIPTaxPercent)
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).PremiumAllocationCharge = aobjEBIOutputParametersMonthly(i - 1, j - 1).PremiumAllocationCharge + dblPACWithoutServiceTax
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).PremiumAllocationChargeYeild = aobjEBIOutputParametersMonthly(i - 1, j - 1).PremiumAllocationChargeYeild + dblPACYieldWithoutServiceTax
                Else
                    ' From year 2 the only allocation charge is the month-1 top-up charge, so
                    ' months 2 to 12 carry 0.
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).PremiumAllocationCharge = dblPACWithoutServiceTax
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).PremiumAllocationChargeYeild = dblPACYieldWithoutServiceTax
                End If
                ' The year total keeps the taxed charge. The yearly row divides it by the tax
                ' factor after month 12.
                objEBIOutputParametersTotal.PremiumAllocationCharge += aobjEBIOutputParametersMonthly(i - 1, j - 1).PremiumAllocationCharge '' For year wise total
                ' Commission does not reduce any fund in this method. It is only summed into the
                ' yearly rows and saved with each scene. The channel names are compared exactly,
                ' so any other text falls to the last branch.
                If cmbSalesChannel.Text = "Proprietary" Then
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).AgentCommisiondScene1 = 0
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).AgentCommisiondScene2 = 0
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).AgentCommisiondScene3 = 0
                ElseIf cmbSalesChannel.Text = "Agency" Then
                    ' All three scenarios get the same commission. Only the sales channel
                    ' chooses the rate source, and Proprietary pays none.
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).AgentCommisiondScene1 = objEBIParam.GetAgentCommisionForLSWII(aobjEBIOutputParametersMonthly(i - 1, j - 1).ModalPremium, i, "Agency", aobjEBIOutputParametersMonthly(i - 1, j - 1).TopUp)
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).AgentCommisiondScene2 = objEBIParam.GetAgentCommisionForLSWII(aobjEBIOutputParametersMonthly(i - 1, j - 1).ModalPremium, i, "Agency", aobjEBIOutputParametersMonthly(i - 1, j - 1).TopUp)
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).AgentCommisiondScene3 = objEBIParam.GetAgentCommisionForLSWII(aobjEBIOutputParametersMonthly(i - 1, j - 1).ModalPremium, i, "Agency", aobjEBIOutputParametersMonthly(i - 1, j - 1).TopUp)
                Else
                    ' The last branch passes "LSWII_AgentCommisionRates" as the rate source, where
                    ' the Agency branch passes "Agency" in the same position.
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).AgentCommisiondScene1 = objEBIParam.GetAgentCommisionForLSWII(aobjEBIOutputParametersMonthly(i - 1, j - 1).ModalPremium, i, "LSWII_AgentCommisionRates", aobjEBIOutputParametersMonthly(i - 1, j - 1).TopUp)
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).AgentCommisiondScene2 = objEBIParam.GetAgentCommisionForLSWII(aobjEBIOutputParametersMonthly(i - 1, j - 1).ModalPremium, i, "LSWII_AgentCommisionRates", aobjEBIOutputParametersMonthly(i - 1, j - 1).TopUp)
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).AgentCommisiondScene3 = objEBIParam.GetAgentCommisionForLSWII(aobjEBIOutputParametersMonthly(i - 1, j - 1).ModalPremium, i, "LSWII_AgentCommisionRates", aobjEBIOutputParametersMonthly(i - 1, j - 1).TopUp)
                End If
                ' The premium, the top-up and this row's AdditionToFundScene1 are invested net
                ' of the allocation charge. AdditionToFundScene1 on this row is only assigned
                ' later in the same month, after this line has run.
                aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment = objEBIParam.GetAmountAvailableForInvestment(aobjEBIOutputParametersMonthly(i - 1, j - 1).ModalPremium + aobjEBIOutputParametersMonthly(i - 1, j - 1).TopUp + aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundScene1, aobjEBIOutputParametersMonthly(i - 1, j - 1).PremiumAllocationCharge)
                aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentWithOutST = objEBIParam.GetAmountAvailableForInvestment(aobjEBIOutputParametersMonthly(i - 1, j - 1).ModalPremium + aobjEBIOutputParametersMonthly(i - 1, j - 1).TopUp + aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundScene1, aobjEBIOutputParametersMonthly(i - 1, j - 1).PremiumAllocationCharge)
                ' Only the taxed allocation is totalled for the year. The yearly
                ' AmountAvailableForInvestment is rebuilt from the annual premium after month 12,
                ' not taken from this total.
                objEBIOutputParametersTotal.AmountAvailableForInvestment += aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment ''For year wise total
                ' The yield leg invests net of the untaxed allocation charge.
                aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild = objEBIParam.GetAmountAvailableForInvestment(aobjEBIOutputParametersMonthly(i - 1, j - 1).ModalPremium + aobjEBIOutputParametersMonthly(i - 1, j - 1).TopUp + aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundScene1, aobjEBIOutputParametersMonthly(i - 1, j - 1).PremiumAllocationChargeYeild)

                ' Within the illustration term the monthly admin charge is 0.47% of the year's
                ' annual premium. It is therefore 0 in years after the premium payment term.
                ' Beyond the illustration term it is 0.1% of PremiumAmount. Example: an annual
                ' premium of 100000 gives 470 a month before tax. Integer.Parse throws if
                ' cmbPODTermOfIllustration does not hold a whole number.
                If i <= Integer.Parse(cmbPODTermOfIllustration.Text) Then
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge = aobjEBIOutputParameters(i - 1).AnnualPremium * 0.47 / 100
                Else
                    ' PremiumAmount is the same annual premium box, so beyond the illustration
                    ' term the charge still follows the premium even though none is paid. Example:
                    ' 100000 gives 100 a month before tax.
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge = (EbiInput.PremiumAmount * 0.1 / 100)
                End If
                ' dblOtherCharge keeps the admin charge before tax. The yield legs use this
                ' untaxed figure as their only monthly charge.
                dblOtherCharge = aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge
                ' The charge legs deduct this taxed admin charge. The yield legs use the untaxed
                ' copy kept in dblOtherCharge.
                aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge = aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge + objEBIParam.GetTax(aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge, EbiInput.ULIPTaxPercent)

                objEBIOutputParametersTotal.PolicyAdminCharge += aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge ''Total 
                Dim dblDBwithST1 As Double
                Dim dblDBwithST2 As Double
                Dim dblDBwithST3 As Double
                ' Index (i - 2, 11) is month 12 of the previous year, and (i - 1, j - 2) is
                ' the previous month of this year. The very first month has neither and uses
                ' 0. This pattern repeats for every value carried from month to month below.
                If i = 1 And j = 1 Then
                    dblDBwithST1 = EbiInput.DeathBenefit + dblSurrenderVal - aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge
                    dblDBwithST2 = EbiInput.DeathBenefit + dblSurrenderVal - aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge
                    dblDBwithST3 = EbiInput.DeathBenefit + dblSurrenderVal - aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge
                ElseIf j = 1 Then
                    dblDBwithST1 = EbiInput.DeathBenefit + dblSurrenderVal - aobjEBIOutputParametersMonthly(i - 2, 11).FundValueScene1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge
                    dblDBwithST2 = EbiInput.DeathBenefit + dblSurrenderVal - aobjEBIOutputParametersMonthly(i - 2, 11).FundValueScene2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge
                    dblDBwithST3 = EbiInput.DeathBenefit + dblSurrenderVal - aobjEBIOutputParametersMonthly(i - 2, 11).FundValueScene3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge
                Else
                    dblDBwithST1 = EbiInput.DeathBenefit + dblSurrenderVal - aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueScene1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge
                    dblDBwithST2 = EbiInput.DeathBenefit + dblSurrenderVal - aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueScene2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge
                    dblDBwithST3 = EbiInput.DeathBenefit + dblSurrenderVal - aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueScene3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge
                End If
                ' CumulativePremium counts only regular premiums, across all years, and
                ' excludes top-ups.
                CumulativePremium += aobjEBIOutputParametersMonthly(i - 1, j - 1).ModalPremium
                Dim dblDB1 As Double
                Dim dblDB2 As Double
                Dim dblDB3 As Double

                ' This sets the sum at risk. If 105% of the regular premiums paid so far
                ' exceeds last month's fund plus this month's allocation and both sums
                ' assured, less the admin charge, the charge is on the shortfall to that 105%.
                ' Otherwise it is on DeathBenefit plus dblSurrenderVal. Example: premiums
                ' 100000, previous fund 40000, allocation 5000, admin 50, sums assured 50000.
                ' Then 105000 exceeds 94950, so the sum at risk is 105000 - 44950 = 60050. In
                ' the first month the previous fund is 0.
                If CumulativePremium * 1.05 > aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblPrevFundValue1 + dblSurrenderVal + EbiInput.DeathBenefit - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge Then
                    ' Each scene repeats this test with its own previous fund, so each scene's sum
                    ' at risk follows that scene's growth.
                    dblDB1 = CumulativePremium * 1.05 - (dblPrevFundValue1 + aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge)
                Else
                    dblDB1 = EbiInput.DeathBenefit + dblSurrenderVal
                End If
                If CumulativePremium * 1.05 > aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblPrevFundValue2 + dblSurrenderVal + EbiInput.DeathBenefit - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge Then
                    dblDB2 = CumulativePremium * 1.05 - (dblPrevFundValue2 + aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge)
                Else
                    dblDB2 = EbiInput.DeathBenefit + dblSurrenderVal
                End If
                If CumulativePremium * 1.05 > aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblPrevFundValue3 + dblSurrenderVal + EbiInput.DeathBenefit - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge Then
                    dblDB3 = CumulativePremium * 1.05 - (dblPrevFundValue3 + aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge)
                Else
                    dblDB3 = EbiInput.DeathBenefit + dblSurrenderVal
                End If

                'code to calculate mortality charges
                aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene1 = objEBIParam.GetMortalityChargesLSWII(dblDB1, aobjEBIOutputParameters(i - 1).Age, EbiInput.GenderID, "LSWII_MortalityRate")
                aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene2 = objEBIParam.GetMortalityChargesLSWII(dblDB2, aobjEBIOutputParameters(i - 1).Age, EbiInput.GenderID, "LSWII_MortalityRate")
                aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene3 = objEBIParam.GetMortalityChargesLSWII(dblDB3, aobjEBIOutputParameters(i - 1).Age, EbiInput.GenderID, "LSWII_MortalityRate")
                ' Tax is added to each scene's mortality charge. The yearly row later divides the
                ' total by the tax factor, and the monthly service tax takes the tax part back
                ' out.
                aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene1 = aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene1 + objEBIParam.GetTax(aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene1, EbiInput.ULIPTaxPercent)
                aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene2 = aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene2 + objEBIParam.GetTax(aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene2, EbiInput.ULIPTaxPercent)
                aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene3 = aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene3 + objEBIParam.GetTax(aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene3, EbiInput.ULIPTaxPercent)

                objEBIOutputParametersTotal.MortalityChargeScene1 += aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene1 ''For yearley total
                objEBIOutputParametersTotal.MortalityChargeScene2 += aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene2 ''For yearley total
                objEBIOutputParametersTotal.MortalityChargeScene3 += aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene3 ''For yearley total

                'code for Adb and cir
                aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene1 = 0
                aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene2 = 0
                aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene3 = 0

                ''ADBR Sum Assured
                Dim intADBRMinsa As Double
                Dim intADBRMaxsa As Double
                ' The limits are looked up every month, from index 0 of LSWII_ADBRMINSA and
                ' LSWII_ADBRMAXSA.
                intADBRMinsa = objEBIParam.getValueForSArray("LSWII_ADBRMINSA", 0)
                intADBRMaxsa = objEBIParam.getValueForSArray("LSWII_ADBRMAXSA", 0)
                ' A rider sum assured that is not positive, exceeds DeathBenefit or is below
                ' the minimum is skipped for this month. Jumping to EndADBR still runs the CIR
                ' checks. A sum above the maximum is capped, and the cap is written back to
                ' EbiInput.ADBRSumAssured. It therefore holds for every later month and for
                ' the saved rows.
                If EbiInput.ADBRSumAssured <= 0.0 Then
                    ' EBI_Generate sets ADBRSumAssured and CIRSumAssured to 0 just before it calls
                    ' this method. On that path both rider blocks jump straight to their labels,
                    ' and only the tax on 0 is added.
                    GoTo EndADBR
                End If

                If EbiInput.ADBRSumAssured > EbiInput.DeathBenefit Then
                    GoTo EndADBR
                End If

                If EbiInput.ADBRSumAssured < intADBRMinsa Then
                    GoTo EndADBR
                End If

                If EbiInput.ADBRSumAssured > intADBRMaxsa Then
                    EbiInput.ADBRSumAssured = intADBRMaxsa
                End If
                ' EbiInput.Age + i is one more than the row's Age. Example: entry age 30 and
                ' exit age 65 charge the rider up to year 35, where the row age is 64.
                If EbiInput.Age + i <= objEBIParam.getValueForSArray("LSWII_RiderExitAge", 0) Then
                    ' GetADBRCharges takes the capped sum assured and dblADBRCharge, a class
                    ' member. Neither input depends on the scene, so all three scenes get the same
                    ' charge.
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene1 += EBIParameters.GetADBRCharges(EbiInput.ADBRSumAssured, dblADBRCharge)
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene2 += EBIParameters.GetADBRCharges(EbiInput.ADBRSumAssured, dblADBRCharge)
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene3 += EBIParameters.GetADBRCharges(EbiInput.ADBRSumAssured, dblADBRCharge)
                End If
EndADBR:
                'CIR Sum Assured
                Dim intCIBRMinsa As Double
                Dim intCIBRMaxsa As Double
                Dim dblCIRRate As Double
                intCIBRMinsa = objEBIParam.getValueForSArray("LSWII_CIBRMINSA", 0)
                intCIBRMaxsa = objEBIParam.getValueForSArray("LSWII_CIBRMAXSA", 0)
                If EbiInput.CIRSumAssured <= 0.0 Then
                    GoTo EndCIR
                End If

                If EbiInput.CIRSumAssured > EbiInput.DeathBenefit Then
                    GoTo EndCIR
                End If

                If EbiInput.CIRSumAssured < intCIBRMinsa Then
                    GoTo EndCIR
                End If

                If EbiInput.CIRSumAssured > intCIBRMaxsa Then
                    EbiInput.CIRSumAssured = intCIBRMaxsa
                End If
                ' The CIR rider follows the same rules, and its cap is also written back to
                ' EbiInput. The rate is looked up by gender and the row's age.
                If EbiInput.Age + i <= objEBIParam.getValueForSArray("LSWII_RiderExitAge", 0) Then
                    ' The CIR rate is read from LSWII_CIBRRate, with the gender id as the column
                    ' and the row's age as the key. It is the same for all scenes.
                    dblCIRRate = objEBIParam.getValueLookUp("LSWII_CIBRRate", EbiInput.GenderID, aobjEBIOutputParameters(i - 1).Age)
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene1 += EBIParameters.GetCIRCharges(EbiInput.CIRSumAssured, dblCIRRate)
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene2 += EBIParameters.GetCIRCharges(EbiInput.CIRSumAssured, dblCIRRate)
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene3 += EBIParameters.GetCIRCharges(EbiInput.CIRSumAssured, dblCIRRate)
                End If
EndCIR:
                ' Tax is added once on the combined rider charges. When both riders are
                ' skipped, the tax is worked out on 0.
                aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene1 += objEBIParam.GetTax(aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene1, EbiInput.ULIPTaxPercent)
                aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene2 += objEBIParam.GetTax(aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene2, EbiInput.ULIPTaxPercent)
                aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene3 += objEBIParam.GetTax(aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene3, EbiInput.ULIPTaxPercent)
                objEBIOutputParametersTotal.OtherChargeScene1 += aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene1 ''For yearley total
                objEBIOutputParametersTotal.OtherChargeScene2 += aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene2 ''For yearley total
                objEBIOutputParametersTotal.OtherChargeScene3 += aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene3 ''For yearley total
                ' And does not short-circuit, so cmbRGFTranch.SelectedItem is read even when
                ' RGF is off. It must hold an item that converts to a number. The RGF fund
                ' runs only for policy years up to the tranche chosen there. Later years take
                ' the Else branch, which zeroes every RGF charge for the month.
                If EbiInput.RGF And i <= CDbl(cmbRGFTranch.SelectedItem.ToString) Then
                    If i = 1 And j = 1 Then
                        ' In the first month both previous values passed are 0. The charge legs
                        ' pass the taxed admin, mortality and rider charges. The yield legs pass
                        ' only the untaxed admin charge.
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene1 = EBIParameters.GetRGFCharges(i, j, (aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge + aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene1 + aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene1), aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment, 0, 0)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene2 = EBIParameters.GetRGFCharges(i, j, (aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge + aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene2 + aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene2), aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment, 0, 0)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene3 = EBIParameters.GetRGFCharges(i, j, (aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge + aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene3 + aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene3), aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment, 0, 0)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene1 = EBIParameters.GetRGFCharges(i, j, (dblOtherCharge), aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, 0, 0)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene2 = EBIParameters.GetRGFCharges(i, j, (dblOtherCharge), aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, 0, 0)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene3 = EBIParameters.GetRGFCharges(i, j, (dblOtherCharge), aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, 0, 0)
                    ElseIf j = 1 Then
                        ' At the start of a later year the previous RGF value and previous total
                        ' fund come from month 12 of the year before.
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene1 = EBIParameters.GetRGFCharges(i, j, (aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge + aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene1 + aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene1), aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFScene1, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueScene1)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene2 = EBIParameters.GetRGFCharges(i, j, (aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge + aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene2 + aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene2), aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFScene2, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueScene2)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene3 = EBIParameters.GetRGFCharges(i, j, (aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge + aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene3 + aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene3), aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFScene3, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueScene3)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene1 = EBIParameters.GetRGFCharges(i, j, (dblOtherCharge), aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFYieldScene1, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForYieldScene1)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene2 = EBIParameters.GetRGFCharges(i, j, (dblOtherCharge), aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFYieldScene2, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForYieldScene2)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene3 = EBIParameters.GetRGFCharges(i, j, (dblOtherCharge), aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFYieldScene3, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForYieldScene3)
                    Else
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene1 = EBIParameters.GetRGFCharges(i, j, (aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge + aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene1 + aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene1), aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFScene1, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueScene1)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene2 = EBIParameters.GetRGFCharges(i, j, (aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge + aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene2 + aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene2), aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFScene2, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueScene2)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene3 = EBIParameters.GetRGFCharges(i, j, (aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge + aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene3 + aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene3), aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFScene3, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueScene3)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene1 = EBIParameters.GetRGFCharges(i, j, (dblOtherCharge), aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFYieldScene1, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForYieldScene1)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene2 = EBIParameters.GetRGFCharges(i, j, (dblOtherCharge), aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFYieldScene2, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForYieldScene2)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene3 = EBIParameters.GetRGFCharges(i, j, (dblOtherCharge), aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFYieldScene3, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForYieldScene3)
                    End If
                    ' These totals are only ever added to in this method, so they hold the RGF
                    ' charges from the start of the policy up to this month.
                    dblCumRGFFund3MonthsAMFC1 += aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene1
                    dblCumRGFFund3MonthsAMFC2 += aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene2
                    dblCumRGFFund3MonthsAMFC3 += aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene3
                    dblCumRGFAMFCforFund3M1 += aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene1
                    dblCumRGFAMFCforFund3M2 += aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene2
                    dblCumRGFAMFCforFund3M3 += aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene3

                    If i = 1 And j = 1 Then
                        ' This is service tax on the RGF fund's charge. The base is the
                        ' previous RGF value, or the allocation in the first month, net of
                        ' this month's RGF charges. It is grown by the scene's factor, then
                        ' multiplied by DblMonthlyAmcForRGF and by 0.1236 when tax is on.
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene1 = ((aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment - (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene1)) * (dblYearlyAMCforFund3) * DblMonthlyAmcForRGF * (dblServiceTaxFactor - 1))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene2 = ((aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment - (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene2)) * (dblYearlyAMCforFund7) * DblMonthlyAmcForRGF * (dblServiceTaxFactor - 1))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene3 = ((aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment - (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene3)) * (dblYearlyAMCforYieldFund) * DblMonthlyAmcForRGF * (dblServiceTaxFactor - 1))
                    ElseIf j = 1 Then
                        ' From month 1 of year 2 on, the base is last month's RGF fund value
                        ' instead of this month's allocation.
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene1 = ((aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFScene1 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene1)) * (dblYearlyAMCforFund3) * DblMonthlyAmcForRGF * (dblServiceTaxFactor - 1))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene2 = ((aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFScene2 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene2)) * (dblYearlyAMCforFund7) * DblMonthlyAmcForRGF * (dblServiceTaxFactor - 1))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene3 = ((aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFScene3 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene3)) * (dblYearlyAMCforYieldFund) * DblMonthlyAmcForRGF * (dblServiceTaxFactor - 1))
                    Else
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene1 = ((aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFScene1 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene1)) * (dblYearlyAMCforFund3) * DblMonthlyAmcForRGF * (dblServiceTaxFactor - 1))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene2 = ((aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFScene2 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene2)) * (dblYearlyAMCforFund7) * DblMonthlyAmcForRGF * (dblServiceTaxFactor - 1))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene3 = ((aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFScene3 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene3)) * (dblYearlyAMCforYieldFund) * DblMonthlyAmcForRGF * (dblServiceTaxFactor - 1))
                    End If

                    ' These yearly totals are not copied to the yearly row. The monthly figures
                    ' reach the year through Servicetax instead.
                    objEBIOutputParametersTotal.RGFFCMServiceTaxScene1 += aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene1 ''Total 
                    objEBIOutputParametersTotal.RGFFCMServiceTaxScene2 += aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene2 ''Total 
                    objEBIOutputParametersTotal.RGFFCMServiceTaxScene3 += aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene3 ''Total 
                    If i = 1 And j = 1 Then
                        ' RGFScene is the month's RGF charge including its tax, on the same
                        ' base and with the same growth as the tax above.
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFScene1 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment - (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene1)) * (dblYearlyAMCforFund3) * dblYearlyGIC + aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene1
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFScene2 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment - (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene2)) * (dblYearlyAMCforFund7) * dblYearlyGIC + aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene2
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFScene3 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment - (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene3)) * (dblYearlyAMCforYieldFund) * dblYearlyGIC + aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene3
                    ElseIf j = 1 Then
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFScene1 = (aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFScene1 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene1)) * (dblYearlyAMCforFund3) * dblYearlyGIC + aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene1
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFScene2 = (aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFScene2 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene2)) * (dblYearlyAMCforFund7) * dblYearlyGIC + aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene2
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFScene3 = (aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFScene3 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene3)) * (dblYearlyAMCforYieldFund) * dblYearlyGIC + aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene3
                    Else
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFScene1 = (aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFScene1 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene1)) * (dblYearlyAMCforFund3) * dblYearlyGIC + aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene1
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFScene2 = (aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFScene2 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene2)) * (dblYearlyAMCforFund7) * dblYearlyGIC + aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene2
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFScene3 = (aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFScene3 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene3)) * (dblYearlyAMCforYieldFund) * dblYearlyGIC + aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene3
                    End If

                    ' This splits the month's RGF charge, net of its tax, into a management
                    ' part and a guarantee part by the ratio of the two monthly rates.
                    ' Example: 0.001041142 / 0.001249245 is about 0.8334. The guarantee share
                    ' below is 0.000208312 / 0.001249245, about 0.1668. Together the two parts
                    ' come to about the whole charge.
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForRGFScene1 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFScene1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene1) * (dblAnnualAMC1YieldFund / DblAnnualGuaranteeCharge)
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForRGFScene2 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFScene2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene2) * (dblAnnualAMC1YieldFund / DblAnnualGuaranteeCharge)
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForRGFScene3 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFScene3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene3) * (dblAnnualAMC1YieldFund / DblAnnualGuaranteeCharge)

                    If i = 1 And j = 1 Then
                        ' The yield leg charges dblAnnualAMC1YieldFund directly on the yield
                        ' fund's base and adds no tax.
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForRGFYeildScene1 = ((aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild - (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene1)) * (dblYearlyAMCforFund3) * (dblAnnualAMC1YieldFund))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForRGFYeildScene2 = ((aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild - (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene2)) * (dblYearlyAMCforFund7) * (dblAnnualAMC1YieldFund))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForRGFYeildScene3 = ((aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild - (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene3)) * (dblYearlyAMCforYieldFund) * (dblAnnualAMC1YieldFund))
                    ElseIf j = 1 Then
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForRGFYeildScene1 = ((aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFYieldScene1 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene1)) * (dblYearlyAMCforFund3) * (dblAnnualAMC1YieldFund))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForRGFYeildScene2 = ((aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFYieldScene2 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene2)) * (dblYearlyAMCforFund7) * (dblAnnualAMC1YieldFund))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForRGFYeildScene3 = ((aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFYieldScene3 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene3)) * (dblYearlyAMCforYieldFund) * (dblAnnualAMC1YieldFund))
                    Else
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForRGFYeildScene1 = ((aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFYieldScene1 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene1)) * (dblYearlyAMCforFund3) * (dblAnnualAMC1YieldFund))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForRGFYeildScene2 = ((aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFYieldScene2 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene2)) * (dblYearlyAMCforFund7) * (dblAnnualAMC1YieldFund))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForRGFYeildScene3 = ((aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFYieldScene3 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene3)) * (dblYearlyAMCforYieldFund) * (dblAnnualAMC1YieldFund))
                    End If

                    ' This is the guarantee share of the RGF charge, from the same split as
                    ' the management share above.
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).GuranteedChargeScene1 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFScene1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene1) * (dblAnnualServicCharge / DblAnnualGuaranteeCharge)
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).GuranteedChargeScene2 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFScene2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene2) * (dblAnnualServicCharge / DblAnnualGuaranteeCharge)
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).GuranteedChargeScene3 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFScene3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene3) * (dblAnnualServicCharge / DblAnnualGuaranteeCharge)
                Else
                    ' Outside the RGF window these charges are zeroed, so the year totals and
                    ' the management sum take nothing for the RGF fund. The RGF fund value
                    ' itself is zeroed further down.
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene1 = 0
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene2 = 0
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene3 = 0
                    dblCumRGFAMFCServicetaxforFund3M1 = 0
                    dblCumRGFAMFCServicetaxforFund3M2 = 0
                    dblCumRGFAMFCServicetaxforFund3M3 = 0
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForRGFScene1 = 0
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForRGFScene2 = 0
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForRGFScene3 = 0
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).GuranteedChargeScene1 = 0
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).GuranteedChargeScene2 = 0
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).GuranteedChargeScene3 = 0
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForRGFYeildScene1 = 0
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForRGFYeildScene2 = 0
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForRGFYeildScene3 = 0
                End If
                ' These totals are added in both branches. Outside the window the zeroed values
                ' add nothing, and the yearly row rounds the total.
                objEBIOutputParametersTotal.GuranteedChargeScene1 += aobjEBIOutputParametersMonthly(i - 1, j - 1).GuranteedChargeScene1 ''yearly total 
                objEBIOutputParametersTotal.GuranteedChargeScene2 += aobjEBIOutputParametersMonthly(i - 1, j - 1).GuranteedChargeScene2 ''yearly total 
                objEBIOutputParametersTotal.GuranteedChargeScene3 += aobjEBIOutputParametersMonthly(i - 1, j - 1).GuranteedChargeScene3 ''yearly total 
                ' This repeats the window test used for the RGF charges. The other fund is
                ' therefore treated as a separate fund in exactly the months in which the RGF
                ' charges were worked out.
                If EbiInput.RGF And i <= CDbl(cmbRGFTranch.SelectedItem.ToString) Then
                    If i = 1 And j = 1 Then
                        ' In the first month with RGF on, the other fund has no charge and no
                        ' value. The month's allocation is passed only to the RGF fund value
                        ' further down.
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene1 = 0
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene2 = 0
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene3 = 0
                        ' dblFMCForFXorLC2 and 3 are not assigned here. In the first month of a
                        ' run they still hold 0 from their declaration, so all three scenes'
                        ' management tax for that month is 0.
                        dblFMCForFXorLC1 = 0
                    ElseIf j = 1 Then
                        ' The minus around (charges - RGFChargesScene1) adds RGFChargesScene1
                        ' back to the other fund's base. Here the base is the other fund
                        ' alone, dblFXorLCFund, and not the total fund.
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene1 = ((aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblFXorLCFund1 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene1 + aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene1 + aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene1)) * (dblYearlyAMCforFund3) * (dblAnnualAMC1))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene2 = ((aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblFXorLCFund2 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene2 + aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene2 + aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene2)) * (dblYearlyAMCforFund7) * (dblAnnualAMC1))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene3 = ((aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblFXorLCFund3 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene3 + aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene3 + aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene3)) * (dblYearlyAMCforYieldFund) * (dblAnnualAMC1))
                        ' dblFMCForFXorLC keeps the grown base before the charge rate is
                        ' applied, so that the service tax on the charge can be worked out
                        ' from it below.
                        dblFMCForFXorLC1 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblFXorLCFund1 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene1 + aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene1 + aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene1)) * (dblYearlyAMCforFund3)
                        dblFMCForFXorLC2 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblFXorLCFund2 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene2 + aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene2 + aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene2)) * (dblYearlyAMCforFund7)
                        dblFMCForFXorLC3 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblFXorLCFund3 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene3 + aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene3 + aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene3)) * (dblYearlyAMCforYieldFund)
                    Else
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene1 = ((aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblFXorLCFund1 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene1 + aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene1 + aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene1)) * (dblYearlyAMCforFund3) * (dblAnnualAMC1))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene2 = ((aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblFXorLCFund2 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene2 + aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene2 + aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene2)) * (dblYearlyAMCforFund7) * (dblAnnualAMC1))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene3 = ((aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblFXorLCFund3 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene3 + aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene3 + aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene3)) * (dblYearlyAMCforYieldFund) * (dblAnnualAMC1))
                        dblFMCForFXorLC1 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblFXorLCFund1 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene1 + aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene1 + aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene1)) * (dblYearlyAMCforFund3)
                        dblFMCForFXorLC2 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblFXorLCFund2 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene2 + aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene2 + aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene2)) * (dblYearlyAMCforFund7)
                        dblFMCForFXorLC3 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblFXorLCFund3 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene3 + aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene3 + aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene3)) * (dblYearlyAMCforYieldFund)
                    End If
                Else
                    ' Outside the RGF window the base is the whole previous month's fund,
                    ' dblPrevFundValue, and not just the other fund. Once the window ends, the
                    ' last RGF value and any earlier additions therefore become part of the
                    ' other fund.
                    If i = 1 And j = 1 Then
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene1 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblPrevFundValue1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge) * (dblYearlyAMCforFund3) * (dblAnnualAMC1)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene2 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblPrevFundValue2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge) * (dblYearlyAMCforFund7) * (dblAnnualAMC1)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene3 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblPrevFundValue3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge) * (dblYearlyAMCforYieldFund) * (dblAnnualAMC1)
                        dblFMCForFXorLC1 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblPrevFundValue1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge) * (dblYearlyAMCforFund3)
                        dblFMCForFXorLC2 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblPrevFundValue2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge) * (dblYearlyAMCforFund7)
                        dblFMCForFXorLC3 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblPrevFundValue3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge) * (dblYearlyAMCforYieldFund)
                    ElseIf j = 1 Then
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene1 = (dblPrevFundValue1 + aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment - aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge) * (dblYearlyAMCforFund3) * (dblAnnualAMC1)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene2 = (dblPrevFundValue2 + aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment - aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge) * (dblYearlyAMCforFund7) * (dblAnnualAMC1)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene3 = (dblPrevFundValue3 + aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment - aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge) * (dblYearlyAMCforYieldFund) * (dblAnnualAMC1)
                        dblFMCForFXorLC1 = (dblPrevFundValue1 + aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment - aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge) * (dblYearlyAMCforFund3)
                        dblFMCForFXorLC2 = (dblPrevFundValue2 + aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment - aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge) * (dblYearlyAMCforFund7)
                        dblFMCForFXorLC3 = (dblPrevFundValue3 + aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment - aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge) * (dblYearlyAMCforYieldFund)
                    Else
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene1 = (dblPrevFundValue1 + aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment - aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge) * (dblYearlyAMCforFund3) * (dblAnnualAMC1)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene2 = (dblPrevFundValue2 + aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment - aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge) * (dblYearlyAMCforFund7) * (dblAnnualAMC1)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene3 = (dblPrevFundValue3 + aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment - aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge) * (dblYearlyAMCforYieldFund) * (dblAnnualAMC1)
                        dblFMCForFXorLC1 = (dblPrevFundValue1 + aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment - aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge) * (dblYearlyAMCforFund3)
                        dblFMCForFXorLC2 = (dblPrevFundValue2 + aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment - aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge) * (dblYearlyAMCforFund7)
                        dblFMCForFXorLC3 = (dblPrevFundValue3 + aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment - aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge) * (dblYearlyAMCforYieldFund)
                    End If
                End If
                ' This is tax on the other fund's management charge. It is 0 when the tax
                ' factor is 1.
                aobjEBIOutputParametersMonthly(i - 1, j - 1).FCMServiceTaxScene1 = dblFMCForFXorLC1 * DblMonthlyAmcForRGF * (dblServiceTaxFactor - 1)
                aobjEBIOutputParametersMonthly(i - 1, j - 1).FCMServiceTaxScene2 = dblFMCForFXorLC2 * DblMonthlyAmcForRGF * (dblServiceTaxFactor - 1)
                aobjEBIOutputParametersMonthly(i - 1, j - 1).FCMServiceTaxScene3 = dblFMCForFXorLC3 * DblMonthlyAmcForRGF * (dblServiceTaxFactor - 1)

                objEBIOutputParametersTotal.FCMServiceTaxScene1 += aobjEBIOutputParametersMonthly(i - 1, j - 1).FCMServiceTaxScene1 ''Total
                objEBIOutputParametersTotal.FCMServiceTaxScene2 += aobjEBIOutputParametersMonthly(i - 1, j - 1).FCMServiceTaxScene2 ''Total
                objEBIOutputParametersTotal.FCMServiceTaxScene3 += aobjEBIOutputParametersMonthly(i - 1, j - 1).FCMServiceTaxScene3 ''Total

                ' FCMServiceTax is added into FMCForFXorLC, which is the amount taken off the
                ' other fund further down. It is then subtracted again for
                ' FundManagementCharge. So the reported management charge excludes the tax
                ' while the fund still bears it. Keep this order, because the fund value step
                ' reads FMCForFXorLC after these lines.
                aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene1 = aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene1 + aobjEBIOutputParametersMonthly(i - 1, j - 1).FCMServiceTaxScene1
                aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene2 = aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene2 + aobjEBIOutputParametersMonthly(i - 1, j - 1).FCMServiceTaxScene2
                aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene3 = aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene3 + aobjEBIOutputParametersMonthly(i - 1, j - 1).FCMServiceTaxScene3
                ' The reported management charge is the RGF management share plus the other fund's
                ' charge, without the other fund's tax.
                aobjEBIOutputParametersMonthly(i - 1, j - 1).FundManagementChargeScene1 = aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForRGFScene1 + aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).FCMServiceTaxScene1
                aobjEBIOutputParametersMonthly(i - 1, j - 1).FundManagementChargeScene2 = aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForRGFScene2 + aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).FCMServiceTaxScene2
                aobjEBIOutputParametersMonthly(i - 1, j - 1).FundManagementChargeScene3 = aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForRGFScene3 + aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).FCMServiceTaxScene3

                objEBIOutputParametersTotal.FundManagementChargeScene1 += aobjEBIOutputParametersMonthly(i - 1, j - 1).FundManagementChargeScene1 ''For yearley total
                objEBIOutputParametersTotal.FundManagementChargeScene2 += aobjEBIOutputParametersMonthly(i - 1, j - 1).FundManagementChargeScene2 ''For yearley total
                objEBIOutputParametersTotal.FundManagementChargeScene3 += aobjEBIOutputParametersMonthly(i - 1, j - 1).FundManagementChargeScene3 ''For yearley total

                'total charge scene 1,2, and 3

                aobjEBIOutputParametersMonthly(i - 1, j - 1).TotalChargeScene1 = aobjEBIOutputParametersMonthly(i - 1, j - 1).PremiumAllocationCharge + aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge + aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene1 + aobjEBIOutputParametersMonthly(i - 1, j - 1).GuranteedChargeScene1 + aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene1 + objEBIOutputParametersTotal.FundManagementChargeScene1
                aobjEBIOutputParametersMonthly(i - 1, j - 1).TotalChargeScene2 = aobjEBIOutputParametersMonthly(i - 1, j - 1).PremiumAllocationCharge + aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge + aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene2 + aobjEBIOutputParametersMonthly(i - 1, j - 1).GuranteedChargeScene2 + aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene2 + objEBIOutputParametersTotal.FundManagementChargeScene2
                aobjEBIOutputParametersMonthly(i - 1, j - 1).TotalChargeScene3 = aobjEBIOutputParametersMonthly(i - 1, j - 1).PremiumAllocationCharge + aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge + aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene3 + aobjEBIOutputParametersMonthly(i - 1, j - 1).GuranteedChargeScene3 + aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene3 + objEBIOutputParametersTotal.FundManagementChargeScene3
                ' The yearly TotalCharge is the sum of these twelve monthly totals.
                objEBIOutputParametersTotal.TotalChargeScene1 += aobjEBIOutputParametersMonthly(i - 1, j - 1).TotalChargeScene1 ''For yearley total
                objEBIOutputParametersTotal.TotalChargeScene2 += aobjEBIOutputParametersMonthly(i - 1, j - 1).TotalChargeScene2 ''For yearley total
                objEBIOutputParametersTotal.TotalChargeScene3 += aobjEBIOutputParametersMonthly(i - 1, j - 1).TotalChargeScene3 ''For yearley total

                ' In the same window, the other fund grows from its own carried value. Outside it,
                ' the other fund grows from the whole previous fund.
                If EbiInput.RGF And i <= CDbl(cmbRGFTranch.SelectedItem.ToString) Then
                    If i = 1 And j = 1 Then
                        ' In the first month with RGF on, the whole allocation goes to the RGF
                        ' fund. The other fund's charge leg and yield leg both start at 0.
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene1 = 0
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene2 = 0
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene3 = 0
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCYieldScene1 = 0
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCYieldScene2 = 0
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCYieldScene3 = 0
                    ElseIf j = 1 Then
                        ' Inside the RGF window the other fund's value is the allocation plus
                        ' the other fund, less admin and mortality with the RGF charges added
                        ' back, grown by the scene's factor.
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene1 = (((aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblFXorLCFund1 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge + aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene1)) * (dblYearlyAMCforFund3)))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene2 = (((aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblFXorLCFund2 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge + aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene2)) * (dblYearlyAMCforFund7)))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene3 = (((aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblFXorLCFund3 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge + aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene3)) * (dblYearlyAMCforYieldFund)))
                        ' The third argument is 0, 1 or 2 for scenes 1, 2 and 3.
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCYieldScene1 = EBIParameters.GetFundValueAsPerFMCForYieldforLSWII(2, 1, 0, (dblOtherCharge - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene1), 0, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, dblAnnualAMC1, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForFXorLCYieldScene1, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForYieldScene1, dblAnnualAMC1, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).TopUp)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCYieldScene2 = EBIParameters.GetFundValueAsPerFMCForYieldforLSWII(2, 1, 1, (dblOtherCharge - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene2), 0, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, dblAnnualAMC1, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForFXorLCYieldScene2, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForYieldScene2, dblAnnualAMC1, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).TopUp)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCYieldScene3 = EBIParameters.GetFundValueAsPerFMCForYieldforLSWII(2, 1, 2, (dblOtherCharge - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene3), 0, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, dblAnnualAMC1, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForFXorLCYieldScene3, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForYieldScene3, dblAnnualAMC1, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).TopUp)
                    Else
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene1 = (((aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblFXorLCFund1 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge + aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene1)) * (dblYearlyAMCforFund3)))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene2 = (((aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblFXorLCFund2 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge + aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene2)) * (dblYearlyAMCforFund7)))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene3 = (((aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblFXorLCFund3 - (aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge + aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene3)) * (dblYearlyAMCforYieldFund)))
                        ' Later months in the window pass j as the first argument. Month 1 of a
                        ' later year passes 2 in that position.
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCYieldScene1 = EBIParameters.GetFundValueAsPerFMCForYieldforLSWII(j, 1, 0, (dblOtherCharge - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene1), 0, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, dblAnnualAMC1, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForFXorLCYieldScene1, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForYieldScene1, dblAnnualAMC1, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).TopUp)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCYieldScene2 = EBIParameters.GetFundValueAsPerFMCForYieldforLSWII(j, 1, 1, (dblOtherCharge - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene2), 0, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, dblAnnualAMC1, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForFXorLCYieldScene2, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForYieldScene2, dblAnnualAMC1, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).TopUp)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCYieldScene3 = EBIParameters.GetFundValueAsPerFMCForYieldforLSWII(j, 1, 2, (dblOtherCharge - aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene3), 0, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, dblAnnualAMC1, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForFXorLCYieldScene3, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForYieldScene3, dblAnnualAMC1, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).TopUp)
                    End If
                Else
                    If i = 1 And j = 1 Then
                        ' In the first month without RGF, the allocation less admin, mortality and
                        ' rider charges is grown. dblPrevFundValue is still 0 at this point. The
                        ' yield call passes i, which is 1 here, and 0 for both previous values.
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene1 = (((aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblPrevFundValue1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge)) * (dblYearlyAMCforFund3))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene2 = (((aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblPrevFundValue2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge)) * (dblYearlyAMCforFund7))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene3 = (((aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + dblPrevFundValue3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge)) * (dblYearlyAMCforYieldFund))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCYieldScene1 = EBIParameters.GetFundValueAsPerFMCForYieldforLSWII(i, 1, 0, dblOtherCharge, 0, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, dblAnnualAMC1, 0, 0, dblAnnualAMC1, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).TopUp)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCYieldScene2 = EBIParameters.GetFundValueAsPerFMCForYieldforLSWII(i, 1, 1, dblOtherCharge, 0, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, dblAnnualAMC1, 0, 0, dblAnnualAMC1, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).TopUp)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCYieldScene3 = EBIParameters.GetFundValueAsPerFMCForYieldforLSWII(i, 1, 2, dblOtherCharge, 0, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, dblAnnualAMC1, 0, 0, dblAnnualAMC1, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).TopUp)
                    ElseIf j = 1 Then
                        ' The previous year's month-12 total read here is the same value that
                        ' dblPrevFundValue holds at this point.
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene1 = (((aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueScene1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge)) * (dblYearlyAMCforFund3))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene2 = (((aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueScene2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge)) * (dblYearlyAMCforFund7))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene3 = (((aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueScene3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge)) * (dblYearlyAMCforYieldFund))
                        ' Outside the window the yield leg passes the previous total yield fund in
                        ' both previous-value positions. Inside the window it passes the other
                        ' fund and the total separately.
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCYieldScene1 = EBIParameters.GetFundValueAsPerFMCForYieldforLSWII(2, 1, 0, dblOtherCharge, 0, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, dblAnnualAMC1, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForYieldScene1, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForYieldScene1, dblAnnualAMC1, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).TopUp)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCYieldScene2 = EBIParameters.GetFundValueAsPerFMCForYieldforLSWII(2, 1, 1, dblOtherCharge, 0, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, dblAnnualAMC1, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForYieldScene2, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForYieldScene2, dblAnnualAMC1, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).TopUp)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCYieldScene3 = EBIParameters.GetFundValueAsPerFMCForYieldforLSWII(2, 1, 2, dblOtherCharge, 0, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, dblAnnualAMC1, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForYieldScene3, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForYieldScene3, dblAnnualAMC1, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).TopUp)
                    Else
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene1 = (((aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueScene1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge)) * (dblYearlyAMCforFund3))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene2 = (((aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueScene2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge)) * (dblYearlyAMCforFund7))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene3 = (((aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment + aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueScene3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge)) * (dblYearlyAMCforYieldFund))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCYieldScene1 = EBIParameters.GetFundValueAsPerFMCForYieldforLSWII(j, 1, 0, (dblOtherCharge), 0, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, dblAnnualAMC1, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForYieldScene1, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForYieldScene1, dblAnnualAMC1, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).TopUp)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCYieldScene2 = EBIParameters.GetFundValueAsPerFMCForYieldforLSWII(j, 1, 1, (dblOtherCharge), 0, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, dblAnnualAMC1, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForYieldScene2, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForYieldScene2, dblAnnualAMC1, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).TopUp)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCYieldScene3 = EBIParameters.GetFundValueAsPerFMCForYieldforLSWII(j, 1, 2, (dblOtherCharge), 0, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, dblAnnualAMC1, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForYieldScene3, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForYieldScene3, dblAnnualAMC1, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).TopUp)
                    End If
                End If
                ' The other fund's management charge, including its tax, comes off after
                ' growth.
                aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene1 = aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene1
                aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene2 = aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene2
                aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene3 = aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene3 - aobjEBIOutputParametersMonthly(i - 1, j - 1).FMCForFXorLCScene3
                ' These are updated in every month, but only the formulas inside the RGF window
                ' read them. Outside it the base comes from dblPrevFundValue.
                dblFXorLCFund1 = aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene1
                dblFXorLCFund2 = aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene2
                dblFXorLCFund3 = aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene3

                ' The ledger keeps separate units for scenes 1 and 2 and their two yield legs.
                ' Scene 3 has no ledger.
                If EbiInput.RGF Then

                    ' This unit ledger runs whenever RGF is on. It is bounded by
                    ' EbiInput.RGFTerm, not by the tranche chosen in cmbRGFTranch. Units are
                    ' bought only in the first month of the policy, at an opening NAV of 10.
                    ' After that, units only go down by charges.
                    If i = 1 And j = 1 Then
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAV1 = 10
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAV2 = 10
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAVYield1 = 10
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAVYield2 = 10
                    ElseIf j = 1 Then
                        ' Past RGFTerm every NAV is 0. Each division by OpeningNAV below
                        ' therefore sits in a branch that only runs while i is at most
                        ' RGFTerm.
                        If i > EbiInput.RGFTerm Then
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAV1 = 0
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAV2 = 0
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAVYield1 = 0
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAVYield2 = 0
                        Else
                            ' Within RGFTerm each opening NAV is last month's closing NAV. In
                            ' month 1 it is read from month 12 of the previous year.
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAV1 = aobjEBIOutputParametersMonthly(i - 2, 11).ClosingNAV1
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAV2 = aobjEBIOutputParametersMonthly(i - 2, 11).ClosingNAV2
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAVYield1 = aobjEBIOutputParametersMonthly(i - 2, 11).ClosingNAVYield1
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAVYield2 = aobjEBIOutputParametersMonthly(i - 2, 11).ClosingNAVYield2
                        End If
                    Else
                        If i > EbiInput.RGFTerm Then
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAV1 = 0
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAV2 = 0
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAVYield1 = 0
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAVYield2 = 0
                        Else
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAV1 = aobjEBIOutputParametersMonthly(i - 1, j - 2).ClosingNAV1
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAV2 = aobjEBIOutputParametersMonthly(i - 1, j - 2).ClosingNAV2
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAVYield1 = aobjEBIOutputParametersMonthly(i - 1, j - 2).ClosingNAVYield1
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAVYield2 = aobjEBIOutputParametersMonthly(i - 1, j - 2).ClosingNAVYield2
                        End If
                    End If
                    ' Each month the NAV grows by the scenario's factor, less the guarantee
                    ' charge grossed up by service tax. Example with tax on: 1 - 0.00124924 *
                    ' 1.1236 keeps 0.998596 of the grown NAV. The literals equal
                    ' dblYearlyAMCforFund3 and dblYearlyAMCforFund7, so change them together.
                    ' The yield NAVs take dblAnnualAMC1YieldFund without tax.
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).ClosingNAV1 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAV1 * 1.004867550565343 * (1 - (dblYearlyGIC * dblServiceTaxFactor)))
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).ClosingNAV2 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAV2 * 1.0079741404289038 * (1 - (dblYearlyGIC * dblServiceTaxFactor)))
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).ClosingNAVYield1 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAVYield1 * 1.004867550565343 * (1 - dblAnnualAMC1YieldFund))
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).ClosingNAVYield2 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAVYield2 * 1.0079741404289038 * (1 - dblAnnualAMC1YieldFund))

                    If i = 1 And j = 1 Then
                        ' The whole first-month allocation, top-up included, buys the units. Later
                        ' months record 0 allocated.
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).TotalAllocatedPremiumRGF1 = aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).TotalAllocatedPremiumRGF2 = aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).TotalAllocatedPremiumRGFYield1 = aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).TotalAllocatedPremiumRGFYield2 = aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild
                        ' Example: an allocation of 98000 at NAV 10 buys 9800 units.
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).UnitsAllocated1 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).TotalAllocatedPremiumRGF1) / aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAV1
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).UnitsAllocated2 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).TotalAllocatedPremiumRGF2) / aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAV2
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).UnitsAllocatedYield1 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).TotalAllocatedPremiumRGFYield1) / aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAVYield1
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).UnitsAllocatedYield2 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).TotalAllocatedPremiumRGFYield2) / aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAVYield2
                    Else
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).TotalAllocatedPremiumRGF1 = 0
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).TotalAllocatedPremiumRGF2 = 0
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).TotalAllocatedPremiumRGFYield1 = 0
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).TotalAllocatedPremiumRGFYield2 = 0
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).UnitsAllocated1 = 0
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).UnitsAllocated2 = 0
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).UnitsAllocatedYield1 = 0
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).UnitsAllocatedYield2 = 0
                    End If
                    If i > EbiInput.RGFTerm Then
                        ' Past RGFTerm the charges are 0, so no units are cancelled once the
                        ' ledger has ended.
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).Monthly_charge1 = 0
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).Monthly_charge2 = 0
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).Monthly_chargeYield1 = 0
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).Monthly_chargeYield2 = 0
                    Else
                        If (i = 1 And j = 1) Then
                            ' In the first month the whole admin and mortality charge falls on the
                            ' ledger, because the RGF fund then holds the whole allocation.
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).Monthly_charge1 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge + aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene1)
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).Monthly_charge2 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge + aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene2)
                            ' The yield legs take the admin charge without tax and no
                            ' mortality charge.
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).Monthly_chargeYield1 = aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge / dblServiceTaxFactor
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).Monthly_chargeYield2 = aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge / dblServiceTaxFactor
                        ElseIf j = 1 Then

                            ' Only the RGF fund's share of the policy carries the admin and
                            ' mortality charges in this ledger. The share is last month's RGF
                            ' value over last month's RGF and other fund values plus this
                            ' month's allocation. Example: RGF 60000, other fund 30000 and
                            ' allocation 10000 take 60% of the charges.
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).Monthly_charge1 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge + aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene1) * (((aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFScene1)) / (aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFScene1 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForFXorLCScene1 + aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment))
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).Monthly_charge2 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge + aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene2) * (((aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFScene2)) / (aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFScene2 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForFXorLCScene2 + aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment))
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).Monthly_chargeYield1 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge / dblServiceTaxFactor) * (((aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFYieldScene1)) / (aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFYieldScene1 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForFXorLCYieldScene1 + aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild))
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).Monthly_chargeYield2 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge / dblServiceTaxFactor) * (((aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFYieldScene2)) / (aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFYieldScene2 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForFXorLCYieldScene2 + aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild))
                        Else
                            ' Later months in the same year use the month before for the RGF
                            ' share.
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).Monthly_charge1 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge + aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene1) * (((aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFScene1)) / (aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFScene1 + aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForFXorLCScene1 + aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment))
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).Monthly_charge2 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge + aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene2) * (((aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFScene2)) / (aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFScene2 + aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForFXorLCScene2 + aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment))
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).Monthly_chargeYield1 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge / dblServiceTaxFactor) * (((aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFYieldScene1)) / (aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFYieldScene1 + aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForFXorLCYieldScene1 + aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild))
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).Monthly_chargeYield2 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).PolicyAdminCharge / dblServiceTaxFactor) * (((aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFYieldScene2)) / (aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFYieldScene2 + aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForFXorLCYieldScene2 + aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild))
                        End If
                    End If
                    If i > EbiInput.RGFTerm Then
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).ChargesInUnits1 = 0
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).ChargesInUnits2 = 0
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).ChargesInUnitsYield1 = 0
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).ChargesInUnitsYield2 = 0
                    Else
                        ' Charges are turned into units at the month's opening NAV. Example: a
                        ' 500 charge at NAV 10 cancels 50 units.
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).ChargesInUnits1 = aobjEBIOutputParametersMonthly(i - 1, j - 1).Monthly_charge1 / aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAV1
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).ChargesInUnits2 = aobjEBIOutputParametersMonthly(i - 1, j - 1).Monthly_charge2 / aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAV2
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).ChargesInUnitsYield1 = aobjEBIOutputParametersMonthly(i - 1, j - 1).Monthly_chargeYield1 / aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAVYield1
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).ChargesInUnitsYield2 = aobjEBIOutputParametersMonthly(i - 1, j - 1).Monthly_chargeYield2 / aobjEBIOutputParametersMonthly(i - 1, j - 1).OpeningNAVYield2
                    End If
                    If i > EbiInput.RGFTerm Then
                        ' Past RGFTerm the units are 0, so the Final_FV values below are 0 as
                        ' well.
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FinalUnits1 = 0
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FinalUnits2 = 0
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FinalUnitsYield1 = 0
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FinalUnitsYield2 = 0
                    Else
                        If (i = 1 And j = 1) Then
                            ' In the first month, the units left are the units bought less the
                            ' charges in units.
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).FinalUnits1 = aobjEBIOutputParametersMonthly(i - 1, j - 1).UnitsAllocated1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).ChargesInUnits1
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).FinalUnits2 = aobjEBIOutputParametersMonthly(i - 1, j - 1).UnitsAllocated2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).ChargesInUnits2
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).FinalUnitsYield1 = aobjEBIOutputParametersMonthly(i - 1, j - 1).UnitsAllocatedYield1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).ChargesInUnitsYield1
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).FinalUnitsYield2 = aobjEBIOutputParametersMonthly(i - 1, j - 1).UnitsAllocatedYield2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).ChargesInUnitsYield2

                        ElseIf j = 1 Then
                            ' Units carry forward from month 12 of the previous year.
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).FinalUnits1 = aobjEBIOutputParametersMonthly(i - 2, 11).FinalUnits1 + aobjEBIOutputParametersMonthly(i - 1, j - 1).UnitsAllocated1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).ChargesInUnits1
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).FinalUnits2 = aobjEBIOutputParametersMonthly(i - 2, 11).FinalUnits2 + aobjEBIOutputParametersMonthly(i - 1, j - 1).UnitsAllocated2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).ChargesInUnits2
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).FinalUnitsYield1 = aobjEBIOutputParametersMonthly(i - 2, 11).FinalUnitsYield1 + aobjEBIOutputParametersMonthly(i - 1, j - 1).UnitsAllocatedYield1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).ChargesInUnitsYield1
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).FinalUnitsYield2 = aobjEBIOutputParametersMonthly(i - 2, 11).FinalUnitsYield2 + aobjEBIOutputParametersMonthly(i - 1, j - 1).UnitsAllocatedYield2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).ChargesInUnitsYield2
                        Else
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).FinalUnits1 = aobjEBIOutputParametersMonthly(i - 1, j - 2).FinalUnits1 + aobjEBIOutputParametersMonthly(i - 1, j - 1).UnitsAllocated1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).ChargesInUnits1
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).FinalUnits2 = aobjEBIOutputParametersMonthly(i - 1, j - 2).FinalUnits2 + aobjEBIOutputParametersMonthly(i - 1, j - 1).UnitsAllocated2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).ChargesInUnits2
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).FinalUnitsYield1 = aobjEBIOutputParametersMonthly(i - 1, j - 2).FinalUnitsYield1 + aobjEBIOutputParametersMonthly(i - 1, j - 1).UnitsAllocatedYield1 - aobjEBIOutputParametersMonthly(i - 1, j - 1).ChargesInUnitsYield1
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).FinalUnitsYield2 = aobjEBIOutputParametersMonthly(i - 1, j - 2).FinalUnitsYield2 + aobjEBIOutputParametersMonthly(i - 1, j - 1).UnitsAllocatedYield2 - aobjEBIOutputParametersMonthly(i - 1, j - 1).ChargesInUnitsYield2
                        End If
                    End If
                    ' This values the remaining units at the month's closing NAV.
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).Final_FV1 = aobjEBIOutputParametersMonthly(i - 1, j - 1).FinalUnits1 * aobjEBIOutputParametersMonthly(i - 1, j - 1).ClosingNAV1
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).Final_FV2 = aobjEBIOutputParametersMonthly(i - 1, j - 1).FinalUnits2 * aobjEBIOutputParametersMonthly(i - 1, j - 1).ClosingNAV2
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).Final_FVYield1 = aobjEBIOutputParametersMonthly(i - 1, j - 1).FinalUnitsYield1 * aobjEBIOutputParametersMonthly(i - 1, j - 1).ClosingNAVYield1
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).Final_FVYield2 = aobjEBIOutputParametersMonthly(i - 1, j - 1).FinalUnitsYield2 * aobjEBIOutputParametersMonthly(i - 1, j - 1).ClosingNAVYield2

                End If

                'Return of Garuntee Fund

                If EbiInput.RGF And i <= CDbl(cmbRGFTranch.SelectedItem.ToString) Then

                    ' The charge legs pass the annual guarantee rate, the charge-leg totals and
                    ' the month's RGFScene value. The yield legs pass dblAnnualAMC1YieldFund and
                    ' the yield totals, and no RGFScene value. The last argument is the tranche,
                    ' read again from cmbRGFTranch and parsed with Integer.Parse.
                    If i = 1 And j = 1 Then
                        ' The running RGF charge totals are passed in every month, together
                        ' with a first-month allocation read from row (0, 0).
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFScene1 = CDbl(EBIParameters.GetRGFFundValue1(i, j, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene1, 0, DblAnnualGuaranteeCharge, dblCumRGFFund3MonthsAMFC1, dblGuaranteedReturnFactor, aobjEBIOutputParametersMonthly(0, 0).AmountAvailableForInvestment, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFScene1, Integer.Parse(cmbRGFTranch.SelectedItem.ToString)))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFScene2 = CDbl(EBIParameters.GetRGFFundValue1(i, j, 1, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene2, 0, DblAnnualGuaranteeCharge, dblCumRGFFund3MonthsAMFC2, dblGuaranteedReturnFactor, aobjEBIOutputParametersMonthly(0, 0).AmountAvailableForInvestment, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFScene2, Integer.Parse(cmbRGFTranch.SelectedItem.ToString)))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFScene3 = CDbl(EBIParameters.GetRGFFundValue1(i, j, 2, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene3, 0, DblAnnualGuaranteeCharge, dblCumRGFFund3MonthsAMFC3, dblGuaranteedReturnFactor, aobjEBIOutputParametersMonthly(0, 0).AmountAvailableForInvestment, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFScene3, Integer.Parse(cmbRGFTranch.SelectedItem.ToString)))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFYieldScene1 = CDbl(EBIParameters.GetRGFFundValueYeild1(i, j, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene1, 0, dblAnnualAMC1YieldFund, dblCumRGFAMFCforFund3M1, dblGuaranteedReturnFactor, aobjEBIOutputParametersMonthly(0, 0).AmountAvailableForInvestmentYeild, Integer.Parse(cmbRGFTranch.SelectedItem.ToString)))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFYieldScene2 = CDbl(EBIParameters.GetRGFFundValueYeild1(i, j, 1, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene2, 0, dblAnnualAMC1YieldFund, dblCumRGFAMFCforFund3M2, dblGuaranteedReturnFactor, aobjEBIOutputParametersMonthly(0, 0).AmountAvailableForInvestmentYeild, Integer.Parse(cmbRGFTranch.SelectedItem.ToString)))
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFYieldScene3 = CDbl(EBIParameters.GetRGFFundValueYeild1(i, j, 2, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene3, 0, dblAnnualAMC1YieldFund, dblCumRGFAMFCforFund3M3, dblGuaranteedReturnFactor, aobjEBIOutputParametersMonthly(0, 0).AmountAvailableForInvestmentYeild, Integer.Parse(cmbRGFTranch.SelectedItem.ToString)))
                    Else
                        If j = 1 Then
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFScene1 = CDbl(EBIParameters.GetRGFFundValue1(i, j, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene1, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFScene1, DblAnnualGuaranteeCharge, dblCumRGFFund3MonthsAMFC1, dblGuaranteedReturnFactor, aobjEBIOutputParametersMonthly(0, 0).AmountAvailableForInvestmentYeild, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFScene1, Integer.Parse(cmbRGFTranch.SelectedItem.ToString)))
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFScene2 = CDbl(EBIParameters.GetRGFFundValue1(i, j, 1, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene2, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFScene2, DblAnnualGuaranteeCharge, dblCumRGFFund3MonthsAMFC2, dblGuaranteedReturnFactor, aobjEBIOutputParametersMonthly(0, 0).AmountAvailableForInvestmentYeild, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFScene2, Integer.Parse(cmbRGFTranch.SelectedItem.ToString)))
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFScene3 = CDbl(EBIParameters.GetRGFFundValue1(i, j, 2, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene3, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFScene3, DblAnnualGuaranteeCharge, dblCumRGFFund3MonthsAMFC3, dblGuaranteedReturnFactor, aobjEBIOutputParametersMonthly(0, 0).AmountAvailableForInvestmentYeild, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFScene3, Integer.Parse(cmbRGFTranch.SelectedItem.ToString)))
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFYieldScene1 = CDbl(EBIParameters.GetRGFFundValueYeild1(i, j, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene1, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFYieldScene1, dblAnnualAMC1YieldFund, dblCumRGFAMFCforFund3M1, dblGuaranteedReturnFactor, aobjEBIOutputParametersMonthly(0, 0).AmountAvailableForInvestmentYeild, Integer.Parse(cmbRGFTranch.SelectedItem.ToString)))
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFYieldScene2 = CDbl(EBIParameters.GetRGFFundValueYeild1(i, j, 1, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene2, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFYieldScene2, dblAnnualAMC1YieldFund, dblCumRGFAMFCforFund3M2, dblGuaranteedReturnFactor, aobjEBIOutputParametersMonthly(0, 0).AmountAvailableForInvestmentYeild, Integer.Parse(cmbRGFTranch.SelectedItem.ToString)))
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFYieldScene3 = CDbl(EBIParameters.GetRGFFundValueYeild1(i, j, 2, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene3, aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFYieldScene3, dblAnnualAMC1YieldFund, dblCumRGFAMFCforFund3M3, dblGuaranteedReturnFactor, aobjEBIOutputParametersMonthly(0, 0).AmountAvailableForInvestmentYeild, Integer.Parse(cmbRGFTranch.SelectedItem.ToString)))
                        Else
                            ' In later months of a year, the previous RGF value comes from the
                            ' month before in the same year.
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFScene1 = CDbl(EBIParameters.GetRGFFundValue1(i, j, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene1, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFScene1, DblAnnualGuaranteeCharge, dblCumRGFFund3MonthsAMFC1, dblGuaranteedReturnFactor, aobjEBIOutputParametersMonthly(0, 0).AmountAvailableForInvestment, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFScene1, Integer.Parse(cmbRGFTranch.SelectedItem.ToString)))
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFScene2 = CDbl(EBIParameters.GetRGFFundValue1(i, j, 1, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene2, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFScene2, DblAnnualGuaranteeCharge, dblCumRGFFund3MonthsAMFC2, dblGuaranteedReturnFactor, aobjEBIOutputParametersMonthly(0, 0).AmountAvailableForInvestment, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFScene2, Integer.Parse(cmbRGFTranch.SelectedItem.ToString)))
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFScene3 = CDbl(EBIParameters.GetRGFFundValue1(i, j, 2, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene3, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFScene3, DblAnnualGuaranteeCharge, dblCumRGFFund3MonthsAMFC3, dblGuaranteedReturnFactor, aobjEBIOutputParametersMonthly(0, 0).AmountAvailableForInvestment, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFScene3, Integer.Parse(cmbRGFTranch.SelectedItem.ToString)))
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFYieldScene1 = CDbl(EBIParameters.GetRGFFundValueYeild1(i, j, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene1, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFYieldScene1, dblAnnualAMC1YieldFund, dblCumRGFAMFCforFund3M1, dblGuaranteedReturnFactor, aobjEBIOutputParametersMonthly(0, 0).AmountAvailableForInvestmentYeild, Integer.Parse(cmbRGFTranch.SelectedItem.ToString)))
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFYieldScene2 = CDbl(EBIParameters.GetRGFFundValueYeild1(i, j, 1, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene2, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFYieldScene2, dblAnnualAMC1YieldFund, dblCumRGFAMFCforFund3M2, dblGuaranteedReturnFactor, aobjEBIOutputParametersMonthly(0, 0).AmountAvailableForInvestmentYeild, Integer.Parse(cmbRGFTranch.SelectedItem.ToString)))
                            aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFYieldScene3 = CDbl(EBIParameters.GetRGFFundValueYeild1(i, j, 2, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene3, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFYieldScene3, dblAnnualAMC1YieldFund, dblCumRGFAMFCforFund3M3, dblGuaranteedReturnFactor, aobjEBIOutputParametersMonthly(0, 0).AmountAvailableForInvestmentYeild, Integer.Parse(cmbRGFTranch.SelectedItem.ToString)))
                            ' In the last month of RGFTerm, scenes 1 and 2 and yield scenes 1
                            ' and 2 are computed a second time and replace the values just
                            ' set. This call passes the unit count from the NAV ledger where
                            ' the first month's allocation is passed otherwise, and 0 for the
                            ' running charge total. Scene 3 and yield scene 3 are called again
                            ' with their usual arguments. This month is only reached when
                            ' RGFTerm is not beyond the tranche in cmbRGFTranch. FinalUnits is
                            ' only filled while EbiInput.RGF is on, which holds inside this
                            ' branch.
                            If i = EbiInput.RGFTerm And j = 12 Then
                                aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFScene1 = CDbl(EBIParameters.GetRGFFundValue1(i, j, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene1, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFScene1, DblAnnualGuaranteeCharge, 0, dblGuaranteedReturnFactor, aobjEBIOutputParametersMonthly(i - 1, j - 1).FinalUnits1, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFScene1, Integer.Parse(cmbRGFTranch.SelectedItem.ToString)))
                                aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFScene2 = CDbl(EBIParameters.GetRGFFundValue1(i, j, 1, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene2, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFScene2, DblAnnualGuaranteeCharge, 0, dblGuaranteedReturnFactor, aobjEBIOutputParametersMonthly(i - 1, j - 1).FinalUnits2, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFScene2, Integer.Parse(cmbRGFTranch.SelectedItem.ToString)))
                                aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFScene3 = CDbl(EBIParameters.GetRGFFundValue1(i, j, 2, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestment, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesScene3, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFScene3, DblAnnualGuaranteeCharge, dblCumRGFFund3MonthsAMFC3, dblGuaranteedReturnFactor, aobjEBIOutputParametersMonthly(0, 0).AmountAvailableForInvestment, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFScene3, Integer.Parse(cmbRGFTranch.SelectedItem.ToString)))
                                aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFYieldScene1 = CDbl(EBIParameters.GetRGFFundValueYeild1(i, j, 0, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene1, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFYieldScene1, dblAnnualAMC1YieldFund, 0, dblGuaranteedReturnFactor, aobjEBIOutputParametersMonthly(i - 1, j - 1).FinalUnitsYield1, Integer.Parse(cmbRGFTranch.SelectedItem.ToString)))
                                aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFYieldScene2 = CDbl(EBIParameters.GetRGFFundValueYeild1(i, j, 1, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene2, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFYieldScene2, dblAnnualAMC1YieldFund, 0, dblGuaranteedReturnFactor, aobjEBIOutputParametersMonthly(i - 1, j - 1).FinalUnitsYield2, Integer.Parse(cmbRGFTranch.SelectedItem.ToString)))
                                aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFYieldScene3 = CDbl(EBIParameters.GetRGFFundValueYeild1(i, j, 2, aobjEBIOutputParametersMonthly(i - 1, j - 1).AmountAvailableForInvestmentYeild, aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFChargesForYieldScene3, aobjEBIOutputParametersMonthly(i - 1, j - 2).FundValueForRGFYieldScene3, dblAnnualAMC1YieldFund, dblCumRGFAMFCforFund3M3, dblGuaranteedReturnFactor, aobjEBIOutputParametersMonthly(0, 0).AmountAvailableForInvestmentYeild, Integer.Parse(cmbRGFTranch.SelectedItem.ToString)))
                            End If
                        End If
                    End If
                Else
                    ' Only the charge legs' RGF values are reset here. The yield legs' RGF fields
                    ' are not assigned in this branch.
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFScene1 = 0
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFScene2 = 0
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFScene3 = 0
                End If


                ' At the end of year 10 the addition is 2% of the average of eight quarter-end
                ' values. These are months 3, 6, 9 and 12 of years 9 and 10, at indexes 2, 5,
                ' 8 and 11. Example: an average of 200000 adds 4000. The yield legs average
                ' the other fund only.
                If i = 10 And j = 12 Then ' Only for Lump Sum Case We can take this condition
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundYieldScene1 = ((aobjEBIOutputParametersMonthly(i - 2, 2).FundValueForFXorLCYieldScene1 + aobjEBIOutputParametersMonthly(i - 2, 5).FundValueForFXorLCYieldScene1 + aobjEBIOutputParametersMonthly(i - 2, 8).FundValueForFXorLCYieldScene1 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForFXorLCYieldScene1 + aobjEBIOutputParametersMonthly(i - 1, 2).FundValueForFXorLCYieldScene1 + aobjEBIOutputParametersMonthly(i - 1, 5).FundValueForFXorLCYieldScene1 + aobjEBIOutputParametersMonthly(i - 1, 8).FundValueForFXorLCYieldScene1 + aobjEBIOutputParametersMonthly(i - 1, 11).FundValueForFXorLCYieldScene1) / 8) * 0.02
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundYieldScene2 = ((aobjEBIOutputParametersMonthly(i - 2, 2).FundValueForFXorLCYieldScene2 + aobjEBIOutputParametersMonthly(i - 2, 5).FundValueForFXorLCYieldScene2 + aobjEBIOutputParametersMonthly(i - 2, 8).FundValueForFXorLCYieldScene2 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForFXorLCYieldScene2 + aobjEBIOutputParametersMonthly(i - 1, 2).FundValueForFXorLCYieldScene2 + aobjEBIOutputParametersMonthly(i - 1, 5).FundValueForFXorLCYieldScene2 + aobjEBIOutputParametersMonthly(i - 1, 8).FundValueForFXorLCYieldScene2 + aobjEBIOutputParametersMonthly(i - 1, 11).FundValueForFXorLCYieldScene2) / 8) * 0.02
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundYieldScene3 = ((aobjEBIOutputParametersMonthly(i - 2, 2).FundValueForFXorLCYieldScene3 + aobjEBIOutputParametersMonthly(i - 2, 5).FundValueForFXorLCYieldScene3 + aobjEBIOutputParametersMonthly(i - 2, 8).FundValueForFXorLCYieldScene3 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForFXorLCYieldScene3 + aobjEBIOutputParametersMonthly(i - 1, 2).FundValueForFXorLCYieldScene3 + aobjEBIOutputParametersMonthly(i - 1, 5).FundValueForFXorLCYieldScene3 + aobjEBIOutputParametersMonthly(i - 1, 8).FundValueForFXorLCYieldScene3 + aobjEBIOutputParametersMonthly(i - 1, 11).FundValueForFXorLCYieldScene3) / 8) * 0.02

                ElseIf i > 10 And j = 12 Then

                    ' From year 11 the same eight-quarter average is taken at every year end,
                    ' so each quarter-end value counts in two consecutive years. The rate is
                    ' 0.75% when CmbPPo has its first item selected and 0.5% otherwise.
                    ' Example: an average of 200000 gives 1500 or 1000.
                    If CmbPPo.SelectedIndex = 0 Then
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundYieldScene1 = ((aobjEBIOutputParametersMonthly(i - 2, 2).FundValueForFXorLCYieldScene1 + aobjEBIOutputParametersMonthly(i - 2, 5).FundValueForFXorLCYieldScene1 + aobjEBIOutputParametersMonthly(i - 2, 8).FundValueForFXorLCYieldScene1 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForFXorLCYieldScene1 + aobjEBIOutputParametersMonthly(i - 1, 2).FundValueForFXorLCYieldScene1 + aobjEBIOutputParametersMonthly(i - 1, 5).FundValueForFXorLCYieldScene1 + aobjEBIOutputParametersMonthly(i - 1, 8).FundValueForFXorLCYieldScene1 + aobjEBIOutputParametersMonthly(i - 1, 11).FundValueForFXorLCYieldScene1) / 8) * (0.0075)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundYieldScene2 = ((aobjEBIOutputParametersMonthly(i - 2, 2).FundValueForFXorLCYieldScene2 + aobjEBIOutputParametersMonthly(i - 2, 5).FundValueForFXorLCYieldScene2 + aobjEBIOutputParametersMonthly(i - 2, 8).FundValueForFXorLCYieldScene2 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForFXorLCYieldScene2 + aobjEBIOutputParametersMonthly(i - 1, 2).FundValueForFXorLCYieldScene2 + aobjEBIOutputParametersMonthly(i - 1, 5).FundValueForFXorLCYieldScene2 + aobjEBIOutputParametersMonthly(i - 1, 8).FundValueForFXorLCYieldScene2 + aobjEBIOutputParametersMonthly(i - 1, 11).FundValueForFXorLCYieldScene2) / 8) * (0.0075)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundYieldScene3 = ((aobjEBIOutputParametersMonthly(i - 2, 2).FundValueForFXorLCYieldScene3 + aobjEBIOutputParametersMonthly(i - 2, 5).FundValueForFXorLCYieldScene3 + aobjEBIOutputParametersMonthly(i - 2, 8).FundValueForFXorLCYieldScene3 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForFXorLCYieldScene3 + aobjEBIOutputParametersMonthly(i - 1, 2).FundValueForFXorLCYieldScene3 + aobjEBIOutputParametersMonthly(i - 1, 5).FundValueForFXorLCYieldScene3 + aobjEBIOutputParametersMonthly(i - 1, 8).FundValueForFXorLCYieldScene3 + aobjEBIOutputParametersMonthly(i - 1, 11).FundValueForFXorLCYieldScene3) / 8) * (0.0075)

                    Else
                        ' The 0.5% rate applies to any selection other than the first, including
                        ' no selection, where SelectedIndex is -1.
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundYieldScene1 = ((aobjEBIOutputParametersMonthly(i - 2, 2).FundValueForFXorLCYieldScene1 + aobjEBIOutputParametersMonthly(i - 2, 5).FundValueForFXorLCYieldScene1 + aobjEBIOutputParametersMonthly(i - 2, 8).FundValueForFXorLCYieldScene1 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForFXorLCYieldScene1 + aobjEBIOutputParametersMonthly(i - 1, 2).FundValueForFXorLCYieldScene1 + aobjEBIOutputParametersMonthly(i - 1, 5).FundValueForFXorLCYieldScene1 + aobjEBIOutputParametersMonthly(i - 1, 8).FundValueForFXorLCYieldScene1 + aobjEBIOutputParametersMonthly(i - 1, 11).FundValueForFXorLCYieldScene1) / 8) * (0.005)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundYieldScene2 = ((aobjEBIOutputParametersMonthly(i - 2, 2).FundValueForFXorLCYieldScene2 + aobjEBIOutputParametersMonthly(i - 2, 5).FundValueForFXorLCYieldScene2 + aobjEBIOutputParametersMonthly(i - 2, 8).FundValueForFXorLCYieldScene2 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForFXorLCYieldScene2 + aobjEBIOutputParametersMonthly(i - 1, 2).FundValueForFXorLCYieldScene2 + aobjEBIOutputParametersMonthly(i - 1, 5).FundValueForFXorLCYieldScene2 + aobjEBIOutputParametersMonthly(i - 1, 8).FundValueForFXorLCYieldScene2 + aobjEBIOutputParametersMonthly(i - 1, 11).FundValueForFXorLCYieldScene2) / 8) * (0.005)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundYieldScene3 = ((aobjEBIOutputParametersMonthly(i - 2, 2).FundValueForFXorLCYieldScene3 + aobjEBIOutputParametersMonthly(i - 2, 5).FundValueForFXorLCYieldScene3 + aobjEBIOutputParametersMonthly(i - 2, 8).FundValueForFXorLCYieldScene3 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForFXorLCYieldScene3 + aobjEBIOutputParametersMonthly(i - 1, 2).FundValueForFXorLCYieldScene3 + aobjEBIOutputParametersMonthly(i - 1, 5).FundValueForFXorLCYieldScene3 + aobjEBIOutputParametersMonthly(i - 1, 8).FundValueForFXorLCYieldScene3 + aobjEBIOutputParametersMonthly(i - 1, 11).FundValueForFXorLCYieldScene3) / 8) * (0.005)

                    End If
                Else
                    ' Outside month 12 of year 10 and later years there is no yield addition.
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundYieldScene1 = 0
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundYieldScene2 = 0
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundYieldScene3 = 0
                End If

                ' These additions are totalled for the year but are not copied to the yearly row.
                objEBIOutputParametersTotal.AdditionToFundSceneYield1 += aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundYieldScene1
                objEBIOutputParametersTotal.AdditionToFundSceneYield2 += aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundYieldScene2
                objEBIOutputParametersTotal.AdditionToFundSceneYield3 += aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundYieldScene3

                ' This average includes the RGF fund values as well as the other fund, unlike
                ' the yield legs above.
                If i = 10 And j = 12 Then ' Only for Lump Sum Case We can take this condition
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundScene1 = ((aobjEBIOutputParametersMonthly(i - 2, 2).FundValueForFXorLCScene1 + aobjEBIOutputParametersMonthly(i - 2, 5).FundValueForFXorLCScene1 + aobjEBIOutputParametersMonthly(i - 2, 8).FundValueForFXorLCScene1 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForFXorLCScene1 + aobjEBIOutputParametersMonthly(i - 1, 2).FundValueForFXorLCScene1 + aobjEBIOutputParametersMonthly(i - 1, 5).FundValueForFXorLCScene1 + aobjEBIOutputParametersMonthly(i - 1, 8).FundValueForFXorLCScene1 + aobjEBIOutputParametersMonthly(i - 1, 11).FundValueForFXorLCScene1 + (aobjEBIOutputParametersMonthly(i - 2, 2).FundValueForRGFScene1 + aobjEBIOutputParametersMonthly(i - 2, 5).FundValueForRGFScene1 + aobjEBIOutputParametersMonthly(i - 2, 8).FundValueForRGFScene1 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFScene1 + aobjEBIOutputParametersMonthly(i - 1, 2).FundValueForRGFScene1 + aobjEBIOutputParametersMonthly(i - 1, 5).FundValueForRGFScene1 + aobjEBIOutputParametersMonthly(i - 1, 8).FundValueForRGFScene1 + aobjEBIOutputParametersMonthly(i - 1, 11).FundValueForRGFScene1)) / 8) * 0.02
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundScene2 = ((aobjEBIOutputParametersMonthly(i - 2, 2).FundValueForFXorLCScene2 + aobjEBIOutputParametersMonthly(i - 2, 5).FundValueForFXorLCScene2 + aobjEBIOutputParametersMonthly(i - 2, 8).FundValueForFXorLCScene2 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForFXorLCScene2 + aobjEBIOutputParametersMonthly(i - 1, 2).FundValueForFXorLCScene2 + aobjEBIOutputParametersMonthly(i - 1, 5).FundValueForFXorLCScene2 + aobjEBIOutputParametersMonthly(i - 1, 8).FundValueForFXorLCScene2 + aobjEBIOutputParametersMonthly(i - 1, 11).FundValueForFXorLCScene2 + (aobjEBIOutputParametersMonthly(i - 2, 2).FundValueForRGFScene2 + aobjEBIOutputParametersMonthly(i - 2, 5).FundValueForRGFScene2 + aobjEBIOutputParametersMonthly(i - 2, 8).FundValueForRGFScene2 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFScene2 + aobjEBIOutputParametersMonthly(i - 1, 2).FundValueForRGFScene2 + aobjEBIOutputParametersMonthly(i - 1, 5).FundValueForRGFScene2 + aobjEBIOutputParametersMonthly(i - 1, 8).FundValueForRGFScene2 + aobjEBIOutputParametersMonthly(i - 1, 11).FundValueForRGFScene2)) / 8) * 0.02
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundScene3 = ((aobjEBIOutputParametersMonthly(i - 2, 2).FundValueForFXorLCScene3 + aobjEBIOutputParametersMonthly(i - 2, 5).FundValueForFXorLCScene3 + aobjEBIOutputParametersMonthly(i - 2, 8).FundValueForFXorLCScene3 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForFXorLCScene3 + aobjEBIOutputParametersMonthly(i - 1, 2).FundValueForFXorLCScene3 + aobjEBIOutputParametersMonthly(i - 1, 5).FundValueForFXorLCScene3 + aobjEBIOutputParametersMonthly(i - 1, 8).FundValueForFXorLCScene3 + aobjEBIOutputParametersMonthly(i - 1, 11).FundValueForFXorLCScene3 + (aobjEBIOutputParametersMonthly(i - 2, 2).FundValueForRGFScene3 + aobjEBIOutputParametersMonthly(i - 2, 5).FundValueForRGFScene3 + aobjEBIOutputParametersMonthly(i - 2, 8).FundValueForRGFScene3 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFScene3 + aobjEBIOutputParametersMonthly(i - 1, 2).FundValueForRGFScene3 + aobjEBIOutputParametersMonthly(i - 1, 5).FundValueForRGFScene3 + aobjEBIOutputParametersMonthly(i - 1, 8).FundValueForRGFScene3 + aobjEBIOutputParametersMonthly(i - 1, 11).FundValueForRGFScene3)) / 8) * 0.02

                ElseIf i > 10 And j = 12 Then

                    ' The rate follows the same CmbPPo rule as the yield legs: 0.75% for the first
                    ' item, 0.5% otherwise.
                    If CmbPPo.SelectedIndex = 0 Then
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundScene1 = ((aobjEBIOutputParametersMonthly(i - 2, 2).FundValueForFXorLCScene1 + aobjEBIOutputParametersMonthly(i - 2, 5).FundValueForFXorLCScene1 + aobjEBIOutputParametersMonthly(i - 2, 8).FundValueForFXorLCScene1 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForFXorLCScene1 + aobjEBIOutputParametersMonthly(i - 1, 2).FundValueForFXorLCScene1 + aobjEBIOutputParametersMonthly(i - 1, 5).FundValueForFXorLCScene1 + aobjEBIOutputParametersMonthly(i - 1, 8).FundValueForFXorLCScene1 + aobjEBIOutputParametersMonthly(i - 1, 11).FundValueForFXorLCScene1 + (aobjEBIOutputParametersMonthly(i - 2, 2).FundValueForRGFScene1 + aobjEBIOutputParametersMonthly(i - 2, 5).FundValueForRGFScene1 + aobjEBIOutputParametersMonthly(i - 2, 8).FundValueForRGFScene1 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFScene1 + aobjEBIOutputParametersMonthly(i - 1, 2).FundValueForRGFScene1 + aobjEBIOutputParametersMonthly(i - 1, 5).FundValueForRGFScene1 + aobjEBIOutputParametersMonthly(i - 1, 8).FundValueForRGFScene1 + aobjEBIOutputParametersMonthly(i - 1, 11).FundValueForRGFScene1)) / 8) * (0.0075)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundScene2 = ((aobjEBIOutputParametersMonthly(i - 2, 2).FundValueForFXorLCScene2 + aobjEBIOutputParametersMonthly(i - 2, 5).FundValueForFXorLCScene2 + aobjEBIOutputParametersMonthly(i - 2, 8).FundValueForFXorLCScene2 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForFXorLCScene2 + aobjEBIOutputParametersMonthly(i - 1, 2).FundValueForFXorLCScene2 + aobjEBIOutputParametersMonthly(i - 1, 5).FundValueForFXorLCScene2 + aobjEBIOutputParametersMonthly(i - 1, 8).FundValueForFXorLCScene2 + aobjEBIOutputParametersMonthly(i - 1, 11).FundValueForFXorLCScene2 + (aobjEBIOutputParametersMonthly(i - 2, 2).FundValueForRGFScene2 + aobjEBIOutputParametersMonthly(i - 2, 5).FundValueForRGFScene2 + aobjEBIOutputParametersMonthly(i - 2, 8).FundValueForRGFScene2 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFScene2 + aobjEBIOutputParametersMonthly(i - 1, 2).FundValueForRGFScene2 + aobjEBIOutputParametersMonthly(i - 1, 5).FundValueForRGFScene2 + aobjEBIOutputParametersMonthly(i - 1, 8).FundValueForRGFScene2 + aobjEBIOutputParametersMonthly(i - 1, 11).FundValueForRGFScene2)) / 8) * (0.0075)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundScene3 = ((aobjEBIOutputParametersMonthly(i - 2, 2).FundValueForFXorLCScene3 + aobjEBIOutputParametersMonthly(i - 2, 5).FundValueForFXorLCScene3 + aobjEBIOutputParametersMonthly(i - 2, 8).FundValueForFXorLCScene3 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForFXorLCScene3 + aobjEBIOutputParametersMonthly(i - 1, 2).FundValueForFXorLCScene3 + aobjEBIOutputParametersMonthly(i - 1, 5).FundValueForFXorLCScene3 + aobjEBIOutputParametersMonthly(i - 1, 8).FundValueForFXorLCScene3 + aobjEBIOutputParametersMonthly(i - 1, 11).FundValueForFXorLCScene3 + (aobjEBIOutputParametersMonthly(i - 2, 2).FundValueForRGFScene3 + aobjEBIOutputParametersMonthly(i - 2, 5).FundValueForRGFScene3 + aobjEBIOutputParametersMonthly(i - 2, 8).FundValueForRGFScene3 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFScene3 + aobjEBIOutputParametersMonthly(i - 1, 2).FundValueForRGFScene3 + aobjEBIOutputParametersMonthly(i - 1, 5).FundValueForRGFScene3 + aobjEBIOutputParametersMonthly(i - 1, 8).FundValueForRGFScene3 + aobjEBIOutputParametersMonthly(i - 1, 11).FundValueForRGFScene3)) / 8) * (0.0075)
                    Else
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundScene1 = ((aobjEBIOutputParametersMonthly(i - 2, 2).FundValueForFXorLCScene1 + aobjEBIOutputParametersMonthly(i - 2, 5).FundValueForFXorLCScene1 + aobjEBIOutputParametersMonthly(i - 2, 8).FundValueForFXorLCScene1 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForFXorLCScene1 + aobjEBIOutputParametersMonthly(i - 1, 2).FundValueForFXorLCScene1 + aobjEBIOutputParametersMonthly(i - 1, 5).FundValueForFXorLCScene1 + aobjEBIOutputParametersMonthly(i - 1, 8).FundValueForFXorLCScene1 + aobjEBIOutputParametersMonthly(i - 1, 11).FundValueForFXorLCScene1 + (aobjEBIOutputParametersMonthly(i - 2, 2).FundValueForRGFScene1 + aobjEBIOutputParametersMonthly(i - 2, 5).FundValueForRGFScene1 + aobjEBIOutputParametersMonthly(i - 2, 8).FundValueForRGFScene1 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFScene1 + aobjEBIOutputParametersMonthly(i - 1, 2).FundValueForRGFScene1 + aobjEBIOutputParametersMonthly(i - 1, 5).FundValueForRGFScene1 + aobjEBIOutputParametersMonthly(i - 1, 8).FundValueForRGFScene1 + aobjEBIOutputParametersMonthly(i - 1, 11).FundValueForRGFScene1)) / 8) * (0.005)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundScene2 = ((aobjEBIOutputParametersMonthly(i - 2, 2).FundValueForFXorLCScene2 + aobjEBIOutputParametersMonthly(i - 2, 5).FundValueForFXorLCScene2 + aobjEBIOutputParametersMonthly(i - 2, 8).FundValueForFXorLCScene2 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForFXorLCScene2 + aobjEBIOutputParametersMonthly(i - 1, 2).FundValueForFXorLCScene2 + aobjEBIOutputParametersMonthly(i - 1, 5).FundValueForFXorLCScene2 + aobjEBIOutputParametersMonthly(i - 1, 8).FundValueForFXorLCScene2 + aobjEBIOutputParametersMonthly(i - 1, 11).FundValueForFXorLCScene2 + (aobjEBIOutputParametersMonthly(i - 2, 2).FundValueForRGFScene2 + aobjEBIOutputParametersMonthly(i - 2, 5).FundValueForRGFScene2 + aobjEBIOutputParametersMonthly(i - 2, 8).FundValueForRGFScene2 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFScene2 + aobjEBIOutputParametersMonthly(i - 1, 2).FundValueForRGFScene2 + aobjEBIOutputParametersMonthly(i - 1, 5).FundValueForRGFScene2 + aobjEBIOutputParametersMonthly(i - 1, 8).FundValueForRGFScene2 + aobjEBIOutputParametersMonthly(i - 1, 11).FundValueForRGFScene2)) / 8) * (0.005)
                        aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundScene3 = ((aobjEBIOutputParametersMonthly(i - 2, 2).FundValueForFXorLCScene3 + aobjEBIOutputParametersMonthly(i - 2, 5).FundValueForFXorLCScene3 + aobjEBIOutputParametersMonthly(i - 2, 8).FundValueForFXorLCScene3 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForFXorLCScene3 + aobjEBIOutputParametersMonthly(i - 1, 2).FundValueForFXorLCScene3 + aobjEBIOutputParametersMonthly(i - 1, 5).FundValueForFXorLCScene3 + aobjEBIOutputParametersMonthly(i - 1, 8).FundValueForFXorLCScene3 + aobjEBIOutputParametersMonthly(i - 1, 11).FundValueForFXorLCScene3 + (aobjEBIOutputParametersMonthly(i - 2, 2).FundValueForRGFScene3 + aobjEBIOutputParametersMonthly(i - 2, 5).FundValueForRGFScene3 + aobjEBIOutputParametersMonthly(i - 2, 8).FundValueForRGFScene3 + aobjEBIOutputParametersMonthly(i - 2, 11).FundValueForRGFScene3 + aobjEBIOutputParametersMonthly(i - 1, 2).FundValueForRGFScene3 + aobjEBIOutputParametersMonthly(i - 1, 5).FundValueForRGFScene3 + aobjEBIOutputParametersMonthly(i - 1, 8).FundValueForRGFScene3 + aobjEBIOutputParametersMonthly(i - 1, 11).FundValueForRGFScene3)) / 8) * (0.005)

                    End If
                Else
                    ' Outside month 12 of year 10 and later years there is no addition to the
                    ' charge-leg funds.
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundScene1 = 0
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundScene2 = 0
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundScene3 = 0
                End If

                ' The yearly AdditionToFund and FundBeforeFMC figures use these totals.
                objEBIOutputParametersTotal.AdditionToFundScene1 += aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundScene1
                objEBIOutputParametersTotal.AdditionToFundScene2 += aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundScene2
                objEBIOutputParametersTotal.AdditionToFundScene3 += aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundScene3

                ' Any addition is counted in this month's total. From the next month it
                ' reaches the other fund through dblPrevFundValue once the RGF window has
                ' ended.
                aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueScene1 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene1) + (aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFScene1) + (aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundScene1)
                aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueScene2 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene2) + (aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFScene2) + (aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundScene2)
                aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueScene3 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCScene3) + (aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFScene3) + (aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundScene3)

                ' The yield totals are built the same way, from the yield other fund, the yield
                ' RGF fund and the yield addition.
                aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForYieldScene1 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCYieldScene1) + (aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFYieldScene1) + (aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundYieldScene1)
                aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForYieldScene2 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCYieldScene2) + (aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFYieldScene2) + (aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundYieldScene2)
                aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForYieldScene3 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForFXorLCYieldScene3) + (aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForRGFYieldScene3) + (aobjEBIOutputParametersMonthly(i - 1, j - 1).AdditionToFundYieldScene3)

                ' Monthly service tax takes 1 - 1 / dblServiceTaxFactor of the taxed mortality
                ' and rider charges and adds both management charge taxes. Example: 1 - 1 /
                ' 1.1236 is about 0.11, so 1123.60 holds 123.60 of tax.
                aobjEBIOutputParametersMonthly(i - 1, j - 1).Servicetax1 = ((((((aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene1 + (aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene1)))) * (1 - ((1) / dblServiceTaxFactor)))) + aobjEBIOutputParametersMonthly(i - 1, j - 1).FCMServiceTaxScene1) + aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene1
                aobjEBIOutputParametersMonthly(i - 1, j - 1).Servicetax2 = ((((((aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene2 + (aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene2)))) * (1 - ((1) / dblServiceTaxFactor)))) + aobjEBIOutputParametersMonthly(i - 1, j - 1).FCMServiceTaxScene2) + aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene2
                aobjEBIOutputParametersMonthly(i - 1, j - 1).Servicetax3 = ((((((aobjEBIOutputParametersMonthly(i - 1, j - 1).MortalityChargeScene3 + (aobjEBIOutputParametersMonthly(i - 1, j - 1).OtherChargeScene3)))) * (1 - ((1) / dblServiceTaxFactor)))) + aobjEBIOutputParametersMonthly(i - 1, j - 1).FCMServiceTaxScene3) + aobjEBIOutputParametersMonthly(i - 1, j - 1).RGFFCMServiceTaxScene3

                ' These totals are the monthly part of the year's service tax. The yearly row adds
                ' the tax on the allocation and admin charges to them.
                objEBIOutputParametersTotal.Servicetax1 += aobjEBIOutputParametersMonthly(i - 1, j - 1).Servicetax1
                objEBIOutputParametersTotal.Servicetax2 += aobjEBIOutputParametersMonthly(i - 1, j - 1).Servicetax2
                objEBIOutputParametersTotal.Servicetax3 += aobjEBIOutputParametersMonthly(i - 1, j - 1).Servicetax3
                aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueScene1 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueScene1)
                aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueScene2 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueScene2)
                aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueScene3 = (aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueScene3)
                ' Fund, surrender and death benefit totals are assigned rather than added, so
                ' after month 12 they hold the year-end value.
                objEBIOutputParametersTotal.FundValueScene1 = aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueScene1
                objEBIOutputParametersTotal.FundValueScene2 = aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueScene2
                objEBIOutputParametersTotal.FundValueScene3 = aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueScene3

                ' This month's total fund feeds next month's sum at risk. Outside the RGF
                ' window it is also the base of the other fund.
                dblPrevFundValue1 = aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueScene1
                dblPrevFundValue2 = aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueScene2
                dblPrevFundValue3 = aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueScene3
                ' There is no surrender value in years 1 to 4. From year 5 it is the full fund
                ' value.
                If i >= 5 Then
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).SurrenderValueScene1 = aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueScene1
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).SurrenderValueScene2 = aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueScene2
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).SurrenderValueScene3 = aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueScene3
                Else
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).SurrenderValueScene1 = 0
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).SurrenderValueScene2 = 0
                    aobjEBIOutputParametersMonthly(i - 1, j - 1).SurrenderValueScene3 = 0

                End If
                ' Like the fund value, the surrender value total is assigned rather than added, so
                ' it ends as the month-12 value.
                objEBIOutputParametersTotal.SurrenderValueScene1 = aobjEBIOutputParametersMonthly(i - 1, j - 1).SurrenderValueScene1
                objEBIOutputParametersTotal.SurrenderValueScene2 = aobjEBIOutputParametersMonthly(i - 1, j - 1).SurrenderValueScene2
                objEBIOutputParametersTotal.SurrenderValueScene3 = aobjEBIOutputParametersMonthly(i - 1, j - 1).SurrenderValueScene3
                ' The death benefit is the fund plus both sums assured.
                aobjEBIOutputParametersMonthly(i - 1, j - 1).DeathBenefitScene1 = objEBIOutputParametersTotal.FundValueScene1 + dblSurrenderVal + EbiInput.DeathBenefit
                aobjEBIOutputParametersMonthly(i - 1, j - 1).DeathBenefitScene2 = objEBIOutputParametersTotal.FundValueScene2 + dblSurrenderVal + EbiInput.DeathBenefit
                aobjEBIOutputParametersMonthly(i - 1, j - 1).DeathBenefitScene3 = objEBIOutputParametersTotal.FundValueScene3 + dblSurrenderVal + EbiInput.DeathBenefit

                objEBIOutputParametersTotal.DeathBenefitScene1 = aobjEBIOutputParametersMonthly(i - 1, j - 1).DeathBenefitScene1
                objEBIOutputParametersTotal.DeathBenefitScene2 = aobjEBIOutputParametersMonthly(i - 1, j - 1).DeathBenefitScene2
                objEBIOutputParametersTotal.DeathBenefitScene3 = aobjEBIOutputParametersMonthly(i - 1, j - 1).DeathBenefitScene3
                ' Each month's premium and top-up go in as an outflow at slot (i - 1) * 12 + j
                ' - 1. Example: year 2, month 3 is slot 14.
                dblarrIRR((i - 1) * 12 + j - 1) = 0
                ' Months with no payment due add 0. Top-ups are included here, although
                ' CumulativePremium leaves them out.
                dblarrIRR((i - 1) * 12 + j - 1) = -1 * (aobjEBIOutputParametersMonthly(i - 1, j - 1).ModalPremium + aobjEBIOutputParametersMonthly(i - 1, j - 1).TopUp)
                ' Each month overwrites these, so after the loops they hold the final month's
                ' yield fund values used as the IRR inflow.
                YIELDFUND = aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForYieldScene1
                YIELDFUND2 = aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForYieldScene2
                YIELDFUND3 = aobjEBIOutputParametersMonthly(i - 1, j - 1).FundValueForYieldScene3
                ' Commission goes straight into the yearly row each month, as well as into the
                ' year total.
                aobjEBIOutputParameters(i - 1).AgentCommisiondScene1 += aobjEBIOutputParametersMonthly(i - 1, j - 1).AgentCommisiondScene1
                aobjEBIOutputParameters(i - 1).AgentCommisiondScene2 += aobjEBIOutputParametersMonthly(i - 1, j - 1).AgentCommisiondScene2
                aobjEBIOutputParameters(i - 1).AgentCommisiondScene3 += aobjEBIOutputParametersMonthly(i - 1, j - 1).AgentCommisiondScene3
                ' The total's commission is not copied to the yearly row, which already holds its
                ' own sum.
                objEBIOutputParametersTotal.AgentCommisiondScene1 += aobjEBIOutputParametersMonthly(i - 1, j - 1).AgentCommisiondScene1
                objEBIOutputParametersTotal.AgentCommisiondScene2 += aobjEBIOutputParametersMonthly(i - 1, j - 1).AgentCommisiondScene2
                objEBIOutputParametersTotal.AgentCommisiondScene3 += aobjEBIOutputParametersMonthly(i - 1, j - 1).AgentCommisiondScene3
            Next j
            ' j is 13 here once the month loop has run all twelve months.
            If j = 13 Then
                ' Allocation and admin totals are shown without tax by dividing by the tax
                ' factor.
                aobjEBIOutputParameters(i - 1).PremiumAllocationCharge = objEBIOutputParametersTotal.PremiumAllocationCharge / dblServiceTaxFactor
                aobjEBIOutputParameters(i - 1).PolicyAdminCharge = objEBIOutputParametersTotal.PolicyAdminCharge / dblServiceTaxFactor
                ' This is the annual premium less the untaxed allocation charge. The top-up is
                ' added to it only when the row is saved.
                aobjEBIOutputParameters(i - 1).AmountAvailableForInvestment = aobjEBIOutputParameters(i - 1).AnnualPremium - aobjEBIOutputParameters(i - 1).PremiumAllocationCharge
                ' The year's service tax is the monthly tax plus the tax on the year's untaxed
                ' allocation and admin charges. Example: 1000 and 5640 add 820.70 before
                ' rounding.
                aobjEBIOutputParameters(i - 1).Servicetax1 = System.Math.Round((objEBIOutputParametersTotal.Servicetax1 + ((aobjEBIOutputParameters(i - 1).PremiumAllocationCharge) + aobjEBIOutputParameters(i - 1).PolicyAdminCharge) * (dblServiceTaxFactor - 1)))
                aobjEBIOutputParameters(i - 1).Servicetax2 = System.Math.Round((objEBIOutputParametersTotal.Servicetax2 + ((aobjEBIOutputParameters(i - 1).PremiumAllocationCharge) + aobjEBIOutputParameters(i - 1).PolicyAdminCharge) * (dblServiceTaxFactor - 1)))
                aobjEBIOutputParameters(i - 1).Servicetax3 = System.Math.Round((objEBIOutputParametersTotal.Servicetax3 + ((aobjEBIOutputParameters(i - 1).PremiumAllocationCharge) + aobjEBIOutputParameters(i - 1).PolicyAdminCharge) * (dblServiceTaxFactor - 1)))
                ' Math.Round without a mode rounds halves to even, so 2.5 becomes 2. Rider
                ' charges are rounded before the tax is taken out, and mortality charges are
                ' not rounded here.
                aobjEBIOutputParameters(i - 1).OtherChargeScene1 = System.Math.Round((objEBIOutputParametersTotal.OtherChargeScene1)) / dblServiceTaxFactor
                aobjEBIOutputParameters(i - 1).OtherChargeScene2 = System.Math.Round((objEBIOutputParametersTotal.OtherChargeScene2)) / dblServiceTaxFactor
                aobjEBIOutputParameters(i - 1).OtherChargeScene3 = System.Math.Round((objEBIOutputParametersTotal.OtherChargeScene3)) / dblServiceTaxFactor
                ' Mortality totals are shown without tax and are not rounded here.
                aobjEBIOutputParameters(i - 1).MortalityChargeScene1 = objEBIOutputParametersTotal.MortalityChargeScene1 / dblServiceTaxFactor
                aobjEBIOutputParameters(i - 1).MortalityChargeScene2 = objEBIOutputParametersTotal.MortalityChargeScene2 / dblServiceTaxFactor
                aobjEBIOutputParameters(i - 1).MortalityChargeScene3 = objEBIOutputParametersTotal.MortalityChargeScene3 / dblServiceTaxFactor
                ' Management charges already leave out their tax, so they are copied as they are.
                aobjEBIOutputParameters(i - 1).FundManagementChargeScene1 = objEBIOutputParametersTotal.FundManagementChargeScene1
                aobjEBIOutputParameters(i - 1).FundManagementChargeScene2 = objEBIOutputParametersTotal.FundManagementChargeScene2
                aobjEBIOutputParameters(i - 1).FundManagementChargeScene3 = objEBIOutputParametersTotal.FundManagementChargeScene3
                ' TotalCharge is copied as it is, with its taxed parts and without rounding here.
                aobjEBIOutputParameters(i - 1).TotalChargeScene1 = objEBIOutputParametersTotal.TotalChargeScene1
                aobjEBIOutputParameters(i - 1).TotalChargeScene2 = objEBIOutputParametersTotal.TotalChargeScene2
                aobjEBIOutputParameters(i - 1).TotalChargeScene3 = objEBIOutputParametersTotal.TotalChargeScene3
                ' The guarantee charge total is rounded before it is used in FundBeforeFMC.
                aobjEBIOutputParameters(i - 1).GuranteedChargeScene1 = System.Math.Round(objEBIOutputParametersTotal.GuranteedChargeScene1)
                aobjEBIOutputParameters(i - 1).GuranteedChargeScene2 = System.Math.Round(objEBIOutputParametersTotal.GuranteedChargeScene2)
                aobjEBIOutputParameters(i - 1).GuranteedChargeScene3 = System.Math.Round(objEBIOutputParametersTotal.GuranteedChargeScene3)
                ' The fund before charges is rebuilt as the year-end fund plus the year's
                ' management and guarantee charges, less the year's additions.
                aobjEBIOutputParameters(i - 1).FundBeforeFMCScene1 = System.Math.Round(objEBIOutputParametersTotal.FundValueScene1 + aobjEBIOutputParameters(i - 1).FundManagementChargeScene1 + aobjEBIOutputParameters(i - 1).GuranteedChargeScene1 - objEBIOutputParametersTotal.AdditionToFundScene1)
                aobjEBIOutputParameters(i - 1).FundBeforeFMCScene2 = System.Math.Round(objEBIOutputParametersTotal.FundValueScene2 + aobjEBIOutputParameters(i - 1).FundManagementChargeScene2 + aobjEBIOutputParameters(i - 1).GuranteedChargeScene2 - objEBIOutputParametersTotal.AdditionToFundScene2)
                aobjEBIOutputParameters(i - 1).FundBeforeFMCScene3 = System.Math.Round(objEBIOutputParametersTotal.FundValueScene3 + aobjEBIOutputParameters(i - 1).FundManagementChargeScene3 + aobjEBIOutputParameters(i - 1).GuranteedChargeScene3 - objEBIOutputParametersTotal.AdditionToFundScene3)
                ' The fund value, additions, surrender value and death benefit are the month-12
                ' values, copied as they are.
                aobjEBIOutputParameters(i - 1).FundValueScene1 = objEBIOutputParametersTotal.FundValueScene1
                aobjEBIOutputParameters(i - 1).FundValueScene2 = objEBIOutputParametersTotal.FundValueScene2
                aobjEBIOutputParameters(i - 1).FundValueScene3 = objEBIOutputParametersTotal.FundValueScene3
                aobjEBIOutputParameters(i - 1).AdditionToFundScene1 = objEBIOutputParametersTotal.AdditionToFundScene1
                aobjEBIOutputParameters(i - 1).AdditionToFundScene2 = objEBIOutputParametersTotal.AdditionToFundScene2
                aobjEBIOutputParameters(i - 1).AdditionToFundScene3 = objEBIOutputParametersTotal.AdditionToFundScene3
                aobjEBIOutputParameters(i - 1).SurrenderValueScene1 = objEBIOutputParametersTotal.SurrenderValueScene1
                aobjEBIOutputParameters(i - 1).SurrenderValueScene2 = objEBIOutputParametersTotal.SurrenderValueScene2
                aobjEBIOutputParameters(i - 1).SurrenderValueScene3 = objEBIOutputParametersTotal.SurrenderValueScene3
                aobjEBIOutputParameters(i - 1).DeathBenefitScene1 = objEBIOutputParametersTotal.DeathBenefitScene1
                aobjEBIOutputParameters(i - 1).DeathBenefitScene2 = objEBIOutputParametersTotal.DeathBenefitScene2
                aobjEBIOutputParameters(i - 1).DeathBenefitScene3 = objEBIOutputParametersTotal.DeathBenefitScene3
            End If
        Next i
        ' Any exception in this block is swallowed. YieldForScene1 to 3 are cleared first, so
        ' they are then 0, and the inserts below still run. A Term below 1 also ends up here,
        ' because i - 2 is then negative and the index is out of range.
        YieldForScene1 = 0
        YieldForScene2 = 0
        YieldForScene3 = 0
        Try
            ' When both loops finish, i is Term + 1 and j is 13. That makes (i - 2) * 12 + j -
            ' 1 equal to Term * 12, the one slot the IRR array holds beyond the monthly
            ' outflows, and makes i - 2 the last policy year. The closing yield fund value
            ' goes into that slot as the single inflow after the last payment. Example: Term
            ' 10 puts outflows in slots 0 to 119 and the fund value in slot 120. The slot is
            ' overwritten for each scenario, so every IRR call has to come straight after its
            ' own value is written.
            dblarrIRR(((i - 2) * 12) + j - 1) = YIELDFUND
            ' IRR gives a monthly rate, which is compounded over 12 months and shown as a
            ' percentage. Example: a monthly rate of 0.005 gives (1.005 ^ 12 - 1) * 100, about
            ' 6.17.
            aobjEBIOutputParameters(i - 2).YieldScene1 = ((System.Math.Pow((1 + (IRR(dblarrIRR, 0))), 12) - 1) * 100)
            ' Only the last yearly row gets a yield. The value is also kept in YieldForScene1,
            ' which every saved row writes.
            YieldForScene1 = aobjEBIOutputParameters(i - 2).YieldScene1
            dblarrIRR(((i - 2) * 12) + j - 1) = YIELDFUND2
            aobjEBIOutputParameters(i - 2).YieldScene2 = ((System.Math.Pow((1 + (IRR(dblarrIRR, 0))), 12) - 1) * 100)
            YieldForScene2 = aobjEBIOutputParameters(i - 2).YieldScene2
            dblarrIRR(((i - 2) * 12) + j - 1) = YIELDFUND3
            aobjEBIOutputParameters(i - 2).YieldScene3 = ((System.Math.Pow((1 + (IRR(dblarrIRR, 0))), 12) - 1) * 100)
            YieldForScene3 = aobjEBIOutputParameters(i - 2).YieldScene3
        Catch ex As Exception
            ''IGNORE
        End Try
        Dim objEBIOutputParameters As EBIOutputParameters
        ' Round runs on every yearly row before any row is saved.
        For Each objEBIOutputParameters In aobjEBIOutputParameters
            objEBIOutputParameters.Round()
        Next
        ' RGFOpt is saved as the RGF factor chosen above when RGF is on, and 0 when it is off.
        Dim RGFOpt As Double
        If EbiInput.RGF Then
            RGFOpt = RGFFactor
        Else
            RGFOpt = 0
        End If
        Dim strTerm As String
        ' Convert.ToString gives an empty string when nothing is selected, so the saved text is
        ' then " Years".
        strTerm = Convert.ToString(CmbPPo.SelectedItem)
        ' Example: Regular pay with Term 20 gives "Regular pay 20 Years". Any other choice
        ' gives its own text followed by " Years".
        If strTerm = "Regular pay" Then
            strTerm += " " + EbiInput.Term.ToString().Trim + " Years"
        Else
            strTerm += " Years"
        End If

        ' Values 0 and 2 match the age lookup and fixed 75% branches used for the charges at
        ' the top. Any other value is saved as Fixed.
        Dim strPortfolioString As String = IIf(EbiInput.PortfolioStratery = 0, "LifeCycle Based", IIf(EbiInput.PortfolioStratery = 2, "Trigger", "Fixed"))

        ' LSWII is written without a column list, so the values must stay in the table's
        ' column order. Each year saves scenario 2 first with tag 1, then scenario 1 with tag
        ' 2, then scenario 3 with tag 3. The literals ' 10 ', ' 6 ' and ' 8 ' are stored with
        ' their spaces.
        For i = 1 To EbiInput.Term
            strSQL(0) = ""
            strSQL(0) = "Insert into LSWII "
            ' Each row stores EbiInput.Age, the entry age, not the row's age. The premium column
            ' is the annual premium plus that year's top-up.
            strSQL(0) += " values('" & aobjEBIOutputParameters(i - 1).Year & "','" & EbiInput.Age & "','" & aobjEBIOutputParameters(i - 1).AnnualPremium + aobjEBIOutputParameters(i - 1).TopUp & "','"
            strSQL(0) += aobjEBIOutputParameters(i - 1).PremiumAllocationCharge & "','" & aobjEBIOutputParameters(i - 1).AdditionalUnitAllocation & "', '" & aobjEBIOutputParameters(i - 1).PolicyAdminCharge & "',"
            ' The allocation column is the annual premium less the untaxed allocation charge, plus
            ' the top-up.
            strSQL(0) += " '" & aobjEBIOutputParameters(i - 1).AmountAvailableForInvestment + aobjEBIOutputParameters(i - 1).TopUp & "','" & aobjEBIOutputParameters(i - 1).MortalityChargeScene2 & "', '" & aobjEBIOutputParameters(i - 1).Servicetax2 & "',"
            strSQL(0) += " '" & aobjEBIOutputParameters(i - 1).OtherChargeScene2 & "','" & aobjEBIOutputParameters(i - 1).TotalChargeScene2 & "', '" & aobjEBIOutputParameters(i - 1).AdditionToFundScene2 & "',"
            strSQL(0) += " '" & aobjEBIOutputParameters(i - 1).FundBeforeFMCScene2 & "','" & aobjEBIOutputParameters(i - 1).FundManagementChargeScene2 & "', '" & aobjEBIOutputParameters(i - 1).GuranteedChargeScene2 & "',"
            strSQL(0) += " '" & aobjEBIOutputParameters(i - 1).FundValueScene2 & "','" & aobjEBIOutputParameters(i - 1).SurrenderValueScene2 & "', '" & aobjEBIOutputParameters(i - 1).DeathBenefitScene2 & "',"
            ' Text values are quoted, with any single quotes doubled. The fund names are
            ' stored with a leading space, and Fund5 comes before Fund4 in the column order.
            strSQL(0) += " '" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','" & EbiInput.Term & "', '" & EbiInput.Term & "',"
            ' ModalPremium is the Val result set at the start of this method. The frequency is the
            ' upper-cased payment mode.
            strSQL(0) += " '" & EbiInput.ModalPremium & "','" & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "',' " & Replace(Fund1, "'", "''") & "',"
            strSQL(0) += " ' " & Replace(Fund2, "'", "''") & "',' " & Replace(Fund3, "'", "''") & "', ' " & Replace(Fund5, "'", "''") & "',"
            strSQL(0) += " ' " & Replace(Fund4, "'", "''") & "',' " & Replace(Fund6, "'", "''") & "', ' " & Replace(Fund7, "'", "''") & "',"
            ' dblSurrenderVal holds its final-year value here, so every saved row carries the same
            ' DeathBenefit plus top-up sum assured. The ADBR and CIR sums are their values after
            ' any capping in the month loop.
            strSQL(0) += " '" & EbiInput.DeathBenefit + dblSurrenderVal & "'," & EbiInput.ADBRSumAssured & "," & EbiInput.ADBRTerm & "," & EbiInput.CIRSumAssured & "," & EbiInput.CIRTerm & ",'" & aobjEBIOutputParameters(i - 1).TopUp & "','" & aobjEBIOutputParameters(i - 1).AdditionToFundScene2 & "',"
            ' YieldForScene2 is the same on every row of the run, and it is 0 if the IRR block
            ' threw.
            strSQL(0) += " ' 10 ','" & YieldForScene2 & "','" & strPortfolioString & "','"
            ' Convert.ToInt64 throws on empty or non-integer text in the rider boxes. That
            ' happens in the middle of the loop, after the earlier ExecuteNonSql calls have
            ' run.
            strSQL(0) += IIf(EbiInput.RGF, "Yes", "No") & "','" & 1 & "'," & aobjEBIOutputParameters(i - 1).AgentCommisiondScene2 & ",'" & Replace(cmbSalesChannel.Text, "'", "''") & "'" & ",'" & Replace(strTerm, "'", "''") & "','" _
              & RGFOpt & "'," & Convert.ToInt64(txtFRDRiderSA3.Text) & "," & Convert.ToInt64(txtFRDRiderTerm3.Text) & "," & Convert.ToInt64(txtFRDRiderTotalPremium.Text) & "," & Convert.ToInt64(EbiInput.GenderID) & ")"

            ' strSQL is reused, and only element 0 is set before each call.
            objDB.ExecuteNonSql(strSQL)
            ' Scene 1 follows with tag 2, built the same way from the scene 1 fields.
            strSQL(0) = ""
            strSQL(0) = "Insert into LSWII"
            strSQL(0) += " values('" & aobjEBIOutputParameters(i - 1).Year & "','" & EbiInput.Age & "','" & aobjEBIOutputParameters(i - 1).AnnualPremium + aobjEBIOutputParameters(i - 1).TopUp & "','"
            strSQL(0) += aobjEBIOutputParameters(i - 1).PremiumAllocationCharge & "','" & aobjEBIOutputParameters(i - 1).AdditionalUnitAllocation & "', '" & aobjEBIOutputParameters(i - 1).PolicyAdminCharge & "',"
            strSQL(0) += " '" & aobjEBIOutputParameters(i - 1).AmountAvailableForInvestment + aobjEBIOutputParameters(i - 1).TopUp & "','" & aobjEBIOutputParameters(i - 1).MortalityChargeScene1 & "', '" & aobjEBIOutputParameters(i - 1).Servicetax1 & "',"
            strSQL(0) += " '" & aobjEBIOutputParameters(i - 1).OtherChargeScene1 & "','" & aobjEBIOutputParameters(i - 1).TotalChargeScene1 & "', '" & aobjEBIOutputParameters(i - 1).AdditionToFundScene1 & "',"
            strSQL(0) += " '" & aobjEBIOutputParameters(i - 1).FundBeforeFMCScene1 & "','" & aobjEBIOutputParameters(i - 1).FundManagementChargeScene1 & "', '" & aobjEBIOutputParameters(i - 1).GuranteedChargeScene1 & "',"
            strSQL(0) += " '" & aobjEBIOutputParameters(i - 1).FundValueScene1 & "','" & aobjEBIOutputParameters(i - 1).SurrenderValueScene1 & "', '" & aobjEBIOutputParameters(i - 1).DeathBenefitScene1 & "',"
            strSQL(0) += " '" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','" & EbiInput.Term & "', '" & EbiInput.Term & "',"
            strSQL(0) += " '" & EbiInput.ModalPremium & "','" & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "',' " & Replace(Fund1, "'", "''") & "',"
            strSQL(0) += " ' " & Replace(Fund2, "'", "''") & "',' " & Replace(Fund3, "'", "''") & "', ' " & Replace(Fund5, "'", "''") & "',"
            strSQL(0) += " ' " & Replace(Fund4, "'", "''") & "',' " & Replace(Fund6, "'", "''") & "', ' " & Replace(Fund7, "'", "''") & "',"
            strSQL(0) += " '" & EbiInput.DeathBenefit + dblSurrenderVal & "'," & EbiInput.ADBRSumAssured & "," & EbiInput.ADBRTerm & "," & EbiInput.CIRSumAssured & "," & EbiInput.CIRTerm & ",'" & aobjEBIOutputParameters(i - 1).TopUp & "','" & aobjEBIOutputParameters(i - 1).AdditionToFundScene1 & "',"
            ' Scene 1 rows carry ' 6 ' and the scene 1 yield.
            strSQL(0) += " ' 6 ','" & YieldForScene1 & "','" & strPortfolioString & "','"
            strSQL(0) += IIf(EbiInput.RGF, "Yes", "No") & "','" & 2 & "'," & aobjEBIOutputParameters(i - 1).AgentCommisiondScene1 & ",'" & Replace(cmbSalesChannel.Text, "'", "''") & "'" & ",'" & Replace(strTerm, "'", "''") & "','" _
             & RGFOpt & "'," & Convert.ToInt64(txtFRDRiderSA3.Text) & "," & Convert.ToInt64(txtFRDRiderTerm3.Text) & "," & Convert.ToInt64(txtFRDRiderTotalPremium.Text) & "," & Convert.ToInt64(EbiInput.GenderID) & ")"

            objDB.ExecuteNonSql(strSQL)
            ' Scenario 3 is saved only when LoginAssistant is False.
            If EbiInput.LoginAssistant = False Then
                ' Scene 3 rows use tag 3 and ' 8 '. EBI_Generate sets LoginAssistant to True, so
                ' this block does not run when called from there.
                strSQL(0) = ""
                strSQL(0) = "Insert into LSWII"
                strSQL(0) += " values('" & aobjEBIOutputParameters(i - 1).Year & "','" & EbiInput.Age & "','" & aobjEBIOutputParameters(i - 1).AnnualPremium + aobjEBIOutputParameters(i - 1).TopUp & "','"
                strSQL(0) += aobjEBIOutputParameters(i - 1).PremiumAllocationCharge & "','" & aobjEBIOutputParameters(i - 1).AdditionalUnitAllocation & "', '" & aobjEBIOutputParameters(i - 1).PolicyAdminCharge & "',"
                strSQL(0) += " '" & aobjEBIOutputParameters(i - 1).AmountAvailableForInvestment + aobjEBIOutputParameters(i - 1).TopUp & "','" & aobjEBIOutputParameters(i - 1).MortalityChargeScene3 & "', '" & aobjEBIOutputParameters(i - 1).Servicetax3 & "',"
                strSQL(0) += " '" & aobjEBIOutputParameters(i - 1).OtherChargeScene3 & "','" & aobjEBIOutputParameters(i - 1).TotalChargeScene3 & "', '" & aobjEBIOutputParameters(i - 1).AdditionToFundScene3 & "',"
                strSQL(0) += " '" & aobjEBIOutputParameters(i - 1).FundBeforeFMCScene3 & "','" & aobjEBIOutputParameters(i - 1).FundManagementChargeScene3 & "', '" & aobjEBIOutputParameters(i - 1).GuranteedChargeScene3 & "',"
                strSQL(0) += " '" & aobjEBIOutputParameters(i - 1).FundValueScene3 & "','" & aobjEBIOutputParameters(i - 1).SurrenderValueScene3 & "', '" & aobjEBIOutputParameters(i - 1).DeathBenefitScene3 & "',"
                strSQL(0) += " '" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','" & EbiInput.Term & "', '" & EbiInput.Term & "',"
                strSQL(0) += " '" & EbiInput.ModalPremium & "','" & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "',' " & Replace(Fund1, "'", "''") & "',"
                strSQL(0) += " ' " & Replace(Fund2, "'", "''") & "',' " & Replace(Fund3, "'", "''") & "', ' " & Replace(Fund5, "'", "''") & "',"
                strSQL(0) += " ' " & Replace(Fund4, "'", "''") & "',' " & Replace(Fund6, "'", "''") & "', ' " & Replace(Fund7, "'", "''") & "',"
                strSQL(0) += " '" & EbiInput.DeathBenefit + dblSurrenderVal & "'," & EbiInput.ADBRSumAssured & "," & EbiInput.ADBRTerm & "," & EbiInput.CIRSumAssured & "," & EbiInput.CIRTerm & ",'" & aobjEBIOutputParameters(i - 1).TopUp & "','" & aobjEBIOutputParameters(i - 1).AdditionToFundScene3 & "',"
                strSQL(0) += " ' 8 ','" & YieldForScene3 & "','" & strPortfolioString & "','"
                strSQL(0) += IIf(EbiInput.RGF, "Yes", "No") & "','" & 3 & "'," & aobjEBIOutputParameters(i - 1).AgentCommisiondScene3 & ",'" & Replace(cmbSalesChannel.Text, "'", "''") & "'" & ",'" & Replace(strTerm, "'", "''") & "','" _
            & RGFOpt & "'," & Convert.ToInt64(txtFRDRiderSA3.Text) & "," & Convert.ToInt64(txtFRDRiderTerm3.Text) & "," & Convert.ToInt64(txtFRDRiderTotalPremium.Text) & "," & Convert.ToInt64(EbiInput.GenderID) & ")"

                objDB.ExecuteNonSql(strSQL)
            End If
        Next
        ' bComplete is set True again once every row is saved. An exception partway through the
        ' inserts leaves some rows for this run already in LSWII.
        bComplete = True

    End Sub

End Class
