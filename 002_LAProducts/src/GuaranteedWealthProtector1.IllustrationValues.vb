Option Strict Off
Option Explicit On

Partial Public Class GuaranteedWealthProtector1
    Inherits Product

    ''' <summary>
    ''' Projects the policy month by month for TermVal years at 10% (H) and 6% (L) annual growth.
    ''' Each rate runs two tracks. B quantities deduct charges plus 0.1236 of those charges and
    ''' include the guarantee charge. N quantities deduct only the management charge. One row per
    ''' policy year is written to SL, and monthly cash flows are collected for the yield.
    ''' </summary>
    Private Sub generateEBI()

        ' Number of policy years projected. The outer loop runs once for each year from 1 up to
        ' this value and writes one SL row each pass, and the cash-flow arrays are sized from it
        ' after it is read from EbiInput.
        Dim TermVal As Integer
        Dim PremPayTermVal As Integer
        ' Added to Rider1_SA to form SumAssured. That sum sets the monthly sum at risk and is the
        ' floor of each year's death benefit.
        Dim dblDB As Double
        Dim strSalesChn As String
        Dim dblAPPDBTR As Double
        Dim dblModalPremium As Double
        Dim premFreq As String

        ' Attained age for the current policy year. It equals Age in year 1, rises by one each
        ' year, and feeds the mortality lookups and the age column of SL.
        Dim Age4 As Integer
        Dim intPolicyYear As Integer
        Dim intPolicyMonth As Integer
        Dim intPolicyYear1 As Integer
        ' Lookup age for the mortality band. It is set per gender and keeps its previous value
        ' when neither gender test matches.
        Dim age4LookUp As Integer
        ' Row index into SLbmFactor, from 0 to 8, chosen by the age band of age4LookUp.
        Dim age4LookUpF As Integer
        ' Column index into SLbmFactor, from 0 to 3, chosen by the amount in txtSA.
        Dim gflLookUp As Integer

        ' Single rate used both to gross up charges on the B tracks and to compute every
        ' ServiceTax figure.
        Dim UTFMgmtChargeGWP1 As Double
        ' Top-up charge rate. A top-up of 10,000 gives a charge of 200 and NetTopUpB = 10,000 -
        ' 200 * 1.1236 = 9,775.28.
        Dim ICR_MC2A As Double
        ' Annual growth rates for the H and L projections. Each is turned into a monthly factor by
        ' raising (1 + rate) to the power 1/12.
        Dim GrowthRateHigh As Double
        Dim GrowthRateLow As Double
        Dim MC7ValIntR As Double
        Dim SurrValueIntR As Double

        ' A fund is projected only while intPolicyYear is at most its term. Past it, the start
        ' price and allocated units drop to 0 and the last end price stays in the carried price.
        Dim fund1Term, fund2Term, ProjMaturatityYear, fund4Term, fund5Term As Integer
        Dim fund1MgmtRate, fund1GuarRate, fund2MgmtRate, fund2GuarRate As Double
        Dim fund4MgmtRate, fund4GuarRate, fund5MgmtRate, fund5GuarRate As Double
        Dim fund1Share, fund2Share, fund3Share, fund4Share, fund5Share As Double
        ' The FundPct values are grouped into the five FundAlloc totals inside the month loop. The
        ' shares actually applied to premium are fund1Share to fund5Share.
        Dim FundPct1, FundPct2, FundPct3, FundPct4, FundPct5, FundPct6, FundPct7 As Double
        Dim FundPct8, FundPct9, FundPct10, FundPct11, FundPct12, FundPct13 As Double
        Dim FundAlloc1, FundAlloc2, FundAlloc3, FundAlloc4, FundAlloc5 As Double

        ' Subtracted together with the month's modal premium in each cash-flow entry of both IRR
        ' arrays.
        Dim PremValue As Double
        ' Charged each month at ICR_MC2A. The net amount is added to net premium before each
        ' fund's allocation.
        Dim TopUpPremium As Double
        Dim TopUpCharge As Double
        Dim Rider1_SA As Double
        Dim SumAssured As Double
        ' Set each year to dblAnnualPremium within the premium payment term and to 0 after it. It
        ' is written to SL and is the base for commission.
        Dim AnnualPremiumPaid As Double
        Dim AnnualPremiumPaidN As Double
        ' Monthly charge amount set once per year. It is deducted on all four tracks, taxed at the
        ' 0.1236 rate, and times 12 it gives the year's admin charge.
        Dim NetAmtRisk As Double
        ' Mortality rate per 1,000 of sum at risk per year for the current attained age. It is
        ' divided by 12,000 for a monthly charge.
        Dim dblBaseMort_4 As Double
        Dim ICR_MC2 As Double
        ' Premium falling in the current month, which is 0 in months where the frequency rule pays
        ' nothing.
        Dim ModalPremium_MC1 As Double
        ' Rate charged on the month's premium. It is chosen by policy year, premium payment term
        ' and frequency.
        Dim CVRprepF As Double
        ' Money charge on this month's premium. It is 0 in any month with no premium, whatever the
        ' rate.
        Dim CommMC9 As Double
        ' Net premium and top-up for the month. B removes each charge plus 0.1236 of it, and N
        ' removes only the charge.
        Dim NetPremB, NetPremN, NetTopUpB, NetTopUpN As Double

        ' Cash-flow arrays for the two IRR runs. They receive identical monthly premium flows and
        ' differ only in the terminal value stored in the last slot.
        Dim avarrBCRBTR() As Double
        Dim avarrBCRNTR() As Double

        ' Money going into each fund this month on the B and N tracks. It is the fund's share
        ' times net premium plus net top-up.
        Dim fund1AllocB, fund1AllocN, fund2AllocB, fund2AllocN, fund3AllocB, fund3AllocN As Double
        Dim fund4AllocB, fund4AllocN, fund5AllocB, fund5AllocN As Double

        ' Naming follows fund number, then H or L growth, then B or N track. StartPrice is the
        ' price at month start, GrownPrice after growth, EndPrice after charges, and Price carries
        ' the end price to the next month.
        Dim fund1StartPriceHB, fund1StartPriceHN, fund1GrownPriceHB, fund1GrownPriceHN, fund1MgmtChargeHB, fund1MgmtChargeHN As Double
        Dim fund1GuarChargeHB, fund1GuarChargeHN, fund1TotalChargeHB, fund1TotalChargeHN, fund1EndPriceHB, fund1EndPriceHN As Double
        ' UnitsAlloc is units held plus units bought this month, and Units is what remains after
        ' deductions, carried to next month. Value is UnitsAlloc at the start price, and
        ' DeductUnits is Deduction divided by the start price.
        Dim fund1PriceHB, fund1PriceHN, fund1UnitsAllocHB, fund1UnitsAllocHN, fund1UnitsHB, fund1UnitsHN As Double
        Dim fund1ValueHB, fund1ValueHN, fund1DeductionHB, fund1DeductionHN, fund1DeductUnitsHB, fund1DeductUnitsHN As Double

        Dim fund2StartPriceHB, fund2StartPriceHN, fund2GrownPriceHB, fund2GrownPriceHN, fund2MgmtChargeHB, fund2MgmtChargeHN As Double
        Dim fund2GuarChargeHB, fund2GuarChargeHN, fund2TotalChargeHB, fund2TotalChargeHN, fund2EndPriceHB, fund2EndPriceHN As Double
        Dim fund2PriceHB, fund2PriceHN, fund2UnitsAllocHB, fund2UnitsAllocHN, fund2UnitsHB, fund2UnitsHN As Double
        Dim fund2ValueHB, fund2ValueHN, fund2DeductionHB, fund2DeductionHN, fund2DeductUnitsHB, fund2DeductUnitsHN As Double

        Dim fund3StartPriceHB, fund3StartPriceHN, fund3GrownPriceHB, fund3GrownPriceHN, fund3MgmtChargeHB, fund3MgmtChargeHN As Double
        Dim fund3GuarChargeHB, fund3GuarChargeHN, fund3TotalChargeHB, fund3TotalChargeHN, fund3EndPriceHB, fund3EndPriceHN As Double
        Dim fund3PriceHB, fund3PriceHN, fund3UnitsAllocHB, fund3UnitsAllocHN, fund3UnitsHB, fund3UnitsHN As Double
        Dim fund3ValueHB, fund3ValueHN, fund3DeductionHB, fund3DeductionHN, fund3DeductUnitsHB, fund3DeductUnitsHN As Double

        Dim fund4StartPriceHB, fund4StartPriceHN, fund4GrownPriceHB, fund4GrownPriceHN, fund4MgmtChargeHB, fund4MgmtChargeHN As Double
        Dim fund4GuarChargeHB, fund4GuarChargeHN, fund4TotalChargeHB, fund4TotalChargeHN, fund4EndPriceHB, fund4EndPriceHN As Double
        Dim fund4PriceHB, fund4PriceHN, fund4UnitsAllocHB, fund4UnitsAllocHN, fund4UnitsHB, fund4UnitsHN As Double
        Dim fund4ValueHB, fund4ValueHN, fund4DeductionHB, fund4DeductionHN, fund4DeductUnitsHB, fund4DeductUnitsHN As Double

        Dim fund5StartPriceHB, fund5StartPriceHN, fund5GrownPriceHB, fund5GrownPriceHN, fund5MgmtChargeHB, fund5MgmtChargeHN As Double
        Dim fund5GuarChargeHB, fund5GuarChargeHN, fund5TotalChargeHB, fund5TotalChargeHN, fund5EndPriceHB, fund5EndPriceHN As Double
        Dim fund5PriceHB, fund5PriceHN, fund5UnitsAllocHB, fund5UnitsAllocHN, fund5UnitsHB, fund5UnitsHN As Double
        Dim fund5ValueHB, fund5ValueHN, fund5DeductionHB, fund5DeductionHN, fund5DeductUnitsHB, fund5DeductUnitsHN As Double

        Dim fund1StartPriceLB, fund1StartPriceLN, fund1GrownPriceLB, fund1GrownPriceLN, fund1MgmtChargeLB, fund1MgmtChargeLN As Double
        Dim fund1GuarChargeLB, fund1GuarChargeLN, fund1TotalChargeLB, fund1TotalChargeLN, fund1EndPriceLB, fund1EndPriceLN As Double
        Dim fund1PriceLB, fund1PriceLN, fund1UnitsAllocLB, fund1UnitsAllocLN, fund1UnitsLB, fund1UnitsLN As Double
        Dim fund1ValueLB, fund1ValueLN, fund1DeductionLB, fund1DeductionLN, fund1DeductUnitsLB, fund1DeductUnitsLN As Double

        Dim fund2StartPriceLB, fund2StartPriceLN, fund2GrownPriceLB, fund2GrownPriceLN, fund2MgmtChargeLB, fund2MgmtChargeLN As Double
        Dim fund2GuarChargeLB, fund2GuarChargeLN, fund2TotalChargeLB, fund2TotalChargeLN, fund2EndPriceLB, fund2EndPriceLN As Double
        Dim fund2PriceLB, fund2PriceLN, fund2UnitsAllocLB, fund2UnitsAllocLN, fund2UnitsLB, fund2UnitsLN As Double
        Dim fund2ValueLB, fund2ValueLN, fund2DeductionLB, fund2DeductionLN, fund2DeductUnitsLB, fund2DeductUnitsLN As Double

        Dim fund3StartPriceLB, fund3StartPriceLN, fund3GrownPriceLB, fund3GrownPriceLN, fund3MgmtChargeLB, fund3MgmtChargeLN As Double
        Dim fund3GuarChargeLB, fund3GuarChargeLN, fund3TotalChargeLB, fund3TotalChargeLN, fund3EndPriceLB, fund3EndPriceLN As Double
        Dim fund3PriceLB, fund3PriceLN, fund3UnitsAllocLB, fund3UnitsAllocLN, fund3UnitsLB, fund3UnitsLN As Double
        Dim fund3ValueLB, fund3ValueLN, fund3DeductionLB, fund3DeductionLN, fund3DeductUnitsLB, fund3DeductUnitsLN As Double

        Dim fund4StartPriceLB, fund4StartPriceLN, fund4GrownPriceLB, fund4GrownPriceLN, fund4MgmtChargeLB, fund4MgmtChargeLN As Double
        Dim fund4GuarChargeLB, fund4GuarChargeLN, fund4TotalChargeLB, fund4TotalChargeLN, fund4EndPriceLB, fund4EndPriceLN As Double
        Dim fund4PriceLB, fund4PriceLN, fund4UnitsAllocLB, fund4UnitsAllocLN, fund4UnitsLB, fund4UnitsLN As Double
        Dim fund4ValueLB, fund4ValueLN, fund4DeductionLB, fund4DeductionLN, fund4DeductUnitsLB, fund4DeductUnitsLN As Double

        Dim fund5StartPriceLB, fund5StartPriceLN, fund5GrownPriceLB, fund5GrownPriceLN, fund5MgmtChargeLB, fund5MgmtChargeLN As Double
        Dim fund5GuarChargeLB, fund5GuarChargeLN, fund5TotalChargeLB, fund5TotalChargeLN, fund5EndPriceLB, fund5EndPriceLN As Double
        Dim fund5PriceLB, fund5PriceLN, fund5UnitsAllocLB, fund5UnitsAllocLN, fund5UnitsLB, fund5UnitsLN As Double
        Dim fund5ValueLB, fund5ValueLN, fund5DeductionLB, fund5DeductionLN, fund5DeductUnitsLB, fund5DeductUnitsLN As Double
        ' Records fund5UnitsLB as it stood before this month's low-rate update.
        Dim fund5UnitsLBPrev As Double

        ' Fractions of the switch amount given to fund3 and fund4. They are computed at each month
        ' end from the two funds' end values and used at the next month's unit purchase.
        Dim fund3SwitchShareHB, fund4SwitchShareHB, fund3SwitchShareHN, fund4SwitchShareHN As Double
        Dim fund3SwitchShareLB, fund4SwitchShareLB, fund3SwitchShareLN, fund4SwitchShareLN As Double
        ' Amount moved into fund3 and fund4 at the start of the following month. It is nonzero
        ' only after a month 12.
        Dim SwitchAmountHB, SwitchAmountHN, SwitchAmountLB, SwitchAmountLN As Double

        Dim fund1EndValueHB, fund2EndValueHB, fund3EndValueHB, fund4EndValueHB As Double
        Dim fund1EndValueHN, fund2EndValueHN, fund3EndValueHN, fund4EndValueHN As Double
        Dim fund1EndValueLB, fund2EndValueLB, fund3EndValueLB, fund4EndValueLB As Double
        Dim fund1EndValueLN, fund2EndValueLN, fund3EndValueLN, fund4EndValueLN As Double

        ' Fund base for mortality and for splitting deductions: this month's net premium plus last
        ' month's FundValue.
        Dim TotalFundHB, TotalFundHN, TotalFundLB, TotalFundLN As Double
        ' Month-end fund plus any addition, carried forward to build next month's TotalFund.
        Dim FundValueHB, FundValueHN, FundValueLB, FundValueLN As Double
        ' Sum over all five funds of units after deductions times the end price.
        Dim FundValueEndHB, FundValueEndHN, FundValueEndLB, FundValueEndLN As Double
        Dim SumAtRiskH, SumAtRiskL As Double
        Dim MortalityChargeH, MortalityChargeL As Double
        Dim ServiceTaxChargesH, ServiceTaxChargesL As Double
        Dim ServiceTaxFundH, ServiceTaxFundL As Double
        Dim ServiceTaxH, ServiceTaxL As Double
        Dim MgmtChargeH, MgmtChargeL As Double
        Dim GuarChargeH, GuarChargeL As Double
        Dim GuarAdditionHB, GuarAdditionHN, GuarAdditionLB, GuarAdditionLN As Double
        ' Final positive flow placed in the last slot of each IRR array. The BTR value is taken
        ' from the HN quantities and the NTR value from the LN quantities.
        Dim TerminalValueBTR, TerminalValueNTR As Double

        Dim SumMiscCharge As Double
        Dim SumPremCharge, SumNetPrem, SumTopUpCharge, SumOtherCharge, SumNetTopUp As Double
        Dim SumMortalityH, SumMortalityL, SumServiceTaxH, SumServiceTaxL As Double
        Dim SumMgmtChargeH, SumMgmtChargeL, SumGuarChargeH, SumGuarChargeL As Double
        ' Running totals of quarter-end fund values from year 9 on. They are never reset, so year
        ' 10 divides eight quarter-ends by 8.
        Dim SumQtrFundHB, SumQtrFundHN, SumQtrFundLB, SumQtrFundLN As Double
        Dim SumGuarAdditionH, SumGuarAdditionL As Double

        ' Per-year figures copied from the monthly sums before those sums are cleared. They are
        ' written to SL as one row.
        Dim YearChargesH, YearNetPremH, YearMortalityH, YearServiceTaxH, YearAdminChargeH, YearOtherChargeH As Double
        Dim YearMgmtChargeH, YearGuarChargeH, YearGuarAdditionH, YearEndFundH, SurrenderValueH, DeathBenefitH, FundBeforeChargesH As Double
        Dim YearChargesL, YearNetPremL, YearMortalityL, YearServiceTaxL, YearAdminChargeL, YearOtherChargeL As Double
        Dim YearMgmtChargeL, YearGuarChargeL, YearGuarAdditionL, YearEndFundL, SurrenderValueL, DeathBenefitL, FundBeforeChargesL As Double

        Dim CommRate As Double
        Dim Agency_Comm As Double
        Dim CommPayable As Double
        Dim CommCapped As Double
        Dim CommCappedL As Double

        ' IRR results are computed only in the final year, so earlier rows carry 0 for the annual
        ' figure.
        Dim MonthlyIrrBTR, MonthlyIrrNTR As Double
        Dim AnnualIrrBTR, AnnualIrrNTR As Double

        ' SL is emptied first so it holds only this run's rows, one per policy year.
        sarrdbsql(0) = "Delete * from SL"
        ' ExecuteNonSql is passed the whole sarrdbsql array, and only element 0 is set here, so
        ' the delete must run before the year loop starts inserting rows into SL.
        objDB.ExecuteNonSql(sarrdbsql)

        Dim premArray(TermVal - 1) As Double
        Dim premArrayN(TermVal - 1) As Double

        ' The ReDim of the cash-flow arrays comes after this read, so the arrays are sized from
        ' the actual term.
        TermVal = EbiInput.Term
        PremPayTermVal = EbiInput.PremiumPaymentTerm
        dblDB = EbiInput.DeathBenefit
        ' Compared with fixed channel names in the commission block. A name matching none of them
        ' leaves CommRate unchanged.
        strSalesChn = EbiInput.SalesChannel
        dblAPPDBTR = System.Convert.ToDouble(txtSA.Text)
        ' Amount per instalment. Each paying month within the premium payment term puts the whole
        ' amount into the cash flows and the funds.
        dblModalPremium = EbiInput.ModalPremium
        ' Any text other than Yearly or Half-Yearly maps to M. An empty combo leaves premFreq
        ' unset, so no M or HY test matches and premium falls only in month 1, as for yearly.
        If cmbPODPaymentMode.Text <> "" Then
            If cmbPODPaymentMode.Text = "Yearly" Then
                premFreq = "Y"
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                premFreq = "HY"
            Else
                premFreq = "M"
            End If
        End If

        ' This rate grosses up charges on the B track and drives every ServiceTax figure. The
        ' literal 0.1236 in the fund price lines must match it.
        UTFMgmtChargeGWP1 = 0.1236
        ' Applied to TopUpPremium every month, whether or not any premium falls in that month.
        ICR_MC2A = 0.02
        ' Monthly factors are 1.1 ^ (1/12) = 1.007974 and 1.06 ^ (1/12) = 1.004868.
        GrowthRateHigh = 0.1
        GrowthRateLow = 0.06
        ' Fund3 is projected only through policy year 10. After that its start price is 0 and its
        ' units reset to 0.
        ProjMaturatityYear = 10

        ' Every fund on every track starts at a unit price of 10 with 0 units.
        fund1PriceHB = 10
        ' Each Price variable carries a fund's unit price between months and is overwritten with
        ' the end price whenever the fund is within its term.
        fund2PriceHB = 10
        fund3PriceHB = 10
        fund4PriceHB = 10
        fund5PriceHB = 10
        fund1PriceLB = 10
        fund2PriceLB = 10
        fund3PriceLB = 10
        fund4PriceLB = 10
        fund5PriceLB = 10
        fund1PriceHN = 10
        fund2PriceHN = 10
        fund3PriceHN = 10
        fund4PriceHN = 10
        fund5PriceHN = 10
        fund1PriceLN = 10
        fund2PriceLN = 10
        fund3PriceLN = 10
        fund4PriceLN = 10
        fund5PriceLN = 10

        SumMiscCharge = 0
        ' Units variables carry units held after deductions from month to month. A fund starts
        ' empty, so its first allocation fixes its first units.
        fund1UnitsHB = 0
        fund2UnitsHB = 0
        fund3UnitsHB = 0
        fund4UnitsHB = 0
        fund5UnitsHB = 0
        fund1UnitsLB = 0
        fund2UnitsLB = 0
        fund3UnitsLB = 0
        fund4UnitsLB = 0
        fund5UnitsLB = 0
        fund1UnitsHN = 0
        fund2UnitsHN = 0
        fund3UnitsHN = 0
        fund4UnitsHN = 0
        fund5UnitsHN = 0
        fund1UnitsLN = 0
        fund2UnitsLN = 0
        fund3UnitsLN = 0
        fund4UnitsLN = 0
        fund5UnitsLN = 0
        ' With switch shares and amounts at 0, the first month's purchases use only net premium.
        fund3SwitchShareHB = 0
        fund4SwitchShareHB = 0
        SwitchAmountHB = 0
        fund3SwitchShareHN = 0
        fund4SwitchShareHN = 0
        SwitchAmountHN = 0
        fund3SwitchShareLB = 0
        fund4SwitchShareLB = 0
        SwitchAmountLB = 0
        fund3SwitchShareLN = 0
        fund4SwitchShareLN = 0
        SwitchAmountLN = 0

        ' Each array has TermVal * 12 + 1 slots. Indexes 0 to 12 * TermVal - 1 hold monthly flows,
        ' and the last holds the terminal value; for TermVal = 10 that is 121 slots with index 120
        ' last.
        ReDim avarrBCRBTR(TermVal * 12)
        ReDim avarrBCRNTR(TermVal * 12)

        ' These monthly sums are cleared again after each year's row is built.
        SumPremCharge = 0
        SumNetPrem = 0
        SumTopUpCharge = 0
        SumOtherCharge = 0
        SumNetTopUp = 0
        SumMortalityH = 0
        SumMortalityL = 0
        SumServiceTaxH = 0
        SumServiceTaxL = 0
        SumMgmtChargeH = 0
        SumMgmtChargeL = 0
        SumGuarChargeH = 0
        SumGuarChargeL = 0
        ' SumQtrFundHN and SumQtrFundLN are not listed. As locals they start at the Double default
        ' of 0.
        SumQtrFundHB = 0
        SumQtrFundLB = 0
        SumGuarAdditionH = 0
        SumGuarAdditionL = 0

        ' Fund3 uses these monthly charge rates instead of a per-fund rate. Together they take
        ' 0.0015405 of the grown price each month.
        MC7ValIntR = 0.001124161725281925
        ' The first rate is fund3's management charge and the second its guarantee charge. Only
        ' the B tracks take the second, because the N tracks set the guarantee charge to 0.
        SurrValueIntR = 0.0004163561945488611

        ' Starts one below Age because the loop adds one before first use.
        Age4 = Age - 1

        ' Each pass handles one policy year. The monthly loop runs inside it, then the year row is
        ' built, the sums are cleared and the row is inserted.
        For intPolicyYear = 1 To TermVal
            ' On the first pass this makes Age4 equal to Age.
            Age4 = Age4 + 1
            intPolicyYear1 = intPolicyYear

            ' Premium is counted only within the premium payment term.
            If intPolicyYear <= PremPayTermVal Then
                ' Both the B and N premium figures take the same annual amount. Only the charges
                ' applied to it differ between tracks.
                AnnualPremiumPaid = dblAnnualPremium
                AnnualPremiumPaidN = dblAnnualPremium
            Else
                AnnualPremiumPaid = 0
                AnnualPremiumPaidN = 0
            End If

            ' Monthly admin charge as a share of annual premium, capped at 500. With PPT 5 and
            ' premium 100,000, year 1 gives 300 and year 6 gives 100. Otherwise years 2 to 5 give
            ' 150 and other years give 0. A premium of 200,000 in year 1 with PPT 5 gives 600,
            ' capped to 500.
            NetAmtRisk = Math.Min(500, IIf(PremPayTermVal = 5, _
                                    IIf(intPolicyYear <= TermVal, IIf(intPolicyYear > PremPayTermVal, 0.001, 0.003), 0), _
                                    IIf(intPolicyYear <= TermVal, IIf(intPolicyYear > 5 Or intPolicyYear < 2, 0, 0.0015), 0)) * dblAnnualPremium)

            ' Female lives are looked up two years younger, floored at 0. Any other gender keeps
            ' the previous band age, starting at 0.
            If Gender.ToString().ToLower() = "male" Then
                ' The male lookup age is the attained age unchanged.
                age4LookUp = Age4
            ElseIf Gender.ToString().ToLower() = "female" Then
                ' The female lookup age is floored at 0, so an attained age of 1 looks up age 0.
                age4LookUp = Math.Max(0, Age4 - 2)
            End If

            ' Band index 0 to 8 picks the SLbmFactor row. An age outside every band keeps the
            ' previous index.
            If age4LookUp >= 0 And age4LookUp <= 29 Then
                age4LookUpF = 0
            ElseIf age4LookUp >= 30 And age4LookUp <= 40 Then
                age4LookUpF = 1
            ElseIf age4LookUp >= 41 And age4LookUp <= 44 Then
                age4LookUpF = 2
            ElseIf age4LookUp >= 45 And age4LookUp <= 49 Then
                age4LookUpF = 3
            ElseIf age4LookUp >= 50 And age4LookUp <= 59 Then
                age4LookUpF = 4
            ElseIf age4LookUp >= 60 And age4LookUp <= 64 Then
                age4LookUpF = 5
            ElseIf age4LookUp >= 65 And age4LookUp <= 69 Then
                age4LookUpF = 6
            ElseIf age4LookUp >= 70 And age4LookUp <= 74 Then
                age4LookUpF = 7
            ElseIf age4LookUp >= 75 Then
                age4LookUpF = 8
            End If

            ' Column index from the amount in txtSA. Boundaries fall in the lower band, so exactly
            ' 1,000,000 gives 0 and exactly 5,000,000 gives 1.
            If dblAPPDBTR <= 1000000 Then
                gflLookUp = 0
            ElseIf dblAPPDBTR > 1000000 And dblAPPDBTR <= 5000000 Then
                gflLookUp = 1
            ElseIf dblAPPDBTR > 5000000 And dblAPPDBTR <= 7500000 Then
                gflLookUp = 2
            Else
                gflLookUp = 3
            End If

            ' Base mortality is the table rate at the lookup age times the band factor.
            If Gender.ToString().ToLower() = "male" Then
                objParameterToRead = New EBIParameters()
                ' The male rate comes from SLBaseMortalityRate, column 1, at Age4 and is scaled by
                ' the factor at the band row and size column. A rate of 1.2 with a factor of 0.9
                ' gives 1.08 per 1,000 per year.
                dblBaseMort_4 = objParameterToRead.getValueLookUp("SLBaseMortalityRate", 1, Age4) * objParameterToRead.getValueForDArray("SLbmFactor", age4LookUpF, gflLookUp)
            ElseIf Gender.ToString().ToLower() = "female" Then
                ' The female rate reads SLBaseMortalityCharge, a different table name from the
                ' male branch, at the same floored age used for the band. It is scaled by the same
                ' factor table.
                dblBaseMort_4 = objParameterToRead.getValueLookUp("SLBaseMortalityCharge", 1, Math.Max(0, Age4 - 2)) * objParameterToRead.getValueForDArray("SLbmFactor", age4LookUpF, gflLookUp)
            End If

            ' The addition rate is nonzero only in year 10, so every other year's addition is 0
            ' times the quarter sum.
            If intPolicyYear = 10 Then
                ' A rate of 2% is applied to the average of eight quarter-end funds at the end of
                ' year 10 only.
                ICR_MC2 = 0.02
            Else
                ICR_MC2 = 0
            End If

            ' Premium falls in month 1 always, in every month for M, and in months 1 and 7 for HY.
            ' Nothing is paid after the premium payment term.
            For intPolicyMonth = 1 To 12
                If intPolicyYear <= PremPayTermVal Then
                    If intPolicyMonth = 1 Then
                        ' Month 1 pays whatever the frequency, so yearly and unset frequencies pay
                        ' once a year.
                        ModalPremium_MC1 = dblModalPremium
                    ElseIf intPolicyMonth > 1 And premFreq = "M" Then
                        ' Monthly mode pays in months 2 to 12 as well, giving 12 payments of the
                        ' modal premium a year.
                        ModalPremium_MC1 = dblModalPremium
                    ElseIf intPolicyMonth = 7 And premFreq = "HY" Then
                        ModalPremium_MC1 = dblModalPremium
                    Else
                        ModalPremium_MC1 = 0
                    End If
                Else
                    ModalPremium_MC1 = 0
                End If

                ' Premiums are negative flows at index 12 * (year - 1) + (month - 1); year 2,
                ' month 1 is index 12.
                avarrBCRBTR(12 * (intPolicyYear - 1) + (intPolicyMonth - 1)) = -ModalPremium_MC1 - PremValue
                ' The N array gets the same premium flow as the B array; only their terminal
                ' values differ.
                avarrBCRNTR(12 * (intPolicyYear - 1) + (intPolicyMonth - 1)) = -ModalPremium_MC1 - PremValue

                If intPolicyYear = 1 Then
                    ' Allocation charge rate. In year 1 with PPT 5 it is 5% yearly or 3%
                    ' otherwise, and 2.7% for other terms. Year 2 with PPT 5 is 3%. Later years
                    ' within the term are 3% yearly or 2% otherwise, and 0 beyond the term.
                    CVRprepF = IIf(PremPayTermVal = 5, IIf(premFreq = "Y", 0.05, 0.03), 0.027)
                ElseIf intPolicyYear = 2 Then
                    ' With any premium payment term other than 5, the year-2 rate is 0.
                    CVRprepF = IIf(PremPayTermVal = 5, 0.03, 0)
                ElseIf intPolicyYear > 2 Then
                    CVRprepF = IIf(intPolicyYear > PremPayTermVal, 0, IIf(premFreq = "Y", 0.03, 0.02))
                End If

                ' With a 5% rate on a 100,000 instalment this is 5,000. In a non-paying month the
                ' premium is 0, so the charge is 0.
                CommMC9 = ModalPremium_MC1 * CVRprepF
                SumPremCharge += CommMC9
                TopUpCharge = ICR_MC2A * TopUpPremium
                SumTopUpCharge += TopUpCharge
                ' With a modal premium of 100,000 and a 5% charge of 5,000, NetPremB = 100,000 -
                ' 5,000 * 1.1236 = 94,382 and NetPremN = 95,000.
                NetPremB = ModalPremium_MC1 - CommMC9 * (1 + UTFMgmtChargeGWP1)
                NetPremN = ModalPremium_MC1 - CommMC9
                ' Only the B net premium and B top-up are accumulated. The year's net premium
                ' shown on both the H and L rows comes from these sums.
                SumNetPrem += NetPremB
                NetTopUpB = TopUpPremium - TopUpCharge * (1 + UTFMgmtChargeGWP1)
                NetTopUpN = TopUpPremium - TopUpCharge
                SumNetTopUp += NetTopUpB
                ' Recomputed every month from the same inputs, so it stays constant through the
                ' projection.
                SumAssured = dblDB + Rider1_SA

                ' The FundPct values are combined into five groups; the premium split itself comes
                ' from the fundShare values below.
                FundAlloc1 = FundPct13
                FundAlloc2 = FundPct12
                FundAlloc3 = FundPct10 + FundPct3 + FundPct2 + FundPct11 + FundPct8 + FundPct1 + FundPct7
                FundAlloc4 = FundPct9
                FundAlloc5 = FundPct4 + FundPct5 + FundPct6
                ' All net premium goes to fund3; the other funds receive nothing new.
                fund1Share = 0
                fund2Share = 0
                fund3Share = 1
                fund4Share = 0
                fund5Share = 0

                ' Funds projected at the higher growth rate
                fund1AllocB = fund1Share * (NetPremB + NetTopUpB)
                fund1AllocN = fund1Share * (NetPremN + NetTopUpN)
                ' Price grows by the monthly equivalent of the annual rate, so 1.1 ^ (1/12) =
                ' 1.007974. Charges come off the grown price. For fund3 H from 10, grown is
                ' 10.07974, B end is about 10.06229 and N end about 10.06841.
                If intPolicyYear <= fund1Term Then
                    ' The start price is captured before the carried price is overwritten. Units
                    ' are then bought and valued at the start-of-month price, while the end price
                    ' becomes next month's start.
                    fund1StartPriceHB = fund1PriceHB
                    fund1GrownPriceHB = fund1StartPriceHB * (1 + GrowthRateHigh) ^ (1 / 12)
                    fund1MgmtChargeHB = fund1GrownPriceHB * fund1MgmtRate
                    fund1GuarChargeHB = fund1GrownPriceHB * fund1GuarRate
                    fund1TotalChargeHB = fund1MgmtChargeHB + fund1GuarChargeHB
                    ' The B end price removes the total charge plus 0.1236 of it. A grown price of
                    ' 10.1 with a total charge of 0.01 ends at 10.1 - 0.001236 - 0.01 = 10.088764.
                    fund1EndPriceHB = fund1GrownPriceHB - fund1TotalChargeHB * 0.1236 - fund1TotalChargeHB
                    fund1PriceHB = fund1EndPriceHB
                    fund1StartPriceHN = fund1PriceHN
                    fund1GrownPriceHN = fund1StartPriceHN * (1 + GrowthRateHigh) ^ (1 / 12)
                    fund1MgmtChargeHN = fund1GrownPriceHN * fund1MgmtRate
                    ' The N track carries no guarantee charge and no added rate, so only the
                    ' management charge comes off the grown price.
                    fund1GuarChargeHN = 0
                    fund1TotalChargeHN = fund1MgmtChargeHN + fund1GuarChargeHN
                    fund1EndPriceHN = fund1GrownPriceHN - fund1TotalChargeHN
                    fund1PriceHN = fund1EndPriceHN
                Else
                    ' A zero start price makes value, deductions and switch guards take their
                    ' empty path. The carried price keeps its last value.
                    fund1StartPriceHB = 0
                    fund1StartPriceHN = 0
                End If
                ' Units are bought at the month's start price and added to the units carried
                ' forward. The term check keeps the division from running once the start price is
                ' 0.
                If intPolicyYear <= fund1Term Then
                    ' A net allocation of 94,382 at a start price of 10 buys 9,438.2 units, added
                    ' to the units left after last month's deductions.
                    fund1UnitsAllocHB = fund1AllocB / fund1StartPriceHB + fund1UnitsHB
                    fund1UnitsAllocHN = fund1AllocN / fund1StartPriceHN + fund1UnitsHN
                Else
                    fund1UnitsAllocHB = 0
                    fund1UnitsAllocHN = 0
                End If
                ' The value is measured at the start price, before this month's growth.
                fund1ValueHB = fund1UnitsAllocHB * fund1StartPriceHB
                fund1ValueHN = fund1UnitsAllocHN * fund1StartPriceHN

                ' Fund2 follows the same price, unit and value steps as fund1, using its own term
                ' and rates.
                fund2AllocB = fund2Share * (NetPremB + NetTopUpB)
                fund2AllocN = fund2Share * (NetPremN + NetTopUpN)
                If intPolicyYear <= fund2Term Then
                    fund2StartPriceHB = fund2PriceHB
                    fund2GrownPriceHB = fund2StartPriceHB * (1 + GrowthRateHigh) ^ (1 / 12)
                    fund2MgmtChargeHB = fund2GrownPriceHB * fund2MgmtRate
                    fund2GuarChargeHB = fund2GrownPriceHB * fund2GuarRate
                    fund2TotalChargeHB = fund2MgmtChargeHB + fund2GuarChargeHB
                    fund2EndPriceHB = fund2GrownPriceHB - fund2TotalChargeHB * 0.1236 - fund2TotalChargeHB
                    fund2PriceHB = fund2EndPriceHB
                    fund2StartPriceHN = fund2PriceHN
                    fund2GrownPriceHN = fund2StartPriceHN * (1 + GrowthRateHigh) ^ (1 / 12)
                    fund2MgmtChargeHN = fund2GrownPriceHN * fund2MgmtRate
                    fund2GuarChargeHN = 0
                    fund2TotalChargeHN = fund2MgmtChargeHN + fund2GuarChargeHN
                    fund2EndPriceHN = fund2GrownPriceHN - fund2TotalChargeHN
                    fund2PriceHN = fund2EndPriceHN
                Else
                    fund2StartPriceHB = 0
                    fund2StartPriceHN = 0
                End If
                If intPolicyYear <= fund2Term Then
                    fund2UnitsAllocHB = fund2AllocB / fund2StartPriceHB + fund2UnitsHB
                    fund2UnitsAllocHN = fund2AllocN / fund2StartPriceHN + fund2UnitsHN
                Else
                    fund2UnitsAllocHB = 0
                    fund2UnitsAllocHN = 0
                End If
                fund2ValueHB = fund2UnitsAllocHB * fund2StartPriceHB
                fund2ValueHN = fund2UnitsAllocHN * fund2StartPriceHN

                fund3AllocB = fund3Share * (NetPremB + NetTopUpB)
                fund3AllocN = fund3Share * (NetPremN + NetTopUpN)
                ' Fund3 is gated by ProjMaturatityYear rather than by a fund term variable, and
                ' uses the two fixed monthly rates for its charges.
                If intPolicyYear <= ProjMaturatityYear Then
                    fund3StartPriceHB = fund3PriceHB
                    fund3GrownPriceHB = fund3StartPriceHB * (1 + GrowthRateHigh) ^ (1 / 12)
                    fund3MgmtChargeHB = fund3GrownPriceHB * MC7ValIntR
                    fund3GuarChargeHB = fund3GrownPriceHB * SurrValueIntR
                    fund3TotalChargeHB = fund3MgmtChargeHB + fund3GuarChargeHB
                    fund3EndPriceHB = fund3GrownPriceHB - fund3TotalChargeHB * 0.1236 - fund3TotalChargeHB
                    fund3PriceHB = fund3EndPriceHB
                    fund3StartPriceHN = fund3PriceHN
                    fund3GrownPriceHN = fund3StartPriceHN * (1 + GrowthRateHigh) ^ (1 / 12)
                    fund3MgmtChargeHN = fund3GrownPriceHN * MC7ValIntR
                    fund3GuarChargeHN = 0
                    fund3TotalChargeHN = fund3MgmtChargeHN + fund3GuarChargeHN
                    fund3EndPriceHN = fund3GrownPriceHN - fund3TotalChargeHN
                    fund3PriceHN = fund3EndPriceHN
                Else
                    fund3StartPriceHB = 0
                    fund3StartPriceHN = 0
                End If
                If intPolicyYear <= ProjMaturatityYear Then
                    ' Fund3 also buys units with its share of the switch amount set at the end of
                    ' the previous month. The share comes from fund3's part of the
                    ' fund3-plus-fund4 end value.
                    fund3UnitsAllocHB = (fund3AllocB + fund3SwitchShareHB * SwitchAmountHB) / fund3StartPriceHB + fund3UnitsHB
                    fund3UnitsAllocHN = (fund3AllocN + fund3SwitchShareHN * SwitchAmountHN) / fund3StartPriceHN + fund3UnitsHN
                Else
                    fund3UnitsAllocHB = 0
                    fund3UnitsAllocHN = 0
                End If
                fund3ValueHB = fund3UnitsAllocHB * fund3StartPriceHB
                fund3ValueHN = fund3UnitsAllocHN * fund3StartPriceHN

                ' Fund4 follows the fund1 steps but also receives its share of the switch amount,
                ' and grosses its B charges by 0.22248.
                fund4AllocB = fund4Share * (NetPremB + NetTopUpB)
                fund4AllocN = fund4Share * (NetPremN + NetTopUpN)
                If intPolicyYear <= fund4Term Then
                    fund4StartPriceHB = fund4PriceHB
                    fund4GrownPriceHB = fund4StartPriceHB * (1 + GrowthRateHigh) ^ (1 / 12)
                    fund4MgmtChargeHB = fund4GrownPriceHB * fund4MgmtRate
                    fund4GuarChargeHB = fund4GrownPriceHB * fund4GuarRate
                    fund4TotalChargeHB = fund4MgmtChargeHB + fund4GuarChargeHB
                    ' Fund4 uses 0.22248 in place of 0.1236 for the added part of its charges.
                    ' ServiceTaxFundH and ServiceTaxFundL use the same value for fund4, so the
                    ' three places must change together.
                    fund4EndPriceHB = fund4GrownPriceHB - fund4TotalChargeHB * 0.22247999999999998 - fund4TotalChargeHB
                    fund4PriceHB = fund4EndPriceHB
                    fund4StartPriceHN = fund4PriceHN
                    fund4GrownPriceHN = fund4StartPriceHN * (1 + GrowthRateHigh) ^ (1 / 12)
                    fund4MgmtChargeHN = fund4GrownPriceHN * fund4MgmtRate
                    fund4GuarChargeHN = 0
                    fund4TotalChargeHN = fund4MgmtChargeHN + fund4GuarChargeHN
                    fund4EndPriceHN = fund4GrownPriceHN - fund4TotalChargeHN
                    fund4PriceHN = fund4EndPriceHN
                Else
                    fund4StartPriceHB = 0
                    fund4StartPriceHN = 0
                End If
                If intPolicyYear <= fund4Term Then
                    fund4UnitsAllocHB = (fund4AllocB + fund4SwitchShareHB * SwitchAmountHB) / fund4StartPriceHB + fund4UnitsHB
                    fund4UnitsAllocHN = (fund4AllocN + fund4SwitchShareHN * SwitchAmountHN) / fund4StartPriceHN + fund4UnitsHN
                Else
                    fund4UnitsAllocHB = 0
                    fund4UnitsAllocHN = 0
                End If
                fund4ValueHB = fund4UnitsAllocHB * fund4StartPriceHB
                fund4ValueHN = fund4UnitsAllocHN * fund4StartPriceHN

                ' Fund5 takes no part in the switch; it buys units only with its own allocation.
                fund5AllocB = fund5Share * (NetPremB + NetTopUpB)
                fund5AllocN = fund5Share * (NetPremN + NetTopUpN)
                If intPolicyYear <= fund5Term Then
                    fund5StartPriceHB = fund5PriceHB
                    fund5GrownPriceHB = fund5StartPriceHB * (1 + GrowthRateHigh) ^ (1 / 12)
                    fund5MgmtChargeHB = fund5GrownPriceHB * fund5MgmtRate
                    fund5GuarChargeHB = fund5GrownPriceHB * fund5GuarRate
                    fund5TotalChargeHB = fund5MgmtChargeHB + fund5GuarChargeHB
                    fund5EndPriceHB = fund5GrownPriceHB - fund5TotalChargeHB * 0.1236 - fund5TotalChargeHB
                    fund5PriceHB = fund5EndPriceHB
                    fund5StartPriceHN = fund5PriceHN
                    fund5GrownPriceHN = fund5StartPriceHN * (1 + GrowthRateHigh) ^ (1 / 12)
                    fund5MgmtChargeHN = fund5GrownPriceHN * fund5MgmtRate
                    fund5GuarChargeHN = 0
                    fund5TotalChargeHN = fund5MgmtChargeHN + fund5GuarChargeHN
                    fund5EndPriceHN = fund5GrownPriceHN - fund5TotalChargeHN
                    fund5PriceHN = fund5EndPriceHN
                Else
                    fund5StartPriceHB = 0
                    fund5StartPriceHN = 0
                End If
                If intPolicyYear <= fund5Term Then
                    fund5UnitsAllocHB = fund5AllocB / fund5StartPriceHB + fund5UnitsHB
                    fund5UnitsAllocHN = fund5AllocN / fund5StartPriceHN + fund5UnitsHN
                Else
                    fund5UnitsAllocHB = 0
                    fund5UnitsAllocHN = 0
                End If
                fund5ValueHB = fund5UnitsAllocHB * fund5StartPriceHB
                fund5ValueHN = fund5UnitsAllocHN * fund5StartPriceHN

                ' TotalFundHB adds this month's net premium to FundValueHB from the previous
                ' month, because FundValueHB is only updated at the end of the month. Moving that
                ' update above this line would make mortality use the current month's fund
                ' instead.
                TotalFundHB = NetPremB + FundValueHB
                ' The N total uses N net premium and the N fund carried from last month. It serves
                ' only to split the N deductions.
                TotalFundHN = NetPremN + FundValueHN
                ' Sum at risk is floored at 0. The mortality rate is per 1,000 per year, hence
                ' /12000. A rate of 1.5 on 1,000,000 gives 125 a month.
                SumAtRiskH = Math.Max(0, SumAssured - TotalFundHB + NetAmtRisk * (1 + UTFMgmtChargeGWP1))
                MortalityChargeH = dblBaseMort_4 * SumAtRiskH / 12000

                ' Admin and mortality are grossed up by 1.1236 and split across funds in
                ' proportion to each fund's value over TotalFundHB. TotalFundHB must be nonzero;
                ' with Double arithmetic a zero total gives NaN or Infinity, not an exception. The
                ' N deductions carry only NetAmtRisk, with no mortality and no added rate.
                fund1DeductionHB = (NetAmtRisk + MortalityChargeH) * (1 + UTFMgmtChargeGWP1) * fund1ValueHB / TotalFundHB
                ' The zero test stops the division by a start price that was set to 0 for a fund
                ' past its term.
                If fund1DeductionHB = 0 Then fund1DeductUnitsHB = 0 Else fund1DeductUnitsHB = fund1DeductionHB / fund1StartPriceHB
                ' What remains becomes next month's carried units for fund1 on the HB track.
                fund1UnitsHB = fund1UnitsAllocHB - fund1DeductUnitsHB
                ' The N deduction is only the admin charge, split by value. With all value in
                ' fund3 at a start price of 10, a charge of 300 cancels 30 units.
                fund1DeductionHN = NetAmtRisk * fund1ValueHN / TotalFundHN
                If fund1DeductionHN = 0 Then fund1DeductUnitsHN = 0 Else fund1DeductUnitsHN = fund1DeductionHN / fund1StartPriceHN
                fund1UnitsHN = fund1UnitsAllocHN - fund1DeductUnitsHN

                ' Fund2 to fund5 repeat the fund1 deduction on both tracks. The shares of value
                ' over the total add to 1 when all value sits in these five funds.
                fund2DeductionHB = (NetAmtRisk + MortalityChargeH) * (1 + UTFMgmtChargeGWP1) * fund2ValueHB / TotalFundHB
                If fund2DeductionHB = 0 Then fund2DeductUnitsHB = 0 Else fund2DeductUnitsHB = fund2DeductionHB / fund2StartPriceHB
                fund2UnitsHB = fund2UnitsAllocHB - fund2DeductUnitsHB
                fund2DeductionHN = NetAmtRisk * fund2ValueHN / TotalFundHN
                If fund2DeductionHN = 0 Then fund2DeductUnitsHN = 0 Else fund2DeductUnitsHN = fund2DeductionHN / fund2StartPriceHN
                fund2UnitsHN = fund2UnitsAllocHN - fund2DeductUnitsHN

                fund3DeductionHB = (NetAmtRisk + MortalityChargeH) * (1 + UTFMgmtChargeGWP1) * fund3ValueHB / TotalFundHB
                If fund3DeductionHB = 0 Then fund3DeductUnitsHB = 0 Else fund3DeductUnitsHB = fund3DeductionHB / fund3StartPriceHB
                fund3UnitsHB = fund3UnitsAllocHB - fund3DeductUnitsHB
                fund3DeductionHN = NetAmtRisk * fund3ValueHN / TotalFundHN
                If fund3DeductionHN = 0 Then fund3DeductUnitsHN = 0 Else fund3DeductUnitsHN = fund3DeductionHN / fund3StartPriceHN
                fund3UnitsHN = fund3UnitsAllocHN - fund3DeductUnitsHN

                fund4DeductionHB = (NetAmtRisk + MortalityChargeH) * (1 + UTFMgmtChargeGWP1) * fund4ValueHB / TotalFundHB
                If fund4DeductionHB = 0 Then fund4DeductUnitsHB = 0 Else fund4DeductUnitsHB = fund4DeductionHB / fund4StartPriceHB
                fund4UnitsHB = fund4UnitsAllocHB - fund4DeductUnitsHB
                fund4DeductionHN = NetAmtRisk * fund4ValueHN / TotalFundHN
                If fund4DeductionHN = 0 Then fund4DeductUnitsHN = 0 Else fund4DeductUnitsHN = fund4DeductionHN / fund4StartPriceHN
                fund4UnitsHN = fund4UnitsAllocHN - fund4DeductUnitsHN

                fund5DeductionHB = (NetAmtRisk + MortalityChargeH) * (1 + UTFMgmtChargeGWP1) * fund5ValueHB / TotalFundHB
                If fund5DeductionHB = 0 Then fund5DeductUnitsHB = 0 Else fund5DeductUnitsHB = fund5DeductionHB / fund5StartPriceHB
                fund5UnitsHB = fund5UnitsAllocHB - fund5DeductUnitsHB
                fund5DeductionHN = NetAmtRisk * fund5ValueHN / TotalFundHN
                If fund5DeductionHN = 0 Then fund5DeductUnitsHN = 0 Else fund5DeductUnitsHN = fund5DeductionHN / fund5StartPriceHN
                fund5UnitsHN = fund5UnitsAllocHN - fund5DeductUnitsHN

                ' Monthly mortality is added to the year's total. The year row takes only the H
                ' sum for the H column.
                SumMortalityH += MortalityChargeH
                ' Tax is the 0.1236 rate on mortality, allocation, top-up and admin charges, plus
                ' the added part of each fund's price deduction times units held after deductions.
                ServiceTaxChargesH = UTFMgmtChargeGWP1 * MortalityChargeH + UTFMgmtChargeGWP1 * (CommMC9 + TopUpCharge + NetAmtRisk)
                ServiceTaxFundH = fund1UnitsHB * (fund1TotalChargeHB * 0.1236) + fund2UnitsHB * (fund2TotalChargeHB * 0.1236) + fund3UnitsHB * (fund3TotalChargeHB * 0.1236) + fund4UnitsHB * (fund4TotalChargeHB * 0.22247999999999998) + fund5UnitsHB * (fund5TotalChargeHB * 0.1236)
                ' The month's tax combines the charge-based part and the fund-based part before
                ' being added to the year sum.
                ServiceTaxH = ServiceTaxChargesH + ServiceTaxFundH
                SumServiceTaxH += ServiceTaxH
                ' Per-unit management charges are applied to units after deductions. The H row's
                ' management charge comes only from B quantities.
                MgmtChargeH = fund1MgmtChargeHB * fund1UnitsHB + fund2MgmtChargeHB * fund2UnitsHB + fund3MgmtChargeHB * fund3UnitsHB + fund4MgmtChargeHB * fund4UnitsHB + fund5MgmtChargeHB * fund5UnitsHB
                SumMgmtChargeH = MgmtChargeH + SumMgmtChargeH
                ' The guarantee charge is built the same way. It is nonzero only on B tracks,
                ' because the N tracks set it to 0.
                GuarChargeH = fund1GuarChargeHB * fund1UnitsHB + fund2GuarChargeHB * fund2UnitsHB + fund3GuarChargeHB * fund3UnitsHB + fund4GuarChargeHB * fund4UnitsHB + fund5GuarChargeHB * fund5UnitsHB
                SumGuarChargeH = GuarChargeH + SumGuarChargeH
                ' The month-end fund is taken after deductions and at end prices, so growth and
                ' fund charges are already reflected.
                FundValueEndHB = fund1UnitsHB * fund1EndPriceHB + fund2UnitsHB * fund2EndPriceHB + fund3UnitsHB * fund3EndPriceHB + fund4UnitsHB * fund4EndPriceHB + fund5UnitsHB * fund5EndPriceHB
                FundValueEndHN = fund1UnitsHN * fund1EndPriceHN + fund2UnitsHN * fund2EndPriceHN + fund3UnitsHN * fund3EndPriceHN + fund4UnitsHN * fund4EndPriceHN + fund5UnitsHN * fund5EndPriceHN
                ' Fund values are added at months 3, 6, 9 and 12 from year 9 on, so the end of
                ' year 10 holds eight quarter-ends. These sums are never reset between years.
                ' Worked number for HB: eight quarter-ends of 1,000,000 give 8,000,000 / 8 =
                ' 1,000,000, times 0.02 = 20,000.
                If intPolicyYear > 8 And intPolicyMonth Mod 3 = 0 Then
                    SumQtrFundHB += FundValueEndHB
                    SumQtrFundHN += FundValueEndHN
                End If

                ' Per-fund end values feed the switch shares. Fund1's value feeds the year-5
                ' switch amount and fund2's value the year-10 one.
                fund1EndValueHB = fund1UnitsHB * fund1EndPriceHB
                fund2EndValueHB = fund2UnitsHB * fund2EndPriceHB
                fund3EndValueHB = fund3UnitsHB * fund3EndPriceHB
                fund4EndValueHB = fund4UnitsHB * fund4EndPriceHB
                fund1EndValueHN = fund1UnitsHN * fund1EndPriceHN
                fund2EndValueHN = fund2UnitsHN * fund2EndPriceHN
                fund3EndValueHN = fund3UnitsHN * fund3EndPriceHN
                fund4EndValueHN = fund4UnitsHN * fund4EndPriceHN

                ' The switched amount is split between fund3 and fund4 by their end values. The
                ' guard avoids 0/0 when both funds are empty or fund3 is past year 10.
                If fund3StartPriceHB = 0 Or fund3EndValueHB + fund4EndValueHB = 0 Then
                    fund3SwitchShareHB = 0
                    fund4SwitchShareHB = 0
                Else
                    ' A fund3 end value of 300 and a fund4 end value of 100 give shares of 0.75
                    ' and 0.25.
                    fund3SwitchShareHB = fund3EndValueHB / (fund3EndValueHB + fund4EndValueHB)
                    fund4SwitchShareHB = fund4EndValueHB / (fund3EndValueHB + fund4EndValueHB)
                End If
                If fund3StartPriceHN = 0 Or fund3EndValueHN + fund4EndValueHN = 0 Then
                    fund3SwitchShareHN = 0
                    fund4SwitchShareHN = 0
                Else
                    fund3SwitchShareHN = fund3EndValueHN / (fund3EndValueHN + fund4EndValueHN)
                    fund4SwitchShareHN = fund4EndValueHN / (fund3EndValueHN + fund4EndValueHN)
                End If

                ' In months 1 to 11 the addition and the switch amount are reset to 0. A month-12
                ' switch amount is therefore applied only in month 1 of the next year, through the
                ' fund3 and fund4 unit lines. In a year other than 10, GuarAdditionHB is still 0
                ' from month 11, so the switch amount is 0 except for the fund1 value added in
                ' year 5.
                If intPolicyMonth = 12 Then
                    ' In year 10 the addition is computed from the quarter sums, and fund2's end
                    ' value joins the switch amount.
                    If intPolicyYear = 10 Then
                        GuarAdditionHB = ICR_MC2 * (SumQtrFundHB / 8)
                        GuarAdditionHN = ICR_MC2 * (SumQtrFundHN / 8)
                        SwitchAmountHB = GuarAdditionHB + fund2EndValueHB
                        SwitchAmountHN = GuarAdditionHN + fund2EndValueHN
                    ElseIf intPolicyYear = 5 Then
                        SwitchAmountHB = GuarAdditionHB + fund1EndValueHB
                        SwitchAmountHN = GuarAdditionHN + fund1EndValueHN
                    ElseIf intPolicyYear = 10 Then
                        SwitchAmountHB = GuarAdditionHB + fund2EndValueHB
                        SwitchAmountHN = GuarAdditionHN + fund2EndValueHN
                    Else
                        SwitchAmountHB = GuarAdditionHB
                        SwitchAmountHN = GuarAdditionHN
                    End If
                Else
                    GuarAdditionHB = 0
                    GuarAdditionHN = 0
                    SwitchAmountHB = GuarAdditionHB
                    SwitchAmountHN = GuarAdditionHN
                End If

                ' The terminal value for the first cash-flow array is taken from the HN
                ' quantities, not HB. It is placed at the last array index before the IRR is run.
                If intPolicyMonth = 12 And intPolicyYear = TermVal Then
                    ' This recomputes the HN addition. When TermVal is not 10, ICR_MC2 is 0 and
                    ' the terminal value is just the month-12 HN fund.
                    GuarAdditionHN = ICR_MC2 * SumQtrFundHN / 8
                    TerminalValueBTR = GuarAdditionHN + FundValueEndHN
                End If

                ' The addition reaches units only through SwitchAmountHB in the next month.
                ' FundValueHB itself feeds only next month's TotalFundHB.
                FundValueHB = GuarAdditionHB + FundValueEndHB
                FundValueHN = GuarAdditionHN + FundValueEndHN
                ' Only B additions reach the year's addition figure. The sum is nonzero only for
                ' the year-10 row.
                SumGuarAdditionH = GuarAdditionHB + SumGuarAdditionH

                ' Funds projected at the lower growth rate
                fund1AllocB = fund1Share * (NetPremB + NetTopUpB)
                fund1AllocN = fund1Share * (NetPremN + NetTopUpN)
                If intPolicyYear <= fund1Term Then
                    fund1StartPriceLB = fund1PriceLB
                    ' From 10 the L grown price is 10 * 1.004868 = 10.04868 after the first month.
                    fund1GrownPriceLB = fund1StartPriceLB * (1 + GrowthRateLow) ^ (1 / 12)
                    fund1MgmtChargeLB = fund1GrownPriceLB * fund1MgmtRate
                    fund1GuarChargeLB = fund1GrownPriceLB * fund1GuarRate
                    fund1TotalChargeLB = fund1MgmtChargeLB + fund1GuarChargeLB
                    fund1EndPriceLB = fund1GrownPriceLB - fund1TotalChargeLB * 0.1236 - fund1TotalChargeLB
                    fund1PriceLB = fund1EndPriceLB
                    fund1StartPriceLN = fund1PriceLN
                    fund1GrownPriceLN = fund1StartPriceLN * (1 + GrowthRateLow) ^ (1 / 12)
                    fund1MgmtChargeLN = fund1GrownPriceLN * fund1MgmtRate
                    fund1GuarChargeLN = 0
                    fund1TotalChargeLN = fund1MgmtChargeLN + fund1GuarChargeLN
                    fund1EndPriceLN = fund1GrownPriceLN - fund1TotalChargeLN
                    fund1PriceLN = fund1EndPriceLN
                Else
                    fund1StartPriceLB = 0
                    fund1StartPriceLN = 0
                End If
                If intPolicyYear <= fund1Term Then
                    fund1UnitsAllocLB = fund1AllocB / fund1StartPriceLB + fund1UnitsLB
                    fund1UnitsAllocLN = fund1AllocN / fund1StartPriceLN + fund1UnitsLN
                Else
                    fund1UnitsAllocLB = 0
                    fund1UnitsAllocLN = 0
                End If
                fund1ValueLB = fund1UnitsAllocLB * fund1StartPriceLB
                fund1ValueLN = fund1UnitsAllocLN * fund1StartPriceLN

                fund2AllocB = fund2Share * (NetPremB + NetTopUpB)
                fund2AllocN = fund2Share * (NetPremN + NetTopUpN)
                If intPolicyYear <= fund2Term Then
                    fund2StartPriceLB = fund2PriceLB
                    fund2GrownPriceLB = fund2StartPriceLB * (1 + GrowthRateLow) ^ (1 / 12)
                    fund2MgmtChargeLB = fund2GrownPriceLB * fund2MgmtRate
                    fund2GuarChargeLB = fund2GrownPriceLB * fund2GuarRate
                    fund2TotalChargeLB = fund2MgmtChargeLB + fund2GuarChargeLB
                    fund2EndPriceLB = fund2GrownPriceLB - fund2TotalChargeLB * 0.1236 - fund2TotalChargeLB
                    fund2PriceLB = fund2EndPriceLB
                    fund2StartPriceLN = fund2PriceLN
                    fund2GrownPriceLN = fund2StartPriceLN * (1 + GrowthRateLow) ^ (1 / 12)
                    fund2MgmtChargeLN = fund2GrownPriceLN * fund2MgmtRate
                    fund2GuarChargeLN = 0
                    fund2TotalChargeLN = fund2MgmtChargeLN + fund2GuarChargeLN
                    fund2EndPriceLN = fund2GrownPriceLN - fund2TotalChargeLN
                    fund2PriceLN = fund2EndPriceLN
                Else
                    fund2StartPriceLB = 0
                    fund2StartPriceLN = 0
                End If
                If intPolicyYear <= fund2Term Then
                    fund2UnitsAllocLB = fund2AllocB / fund2StartPriceLB + fund2UnitsLB
                    fund2UnitsAllocLN = fund2AllocN / fund2StartPriceLN + fund2UnitsLN
                Else
                    fund2UnitsAllocLB = 0
                    fund2UnitsAllocLN = 0
                End If
                fund2ValueLB = fund2UnitsAllocLB * fund2StartPriceLB
                fund2ValueLN = fund2UnitsAllocLN * fund2StartPriceLN

                fund3AllocB = fund3Share * (NetPremB + NetTopUpB)
                fund3AllocN = fund3Share * (NetPremN + NetTopUpN)
                If intPolicyYear <= ProjMaturatityYear Then
                    fund3StartPriceLB = fund3PriceLB
                    ' For fund3 on L from 10, grown is 10.04868, the B end is about 10.03129 and
                    ' the N end about 10.03738.
                    fund3GrownPriceLB = fund3StartPriceLB * (1 + GrowthRateLow) ^ (1 / 12)
                    fund3MgmtChargeLB = fund3GrownPriceLB * MC7ValIntR
                    fund3GuarChargeLB = fund3GrownPriceLB * SurrValueIntR
                    fund3TotalChargeLB = fund3MgmtChargeLB + fund3GuarChargeLB
                    fund3EndPriceLB = fund3GrownPriceLB - fund3TotalChargeLB * 0.1236 - fund3TotalChargeLB
                    fund3PriceLB = fund3EndPriceLB
                    fund3StartPriceLN = fund3PriceLN
                    fund3GrownPriceLN = fund3StartPriceLN * (1 + GrowthRateLow) ^ (1 / 12)
                    fund3MgmtChargeLN = fund3GrownPriceLN * MC7ValIntR
                    fund3GuarChargeLN = 0
                    fund3TotalChargeLN = fund3MgmtChargeLN + fund3GuarChargeLN
                    fund3EndPriceLN = fund3GrownPriceLN - fund3TotalChargeLN
                    fund3PriceLN = fund3EndPriceLN
                Else
                    fund3StartPriceLB = 0
                    fund3StartPriceLN = 0
                End If
                If intPolicyYear <= ProjMaturatityYear Then
                    fund3UnitsAllocLB = (fund3AllocB + fund3SwitchShareLB * SwitchAmountLB) / fund3StartPriceLB + fund3UnitsLB
                    fund3UnitsAllocLN = (fund3AllocN + fund3SwitchShareLN * SwitchAmountLN) / fund3StartPriceLN + fund3UnitsLN
                Else
                    fund3UnitsAllocLB = 0
                    fund3UnitsAllocLN = 0
                End If
                fund3ValueLB = fund3UnitsAllocLB * fund3StartPriceLB
                fund3ValueLN = fund3UnitsAllocLN * fund3StartPriceLN

                fund4AllocB = fund4Share * (NetPremB + NetTopUpB)
                fund4AllocN = fund4Share * (NetPremN + NetTopUpN)
                If intPolicyYear <= fund4Term Then
                    fund4StartPriceLB = fund4PriceLB
                    fund4GrownPriceLB = fund4StartPriceLB * (1 + GrowthRateLow) ^ (1 / 12)
                    fund4MgmtChargeLB = fund4GrownPriceLB * fund4MgmtRate
                    fund4GuarChargeLB = fund4GrownPriceLB * fund4GuarRate
                    fund4TotalChargeLB = fund4MgmtChargeLB + fund4GuarChargeLB
                    fund4EndPriceLB = fund4GrownPriceLB - fund4TotalChargeLB * 0.22247999999999998 - fund4TotalChargeLB
                    fund4PriceLB = fund4EndPriceLB
                    fund4StartPriceLN = fund4PriceLN
                    fund4GrownPriceLN = fund4StartPriceLN * (1 + GrowthRateLow) ^ (1 / 12)
                    fund4MgmtChargeLN = fund4GrownPriceLN * fund4MgmtRate
                    fund4GuarChargeLN = 0
                    fund4TotalChargeLN = fund4MgmtChargeLN + fund4GuarChargeLN
                    fund4EndPriceLN = fund4GrownPriceLN - fund4TotalChargeLN
                    fund4PriceLN = fund4EndPriceLN
                Else
                    fund4StartPriceLB = 0
                    fund4StartPriceLN = 0
                End If
                If intPolicyYear <= fund4Term Then
                    fund4UnitsAllocLB = (fund4AllocB + fund4SwitchShareLB * SwitchAmountLB) / fund4StartPriceLB + fund4UnitsLB
                    fund4UnitsAllocLN = (fund4AllocN + fund4SwitchShareLN * SwitchAmountLN) / fund4StartPriceLN + fund4UnitsLN
                Else
                    fund4UnitsAllocLB = 0
                    fund4UnitsAllocLN = 0
                End If
                fund4ValueLB = fund4UnitsAllocLB * fund4StartPriceLB
                fund4ValueLN = fund4UnitsAllocLN * fund4StartPriceLN

                ' fund5UnitsLB is stored here before the month's low-rate purchase and deduction
                ' change it.
                fund5UnitsLBPrev = fund5UnitsLB
                fund5AllocB = fund5Share * (NetPremB + NetTopUpB)
                fund5AllocN = fund5Share * (NetPremN + NetTopUpN)
                If intPolicyYear <= fund5Term Then
                    fund5StartPriceLB = fund5PriceLB
                    fund5GrownPriceLB = fund5StartPriceLB * (1 + GrowthRateLow) ^ (1 / 12)
                    fund5MgmtChargeLB = fund5GrownPriceLB * fund5MgmtRate
                    fund5GuarChargeLB = fund5GrownPriceLB * fund5GuarRate
                    fund5TotalChargeLB = fund5MgmtChargeLB + fund5GuarChargeLB
                    fund5EndPriceLB = fund5GrownPriceLB - fund5TotalChargeLB * 0.1236 - fund5TotalChargeLB
                    fund5PriceLB = fund5EndPriceLB
                    fund5StartPriceLN = fund5PriceLN
                    fund5GrownPriceLN = fund5StartPriceLN * (1 + GrowthRateLow) ^ (1 / 12)
                    fund5MgmtChargeLN = fund5GrownPriceLN * fund5MgmtRate
                    fund5GuarChargeLN = 0
                    fund5TotalChargeLN = fund5MgmtChargeLN + fund5GuarChargeLN
                    fund5EndPriceLN = fund5GrownPriceLN - fund5TotalChargeLN
                    fund5PriceLN = fund5EndPriceLN
                Else
                    fund5StartPriceLB = 0
                    fund5StartPriceLN = 0
                End If
                If intPolicyYear <= fund5Term Then
                    fund5UnitsAllocLB = fund5AllocB / fund5StartPriceLB + fund5UnitsLB
                    fund5UnitsAllocLN = fund5AllocN / fund5StartPriceLN + fund5UnitsLN
                Else
                    fund5UnitsAllocLB = 0
                    fund5UnitsAllocLN = 0
                End If
                fund5ValueLB = fund5UnitsAllocLB * fund5StartPriceLB
                fund5ValueLN = fund5UnitsAllocLN * fund5StartPriceLN

                ' As on H, the L totals use the net premium plus the fund carried from last month,
                ' not this month's allocations.
                TotalFundLB = NetPremB + FundValueLB
                TotalFundLN = NetPremN + FundValueLN
                ' With SumAssured 1,000,000, TotalFundLB 200,000 and NetAmtRisk 300, the sum at
                ' risk is 800,337.08. At a rate of 1.5 that gives about 100.04 a month.
                SumAtRiskL = Math.Max(0, SumAssured - TotalFundLB + NetAmtRisk * (1 + UTFMgmtChargeGWP1))
                MortalityChargeL = dblBaseMort_4 * SumAtRiskL / 12000

                ' The LB deductions gross admin and mortality by 1.1236 and split them by each
                ' fund's value over TotalFundLB, as on HB.
                fund1DeductionLB = (NetAmtRisk + MortalityChargeL) * (1 + UTFMgmtChargeGWP1) * fund1ValueLB / TotalFundLB
                If fund1DeductionLB = 0 Then fund1DeductUnitsLB = 0 Else fund1DeductUnitsLB = fund1DeductionLB / fund1StartPriceLB
                fund1UnitsLB = fund1UnitsAllocLB - fund1DeductUnitsLB
                fund2DeductionLB = (NetAmtRisk + MortalityChargeL) * (1 + UTFMgmtChargeGWP1) * fund2ValueLB / TotalFundLB
                If fund2DeductionLB = 0 Then fund2DeductUnitsLB = 0 Else fund2DeductUnitsLB = fund2DeductionLB / fund2StartPriceLB
                fund2UnitsLB = fund2UnitsAllocLB - fund2DeductUnitsLB
                fund3DeductionLB = (NetAmtRisk + MortalityChargeL) * (1 + UTFMgmtChargeGWP1) * fund3ValueLB / TotalFundLB
                If fund3DeductionLB = 0 Then fund3DeductUnitsLB = 0 Else fund3DeductUnitsLB = fund3DeductionLB / fund3StartPriceLB
                fund3UnitsLB = fund3UnitsAllocLB - fund3DeductUnitsLB
                fund4DeductionLB = (NetAmtRisk + MortalityChargeL) * (1 + UTFMgmtChargeGWP1) * fund4ValueLB / TotalFundLB
                If fund4DeductionLB = 0 Then fund4DeductUnitsLB = 0 Else fund4DeductUnitsLB = fund4DeductionLB / fund4StartPriceLB
                fund4UnitsLB = fund4UnitsAllocLB - fund4DeductUnitsLB
                fund5DeductionLB = (NetAmtRisk + MortalityChargeL) * (1 + UTFMgmtChargeGWP1) * fund5ValueLB / TotalFundLB
                If fund5DeductionLB = 0 Then fund5DeductUnitsLB = 0 Else fund5DeductUnitsLB = fund5DeductionLB / fund5StartPriceLB
                fund5UnitsLB = fund5UnitsAllocLB - fund5DeductUnitsLB

                ' The LN deductions carry only the admin charge, split by LN values.
                fund1DeductionLN = NetAmtRisk * fund1ValueLN / TotalFundLN
                If fund1DeductionLN = 0 Then fund1DeductUnitsLN = 0 Else fund1DeductUnitsLN = fund1DeductionLN / fund1StartPriceLN
                fund1UnitsLN = fund1UnitsAllocLN - fund1DeductUnitsLN
                fund2DeductionLN = NetAmtRisk * fund2ValueLN / TotalFundLN
                If fund2DeductionLN = 0 Then fund2DeductUnitsLN = 0 Else fund2DeductUnitsLN = fund2DeductionLN / fund2StartPriceLN
                fund2UnitsLN = fund2UnitsAllocLN - fund2DeductUnitsLN
                fund3DeductionLN = NetAmtRisk * fund3ValueLN / TotalFundLN
                If fund3DeductionLN = 0 Then fund3DeductUnitsLN = 0 Else fund3DeductUnitsLN = fund3DeductionLN / fund3StartPriceLN
                fund3UnitsLN = fund3UnitsAllocLN - fund3DeductUnitsLN
                fund4DeductionLN = NetAmtRisk * fund4ValueLN / TotalFundLN
                If fund4DeductionLN = 0 Then fund4DeductUnitsLN = 0 Else fund4DeductUnitsLN = fund4DeductionLN / fund4StartPriceLN
                fund4UnitsLN = fund4UnitsAllocLN - fund4DeductUnitsLN
                fund5DeductionLN = NetAmtRisk * fund5ValueLN / TotalFundLN
                If fund5DeductionLN = 0 Then fund5DeductUnitsLN = 0 Else fund5DeductUnitsLN = fund5DeductionLN / fund5StartPriceLN
                fund5UnitsLN = fund5UnitsAllocLN - fund5DeductUnitsLN

                SumMortalityL += MortalityChargeL
                ' The tax on charges uses the L mortality charge with the same allocation, top-up
                ' and admin charges as H.
                ServiceTaxChargesL = UTFMgmtChargeGWP1 * MortalityChargeL + UTFMgmtChargeGWP1 * (CommMC9 + TopUpCharge + NetAmtRisk)
                ServiceTaxFundL = fund1UnitsLB * fund1TotalChargeLB * 0.1236 + fund2UnitsLB * fund2TotalChargeLB * 0.1236 + fund3UnitsLB * fund3TotalChargeLB * 0.1236 + fund4UnitsLB * fund4TotalChargeLB * 0.22247999999999998 + fund5UnitsLB * fund5TotalChargeLB * 0.1236
                ServiceTaxL = ServiceTaxChargesL + ServiceTaxFundL
                SumServiceTaxL += ServiceTaxL
                MgmtChargeL = fund1MgmtChargeLB * fund1UnitsLB + fund2MgmtChargeLB * fund2UnitsLB + fund3MgmtChargeLB * fund3UnitsLB + fund4MgmtChargeLB * fund4UnitsLB + fund5MgmtChargeLB * fund5UnitsLB
                SumMgmtChargeL = MgmtChargeL + SumMgmtChargeL
                GuarChargeL = fund1GuarChargeLB * fund1UnitsLB + fund2GuarChargeLB * fund2UnitsLB + fund3GuarChargeLB * fund3UnitsLB + fund4GuarChargeLB * fund4UnitsLB + fund5GuarChargeLB * fund5UnitsLB
                SumGuarChargeL = GuarChargeL + SumGuarChargeL
                ' The L month-end fund comes from LB units at LB end prices, and likewise for LN.
                FundValueEndLB = fund1UnitsLB * fund1EndPriceLB + fund2UnitsLB * fund2EndPriceLB + fund3UnitsLB * fund3EndPriceLB + fund4UnitsLB * fund4EndPriceLB + fund5UnitsLB * fund5EndPriceLB
                FundValueEndLN = fund1UnitsLN * fund1EndPriceLN + fund2UnitsLN * fund2EndPriceLN + fund3UnitsLN * fund3EndPriceLN + fund4UnitsLN * fund4EndPriceLN + fund5UnitsLN * fund5EndPriceLN
                ' The quarter sums for L follow the same from-year-9 rule as H and are never
                ' cleared.
                If intPolicyYear > 8 And intPolicyMonth Mod 3 = 0 Then
                    SumQtrFundLB += FundValueEndLB
                    SumQtrFundLN += FundValueEndLN
                End If

                fund1EndValueLB = fund1UnitsLB * fund1EndPriceLB
                fund2EndValueLB = fund2UnitsLB * fund2EndPriceLB
                fund3EndValueLB = fund3UnitsLB * fund3EndPriceLB
                fund4EndValueLB = fund4UnitsLB * fund4EndPriceLB
                fund1EndValueLN = fund1UnitsLN * fund1EndPriceLN
                fund2EndValueLN = fund2UnitsLN * fund2EndPriceLN
                fund3EndValueLN = fund3UnitsLN * fund3EndPriceLN
                fund4EndValueLN = fund4UnitsLN * fund4EndPriceLN

                ' The L switch shares use the same guard and ratio as H. Fund3 past year 10 or two
                ' empty funds give shares of 0.
                If fund3StartPriceLB = 0 Or fund3EndValueLB + fund4EndValueLB = 0 Then
                    fund3SwitchShareLB = 0
                    fund4SwitchShareLB = 0
                Else
                    fund3SwitchShareLB = fund3EndValueLB / (fund3EndValueLB + fund4EndValueLB)
                    fund4SwitchShareLB = fund4EndValueLB / (fund3EndValueLB + fund4EndValueLB)
                End If
                If fund3StartPriceLN = 0 Or fund3EndValueLN + fund4EndValueLN = 0 Then
                    fund3SwitchShareLN = 0
                    fund4SwitchShareLN = 0
                Else
                    fund3SwitchShareLN = fund3EndValueLN / (fund3EndValueLN + fund4EndValueLN)
                    fund4SwitchShareLN = fund4EndValueLN / (fund3EndValueLN + fund4EndValueLN)
                End If

                ' Additions are computed every year end, but ICR_MC2 makes them nonzero only in
                ' year 10.
                If intPolicyMonth = 12 Then
                    GuarAdditionLB = ICR_MC2 * (SumQtrFundLB / 8)
                    GuarAdditionLN = ICR_MC2 * (SumQtrFundLN / 8)
                    ' Year 5 moves fund1's end value into the next month's switch, and year 10
                    ' moves fund2's value plus the addition.
                    If intPolicyYear = 5 Then
                        SwitchAmountLB = GuarAdditionLB + fund1EndValueLB
                        SwitchAmountLN = GuarAdditionLN + fund1EndValueLN
                    ElseIf intPolicyYear = 10 Then
                        SwitchAmountLB = GuarAdditionLB + fund2EndValueLB
                        SwitchAmountLN = GuarAdditionLN + fund2EndValueLN
                    Else
                        SwitchAmountLB = GuarAdditionLB
                        SwitchAmountLN = GuarAdditionLN
                    End If
                Else
                    GuarAdditionLB = 0
                    SwitchAmountLB = GuarAdditionLB
                    GuarAdditionLN = 0
                    SwitchAmountLN = GuarAdditionLN
                End If

                ' The NTR terminal value comes from LN quantities. With TermVal other than 10 it
                ' equals the month-12 LN fund.
                If intPolicyMonth = 12 And intPolicyYear = TermVal Then
                    GuarAdditionLN = ICR_MC2 * SumQtrFundLN / 8
                    TerminalValueNTR = GuarAdditionLN + FundValueEndLN
                End If

                ' FundValueLB feeds next month's TotalFundLB, so a year-10 addition raises the
                ' base for sum at risk only after month 12.
                FundValueLB = GuarAdditionLB + FundValueEndLB
                FundValueLN = GuarAdditionLN + FundValueEndLN
                SumGuarAdditionL = GuarAdditionLB + SumGuarAdditionL
            Next

            ' Year figures are snapshots of the monthly sums and of the month-12 fund, taken
            ' before the sums are reset.
            YearChargesH = SumPremCharge + SumTopUpCharge
            ' Taken from the B net premium sums, so the N net premium never appears in the row.
            YearNetPremH = SumNetPrem + SumNetTopUp
            YearMortalityH = SumMortalityH
            YearServiceTaxH = SumServiceTaxH
            ' The year's admin charge is 12 times the monthly charge, so 300 becomes 3,600.
            YearAdminChargeH = NetAmtRisk * 12
            YearOtherChargeH = 0
            YearMgmtChargeH = SumMgmtChargeH
            YearGuarChargeH = SumGuarChargeH
            YearGuarAdditionH = SumGuarAdditionH
            ' The year-end fund is the month-12 end value plus the addition, which is nonzero only
            ' in year 10.
            YearEndFundH = FundValueEndHB + GuarAdditionHB
            ' Surrender value is 0 in years 1 to 4 and equals the year-end fund from year 5.
            If intPolicyYear > 4 Then
                SurrenderValueH = YearEndFundH
            Else
                SurrenderValueH = 0
            End If
            ' Death benefit is the greater of the year-end fund and the sum assured.
            DeathBenefitH = Math.Max(YearEndFundH, SumAssured)

            ' Three channels share one schedule: in year 1, 5% (2% when PPT is 1), then 2% within
            ' the term and 0 after it. Proprietary pays nothing. An unlisted channel keeps the
            ' previous rate, starting at 0.
            If strSalesChn = "Agency" Then
                If intPolicyYear = 1 Then
                    ' For the Agency channel in year 1 with a premium payment term of 5, a premium
                    ' of 100,000 earns 5,000.
                    CommRate = IIf(PremPayTermVal = 1, 0.02, 0.05)
                Else
                    CommRate = IIf(intPolicyYear <= PremPayTermVal, 0.02, 0)
                End If
            ElseIf strSalesChn = "CA" Then
                If intPolicyYear = 1 Then
                    CommRate = IIf(PremPayTermVal = 1, 0.02, 0.05)
                Else
                    CommRate = IIf(intPolicyYear <= PremPayTermVal, 0.02, 0)
                End If
            ElseIf strSalesChn = "OBTERO Bank" Then
                If intPolicyYear = 1 Then
                    CommRate = IIf(PremPayTermVal = 1, 0.02, 0.05)
                Else
                    CommRate = IIf(intPolicyYear <= PremPayTermVal, 0.02, 0)
                End If
            ElseIf strSalesChn = "Proprietary" Then
                CommRate = 0
            End If

            ' Commission is based on AnnualPremiumPaid, which is already 0 after the payment term,
            ' and is set to 0 there as well.
            If intPolicyYear <= PremPayTermVal Then
                Agency_Comm = AnnualPremiumPaid * CommRate
            Else
                Agency_Comm = 0
            End If
            CommPayable = Agency_Comm
            ' Yearly commission is capped at 100,000. A premium of 3,000,000 at 5% gives 150,000,
            ' capped to 100,000.
            CommCapped = Math.Min(CommPayable, 100000)
            ' Adds back the management and guarantee charges and removes the addition, giving the
            ' fund before those items.
            FundBeforeChargesH = YearEndFundH + YearGuarChargeH + YearMgmtChargeH - YearGuarAdditionH

            ' Charges and net premium do not depend on growth, so the L row copies the H figures.
            YearChargesL = YearChargesH
            YearNetPremL = YearNetPremH
            YearMortalityL = SumMortalityL
            YearServiceTaxL = SumServiceTaxL
            YearAdminChargeL = NetAmtRisk * 12
            YearOtherChargeL = 0
            YearMgmtChargeL = SumMgmtChargeL
            YearGuarChargeL = SumGuarChargeL
            YearGuarAdditionL = SumGuarAdditionL
            YearEndFundL = FundValueEndLB + GuarAdditionLB
            If intPolicyYear > 4 Then
                SurrenderValueL = YearEndFundL
            Else
                SurrenderValueL = 0
            End If
            DeathBenefitL = Math.Max(YearEndFundL, SumAssured)
            ' Commission does not depend on growth, so the L figure equals the H figure.
            CommCappedL = CommCapped
            FundBeforeChargesL = YearEndFundL + YearGuarChargeL + YearMgmtChargeL - YearGuarAdditionL

            ' Year sums are cleared only after the Year* copies above, so each year starts from 0.
            ' SumQtrFund sums are not in this list and keep growing across years.
            SumPremCharge = 0
            SumNetPrem = 0
            SumTopUpCharge = 0
            SumOtherCharge = 0
            SumNetTopUp = 0
            SumMortalityH = 0
            SumMortalityL = 0
            SumServiceTaxH = 0
            SumServiceTaxL = 0
            SumMgmtChargeH = 0
            SumMgmtChargeL = 0
            SumGuarChargeH = 0
            SumGuarChargeL = 0
            SumGuarAdditionH = 0
            SumGuarAdditionL = 0

            ' Only in the final year is the terminal value written at index 12 * TermVal and the
            ' IRR run. AnnualIrrBTR therefore stays 0 in every earlier row. IRR needs at least one
            ' negative and one positive flow, otherwise it throws.
            If intPolicyYear = TermVal Then
                ' Index 12 * TermVal is the last slot; for TermVal 10 it is 120, one after the
                ' final premium month at 119.
                avarrBCRBTR(12 * intPolicyYear) = TerminalValueBTR
                avarrBCRNTR(12 * intPolicyYear) = TerminalValueNTR
                ' IRR treats each array element as one period, so the result is a monthly rate,
                ' and 0 is passed as the starting guess.
                MonthlyIrrBTR = IRR(avarrBCRBTR, 0)
                MonthlyIrrNTR = IRR(avarrBCRNTR, 0)
                ' Monthly IRR is annualised by compounding. For example, a monthly 0.005 gives
                ' 1.005 ^ 12 - 1 = 0.0617, about 6.17%.
                AnnualIrrBTR = (1 + MonthlyIrrBTR) ^ 12 - 1
                AnnualIrrNTR = (1 + MonthlyIrrNTR) ^ 12 - 1
            End If

            ' The insert has no column list, so values must stay in the exact column order of SL.
            ' Every value is written as quoted text. Numbers take the current culture's format,
            ' and typed strings have apostrophes doubled.
            strSQL(0) = ""
            strSQL(0) = "Insert into SL "
            ' The leading values are the policy year, the attained age and the premium paid this
            ' year.
            strSQL(0) = strSQL(0) & " values('" & intPolicyYear & "','" & Age4 & "','" & AnnualPremiumPaid & "','" & YearChargesH & "','"
            strSQL(0) = strSQL(0) & YearAdminChargeH & "','" & YearNetPremH & "','" & YearMortalityH & "','"
            strSQL(0) = strSQL(0) & YearServiceTaxH & "','" & YearOtherChargeH & "','" & YearGuarAdditionH & "','" & FundBeforeChargesH & "','"
            strSQL(0) = strSQL(0) & YearMgmtChargeH & "','" & YearGuarChargeH & "','" & YearEndFundH & "','" & SurrenderValueH & "','"
            ' The typed first name has apostrophes doubled so it does not end the quoted value
            ' early.
            strSQL(0) = strSQL(0) & DeathBenefitH & "','" & Replace(EbiInput.FirstName, "'", "''") & "','" & EbiInput.Term & "','" & EbiInput.PremiumPaymentTerm & "','" & EbiInput.ModalPremium & "','"
            ' The 10 written here is a fixed value in that column, as are the zeros written
            ' further on.
            strSQL(0) = strSQL(0) & premFreq & "','" & dblAPPDBTR & "','" & 10 & "','" & AnnualIrrBTR & "','"
            ' The capped commission and the sales channel follow a fixed 0; the channel and the
            ' premium option text have apostrophes doubled.
            strSQL(0) = strSQL(0) & 0 & "','" & CommCapped & "','" & Replace(EbiInput.SalesChannel, "'", "''") & "','" & Replace(cmbPremPayOption.Text, "'", "''") & "','"
            strSQL(0) = strSQL(0) & 0 & "','" & 0 & "','" & 0 & "','" & Replace(EbiInput.Gender, "'", "''") & "','"
            ' The last two zeros are written without quotes and close the value list.
            strSQL(0) = strSQL(0) & Replace(cmbLifeCover.Text, "'", "''") & "'," & 0 & "," & 0 & ")"
            ' One insert runs per policy year, so after the loop SL holds exactly TermVal rows
            ' from this run.
            objDB.ExecuteNonSql(strSQL)
        Next

    End Sub

End Class
