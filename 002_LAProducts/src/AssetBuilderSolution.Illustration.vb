' Builds a year-by-year benefit illustration for a policy and writes it into the "BenefitDetails"
' table of ds. generateEBI_CashAdvantage stores the term and premium-paying term on the input. It
' picks a base factor from lookup tables by adjusted age and band, and derives the annual premium,
' guaranteed cash benefit and maturity amount. It then fills an array with premiums, surrender
' values, two bonus scenarios, terminal bonus and death benefit per year, and copies that array
' into table rows. It calls calculateAnnuityAmount with the two estimated maturity totals to turn
' each lump sum into a per-instalment annuity, using an age- and sex-based factor table, a
' size-based rate and the payment mode text. Both methods read class-level state such as Gender,
' Age and cmbPODPaymentMode, and the first also sets gmb, modalPremium and iAge.
Partial Public Class AssetBuilderSolution
    Inherits Product
#Region "used object of classes"
#End Region

#Region "Calculation  of cash advantage"


    ''' <summary>
    ''' Writes policyTerm and payType into the caller's EbiInput, so the caller sees those values
    ''' changed. Results are not returned; they are appended as rows to ds.Tables("BenefitDetails").
    ''' </summary>
    Public Sub generateEBI_CashAdvantage(ByVal EbiInput As TradInputParameter, ByVal payType As Integer, ByVal policyTerm As Integer)
        Try
            EbiInput.Term = policyTerm
            EbiInput.PremiumPaymentTerm = payType
            Dim EbiOutput() As TraditionalOutputParameters
            ' Policy year i is stored at index i - 1, so the array holds exactly Term years.
            ReDim EbiOutput(EbiInput.Term - 1)
            Dim EbiPremium As New TraditionalOutputParameters

            Dim i As Integer
            Dim sur1 As Double
            Dim CADV_gcb As Double
            ' phi_s is the compounding rate for bonus scenario 1. phi_nu stays 0, so every
            ' scenario 2 accumulated bonus works out to zero.
            Dim phi_s As Double = 0.034
            Dim nu As Double
            Dim G1 As Double
            Dim CADV_G1 As Double
            Dim fac3 As Double

            Dim dphi_s As Double
            Dim lx1 As Double
            ' GTDA is the running total of premiums paid to date. CADV_GTDA is the running total
            ' of cash benefits paid to date. Both feed the surrender value and death benefit of
            ' the current year.
            Dim GTDA As Double = 0
            Dim CADV_GTDA As Double = 0
            ' count and CADV_lx keep the running maximum of the scenario 1 and scenario 2
            ' accumulated bonuses.
            Dim count As Double = 0
            Dim ObjBo As New EBIParameters
            ' These bounds are replaced by the Projection_ASENDIF results. Those arrays must reach
            ' index Term, because the loop reads element i for year i and element 0 at maturity.
            Dim GG_Reversionary(0 To EbiInput.Term) As Double
            Dim GG_Terminal(0 To EbiInput.Term) As Double
            Dim iBand, app_age As Integer
            Dim CADV_lx As Double = 0
            Dim phi_nu As Double = 0
            Dim app_age1 As Integer
            Dim iLook As Integer
            Dim CADV_NGSV1, CADV_NGSV2, CADV_NGSV3, CADV_NGSV4 As Double

            Dim iIndex As Integer

            '---------------Calculation of annual premium: seprated as the option is 7xsumassured 

            If EbiInput.PremiumPaymentTerm = "5" Then
                iBand = 1
            ElseIf EbiInput.PremiumPaymentTerm = "7" Then
                iBand = 2
            Else
                iBand = 3
            End If
            If Gender = "Male" Then
                app_age = Age
            Else
                ' For a female life, the lookup uses an age two years lower.
                app_age = Age - 2 'looked from Mat.benefits excel sheet
            End If
            ' For SAOption 7 the row is max(45, age) - 45, so all ages under 45 share row 0; age
            ' 50 reads row 5. Otherwise the CADV_GMB10 row is the age itself, floored at 3, 1 or 0
            ' for terms 5, 7 and other.
            If EbiInput.SAOption = 7 Then
                gmb = ObjBo.getValueForDArray("CADV_GMB6", Math.Max(45, app_age) - 45, iBand)
            Else
                gmb = ObjBo.getValueForDArray("CADV_GMB10", IIf(EbiInput.PremiumPaymentTerm = "5", Math.Max(app_age, 3), IIf(EbiInput.PremiumPaymentTerm = "7", Math.Max(app_age, 1), Math.Max(app_age, 0))), iBand)
            End If
            modalPremium = EbiInput.ModalPremium
            EbiPremium.AnnualPremium = modalPremium * intPremiumFrequency
            ' Sum assured is the annual premium times SAOption. For example, 10000 monthly times
            ' frequency 12 gives 120000, and times 10 gives 1200000.
            EbiInput.DeathBenefit = (EbiPremium.AnnualPremium) * EbiInput.SAOption
            ' Under 45 selects the higher surrender-factor scale below.
            If EbiInput.Age < 45 Then
                app_age1 = 1
            Else
                app_age1 = 2
            End If
            ' With NoServiceTax set, the installment totals also become 0 instead of the bare
            ' modal premium.
            If NoServiceTax = True Then
                EbiPremium.ServiceTax = 0
                EbiPremium.TotalFirstPremium = 0
            Else
                EbiPremium.ServiceTax = 0.0309 * modalPremium
                EbiPremium.TotalFirstPremium = EbiPremium.ServiceTax + modalPremium
            End If
            If NoServiceTax = True Then
                EbiPremium.ServiceTax_US = 0
                EbiPremium.TotalPremium = 0
            Else
                ' The later-year rate is half the first-year rate.
                EbiPremium.ServiceTax_US = 0.01545 * modalPremium
                EbiPremium.TotalPremium = EbiPremium.ServiceTax_US + modalPremium
            End If

            GG_Terminal = Projection_ASENDIF(EbiInput, 4)
            GG_Reversionary = Projection_ASENDIF(EbiInput, 8)
            ' Each pass fills one policy year. Later years read the previous element, so the order
            ' matters.
            For i = 1 To EbiInput.Term  ' start of first for loop for calculations 
                EbiOutput(i - 1) = New TraditionalOutputParameters
                EbiOutput(i - 1).Year = CShort(i)
                EbiOutput(i - 1).Age = CShort(EbiInput.Age + (i - 1))
                ' Premium is charged only up to the premium-paying term.
                If i <= EbiInput.PremiumPaymentTerm Then
                    EbiOutput(i - 1).AnnualPremium = EbiPremium.AnnualPremium
                Else
                    EbiOutput(i - 1).AnnualPremium = 0
                End If

                GTDA += EbiOutput(i - 1).AnnualPremium

                '------------------------Guaranteed Cash Benefit-------------------


                CADV_gcb = gmb
                ' G1 does not depend on i, so it is the same every year: annual premium × gmb / (1
                ' + dblMode) / 100000.
                G1 = EbiPremium.AnnualPremium * CADV_gcb / (1 + dblMode) / 100000
                ' With G1 = 120000, monthly mode gives a cash benefit of 120000 × 0.12 = 14400;
                ' any other mode gives 13800.
                If Me.cmbPODPaymentMode.Text = "Monthly" Then
                    nu = 0.12
                Else
                    nu = 0.115
                End If
                CADV_G1 = G1 * nu

                ' The cash benefit is paid only in the years after the premium-paying term, up to
                ' Term.
                If i > EbiInput.PremiumPaymentTerm Then
                    EbiOutput(i - 1).AnnualPremium_US = CADV_G1
                Else
                    EbiOutput(i - 1).AnnualPremium_US = 0
                End If

                CADV_GTDA += EbiOutput(i - 1).AnnualPremium_US

                '-------------Guaranteed Maturity Amount------------------

                If i = EbiInput.Term Then
                    ' G1 is paid as the maturity amount in the final year only.
                    EbiOutput(i - 1).GuaranteeAddition = G1
                Else
                    EbiOutput(i - 1).GuaranteeAddition = 0
                End If

                '-----------------------Guaranteed Surrender Value ---------------------------------------

                If i < 2 Then
                    EbiOutput(i - 1).GuaranteedSurrenderValue1 = 0 'for year 1
                ElseIf i < 3 And EbiInput.PremiumPaymentTerm = 10 Then
                    EbiOutput(i - 1).GuaranteedSurrenderValue1 = 0
                Else
                    If (app_age1 = 1) Then
                        If i = 1 Then
                            sur1 = 0.0
                        ElseIf i <= 3 Then
                            sur1 = 0.45
                        ElseIf i <= 5 Then
                            sur1 = 0.55
                        ElseIf i <= 7 Then
                            sur1 = 0.65
                        Else
                            sur1 = 0.75
                        End If
                    Else
                        If i = 1 Then
                            sur1 = 0.0
                        ElseIf i <= 3 Then
                            sur1 = 0.4
                        ElseIf i <= 5 Then
                            sur1 = 0.5
                        ElseIf i <= 7 Then
                            sur1 = 0.6
                        Else
                            sur1 = 0.65
                        End If
                    End If

                    EbiOutput(i - 1).GuaranteedSurrenderValue1 = sur1 * GTDA - CADV_GTDA
                End If

                '------------------------ Estimated Accumulated Bonuses--------------------------

                If i = 1 Then
                    EbiOutput(i - 1).EstimatedAccumulatedBonusScene1 = G1 * phi_s
                    EbiOutput(i - 1).EstimatedAccumulatedBonusScene2 = G1 * phi_nu
                Else
                    EbiOutput(i - 1).EstimatedAccumulatedBonusScene1 = phi_s * (G1 + EbiOutput(i - 2).EstimatedAccumulatedBonusScene1) + EbiOutput(i - 2).EstimatedAccumulatedBonusScene1
                    EbiOutput(i - 1).EstimatedAccumulatedBonusScene2 = phi_nu * (G1 + EbiOutput(i - 2).EstimatedAccumulatedBonusScene2) + EbiOutput(i - 2).EstimatedAccumulatedBonusScene2
                End If

                count = Math.Max(count, EbiOutput(i - 1).EstimatedAccumulatedBonusScene1)
                CADV_lx = Math.Max(CADV_lx, EbiOutput(i - 1).EstimatedAccumulatedBonusScene2)

                '--------------------------Estimated Terminal Bonus-------------------------

                If i = EbiInput.Term Then
                    dphi_s = GG_Reversionary(0)
                    lx1 = GG_Terminal(0)
                    EbiOutput(i - 1).EstimatedTerminalBonus1 = dphi_s
                    EbiOutput(i - 1).EstimatedTerminalBonus2 = lx1
                Else
                    EbiOutput(i - 1).EstimatedTerminalBonus1 = 0
                    EbiOutput(i - 1).EstimatedTerminalBonus2 = 0
                End If

                '------------------------------Death benefit----------------------------

                EbiOutput(i - 1).DeathBenefit10 = Math.Max(1.05 * GTDA, EbiInput.DeathBenefit + EbiOutput(i - 1).EstimatedAccumulatedBonusScene1 + GG_Reversionary(i))
                EbiOutput(i - 1).DeathBenefit6 = Math.Max(1.05 * GTDA, EbiInput.DeathBenefit + EbiOutput(i - 1).EstimatedAccumulatedBonusScene2 + GG_Terminal(i))

                '--------------------- Change in GSV and NGSV for year 4 and 5 & 6, 7  for whole life ----------------

                If Gender = "Male" Then
                    iAge = Age
                Else
                    iAge = Age - 2 'for current fp = 10 , change in values due to change in age yr 4 & 5 onwards.
                End If
                iAge = IIf(EbiInput.SAOption = 10, IIf(EbiInput.PremiumPaymentTerm = "5", Math.Max(iAge, 3), IIf(EbiInput.PremiumPaymentTerm = "7", Math.Max(iAge, 1), Math.Max(iAge, 0))), Math.Max(iAge, 45))

                ' The cvfFactor row is offset by premium term: iAge - 3, iAge + 51 or iAge + 106.
                ' The column is the years remaining, Term - i. For any other term, fac3 and iLook
                ' keep their earlier values. Example: term 7, SAOption 7, iAge 50 gives iLook 21.
                If EbiInput.PremiumPaymentTerm = 5 Then


                    fac3 = ObjBo.getValueForDArray("cvfFactor", (iAge - 3), (EbiInput.Term - i))
                    iLook = IIf(EbiInput.SAOption = 10, (iAge - 3), (iAge - 45))

                ElseIf EbiInput.PremiumPaymentTerm = 7 Then

                    fac3 = ObjBo.getValueForDArray("cvfFactor", (43 + 9 + iAge - 1), (EbiInput.Term - i))


                    iLook = IIf(EbiInput.SAOption = 10, (43 + 9 + iAge - 1), (iAge - 45 + 16))

                ElseIf EbiInput.PremiumPaymentTerm = 10 Then

                    fac3 = ObjBo.getValueForDArray("cvfFactor", (iAge + 106), (EbiInput.Term - i))

                    iLook = IIf(EbiInput.SAOption = 10, (86 + 20 + iAge), (iAge - 45 + 32))
                End If

                ' All four tables are read every year at column i - 1, though SAOption decides
                ' which pair is used.
                CADV_NGSV1 = ObjBo.getValueForDArray("CADV_NGSV10_10", iLook, i - 1)
                CADV_NGSV2 = ObjBo.getValueForDArray("CADV_NGSV10_6", iLook, i - 1)

                'CADV7x 
                CADV_NGSV3 = ObjBo.getValueForDArray("CADV_NGSV7_10", iLook, i - 1)
                CADV_NGSV4 = ObjBo.getValueForDArray("CADV_NGSV7_6", iLook, i - 1)

                ' IIf evaluates every argument. The value is zero in the same years as the
                ' guaranteed value. In years up to 5 it is the guaranteed value plus fac3 × bonus.
                ' Later it is the table value × annual premium / 1000; for example 850 × 100000 /
                ' 1000 = 85000.
                EbiOutput(i - 1).NonGuaranteedSurrenderValue1 = IIf(i < 2 Or (EbiInput.PremiumPaymentTerm = 10 And i < 3), 0, IIf(i <= 5, EbiOutput(i - 1).GuaranteedSurrenderValue1 + fac3 * EbiOutput(i - 1).EstimatedAccumulatedBonusScene1, (IIf(EbiInput.SAOption = 10, CADV_NGSV1, CADV_NGSV3) * EbiPremium.AnnualPremium) / 1000))

                EbiOutput(i - 1).NonGuaranteedSurrenderValue2 = IIf(i < 2 Or (EbiInput.PremiumPaymentTerm = 10 And i < 3), 0, IIf(i <= 5, EbiOutput(i - 1).GuaranteedSurrenderValue1 + fac3 * EbiOutput(i - 1).EstimatedAccumulatedBonusScene2, (IIf(EbiInput.SAOption = 10, CADV_NGSV2, CADV_NGSV4) * EbiPremium.AnnualPremium) / 1000))

            Next  'end of first for loop for calculations

            ' These totals equal the estimated maturity benefits written at the end of each row.
            ' G1 is the value from the last pass.
            Dim DB_bands2 = EbiOutput(EbiInput.Term - 1).EstimatedTerminalBonus1 + count + G1


            Dim DB_bands3 = EbiOutput(EbiInput.Term - 1).EstimatedTerminalBonus2 + CADV_lx + G1

            Dim annuityAmount10 = calculateAnnuityAmount(DB_bands2, cmbPODPaymentMode.Text)
            Dim annuityAmount6 = calculateAnnuityAmount(DB_bands3, cmbPODPaymentMode.Text)

            ' Rows are appended and then addressed by iIndex - 1, so the table must start empty or
            ' values land in older rows.
            For iIndex = 1 To EbiInput.Term

                Dim rowNew As DataRow
                Dim dtBenefitDetails1 As DataTable = ds.Tables("BenefitDetails")
                rowNew = ds.Tables("BenefitDetails").NewRow()
                ds.Tables("BenefitDetails").Rows.Add(rowNew)

                dtBenefitDetails1.Rows(iIndex - 1)("AnnualPremium_1") = System.Math.Round(EbiOutput(iIndex - 1).AnnualPremium)


                dtBenefitDetails1.Rows(iIndex - 1)("PremiumPaymentTerm") = System.Math.Round(CDec(EbiInput.PremiumPaymentTerm))
                dtBenefitDetails1.Rows(iIndex - 1)("SumAssured_1") = System.Math.Round(EbiInput.DeathBenefit)
                ' Sum assured, cash benefit, maturity amount, totals, taxes and annuities repeat
                ' the same value on every row. Only the columns indexed by iIndex - 1 vary by
                ' year.
                dtBenefitDetails1.Rows(iIndex - 1)("AnnualisedGuaranteedCashBenefit_1") = System.Math.Round(CADV_G1)
                dtBenefitDetails1.Rows(iIndex - 1)("MonthlyGuaranteedCashBenefit_1") = System.Math.Round(CADV_G1 / 12)
                dtBenefitDetails1.Rows(iIndex - 1)("GuaranteedMaturityBenefit_1") = System.Math.Round(G1)
                dtBenefitDetails1.Rows(iIndex - 1)("GuaranteedSurrenderValue_1") = System.Math.Round(EbiOutput(iIndex - 1).GuaranteedSurrenderValue1)
                dtBenefitDetails1.Rows(iIndex - 1)("Est_acc_reversionary6_1") = System.Math.Round(EbiOutput(iIndex - 1).EstimatedAccumulatedBonusScene2)

                dtBenefitDetails1.Rows(iIndex - 1)("Est_acc_reversionary10_1") = System.Math.Round(EbiOutput(iIndex - 1).EstimatedAccumulatedBonusScene1)
                dtBenefitDetails1.Rows(iIndex - 1)("Est_terminal6_1") = System.Math.Round(EbiOutput(iIndex - 1).EstimatedTerminalBonus2)
                dtBenefitDetails1.Rows(iIndex - 1)("Est_terminal10_1") = System.Math.Round(EbiOutput(iIndex - 1).EstimatedTerminalBonus1)
                dtBenefitDetails1.Rows(iIndex - 1)("Est_death_benefit6_1") = System.Math.Round(EbiOutput(iIndex - 1).DeathBenefit6)
                dtBenefitDetails1.Rows(iIndex - 1)("Est_death_benefit10_1") = System.Math.Round(EbiOutput(iIndex - 1).DeathBenefit10)
                dtBenefitDetails1.Rows(iIndex - 1)("Non_Guaranteed_Surrender6_1") = System.Math.Round(EbiOutput(iIndex - 1).NonGuaranteedSurrenderValue2)
                dtBenefitDetails1.Rows(iIndex - 1)("Non_Guaranteed_Surrender10_1") = System.Math.Round(EbiOutput(iIndex - 1).NonGuaranteedSurrenderValue1)
                ' The loop has finished, so this is the full-term total rather than the total to
                ' date.
                dtBenefitDetails1.Rows(iIndex - 1)("TotalGCB_1") = System.Math.Round(CADV_GTDA)
                dtBenefitDetails1.Rows(iIndex - 1)("Est_acc_rev6_1") = System.Math.Round(CADV_lx)
                dtBenefitDetails1.Rows(iIndex - 1)("Est_acc_rev10_1") = System.Math.Round(count)
                dtBenefitDetails1.Rows(iIndex - 1)("Terminal_bonus6_1") = System.Math.Round(EbiOutput(EbiInput.Term - 1).EstimatedTerminalBonus2)
                dtBenefitDetails1.Rows(iIndex - 1)("Terminal_bonus10_1") = System.Math.Round(EbiOutput(EbiInput.Term - 1).EstimatedTerminalBonus1)
                dtBenefitDetails1.Rows(iIndex - 1)("ModalPremium_1") = System.Math.Round(modalPremium)
                dtBenefitDetails1.Rows(iIndex - 1)("ServiceTax_1") = System.Math.Round(EbiPremium.ServiceTax)
                dtBenefitDetails1.Rows(iIndex - 1)("ServiceTax2_1") = System.Math.Round(EbiPremium.ServiceTax_US)
                dtBenefitDetails1.Rows(iIndex - 1)("EduCess_1") = 0
                dtBenefitDetails1.Rows(iIndex - 1)("EduCess2_1") = 0
                dtBenefitDetails1.Rows(iIndex - 1)("PremiumInstallment_1") = System.Math.Round(EbiPremium.TotalFirstPremium)
                dtBenefitDetails1.Rows(iIndex - 1)("PremiumInstallment2_1") = System.Math.Round(EbiPremium.TotalPremium)

                dtBenefitDetails1.Rows(iIndex - 1)("EstimatedTotalMaturityBenefit10_1") = System.Math.Round(EbiOutput(EbiInput.Term - 1).EstimatedTerminalBonus1 + count + G1)
                dtBenefitDetails1.Rows(iIndex - 1)("EstimatedTotalMaturityBenefit6_1") = System.Math.Round(EbiOutput(EbiInput.Term - 1).EstimatedTerminalBonus2 + CADV_lx + G1)
                dtBenefitDetails1.Rows(iIndex - 1)("annuityAmount_10") = System.Math.Round(annuityAmount10)
                dtBenefitDetails1.Rows(iIndex - 1)("annuityAmount_6") = System.Math.Round(annuityAmount6)
            Next
        Catch ex As Exception

            Throw ex
        End Try
    End Sub
#End Region

#Region "Calculation  of annuity Amount"

    ''' <summary>
    ''' Turns a lump sum into an annuity per instalment for the payment mode. Each call replaces
    ''' objParameterToRead with a new EBIParameters.
    ''' </summary>
    Public Function calculateAnnuityAmount(ByVal purchasePrice As Double, ByVal mode As String) As Double

        objParameterToRead = New EBIParameters
        Dim annuity As Double
        Dim rate As Double
        Dim AnnuityFactor As Double
        Dim ModeCode As Integer
        Dim lookAge As Integer
        Dim Band As Double
        Dim Sex As Integer '= 1 for male & 2 for female
        Dim modeType As String
        Dim line As Integer
        Dim multiplierPRorYEAR As Integer
        Dim PREfactor As Double


        ' ModeCode is the number of instalments a year and divides the annual annuity at the end.
        modeType = Trim(mode.ToUpper)

        If modeType = "YEARLY" Then
            ModeCode = 1
        ElseIf modeType = "HALF-YEARLY" Then
            ModeCode = 2
        ElseIf modeType = "QUARTERLY" Then
            ModeCode = 4
        ElseIf modeType = "MONTHLY" Then
            ModeCode = 12
        End If
        ' Only "FEMALE", in any case, counts as female; every other value is treated as male.
        If Gender.ToUpper = "FEMALE" Then
            Sex = 2
        Else
            Sex = 1
        End If
        ' Adding 20 and then subtracting 20 leaves the row equal to the age for males and the age
        ' minus 4 for females; a female of 40 reads row 36.
        lookAge = Age + 20
        If Sex = 2 Then
            lookAge = lookAge - 4
        End If

        line = lookAge - 20
        ' Band is fixed at 5, so the factor column is always 5.
        Band = 5
        If Band <= 0 Then
            multiplierPRorYEAR = 3
        ElseIf Band > 0 And Band <= 5 Then
            multiplierPRorYEAR = 5
        ElseIf Band > 5 And Band <= 10 Then
            multiplierPRorYEAR = 7
        ElseIf Band > 10 Then
            multiplierPRorYEAR = 9
        End If

        ' The factor table is chosen by mode, compared in upper case.
        Select Case mode.ToUpper
            Case "MONTHLY"
                AnnuityFactor = objParameterToRead.getValueForDArray("LTI_Monthly_12", CShort(line), CShort(multiplierPRorYEAR))
            Case "HALF-YEARLY"
                AnnuityFactor = objParameterToRead.getValueForDArray("LTI_Half_Yearly_12", CShort(line), CShort(multiplierPRorYEAR))
            Case "QUARTERLY"
                AnnuityFactor = objParameterToRead.getValueForDArray("LTI_Quarterly_12", CShort(line), CShort(multiplierPRorYEAR))
            Case "YEARLY"
                AnnuityFactor = objParameterToRead.getValueForDArray("LTI_Yearly_12", CShort(line), CShort(multiplierPRorYEAR))

        End Select

        ' PREfactor is the undiscounted annual annuity. It only selects the rate band below.
        PREfactor = Math.Round(CDbl(Double.Parse(purchasePrice)) / AnnuityFactor * 1000)

        ' Monthly bands are 0, 1.5%, 2.5% and 3%, with thresholds at 24000, 48000 and 120000;
        ' other modes use 0, 0.4%, 0.6% and 0.7%.
        If mode.ToUpper = "MONTHLY" Then
            If PREfactor >= 100 And PREfactor < 24000 Then
                rate = 0.0
            ElseIf PREfactor >= 24000 And PREfactor < 48000 Then
                rate = 0.015
            ElseIf PREfactor >= 48000 And PREfactor < 120000 Then
                rate = 0.025
            ElseIf PREfactor >= 120000 Then
                rate = 0.03
            End If

        Else

            If PREfactor >= 100 And PREfactor < 24000 Then
                rate = 0.0
            ElseIf PREfactor >= 24000 And PREfactor < 48000 Then
                rate = 0.004
            ElseIf PREfactor >= 48000 And PREfactor < 120000 Then
                rate = 0.006
            ElseIf PREfactor >= 120000 Then
                rate = 0.007
            End If
        End If

        ' Dividing by factor × (1 - rate) raises the annuity. Example: price 1000000 and factor
        ' 12000 give PREfactor 83333, yearly rate 0.006, and annuity 1000000000 / 11928 ≈ 83836.
        rate = 1 - rate
        ' Below 100 no band applies, and the annuity is 0.
        If PREfactor >= 100 Then
            annuity = CDbl(Double.Parse(purchasePrice)) * 1000 / (AnnuityFactor * rate)
        Else
            annuity = 0.0
        End If

        ' Below the LTI_MinAnnuity minimum, a message naming StrProductName is shown and the
        ' annual figure is returned unrounded and undivided. Otherwise the rounded per-instalment
        ' amount is returned.
        If Math.Round(annuity) < objParameterToRead.getValueForSArray("LTI_MinAnnuity", 0) Then
            MessageBox.Show("Premium cannot be less than " & objParameterToRead.getValueForSArray("LTI_MinAnnuity", 0), StrProductName)
        Else
            annuity = Math.Round(annuity / ModeCode)
        End If
        Return annuity
    End Function
#End Region

End Class
