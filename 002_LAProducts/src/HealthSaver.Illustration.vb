' Projects a year-by-year health plan illustration from the form inputs and saves it to the HS
' table. EBI_Generate fills one row of a two-dimensional array per policy year up to age 100. Each
' row holds premium, charges, fund management deductions and fund values under 6% and 10% growth,
' and last year's balances are carried forward in local variables. The first five years are also
' recorded in two hashtables, hashAAI for 6% and hashNAAI for 10%, which the year-5 step reads
' back to set the RGF fund value. After the loop it derives an IRR for each growth rate, deletes
' every HS row and inserts one row per year, quoting text through SqlText.
Partial Public Class HealthSaver
    Inherits Product
#Region " EBI Calculations "
    ''' <summary>
    ''' Reads its inputs from form controls and class fields, and leaves its results in the HS table
    ''' and in flgClosure rather than returning a value.
    ''' </summary>
    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()

        Dim StrCustomerName As String
        StrCustomerName = FirstName & " " & LastName
        Dim intCustomerAge As Integer
        intCustomerAge = Age

        Dim DblPolicyPrem As Double = Convert.ToDouble(txtPODAnnualPremium.Text) 'yearly or half yearly premium based on selection
        Dim DblPremFMC As Double = Convert.ToDouble(txtPODAnnualPremium.Text) 'yearly or half yearly premium based on selection for the calculation of FMA
        Dim FMCDeducInEveryPeriod As Boolean = True
        Dim FMADeducInEveryPeriod As Boolean = True

        Dim DblInitialCharges As Double = 0.0
        Dim DblOccFee As Double = 0.0
        Dim DblPIHealthInsCharges As Double = 0.0
        Dim DblTotalCharges As Double = 0.0
        Dim DblFmaDN As Double = 0.0
        Dim DblFmaNPP As Double = 0.0
        Dim DblRGFFmcAt6 As Double = 0.0
        Dim DblRGFFmcAt10 As Double = 0.0
        Dim DblRGFChargeShare As Double = 0.0
        Dim DblFixedFundFmcAt6 As Double = 0.0
        Dim DblFixedFundFmcAt10 As Double = 0.0
        Dim DblFixedChargeShare As Double = 0.0
        Dim DblRGFfv As Double = 0.0
        Dim DblRGFfvPP As Double = 0.0
        Dim DblFVfmcWithAAI As Double = 0.0
        Dim DblFVfmcWithNPP As Double = 0.0
        Dim DblppFundDeduc As Double = 0.0
        Dim DblRGFFundAt6 As Double = 0.0
        Dim DblFixedFundAt6 As Double = 0.0
        Dim DblTotalFundAt6 As Double = 0.0
        Dim DblRGFFundAt10 As Double = 0.0
        Dim DblFixedFundAt10 As Double = 0.0
        Dim DblTotalFundAt10 As Double = 0.0
        Dim DblRGFfv1 As Double = 0.0
        Dim DblRGFfvNPP5 As Double = 0.0
        Dim DblRGFfv2 As Double = 0.0
        Dim DblRGFfv3 As Double = 0.0
        Dim DblRGFfv4 As Double = 0.0
        Dim DblRGFfv5 As Double = 0.0
        Dim hashAAI As New Hashtable
        Dim hashNAAI As New Hashtable
        ' Loading applied to the RGF rate of 0.0135 inside every fund management charge below;
        ' PIHealthInsPercent is 1 plus this same figure, so a health charge of 10,000 becomes
        ' 11,236.
        Dim FMCPercent As Double = 0.1236
        Dim PIHealthInsPercent As Double = 1.1236
        Dim dblarryIRR(1) As Double
        Dim objEBI As New EBIParameters
        Dim FixRGF As Double
        Dim FMC As Double

        ' Called before any spouse or child field below is read.
        SetFamilyMembersDetail()

        Dim sustainableYears As Integer
        Dim safeAge As Integer
        Dim topUpRemainingTerm As Integer
        ' When a spouse is selected and older, the spouse's age drives the projection length, the
        ' attained ages in column 1, the lifecycle rate lookups and the age saved with each row.
        If chkSpouse.Checked And intSpouseAge > Age Then
            intCustomerAge = intSpouseAge
        Else
            intCustomerAge = Age
        End If

        ' Number of projected years: an age of 40 gives 60 rows, covering ages 40 to 99.
        safeAge = 100 - intCustomerAge


        ' Rows 0 to safeAge-1 hold one policy year each. Columns: 0 year, 1 attained age, 2
        ' premium, 3 annual limit, 4 initial charges, 5 DblOccFee, 6 health charges, 7 and 8 fund
        ' management charge at 6% and 10%, 9 and 10 total deductions at 6% and 10%, 11 and 12 fund
        ' value at 6% and 10%, 15 commission, 17 premium net of initial charges.
        Dim arry(safeAge, 29) As Double
        ' One cash flow per year plus a spare slot at index safeAge, which receives the terminal
        ' fund value before each IRR.
        Dim arryCashFlow(safeAge) As Double
        Dim intPortFolioChoice As Int16

        ' Maps the annual limit to lookup column 1 to 5 for the health charge tables; any other
        ' limit leaves the choice at 0.
        If Double.Parse(cmbPODAnnualLimit.Text) = 200000 Then
            intPortFolioChoice = 1

        ElseIf Double.Parse(cmbPODAnnualLimit.Text) = 300000 Then
            intPortFolioChoice = 2

        ElseIf Double.Parse(cmbPODAnnualLimit.Text) = 500000 Then
            intPortFolioChoice = 3

        ElseIf Double.Parse(cmbPODAnnualLimit.Text) = 700000 Then
            intPortFolioChoice = 4

        ElseIf Double.Parse(cmbPODAnnualLimit.Text) = 1000000 Then
            intPortFolioChoice = 5
        End If

        CheckSustainbility6(objEBI)
        CheckSustainbility10(objEBI)

        For j As Int16 = 1 To safeAge
            If j > 3 Then
                ' From year 4 on, the previous year's 6% fund (row j-2) must reach 110% of the
                ' premium for deductions and growth to continue. A failing year zeroes that year's
                ' fund, so with a positive premium every later check fails too. Both branches set
                ' topUpRemainingTerm to j-1, so it ends as safeAge-1 whenever safeAge is at least
                ' 4.
                If arry(j - 2, 11) >= DblPremFMC * 1.1 Then
                    FMADeducInEveryPeriod = True
                    topUpRemainingTerm = j - 1
                Else
                    FMADeducInEveryPeriod = False
                    topUpRemainingTerm = j - 1
                End If
            End If

            If j > 3 Then
                ' Same test on the 10% fund in column 12; sustainableYears is set exactly like
                ' topUpRemainingTerm, so the two always end equal.
                If arry(j - 2, 12) >= DblPremFMC * 1.1 Then
                    FMCDeducInEveryPeriod = True
                    sustainableYears = j - 1
                Else
                    FMCDeducInEveryPeriod = False
                    sustainableYears = j - 1
                End If
            End If
            arry(j - 1, 0) = j
            ' Attained age in that year: an entry age of 40 gives 40 in year 1 and 44 in year 5.
            arry(j - 1, 1) = j + intCustomerAge - 1
            arry(j - 1, 2) = DblPolicyPrem

            '***********************Commission Calculation **************************************
            If cmbSalesChannel.Text = "Proprietary" Then
                ' Proprietary sales carry no commission; every other listed channel uses the same
                ' rate table, and an unlisted channel leaves column 15 at 0.
                arry(j - 1, 15) = 0
            ElseIf cmbSalesChannel.Text = "Agency" Then
                arry(j - 1, 15) = objEBI.GetAgentCommisionForHS(arry(j - 1, 2), j, "HS_AgentCommisionRates")
            ElseIf cmbSalesChannel.Text = "CA, Brokers & Others" Then
                arry(j - 1, 15) = objEBI.GetAgentCommisionForHS(arry(j - 1, 2), j, "HS_AgentCommisionRates")
            ElseIf cmbSalesChannel.Text = "OBTERO Bank" Then
                arry(j - 1, 15) = objEBI.GetAgentCommisionForHS(arry(j - 1, 2), j, "HS_AgentCommisionRates")
            ElseIf cmbSalesChannel.Text = "OBTERO Securities" Then
                arry(j - 1, 15) = objEBI.GetAgentCommisionForHS(arry(j - 1, 2), j, "HS_AgentCommisionRates")
            ElseIf cmbSalesChannel.Text = "Bluechip" Then
                arry(j - 1, 15) = objEBI.GetAgentCommisionForHS(arry(j - 1, 2), j, "HS_AgentCommisionRates")
            End If
            '***********************Commission Calculation **************************************

            If arry(j - 1, 2) <> 0 And arry(j - 1, 1) <= 74 Then

                ' The annual limit is shown only in years with a premium and an attained age of 74
                ' or less.
                arry(j - 1, 3) = CDbl(cmbPODAnnualLimit.Text)
            Else
                arry(j - 1, 3) = 0
            End If

            ' Rounded for column 4, but the unrounded amount feeds the total charges and
            ' deductions.
            DblInitialCharges = objEBI.getInitialChargesForHS(arry(j - 1, 2), j)


            arry(j - 1, 4) = Math.Round(DblInitialCharges, 0)


            arry(j - 1, 17) = arry(j - 1, 2) - arry(j - 1, 4)

            If j <= 5 Then
                hashAAI("AAI" & j) = arry(j - 1, 17)
            End If

            If j <= 5 Then
                hashNAAI("AAI" & j) = arry(j - 1, 17)
            End If

            If arry(j - 1, 2) <> 0 Then

                If cmbPODPaymentMode.Text = "Yearly" Or cmbPODPaymentMode.Text = "Half-Yearly" Then
                    ' The fixed 720 applies only in yearly and half-yearly mode; for other modes
                    ' column 5 is left untouched and DblOccFee keeps its earlier value, 0 until
                    ' first set.
                    DblOccFee = 720
                    arry(j - 1, 5) = Math.Round(DblOccFee, 0)
                Else
                End If

            Else
                DblOccFee = 0
                arry(j - 1, 5) = Math.Round(DblOccFee, 0)
            End If

            If arry(j - 1, 2) <> 0 Then
                ' The base charge is looked up by limit choice and attained age; a spouse's charge
                ' uses that same attained age.
                arry(j - 1, 6) = objEBI.getValueLookUp("HS_PIHealthInsuranceCharges", intPortFolioChoice, arry(j - 1, 1))

                If chkSpouse.Checked Then
                    arry(j - 1, 6) = arry(j - 1, 6) + objEBI.getValueLookUp("HS_SpouseHealthInsuranceCharge", intPortFolioChoice, arry(j - 1, 1))
                End If

                If chkChild1.Checked Then
                    ' A child adds the age-25 charge only while its age in that year is under
                    ' intMinApplicantAge: a child of 10 with a minimum of 18 is charged in years 1
                    ' to 8.
                    arry(j - 1, 6) = arry(j - 1, 6) + IIf(intChild1Age + j - 1 < intMinApplicantAge, objEBI.getValueLookUp("HS_ChildHealthInsuranceCharges", intPortFolioChoice, 25), 0)
                End If
                If chkChild2.Checked Then
                    arry(j - 1, 6) = arry(j - 1, 6) + IIf(intChild2Age + j - 1 < intMinApplicantAge, objEBI.getValueLookUp("HS_ChildHealthInsuranceCharges", intPortFolioChoice, 25), 0)
                End If
                If chkChild3.Checked Then

                    arry(j - 1, 6) = arry(j - 1, 6) + IIf(intChild3Age + j - 1 < intMinApplicantAge, objEBI.getValueLookUp("HS_ChildHealthInsuranceCharges", intPortFolioChoice, 25), 0)
                End If
            Else

                arry(j - 1, 6) = 0
            End If
            ' Column 6 holds the rounded loaded charge, while DblPIHealthInsCharges keeps the
            ' unrounded one for the totals.
            DblPIHealthInsCharges = arry(j - 1, 6) * PIHealthInsPercent
            arry(j - 1, 6) = Math.Round(DblPIHealthInsCharges, 0)

            ' All charges except the fund management charge; this is the amount split between the
            ' RGF and fixed funds below.
            DblTotalCharges = DblInitialCharges + DblOccFee + DblPIHealthInsCharges

            'Save to the hash table
            If j <= 5 Then
                ' Charges of years 1 to 5 are kept under ChargesOtherThanFMC1 to 5. The year-5
                ' step reads all five, including this year's, so this store must come before it.
                hashAAI("ChargesOtherThanFMC" & j) = DblTotalCharges
            End If

            If j <= 5 Then
                hashNAAI("ChargesOtherThanFMC" & j) = DblTotalCharges
            End If

            If cmbPODPortfolioStratergy.Text.Trim() = "Fixed Based" Then
                ' Fixed Based combines the four fund split boxes through sumProduct with one rate
                ' per fund (1.5%, 1%, 0.75%, 0.75% for FMC; 1.5%, 1.35%, 1.35%, 1.35% for FixRGF),
                ' then divides by 100. Otherwise both rates come from the lifecycle table for the
                ' attained age.
                FMC = sumProduct(Double.Parse(txtFRDGrowth.Text), Double.Parse(txtFRDBalance.Text), Double.Parse(txtFRDProtecter.Text), Double.Parse(txtFRDPreserver.Text), 0.015, 0.01, 0.0075, 0.0075)
                FMC = FMC / 100
                FixRGF = sumProduct(Double.Parse(txtFRDGrowth.Text), Double.Parse(txtFRDBalance.Text), Double.Parse(txtFRDProtecter.Text), Double.Parse(txtFRDPreserver.Text), 0.015, 0.0135, 0.0135, 0.0135)
                FixRGF = FixRGF / 100
            Else
                FMC = objEBI.getValueLookUp("HS_LCBFMC", 1, intCustomerAge + j - 1)
                FixRGF = objEBI.getValueLookUp("HS_LCBFMC", 2, intCustomerAge + j - 1)
            End If


            If FMADeducInEveryPeriod Then
                ' While RGF is on, years 1 to 5 charge the RGF balance at 0.015 plus 0.0135 times
                ' the loading, about 1.667%, after 6% growth. Year 1 puts the whole premium and
                ' all charges on the RGF; later years give it a share of charges in proportion to
                ' its balance against the total fund plus net premium.
                If chkRGF.Checked And j <= 5 Then
                    If j = 1 Then
                        DblRGFChargeShare = DblTotalCharges
                    Else
                        DblRGFChargeShare = DblTotalCharges * DblRGFFundAt6 / (DblTotalFundAt6 + (DblPolicyPrem - DblTotalCharges))
                    End If
                    DblRGFFmcAt6 = (0.015 + 0.0135 * FMCPercent) * ((DblRGFFundAt6 + IIf(j = 1, DblPolicyPrem, 0)) - DblRGFChargeShare) * 1.06
                End If
                ' The fixed fund's charge share is 0 in year 1 with RGF. In years 2 to 5, a fixed
                ' fund of 60,000 in a total of 100,000 with net premium 40,000 bears 100/140 of
                ' the charges; from year 6 numerator and denominator are equal, so it bears them
                ' all.
                If chkRGF.Checked And j = 1 Then
                    DblFixedChargeShare = 0
                Else
                    DblFixedChargeShare = DblTotalCharges * (IIf(j <= 5, DblFixedFundAt6, DblTotalFundAt6) + DblPolicyPrem - DblTotalCharges) / (DblTotalFundAt6 + DblPolicyPrem - DblTotalCharges)
                End If

                ' From year 6 the fixed fund is charged on the whole total, since RGF balances
                ' stop after year 5; the premium is left out only in year 1 with RGF.
                DblFixedFundFmcAt6 = ((IIf(j <= 5, DblFixedFundAt6, DblTotalFundAt6) + IIf(chkRGF.Checked And j = 1, 0, DblPolicyPrem)) - DblFixedChargeShare) * 1.06 * (FMC + FixRGF * FMCPercent)

                ' Column 7 is the RGF charge plus the fixed charge while RGF applies, the fixed
                ' charge alone otherwise, and 0 once the 6% fund has failed its check.
                DblFmaDN = IIf(chkRGF.Checked And j <= 5, DblRGFFmcAt6 + DblFixedFundFmcAt6, DblFixedFundFmcAt6)
                arry(j - 1, 7) = Math.Round(DblFmaDN)
            Else
                DblFmaDN = 0
                arry(j - 1, 7) = Math.Round(DblFmaDN)
            End If


            If FMADeducInEveryPeriod Then
                ' Total deductions at 6%: unrounded initial, fee and health charges plus the fund
                ' management charge.
                arry(j - 1, 9) = Math.Round(DblInitialCharges + DblOccFee + DblPIHealthInsCharges + DblFmaDN)
            Else
                arry(j - 1, 9) = 0
            End If

            ' Repeats the 6% charge steps against the 10% balances to fill columns 8 and 10.
            If FMCDeducInEveryPeriod Then
                If chkRGF.Checked And j <= 5 Then
                    If j = 1 Then
                        DblRGFChargeShare = DblTotalCharges
                    Else
                        DblRGFChargeShare = DblTotalCharges * DblRGFFundAt10 / (DblTotalFundAt10 + (DblPolicyPrem - DblTotalCharges))
                    End If
                    ' Same as the 6% path but grown at 10%. DblFixedChargeShare is shared by both paths,
                    ' so it is recomputed below before use.
                    DblRGFFmcAt10 = (0.015 + 0.0135 * FMCPercent) * ((DblRGFFundAt10 + IIf(j = 1, DblPolicyPrem, 0)) - DblRGFChargeShare) * 1.1
                End If

                If chkRGF.Checked And j = 1 Then
                    DblFixedChargeShare = 0
                Else
                    DblFixedChargeShare = DblTotalCharges * (IIf(j <= 5, DblFixedFundAt10, DblTotalFundAt10) + DblPolicyPrem - DblTotalCharges) / (DblTotalFundAt10 + DblPolicyPrem - DblTotalCharges)
                End If

                DblFixedFundFmcAt10 = ((IIf(j <= 5, DblFixedFundAt10, DblTotalFundAt10) + IIf(chkRGF.Checked And j = 1, 0, DblPolicyPrem)) - DblFixedChargeShare) * 1.1 * (FMC + FixRGF * FMCPercent)


                DblFmaNPP = IIf(chkRGF.Checked And j <= 5, DblRGFFmcAt10 + DblFixedFundFmcAt10, DblFixedFundFmcAt10)
                arry(j - 1, 8) = Math.Round(DblFmaNPP)

            Else
                DblFmaNPP = 0
                arry(j - 1, 8) = Math.Round(DblFmaNPP)
            End If

            If FMCDeducInEveryPeriod Then
                arry(j - 1, 10) = Math.Round(DblInitialCharges + DblOccFee + DblPIHealthInsCharges + DblFmaNPP)
            Else
                arry(j - 1, 10) = 0
            End If

            ' This must run after columns 7 and 9, because those use last year's balances in
            ' DblRGFFundAt6, DblFixedFundAt6 and DblTotalFundAt6, and this block replaces them with
            ' this year's values.
            If FMADeducInEveryPeriod Then
                If chkRGF.Checked And j <= 5 Then
                    Select Case j
                        ' Years 1 to 4: the RGF balance, plus the premium in year 1, less its
                        ' charge share, grows 6% and then loses the RGF rate.
                        Case 1, 2, 3, 4
                            If j = 1 Then
                                DblRGFChargeShare = DblTotalCharges
                            Else
                                DblRGFChargeShare = DblTotalCharges * DblRGFFundAt6 / (DblTotalFundAt6 + (DblPolicyPrem - DblTotalCharges))
                            End If

                            DblRGFfv = (DblRGFFundAt6 + IIf(j = 1, DblPolicyPrem, 0) - DblRGFChargeShare) * 1.06 * (1 - (0.015 + 0.0135 * FMCPercent))


                        ' Year 5 takes the larger of the projected RGF value and RGFFactor times a
                        ' rebuilt amount: the premium less year-1 charges and the RGF's charge
                        ' shares of years 2 to 5, each share recomputed from hashtable values
                        ' stored the year before. No premium is added to the RGF this year.
                        Case 5
                            DblRGFfv1 = (DblRGFFundAt6 - (DblTotalCharges * (DblRGFFundAt6) / (DblTotalFundAt6 + (DblPolicyPrem - DblTotalCharges)))) * 1.06 * (1 - (0.015 + 0.0135 * FMCPercent))

                            ' By operator precedence this is P minus C1 minus the year-2 share C2
                            ' × RGFFV1 / (TotalFV1 + P − C2).
                            DblRGFfv2 = DblPolicyPrem - hashAAI("ChargesOtherThanFMC1") - hashAAI("ChargesOtherThanFMC2") * hashAAI("RGFFV1") / (hashAAI("TotalFV1") + (DblPolicyPrem - hashAAI("ChargesOtherThanFMC2")))

                            DblRGFfv3 = (hashAAI("ChargesOtherThanFMC3") * hashAAI("RGFFV2")) / (hashAAI("TotalFV2") + (DblPolicyPrem - hashAAI("ChargesOtherThanFMC3")))
                            DblRGFfv4 = (hashAAI("ChargesOtherThanFMC4") * hashAAI("RGFFV3")) / (hashAAI("TotalFV3") + (DblPolicyPrem - hashAAI("ChargesOtherThanFMC4")))
                            DblRGFfv5 = (hashAAI("ChargesOtherThanFMC5") * hashAAI("RGFFV4")) / (hashAAI("TotalFV4") + (DblPolicyPrem - hashAAI("ChargesOtherThanFMC5")))

                            DblRGFfvNPP5 = RGFFactor * (DblRGFfv2 - DblRGFfv3 - DblRGFfv4 - DblRGFfv5)

                            DblRGFfv = Math.Max(DblRGFfv1, DblRGFfvNPP5)


                    End Select
                End If

                ' Net premium reaching the fixed fund: the premium less the fixed fund's charge
                ' share, or nothing in year 1 with RGF, when the RGF took both.
                If j = 1 And chkRGF.Checked Then
                    DblppFundDeduc = 0
                Else
                    DblppFundDeduc = DblPolicyPrem - DblTotalCharges * ((IIf(j <= 5, DblFixedFundAt6, DblTotalFundAt6) + DblPolicyPrem - DblTotalCharges) / (DblTotalFundAt6 + DblPolicyPrem - DblTotalCharges))
                End If

                ' The fixed fund grows 6% and then loses FMC plus the loaded RGF rate. From year 6
                ' it starts from the total, so the year-5 RGF balance rolls into it.
                DblFVfmcWithAAI = (IIf(j <= 5, DblFixedFundAt6, DblTotalFundAt6) + DblppFundDeduc) * 1.06 * (1 - (FMC + FixRGF * FMCPercent))

                ' Years 1 to 5 balances are stored for this projection's year-5 RGF step.
                If j <= 5 Then
                    hashAAI("RGFFV" & j) = DblRGFfv
                End If
                If j <= 5 Then
                    hashAAI("FixedFV" & j) = DblFVfmcWithAAI
                End If

                ' The RGF balance is kept only through year 5; from year 6 everything sits in the
                ' fixed fund.
                DblRGFFundAt6 = IIf(j <= 5, DblRGFfv, 0)


                DblFixedFundAt6 = DblFVfmcWithAAI

                DblTotalFundAt6 = IIf(j <= 5, DblRGFfv, 0) + DblFVfmcWithAAI
                arry(j - 1, 11) = Math.Round(DblTotalFundAt6)

                If j <= 5 Then
                    hashAAI("TotalFV" & j) = DblTotalFundAt6

                End If
            Else
                ' A failed year zeroes all 6% balances and column 11; the zero also makes the next
                ' year's check fail.
                DblRGFFundAt6 = 0


                DblFixedFundAt6 = 0
                DblTotalFundAt6 = 0
                arry(j - 1, 11) = Math.Round(DblTotalFundAt6)
                If j <= 5 Then
                    hashAAI("TotalFV" & j) = DblTotalFundAt6

                End If
            End If
            ' Mirrors the 6% fund update against the 10% balances and hashNAAI, writing column 12.
            If FMCDeducInEveryPeriod Then
                If chkRGF.Checked And j <= 5 Then
                    Select Case j
                        Case 1, 2, 3, 4

                            'RGF FV for 1, 2, 3, 4 (with FMC)
                            If j = 1 Then
                                DblRGFChargeShare = DblTotalCharges
                            Else
                                DblRGFChargeShare = DblTotalCharges * DblRGFFundAt10 / (DblTotalFundAt10 + (DblPolicyPrem - DblTotalCharges))
                            End If
                            DblRGFfvPP = ((DblRGFFundAt10 + IIf(j = 1, DblPolicyPrem, 0) - DblRGFChargeShare) * 1.1) * (1 - (0.015 + 0.0135 * FMCPercent))
                        Case 5
                            DblRGFfv1 = (DblRGFFundAt10 - (DblTotalCharges * (DblRGFFundAt10) / (DblTotalFundAt10 + (DblPolicyPrem - DblTotalCharges)))) * 1.1 * (1 - (0.015 + 0.0135 * FMCPercent))

                            DblRGFfv2 = DblPolicyPrem - hashNAAI("ChargesOtherThanFMC1") - hashNAAI("ChargesOtherThanFMC2") * hashNAAI("RGFFV1") / (hashNAAI("TotalFV1") + (DblPolicyPrem - hashNAAI("ChargesOtherThanFMC2")))

                            DblRGFfv3 = (hashNAAI("ChargesOtherThanFMC3") * hashNAAI("RGFFV2")) / (hashNAAI("TotalFV2") + (DblPolicyPrem - hashNAAI("ChargesOtherThanFMC3")))
                            DblRGFfv4 = (hashNAAI("ChargesOtherThanFMC4") * hashNAAI("RGFFV3")) / (hashNAAI("TotalFV3") + (DblPolicyPrem - hashNAAI("ChargesOtherThanFMC4")))
                            DblRGFfv5 = (hashNAAI("ChargesOtherThanFMC5") * hashNAAI("RGFFV4")) / (hashNAAI("TotalFV4") + (DblPolicyPrem - hashNAAI("ChargesOtherThanFMC5")))

                            DblRGFfvNPP5 = RGFFactor * (DblRGFfv2 - DblRGFfv3 - DblRGFfv4 - DblRGFfv5)
                            DblRGFfvPP = Math.Max(DblRGFfv1, DblRGFfvNPP5)


                    End Select

                End If
                'Second year onwards deductions of FMC

                If j = 1 And chkRGF.Checked Then
                    DblppFundDeduc = 0
                Else
                    DblppFundDeduc = DblPolicyPrem - DblTotalCharges * ((IIf(j <= 5, DblFixedFundAt10, DblTotalFundAt10) + DblPolicyPrem - DblTotalCharges) / (DblTotalFundAt10 + DblPolicyPrem - DblTotalCharges))
                End If

                DblFVfmcWithNPP = (IIf(j <= 5, DblFixedFundAt10, DblTotalFundAt10) + DblppFundDeduc) * 1.1 * (1 - (FMC + FixRGF * FMCPercent))

                If j <= 5 Then
                    hashNAAI("RGFFV" & j) = DblRGFfvPP
                End If
                If j <= 5 Then
                    hashNAAI("FixedFV" & j) = DblFVfmcWithNPP
                End If

                DblRGFFundAt10 = IIf(j <= 5, DblRGFfvPP, 0)
                DblFixedFundAt10 = DblFVfmcWithNPP
                DblTotalFundAt10 = IIf(j <= 5, DblRGFfvPP, 0) + DblFVfmcWithNPP

                arry(j - 1, 12) = Math.Round(DblTotalFundAt10)

                If j <= 5 Then
                    hashNAAI("TotalFV" & j) = DblTotalFundAt10
                End If

            Else

                DblRGFFundAt10 = 0
                DblFixedFundAt10 = 0
                DblTotalFundAt10 = 0
                arry(j - 1, 12) = Math.Round(DblTotalFundAt10)
                If j <= 5 Then
                    hashNAAI("TotalFV" & j) = DblTotalFundAt10
                End If

            End If


            ' Columns 13 and 14 are always 0 and are saved as such.
            arry(j - 1, 13) = 0

            arry(j - 1, 14) = 0

            ' Yearly cash flow is the premium paid out less the rounded health charge: a premium
            ' of 50,000 with health charges of 11,236 gives -38,764.
            arryCashFlow(j - 1) = -1 * arry(j - 1, 2) + arry(j - 1, 6)

        Next

        Try
            ' The terminal 6% fund goes into the slot after the last projected year, index safeAge
            ' when safeAge is at least 4. IRR is called with a guess of 0 and scaled to a percent;
            ' if it throws, for example when no rate is found, 0 is stored.
            arryCashFlow(topUpRemainingTerm + 1) = arry(topUpRemainingTerm, 11)


            dblarryIRR(0) = IRR(arryCashFlow, 0) * 100
        Catch excpcalIRR As Exception
            dblarryIRR(0) = 0
        End Try
        Try
            ' sustainableYears equals topUpRemainingTerm, so this overwrites the 6% terminal value
            ' in the same slot with the 10% one; every other cash flow is shared.
            arryCashFlow(sustainableYears + 1) = arry(sustainableYears, 12)

            dblarryIRR(1) = IRR(arryCashFlow, 0) * 100
        Catch excpcalIRR As Exception
            dblarryIRR(1) = 0
        End Try


        If cmbPODPortfolioStratergy.Text = "Lifecycle Based" Then
            Dim lcbgrowth As Integer
            Dim lcbprotector As Integer
            ' Runs after the loop, so it only changes the fund split saved with each row: growth
            ' and protector percentages for the entry age, with the other two boxes set to 0.
            ' Assigning to Integer rounds each percentage to a whole number.
            lcbgrowth = (objEBI.getValueLookUp("LSRP_LCBPS", 1, intCustomerAge) * 100)
            lcbprotector = (objEBI.getValueLookUp("LSRP_LCBPS", 2, intCustomerAge) * 100)
            txtFRDGrowth.Text = lcbgrowth.ToString
            txtFRDBalance.Text = 0
            txtFRDProtecter.Text = lcbprotector.ToString
            txtFRDPreserver.Text = 0
        End If


        ' Every row is removed first, so HS holds only the latest illustration.
        sarrdbsql(0) = "Delete * from HS"
        objDB.ExecuteNonSql(sarrdbsql)
        For ni As Int16 = 1 To safeAge

            sarrdbsql(0) = ""
            sarrdbsql(0) = "Insert into HS"
            ' Values are positional with no column list, so their order must match the HS column
            ' order: the 6% columns and IRR, then the 10% columns and IRR, then customer, family,
            ' plan and commission details. Numbers are concatenated with current culture
            ' formatting, except the annual limit, which uses invariant culture and no quotes.
            sarrdbsql(0) = sarrdbsql(0) & " values('" & arry(ni - 1, 0) & "','" & arry(ni - 1, 1) & "','" & arry(ni - 1, 2) & "','" & arry(ni - 1, 3) & "','" & arry(ni - 1, 4) & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & arry(ni - 1, 5) & "','" & arry(ni - 1, 6) & "','" & arry(ni - 1, 7) & "','" & arry(ni - 1, 9) & "','" & arry(ni - 1, 11) & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & arry(ni - 1, 13) & "','" & dblarryIRR(0) & "','" & arry(ni - 1, 8) & "','" & arry(ni - 1, 10) & "','" & arry(ni - 1, 12) & "',"
            ' intCustomerAge here may be the spouse's age, and safeAge is the number of projected
            ' years.
            sarrdbsql(0) = sarrdbsql(0) & " '" & arry(ni - 1, 14) & "','" & dblarryIRR(1) & "','" & SqlText(StrCustomerName) & "','" & intCustomerAge & "','" & safeAge & "','" & SqlText(txtFRDGrowth.Text) & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & SqlText(txtFRDBalance.Text) & "','" & SqlText(txtFRDProtecter.Text) & "','" & SqlText(txtFRDPreserver.Text) & "','" & SqlText(Gender) & "','" & SqlText(DateOfBirth) & "','" & SqlText(txtSelfCurrentAge.Text) & "','" & SqlText(MaritalStatus) & "',"
            '************Spouse*************

            sarrdbsql(0) = sarrdbsql(0) & " '" & SqlText(strSpouseName) & "','" & SqlText(strSpouseGender) & "','" & SqlText(dtSpouseDOB) & "','" & intSpouseAge & "',"

            '************Child1 **************

            sarrdbsql(0) = sarrdbsql(0) & " '" & SqlText(strChild1Name) & "','" & SqlText(strChild1Gender) & "','" & SqlText(dtChild1DOB) & "','" & intChild1Age & "',"

            '************Child2 *************
            sarrdbsql(0) = sarrdbsql(0) & " '" & SqlText(strChild2Name) & "','" & SqlText(strChild2Gender) & "','" & SqlText(dtChild2DOB) & "','" & intChild2Age & "',"

            '************Child3 **************
            sarrdbsql(0) = sarrdbsql(0) & " '" & SqlText(strChild3Name) & "','" & SqlText(strChild3Gender) & "','" & SqlText(dtChild3DOB) & "','" & intChild3Age & "',"
            ' intSustainableYears6 and intSustainableYears10 come from class state, not from the
            ' sustainableYears computed above.
            sarrdbsql(0) = sarrdbsql(0) & " '" & SqlText(cmbPODPaymentMode.Text) & "','" & SqlText(cmbPODPortfolioStratergy.Text) & "'," & Double.Parse(cmbPODAnnualLimit.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & intSustainableYears6 & "," & intSustainableYears10 & ",'" & SqlText(txtPODModalPremium.Text) & "','" & IIf(chkRGF.Checked, "Yes", "No") & "'," & arry(ni - 1, 15) & ",'" & SqlText(cmbSalesChannel.Text) & "')"
            objDB.ExecuteNonSql(sarrdbsql)
        Next
        ' Both flags hold the result of the latest yearly check, so this is True when either fund
        ' passed in the final year, or when fewer than four years were projected.
        flgClosure = FMADeducInEveryPeriod Or FMCDeducInEveryPeriod


    End Sub
#End Region

    ''' <summary>
    ''' Appending an empty string turns Nothing into an empty string before CStr, and doubling each
    ''' single quote keeps a value such as it's inside a quoted SQL literal as it''s.
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        Return Replace(CStr(value & ""), "'", "''")
    End Function

End Class
