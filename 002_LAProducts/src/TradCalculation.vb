''' <summary>
''' Builds a year-by-year benefit illustration for a policy, with separate branches for product keys
''' "AB" and "ASIP" and two bonus scenarios computed side by side. generateEBITRAD is the entry
''' point. For ASIP it loads four lookup tables into ds1–ds4. For AB it fills macroOutput1 and
''' macroOutput2 from the macro class, passing 8 and 4 respectively. It then walks each policy year,
''' accumulating premiums paid and guaranteed cash benefits, and calls the private helpers for
''' maturity benefit, cash benefit, surrender values, bonus rates, non-guaranteed surrender values
''' and terminal bonus. Several helpers read these class fields directly rather than their
''' parameters, so they only give results after generateEBITRAD has filled the fields on the same
''' instance.
''' </summary>
Public Class TRADCalculation

    ''' <summary>
    ''' Macro results for the two scenarios; getGMB, getTerminalBonus and the summary step read
    ''' element 0 of these arrays, so they must be filled before the yearly loop runs for AB.
    ''' </summary>
    Dim macroOutput1() As TraditionalOutputParameters
    Dim macroOutput2() As TraditionalOutputParameters
    ''' <summary>
    ''' ds1 to ds4 hold the ASIP surrender-factor, guaranteed-surrender, maturity-benefit and
    ''' special-surrender tables, used by getSurrenderValue, getGMB and getNGSVvalues.
    ''' </summary>
    Dim ds1 As New DataSet
    Dim ds2 As New DataSet
    Dim ds3 As New DataSet
    Dim ds4 As New DataSet

    ''' <summary>
    ''' Returns one TraditionalOutputParameters per policy year, indexed policyYear - 1, so a Term
    ''' of 12 yields elements 0 to 11.
    ''' </summary>
    Public Function generateEBITRAD(ByVal productId As String, ByVal ebiInput As EBIInputParameters) As TraditionalOutputParameters()

        Dim newPremium, systemBeforeBonus, reversionaryBonus, sumAssured, totalGCB, cumulativeGCB, GMB, deathBenefit, nGSV_scene1, terminalBonus_scene1 _
        , EstimatedAccumulatedReversionaryBonus_Scene1, NonGuaranteedSurrenderValue_Scene2, terminalBonus_Scene2, EstimatedDeathBenefit_Scene2, EstimatedAccumulatedReversionaryBonus_Scene2 As Double

        Dim term, reversionaryBonusYear, policyYear, PPT, counterY As Integer
        Dim age As Integer
        Dim reversionaryBonusRate_scene1, reversionaryBonusRate_Scene2, terminalBonusFactor, terminalBonusRate, terminalBonusPercentage, bonusRateScene1, bonusRateScene2, counterYears, endowmentFactor, SurrenderFactor, macroBonusRate_Scene1, macroBonusRate_Scene2, totalGuaranteedCashBenefit_Scene1, systemBeforeBonus_Scene2, rateOfInterest As Double
        Dim tradition_calculation_Out As TraditionalOutputParameters()
        term = ebiInput.Term
        ' Sizes the result to Term entries; a Term of 0 leaves an empty array and the loop below
        ' never runs.
        ReDim tradition_calculation_Out(term - 1)


        PPT = ebiInput.PremiumPaymentTerm
        age = ebiInput.Age
        sumAssured = ebiInput.SumAssured


        ' The tables are loaded once per call, before any helper that queries them.
        If productId.ToUpper = "ASIP" Then
            ds1 = dbUtility.fillDataset("GsvFactors_ASIP", "")
            ds2 = dbUtility.fillDataset("GsvGA_ASIP", "")
            ds3 = dbUtility.fillDataset("GMB_ASIP", "")
            ds4 = dbUtility.fillDataset("SSV_ASIP", "")
        End If


        ''  genereate tradition_calculation_Out
        rateOfInterest = 0.0525
        reversionaryBonusRate_scene1 = 0
        reversionaryBonusRate_Scene2 = 0
        terminalBonusRate = 0
        terminalBonusFactor = 0

        If age < 45 Then
            reversionaryBonusYear = 1
        Else
            reversionaryBonusYear = 2
        End If

        counterYears = 0
        cumulativeGCB = 0
        totalGCB = 0

        ' Yearly guaranteed-cash rate for ASIP: 0.1 for a 12-year term, otherwise 0.09.
        endowmentFactor = IIf(ebiInput.Term = 12, 0.1, 0.09)
        terminalBonusPercentage = 6

        ' Bonus rates handed to the AB macro: scene 1 uses 0.028 for single pay and 0.0125
        ' otherwise, while scene 2 is 0 in both cases.
        macroBonusRate_Scene1 = IIf(ebiInput.PremiumPaymentTerm = 1, 0.028, 0.0125)
        macroBonusRate_Scene2 = IIf(ebiInput.PremiumPaymentTerm = 1, 0, 0)
        ' For AB the two macro runs must finish before the loop, since getGMB takes the maturity
        ' benefit from macroOutput1(0).
        If productId.ToUpper = "AB" Then
            Dim ab As New macro
            ReDim macroOutput1(term - 1)
            ReDim macroOutput2(term - 1)
            macroOutput1 = ab.getMacroCalculation_AB("AB", 8, ebiInput, terminalBonusPercentage, macroBonusRate_Scene1)
            macroOutput2 = ab.getMacroCalculation_AB("AB", 4, ebiInput, terminalBonusPercentage, macroBonusRate_Scene2)
        End If
        For counterY = 1 To term
            ' Placeholder for this year; it exists so that the year-1 lookup of element 0 further
            ' down finds an object, and it is replaced before the year's values are written.
            tradition_calculation_Out(counterY - 1) = New TraditionalOutputParameters
            policyYear = counterY

            If counterY > ebiInput.PremiumPaymentTerm Then
                newPremium = 0
            Else
                newPremium = ebiInput.AnnualPremium
            End If

            ' counterYears is the running total of premiums paid; it stops growing once the
            ' premium-payment term is over.
            counterYears = counterYears + newPremium
            GMB = getGMB(productId, ebiInput, counterY, macroOutput1, macroOutput2)
            ''''---GCB---------''''
            If productId.ToUpper = "ASIP" Then
                ' ASIP yearly cash benefit: while premiums are due, year × premium × factor, and
                ' afterwards total premiums × factor. Example: premium 10000, factor 0.1, year 3
                ' gives 3000; after a 7-year PPT it gives 70000 × 0.1 = 7000 each year.
                reversionaryBonus = IIf(newPremium = 0, counterYears * endowmentFactor, counterY * newPremium * endowmentFactor)
                totalGCB = totalGCB + reversionaryBonus
                totalGuaranteedCashBenefit_Scene1 = totalGCB
            Else
                totalGuaranteedCashBenefit_Scene1 = getGCB(productId, ebiInput, counterY)
            End If

            ' cumulativeGCB is subtracted from the surrender value of non-ASIP products below.
            cumulativeGCB = cumulativeGCB + totalGuaranteedCashBenefit_Scene1
            ''''---Surrender factor-------''''
            If productId.ToUpper = "ASIP" Then
                ' Passes last year's GuaranteedCashBenefit (0 in year 1). The inner IIf keeps the
                ' index at 0 in year 1, because IIf evaluates both branches and index -1 would
                ' throw.
                SurrenderFactor = getSurrenderValue(productId, counterY, ebiInput, IIf(counterY = 1, 0, tradition_calculation_Out(IIf(counterY = 1, 2, counterY) - 2).GuaranteedCashBenefit))
            Else
                ' Non-ASIP surrender value. For single pay it is factor × modal premium, and 0 in
                ' the final year. Otherwise it is premiums paid × factor − cumulative cash
                ' benefit, 0 in the final year, and 0 for PPT 10 or 15 in years 1–2, since And
                ' binds tighter than Or. Example: AB, PPT 5, age 30, year 4, premium 10000 gives
                ' 40000 × 0.55 − 0 = 22000.
                SurrenderFactor = IIf(counterY > term, 0, IIf(PPT = 1, IIf(counterY = term, 0, getSurrenderValue(productId, counterY, ebiInput, 0) * ebiInput.ModalPremium), _
                                  IIf(counterY = term Or (PPT = 10 Or PPT = 15) And counterY < 3, 0, counterYears * getSurrenderValue(productId, counterY, ebiInput, 0) - cumulativeGCB)))
            End If

            '''''''''---------Reversionary Bonus scene 1 and scene 2---------'''
            If Not productId.ToUpper = "ASIP" Then
                ' Compounding reversionary bonus: year 1 is rate × GMB, and each later year adds
                ' rate × (GMB + prior bonus). Example: rate 0.0125, GMB 100000 gives 1250, then
                ' 1250 + 1265.625 = 2515.625.
                If counterY = 1 Then bonusRateScene1 = getBonusRate(productId, PPT, 1) * GMB Else bonusRateScene1 = getBonusRate(productId, PPT, 1) * (GMB + bonusRateScene1) + bonusRateScene1
            End If

            '''''''''---------death Benefit---------'''

            If productId.ToUpper = "ASIP" Then
                ' ASIP death benefit is the largest of sum assured + cash benefit, GMB + cash
                ' benefit and 105% of this year's premium × year; the last is 0 once premiums
                ' stop.
                deathBenefit = Math.Max(Math.Max(sumAssured + totalGuaranteedCashBenefit_Scene1, GMB + totalGuaranteedCashBenefit_Scene1), counterY * newPremium * 105 / 100)
            Else
                ' Death benefit is the larger of (higher of sum assured and GMB) + accrued bonus +
                ' the year's death factor, and 105% of premiums paid.
                deathBenefit = Math.Max(Math.Max(sumAssured, GMB) + bonusRateScene1 + getDeathFactor(counterY, 1), 1.05 * counterYears)
            End If

            '''''''''---------Terminal Bonus scene 1 and scene 2---------'''
            If productId.ToUpper = "ASIP" Then
                nGSV_scene1 = getNGSVvalues(productId, PPT, counterY, age, term, 1, IIf(counterY = 1, 0, tradition_calculation_Out(IIf(counterY = 1, 2, counterY) - 2).GuaranteedCashBenefit), GMB)
            Else
                ' Table value scaled by annual premium / 1800, with 0 in the final year and in
                ' years 1–2 for PPT 10 or 15; the query runs either way because IIf evaluates both
                ' branches.
                nGSV_scene1 = IIf((PPT = 10 Or PPT = 15) And counterY < 3 Or counterY = term, 0, getNGSVvalues(productId, PPT, counterY, age, term, 1) * ebiInput.AnnualPremium / 1800)
            End If

            If productId.ToUpper = "ASIP" Then
                ' 80% of the larger of non-guaranteed and guaranteed surrender value, starting in
                ' year 2 for PPT 7 and year 3 otherwise; the 80/100 scales the IIf result, so
                ' early years stay 0.
                terminalBonus_scene1 = IIf(counterY >= IIf(PPT = 7, 2, 3), Math.Max(nGSV_scene1, SurrenderFactor), 0) * 80 / 100
            Else
                terminalBonus_scene1 = getTerminalBonus(productId, ebiInput, counterY, 1, macroOutput1, macroOutput2)
            End If


            If Not productId.ToUpper = "ASIP" Then
                ' getBonusRate returns 0 for scenario 2, so bonusRateScene2 stays 0 every year for
                ' AB.
                If counterY = 1 Then bonusRateScene2 = getBonusRate(productId, PPT, 2) * GMB Else bonusRateScene2 = getBonusRate(productId, PPT, 2) * (GMB + bonusRateScene2) + bonusRateScene2
                terminalBonus_Scene2 = getTerminalBonus(productId, ebiInput, counterY, 2, macroOutput1, macroOutput2)
                EstimatedDeathBenefit_Scene2 = Math.Max(Math.Max(sumAssured, GMB) + bonusRateScene2 + getDeathFactor(counterY, 2), 1.05 * counterYears)
                NonGuaranteedSurrenderValue_Scene2 = IIf((PPT = 10 Or PPT = 15) And counterY < 3 Or counterY = term, 0, getNGSVvalues(productId, PPT, counterY, age, term, 2) * ebiInput.AnnualPremium / 1800)
            End If


            Dim terminalBonus_scene1_output, terminalBonus_Scene2_output As Double

            ' ASIP shows the scene-1 terminal bonus in both summaries, while other products show
            ' the macro's terminal bonus in every year, not just at maturity.
            If productId.ToUpper = "ASIP" Then
                terminalBonus_scene1_output = terminalBonus_scene1
                terminalBonus_Scene2_output = terminalBonus_scene1
            Else
                terminalBonus_scene1_output = macroOutput1(0).TerminalBonus
                terminalBonus_Scene2_output = macroOutput2(0).TerminalBonus
            End If


            ''''' Final summary
            EstimatedAccumulatedReversionaryBonus_Scene1 = Math.Max(EstimatedAccumulatedReversionaryBonus_Scene1, bonusRateScene1)
            ' Both accumulated-bonus summaries keep the highest bonus seen so far; for ASIP
            ' neither bonus is ever set here, so both stay 0.
            EstimatedAccumulatedReversionaryBonus_Scene2 = Math.Max(EstimatedAccumulatedReversionaryBonus_Scene2, bonusRateScene2)

            ' Running sum of this year's cash-benefit figure; for ASIP that figure is already
            ' cumulative. Scene 2 adds the same scene-1 amount.
            systemBeforeBonus = systemBeforeBonus + (totalGuaranteedCashBenefit_Scene1)
            systemBeforeBonus_Scene2 = systemBeforeBonus_Scene2 + totalGuaranteedCashBenefit_Scene1

            ' Replaces the placeholder, so any value that should survive must be assigned after
            ' this point.
            tradition_calculation_Out(counterY - 1) = New TraditionalOutputParameters
            tradition_calculation_Out(counterY - 1).policyYear = policyYear
            tradition_calculation_Out(counterY - 1).AnnualPremium = newPremium

            tradition_calculation_Out(counterY - 1).BenefitSummary_TerminalBonus_Scene1 = Math.Round(terminalBonus_scene1_output)
            tradition_calculation_Out(counterY - 1).BenefitSummary_TerminalBonus_Scene2 = Math.Round(terminalBonus_Scene2_output)
            tradition_calculation_Out(counterY - 1).BenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene1 = EstimatedAccumulatedReversionaryBonus_Scene1
            tradition_calculation_Out(counterY - 1).BenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene2 = EstimatedAccumulatedReversionaryBonus_Scene2
            If productId.ToUpper = "ASIP" Then
                tradition_calculation_Out(counterY - 1).BenefitSummary_TotalGuaranteedCashBenefit_Scene1 = Math.Round(totalGuaranteedCashBenefit_Scene1)
                tradition_calculation_Out(counterY - 1).BenefitSummary_TotalMaturityBenefit_Scene1 = Math.Round(totalGuaranteedCashBenefit_Scene1 + GMB)
            Else
                tradition_calculation_Out(counterY - 1).BenefitSummary_TotalGuaranteedCashBenefit_Scene1 = systemBeforeBonus
                tradition_calculation_Out(counterY - 1).BenefitSummary_TotalGuaranteedCashBenefit_Scene2 = systemBeforeBonus_Scene2
                '''TotalMaturityBenefit
                tradition_calculation_Out(counterY - 1).BenefitSummary_TotalMaturityBenefit_Scene1 = Math.Round(Math.Max(terminalBonus_scene1_output + EstimatedAccumulatedReversionaryBonus_Scene1 + systemBeforeBonus, 1.001 * counterYears - totalGuaranteedCashBenefit_Scene1))
                ' Each scene's maturity benefit is the larger of terminal bonus + accumulated
                ' bonus + summed cash benefits, and 1.001 × premiums paid − this year's cash
                ' benefit, rounded.
                tradition_calculation_Out(counterY - 1).BenefitSummary_TotalMaturityBenefit_Scene2 = Math.Round(Math.Max(terminalBonus_Scene2_output + EstimatedAccumulatedReversionaryBonus_Scene2 + systemBeforeBonus_Scene2, 1.001 * counterYears - totalGuaranteedCashBenefit_Scene1))
            End If

            ''' 'Paramters for income taxation
            tradition_calculation_Out(counterY - 1).GuaranteedMaturityBenefit = IIf(counterY = term, GMB, 0)
            ' Later years read this value back as preGCB for surrender and non-guaranteed
            ' surrender values.
            tradition_calculation_Out(counterY - 1).GuaranteedCashBenefit = totalGuaranteedCashBenefit_Scene1
            tradition_calculation_Out(counterY - 1).GuaranteedSurrenderValue = SurrenderFactor
            tradition_calculation_Out(counterY - 1).EstimatedAccumulatedReversionaryBonus_Scene1 = bonusRateScene1
            tradition_calculation_Out(counterY - 1).EstimatedTerminalBonus_Scene1 = terminalBonus_scene1
            tradition_calculation_Out(counterY - 1).EstimatedDeathBenefit_Scene1 = deathBenefit
            If productId.ToUpper = "ASIP" Then
                ' Same figure as the scene-1 terminal bonus before its 80% reduction.
                tradition_calculation_Out(counterY - 1).NonGuaranteedSurrenderValue_Scene1 = IIf(counterY >= IIf(PPT = 7, 2, 3), Math.Max(nGSV_scene1, SurrenderFactor), 0)
            Else
                tradition_calculation_Out(counterY - 1).NonGuaranteedSurrenderValue_Scene1 = nGSV_scene1
            End If

            tradition_calculation_Out(counterY - 1).EstimatedAccumulatedReversionaryBonus_Scene2 = bonusRateScene2
            tradition_calculation_Out(counterY - 1).EstimatedTerminalBonus_Scene2 = terminalBonus_Scene2
            tradition_calculation_Out(counterY - 1).EstimatedDeathBenefit_Scene2 = EstimatedDeathBenefit_Scene2
            tradition_calculation_Out(counterY - 1).NonGuaranteedSurrenderValue_Scene2 = NonGuaranteedSurrenderValue_Scene2
            If productId.ToUpper = "ASIP" Then
                ' For ASIP the scene-2 bonus column is overwritten with the year's cash benefit
                ' amount.
                tradition_calculation_Out(counterY - 1).EstimatedAccumulatedReversionaryBonus_Scene2 = reversionaryBonus
            End If

        Next
        ' Entries are in policy-year order; element 0 is year 1.
        Return tradition_calculation_Out


    End Function

    ''' <summary>
    ''' AB pays a year's premium back in years 5 and 8 when PPT is 10, and in years 6, 9 and 12 when
    ''' PPT is 15; every other case, including ASIP, returns 0.
    ''' </summary>
    Private Function getGCB(ByVal productID As String, ByVal ebiinput As EBIInputParameters, ByVal counterY As Integer) As Double
        Dim output As Double
        Select Case productID.ToUpper
            Case "AB"
                output = IIf(counterY = 5 Or counterY = 8, IIf(ebiinput.PremiumPaymentTerm = 10, ebiinput.AnnualPremium, 0), _
                         IIf(counterY = 6 Or counterY = 9 Or counterY = 12, IIf(ebiinput.PremiumPaymentTerm = 15, ebiinput.AnnualPremium, 0), 0))
        End Select

        Return output
    End Function

    ''' <summary>
    ''' Returns the guaranteed maturity benefit; for AB it reads the class field macroOutput1 rather
    ''' than its parameter, so generateEBITRAD must have run the macro first.
    ''' </summary>
    Private Function getGMB(ByVal productID As String, ByVal ebiinput As EBIInputParameters, ByVal counterY As Integer, ByVal macroOuput1() As TraditionalOutputParameters, ByVal macroOuput2() As TraditionalOutputParameters) As Double
        Dim channelLoading, gMBOutput, rateOfInterest, gmbfactor As Double
        Dim PremiumPayfrequency As Integer
        Dim gmbUnits, gmbBeforeDiscount, gmbAfterDiscount As Double

        ' "HALF" is tested before "YEARLY", so a half-yearly description maps to 2; any
        ' description matching neither is treated as monthly (12).
        If ebiinput.PremiumPaymentFrequencyDesc.ToUpper.Contains("HALF") Then
            PremiumPayfrequency = 2
        ElseIf ebiinput.PremiumPaymentFrequencyDesc.ToUpper.Contains("YEARLY") Then
            PremiumPayfrequency = 1
        Else
            PremiumPayfrequency = 12
        End If


        Select Case productID.ToUpper
            Case "AB"
                gMBOutput = macroOutput1(0).GuaranteedMaturityBenefit
            Case "ASIP"
                ' Discount by frequency: yearly 0, half-yearly 2.5%, monthly 4.5%.
                Select Case PremiumPayfrequency
                    Case Is = 1
                        rateOfInterest = 0
                    Case Is = 2
                        rateOfInterest = 0.025
                    Case Is = 12
                        rateOfInterest = 0.045
                End Select

                ' The "BOL" sales channel adds a 1% loading.
                If ebiinput.SalesChannel.ToUpper = "BOL" Then channelLoading = 0.01 Else channelLoading = 0

                ' Female lives are rated at age − 2, but not below 6; the column is named
                ' "PPT_Term", for example "7_12". A matching age row must exist, since indexing an
                ' empty Select result throws.
                gmbfactor = ds3.Tables(0).Select("age=" & IIf(ebiinput.Gender.ToUpper.Contains("FEMALE"), Math.Max(6, ebiinput.Age - 2), ebiinput.Age))(0).Item(ebiinput.PremiumPaymentTerm.ToString & "_" & ebiinput.Term.ToString)
                If gmbfactor = 0 Then
                    ' A zero factor retries with the female age floor at 8 instead of 6; male ages
                    ' repeat the same lookup.
                    gmbfactor = ds3.Tables(0).Select("age=" & IIf(ebiinput.Gender.ToUpper.Contains("FEMALE"), Math.Max(8, ebiinput.Age - 2), ebiinput.Age))(0).Item(ebiinput.PremiumPaymentTerm.ToString & "_" & ebiinput.Term.ToString)
                End If

                ' Units per 1e8 of factor, rounded up. Example: factor 125000 and premium 10000
                ' give 800 units, 80000 before discount, and 80800 yearly on BOL.
                gmbUnits = Math.Ceiling(100000000 / gmbfactor)
                gmbBeforeDiscount = gmbUnits * ebiinput.AnnualPremium / 100000
                gmbAfterDiscount = gmbBeforeDiscount * (1 - rateOfInterest)
                gMBOutput = gmbAfterDiscount * (1 + channelLoading)
        End Select


        Return gMBOutput


    End Function

    ''' <summary>
    ''' For AB the terminal bonus is paid only in the final policy year, taken from the class field
    ''' for the requested scenario; ASIP and any other product get 0.
    ''' </summary>
    Private Function getTerminalBonus(ByVal productID As String, ByVal ebiinput As EBIInputParameters, ByVal counterY As Integer, ByVal scenario As Integer, _
     ByVal macroOuput1() As TraditionalOutputParameters, ByVal macroOuput2() As TraditionalOutputParameters) As Double
        Dim output As Double
        Select Case productID.ToUpper
            Case "AB"
                If counterY = ebiinput.Term Then output = IIf(scenario = 1, macroOutput1(0).TerminalBonus, macroOutput2(0).TerminalBonus) Else output = 0
            Case "ASIP"
                output = 0
        End Select

        Return output
    End Function


    ''' <summary>
    ''' Returns a factor for AB and an amount for ASIP; the caller multiplies the AB factor by
    ''' premiums.
    ''' </summary>
    Private Function getSurrenderValue(ByVal productID As String, ByVal counterY As Integer, ByVal ebiInput As EBIInputParameters, Optional ByVal preGCB As Double = 0) As Double
        Dim Age As Integer = ebiInput.Age
        Dim Gender As String = ebiInput.Gender
        Dim output As Double
        Dim PPT As Integer = ebiInput.PremiumPaymentTerm
        Dim term As Integer = ebiInput.Term
        Dim counterYears As Integer = 0

        ' Here counterYears is the first year a surrender value is paid: 2 for PPT 7, otherwise 3.
        If PPT = 7 Then counterYears = 2 Else counterYears = 3
        Select Case productID.ToUpper
            Case "AB"
                ' Single-pay factor is 0.7 in years 1–3 and 0.9 afterwards.
                If PPT = 1 Then
                    If counterY < 4 Then output = 0.7 Else output = 0.9
                Else
                    ' Regular-pay factors rise in two-year bands from year 2 and are 5 to 10
                    ' points lower from age 45 upward; year 1 is always 0.
                    If Age < 45 Then
                        If counterY = 1 Then
                            output = 0
                        Else
                            If counterY = 2 Or counterY = 3 Then
                                output = 0.45
                            ElseIf counterY = 4 Or counterY = 5 Then
                                output = 0.55
                            ElseIf counterY = 6 Or counterY = 7 Then
                                output = 0.65
                            Else : output = 0.75
                            End If
                        End If
                    Else
                        If counterY = 1 Then
                            output = 0
                        Else
                            If counterY = 2 Or counterY = 3 Then
                                output = 0.4
                            ElseIf counterY = 4 Or counterY = 5 Then
                                output = 0.5
                            ElseIf counterY = 6 Or counterY = 7 Then
                                output = 0.6
                            Else : output = 0.65
                            End If
                        End If
                    End If
                End If
            Case "ASIP"
                Dim nsurr2, Gsurr As Double
                ' Factor from row policyYear, column PPT, times annual premium × premiums paid so
                ' far (year capped at PPT).
                nsurr2 = ds1.Tables(0).Select("policyYear=" & counterY)(0).Item(PPT.ToString) * ebiInput.AnnualPremium * Math.Min(counterY, PPT)
                ' Row is the attained age (entry age + year − 1) and column the years left; for
                ' example age 30, year 5, term 12 reads row 34, column "7".
                Gsurr = ds2.Tables(0).Select("SurrenderAge=" & Age + counterY - 1)(0).Item((term - counterY).ToString) * preGCB
                ' Both lookups run before this check, so rows must exist even for years whose
                ' result is 0.
                If counterY < counterYears Then output = 0 Else output = Gsurr + nsurr2
        End Select

        Return output
    End Function



    ''' <summary>
    ''' Only AB scenario 1 has a nonzero rate: 0.028 for single pay and 0.0125 otherwise.
    ''' </summary>
    Private Function getBonusRate(ByVal productId As String, ByVal ppt As Integer, ByVal scenario As Integer) As Double
        Dim output As Double

        Select Case productId.ToUpper
            Case "AB"
                If scenario = 1 Then
                    output = IIf(ppt = 1, 0.028, 0.0125)
                Else
                    output = 0
                End If
            Case "ASIP"
                output = 0
        End Select

        Return output
    End Function

    Private Function getNGSVvalues(ByVal productId As String, ByVal ppt As Integer, ByVal counterY As Integer, ByVal age As Integer, ByVal term As Integer, Optional ByVal scenario As Integer = 1, Optional ByVal preGCB As Double = 0, Optional ByVal gmb As Double = 0) As Double
        Dim counter As Integer
        Dim NSV As Double
        Dim sql, table_name As String
        Dim nSV2 As Double
        Select Case productId.ToUpper
            Case "AB"
                If counterY = 1 Then
                    NSV = 0
                Else
                    If ppt = 1 Then
                        counter = counterY
                        ' Only PPT 1, 5, 10 and 15 pick a table; the suffix is 8 for scenario 1
                        ' and 4 otherwise.
                        table_name = "AB_ngsvSP_" & IIf(scenario = 1, 8, 4)
                    ElseIf ppt = 5 Or ppt = 10 Or ppt = 15 Then
                        counter = counterY
                        table_name = "AB_ngsvRP_" & IIf(scenario = 1, 8, 4)
                    End If
                    ' The column is named by the policy year. Example: scenario 2, PPT 5, year 3,
                    ' term 12, age 30 gives "Select AB_ngsvRP_4.[3] from AB_ngsvRP_4 Where ppt=5
                    ' and policyTerm=12 and age= 30".
                    sql = "Select " & table_name & ".[" & counter & "] from " & table_name & " Where ppt=" & ppt & " and policyTerm=" & term & " and age= " & age
                    nSV2 = dbUtility.fetchColumn(sql)
                    NSV = nSV2
                End If
            Case "ASIP"
                Dim nSV11, nSV22 As Double

                ' GMB accrues evenly over the premium term and is full afterwards; for example GMB
                ' 80000 with PPT 7 in year 3 gives about 34285.71.
                nSV11 = IIf(counterY <= ppt, gmb * counterY / ppt, gmb)
                ' Factor from the special-surrender table by attained age and remaining term, read
                ' even when the result below is 0.
                nSV22 = ds4.Tables(0).Select("SurrenderAge=" & age + counterY - 1)(0).Item((term - counterY).ToString)

                ' Applied to the accrued GMB plus last year's cash benefit, from year 2 for PPT 7
                ' and from year 3 otherwise.
                If counterY < IIf(ppt = 7, 2, 3) Then NSV = 0 Else NSV = (nSV11 + preGCB) * nSV22
        End Select

        Return NSV
    End Function

    Public Function getDeathFactor(ByVal counterY As Integer, ByVal scenario As Integer) As Double
        Dim deathFactor As Double
        If scenario = 1 Then
            ' Scene 1 adds fixed amounts only in years 13–15 and scene 2 only in year 15; years
            ' outside the listed cases fall through and return 0.
            Select Case counterY
                Case 1 To 12
                    deathFactor = 0
                Case 13
                    deathFactor = 58.340217036848
                Case 14
                    deathFactor = 3012.58075051407
                Case 15
                    deathFactor = 6203.44965819731
            End Select
        Else
            Select Case counterY
                Case 1 To 14
                    deathFactor = 0
                Case 15
                    deathFactor = 1907.06468657835
            End Select
        End If


        Return deathFactor
    End Function

End Class
