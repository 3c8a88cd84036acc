' Projects a savings-policy illustration month by month, and builds and opens the illustration
' document. Projection_ASENDIF takes the entry object, the scenario and form state (cmbSAMult,
' modalPremium, intPremiumFrequency, Age). A first monthly loop fills decrement, premium, expense,
' maintenance and bonus-index tables. A second loop rolls a fund through them and declares
' compound and terminal bonuses. It returns year-end surrender values, with the terminal bonus in
' slot 0. Res, COMM, sumProduct and ExcelRound1 are its helpers. EBI_Generate fills one header row
' in a dataset cloned from create_dataSet, calls generateEBI_CashAdvantage, then renders a PDF and
' opens it.
Imports System.Math

Partial Public Class RetirementIncomeSolutionIII
    Inherits LAProducts.Product

#Region "CASH ADVANTAGE ILLUSTRATION as per New Tariff"
    ''' <summary>
    ''' Slots 1 to Term of the result hold each policy year's end surrender value per policy, and
    ''' slot 0 holds the terminal bonus. An iscenario of 10 selects a mixed rate set; any other
    ''' value is used as a flat rate in percent.
    ''' </summary>
    Function Projection_ASENDIF(ByVal EBIInput As TradInputParameter, ByVal iscenario As Int32) As Double()
        Dim Lage, Nmax, YrRetr, PremPayT, premMat, a, FirstM, k, i, kk, Scenario, sgL, sgF, AgeB1, AgeB2, BOR As Integer
        Dim Sgen, PtNo As Short
        Dim MaxPts As Double = 1
        Dim MinPts, StartPt, Pmax, MultI, pol_prd, Mmax, A_Prem, Prem, SumA, Gmin, SA2, ModalF, G0, FMC As Double
        Dim TaxSH, TaxPH, BL, InvSpread, RiskMargin, CG, CS, PADRate, IntRate, ExtraIntFlag, PptIndex, ODP, OMFRate As Double
        Dim iny, GuaSVFact, GuarIntRate, AcqExpFixed, Initexp, delCC, SpExp, BI_rate, r1, r2, YrRetrPer, YrRetrWidth, intB As Double
        Dim Mort, MortM1, MortM2, vx, BIndex, AminusE, AminusE2 As Double
        Dim WARRFS, WARRFSM, Rfs, NetRf, ExtraInt, OMFX, OMFY, GL_IMF, AftyC, ValInt, ValIntM As Double
        Dim AccFact, BonusAmt, BonusRate, SBGPrem, SBGII, BBM, TermSurplus, TermBonus, TermBonusPct As Double
        Dim TJ1, FundBonus9
        Dim sname As String
        Dim FSV(), APP(), MonthNo(), PolBOY(), ResBOY(), MonthlyBI(), ModalPrem(), PREMREC(), SUMPREMRECD(), PolDeath(), PolEOY(), ResDeath(), ResEOY() As Double
        Dim COMM_IMF(), COMM1USE(), GMV(), DeathSA(), LNVP_IMF(), AMINUSE_IMF(), LIBIL(), OPX(), LIBYC(), PremInc(), ExpOut(), OMF(), SPM_IMF(), OPY(), NGSV_IMF() As Double
        Dim OutgoPC(), FundBOY(), OutgoA(), OutgoB(), AnnFact(), Gauss(), FundPreInt(), IntEarned(), Charges(), FundPostChg(), FundAfterDeath(), G_IMF(), COLAFPRE(), TBCb() As Double
        Dim BonusCost1(), BonusCost2(), FundEOY(), FundEOYPC(), MatBen(), CFWithBonus(), CFGuar(), CFNet(), MAINTPC(), Sbprem(), MISFSV(), BonusCost1PC(), BonusCost2PC(), SBWL(), FundPC(), cSV() As Double
        Dim Rf(), WTSTOC() As Double

        MinPts = 1
        ' MaxPts and MinPts are both 1, so StartPt is 1 and the loop below runs once; the Return
        ' inside it ends the function on that pass.
        If MaxPts = MinPts Then
            StartPt = 1
        Else
            StartPt = MaxPts
        End If

        For PtNo = StartPt To StartPt + MinPts - MaxPts

            'Input Parameters are done below

            Pmax = 1
            MultI = 1

            Nmax = CInt(Convert.ToDouble(cmbSAMult.Text))
            Lage = EBIInput.Age
            pol_prd = EBIInput.Term * 12
            Mmax = pol_prd
            YrRetr = EBIInput.Term
            PremPayT = EBIInput.PremiumPaymentTerm
            premMat = PremPayT * 12
            ' Prem is the annualised premium, e.g. 25000 paid quarterly gives 100000; SumA is that
            ' times the multiple in cmbSAMult.
            A_Prem = modalPremium * intPremiumFrequency
            Prem = modalPremium * intPremiumFrequency
            SumA = Convert.ToDouble(cmbSAMult.Text) * modalPremium * intPremiumFrequency
            Gmin = 1
            SA2 = 0.2
            ModalF = intPremiumFrequency
            G0 = 0.001
            FMC = 0.0025
            TaxSH = 0.1352
            TaxPH = 0.1
            ' Dividing by 1/TaxPH multiplies by TaxPH, so BL = 0.1352 + 0.8648 × 0.1 = 0.22168;
            ' this share is taken off the surrender excess and added back on death outgo.
            BL = TaxSH + (1 - TaxSH) / (1 / TaxPH)
            InvSpread = 0.0133
            RiskMargin = 0.0029
            CG = 0.003
            CS = 0
            PADRate = 0.029
            IntRate = 0.064
            ExtraIntFlag = 1

            If PremPayT = 5 Then
                PptIndex = 2
            ElseIf PremPayT = 7 Then
                PptIndex = 3
            ElseIf PremPayT = 10 Then
                PptIndex = 4
            Else
                PptIndex = 5
            End If

            sname = "TIED"
            OMFRate = 0.01
            ODP = PremPayT

            ' Monthly arrays are indexed from 1 to Mmax, so slot 0 stays zero; FSV is sized by
            ' years and filled at each twelfth month.
            ReDim FSV(EBIInput.Term), APP(Mmax), MonthNo(Mmax), PolBOY(Mmax), ResBOY(Mmax), MonthlyBI(Mmax), ModalPrem(Mmax), PREMREC(Mmax), SUMPREMRECD(Mmax), PolDeath(Mmax), PolEOY(Mmax), ResDeath(Mmax), ResEOY(Mmax)
            ReDim COMM_IMF(Mmax), COMM1USE(Mmax), GMV(Mmax), DeathSA(Mmax), LNVP_IMF(Mmax), AMINUSE_IMF(Mmax), LIBIL(Mmax), OPX(Mmax), LIBYC(Mmax), PremInc(Mmax), ExpOut(Mmax), OMF(Mmax), SPM_IMF(Mmax), OPY(Mmax), NGSV_IMF(Mmax)
            ReDim OutgoPC(Mmax), FundBOY(Mmax), OutgoA(Mmax), OutgoB(Mmax), AnnFact(Mmax), Gauss(Mmax), FundPreInt(Mmax), IntEarned(Mmax), Charges(Mmax), FundPostChg(Mmax), FundAfterDeath(Mmax), G_IMF(Mmax), COLAFPRE(Mmax), TBCb(Mmax)
            ReDim BonusCost1(Mmax), BonusCost2(Mmax), FundEOY(Mmax), FundEOYPC(Mmax), MatBen(Mmax), CFWithBonus(Mmax), CFGuar(Mmax), CFNet(Mmax), MAINTPC(Mmax), Sbprem(Mmax), MISFSV(Mmax), BonusCost1PC(Mmax), BonusCost2PC(Mmax), SBWL(Mmax), FundPC(Mmax), cSV(Mmax)

            'Calculations done below

            If EBIInput.Gender.ToUpper = "MALE" Then
                Sgen = 1
            Else
                Sgen = -1
            End If

            ' sgL starts from the class's Age, not EBIInput.Age, two years lower for any gender
            ' other than male; it is the base for both the mortality row and the rate-table row.
            If EBIInput.Gender.ToUpper = "MALE" Then
                sgL = Age
            Else
                sgL = Age - 2
            End If

            ' Picks the CADV_ImpGMBRateTab row. Multiple 10 uses blocks starting at rows 0, 52 and
            ' 106 by payment term, after a floor on sgL. Multiple 7 uses blocks at 161, 177 and
            ' 193, with ages up to 45 set to 45. E.g. multiple 7, term 7, female aged 50: sgL 48,
            ' sgF 48 − 45 + 177 = 180. Any other multiple leaves sgF at 0.
            If EBIInput.SAOption = 10 Then
                If EBIInput.PremiumPaymentTerm = "5" Then
                    sgL = IIf(sgL < 3, 3, sgL)
                    sgF = sgL - 3
                ElseIf EBIInput.PremiumPaymentTerm = "7" Then
                    sgL = IIf(sgL < 1, 1, sgL)
                    sgF = sgL + 51
                Else
                    sgL = IIf(sgL < 0, 0, sgL)
                    sgF = sgL + 106
                End If
            ElseIf EBIInput.SAOption = 7 Then
                If EBIInput.PremiumPaymentTerm = "5" Then
                    sgL = IIf(sgL <= 45, 45, sgL)
                    sgF = sgL - 45 + 161
                ElseIf EBIInput.PremiumPaymentTerm = "7" Then
                    sgL = IIf(sgL <= 45, 45, sgL)
                    sgF = sgL - 45 + 161 + 16
                Else
                    sgL = IIf(sgL <= 45, 45, sgL)
                    sgF = sgL - 45 + 161 + 32
                End If
            End If

            Dim Ebiparam As New EBIParameters
            ' Column 9 is a factor per unit of annual premium; GuaSVFact is the guaranteed amount
            ' behind the maintenance payouts, the bonus base and the maturity benefit.
            iny = Ebiparam.getValueForDArray("CADV_ImpGMBRateTab", sgF, 9)
            GuaSVFact = iny * Prem

            GuarIntRate = Ebiparam.getValueForDArray("CADV_ImpGMBRateTab", sgF, 13)

            If PremPayT = 5 Then
                AcqExpFixed = 40000
            ElseIf PremPayT = 7 Then
                AcqExpFixed = 35000
            Else
                AcqExpFixed = 15000
            End If

            Initexp = 2618
            delCC = 0.322 * Prem
            SpExp = 0.0002 * SumA

            BI_rate = 280.593742285467

            r1 = 0.015
            r2 = 0.017
            YrRetrPer = 303
            YrRetrWidth = YrRetrPer / 12

            ' The A−E loading below applies only in the first intB months.
            intB = 36

            ' This loop must complete before the fund roll, because AnnFact is built in month 1
            ' from AMINUSE_IMF for every month.
            For a = 1 To Mmax
                ' ExcelRound1 is a ceiling, so months 1–12 are year 1 and 13–24 are year 2; AgeB1
                ' is that year, and with sgL it gives the mortality row.
                APP(a) = ExcelRound1(a / 12)
                MonthNo(a) = a
                AgeB1 = ExcelRound1(a / 12)
                AgeB2 = ExcelRound1((a + 1) / 12)
                i = sgL + AgeB1
                Mort = Ebiparam.getValueForDArray("CADV_MORTALITY", i, 1)

                ' Annual q becomes monthly as 1 − (1 − q)^(1/12), with loadings of 100%/110% in
                ' year 1 and 75%/85% after. E.g. q = 0.012 in year 1 gives MortM1 ≈ 0.001006.
                If AgeB1 = 1 Then
                    MortM1 = (1 - (1 - Mort * 1) ^ (1 / 12)) * MultI
                    MortM2 = (1 - (1 - Mort * 1.1) ^ (1 / 12)) * MultI
                Else
                    MortM1 = (1 - (1 - Mort * 0.75) ^ (1 / 12)) * MultI
                    MortM2 = (1 - (1 - Mort * 0.85) ^ (1 / 12)) * MultI
                End If

                ' Each stream starts at one policy and carries its end-of-month count forward.
                ' Pol* drives per-policy cash flows; Res*, with heavier rates, feeds AMINUSE_IMF
                ' for the annuity factor.
                If a = 1 Then
                    PolBOY(a) = 1
                    ResBOY(a) = 1
                Else
                    PolBOY(a) = PolEOY(a - 1)
                    ResBOY(a) = ResEOY(a - 1)
                End If

                ' BIndex steps down over the first three policy years, and year 4 onward shares
                ' the last value; MonthlyBI spreads it over 12 months.
                vx = APP(a)
                If vx = 1 Then
                    BIndex = 280.593742285467
                ElseIf vx = 2 Then
                    BIndex = 269.164921865611
                ElseIf vx = 3 Then
                    BIndex = 251.547600917222
                Else
                    BIndex = 236.887022556857
                End If

                MonthlyBI(a) = BIndex / 12

                ' BOR marks premium months. With ModalF 1, 2 or 4, due months leave remainder 1
                ' when divided by 12, 6 or 3, before premMat; e.g. annual mode over 5 years gives
                ' months 1, 13, 25, 37, 49. Monthly mode divides by 1 and never leaves 1, so the
                ' second clause marks every month up to premMat.
                If ((a Mod (12 / ModalF)) = 1 And a < premMat) Or (ModalF = 12 And a <= premMat) Then
                    BOR = 1
                Else
                    BOR = 0
                End If
                'MODAL PREMIUM
                ModalPrem(a) = Prem / ModalF * BOR
                PREMREC(a) = Prem / ModalF * BOR

                If a = 1 Then
                    SUMPREMRECD(a) = PREMREC(a) ' Sum of Modal Premiums
                Else
                    SUMPREMRECD(a) = PREMREC(a) + SUMPREMRECD(a - 1)
                End If

                ' Deaths come off the start-of-month count, and the remainder becomes next month's
                ' PolBOY.
                PolDeath(a) = PolBOY(a) * MortM1
                PolEOY(a) = PolBOY(a) - PolDeath(a)
                ResDeath(a) = ResBOY(a) * MortM2
                ResEOY(a) = ResBOY(a) - ResDeath(a)

                'COMMISSIONS AVAILABLE
                COMM_IMF(a) = COMM(sname, PremPayT, Min(AgeB1, 5)) * ModalPrem(a)
                COMM1USE(a) = COMM(sname, PremPayT, Min(AgeB1, 5)) * Prem / ModalF * BOR

                DeathSA(a) = SumA

                ' AMINUSE_IMF gathers ResDeath each month, plus the maturing ResEOY in the final
                ' month; Res later discounts it into AnnFact.
                If a = pol_prd Then
                    LNVP_IMF(a) = ResDeath(a) * DeathSA(a) / SumA
                    AMINUSE_IMF(a) = ResDeath(a) + ResEOY(a)
                    SPM_IMF(a) = ResEOY(a)
                    LIBIL(a) = OPX(a) * DeathSA(a) / SumA
                    LIBYC(a) = OPX(a) + OPY(a)
                    NGSV_IMF(a) = PolEOY(a)
                ElseIf a < pol_prd Then
                    LNVP_IMF(a) = ResDeath(a) * DeathSA(a) / SumA
                    AMINUSE_IMF(a) = ResDeath(a)
                    LIBIL(a) = OPX(a) * DeathSA(a) / SumA
                    LIBYC(a) = OPX(a)
                End If

                PremInc(a) = ModalPrem(a) * PolBOY(a)

                If a <= intB Then
                    AminusE = r1 / 12 * Prem
                    AminusE2 = r2 / 12 * Prem
                Else
                    AminusE = 0
                    AminusE2 = 0
                End If

                ' Month 1 carries one-off costs. E.g. annual premium 100000, term 5, multiple 10,
                ' annual mode: 2618 + 32200 + 200 + 13510 + 125 = 48653. Later premium months cost
                ' 5000 + 125 while within 36 months.
                If a = 1 Then
                    ExpOut(a) = Initexp + delCC + SpExp + COMM_IMF(a) + AminusE
                ElseIf a <= pol_prd Then
                    ExpOut(a) = COMM_IMF(a) + AminusE
                End If

                ' Once the policy year exceeds ODP, the payment term, each in-force policy draws
                ' 1% of GuaSVFact monthly. MAINTPC divides PolBOY back out to give the per-policy
                ' payout that the cash-flow rows credit.
                If APP(a) > ODP Then
                    OMF(a) = GuaSVFact * OMFRate * PolBOY(a)
                    MAINTPC(a) = OMF(a) / PolBOY(a)
                Else
                    OMF(a) = 0
                    MAINTPC(a) = 0
                End If
            Next

            Scenario = iscenario
            ReDim Rf(4)
            ' The weights sum to 1, so a flat scenario gives WARRFS = rate − G0; scenario 8 gives
            ' 0.079, about 0.006356 monthly. Scenario 10's mix is about 0.10082, giving 0.09982.
            WTSTOC = New Double() {0.1, 0.45, 0.22, 0.03, 0.2}

            If Scenario = 10 Then
                Rf(0) = 0.0862
                Rf(1) = 0.0912
                Rf(2) = 0.0957
                Rf(3) = 0.0722
                Rf(4) = Rf(0) + 0.0535
            Else
                Rf(0) = Scenario / 100
                Rf(1) = Scenario / 100
                Rf(2) = Scenario / 100
                Rf(3) = Scenario / 100
                Rf(4) = Scenario / 100
            End If

            WARRFS = sumProduct(Rf, WTSTOC) - G0
            WARRFSM = (1 + WARRFS) ^ (1 / 12) - 1
            Rfs = Rf(0)
            NetRf = Max(Rfs - InvSpread, 0)
            ExtraInt = 0
            OMFX = 17.81
            OMFY = 1 / OMFX
            TJ1 = Rf(0) * 0.7
            ' For scenario 10, FundBonus9 is 0.2 × 0.8 / 17.81 + 0.8 × 0.7 × 0.0862 ≈ 0.057256.
            ' ValInt is then about 0.057256 − 0.0025 + 0.000144 ≈ 0.0549.
            FundBonus9 = (SA2 * 0.8 * OMFY) + ((1 - SA2) * TJ1)
            GL_IMF = -0.000144282987085902

            For k = 1 To Mmax
                If k = 1 Then
                    FirstM = 1
                Else
                    FirstM = 0
                End If

                ' The annual charge CG + CS becomes a monthly rate: 1 − 0.997^(1/12) ≈ 0.0002503,
                ' applied to the fund after interest.
                AftyC = 1 - (1 - CG - CS) ^ (1 / 12)

                ' Rf(0) equals Rf(4) only for flat scenarios. Those take a fixed ValInt for 8, 6
                ' or 4; any other flat scenario leaves ValInt at 0.
                If Rf(0) = Rf(4) Then
                    If Scenario = 8 Then
                        ValInt = 0.0455
                    ElseIf Scenario = 6 Then
                        ValInt = 0.0395
                    ElseIf Scenario = 4 Then
                        ValInt = 0.0255
                    End If
                Else
                    ValInt = FundBonus9 - FMC - GL_IMF
                End If

                ValIntM = (1 + ValInt) ^ (1 / 12) - 1
                NetRf = Max(Rfs - InvSpread, 0)

                ' AccFact compounds at NetRf from month 2, so month k's bonus outgo is
                ' MonthlyBI(k) × (1 + NetRf)^((k − 1)/12).
                If k = 1 Then
                    AccFact = 1
                    BonusAmt = MonthlyBI(k) * AccFact
                    OutgoPC(k) = ExpOut(k) + BonusAmt
                    FundBOY(k) = 0
                ElseIf k <= pol_prd Then
                    AccFact *= 1 + ((1 + NetRf) ^ (1 / 12) - 1)
                    BonusAmt = MonthlyBI(k) * AccFact
                    OutgoPC(k) = ExpOut(k) + BonusAmt
                    FundBOY(k) = FundEOY(k - 1)
                End If

                OutgoA(k) = OutgoPC(k) * PolBOY(k)
                OutgoB(k) = OutgoPC(k) * PolBOY(k)

                ' AnnFact is filled once, in month 1, for all months. Each entry is the remaining
                ' AMINUSE_IMF discounted at ValIntM per survivor at the end of month kk; the final
                ' month is 1.
                If FirstM = 1 And k <= pol_prd Then
                    For kk = k To pol_prd
                        If kk < pol_prd Then
                            AnnFact(kk) = Res(AMINUSE_IMF, kk, pol_prd, "EOP", ValIntM) / ResEOY(kk)
                        ElseIf kk = pol_prd Then
                            AnnFact(kk) = 1
                        Else
                            AnnFact(kk) = 0
                        End If
                    Next
                End If

                ' The rate is a percent declared on anniversaries; an iscenario other than 10, 6,
                ' 8 or 4 leaves it at 0 for the whole run.
                If iscenario = 10 Then
                    BonusRate = 5.25
                ElseIf iscenario = 6 Then
                    BonusRate = 0.125
                ElseIf iscenario = 8 Then
                    BonusRate = 3.4000000000000004
                ElseIf iscenario = 4 Then
                    BonusRate = 0
                End If

                ' SBWL is death cover: SumA plus bonuses accrued to last month, floored at 105% of
                ' premiums paid so far. It is recomputed below once cSV is known.
                If k = 1 Then
                    SBWL(k) = DeathSA(k)
                    Sbprem(k) = Max(SBWL(k), 1.05 * SUMPREMRECD(k))
                    SBGPrem = 0
                ElseIf k <= pol_prd Then
                    SBWL(k) = DeathSA(k) + COLAFPRE(k - 1)
                    Sbprem(k) = Max(SBWL(k), 1.05 * SUMPREMRECD(k))
                End If

                If k <= pol_prd Then
                    PremInc(k) = ModalPrem(k) * PolBOY(k)
                    ' The order is premiums in, outgo and maintenance out, interest on the result,
                    ' then charges on the post-interest fund; deaths come off afterwards.
                    FundPreInt(k) = FundBOY(k) + PremInc(k) - OutgoB(k) - OMF(k)
                    IntEarned(k) = FundPreInt(k) * WARRFSM + ExtraInt * ExtraIntFlag
                    Charges(k) = (FundPreInt(k) + IntEarned(k)) * AftyC
                    FundPostChg(k) = FundPreInt(k) + IntEarned(k) - Charges(k)
                    FundPC(k) = FundPostChg(k) / PolBOY(k)
                    ' A fund per policy of 1,100,000 against SBWL of 1,000,000 gives cSV = 100000
                    ' × 0.77832 = 77832.
                    cSV(k) = Max(FundPC(k) - SBWL(k), 0) * (1 - BL) 'Cumulative surrender Value

                    If k Mod 12 = 0 Then
                        ' k is a multiple of 12 here, so k/12 is the exact policy-year slot.
                        FSV(k / 12) = cSV(k)
                    End If

                    ' From month 2 the death cover also includes cSV itself; month 1 keeps the
                    ' value set above.
                    If Not k = 1 Then
                        SBWL(k) = DeathSA(k) + COLAFPRE(k - 1) + cSV(k)
                        Sbprem(k) = Max(SBWL(k), 1.05 * SUMPREMRECD(k))
                    End If
                    ' cSV / (1 − BL) × BL restores the BL part of the excess, e.g. 77832 / 0.77832
                    ' × 0.22168 = 22168, paid on each death with Sbprem.
                    Gauss(k) = (Sbprem(k) + cSV(k) / (1 - BL) * BL) * PolDeath(k)
                    FundAfterDeath(k) = FundPostChg(k) - Gauss(k)
                    MISFSV(k) = FundAfterDeath(k) / (PolBOY(k) - PolDeath(k))
                End If

                ' Marks anniversary months 12, 24 and so on within the term, since Gmin is 1.
                If k Mod 12 = 0 And k <= pol_prd And k / 12 >= Gmin Then
                    BBM = 1
                Else
                    BBM = 0
                End If

                If BBM = 1 Then
                    G_IMF(k) = BonusRate
                End If

                ' SBGPrem carries across months as the running bonus total; it is zeroed in months
                ' 1–11.
                If k < 12 Then
                    SBGPrem = 0
                    SBGII = 0
                Else
                    ' The bonus compounds on GuaSVFact plus bonus already accrued. E.g. 500000 at
                    ' 5.25 gives 26250 in year 1 and 526250 × 0.0525 ≈ 27628.13 in year 2, for a
                    ' total of 53878.13.
                    SBGII = (GuaSVFact + COLAFPRE(k - 1)) * G_IMF(k) / 100 * BBM
                    SBGPrem = SBGPrem + SBGII
                End If
                COLAFPRE(k) = SBGPrem

                ' After the payment term, TBCb accumulates the per-policy maintenance payout month
                ' by month.
                If k <= ODP * 12 Then
                    TBCb(k) = 0
                Else
                    TBCb(k) = TBCb(k - 1) + OMF(k) / PolBOY(k)
                End If

                ' These costs are non-zero only in anniversary months, where SBGII is set. Each
                ' new bonus is valued by AnnFact, scaled by the TaxSH or TaxPH factors, and
                ' multiplied by survivors.
                BonusCost1(k) = SBGII * AnnFact(k) / (1 - BL) * TaxSH * (PolBOY(k) - PolDeath(k))
                BonusCost2(k) = SBGII * AnnFact(k) / (1 - TaxPH) * TaxPH * (PolBOY(k) - PolDeath(k))
                BonusCost1PC(k) = BonusCost1(k) / (PolBOY(k) - PolDeath(k))
                BonusCost2PC(k) = BonusCost2(k) / (PolBOY(k) - PolDeath(k))

                ' At maturity, fund per survivor above the guaranteed amount, the accrued bonus
                ' and this month's bonus costs is surplus. It is split by TaxSH and TaxPH, and
                ' TermBonus keeps surplus × 0.8648 × 0.9.
                If k = pol_prd Then
                    TermSurplus = Max(0, MISFSV(k) - GuaSVFact - COLAFPRE(k) - BonusCost1PC(k) - BonusCost2PC(k))
                    BonusCost1(k) = BonusCost1(k) + TermSurplus * TaxSH * (PolBOY(k) - PolDeath(k))
                    BonusCost2(k) = BonusCost2(k) + TermSurplus * (1 - TaxSH) * TaxPH * (PolBOY(k) - PolDeath(k))
                End If

                ' FundEOY becomes next month's FundBOY.
                FundEOY(k) = FundAfterDeath(k) - BonusCost1(k) - BonusCost2(k)
                FundEOYPC(k) = FundEOY(k) / PolEOY(k)

                If k = pol_prd Then
                    TermBonus = TermSurplus * (1 - TaxSH) * (1 - TaxPH)
                    MatBen(k) = (GuaSVFact + COLAFPRE(k) + TermBonus) * PolEOY(k)
                    If MatBen(k) = 0 Then
                        TermBonusPct = 0
                    Else
                        TermBonusPct = TermBonus * PolEOY(k) / MatBen(k) * 100
                    End If
                Else
                    TermBonus = 0
                    MatBen(k) = 0
                End If

                ' Cash flows are seen from the holder: premium negative, maintenance payout
                ' positive, and maturity adds the guaranteed and bonus amounts.
                If k < pol_prd Then
                    CFWithBonus(k) = -ModalPrem(k) + MAINTPC(k)
                    CFGuar(k) = -ModalPrem(k) + MAINTPC(k)
                ElseIf k = pol_prd Then
                    CFWithBonus(k) = -ModalPrem(k) + (GuaSVFact + COLAFPRE(k) + TermBonus) + MAINTPC(k)
                    CFGuar(k) = -ModalPrem(k) + GuaSVFact + MAINTPC(k)
                End If
            Next

            ' Slot 0 is never a policy year, so it carries the last month's TermBonus per policy.
            FSV(0) = TermBonus
            Return FSV
        Next

    End Function


#End Region

    ''' <summary>
    ''' Gives the present value of arr(st+1) to arr(prd), discounted i periods at intr. "EOP" keeps
    ''' that; any other flag multiplies by (1 + intr). st ≥ prd gives 0. Slot 0 of n and z stays
    ''' zero and adds nothing. E.g. 0.5 and 0.5 at 1% give about 0.9852.
    ''' </summary>
    Public Shared Function Res(ByVal arr() As Double, ByVal st As Integer, ByVal prd As Integer, ByVal cf_occ As String, ByVal intr As Double) As Double
        Dim n As Double()
        Dim z As Double()
        Dim i As Short

        If st < prd Then
            ReDim n(prd - st)
            ReDim z(prd - st)

            For i = 1 To prd - st
                n(i) = arr(st + i)
                z(i) = 1 / (1 + intr) ^ i
            Next i

            If cf_occ = "EOP" Then
                Res = sumProduct(n, z)
            Else
                Res = sumProduct(n, z) * (1 + intr)
            End If
        Else
            Res = 0
        End If

    End Function

    ''' <summary>
    ''' Only the term and whether the year is 1 matter; the three channel branches return the same
    ''' figures.
    ''' </summary>
    Public Shared Function COMM(ByVal SALES_CHNL As String, ByVal iPPT As Integer, ByVal iYEAR As Integer) As Double
        If iPPT = 5 Then
            If SALES_CHNL = "CA" Then
                If iYEAR = 1 Then
                    COMM = 0.1351
                Else
                    COMM = 0.05
                End If
            ElseIf SALES_CHNL = "BR" Then
                If iYEAR = 1 Then
                    COMM = 0.1351
                Else
                    COMM = 0.05
                End If
            Else
                If iYEAR = 1 Then
                    COMM = 0.1351
                Else
                    COMM = 0.05
                End If
            End If
        ElseIf iPPT = 7 Then
            If SALES_CHNL = "CA" Then
                If iYEAR = 1 Then
                    COMM = 0.1892
                Else
                    COMM = 0.05
                End If
            ElseIf SALES_CHNL = "BR" Then
                If iYEAR = 1 Then
                    COMM = 0.1892
                Else
                    COMM = 0.05
                End If
            Else
                If iYEAR = 1 Then
                    COMM = 0.1892
                Else
                    COMM = 0.05
                End If
            End If
        ElseIf iPPT = 10 Then
            If SALES_CHNL = "CA" Then
                If iYEAR = 1 Then
                    COMM = 0.2705
                Else
                    COMM = 0.05
                End If
            ElseIf SALES_CHNL = "BR" Then
                If iYEAR = 1 Then
                    COMM = 0.2705
                Else
                    COMM = 0.05
                End If
            Else
                If iYEAR = 1 Then
                    COMM = 0.2705
                Else
                    COMM = 0.05
                End If
            End If
        Else
            If SALES_CHNL = "CA" Then
                If iYEAR = 1 Then
                    COMM = CDbl(5)
                Else
                    COMM = 0.05
                End If
            ElseIf SALES_CHNL = "BR" Then
                If iYEAR = 1 Then
                    COMM = CDbl(5)
                Else
                    COMM = 0.05
                End If
            Else
                If iYEAR = 1 Then
                    COMM = CDbl(5)
                Else
                    COMM = 0.05
                End If
            End If
        End If
        COMM = COMM
    End Function

    ''' <summary>
    ''' Loops over BE_VAL's length, so ASS_MIX must be at least as long; an empty BE_VAL gives 0.
    ''' </summary>
    Public Shared Function sumProduct(ByVal BE_VAL As Double(), ByVal ASS_MIX As Double()) As Double
        Dim j As Short
        Dim res As Double
        Dim sum As Double

        sum = 0

        For j = 0 To BE_VAL.Length - 1
            res = BE_VAL(j) * ASS_MIX(j)
            sum = sum + res
        Next j

        sumProduct = sum
    End Function

    ''' <summary>
    ''' Returns the ceiling: Math.Round goes to the nearest whole number, with halves to even, and
    ''' one is added if that fell below. E.g. 1/12 gives 1, 2.5 gives 3, and 1.0 stays 1.
    ''' </summary>
    Public Function ExcelRound1(ByVal dblAmount As Double) As Integer
        Dim iReturn As Integer
        iReturn = Math.Round(dblAmount)
        If dblAmount > iReturn Then
            iReturn = iReturn + 1
        End If
        Return iReturn
    End Function

    Public Overrides Sub EBI_Generate()
        Dim EBIInput As TradInputParameter
        Dim r As DataRow
        Dim EB As EBIParameters

        EBIInput = New TradInputParameter
        EB = New EBIParameters
        'Create Dataset from Generated EBI DataTable
        ds = New DataSet
        ' Cloning copies only the schema, so every table starts empty, and the row added below is
        ' Rows(0).
        ds = create_dataSet.Clone

        ' The SA multiple from cmbSAMult is stored as SAOption, which Projection_ASENDIF tests for
        ' 10 or 7.
        EBIInput.SAOption = Convert.ToDouble(cmbSAMult.Text)
        EBIInput.Age = CInt(Age)

        EBIInput.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text.ToUpper
        EBIInput.ModalPremium = Double.Parse(txtPODModalPremium.Text)
        EBIInput.DeathBenefit = Convert.ToDouble(txtSumAssured.Text)

        EBIInput.FirstName = FirstName
        EBIInput.LastName = LastName
        EBIInput.Gender = Gender

        Dim f As Double
        If intPremiumFrequency = 1 Then
            f = 1
        ElseIf intPremiumFrequency = 2 Then
            f = 1.025
        Else
            f = 1.045
        End If
        'Assign ErrorCode & ErrorMessage Values to Dataset
        r = ds.Tables("EBIResponse").NewRow
        ds.Tables("EBIResponse").Rows.Add(r)

        With ds.Tables("EBIResponse")
            .Rows(0).Item("FirstName") = EBIInput.FirstName
            .Rows(0).Item("LastName") = EBIInput.LastName
            .Rows(0).Item("DateOfBirth") = Format(DateOfBirth, "dd-MMM-yyyy")
            .Rows(0).Item("ChildAge") = childAge
            .Rows(0).Item("PremiumPaymentMode") = EBIInput.PremiumPaymentFrequencyDesc
            'Gender and Marital Status
            .Rows(0).Item("Gender") = Gender
            .Rows(0).Item("PPT2") = 10
            .Rows(0).Item("PolicyTerm") = EBIInput.Term
            .Rows(0).Item("MaritalStatus") = MaritalStatus
            .Rows(0).Item("Age") = Age
            .Rows(0).Item("Staff") = False
            .Rows(0).Item("AgeProof") = 0
            .Rows(0).Item("Term_1") = 20
            .Rows(0).Item("ErrorCode") = "E00"
            .Rows(0).Item("ErrorMessage") = "Success"
        End With


        Call generateEBI_CashAdvantage(EBIInput, 10, 20)

        ' Marks the filled rows as unchanged before the dataset is rendered.
        ds.AcceptChanges()
        Me.Cursor = Cursors.WaitCursor

        Dim path As String
        path = CreatePDF(ds)

        ' Opens the created file with the shell's default handler for its type.
        Process.Start(path)
        Me.Cursor = Cursors.Default


    End Sub

    ''' <summary>
    ''' The empty illustration tables EBI_Generate clones and fills: one DataTable per name before
    ''' the colon, with the text columns listed after it.
    ''' </summary>
    Public Function create_dataSet() As DataSet
        Dim dsEBI As New DataSet("EBIResponse")
        For Each spec As String In New String() { _
            "EBIResponse:FirstName,LastName,DateOfBirth,ChildAge,PremiumPaymentMode,Gender,PPT2,PolicyTerm,MaritalStatus,Age,Staff,AgeProof,Term_1,ErrorCode,ErrorMessage", _
            "BenefitDetails:AnnualPremium_1,PremiumPaymentTerm,SumAssured_1,AnnualisedGuaranteedCashBenefit_1,MonthlyGuaranteedCashBenefit_1,GuaranteedMaturityBenefit_1,GuaranteedSurrenderValue_1,Est_acc_reversionary6_1,Est_acc_reversionary10_1,Est_terminal6_1,Est_terminal10_1,Est_death_benefit6_1,Est_death_benefit10_1,Non_Guaranteed_Surrender6_1,Non_Guaranteed_Surrender10_1,TotalGCB_1,Est_acc_rev6_1,Est_acc_rev10_1,Terminal_bonus6_1,Terminal_bonus10_1,ModalPremium_1,ServiceTax_1,ServiceTax2_1,EduCess_1,EduCess2_1,PremiumInstallment_1,PremiumInstallment2_1,EstimatedTotalMaturityBenefit10_1,EstimatedTotalMaturityBenefit6_1,annuityAmount_10,annuityAmount_6"}
            ' Each spec is "Table:col,col,…"; Columns.Add with only a name creates a String
            ' column.
            Dim parts() As String = spec.Split(":"c)
            Dim tbl As DataTable = dsEBI.Tables.Add(parts(0))
            For Each col As String In parts(1).Split(","c)
                tbl.Columns.Add(col)
            Next
        Next
        Return dsEBI
    End Function
End Class
