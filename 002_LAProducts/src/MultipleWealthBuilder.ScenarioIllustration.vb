Partial Public Class MultipleWealthBuilder
    Inherits Product

    ''' <summary>
    ''' Builds one illustration (number illustraion_no) month by month over EbiInput.Term years
    ''' and writes it to the InvestmentReturn, ComboInvestmentReturn, PremiumSummary and Fund
    ''' tables of ds. It changes EbiInput (the fund split and ULIPTaxPercent) as a side effect.
    ''' Errors inside the Try are shown in a message box and the method returns, leaving tables
    ''' partly filled. Errors raised before the Try reach the caller.
    ''' </summary>
    Private Sub EBI_Generate_Scenario_WB(ByVal illustraion_no As Integer)
        ' MonthCount is declared at method level rather than in its For statement, so it keeps its
        ' value after the month loop ends. The IRR step after both loops uses that leftover value
        ' to find the last slot of aryIRR. If the counter were scoped to the For statement, that
        ' later code could not see it.
        Dim MonthCount As Integer
        ' One entry per policy year (index = year - 1), holding the year's totals and rounded
        ' figures.
        Dim ebi_output(EbiInput.Term - 1) As EBIOutputParameters
        ' First index: 0 holds plan-level monthly amounts (premium, charges, totals, loyalty,
        ' distributions). 1 is the fund that runs to the end of year 5 and 2 the fund that
        ' runs to the end of year 10. 3 and 4 take the BPO and BMM shares of each premium.
        ' Months are stored at 1 to 12. Each cell carries four tracks: Scene1 and Scene2 bear
        ' all charges and tax, while Yield1 and Yield2 bear only the FMC, the untaxed
        ' allocation and top-up charges and the untaxed admin charge.
        Dim ebi_output_monthly(5, EbiInput.Term - 1, 12) As EBIOutputParameters
        ' Policy_Year is also kept at method level. Inside the loops it indexes ebi_output as
        ' Policy_Year - 1 and reaches back a year as Policy_Year - 2; the second form is read only
        ' when Policy_Year is 2 or more. After the loop, its leftover value of Term + 1 locates
        ' the final policy year for the IRR step.
        Dim Policy_Year As Integer
        ' One EBIParameters instance serves every lookup in this method. It supplies the
        ' investment management charges passed to sumProduct for strategy 1, the fund-charge,
        ' guarantee-charge and tax rates read from WB_FMCDetail each month, and the mortality
        ' rates read from WB_MortalityCharge by attained age. Every monthly pass asks it again, so
        ' each month uses whatever those cells return at that moment.
        Dim objEbiParameters As New EBIParameters
        Dim dblUnpackisk2(EbiInput.Term - 1, 5) As Double
        ' The upper bound Term * 12 gives Term * 12 + 1 elements. Slots 0 to Term * 12 - 1 hold
        ' one cash flow per month of the term, and the extra last slot receives the year-end
        ' yield-basis fund value after the loops. Example: a 10-year term gives 121 slots, with
        ' premiums at slots 0, 12, 24 and so on, and the fund value at slot 120.
        Dim aryIRR(EbiInput.Term * 12) As Double 'to store input of IRR function, i.e. monthly cashflow
        ' SAO is declared outside the year loop so that a sum-assured option can carry from one
        ' year into the next. It is added to EbiInput.DeathBenefit both in the monthly sum at risk
        ' and in the yearly death benefit. A non-zero value would therefore raise the mortality
        ' charge as well as the benefit shown.
        Dim SAO As Double = 0
        ' AFV is an annual fund charge rate of 1.35%. It feeds the annual charges dblAFMC and
        ' dblFMC, the combined rate dblNO and the monthly equivalent AVFM. The monthly projection
        ' itself takes its fund-charge rates from WB_FMCDetail instead.
        Dim AFV As Double = 0.0135
        ' IPCS is a second annual rate, 0.1%. Its own daily-to-monthly conversion further down,
        ' AVFC, comes to about 0.0000833 a month.
        Dim IPCS As Double = 0.001
        ' dblNO is the sum of the two annual rates: 0.0135 + 0.001 = 0.0145.
        Dim dblNO As Double = AFV + IPCS
        ' The tax test below assigns the value that is actually used. Every charge on the charged
        ' tracks is multiplied by this factor, and its excess over 1 is the rate used for the
        ' mortality tax and the tax on premium-side charges.
        Dim dblServiceTaxFactor As Double = 1.1236
        Dim dblAPA As Double = 0.02
        ' RGFMM stays 0 unless some share goes to the year-5 or year-10 fund, because it is
        ' assigned only inside the guarded division below. While it is 0, RGFMMMonthly is 0 as
        ' well.
        Dim RGFMM As Double = 0

        Dim dblServiceTax As Double
        Dim dblAFMC, dblTotalAFMC, dblFMC As Double
        Dim TOP, IDF, SA, DBF, PFISF, PACF, PAC, BPFC As Double
        Dim dblGrowth6, dblGrowth10 As Double
        Dim AVFM, AVFC As Double
        Dim dblSAOUFLtobeDeducted As Double
        Dim AVMCInception1, AVMCInception2, EOS, EOS3 As Double
        Dim RGFAVMC, RGFAVMCMonthly, RGFMMMonthly, AVFR, dblRGFTotal As Double
        Dim Ratio5Year, Ratio10Year As Double
        Dim dblNAVMaxMaturity5, dblNAVMaxMaturity10 As Double
        Dim BF5PCT, BF10PCT, BPO, BPO2, BMM, BMM2 As Double
        Dim SPO, SMM, EOSD As Double
        Dim PF6, PF10, MSAFMC6, MSAFMC10, dblRGFPct As Double
        Dim AVFMC6, AVFMC10, AVFC6, AVFC10 As Double
        Dim Ratio1, Ratio2, RatioIII6 As Double
        Dim dblSaa As Double
        Dim SAOUFL, SAFMC As Double
        Dim UnSTPTotal As Double
        ' Portfolio_xirr holds the annualised percentage yield on the Yield2 track, the one grown
        ' at 6%. It is written to the Yield6 column of the premium summary, rounded to two decimal
        ' places.
        Dim Portfolio_xirr As Double
        ' Portfolio_xirr1 holds the annualised percentage yield on the Yield1 track, the one grown
        ' at 10%. It is written to the Yield10 column.
        Dim Portfolio_xirr1 As Double

        ' Loop variable for the pass that calls Round on each yearly result object. That pass runs
        ' after both IRRs have read their fund values.
        Dim oEbiOutputRounded As EBIOutputParameters
        Dim returnData As DataRow
        Dim returnDataCombo As DataRow
        Dim RpremiumSummary6 As DataRow
        Dim rowFund As DataRow
        ' RirFundTable refers to the same DataTable that ds.Tables(strName) returns. A row added
        ' through one name is therefore a row of the other.
        Dim RirFundTable As DataTable
        Dim intCounter As Integer
        ' agerow only counts the rows to create in the combined table. Its value is not read
        ' inside that loop.
        Dim agerow As Integer
        Dim intCRow As Integer
        ' incStartAge is the number of years from the investor's Age to the income start age
        ' picked in cmbincomestartAge.
        Dim incStartAge As Integer
        ' incPeriod is the number of income years, with both the start age and the end age
        ' included.
        Dim incPeriod As Integer
        Dim startAge As Integer
        Dim endAge As Integer
        ' intComboSpouseAge holds the spouse age chosen by the marital-status test near the end of
        ' the method.
        Dim intComboSpouseAge As Integer
        Dim strName As String
        Dim strPremiumSummary6 As String
        Dim strFundTable As String
        Dim PremiumSummary6 As String

        ' With tax on, charges are grossed up by 1.1236, a 12.36% addition. With tax off the
        ' factor is 1, so every "* (dblServiceTaxFactor - 1)" term is 0.
        ' EbiInput.ULIPTaxPercent is overwritten in both branches, and dblServiceTax gets the
        ' same value in both.
        If EbiInput.ServiceTaxNotApplicable = False Then
            dblServiceTaxFactor = 1.1236
            dblServiceTax = 0.001124388
            ' ULIPTaxPercent is set on the shared EbiInput object. After this method runs it holds
            ' 1.1236 or 1, depending on the tax flag, whatever it held before. The projection
            ' below reads dblServiceTaxFactor, not this property.
            EbiInput.ULIPTaxPercent = 1.1236
        Else
            dblServiceTaxFactor = 1
            dblServiceTax = 0.001124388
            EbiInput.ULIPTaxPercent = 1
        End If

        ' With tax on, dblAFMC starts at 0.0135 × 1.1236 = 0.0151686; with tax off it is 0.0135.
        ' Each branch of the portfolio-strategy test further down assigns dblAFMC again, so the
        ' value left after setup comes from that test.
        dblAFMC = AFV * dblServiceTaxFactor
        ' This is dblNO grossed up by the tax factor: 0.0145 × 1.1236 ≈ 0.016292 with tax on, or
        ' 0.0145 with tax off.
        dblTotalAFMC = dblNO * dblServiceTaxFactor
        ' dblFMC keeps the untaxed 1.35% rate. Neither the tax flag nor the strategy test below
        ' changes it.
        dblFMC = AFV

        TOP = 0
        IDF = 0
        SA = 0
        DBF = 0
        PFISF = 0
        PACF = 0
        PAC = 0
        BPFC = 0

        ' These are 1.06^(1/12) and 1.10^(1/12), so twelve months compound to exactly 6% and
        ' 10%.
        dblGrowth6 = 1.004867550565343 'monthly growth at 6% a year
        ' Twelve steps of this factor take a NAV of 10 to 11 before any charge. Twelve steps of
        ' the 6% factor take it to 10.6.
        dblGrowth10 = 1.0079741404289038 'monthly growth at 10% a year

        ' Converts an annual charge taken daily into its monthly equivalent. For AFV = 0.0135
        ' the result is 1 - (1 - 0.0135/365)^(365/12) ≈ 0.0011244, the same figure held in
        ' dblServiceTax.
        AVFM = 1 - (1 - AFV / 365) ^ (365 / 12)
        ' The same conversion applied to IPCS gives 1 - (1 - 0.001/365)^(365/12) ≈ 0.0000833,
        ' close to one twelfth of the annual 0.1%.
        AVFC = 1 - (1 - IPCS / 365) ^ (365 / 12)

        dblSAOUFLtobeDeducted = 0
        AVMCInception1 = 0
        AVMCInception2 = 0
        EOS = 0
        EOS3 = 0
        RGFMMMonthly = 0
        RGFAVMC = 0
        RGFAVMCMonthly = 0
        AVFR = 0
        dblRGFTotal = 0
        Ratio5Year = 0
        Ratio10Year = 0
        ' Per-unit floor used only for fund 1's value at the end of year 5. Fund 1's final units
        ' are valued at the larger of this figure and that month's FinalNAV.
        dblNAVMaxMaturity5 = 14.43
        ' Per-unit floor for fund 2 at the end of year 10, used the same way. Both floors are set
        ' against NAVs that start at 10, so they amount to 44.3% and 100% above the starting
        ' price.
        dblNAVMaxMaturity10 = 20

        ' Strategy 2 sets MultiCapGrowthPCT to 0.75 and IncomePCT to 0.25. Any value other
        ' than 1 or 2 puts everything in IncomePCT. The other fund shares are not cleared.
        ' These values are written back into EbiInput, so the shares read below, and by the
        ' caller afterwards, are the forced ones.
        If EbiInput.PortfolioStratery = 2 Then
            EbiInput.MultiCapGrowthPCT = 0.75
            ' IncomePCT is derived from MultiCapGrowthPCT, so the two forced shares total 1: 1 -
            ' 0.75 = 0.25.
            EbiInput.IncomePCT = 1 - EbiInput.MultiCapGrowthPCT
            ' Strategy 2 uses the flat untaxed 1.35% for dblAFMC whatever the tax flag, replacing
            ' the value set from the tax factor above.
            dblAFMC = 0.0135
        ElseIf EbiInput.PortfolioStratery = 1 Then
            ' Strategy 1 leaves the entered shares in EbiInput unchanged and sets only
            ' dblAFMC.
            dblAFMC = sumProduct(EbiInput.OpportunityPCT + EbiInput.MultiCapGrowthPCT + EbiInput.MultiCapBalPCT + EbiInput.BluechipPCT + EbiInput.IncomePCT + EbiInput.DynamicPEPCT + EbiInput.MaximizerPCT, EbiInput.MoneyMarketPCT, 0, 0, objEbiParameters.getInvestmentManagmentChargesForPW(0), objEbiParameters.getInvestmentManagmentChargesForPW(6), 0, 0)
        Else
            EbiInput.MultiCapGrowthPCT = 0
            ' With MultiCapGrowthPCT forced to 0, IncomePCT becomes 1 - 0 = 1.
            EbiInput.IncomePCT = 1 - EbiInput.MultiCapGrowthPCT
            ' As with strategy 2, dblAFMC falls back to the flat untaxed 1.35%.
            dblAFMC = 0.0135
        End If

        ' BF5PCT is the share of the first net premium bought into fund 1, which runs to the end
        ' of year 5. It is applied only in year 1, month 1, so no later premium reaches fund 1.
        BF5PCT = EbiInput.RGF5PCT
        ' BF10PCT is the matching share for fund 2, which runs to the end of year 10. It too is
        ' applied only to the first premium.
        BF10PCT = EbiInput.RGF10PCT

        ' BPO is fund 3's share of the first premium: every first-set share except money market,
        ' added together. Example: 0.3 multi-cap growth, 0.1 bluechip and 0 for the rest give BPO
        ' = 0.4.
        BPO = EbiInput.MultiCapGrowthPCT +
            EbiInput.BluechipPCT +
            EbiInput.OpportunityPCT +
            EbiInput.DynamicPEPCT +
            EbiInput.MultiCapBalPCT + EbiInput.IncomePCT + EbiInput.MaximizerPCT

        ' BMM is the first-year money-market share, which goes to fund 4. BF5PCT + BF10PCT + BPO +
        ' BMM is the part of the first net premium that is invested at all. Only when that total
        ' is 1 is the whole amount turned into units.
        BMM = EbiInput.MoneyMarketPCT
        ' BPO2 starts as the second-set counterpart of BPO. Below it is rewritten into the share
        ' fund 3 uses from year 1, month 2 onwards.
        BPO2 = EbiInput.MultiCapGrowthPCT2 +
           EbiInput.BluechipPCT2 +
           EbiInput.OpportunityPCT2 +
           EbiInput.DynamicPEPCT2 +
           EbiInput.MultiCapBalPCT2 + EbiInput.IncomePCT2 + EbiInput.MaximizerPCT2
        ' BMM2 starts as the second-set money-market share. Below it is rewritten into the share
        ' fund 4 uses from year 1, month 2 onwards.
        BMM2 = EbiInput.MoneyMarketPCT2

        ' With no year-5 or year-10 share, later years reuse the first-year split, and the
        ' second set of percentages plays no part in the premium split.
        If BF5PCT + BF10PCT = 0 Then
            BPO2 = BPO
            BMM2 = BMM
        Else
            ' After year 1, the shares that went into the year-5 and year-10 funds are sent to
            ' funds 3 and 4 in the second set's proportions. Example: BF5PCT 0.2, BF10PCT 0.3,
            ' BPO 0.4 and BMM 0.1, with a second set of 0.8 and 0.2, give BPO2 = 0.5 * 0.8 +
            ' 0.4 = 0.8 and BMM2 = 0.5 * 0.2 + 0.1 = 0.2. If both sets sum to 1, BPO2 + BMM2
            ' also sums to 1 and the whole later premium stays invested.
            BPO2 = (BF5PCT + BF10PCT) * BPO2 + BPO
            BMM2 = (BF5PCT + BF10PCT) * BMM2 + BMM
        End If

        SPO = 0.0
        SMM = 0.0
        AVFMC6 = 0.0
        AVFC6 = 0.0
        EOSD = 0.0

        ' dblRGFTotal is the combined year-5 and year-10 share. It decides whether the weighted
        ' rates below are computed at all.
        dblRGFTotal = EbiInput.RGF5PCT + EbiInput.RGF10PCT
        ' Guards against dividing by zero when no money goes to the year-5 or year-10 funds;
        ' RGFMM and RGFAVMC then stay 0. Both weights are equal, so any positive mix gives
        ' RGFMM = 0.0025 and RGFAVMC = 0.0125.
        If dblRGFTotal > 0 Then
            RGFMM = (EbiInput.RGF5PCT * 0.0025 + EbiInput.RGF10PCT * 0.0025) / (EbiInput.RGF5PCT + EbiInput.RGF10PCT)
            RGFAVMC = (EbiInput.RGF5PCT * 0.0125 + EbiInput.RGF10PCT * 0.0125) / (EbiInput.RGF5PCT + EbiInput.RGF10PCT)
        End If
        ' Same daily-to-monthly conversion as AVFM. With no RGF share, all three results are
        ' 0.
        RGFAVMCMonthly = 1 - (1 - RGFAVMC / 365) ^ (365 / 12)
        ' With RGFMM at 0.0025, this comes to about 0.000208 a month.
        RGFMMMonthly = 1 - (1 - RGFMM / 365) ^ (365 / 12)
        ' AVFR converts the combined annual rate 0.0025 + 0.0125 = 0.015 in one step, giving about
        ' 0.00125 a month. It does not add up the two monthly results.
        AVFR = 1 - (1 - (RGFMM + RGFAVMC) / 365) ^ (365 / 12)

        PF6 = 0
        PF10 = 0
        AVFMC10 = 0
        AVFC10 = 0
        MSAFMC6 = 0
        MSAFMC10 = 0

        ' dblRGFPct holds the same total as dblRGFTotal. It is the weight given to the second-set
        ' rate when AVFMC10 is blended below.
        dblRGFPct = EbiInput.RGF5PCT + EbiInput.RGF10PCT

        ' PF6 adds all eight first-set shares, money market included. It is the divisor that turns
        ' MSAFMC6 into an average rate, and a zero total selects the 1.35% fallback below. With a
        ' full first set summing to 1, AVFMC6 simply equals MSAFMC6.
        PF6 = EbiInput.OpportunityPCT +
          EbiInput.MultiCapGrowthPCT +
          EbiInput.BluechipPCT +
          EbiInput.MultiCapBalPCT + EbiInput.IncomePCT + EbiInput.MoneyMarketPCT + EbiInput.DynamicPEPCT + EbiInput.MaximizerPCT
        ' PF10 is the same total over the second set. It is read only in the test of whether both
        ' sets are empty.
        PF10 = EbiInput.OpportunityPCT2 +
          EbiInput.MultiCapGrowthPCT2 +
          EbiInput.BluechipPCT2 +
          EbiInput.MultiCapBalPCT2 + EbiInput.IncomePCT2 + EbiInput.MoneyMarketPCT2 + EbiInput.DynamicPEPCT2 + EbiInput.MaximizerPCT2

        ' Premium-weighted FMC: 1.35% on the seven other fund shares and 0.75% on the
        ' money-market share. Example: 0.8 and 0.2 give 0.8 * 0.0135 + 0.2 * 0.0075 = 0.0123.
        MSAFMC6 = (EbiInput.OpportunityPCT +
          EbiInput.MultiCapGrowthPCT +
          EbiInput.BluechipPCT +
          EbiInput.MultiCapBalPCT + EbiInput.IncomePCT + EbiInput.DynamicPEPCT + EbiInput.MaximizerPCT
                  ) * 0.0135 +
        EbiInput.MoneyMarketPCT * 0.0075

        ' The same weighting applied to the second set. Example: shares of 0.9 and 0.1 give 0.9 ×
        ' 0.0135 + 0.1 × 0.0075 = 0.0129.
        MSAFMC10 = (EbiInput.OpportunityPCT2 +
          EbiInput.MultiCapGrowthPCT2 +
          EbiInput.BluechipPCT2 +
          EbiInput.MultiCapBalPCT2 + EbiInput.IncomePCT2 + EbiInput.DynamicPEPCT2 + EbiInput.MaximizerPCT2
       ) * 0.0135 + EbiInput.MoneyMarketPCT2 * 0.0075

        ' With no first-set shares the rate falls back to 1.35% instead of dividing by zero.
        ' Otherwise, dividing by PF6 turns the weighted sum into an average rate.
        If PF6 = 0 Then
            AVFMC6 = 0.0135
        Else
            AVFMC6 = MSAFMC6 / PF6
        End If

        ' Falls back to 1.35% when both sets of shares are empty.
        If PF6 + PF10 = 0 Then
            AVFMC10 = 0.0135
        Else
            ' Blends the second-set rate with AVFMC6, weighted by the RGF total and PF6.
            ' Example: dblRGFPct 0.5, PF6 0.5, MSAFMC10 0.0135 and AVFMC6 0.0123 give 0.5 *
            ' 0.0135 + 0.5 * 0.0123 = 0.0129.
            AVFMC10 = MSAFMC10 * (dblRGFPct / (dblRGFPct + PF6)) + AVFMC6 * (PF6 / (dblRGFPct + PF6))
        End If

        ' SPO is set to 0 again just before its monthly conversion, so SMM is 0 whatever SPO held
        ' earlier.
        SPO = 0
        ' Same daily-to-monthly conversion, applied to the averaged FMC rates. With SPO at 0,
        ' SMM is 0.
        AVFC6 = 1 - (1 - AVFMC6 / 365) ^ (365 / 12)
        SMM = 1 - (1 - SPO / 365) ^ (365 / 12)
        ' Example: an AVFMC10 of 0.0129 gives about 0.001075 a month.
        AVFC10 = 1 - (1 - AVFMC10 / 365) ^ (365 / 12)

        Ratio1 = 0.0
        Ratio2 = 0.0
        RatioIII6 = 0.0

        'based on portfolio selection decide the fund and its value
        ArrangeFunds()
        ' The setup above, including ArrangeFunds and sumProduct, runs outside the Try, so
        ' exceptions there reach the caller instead of the message box.
        Try
            ' dblSaa is reassigned from the policy year each month before it is used, so this
            ' starting value never enters a charge.
            dblSaa = 0

            ' Years run from 1 to Term. Each year's twelve months must finish before the next
            ' year starts, because month 1 reads month 12 of the year before.
            For Policy_Year = 1 To EbiInput.Term Step 1
                ' Each year gets a new object, so the += totals for admin, mortality, FMC,
                ' guarantee charge, tax, loyalty, commission and allocation charge build up only
                ' that year's twelve months. The month loop then fills and rounds this same
                ' object.
                ebi_output(Policy_Year - 1) = New EBIOutputParameters
                ' Year is 1-based, so the first row of the output table shows year 1 while sitting
                ' at index 0.
                ebi_output(Policy_Year - 1).Year = Policy_Year
                ' Age in year n is the entry age plus n - 1, so year 1 shows the entry age.
                ebi_output(Policy_Year - 1).Age = Policy_Year + EbiInput.Age - 1
                ' TopUp is 0 in every year. As a result the top-up charge, the top-up part of the
                ' commission, the TFinalAmount fields and the top-up term of each IRR cash flow
                ' all come out as 0.
                ebi_output(Policy_Year - 1).TopUp = 0
                ebi_output(Policy_Year - 1).SAOption = 0

                ' SAO carries forward the last non-zero SAOption. With SAOption set to 0 just
                ' above, SAO stays 0 and the sum at risk equals EbiInput.DeathBenefit.
                If Policy_Year = 1 Then
                    SAO = ebi_output(Policy_Year - 1).SAOption
                ElseIf Double.Parse(CStr(ebi_output(Policy_Year - 1).SAOption)) = 0 Then
                    SAO = SAO
                Else
                    SAO = ebi_output(Policy_Year - 1).SAOption
                End If

                ' Top-up charges of 2% and 1% for the year, based on the year's TopUp, which
                ' is set to 0 above.
                SAOUFL = ebi_output(Policy_Year - 1).TopUp * 0.02
                SAFMC = ebi_output(Policy_Year - 1).TopUp * 0.01

                ' Months run from 1 to 12, and index 0 of the month dimension is never filled.
                ' Every reach back to "month 12 of the previous year" relies on the last month of
                ' a year sitting at index 12.
                For MonthCount = 1 To 12 Step 1
                    ' A fresh object per fund and month. Later steps read last month's
                    ' objects, so none may be skipped or rebuilt.
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount) = New EBIOutputParameters
                    ' Funds 1 and 2 still get new objects after they close. The sums over all four
                    ' funds can then read their zeroed fields without meeting a null object.
                    ebi_output_monthly(1, Policy_Year - 1, MonthCount) = New EBIOutputParameters
                    ebi_output_monthly(2, Policy_Year - 1, MonthCount) = New EBIOutputParameters
                    ebi_output_monthly(3, Policy_Year - 1, MonthCount) = New EBIOutputParameters
                    ebi_output_monthly(4, Policy_Year - 1, MonthCount) = New EBIOutputParameters

                    ' The premium is paid once a year, in month 1, while the year is within
                    ' the term typed in CmbPPT. VB And evaluates both sides, so CmbPPT.Text is
                    ' parsed every month, and a non-numeric value throws even in months 2 to
                    ' 12. AnnualPremium below uses EbiInput.PremiumPaymentTerm instead. If the
                    ' two terms differ, the premium invested and the premium shown disagree.
                    If MonthCount = 1 And Policy_Year <= Convert.ToInt16(CmbPPT.Text) Then
                        ' Example: with 10 in CmbPPT and a 100,000 premium, month 1 of each of
                        ' years 1 to 10 carries 100,000, and every other month carries 0.
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).ModalPremium = EbiInput.ModalPremium
                    Else
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).ModalPremium = 0
                    End If
                    ' AnnualPremium holds the full yearly premium in every month of a paying
                    ' year, not a monthly share.
                    If Policy_Year > EbiInput.PremiumPaymentTerm Then
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).AnnualPremium = 0
                    Else
                        ' Example: a 100,000 premium puts 100,000 in AnnualPremium in all twelve
                        ' months of each paying year. The yearly figure takes only the month-1
                        ' copy, so the repetition does not multiply it.
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).AnnualPremium = EbiInput.ModalPremium
                    End If

                    ' Top-ups enter in month 1 only; SAOption is copied every month.
                    If MonthCount = 1 Then
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).TopUp = ebi_output(Policy_Year - 1).TopUp
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).SAOption = ebi_output(Policy_Year - 1).SAOption
                    Else
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).TopUp = 0
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).SAOption = ebi_output(Policy_Year - 1).SAOption
                        ' Cleared after month 1, so the 2% top-up charge is added to the
                        ' yearly PremiumAllocationCharge once, not twelve times.
                        SAOUFL = 0
                        SAFMC = 0
                    End If

                    ' Declared inside the month loop and set on every pass, so the rate used
                    ' always matches the current year and channel.
                    Dim pdblAgentCommPer As Double
                    ' First-year rate: 8% for Agency and 12% for the four listed channels.
                    ' Every other year and channel gets 2%. Channel names are compared as
                    ' whole strings.
                    If Me.EbiInput.SalesChannel = "Agency" And Policy_Year = 1 Then
                        pdblAgentCommPer = 0.08
                    ElseIf (Me.EbiInput.SalesChannel = "OBTERO Bank" Or Me.EbiInput.SalesChannel = "Brokers" Or Me.EbiInput.SalesChannel = "Bajaj Capital" Or Me.EbiInput.SalesChannel = "CA and Brokers") And Policy_Year = 1 Then
                        pdblAgentCommPer = 0.12
                    Else
                        pdblAgentCommPer = 0.02
                    End If

                    '#####################################AGENT_COMMISSION_CALCULATION#######################################
                    If Me.EbiInput.SalesChannel = "Proprietary" Then
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).AgentCommisiondScene1 = 0
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).AgentCommisiondScene2 = 0
                    ElseIf Policy_Year > EbiInput.PremiumPaymentTerm Then
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).AgentCommisiondScene1 = 0
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).AgentCommisiondScene2 = 0
                    ElseIf Policy_Year <= EbiInput.PremiumPaymentTerm And MonthCount = 1 Then
                        ' Commission is paid only in month 1 of a paying year. It is the
                        ' annual premium times the rate, plus 2% of the top-up, capped at
                        ' 100,000. Example: a 1,000,000 first-year premium at 12% gives
                        ' 120,000, capped to 100,000. The Proprietary channel always gets 0.
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).AgentCommisiondScene1 = Math.Min(ebi_output_monthly(0, Policy_Year - 1, MonthCount).AnnualPremium * pdblAgentCommPer + ebi_output(Policy_Year - 1).TopUp * 0.02, 100000.0)
                        ' The Scene2 figure uses the same formula as Scene1, so the two commission
                        ' figures are always equal.
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).AgentCommisiondScene2 = Math.Min(ebi_output_monthly(0, Policy_Year - 1, MonthCount).AnnualPremium * pdblAgentCommPer + ebi_output(Policy_Year - 1).TopUp * 0.02, 100000.0)
                    Else
                        ' Months 2 to 12 of paying years fall through to here. This is why
                        ' commission is paid only once a year.
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).AgentCommisiondScene1 = 0
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).AgentCommisiondScene2 = 0
                    End If
                    '#####################################AGENT_COMMISSION_CALCULATION_ENDS#######################################

                    dblSAOUFLtobeDeducted = 0
                    ' The 2% top-up charge for this month, or 0 in months without a top-up. It
                    ' also feeds the tax total further down.
                    If ebi_output_monthly(0, Policy_Year - 1, MonthCount).TopUp = 0 Then
                    Else
                        dblSAOUFLtobeDeducted = ebi_output_monthly(0, Policy_Year - 1, MonthCount).TopUp * 0.02
                    End If

                    ' Charged tracks take the top-up charge with tax; yield tracks take it
                    ' without. Example: a 10,000 top-up has a 200 charge, leaving 10,000 -
                    ' 224.72 = 9,775.28 charged and 9,800 on the yield basis.
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).TFinalAmountScene1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).TopUp - dblSAOUFLtobeDeducted * dblServiceTaxFactor
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).TFinalAmountYield1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).TopUp - dblSAOUFLtobeDeducted
                    ' Premium-side deductions do not depend on fund growth, so both charged
                    ' scenarios start from the same net top-up. Likewise, Yield2 copies Yield1 on
                    ' the next line.
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).TFinalAmountScene2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).TFinalAmountScene1
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).TFinalAmountYield2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).TFinalAmountYield1

                    ' Allocation charge rate by policy year: 3% in year 1, 2% in year 2, 1% in
                    ' years 3 to 5, and 0 from year 6.
                    If Policy_Year = 1 Then
                        dblSaa = 0.03
                    ElseIf Policy_Year = 2 Then
                        dblSaa = 0.02
                    ElseIf Policy_Year <= 5 Then
                        dblSaa = 0.01
                    Else
                        dblSaa = 0.00
                    End If
                    ' DBF is the allocation charge in money: premium times rate. Example: year 2
                    ' with a 100,000 premium gives 2,000. Months 2 to 12, and years with no
                    ' premium, give 0 because ModalPremium is 0 there.
                    DBF = ebi_output_monthly(0, Policy_Year - 1, MonthCount).ModalPremium * dblSaa

                    ' The charge is stored without tax. Tax is added where the charge is deducted
                    ' from the premium, and it is reported through BmTotalTax using the factor's
                    ' excess over 1.
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).PremiumAllocationCharge = DBF
                    ' Premium invested on the charged tracks is the premium less the
                    ' allocation charge with tax. Example: 100,000 in year 1 has a 3,000
                    ' charge, leaving 100,000 - 3,370.80 = 96,629.20.
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).BFinalAmountScene1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).ModalPremium - ebi_output_monthly(0, Policy_Year - 1, MonthCount).PremiumAllocationCharge * dblServiceTaxFactor
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).BFinalAmountScene2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).BFinalAmountScene1

                    ' Yield tracks deduct the allocation charge without tax, leaving 97,000 in
                    ' the same example.
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).BFinalAmountYield1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).ModalPremium - ebi_output_monthly(0, Policy_Year - 1, MonthCount).PremiumAllocationCharge
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).BFinalAmountYield2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).BFinalAmountYield1

                    ' AmountAvailableForInvestment is the money available this month on the
                    ' charged basis. Both the Scene1 and Scene2 premium flows are cut from this
                    ' single figure. Example: 96,629.20 in year 1, month 1, for a 100,000 premium
                    ' and no top-up.
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).AmountAvailableForInvestment = ebi_output_monthly(0, Policy_Year - 1, MonthCount).BFinalAmountScene1 + ebi_output_monthly(0, Policy_Year - 1, MonthCount).TFinalAmountScene1
                    ' The yield counterpart, 97,000 in the same example, is the amount from which
                    ' the Yield1 and Yield2 premium flows are cut.
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).AmountAvailableForInvestmentYeild = ebi_output_monthly(0, Policy_Year - 1, MonthCount).BFinalAmountYield1 + ebi_output_monthly(0, Policy_Year - 1, MonthCount).TFinalAmountYield1
                    ' This running yearly sum is replaced after the month loop by
                    ' AnnualPremium less the rounded allocation charge.
                    ebi_output(Policy_Year - 1).AmountAvailableForInvestment += ebi_output_monthly(0, Policy_Year - 1, MonthCount).AmountAvailableForInvestment

                    UnSTPTotal = 0

                    ' The admin charge is taken every month, including months with no premium.
                    ' It is 0.47% of the modal premium a month within
                    ' EbiInput.PremiumPaymentTerm and 0.1% after it.
                    If Policy_Year <= EbiInput.PremiumPaymentTerm Then
                        ' Example: a 100,000 premium within the paying term gives 470 every month,
                        ' or 5,640 a year.
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).PolicyAdminCharge = 0.0047 * EbiInput.ModalPremium
                    Else
                        ' After the paying term the rate drops to 0.1%, which is 100 a month for a
                        ' 100,000 premium. It is still charged although no premium arrives.
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).PolicyAdminCharge = 0.001 * EbiInput.ModalPremium
                    End If
                    ' Capped at 500 a month. Example: a premium of 100,000 gives 470; a
                    ' premium of 200,000 gives 940, capped to 500.
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).PolicyAdminCharge = Math.Min(500, ebi_output_monthly(0, Policy_Year - 1, MonthCount).PolicyAdminCharge)

                    ' Every fund starts at NAV 10 in year 1, month 1. The opening units below
                    ' divide by this NAV.
                    If Policy_Year = 1 And MonthCount = 1 Then

                        ' Each fund's Scene and Yield tracks start from the same NAV of 10. They
                        ' then drift apart, because only the Scene tracks bear guarantee charge
                        ' and tax.
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 = 10
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 = 10

                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 = 10
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 = 10

                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 = 10
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 = 10

                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 = 10
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 = 10

                        ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 = 10
                        ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 = 10

                        ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 = 10
                        ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 = 10

                        ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 = 10
                        ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 = 10

                        ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 = 10
                        ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 = 10

                    Else
                        ' Month 1 opens at last December's final NAV; other months open at the
                        ' previous month's final NAV.
                        If MonthCount = 1 Then

                            ' Fund 1 exists only in years 1 to 5 and fund 2 only in years 1 to
                            ' 10. After that their NAV, units and charges are 0, and their
                            ' value has moved into funds 3 and 4 through DistributionFunds.
                            If Policy_Year <= 5 Then
                                ' Policy_Year - 2 is the previous year's index. This branch is
                                ' reached only from year 2 onwards, because year 1, month 1 is
                                ' taken by the branch above.
                                ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 = ebi_output_monthly(1, Policy_Year - 2, 12).FinalNAVScene1
                                ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 = ebi_output_monthly(1, Policy_Year - 2, 12).FinalNAVScene2

                                ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 = ebi_output_monthly(1, Policy_Year - 2, 12).FinalNAVYield1
                                ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 = ebi_output_monthly(1, Policy_Year - 2, 12).FinalNAVYield2
                            Else : ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 = 0
                                ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 = 0

                                ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 = 0
                                ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 = 0
                            End If

                            ' Fund 2 follows the same carry-forward rule for years 1 to 10 and
                            ' opens at NAV 0 from year 11.
                            If Policy_Year <= 10 Then
                                ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 = ebi_output_monthly(2, Policy_Year - 2, 12).FinalNAVScene1
                                ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 = ebi_output_monthly(2, Policy_Year - 2, 12).FinalNAVScene2

                                ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 = ebi_output_monthly(2, Policy_Year - 2, 12).FinalNAVYield1
                                ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 = ebi_output_monthly(2, Policy_Year - 2, 12).FinalNAVYield2
                            Else : ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 = 0
                                ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 = 0

                                ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 = 0
                                ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 = 0
                            End If

                            ' Funds 3 and 4 run for the whole term.
                            ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 = ebi_output_monthly(3, Policy_Year - 2, 12).FinalNAVScene1
                            ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 = ebi_output_monthly(3, Policy_Year - 2, 12).FinalNAVScene2

                            ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 = ebi_output_monthly(3, Policy_Year - 2, 12).FinalNAVYield1
                            ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 = ebi_output_monthly(3, Policy_Year - 2, 12).FinalNAVYield2

                            ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 = ebi_output_monthly(4, Policy_Year - 2, 12).FinalNAVScene1
                            ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 = ebi_output_monthly(4, Policy_Year - 2, 12).FinalNAVScene2

                            ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 = ebi_output_monthly(4, Policy_Year - 2, 12).FinalNAVYield1
                            ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 = ebi_output_monthly(4, Policy_Year - 2, 12).FinalNAVYield2
                        Else
                            ' Months 2 to 12 carry each NAV forward within the year, with the same
                            ' cut-offs at years 5 and 10 for funds 1 and 2.
                            If Policy_Year <= 5 Then
                                ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount - 1).FinalNAVScene1
                                ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount - 1).FinalNAVScene2

                                ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount - 1).FinalNAVYield1
                                ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount - 1).FinalNAVYield2
                            Else : ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 = 0
                                ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 = 0

                                ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 = 0
                                ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 = 0
                            End If

                            If Policy_Year <= 10 Then
                                ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 = ebi_output_monthly(2, Policy_Year - 1, MonthCount - 1).FinalNAVScene1
                                ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 = ebi_output_monthly(2, Policy_Year - 1, MonthCount - 1).FinalNAVScene2

                                ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 = ebi_output_monthly(2, Policy_Year - 1, MonthCount - 1).FinalNAVYield1
                                ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 = ebi_output_monthly(2, Policy_Year - 1, MonthCount - 1).FinalNAVYield2
                            Else : ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 = 0
                                ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 = 0

                                ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 = 0
                                ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 = 0
                            End If

                            ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 = ebi_output_monthly(3, Policy_Year - 1, MonthCount - 1).FinalNAVScene1
                            ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 = ebi_output_monthly(3, Policy_Year - 1, MonthCount - 1).FinalNAVScene2

                            ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 = ebi_output_monthly(3, Policy_Year - 1, MonthCount - 1).FinalNAVYield1
                            ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 = ebi_output_monthly(3, Policy_Year - 1, MonthCount - 1).FinalNAVYield2

                            ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 = ebi_output_monthly(4, Policy_Year - 1, MonthCount - 1).FinalNAVScene1
                            ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 = ebi_output_monthly(4, Policy_Year - 1, MonthCount - 1).FinalNAVScene2

                            ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 = ebi_output_monthly(4, Policy_Year - 1, MonthCount - 1).FinalNAVYield1
                            ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 = ebi_output_monthly(4, Policy_Year - 1, MonthCount - 1).FinalNAVYield2
                        End If
                    End If

                    If Policy_Year <= 5 Then
                        ' In every fund, Scene1 and Yield1 grow at dblGrowth10 and Scene2 and
                        ' Yield2 grow at dblGrowth6. The output tables follow this: columns
                        ' ending in 10 read the Scene1 fields and columns ending in 6 read the
                        ' Scene2 fields.
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).NAVAfterGrowthScene1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 * dblGrowth10
                        ' Example: from NAV 10, the first month takes Scene1 to 10.0797 and Scene2
                        ' to 10.0487 before charges.
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).NAVAfterGrowthScene2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 * dblGrowth6

                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).NAVAfterGrowthYield1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 * dblGrowth10
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).NAVAfterGrowthYield2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 * dblGrowth6
                    Else
                        ' A closed fund's growth result is 0, so its fund charge, guarantee
                        ' charge, tax and final NAV all come out as 0 too.
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).NAVAfterGrowthScene1 = 0
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).NAVAfterGrowthScene2 = 0

                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).NAVAfterGrowthYield1 = 0
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).NAVAfterGrowthYield2 = 0
                    End If

                    ' Fund 2 grows only through year 10. From year 11 its zero NAV carries through
                    ' every charge computed from it.
                    If Policy_Year <= 10 Then
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).NAVAfterGrowthScene1 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 * dblGrowth10
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).NAVAfterGrowthScene2 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 * dblGrowth6

                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).NAVAfterGrowthYield1 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 * dblGrowth10
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).NAVAfterGrowthYield2 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 * dblGrowth6
                    Else
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).NAVAfterGrowthScene1 = 0
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).NAVAfterGrowthScene2 = 0

                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).NAVAfterGrowthYield1 = 0
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).NAVAfterGrowthYield2 = 0
                    End If

                    ' Funds 3 and 4 grow in every year of the term.
                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).NAVAfterGrowthScene1 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 * dblGrowth10
                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).NAVAfterGrowthScene2 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 * dblGrowth6

                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).NAVAfterGrowthYield1 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 * dblGrowth10
                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).NAVAfterGrowthYield2 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 * dblGrowth6

                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).NAVAfterGrowthScene1 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 * dblGrowth10
                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).NAVAfterGrowthScene2 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 * dblGrowth6

                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).NAVAfterGrowthYield1 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 * dblGrowth10
                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).NAVAfterGrowthYield2 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 * dblGrowth6

                    'CALCULATE DEDUCTION SECTION STARTS
                    Dim dblFMCPercent As Double
                    Dim dblGCPercent As Double
                    Dim dblFMCTaxPercent As Double

                    '########FMCDEDUCTION##########################
                    dblFMCPercent = objEbiParameters.getValueForDArray("WB_FMCDetail", 0, 3)
                    ' Each fund's FMC rate comes from its own row of WB_FMCDetail (row 0 for
                    ' fund 1 through row 3 for fund 4), column 3. It is applied to the NAV
                    ' after growth.
                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).FMCScene1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).NAVAfterGrowthScene1 * dblFMCPercent
                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).FMCScene2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).NAVAfterGrowthScene2 * dblFMCPercent

                    ' The yield tracks bear the same FMC rate as the Scene tracks. Only the
                    ' guarantee charge and the tax are left off them.
                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).FMCYield1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).NAVAfterGrowthYield1 * dblFMCPercent
                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).FMCYield2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).NAVAfterGrowthYield2 * dblFMCPercent

                    dblFMCPercent = objEbiParameters.getValueForDArray("WB_FMCDetail", 1, 3)
                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).FMCScene1 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).NAVAfterGrowthScene1 * dblFMCPercent
                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).FMCScene2 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).NAVAfterGrowthScene2 * dblFMCPercent

                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).FMCYield1 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).NAVAfterGrowthYield1 * dblFMCPercent
                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).FMCYield2 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).NAVAfterGrowthYield2 * dblFMCPercent

                    dblFMCPercent = objEbiParameters.getValueForDArray("WB_FMCDetail", 2, 3)
                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).FMCScene1 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).NAVAfterGrowthScene1 * dblFMCPercent
                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).FMCScene2 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).NAVAfterGrowthScene2 * dblFMCPercent

                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).FMCYield1 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).NAVAfterGrowthYield1 * dblFMCPercent
                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).FMCYield2 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).NAVAfterGrowthYield2 * dblFMCPercent

                    dblFMCPercent = objEbiParameters.getValueForDArray("WB_FMCDetail", 3, 3)
                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).FMCScene1 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).NAVAfterGrowthScene1 * dblFMCPercent
                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).FMCScene2 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).NAVAfterGrowthScene2 * dblFMCPercent

                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).FMCYield1 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).NAVAfterGrowthYield1 * dblFMCPercent
                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).FMCYield2 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).NAVAfterGrowthYield2 * dblFMCPercent

                    '########GUARANTEE CHARGE####################################
                    dblGCPercent = objEbiParameters.getValueForDArray("WB_FMCDetail", 0, 4)
                    ' Guarantee charge rates come from column 4 of the same rows. The yield
                    ' basis carries no guarantee charge.
                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).GCScene1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).NAVAfterGrowthScene1 * dblGCPercent
                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).GCScene2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).NAVAfterGrowthScene2 * dblGCPercent

                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).GCYield1 = 0
                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).GCYield2 = 0

                    dblGCPercent = objEbiParameters.getValueForDArray("WB_FMCDetail", 1, 4)
                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).GCScene1 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).NAVAfterGrowthScene1 * dblGCPercent
                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).GCScene2 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).NAVAfterGrowthScene2 * dblGCPercent

                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).GCYield1 = 0
                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).GCYield2 = 0

                    dblGCPercent = objEbiParameters.getValueForDArray("WB_FMCDetail", 2, 4)
                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).GCScene1 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).NAVAfterGrowthScene1 * dblGCPercent
                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).GCScene2 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).NAVAfterGrowthScene2 * dblGCPercent

                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).GCYield1 = 0
                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).GCYield2 = 0

                    dblGCPercent = objEbiParameters.getValueForDArray("WB_FMCDetail", 3, 4)
                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).GCScene1 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).NAVAfterGrowthScene1 * dblGCPercent
                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).GCScene2 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).NAVAfterGrowthScene2 * dblGCPercent

                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).GCYield1 = 0
                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).GCYield2 = 0

                    ' TotalFMC is the per-unit sum of FMC and guarantee charge. The tax on fund
                    ' charges below is applied to this sum.
                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).TotalFMCScene1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).FMCScene1 + ebi_output_monthly(1, Policy_Year - 1, MonthCount).GCScene1
                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).TotalFMCScene2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).FMCScene2 + ebi_output_monthly(1, Policy_Year - 1, MonthCount).GCScene2

                    ' GCYield1 is 0, so TotalFMCYield1 equals FMCYield1.
                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).TotalFMCYield1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).FMCYield1 + ebi_output_monthly(1, Policy_Year - 1, MonthCount).GCYield1
                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).TotalFMCYield2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).FMCYield2 + ebi_output_monthly(1, Policy_Year - 1, MonthCount).GCYield2

                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).TotalFMCScene1 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).FMCScene1 + ebi_output_monthly(2, Policy_Year - 1, MonthCount).GCScene1
                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).TotalFMCScene2 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).FMCScene2 + ebi_output_monthly(2, Policy_Year - 1, MonthCount).GCScene2

                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).TotalFMCYield1 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).FMCYield1 + ebi_output_monthly(2, Policy_Year - 1, MonthCount).GCYield1
                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).TotalFMCYield2 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).FMCYield2 + ebi_output_monthly(2, Policy_Year - 1, MonthCount).GCYield2

                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).TotalFMCScene1 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).FMCScene1 + ebi_output_monthly(3, Policy_Year - 1, MonthCount).GCScene1
                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).TotalFMCScene2 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).FMCScene2 + ebi_output_monthly(3, Policy_Year - 1, MonthCount).GCScene2

                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).TotalFMCYield1 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).FMCYield1 + ebi_output_monthly(3, Policy_Year - 1, MonthCount).GCYield1
                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).TotalFMCYield2 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).FMCYield2 + ebi_output_monthly(3, Policy_Year - 1, MonthCount).GCYield2

                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).TotalFMCScene1 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).FMCScene1 + ebi_output_monthly(4, Policy_Year - 1, MonthCount).GCScene1
                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).TotalFMCScene2 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).FMCScene2 + ebi_output_monthly(4, Policy_Year - 1, MonthCount).GCScene2

                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).TotalFMCYield1 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).FMCYield1 + ebi_output_monthly(4, Policy_Year - 1, MonthCount).GCYield1
                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).TotalFMCYield2 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).FMCYield2 + ebi_output_monthly(4, Policy_Year - 1, MonthCount).GCYield2

                    ' Tax on fund charges uses row 0, column 6 for all four funds, or 0 when
                    ' tax does not apply. The yield basis is never taxed.
                    If EbiInput.ServiceTaxNotApplicable = False Then
                        dblFMCTaxPercent = objEbiParameters.getValueForDArray("WB_FMCDetail", 0, 6)
                    Else
                        dblFMCTaxPercent = 0
                    End If

                    ' Tax per unit is TotalFMC times the tax rate. It is taken off the NAV below
                    ' and, once multiplied by final units, summed into TotalTaxOnFMC.
                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).TaxOnTotalFMCScene1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).TotalFMCScene1 * dblFMCTaxPercent
                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).TaxOnTotalFMCScene2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).TotalFMCScene2 * dblFMCTaxPercent

                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).TaxOnTotalFMCYield1 = 0
                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).TaxOnTotalFMCYield2 = 0

                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).TaxOnTotalFMCScene1 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).TotalFMCScene1 * dblFMCTaxPercent
                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).TaxOnTotalFMCScene2 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).TotalFMCScene2 * dblFMCTaxPercent

                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).TaxOnTotalFMCYield1 = 0
                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).TaxOnTotalFMCYield2 = 0

                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).TaxOnTotalFMCScene1 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).TotalFMCScene1 * dblFMCTaxPercent
                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).TaxOnTotalFMCScene2 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).TotalFMCScene2 * dblFMCTaxPercent

                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).TaxOnTotalFMCYield1 = 0
                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).TaxOnTotalFMCYield2 = 0

                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).TaxOnTotalFMCScene1 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).TotalFMCScene1 * dblFMCTaxPercent
                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).TaxOnTotalFMCScene2 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).TotalFMCScene2 * dblFMCTaxPercent

                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).TaxOnTotalFMCYield1 = 0
                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).TaxOnTotalFMCYield2 = 0

                    'CALCULATE DEDUCTION SECTION ENDS

                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).FinalNAVScene1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).NAVAfterGrowthScene1 - ebi_output_monthly(1, Policy_Year - 1, MonthCount).TotalFMCScene1 - ebi_output_monthly(1, Policy_Year - 1, MonthCount).TaxOnTotalFMCScene1
                    ' Fund charges and their tax come out of the unit price, not through
                    ' cancelled units. Fund value is units times this NAV.
                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).FinalNAVScene2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).NAVAfterGrowthScene2 - ebi_output_monthly(1, Policy_Year - 1, MonthCount).TotalFMCScene2 - ebi_output_monthly(1, Policy_Year - 1, MonthCount).TaxOnTotalFMCScene2

                    ' On the yield tracks g and t are 0, so the final NAV is N × (1 - f).
                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).FinalNAVYield1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).NAVAfterGrowthYield1 - ebi_output_monthly(1, Policy_Year - 1, MonthCount).TotalFMCYield1 - ebi_output_monthly(1, Policy_Year - 1, MonthCount).TaxOnTotalFMCYield1
                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).FinalNAVYield2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).NAVAfterGrowthYield2 - ebi_output_monthly(1, Policy_Year - 1, MonthCount).TotalFMCYield2 - ebi_output_monthly(1, Policy_Year - 1, MonthCount).TaxOnTotalFMCYield2

                    ' From year 11, fund 2's growth result is 0, so its final NAV here is 0 as
                    ' well.
                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).FinalNAVScene1 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).NAVAfterGrowthScene1 - ebi_output_monthly(2, Policy_Year - 1, MonthCount).TotalFMCScene1 - ebi_output_monthly(2, Policy_Year - 1, MonthCount).TaxOnTotalFMCScene1
                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).FinalNAVScene2 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).NAVAfterGrowthScene2 - ebi_output_monthly(2, Policy_Year - 1, MonthCount).TotalFMCScene2 - ebi_output_monthly(2, Policy_Year - 1, MonthCount).TaxOnTotalFMCScene2

                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).FinalNAVYield1 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).NAVAfterGrowthYield1 - ebi_output_monthly(2, Policy_Year - 1, MonthCount).TotalFMCYield1 - ebi_output_monthly(2, Policy_Year - 1, MonthCount).TaxOnTotalFMCYield1
                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).FinalNAVYield2 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).NAVAfterGrowthYield2 - ebi_output_monthly(2, Policy_Year - 1, MonthCount).TotalFMCYield2 - ebi_output_monthly(2, Policy_Year - 1, MonthCount).TaxOnTotalFMCYield2

                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).FinalNAVScene1 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).NAVAfterGrowthScene1 - ebi_output_monthly(3, Policy_Year - 1, MonthCount).TotalFMCScene1 - ebi_output_monthly(3, Policy_Year - 1, MonthCount).TaxOnTotalFMCScene1
                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).FinalNAVScene2 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).NAVAfterGrowthScene2 - ebi_output_monthly(3, Policy_Year - 1, MonthCount).TotalFMCScene2 - ebi_output_monthly(3, Policy_Year - 1, MonthCount).TaxOnTotalFMCScene2

                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).FinalNAVYield1 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).NAVAfterGrowthYield1 - ebi_output_monthly(3, Policy_Year - 1, MonthCount).TotalFMCYield1 - ebi_output_monthly(3, Policy_Year - 1, MonthCount).TaxOnTotalFMCYield1
                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).FinalNAVYield2 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).NAVAfterGrowthYield2 - ebi_output_monthly(3, Policy_Year - 1, MonthCount).TotalFMCYield2 - ebi_output_monthly(3, Policy_Year - 1, MonthCount).TaxOnTotalFMCYield2

                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).FinalNAVScene1 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).NAVAfterGrowthScene1 - ebi_output_monthly(4, Policy_Year - 1, MonthCount).TotalFMCScene1 - ebi_output_monthly(4, Policy_Year - 1, MonthCount).TaxOnTotalFMCScene1
                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).FinalNAVScene2 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).NAVAfterGrowthScene2 - ebi_output_monthly(4, Policy_Year - 1, MonthCount).TotalFMCScene2 - ebi_output_monthly(4, Policy_Year - 1, MonthCount).TaxOnTotalFMCScene2

                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).FinalNAVYield1 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).NAVAfterGrowthYield1 - ebi_output_monthly(4, Policy_Year - 1, MonthCount).TotalFMCYield1 - ebi_output_monthly(4, Policy_Year - 1, MonthCount).TaxOnTotalFMCYield1
                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).FinalNAVYield2 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).NAVAfterGrowthYield2 - ebi_output_monthly(4, Policy_Year - 1, MonthCount).TotalFMCYield2 - ebi_output_monthly(4, Policy_Year - 1, MonthCount).TaxOnTotalFMCYield2

                    ' Funds 1 and 2 receive money only from the first premium; later premiums
                    ' go only to funds 3 and 4. AmountAvailableForInvestment is 0 in months 2
                    ' to 12 and after the CmbPPT term, so those months add no units.
                    If Policy_Year = 1 And MonthCount = 1 Then
                        ' Example: 96,629.20 available and a BF5PCT of 0.2 put 19,325.84 into fund
                        ' 1 on both charged tracks.
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).PremiumFlowScene1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).AmountAvailableForInvestment * BF5PCT
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).PremiumFlowScene2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).AmountAvailableForInvestment * BF5PCT

                        ' The yield tracks take the same share of the yield amount: 97,000 × 0.2 =
                        ' 19,400.
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).PremiumFlowYield1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).AmountAvailableForInvestmentYeild * BF5PCT
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).PremiumFlowYield2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).AmountAvailableForInvestmentYeild * BF5PCT
                    Else
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).PremiumFlowScene1 = 0
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).PremiumFlowScene2 = 0

                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).PremiumFlowYield1 = 0
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).PremiumFlowYield2 = 0
                    End If

                    ' Fund 2 takes the BF10PCT share of the same first premium and nothing after
                    ' that.
                    If Policy_Year = 1 And MonthCount = 1 Then
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).PremiumFlowScene1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).AmountAvailableForInvestment * BF10PCT
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).PremiumFlowScene2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).AmountAvailableForInvestment * BF10PCT

                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).PremiumFlowYield1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).AmountAvailableForInvestmentYeild * BF10PCT
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).PremiumFlowYield2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).AmountAvailableForInvestmentYeild * BF10PCT
                    Else
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).PremiumFlowScene1 = 0
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).PremiumFlowScene2 = 0

                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).PremiumFlowYield1 = 0
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).PremiumFlowYield2 = 0
                    End If

                    ' In year 1, month 1, fund 3 takes the first-set share BPO while funds 1 and 2
                    ' take theirs. Together, the four shares decide how much of the first premium
                    ' is invested.
                    If Policy_Year = 1 And MonthCount = 1 Then
                        ebi_output_monthly(3, Policy_Year - 1, MonthCount).PremiumFlowScene1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).AmountAvailableForInvestment * BPO
                        ebi_output_monthly(3, Policy_Year - 1, MonthCount).PremiumFlowScene2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).AmountAvailableForInvestment * BPO

                        ebi_output_monthly(3, Policy_Year - 1, MonthCount).PremiumFlowYield1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).AmountAvailableForInvestmentYeild * BPO
                        ebi_output_monthly(3, Policy_Year - 1, MonthCount).PremiumFlowYield2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).AmountAvailableForInvestmentYeild * BPO
                    Else
                        ' From year 1, month 2 on, fund 3 uses BPO2 and fund 4 uses BMM2.
                        ' Year-1 months 2 to 12 carry no premium, so the first-year split BPO
                        ' and BMM is applied once.
                        ebi_output_monthly(3, Policy_Year - 1, MonthCount).PremiumFlowScene1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).AmountAvailableForInvestment * BPO2
                        ebi_output_monthly(3, Policy_Year - 1, MonthCount).PremiumFlowScene2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).AmountAvailableForInvestment * BPO2

                        ebi_output_monthly(3, Policy_Year - 1, MonthCount).PremiumFlowYield1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).AmountAvailableForInvestmentYeild * BPO2
                        ebi_output_monthly(3, Policy_Year - 1, MonthCount).PremiumFlowYield2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).AmountAvailableForInvestmentYeild * BPO2
                    End If

                    ' Fund 4 mirrors fund 3: the money-market share BMM in the first month, and
                    ' BMM2 after that.
                    If Policy_Year = 1 And MonthCount = 1 Then
                        ebi_output_monthly(4, Policy_Year - 1, MonthCount).PremiumFlowScene1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).AmountAvailableForInvestment * BMM
                        ebi_output_monthly(4, Policy_Year - 1, MonthCount).PremiumFlowScene2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).AmountAvailableForInvestment * BMM

                        ebi_output_monthly(4, Policy_Year - 1, MonthCount).PremiumFlowYield1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).AmountAvailableForInvestmentYeild * BMM
                        ebi_output_monthly(4, Policy_Year - 1, MonthCount).PremiumFlowYield2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).AmountAvailableForInvestmentYeild * BMM
                    Else
                        ' Example: 96,000 available in a later paying year with a BMM2 of 0.2 puts
                        ' 19,200 into fund 4.
                        ebi_output_monthly(4, Policy_Year - 1, MonthCount).PremiumFlowScene1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).AmountAvailableForInvestment * BMM2
                        ebi_output_monthly(4, Policy_Year - 1, MonthCount).PremiumFlowScene2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).AmountAvailableForInvestment * BMM2

                        ebi_output_monthly(4, Policy_Year - 1, MonthCount).PremiumFlowYield1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).AmountAvailableForInvestmentYeild * BMM2
                        ebi_output_monthly(4, Policy_Year - 1, MonthCount).PremiumFlowYield2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).AmountAvailableForInvestmentYeild * BMM2
                    End If

                    'CALCULATE OPENING UNITS LOGIC STARTS
                    Dim dblFR6, dblFR10 As Double
                    ' Fallback shares for the ratios below. Year 1 uses the first-year split
                    ' BPO and BMM; later years use BPO2 and BMM2.
                    dblFR6 = 0
                    dblFR10 = 0
                    ' Year 1 uses BPO and BMM as fallbacks. Example: with BPO 0.4 and BMM 0.1, the
                    ' fund-3 ratio is 0.4 whenever fund 3 held nothing at the last month end.
                    If Policy_Year = 1 Then
                        dblFR6 = BPO
                        dblFR10 = BMM
                    Else
                        dblFR6 = BPO2
                        dblFR10 = BMM2
                    End If

                    ' FVRatioIII is fund 3's share of the combined value of funds 3 and 4 at
                    ' the previous month end. Fund 4 uses the mirror formula, so when both
                    ' values are non-zero the two ratios add up to 1. Example: 60,000 and
                    ' 20,000 give 0.75 and 0.25. The ratio splits DistributionFunds between
                    ' the two funds in the opening-units step. In year 1, month 1 there is no
                    ' earlier value, so it is 0.
                    If Policy_Year = 1 And MonthCount = 1 Then
                        ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIII = 0
                        ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIII = 0

                        ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIScene2 = 0
                        ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIScene2 = 0

                    ElseIf MonthCount = 1 Then

                        ' A zero opening NAV gives a zero ratio. When this fund's previous
                        ' value is 0, the ratio falls back to the allocation share in dblFR6
                        ' (dblFR10 for fund 4). It is 0 if that share is also 0. This avoids
                        ' dividing 0 by 0.
                        If ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 = 0 Then
                            ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIII = 0
                        Else
                            ' Funds 1 and 2 are left out of the denominator, so the two ratios
                            ' share the whole distribution between funds 3 and 4.
                            If ebi_output_monthly(3, Policy_Year - 2, 12).FinalFVScene1 = 0 And dblFR6 = 0 Then
                                ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIII = 0
                            ElseIf ebi_output_monthly(3, Policy_Year - 2, 12).FinalFVScene1 = 0 Then
                                ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIII = dblFR6
                            Else
                                ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIII = ebi_output_monthly(3, Policy_Year - 2, 12).FinalFVScene1 / (ebi_output_monthly(3, Policy_Year - 2, 12).FinalFVScene1 + ebi_output_monthly(4, Policy_Year - 2, 12).FinalFVScene1)
                            End If
                        End If

                        ' Scene2 gets its own ratio because its fund values grow at 6%, so its mix
                        ' between funds 3 and 4 differs from Scene1's.
                        If ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 = 0 Then
                            ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIScene2 = 0
                        Else
                            If ebi_output_monthly(3, Policy_Year - 2, 12).FinalFVScene2 = 0 And dblFR6 = 0 Then
                                ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIScene2 = 0
                            ElseIf ebi_output_monthly(3, Policy_Year - 2, 12).FinalFVScene2 = 0 Then
                                ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIScene2 = dblFR6
                            Else
                                ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIScene2 = ebi_output_monthly(3, Policy_Year - 2, 12).FinalFVScene2 / (ebi_output_monthly(3, Policy_Year - 2, 12).FinalFVScene2 + ebi_output_monthly(4, Policy_Year - 2, 12).FinalFVScene2)
                            End If
                        End If

                        If ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 = 0 Then
                            ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIII = 0
                        Else
                            If ebi_output_monthly(4, Policy_Year - 2, 12).FinalFVScene1 = 0 And dblFR10 = 0 Then
                                ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIII = 0
                            ElseIf ebi_output_monthly(4, Policy_Year - 2, 12).FinalFVScene1 = 0 Then
                                ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIII = dblFR10
                            Else
                                ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIII = ebi_output_monthly(4, Policy_Year - 2, 12).FinalFVScene1 / (ebi_output_monthly(4, Policy_Year - 2, 12).FinalFVScene1 + ebi_output_monthly(3, Policy_Year - 2, 12).FinalFVScene1)
                            End If
                        End If

                        If ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 = 0 Then
                            ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIScene2 = 0
                        Else
                            If ebi_output_monthly(4, Policy_Year - 2, 12).FinalFVScene2 = 0 And dblFR10 = 0 Then
                                ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIScene2 = 0
                            ElseIf ebi_output_monthly(4, Policy_Year - 2, 12).FinalFVScene2 = 0 Then
                                ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIScene2 = dblFR10
                            Else
                                ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIScene2 = ebi_output_monthly(4, Policy_Year - 2, 12).FinalFVScene2 / (ebi_output_monthly(4, Policy_Year - 2, 12).FinalFVScene2 + ebi_output_monthly(3, Policy_Year - 2, 12).FinalFVScene2)
                            End If
                        End If

                    Else
                        If ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 = 0 Then
                            ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIII = 0
                        Else
                            If ebi_output_monthly(3, Policy_Year - 1, MonthCount - 1).FinalFVScene1 = 0 And dblFR6 = 0 Then
                                ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIII = 0
                            ElseIf ebi_output_monthly(3, Policy_Year - 1, MonthCount - 1).FinalFVScene1 = 0 Then
                                ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIII = dblFR6
                            Else
                                ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIII = ebi_output_monthly(3, Policy_Year - 1, MonthCount - 1).FinalFVScene1 / (ebi_output_monthly(3, Policy_Year - 1, MonthCount - 1).FinalFVScene1 + ebi_output_monthly(4, Policy_Year - 1, MonthCount - 1).FinalFVScene1)
                            End If
                        End If

                        If ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 = 0 Then
                            ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIScene2 = 0
                        Else
                            If ebi_output_monthly(3, Policy_Year - 1, MonthCount - 1).FinalFVScene2 = 0 And dblFR6 = 0 Then
                                ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIScene2 = 0
                            ElseIf ebi_output_monthly(3, Policy_Year - 1, MonthCount - 1).FinalFVScene2 = 0 Then
                                ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIScene2 = dblFR6
                            Else
                                ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIScene2 = ebi_output_monthly(3, Policy_Year - 1, MonthCount - 1).FinalFVScene2 / (ebi_output_monthly(3, Policy_Year - 1, MonthCount - 1).FinalFVScene2 + ebi_output_monthly(4, Policy_Year - 1, MonthCount - 1).FinalFVScene2)
                            End If
                        End If

                        If ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 = 0 Then
                            ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIII = 0
                        Else
                            If ebi_output_monthly(4, Policy_Year - 1, MonthCount - 1).FinalFVScene1 = 0 And dblFR10 = 0 Then
                                ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIII = 0
                            ElseIf ebi_output_monthly(4, Policy_Year - 1, MonthCount - 1).FinalFVScene1 = 0 Then
                                ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIII = dblFR10
                            Else
                                ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIII = ebi_output_monthly(4, Policy_Year - 1, MonthCount - 1).FinalFVScene1 / (ebi_output_monthly(4, Policy_Year - 1, MonthCount - 1).FinalFVScene1 + ebi_output_monthly(3, Policy_Year - 1, MonthCount - 1).FinalFVScene1)
                            End If
                        End If

                        If ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 = 0 Then
                            ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIScene2 = 0
                        Else
                            If ebi_output_monthly(4, Policy_Year - 1, MonthCount - 1).FinalFVScene2 = 0 And dblFR10 = 0 Then
                                ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIScene2 = 0
                            ElseIf ebi_output_monthly(4, Policy_Year - 1, MonthCount - 1).FinalFVScene2 = 0 Then
                                ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIScene2 = dblFR10
                            Else
                                ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIScene2 = ebi_output_monthly(4, Policy_Year - 1, MonthCount - 1).FinalFVScene2 / (ebi_output_monthly(4, Policy_Year - 1, MonthCount - 1).FinalFVScene2 + ebi_output_monthly(3, Policy_Year - 1, MonthCount - 1).FinalFVScene2)
                            End If
                        End If

                    End If

                    ' The yield tracks get their own ratios. FVRatioIIIYield follows Yield1 and
                    ' FVRatioIIIYieldScene2 follows Yield2, using the same zero and fallback rules
                    ' as the Scene ratios.
                    If Policy_Year = 1 And MonthCount = 1 Then
                        ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIYield = 0
                        ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIYield = 0

                        ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIYieldScene2 = 0
                        ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIYieldScene2 = 0

                    ElseIf MonthCount = 1 Then

                        If ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 = 0 Then
                            ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIYield = 0
                        Else
                            If ebi_output_monthly(3, Policy_Year - 2, 12).FinalFVYield1 = 0 And dblFR6 = 0 Then
                                ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIYield = 0
                            ElseIf ebi_output_monthly(3, Policy_Year - 2, 12).FinalFVYield1 = 0 Then
                                ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIYield = dblFR6
                            Else
                                ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIYield = ebi_output_monthly(3, Policy_Year - 2, 12).FinalFVYield1 / (ebi_output_monthly(3, Policy_Year - 2, 12).FinalFVYield1 + ebi_output_monthly(4, Policy_Year - 2, 12).FinalFVYield1)
                            End If
                        End If

                        If ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 = 0 Then
                            ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIYieldScene2 = 0
                        Else
                            If ebi_output_monthly(3, Policy_Year - 2, 12).FinalFVYield2 = 0 And dblFR6 = 0 Then
                                ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIYieldScene2 = 0
                            ElseIf ebi_output_monthly(3, Policy_Year - 2, 12).FinalFVYield2 = 0 Then
                                ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIYieldScene2 = dblFR6
                            Else
                                ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIYieldScene2 = ebi_output_monthly(3, Policy_Year - 2, 12).FinalFVYield2 / (ebi_output_monthly(3, Policy_Year - 2, 12).FinalFVYield2 + ebi_output_monthly(4, Policy_Year - 2, 12).FinalFVYield2)
                            End If
                        End If

                        If ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 = 0 Then
                            ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIYield = 0
                        Else
                            If ebi_output_monthly(4, Policy_Year - 2, 12).FinalFVYield1 = 0 And dblFR10 = 0 Then
                                ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIYield = 0
                            ElseIf ebi_output_monthly(4, Policy_Year - 2, 12).FinalFVYield1 = 0 Then
                                ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIYield = dblFR10
                            Else
                                ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIYield = ebi_output_monthly(4, Policy_Year - 2, 12).FinalFVYield1 / (ebi_output_monthly(4, Policy_Year - 2, 12).FinalFVYield1 + ebi_output_monthly(3, Policy_Year - 2, 12).FinalFVYield1)
                            End If
                        End If

                        If ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 = 0 Then
                            ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIYieldScene2 = 0
                        Else
                            If ebi_output_monthly(4, Policy_Year - 2, 12).FinalFVYield2 = 0 And dblFR10 = 0 Then
                                ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIYieldScene2 = 0
                            ElseIf ebi_output_monthly(4, Policy_Year - 2, 12).FinalFVYield2 = 0 Then
                                ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIYieldScene2 = dblFR10
                            Else
                                ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIYieldScene2 = ebi_output_monthly(4, Policy_Year - 2, 12).FinalFVYield2 / (ebi_output_monthly(4, Policy_Year - 2, 12).FinalFVYield2 + ebi_output_monthly(3, Policy_Year - 2, 12).FinalFVYield2)
                            End If
                        End If

                    Else

                        If ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 = 0 Then
                            ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIYield = 0
                        Else
                            If ebi_output_monthly(3, Policy_Year - 1, MonthCount - 1).FinalFVYield1 = 0 And dblFR6 = 0 Then
                                ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIYield = 0
                            ElseIf ebi_output_monthly(3, Policy_Year - 1, MonthCount - 1).FinalFVYield1 = 0 Then
                                ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIYield = dblFR6
                            Else
                                ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIYield = ebi_output_monthly(3, Policy_Year - 1, MonthCount - 1).FinalFVYield1 / (ebi_output_monthly(3, Policy_Year - 1, MonthCount - 1).FinalFVYield1 + ebi_output_monthly(4, Policy_Year - 1, MonthCount - 1).FinalFVYield1)
                            End If
                        End If

                        If ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 = 0 Then
                            ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIYieldScene2 = 0
                        Else
                            If ebi_output_monthly(3, Policy_Year - 1, MonthCount - 1).FinalFVYield2 = 0 And dblFR6 = 0 Then
                                ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIYieldScene2 = 0
                            ElseIf ebi_output_monthly(3, Policy_Year - 1, MonthCount - 1).FinalFVYield2 = 0 Then
                                ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIYieldScene2 = dblFR6
                            Else
                                ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIYieldScene2 = ebi_output_monthly(3, Policy_Year - 1, MonthCount - 1).FinalFVYield2 / (ebi_output_monthly(3, Policy_Year - 1, MonthCount - 1).FinalFVYield2 + ebi_output_monthly(4, Policy_Year - 1, MonthCount - 1).FinalFVYield2)
                            End If
                        End If

                        If ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 = 0 Then
                            ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIYield = 0
                        Else
                            If ebi_output_monthly(4, Policy_Year - 1, MonthCount - 1).FinalFVYield1 = 0 And dblFR10 = 0 Then
                                ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIYield = 0
                            ElseIf ebi_output_monthly(4, Policy_Year - 1, MonthCount - 1).FinalFVYield1 = 0 Then
                                ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIYield = dblFR10
                            Else
                                ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIYield = ebi_output_monthly(4, Policy_Year - 1, MonthCount - 1).FinalFVYield1 / (ebi_output_monthly(4, Policy_Year - 1, MonthCount - 1).FinalFVYield1 + ebi_output_monthly(3, Policy_Year - 1, MonthCount - 1).FinalFVYield1)
                            End If
                        End If

                        If ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 = 0 Then
                            ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIYieldScene2 = 0
                        Else
                            If ebi_output_monthly(4, Policy_Year - 1, MonthCount - 1).FinalFVYield2 = 0 And dblFR10 = 0 Then
                                ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIYieldScene2 = 0
                            ElseIf ebi_output_monthly(4, Policy_Year - 1, MonthCount - 1).FinalFVYield2 = 0 Then
                                ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIYieldScene2 = dblFR10
                            Else
                                ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIYieldScene2 = ebi_output_monthly(4, Policy_Year - 1, MonthCount - 1).FinalFVYield2 / (ebi_output_monthly(4, Policy_Year - 1, MonthCount - 1).FinalFVYield2 + ebi_output_monthly(3, Policy_Year - 1, MonthCount - 1).FinalFVYield2)
                            End If
                        End If
                    End If

                    ' Opening units are new money divided by the opening NAV, plus last
                    ' month's final units. Example: a first premium share of 48,000 at NAV 10
                    ' buys 4,800 units.
                    If Policy_Year <= 5 Then
                        ' Year 1, month 1 has no earlier units, so the opening units are only the
                        ' new money divided by the starting NAV of 10.
                        If Policy_Year = 1 And MonthCount = 1 Then
                            ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningUnitsScene1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).PremiumFlowScene1 / ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVScene1
                            ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningUnitsScene2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).PremiumFlowScene2 / ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVScene2

                            ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningUnitsYield1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).PremiumFlowYield1 / ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVYield1
                            ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningUnitsYield2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).PremiumFlowYield2 / ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVYield2

                        ElseIf MonthCount = 1 Then
                            ' Month 1 adds last December's final units. The first branch
                            ' handles year 1, month 1, where no earlier month exists.
                            ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningUnitsScene1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).PremiumFlowScene1 / ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 + ebi_output_monthly(1, Policy_Year - 2, 12).ELFinalUnitsScene1
                            ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningUnitsScene2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).PremiumFlowScene2 / ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 + ebi_output_monthly(1, Policy_Year - 2, 12).ELFinalUnitsScene2

                            ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningUnitsYield1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).PremiumFlowYield1 / ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 + ebi_output_monthly(1, Policy_Year - 2, 12).ELFinalUnitsYield1
                            ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningUnitsYield2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).PremiumFlowYield2 / ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 + ebi_output_monthly(1, Policy_Year - 2, 12).ELFinalUnitsYield2

                        Else
                            ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningUnitsScene1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).PremiumFlowScene1 / ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 + ebi_output_monthly(1, Policy_Year - 1, MonthCount - 1).ELFinalUnitsScene1
                            ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningUnitsScene2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).PremiumFlowScene2 / ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 + ebi_output_monthly(1, Policy_Year - 1, MonthCount - 1).ELFinalUnitsScene2

                            ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningUnitsYield1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).PremiumFlowYield1 / ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 + ebi_output_monthly(1, Policy_Year - 1, MonthCount - 1).ELFinalUnitsYield1
                            ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningUnitsYield2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).PremiumFlowYield2 / ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 + ebi_output_monthly(1, Policy_Year - 1, MonthCount - 1).ELFinalUnitsYield2

                        End If
                    Else
                        ' Fund 1 takes no new units after year 5. Its value was moved into
                        ' funds 3 and 4 at the end of year 5, and dividing by its zero NAV is
                        ' avoided.
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningUnitsScene1 = 0
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningUnitsScene2 = 0

                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningUnitsYield1 = 0
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningUnitsYield2 = 0
                    End If

                    ' Fund 2 follows fund 1's unit rules, but through year 10 instead of year 5.
                    If Policy_Year <= 10 Then
                        If Policy_Year = 1 And MonthCount = 1 Then
                            ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningUnitsScene1 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).PremiumFlowScene1 / ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVScene1
                            ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningUnitsScene2 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).PremiumFlowScene2 / ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVScene2

                            ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningUnitsYield1 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).PremiumFlowYield1 / ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVYield1
                            ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningUnitsYield2 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).PremiumFlowYield2 / ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVYield2

                        ElseIf MonthCount = 1 Then
                            ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningUnitsScene1 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).PremiumFlowScene1 / ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 + ebi_output_monthly(2, Policy_Year - 2, 12).ELFinalUnitsScene1
                            ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningUnitsScene2 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).PremiumFlowScene2 / ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 + ebi_output_monthly(2, Policy_Year - 2, 12).ELFinalUnitsScene2

                            ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningUnitsYield1 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).PremiumFlowYield1 / ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 + ebi_output_monthly(2, Policy_Year - 2, 12).ELFinalUnitsYield1
                            ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningUnitsYield2 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).PremiumFlowYield2 / ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 + ebi_output_monthly(2, Policy_Year - 2, 12).ELFinalUnitsYield2

                        Else
                            ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningUnitsScene1 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).PremiumFlowScene1 / ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 + ebi_output_monthly(2, Policy_Year - 1, MonthCount - 1).ELFinalUnitsScene1
                            ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningUnitsScene2 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).PremiumFlowScene2 / ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 + ebi_output_monthly(2, Policy_Year - 1, MonthCount - 1).ELFinalUnitsScene2

                            ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningUnitsYield1 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).PremiumFlowYield1 / ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 + ebi_output_monthly(2, Policy_Year - 1, MonthCount - 1).ELFinalUnitsYield1
                            ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningUnitsYield2 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).PremiumFlowYield2 / ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 + ebi_output_monthly(2, Policy_Year - 1, MonthCount - 1).ELFinalUnitsYield2

                        End If
                    Else
                        ' Same rule for fund 2 after year 10.
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningUnitsScene1 = 0
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningUnitsScene2 = 0

                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningUnitsYield1 = 0
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningUnitsYield2 = 0
                    End If

                    ' Fund 3 has no distribution to add in year 1, month 1, so only the first-year
                    ' premium share is turned into units.
                    If Policy_Year = 1 And MonthCount = 1 Then
                        ebi_output_monthly(3, Policy_Year - 1, MonthCount).OpeningUnitsScene1 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).PremiumFlowScene1 / ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVScene1
                        ebi_output_monthly(3, Policy_Year - 1, MonthCount).OpeningUnitsScene2 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).PremiumFlowScene2 / ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVScene2

                        ebi_output_monthly(3, Policy_Year - 1, MonthCount).OpeningUnitsYield1 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).PremiumFlowYield1 / ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVYield1
                        ebi_output_monthly(3, Policy_Year - 1, MonthCount).OpeningUnitsYield2 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).PremiumFlowYield2 / ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVYield2

                    ElseIf MonthCount = 1 Then
                        ' Month 1 of years after the first. The year's premium share, plus
                        ' this fund's share (FVRatioIII) of last December's DistributionFunds,
                        ' is bought at the opening NAV and added to last December's units.
                        ' Example: a premium share of 40,000, a distribution of 150,000, a
                        ' ratio of 0.75 and a NAV of 12.5 give (40,000 + 112,500) / 12.5 =
                        ' 12,200 new units.
                        ebi_output_monthly(3, Policy_Year - 1, MonthCount).OpeningUnitsScene1 = (ebi_output_monthly(3, Policy_Year - 1, MonthCount).PremiumFlowScene1 + (ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIII * ebi_output_monthly(0, Policy_Year - 2, 12).DistributionFundsScene1)) / ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 + ebi_output_monthly(3, Policy_Year - 2, 12).ELFinalUnitsScene1
                        ' Scene2 buys with its own ratio, distribution and NAV. The tracks never
                        ' trade units with one another.
                        ebi_output_monthly(3, Policy_Year - 1, MonthCount).OpeningUnitsScene2 = (ebi_output_monthly(3, Policy_Year - 1, MonthCount).PremiumFlowScene2 + (ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIScene2 * ebi_output_monthly(0, Policy_Year - 2, 12).DistributionFundsScene2)) / ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 + ebi_output_monthly(3, Policy_Year - 2, 12).ELFinalUnitsScene2

                        ebi_output_monthly(3, Policy_Year - 1, MonthCount).OpeningUnitsYield1 = (ebi_output_monthly(3, Policy_Year - 1, MonthCount).PremiumFlowYield1 + (ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIYield * ebi_output_monthly(0, Policy_Year - 2, 12).DistributionFundsYield1)) / ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 + ebi_output_monthly(3, Policy_Year - 2, 12).ELFinalUnitsYield1
                        ebi_output_monthly(3, Policy_Year - 1, MonthCount).OpeningUnitsYield2 = (ebi_output_monthly(3, Policy_Year - 1, MonthCount).PremiumFlowYield2 + (ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIYieldScene2 * ebi_output_monthly(0, Policy_Year - 2, 12).DistributionFundsYield2)) / ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 + ebi_output_monthly(3, Policy_Year - 2, 12).ELFinalUnitsYield2
                    Else
                        ' Months 2 to 12 read the previous month's DistributionFunds. That
                        ' value is always 0, because it is set only in month 12, so in
                        ' practice only the premium share is added here.
                        ebi_output_monthly(3, Policy_Year - 1, MonthCount).OpeningUnitsScene1 = (ebi_output_monthly(3, Policy_Year - 1, MonthCount).PremiumFlowScene1 + (ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIII * ebi_output_monthly(0, Policy_Year - 1, MonthCount - 1).DistributionFundsScene1)) / ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 + ebi_output_monthly(3, Policy_Year - 1, MonthCount - 1).ELFinalUnitsScene1
                        ebi_output_monthly(3, Policy_Year - 1, MonthCount).OpeningUnitsScene2 = (ebi_output_monthly(3, Policy_Year - 1, MonthCount).PremiumFlowScene2 + (ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIScene2 * ebi_output_monthly(0, Policy_Year - 1, MonthCount - 1).DistributionFundsScene2)) / ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 + ebi_output_monthly(3, Policy_Year - 1, MonthCount - 1).ELFinalUnitsScene2

                        ebi_output_monthly(3, Policy_Year - 1, MonthCount).OpeningUnitsYield1 = (ebi_output_monthly(3, Policy_Year - 1, MonthCount).PremiumFlowYield1 + (ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIYield * ebi_output_monthly(0, Policy_Year - 1, MonthCount - 1).DistributionFundsYield1)) / ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 + ebi_output_monthly(3, Policy_Year - 1, MonthCount - 1).ELFinalUnitsYield1
                        ebi_output_monthly(3, Policy_Year - 1, MonthCount).OpeningUnitsYield2 = (ebi_output_monthly(3, Policy_Year - 1, MonthCount).PremiumFlowYield2 + (ebi_output_monthly(3, Policy_Year - 1, MonthCount).FVRatioIIIYieldScene2 * ebi_output_monthly(0, Policy_Year - 1, MonthCount - 1).DistributionFundsYield2)) / ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 + ebi_output_monthly(3, Policy_Year - 1, MonthCount - 1).ELFinalUnitsYield2
                    End If

                    ' Fund 4's first units come from the money-market share BMM of the first
                    ' premium.
                    If Policy_Year = 1 And MonthCount = 1 Then
                        ebi_output_monthly(4, Policy_Year - 1, MonthCount).OpeningUnitsScene1 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).PremiumFlowScene1 / ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVScene1
                        ebi_output_monthly(4, Policy_Year - 1, MonthCount).OpeningUnitsScene2 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).PremiumFlowScene2 / ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVScene2

                        ebi_output_monthly(4, Policy_Year - 1, MonthCount).OpeningUnitsYield1 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).PremiumFlowYield1 / ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVYield1
                        ebi_output_monthly(4, Policy_Year - 1, MonthCount).OpeningUnitsYield2 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).PremiumFlowYield2 / ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVYield2

                    ElseIf MonthCount = 1 Then
                        ebi_output_monthly(4, Policy_Year - 1, MonthCount).OpeningUnitsScene1 = (ebi_output_monthly(4, Policy_Year - 1, MonthCount).PremiumFlowScene1 + (ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIII * ebi_output_monthly(0, Policy_Year - 2, 12).DistributionFundsScene1)) / ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 + ebi_output_monthly(4, Policy_Year - 2, 12).ELFinalUnitsScene1
                        ebi_output_monthly(4, Policy_Year - 1, MonthCount).OpeningUnitsScene2 = (ebi_output_monthly(4, Policy_Year - 1, MonthCount).PremiumFlowScene2 + (ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIScene2 * ebi_output_monthly(0, Policy_Year - 2, 12).DistributionFundsScene2)) / ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 + ebi_output_monthly(4, Policy_Year - 2, 12).ELFinalUnitsScene2

                        ebi_output_monthly(4, Policy_Year - 1, MonthCount).OpeningUnitsYield1 = (ebi_output_monthly(4, Policy_Year - 1, MonthCount).PremiumFlowYield1 + (ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIYield * ebi_output_monthly(0, Policy_Year - 2, 12).DistributionFundsYield1)) / ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 + ebi_output_monthly(4, Policy_Year - 2, 12).ELFinalUnitsYield1
                        ebi_output_monthly(4, Policy_Year - 1, MonthCount).OpeningUnitsYield2 = (ebi_output_monthly(4, Policy_Year - 1, MonthCount).PremiumFlowYield2 + (ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIYieldScene2 * ebi_output_monthly(0, Policy_Year - 2, 12).DistributionFundsYield2)) / ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 + ebi_output_monthly(4, Policy_Year - 2, 12).ELFinalUnitsYield2
                    Else
                        ebi_output_monthly(4, Policy_Year - 1, MonthCount).OpeningUnitsScene1 = (ebi_output_monthly(4, Policy_Year - 1, MonthCount).PremiumFlowScene1 + (ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIII * ebi_output_monthly(0, Policy_Year - 1, MonthCount - 1).DistributionFundsScene1)) / ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 + ebi_output_monthly(4, Policy_Year - 1, MonthCount - 1).ELFinalUnitsScene1
                        ebi_output_monthly(4, Policy_Year - 1, MonthCount).OpeningUnitsScene2 = (ebi_output_monthly(4, Policy_Year - 1, MonthCount).PremiumFlowScene2 + (ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIScene2 * ebi_output_monthly(0, Policy_Year - 1, MonthCount - 1).DistributionFundsScene2)) / ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 + ebi_output_monthly(4, Policy_Year - 1, MonthCount - 1).ELFinalUnitsScene2

                        ebi_output_monthly(4, Policy_Year - 1, MonthCount).OpeningUnitsYield1 = (ebi_output_monthly(4, Policy_Year - 1, MonthCount).PremiumFlowYield1 + (ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIYield * ebi_output_monthly(0, Policy_Year - 1, MonthCount - 1).DistributionFundsYield1)) / ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 + ebi_output_monthly(4, Policy_Year - 1, MonthCount - 1).ELFinalUnitsYield1
                        ebi_output_monthly(4, Policy_Year - 1, MonthCount).OpeningUnitsYield2 = (ebi_output_monthly(4, Policy_Year - 1, MonthCount).PremiumFlowYield2 + (ebi_output_monthly(4, Policy_Year - 1, MonthCount).FVRatioIIIYieldScene2 * ebi_output_monthly(0, Policy_Year - 1, MonthCount - 1).DistributionFundsYield2)) / ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 + ebi_output_monthly(4, Policy_Year - 1, MonthCount - 1).ELFinalUnitsYield2
                    End If

                    'CALCULATE OPENING UNITS LOGIC ENDS

                    'CALCULATE OPENING FUND VALUE STARTS

                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningFVScene1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 * ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningUnitsScene1
                    ' Opening value is opening units times opening NAV. It sets each fund's
                    ' share of the admin and mortality charges.
                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningFVScene2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 * ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningUnitsScene2

                    ' The yield tracks' opening values set their own share of the admin charge.
                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningFVYield1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 * ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningUnitsYield1
                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningFVYield2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 * ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningUnitsYield2

                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningFVScene1 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 * ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningUnitsScene1
                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningFVScene2 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 * ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningUnitsScene2

                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningFVYield1 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 * ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningUnitsYield1
                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningFVYield2 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 * ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningUnitsYield2

                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).OpeningFVScene1 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 * ebi_output_monthly(3, Policy_Year - 1, MonthCount).OpeningUnitsScene1
                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).OpeningFVScene2 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 * ebi_output_monthly(3, Policy_Year - 1, MonthCount).OpeningUnitsScene2

                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).OpeningFVYield1 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 * ebi_output_monthly(3, Policy_Year - 1, MonthCount).OpeningUnitsYield1
                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).OpeningFVYield2 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 * ebi_output_monthly(3, Policy_Year - 1, MonthCount).OpeningUnitsYield2

                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).OpeningFVScene1 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVScene1 * ebi_output_monthly(4, Policy_Year - 1, MonthCount).OpeningUnitsScene1
                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).OpeningFVScene2 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVScene2 * ebi_output_monthly(4, Policy_Year - 1, MonthCount).OpeningUnitsScene2

                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).OpeningFVYield1 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVYield1 * ebi_output_monthly(4, Policy_Year - 1, MonthCount).OpeningUnitsYield1
                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).OpeningFVYield2 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVYield2 * ebi_output_monthly(4, Policy_Year - 1, MonthCount).OpeningUnitsYield2

                    'CALCULATE OPENING FUND VALUE ENDS

                    'CALCULATE DEATH BENEFIT FROM HERE
                    If Policy_Year = 1 And MonthCount = 1 Then
                        ' Total fund at month start: this month's net premium and top-up plus
                        ' last month's SumFinalFV, which includes any loyalty addition. It is
                        ' the denominator for sharing the admin and mortality charges below.
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalFVatMonthBeginScene1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).TFinalAmountScene1 + ebi_output_monthly(0, Policy_Year - 1, MonthCount).BFinalAmountScene1
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalFVatMonthBeginScene2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).TFinalAmountScene2 + ebi_output_monthly(0, Policy_Year - 1, MonthCount).BFinalAmountScene2

                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalFVatMonthBeginYield1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).TFinalAmountYield1 + ebi_output_monthly(0, Policy_Year - 1, MonthCount).BFinalAmountYield1
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalFVatMonthBeginYield2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).TFinalAmountYield2 + ebi_output_monthly(0, Policy_Year - 1, MonthCount).BFinalAmountYield2

                    ElseIf MonthCount = 1 Then
                        ' Month 1 reads month 12 of the previous year; other months read the
                        ' month before.
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalFVatMonthBeginScene1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).TFinalAmountScene1 + ebi_output_monthly(0, Policy_Year - 1, MonthCount).BFinalAmountScene1 + ebi_output_monthly(0, Policy_Year - 2, 12).SumFinalFVScene1
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalFVatMonthBeginScene2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).TFinalAmountScene2 + ebi_output_monthly(0, Policy_Year - 1, MonthCount).BFinalAmountScene2 + ebi_output_monthly(0, Policy_Year - 2, 12).SumFinalFVScene2

                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalFVatMonthBeginYield1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).TFinalAmountYield1 + ebi_output_monthly(0, Policy_Year - 1, MonthCount).BFinalAmountYield1 + ebi_output_monthly(0, Policy_Year - 2, 12).SumFinalFVYield1
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalFVatMonthBeginYield2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).TFinalAmountYield2 + ebi_output_monthly(0, Policy_Year - 1, MonthCount).BFinalAmountYield2 + ebi_output_monthly(0, Policy_Year - 2, 12).SumFinalFVYield2

                    Else
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalFVatMonthBeginScene1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).TFinalAmountScene1 + ebi_output_monthly(0, Policy_Year - 1, MonthCount).BFinalAmountScene1 + ebi_output_monthly(0, Policy_Year - 1, MonthCount - 1).SumFinalFVScene1
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalFVatMonthBeginScene2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).TFinalAmountScene2 + ebi_output_monthly(0, Policy_Year - 1, MonthCount).BFinalAmountScene2 + ebi_output_monthly(0, Policy_Year - 1, MonthCount - 1).SumFinalFVScene2

                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalFVatMonthBeginYield1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).TFinalAmountYield1 + ebi_output_monthly(0, Policy_Year - 1, MonthCount).BFinalAmountYield1 + ebi_output_monthly(0, Policy_Year - 1, MonthCount - 1).SumFinalFVYield1
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalFVatMonthBeginYield2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).TFinalAmountYield2 + ebi_output_monthly(0, Policy_Year - 1, MonthCount).BFinalAmountYield2 + ebi_output_monthly(0, Policy_Year - 1, MonthCount - 1).SumFinalFVYield2
                    End If

                    ' The sum at risk is the flat death benefit plus SAO. It is not reduced by
                    ' the fund value.
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmSumAtRiskScene1 = EbiInput.DeathBenefit + SAO
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmSumAtRiskScene2 = EbiInput.DeathBenefit + SAO

                    ' The sum at risk is filled on the yield tracks too, although their mortality
                    ' charge is set to 0 below.
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmSumAtRiskYield1 = EbiInput.DeathBenefit + SAO
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmSumAtRiskYield2 = EbiInput.DeathBenefit + SAO

                    ' The mortality rate follows attained age: entry age plus completed years,
                    ' fixed for the twelve months of a policy year.
                    Dim dblCurrentAge As Double
                    ' Example: an entry age of 35 gives 35 in year 1 and 37 in all twelve months
                    ' of year 3.
                    dblCurrentAge = EbiInput.Age + Policy_Year - 1
                    Dim dblMM As Double
                    ' Only "Male" reads column 1; every other value of Gender reads column 2.
                    ' The attained age is passed as a Double row key.
                    If (EbiInput.Gender = "Male") Then
                        dblMM = objEbiParameters.getValueForDArray("WB_MortalityCharge", dblCurrentAge, 1)
                    Else
                        dblMM = objEbiParameters.getValueForDArray("WB_MortalityCharge", dblCurrentAge, 2)
                    End If

                    ' The table value is scaled by 1/12000 to give a monthly charge. Example:
                    ' a sum at risk of 1,000,000 and a value of 1.2 give 100 a month.
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmMoratalityChargeScene1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmSumAtRiskScene1 * dblMM / 12000.0
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmMoratalityChargeScene2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmSumAtRiskScene2 * dblMM / 12000.0

                    ' The yield basis carries no mortality charge and no tax on it.
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmMoratalityChargeYield1 = 0
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmMoratalityChargeYield2 = 0

                    ' dblServiceTaxFactor - 1 is the tax rate alone: 0.1236, or 0 when tax
                    ' does not apply.
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmMoratalityTaxScene1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmMoratalityChargeScene1 * (dblServiceTaxFactor - 1)
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmMoratalityTaxScene2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmMoratalityChargeScene2 * (dblServiceTaxFactor - 1)

                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmMoratalityTaxYield1 = 0
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmMoratalityTaxYield2 = 0

                    ' BmCharge is the mortality charge alone. The admin charge is added to it when
                    ' the deduction is shared among the funds.
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmChargeScene1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmMoratalityChargeScene1
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmChargeScene2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmMoratalityChargeScene2

                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmChargeYield1 = 0
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmChargeYield2 = 0

                    ' Tax on the month's top-up charge, allocation charge and admin charge,
                    ' plus the mortality tax. FMC tax is added separately when the yearly
                    ' Servicetax is summed.
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalTaxScene1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmMoratalityTaxScene1 + (dblSAOUFLtobeDeducted + ebi_output_monthly(0, Policy_Year - 1, MonthCount).PremiumAllocationCharge + ebi_output_monthly(0, Policy_Year - 1, MonthCount).PolicyAdminCharge) * (dblServiceTaxFactor - 1)
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalTaxScene2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmMoratalityTaxScene2 + (dblSAOUFLtobeDeducted + ebi_output_monthly(0, Policy_Year - 1, MonthCount).PremiumAllocationCharge + ebi_output_monthly(0, Policy_Year - 1, MonthCount).PolicyAdminCharge) * (dblServiceTaxFactor - 1)

                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalTaxYield1 = 0
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalTaxYield2 = 0

                    'CALCULATE DEATH BENEFIT CODE ENDS

                    'CALCULATION OF FINAL UNITS LOGIC STARTS

                    If Policy_Year <= 5 Then
                        ' Admin and mortality charges, with tax, are taken from each fund in
                        ' proportion to its opening value over the plan total at month start.
                        ' Example: admin 470 plus mortality 100 is 570, and 570 * 1.1236 =
                        ' 640.45. A fund holding 75,000 of 100,000 pays 480.34. A zero total,
                        ' for instance a zero first premium, gives NaN or infinity here,
                        ' because Double division does not throw.
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).AbsoluteChargesScene1 = (ebi_output_monthly(0, Policy_Year - 1, MonthCount).PolicyAdminCharge + ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmChargeScene1) * dblServiceTaxFactor * ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningFVScene1 / ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalFVatMonthBeginScene1
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).AbsoluteChargesScene2 = (ebi_output_monthly(0, Policy_Year - 1, MonthCount).PolicyAdminCharge + ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmChargeScene2) * dblServiceTaxFactor * ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningFVScene2 / ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalFVatMonthBeginScene2

                        ' On the yield basis only the admin charge is prorated, and without
                        ' tax, because BmChargeYield is 0.
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).AbsoluteChargesYield1 = (ebi_output_monthly(0, Policy_Year - 1, MonthCount).PolicyAdminCharge + ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmChargeYield1) * ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningFVYield1 / ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalFVatMonthBeginYield1
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).AbsoluteChargesYield2 = (ebi_output_monthly(0, Policy_Year - 1, MonthCount).PolicyAdminCharge + ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmChargeYield2) * ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningFVYield2 / ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalFVatMonthBeginYield2
                    Else
                        ' After year 5, fund 1's NAV is 0. Setting the charge to 0 keeps the
                        ' units step below from dividing by that NAV.
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).AbsoluteChargesScene1 = 0
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).AbsoluteChargesScene2 = 0

                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).AbsoluteChargesYield1 = 0
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).AbsoluteChargesYield2 = 0
                    End If

                    ' Fund 2 shares the deduction through year 10. After that it holds no value to
                    ' charge.
                    If Policy_Year <= 10 Then
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).AbsoluteChargesScene1 = (ebi_output_monthly(0, Policy_Year - 1, MonthCount).PolicyAdminCharge + ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmChargeScene1) * dblServiceTaxFactor * ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningFVScene1 / ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalFVatMonthBeginScene1
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).AbsoluteChargesScene2 = (ebi_output_monthly(0, Policy_Year - 1, MonthCount).PolicyAdminCharge + ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmChargeScene2) * dblServiceTaxFactor * ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningFVScene2 / ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalFVatMonthBeginScene2

                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).AbsoluteChargesYield1 = (ebi_output_monthly(0, Policy_Year - 1, MonthCount).PolicyAdminCharge + ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmChargeYield1) * ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningFVYield1 / ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalFVatMonthBeginYield1
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).AbsoluteChargesYield2 = (ebi_output_monthly(0, Policy_Year - 1, MonthCount).PolicyAdminCharge + ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmChargeYield2) * ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningFVYield2 / ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalFVatMonthBeginYield2
                    Else
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).AbsoluteChargesScene1 = 0
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).AbsoluteChargesScene2 = 0

                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).AbsoluteChargesYield1 = 0
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).AbsoluteChargesYield2 = 0
                    End If

                    ' When every set of premium shares adds up to 1, the four opening values add
                    ' up to the month-start total. The four funds then pay exactly (admin +
                    ' mortality) × the tax factor between them.
                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).AbsoluteChargesScene1 = (ebi_output_monthly(0, Policy_Year - 1, MonthCount).PolicyAdminCharge + ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmChargeScene1) * dblServiceTaxFactor * ebi_output_monthly(3, Policy_Year - 1, MonthCount).OpeningFVScene1 / ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalFVatMonthBeginScene1
                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).AbsoluteChargesScene2 = (ebi_output_monthly(0, Policy_Year - 1, MonthCount).PolicyAdminCharge + ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmChargeScene2) * dblServiceTaxFactor * ebi_output_monthly(3, Policy_Year - 1, MonthCount).OpeningFVScene2 / ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalFVatMonthBeginScene2

                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).AbsoluteChargesYield1 = (ebi_output_monthly(0, Policy_Year - 1, MonthCount).PolicyAdminCharge + ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmChargeYield1) * ebi_output_monthly(3, Policy_Year - 1, MonthCount).OpeningFVYield1 / ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalFVatMonthBeginYield1
                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).AbsoluteChargesYield2 = (ebi_output_monthly(0, Policy_Year - 1, MonthCount).PolicyAdminCharge + ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmChargeYield2) * ebi_output_monthly(3, Policy_Year - 1, MonthCount).OpeningFVYield2 / ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalFVatMonthBeginYield2

                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).AbsoluteChargesScene1 = (ebi_output_monthly(0, Policy_Year - 1, MonthCount).PolicyAdminCharge + ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmChargeScene1) * dblServiceTaxFactor * ebi_output_monthly(4, Policy_Year - 1, MonthCount).OpeningFVScene1 / ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalFVatMonthBeginScene1
                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).AbsoluteChargesScene2 = (ebi_output_monthly(0, Policy_Year - 1, MonthCount).PolicyAdminCharge + ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmChargeScene2) * dblServiceTaxFactor * ebi_output_monthly(4, Policy_Year - 1, MonthCount).OpeningFVScene2 / ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalFVatMonthBeginScene2

                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).AbsoluteChargesYield1 = (ebi_output_monthly(0, Policy_Year - 1, MonthCount).PolicyAdminCharge + ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmChargeYield1) * ebi_output_monthly(4, Policy_Year - 1, MonthCount).OpeningFVYield1 / ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalFVatMonthBeginYield1
                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).AbsoluteChargesYield2 = (ebi_output_monthly(0, Policy_Year - 1, MonthCount).PolicyAdminCharge + ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmChargeYield2) * ebi_output_monthly(4, Policy_Year - 1, MonthCount).OpeningFVYield2 / ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalFVatMonthBeginYield2

                    If Policy_Year <= 5 Then
                        ' Units are cancelled at the opening NAV, not at the month-end NAV.
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).UnitsDeductedScene1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).AbsoluteChargesScene1 / ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVScene1
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).UnitsDeductedScene2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).AbsoluteChargesScene2 / ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVScene2

                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).UnitsDeductedYield1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).AbsoluteChargesYield1 / ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVYield1
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).UnitsDeductedYield2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).AbsoluteChargesYield2 / ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELOpeningNAVYield2
                    Else
                        ' Once fund 1 has closed, no units are deducted. This avoids dividing
                        ' by its zero NAV.
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).UnitsDeductedScene1 = 0
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).UnitsDeductedScene2 = 0

                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).UnitsDeductedYield1 = 0
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).UnitsDeductedYield2 = 0
                    End If

                    If Policy_Year <= 10 Then
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).UnitsDeductedScene1 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).AbsoluteChargesScene1 / ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVScene1
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).UnitsDeductedScene2 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).AbsoluteChargesScene2 / ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVScene2

                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).UnitsDeductedYield1 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).AbsoluteChargesYield1 / ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVYield1
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).UnitsDeductedYield2 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).AbsoluteChargesYield2 / ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELOpeningNAVYield2
                    Else
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).UnitsDeductedScene1 = 0
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).UnitsDeductedScene2 = 0

                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).UnitsDeductedYield1 = 0
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).UnitsDeductedYield2 = 0
                    End If

                    ' Funds 3 and 4 always cancel units at their opening NAV. That NAV starts at
                    ' 10 and no closing rule ever sets it to 0.
                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).UnitsDeductedScene1 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).AbsoluteChargesScene1 / ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVScene1
                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).UnitsDeductedScene2 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).AbsoluteChargesScene2 / ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVScene2

                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).UnitsDeductedYield1 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).AbsoluteChargesYield1 / ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVYield1
                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).UnitsDeductedYield2 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).AbsoluteChargesYield2 / ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELOpeningNAVYield2

                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).UnitsDeductedScene1 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).AbsoluteChargesScene1 / ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVScene1
                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).UnitsDeductedScene2 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).AbsoluteChargesScene2 / ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVScene2

                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).UnitsDeductedYield1 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).AbsoluteChargesYield1 / ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVYield1
                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).UnitsDeductedYield2 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).AbsoluteChargesYield2 / ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELOpeningNAVYield2

                    ' Units left after this month's admin and mortality deduction. Next
                    ' month's opening units start from here.
                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELFinalUnitsScene1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningUnitsScene1 - ebi_output_monthly(1, Policy_Year - 1, MonthCount).UnitsDeductedScene1
                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELFinalUnitsScene2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningUnitsScene2 - ebi_output_monthly(1, Policy_Year - 1, MonthCount).UnitsDeductedScene2

                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELFinalUnitsYield1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningUnitsYield1 - ebi_output_monthly(1, Policy_Year - 1, MonthCount).UnitsDeductedYield1
                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELFinalUnitsYield2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).OpeningUnitsYield2 - ebi_output_monthly(1, Policy_Year - 1, MonthCount).UnitsDeductedYield2

                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELFinalUnitsScene1 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningUnitsScene1 - ebi_output_monthly(2, Policy_Year - 1, MonthCount).UnitsDeductedScene1
                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELFinalUnitsScene2 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningUnitsScene2 - ebi_output_monthly(2, Policy_Year - 1, MonthCount).UnitsDeductedScene2

                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELFinalUnitsYield1 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningUnitsYield1 - ebi_output_monthly(2, Policy_Year - 1, MonthCount).UnitsDeductedYield1
                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELFinalUnitsYield2 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).OpeningUnitsYield2 - ebi_output_monthly(2, Policy_Year - 1, MonthCount).UnitsDeductedYield2

                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELFinalUnitsScene1 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).OpeningUnitsScene1 - ebi_output_monthly(3, Policy_Year - 1, MonthCount).UnitsDeductedScene1
                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELFinalUnitsScene2 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).OpeningUnitsScene2 - ebi_output_monthly(3, Policy_Year - 1, MonthCount).UnitsDeductedScene2

                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELFinalUnitsYield1 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).OpeningUnitsYield1 - ebi_output_monthly(3, Policy_Year - 1, MonthCount).UnitsDeductedYield1
                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELFinalUnitsYield2 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).OpeningUnitsYield2 - ebi_output_monthly(3, Policy_Year - 1, MonthCount).UnitsDeductedYield2

                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELFinalUnitsScene1 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).OpeningUnitsScene1 - ebi_output_monthly(4, Policy_Year - 1, MonthCount).UnitsDeductedScene1
                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELFinalUnitsScene2 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).OpeningUnitsScene2 - ebi_output_monthly(4, Policy_Year - 1, MonthCount).UnitsDeductedScene2

                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELFinalUnitsYield1 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).OpeningUnitsYield1 - ebi_output_monthly(4, Policy_Year - 1, MonthCount).UnitsDeductedYield1
                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELFinalUnitsYield2 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).OpeningUnitsYield2 - ebi_output_monthly(4, Policy_Year - 1, MonthCount).UnitsDeductedYield2

                    ' Month-end value is the remaining units at the NAV after growth and fund
                    ' charges.
                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).FinalFVScene1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELFinalUnitsScene1 * ebi_output_monthly(1, Policy_Year - 1, MonthCount).FinalNAVScene1
                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).FinalFVScene2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELFinalUnitsScene2 * ebi_output_monthly(1, Policy_Year - 1, MonthCount).FinalNAVScene2

                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).FinalFVYield1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELFinalUnitsYield1 * ebi_output_monthly(1, Policy_Year - 1, MonthCount).FinalNAVYield1
                    ebi_output_monthly(1, Policy_Year - 1, MonthCount).FinalFVYield2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELFinalUnitsYield2 * ebi_output_monthly(1, Policy_Year - 1, MonthCount).FinalNAVYield2

                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).FinalFVScene1 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELFinalUnitsScene1 * ebi_output_monthly(2, Policy_Year - 1, MonthCount).FinalNAVScene1
                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).FinalFVScene2 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELFinalUnitsScene2 * ebi_output_monthly(2, Policy_Year - 1, MonthCount).FinalNAVScene2

                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).FinalFVYield1 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELFinalUnitsYield1 * ebi_output_monthly(2, Policy_Year - 1, MonthCount).FinalNAVYield1
                    ebi_output_monthly(2, Policy_Year - 1, MonthCount).FinalFVYield2 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELFinalUnitsYield2 * ebi_output_monthly(2, Policy_Year - 1, MonthCount).FinalNAVYield2

                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).FinalFVScene1 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELFinalUnitsScene1 * ebi_output_monthly(3, Policy_Year - 1, MonthCount).FinalNAVScene1
                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).FinalFVScene2 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELFinalUnitsScene2 * ebi_output_monthly(3, Policy_Year - 1, MonthCount).FinalNAVScene2

                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).FinalFVYield1 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELFinalUnitsYield1 * ebi_output_monthly(3, Policy_Year - 1, MonthCount).FinalNAVYield1
                    ebi_output_monthly(3, Policy_Year - 1, MonthCount).FinalFVYield2 = ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELFinalUnitsYield2 * ebi_output_monthly(3, Policy_Year - 1, MonthCount).FinalNAVYield2

                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).FinalFVScene1 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELFinalUnitsScene1 * ebi_output_monthly(4, Policy_Year - 1, MonthCount).FinalNAVScene1
                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).FinalFVScene2 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELFinalUnitsScene2 * ebi_output_monthly(4, Policy_Year - 1, MonthCount).FinalNAVScene2

                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).FinalFVYield1 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELFinalUnitsYield1 * ebi_output_monthly(4, Policy_Year - 1, MonthCount).FinalNAVYield1
                    ebi_output_monthly(4, Policy_Year - 1, MonthCount).FinalFVYield2 = ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELFinalUnitsYield2 * ebi_output_monthly(4, Policy_Year - 1, MonthCount).FinalNAVYield2

                    'CALCULATION OF FINAL UNITS LOGIC ENDS

                    If Policy_Year = 5 And MonthCount = 12 Then
                        ' At the end of year 5, fund 1 is valued at no less than NAV 14.43 per
                        ' unit, which is 1.443 times the starting NAV of 10. The floor changes
                        ' FinalFV only, not FinalNAV. This floored value is what moves to
                        ' funds 3 and 4. It applies only when Term reaches 5; otherwise fund 1
                        ' is never closed.
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).FinalFVScene1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELFinalUnitsScene1 * Math.Max(ebi_output_monthly(1, Policy_Year - 1, MonthCount).FinalNAVScene1, dblNAVMaxMaturity5)
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).FinalFVScene2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELFinalUnitsScene2 * Math.Max(ebi_output_monthly(1, Policy_Year - 1, MonthCount).FinalNAVScene2, dblNAVMaxMaturity5)
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).FinalFVYield1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELFinalUnitsYield1 * Math.Max(ebi_output_monthly(1, Policy_Year - 1, MonthCount).FinalNAVYield1, dblNAVMaxMaturity5)
                        ebi_output_monthly(1, Policy_Year - 1, MonthCount).FinalFVYield2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELFinalUnitsYield2 * Math.Max(ebi_output_monthly(1, Policy_Year - 1, MonthCount).FinalNAVYield2, dblNAVMaxMaturity5)
                    End If

                    If Policy_Year = 10 And MonthCount = 12 Then
                        ' At the end of year 10, fund 2 is valued at no less than NAV 20,
                        ' twice the starting NAV. Only FinalFV changes, and only when Term
                        ' reaches 10.
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).FinalFVScene1 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELFinalUnitsScene1 * Math.Max(ebi_output_monthly(2, Policy_Year - 1, MonthCount).FinalNAVScene1, dblNAVMaxMaturity10)
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).FinalFVScene2 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELFinalUnitsScene2 * Math.Max(ebi_output_monthly(2, Policy_Year - 1, MonthCount).FinalNAVScene2, dblNAVMaxMaturity10)
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).FinalFVYield1 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELFinalUnitsYield1 * Math.Max(ebi_output_monthly(2, Policy_Year - 1, MonthCount).FinalNAVYield1, dblNAVMaxMaturity10)
                        ebi_output_monthly(2, Policy_Year - 1, MonthCount).FinalFVYield2 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELFinalUnitsYield2 * Math.Max(ebi_output_monthly(2, Policy_Year - 1, MonthCount).FinalNAVYield2, dblNAVMaxMaturity10)
                    End If

                    ' FMC, guarantee charge and FMC tax are per-unit amounts. Multiplying by
                    ' the month's final units gives the money taken from each fund.
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).SumTotalFMCScene1 = (ebi_output_monthly(1, Policy_Year - 1, MonthCount).FMCScene1 * ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELFinalUnitsScene1) + (ebi_output_monthly(2, Policy_Year - 1, MonthCount).FMCScene1 * ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELFinalUnitsScene1) + (ebi_output_monthly(3, Policy_Year - 1, MonthCount).FMCScene1 * ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELFinalUnitsScene1) + (ebi_output_monthly(4, Policy_Year - 1, MonthCount).FMCScene1 * ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELFinalUnitsScene1)
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).SumTotalFMCScene2 = (ebi_output_monthly(1, Policy_Year - 1, MonthCount).FMCScene2 * ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELFinalUnitsScene2) + (ebi_output_monthly(2, Policy_Year - 1, MonthCount).FMCScene2 * ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELFinalUnitsScene2) + (ebi_output_monthly(3, Policy_Year - 1, MonthCount).FMCScene2 * ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELFinalUnitsScene2) + (ebi_output_monthly(4, Policy_Year - 1, MonthCount).FMCScene2 * ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELFinalUnitsScene2)

                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).SumTotalFMCYield1 = (ebi_output_monthly(1, Policy_Year - 1, MonthCount).FMCYield1 * ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELFinalUnitsYield1) + (ebi_output_monthly(2, Policy_Year - 1, MonthCount).FMCYield1 * ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELFinalUnitsYield1) + (ebi_output_monthly(3, Policy_Year - 1, MonthCount).FMCYield1 * ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELFinalUnitsYield1) + (ebi_output_monthly(4, Policy_Year - 1, MonthCount).FMCYield1 * ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELFinalUnitsYield1)
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).SumTotalFMCYield2 = (ebi_output_monthly(1, Policy_Year - 1, MonthCount).FMCYield2 * ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELFinalUnitsYield2) + (ebi_output_monthly(2, Policy_Year - 1, MonthCount).FMCYield2 * ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELFinalUnitsYield2) + (ebi_output_monthly(3, Policy_Year - 1, MonthCount).FMCYield2 * ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELFinalUnitsYield2) + (ebi_output_monthly(4, Policy_Year - 1, MonthCount).FMCYield2 * ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELFinalUnitsYield2)

                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).SumTotalGCScene1 = (ebi_output_monthly(1, Policy_Year - 1, MonthCount).GCScene1 * ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELFinalUnitsScene1) + (ebi_output_monthly(2, Policy_Year - 1, MonthCount).GCScene1 * ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELFinalUnitsScene1) + (ebi_output_monthly(3, Policy_Year - 1, MonthCount).GCScene1 * ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELFinalUnitsScene1) + (ebi_output_monthly(4, Policy_Year - 1, MonthCount).GCScene1 * ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELFinalUnitsScene1)
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).SumTotalGCScene2 = (ebi_output_monthly(1, Policy_Year - 1, MonthCount).GCScene2 * ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELFinalUnitsScene2) + (ebi_output_monthly(2, Policy_Year - 1, MonthCount).GCScene2 * ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELFinalUnitsScene2) + (ebi_output_monthly(3, Policy_Year - 1, MonthCount).GCScene2 * ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELFinalUnitsScene2) + (ebi_output_monthly(4, Policy_Year - 1, MonthCount).GCScene2 * ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELFinalUnitsScene2)

                    ' GCYield is 0 for every fund, so both yield guarantee sums are 0.
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).SumTotalGCYield1 = (ebi_output_monthly(1, Policy_Year - 1, MonthCount).GCYield1 * ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELFinalUnitsYield1) + (ebi_output_monthly(2, Policy_Year - 1, MonthCount).GCYield1 * ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELFinalUnitsYield1) + (ebi_output_monthly(3, Policy_Year - 1, MonthCount).GCYield1 * ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELFinalUnitsYield1) + (ebi_output_monthly(4, Policy_Year - 1, MonthCount).GCYield1 * ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELFinalUnitsYield1)
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).SumTotalGCYield2 = (ebi_output_monthly(1, Policy_Year - 1, MonthCount).GCYield2 * ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELFinalUnitsYield2) + (ebi_output_monthly(2, Policy_Year - 1, MonthCount).GCYield2 * ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELFinalUnitsYield2) + (ebi_output_monthly(3, Policy_Year - 1, MonthCount).GCYield2 * ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELFinalUnitsYield2) + (ebi_output_monthly(4, Policy_Year - 1, MonthCount).GCYield2 * ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELFinalUnitsYield2)

                    ' Tax on FMC per unit times final units. It is added into the yearly
                    ' Servicetax.
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).TotalTaxOnFMCScene1 = (ebi_output_monthly(1, Policy_Year - 1, MonthCount).TaxOnTotalFMCScene1 * ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELFinalUnitsScene1) + (ebi_output_monthly(2, Policy_Year - 1, MonthCount).TaxOnTotalFMCScene1 * ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELFinalUnitsScene1) + (ebi_output_monthly(3, Policy_Year - 1, MonthCount).TaxOnTotalFMCScene1 * ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELFinalUnitsScene1) + (ebi_output_monthly(4, Policy_Year - 1, MonthCount).TaxOnTotalFMCScene1 * ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELFinalUnitsScene1)
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).TotalTaxOnFMCScene2 = (ebi_output_monthly(1, Policy_Year - 1, MonthCount).TaxOnTotalFMCScene2 * ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELFinalUnitsScene2) + (ebi_output_monthly(2, Policy_Year - 1, MonthCount).TaxOnTotalFMCScene2 * ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELFinalUnitsScene2) + (ebi_output_monthly(3, Policy_Year - 1, MonthCount).TaxOnTotalFMCScene2 * ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELFinalUnitsScene2) + (ebi_output_monthly(4, Policy_Year - 1, MonthCount).TaxOnTotalFMCScene2 * ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELFinalUnitsScene2)

                    ' TaxOnTotalFMCYield is 0 per unit, so these two sums are 0.
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).TotalTaxOnFMCYield1 = (ebi_output_monthly(1, Policy_Year - 1, MonthCount).TaxOnTotalFMCYield1 * ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELFinalUnitsYield1) + (ebi_output_monthly(2, Policy_Year - 1, MonthCount).TaxOnTotalFMCYield1 * ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELFinalUnitsYield1) + (ebi_output_monthly(3, Policy_Year - 1, MonthCount).TaxOnTotalFMCYield1 * ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELFinalUnitsYield1) + (ebi_output_monthly(4, Policy_Year - 1, MonthCount).TaxOnTotalFMCYield1 * ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELFinalUnitsYield1)
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).TotalTaxOnFMCYield2 = (ebi_output_monthly(1, Policy_Year - 1, MonthCount).TaxOnTotalFMCYield2 * ebi_output_monthly(1, Policy_Year - 1, MonthCount).ELFinalUnitsYield2) + (ebi_output_monthly(2, Policy_Year - 1, MonthCount).TaxOnTotalFMCYield2 * ebi_output_monthly(2, Policy_Year - 1, MonthCount).ELFinalUnitsYield2) + (ebi_output_monthly(3, Policy_Year - 1, MonthCount).TaxOnTotalFMCYield2 * ebi_output_monthly(3, Policy_Year - 1, MonthCount).ELFinalUnitsYield2) + (ebi_output_monthly(4, Policy_Year - 1, MonthCount).TaxOnTotalFMCYield2 * ebi_output_monthly(4, Policy_Year - 1, MonthCount).ELFinalUnitsYield2)

                    ' Sum of the four funds before any loyalty addition. The loyalty block
                    ' below reads quarter-end values of this field.
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).TotalFVBeforeLAScene1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).FinalFVScene1 + ebi_output_monthly(2, Policy_Year - 1, MonthCount).FinalFVScene1 + ebi_output_monthly(3, Policy_Year - 1, MonthCount).FinalFVScene1 + ebi_output_monthly(4, Policy_Year - 1, MonthCount).FinalFVScene1
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).TotalFVBeforeLAScene2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).FinalFVScene2 + ebi_output_monthly(2, Policy_Year - 1, MonthCount).FinalFVScene2 + ebi_output_monthly(3, Policy_Year - 1, MonthCount).FinalFVScene2 + ebi_output_monthly(4, Policy_Year - 1, MonthCount).FinalFVScene2

                    ' The quarter-end values of these yield totals feed LRF10Scene1 and
                    ' LRF10Scene2 below.
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).TotalFVBeforeLAYield1 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).FinalFVYield1 + ebi_output_monthly(2, Policy_Year - 1, MonthCount).FinalFVYield1 + ebi_output_monthly(3, Policy_Year - 1, MonthCount).FinalFVYield1 + ebi_output_monthly(4, Policy_Year - 1, MonthCount).FinalFVYield1
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).TotalFVBeforeLAYield2 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).FinalFVYield2 + ebi_output_monthly(2, Policy_Year - 1, MonthCount).FinalFVYield2 + ebi_output_monthly(3, Policy_Year - 1, MonthCount).FinalFVYield2 + ebi_output_monthly(4, Policy_Year - 1, MonthCount).FinalFVYield2

                    ' Loyalty rate: 2% in year 10. From year 11 on it is 0.75% when premiums
                    ' run for the whole term and 0.5% otherwise. The rate is worked out every
                    ' month but used only at month 12 of year 10 and later.
                    Dim TCP As Double
                    If Policy_Year = 10 Then
                        TCP = 0.02
                    Else
                        ' Example: a PremiumPaymentTerm of 15 with a Term of 15 gives 0.75% from
                        ' year 11, while 10 with 15 gives 0.5%.
                        If EbiInput.PremiumPaymentTerm = EbiInput.Term Then
                            TCP = 0.0075
                        Else
                            TCP = 0.005
                        End If
                    End If

                    ' LRF6Scene1 and LRF6Scene2 collect the Scene1 and Scene2 totals and become
                    ' LoyaltyAdditionScene1 and LoyaltyAdditionScene2.
                    Dim LRF6Scene1 As Double
                    Dim LRF10Scene1 As Double
                    Dim LRF6Scene2 As Double
                    Dim LRF10Scene2 As Double

                    ' Zeroed every month, so any month that skips the averaging block posts a
                    ' loyalty addition of 0.
                    LRF6Scene1 = 0
                    LRF6Scene2 = 0
                    LRF10Scene1 = 0
                    LRF10Scene2 = 0

                    ' From year 10 on, and at month 12 only, the addition is TCP times the
                    ' average of eight quarter-end fund totals: months 3, 6, 9 and 12 of last
                    ' year and of this year. This block must follow TotalFVBeforeLA, because
                    ' month 12 of this year is read from it. Policy_Year - 2 is at least 8
                    ' here, so last year's months exist. Example: values averaging 500,000 in
                    ' year 10 give 500,000 * 0.02 = 10,000. If Term is below 10, no addition
                    ' is ever made.
                    If Policy_Year >= 10 And MonthCount = 12 Then
                        ' Months 3, 6 and 9 of the current year. In year 10 this index is 9, the
                        ' tenth year.
                        LRF6Scene1 += ebi_output_monthly(0, Policy_Year - 1, 3).TotalFVBeforeLAScene1
                        LRF6Scene1 += ebi_output_monthly(0, Policy_Year - 1, 6).TotalFVBeforeLAScene1
                        LRF6Scene1 += ebi_output_monthly(0, Policy_Year - 1, 9).TotalFVBeforeLAScene1

                        ' Months 3, 6, 9 and 12 of the previous year. In year 10 that is index 8,
                        ' which is year 9.
                        LRF6Scene1 += ebi_output_monthly(0, Policy_Year - 2, 3).TotalFVBeforeLAScene1
                        LRF6Scene1 += ebi_output_monthly(0, Policy_Year - 2, 6).TotalFVBeforeLAScene1
                        LRF6Scene1 += ebi_output_monthly(0, Policy_Year - 2, 9).TotalFVBeforeLAScene1
                        LRF6Scene1 += ebi_output_monthly(0, Policy_Year - 2, 12).TotalFVBeforeLAScene1
                        ' Month 12 of the current year, already computed earlier in this same
                        ' pass.
                        LRF6Scene1 += ebi_output_monthly(0, Policy_Year - 1, 12).TotalFVBeforeLAScene1

                        ' Average of the eight quarter-end values, times TCP.
                        LRF6Scene1 = LRF6Scene1 / 8 * TCP

                        ' The Scene2 average uses the same eight quarter ends on the 6% track.
                        LRF6Scene2 += ebi_output_monthly(0, Policy_Year - 1, 3).TotalFVBeforeLAScene2
                        LRF6Scene2 += ebi_output_monthly(0, Policy_Year - 1, 6).TotalFVBeforeLAScene2
                        LRF6Scene2 += ebi_output_monthly(0, Policy_Year - 1, 9).TotalFVBeforeLAScene2

                        LRF6Scene2 += ebi_output_monthly(0, Policy_Year - 2, 3).TotalFVBeforeLAScene2
                        LRF6Scene2 += ebi_output_monthly(0, Policy_Year - 2, 6).TotalFVBeforeLAScene2
                        LRF6Scene2 += ebi_output_monthly(0, Policy_Year - 2, 9).TotalFVBeforeLAScene2
                        LRF6Scene2 += ebi_output_monthly(0, Policy_Year - 2, 12).TotalFVBeforeLAScene2
                        LRF6Scene2 += ebi_output_monthly(0, Policy_Year - 1, 12).TotalFVBeforeLAScene2

                        LRF6Scene2 = LRF6Scene2 / 8 * TCP

                        ' LRF10Scene1 and LRF10Scene2 sum the yield-basis totals (Yield1 and
                        ' Yield2), not a 10% scenario. They become LoyaltyAdditionYield1 and
                        ' LoyaltyAdditionYield2 below.
                        LRF10Scene1 += ebi_output_monthly(0, Policy_Year - 1, 3).TotalFVBeforeLAYield1
                        LRF10Scene1 += ebi_output_monthly(0, Policy_Year - 1, 6).TotalFVBeforeLAYield1
                        LRF10Scene1 += ebi_output_monthly(0, Policy_Year - 1, 9).TotalFVBeforeLAYield1

                        LRF10Scene1 += ebi_output_monthly(0, Policy_Year - 2, 3).TotalFVBeforeLAYield1
                        LRF10Scene1 += ebi_output_monthly(0, Policy_Year - 2, 6).TotalFVBeforeLAYield1
                        LRF10Scene1 += ebi_output_monthly(0, Policy_Year - 2, 9).TotalFVBeforeLAYield1
                        LRF10Scene1 += ebi_output_monthly(0, Policy_Year - 2, 12).TotalFVBeforeLAYield1
                        LRF10Scene1 += ebi_output_monthly(0, Policy_Year - 1, 12).TotalFVBeforeLAYield1

                        ' Example: yield totals averaging 400,000 in year 12 with a TCP of 0.0075
                        ' give 3,000.
                        LRF10Scene1 = LRF10Scene1 / 8 * TCP

                        LRF10Scene2 += ebi_output_monthly(0, Policy_Year - 1, 3).TotalFVBeforeLAYield2
                        LRF10Scene2 += ebi_output_monthly(0, Policy_Year - 1, 6).TotalFVBeforeLAYield2
                        LRF10Scene2 += ebi_output_monthly(0, Policy_Year - 1, 9).TotalFVBeforeLAYield2

                        LRF10Scene2 += ebi_output_monthly(0, Policy_Year - 2, 3).TotalFVBeforeLAYield2
                        LRF10Scene2 += ebi_output_monthly(0, Policy_Year - 2, 6).TotalFVBeforeLAYield2
                        LRF10Scene2 += ebi_output_monthly(0, Policy_Year - 2, 9).TotalFVBeforeLAYield2
                        LRF10Scene2 += ebi_output_monthly(0, Policy_Year - 2, 12).TotalFVBeforeLAYield2
                        LRF10Scene2 += ebi_output_monthly(0, Policy_Year - 1, 12).TotalFVBeforeLAYield2

                        LRF10Scene2 = LRF10Scene2 / 8 * TCP
                    End If

                    ' Loyalty additions post only at month 12 from year 10 on; all other
                    ' months hold 0.
                    If Policy_Year >= 10 And MonthCount = 12 Then
                        ' The Scene1 addition comes from LRF6Scene1, and the Scene2 addition from
                        ' LRF6Scene2.
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).LoyaltyAdditionScene1 = LRF6Scene1
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).LoyaltyAdditionScene2 = LRF6Scene2

                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).LoyaltyAdditionYield1 = LRF10Scene1
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).LoyaltyAdditionYield2 = LRF10Scene2
                    Else
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).LoyaltyAdditionScene1 = 0
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).LoyaltyAdditionScene2 = 0

                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).LoyaltyAdditionYield1 = 0
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).LoyaltyAdditionYield2 = 0
                    End If

                    ' The loyalty addition counts in the fund value now but belongs to no
                    ' fund's units until next month, when DistributionFunds turns it into
                    ' units of funds 3 and 4. BmTotalFVatMonthBegin next month includes it
                    ' exactly once, through this sum.
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).SumFinalFVScene1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).TotalFVBeforeLAScene1 + ebi_output_monthly(0, Policy_Year - 1, MonthCount).LoyaltyAdditionScene1
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).SumFinalFVScene2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).TotalFVBeforeLAScene2 + ebi_output_monthly(0, Policy_Year - 1, MonthCount).LoyaltyAdditionScene2

                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).SumFinalFVYield1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).TotalFVBeforeLAYield1 + ebi_output_monthly(0, Policy_Year - 1, MonthCount).LoyaltyAdditionYield1
                    ebi_output_monthly(0, Policy_Year - 1, MonthCount).SumFinalFVYield2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).TotalFVBeforeLAYield2 + ebi_output_monthly(0, Policy_Year - 1, MonthCount).LoyaltyAdditionYield2

                    ' Monthly holders for the value of the fund that matures this month, one per
                    ' track. They stay 0 in every other month.
                    Dim distribution_fund5 As Double
                    Dim distribution_fund52 As Double
                    Dim distribution_yield5 As Double
                    Dim distribution_yield52 As Double

                    distribution_fund5 = 0
                    distribution_fund52 = 0
                    distribution_yield5 = 0
                    distribution_yield52 = 0
                    ' At the year end where a fund matures, its final value (after the floor)
                    ' becomes the distribution. Years 5 and 10 never coincide, so this block
                    ' and the next never overwrite each other.
                    If Policy_Year = 10 And MonthCount = 12 Then
                        distribution_fund5 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).FinalFVScene1
                        distribution_fund52 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).FinalFVScene2
                        distribution_yield5 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).FinalFVYield1
                        distribution_yield52 = ebi_output_monthly(2, Policy_Year - 1, MonthCount).FinalFVYield2
                    End If

                    ' Year 5 releases fund 1's value. There is no loyalty addition in year 5, so
                    ' the distribution is the fund value alone.
                    If Policy_Year = 5 And MonthCount = 12 Then
                        distribution_fund5 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).FinalFVScene1
                        distribution_fund52 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).FinalFVScene2
                        distribution_yield5 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).FinalFVYield1
                        distribution_yield52 = ebi_output_monthly(1, Policy_Year - 1, MonthCount).FinalFVYield2
                    End If

                    ' DistributionFunds holds money that leaves the plan-level row at a year
                    ' end: the loyalty addition plus, at the end of year 5 or year 10, the
                    ' whole value of the fund that matures. It is read in month 1 of the next
                    ' year and split between funds 3 and 4. Before year 5, and in months 1 to
                    ' 11, it is 0. In the last policy year it is never turned into units, but
                    ' it still counts in SumFinalFV.
                    If Policy_Year >= 5 And MonthCount = 12 Then
                        ' Example: at year 10, a 10,000 loyalty addition and a 60,000 fund-2 value
                        ' give 70,000. In years 6 to 9 neither part applies, so the result is 0.
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).DistributionFundsScene1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).LoyaltyAdditionScene1 + distribution_fund5
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).DistributionFundsScene2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).LoyaltyAdditionScene2 + distribution_fund52

                        ' The yield distributions use the yield loyalty additions and the yield
                        ' values of the maturing fund.
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).DistributionFundsYield1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).LoyaltyAdditionYield1 + distribution_yield5
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).DistributionFundsYield2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).LoyaltyAdditionYield2 + distribution_yield52
                    Else
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).DistributionFundsScene1 = 0
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).DistributionFundsScene2 = 0

                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).DistributionFundsYield1 = 0
                        ebi_output_monthly(0, Policy_Year - 1, MonthCount).DistributionFundsYield2 = 0
                    End If

                    ' Each month's cash flow is the premium and top-up paid, entered as a
                    ' negative. Only the slot after the last month is later set to the fund
                    ' value.
                    aryIRR((Policy_Year - 1) * 12 + (MonthCount - 1)) = 0

                    ' Yearly figures are sums of the monthly ones; rounding happens once,
                    ' after month 12.
                    ebi_output(Policy_Year - 1).PolicyAdminCharge += ebi_output_monthly(0, Policy_Year - 1, MonthCount).PolicyAdminCharge
                    ' Mortality is summed without tax; its tax goes into the Servicetax totals
                    ' instead.
                    ebi_output(Policy_Year - 1).MortalityChargeScene1 += ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmChargeScene1
                    ebi_output(Policy_Year - 1).MortalityChargeScene2 += ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmChargeScene2
                    ' These FMC totals are money amounts, because the monthly sums multiplied the
                    ' per-unit charges by the final units.
                    ebi_output(Policy_Year - 1).FMCScene1 += ebi_output_monthly(0, Policy_Year - 1, MonthCount).SumTotalFMCScene1
                    ebi_output(Policy_Year - 1).FMCScene2 += ebi_output_monthly(0, Policy_Year - 1, MonthCount).SumTotalFMCScene2
                    ebi_output(Policy_Year - 1).GuranteedChargeScene1 += ebi_output_monthly(0, Policy_Year - 1, MonthCount).SumTotalGCScene1
                    ebi_output(Policy_Year - 1).GuranteedChargeScene2 += ebi_output_monthly(0, Policy_Year - 1, MonthCount).SumTotalGCScene2
                    ' Servicetax adds the month's tax on mortality, top-up, allocation and admin
                    ' charges to the tax on fund charges. The yield tracks have no such total.
                    ebi_output(Policy_Year - 1).Servicetax1 += ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalTaxScene1 + ebi_output_monthly(0, Policy_Year - 1, MonthCount).TotalTaxOnFMCScene1
                    ebi_output(Policy_Year - 1).Servicetax2 += ebi_output_monthly(0, Policy_Year - 1, MonthCount).BmTotalTaxScene2 + ebi_output_monthly(0, Policy_Year - 1, MonthCount).TotalTaxOnFMCScene2
                    ' LoyaltyAddition is non-zero only in month 12, so the yearly total is that
                    ' one posting.
                    ebi_output(Policy_Year - 1).LoyaltyAdditionScene1 += ebi_output_monthly(0, Policy_Year - 1, MonthCount).LoyaltyAdditionScene1
                    ebi_output(Policy_Year - 1).LoyaltyAdditionScene2 += ebi_output_monthly(0, Policy_Year - 1, MonthCount).LoyaltyAdditionScene2

                    ' Fund value is taken at month 12 only. Surrender value is 0 in years 1 to
                    ' 4 and equals the fund value from year 5.
                    If MonthCount = 12 Then
                        ' SumFinalFV includes the month-12 loyalty addition, so the fund value
                        ' shown includes it too.
                        ebi_output(Policy_Year - 1).FundValueScene1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).SumFinalFVScene1
                        ebi_output(Policy_Year - 1).FundValueScene2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).SumFinalFVScene2
                        ' Example: year 4 shows a surrender value of 0 whatever the fund holds.
                        ' Year 5 shows the full fund value, including fund 1's floored value.
                        If Policy_Year >= 5 Then
                            ebi_output(Policy_Year - 1).SurrenderValueScene1 = ebi_output(Policy_Year - 1).FundValueScene1
                            ebi_output(Policy_Year - 1).SurrenderValueScene2 = ebi_output(Policy_Year - 1).FundValueScene2
                        Else
                            ebi_output(Policy_Year - 1).SurrenderValueScene1 = 0
                            ebi_output(Policy_Year - 1).SurrenderValueScene2 = 0
                        End If
                    End If

                    ' Recomputed every month, but FundValueScene1 changes only at month 12, so
                    ' the month-12 result is the one kept: death benefit plus SAO plus the
                    ' year-end fund value. Math.Round uses banker's rounding, so a value
                    ' ending in .5 goes to the even neighbour.
                    ebi_output(Policy_Year - 1).DeathBenefitScene1 = Math.Round(EbiInput.DeathBenefit + SAO + ebi_output(Policy_Year - 1).FundValueScene1)
                    ebi_output(Policy_Year - 1).DeathBenefitScene2 = Math.Round(EbiInput.DeathBenefit + SAO + ebi_output(Policy_Year - 1).FundValueScene2)

                    ' Fund value with the year's FMC and guarantee charge added back and the
                    ' loyalty addition taken off.
                    ebi_output(Policy_Year - 1).FundBeforeFMCScene1 = ebi_output(Policy_Year - 1).FundValueScene1 + ebi_output(Policy_Year - 1).FMCScene1 + ebi_output(Policy_Year - 1).GuranteedChargeScene1 - ebi_output(Policy_Year - 1).LoyaltyAdditionScene1
                    ebi_output(Policy_Year - 1).FundBeforeFMCScene2 = ebi_output(Policy_Year - 1).FundValueScene2 + ebi_output(Policy_Year - 1).FMCScene2 + ebi_output(Policy_Year - 1).GuranteedChargeScene2 - ebi_output(Policy_Year - 1).LoyaltyAdditionScene2

                    ' Set in month 1 only, as the annual premium plus the year's top-up.
                    ' Beyond EbiInput.PremiumPaymentTerm it is forced to 0.
                    If MonthCount = 1 Then
                        ' TopUp is 0, so this equals the year's annual premium.
                        ebi_output(Policy_Year - 1).AnnualPremium = ebi_output_monthly(0, Policy_Year - 1, MonthCount).AnnualPremium + ebi_output(Policy_Year - 1).TopUp
                    End If
                    If Policy_Year > EbiInput.PremiumPaymentTerm Then
                        ebi_output(Policy_Year - 1).AnnualPremium = 0
                    End If

                    ' Commission is non-zero only in month 1, so the yearly total is the month-1
                    ' amount.
                    ebi_output(Policy_Year - 1).AgentCommisiondScene1 += ebi_output_monthly(0, Policy_Year - 1, MonthCount).AgentCommisiondScene1
                    ebi_output(Policy_Year - 1).AgentCommisiondScene2 += ebi_output_monthly(0, Policy_Year - 1, MonthCount).AgentCommisiondScene2
                    ' SAOUFL is non-zero only in month 1, so the top-up charge enters the
                    ' yearly total once.
                    ebi_output(Policy_Year - 1).PremiumAllocationCharge += ebi_output_monthly(0, Policy_Year - 1, MonthCount).PremiumAllocationCharge + SAOUFL

                    ' Overwritten each month, so after month 12 it holds the year-end
                    ' yield-basis fund value used for the IRR.
                    ebi_output(Policy_Year - 1).FundValueForYieldScene1 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).SumFinalFVYield1
                    ebi_output(Policy_Year - 1).FundValueForYieldScene2 = ebi_output_monthly(0, Policy_Year - 1, MonthCount).SumFinalFVYield2

                    aryIRR((Policy_Year - 1) * 12 + (MonthCount - 1)) = 0
                    ' Example: a 100,000 premium writes -100,000 at slots 0, 12, 24 and so on, and
                    ' 0 in every other month, because ModalPremium is 0 outside month 1 of a
                    ' premium year.
                    aryIRR((Policy_Year - 1) * 12 + (MonthCount - 1)) = -1.0 * (ebi_output_monthly(0, Policy_Year - 1, MonthCount).ModalPremium + ebi_output_monthly(0, Policy_Year - 1, MonthCount).TopUp)

                Next

                ebi_output(Policy_Year - 1).AnnualPremium = ebi_output(Policy_Year - 1).AnnualPremium
                ' Rounded before the subtraction below. AmountAvailableForInvestment then
                ' excludes tax on the allocation charge and replaces the monthly sum built
                ' inside the loop.
                ebi_output(Policy_Year - 1).PremiumAllocationCharge = Math.Round(ebi_output(Policy_Year - 1).PremiumAllocationCharge)
                ebi_output(Policy_Year - 1).AmountAvailableForInvestment = ebi_output(Policy_Year - 1).AnnualPremium - ebi_output(Policy_Year - 1).PremiumAllocationCharge

                ' Each yearly charge is rounded once, from its unrounded monthly sum. The year
                ' figure shown can therefore differ from a sum of separately rounded months.
                ebi_output(Policy_Year - 1).MortalityChargeScene1 = Math.Round(ebi_output(Policy_Year - 1).MortalityChargeScene1)
                ebi_output(Policy_Year - 1).MortalityChargeScene2 = Math.Round(ebi_output(Policy_Year - 1).MortalityChargeScene2)

                ebi_output(Policy_Year - 1).PolicyAdminCharge = Math.Round(ebi_output(Policy_Year - 1).PolicyAdminCharge)
                ebi_output(Policy_Year - 1).GuranteedChargeScene1 = Math.Round(ebi_output(Policy_Year - 1).GuranteedChargeScene1)
                ebi_output(Policy_Year - 1).GuranteedChargeScene2 = Math.Round(ebi_output(Policy_Year - 1).GuranteedChargeScene2)

                ebi_output(Policy_Year - 1).FMCScene1 = Math.Round(ebi_output(Policy_Year - 1).FMCScene1)
                ebi_output(Policy_Year - 1).FMCScene2 = Math.Round(ebi_output(Policy_Year - 1).FMCScene2)

                ' AdditionToFund is a rounded copy; LoyaltyAddition keeps the unrounded total.
                ebi_output(Policy_Year - 1).AdditionToFundScene1 = Math.Round(ebi_output(Policy_Year - 1).LoyaltyAdditionScene1)
                ebi_output(Policy_Year - 1).AdditionToFundScene2 = Math.Round(ebi_output(Policy_Year - 1).LoyaltyAdditionScene2)

                ' SurrenderValue was copied from FundValue at month 12, before this rounding. It
                ' keeps the unrounded amount until it is rounded for the table.
                ebi_output(Policy_Year - 1).FundValueScene1 = Math.Round(ebi_output(Policy_Year - 1).FundValueScene1)
                ebi_output(Policy_Year - 1).FundValueScene2 = Math.Round(ebi_output(Policy_Year - 1).FundValueScene2)

                ebi_output(Policy_Year - 1).FundBeforeFMCScene1 = Math.Round(ebi_output(Policy_Year - 1).FundBeforeFMCScene1)
                ebi_output(Policy_Year - 1).FundBeforeFMCScene2 = Math.Round(ebi_output(Policy_Year - 1).FundBeforeFMCScene2)

                ' Service tax is shown as 0 when tax does not apply. Negative totals are
                ' floored at 0 on the next lines.
                If EbiInput.ServiceTaxNotApplicable = False Then
                    ebi_output(Policy_Year - 1).Servicetax1 = Math.Round(ebi_output(Policy_Year - 1).Servicetax1)
                    ebi_output(Policy_Year - 1).Servicetax2 = Math.Round(ebi_output(Policy_Year - 1).Servicetax2)
                Else
                    ebi_output(Policy_Year - 1).Servicetax1 = 0
                    ebi_output(Policy_Year - 1).Servicetax2 = 0
                End If

                If ebi_output(Policy_Year - 1).Servicetax1 < 0 Then ebi_output(Policy_Year - 1).Servicetax1 = 0
                If ebi_output(Policy_Year - 1).Servicetax2 < 0 Then ebi_output(Policy_Year - 1).Servicetax2 = 0

                ebi_output(Policy_Year - 1).SurrenderValueScene1 = ebi_output(Policy_Year - 1).SurrenderValueScene1
                ebi_output(Policy_Year - 1).SurrenderValueScene2 = ebi_output(Policy_Year - 1).SurrenderValueScene2

            Next

            ' When both loops have ended, Policy_Year is Term + 1 and MonthCount is 13,
            ' because a VB For loop leaves its counter one step past the limit. Policy_Year -
            ' 2 is therefore the last policy year, and the slot is (Term - 1) * 12 + 12 = Term
            ' * 12, which is the extra last element of aryIRR. The year-end fund value sits
            ' one month after the last premium month. Moving this code into a loop, or
            ' changing either loop's bounds or step, shifts that slot. With Term 0 the loops
            ' never run and MonthCount stays 0. The index is then negative and the Catch below
            ' reports the error.
            aryIRR((Policy_Year - 2) * 12 + (MonthCount - 1)) = ebi_output(Policy_Year - 2).FundValueForYieldScene1
            ' The 10% yield-basis fund value goes in first, so Portfolio_xirr1 is the 10%
            ' yield and feeds Yield10. IRR returns a monthly rate from these monthly cash
            ' flows, and compounding it 12 times annualises it. Example: a monthly 0.5% gives
            ' (1.005^12 - 1) * 100 = 6.17. IRR needs at least one negative and one positive
            ' value and can fail to converge. In either case it throws, and the Catch shows
            ' the message.
            Portfolio_xirr1 = ((1 + IRR(aryIRR, 0)) ^ 12 - 1) * 100.0

            ' Only the last slot is replaced, so the premium outflows stay as they were. This
            ' second IRR uses the 6% yield-basis fund value, and Portfolio_xirr feeds Yield6.
            aryIRR((Policy_Year - 2) * 12 + (MonthCount - 1)) = ebi_output(Policy_Year - 2).FundValueForYieldScene2
            ' Example: a monthly IRR of 0.8% gives (1.008^12 - 1) × 100 ≈ 10.03.
            Portfolio_xirr = ((1 + IRR(aryIRR, 0)) ^ 12 - 1) * 100.0

            For Each oEbiOutputRounded In ebi_output
                ' Round is called on every yearly object only after both IRRs have taken their
                ' fund values, so the IRR inputs are unrounded.
                oEbiOutputRounded.Round()
            Next

            ' getting spouse age
            If Convert.ToInt64(txtPODSpouseAge.Text) > 60 Then
                ' A spouse age above 60 is replaced by the investor's Age less 5. The text
                ' must be a number, or Convert throws and the Catch shows the message.
                intSpouseAge = Age - 5
            Else
                ' intSpouseAge is not declared in this method, so the value chosen here stays on
                ' the object after the call.
                intSpouseAge = Convert.ToInt64(txtPODSpouseAge.Text)
            End If

            ' Each illustration writes to its own table, named InvestmentReturn followed by
            ' its number.
            strName = "InvestmentReturn" & illustraion_no
            ' Fetched once before the loop. Rows added inside the loop through ds.Tables(strName)
            ' are seen through this reference.
            RirFundTable = ds.Tables(strName)
            ' One row per policy year, so Term rows in all.
            For intCounter = 1 To EbiInput.Term
                returnData = ds.Tables(strName).NewRow()
                ds.Tables(strName).Rows.Add(returnData)

                ' Rows are addressed from index 0, so the table must be empty on entry.
                ' Otherwise values land on older rows while the new rows stay blank.
                RirFundTable.Rows(intCounter - 1).Item("Year") = ebi_output(intCounter - 1).Year
                RirFundTable.Rows(intCounter - 1).Item("Age") = ebi_output(intCounter - 1).Age
                ' Math.Round leaves values that are already whole unchanged.
                RirFundTable.Rows(intCounter - 1).Item("AnnualPremium") = Math.Round(ebi_output(intCounter - 1).AnnualPremium)
                RirFundTable.Rows(intCounter - 1).Item("PremiumAllocationCharge") = Math.Round(ebi_output(intCounter - 1).PremiumAllocationCharge)
                RirFundTable.Rows(intCounter - 1).Item("PolicyAdminCharge") = Math.Round(ebi_output(intCounter - 1).PolicyAdminCharge)
                ' AmountForInvestment is AnnualPremium less the rounded allocation charge, not the
                ' amount actually invested on the charged tracks.
                RirFundTable.Rows(intCounter - 1).Item("AmountForInvestment") = Math.Round(ebi_output(intCounter - 1).AmountAvailableForInvestment)
                ' The top-up and total-charge columns are always 0 in this illustration.
                RirFundTable.Rows(intCounter - 1).Item("Topup") = Math.Round(0)
                ' Commission reads the Scene1 figure; the Scene2 figure is identical.
                RirFundTable.Rows(intCounter - 1).Item("Commission") = Math.Round(ebi_output(intCounter - 1).AgentCommisiondScene1)

                ' Columns ending in 6 take the Scene2 (6% growth) figures.
                RirFundTable.Rows(intCounter - 1).Item("MortalityCharge6") = Math.Round(ebi_output(intCounter - 1).MortalityChargeScene2)
                RirFundTable.Rows(intCounter - 1).Item("ServiceTax6") = Math.Round(ebi_output(intCounter - 1).Servicetax2)
                RirFundTable.Rows(intCounter - 1).Item("GuaranteeCharge6") = Math.Round(ebi_output(intCounter - 1).GuranteedChargeScene2)
                RirFundTable.Rows(intCounter - 1).Item("FMC6") = Math.Round(ebi_output(intCounter - 1).FMCScene2)
                RirFundTable.Rows(intCounter - 1).Item("FundBeforeFMC6") = Math.Round(ebi_output(intCounter - 1).FundBeforeFMCScene2)
                RirFundTable.Rows(intCounter - 1).Item("TotalCharge6") = 0
                ' FundValue6 includes any loyalty addition posted in that year's month 12.
                RirFundTable.Rows(intCounter - 1).Item("FundValue6") = Math.Round(ebi_output(intCounter - 1).FundValueScene2)
                RirFundTable.Rows(intCounter - 1).Item("ATF6") = Math.Round(ebi_output(intCounter - 1).AdditionToFundScene2)
                RirFundTable.Rows(intCounter - 1).Item("SurrenderValue6") = Math.Round(ebi_output(intCounter - 1).SurrenderValueScene2)
                RirFundTable.Rows(intCounter - 1).Item("DeathBenefit6") = Math.Round(ebi_output(intCounter - 1).DeathBenefitScene2)

                ' Columns ending in 10 take the Scene1 (10% growth) figures.
                RirFundTable.Rows(intCounter - 1).Item("MortalityCharge10") = Math.Round(ebi_output(intCounter - 1).MortalityChargeScene1)
                RirFundTable.Rows(intCounter - 1).Item("ServiceTax10") = Math.Round(ebi_output(intCounter - 1).Servicetax1)
                RirFundTable.Rows(intCounter - 1).Item("GuaranteeCharge10") = Math.Round(ebi_output(intCounter - 1).GuranteedChargeScene1)
                RirFundTable.Rows(intCounter - 1).Item("FMC10") = Math.Round(ebi_output(intCounter - 1).FMCScene1)
                RirFundTable.Rows(intCounter - 1).Item("FundBeforeFMC10") = Math.Round(ebi_output(intCounter - 1).FundBeforeFMCScene1)
                RirFundTable.Rows(intCounter - 1).Item("TotalCharge10") = 0
                RirFundTable.Rows(intCounter - 1).Item("FundValue10") = Math.Round(ebi_output(intCounter - 1).FundValueScene1)
                RirFundTable.Rows(intCounter - 1).Item("ATF10") = Math.Round(ebi_output(intCounter - 1).AdditionToFundScene1)
                RirFundTable.Rows(intCounter - 1).Item("SurrenderValue10") = Math.Round(ebi_output(intCounter - 1).SurrenderValueScene1)
                RirFundTable.Rows(intCounter - 1).Item("DeathBenefit10") = Math.Round(ebi_output(intCounter - 1).DeathBenefitScene1)
            Next
            ' Only the local reference is cleared. The table and its rows stay in ds.
            RirFundTable = Nothing

            ' Worked example: Age 35 with income from 45 to 60 gives incStartAge 10, incPeriod
            ' 16 and endAge 21. Both combo boxes must hold integers, or Integer.Parse throws.
            incStartAge = Integer.Parse(cmbincomestartAge.Text) - Age
            ' incPeriod counts both end ages: 60 - 45 + 1 = 16.
            incPeriod = Integer.Parse(cmbincomeEndAge.Text) - Integer.Parse(cmbincomestartAge.Text) + 1
            startAge = incStartAge
            endAge = incStartAge + incPeriod - 5

            ' The combined table gets incPeriod + incStartAge rows, created only for
            ' illustration 1. Later illustrations add their figures into those rows, so
            ' illustration 1 must run first. In the example, 26 rows are created and 21 are
            ' filled.
            For agerow = 0 To incPeriod + incStartAge - 1
                If illustraion_no = 1 Then
                    returnDataCombo = ds.Tables("ComboInvestmentReturn").NewRow()
                    ds.Tables("ComboInvestmentReturn").Rows.Add(returnDataCombo)
                End If
            Next

            ' endAge is always five less than the number of rows created above, so these
            ' indexes stay in range.
            For intCRow = 0 To endAge - 1
                With ds.Tables("ComboInvestmentReturn")
                    ' Year and Age are rewritten by every illustration with the same values, since
                    ' both depend only on the row index and Age.
                    .Rows(intCRow).Item("Year") = intCRow + 1
                    .Rows(intCRow).Item("Age") = Age + intCRow
                    ' Years past this illustration's term show zero, since the illustration
                    ' has no row there.
                    If intCRow >= EbiInput.Term Then
                        .Rows(intCRow).Item("AnnualPremium") = 0
                        .Rows(intCRow).Item("FundValue6") = 0
                        .Rows(intCRow).Item("SurrenderValue6") = 0
                        .Rows(intCRow).Item("DeathBenefit6") = 0
                        .Rows(intCRow).Item("IncomeAmount6") = 0
                        .Rows(intCRow).Item("FundValue10") = 0
                        .Rows(intCRow).Item("SurrenderValue10") = 0
                        .Rows(intCRow).Item("DeathBenefit10") = 0
                        .Rows(intCRow).Item("IncomeAmount10") = 0
                    Else
                        ' Illustration 1 sets the values and later illustrations add to them.
                        ' Sum_AnnualPremium keeps growing across all illustrations.
                        If illustraion_no = 1 Then
                            ' Convert.ToInt64 turns the stored values into whole numbers. They
                            ' were already rounded when the illustration table was filled.
                            .Rows(intCRow).Item("AnnualPremium") = Convert.ToInt64(ds.Tables(strName).Rows(intCRow).Item("AnnualPremium"))
                            .Rows(intCRow).Item("SurrenderValue6") = Convert.ToInt64(ds.Tables(strName).Rows(intCRow).Item("SurrenderValue6"))
                            .Rows(intCRow).Item("DeathBenefit6") = Convert.ToInt64(ds.Tables(strName).Rows(intCRow).Item("DeathBenefit6"))
                            .Rows(intCRow).Item("IncomeAmount6") = 0
                            .Rows(intCRow).Item("SurrenderValue10") = Convert.ToInt64(ds.Tables(strName).Rows(intCRow).Item("SurrenderValue10"))
                            .Rows(intCRow).Item("DeathBenefit10") = Convert.ToInt64(ds.Tables(strName).Rows(intCRow).Item("DeathBenefit10"))
                            .Rows(intCRow).Item("IncomeAmount10") = 0

                            ' Sum_AnnualPremium is neither declared nor reset in this method, so
                            ' it keeps growing across every call.
                            Sum_AnnualPremium += Convert.ToInt64(ds.Tables(strName).Rows(intCRow).Item("AnnualPremium"))
                        Else
                            ' Each sum reads the value illustration 1 left in the row.
                            ' Convert.ToInt64 throws on DBNull, so the row must already have been
                            ' filled.
                            .Rows(intCRow).Item("AnnualPremium") = Convert.ToInt64(.Rows(intCRow).Item("AnnualPremium")) + Convert.ToInt64(ds.Tables(strName).Rows(intCRow).Item("AnnualPremium"))
                            .Rows(intCRow).Item("SurrenderValue6") = Convert.ToInt64(.Rows(intCRow).Item("SurrenderValue6")) + Convert.ToInt64(ds.Tables(strName).Rows(intCRow).Item("SurrenderValue6"))
                            .Rows(intCRow).Item("DeathBenefit6") = Convert.ToInt64(.Rows(intCRow).Item("DeathBenefit6")) + Convert.ToInt64(ds.Tables(strName).Rows(intCRow).Item("DeathBenefit6"))
                            .Rows(intCRow).Item("IncomeAmount6") = 0
                            .Rows(intCRow).Item("SurrenderValue10") = Convert.ToInt64(.Rows(intCRow).Item("SurrenderValue10")) + Convert.ToInt64(ds.Tables(strName).Rows(intCRow).Item("SurrenderValue10"))
                            .Rows(intCRow).Item("DeathBenefit10") = Convert.ToInt64(.Rows(intCRow).Item("DeathBenefit10")) + Convert.ToInt64(ds.Tables(strName).Rows(intCRow).Item("DeathBenefit10"))
                            .Rows(intCRow).Item("IncomeAmount10") = 0

                            Sum_AnnualPremium += Convert.ToInt64(ds.Tables(strName).Rows(intCRow).Item("AnnualPremium"))
                        End If

                        ' Fund value is shown only on the row of this illustration's last
                        ' year. Rows still empty get 0, so the column holds no DBNull.
                        If EbiInput.Term - 1 = intCRow Then
                            .Rows(intCRow).Item("FundValue6") = Convert.ToInt64(ds.Tables(strName).Rows(intCRow).Item("FundValue6"))
                            .Rows(intCRow).Item("FundValue10") = Convert.ToInt64(ds.Tables(strName).Rows(intCRow).Item("FundValue10"))
                        ElseIf IsDBNull(.Rows(intCRow).Item("FundValue6")) Then
                            .Rows(intCRow).Item("FundValue6") = 0
                            .Rows(intCRow).Item("FundValue10") = 0
                        End If
                    End If
                End With
            Next

            ' Check marital status: if married use spouse age, else the investor's age
            If UCase(MaritalStatus) = "MARRIED" Then
                ' Married: the typed spouse age, which must parse as an integer. Otherwise Age
                ' + 5 is used for a female investor and Age - 5 for anyone else.
                intComboSpouseAge = Integer.Parse(txtPODSpouseAge.Text)
            ElseIf Gender.ToUpper() = "FEMALE" Then
                ' Example: a female investor aged 40 gets a spouse age of 45; anyone else aged 40
                ' gets 35.
                intComboSpouseAge = Age + 5
            Else
                intComboSpouseAge = Age - 5
            End If

            ' Example: illustration 1 writes to PremiumSummary1.
            strPremiumSummary6 = "PremiumSummary" & illustraion_no
            ' One summary row per illustration, written at index 0, so the table must be empty
            ' beforehand.
            RpremiumSummary6 = ds.Tables(strPremiumSummary6).NewRow()
            ds.Tables(strPremiumSummary6).Rows.Add(RpremiumSummary6)

            With ds.Tables(strPremiumSummary6)
                ' These descriptive columns are fixed text, the same for every illustration.
                .Rows(0).Item("ProductType") = "ULIP"
                .Rows(0).Item("ProductName") = "Wealth Builder"
                .Rows(0).Item("StoryCode") = "AP"
                .Rows(0).Item("StoryName") = "OBTERO Prudential Systematic Income Solution"
                .Rows(0).Item("ProductCode") = "U91"
                .Rows(0).Item("ModeOfPayment") = "Yearly"
                ' ModalPremium passes through CStr and Integer.Parse, so it must be a whole
                ' number within Integer range. A value such as 1000.5 throws and ends in the
                ' Catch.
                .Rows(0).Item("AnnualPremium") = Math.Round(CDec(Integer.Parse(CStr(EbiInput.ModalPremium))))
                .Rows(0).Item("Term") = EbiInput.Term
                ' DeathBenefit is the entered amount rounded, without SAO or fund value.
                .Rows(0).Item("DeathBenefit") = Math.Round(EbiInput.DeathBenefit)
                .Rows(0).Item("PremiumInstallmentWithTax") = 0
                .Rows(0).Item("TotalFirstPremium") = 0
                ' TargetFundATP copies the combo-box text as it stands.
                .Rows(0).Item("TargetFundATP") = CmbAtpFund.Text
                ' The transfer month must parse as an integer, or the Catch shows the error.
                .Rows(0).Item("ATPTransferDate") = Integer.Parse(CmbTransferMonth.Text)
                ' The ATP amount is a twelfth of the premium: 100,000 / 12 = 8,333.33, rounded
                ' to 8,333.
                .Rows(0).Item("ATPAmount") = Math.Round(Integer.Parse(CStr(EbiInput.ModalPremium)) / 12)
                ' PremiumPaymentTerm shows the CmbPPT value, the same term that decides in which
                ' years a premium is invested.
                .Rows(0).Item("PremiumPaymentTerm") = Math.Round(CDec(Integer.Parse(CmbPPT.Text)))
                .Rows(0).Item("SalesChannel") = cmbSalesChannel.Text.ToString
                .Rows(0).Item("PortfolioStrategy") = "Fixed"
                ' Yield6 comes from the Yield2 track and Yield10 from the Yield1 track, as
                ' percentages to two decimal places.
                .Rows(0).Item("Yield6") = Math.Round(Portfolio_xirr, 2)
                .Rows(0).Item("Yield10") = Math.Round(Portfolio_xirr1, 2)
            End With

            ' One fund row per illustration, always with a Value of 100.
            strFundTable = "Fund" & illustraion_no
            With ds.Tables(strFundTable)
                rowFund = ds.Tables(strFundTable).NewRow()
                ds.Tables(strFundTable).Rows.Add(rowFund)
                ' The fund name comes from the cmbFunds text as typed or selected.
                .Rows(0).Item("Name") = cmbFunds.Text
                .Rows(0).Item("Value") = 100
            End With
            PremiumSummary6 = "Yearly"
        Catch ex As Exception
            ' Any failure in the projection or in the table filling ends here. The message is
            ' shown and the method returns, and rows already added stay in their tables.
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
