' Projects a unit-linked policy month by month over its term at two growth assumptions, 8% and 4%
' a year, and writes two summary rows per policy year to the EWII table. Each month, the premium
' net of allocation charge buys units in five fund buckets at their opening NAV, and each NAV
' grows and is reduced by fund charges. Policy, mortality and rider charges are then cancelled
' from the buckets pro rata. Each rate runs a T stream, which adds tax to charges, and an N stream
' without it; the N stream's final value closes the cash flows used for the yield. Yearly
' additions and the value of buckets closed after year 5 or 10 flow back into buckets 3 and 4 the
' next month.
Imports System.Math

Partial Public Class EliteAdvantage
    Inherits Product

#Region "Elite Wealth Advantage - II"

    ''' <summary>
    ''' Works entirely through local variables for one run, reading class state (EbiInput, Age,
    ''' Gender, dSumAssured, serviceTaxRate, form controls) and writing only through objDB. Nothing
    ''' is returned; the result is the rows left in EWII.
    ''' </summary>
    Private Function generateEBI()

        ' Empties EWII first, so after a run the table holds only this run's 2 × intTerm rows.
        sarrdbsql(0) = "Delete * from EWII"
        objDB.ExecuteNonSql(sarrdbsql)

        ' Naming scheme for the block: 8 or 4 ties a value to the 8% or 4% projection, T or N to
        ' the taxed or untaxed stream, and the trailing digit 1–5 to the fund bucket. All are
        ' Doubles, so each starts at 0.
        Dim navOpen8T1, navOpen8T2, navOpen8T3, navOpen8T4, navOpen8T5, navOpen8N1, navOpen8N2, navOpen8N3, navOpen8N4, navOpen8N5 As Double
        Dim navOpen4T1, navOpen4T2, navOpen4T3, navOpen4T4, navOpen4T5, navOpen4N1, navOpen4N2, navOpen4N3, navOpen4N4, navOpen4N5 As Double
        Dim navGrow8T1, navGrow8T2, navGrow8T3, navGrow8T4, navGrow8T5, navGrow8N1, navGrow8N2, navGrow8N3, navGrow8N4, navGrow8N5 As Double
        Dim navGrow4T1, navGrow4T2, navGrow4T3, navGrow4T4, navGrow4T5, navGrow4N1, navGrow4N2, navGrow4N3, navGrow4N4, navGrow4N5 As Double
        Dim fmc8T1, fmc8T2, fmc8T3, fmc8T4, fmc8T5, fmc8N1, fmc8N2, fmc8N3, fmc8N4, fmc8N5 As Double
        Dim fmc4T1, fmc4T2, fmc4T3, fmc4T4, fmc4T5, fmc4N1, fmc4N2, fmc4N3, fmc4N4, fmc4N5 As Double
        Dim gchg8T1, gchg8T2, gchg8T3, gchg8T4, gchg8T5, gchg8N1, gchg8N2, gchg8N3, gchg8N4, gchg8N5 As Double
        Dim gchg4T1, gchg4T2, gchg4T3, gchg4T4, gchg4T5, gchg4N1, gchg4N2, gchg4N3, gchg4N4, gchg4N5 As Double
        Dim chg8T1, chg8T2, chg8T3, chg8T4, chg8T5, chg8N1, chg8N2, chg8N3, chg8N4, chg8N5 As Double
        Dim chg4T1, chg4T2, chg4T3, chg4T4, chg4T5, chg4N1, chg4N2, chg4N3, chg4N4, chg4N5 As Double
        Dim navNew8T1, navNew8T2, navNew8T3, navNew8T4, navNew8T5, navNew8N1, navNew8N2, navNew8N3, navNew8N4, navNew8N5 As Double
        Dim navNew4T1, navNew4T2, navNew4T3, navNew4T4, navNew4T5, navNew4N1, navNew4N2, navNew4N3, navNew4N4, navNew4N5 As Double
        Dim nav8T1, nav8T2, nav8T3, nav8T4, nav8T5, nav8N1, nav8N2, nav8N3, nav8N4, nav8N5 As Double
        Dim nav4T1, nav4T2, nav4T3, nav4T4, nav4T5, nav4N1, nav4N2, nav4N3, nav4N4, nav4N5 As Double
        Dim unitsIn8T1, unitsIn8T2, unitsIn8T3, unitsIn8T4, unitsIn8T5, unitsIn8N1, unitsIn8N2, unitsIn8N3, unitsIn8N4, unitsIn8N5 As Double
        Dim unitsIn4T1, unitsIn4T2, unitsIn4T3, unitsIn4T4, unitsIn4T5, unitsIn4N1, unitsIn4N2, unitsIn4N3, unitsIn4N4, unitsIn4N5 As Double
        Dim fv8T1, fv8T2, fv8T3, fv8T4, fv8T5, fv8N1, fv8N2, fv8N3, fv8N4, fv8N5 As Double
        Dim fv4T1, fv4T2, fv4T3, fv4T4, fv4T5, fv4N1, fv4N2, fv4N3, fv4N4, fv4N5 As Double
        Dim ded8T1, ded8T2, ded8T3, ded8T4, ded8T5, ded8N1, ded8N2, ded8N3, ded8N4, ded8N5 As Double
        Dim ded4T1, ded4T2, ded4T3, ded4T4, ded4T5, ded4N1, ded4N2, ded4N3, ded4N4, ded4N5 As Double
        Dim unitsOut8T1, unitsOut8T2, unitsOut8T3, unitsOut8T4, unitsOut8T5, unitsOut8N1, unitsOut8N2, unitsOut8N3, unitsOut8N4, unitsOut8N5 As Double
        Dim unitsOut4T1, unitsOut4T2, unitsOut4T3, unitsOut4T4, unitsOut4T5, unitsOut4N1, unitsOut4N2, unitsOut4N3, unitsOut4N4, unitsOut4N5 As Double
        Dim units8T1, units8T2, units8T3, units8T4, units8T5, units8N1, units8N2, units8N3, units8N4, units8N5 As Double
        Dim units4T1, units4T2, units4T3, units4T4, units4T5, units4N1, units4N2, units4N3, units4N4, units4N5 As Double
        Dim invT1, invT2, invT3, invT4, invT5, invN1, invN2, invN3, invN4, invN5 As Double
        Dim val8T1, val8T2, val8T3, val8T4, val8N1, val8N2, val8N3, val8N4 As Double
        Dim val4T1, val4T2, val4T3, val4T4, val4N1, val4N2, val4N3, val4N4 As Double
        Dim share8T3, share8T4, share8N3, share8N4, share4T3, share4T4, share4N3, share4N4 As Double
        Dim loyal8T, loyal8N, loyal4T, loyal4N As Double
        Dim addition8T, addition8N, addition4T, addition4N As Double
        Dim prevFund8T, prevFund8N, prevFund4T, prevFund4N As Double
        Dim fundTot8T, fundTot8N, fundTot4T, fundTot4N As Double
        Dim fund8T, fund8N, fund4T, fund4N As Double
        Dim sar8, sar4, mortChr8, mortChr4, taxChr8, taxChr4, taxFmc8, taxFmc4, tax8, tax4 As Double
        Dim fmcTot8, fmcTot4, gchgTot8, gchgTot4 As Double
        Dim finalValue8, finalValue4 As Double
        Dim tMort8, tMort4, tTax8, tTax4, tFmc8, tFmc4, tGchg8, tGchg4 As Double
        Dim tFund8T, tFund8N, tFund4T, tFund4N, tAddition8, tAddition4 As Double
        Dim fmcRate1, fmcRate2, fmcRate3, fmcRate4, fmcRate5 As Double
        Dim chgRate1, chgRate2, chgRate3, chgRate4, chgRate5 As Double
        Dim yrPremChr8, yrNetPrem8, yrMort8, yrTax8, yrAdmin8, yrOtherChr8, yrFmc8, yrGChg8, yrAddition8, yrFund8, yrSurr8, yrDeath8, yrNetFund8, yrComm8 As Double
        Dim yrPremChr4, yrNetPrem4, yrMort4, yrTax4, yrAdmin4, yrOtherChr4, yrFmc4, yrGChg4, yrAddition4, yrFund4, yrSurr4, yrDeath4, yrNetFund4, yrComm4 As Double
        Dim dblComm, dblCommExtra, dblCommTotal As Double
        Dim dblIRRMonthly8, dblIRRMonthly4, dblIRR8, dblIRR4 As Double
        Dim aPrem, aBI, dblM, cCIC, tcCIC, eCUF, eCBI, tECBI, cPrem, cPrem_, tPrem, eCBI_TC, eCBI_T, tECBI_TC As Double
        Dim dblDeathSA, tEAI, dblPolicyAdminChr, dblMort, dblRGPCM, EPI1_1, EPI2_1, cYr As Double
        Dim dblFundAlloc1, dblFundAlloc2, dblFRDGrowth_2, dblFundAlloc5a, dblFundAlloc5b, dblFundAlloc5c As Double
        Dim dblShare1, dblShare2, dblShare3, dblShare4, dblShare5 As Double
        Dim dblAlloc1, dblAlloc2, dblAlloc3, dblAlloc4, dblAlloc5 As Double
        Dim dblMaxUWAge, dblMatBnfRate As Double
        Dim UWAge As Integer
        Dim Yr As Integer

        ' Inputs taken from EbiInput: term and premium paying term in years, modal premium (paid
        ' once a year in month 1), rider sums assured and the annual premium used for charge bands
        ' and commission.
        Dim intTerm As Integer = EbiInput.Term
        Dim PremiumPaymentTerm As Integer = EbiInput.PremiumPaymentTerm
        '---Sum Assured --'
        Dim SA As Double = dSumAssured
        '---SalesChannel  --'
        Dim strSalesChannel As String = EbiInput.SalesChannel
        '--- ModalPremium  ---'
        Dim ModPre As Double = EbiInput.ModalPremium
        Dim dblADBRSumAssured As Double = EbiInput.ADBRSumAssured
        Dim dblIBRSumAssured As Double = EbiInput.IBRSumAssured
        Dim dblinitPrem As Double = EbiInput.PremiumAmount
        Dim FrequencyDiffer As String = EbiInput.PremiumPaymentFrequencyDesc

        Dim dblFRDRateGrowth, dblFRDRateMultiplier, dblFRDRateRICH As Double
        Dim dblFRDRateMaxV, dblFRDRateBalance, dblFRDRateProtecter, dblFRDRatePreserver As Double

        ' Each fund rate comes from a text box as a percentage; Val reads the leading number or
        ' gives 0 for text without one. For example, "25" becomes 0.25 of the premium.
        dblFRDRateGrowth = Val(txtFRDGrowth.Text) / 100 : dblFRDRateMultiplier = Val(txtFRDMultiplier.Text) / 100 : dblFRDRateRICH = Val(txtFRDRICH.Text) / 100
        dblFRDRateMaxV = Val(txtFRDMaxV.Text) / 100 : dblFRDRateBalance = Val(txtFRDBalance.Text) / 100 : dblFRDRateProtecter = Val(txtFRDProtecter.Text) / 100
        dblFRDRatePreserver = Val(txtFRDPreserver.Text) / 100

        ' iCOAdminChr is applied to eCUF each month to give eCBI, which is then taken out of the
        ' amount invested.
        Dim TaxRate As Double = serviceTaxRate
        Dim iCOAdminChr As Double = 0.02
        ' Both rates are used as annual growth rates and turned into a monthly factor with Pow(1 +
        ' rate, 1/12).
        Dim AnnualCOCRate As Double = 0.08
        Dim MonthlyCOCRate As Double = 0.04

        ' Every bucket starts at a NAV of 10 in both streams and both projections.
        nav8T1 = 10 : nav8T2 = 10 : nav8T3 = 10 : nav8T4 = 10 : nav8T5 = 10
        nav4T1 = 10 : nav4T2 = 10 : nav4T3 = 10 : nav4T4 = 10 : nav4T5 = 10
        nav8N1 = 10 : nav8N2 = 10 : nav8N3 = 10 : nav8N4 = 10 : nav8N5 = 10
        nav4N1 = 10 : nav4N2 = 10 : nav4N3 = 10 : nav4N4 = 10 : nav4N5 = 10

        units8T1 = 0 : units8T2 = 0 : units8T3 = 0 : units8T4 = 0 : units8T5 = 0
        units4T1 = 0 : units4T2 = 0 : units4T3 = 0 : units4T4 = 0 : units4T5 = 0
        units8N1 = 0 : units8N2 = 0 : units8N3 = 0 : units8N4 = 0 : units8N5 = 0
        units4N1 = 0 : units4N2 = 0 : units4N3 = 0 : units4N4 = 0 : units4N5 = 0
        ' With zero shares and loyalty amounts, the first month buys units from premium only.
        share8T3 = 0 : share8T4 = 0 : loyal8T = 0
        share8N3 = 0 : share8N4 = 0 : loyal8N = 0
        share4T3 = 0 : share4T4 = 0 : loyal4T = 0
        share4N3 = 0 : share4N4 = 0 : loyal4N = 0

        ' VB arrays have upper bound intTerm*12, so each has 12*intTerm + 1 slots. Slots 0 to
        ' 12*intTerm − 1 hold monthly outflows and the last slot holds the terminal fund. For a
        ' 10-year term that is 121 slots, with the final value in slot 120.
        Dim arryCBI(intTerm * 12) As Double
        Dim arryCBI_BOP(intTerm * 12) As Double

        ' These yearly accumulators are cleared again at the end of each year, after the year's
        ' rows are built.
        tcCIC = 0 : tPrem = 0 : tECBI = 0 : tECBI_TC = 0
        tMort8 = 0 : tMort4 = 0 : tTax8 = 0 : tTax4 = 0 : tFmc8 = 0 : tFmc4 = 0 : tGchg8 = 0 : tGchg4 = 0
        tFund8T = 0 : tFund4T = 0 : tAddition8 = 0 : tAddition4 = 0

        ' Monthly fund charge rates per bucket, applied to the grown NAV. Only buckets 3 and 4
        ' carry a charge; the other charge rates are zero.
        fmcRate1 = 0 : fmcRate2 = 0 : fmcRate3 = 0.0011243882066516164 : fmcRate4 = 0.0006248111454916216 : fmcRate5 = 0
        chgRate1 = 0 : chgRate2 = 0 : chgRate3 = 0 : chgRate4 = 0 : chgRate5 = 0

        ' Starts one below Age because the year loop adds 1 first, so year 1 uses Age and year n
        ' uses Age + n − 1.
        UWAge = Age - 1
        ' Rider charge per month, added to the mortality charge in every month: 0.9 per 1000 of
        ' ADBRSumAssured a year, split over 12. An ADBR sum of 1,200,000 gives 90 a month.
        dblMaxUWAge = 0.9 * dblADBRSumAssured / 12000
        ' Multiplying by 0.0 makes this charge zero for every input.
        dblMatBnfRate = 0.0 * dblIBRSumAssured

        ' Year loop. Monthly state (NAVs, units, previous fund, shares, loyalty amounts) carries
        ' across years, while yearly totals are reset at the end of each pass.
        For Yr = 1 To intTerm

            UWAge = UWAge + 1
            cYr = Yr

            ' Annual premium shown in the output row and used for commission. It is zero after the
            ' premium paying term.
            If (Yr <= PremiumPaymentTerm) Then
                EPI1_1 = dblinitPrem
                EPI2_1 = dblinitPrem
            Else
                EPI1_1 = 0
                EPI2_1 = 0
            End If

            ' Multiplication binds before the plus, so the charge is a flat part plus a rate times
            ' the annual premium, capped at 500. A single-pay policy (PPT 1) pays 0 in year 1,
            ' then 0.0007 × premium in years 2–5: 350 on 500,000, or 500 rather than 700 on
            ' 1,000,000. Other terms pay 400 in years 1–5. Every policy pays 0 after year 5. The
            ' value is charged each month.
            dblPolicyAdminChr = Math.Min(500, IIf(PremiumPaymentTerm = 1 Or Yr > 5, 0, 400) + IIf(Yr = 1, 0, IIf(Yr >= 2 And Yr <= 5, IIf(PremiumPaymentTerm = 1, 0.0007, 0), 0)) * dblinitPrem)

            ' Bucket lifetimes. Bucket 1 runs through year 5, bucket 2 through year min(10, term),
            ' and buckets 3–5 through the whole term. The limits are set on every pass.
            Dim ImpactYear As Integer = 5
            Dim mortalityMin As Integer = Math.Min(10, intTerm)
            Dim ADBRTerm As Integer = intTerm
            Dim IBRTerm As Integer = intTerm
            Dim CITerm As Integer = intTerm

            ' Gets the yearly mortality rate for the current age from the EABaseMortalityRates
            ' table, column 1 for male and 2 for female. Any other gender text leaves the previous
            ' year's rate in place.
            If Gender.ToString.ToLower = "male" Then
                objParameterToRead = New EBIParameters
                dblMort = objParameterToRead.getValueLookUp("EABaseMortalityRates", 1, UWAge)
            ElseIf Gender.ToString.ToLower = "female" Then
                dblMort = objParameterToRead.getValueForDArray("EABaseMortalityRates", 2, UWAge)
            End If

            ' Rate for the yearly addition: none in years 1–5, 0.25% in years 6–10 and 0.6% in
            ' years 11–30. A year past 30 keeps the previous rate.
            If (Yr <= 5) Then
                dblRGPCM = 0
            ElseIf (Yr > 5 And Yr <= 10) Then
                dblRGPCM = 0.0025
            ElseIf (Yr > 10 And Yr <= 30) Then
                dblRGPCM = 0.006
            End If

            ''---Montly Cacuaton
            For intMonth As Integer = 1 To 12

                ' Month loop. The premium is paid only in month 1 of a premium-paying year; every
                ' other month invests nothing new.
                If Yr <= PremiumPaymentTerm Then
                    If intMonth = 1 Then
                        aPrem = ModPre
                    Else
                        aPrem = 0
                    End If
                Else
                    aPrem = 0
                End If

                ' Month m of year y goes to slot 12(y−1) + (m−1) as a negative outflow. Year 2,
                ' month 1 is slot 12. Both arrays get the same outflows and differ only in their
                ' final slot.
                arryCBI(12 * (Yr - 1) + (intMonth - 1)) = -aPrem - aBI
                arryCBI_BOP(12 * (Yr - 1) + (intMonth - 1)) = -aPrem - aBI

                ' Allocation charge rate by annual premium band, policy year, single or regular
                ' pay and frequency. Below 500,000 a regular payer pays 4% in years 1–3, 4%
                ' (yearly mode) or 3% in years 4–5, and 2% after that. Single pay gets 1.2% in
                ' year 1. The 500,000+ band is 1% or 3% in year 1, 3% in years 2–5, then 2%.
                If (dblinitPrem < 500000) Then
                    If (Yr = 1) Then
                        If (PremiumPaymentTerm = 1) Then
                            dblM = 0.012
                        Else
                            dblM = 0.04
                        End If
                    ElseIf (Yr = 2 Or Yr = 3) Then
                        dblM = 0.04
                    ElseIf (Yr = 4 Or Yr = 5) Then
                        dblM = IIf(FrequencyDiffer = "Yearly", 0.04, 0.03)
                    Else
                        dblM = 0.02
                    End If
                Else
                    If (Yr = 1) Then
                        If (PremiumPaymentTerm = 1) Then
                            dblM = 0.01
                        Else
                            dblM = 0.03
                        End If
                    ElseIf (Yr > 1 And Yr <= 5) Then
                        dblM = 0.03
                    Else
                        dblM = 0.02
                    End If
                End If

                ' Only month 1 has a premium, so the allocation charge is zero in the other
                ' months.
                cCIC = aPrem * dblM
                tcCIC = tcCIC + cCIC

                ' eCUF is set to 0 in months 2–12; month 1 leaves its value unchanged.
                If intMonth = 1 Then

                Else
                    eCUF = 0
                End If

                eCBI = iCOAdminChr * eCUF
                tECBI = tECBI + eCBI

                ' The T stream also removes tax on the allocation charge, while the N stream
                ' removes only the charge. For a premium of 100,000 at 4% with tax 0.1, cCIC is
                ' 4,000, cPrem is 95,600 and cPrem_ is 96,000.
                cPrem = aPrem - cCIC * (1 + TaxRate)
                cPrem_ = aPrem - cCIC
                tPrem = tPrem + cPrem
                eCBI_TC = eCUF - eCBI * (1 + TaxRate)
                eCBI_T = eCUF - eCBI
                tECBI_TC = tECBI_TC + eCBI_TC

                ' Cover used for the sum at risk and for the death benefit floor.
                dblDeathSA = SA + tEAI

                ' Each bucket's fraction of the amount invested. Bucket 3 takes the sum of the
                ' growth-type rates from the form, and bucket 4 takes the preserver rate.
                dblShare1 = dblFundAlloc1
                dblShare2 = dblFundAlloc2
                dblShare3 = dblFRDRateGrowth + dblFRDGrowth_2 + dblFRDRateMultiplier + dblFRDRateRICH + dblFRDRateMaxV + dblFRDRateBalance + dblFRDRateProtecter
                dblShare4 = dblFRDRatePreserver
                dblShare5 = dblFundAlloc5a + dblFundAlloc5b + dblFundAlloc5c
                dblAlloc1 = dblShare1
                dblAlloc2 = dblShare2
                dblAlloc3 = dblShare3
                dblAlloc4 = dblShare4
                dblAlloc5 = dblShare5

                '---- Growth at the higher rate ----
                invT1 = dblAlloc1 * (cPrem + eCBI_TC)
                invN1 = dblAlloc1 * (cPrem_ + eCBI_T)
                ' While bucket 1 is live, its opening NAV is last month's closing NAV. The NAV
                ' grows for a month, then the fund and guarantee charges are taken off. The T NAV
                ' also loses 0.1236 times the charge, and the N NAV has no guarantee charge. After
                ' the bucket's life, an opening NAV of 0 drives its units and value to zero.
                If Yr <= ImpactYear Then
                    navOpen8T1 = nav8T1
                    ' A monthly factor of 1.08^(1/12) ≈ 1.006434, so the first month moves a NAV
                    ' of 10 to about 10.0643 before charges.
                    navGrow8T1 = navOpen8T1 * Pow(1 + AnnualCOCRate, 1 / 12)
                    fmc8T1 = navGrow8T1 * fmcRate1
                    gchg8T1 = navGrow8T1 * chgRate1
                    chg8T1 = fmc8T1 + gchg8T1
                    navNew8T1 = navGrow8T1 - chg8T1 * 0.1236 - chg8T1
                    nav8T1 = navNew8T1
                    navOpen8N1 = nav8N1
                    navGrow8N1 = navOpen8N1 * Pow(1 + AnnualCOCRate, 1 / 12)
                    fmc8N1 = navGrow8N1 * fmcRate1
                    gchg8N1 = 0
                    chg8N1 = fmc8N1 + gchg8N1
                    navNew8N1 = navGrow8N1 - chg8N1
                    nav8N1 = navNew8N1
                Else
                    navOpen8T1 = 0
                    navOpen8N1 = 0
                End If
                ' New money buys units at the opening NAV, added to the units held from last
                ' month. The division sits inside the same year test so that it never divides by
                ' the zero NAV of a closed bucket.
                If Yr <= ImpactYear Then
                    unitsIn8T1 = invT1 / navOpen8T1 + units8T1
                    unitsIn8N1 = invN1 / navOpen8N1 + units8N1
                Else
                    unitsIn8T1 = 0
                    unitsIn8N1 = 0
                End If
                ' Value at opening NAV after the purchase. It sets this bucket's share of the
                ' month's deductions.
                fv8T1 = unitsIn8T1 * navOpen8T1
                fv8N1 = unitsIn8N1 * navOpen8N1

                invT2 = dblAlloc2 * (cPrem + eCBI_TC)
                invN2 = dblAlloc2 * (cPrem_ + eCBI_T)
                ' Bucket 2 follows the same steps but stays live through year min(10, term). Its
                ' value is moved out at the end of year 10.
                If Yr <= mortalityMin Then
                    navOpen8T2 = nav8T2
                    navGrow8T2 = navOpen8T2 * Pow(1 + AnnualCOCRate, 1 / 12)
                    fmc8T2 = navGrow8T2 * fmcRate2
                    gchg8T2 = navGrow8T2 * chgRate2
                    chg8T2 = fmc8T2 + gchg8T2
                    navNew8T2 = navGrow8T2 - chg8T2 * 0.1236 - chg8T2
                    nav8T2 = navNew8T2
                    navOpen8N2 = nav8N2
                    navGrow8N2 = navOpen8N2 * Pow(1 + AnnualCOCRate, 1 / 12)
                    fmc8N2 = navGrow8N2 * fmcRate2
                    gchg8N2 = 0
                    chg8N2 = fmc8N2 + gchg8N2
                    navNew8N2 = navGrow8N2 - chg8N2
                    nav8N2 = navNew8N2
                Else
                    navOpen8T2 = 0
                    navOpen8N2 = 0
                End If
                If Yr <= mortalityMin Then
                    unitsIn8T2 = invT2 / navOpen8T2 + units8T2
                    unitsIn8N2 = invN2 / navOpen8N2 + units8N2
                Else
                    unitsIn8T2 = 0
                    unitsIn8N2 = 0
                End If
                fv8T2 = unitsIn8T2 * navOpen8T2
                fv8N2 = unitsIn8N2 * navOpen8N2

                invT3 = dblAlloc3 * (cPrem + eCBI_TC)
                invN3 = dblAlloc3 * (cPrem_ + eCBI_T)
                ' Bucket 3 is live for the whole term and also receives part of any loyalty
                ' amount.
                If Yr <= ADBRTerm Then
                    navOpen8T3 = nav8T3
                    navGrow8T3 = navOpen8T3 * Pow(1 + AnnualCOCRate, 1 / 12)
                    fmc8T3 = navGrow8T3 * fmcRate3
                    gchg8T3 = navGrow8T3 * chgRate3
                    chg8T3 = fmc8T3 + gchg8T3
                    navNew8T3 = navGrow8T3 - chg8T3 * 0.1236 - chg8T3
                    nav8T3 = navNew8T3
                    navOpen8N3 = nav8N3
                    navGrow8N3 = navOpen8N3 * Pow(1 + AnnualCOCRate, 1 / 12)
                    fmc8N3 = navGrow8N3 * fmcRate3
                    gchg8N3 = 0
                    chg8N3 = fmc8N3 + gchg8N3
                    navNew8N3 = navGrow8N3 - chg8N3
                    nav8N3 = navNew8N3
                Else
                    navOpen8T3 = 0
                    navOpen8N3 = 0
                End If
                If Yr <= ADBRTerm Then
                    ' Besides new money, bucket 3 buys units with its share of last month's
                    ' loyalty amount. That amount is nonzero only in month 1 after a year-end, so
                    ' year-end additions and balances from closed buckets land here and in bucket
                    ' 4.
                    unitsIn8T3 = (invT3 + share8T3 * loyal8T) / navOpen8T3 + units8T3
                    unitsIn8N3 = (invN3 + share8N3 * loyal8N) / navOpen8N3 + units8N3
                Else
                    unitsIn8T3 = 0
                    unitsIn8N3 = 0
                End If
                fv8T3 = unitsIn8T3 * navOpen8T3
                fv8N3 = unitsIn8N3 * navOpen8N3

                invT4 = dblAlloc4 * (cPrem + eCBI_TC)
                invN4 = dblAlloc4 * (cPrem_ + eCBI_T)
                If Yr <= IBRTerm Then
                    navOpen8T4 = nav8T4
                    navGrow8T4 = navOpen8T4 * Pow(1 + AnnualCOCRate, 1 / 12)
                    fmc8T4 = navGrow8T4 * fmcRate4
                    gchg8T4 = navGrow8T4 * chgRate4
                    chg8T4 = fmc8T4 + gchg8T4
                    navNew8T4 = navGrow8T4 - chg8T4 * 0.1236 - chg8T4
                    nav8T4 = navNew8T4
                    navOpen8N4 = nav8N4
                    navGrow8N4 = navOpen8N4 * Pow(1 + AnnualCOCRate, 1 / 12)
                    fmc8N4 = navGrow8N4 * fmcRate4
                    gchg8N4 = 0
                    chg8N4 = fmc8N4 + gchg8N4
                    navNew8N4 = navGrow8N4 - chg8N4
                    nav8N4 = navNew8N4
                Else
                    navOpen8T4 = 0
                    navOpen8N4 = 0
                End If
                If Yr <= IBRTerm Then
                    ' Bucket 4 takes the rest of the loyalty amount by its share, so buckets 3 and
                    ' 4 together receive all of it when either has value.
                    unitsIn8T4 = (invT4 + share8T4 * loyal8T) / navOpen8T4 + units8T4
                    unitsIn8N4 = (invN4 + share8N4 * loyal8N) / navOpen8N4 + units8N4
                Else
                    unitsIn8T4 = 0
                    unitsIn8N4 = 0
                End If
                fv8T4 = unitsIn8T4 * navOpen8T4
                fv8N4 = unitsIn8N4 * navOpen8N4

                invT5 = dblAlloc5 * (cPrem + eCBI_TC)
                invN5 = dblAlloc5 * (cPrem_ + eCBI_T)
                ' Bucket 5 is live for the whole term and gets new money only.
                If Yr <= CITerm Then
                    navOpen8T5 = nav8T5
                    navGrow8T5 = navOpen8T5 * Pow(1 + AnnualCOCRate, 1 / 12)
                    fmc8T5 = navGrow8T5 * fmcRate5
                    gchg8T5 = navGrow8T5 * chgRate5
                    chg8T5 = fmc8T5 + gchg8T5
                    navNew8T5 = navGrow8T5 - chg8T5 * 0.1236 - chg8T5
                    nav8T5 = navNew8T5
                    navOpen8N5 = nav8N5
                    navGrow8N5 = navOpen8N5 * Pow(1 + AnnualCOCRate, 1 / 12)
                    fmc8N5 = navGrow8N5 * fmcRate5
                    gchg8N5 = 0
                    chg8N5 = fmc8N5 + gchg8N5
                    navNew8N5 = navGrow8N5 - chg8N5
                    nav8N5 = navNew8N5
                Else
                    navOpen8T5 = 0
                    navOpen8N5 = 0
                End If
                If Yr <= CITerm Then
                    unitsIn8T5 = invT5 / navOpen8T5 + units8T5
                    unitsIn8N5 = invN5 / navOpen8N5 + units8N5
                Else
                    unitsIn8T5 = 0
                    unitsIn8N5 = 0
                End If
                fv8T5 = unitsIn8T5 * navOpen8T5
                fv8N5 = unitsIn8N5 * navOpen8N5

                ' Fund before deductions: the month's net premium plus last month's closing fund,
                ' including any year-end addition.
                fundTot8T = cPrem + prevFund8T
                fundTot8N = cPrem_ + prevFund8N
                ' Sum at risk is the death cover less the fund, plus the taxed admin charge, and
                ' never below zero. With cover 1,000,000, fund 95,600, admin 400 and tax 0.1, it
                ' is 1,000,000 − 95,600 + 440 = 904,840.
                sar8 = Max(0, dblDeathSA - fundTot8T + dblPolicyAdminChr * (1 + TaxRate))
                ' Divides the yearly table rate per 1000 across 12 months. A rate of 1.2 on
                ' 904,840 gives 1.2 × 904,840 / 12000 ≈ 90.48 for the month.
                mortChr8 = dblMort * sar8 / 12000

                ' The month's taxed charges (admin, mortality, rider, maturity benefit) are split
                ' over the buckets by each bucket's share of fundTot8T. Example: (400 + 90.48 +
                ' 90) × 1.1 ≈ 638.53 in total. A bucket holding 75% of the fund bears about 478.9,
                ' which cancels 47.89 units at NAV 10.
                ded8T1 = (dblPolicyAdminChr + mortChr8 + dblMaxUWAge + dblMatBnfRate) * (1 + TaxRate) * fv8T1 / fundTot8T
                ' A zero deduction cancels no units. This also avoids dividing by the zero opening
                ' NAV of a closed bucket.
                If ded8T1 = 0 Then
                    unitsOut8T1 = 0
                Else
                    unitsOut8T1 = ded8T1 / navOpen8T1
                End If
                units8T1 = unitsIn8T1 - unitsOut8T1
                ' The N stream deducts only the untaxed admin charge, by the same pro rata rule
                ' against fundTot8N.
                ded8N1 = dblPolicyAdminChr * fv8N1 / fundTot8N
                If ded8N1 = 0 Then
                    unitsOut8N1 = 0
                Else
                    unitsOut8N1 = ded8N1 / navOpen8N1
                End If
                units8N1 = unitsIn8N1 - unitsOut8N1
                ded8T2 = (dblPolicyAdminChr + mortChr8 + dblMaxUWAge + dblMatBnfRate) * (1 + TaxRate) * fv8T2 / fundTot8T
                If ded8T2 = 0 Then
                    unitsOut8T2 = 0
                Else
                    unitsOut8T2 = ded8T2 / navOpen8T2
                End If
                units8T2 = unitsIn8T2 - unitsOut8T2
                ded8N2 = dblPolicyAdminChr * fv8N2 / fundTot8N
                If ded8N2 = 0 Then
                    unitsOut8N2 = 0
                Else
                    unitsOut8N2 = ded8N2 / navOpen8N2
                End If
                units8N2 = unitsIn8N2 - unitsOut8N2
                ded8T3 = (dblPolicyAdminChr + mortChr8 + dblMaxUWAge + dblMatBnfRate) * (1 + TaxRate) * fv8T3 / fundTot8T
                If ded8T3 = 0 Then
                    unitsOut8T3 = 0
                Else
                    unitsOut8T3 = ded8T3 / navOpen8T3
                End If
                units8T3 = unitsIn8T3 - unitsOut8T3
                ded8N3 = dblPolicyAdminChr * fv8N3 / fundTot8N
                If ded8N3 = 0 Then
                    unitsOut8N3 = 0
                Else
                    unitsOut8N3 = ded8N3 / navOpen8N3
                End If
                units8N3 = unitsIn8N3 - unitsOut8N3
                ded8T4 = (dblPolicyAdminChr + mortChr8 + dblMaxUWAge + dblMatBnfRate) * (1 + TaxRate) * fv8T4 / fundTot8T
                If ded8T4 = 0 Then
                    unitsOut8T4 = 0
                Else
                    unitsOut8T4 = ded8T4 / navOpen8T4
                End If
                units8T4 = unitsIn8T4 - unitsOut8T4
                ded8N4 = dblPolicyAdminChr * fv8N4 / fundTot8N
                If ded8N4 = 0 Then
                    unitsOut8N4 = 0
                Else
                    unitsOut8N4 = ded8N4 / navOpen8N4
                End If
                units8N4 = unitsIn8N4 - unitsOut8N4
                ded8T5 = (dblPolicyAdminChr + mortChr8 + dblMaxUWAge + dblMatBnfRate) * (1 + TaxRate) * fv8T5 / fundTot8T
                If ded8T5 = 0 Then
                    unitsOut8T5 = 0
                Else
                    unitsOut8T5 = ded8T5 / navOpen8T5
                End If
                units8T5 = unitsIn8T5 - unitsOut8T5
                ded8N5 = dblPolicyAdminChr * fv8N5 / fundTot8N
                If ded8N5 = 0 Then
                    unitsOut8N5 = 0
                Else
                    unitsOut8N5 = ded8N5 / navOpen8N5
                End If
                units8N5 = unitsIn8N5 - unitsOut8N5

                ' Month totals are built only after every bucket's units are final, because the
                ' fund charge, tax and fund value use closing units.
                tMort8 = tMort8 + mortChr8 + dblMaxUWAge + dblMatBnfRate
                ' Tax on the month's mortality, rider, allocation, eCBI and admin charges, using
                ' the 8% stream's mortality charge.
                taxChr8 = TaxRate * mortChr8 + TaxRate * dblMaxUWAge + TaxRate * dblMatBnfRate + TaxRate * (cCIC + eCBI + dblPolicyAdminChr)
                ' Tax on the fund and guarantee charges at 0.1236, per unit held at month end
                ' across the five buckets.
                taxFmc8 = units8T1 * (chg8T1 * 0.1236) + units8T2 * (chg8T2 * 0.1236) + units8T3 * (chg8T3 * 0.1236) + units8T4 * (chg8T4 * 0.1236) + units8T5 * (chg8T5 * 0.1236)
                tax8 = taxChr8 + taxFmc8
                tTax8 += tax8
                fmcTot8 = fmc8T1 * units8T1 + fmc8T2 * units8T2 + fmc8T3 * units8T3 + fmc8T4 * units8T4 + fmc8T5 * units8T5
                tFmc8 = fmcTot8 + tFmc8
                gchgTot8 = gchg8T1 * units8T1 + gchg8T2 * units8T2 + gchg8T3 * units8T3 + gchg8T4 * units8T4 + gchg8T5 * units8T5
                tGchg8 = gchgTot8 + tGchg8
                ' Closing fund at the post-charge NAV. The running total gives the average fund
                ' that the yearly addition is based on.
                fund8T = units8T1 * navNew8T1 + units8T2 * navNew8T2 + units8T3 * navNew8T3 + units8T4 * navNew8T4 + units8T5 * navNew8T5
                tFund8T += fund8T
                fund8N = units8N1 * navNew8N1 + units8N2 * navNew8N2 + units8N3 * navNew8N3 + units8N4 * navNew8N4 + units8N5 * navNew8N5
                tFund8N += fund8N

                ' Per-bucket closing values, used for the bucket 3/4 split and for moving bucket 1
                ' or 2 balances at years 5 and 10.
                val8T1 = units8T1 * navNew8T1
                val8T2 = units8T2 * navNew8T2
                val8T3 = units8T3 * navNew8T3
                val8T4 = units8T4 * navNew8T4
                val8N1 = units8N1 * navNew8N1
                val8N2 = units8N2 * navNew8N2
                val8N3 = units8N3 * navNew8N3
                val8N4 = units8N4 * navNew8N4

                ' Splits next month's loyalty amount between buckets 3 and 4 by their closing
                ' values. Values of 300,000 and 100,000 give 0.75 and 0.25, so 4,000 becomes 3,000
                ' and 1,000. With no value in either bucket, both shares are zero and the amount
                ' buys no units.
                If navOpen8T3 = 0 Or val8T3 + val8T4 = 0 Then
                    share8T3 = 0
                    share8T4 = 0
                Else
                    share8T3 = val8T3 / (val8T3 + val8T4)
                    share8T4 = val8T4 / (val8T3 + val8T4)
                End If
                If navOpen8N3 = 0 Or val8N3 + val8N4 = 0 Then
                    share8N3 = 0
                    share8N4 = 0
                Else
                    share8N3 = val8N3 / (val8N3 + val8N4)
                    share8N4 = val8N4 / (val8N3 + val8N4)
                End If

                ' At year end the addition is the year's rate times the average of the 12
                ' month-end funds. In year 7, an average of 1,000,000 at 0.25% gives 2,500.
                If intMonth = 12 Then
                    addition8T = dblRGPCM * (tFund8T / 12)
                    addition8N = dblRGPCM * (tFund8N / 12)
                    ' At the end of year 5 the whole bucket 1 value, and at the end of year 10 the
                    ' bucket 2 value, joins the addition. It is bought into buckets 3 and 4 the
                    ' next month, just as those buckets close.
                    If Yr = 5 Then
                        loyal8T = addition8T + val8T1
                        loyal8N = addition8N + val8N1
                    ElseIf Yr = 10 Then
                        loyal8T = addition8T + val8T2
                        loyal8N = addition8N + val8N2
                    Else
                        loyal8T = addition8T
                        loyal8N = addition8N
                    End If
                Else
                    ' Outside month 12 there is no addition, so next month's loyalty amount is
                    ' zero.
                    addition8T = 0
                    addition8N = 0
                    loyal8T = addition8T
                    loyal8N = addition8N
                End If
                ' In the last month of the term, the untaxed fund plus its addition becomes the
                ' terminal cash flow for the 8% yield.
                If intMonth = 12 And Yr = intTerm Then
                    addition8N = dblRGPCM * tFund8N / 12
                    finalValue8 = addition8N + fund8N
                End If
                ' Last month's closing fund, with the addition, is the base for next month's
                ' fundTot and sum at risk.
                prevFund8T = addition8T + fund8T
                prevFund8N = addition8N + fund8N
                tAddition8 = addition8T + tAddition8

                '---- Growth at the lower rate ----
                invT1 = dblAlloc1 * (cPrem + eCBI_TC)
                ' The 4% projection repeats the 8% steps with its own NAVs, units, shares and
                ' totals. Only the growth rate differs, so the premium-side amounts are shared.
                invN1 = dblAlloc1 * (cPrem_ + eCBI_T)
                If Yr <= ImpactYear Then
                    navOpen4T1 = nav4T1
                    ' A monthly factor of 1.04^(1/12) ≈ 1.003274, so a NAV of 10 moves to about
                    ' 10.0327 before charges.
                    navGrow4T1 = navOpen4T1 * Pow(1 + MonthlyCOCRate, 1 / 12)
                    fmc4T1 = navGrow4T1 * fmcRate1
                    gchg4T1 = navGrow4T1 * chgRate1
                    chg4T1 = fmc4T1 + gchg4T1
                    navNew4T1 = navGrow4T1 - chg4T1 * 0.1236 - chg4T1
                    nav4T1 = navNew4T1
                    navOpen4N1 = nav4N1
                    navGrow4N1 = navOpen4N1 * Pow(1 + MonthlyCOCRate, 1 / 12)
                    fmc4N1 = navGrow4N1 * fmcRate1
                    gchg4N1 = 0
                    chg4N1 = fmc4N1 + gchg4N1
                    navNew4N1 = navGrow4N1 - chg4N1
                    nav4N1 = navNew4N1
                Else
                    navOpen4T1 = 0
                    navOpen4N1 = 0
                End If
                If Yr <= ImpactYear Then
                    unitsIn4T1 = invT1 / navOpen4T1 + units4T1
                    unitsIn4N1 = invN1 / navOpen4N1 + units4N1
                Else
                    unitsIn4T1 = 0
                    unitsIn4N1 = 0
                End If
                fv4T1 = unitsIn4T1 * navOpen4T1
                fv4N1 = unitsIn4N1 * navOpen4N1

                invT2 = dblAlloc2 * (cPrem + eCBI_TC)
                invN2 = dblAlloc2 * (cPrem_ + eCBI_T)
                If Yr <= mortalityMin Then
                    navOpen4T2 = nav4T2
                    navGrow4T2 = navOpen4T2 * Pow(1 + MonthlyCOCRate, 1 / 12)
                    fmc4T2 = navGrow4T2 * fmcRate2
                    gchg4T2 = navGrow4T2 * chgRate2
                    chg4T2 = fmc4T2 + gchg4T2
                    navNew4T2 = navGrow4T2 - chg4T2 * 0.1236 - chg4T2
                    nav4T2 = navNew4T2
                    navOpen4N2 = nav4N2
                    navGrow4N2 = navOpen4N2 * Pow(1 + MonthlyCOCRate, 1 / 12)
                    fmc4N2 = navGrow4N2 * fmcRate2
                    gchg4N2 = 0
                    chg4N2 = fmc4N2 + gchg4N2
                    navNew4N2 = navGrow4N2 - chg4N2
                    nav4N2 = navNew4N2
                Else
                    navOpen4T2 = 0
                    navOpen4N2 = 0
                End If
                If Yr <= mortalityMin Then
                    unitsIn4T2 = invT2 / navOpen4T2 + units4T2
                    unitsIn4N2 = invN2 / navOpen4N2 + units4N2
                Else
                    unitsIn4T2 = 0
                    unitsIn4N2 = 0
                End If
                fv4T2 = unitsIn4T2 * navOpen4T2
                fv4N2 = unitsIn4N2 * navOpen4N2

                invT3 = dblAlloc3 * (cPrem + eCBI_TC)
                invN3 = dblAlloc3 * (cPrem_ + eCBI_T)
                If Yr <= ADBRTerm Then
                    navOpen4T3 = nav4T3
                    navGrow4T3 = navOpen4T3 * Pow(1 + MonthlyCOCRate, 1 / 12)
                    fmc4T3 = navGrow4T3 * fmcRate3
                    gchg4T3 = navGrow4T3 * chgRate3
                    chg4T3 = fmc4T3 + gchg4T3
                    navNew4T3 = navGrow4T3 - chg4T3 * 0.1236 - chg4T3
                    nav4T3 = navNew4T3
                    navOpen4N3 = nav4N3
                    navGrow4N3 = navOpen4N3 * Pow(1 + MonthlyCOCRate, 1 / 12)
                    fmc4N3 = navGrow4N3 * fmcRate3
                    gchg4N3 = 0
                    chg4N3 = fmc4N3 + gchg4N3
                    navNew4N3 = navGrow4N3 - chg4N3
                    nav4N3 = navNew4N3
                Else
                    navOpen4T3 = 0
                    navOpen4N3 = 0
                End If
                If Yr <= ADBRTerm Then
                    ' The loyalty amount from the 4% projection goes into bucket 3 by its 4%
                    ' share, independently of the 8% projection.
                    unitsIn4T3 = (invT3 + share4T3 * loyal4T) / navOpen4T3 + units4T3
                    unitsIn4N3 = (invN3 + share4N3 * loyal4N) / navOpen4N3 + units4N3
                Else
                    unitsIn4T3 = 0
                    unitsIn4N3 = 0
                End If
                fv4T3 = unitsIn4T3 * navOpen4T3
                fv4N3 = unitsIn4N3 * navOpen4N3

                invT4 = dblAlloc4 * (cPrem + eCBI_TC)
                invN4 = dblAlloc4 * (cPrem_ + eCBI_T)
                If Yr <= IBRTerm Then
                    navOpen4T4 = nav4T4
                    navGrow4T4 = navOpen4T4 * Pow(1 + MonthlyCOCRate, 1 / 12)
                    fmc4T4 = navGrow4T4 * fmcRate4
                    gchg4T4 = navGrow4T4 * chgRate4
                    chg4T4 = fmc4T4 + gchg4T4
                    navNew4T4 = navGrow4T4 - chg4T4 * 0.1236 - chg4T4
                    nav4T4 = navNew4T4
                    navOpen4N4 = nav4N4
                    navGrow4N4 = navOpen4N4 * Pow(1 + MonthlyCOCRate, 1 / 12)
                    fmc4N4 = navGrow4N4 * fmcRate4
                    gchg4N4 = 0
                    chg4N4 = fmc4N4 + gchg4N4
                    navNew4N4 = navGrow4N4 - chg4N4
                    nav4N4 = navNew4N4
                Else
                    navOpen4T4 = 0
                    navOpen4N4 = 0
                End If
                If Yr <= IBRTerm Then
                    unitsIn4T4 = (invT4 + share4T4 * loyal4T) / navOpen4T4 + units4T4
                    unitsIn4N4 = (invN4 + share4N4 * loyal4N) / navOpen4N4 + units4N4
                Else
                    unitsIn4T4 = 0
                    unitsIn4N4 = 0
                End If
                fv4T4 = unitsIn4T4 * navOpen4T4
                fv4N4 = unitsIn4N4 * navOpen4N4

                invT5 = dblAlloc5 * (cPrem + eCBI_TC)
                invN5 = dblAlloc5 * (cPrem_ + eCBI_T)
                If Yr <= CITerm Then
                    navOpen4T5 = nav4T5
                    navGrow4T5 = navOpen4T5 * Pow(1 + MonthlyCOCRate, 1 / 12)
                    fmc4T5 = navGrow4T5 * fmcRate5
                    gchg4T5 = navGrow4T5 * chgRate5
                    chg4T5 = fmc4T5 + gchg4T5
                    navNew4T5 = navGrow4T5 - chg4T5 * 0.1236 - chg4T5
                    nav4T5 = navNew4T5
                    navOpen4N5 = nav4N5
                    navGrow4N5 = navOpen4N5 * Pow(1 + MonthlyCOCRate, 1 / 12)
                    fmc4N5 = navGrow4N5 * fmcRate5
                    gchg4N5 = 0
                    chg4N5 = fmc4N5 + gchg4N5
                    navNew4N5 = navGrow4N5 - chg4N5
                    nav4N5 = navNew4N5
                Else
                    navOpen4T5 = 0
                    navOpen4N5 = 0
                End If
                If Yr <= CITerm Then
                    unitsIn4T5 = invT5 / navOpen4T5 + units4T5
                    unitsIn4N5 = invN5 / navOpen4N5 + units4N5
                Else
                    unitsIn4T5 = 0
                    unitsIn4N5 = 0
                End If
                fv4T5 = unitsIn4T5 * navOpen4T5
                fv4N5 = unitsIn4N5 * navOpen4N5

                ' Sum at risk and mortality are recomputed from the 4% fund, so the lower growth
                ' gives a higher mortality charge.
                fundTot4T = cPrem + prevFund4T
                fundTot4N = cPrem_ + prevFund4N
                sar4 = Max(0, dblDeathSA - fundTot4T + dblPolicyAdminChr * (1 + TaxRate))
                mortChr4 = dblMort * sar4 / 12000

                ' Here the T deductions come before the N ones. The two streams share no
                ' variables, so this order does not change any result.
                ded4T1 = (dblPolicyAdminChr + mortChr4 + dblMaxUWAge + dblMatBnfRate) * (1 + TaxRate) * fv4T1 / fundTot4T
                If ded4T1 = 0 Then
                    unitsOut4T1 = 0
                Else
                    unitsOut4T1 = ded4T1 / navOpen4T1
                End If
                units4T1 = unitsIn4T1 - unitsOut4T1
                ded4T2 = (dblPolicyAdminChr + mortChr4 + dblMaxUWAge + dblMatBnfRate) * (1 + TaxRate) * fv4T2 / fundTot4T
                If ded4T2 = 0 Then
                    unitsOut4T2 = 0
                Else
                    unitsOut4T2 = ded4T2 / navOpen4T2
                End If
                units4T2 = unitsIn4T2 - unitsOut4T2
                ded4T3 = (dblPolicyAdminChr + mortChr4 + dblMaxUWAge + dblMatBnfRate) * (1 + TaxRate) * fv4T3 / fundTot4T
                If ded4T3 = 0 Then
                    unitsOut4T3 = 0
                Else
                    unitsOut4T3 = ded4T3 / navOpen4T3
                End If
                units4T3 = unitsIn4T3 - unitsOut4T3
                ded4T4 = (dblPolicyAdminChr + mortChr4 + dblMaxUWAge + dblMatBnfRate) * (1 + TaxRate) * fv4T4 / fundTot4T
                If ded4T4 = 0 Then
                    unitsOut4T4 = 0
                Else
                    unitsOut4T4 = ded4T4 / navOpen4T4
                End If
                units4T4 = unitsIn4T4 - unitsOut4T4
                ded4T5 = (dblPolicyAdminChr + mortChr4 + dblMaxUWAge + dblMatBnfRate) * (1 + TaxRate) * fv4T5 / fundTot4T
                If ded4T5 = 0 Then
                    unitsOut4T5 = 0
                Else
                    unitsOut4T5 = ded4T5 / navOpen4T5
                End If
                units4T5 = unitsIn4T5 - unitsOut4T5
                ded4N1 = dblPolicyAdminChr * fv4N1 / fundTot4N
                If ded4N1 = 0 Then
                    unitsOut4N1 = 0
                Else
                    unitsOut4N1 = ded4N1 / navOpen4N1
                End If
                units4N1 = unitsIn4N1 - unitsOut4N1
                ded4N2 = dblPolicyAdminChr * fv4N2 / fundTot4N
                If ded4N2 = 0 Then
                    unitsOut4N2 = 0
                Else
                    unitsOut4N2 = ded4N2 / navOpen4N2
                End If
                units4N2 = unitsIn4N2 - unitsOut4N2
                ded4N3 = dblPolicyAdminChr * fv4N3 / fundTot4N
                If ded4N3 = 0 Then
                    unitsOut4N3 = 0
                Else
                    unitsOut4N3 = ded4N3 / navOpen4N3
                End If
                units4N3 = unitsIn4N3 - unitsOut4N3
                ded4N4 = dblPolicyAdminChr * fv4N4 / fundTot4N
                If ded4N4 = 0 Then
                    unitsOut4N4 = 0
                Else
                    unitsOut4N4 = ded4N4 / navOpen4N4
                End If
                units4N4 = unitsIn4N4 - unitsOut4N4
                ded4N5 = dblPolicyAdminChr * fv4N5 / fundTot4N
                If ded4N5 = 0 Then
                    unitsOut4N5 = 0
                Else
                    unitsOut4N5 = ded4N5 / navOpen4N5
                End If
                units4N5 = unitsIn4N5 - unitsOut4N5

                ' Month totals for the 4% projection, with the same tax and fund charge rules as
                ' the 8% projection.
                tMort4 = tMort4 + mortChr4 + dblMaxUWAge + dblMatBnfRate
                taxChr4 = TaxRate * mortChr4 + TaxRate * dblMaxUWAge + TaxRate * dblMatBnfRate + TaxRate * (cCIC + eCBI + dblPolicyAdminChr)
                taxFmc4 = units4T1 * chg4T1 * 0.1236 + units4T2 * chg4T2 * 0.1236 + units4T3 * chg4T3 * 0.1236 + units4T4 * chg4T4 * 0.1236 + units4T5 * chg4T5 * 0.1236
                tax4 = taxChr4 + taxFmc4
                tTax4 += tax4
                fmcTot4 = fmc4T1 * units4T1 + fmc4T2 * units4T2 + fmc4T3 * units4T3 + fmc4T4 * units4T4 + fmc4T5 * units4T5
                tFmc4 = fmcTot4 + tFmc4
                gchgTot4 = gchg4T1 * units4T1 + gchg4T2 * units4T2 + gchg4T3 * units4T3 + gchg4T4 * units4T4 + gchg4T5 * units4T5
                tGchg4 = gchgTot4 + tGchg4
                fund4T = units4T1 * navNew4T1 + units4T2 * navNew4T2 + units4T3 * navNew4T3 + units4T4 * navNew4T4 + units4T5 * navNew4T5
                tFund4T += fund4T
                fund4N = units4N1 * navNew4N1 + units4N2 * navNew4N2 + units4N3 * navNew4N3 + units4N4 * navNew4N4 + units4N5 * navNew4N5
                tFund4N += fund4N

                val4T1 = units4T1 * navNew4T1
                val4T2 = units4T2 * navNew4T2
                val4T3 = units4T3 * navNew4T3
                val4T4 = units4T4 * navNew4T4
                val4N1 = units4N1 * navNew4N1
                val4N2 = units4N2 * navNew4N2
                val4N3 = units4N3 * navNew4N3
                val4N4 = units4N4 * navNew4N4

                ' The same zero-value guard for the 4% split.
                If navOpen4T3 = 0 Or val4T3 + val4T4 = 0 Then
                    share4T3 = 0
                    share4T4 = 0
                Else
                    share4T3 = val4T3 / (val4T3 + val4T4)
                    share4T4 = val4T4 / (val4T3 + val4T4)
                End If
                If navOpen4N3 = 0 Or val4N3 + val4N4 = 0 Then
                    share4N3 = 0
                    share4N4 = 0
                Else
                    share4N3 = val4N3 / (val4N3 + val4N4)
                    share4N4 = val4N4 / (val4N3 + val4N4)
                End If

                ' The 4% year-end addition and moves from closed buckets, on the same schedule as
                ' the 8% projection.
                If intMonth = 12 Then
                    addition4T = dblRGPCM * (tFund4T / 12)
                    addition4N = dblRGPCM * (tFund4N / 12)
                    If Yr = 5 Then
                        loyal4T = addition4T + val4T1
                        loyal4N = addition4N + val4N1
                    ElseIf Yr = 10 Then
                        loyal4T = addition4T + val4T2
                        loyal4N = addition4N + val4N2
                    Else
                        loyal4T = addition4T
                        loyal4N = addition4N
                    End If
                Else
                    addition4T = 0
                    loyal4T = addition4T
                    addition4N = 0
                    loyal4N = addition4N
                End If
                ' Terminal cash flow for the 4% yield, from the untaxed stream.
                If intMonth = 12 And Yr = intTerm Then
                    addition4N = dblRGPCM * tFund4N / 12
                    finalValue4 = addition4N + fund4N
                End If
                ' Carries the 4% closing fund into the next month.
                prevFund4T = addition4T + fund4T
                prevFund4N = addition4N + fund4N
                tAddition4 = addition4T + tAddition4

            Next

            ' Yearly row for the 8% projection. Most figures are totals over the 12 months; the
            ' fund is the month-12 taxed fund plus its addition.
            yrPremChr8 = tcCIC + tECBI
            yrNetPrem8 = tPrem + tECBI_TC
            yrMort8 = tMort8
            yrTax8 = tTax8
            ' The admin charge is fixed within a year, so 12 monthly charges give the year's
            ' total.
            yrAdmin8 = dblPolicyAdminChr * 12
            yrOtherChr8 = 0
            yrFmc8 = tFmc8
            yrAddition8 = tAddition8
            yrFund8 = fund8T + addition8T
            ' No surrender value for years 1–4; from year 5 on it equals the fund.
            If Yr > 4 Then
                yrSurr8 = yrFund8
            Else
                yrSurr8 = 0
            End If
            ' The death benefit is the higher of the fund and the death cover.
            If yrFund8 > dblDeathSA Then
                yrDeath8 = yrFund8
            Else
                yrDeath8 = dblDeathSA
            End If
            ' Commission is 2% of the annual premium in paying years, capped at 100,000. A premium
            ' of 1,000,000 pays 20,000; the cap applies above 5,000,000.
            If Yr <= PremiumPaymentTerm Then
                dblComm = EPI1_1 * 0.02
            Else
                dblComm = 0
            End If
            dblCommTotal = dblComm + dblCommExtra
            If dblCommTotal < 100000 Then
                yrComm8 = dblCommTotal
            Else
                yrComm8 = 100000
            End If
            ' Adds back the year's fund charges with tax and removes the year's additions from the
            ' closing fund.
            yrNetFund8 = yrFund8 - yrAddition8 + yrFmc8 * (1 + TaxRate)

            ' Premium charges do not depend on growth, so the 4% row reuses the 8% figures and
            ' commission.
            yrPremChr4 = yrPremChr8
            yrNetPrem4 = yrNetPrem8
            yrMort4 = tMort4
            yrTax4 = tTax4
            yrAdmin4 = dblPolicyAdminChr * 12
            yrOtherChr4 = 0
            yrFmc4 = tFmc4
            yrGChg4 = tGchg4
            yrAddition4 = tAddition4
            yrFund4 = fund4T + addition4T
            If Yr > 4 Then
                yrSurr4 = yrFund4
            Else
                yrSurr4 = 0
            End If
            If yrFund4 > dblDeathSA Then
                yrDeath4 = yrFund4
            Else
                yrDeath4 = dblDeathSA
            End If
            yrComm4 = yrComm8
            yrNetFund4 = yrFund4 - yrAddition4 + yrFmc4 * (1 + TaxRate)

            ' Resets the yearly totals, including the monthly fund totals behind the addition.
            ' This must happen after the rows are built and before the next year's first month.
            tcCIC = 0 : tPrem = 0 : tECBI = 0 : tECBI_TC = 0
            tMort8 = 0 : tMort4 = 0 : tTax8 = 0 : tTax4 = 0 : tFmc8 = 0 : tFmc4 = 0 : tGchg8 = 0 : tGchg4 = 0
            tFund8T = 0 : tFund4T = 0 : tAddition8 = 0 : tAddition4 = 0 : tFund4N = 0 : tFund8N = 0

            ' The yield is computed only in the final year, once each array's last slot has its
            ' terminal value. Rows for earlier years are written with a yield of 0.
            If Yr = intTerm Then
                arryCBI(12 * Yr) = finalValue8
                arryCBI_BOP(12 * Yr) = finalValue4
                ' Financial.IRR with guess 0 gives the monthly rate that sets the array's net
                ' present value to zero. It raises an exception unless the flows include both a
                ' negative and a positive value.
                dblIRRMonthly8 = IRR(arryCBI, 0)
                dblIRRMonthly4 = IRR(arryCBI_BOP, 0)
                ' Compounds the monthly yield to an annual one: a monthly 0.006 gives 1.006^12 − 1
                ' ≈ 0.0744.
                dblIRR8 = Pow(1 + dblIRRMonthly8, 12) - 1
                dblIRR4 = Pow(1 + dblIRRMonthly4, 12) - 1
            End If

            ' Builds the 8% row as quoted values in the table's column order. Apostrophes in the
            ' combo box and sales channel text are doubled so they stay inside their quotes.
            sarrdbsql(0) = String.Empty
            sarrdbsql(0) = "Insert into EWII"
            sarrdbsql(0) &= " values ('" & Age.ToString() & "','" & dSumAssured & "','" & intTerm & "','" & Replace(CmbPPo.SelectedItem.ToString(), "'", "''") & "','" & ModPre & "','" & ModPre & "','" & ModPre & "','" & Replace(strSalesChannel, "'", "''") & "','" & dblFundAlloc1 & "','" & dblFundAlloc2 & "','"
            sarrdbsql(0) &= dblFRDRateGrowth & "','" & dblFRDGrowth_2 & "','" & dblFRDRateMultiplier & "','" & dblFRDRateRICH & "','"
            sarrdbsql(0) &= dblFRDRateMaxV & "','" & dblFRDRateBalance & "','" & dblFRDRateProtecter & "','" & cYr & "','" & EPI1_1 & "','" & yrPremChr8 & "','"
            sarrdbsql(0) &= yrNetPrem8 & "','" & yrMort8 & "','" & yrTax8 & "','" & yrAdmin8 & "','" & yrOtherChr8 & "','" & yrNetFund8 & "','" & yrFmc8 & "','"
            sarrdbsql(0) &= yrGChg8 & "','" & yrAddition8 & "','" & yrFund8 & "','" & yrSurr8 & "','" & yrDeath8 & "','"
            sarrdbsql(0) &= yrComm8 & "','" & Me.Name.ToUpper() & "','" & Me.ProductName.ToString() & "','" & Replace(cmbPortfolio.SelectedItem.ToString(), "'", "''") & "','" & NoServiceTax.ToString() & "','" & ModPre & "','"
            ' The second-to-last value marks the projection: 0 for this 8% row, followed by its
            ' annual yield.
            sarrdbsql(0) = sarrdbsql(0) & "0','" & dblIRR8 & "')"
            objDB.ExecuteNonSql(sarrdbsql)

            ' Builds the 4% row with the same column layout, taking its figures from the 4%
            ' projection.
            sarrdbsql(0) = String.Empty
            sarrdbsql(0) = "Insert into EWII"
            sarrdbsql(0) &= " values ('" & Age.ToString() & "','" & dSumAssured & "','" & intTerm & "','" & Replace(CmbPPo.SelectedItem.ToString(), "'", "''") & "','" & ModPre & "','" & ModPre & "','" & ModPre & "','" & Replace(strSalesChannel, "'", "''") & "','" & dblFundAlloc1 & "','" & dblFundAlloc2 & "','"
            sarrdbsql(0) &= dblFRDRateGrowth & "','" & dblFRDGrowth_2 & "','" & dblFRDRateMultiplier & "','" & dblFRDRateRICH & "','"
            sarrdbsql(0) &= dblFRDRateMaxV & "','" & dblFRDRateBalance & "','" & dblFRDRateProtecter & "','" & cYr & "','" & EPI2_1 & "','" & yrPremChr4 & "','"
            sarrdbsql(0) &= yrNetPrem4 & "','" & yrMort4 & "','" & yrTax4 & "','" & yrAdmin4 & "','" & yrOtherChr4 & "','" & yrNetFund4 & "','" & yrFmc4 & "','"
            sarrdbsql(0) &= yrGChg4 & "','" & yrAddition4 & "','" & yrFund4 & "','" & yrSurr4 & "','" & yrDeath4 & "','"
            sarrdbsql(0) &= yrComm4 & "','" & Me.Name.ToUpper() & "','" & Me.ProductName.ToString() & "','" & Replace(cmbPortfolio.SelectedItem.ToString(), "'", "''") & "','" & NoServiceTax.ToString() & "','" & ModPre & "','"
            ' A flag of 1 marks the 4% row, followed by the yield from the 4% cash flows.
            sarrdbsql(0) = sarrdbsql(0) & "1','" & dblIRR4 & "')"
            objDB.ExecuteNonSql(sarrdbsql)

        Next

    End Function

#End Region

End Class
