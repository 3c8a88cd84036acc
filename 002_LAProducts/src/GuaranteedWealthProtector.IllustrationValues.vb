Option Strict Off
Option Explicit On

Imports System.Math

Partial Public Class GuaranteedWealthProtector
    Inherits Product

    ''' <summary>
    ''' Projects the policy month by month for each year, at 10% and 6% growth, each with a
    ''' full-charge track and a PW1 track. It writes one SL row per year.
    ''' </summary>
    Private Sub generateEBI()
        ' SL is emptied before any input is read. If a later step throws, the table keeps only
        ' the years already inserted.
        sarrdbsql(0) = "Delete * from SL"
        ' ExecuteNonSql takes the whole statement array. The delete sits in slot 0 of sarrdbsql,
        ' while the yearly inserts further down build their text in slot 0 of strSQL, so the two
        ' statement buffers stay separate.
        objDB.ExecuteNonSql(sarrdbsql)

        ' intTerm sets both the number of yearly rows and the length of the monthly cash-flow
        ' arrays. intPPTerm limits which years pay premium, earn commission and carry the higher
        ' policy fee.
        Dim intTerm As Integer
        Dim intPPTerm As Integer
        Dim intLoopIndex As Integer
        Dim i As Integer
        ' dblAge is declared as Integer despite its prefix, so the rated age moves in whole years.
        ' It is passed to the mortality lookup and written to SL as a whole number.
        Dim dblAge As Integer
        ' AgeFuture is the age that picks the mortality band. Only a gender branch sets it, so it
        ' otherwise keeps last year's value.
        Dim AgeFuture As Integer
        Dim mOption As Integer
        Dim mOptionForSum As Integer
        Dim dblPolicyYear As Double

        Dim DeathBenefit As Double
        Dim SalesChannel As String
        Dim SumAssured As Double
        Dim ModalPrem As Double
        Dim strPremiumMode As String
        Dim strModalPremiumFirstYear As Double
        ' dblPremPaid is the annual premium due in the current year. It feeds the channel
        ' commission and the SL row, and dblPremPaidAt6 is given the same value each year.
        Dim dblPremPaid As Double
        Dim dblPremPaidAt6 As Double
        ' dblPolFee is a monthly amount, fixed for a whole policy year and deducted in each of its
        ' 12 months on every track.
        Dim dblPolFee As Double
        Dim dblAnnualPolFee As Double
        Dim dblAnnualPolFeeAt6 As Double
        ' dblBaseMortalityCharge is set once per year from the tables and read in every month. It
        ' is taken per 1000 of sum at risk per year, as the division by 12000 in the monthly
        ' charge shows.
        Dim dblBaseMortalityCharge As Double
        Dim dblLoyaltyRate As Double

        Dim dblIBA As Double
        Dim dblGrowthRateFVAY As Double
        Dim dblGrowthRateBasic As Double
        Dim dblGrowthRatePrepaidFVAY As Double

        Dim dblPWDForIRR As Double
        Dim dblClawBackCommBOY As Double
        Dim dblClawBackCommAPW As Double
        Dim dblTotalCommPaid As Double
        Dim dblTopupAmt As Double
        Dim dblTopupRnwlComAmt As Double
        Dim dblTotTopupRnwlComAmt As Double
        Dim dblTotGAOvtBOY As Double
        Dim dblTotalMortalityCharge As Double
        ' The plain net amounts deduct commission grossed up by dblIBA and feed the full-charge
        ' tracks. The PW1 amounts deduct commission without that loading and feed the PW1 tracks.
        Dim dblNetPremium, dblNetPremiumPW1, dblNetTopup, dblNetTopupPW1 As Double
        Dim dblTotNetPremium, dblTotNetTopup As Double
        Dim dblAddDeathBenefit, dblDeathBenefitTotal As Double

        'Fund shares
        Dim dblShare01, dblShare02, dblShare03, dblShare04, dblShare05, dblShare06, dblShare07 As Double
        Dim dblShare08, dblShare09, dblShare10, dblShare11, dblShare12, dblShare13 As Double
        Dim dblFund1Share, dblFund2Share, dblFund3Share, dblFund4Share, dblFund5Share As Double

        'Fund parameters
        Dim intFund1Term, intFund2Term, intFund3Term, intFund4Term, intFund5Term As Integer
        ' Alloc is the fraction of each month's net premium that a fund buys. FMC and OthCharge
        ' are monthly fractions of that fund's grown NAV.
        Dim dblFund1Alloc, dblFund2Alloc, dblFund3Alloc, dblFund4Alloc, dblFund5Alloc As Double
        Dim dblFund1FMC, dblFund2FMC, dblFund3FMC, dblFund4FMC, dblFund5FMC As Double
        Dim dblFund1OthCharge, dblFund2OthCharge, dblFund3OthCharge, dblFund4OthCharge, dblFund5OthCharge As Double
        Dim dblFund1Prem, dblFund1PremPW1, dblFund2Prem, dblFund2PremPW1, dblFund3Prem, dblFund3PremPW1 As Double
        Dim dblFund4Prem, dblFund4PremPW1, dblFund5Prem, dblFund5PremPW1 As Double

        'Funds at 10%
        Dim dblNavF1At10, dblNavF1At10PW1, dblOpenNavF1At10, dblOpenNavF1At10PW1, dblGrownNavF1At10, dblGrownNavF1At10PW1 As Double
        ' Each fund and track keeps the same chain: the opening NAV is grown, then charged, then
        ' closed. Units are bought at the opening NAV, their value is taken at that NAV, and
        ' deductions are converted back to units at it.
        Dim dblFMCAmtF1At10, dblFMCAmtF1At10PW1, dblOthAmtF1At10, dblOthAmtF1At10PW1, dblChargesF1At10, dblChargesF1At10PW1 As Double
        Dim dblCloseNavF1At10, dblCloseNavF1At10PW1, dblUnitsF1At10, dblUnitsF1At10PW1, dblClosingUnitsF1At10, dblClosingUnitsF1At10PW1 As Double
        Dim dblValueF1At10, dblValueF1At10PW1, dblDeductF1At10, dblDeductF1At10PW1, dblDeductUnitsF1At10, dblDeductUnitsF1At10PW1 As Double

        Dim dblNavF2At10, dblNavF2At10PW1, dblOpenNavF2At10, dblOpenNavF2At10PW1, dblGrownNavF2At10, dblGrownNavF2At10PW1 As Double
        Dim dblFMCAmtF2At10, dblFMCAmtF2At10PW1, dblOthAmtF2At10, dblOthAmtF2At10PW1, dblChargesF2At10, dblChargesF2At10PW1 As Double
        Dim dblCloseNavF2At10, dblCloseNavF2At10PW1, dblUnitsF2At10, dblUnitsF2At10PW1, dblClosingUnitsF2At10, dblClosingUnitsF2At10PW1 As Double
        Dim dblValueF2At10, dblValueF2At10PW1, dblDeductF2At10, dblDeductF2At10PW1, dblDeductUnitsF2At10, dblDeductUnitsF2At10PW1 As Double

        Dim dblNavF3At10, dblNavF3At10PW1, dblOpenNavF3At10, dblOpenNavF3At10PW1, dblGrownNavF3At10, dblGrownNavF3At10PW1 As Double
        Dim dblFMCAmtF3At10, dblFMCAmtF3At10PW1, dblOthAmtF3At10, dblOthAmtF3At10PW1, dblChargesF3At10, dblChargesF3At10PW1 As Double
        Dim dblCloseNavF3At10, dblCloseNavF3At10PW1, dblUnitsF3At10, dblUnitsF3At10PW1, dblClosingUnitsF3At10, dblClosingUnitsF3At10PW1 As Double
        Dim dblValueF3At10, dblValueF3At10PW1, dblDeductF3At10, dblDeductF3At10PW1, dblDeductUnitsF3At10, dblDeductUnitsF3At10PW1 As Double

        Dim dblNavF4At10, dblNavF4At10PW1, dblOpenNavF4At10, dblOpenNavF4At10PW1, dblGrownNavF4At10, dblGrownNavF4At10PW1 As Double
        Dim dblFMCAmtF4At10, dblFMCAmtF4At10PW1, dblOthAmtF4At10, dblOthAmtF4At10PW1, dblChargesF4At10, dblChargesF4At10PW1 As Double
        Dim dblCloseNavF4At10, dblCloseNavF4At10PW1, dblUnitsF4At10, dblUnitsF4At10PW1, dblClosingUnitsF4At10, dblClosingUnitsF4At10PW1 As Double
        Dim dblValueF4At10, dblValueF4At10PW1, dblDeductF4At10, dblDeductF4At10PW1, dblDeductUnitsF4At10, dblDeductUnitsF4At10PW1 As Double

        Dim dblNavF5At10, dblNavF5At10PW1, dblOpenNavF5At10, dblOpenNavF5At10PW1, dblGrownNavF5At10, dblGrownNavF5At10PW1 As Double
        Dim dblFMCAmtF5At10, dblFMCAmtF5At10PW1, dblOthAmtF5At10, dblOthAmtF5At10PW1, dblChargesF5At10, dblChargesF5At10PW1 As Double
        Dim dblCloseNavF5At10, dblCloseNavF5At10PW1, dblUnitsF5At10, dblUnitsF5At10PW1, dblClosingUnitsF5At10, dblClosingUnitsF5At10PW1 As Double
        Dim dblValueF5At10, dblValueF5At10PW1, dblDeductF5At10, dblDeductF5At10PW1, dblDeductUnitsF5At10, dblDeductUnitsF5At10PW1 As Double

        'Funds at 6%
        Dim dblNavF1At6, dblNavF1At6PW1, dblOpenNavF1At6, dblOpenNavF1At6PW1, dblGrownNavF1At6, dblGrownNavF1At6PW1 As Double
        Dim dblFMCAmtF1At6, dblFMCAmtF1At6PW1, dblOthAmtF1At6, dblOthAmtF1At6PW1, dblChargesF1At6, dblChargesF1At6PW1 As Double
        Dim dblCloseNavF1At6, dblCloseNavF1At6PW1, dblUnitsF1At6, dblUnitsF1At6PW1, dblClosingUnitsF1At6, dblClosingUnitsF1At6PW1 As Double
        Dim dblValueF1At6, dblValueF1At6PW1, dblDeductF1At6, dblDeductF1At6PW1, dblDeductUnitsF1At6, dblDeductUnitsF1At6PW1 As Double

        Dim dblNavF2At6, dblNavF2At6PW1, dblOpenNavF2At6, dblOpenNavF2At6PW1, dblGrownNavF2At6, dblGrownNavF2At6PW1 As Double
        Dim dblFMCAmtF2At6, dblFMCAmtF2At6PW1, dblOthAmtF2At6, dblOthAmtF2At6PW1, dblChargesF2At6, dblChargesF2At6PW1 As Double
        Dim dblCloseNavF2At6, dblCloseNavF2At6PW1, dblUnitsF2At6, dblUnitsF2At6PW1, dblClosingUnitsF2At6, dblClosingUnitsF2At6PW1 As Double
        Dim dblValueF2At6, dblValueF2At6PW1, dblDeductF2At6, dblDeductF2At6PW1, dblDeductUnitsF2At6, dblDeductUnitsF2At6PW1 As Double

        Dim dblNavF3At6, dblNavF3At6PW1, dblOpenNavF3At6, dblOpenNavF3At6PW1, dblGrownNavF3At6, dblGrownNavF3At6PW1 As Double
        Dim dblFMCAmtF3At6, dblFMCAmtF3At6PW1, dblOthAmtF3At6, dblOthAmtF3At6PW1, dblChargesF3At6, dblChargesF3At6PW1 As Double
        Dim dblCloseNavF3At6, dblCloseNavF3At6PW1, dblUnitsF3At6, dblUnitsF3At6PW1, dblClosingUnitsF3At6, dblClosingUnitsF3At6PW1 As Double
        Dim dblValueF3At6, dblValueF3At6PW1, dblDeductF3At6, dblDeductF3At6PW1, dblDeductUnitsF3At6, dblDeductUnitsF3At6PW1 As Double

        Dim dblNavF4At6, dblNavF4At6PW1, dblOpenNavF4At6, dblOpenNavF4At6PW1, dblGrownNavF4At6, dblGrownNavF4At6PW1 As Double
        Dim dblFMCAmtF4At6, dblFMCAmtF4At6PW1, dblOthAmtF4At6, dblOthAmtF4At6PW1, dblChargesF4At6, dblChargesF4At6PW1 As Double
        Dim dblCloseNavF4At6, dblCloseNavF4At6PW1, dblUnitsF4At6, dblUnitsF4At6PW1, dblClosingUnitsF4At6, dblClosingUnitsF4At6PW1 As Double
        Dim dblValueF4At6, dblValueF4At6PW1, dblDeductF4At6, dblDeductF4At6PW1, dblDeductUnitsF4At6, dblDeductUnitsF4At6PW1 As Double

        Dim dblNavF5At6, dblNavF5At6PW1, dblOpenNavF5At6, dblOpenNavF5At6PW1, dblGrownNavF5At6, dblGrownNavF5At6PW1 As Double
        Dim dblFMCAmtF5At6, dblFMCAmtF5At6PW1, dblOthAmtF5At6, dblOthAmtF5At6PW1, dblChargesF5At6, dblChargesF5At6PW1 As Double
        Dim dblCloseNavF5At6, dblCloseNavF5At6PW1, dblUnitsF5At6, dblUnitsF5At6PW1, dblClosingUnitsF5At6, dblClosingUnitsF5At6PW1 As Double
        Dim dblValueF5At6, dblValueF5At6PW1, dblDeductF5At6, dblDeductF5At6PW1, dblDeductUnitsF5At6, dblDeductUnitsF5At6PW1 As Double
        Dim dblPrevUnitsF5At6 As Double

        'Switches between funds
        Dim dblSwitchShareF3At10, dblSwitchShareF4At10, dblSwitchShareF3At10PW1, dblSwitchShareF4At10PW1 As Double
        ' Switch shares split a pending switch amount between funds 3 and 4. A switch amount is
        ' set at month 12 and is bought as units in the following month.
        Dim dblSwitchShareF3At6, dblSwitchShareF4At6, dblSwitchShareF3At6PW1, dblSwitchShareF4At6PW1 As Double
        Dim dblSwitchAmtAt10, dblSwitchAmtAt10PW1, dblSwitchAmtAt6, dblSwitchAmtAt6PW1 As Double
        Dim dblFundValF1At10, dblFundValF2At10, dblFundValF3At10, dblFundValF4At10 As Double
        Dim dblFundValF1At10PW1, dblFundValF2At10PW1, dblFundValF3At10PW1, dblFundValF4At10PW1 As Double
        Dim dblFundValF1At6, dblFundValF2At6, dblFundValF3At6, dblFundValF4At6 As Double
        Dim dblFundValF1At6PW1, dblFundValF2At6PW1, dblFundValF3At6PW1, dblFundValF4At6PW1 As Double

        'Monthly totals
        Dim dblTotFundAt10, dblTotFundAt10PW1, dblTotFundAt6, dblTotFundAt6PW1 As Double
        ' Each dblPrevFund value holds the previous month-end fund value plus any loyalty for one
        ' track. They start at the Double default of 0, so in month 1 the total fund is just the
        ' net premium.
        Dim dblPrevFundAt10, dblPrevFundAt10PW1, dblPrevFundAt6, dblPrevFundAt6PW1 As Double
        ' Sum at risk and mortality exist only for the full-charge tracks. The PW1 tracks are
        ' charged no mortality.
        Dim dblSumAtRiskAt10, dblSumAtRiskAt6, dblMortalityChargeAt10, dblMortalityChargeAt6 As Double
        Dim dblTotMortalityAt10, dblTotMortalityAt6 As Double
        Dim dblGSTOnChargesAt10, dblGSTOnChargesAt6, dblGSTOnFMCAt10, dblGSTOnFMCAt6 As Double
        Dim dblGSTAt10, dblGSTAt6, dblTotGSTAt10, dblTotGSTAt6 As Double
        Dim dblFMCAt10, dblFMCAt6, dblTotFMCAt10, dblTotFMCAt6 As Double
        Dim dblOthChargeAt10, dblOthChargeAt6, dblTotOthChargeAt10, dblTotOthChargeAt6 As Double
        Dim dblFundValueAt10, dblFundValueAt10PW1, dblFundValueAt6, dblFundValueAt6PW1 As Double
        ' The quarter-end sums are the base of the year-10 loyalty average, one sum per track.
        Dim dblQtrFundAt10, dblQtrFundAt10PW1, dblQtrFundAt6, dblQtrFundAt6PW1 As Double
        Dim dblLoyaltyAt10, dblLoyaltyAt10PW1, dblLoyaltyAt6, dblLoyaltyAt6PW1 As Double
        Dim dblTotLoyaltyAt10, dblTotLoyaltyAt6 As Double
        ' The PW1 maturity values are set in the last month of the term and become the single
        ' inflow in the IRR cash flows.
        Dim dblMaturityAt10PW1, dblMaturityAt6PW1 As Double

        'Yearly results
        Dim dblYearCommission, dblYearNetPremium, dblYearMortalityAt10, dblYearGSTAt10, dblYearExtraCharge As Double
        Dim dblYearFMCAt10, dblYearOthChargeAt10, dblYearLoyaltyAt10, dblFundValueEOYAt10 As Double
        Dim dblSurrenderValueAt10, dblDeathBenefitAt10, dblCostAdjustedFundAt10 As Double
        Dim dblYearCommissionAt6, dblYearNetPremiumAt6, dblYearMortalityAt6, dblYearGSTAt6, dblYearExtraChargeAt6 As Double
        Dim dblYearFMCAt6, dblYearOthChargeAt6, dblYearLoyaltyAt6, dblFundValueEOYAt6 As Double
        Dim dblSurrenderValueAt6, dblDeathBenefitAt6, dblCostAdjustedFundAt6 As Double
        ' dblCommRate and the capped commission come from the sales channel and the annual
        ' premium. They are separate from dblClawBackCommBOY, the monthly rate that actually
        ' reduces the invested premium.
        Dim dblCommRate, dblCommission, dblCommissionPaid, dblCommissionCapped, dblCommissionCappedAt6 As Double
        ' Each growth rate gets a monthly IRR from the cash-flow array and its annual compounded
        ' equivalent.
        Dim dblMonthlyIRRAt10, dblMonthlyIRRAt6, dblIRR, dblIRRAt6 As Double

        Dim arrdblYearValueAt10(intTerm - 1) As Double
        Dim arrdblYearValueAt6(intTerm - 1) As Double
        ' These cash-flow arrays are sized with ReDim only after intTerm has been read from the
        ' input.
        Dim arrdblTotalOutgoCashFlow() As Double
        Dim arrdblTotalOutgoCashFlowAt6() As Double

        ' If EbiInput.Term is 0, the year loop does not run and SL is left empty after the delete.
        intTerm = EbiInput.Term
        intPPTerm = EbiInput.PremiumPaymentTerm
        DeathBenefit = EbiInput.DeathBenefit
        SalesChannel = EbiInput.SalesChannel
        SumAssured = System.Convert.ToDouble(txtSA.Text)
        ' ModalPrem is one instalment. Each paying month puts this amount into the cash flows and
        ' the net premium.
        ModalPrem = EbiInput.ModalPremium

        ' Any text other than Yearly or Half-Yearly is treated as monthly. Empty text leaves
        ' the mode unset, so only month 1 pays each year and the yearly-mode commission rates
        ' never apply.
        If cmbPODPaymentMode.Text <> "" Then
            If cmbPODPaymentMode.Text = "Yearly" Then
                strPremiumMode = "Y"
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                strPremiumMode = "HY"
            Else
                strPremiumMode = "M"
            End If
        End If

        ' dblIBA loads commission, policy fee and mortality deductions, and is the rate in the
        ' GST-on-charges sums.
        dblIBA = 0.1236
        ' This rate is used only as the top-up renewal commission rate at 363, not as a growth
        ' rate.
        dblGrowthRateFVAY = 0.02
        ' This is the annual growth of the 10% track, turned into a monthly factor at every NAV
        ' step.
        dblGrowthRateBasic = 0.1
        ' This is the annual growth of the 6% track. It is the only input that differs between the
        ' two NAV projections.
        dblGrowthRatePrepaidFVAY = 0.06
        ' Only fund 3 is given a term, and all premium is allocated to it. Funds 1, 2, 4 and 5
        ' keep term 0, so their NAV and unit branches never run and their units stay 0. Fund 3
        ' is projected only while the policy year is at most 10; after that its opening NAV
        ' and units are set to 0.
        intFund3Term = 10

        ' All NAVs start at 10, so first-month units equal the net premium divided by 10.
        dblNavF1At10 = 10
        dblNavF2At10 = 10
        dblNavF3At10 = 10
        dblNavF4At10 = 10
        dblNavF5At10 = 10
        dblNavF1At6 = 10
        dblNavF2At6 = 10
        dblNavF3At6 = 10
        dblNavF4At6 = 10
        dblNavF5At6 = 10
        ' The PW1 NAVs start at the same 10 as the full-charge ones but drift apart from month 1,
        ' because they drop the other charge and the loading on charges.
        dblNavF1At10PW1 = 10
        dblNavF2At10PW1 = 10
        dblNavF3At10PW1 = 10
        dblNavF4At10PW1 = 10
        dblNavF5At10PW1 = 10
        dblNavF1At6PW1 = 10
        dblNavF2At6PW1 = 10
        dblNavF3At6PW1 = 10
        dblNavF4At6PW1 = 10
        dblNavF5At6PW1 = 10

        dblTotalMortalityCharge = 0
        ' Closing units carry each fund's holding from month to month and across years. Starting
        ' them at 0 means that month 1 units come from premium alone.
        dblClosingUnitsF1At10 = 0
        dblClosingUnitsF2At10 = 0
        dblClosingUnitsF3At10 = 0
        dblClosingUnitsF4At10 = 0
        dblClosingUnitsF5At10 = 0
        dblClosingUnitsF1At6 = 0
        dblClosingUnitsF2At6 = 0
        dblClosingUnitsF3At6 = 0
        dblClosingUnitsF4At6 = 0
        dblClosingUnitsF5At6 = 0
        dblClosingUnitsF1At10PW1 = 0
        dblClosingUnitsF2At10PW1 = 0
        dblClosingUnitsF3At10PW1 = 0
        dblClosingUnitsF4At10PW1 = 0
        dblClosingUnitsF5At10PW1 = 0
        dblClosingUnitsF1At6PW1 = 0
        dblClosingUnitsF2At6PW1 = 0
        dblClosingUnitsF3At6PW1 = 0
        dblClosingUnitsF4At6PW1 = 0
        dblClosingUnitsF5At6PW1 = 0

        ' No switch is pending at the start, so month 1 of year 1 buys fund 3 units with net
        ' premium only.
        dblSwitchShareF3At10 = 0
        dblSwitchShareF4At10 = 0
        dblSwitchAmtAt10 = 0
        dblSwitchShareF3At10PW1 = 0
        dblSwitchShareF4At10PW1 = 0
        dblSwitchAmtAt10PW1 = 0
        dblSwitchShareF3At6 = 0
        dblSwitchShareF4At6 = 0
        dblSwitchAmtAt6 = 0
        dblSwitchShareF3At6PW1 = 0
        dblSwitchShareF4At6PW1 = 0
        dblSwitchAmtAt6PW1 = 0

        ' The upper bound is 12 * term, giving one slot per month plus one for the maturity
        ' inflow.
        ReDim arrdblTotalOutgoCashFlow(intTerm * 12)
        ReDim arrdblTotalOutgoCashFlowAt6(intTerm * 12)

        ' These are per-year accumulators. They start at 0 here and are cleared again after each
        ' year's figures have read them.
        dblTotalCommPaid = 0
        dblTotNetPremium = 0
        dblTotTopupRnwlComAmt = 0
        dblTotGAOvtBOY = 0
        dblTotNetTopup = 0
        dblTotMortalityAt10 = 0
        dblTotMortalityAt6 = 0
        dblTotGSTAt10 = 0
        dblTotGSTAt6 = 0
        dblTotFMCAt10 = 0
        dblTotFMCAt6 = 0
        dblTotOthChargeAt10 = 0
        dblTotOthChargeAt6 = 0
        ' The quarter-end sums start at 0 and are never cleared afterward. The PW1 quarter sums
        ' rely on the Double default of 0. With a term of 8 or less, all of them stay 0.
        dblQtrFundAt10 = 0
        dblQtrFundAt6 = 0
        dblTotLoyaltyAt10 = 0
        dblTotLoyaltyAt6 = 0

        ' These monthly charge fractions apply to fund 3 only. The other funds' FMC and
        ' other-charge fractions stay 0.
        dblFund3FMC = 0.001124161725281925
        dblFund3OthCharge = 0.0004163561945488611

        ' Starts one below the entry age because the loop adds 1 before first use, so year 1
        ' uses the entry age.
        dblAge = CInt(Age - 1)

        ' Each pass is one policy year. Year-level rates and bands are set first, then 12 months
        ' update all four fund tracks, then the year's figures are written as one SL row.
        For intLoopIndex = 1 To intTerm
            ' Age advances once per year before anything reads it, so the bands and table lookups
            ' all use the age for the current policy year.
            dblAge = dblAge + 1
            ' dblPolicyYear holds the same year number as a Double.
            dblPolicyYear = intLoopIndex

            ' Within the payment term, the premium for the year is the full dblAnnualPremium;
            ' after it, the premium is 0. The amounts actually invested come from ModalPrem in the
            ' month loop, not from this figure.
            If intLoopIndex <= intPPTerm Then
                dblPremPaid = dblAnnualPremium
                dblPremPaidAt6 = dblAnnualPremium
            Else
                dblPremPaid = 0
                dblPremPaidAt6 = 0
            End If

            ' Monthly policy fee, capped at 500. With a 5-year payment term it is 0.3% of the
            ' annual premium in years 1 to 5 and 0.1% after that. For any other term it is
            ' 0.15% in years 2 to 5 and 0 otherwise. The inner intLoopIndex <= intTerm test is
            ' always true inside the loop. Example: annual premium 100000, term 5, year 1
            ' gives 300 a month; an annual premium of 200000 would give 600, capped to 500.
            dblPolFee = Min(500, IIf(intPPTerm = 5, IIf(intLoopIndex <= intTerm, IIf(intLoopIndex > intPPTerm, 0.001, 0.003), 0), IIf(intLoopIndex <= intTerm, IIf(intLoopIndex > 5 Or intLoopIndex < 2, 0, 0.0015), 0)) * dblAnnualPremium)

            ' A female is rated at her age less 2, floored at 0. Any other gender value keeps
            ' AgeFuture from the previous year, which is 0 in year 1.
            If Gender.ToString.ToLower = "male" Then
                AgeFuture = dblAge
            ElseIf Gender.ToString.ToLower = "female" Then
                AgeFuture = Max(0, dblAge - 2)
            End If

            ' Age bands map to column indexes 0 to 8 of the mortality factor table.
            If AgeFuture >= 0 And AgeFuture <= 29 Then
                ' The bands cover every age from 0 upward without gaps, so any non-negative
                ' AgeFuture picks exactly one band. Example: a male aged 42 gets band 2, while a
                ' female aged 42 is rated at 40 and gets band 1.
                mOption = 0
            ElseIf AgeFuture >= 30 And AgeFuture <= 40 Then
                mOption = 1
            ElseIf AgeFuture >= 41 And AgeFuture <= 44 Then
                mOption = 2
            ElseIf AgeFuture >= 45 And AgeFuture <= 49 Then
                mOption = 3
            ElseIf AgeFuture >= 50 And AgeFuture <= 59 Then
                mOption = 4
            ElseIf AgeFuture >= 60 And AgeFuture <= 64 Then
                mOption = 5
            ElseIf AgeFuture >= 65 And AgeFuture <= 69 Then
                mOption = 6
            ElseIf AgeFuture >= 70 And AgeFuture <= 74 Then
                mOption = 7
            ElseIf AgeFuture >= 75 Then
                mOption = 8
            End If

            ' Sum assured bands: up to 1000000 is 0, up to 5000000 is 1, up to 7500000 is 2,
            ' and above that is 3. Example: 6000000 falls in band 2.
            If SumAssured <= 1000000 Then
                ' SumAssured does not change during the run, so the band chosen here is the same
                ' in every year.
                mOptionForSum = 0
            ElseIf SumAssured > 1000000 And SumAssured <= 5000000 Then
                mOptionForSum = 1
            ElseIf SumAssured > 5000000 And SumAssured <= 7500000 Then
                mOptionForSum = 2
            Else
                mOptionForSum = 3
            End If

            'Calculate Mortalty Rate
            If Gender.ToString.ToLower = "male" Then
                ' The male branch creates a new EBIParameters each year. The female branch uses
                ' objParameterToRead as it already stands, so for that branch the object has to be
                ' set before this method runs.
                objParameterToRead = New EBIParameters
                ' The base rate is the table rate at the rated age times a factor picked by
                ' age band and sum-assured band.
                dblBaseMortalityCharge = (objParameterToRead.getValueLookUp("SLBaseMortalityRate", 1, dblAge) * (objParameterToRead.getValueForDArray("SLbmFactor", CShort(mOption), CShort(mOptionForSum))))
            ElseIf Gender.ToString.ToLower = "female" Then
                ' Female rates read the table key SLBaseMortalityCharge at the age less 2 floored
                ' at 0, the same age as AgeFuture. For any other gender the rate keeps last year's
                ' value, which is 0 in year 1, so no mortality is charged.
                dblBaseMortalityCharge = (objParameterToRead.getValueLookUp("SLBaseMortalityCharge", 1, Max(0, dblAge - 2)) * (objParameterToRead.getValueForDArray("SLbmFactor", CShort(mOption), CShort(mOptionForSum))))
            End If

            ' A loyalty rate is non-zero only in year 10.
            If intLoopIndex = 10 Then
                dblLoyaltyRate = 0.02
            Else
                ' Because the rate is 0 in every other year, the loyalty formulas on both tracks
                ' give 0 outside year 10 even where they run.
                dblLoyaltyRate = 0
            End If

            ' Each month runs the 10% projection and then the 6% one. Both use the net premium
            ' computed at the top of the month, and each keeps its own NAVs, units, switch amounts
            ' and previous-month fund.
            For i = 1 To 12
                ' Instalments fall only within the payment term. Month 1 always pays; monthly
                ' mode pays every month, half-yearly pays months 1 and 7, and yearly pays
                ' month 1 only. Example: a modal premium of 10000 half-yearly gives 20000 a
                ' year.
                If intLoopIndex <= intPPTerm Then
                    If i = 1 Then
                        ' strModalPremiumFirstYear is a Double holding this month's instalment in
                        ' every paying year, not only in year 1.
                        strModalPremiumFirstYear = ModalPrem
                    ElseIf i > 1 And strPremiumMode = "M" Then
                        strModalPremiumFirstYear = ModalPrem
                    ElseIf i = 7 And strPremiumMode = "HY" Then
                        strModalPremiumFirstYear = ModalPrem
                    Else
                        strModalPremiumFirstYear = 0
                    End If
                Else
                    strModalPremiumFirstYear = 0
                End If

                'Online IRR Array
                arrdblTotalOutgoCashFlow(12 * (intLoopIndex - 1) + (i - 1)) = (-strModalPremiumFirstYear) - dblPWDForIRR
                ' Both arrays get the same outflows. They differ only in the maturity inflow
                ' placed at slot 12 * term.
                arrdblTotalOutgoCashFlowAt6(12 * (intLoopIndex - 1) + (i - 1)) = (-strModalPremiumFirstYear) - dblPWDForIRR

                ' The commission rate on each instalment depends on the year. In year 1 it is
                ' 5% for yearly mode with a 5-year payment term, 3% for other modes with that
                ' term, and 2.7% for other terms. In year 2 it is 3% for a 5-year term and 0
                ' otherwise. From year 3 it is 3% yearly or 2% in other modes within the
                ' payment term, and 0 after it.
                If intLoopIndex = 1 Then
                    dblClawBackCommBOY = IIf(intPPTerm = 5, IIf(strPremiumMode = "Y", 0.05, 0.03), 0.027)
                ElseIf intLoopIndex = 2 Then
                    dblClawBackCommBOY = IIf(intPPTerm = 5, 0.03, 0)
                ElseIf intLoopIndex > 2 Then
                    dblClawBackCommBOY = IIf(intLoopIndex > intPPTerm, 0, IIf(strPremiumMode = "Y", 0.03, 0.02))
                End If

                ' Commission is taken only on instalments actually paid this month. Example: 10000
                ' at 5% gives 500, while a non-paying month gives 0 whatever the rate.
                dblClawBackCommAPW = strModalPremiumFirstYear * dblClawBackCommBOY
                ' This running total for the year is read into dblYearCommission after the months
                ' end.
                dblTotalCommPaid = dblTotalCommPaid + dblClawBackCommAPW
                ' dblTopupAmt is not assigned in this method, so it is 0. The top-up commission,
                ' net top-up and their totals therefore all stay 0.
                dblTopupRnwlComAmt = dblGrowthRateFVAY * dblTopupAmt
                dblTotTopupRnwlComAmt = dblTotTopupRnwlComAmt + dblTopupRnwlComAmt
                ' Commission is deducted grossed up by dblIBA; the PW1 variant deducts it
                ' unloaded. Example: 100000 with 5000 commission gives 100000 - 5000 * 1.1236
                ' = 94382, against 95000 for PW1.
                dblNetPremium = strModalPremiumFirstYear - dblClawBackCommAPW * (1 + dblIBA)
                dblNetPremiumPW1 = strModalPremiumFirstYear - dblClawBackCommAPW
                ' This yearly sum of the loaded net premium is read into dblYearNetPremium once
                ' the 12 months are done.
                dblTotNetPremium = dblTotNetPremium + dblNetPremium
                dblNetTopup = dblTopupAmt - dblTopupRnwlComAmt * (1 + dblIBA)
                dblNetTopupPW1 = dblTopupAmt - dblTopupRnwlComAmt
                dblTotNetTopup = dblTotNetTopup + dblNetTopup
                ' No additional death benefit is assigned here, so the total death benefit equals
                ' EbiInput.DeathBenefit in every month.
                dblDeathBenefitTotal = DeathBenefit + dblAddDeathBenefit

                dblFund1Share = dblShare13
                dblFund2Share = dblShare12
                dblFund3Share = dblShare10 + dblShare03 + dblShare02 + dblShare11 + dblShare08 + dblShare01 + dblShare07
                dblFund4Share = dblShare09
                dblFund5Share = dblShare04 + dblShare05 + dblShare06
                ' All net premium goes to fund 3; the shares above do not affect allocation.
                dblFund1Alloc = 0
                dblFund2Alloc = 0
                dblFund3Alloc = 1
                dblFund4Alloc = 0
                dblFund5Alloc = 0

                '---------- GROWTH AT 10% ----------
                dblFund1Prem = dblFund1Alloc * (dblNetPremium + dblNetTopup)
                dblFund1PremPW1 = dblFund1Alloc * (dblNetPremiumPW1 + dblNetTopupPW1)
                If intLoopIndex <= intFund1Term Then
                    dblOpenNavF1At10 = dblNavF1At10
                    ' Annual growth is converted to a monthly factor: 1.1 ^ (1/12) is about
                    ' 1.007974, so a NAV of 10 grows to about 10.0797 before charges.
                    dblGrownNavF1At10 = dblOpenNavF1At10 * (1 + dblGrowthRateBasic) ^ (1 / 12)
                    dblFMCAmtF1At10 = dblGrownNavF1At10 * dblFund1FMC
                    dblOthAmtF1At10 = dblGrownNavF1At10 * dblFund1OthCharge
                    dblChargesF1At10 = dblFMCAmtF1At10 + dblOthAmtF1At10
                    ' The full-charge close takes the charges plus a 0.1236 loading on them, the
                    ' same formula traced with numbers for fund 3.
                    dblCloseNavF1At10 = dblGrownNavF1At10 - dblChargesF1At10 * 0.1236 - dblChargesF1At10
                    ' The closing NAV is stored back into dblNavF1At10, so it becomes next month's
                    ' opening NAV.
                    dblNavF1At10 = dblCloseNavF1At10
                    dblOpenNavF1At10PW1 = dblNavF1At10PW1
                    dblGrownNavF1At10PW1 = dblOpenNavF1At10PW1 * (1 + dblGrowthRateBasic) ^ (1 / 12)
                    dblFMCAmtF1At10PW1 = dblGrownNavF1At10PW1 * dblFund1FMC
                    ' The PW1 track drops the other charge and the loading on charges, so its
                    ' NAV falls only by the FMC.
                    dblOthAmtF1At10PW1 = 0
                    dblChargesF1At10PW1 = dblFMCAmtF1At10PW1 + dblOthAmtF1At10PW1
                    dblCloseNavF1At10PW1 = dblGrownNavF1At10PW1 - dblChargesF1At10PW1
                    dblNavF1At10PW1 = dblCloseNavF1At10PW1
                Else
                    ' A closed fund gets an opening NAV of 0, which makes its value 0. That makes
                    ' its deduction 0, so the zero test skips the division by this NAV.
                    dblOpenNavF1At10 = 0
                    dblOpenNavF1At10PW1 = 0
                End If
                If intLoopIndex <= intFund1Term Then
                    ' Units are bought at the opening NAV, which is the previous month's
                    ' closing NAV, and added to last month's closing units. Both the NAV
                    ' branch and this branch use the same term test, so the division only runs
                    ' when the opening NAV was set from a live fund. Example: a net premium of
                    ' 94382 at NAV 10 buys 9438.2 units.
                    dblUnitsF1At10 = dblFund1Prem / dblOpenNavF1At10 + dblClosingUnitsF1At10
                    dblUnitsF1At10PW1 = dblFund1PremPW1 / dblOpenNavF1At10PW1 + dblClosingUnitsF1At10PW1
                Else
                    ' With units at 0, the closing units for the month also end at 0, so a closed
                    ' fund carries nothing forward.
                    dblUnitsF1At10 = 0
                    dblUnitsF1At10PW1 = 0
                End If
                ' Fund value is measured at the opening NAV, so deductions are apportioned by
                ' start-of-month values.
                dblValueF1At10 = dblUnitsF1At10 * dblOpenNavF1At10
                dblValueF1At10PW1 = dblUnitsF1At10PW1 * dblOpenNavF1At10PW1

                ' Fund 2 repeats fund 1 step for step with its own variables. With allocation and
                ' term both 0, only the Else branches run and its value stays 0.
                dblFund2Prem = dblFund2Alloc * (dblNetPremium + dblNetTopup)
                dblFund2PremPW1 = dblFund2Alloc * (dblNetPremiumPW1 + dblNetTopupPW1)
                If intLoopIndex <= intFund2Term Then
                    dblOpenNavF2At10 = dblNavF2At10
                    dblGrownNavF2At10 = dblOpenNavF2At10 * (1 + dblGrowthRateBasic) ^ (1 / 12)
                    dblFMCAmtF2At10 = dblGrownNavF2At10 * dblFund2FMC
                    dblOthAmtF2At10 = dblGrownNavF2At10 * dblFund2OthCharge
                    dblChargesF2At10 = dblFMCAmtF2At10 + dblOthAmtF2At10
                    dblCloseNavF2At10 = dblGrownNavF2At10 - dblChargesF2At10 * 0.1236 - dblChargesF2At10
                    dblNavF2At10 = dblCloseNavF2At10
                    dblOpenNavF2At10PW1 = dblNavF2At10PW1
                    dblGrownNavF2At10PW1 = dblOpenNavF2At10PW1 * (1 + dblGrowthRateBasic) ^ (1 / 12)
                    dblFMCAmtF2At10PW1 = dblGrownNavF2At10PW1 * dblFund2FMC
                    dblOthAmtF2At10PW1 = 0
                    dblChargesF2At10PW1 = dblFMCAmtF2At10PW1 + dblOthAmtF2At10PW1
                    dblCloseNavF2At10PW1 = dblGrownNavF2At10PW1 - dblChargesF2At10PW1
                    dblNavF2At10PW1 = dblCloseNavF2At10PW1
                Else
                    dblOpenNavF2At10 = 0
                    dblOpenNavF2At10PW1 = 0
                End If
                If intLoopIndex <= intFund2Term Then
                    dblUnitsF2At10 = dblFund2Prem / dblOpenNavF2At10 + dblClosingUnitsF2At10
                    dblUnitsF2At10PW1 = dblFund2PremPW1 / dblOpenNavF2At10PW1 + dblClosingUnitsF2At10PW1
                Else
                    dblUnitsF2At10 = 0
                    dblUnitsF2At10PW1 = 0
                End If
                dblValueF2At10 = dblUnitsF2At10 * dblOpenNavF2At10
                dblValueF2At10PW1 = dblUnitsF2At10PW1 * dblOpenNavF2At10PW1

                ' With allocation 1, fund 3 receives the whole net premium plus net top-up.
                ' Example: a yearly instalment of 100000 with 5% commission gives 94382 on the
                ' full-charge track and 95000 on PW1.
                dblFund3Prem = dblFund3Alloc * (dblNetPremium + dblNetTopup)
                dblFund3PremPW1 = dblFund3Alloc * (dblNetPremiumPW1 + dblNetTopupPW1)
                If intLoopIndex <= intFund3Term Then
                    ' dblNavF3At10 runs on unbroken across months and years. The opening NAV is
                    ' therefore always the previous month's closing NAV, starting from 10 in year
                    ' 1.
                    dblOpenNavF3At10 = dblNavF3At10
                    dblGrownNavF3At10 = dblOpenNavF3At10 * (1 + dblGrowthRateBasic) ^ (1 / 12)
                    dblFMCAmtF3At10 = dblGrownNavF3At10 * dblFund3FMC
                    dblOthAmtF3At10 = dblGrownNavF3At10 * dblFund3OthCharge
                    dblChargesF3At10 = dblFMCAmtF3At10 + dblOthAmtF3At10
                    ' Charges are taken from the NAV together with a 0.1236 loading on them.
                    ' Worked example for month 1 at 10%: open 10, grown 10.07974, FMC
                    ' 0.011331, other 0.004197, charges 0.015528, close 10.07974 - 0.015528 *
                    ' 1.1236 = about 10.06229.
                    dblCloseNavF3At10 = dblGrownNavF3At10 - dblChargesF3At10 * 0.1236 - dblChargesF3At10
                    dblNavF3At10 = dblCloseNavF3At10
                    ' The PW1 NAV follows its own chain, so its opening NAV is the previous PW1
                    ' close and never the full-charge one.
                    dblOpenNavF3At10PW1 = dblNavF3At10PW1
                    dblGrownNavF3At10PW1 = dblOpenNavF3At10PW1 * (1 + dblGrowthRateBasic) ^ (1 / 12)
                    dblFMCAmtF3At10PW1 = dblGrownNavF3At10PW1 * dblFund3FMC
                    dblOthAmtF3At10PW1 = 0
                    dblChargesF3At10PW1 = dblFMCAmtF3At10PW1 + dblOthAmtF3At10PW1
                    ' For month 1 at 10%, the PW1 close is 10.07974 - 0.011331, about 10.06841.
                    ' That is a little above the full-charge close of about 10.06229.
                    dblCloseNavF3At10PW1 = dblGrownNavF3At10PW1 - dblChargesF3At10PW1
                    dblNavF3At10PW1 = dblCloseNavF3At10PW1
                Else
                    ' From year 11 the fund 3 NAV is no longer advanced. Its units and value then
                    ' become 0, along with any switch bought into it.
                    dblOpenNavF3At10 = 0
                    dblOpenNavF3At10PW1 = 0
                End If
                If intLoopIndex <= intFund3Term Then
                    ' Fund 3 also buys units with its share of the switch amount set at the
                    ' end of the previous month. The switch amount is reset to the loyalty
                    ' value in months 1 to 11, so only a month-12 amount can carry into month
                    ' 1 of the next year.
                    dblUnitsF3At10 = (dblFund3Prem + dblSwitchShareF3At10 * dblSwitchAmtAt10) / dblOpenNavF3At10 + dblClosingUnitsF3At10
                    ' Example: a PW1 net premium of 95000 at NAV 10 buys 9500 units in month 1.
                    dblUnitsF3At10PW1 = (dblFund3PremPW1 + dblSwitchShareF3At10PW1 * dblSwitchAmtAt10PW1) / dblOpenNavF3At10PW1 + dblClosingUnitsF3At10PW1
                Else
                    dblUnitsF3At10 = 0
                    dblUnitsF3At10PW1 = 0
                End If
                ' The value at the opening NAV equals the net premium plus last month's closing
                ' value. With the other funds empty and no top-up, it matches dblTotFundAt10 while
                ' fund 3 is live, so fund 3 bears the whole deduction.
                dblValueF3At10 = dblUnitsF3At10 * dblOpenNavF3At10
                dblValueF3At10PW1 = dblUnitsF3At10PW1 * dblOpenNavF3At10PW1

                ' Fund 4 follows the same steps with its own loading constant and a switch share.
                ' Its term is 0, so only the Else branches run.
                dblFund4Prem = dblFund4Alloc * (dblNetPremium + dblNetTopup)
                dblFund4PremPW1 = dblFund4Alloc * (dblNetPremiumPW1 + dblNetTopupPW1)
                If intLoopIndex <= intFund4Term Then
                    dblOpenNavF4At10 = dblNavF4At10
                    dblGrownNavF4At10 = dblOpenNavF4At10 * (1 + dblGrowthRateBasic) ^ (1 / 12)
                    dblFMCAmtF4At10 = dblGrownNavF4At10 * dblFund4FMC
                    dblOthAmtF4At10 = dblGrownNavF4At10 * dblFund4OthCharge
                    dblChargesF4At10 = dblFMCAmtF4At10 + dblOthAmtF4At10
                    ' Fund 4 uses its own loading constant on charges. The same constant
                    ' appears in the GST-on-FMC sums at 623 and 935, so all three must change
                    ' together.
                    dblCloseNavF4At10 = dblGrownNavF4At10 - dblChargesF4At10 * 0.22247999999999998 - dblChargesF4At10
                    dblNavF4At10 = dblCloseNavF4At10
                    dblOpenNavF4At10PW1 = dblNavF4At10PW1
                    dblGrownNavF4At10PW1 = dblOpenNavF4At10PW1 * (1 + dblGrowthRateBasic) ^ (1 / 12)
                    dblFMCAmtF4At10PW1 = dblGrownNavF4At10PW1 * dblFund4FMC
                    dblOthAmtF4At10PW1 = 0
                    dblChargesF4At10PW1 = dblFMCAmtF4At10PW1 + dblOthAmtF4At10PW1
                    dblCloseNavF4At10PW1 = dblGrownNavF4At10PW1 - dblChargesF4At10PW1
                    dblNavF4At10PW1 = dblCloseNavF4At10PW1
                Else
                    dblOpenNavF4At10 = 0
                    dblOpenNavF4At10PW1 = 0
                End If
                If intLoopIndex <= intFund4Term Then
                    dblUnitsF4At10 = (dblFund4Prem + dblSwitchShareF4At10 * dblSwitchAmtAt10) / dblOpenNavF4At10 + dblClosingUnitsF4At10
                    dblUnitsF4At10PW1 = (dblFund4PremPW1 + dblSwitchShareF4At10PW1 * dblSwitchAmtAt10PW1) / dblOpenNavF4At10PW1 + dblClosingUnitsF4At10PW1
                Else
                    dblUnitsF4At10 = 0
                    dblUnitsF4At10PW1 = 0
                End If
                dblValueF4At10 = dblUnitsF4At10 * dblOpenNavF4At10
                dblValueF4At10PW1 = dblUnitsF4At10PW1 * dblOpenNavF4At10PW1

                ' Fund 5 buys units from premium only, with no switch share. Its term is 0, so its
                ' value stays 0.
                dblFund5Prem = dblFund5Alloc * (dblNetPremium + dblNetTopup)
                dblFund5PremPW1 = dblFund5Alloc * (dblNetPremiumPW1 + dblNetTopupPW1)
                If intLoopIndex <= intFund5Term Then
                    dblOpenNavF5At10 = dblNavF5At10
                    dblGrownNavF5At10 = dblOpenNavF5At10 * (1 + dblGrowthRateBasic) ^ (1 / 12)
                    dblFMCAmtF5At10 = dblGrownNavF5At10 * dblFund5FMC
                    dblOthAmtF5At10 = dblGrownNavF5At10 * dblFund5OthCharge
                    dblChargesF5At10 = dblFMCAmtF5At10 + dblOthAmtF5At10
                    dblCloseNavF5At10 = dblGrownNavF5At10 - dblChargesF5At10 * 0.1236 - dblChargesF5At10
                    dblNavF5At10 = dblCloseNavF5At10
                    dblOpenNavF5At10PW1 = dblNavF5At10PW1
                    dblGrownNavF5At10PW1 = dblOpenNavF5At10PW1 * (1 + dblGrowthRateBasic) ^ (1 / 12)
                    dblFMCAmtF5At10PW1 = dblGrownNavF5At10PW1 * dblFund5FMC
                    dblOthAmtF5At10PW1 = 0
                    dblChargesF5At10PW1 = dblFMCAmtF5At10PW1 + dblOthAmtF5At10PW1
                    dblCloseNavF5At10PW1 = dblGrownNavF5At10PW1 - dblChargesF5At10PW1
                    dblNavF5At10PW1 = dblCloseNavF5At10PW1
                Else
                    dblOpenNavF5At10 = 0
                    dblOpenNavF5At10PW1 = 0
                End If
                If intLoopIndex <= intFund5Term Then
                    dblUnitsF5At10 = dblFund5Prem / dblOpenNavF5At10 + dblClosingUnitsF5At10
                    dblUnitsF5At10PW1 = dblFund5PremPW1 / dblOpenNavF5At10PW1 + dblClosingUnitsF5At10PW1
                Else
                    dblUnitsF5At10 = 0
                    dblUnitsF5At10PW1 = 0
                End If
                dblValueF5At10 = dblUnitsF5At10 * dblOpenNavF5At10
                dblValueF5At10PW1 = dblUnitsF5At10PW1 * dblOpenNavF5At10PW1

                'Mortality and policy charges at 10%
                dblTotFundAt10 = dblNetPremium + dblPrevFundAt10
                ' The PW1 total uses the unloaded net premium. It only serves as the divisor for
                ' the PW1 fee deductions.
                dblTotFundAt10PW1 = dblNetPremiumPW1 + dblPrevFundAt10PW1
                ' Sum at risk is the death benefit less the fund, plus the loaded policy fee,
                ' floored at 0 so a large fund never produces a negative charge.
                dblSumAtRiskAt10 = Max(0, dblDeathBenefitTotal - dblTotFundAt10 + dblPolFee * (1 + dblIBA))
                ' The base rate is per 1000 of sum at risk per year, so dividing by 12000
                ' gives a monthly charge. Example: rate 1.2 on a sum at risk of 1000000 gives
                ' 100 a month.
                dblMortalityChargeAt10 = dblBaseMortalityCharge * dblSumAtRiskAt10 / 12000

                ' Policy fee plus mortality, loaded by dblIBA, is charged to each fund in
                ' proportion to that fund's share of the total fund, then converted to units
                ' at the opening NAV. The zero test skips the unit division for funds with no
                ' value, whose opening NAV can be 0. The PW1 lines deduct only the policy fee,
                ' with no mortality and no dblIBA loading.
                dblDeductF1At10 = (dblPolFee + dblMortalityChargeAt10) * (1 + dblIBA) * dblValueF1At10 / dblTotFundAt10
                ' A zero deduction happens when the fund's value is 0, and the zero test then
                ' avoids dividing by that fund's opening NAV, which may be 0.
                If dblDeductF1At10 = 0 Then
                    dblDeductUnitsF1At10 = 0
                Else
                    ' Deducted units are priced at the opening NAV, the same price at which this
                    ' month's units were bought.
                    dblDeductUnitsF1At10 = dblDeductF1At10 / dblOpenNavF1At10
                End If
                ' Closing units after deductions are both next month's starting units and the base
                ' of this month's charge and value totals.
                dblClosingUnitsF1At10 = dblUnitsF1At10 - dblDeductUnitsF1At10
                ' PW1 deducts only the policy fee, shared by value ratio with no dblIBA loading.
                dblDeductF1At10PW1 = dblPolFee * dblValueF1At10PW1 / dblTotFundAt10PW1
                If dblDeductF1At10PW1 = 0 Then
                    dblDeductUnitsF1At10PW1 = 0
                Else
                    dblDeductUnitsF1At10PW1 = dblDeductF1At10PW1 / dblOpenNavF1At10PW1
                End If
                dblClosingUnitsF1At10PW1 = dblUnitsF1At10PW1 - dblDeductUnitsF1At10PW1

                dblDeductF2At10 = (dblPolFee + dblMortalityChargeAt10) * (1 + dblIBA) * dblValueF2At10 / dblTotFundAt10
                If dblDeductF2At10 = 0 Then
                    dblDeductUnitsF2At10 = 0
                Else
                    dblDeductUnitsF2At10 = dblDeductF2At10 / dblOpenNavF2At10
                End If
                dblClosingUnitsF2At10 = dblUnitsF2At10 - dblDeductUnitsF2At10
                dblDeductF2At10PW1 = dblPolFee * dblValueF2At10PW1 / dblTotFundAt10PW1
                If dblDeductF2At10PW1 = 0 Then
                    dblDeductUnitsF2At10PW1 = 0
                Else
                    dblDeductUnitsF2At10PW1 = dblDeductF2At10PW1 / dblOpenNavF2At10PW1
                End If
                dblClosingUnitsF2At10PW1 = dblUnitsF2At10PW1 - dblDeductUnitsF2At10PW1

                ' For fund 3 in month 1, a fee of 300 and mortality of 90.60 give (300 + 90.60) *
                ' 1.1236, about 438.87. With the value ratio at 1, that is the whole deduction.
                dblDeductF3At10 = (dblPolFee + dblMortalityChargeAt10) * (1 + dblIBA) * dblValueF3At10 / dblTotFundAt10
                If dblDeductF3At10 = 0 Then
                    dblDeductUnitsF3At10 = 0
                Else
                    ' At the opening NAV of 10, that deduction is about 43.89 units.
                    dblDeductUnitsF3At10 = dblDeductF3At10 / dblOpenNavF3At10
                End If
                ' 9438.2 - 43.89 leaves about 9394.31 units at the end of month 1.
                dblClosingUnitsF3At10 = dblUnitsF3At10 - dblDeductUnitsF3At10
                ' On PW1 in month 1, the fee of 300 alone is deducted: 30 units at NAV 10, which
                ' leaves 9470.
                dblDeductF3At10PW1 = dblPolFee * dblValueF3At10PW1 / dblTotFundAt10PW1
                If dblDeductF3At10PW1 = 0 Then
                    dblDeductUnitsF3At10PW1 = 0
                Else
                    dblDeductUnitsF3At10PW1 = dblDeductF3At10PW1 / dblOpenNavF3At10PW1
                End If
                dblClosingUnitsF3At10PW1 = dblUnitsF3At10PW1 - dblDeductUnitsF3At10PW1

                dblDeductF4At10 = (dblPolFee + dblMortalityChargeAt10) * (1 + dblIBA) * dblValueF4At10 / dblTotFundAt10
                If dblDeductF4At10 = 0 Then
                    dblDeductUnitsF4At10 = 0
                Else
                    dblDeductUnitsF4At10 = dblDeductF4At10 / dblOpenNavF4At10
                End If
                dblClosingUnitsF4At10 = dblUnitsF4At10 - dblDeductUnitsF4At10
                dblDeductF4At10PW1 = dblPolFee * dblValueF4At10PW1 / dblTotFundAt10PW1
                If dblDeductF4At10PW1 = 0 Then
                    dblDeductUnitsF4At10PW1 = 0
                Else
                    dblDeductUnitsF4At10PW1 = dblDeductF4At10PW1 / dblOpenNavF4At10PW1
                End If
                dblClosingUnitsF4At10PW1 = dblUnitsF4At10PW1 - dblDeductUnitsF4At10PW1

                dblDeductF5At10 = (dblPolFee + dblMortalityChargeAt10) * (1 + dblIBA) * dblValueF5At10 / dblTotFundAt10
                If dblDeductF5At10 = 0 Then
                    dblDeductUnitsF5At10 = 0
                Else
                    dblDeductUnitsF5At10 = dblDeductF5At10 / dblOpenNavF5At10
                End If
                dblClosingUnitsF5At10 = dblUnitsF5At10 - dblDeductUnitsF5At10
                dblDeductF5At10PW1 = dblPolFee * dblValueF5At10PW1 / dblTotFundAt10PW1
                If dblDeductF5At10PW1 = 0 Then
                    dblDeductUnitsF5At10PW1 = 0
                Else
                    dblDeductUnitsF5At10PW1 = dblDeductF5At10PW1 / dblOpenNavF5At10PW1
                End If
                dblClosingUnitsF5At10PW1 = dblUnitsF5At10PW1 - dblDeductUnitsF5At10PW1

                ' The monthly mortality charges are summed into the year's mortality figure.
                dblTotMortalityAt10 = dblTotMortalityAt10 + dblMortalityChargeAt10
                ' dblIBA is charged on mortality, on the commission deducted this month, on
                ' top-up commission and on the policy fee.
                dblGSTOnChargesAt10 = dblIBA * dblMortalityChargeAt10 + dblIBA * (dblClawBackCommAPW + dblTopupRnwlComAmt + dblPolFee)
                ' Per-unit charges times closing units give the charge amounts in money, and
                ' the 0.1236 rate is applied to them. Example: 9438 units * 0.015528 * 0.1236
                ' is about 18.11.
                dblGSTOnFMCAt10 = dblClosingUnitsF1At10 * (dblChargesF1At10 * 0.1236) + dblClosingUnitsF2At10 * (dblChargesF2At10 * 0.1236) + dblClosingUnitsF3At10 * (dblChargesF3At10 * 0.1236) + dblClosingUnitsF4At10 * (dblChargesF4At10 * 0.22247999999999998) + dblClosingUnitsF5At10 * (dblChargesF5At10 * 0.1236)
                ' Month 1 example: 0.1236 * 90.60 + 0.1236 * (5000 + 300) is about 666.28. Adding
                ' about 18.03 on fund charges gives about 684.31 for the month.
                dblGSTAt10 = dblGSTOnChargesAt10 + dblGSTOnFMCAt10
                dblTotGSTAt10 = dblTotGSTAt10 + dblGSTAt10
                ' FMC in money is the per-unit FMC on the grown NAV times the closing units.
                ' Example: 9394.31 * 0.011331 is about 106.45.
                dblFMCAt10 = dblFMCAmtF1At10 * dblClosingUnitsF1At10 + dblFMCAmtF2At10 * dblClosingUnitsF2At10 + dblFMCAmtF3At10 * dblClosingUnitsF3At10 + dblFMCAmtF4At10 * dblClosingUnitsF4At10 + dblFMCAmtF5At10 * dblClosingUnitsF5At10
                dblTotFMCAt10 = dblFMCAt10 + dblTotFMCAt10
                ' Example: 9394.31 * 0.004197 gives about 39.43 of other charges in month 1.
                dblOthChargeAt10 = dblOthAmtF1At10 * dblClosingUnitsF1At10 + dblOthAmtF2At10 * dblClosingUnitsF2At10 + dblOthAmtF3At10 * dblClosingUnitsF3At10 + dblOthAmtF4At10 * dblClosingUnitsF4At10 + dblOthAmtF5At10 * dblClosingUnitsF5At10
                dblTotOthChargeAt10 = dblOthChargeAt10 + dblTotOthChargeAt10
                ' The month-end value uses the closing NAV. Example: 9394.31 * 10.06229 is about
                ' 94528, which becomes next month's dblPrevFundAt10.
                dblFundValueAt10 = dblClosingUnitsF1At10 * dblCloseNavF1At10 + dblClosingUnitsF2At10 * dblCloseNavF2At10 + dblClosingUnitsF3At10 * dblCloseNavF3At10 + dblClosingUnitsF4At10 * dblCloseNavF4At10 + dblClosingUnitsF5At10 * dblCloseNavF5At10
                ' PW1 example: 9470 * 10.06841 is about 95348.
                dblFundValueAt10PW1 = dblClosingUnitsF1At10PW1 * dblCloseNavF1At10PW1 + dblClosingUnitsF2At10PW1 * dblCloseNavF2At10PW1 + dblClosingUnitsF3At10PW1 * dblCloseNavF3At10PW1 + dblClosingUnitsF4At10PW1 * dblCloseNavF4At10PW1 + dblClosingUnitsF5At10PW1 * dblCloseNavF5At10PW1
                ' Quarter-end fund values are summed from year 9 on. These sums are not reset
                ' each year, so by month 12 of year 10 they hold eight quarter-end values.
                If intLoopIndex > 8 And i Mod 3 = 0 Then
                    dblQtrFundAt10 = dblQtrFundAt10 + dblFundValueAt10
                    dblQtrFundAt10PW1 = dblQtrFundAt10PW1 + dblFundValueAt10PW1
                End If

                ' The per-fund month-end values feed only the switch shares and switch amounts
                ' below.
                dblFundValF1At10 = dblClosingUnitsF1At10 * dblCloseNavF1At10
                dblFundValF2At10 = dblClosingUnitsF2At10 * dblCloseNavF2At10
                dblFundValF3At10 = dblClosingUnitsF3At10 * dblCloseNavF3At10
                dblFundValF4At10 = dblClosingUnitsF4At10 * dblCloseNavF4At10
                dblFundValF1At10PW1 = dblClosingUnitsF1At10PW1 * dblCloseNavF1At10PW1
                dblFundValF2At10PW1 = dblClosingUnitsF2At10PW1 * dblCloseNavF2At10PW1
                dblFundValF3At10PW1 = dblClosingUnitsF3At10PW1 * dblCloseNavF3At10PW1
                dblFundValF4At10PW1 = dblClosingUnitsF4At10PW1 * dblCloseNavF4At10PW1

                ' Switch shares split a switch amount between funds 3 and 4 in proportion to
                ' their current values. They are forced to 0 when fund 3 is closed or both
                ' values are zero, which keeps the divisions below from dividing by zero.
                If dblOpenNavF3At10 = 0 Or dblFundValF3At10 + dblFundValF4At10 = 0 Then
                    dblSwitchShareF3At10 = 0
                    dblSwitchShareF4At10 = 0
                Else
                    ' Example: fund 3 worth 94528 and fund 4 worth 0 give shares of 1 and 0, so a
                    ' switch goes wholly to fund 3.
                    dblSwitchShareF3At10 = dblFundValF3At10 / (dblFundValF3At10 + dblFundValF4At10)
                    dblSwitchShareF4At10 = dblFundValF4At10 / (dblFundValF3At10 + dblFundValF4At10)
                End If
                If dblOpenNavF3At10PW1 = 0 Or dblFundValF3At10PW1 + dblFundValF4At10PW1 = 0 Then
                    dblSwitchShareF3At10PW1 = 0
                    dblSwitchShareF4At10PW1 = 0
                Else
                    dblSwitchShareF3At10PW1 = dblFundValF3At10PW1 / (dblFundValF3At10PW1 + dblFundValF4At10PW1)
                    dblSwitchShareF4At10PW1 = dblFundValF4At10PW1 / (dblFundValF3At10PW1 + dblFundValF4At10PW1)
                End If

                'Loyalty addition at 10%
                If i = 12 Then
                    ' Only year 10 computes loyalty in this branch. In month 12 of other years,
                    ' dblLoyaltyAt10 still holds the 0 set in month 11, so the switch amount is
                    ' the named fund value or 0.
                    If intLoopIndex = 10 Then
                        ' Loyalty is 2% of the average of the eight quarter-end values from
                        ' years 9 and 10. Example: quarter-ends averaging 500000 give 10000,
                        ' credited at month 12 of year 10 only.
                        dblLoyaltyAt10 = dblLoyaltyRate * (dblQtrFundAt10 / 8)
                        dblLoyaltyAt10PW1 = dblLoyaltyRate * (dblQtrFundAt10PW1 / 8)
                        ' The year-10 switch amount is bought as fund 3 units only if fund 3 is
                        ' still live next month. The loyalty itself also enters the previous-month
                        ' fund below.
                        dblSwitchAmtAt10 = dblLoyaltyAt10 + dblFundValF2At10
                        dblSwitchAmtAt10PW1 = dblLoyaltyAt10PW1 + dblFundValF2At10PW1
                    ElseIf intLoopIndex = 5 Then
                        ' In year 5 the switch amount is fund 1's value, which stays 0 because
                        ' fund 1 never receives premium.
                        dblSwitchAmtAt10 = dblLoyaltyAt10 + dblFundValF1At10
                        dblSwitchAmtAt10PW1 = dblLoyaltyAt10PW1 + dblFundValF1At10PW1
                    ElseIf intLoopIndex = 10 Then
                        dblSwitchAmtAt10 = dblLoyaltyAt10 + dblFundValF2At10
                        dblSwitchAmtAt10PW1 = dblLoyaltyAt10PW1 + dblFundValF2At10PW1
                    Else
                        dblSwitchAmtAt10 = dblLoyaltyAt10
                        dblSwitchAmtAt10PW1 = dblLoyaltyAt10PW1
                    End If
                Else
                    dblLoyaltyAt10 = 0
                    dblLoyaltyAt10PW1 = 0
                    dblSwitchAmtAt10 = dblLoyaltyAt10
                    dblSwitchAmtAt10PW1 = dblLoyaltyAt10PW1
                End If
                ' At the last month of the term, the PW1 loyalty is recomputed and added to
                ' the PW1 fund value. This maturity figure is the final inflow of the cash
                ' flows.
                If i = 12 And intLoopIndex = intTerm Then
                    ' This is the same formula as the year-10 loyalty. For a 10-year term it gives
                    ' the same figure; for any other term the last year's rate is 0, and the
                    ' maturity is just the PW1 month-end value.
                    dblLoyaltyAt10PW1 = dblLoyaltyRate * dblQtrFundAt10PW1 / 8
                    ' Only the PW1 track supplies the maturity inflow used as the final IRR cash
                    ' flow.
                    dblMaturityAt10PW1 = dblLoyaltyAt10PW1 + dblFundValueAt10PW1
                End If
                ' The month-end value plus any loyalty becomes the base of next month's total
                ' fund. Loyalty credited at month 12 therefore lowers the next month's sum at
                ' risk and enters the deduction ratio.
                dblPrevFundAt10 = dblLoyaltyAt10 + dblFundValueAt10
                dblPrevFundAt10PW1 = dblLoyaltyAt10PW1 + dblFundValueAt10PW1
                ' The loyalty credited this month is added to the year's total, which is non-zero
                ' only for year 10.
                dblTotLoyaltyAt10 = dblLoyaltyAt10 + dblTotLoyaltyAt10

                '---------- GROWTH AT 6% ----------
                dblFund1Prem = dblFund1Alloc * (dblNetPremium + dblNetTopup)
                dblFund1PremPW1 = dblFund1Alloc * (dblNetPremiumPW1 + dblNetTopupPW1)
                If intLoopIndex <= intFund1Term Then
                    dblOpenNavF1At6 = dblNavF1At6
                    ' The 6% projection mirrors the 10% one step for step with
                    ' dblGrowthRatePrepaidFVAY. Any formula change above needs the same change
                    ' here.
                    dblGrownNavF1At6 = dblOpenNavF1At6 * (1 + dblGrowthRatePrepaidFVAY) ^ (1 / 12)
                    dblFMCAmtF1At6 = dblGrownNavF1At6 * dblFund1FMC
                    dblOthAmtF1At6 = dblGrownNavF1At6 * dblFund1OthCharge
                    dblChargesF1At6 = dblFMCAmtF1At6 + dblOthAmtF1At6
                    ' The full-charge close at 6% keeps the same 0.1236 loading as at 10%.
                    dblCloseNavF1At6 = dblGrownNavF1At6 - dblChargesF1At6 * 0.1236 - dblChargesF1At6
                    dblNavF1At6 = dblCloseNavF1At6
                    dblOpenNavF1At6PW1 = dblNavF1At6PW1
                    dblGrownNavF1At6PW1 = dblOpenNavF1At6PW1 * (1 + dblGrowthRatePrepaidFVAY) ^ (1 / 12)
                    dblFMCAmtF1At6PW1 = dblGrownNavF1At6PW1 * dblFund1FMC
                    dblOthAmtF1At6PW1 = 0
                    dblChargesF1At6PW1 = dblFMCAmtF1At6PW1 + dblOthAmtF1At6PW1
                    dblCloseNavF1At6PW1 = dblGrownNavF1At6PW1 - dblChargesF1At6PW1
                    dblNavF1At6PW1 = dblCloseNavF1At6PW1
                Else
                    ' As at 10%, a closed fund's opening NAV of 0 zeroes its value and skips the
                    ' unit division.
                    dblOpenNavF1At6 = 0
                    dblOpenNavF1At6PW1 = 0
                End If
                If intLoopIndex <= intFund1Term Then
                    dblUnitsF1At6 = dblFund1Prem / dblOpenNavF1At6 + dblClosingUnitsF1At6
                    dblUnitsF1At6PW1 = dblFund1PremPW1 / dblOpenNavF1At6PW1 + dblClosingUnitsF1At6PW1
                Else
                    dblUnitsF1At6 = 0
                    dblUnitsF1At6PW1 = 0
                End If
                dblValueF1At6 = dblUnitsF1At6 * dblOpenNavF1At6
                dblValueF1At6PW1 = dblUnitsF1At6PW1 * dblOpenNavF1At6PW1

                ' Fund 2 at 6% runs only its Else branches, since its term is 0.
                dblFund2Prem = dblFund2Alloc * (dblNetPremium + dblNetTopup)
                dblFund2PremPW1 = dblFund2Alloc * (dblNetPremiumPW1 + dblNetTopupPW1)
                If intLoopIndex <= intFund2Term Then
                    dblOpenNavF2At6 = dblNavF2At6
                    dblGrownNavF2At6 = dblOpenNavF2At6 * (1 + dblGrowthRatePrepaidFVAY) ^ (1 / 12)
                    dblFMCAmtF2At6 = dblGrownNavF2At6 * dblFund2FMC
                    dblOthAmtF2At6 = dblGrownNavF2At6 * dblFund2OthCharge
                    dblChargesF2At6 = dblFMCAmtF2At6 + dblOthAmtF2At6
                    dblCloseNavF2At6 = dblGrownNavF2At6 - dblChargesF2At6 * 0.1236 - dblChargesF2At6
                    dblNavF2At6 = dblCloseNavF2At6
                    dblOpenNavF2At6PW1 = dblNavF2At6PW1
                    dblGrownNavF2At6PW1 = dblOpenNavF2At6PW1 * (1 + dblGrowthRatePrepaidFVAY) ^ (1 / 12)
                    dblFMCAmtF2At6PW1 = dblGrownNavF2At6PW1 * dblFund2FMC
                    dblOthAmtF2At6PW1 = 0
                    dblChargesF2At6PW1 = dblFMCAmtF2At6PW1 + dblOthAmtF2At6PW1
                    dblCloseNavF2At6PW1 = dblGrownNavF2At6PW1 - dblChargesF2At6PW1
                    dblNavF2At6PW1 = dblCloseNavF2At6PW1
                Else
                    dblOpenNavF2At6 = 0
                    dblOpenNavF2At6PW1 = 0
                End If
                If intLoopIndex <= intFund2Term Then
                    dblUnitsF2At6 = dblFund2Prem / dblOpenNavF2At6 + dblClosingUnitsF2At6
                    dblUnitsF2At6PW1 = dblFund2PremPW1 / dblOpenNavF2At6PW1 + dblClosingUnitsF2At6PW1
                Else
                    dblUnitsF2At6 = 0
                    dblUnitsF2At6PW1 = 0
                End If
                dblValueF2At6 = dblUnitsF2At6 * dblOpenNavF2At6
                dblValueF2At6PW1 = dblUnitsF2At6PW1 * dblOpenNavF2At6PW1

                ' Fund 3 at 6% receives the same net premium as at 10%, for example 94382 in month
                ' 1 of a yearly-mode year 1.
                dblFund3Prem = dblFund3Alloc * (dblNetPremium + dblNetTopup)
                dblFund3PremPW1 = dblFund3Alloc * (dblNetPremiumPW1 + dblNetTopupPW1)
                If intLoopIndex <= intFund3Term Then
                    dblOpenNavF3At6 = dblNavF3At6
                    dblGrownNavF3At6 = dblOpenNavF3At6 * (1 + dblGrowthRatePrepaidFVAY) ^ (1 / 12)
                    dblFMCAmtF3At6 = dblGrownNavF3At6 * dblFund3FMC
                    dblOthAmtF3At6 = dblGrownNavF3At6 * dblFund3OthCharge
                    dblChargesF3At6 = dblFMCAmtF3At6 + dblOthAmtF3At6
                    ' Month 1 at 6%: the NAV grows from 10 to about 10.04868, charges are about
                    ' 0.015480, and the close is 10.04868 - 0.015480 * 1.1236, about 10.03128.
                    dblCloseNavF3At6 = dblGrownNavF3At6 - dblChargesF3At6 * 0.1236 - dblChargesF3At6
                    dblNavF3At6 = dblCloseNavF3At6
                    dblOpenNavF3At6PW1 = dblNavF3At6PW1
                    dblGrownNavF3At6PW1 = dblOpenNavF3At6PW1 * (1 + dblGrowthRatePrepaidFVAY) ^ (1 / 12)
                    dblFMCAmtF3At6PW1 = dblGrownNavF3At6PW1 * dblFund3FMC
                    dblOthAmtF3At6PW1 = 0
                    dblChargesF3At6PW1 = dblFMCAmtF3At6PW1 + dblOthAmtF3At6PW1
                    ' PW1 month 1 at 6%: 10.04868 - 0.011296 is about 10.03738.
                    dblCloseNavF3At6PW1 = dblGrownNavF3At6PW1 - dblChargesF3At6PW1
                    dblNavF3At6PW1 = dblCloseNavF3At6PW1
                Else
                    dblOpenNavF3At6 = 0
                    dblOpenNavF3At6PW1 = 0
                End If
                If intLoopIndex <= intFund3Term Then
                    ' Units at 6% add this track's own switch share times its own switch amount,
                    ' set at month 12 of the previous year.
                    dblUnitsF3At6 = (dblFund3Prem + dblSwitchShareF3At6 * dblSwitchAmtAt6) / dblOpenNavF3At6 + dblClosingUnitsF3At6
                    dblUnitsF3At6PW1 = (dblFund3PremPW1 + dblSwitchShareF3At6PW1 * dblSwitchAmtAt6PW1) / dblOpenNavF3At6PW1 + dblClosingUnitsF3At6PW1
                Else
                    dblUnitsF3At6 = 0
                    dblUnitsF3At6PW1 = 0
                End If
                dblValueF3At6 = dblUnitsF3At6 * dblOpenNavF3At6
                dblValueF3At6PW1 = dblUnitsF3At6PW1 * dblOpenNavF3At6PW1

                ' Fund 4 at 6% keeps its separate loading constant. With term 0 it stays empty.
                dblFund4Prem = dblFund4Alloc * (dblNetPremium + dblNetTopup)
                dblFund4PremPW1 = dblFund4Alloc * (dblNetPremiumPW1 + dblNetTopupPW1)
                If intLoopIndex <= intFund4Term Then
                    dblOpenNavF4At6 = dblNavF4At6
                    dblGrownNavF4At6 = dblOpenNavF4At6 * (1 + dblGrowthRatePrepaidFVAY) ^ (1 / 12)
                    dblFMCAmtF4At6 = dblGrownNavF4At6 * dblFund4FMC
                    dblOthAmtF4At6 = dblGrownNavF4At6 * dblFund4OthCharge
                    dblChargesF4At6 = dblFMCAmtF4At6 + dblOthAmtF4At6
                    dblCloseNavF4At6 = dblGrownNavF4At6 - dblChargesF4At6 * 0.22247999999999998 - dblChargesF4At6
                    dblNavF4At6 = dblCloseNavF4At6
                    dblOpenNavF4At6PW1 = dblNavF4At6PW1
                    dblGrownNavF4At6PW1 = dblOpenNavF4At6PW1 * (1 + dblGrowthRatePrepaidFVAY) ^ (1 / 12)
                    dblFMCAmtF4At6PW1 = dblGrownNavF4At6PW1 * dblFund4FMC
                    dblOthAmtF4At6PW1 = 0
                    dblChargesF4At6PW1 = dblFMCAmtF4At6PW1 + dblOthAmtF4At6PW1
                    dblCloseNavF4At6PW1 = dblGrownNavF4At6PW1 - dblChargesF4At6PW1
                    dblNavF4At6PW1 = dblCloseNavF4At6PW1
                Else
                    dblOpenNavF4At6 = 0
                    dblOpenNavF4At6PW1 = 0
                End If
                If intLoopIndex <= intFund4Term Then
                    dblUnitsF4At6 = (dblFund4Prem + dblSwitchShareF4At6 * dblSwitchAmtAt6) / dblOpenNavF4At6 + dblClosingUnitsF4At6
                    dblUnitsF4At6PW1 = (dblFund4PremPW1 + dblSwitchShareF4At6PW1 * dblSwitchAmtAt6PW1) / dblOpenNavF4At6PW1 + dblClosingUnitsF4At6PW1
                Else
                    dblUnitsF4At6 = 0
                    dblUnitsF4At6PW1 = 0
                End If
                dblValueF4At6 = dblUnitsF4At6 * dblOpenNavF4At6
                dblValueF4At6PW1 = dblUnitsF4At6PW1 * dblOpenNavF4At6PW1
                dblPrevUnitsF5At6 = dblClosingUnitsF5At6

                ' Fund 5 at 6% buys from premium only, and its term is 0.
                dblFund5Prem = dblFund5Alloc * (dblNetPremium + dblNetTopup)
                dblFund5PremPW1 = dblFund5Alloc * (dblNetPremiumPW1 + dblNetTopupPW1)
                If intLoopIndex <= intFund5Term Then
                    dblOpenNavF5At6 = dblNavF5At6
                    dblGrownNavF5At6 = dblOpenNavF5At6 * (1 + dblGrowthRatePrepaidFVAY) ^ (1 / 12)
                    dblFMCAmtF5At6 = dblGrownNavF5At6 * dblFund5FMC
                    dblOthAmtF5At6 = dblGrownNavF5At6 * dblFund5OthCharge
                    dblChargesF5At6 = dblFMCAmtF5At6 + dblOthAmtF5At6
                    dblCloseNavF5At6 = dblGrownNavF5At6 - dblChargesF5At6 * 0.1236 - dblChargesF5At6
                    dblNavF5At6 = dblCloseNavF5At6
                    dblOpenNavF5At6PW1 = dblNavF5At6PW1
                    dblGrownNavF5At6PW1 = dblOpenNavF5At6PW1 * (1 + dblGrowthRatePrepaidFVAY) ^ (1 / 12)
                    dblFMCAmtF5At6PW1 = dblGrownNavF5At6PW1 * dblFund5FMC
                    dblOthAmtF5At6PW1 = 0
                    dblChargesF5At6PW1 = dblFMCAmtF5At6PW1 + dblOthAmtF5At6PW1
                    dblCloseNavF5At6PW1 = dblGrownNavF5At6PW1 - dblChargesF5At6PW1
                    dblNavF5At6PW1 = dblCloseNavF5At6PW1
                Else
                    dblOpenNavF5At6 = 0
                    dblOpenNavF5At6PW1 = 0
                End If
                If intLoopIndex <= intFund5Term Then
                    dblUnitsF5At6 = dblFund5Prem / dblOpenNavF5At6 + dblClosingUnitsF5At6
                    dblUnitsF5At6PW1 = dblFund5PremPW1 / dblOpenNavF5At6PW1 + dblClosingUnitsF5At6PW1
                Else
                    dblUnitsF5At6 = 0
                    dblUnitsF5At6PW1 = 0
                End If
                dblValueF5At6 = dblUnitsF5At6 * dblOpenNavF5At6
                dblValueF5At6PW1 = dblUnitsF5At6PW1 * dblOpenNavF5At6PW1

                'Mortality and policy charges at 6%
                dblTotFundAt6 = dblNetPremium + dblPrevFundAt6
                dblTotFundAt6PW1 = dblNetPremiumPW1 + dblPrevFundAt6PW1
                dblSumAtRiskAt6 = Max(0, dblDeathBenefitTotal - dblTotFundAt6 + dblPolFee * (1 + dblIBA))
                ' Mortality at 6% differs from 10% only through the sum at risk. A slower-growing
                ' fund leaves a larger sum at risk and so a higher monthly charge.
                dblMortalityChargeAt6 = dblBaseMortalityCharge * dblSumAtRiskAt6 / 12000

                ' At 6%, all five full-charge deductions come before the five PW1 deductions. The
                ' order has no effect, since each line reads only this month's values.
                dblDeductF1At6 = (dblPolFee + dblMortalityChargeAt6) * (1 + dblIBA) * dblValueF1At6 / dblTotFundAt6
                If dblDeductF1At6 = 0 Then
                    dblDeductUnitsF1At6 = 0
                Else
                    dblDeductUnitsF1At6 = dblDeductF1At6 / dblOpenNavF1At6
                End If
                dblClosingUnitsF1At6 = dblUnitsF1At6 - dblDeductUnitsF1At6

                dblDeductF2At6 = (dblPolFee + dblMortalityChargeAt6) * (1 + dblIBA) * dblValueF2At6 / dblTotFundAt6
                If dblDeductF2At6 = 0 Then
                    dblDeductUnitsF2At6 = 0
                Else
                    dblDeductUnitsF2At6 = dblDeductF2At6 / dblOpenNavF2At6
                End If
                dblClosingUnitsF2At6 = dblUnitsF2At6 - dblDeductUnitsF2At6

                dblDeductF3At6 = (dblPolFee + dblMortalityChargeAt6) * (1 + dblIBA) * dblValueF3At6 / dblTotFundAt6
                If dblDeductF3At6 = 0 Then
                    dblDeductUnitsF3At6 = 0
                Else
                    dblDeductUnitsF3At6 = dblDeductF3At6 / dblOpenNavF3At6
                End If
                dblClosingUnitsF3At6 = dblUnitsF3At6 - dblDeductUnitsF3At6

                dblDeductF4At6 = (dblPolFee + dblMortalityChargeAt6) * (1 + dblIBA) * dblValueF4At6 / dblTotFundAt6
                If dblDeductF4At6 = 0 Then
                    dblDeductUnitsF4At6 = 0
                Else
                    dblDeductUnitsF4At6 = dblDeductF4At6 / dblOpenNavF4At6
                End If
                dblClosingUnitsF4At6 = dblUnitsF4At6 - dblDeductUnitsF4At6

                dblDeductF5At6 = (dblPolFee + dblMortalityChargeAt6) * (1 + dblIBA) * dblValueF5At6 / dblTotFundAt6
                If dblDeductF5At6 = 0 Then
                    dblDeductUnitsF5At6 = 0
                Else
                    dblDeductUnitsF5At6 = dblDeductF5At6 / dblOpenNavF5At6
                End If
                dblClosingUnitsF5At6 = dblUnitsF5At6 - dblDeductUnitsF5At6

                ' The 6% PW1 deductions again take only the policy fee, shared by each fund's PW1
                ' value over the PW1 total.
                dblDeductF1At6PW1 = dblPolFee * dblValueF1At6PW1 / dblTotFundAt6PW1
                If dblDeductF1At6PW1 = 0 Then
                    dblDeductUnitsF1At6PW1 = 0
                Else
                    dblDeductUnitsF1At6PW1 = dblDeductF1At6PW1 / dblOpenNavF1At6PW1
                End If
                dblClosingUnitsF1At6PW1 = dblUnitsF1At6PW1 - dblDeductUnitsF1At6PW1

                dblDeductF2At6PW1 = dblPolFee * dblValueF2At6PW1 / dblTotFundAt6PW1
                If dblDeductF2At6PW1 = 0 Then
                    dblDeductUnitsF2At6PW1 = 0
                Else
                    dblDeductUnitsF2At6PW1 = dblDeductF2At6PW1 / dblOpenNavF2At6PW1
                End If
                dblClosingUnitsF2At6PW1 = dblUnitsF2At6PW1 - dblDeductUnitsF2At6PW1

                dblDeductF3At6PW1 = dblPolFee * dblValueF3At6PW1 / dblTotFundAt6PW1
                If dblDeductF3At6PW1 = 0 Then
                    dblDeductUnitsF3At6PW1 = 0
                Else
                    dblDeductUnitsF3At6PW1 = dblDeductF3At6PW1 / dblOpenNavF3At6PW1
                End If
                dblClosingUnitsF3At6PW1 = dblUnitsF3At6PW1 - dblDeductUnitsF3At6PW1

                dblDeductF4At6PW1 = dblPolFee * dblValueF4At6PW1 / dblTotFundAt6PW1
                If dblDeductF4At6PW1 = 0 Then
                    dblDeductUnitsF4At6PW1 = 0
                Else
                    dblDeductUnitsF4At6PW1 = dblDeductF4At6PW1 / dblOpenNavF4At6PW1
                End If
                dblClosingUnitsF4At6PW1 = dblUnitsF4At6PW1 - dblDeductUnitsF4At6PW1

                dblDeductF5At6PW1 = dblPolFee * dblValueF5At6PW1 / dblTotFundAt6PW1
                If dblDeductF5At6PW1 = 0 Then
                    dblDeductUnitsF5At6PW1 = 0
                Else
                    dblDeductUnitsF5At6PW1 = dblDeductF5At6PW1 / dblOpenNavF5At6PW1
                End If
                dblClosingUnitsF5At6PW1 = dblUnitsF5At6PW1 - dblDeductUnitsF5At6PW1

                ' The yearly mortality at 6% builds up separately from the 10% total.
                dblTotMortalityAt6 = dblTotMortalityAt6 + dblMortalityChargeAt6
                dblGSTOnChargesAt6 = dblIBA * dblMortalityChargeAt6 + dblIBA * (dblClawBackCommAPW + dblTopupRnwlComAmt + dblPolFee)
                ' This is the same sum as on the 10% track with the factors grouped differently,
                ' so the results agree up to floating-point rounding.
                dblGSTOnFMCAt6 = dblClosingUnitsF1At6 * dblChargesF1At6 * 0.1236 + dblClosingUnitsF2At6 * dblChargesF2At6 * 0.1236 + dblClosingUnitsF3At6 * dblChargesF3At6 * 0.1236 + dblClosingUnitsF4At6 * dblChargesF4At6 * 0.22247999999999998 + dblClosingUnitsF5At6 * dblChargesF5At6 * 0.1236
                dblGSTAt6 = dblGSTOnChargesAt6 + dblGSTOnFMCAt6
                dblTotGSTAt6 = dblTotGSTAt6 + dblGSTAt6
                dblFMCAt6 = dblFMCAmtF1At6 * dblClosingUnitsF1At6 + dblFMCAmtF2At6 * dblClosingUnitsF2At6 + dblFMCAmtF3At6 * dblClosingUnitsF3At6 + dblFMCAmtF4At6 * dblClosingUnitsF4At6 + dblFMCAmtF5At6 * dblClosingUnitsF5At6
                dblTotFMCAt6 = dblFMCAt6 + dblTotFMCAt6
                dblOthChargeAt6 = dblOthAmtF1At6 * dblClosingUnitsF1At6 + dblOthAmtF2At6 * dblClosingUnitsF2At6 + dblOthAmtF3At6 * dblClosingUnitsF3At6 + dblOthAmtF4At6 * dblClosingUnitsF4At6 + dblOthAmtF5At6 * dblClosingUnitsF5At6
                dblTotOthChargeAt6 = dblOthChargeAt6 + dblTotOthChargeAt6
                ' The month-end value at 6% uses this track's closing units and closing NAVs and
                ' becomes the base of next month's total fund.
                dblFundValueAt6 = dblClosingUnitsF1At6 * dblCloseNavF1At6 + dblClosingUnitsF2At6 * dblCloseNavF2At6 + dblClosingUnitsF3At6 * dblCloseNavF3At6 + dblClosingUnitsF4At6 * dblCloseNavF4At6 + dblClosingUnitsF5At6 * dblCloseNavF5At6
                dblFundValueAt6PW1 = dblClosingUnitsF1At6PW1 * dblCloseNavF1At6PW1 + dblClosingUnitsF2At6PW1 * dblCloseNavF2At6PW1 + dblClosingUnitsF3At6PW1 * dblCloseNavF3At6PW1 + dblClosingUnitsF4At6PW1 * dblCloseNavF4At6PW1 + dblClosingUnitsF5At6PW1 * dblCloseNavF5At6PW1
                ' The same quarter-end rule applies: from year 9 on, months 3, 6, 9 and 12 add to
                ' sums that are never cleared.
                If intLoopIndex > 8 And i Mod 3 = 0 Then
                    dblQtrFundAt6 = dblQtrFundAt6 + dblFundValueAt6
                    dblQtrFundAt6PW1 = dblQtrFundAt6PW1 + dblFundValueAt6PW1
                End If

                dblFundValF1At6 = dblClosingUnitsF1At6 * dblCloseNavF1At6
                dblFundValF2At6 = dblClosingUnitsF2At6 * dblCloseNavF2At6
                dblFundValF3At6 = dblClosingUnitsF3At6 * dblCloseNavF3At6
                dblFundValF4At6 = dblClosingUnitsF4At6 * dblCloseNavF4At6
                dblFundValF1At6PW1 = dblClosingUnitsF1At6PW1 * dblCloseNavF1At6PW1
                dblFundValF2At6PW1 = dblClosingUnitsF2At6PW1 * dblCloseNavF2At6PW1
                dblFundValF3At6PW1 = dblClosingUnitsF3At6PW1 * dblCloseNavF3At6PW1
                dblFundValF4At6PW1 = dblClosingUnitsF4At6PW1 * dblCloseNavF4At6PW1

                ' As at 10%, the shares are forced to 0 when fund 3 is closed or both values are
                ' 0, which keeps the divisions safe from zero.
                If dblOpenNavF3At6 = 0 Or dblFundValF3At6 + dblFundValF4At6 = 0 Then
                    dblSwitchShareF3At6 = 0
                    dblSwitchShareF4At6 = 0
                Else
                    dblSwitchShareF3At6 = dblFundValF3At6 / (dblFundValF3At6 + dblFundValF4At6)
                    dblSwitchShareF4At6 = dblFundValF4At6 / (dblFundValF3At6 + dblFundValF4At6)
                End If
                If dblOpenNavF3At6PW1 = 0 Or dblFundValF3At6PW1 + dblFundValF4At6PW1 = 0 Then
                    dblSwitchShareF3At6PW1 = 0
                    dblSwitchShareF4At6PW1 = 0
                Else
                    dblSwitchShareF3At6PW1 = dblFundValF3At6PW1 / (dblFundValF3At6PW1 + dblFundValF4At6PW1)
                    dblSwitchShareF4At6PW1 = dblFundValF4At6PW1 / (dblFundValF3At6PW1 + dblFundValF4At6PW1)
                End If

                'Loyalty addition at 6%
                If i = 12 Then
                    ' Unlike the 10% track, loyalty at 6% is computed at every month 12. The rate
                    ' is 0 outside year 10, so both tracks credit loyalty only in year 10.
                    dblLoyaltyAt6 = dblLoyaltyRate * (dblQtrFundAt6 / 8)
                    dblLoyaltyAt6PW1 = dblLoyaltyRate * (dblQtrFundAt6PW1 / 8)
                    ' In year 5 the switch adds fund 1's value, and in year 10 fund 2's. Both
                    ' values stay 0, so the switch carries only loyalty.
                    If intLoopIndex = 5 Then
                        dblSwitchAmtAt6 = dblLoyaltyAt6 + dblFundValF1At6
                        dblSwitchAmtAt6PW1 = dblLoyaltyAt6PW1 + dblFundValF1At6PW1
                    ElseIf intLoopIndex = 10 Then
                        dblSwitchAmtAt6 = dblLoyaltyAt6 + dblFundValF2At6
                        dblSwitchAmtAt6PW1 = dblLoyaltyAt6PW1 + dblFundValF2At6PW1
                    Else
                        dblSwitchAmtAt6 = dblLoyaltyAt6
                        dblSwitchAmtAt6PW1 = dblLoyaltyAt6PW1
                    End If
                Else
                    dblLoyaltyAt6 = 0
                    dblSwitchAmtAt6 = dblLoyaltyAt6
                    dblLoyaltyAt6PW1 = 0
                    dblSwitchAmtAt6PW1 = dblLoyaltyAt6PW1
                End If
                ' The 6% maturity follows the same rule as at 10%: loyalty counts only when the
                ' last year is year 10.
                If i = 12 And intLoopIndex = intTerm Then
                    dblLoyaltyAt6PW1 = dblLoyaltyRate * dblQtrFundAt6PW1 / 8
                    dblMaturityAt6PW1 = dblLoyaltyAt6PW1 + dblFundValueAt6PW1
                End If
                ' Month-end value plus loyalty becomes next month's base on the 6% tracks.
                dblPrevFundAt6 = dblLoyaltyAt6 + dblFundValueAt6
                dblPrevFundAt6PW1 = dblLoyaltyAt6PW1 + dblFundValueAt6PW1
                dblTotLoyaltyAt6 = dblLoyaltyAt6 + dblTotLoyaltyAt6
            Next

            'Yearly values at 10%
            dblYearCommission = dblTotalCommPaid + dblTotTopupRnwlComAmt
            ' Example: one yearly instalment of 100000 at 5% gives a yearly net premium of 94382.
            dblYearNetPremium = dblTotNetPremium + dblTotNetTopup
            ' The yearly mortality is read from the accumulator before the accumulators are
            ' cleared below.
            dblYearMortalityAt10 = dblTotMortalityAt10
            dblYearGSTAt10 = dblTotGSTAt10
            ' dblPolFee is set once per year before the month loop and is the same in all 12
            ' months, so twelve times the last month equals the fee deducted over the year.
            dblAnnualPolFee = dblPolFee * 12
            ' The extra charge is always 0 in this projection.
            dblYearExtraCharge = 0
            dblYearFMCAt10 = dblTotFMCAt10
            dblYearOthChargeAt10 = dblTotOthChargeAt10
            dblYearLoyaltyAt10 = dblTotLoyaltyAt10
            ' The year-end value includes the loyalty credited in month 12, which is not held
            ' as units.
            dblFundValueEOYAt10 = dblFundValueAt10 + dblLoyaltyAt10
            ' No surrender value in years 1 to 4; from year 5 it equals the year-end fund
            ' value.
            If intLoopIndex > 4 Then
                dblSurrenderValueAt10 = dblFundValueEOYAt10
            Else
                dblSurrenderValueAt10 = 0
            End If
            ' The death benefit is never less than the fund value.
            dblDeathBenefitAt10 = Max(dblFundValueEOYAt10, dblDeathBenefitTotal)

            'Commission by sales channel
            If SalesChannel = "Agency" Then
                If intLoopIndex = 1 Then
                    dblCommRate = IIf(intPPTerm = 1, 0.02, 0.05)
                Else
                    dblCommRate = IIf(intLoopIndex <= intPPTerm, 0.02, 0)
                End If
            ElseIf SalesChannel = "CA" Then
                If intLoopIndex = 1 Then
                    dblCommRate = IIf(intPPTerm = 1, 0.02, 0.05)
                Else
                    dblCommRate = IIf(intLoopIndex <= intPPTerm, 0.02, 0)
                End If
            ElseIf SalesChannel = "OBTERO Bank" Then
                If intLoopIndex = 1 Then
                    dblCommRate = IIf(intPPTerm = 1, 0.02, 0.05)
                Else
                    dblCommRate = IIf(intLoopIndex <= intPPTerm, 0.02, 0)
                End If
            ElseIf SalesChannel = "Proprietary" Then
                dblCommRate = 0
            End If

            ' Channel commission is charged on the annual premium for the year. Example: 100000 at
            ' 5% gives 5000. This figure affects only the capped commission column, not the
            ' invested premium.
            If intLoopIndex <= intPPTerm Then
                dblCommission = dblPremPaid * dblCommRate
            Else
                dblCommission = 0
            End If
            ' The paid commission equals the computed commission before the cap.
            dblCommissionPaid = dblCommission
            ' Example: an annual premium of 300000 in year 1 with a 10-year term gives 15000,
            ' well under the 100000 cap.
            dblCommissionCapped = Min(dblCommissionPaid, 100000)
            ' The cost-adjusted fund adds back the year's FMC and other charges and takes out
            ' the loyalty.
            dblCostAdjustedFundAt10 = dblFundValueEOYAt10 + dblYearOthChargeAt10 + dblYearFMCAt10 - dblYearLoyaltyAt10

            'Yearly values at 6%
            dblYearCommissionAt6 = dblYearCommission
            dblYearNetPremiumAt6 = dblYearNetPremium
            dblYearMortalityAt6 = dblTotMortalityAt6
            dblYearGSTAt6 = dblTotGSTAt6
            ' The annual policy fee is the same on both tracks: twelve times the fixed monthly fee
            ' for the year.
            dblAnnualPolFeeAt6 = dblPolFee * 12
            dblYearExtraChargeAt6 = 0
            dblYearFMCAt6 = dblTotFMCAt6
            dblYearOthChargeAt6 = dblTotOthChargeAt6
            dblYearLoyaltyAt6 = dblTotLoyaltyAt6
            ' The 6% year-end value adds loyalty credited in month 12, as the 10% one does.
            dblFundValueEOYAt6 = dblFundValueAt6 + dblLoyaltyAt6
            If intLoopIndex > 4 Then
                dblSurrenderValueAt6 = dblFundValueEOYAt6
            Else
                dblSurrenderValueAt6 = 0
            End If
            dblDeathBenefitAt6 = Max(dblFundValueEOYAt6, dblDeathBenefitTotal)
            ' The cap result is shared, since commission does not depend on growth.
            dblCommissionCappedAt6 = dblCommissionCapped
            dblCostAdjustedFundAt6 = dblFundValueEOYAt6 + dblYearOthChargeAt6 + dblYearFMCAt6 - dblYearLoyaltyAt6

            ' Per-year totals are cleared only after the yearly figures above have read them,
            ' and before the next year's months start adding to them. The quarter-end sums and
            ' closing units are not in this list, so they carry over to the next year.
            dblTotalCommPaid = 0
            dblTotNetPremium = 0
            dblTotTopupRnwlComAmt = 0
            dblTotGAOvtBOY = 0
            dblTotNetTopup = 0
            dblTotMortalityAt10 = 0
            dblTotMortalityAt6 = 0
            dblTotGSTAt10 = 0
            dblTotGSTAt6 = 0
            dblTotFMCAt10 = 0
            dblTotFMCAt6 = 0
            dblTotOthChargeAt10 = 0
            dblTotOthChargeAt6 = 0
            dblTotLoyaltyAt10 = 0
            dblTotLoyaltyAt6 = 0

            'CALCULATE IRR
            If intLoopIndex = intTerm Then
                ' Financial.IRR needs at least one negative and one positive value. A maturity
                ' of 0 would leave only outflows, and the call would fail.
                arrdblTotalOutgoCashFlow(12 * intLoopIndex) = dblMaturityAt10PW1
                ' Slot 12 * term is the last element. A 10-year term puts the maturity at slot
                ' 120, after outflows in slots 0 to 119.
                arrdblTotalOutgoCashFlowAt6(12 * intLoopIndex) = dblMaturityAt6PW1
                ' The monthly flows go to Financial.IRR with a starting guess of 0. Because the
                ' array holds one value per month, the rate it returns is per month.
                dblMonthlyIRRAt10 = IRR(arrdblTotalOutgoCashFlow, 0)
                ' The 6% IRR uses the same outflows and only the 6% PW1 maturity as its inflow.
                dblMonthlyIRRAt6 = IRR(arrdblTotalOutgoCashFlowAt6, 0)
                ' IRR works on monthly flows here, so the result is compounded to an annual
                ' rate. Example: a monthly 0.5% gives (1.005) ^ 12 - 1, about 6.17%.
                dblIRR = (1 + dblMonthlyIRRAt10) ^ 12 - 1
                dblIRRAt6 = (1 + dblMonthlyIRRAt6) ^ 12 - 1
            End If

            ' No column list is given, so values must follow the column order of SL. Numbers
            ' are turned into text in the current culture's format.
            strSQL(0) = ""
            ' The statement is rebuilt from scratch each year. Every value but the last two is
            ' wrapped in single quotes as a text literal.
            strSQL(0) = "Insert into SL "
            ' The row starts with the year, the rated age, the annual premium paid and the yearly
            ' commission.
            strSQL(0) &= " values('" & intLoopIndex & "','" & dblAge & "','" & dblPremPaid & "','" & dblYearCommission & "','"
            ' Next come the annual policy fee, the yearly loaded net premium and the yearly
            ' mortality at 10%.
            strSQL(0) &= dblAnnualPolFee & "','" & dblYearNetPremium & "','" & dblYearMortalityAt10 & "','"
            ' These are the yearly GST, extra charge, loyalty and cost-adjusted fund at 10%.
            strSQL(0) &= dblYearGSTAt10 & "','" & dblYearExtraCharge & "','" & dblYearLoyaltyAt10 & "','" & dblCostAdjustedFundAt10 & "','"
            ' These are the yearly FMC, other charges, year-end fund value and surrender value at
            ' 10%.
            strSQL(0) &= dblYearFMCAt10 & "','" & dblYearOthChargeAt10 & "','" & dblFundValueEOYAt10 & "','" & dblSurrenderValueAt10 & "','"
            ' Single quotes are doubled so names stay inside their quoted literal.
            strSQL(0) &= dblDeathBenefitAt10 & "','" & Replace(EbiInput.FirstName, "'", "''") & "','" & EbiInput.Term & "','" & EbiInput.PremiumPaymentTerm & "','" & EbiInput.ModalPremium & "','"
            ' The literal 10 marks the growth rate of this row's fund figures.
            strSQL(0) &= strPremiumMode & "','" & SumAssured & "','" & 10 & "','" & dblIRR & "','"
            ' dblIRR, written just before this line, is set only in the last year. Every earlier
            ' row carries 0, and only the final row carries the annual IRR at 10%.
            strSQL(0) &= 0 & "','" & dblCommissionCapped & "','" & Replace(EbiInput.SalesChannel, "'", "''") & "','" & Replace(cmbPremPayOption.Text, "'", "''") & "','"
            ' Three literal zeros fill the next columns, then the gender text from EbiInput with
            ' its quotes doubled.
            strSQL(0) &= 0 & "','" & 0 & "','" & 0 & "','" & Replace(EbiInput.Gender, "'", "''") & "','"
            ' The life cover text closes the quoted values, and two unquoted zeros end the list.
            strSQL(0) &= Replace(cmbLifeCover.Text, "'", "''") & "'," & 0 & "," & 0 & ")"
            ' There is one insert per year, so a 10-year term writes 10 rows. If an insert throws,
            ' the rows already written stay in SL.
            objDB.ExecuteNonSql(strSQL)
        Next
    End Sub

End Class
