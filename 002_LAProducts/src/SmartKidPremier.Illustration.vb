Partial Public Class SmartKidPremier
    Inherits Product

    ''' <summary>
    ''' Builds the benefit illustration month by month on two tracks: illustrated values under
    ''' two growth scenarios, and parallel yield tracks without tax that feed an IRR. Yearly
    ''' totals go into ar_EOPSKP and are written to the SKP table, two rows per year.
    ''' </summary>
    Private Sub GenerateEBI_SKP()
        ' Instance of the lookup class that supplies the investment charge rates, the lifecycle
        ' split table, the tax gross-up, commission, mortality and waiver rates used in the loops.
        ' The guaranteed-fund and fund-value helpers (GetRGFCharges, GetRGFFundValueSKP,
        ' GetFundValueAsPerFMCSKP and their yield forms) are called on the EBIParameters type
        ' itself, not through this object, so they take every figure they need as arguments.
        Dim objEBIPara As New EBIParameters
        ' Yearly rows run from 0 to Term - 1, and monthly rows are indexed (year - 1, month -
        ' 1). dblPremiumArr has Term × 12 + 1 slots: one per month, plus a final slot for the
        ' closing fund value used by IRR.
        Dim ar_EOPSKP(EbiInput.Term - 1) As EBIOutputParameters
        ' One row per policy month, addressed (year - 1, month - 1). Each row holds every
        ' intermediate figure for its month, and later months read back the previous row's NAVs,
        ' units and fund values, so no row may be skipped or worked out of order. During the
        ' guaranteed term, row (0, 0) is also read in every later month for the first month's
        ' invested amount.
        Dim ar_EOPSKP_Modal(EbiInput.Term - 1, 12 - 1) As EBIOutputParameters
        ' Cash-flow vector handed whole to IRR after the loops. Each monthly slot holds minus that
        ' month's premium and top-up, so a month without a payment stays 0. The last slot is
        ' filled only after the loops, once for each scenario in turn.
        Dim dblPremiumArr(EbiInput.Term * 12) As Double
        ' Points at a new per-year accumulator at the start of each year, so nothing summed in
        ' objEOP carries from one year into the next.
        Dim objEOP As EBIOutputParameters
        ' Both counters are read after their loops finish. iMonth = 13 triggers the year-end
        ' block, and with intYear = Term + 1 they also index the closing IRR slot and the final
        ' yearly row. Moving them into the For statements would break those reads.
        Dim intYear, iMonth As Integer
        ' Holds the entry age when the lifecycle split is looked up, and may be switched to the
        ' spouse age just before the year loop. After that switch it only feeds PremYear, the
        ' payer age for the waiver lookups.
        Dim intStartAge As Integer
        ' Yearly charge rate of the non-guaranteed funds. The strategy block further down assigns
        ' it in every branch, so the value that reaches dblFMCBeforeST comes from that block.
        Dim dblInvestmentManagementCharges As Double
        ' dblRateOfServicetax is the gross-up factor applied to charges; dblMonthlyFMC is the
        ' monthly rate whose taxed share is added on top of each fund management charge.
        Dim dblRateOfServicetax, dblMonthlyFMC As Double
        ' decRGFFactor is the per-unit floor applied to the guaranteed tranche at the end of its
        ' term; dblRGFFactorForDisplay is the copy written to the table, 0 when the guarantee is
        ' not chosen.
        Dim decRGFFactor, dblRGFFactorForDisplay As Double
        ' dblGuranteedChargeForScene2 is the factor / 10 passed to every guaranteed-fund value
        ' call, for both scenes and for both the illustrated and yield tracks.
        Dim dblGuranteedChargeForScene1, dblGuranteedChargeForScene2 As Double
        Dim sngSumTemp As Double
        ' Yearly FMC and guarantee rates of the guaranteed fund. Only their sum is used, through
        ' the daily-to-monthly conversion just below.
        Dim dblFMCRate, dblGMPRate, dblTotalFMCRate As Double
        Dim dblRGFFMCBeforeST, dblFMCBeforeST As Double
        Dim dblMonthlyFMCForRGF, dblMonthlyGMP, dblMonthlyRGFCharge As Double
        Dim dblMonthlyGrowthScene1, dblMonthlyGrowthScene2 As Double
        Dim dblAverageMeanInvestableFundValue, dblAverageMeanInvestableFundValue1 As Double
        Dim dblPolicyAdminChargeBeforeST, dblPolicyAdminChargeAfterST As Double
        Dim sngAdditionToFundTemp As Double
        ' Guaranteed-fund value for the current month: the prior value less this month's RGF
        ' charges, grown one month. The RGF charge and its tax are worked out from it.
        Dim dblFundValueForRGFScene1, dblFundValueForRGFScene2 As Double
        ' Base on which the other fund's management charge is worked each month: the carried
        ' amount plus this month's investment less charges, grown one month.
        Dim dblChargesApplecableForFundManagementScene1, dblChargesApplecableForFundManagementScene2 As Double
        ' Running totals of RGF charges since inception, one for each scene. They are never reset,
        ' so by the end of the guaranteed term they cover every month of it.
        Dim dblCumulativeRGFChargesScene1, dblCumulativeRGFChargesScene2 As Double
        Dim dblCumulativeRGFChargesForYieldScene1, dblCumulativeRGFChargesForYieldScene2 As Double
        Dim dblAgentComm As Double
        Dim dbl5PerTopUp, dbl10PerTopUp As Double
        ' Latest non-zero top-up sum assured. It is added to EbiInput.DeathBenefit for the
        ' mortality lookup, the monthly death benefit and the sum assured column of the stored
        ' rows.
        Dim dblPayOutTerm As Double
        ' Premiums and top-ups paid since inception. It feeds the mortality lookup and the 105%
        ' floor on the death benefit.
        Dim sngTotalPremiumPayable As Double
        ' Closing yield-track fund values for each scene. After the loops they hold the last
        ' month's values, which go into the final slot of dblPremiumArr.
        Dim dblFundValue1, dblFundValue2 As Double
        ' Loyalty additions. They are reset every month, and only month 12 of a qualifying year
        ' gives them a non-zero value.
        Dim dblAdditionToFundScene1, dblAdditionToFundScene2 As Double
        Dim dblAdditionToFundYieldScene1, dblAdditionToFundYieldScene2 As Double
        Dim dblAdditionToFundPercent As Double
        ' Waiver rate for the month from the payer tables. It is reset to 0 every month before any
        ' lookup.
        Dim dblPayerWaiverCharges As Double
        ' strPayOutPeriod is the mortality and waiver basis and also picks the Joint Life or
        ' Single Life label; strTaxID becomes the payment term text; strSolBranchName names the
        ' commission table.
        Dim strPayOutPeriod, strPortfoliostrategy, strTaxID, strSolBranchName As String

        ' These totals and carried values start at zero once per call and are not reset inside the
        ' loops. Each call to this method therefore starts a fresh illustration.
        dblFundValue1 = 0
        dblFundValue2 = 0
        dblAdditionToFundScene1 = 0
        dblAdditionToFundScene2 = 0
        dblAdditionToFundYieldScene1 = 0
        dblAdditionToFundYieldScene2 = 0
        dblPayOutTerm = 0
        dblFundValueForRGFScene1 = 0
        dblFundValueForRGFScene2 = 0
        dblCumulativeRGFChargesScene1 = 0
        dblCumulativeRGFChargesScene2 = 0
        ' The yield-track running totals grow only while RequiredYield is set, which is forced on
        ' further down.
        dblCumulativeRGFChargesForYieldScene1 = 0
        dblCumulativeRGFChargesForYieldScene2 = 0
        dblAgentComm = 0
        ' Captured before the year loop because the joint-life branch overwrites
        ' EbiInput.SpouseAge, and the displayed ages must keep the entered value.
        Dim intSpouseAge As Integer = EbiInput.SpouseAge
        ' Holds the current month's untaxed allocation charge between its calculation and the
        ' yield-track investment amount.
        sngAdditionToFundTemp = 0
        dblPolicyAdminChargeAfterST = 0
        ' Forced on so the yield tracks are filled for the IRR at the end; every RequiredYield
        ' branch below depends on it.
        EbiInput.RequiredYield = True

        If Not EbiInput.ServiceTaxNotApplicable Then
            ' Charges are grossed up for tax by this factor. Without tax it is 1, which turns
            ' every (dblRateOfServicetax - 1) term into 0 and every division by the factor
            ' into a no-op, so the tax lines below need no separate branch.
            dblRateOfServicetax = 1.1236
            ' GetTax receives EbiInput.ULIPTaxPercent, while the yearly rows divide by
            ' dblRateOfServicetax. The two must stay equal for the yearly figures to come back
            ' untaxed.
            EbiInput.ULIPTaxPercent = dblRateOfServicetax
            ' Both branches set the same rate. Where tax does not apply, it is always
            ' multiplied by a zero (factor - 1) term.
            dblMonthlyFMC = 0.0011243882066516164
        Else
            dblRateOfServicetax = 1
            ' Keeps EbiInput.ULIPTaxPercent equal to the factor, so the GetTax calls receive 1 as
            ' well.
            EbiInput.ULIPTaxPercent = 1
            dblMonthlyFMC = 0.0011243882066516164
        End If

        'InvestmentStrategy=1 for low risk and 2 for high risk 
        If EbiInput.PortfolioStratery = 1 Then
            ' Fixed 1.35% yearly rate for strategy 1. The strategy block below assigns a new rate
            ' for every strategy value.
            dblInvestmentManagementCharges = 0.0135
        Else
            ' sumProduct gets the summed share of six funds, the money-market share, and two rates
            ' from the PW table at indexes 0 and 6. The same call pattern appears below with the
            ' LSWII table.
            dblInvestmentManagementCharges = Me.sumProduct(EbiInput.MultiCapGrowthPCT + EbiInput.BluechipPCT + EbiInput.OpportunityPCT + EbiInput.DynamicPEPCT + EbiInput.MultiCapBalPCT + EbiInput.IncomePCT, EbiInput.MoneyMarketPCT, 0, 0, objEBIPara.getInvestmentManagmentChargesForPW(0), objEBIPara.getInvestmentManagmentChargesForPW(6), 0, 0)
        End If
        bComplete = True

        ' Upper-cased, so the "YEARLY" test in the waiver branch and the frequency-based lookups
        ' see one spelling whatever case the combo box shows.
        EbiInput.PremiumPaymentFrequencyDesc = UCase(cmbPODPaymentMode.Text)
        ' Val reads the leading number of the text box, so a blank or non-numeric entry becomes 0
        ' rather than throwing. Every modal premium worked out below is then 0.
        EbiInput.ModalPremium = Val(txtPODModalPremium.Text)

        ''NAvYear- It has been used to get diffrent yield values
        If EbiInput.RGFTerm = 5 Then
            ' Any RGFTerm other than 5 takes the 10-year factor and tranche.
            decRGFFactor = RGFFactor5
            ' The guaranteed-fund value calls below pass this factor / 10 for both scenes.
            dblGuranteedChargeForScene2 = RGFFactor5 / 10
            RGF_TranchTerm = RGFTranch_5
        Else
            decRGFFactor = RGFFactor10
            dblGuranteedChargeForScene2 = RGFFactor10 / 10
            RGF_TranchTerm = RGFTranch_10
        End If
        ' Must be set before the strategy block, which looks up the lifecycle split by this age.
        intStartAge = EbiInput.Age
        ' Class-level copy of the factor / 10 that is passed to the guaranteed-fund value calls.
        GuaranteedReturnFactor = dblGuranteedChargeForScene2

        'Investment strategy( 0 for Life Cycle, 1 for balanced and 2 for high risk )
        If EbiInput.PortfolioStratery = 0 Then
            ' Lifecycle strategy. The equity share comes from a table by entry age and the
            ' rest goes to income, so 70 from the table means 0.70 growth and 0.30 income. The
            ' charge is then the weighted sum of the two funds' rates.
            sngSumTemp = objEBIPara.getValueLookUp("LSWII_FundPerc", 1, intStartAge)
            ' Overwrites the entered shares in EbiInput: growth takes the table share and income
            ' takes the rest. ArrangeFunds is called after this overwrite. Any other fund shares
            ' that were entered stay in the sum passed to sumProduct.
            EbiInput.MultiCapGrowthPCT = sngSumTemp / 100 'Life Style Fund
            EbiInput.IncomePCT = 1 - sngSumTemp / 100 'Life Style Fund
            ' Charge rate from the LSWII table at indexes 0 and 6, weighted by the combined share
            ' of the six funds and by the money-market share.
            dblInvestmentManagementCharges = Me.sumProduct(EbiInput.OpportunityPCT + EbiInput.MultiCapGrowthPCT + EbiInput.BluechipPCT + EbiInput.MultiCapBalPCT + EbiInput.IncomePCT + EbiInput.DynamicPEPCT, EbiInput.MoneyMarketPCT, 0, 0, objEBIPara.getInvestmentManagmentChargesForLSWII(0), objEBIPara.getInvestmentManagmentChargesForLSWII(6), 0, 0)
        ElseIf EbiInput.PortfolioStratery = 2 Then
            ' Trigger strategy fixes the split at 75% growth and 25% income.
            sngSumTemp = 75
            ' With 75 fixed, growth is always 0.75 and income 0.25, whatever the entry age.
            EbiInput.MultiCapGrowthPCT = sngSumTemp / 100 'Life Style Fund
            EbiInput.IncomePCT = 1 - sngSumTemp / 100 'Life Style Fund
            dblInvestmentManagementCharges = Me.sumProduct(EbiInput.OpportunityPCT + EbiInput.MultiCapGrowthPCT + EbiInput.BluechipPCT + EbiInput.MultiCapBalPCT + EbiInput.IncomePCT + EbiInput.DynamicPEPCT, EbiInput.MoneyMarketPCT, 0, 0, objEBIPara.getInvestmentManagmentChargesForLSWII(0), objEBIPara.getInvestmentManagmentChargesForLSWII(6), 0, 0)
        Else
            ' Strategy 1, and any other value, keeps the entered shares and uses the same LSWII
            ' rates. This replaces the 1.35% set earlier.
            dblInvestmentManagementCharges = Me.sumProduct(EbiInput.OpportunityPCT + EbiInput.MultiCapGrowthPCT + EbiInput.BluechipPCT + EbiInput.MultiCapBalPCT + EbiInput.IncomePCT + EbiInput.DynamicPEPCT, EbiInput.MoneyMarketPCT, 0, 0, objEBIPara.getInvestmentManagmentChargesForLSWII(0), objEBIPara.getInvestmentManagmentChargesForLSWII(6), 0, 0)
        End If

        dblGuranteedChargeForScene1 = decRGFFactor / 10
        dblFMCRate = 0.0125
        dblGMPRate = 0.0025
        ' The combined 0.015 a year is the rate behind dblRGFFMCBeforeST, the deduction applied to
        ' the guaranteed fund's illustrated NAV each month.
        dblTotalFMCRate = dblFMCRate + dblGMPRate
        ' Converts the yearly rate to a monthly deduction by compounding a daily charge over
        ' 365 / 12 days. At 0.015 a year, 1 - (1 - 0.015 / 365) ^ 30.4167 is about 0.001249.
        dblRGFFMCBeforeST = 1 - (1 - dblTotalFMCRate / 365) ^ (365 / 12)
        ' Scene 1 grows by the larger multiplier. Every fund and NAV step below applies one of
        ' these once a month.
        dblMonthlyGrowthScene2 = 1.004867550565343
        dblMonthlyGrowthScene1 = 1.0079741404289038
        ' Same daily-to-monthly conversion for the other fund's rate; 0.0135 a year gives
        ' about 0.001124 a month.
        dblFMCBeforeST = 1 - (1 - dblInvestmentManagementCharges / 365) ^ (365 / 12)
        ' Fixed monthly rates for the guaranteed fund: the FMC part, the guarantee part, and
        ' the combined rate used to split the RGF charge.
        dblMonthlyFMCForRGF = 0.001041142138869633
        dblMonthlyGMP = 0.0002083123467749859
        dblMonthlyRGFCharge = 0.0012492447289687014
        dblAverageMeanInvestableFundValue = 0
        dblAverageMeanInvestableFundValue1 = 0
        dblPolicyAdminChargeBeforeST = 0

        'default value
        If EbiInput.RGFTerm = 5 Then
            ' Repeats the RGFTerm selection made above. Its inputs have not changed in between, so
            ' both variables keep the same values.
            dblGuranteedChargeForScene2 = RGFFactor5 / 10
            RGF_TranchTerm = RGFTranch_5
        Else
            dblGuranteedChargeForScene2 = RGFFactor10 / 10
            RGF_TranchTerm = RGFTranch_10
        End If

        ' "JOINT" or the life's gender selects the basis for the mortality and waiver lookups.
        ' It also selects the Joint Life or Single Life label in the stored rows.
        If ChkJointLife.Checked Then
            ' "JOINT" goes to the mortality and waiver lookups as the basis, and makes every
            ' stored row read Joint Life.
            strPayOutPeriod = "JOINT"
        Else
            ' The upper-cased gender is the single-life basis. Any value other than "JOINT" stores
            ' Single Life.
            strPayOutPeriod = EbiInput.Gender.ToUpper
        End If
        ' For a non-male life with a spouse age, the waiver lookups below run from the
        ' spouse's age.
        If EbiInput.Gender.ToUpper <> "MALE" Then
            If EbiInput.SpouseAge > 0 Then
                ' The lifecycle split has already been looked up with the entry age, so this
                ' switch only moves PremYear, the payer age for the waiver lookups.
                intStartAge = intSpouseAge
            End If
        End If
        ' Set once before the year loop and only added to inside it, so it grows across the whole
        ' term.
        sngTotalPremiumPayable = 0
        ' Runs after the strategy block has set the fund shares, and before any month is worked.
        ArrangeFunds()
        ' Each month reads the previous month's row, and month 1 reads month 12 of the
        ' previous year, so months must be worked in order.
        For intYear = 1 To EbiInput.Term
            ' Each yearly row is created fresh. Its Year, Age, premium, top-up and SAOption are
            ' set here, and its charge and fund figures are set in the year-end block.
            ar_EOPSKP(intYear - 1) = New EBIOutputParameters
            ar_EOPSKP(intYear - 1).Year = intYear

            ' Uses And, so both tests always run. The branch needs a non-male life with the
            ' joint-life box checked; every other case takes the entry-age path.
            If EbiInput.Gender.ToUpper <> "MALE" And ChkJointLife.Checked Then
                If EbiInput.SpouseAge > 0 Then
                    ' In the joint non-male case, age counts from the spouse age as entered: a
                    ' spouse age of 30 gives 30 in year 1 and 34 in year 5.
                    ar_EOPSKP(intYear - 1).Age = intYear + intSpouseAge - 1
                    ' From here on EbiInput.SpouseAge holds the life's own age. The mortality
                    ' and waiver lookups, the SpouseAge > 0 test in later years and the stored
                    ' SpouseAge column all read that value. intSpouseAge was taken before the
                    ' loop, so the displayed ages keep the spouse age as entered.
                    EbiInput.SpouseAge = EbiInput.Age
                End If
            Else
                ' Otherwise age counts from the entry age: 35 at entry gives 37 in year 3.
                ar_EOPSKP(intYear - 1).Age = intYear + EbiInput.Age - 1
            End If
            ' Fresh accumulator for each year. Its sums and last-month values become the
            ' yearly row after the month loop.
            objEOP = New EBIOutputParameters

            ' A premium paying term of 5 gives PremiumAmount in years 1 to 5 and 0 from year 6.
            If intYear > EbiInput.PremiumPaymentTerm Then
                ar_EOPSKP(intYear - 1).AnnualPremium = 0
            Else
                ar_EOPSKP(intYear - 1).AnnualPremium = EbiInput.PremiumAmount
            End If

            If intYear <= EbiInput.PremiumPaymentTerm Then
                ar_EOPSKP(intYear - 1).AnnualPremium = EbiInput.PremiumAmount
            Else
                ar_EOPSKP(intYear - 1).AnnualPremium = 0
            End If

            'Application top up amount, takeen from UI for each year
            ar_EOPSKP(intYear - 1).TopUp = TheTopUpAmount(intYear)

            ' Application Sum assured takeen from UI for each year with top up amount
            ar_EOPSKP(intYear - 1).SAOption = TheTopUpSumAssured(intYear)

            ' dblPayOutTerm carries the latest non-zero top-up sum assured forward, and a year
            ' whose value is zero keeps the previous one. Double.Parse throws if SAOption is
            ' not numeric text.
            If intYear = 1 Then
                ' Year 1 takes SAOption as it stands, zero included. Only later years keep the
                ' previous value when the new one is zero, so yearly values 0, 200000, 0 give 0,
                ' 200000, 200000.
                dblPayOutTerm = ar_EOPSKP(intYear - 1).SAOption
            Else
                If Double.Parse(ar_EOPSKP(intYear - 1).SAOption) = 0 Then
                    dblPayOutTerm = dblPayOutTerm
                Else
                    dblPayOutTerm = ar_EOPSKP(intYear - 1).SAOption
                End If
            End If

            dbl5PerTopUp = ar_EOPSKP(intYear - 1).TopUp * 0.02
            dbl10PerTopUp = ar_EOPSKP(intYear - 1).TopUp * 0.01

            ' Each pass fills one row in a fixed order: premium and top-up, allocation charge,
            ' commission, invested amount, admin charge, mortality with waiver, the guaranteed
            ' tranche, the other fund, the loyalty addition, fund value, surrender and death
            ' benefit, and last the IRR cash flow. Later steps read figures set earlier in the
            ' same pass, so the order cannot change.
            For iMonth = 1 To 12
                ' A fresh row each month, so any field not assigned in this pass keeps the value a
                ' new EBIOutputParameters starts with.
                ar_EOPSKP_Modal(intYear - 1, iMonth - 1) = New EBIOutputParameters

                If intYear > EbiInput.PremiumPaymentTerm Then
                    ' No premium falls due after the premium paying term. From then on the
                    ' allocation charge lookup receives 0, commission is 0, and only top-ups reach
                    ' the IRR cash flows.
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ModalPremium = 0
                Else
                    ' GetAnnualPremium_SKP gives the premium due in this month for the payment
                    ' frequency; after the premium paying term it is 0.
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ModalPremium = GetAnnualPremium_SKP(EbiInput.PremiumPaymentFrequencyDesc, intYear, iMonth, EbiInput.ModalPremium)
                End If
                'Assuming modal premium will be same in all 12 months                
                objEOP.ModalPremium += ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ModalPremium
                objEOP.ModalPremium += ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ModalPremium

                'Assuming Tup up amount will come in the first month of each year
                If iMonth = 1 Then
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp = ar_EOPSKP(intYear - 1).TopUp
                    ' SAOption is copied into every month's row, not only month 1's.
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).SAOption = ar_EOPSKP(intYear - 1).SAOption
                Else
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp = 0
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).SAOption = ar_EOPSKP(intYear - 1).SAOption
                    dbl5PerTopUp = 0
                    dbl10PerTopUp = 0
                End If
                ' Only month 1 carries a top-up, so the yearly total equals that month's amount.
                objEOP.TopUp += ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp
                ' Running total of premiums and top-ups paid since inception. This month's
                ' payment is added before the mortality lookup and the 105% death-benefit
                ' floor read it.
                sngTotalPremiumPayable = sngTotalPremiumPayable + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ModalPremium + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp

                ' CInt rounds the modal premium to a whole number, a half going to even,
                ' before the charge lookup. 2% of any top-up is then added and the untaxed
                ' amount is kept in sngAdditionToFundTemp for the yield track. Only after that
                ' is tax applied.
                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PremiumAllocationCharge = GetPremiumAllocationCharges(EbiInput.PremiumPaymentFrequencyDesc, CInt(ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ModalPremium), intYear)
                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PremiumAllocationCharge = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PremiumAllocationCharge + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp * 0.02
                sngAdditionToFundTemp = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PremiumAllocationCharge
                ' The yearly row later divides the sum of these taxed amounts by
                ' dblRateOfServicetax to report them untaxed.
                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PremiumAllocationCharge = objEBIPara.GetTax(ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PremiumAllocationCharge, EbiInput.ULIPTaxPercent)

                'summerys
                objEOP.PremiumAllocationCharge = objEOP.PremiumAllocationCharge + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PremiumAllocationCharge

                ' Table name handed to the commission lookup for every channel that pays
                ' commission.
                strSolBranchName = "SKP_AgentCommisionRates"

                'COMMISION CALCULATED FROM 0 year TO PREMIUM PAYING YEAR
                If cmbSalesChannel.Text = "Proprietary" Then
                    ' The channel is matched on the exact combo text. Proprietary pays nothing and
                    ' adds nothing to the yearly totals. Agency and any other text make the same
                    ' lookup on the modal premium, year and table, plus 2% of the month's top-up.
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AgentCommisiondScene1 = 0
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AgentCommisiondScene2 = 0
                ElseIf cmbSalesChannel.Text = "Agency" Then
                    If intYear > EbiInput.PremiumPaymentTerm Then
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AgentCommisiondScene1 = 0
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AgentCommisiondScene2 = 0
                    Else
                        'Agent commision  year 1 =5% 
                        If intYear = 1 Then
                            dblAgentComm = 0.05
                        Else
                            dblAgentComm = 0.02
                        End If
                        ' Both scenes receive the same lookup result, so commission does not vary
                        ' with the growth scenario.
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AgentCommisiondScene1 = objEBIPara.GetAgentCommisionRates(ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ModalPremium, intYear, strSolBranchName)
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AgentCommisiondScene2 = objEBIPara.GetAgentCommisionRates(ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ModalPremium, intYear, strSolBranchName)
                        ' A 10000 top-up in month 1 adds 200 to that month's commission on both
                        ' scenes.
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AgentCommisiondScene1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AgentCommisiondScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp * 0.02
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AgentCommisiondScene2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AgentCommisiondScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp * 0.02

                        ' Only months inside the premium paying term add to the yearly totals,
                        ' which the year-end block adds to the yearly row.
                        objEOP.AgentCommisiondScene1 += ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AgentCommisiondScene1
                        objEOP.AgentCommisiondScene2 += ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AgentCommisiondScene2
                    End If
                Else
                    If intYear > EbiInput.PremiumPaymentTerm Then
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AgentCommisiondScene1 = 0
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AgentCommisiondScene2 = 0
                    Else
                        'Agent commision year 1 =12% 
                        If intYear = 1 Then
                            dblAgentComm = 0.12
                        Else
                            dblAgentComm = 0.02
                        End If
                        ' Same lookup and 2% top-up addition as the Agency branch.
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AgentCommisiondScene1 = objEBIPara.GetAgentCommisionRates(ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ModalPremium, intYear, strSolBranchName)
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AgentCommisiondScene2 = objEBIPara.GetAgentCommisionRates(ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ModalPremium, intYear, strSolBranchName)
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AgentCommisiondScene1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AgentCommisiondScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp * 0.02
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AgentCommisiondScene2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AgentCommisiondScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp * 0.02
                        objEOP.AgentCommisiondScene1 += ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AgentCommisiondScene1
                        objEOP.AgentCommisiondScene2 += ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AgentCommisiondScene2
                    End If
                End If
                ' Money invested this month is premium plus top-up plus the row's
                ' AdditionToFundScene1, less the taxed allocation charge. The WithOutST figure
                ' takes off the untaxed charge instead. The yield figure is built from the
                ' untaxed charge kept earlier.
                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ModalPremium + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AdditionToFundScene1 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PremiumAllocationCharge
                ' Both invested amounts read the row's AdditionToFundScene1 before it is assigned
                ' further down in the same month. The loyalty addition is therefore not part of
                ' the amount invested.
                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ModalPremium + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AdditionToFundScene1 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PremiumAllocationCharge / dblRateOfServicetax
                ' This yearly total is not copied to the yearly row. The year-end block works out
                ' the yearly invested amount again from the annual premium.
                objEOP.AmountAvailableForInvestment += ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment
                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentYeild = objEBIPara.GetAmountAvailableForInvestment(ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ModalPremium + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AdditionToFundScene1, sngAdditionToFundTemp)

                'WITHOUT SERVICE TAX
                If intYear <= Integer.Parse(cmbPODTermOfIllustration.Text) Then
                    ' Integer.Parse throws a FormatException if the illustration term box is not a
                    ' whole number. Within that term the charge is 0.47% of the year's annual
                    ' premium, 470 a month on 100000, and it becomes 0 once the premium term has
                    ' ended, because AnnualPremium is then 0. Past that term the charge is 0.1% of
                    ' PremiumAmount, 100 a month on 100000.
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge = ar_EOPSKP(intYear - 1).AnnualPremium * 0.0047
                Else
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge = EbiInput.PremiumAmount * 0.001
                End If

                ' Keeps the charge before GetTax. The yield-track RGF and fund-value calls
                ' below take this untaxed value.
                dblPolicyAdminChargeAfterST = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge

                If intYear = 1 And iMonth = 1 Then
                    dblPolicyAdminChargeBeforeST = dblPolicyAdminChargeAfterST
                End If
                ' Tax is applied after the untaxed copy was kept, so the illustrated calls and the
                ' yield-track calls see different admin amounts.
                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge = objEBIPara.GetTax(ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge, EbiInput.ULIPTaxPercent)

                'Summary
                objEOP.PolicyAdminCharge += ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge

                '17. Mortality Chart
                If intYear = 1 And iMonth = 1 Then
                    ' Mortality is looked up every month on two inputs: the base sum assured
                    ' plus the latest top-up sum assured, and premiums paid so far. The three
                    ' branches make the same calls.
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene1 = objEBIPara.GetMortalityChargesSKP(strPayOutPeriod, EbiInput.DeathBenefit + dblPayOutTerm, sngTotalPremiumPayable, ar_EOPSKP(intYear - 1).Age, (intYear + EbiInput.SpouseAge - 1), EbiInput.GenderID, "SKP_MortalityRate")
                    ' The fifth argument ages the second life with the policy year from
                    ' EbiInput.SpouseAge: year 3 with 32 passes 34. A base sum assured of 500000
                    ' with a top-up sum assured of 200000 passes 700000 as the sum assured.
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene2 = objEBIPara.GetMortalityChargesSKP(strPayOutPeriod, EbiInput.DeathBenefit + dblPayOutTerm, sngTotalPremiumPayable, ar_EOPSKP(intYear - 1).Age, (intYear + EbiInput.SpouseAge - 1), EbiInput.GenderID, "SKP_MortalityRate")
                Else
                    If iMonth = 1 Then
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene1 = objEBIPara.GetMortalityChargesSKP(strPayOutPeriod, EbiInput.DeathBenefit + dblPayOutTerm, sngTotalPremiumPayable, ar_EOPSKP(intYear - 1).Age, (intYear + EbiInput.SpouseAge - 1), EbiInput.GenderID, "SKP_MortalityRate")
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene2 = objEBIPara.GetMortalityChargesSKP(strPayOutPeriod, EbiInput.DeathBenefit + dblPayOutTerm, sngTotalPremiumPayable, ar_EOPSKP(intYear - 1).Age, (intYear + EbiInput.SpouseAge - 1), EbiInput.GenderID, "SKP_MortalityRate")
                    Else
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene1 = objEBIPara.GetMortalityChargesSKP(strPayOutPeriod, EbiInput.DeathBenefit + dblPayOutTerm, sngTotalPremiumPayable, ar_EOPSKP(intYear - 1).Age, (intYear + EbiInput.SpouseAge - 1), EbiInput.GenderID, "SKP_MortalityRate")
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene2 = objEBIPara.GetMortalityChargesSKP(strPayOutPeriod, EbiInput.DeathBenefit + dblPayOutTerm, sngTotalPremiumPayable, ar_EOPSKP(intYear - 1).Age, (intYear + EbiInput.SpouseAge - 1), EbiInput.GenderID, "SKP_MortalityRate")
                    End If
                End If
                ' Other charges are set to 0 every month, so every OtherCharge term in the sums
                ' below and in the yearly rows adds nothing.
                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OtherChargeScene1 = 0
                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OtherChargeScene2 = 0
                dblPayerWaiverCharges = 0
                Dim PremYear As Integer = 0
                Dim PayerWaiverYear As Integer = 0
                PayerWaiverYear = EbiInput.Term + 1 - intYear
                ' Payer's age this policy year. It counts from the entry age, or from the
                ' spouse age for a non-male life with a spouse age given.
                PremYear = intYear + intStartAge - 1
                If intYear > EbiInput.PremiumPaymentTerm Then
                    dblPayerWaiverCharges = 0
                    dblPayerWaiverCharges = 0
                Else
                    ' Annual payers read a separate rate table. No waiver charge applies after
                    ' the premium paying term.
                    If EbiInput.PremiumPaymentFrequencyDesc.ToUpper = "YEARLY" Then
                        ' The fourth argument counts the premium years left, including this one:
                        ' with a 10-year premium term it is 10 in year 1 and 1 in year 10. The two
                        ' branches differ only in the table they name.
                        dblPayerWaiverCharges = CDbl(objEBIPara.GetPayerWaiverCharges(PremYear, intYear + EbiInput.SpouseAge - 1, 3, EbiInput.PremiumPaymentTerm + 1 - intYear, strPayOutPeriod, "SKP_Payer_SL_Annual"))
                    Else
                        dblPayerWaiverCharges = CDbl(objEBIPara.GetPayerWaiverCharges(PremYear, intYear + EbiInput.SpouseAge - 1, 3, EbiInput.PremiumPaymentTerm + 1 - intYear, strPayOutPeriod, "SKP_Payer_SL_NonAnnual"))
                    End If
                End If
                ' The rate applies per 1000 of annual premium, spread over 12 months: a rate
                ' of 5 on 100000 gives 5 × 100000 / 12000 ≈ 41.67 a month. It is added into
                ' the mortality charge before tax, so reported mortality includes the waiver
                ' charge.
                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).WOPChargeScene1 = dblPayerWaiverCharges * ar_EOPSKP(intYear - 1).AnnualPremium / 12000.0
                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).WOPChargeScene2 = dblPayerWaiverCharges * ar_EOPSKP(intYear - 1).AnnualPremium / 12000.0
                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).WOPChargeScene1
                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).WOPChargeScene2

                ' Tax is applied to mortality and waiver together, so both appear grossed up in
                ' the illustrated charges and in the guaranteed-tranche deductions.
                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene1 = objEBIPara.GetTax(ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene1, EbiInput.ULIPTaxPercent)
                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene2 = objEBIPara.GetTax(ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene2, EbiInput.ULIPTaxPercent)

                'Summerys
                objEOP.MortalityChargeScene1 += ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene1
                ' Yearly sums of taxed mortality with waiver. The year-end block divides them by
                ' the factor.
                objEOP.MortalityChargeScene2 += ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene2

                '8. RGF
                If EbiInput.RGF Then
                    ' The whole guaranteed-tranche block runs only when the guarantee is chosen.
                    ' Without it, none of the row's NAV, unit or tranche value fields are set this
                    ' month.
                    If intYear = 1 And iMonth = 1 Then
                        ' The guaranteed fund opens at a NAV of 10 in the first month, and
                        ' each later month opens at the previous month's closing NAV. Past
                        ' RGFTerm the NAV is set to 0, which with zero units also makes
                        ' Final_FV 0.
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAV1 = 10
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAV2 = 10
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAVYield1 = 10
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAVYield2 = 10
                    Else
                        If iMonth = 1 Then
                            If intYear > EbiInput.RGFTerm Then
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAV1 = 0
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAV2 = 0
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAVYield1 = 0
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAVYield2 = 0
                            Else
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAV1 = ar_EOPSKP_Modal(intYear - 2, 11).ClosingNAV1
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAV2 = ar_EOPSKP_Modal(intYear - 2, 11).ClosingNAV2
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAVYield1 = ar_EOPSKP_Modal(intYear - 2, 11).ClosingNAVYield1
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAVYield2 = ar_EOPSKP_Modal(intYear - 2, 11).ClosingNAVYield2
                            End If
                        Else
                            If intYear > EbiInput.RGFTerm Then
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAV1 = 0
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAV2 = 0
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAVYield1 = 0
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAVYield2 = 0
                            Else
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAV1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 2).ClosingNAV1
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAV2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 2).ClosingNAV2
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAVYield1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 2).ClosingNAVYield1
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAVYield2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 2).ClosingNAVYield2
                            End If
                        End If
                    End If

                    ' The illustrated NAV moves by scenario growth and by the guaranteed
                    ' fund's monthly FMC grossed up by the tax factor. The yield NAV uses the
                    ' untaxed monthly FMC rate instead.
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ClosingNAV1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAV1 * dblMonthlyGrowthScene1 * (1 - dblRGFFMCBeforeST * dblRateOfServicetax)
                    ' At the tax factor 1.1236 and a monthly deduction of about 0.001249, the
                    ' illustrated NAV keeps about 1 - 0.001404 of its grown value each month.
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ClosingNAV2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAV2 * dblMonthlyGrowthScene2 * (1 - dblRGFFMCBeforeST * dblRateOfServicetax)
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ClosingNAVYield1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAVYield1 * dblMonthlyGrowthScene1 * (1 - dblMonthlyFMCForRGF)
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ClosingNAVYield2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAVYield2 * dblMonthlyGrowthScene2 * (1 - dblMonthlyFMCForRGF)

                    ' Units are bought once, in the policy's first month, at the opening NAV
                    ' of 10, so 50000 invested buys 5000 units. Later months allocate nothing
                    ' to the guaranteed tranche, so its unit count only falls by charges.
                    If intYear = 1 And iMonth = 1 Then
                        ' The whole first month's investment goes into the tranche. That is why
                        ' the other fund's value is set to 0 for the first month further down.
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TotalAllocatedPremiumRGF1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TotalAllocatedPremiumRGF2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment
                        ' Yield tracks buy units with the amount invested net of the untaxed
                        ' allocation charge.
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TotalAllocatedPremiumRGFYield1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TotalAllocatedPremiumRGFYield2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).UnitsAllocated1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TotalAllocatedPremiumRGF1 / ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAV1
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).UnitsAllocated2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TotalAllocatedPremiumRGF2 / ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAV2
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).UnitsAllocatedYield1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TotalAllocatedPremiumRGFYield1 / ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAVYield1
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).UnitsAllocatedYield2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TotalAllocatedPremiumRGFYield2 / ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAVYield2
                    Else
                        ' No further units are bought after the first month.
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TotalAllocatedPremiumRGF1 = 0
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TotalAllocatedPremiumRGF2 = 0
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TotalAllocatedPremiumRGFYield1 = 0
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TotalAllocatedPremiumRGFYield2 = 0
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).UnitsAllocated1 = 0
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).UnitsAllocated2 = 0
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).UnitsAllocatedYield1 = 0
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).UnitsAllocatedYield2 = 0
                    End If

                    ' Past the guaranteed term, no charge is taken from the tranche.
                    If intYear > EbiInput.RGFTerm Then
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).Monthly_charge1 = 0
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).Monthly_charge2 = 0
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).Monthly_chargeYield1 = 0
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).Monthly_chargeYield2 = 0
                    Else
                        'Changed for RGF Installed fundvalue
                        If intYear = 1 And iMonth = 1 Then
                            ' In the first month the tranche holds the whole fund, so it bears all
                            ' of the taxed admin and mortality charges.
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).Monthly_charge1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene1
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).Monthly_charge2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene2
                            ' The yield tracks charge only the admin charge, with the tax
                            ' factor divided out; mortality is not part of their unit
                            ' deduction.
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).Monthly_chargeYield1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge / dblRateOfServicetax
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).Monthly_chargeYield2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge / dblRateOfServicetax
                        Else
                            ' Month 1 of a later year spreads the charges by the tranche's share
                            ' of last month's tranche value, last month's other-fund value and
                            ' this month's investment. Values of 60000, 30000 and 10000 give a
                            ' share of 0.6, so a 500 charge puts 300 on the tranche. If all three
                            ' are 0, the Double division gives NaN rather than an exception.
                            If iMonth = 1 Then
                                'Changed for RGF Installed fundvalue
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).Monthly_charge1 = (ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene1) * (ar_EOPSKP_Modal(intYear - 2, 11).FundValueForRGFScene1 / (ar_EOPSKP_Modal(intYear - 2, 11).FundValueForRGFScene1 + ar_EOPSKP_Modal(intYear - 2, 11).FundValueForFXorLCScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment))
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).Monthly_charge2 = (ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene2) * (ar_EOPSKP_Modal(intYear - 2, 11).FundValueForRGFScene2 / (ar_EOPSKP_Modal(intYear - 2, 11).FundValueForRGFScene2 + ar_EOPSKP_Modal(intYear - 2, 11).FundValueForFXorLCScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment))
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).Monthly_chargeYield1 = (ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge / dblRateOfServicetax) * (ar_EOPSKP_Modal(intYear - 2, 11).FundValueForRGFYieldScene1 / (ar_EOPSKP_Modal(intYear - 2, 11).FundValueForRGFYieldScene1 + ar_EOPSKP_Modal(intYear - 2, 11).FundValueForFXorLCYieldScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST))
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).Monthly_chargeYield2 = (ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge / dblRateOfServicetax) * (ar_EOPSKP_Modal(intYear - 2, 11).FundValueForRGFYieldScene2 / (ar_EOPSKP_Modal(intYear - 2, 11).FundValueForRGFYieldScene2 + ar_EOPSKP_Modal(intYear - 2, 11).FundValueForFXorLCYieldScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST))
                            Else
                                'Changed for RGF Installed fundvalue
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).Monthly_charge1 = (ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene1) * (ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForRGFScene1 / (ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForRGFScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForFXorLCScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment))
                                ' Same split within a year, reading the previous month of this
                                ' year.
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).Monthly_charge2 = (ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene2) * (ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForRGFScene2 / (ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForRGFScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForFXorLCScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment))
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).Monthly_chargeYield1 = (ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge / dblRateOfServicetax) * (ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForRGFYieldScene1 / (ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForRGFYieldScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForFXorLCYieldScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST))
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).Monthly_chargeYield2 = (ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge / dblRateOfServicetax) * (ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForRGFYieldScene2 / (ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForRGFYieldScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForFXorLCYieldScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST))
                            End If
                        End If
                    End If

                    ' Zeroed past RGFTerm, where the opening NAV is 0 and the division below
                    ' could not give a finite number. Within the term, charges convert to
                    ' units at the month's opening NAV.
                    If intYear > EbiInput.RGFTerm Then
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ChargesInUnits1 = 0
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ChargesInUnits2 = 0
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ChargesInUnitsYield1 = 0
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ChargesInUnitsYield2 = 0
                    Else
                        ' A 300 charge at an opening NAV of 10.5 takes about 28.57 units.
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ChargesInUnits1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).Monthly_charge1 / ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAV1
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ChargesInUnits2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).Monthly_charge2 / ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAV2
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ChargesInUnitsYield1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).Monthly_chargeYield1 / ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAVYield1
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ChargesInUnitsYield2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).Monthly_chargeYield2 / ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OpeningNAVYield2
                    End If

                    If intYear > EbiInput.RGFTerm Then
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FinalUnits1 = 0
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FinalUnits2 = 0
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FinalUnitsYield1 = 0
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FinalUnitsYield2 = 0
                    Else
                        If intYear = 1 And iMonth = 1 Then
                            ' Running unit balance: last month's units, plus any allocation,
                            ' less the units taken for charges. Month 1 of a later year
                            ' continues from month 12 of the year before.
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FinalUnits1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).UnitsAllocated1 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ChargesInUnits1
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FinalUnits2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).UnitsAllocated2 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ChargesInUnits2
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FinalUnitsYield1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).UnitsAllocatedYield1 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ChargesInUnitsYield1
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FinalUnitsYield2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).UnitsAllocatedYield2 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ChargesInUnitsYield2
                        Else
                            If iMonth = 1 Then
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FinalUnits1 = ar_EOPSKP_Modal(intYear - 2, 11).FinalUnits1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).UnitsAllocated1 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ChargesInUnits1
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FinalUnits2 = ar_EOPSKP_Modal(intYear - 2, 11).FinalUnits2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).UnitsAllocated2 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ChargesInUnits2
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FinalUnitsYield1 = ar_EOPSKP_Modal(intYear - 2, 11).FinalUnitsYield1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).UnitsAllocatedYield1 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ChargesInUnitsYield1
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FinalUnitsYield2 = ar_EOPSKP_Modal(intYear - 2, 11).FinalUnitsYield2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).UnitsAllocatedYield2 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ChargesInUnitsYield2
                            Else
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FinalUnits1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FinalUnits1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).UnitsAllocated1 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ChargesInUnits1
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FinalUnits2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FinalUnits2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).UnitsAllocated2 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ChargesInUnits2
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FinalUnitsYield1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FinalUnitsYield1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).UnitsAllocatedYield1 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ChargesInUnitsYield1
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FinalUnitsYield2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FinalUnitsYield2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).UnitsAllocatedYield2 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ChargesInUnitsYield2
                            End If
                        End If
                    End If
                    ' Value of the guaranteed tranche is units times closing NAV.
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).Final_FV1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FinalUnits1 * ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ClosingNAV1
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).Final_FV2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FinalUnits2 * ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ClosingNAV2
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).Final_FVYield1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FinalUnitsYield1 * ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ClosingNAVYield1
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).Final_FVYield2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FinalUnitsYield2 * ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ClosingNAVYield2
                End If

                'RGF 
                If EbiInput.RGF And intYear <= EbiInput.RGFTerm Then
                    ' RGF charges and guaranteed-fund values are worked out only while the
                    ' guaranteed term runs. Once it ends, or without the guarantee, the Else
                    ' branch further down zeroes the charge and split fields.
                    If intYear > EbiInput.RGFTerm Then
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene1 = 0
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene2 = 0
                    Else
                        If intYear = 1 And iMonth = 1 Then
                            ' The first call of the policy passes zero for both prior fund
                            ' values. Later months pass the prior month's guaranteed-fund
                            ' value and total value, and month 1 reaches back to month 12 of
                            ' the previous year.
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene1 = EBIParameters.GetRGFCharges(intYear, iMonth, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OtherChargeScene1, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment, 0, 0)
                            ' The arguments are year, month, this month's taxed charges, this
                            ' month's investment, and the prior guaranteed-fund and total fund
                            ' values.
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene2 = EBIParameters.GetRGFCharges(intYear, iMonth, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OtherChargeScene2, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment, 0, 0)
                            ' The yield tracks pass only the untaxed admin charge kept earlier,
                            ' and the amount invested net of the untaxed allocation charge.
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesForYieldScene1 = EBIParameters.GetRGFCharges(intYear, iMonth, dblPolicyAdminChargeAfterST, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST, 0, 0)
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesForYieldScene2 = EBIParameters.GetRGFCharges(intYear, iMonth, dblPolicyAdminChargeAfterST, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST, 0, 0)
                        Else
                            If iMonth = 1 Then
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene1 = EBIParameters.GetRGFCharges(intYear, iMonth, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OtherChargeScene1, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment, ar_EOPSKP_Modal(intYear - 2, 11).FundValueForRGFScene1, ar_EOPSKP_Modal(intYear - 2, 11).FundValueScene1)
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene2 = EBIParameters.GetRGFCharges(intYear, iMonth, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OtherChargeScene2, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment, ar_EOPSKP_Modal(intYear - 2, 11).FundValueForRGFScene2, ar_EOPSKP_Modal(intYear - 2, 11).FundValueScene2)
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesForYieldScene1 = EBIParameters.GetRGFCharges(intYear, iMonth, dblPolicyAdminChargeAfterST, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST, ar_EOPSKP_Modal(intYear - 2, 11).FundValueForRGFYieldScene1, ar_EOPSKP_Modal(intYear - 2, 11).FundValueForYieldScene1)
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesForYieldScene2 = EBIParameters.GetRGFCharges(intYear, iMonth, dblPolicyAdminChargeAfterST, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST, ar_EOPSKP_Modal(intYear - 2, 11).FundValueForRGFYieldScene2, ar_EOPSKP_Modal(intYear - 2, 11).FundValueForYieldScene2)
                            Else
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene1 = EBIParameters.GetRGFCharges(intYear, iMonth, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OtherChargeScene1, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment, ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForRGFScene1, ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueScene1)
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene2 = EBIParameters.GetRGFCharges(intYear, iMonth, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OtherChargeScene2, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment, ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForRGFScene2, ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueScene2)
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesForYieldScene1 = EBIParameters.GetRGFCharges(intYear, iMonth, dblPolicyAdminChargeAfterST, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST, ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForRGFYieldScene1, ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForYieldScene1)
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesForYieldScene2 = EBIParameters.GetRGFCharges(intYear, iMonth, dblPolicyAdminChargeAfterST, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST, ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForRGFYieldScene2, ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForYieldScene2)
                            End If
                        End If

                        ' Running totals of RGF charges since inception, passed on to the
                        ' guaranteed-fund value calls below.
                        dblCumulativeRGFChargesScene1 += ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene1
                        dblCumulativeRGFChargesScene2 += ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene2
                        If EbiInput.RequiredYield Then
                            dblCumulativeRGFChargesForYieldScene1 += ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesForYieldScene1
                            dblCumulativeRGFChargesForYieldScene2 += ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesForYieldScene2
                        End If
                    End If

                    If intYear = 1 And iMonth = 1 Then
                        ' This month's investment less RGF charges, grown one month. FMC tax
                        ' on it is value × dblMonthlyFMC × (factor - 1), which is 0 when tax
                        ' does not apply.
                        dblFundValueForRGFScene1 = (ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene1) * dblMonthlyGrowthScene1
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFFCMServiceTaxScene1 = dblFundValueForRGFScene1 * dblMonthlyFMC * (dblRateOfServicetax - 1)
                        dblFundValueForRGFScene2 = (ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene2) * dblMonthlyGrowthScene2
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFFCMServiceTaxScene2 = dblFundValueForRGFScene2 * dblMonthlyFMC * (dblRateOfServicetax - 1)
                    Else
                        If iMonth = 1 Then
                            ' Later months start from the previous month's stored guaranteed-fund
                            ' value, which is the GetRGFFundValueSKP result assigned further down.
                            dblFundValueForRGFScene1 = (ar_EOPSKP_Modal(intYear - 2, 11).FundValueForRGFScene1 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene1) * dblMonthlyGrowthScene1
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFFCMServiceTaxScene1 = dblFundValueForRGFScene1 * dblMonthlyFMC * (dblRateOfServicetax - 1)
                            dblFundValueForRGFScene2 = (ar_EOPSKP_Modal(intYear - 2, 11).FundValueForRGFScene2 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene2) * dblMonthlyGrowthScene2
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFFCMServiceTaxScene2 = dblFundValueForRGFScene2 * dblMonthlyFMC * (dblRateOfServicetax - 1)
                        Else
                            dblFundValueForRGFScene1 = (ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForRGFScene1 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene1) * dblMonthlyGrowthScene1
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFFCMServiceTaxScene1 = dblFundValueForRGFScene1 * dblMonthlyFMC * (dblRateOfServicetax - 1)
                            dblFundValueForRGFScene2 = (ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForRGFScene2 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene2) * dblMonthlyGrowthScene2
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFFCMServiceTaxScene2 = dblFundValueForRGFScene2 * dblMonthlyFMC * (dblRateOfServicetax - 1)
                        End If
                    End If
                    ' The RGF charge is the value times the combined monthly rate, plus its
                    ' tax. The part net of tax is split between FMC and the guarantee in the
                    ' ratio of their monthly rates.
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFScene1 = dblFundValueForRGFScene1 * dblMonthlyRGFCharge + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFFCMServiceTaxScene1
                    ' A value of 60000 gives 60000 × 0.0012492 ≈ 74.95, plus tax of 60000 ×
                    ' 0.0011244 × 0.1236 ≈ 8.34, about 83.29 in all.
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFScene2 = dblFundValueForRGFScene2 * dblMonthlyRGFCharge + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFFCMServiceTaxScene2
                    ' On that 74.95, the FMC share is about 74.95 × 0.8334 ≈ 62.47 and the
                    ' guarantee share about 74.95 × 0.1668 ≈ 12.50.
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FMCForRGFScene1 = (ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFScene1 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFFCMServiceTaxScene1) * (dblMonthlyFMCForRGF / dblMonthlyRGFCharge)
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FMCForRGFScene2 = (ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFScene2 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFFCMServiceTaxScene2) * (dblMonthlyFMCForRGF / dblMonthlyRGFCharge)
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).GuranteedChargeScene1 = (ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFScene1 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFFCMServiceTaxScene1) * (dblMonthlyGMP / dblMonthlyRGFCharge)
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).GuranteedChargeScene2 = (ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFScene2 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFFCMServiceTaxScene2) * (dblMonthlyGMP / dblMonthlyRGFCharge)
                Else
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene1 = 0
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene2 = 0
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFScene1 = 0
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFScene2 = 0
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene1 = 0
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene2 = 0
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FMCForRGFScene1 = 0
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FMCForRGFScene2 = 0
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).GuranteedChargeScene1 = 0
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).GuranteedChargeScene2 = 0
                End If

                'Object summary
                objEOP.FMCForRGFScene1 = objEOP.FMCForRGFScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FMCForRGFScene1
                ' Summed for every month. Months outside the guarantee add the zeros set in the
                ' Else branch.
                objEOP.FMCForRGFScene2 = objEOP.FMCForRGFScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FMCForRGFScene2
                objEOP.GuranteedChargeScene1 = objEOP.GuranteedChargeScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).GuranteedChargeScene1
                objEOP.GuranteedChargeScene2 = objEOP.GuranteedChargeScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).GuranteedChargeScene2

                ' During the guaranteed term, the other fund's FMC base builds on last month's
                ' carried amount rather than on the total fund value.
                If EbiInput.RGF And intYear <= EbiInput.RGFTerm Then
                    If intYear = 1 And iMonth = 1 Then
                        ' In the first month no branch assigns the base variable, so it still
                        ' holds its initial 0 and the FMC on the other fund below comes out 0.
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FCMServiceTaxScene1 = 0
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FCMServiceTaxScene2 = 0
                    Else
                        If iMonth = 1 Then
                            ' The base starts from last month's FundManagementChargeScene1,
                            ' which holds the amount left after FMC, not the charge itself.
                            ' Subtracting RGFChargesScene1 inside the bracket adds that charge
                            ' back to the base.
                            dblChargesApplecableForFundManagementScene1 = (ar_EOPSKP_Modal(intYear - 2, 11).FundManagementChargeScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment - (ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OtherChargeScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene1)) * dblMonthlyGrowthScene1
                            dblChargesApplecableForFundManagementScene2 = (ar_EOPSKP_Modal(intYear - 2, 11).FundManagementChargeScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment - (ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OtherChargeScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene2)) * dblMonthlyGrowthScene2
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FCMServiceTaxScene1 = dblChargesApplecableForFundManagementScene1 * dblMonthlyFMC * (dblRateOfServicetax - 1)
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FCMServiceTaxScene2 = dblChargesApplecableForFundManagementScene2 * dblMonthlyFMC * (dblRateOfServicetax - 1)
                        Else
                            dblChargesApplecableForFundManagementScene1 = (ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundManagementChargeScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment - (ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OtherChargeScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene1)) * dblMonthlyGrowthScene1
                            dblChargesApplecableForFundManagementScene2 = (ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundManagementChargeScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment - (ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OtherChargeScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene2)) * dblMonthlyGrowthScene2
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FCMServiceTaxScene1 = dblChargesApplecableForFundManagementScene1 * dblMonthlyFMC * (dblRateOfServicetax - 1)
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FCMServiceTaxScene2 = dblChargesApplecableForFundManagementScene2 * dblMonthlyFMC * (dblRateOfServicetax - 1)
                        End If
                    End If
                    ' FMC on the other fund is the base times the monthly rate, plus its tax.
                    ' For example, a base of 100000 at about 0.001124 a month gives roughly
                    ' 112.4 before tax.
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FMCForFXorLCScene1 = dblChargesApplecableForFundManagementScene1 * dblFMCBeforeST + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FCMServiceTaxScene1
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FMCForFXorLCScene2 = dblChargesApplecableForFundManagementScene2 * dblFMCBeforeST + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FCMServiceTaxScene2
                    ' This stores the base less its FMC. In the guaranteed-fund branch, next
                    ' month's base starts from this stored value.
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundManagementChargeScene1 = dblChargesApplecableForFundManagementScene1 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FMCForFXorLCScene1
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundManagementChargeScene2 = dblChargesApplecableForFundManagementScene2 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FMCForFXorLCScene2
                Else
                    ' Outside the guarantee, the first month's base is the invested amount less
                    ' taxed mortality, other and admin charges, grown one month. For example,
                    ' 95000 less 1500 of charges gives 93500 times the scenario multiplier.
                    If intYear = 1 And iMonth = 1 Then
                        dblChargesApplecableForFundManagementScene1 = (ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene1 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OtherChargeScene1 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge) * dblMonthlyGrowthScene1
                        dblChargesApplecableForFundManagementScene2 = (ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene2 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OtherChargeScene2 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge) * dblMonthlyGrowthScene2
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FCMServiceTaxScene1 = dblChargesApplecableForFundManagementScene1 * dblMonthlyFMC * (dblRateOfServicetax - 1)
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FCMServiceTaxScene2 = dblChargesApplecableForFundManagementScene2 * dblMonthlyFMC * (dblRateOfServicetax - 1)
                    Else
                        If iMonth = 1 Then
                            ' Without the guarantee, the base starts from last month's full
                            ' fund value, with any loyalty addition included.
                            dblChargesApplecableForFundManagementScene1 = (ar_EOPSKP_Modal(intYear - 2, 11).FundValueScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene1 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OtherChargeScene1 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge) * dblMonthlyGrowthScene1
                            dblChargesApplecableForFundManagementScene2 = (ar_EOPSKP_Modal(intYear - 2, 11).FundValueScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene2 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OtherChargeScene2 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge) * dblMonthlyGrowthScene2
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FCMServiceTaxScene1 = dblChargesApplecableForFundManagementScene1 * dblMonthlyFMC * (dblRateOfServicetax - 1)
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FCMServiceTaxScene2 = dblChargesApplecableForFundManagementScene2 * dblMonthlyFMC * (dblRateOfServicetax - 1)
                        Else
                            dblChargesApplecableForFundManagementScene1 = (ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene1 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OtherChargeScene1 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge) * dblMonthlyGrowthScene1
                            dblChargesApplecableForFundManagementScene2 = (ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene2 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OtherChargeScene2 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge) * dblMonthlyGrowthScene2
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FCMServiceTaxScene1 = dblChargesApplecableForFundManagementScene1 * dblMonthlyFMC * (dblRateOfServicetax - 1)
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FCMServiceTaxScene2 = dblChargesApplecableForFundManagementScene2 * dblMonthlyFMC * (dblRateOfServicetax - 1)
                        End If
                    End If
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FMCForFXorLCScene1 = dblChargesApplecableForFundManagementScene1 * dblFMCBeforeST + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FCMServiceTaxScene1
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FMCForFXorLCScene2 = dblChargesApplecableForFundManagementScene2 * dblFMCBeforeST + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FCMServiceTaxScene2
                    ' Outside the guarantee, this stored amount is not read back into the base;
                    ' next month's base starts from FundValueScene1 instead.
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundManagementChargeScene1 = dblChargesApplecableForFundManagementScene1 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FMCForFXorLCScene1
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundManagementChargeScene2 = dblChargesApplecableForFundManagementScene2 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FMCForFXorLCScene2
                End If

                'Object Summary
                objEOP.FCMServiceTaxScene1 = objEOP.FCMServiceTaxScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FCMServiceTaxScene1
                ' The summed FundManagementChargeScene values are not copied to the yearly row,
                ' which builds its fund management figure from the FMC parts instead.
                objEOP.FCMServiceTaxScene2 = objEOP.FCMServiceTaxScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FCMServiceTaxScene2
                objEOP.FundManagementChargeScene1 = objEOP.FundManagementChargeScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundManagementChargeScene1
                objEOP.FundManagementChargeScene2 = objEOP.FundManagementChargeScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundManagementChargeScene2
                objEOP.FMCForFXorLCScene1 = objEOP.FMCForFXorLCScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FMCForFXorLCScene1
                objEOP.FMCForFXorLCScene2 = objEOP.FMCForFXorLCScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FMCForFXorLCScene2

                ' Guaranteed-fund values come from the helper calls during the term. After it, or
                ' without the guarantee, the illustrated values are set to 0.
                If EbiInput.RGF And intYear <= EbiInput.RGFTerm Then
                    If intYear = 1 And iMonth = 1 Then
                        ' Scene 1 calls pass 1 and scene 2 calls pass 0 as the third argument.
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFScene1 = EBIParameters.GetRGFFundValueSKP(intYear, iMonth, 1, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene1, 0, dblMonthlyRGFCharge, dblCumulativeRGFChargesScene1, dblGuranteedChargeForScene2, ar_EOPSKP_Modal(0, 0).AmountAvailableForInvestment, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFScene1, EbiInput.RGFTerm)
                        ' The arguments are year, month, scene flag, this month's investment and
                        ' RGF charge, the prior guaranteed value (0 here), the combined monthly
                        ' rate, the running RGF charge total, the factor / 10, row (0, 0)'s
                        ' invested amount, this month's RGF charge with tax, and the guaranteed
                        ' term.
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFScene2 = EBIParameters.GetRGFFundValueSKP(intYear, iMonth, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene2, 0, dblMonthlyRGFCharge, dblCumulativeRGFChargesScene2, dblGuranteedChargeForScene2, ar_EOPSKP_Modal(0, 0).AmountAvailableForInvestment, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFScene2, EbiInput.RGFTerm)
                        If EbiInput.RequiredYield Then
                            ' The yield calls pass instead the untaxed invested amount, the
                            ' yield-track RGF charge and running total, and the monthly FMC rate
                            ' alone in place of the combined rate.
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFYieldScene1 = EBIParameters.GetYieldRGFFundValueSKP(intYear, iMonth, 1, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesForYieldScene1, 0, dblMonthlyFMCForRGF, dblCumulativeRGFChargesForYieldScene1, dblGuranteedChargeForScene2, ar_EOPSKP_Modal(0, 0).AmountAvailableForInvestmentWithOutST, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFScene1, EbiInput.RGFTerm)
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFYieldScene2 = EBIParameters.GetYieldRGFFundValueSKP(intYear, iMonth, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesForYieldScene2, 0, dblMonthlyFMCForRGF, dblCumulativeRGFChargesForYieldScene2, dblGuranteedChargeForScene2, ar_EOPSKP_Modal(0, 0).AmountAvailableForInvestmentWithOutST, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFScene2, EbiInput.RGFTerm)
                        End If
                    Else
                        If iMonth = 1 Then
                            ' Month 1 of a later year passes month 12 of the previous year as the
                            ' prior guaranteed value.
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFScene1 = EBIParameters.GetRGFFundValueSKP(intYear, iMonth, 1, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene1, ar_EOPSKP_Modal(intYear - 2, 11).FundValueForRGFScene1, dblMonthlyRGFCharge, dblCumulativeRGFChargesScene1, dblGuranteedChargeForScene2, ar_EOPSKP_Modal(0, 0).AmountAvailableForInvestmentWithOutST, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFScene1, EbiInput.RGFTerm)
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFScene2 = EBIParameters.GetRGFFundValueSKP(intYear, iMonth, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene2, ar_EOPSKP_Modal(intYear - 2, 11).FundValueForRGFScene2, dblMonthlyRGFCharge, dblCumulativeRGFChargesScene2, dblGuranteedChargeForScene2, ar_EOPSKP_Modal(0, 0).AmountAvailableForInvestmentWithOutST, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFScene2, EbiInput.RGFTerm)
                            If EbiInput.RequiredYield Then
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFYieldScene1 = EBIParameters.GetYieldRGFFundValueSKP(intYear, iMonth, 1, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesForYieldScene1, ar_EOPSKP_Modal(intYear - 2, 11).FundValueForRGFYieldScene1, dblMonthlyFMCForRGF, dblCumulativeRGFChargesForYieldScene1, dblGuranteedChargeForScene2, ar_EOPSKP_Modal(0, 0).AmountAvailableForInvestmentWithOutST, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFScene1, EbiInput.RGFTerm)
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFYieldScene2 = EBIParameters.GetYieldRGFFundValueSKP(intYear, iMonth, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesForYieldScene2, ar_EOPSKP_Modal(intYear - 2, 11).FundValueForRGFYieldScene2, dblMonthlyFMCForRGF, dblCumulativeRGFChargesForYieldScene2, dblGuranteedChargeForScene2, ar_EOPSKP_Modal(0, 0).AmountAvailableForInvestmentWithOutST, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFScene2, EbiInput.RGFTerm)
                            End If
                        Else
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFScene1 = EBIParameters.GetRGFFundValueSKP(intYear, iMonth, 1, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene1, ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForRGFScene1, dblMonthlyRGFCharge, dblCumulativeRGFChargesScene1, dblGuranteedChargeForScene2, ar_EOPSKP_Modal(0, 0).AmountAvailableForInvestment, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFScene1, EbiInput.RGFTerm)
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFScene2 = EBIParameters.GetRGFFundValueSKP(intYear, iMonth, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene2, ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForRGFScene2, dblMonthlyRGFCharge, dblCumulativeRGFChargesScene2, dblGuranteedChargeForScene2, ar_EOPSKP_Modal(0, 0).AmountAvailableForInvestment, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFScene2, EbiInput.RGFTerm)
                            If EbiInput.RequiredYield Then
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFYieldScene1 = EBIParameters.GetYieldRGFFundValueSKP(intYear, iMonth, 1, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesForYieldScene1, ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForRGFYieldScene1, dblMonthlyFMCForRGF, dblCumulativeRGFChargesForYieldScene1, dblGuranteedChargeForScene2, ar_EOPSKP_Modal(0, 0).AmountAvailableForInvestmentWithOutST, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFScene1, EbiInput.RGFTerm)
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFYieldScene2 = EBIParameters.GetYieldRGFFundValueSKP(intYear, iMonth, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesForYieldScene2, ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForRGFYieldScene2, dblMonthlyFMCForRGF, dblCumulativeRGFChargesForYieldScene2, dblGuranteedChargeForScene2, ar_EOPSKP_Modal(0, 0).AmountAvailableForInvestmentWithOutST, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFScene2, EbiInput.RGFTerm)
                            End If
                        End If
                    End If
                Else
                    ' Only the illustrated values are zeroed here. The yield-track guaranteed
                    ' values stay as the fresh row holds them.
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFScene1 = 0
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFScene2 = 0
                End If

                'Calculation of last 12th month of RGF term year in order to sustain the Fundvalue same as guranteed unit * NAV
                'condition added.. to sustain the fund value for RGF period
                If iMonth = 12 And intYear = EbiInput.RGFTerm Then
                    ' At month 12 of the guaranteed term's last year, the guaranteed-fund
                    ' value is floored at units held times decRGFFactor, on all four tracks.
                    ' For example, 4800 units at a factor of 12.5 keep the value at 60000 or
                    ' more.
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFScene1 = Math.Max(ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFScene1, (ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FinalUnits1 * decRGFFactor))
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFScene2 = Math.Max(ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFScene2, (ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FinalUnits2 * decRGFFactor))
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFYieldScene1 = Math.Max(ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFYieldScene1, (ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FinalUnitsYield1 * decRGFFactor))
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFYieldScene2 = Math.Max(ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFYieldScene2, (ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FinalUnitsYield2 * decRGFFactor))
                End If

                'ADD service tax
                If EbiInput.ServiceTaxNotApplicable = False Then
                    ' The tax inside the mortality charge is the taxed amount less its untaxed
                    ' part: 1123.6 × (1 - 1 / 1.1236) = 123.6. FMC tax from both funds is
                    ' added on top. Allocation and admin tax are added later, on the yearly
                    ' row.
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).Servicetax1 = (ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene1 * (1 - 1 / dblRateOfServicetax) + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FCMServiceTaxScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFFCMServiceTaxScene1)
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).Servicetax2 = (ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene2 * (1 - 1 / dblRateOfServicetax) + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FCMServiceTaxScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFFCMServiceTaxScene2)

                    ' Only taxed months add to the yearly sum. Without tax, this block adds
                    ' nothing to the yearly Servicetax1, and its allocation and admin part is
                    ' multiplied by 0.
                    objEOP.Servicetax1 = objEOP.Servicetax1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).Servicetax1
                    objEOP.Servicetax2 = objEOP.Servicetax2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).Servicetax2
                End If

                ' During the guaranteed term, the other fund starts at 0 in the first month and
                ' after that grows from the previous month's other-fund value.
                If EbiInput.RGF And intYear <= EbiInput.RGFTerm Then
                    If intYear = 1 And iMonth = 1 Then
                        ' The whole first month's investment went to the tranche, so the other
                        ' fund holds nothing yet.
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCScene1 = 0
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCScene2 = 0
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCYieldScene1 = 0
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCYieldScene2 = 0
                    Else
                        If iMonth = 1 Then
                            ' The first argument is 1 only in the policy's first month. Month
                            ' 1 of later years passes 2, and other months pass the month
                            ' number.
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCScene1 = EBIParameters.GetFundValueAsPerFMCSKP(2, 1, 1, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene1, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OtherChargeScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene1, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PremiumAllocationCharge, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment, dblFMCBeforeST, ar_EOPSKP_Modal(intYear - 2, 11).FundValueForFXorLCScene1, ar_EOPSKP_Modal(intYear - 2, 11).FundValueScene1, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp, 0, 0)
                            ' The fourth argument is the taxed admin charge less this month's RGF
                            ' charge, and the fifth is mortality plus other charges. The top-up
                            ' goes third from last, with two zeros after it.
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCScene2 = EBIParameters.GetFundValueAsPerFMCSKP(2, 1, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene2, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OtherChargeScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene2, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PremiumAllocationCharge, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment, dblFMCBeforeST, ar_EOPSKP_Modal(intYear - 2, 11).FundValueForFXorLCScene2, ar_EOPSKP_Modal(intYear - 2, 11).FundValueScene2, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp, 0, 0)
                            ' The yield version passes the untaxed admin charge less the yield RGF
                            ' charge, zero for mortality and allocation, and the yield-track prior
                            ' values.
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCYieldScene1 = EBIParameters.GetFundValueAsPerFMCForYieldSKP(2, 1, 1, dblPolicyAdminChargeAfterST - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesForYieldScene1, 0, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST, dblFMCBeforeST, ar_EOPSKP_Modal(intYear - 2, 11).FundValueForFXorLCYieldScene1, ar_EOPSKP_Modal(intYear - 2, 11).FundValueForYieldScene1, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp, 0, 0)
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCYieldScene2 = EBIParameters.GetFundValueAsPerFMCForYieldSKP(2, 1, 0, dblPolicyAdminChargeAfterST - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesForYieldScene2, 0, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST, dblFMCBeforeST, ar_EOPSKP_Modal(intYear - 2, 11).FundValueForFXorLCYieldScene2, ar_EOPSKP_Modal(intYear - 2, 11).FundValueForYieldScene2, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp, 0, 0)
                        Else
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCScene1 = EBIParameters.GetFundValueAsPerFMCSKP(iMonth, 1, 1, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene1, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OtherChargeScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene1, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PremiumAllocationCharge, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment, dblFMCBeforeST, ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForFXorLCScene1, ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueScene1, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp, 0, 0)
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCScene2 = EBIParameters.GetFundValueAsPerFMCSKP(iMonth, 1, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesScene2, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OtherChargeScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene2, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PremiumAllocationCharge, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment, dblFMCBeforeST, ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForFXorLCScene2, ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueScene2, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp, 0, 0)
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCYieldScene1 = EBIParameters.GetFundValueAsPerFMCForYieldSKP(iMonth, 1, 1, dblPolicyAdminChargeAfterST - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesForYieldScene1, 0, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST, dblFMCBeforeST, ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForFXorLCYieldScene1, ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForYieldScene1, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp, 0, 0)
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCYieldScene2 = EBIParameters.GetFundValueAsPerFMCForYieldSKP(iMonth, 1, 0, dblPolicyAdminChargeAfterST - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).RGFChargesForYieldScene2, 0, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST, dblFMCBeforeST, ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForFXorLCYieldScene2, ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForYieldScene2, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp, 0, 0)
                        End If
                    End If

                    ' The other fund's FMC is deducted after the call, so the value returned
                    ' is before FMC.
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCScene1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCScene1 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FMCForFXorLCScene1
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCScene2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCScene2 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FMCForFXorLCScene2
                Else
                    If intYear = 1 And iMonth = 1 Then
                        ' Outside the guarantee, the top-up moves to the last argument, and the
                        ' first month passes zeros for every prior value.
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCScene1 = EBIParameters.GetFundValueAsPerFMCSKP(intYear, 1, 1, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OtherChargeScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene1, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PremiumAllocationCharge, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment, dblFMCBeforeST, 0, 0, 0, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp)
                        ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCScene2 = EBIParameters.GetFundValueAsPerFMCSKP(intYear, 1, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OtherChargeScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene2, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PremiumAllocationCharge, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment, dblFMCBeforeST, 0, 0, 0, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp)
                        If EbiInput.RequiredYield Then
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCYieldScene1 = EBIParameters.GetFundValueAsPerFMCForYieldSKP(intYear, 1, 1, dblPolicyAdminChargeAfterST, 0, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST, dblFMCBeforeST, 0, 0, 0, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp)
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCYieldScene2 = EBIParameters.GetFundValueAsPerFMCForYieldSKP(intYear, 1, 0, dblPolicyAdminChargeAfterST, 0, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST, dblFMCBeforeST, 0, 0, 0, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp)
                        End If
                    Else
                        If iMonth = 1 Then
                            ' Without the guarantee, both prior-value arguments are last
                            ' month's total fund value.
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCScene1 = EBIParameters.GetFundValueAsPerFMCSKP(2, 1, 1, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OtherChargeScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene1, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PremiumAllocationCharge, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment, dblFMCBeforeST, ar_EOPSKP_Modal(intYear - 2, 11).FundValueScene1, ar_EOPSKP_Modal(intYear - 2, 11).FundValueScene1, 0, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp)
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCScene2 = EBIParameters.GetFundValueAsPerFMCSKP(2, 1, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OtherChargeScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene2, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PremiumAllocationCharge, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment, dblFMCBeforeST, ar_EOPSKP_Modal(intYear - 2, 11).FundValueScene2, ar_EOPSKP_Modal(intYear - 2, 11).FundValueScene2, 0, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp)
                            If EbiInput.RequiredYield Then
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCYieldScene1 = EBIParameters.GetFundValueAsPerFMCForYieldSKP(2, 1, 1, dblPolicyAdminChargeAfterST, 0, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST, dblFMCBeforeST, ar_EOPSKP_Modal(intYear - 2, 11).FundValueForYieldScene1, ar_EOPSKP_Modal(intYear - 2, 11).FundValueForYieldScene1, 0, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp)
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCYieldScene2 = EBIParameters.GetFundValueAsPerFMCForYieldSKP(2, 1, 0, dblPolicyAdminChargeAfterST, 0, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST, dblFMCBeforeST, ar_EOPSKP_Modal(intYear - 2, 11).FundValueForYieldScene2, ar_EOPSKP_Modal(intYear - 2, 11).FundValueForYieldScene2, 0, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp)
                            End If
                        Else
                            ' Within a year, the month number is the first argument and both prior
                            ' values are the previous month's total fund value.
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCScene1 = EBIParameters.GetFundValueAsPerFMCSKP(iMonth, 1, 1, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OtherChargeScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene1, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PremiumAllocationCharge, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment, dblFMCBeforeST, ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueScene1, ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueScene1, 0, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp)
                            ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCScene2 = EBIParameters.GetFundValueAsPerFMCSKP(iMonth, 1, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PolicyAdminCharge, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).OtherChargeScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).MortalityChargeScene2, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).PremiumAllocationCharge, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestment, dblFMCBeforeST, ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueScene2, ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueScene2, 0, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp)
                            If EbiInput.RequiredYield Then
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCYieldScene1 = EBIParameters.GetFundValueAsPerFMCForYieldSKP(iMonth, 1, 1, dblPolicyAdminChargeAfterST, 0, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST, dblFMCBeforeST, ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForYieldScene1, ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForYieldScene1, 0, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp)
                                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCYieldScene2 = EBIParameters.GetFundValueAsPerFMCForYieldSKP(iMonth, 1, 0, dblPolicyAdminChargeAfterST, 0, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AmountAvailableForInvestmentWithOutST, dblFMCBeforeST, ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForYieldScene2, ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueForYieldScene2, 0, 0, ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp)
                            End If
                        End If
                    End If

                    ' Same FMC deduction as in the guaranteed branch, taken after the call.
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCScene1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCScene1 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FMCForFXorLCScene1
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCScene2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCScene2 - ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FMCForFXorLCScene2
                End If
                ' Reset every month, so the additions stay 0 except in month 12 of a qualifying
                ' year.
                dblAdditionToFundScene1 = 0
                dblAdditionToFundScene2 = 0
                dblAdditionToFundYieldScene1 = 0
                dblAdditionToFundYieldScene2 = 0
                ' Loyalty additions fall only in policy years 10, 15, 20, 25 and 30. Other
                ' years from 10 to 30 still run the averaging below, but at a 0% rate.
                If intYear >= 10 And intYear <= 30 Then
                    ' Year 10 and every fifth year after it up to 30 get 2%: years 10, 15, 20, 25
                    ' and 30.
                    If intYear Mod 5 = 0 Then
                        dblAdditionToFundPercent = 0.02
                    Else
                        dblAdditionToFundPercent = 0
                    End If
                Else
                    dblAdditionToFundPercent = 0
                End If
                ' Only month 12 can reach back three, six and nine months in this year and
                ' into last year's rows. Requiring intYear of at least 10 keeps intYear - 2 in
                ' range.
                If intYear > 9 And intYear < 31 Then
                    ' The samples use the two fund parts, not FundValueScene1, so an addition made
                    ' in an earlier month 12 is not sampled directly; it reaches later samples
                    ' only through the values it feeds into. If the guaranteed term ends in this
                    ' same year, the month-12 sample already includes the floor applied above.
                    If intYear <= EbiInput.Term And iMonth = 12 Then
                        '4.Addition to fund for Maturity Benefit(on every 5th year)
                        dblAdditionToFundScene1 += ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFScene1
                        dblAdditionToFundScene1 += ar_EOPSKP_Modal(intYear - 1, iMonth - 4).FundValueForFXorLCScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 4).FundValueForRGFScene1
                        dblAdditionToFundScene1 += ar_EOPSKP_Modal(intYear - 1, iMonth - 7).FundValueForFXorLCScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 7).FundValueForRGFScene1
                        dblAdditionToFundScene1 += ar_EOPSKP_Modal(intYear - 1, iMonth - 10).FundValueForFXorLCScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 10).FundValueForRGFScene1
                        dblAdditionToFundScene1 += ar_EOPSKP_Modal(intYear - 2, iMonth - 1).FundValueForFXorLCScene1 + ar_EOPSKP_Modal(intYear - 2, iMonth - 1).FundValueForRGFScene1
                        dblAdditionToFundScene1 += ar_EOPSKP_Modal(intYear - 2, iMonth - 4).FundValueForFXorLCScene1 + ar_EOPSKP_Modal(intYear - 2, iMonth - 4).FundValueForRGFScene1
                        dblAdditionToFundScene1 += ar_EOPSKP_Modal(intYear - 2, iMonth - 7).FundValueForFXorLCScene1 + ar_EOPSKP_Modal(intYear - 2, iMonth - 7).FundValueForRGFScene1
                        dblAdditionToFundScene1 += ar_EOPSKP_Modal(intYear - 2, iMonth - 10).FundValueForFXorLCScene1 + ar_EOPSKP_Modal(intYear - 2, iMonth - 10).FundValueForRGFScene1
                        ' The eight samples are months 3, 6, 9 and 12 of this year and of last
                        ' year, and their average is scaled by the rate. For example, samples
                        ' averaging 200000 at 2% add 4000 to the month-12 fund.
                        dblAdditionToFundScene1 = dblAdditionToFundScene1 / 8 * dblAdditionToFundPercent

                        dblAdditionToFundScene2 += ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFScene2
                        dblAdditionToFundScene2 += ar_EOPSKP_Modal(intYear - 1, iMonth - 4).FundValueForFXorLCScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 4).FundValueForRGFScene2
                        dblAdditionToFundScene2 += ar_EOPSKP_Modal(intYear - 1, iMonth - 7).FundValueForFXorLCScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 7).FundValueForRGFScene2
                        dblAdditionToFundScene2 += ar_EOPSKP_Modal(intYear - 1, iMonth - 10).FundValueForFXorLCScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 10).FundValueForRGFScene2
                        dblAdditionToFundScene2 += ar_EOPSKP_Modal(intYear - 2, iMonth - 1).FundValueForFXorLCScene2 + ar_EOPSKP_Modal(intYear - 2, iMonth - 1).FundValueForRGFScene2
                        dblAdditionToFundScene2 += ar_EOPSKP_Modal(intYear - 2, iMonth - 4).FundValueForFXorLCScene2 + ar_EOPSKP_Modal(intYear - 2, iMonth - 4).FundValueForRGFScene2
                        dblAdditionToFundScene2 += ar_EOPSKP_Modal(intYear - 2, iMonth - 7).FundValueForFXorLCScene2 + ar_EOPSKP_Modal(intYear - 2, iMonth - 7).FundValueForRGFScene2
                        dblAdditionToFundScene2 += ar_EOPSKP_Modal(intYear - 2, iMonth - 10).FundValueForFXorLCScene2 + ar_EOPSKP_Modal(intYear - 2, iMonth - 10).FundValueForRGFScene2
                        dblAdditionToFundScene2 = dblAdditionToFundScene2 / 8 * dblAdditionToFundPercent

                        dblAdditionToFundYieldScene1 += ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCYieldScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFYieldScene1
                        dblAdditionToFundYieldScene1 += ar_EOPSKP_Modal(intYear - 1, iMonth - 4).FundValueForFXorLCYieldScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 4).FundValueForRGFYieldScene1
                        dblAdditionToFundYieldScene1 += ar_EOPSKP_Modal(intYear - 1, iMonth - 7).FundValueForFXorLCYieldScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 7).FundValueForRGFYieldScene1
                        dblAdditionToFundYieldScene1 += ar_EOPSKP_Modal(intYear - 1, iMonth - 10).FundValueForFXorLCYieldScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 10).FundValueForRGFYieldScene1
                        dblAdditionToFundYieldScene1 += ar_EOPSKP_Modal(intYear - 2, iMonth - 1).FundValueForFXorLCYieldScene1 + ar_EOPSKP_Modal(intYear - 2, iMonth - 1).FundValueForRGFYieldScene1
                        dblAdditionToFundYieldScene1 += ar_EOPSKP_Modal(intYear - 2, iMonth - 4).FundValueForFXorLCYieldScene1 + ar_EOPSKP_Modal(intYear - 2, iMonth - 4).FundValueForRGFYieldScene1
                        dblAdditionToFundYieldScene1 += ar_EOPSKP_Modal(intYear - 2, iMonth - 7).FundValueForFXorLCYieldScene1 + ar_EOPSKP_Modal(intYear - 2, iMonth - 7).FundValueForRGFYieldScene1
                        dblAdditionToFundYieldScene1 += ar_EOPSKP_Modal(intYear - 2, iMonth - 10).FundValueForFXorLCYieldScene1 + ar_EOPSKP_Modal(intYear - 2, iMonth - 10).FundValueForRGFYieldScene1
                        dblAdditionToFundYieldScene1 = dblAdditionToFundYieldScene1 / 8 * dblAdditionToFundPercent

                        dblAdditionToFundYieldScene2 += ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCYieldScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFYieldScene2
                        dblAdditionToFundYieldScene2 += ar_EOPSKP_Modal(intYear - 1, iMonth - 4).FundValueForFXorLCYieldScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 4).FundValueForRGFYieldScene2
                        dblAdditionToFundYieldScene2 += ar_EOPSKP_Modal(intYear - 1, iMonth - 7).FundValueForFXorLCYieldScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 7).FundValueForRGFYieldScene2
                        dblAdditionToFundYieldScene2 += ar_EOPSKP_Modal(intYear - 1, iMonth - 10).FundValueForFXorLCYieldScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 10).FundValueForRGFYieldScene2
                        dblAdditionToFundYieldScene2 += ar_EOPSKP_Modal(intYear - 2, iMonth - 1).FundValueForFXorLCYieldScene2 + ar_EOPSKP_Modal(intYear - 2, iMonth - 1).FundValueForRGFYieldScene2
                        dblAdditionToFundYieldScene2 += ar_EOPSKP_Modal(intYear - 2, iMonth - 4).FundValueForFXorLCYieldScene2 + ar_EOPSKP_Modal(intYear - 2, iMonth - 4).FundValueForRGFYieldScene2
                        dblAdditionToFundYieldScene2 += ar_EOPSKP_Modal(intYear - 2, iMonth - 7).FundValueForFXorLCYieldScene2 + ar_EOPSKP_Modal(intYear - 2, iMonth - 7).FundValueForRGFYieldScene2
                        dblAdditionToFundYieldScene2 += ar_EOPSKP_Modal(intYear - 2, iMonth - 10).FundValueForFXorLCYieldScene2 + ar_EOPSKP_Modal(intYear - 2, iMonth - 10).FundValueForRGFYieldScene2
                        dblAdditionToFundYieldScene2 = dblAdditionToFundYieldScene2 / 8 * dblAdditionToFundPercent
                    End If
                End If

                ' Stored after this month's invested amount was worked out, so the addition
                ' reaches the fund only through FundValueScene1 and, from next month, through the
                ' prior-value arguments.
                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AdditionToFundScene1 = dblAdditionToFundScene1
                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AdditionToFundScene2 = dblAdditionToFundScene2
                objEOP.AdditionToFundScene1 = objEOP.AdditionToFundScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AdditionToFundScene1
                objEOP.AdditionToFundScene2 = objEOP.AdditionToFundScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AdditionToFundScene2

                'Fund Value
                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueScene1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AdditionToFundScene1
                ' For example, 40000 in the other fund, 60000 in the tranche and an addition of
                ' 2000 give 102000.
                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueScene2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).AdditionToFundScene2
                If EbiInput.RequiredYield Then
                    ' The yield track adds the local loyalty addition, not a stored field.
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForYieldScene1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCYieldScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFYieldScene1 + dblAdditionToFundYieldScene1
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForYieldScene2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForFXorLCYieldScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForRGFYieldScene2 + dblAdditionToFundYieldScene2
                End If

                'added formulae For summery
                objEOP.FundValueScene1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueScene1
                ' Overwritten each month, so after month 12 these fields hold the year-end value.
                objEOP.FundValueScene2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueScene2

                'surrender value
                If intYear > 4 Then
                    ' Years 1 to 4 show no surrender value. From year 5 it equals the month's fund
                    ' value.
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).SurrenderValueScene1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueScene1
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).SurrenderValueScene2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueScene2
                Else
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).SurrenderValueScene1 = 0
                    ar_EOPSKP_Modal(intYear - 1, iMonth - 1).SurrenderValueScene2 = 0
                End If
                'added for summery
                objEOP.SurrenderValueScene1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).SurrenderValueScene1
                objEOP.SurrenderValueScene2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).SurrenderValueScene2

                'death benefit
                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).DeathBenefitScene1 = Math.Max(EbiInput.DeathBenefit + dblPayOutTerm, 1.05 * sngTotalPremiumPayable)
                ' A sum assured of 500000 with 600000 of premiums paid gives max(500000, 630000) =
                ' 630000. Both scenes get the same figure, because neither input depends on
                ' growth.
                ar_EOPSKP_Modal(intYear - 1, iMonth - 1).DeathBenefitScene2 = Math.Max(EbiInput.DeathBenefit + dblPayOutTerm, 1.05 * sngTotalPremiumPayable)

                'Summary
                objEOP.DeathBenefitScene1 = objEOP.DeathBenefitScene1 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).DeathBenefitScene1
                objEOP.DeathBenefitScene2 = objEOP.DeathBenefitScene2 + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).DeathBenefitScene2

                ' Clearing the slot first means it holds exactly this month's payment, whatever it
                ' held before.
                dblPremiumArr((intYear - 1) * 12 + iMonth - 1) = 0
                ' Payments go in as negative cash flows at index (year - 1) × 12 + month - 1,
                ' so year 2 month 3 is slot 14.
                dblPremiumArr((intYear - 1) * 12 + iMonth - 1) = -1 * (ar_EOPSKP_Modal(intYear - 1, iMonth - 1).ModalPremium + ar_EOPSKP_Modal(intYear - 1, iMonth - 1).TopUp)

                ' After the loops this holds month 12 of the final year, the closing value the
                ' IRR uses.
                If EbiInput.RequiredYield Then
                    dblFundValue1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForYieldScene1
                    dblFundValue2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 1).FundValueForYieldScene2
                End If
            Next

            ' A finished For loop leaves iMonth at 13, so this block runs once per year and
            ' iMonth - 2 addresses month 12.
            If iMonth = 13 Then
                ' Yearly charges are reported without tax by dividing the taxed monthly sums
                ' by the factor.
                ar_EOPSKP(intYear - 1).PremiumAllocationCharge = objEOP.PremiumAllocationCharge / dblRateOfServicetax
                ar_EOPSKP(intYear - 1).PolicyAdminCharge = objEOP.PolicyAdminCharge / dblRateOfServicetax
                ar_EOPSKP(intYear - 1).AdditionalUnitAllocation = objEOP.AdditionalUnitAllocation
                ' Top-up is left out here and added in the SQL column. For example, 100000 of
                ' premium less 5000 of untaxed allocation charge gives 95000, plus any additional
                ' allocation.
                ar_EOPSKP(intYear - 1).AmountAvailableForInvestment = ar_EOPSKP(intYear - 1).AnnualPremium - ar_EOPSKP(intYear - 1).PremiumAllocationCharge + objEOP.AdditionalUnitAllocation
                ' Allocation and admin charges were divided back to untaxed amounts just
                ' above, so multiplying by (factor - 1) rebuilds their tax: 1000 untaxed at
                ' 1.1236 adds 123.6. Math.Round rounds a half to the even number.
                ar_EOPSKP(intYear - 1).Servicetax1 = Math.Round(objEOP.Servicetax1 + (ar_EOPSKP(intYear - 1).PremiumAllocationCharge + ar_EOPSKP(intYear - 1).PolicyAdminCharge) * (dblRateOfServicetax - 1))
                ar_EOPSKP(intYear - 1).Servicetax2 = Math.Round(objEOP.Servicetax2 + (ar_EOPSKP(intYear - 1).PremiumAllocationCharge + ar_EOPSKP(intYear - 1).PolicyAdminCharge) * (dblRateOfServicetax - 1))
                ' Other charges are reported untaxed and rounded, with a half going to the even
                ' number.
                ar_EOPSKP(intYear - 1).OtherChargeScene1 = Math.Round(objEOP.OtherChargeScene1 / dblRateOfServicetax)
                ar_EOPSKP(intYear - 1).OtherChargeScene2 = Math.Round(objEOP.OtherChargeScene2 / dblRateOfServicetax)
                ' Untaxed yearly mortality, including the waiver charge added each month.
                ar_EOPSKP(intYear - 1).MortalityChargeScene1 = (objEOP.MortalityChargeScene1) / dblRateOfServicetax
                ar_EOPSKP(intYear - 1).MortalityChargeScene2 = (objEOP.MortalityChargeScene2) / dblRateOfServicetax
                ' iMonth is 13 here, so iMonth - 2 is column 11, month 12. The fund and surrender
                ' values are therefore year-end figures.
                ar_EOPSKP(intYear - 1).FundValueScene1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueScene1
                ar_EOPSKP(intYear - 1).FundValueScene2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 2).FundValueScene2
                ar_EOPSKP(intYear - 1).SurrenderValueScene1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 2).SurrenderValueScene1
                ar_EOPSKP(intYear - 1).SurrenderValueScene2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 2).SurrenderValueScene2
                ' Rounded to whole units with a half going to even. The fund management figures
                ' below stay unrounded until the later Round pass.
                ar_EOPSKP(intYear - 1).GuranteedChargeScene1 = Math.Round(objEOP.GuranteedChargeScene1)
                ar_EOPSKP(intYear - 1).GuranteedChargeScene2 = Math.Round(objEOP.GuranteedChargeScene2)
                ar_EOPSKP(intYear - 1).AdditionToFundScene1 = objEOP.AdditionToFundScene1
                ar_EOPSKP(intYear - 1).AdditionToFundScene2 = objEOP.AdditionToFundScene2
                ' FMCForFXorLC includes its tax, so FCMServiceTax is taken off. FMCForRGF was
                ' split from the RGF charge net of its tax, so it needs no adjustment.
                ar_EOPSKP(intYear - 1).FundManagementChargeScene1 = objEOP.FMCForRGFScene1 + objEOP.FMCForFXorLCScene1 - objEOP.FCMServiceTaxScene1
                ar_EOPSKP(intYear - 1).FundManagementChargeScene2 = objEOP.FMCForRGFScene2 + objEOP.FMCForFXorLCScene2 - objEOP.FCMServiceTaxScene2
                ar_EOPSKP(intYear - 1).TotalChargeScene1 = objEOP.TotalChargeScene1
                ar_EOPSKP(intYear - 1).TotalChargeScene2 = objEOP.TotalChargeScene2
                ' Adds back the FMC and guarantee charge taken from the year-end fund and
                ' removes the loyalty addition, giving the figure before FMC.
                ar_EOPSKP(intYear - 1).FundBeforeFMCScene1 = Math.Round(ar_EOPSKP(intYear - 1).FundValueScene1 + ar_EOPSKP(intYear - 1).FundManagementChargeScene1 + ar_EOPSKP(intYear - 1).GuranteedChargeScene1 - ar_EOPSKP(intYear - 1).AdditionToFundScene1)
                ar_EOPSKP(intYear - 1).FundBeforeFMCScene2 = Math.Round(ar_EOPSKP(intYear - 1).FundValueScene2 + ar_EOPSKP(intYear - 1).FundManagementChargeScene2 + ar_EOPSKP(intYear - 1).GuranteedChargeScene2 - ar_EOPSKP(intYear - 1).AdditionToFundScene2)
                ' The yearly row takes month 12's death benefit, not the twelve-month total
                ' built up in objEOP.
                ar_EOPSKP(intYear - 1).DeathBenefitScene1 = ar_EOPSKP_Modal(intYear - 1, iMonth - 2).DeathBenefitScene1
                ar_EOPSKP(intYear - 1).DeathBenefitScene2 = ar_EOPSKP_Modal(intYear - 1, iMonth - 2).DeathBenefitScene2
                ' Adds the year's commission to whatever the fresh yearly row holds.
                ar_EOPSKP(intYear - 1).AgentCommisiondScene1 = ar_EOPSKP(intYear - 1).AgentCommisiondScene1 + objEOP.AgentCommisiondScene1
                ar_EOPSKP(intYear - 1).AgentCommisiondScene2 = ar_EOPSKP(intYear - 1).AgentCommisiondScene2 + objEOP.AgentCommisiondScene2
            End If
        Next
        ' IRR throws when it cannot find a rate. If the scene 1 call throws, the scene 2 yield
        ' is not worked out either, because control leaves the block at once.
        Try
            ' After both loops finish, intYear is Term + 1 and iMonth is 13, so this index
            ' works out to (Term - 1) * 12 + 12 = Term * 12. That is the one extra slot of
            ' dblPremiumArr. The year-end yield-track fund value goes there as a positive
            ' inflow against the negative monthly payments, and IRR reads the whole array.
            dblPremiumArr((intYear - 2) * 12 + iMonth - 1) = dblFundValue1
            ' The cash flows are monthly, so IRR returns a monthly rate, and (1 + r) ^ 12 - 1
            ' turns it into a yearly percentage. For example, a monthly 0.5% gives 1.005 ^ 12
            ' - 1, about 6.17%. The yield is stored only on the final year's row, and the SQL
            ' rows read the YieldForScene fields.
            ar_EOPSKP(intYear - 2).YieldScene1 = ((1 + IRR(dblPremiumArr, 0)) ^ 12 - 1) * 100
            YieldForScene1 = ar_EOPSKP(intYear - 2).YieldScene1

            ' Overwriting the same slot reuses scene 1's payment stream for scene 2, so this
            ' must come after the scene 1 IRR call.
            dblPremiumArr((intYear - 2) * 12 + iMonth - 1) = dblFundValue2
            ' Scene 2 reuses every monthly outflow of scene 1; only the closing inflow differs.
            ' The two yields therefore differ only through the two closing yield-track values.
            ar_EOPSKP(intYear - 2).YieldScene2 = ((1 + IRR(dblPremiumArr, 0)) ^ 12 - 1) * 100
            YieldForScene2 = ar_EOPSKP(intYear - 2).YieldScene2
        Catch ex As Exception
            'tell the user the yield could not be worked out
            MsgBox("Yield could not be calculated: " & ex.Message)
        End Try
        '**********************************************************************************
        'Round to '0 decimal
        '**********************************************************************************

        For Each objEOPYear As EBIOutputParameters In ar_EOPSKP
            ' Only the yearly rows are rounded, and only after the IRR, so the yields come
            ' from unrounded monthly values.
            objEOPYear.Round()
        Next
        ' The stored factor is 0 when the guarantee is not chosen, whatever RGFTerm holds.
        If EbiInput.RGF Then
            dblRGFFactorForDisplay = decRGFFactor
        Else
            dblRGFFactorForDisplay = 0
        End If

        ' Regular pay shows the policy term in years; other choices just add " Years" to the
        ' selected text.
        strTaxID = Convert.ToString(CmbPPo.SelectedItem)
        ' Regular pay over a 15-year term reads "Regular pay 15 Years", and a selection of "10"
        ' reads "10 Years".
        If strTaxID = "Regular pay" Then
            strTaxID = strTaxID & " " & EbiInput.Term.ToString.Trim & " Years"
        Else
            strTaxID = strTaxID & " Years"
        End If
        ' 0 prints as LifeCycle Based, 2 as Trigger, and anything else as Fixed. IIf evaluates
        ' both branches before choosing.
        strPortfoliostrategy = IIf(EbiInput.PortfolioStratery = 0, "LifeCycle Based", IIf(EbiInput.PortfolioStratery = 2, "Trigger", "Fixed"))
        ' Second pass over the years. It runs after the yearly rows are rounded and the yields
        ' worked out, so every row carries rounded figures and the same two yields.
        For intYear = 1 To EbiInput.Term
            ' strSQL is passed to ExecuteNonSql as an array, and only its first element is filled
            ' here.
            strSQL(0) = ""
            ' The insert lists no columns, so the value order must match the SKP table's
            ' column order. Each year writes two rows: scene 2 first, labelled ' 6 ' with
            ' scene flag 2, then scene 1, labelled ' 10 ' with flag 1. Single quotes in text
            ' input are doubled.
            strSQL(0) = "Insert into SKP "
            ' The age column holds the entry age on every row, not the year's Age. The premium
            ' column adds the year's top-up to the annual premium.
            strSQL(0) = strSQL(0) & " values('" & ar_EOPSKP(intYear - 1).Year & "','" & EbiInput.Age & "','" & (ar_EOPSKP(intYear - 1).AnnualPremium + ar_EOPSKP(intYear - 1).TopUp) & "','"
            strSQL(0) = strSQL(0) & ar_EOPSKP(intYear - 1).PremiumAllocationCharge & "','" & ar_EOPSKP(intYear - 1).AdditionalUnitAllocation & "', '" & ar_EOPSKP(intYear - 1).PolicyAdminCharge & "',"
            ' Top-up is added here because the yearly AmountAvailableForInvestment counts the
            ' annual premium only.
            strSQL(0) = strSQL(0) & " '" & (ar_EOPSKP(intYear - 1).AmountAvailableForInvestment + ar_EOPSKP(intYear - 1).TopUp) & "','" & ar_EOPSKP(intYear - 1).MortalityChargeScene2 & "', '" & ar_EOPSKP(intYear - 1).Servicetax2 & "',"
            ' The scene 2 columns continue in table order: other and total charges and the loyalty
            ' addition, then fund before FMC, fund management and guarantee charges, then fund,
            ' surrender and death benefit.
            strSQL(0) = strSQL(0) & " '" & ar_EOPSKP(intYear - 1).OtherChargeScene2 & "','" & ar_EOPSKP(intYear - 1).TotalChargeScene2 & "', '" & ar_EOPSKP(intYear - 1).AdditionToFundScene2 & "',"
            strSQL(0) = strSQL(0) & " '" & ar_EOPSKP(intYear - 1).FundBeforeFMCScene2 & "','" & ar_EOPSKP(intYear - 1).FundManagementChargeScene2 & "', '" & ar_EOPSKP(intYear - 1).GuranteedChargeScene2 & "',"
            strSQL(0) = strSQL(0) & " '" & ar_EOPSKP(intYear - 1).FundValueScene2 & "','" & ar_EOPSKP(intYear - 1).SurrenderValueScene2 & "', '" & ar_EOPSKP(intYear - 1).DeathBenefitScene2 & "',"
            ' The full name is first and last name joined by one space, and the term is written
            ' twice.
            strSQL(0) = strSQL(0) & " '" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','" & EbiInput.Term & "', '" & EbiInput.Term & "',"
            ' Each fund name is written with a leading space inside its quotes.
            strSQL(0) = strSQL(0) & " '" & EbiInput.ModalPremium & "','" & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "',' " & Replace(Fund1, "'", "''") & "',"
            strSQL(0) = strSQL(0) & " ' " & Replace(Fund2, "'", "''") & "',' " & Replace(Fund3, "'", "''") & "', ' " & Replace(Fund5, "'", "''") & "',"
            strSQL(0) = strSQL(0) & " ' " & Replace(Fund4, "'", "''") & "',' " & Replace(Fund6, "'", "''") & "', ' " & Replace(Fund7, "'", "''") & "',"
            ' dblPayOutTerm now holds its value from the last policy year, so every row carries
            ' the same total sum assured. The rider figures are written unquoted.
            strSQL(0) = strSQL(0) & " '" & (EbiInput.DeathBenefit + dblPayOutTerm) & "'," & EbiInput.ADBRSumAssured & "," & EbiInput.ADBRTerm & "," & EbiInput.CIRSumAssured & "," & EbiInput.CIRTerm & ",'" & ar_EOPSKP(intYear - 1).TopUp & "','" & ar_EOPSKP(intYear - 1).AdditionToFundScene2 & "',"
            ' YieldForScene2 is the same value on every row. If the IRR failed, it keeps whatever
            ' it held before this call.
            strSQL(0) = strSQL(0) & " ' 6 ','" & YieldForScene2 & "','" & strPortfoliostrategy & "','"
            ' The spouse gender is written as the opposite of Gender.
            strSQL(0) = strSQL(0) & IIf(EbiInput.RGF, "Yes", "No") & "','" & 2 & "'," & ar_EOPSKP(intYear - 1).AgentCommisiondScene2 & ",'" & Replace(cmbSalesChannel.Text, "'", "''") & "'" & ",'" & Replace(strTaxID, "'", "''") & "','" & dblRGFFactorForDisplay & "'," & EbiInput.ChildAge & "," & EbiInput.ChildMaturityAge & ",'" & Replace(EbiInput.SpouseName, "'", "''") & "','" & IIf(UCase(Gender) = "MALE", "FEMALE", "MALE") & "','" & Replace(EbiInput.SpouseDateOfBirth, "'", "''") & "','" & "AGE Proof" & "'," & EbiInput.SpouseAge.ToString & ","
            ' The label follows strPayOutPeriod, so only a checked joint-life box writes Joint
            ' Life.
            strSQL(0) = strSQL(0) & EbiInput.WOPSumAssured & "," & EbiInput.WOPTerm & "," & EbiInput.WOPPremium & ",'" & IIf(strPayOutPeriod = "JOINT", "Joint Life", "Single Life") & "')"
            ' Runs one statement per call. Each year writes two rows, so a 20-year term writes 40.
            objDB.ExecuteNonSql(strSQL)

            strSQL(0) = ""
            strSQL(0) = "Insert into SKP"
            ' The scene 1 row has the same layout, filled with the scene 1 figures.
            strSQL(0) = strSQL(0) & " values('" & ar_EOPSKP(intYear - 1).Year & "','" & EbiInput.Age & "','" & (ar_EOPSKP(intYear - 1).AnnualPremium + ar_EOPSKP(intYear - 1).TopUp) & "','"
            strSQL(0) = strSQL(0) & ar_EOPSKP(intYear - 1).PremiumAllocationCharge & "','" & ar_EOPSKP(intYear - 1).AdditionalUnitAllocation & "', '" & ar_EOPSKP(intYear - 1).PolicyAdminCharge & "',"
            strSQL(0) = strSQL(0) & " '" & (ar_EOPSKP(intYear - 1).AmountAvailableForInvestment + ar_EOPSKP(intYear - 1).TopUp) & "','" & ar_EOPSKP(intYear - 1).MortalityChargeScene1 & "', '" & ar_EOPSKP(intYear - 1).Servicetax1 & "',"
            strSQL(0) = strSQL(0) & " '" & ar_EOPSKP(intYear - 1).OtherChargeScene1 & "','" & ar_EOPSKP(intYear - 1).TotalChargeScene1 & "', '" & ar_EOPSKP(intYear - 1).AdditionToFundScene1 & "',"
            strSQL(0) = strSQL(0) & " '" & ar_EOPSKP(intYear - 1).FundBeforeFMCScene1 & "','" & ar_EOPSKP(intYear - 1).FundManagementChargeScene1 & "', '" & ar_EOPSKP(intYear - 1).GuranteedChargeScene1 & "',"
            strSQL(0) = strSQL(0) & " '" & ar_EOPSKP(intYear - 1).FundValueScene1 & "','" & ar_EOPSKP(intYear - 1).SurrenderValueScene1 & "', '" & ar_EOPSKP(intYear - 1).DeathBenefitScene1 & "',"
            strSQL(0) = strSQL(0) & " '" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','" & EbiInput.Term & "', '" & EbiInput.Term & "',"
            strSQL(0) = strSQL(0) & " '" & EbiInput.ModalPremium & "','" & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "',' " & Replace(Fund1, "'", "''") & "',"
            strSQL(0) = strSQL(0) & " ' " & Replace(Fund2, "'", "''") & "',' " & Replace(Fund3, "'", "''") & "', ' " & Replace(Fund5, "'", "''") & "',"
            strSQL(0) = strSQL(0) & " ' " & Replace(Fund4, "'", "''") & "',' " & Replace(Fund6, "'", "''") & "', ' " & Replace(Fund7, "'", "''") & "',"
            strSQL(0) = strSQL(0) & " '" & (EbiInput.DeathBenefit + dblPayOutTerm) & "'," & EbiInput.ADBRSumAssured & "," & EbiInput.ADBRTerm & "," & EbiInput.CIRSumAssured & "," & EbiInput.CIRTerm & ",'" & ar_EOPSKP(intYear - 1).TopUp & "','" & ar_EOPSKP(intYear - 1).AdditionToFundScene1 & "',"
            ' YieldForScene1 is likewise the same on every scene 1 row.
            strSQL(0) = strSQL(0) & " ' 10 ','" & YieldForScene1 & "','" & strPortfoliostrategy & "','"
            ' Gender here is the class-level Gender, not EbiInput.Gender, and the spouse age is
            ' the value left after the year loop.
            strSQL(0) = strSQL(0) & IIf(EbiInput.RGF, "Yes", "No") & "','" & 1 & "'," & ar_EOPSKP(intYear - 1).AgentCommisiondScene1 & ",'" & Replace(cmbSalesChannel.Text, "'", "''") & "'" & ",'" & Replace(strTaxID, "'", "''") & "','" & dblRGFFactorForDisplay & "'," & EbiInput.ChildAge & "," & EbiInput.ChildMaturityAge & ",'" & Replace(EbiInput.SpouseName, "'", "''") & "','" & IIf(UCase(Gender) = "MALE", "FEMALE", "MALE") & "','" & Replace(EbiInput.SpouseDateOfBirth, "'", "''") & "','" & "AGE Proof" & "'," & EbiInput.SpouseAge.ToString & ","
            strSQL(0) = strSQL(0) & EbiInput.WOPSumAssured & "," & EbiInput.WOPTerm & "," & EbiInput.WOPPremium & ",'" & IIf(strPayOutPeriod = "JOINT", "Joint Life", "Single Life") & "')"
            objDB.ExecuteNonSql(strSQL)
        Next
        ' Set again once all rows have been written.
        bComplete = True

    End Sub

End Class
