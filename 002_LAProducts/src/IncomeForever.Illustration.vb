' Builds a benefit illustration for a plan that splits one yearly premium 70/30 between a
' cash-benefit projection and a savings projection, then turns the result into a PDF. EBI_Generate
' fills an input object from the form, writes the single EBIResponse row, and then calls two
' generators. generateEBI_CashAdvantage fills the per-year EBIOutputCA array and one
' BenefitDetails row per policy year. generateEBI_SavingsSuraksha fills EbiOutput_8 and
' EbiOutput_4 through a macro calculator. EBI_Generate then combines year-20 figures from both
' into lump sums, annuity amounts and a total benefit, and opens the PDF. The class-level ds, the
' output arrays and the premium splits are shared, so both generators must finish before that
' combination step.
Partial Public Class IncomeForever
    Inherits Product

    Public Overrides Sub EBI_Generate()
        Dim inputParams As New TradInputParameter
        Dim monthlyFactor As Double
        Dim fresult As String
        Dim row As DataRow
        Dim eBIParameter As New EBIParameters
        ds = New DataSet
        ' Clone copies only the table schema, so every table starts empty and the Rows(0) and
        ' Rows(i - 1) indexing below lines up with the rows added here.
        ds = create_dataSet.Clone
        Dim annuityCalculator As Annuity

        inputParams.Age = CInt(Age)
        inputParams.salesChannel = cmbSalesChannel.Text
        inputParams.DateOfBirth = DateOfBirth
        inputParams.SpouseBirthDate = DateOfBirth
        ' When not married, the spouse is taken to be five years younger: birth date plus five
        ' years and age minus five, so an Age of 40 gives a spouse age of 35.
        If UCase(MaritalStatus) = "MARRIED" Then
            inputParams.SpouseAge = Convert.ToInt32(txtPODSpouseAge.Text)
            ' The spouse date is assembled as month/day/year and parsed with the invariant
            ' culture, so the order does not depend on the machine's regional settings.
            inputParams.SpouseBirthDate = Date.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)
        Else
            inputParams.SpouseBirthDate = inputParams.DateOfBirth.AddYears(5)
            inputParams.SpouseAge = Age - 5
        End If
        inputParams.PremiumPaymentFrequencyDesc = "Yearly"
        inputParams.ModalPremium = Double.Parse(txtPODModalPremium.Text)
        inputParams.DeathBenefit = Convert.ToDouble(txtAnnualPremium.Text)
        inputParams.FirstName = FirstName
        inputParams.ServiceTaxNotApplicable = ServiceTaxNotApplicable
        inputParams.LastName = LastName
        inputParams.Gender = Gender
        ' SAOption 10 steers the cash-benefit generator to the CADV_GMB10 and CADV_NGSV10 tables
        ' and to the 3/1/0 minimum-age clamps, instead of the 45-based rows used for 7.
        inputParams.SAOption = 10
        If intPremiumFrequency = 1 Then
            monthlyFactor = 1
        ElseIf intPremiumFrequency = 2 Then
            monthlyFactor = 1.025
        Else
            monthlyFactor = 1.045
        End If


        ' Only one EBIResponse row is ever added, and every field below is written to Rows(0).
        row = ds.Tables("EBIResponse").NewRow()
        ds.Tables("EBIResponse").Rows.Add(row)

        With ds.Tables("EBIResponse")
            .Rows(0).Item("FirstName") = inputParams.FirstName
            .Rows(0).Item("LastName") = inputParams.LastName
            .Rows(0).Item("DateOfBirth") = Format(DateOfBirth, "dd-MMM-yyyy")
            .Rows(0).Item("ChildAge") = childAge
            .Rows(0).Item("PremiumPaymentMode") = inputParams.PremiumPaymentFrequencyDesc
            .Rows(0).Item("Gender") = Gender
            .Rows(0).Item("PPT2") = 10
            .Rows(0).Item("PolicyTerm") = inputParams.Term
            .Rows(0).Item("MaritalStatus") = MaritalStatus
            .Rows(0).Item("Age") = Age
            .Rows(0).Item("Staff") = False
            .Rows(0).Item("AgeProof") = 0
            .Rows(0).Item("Term_1") = 20
            .Rows(0).Item("ErrorCode") = "E00"
            .Rows(0).Item("ErrorMessage") = "Success"
        End With
        ' The frequency description is fixed to Yearly, so the annual premium is taken as equal to
        ' the modal premium.
        inputParams.AnnualPremium = inputParams.ModalPremium
        ' The premium is split 70/30: a modal premium of 100000 gives 70000 to the cash-benefit
        ' projection and 30000 to the savings projection.
        modalPremiumCA = inputParams.ModalPremium * 0.7
        modalPremiumER = inputParams.ModalPremium * 0.3
        ' The cash-benefit part is projected with a premium paying term of 10 and a policy term of
        ' 20, which is why index 19 (year 20) is read from every output array below.
        Call generateEBI_CashAdvantage(modalPremiumCA, inputParams, 10, 20)
        Call generateEBI_SavingsSuraksha(modalPremiumER, inputParams)
        'set value in dataset
        lumpSum8 = ds.Tables("BenefitDetails").Rows(0)("EstimatedTotalMaturityBenefit6_1") + (0.1 * EbiOutput_8(19).BenefitSummary_TotalMaturityBenefit_Scene1)
        lumpSum4 = ds.Tables("BenefitDetails").Rows(0)("EstimatedTotalMaturityBenefit10_1") + (0.1 * EbiOutput_4(19).BenefitSummary_TotalMaturityBenefit_Scene2)
        ' The remaining 90% of each savings maturity is the amount handed to the annuity
        ' calculator.
        annuity8Amount = 0.9 * EbiOutput_8(19).BenefitSummary_TotalMaturityBenefit_Scene1
        annuity4Amount = 0.9 * EbiOutput_4(19).BenefitSummary_TotalMaturityBenefit_Scene2
        annuityCalculator = New Annuity
        ' In monthly mode the calculator's result is multiplied by 12; any other mode uses the
        ' value as returned.
        If cmbCashBenefitMode.Text.ToUpper = "MONTHLY" Then
            annuity8 = annuityCalculator.calculateAnnuity(annuity8Amount, 0, cmbCashBenefitMode.Text, 20, inputParams, 4, 0) * 12
            annuity4 = annuityCalculator.calculateAnnuity(annuity4Amount, 0, cmbCashBenefitMode.Text, 20, inputParams, 4, 0) * 12
        Else
            annuity8 = annuityCalculator.calculateAnnuity(annuity8Amount, 0, cmbCashBenefitMode.Text, 20, inputParams, 4, 0)
            annuity4 = annuityCalculator.calculateAnnuity(annuity4Amount, 0, cmbCashBenefitMode.Text, 20, inputParams, 4, 0)
        End If
        lumpSumPaidtoNominee8 = EbiOutputCA(19).TotalMaturityBenefit2 + EbiOutput_8(19).BenefitSummary_TotalMaturityBenefit_Scene1
        lumpSumPaidtoNominee4 = EbiOutputCA(19).TotalMaturityBenefit1 + EbiOutput_4(19).BenefitSummary_TotalMaturityBenefit_Scene2
        ' Adds ten years of the year-20 cash benefit (the years after the 10-year premium term),
        ' the lump sum, annuity8 for each year from age Age + 20 up to 80, and the annuity
        ' purchase amount. For Age 40 that is (80 - 60) = 20 annuity years.
        dblTotalbenefitreceivable = (10 * EbiOutputCA(19).AnnualPremium_US) + lumpSum8 + (80 - (inputParams.Age + 20)) * annuity8 + annuity8Amount
        ' Commits all added rows so the DataSet handed to CreatePDF holds no pending changes.
        ds.AcceptChanges()
        ' The wait cursor covers PDF creation; Process.Start then opens the returned path with the
        ' shell's default handler.
        Cursor = Cursors.WaitCursor
        fresult = CreatePDF(ds, inputParams)
        Process.Start(fresult)
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Projects the cash-benefit part year by year into EBIOutputCA, one element per policy year,
    ''' and appends one BenefitDetails row per year to the shared ds. payType becomes the premium
    ''' paying term and policyTerm the policy term, both written into EbiInput before anything reads
    ''' them. The summary lines near the end read EBIOutputCA(19), so the policy term must be at
    ''' least 20.
    ''' </summary>
    Public Sub generateEBI_CashAdvantage(ByVal modalPremium As Double, ByVal EbiInput As TradInputParameter, ByVal payType As Integer, ByVal policyTerm As Integer)
        Try
            EbiInput.Term = policyTerm
            EbiInput.PremiumPaymentTerm = payType
            Dim ebiOutput As New TraditionalOutputParameters
            Dim loopPWT As Integer
            Dim guaranteedSurrenderValue_fact1, guaranteedSurrenderValue_fact2, guaranteedCashBenefit_Adjusted As Double
            Dim deathBenefit6ForYear1_0 As Double
            Dim deathBenefit10ForYear1_0 As Double
            Dim benefitReceivableY10 As Double
            Dim benefitReceivableY6 As Double
            Dim pptForPPT As Integer
            Dim benefitReceivableY10Year1_0 As Double
            Dim benefitReceivableY6Year1_0 As Double
            Dim IRR1 As Double
            Dim IRR2 As Double
            Dim projection6 As Double
            Dim sumAssured As Double
            Dim IRR As Double
            Dim cashBenefitGmb As Double
            Dim projectionSS As Double
            Dim tempTotalPremiumSavings As Double
            Dim maturityBenefit6 As Double
            Dim maturityBenefit10 As Double
            Dim guaranteedCashBenefit As Double
            Dim guaranteedSurrenderValue_fact As Double
            Dim eBIParameter As New EBIParameters
            Dim projection10 As Double
            Dim annualRate1 As Double
            Dim guaranteedCashBenefit_US As Double
            Dim annualRate2 As Double
            Dim annualRate As Double
            Dim i As Integer
            Dim pptBasedOnGender As Integer
            Dim yearlyGMB As Double
            Dim matBen As Double
            Dim yearlyMaturityBenefit As Double
            Dim totalPremium As Double
            Dim strGender As Short
            Dim ebiQuery As String
            Dim compareTotalPremiumCA As Double
            Dim CO10 As Double
            Dim CO6 As Double
            Dim DB_10, DB_6, NGSV_10, NGSV_6, NGSV1, NGSV2 As Double
            Dim factor_for_payterm As Integer
            Dim Maturity_ERP1_6, Maturity_ERP1_10 As Double
            Dim monthlyFactor As Double
            Dim cumilativeCO10 As Double
            Dim gmbAge As Integer
            Dim projectionCashAdvantage10() As Double
            Dim projectionCashAdvantage6() As Double
            ' The projection arrays are indexed 0 to Term: element 0 feeds the final-year terminal
            ' bonus and elements 1 to Term feed each year's death benefit.
            Dim CashAdvantage6_PremiumAB(EbiInput.Term) As Double
            ReDim projectionCashAdvantage10(EbiInput.Term)
            ReDim projectionCashAdvantage6(EbiInput.Term)
            EBIOutputCA = New TraditionalOutputParameters(EbiInput.Term - 1) {}
            ' Maps the premium paying term to a table column: 5 → 1, 7 → 2, anything else (here
            ' 10) → 3.
            If EbiInput.PremiumPaymentTerm = "5" Then
                pptForPPT = 1
            ElseIf EbiInput.PremiumPaymentTerm = "7" Then
                pptForPPT = 2
            Else
                pptForPPT = 3
            End If

            ' The age used for table lookups is two years lower when Gender is not "Male".
            If Gender = "Male" Then
                gmbAge = Age
            Else
                gmbAge = Age - 2
            End If

            If (EbiInput.SAOption = 7) Then
                ' With SAOption 7 the row is the lookup age above 45, clamped at 0, so ages 45 and
                ' under all read row 0.
                gmb = eBIParameter.getValueForDArray("CADV_GMB6", CShort(Math.Max(45, gmbAge) - 45), pptForPPT)
            Else
                ' Otherwise the row is the lookup age with a minimum of 3 for a 5-year term, 1 for
                ' a 7-year term and 0 for any other.
                gmb = eBIParameter.getValueForDArray("CADV_GMB10", CShort(IIf(EbiInput.PremiumPaymentTerm = "5", Math.Max(gmbAge, 3), IIf(EbiInput.PremiumPaymentTerm = "7", Math.Max(gmbAge, 1), Math.Max(gmbAge, 0)))), pptForPPT)
            End If

            ' The annual premium is the modal premium times the number of payments per year in
            ' intPremiumFrequency.
            ebiOutput.AnnualPremium = modalPremium * intPremiumFrequency
            'Update EbiInput object
            EbiInput.DeathBenefit = ebiOutput.AnnualPremium * EbiInput.SAOption
            'For service tax
            If EbiInput.Age < 45 Then
                strGender = 1
            Else
                strGender = 2
            End If
            ' With NoServiceTax set, the tax and both premium totals are reported as 0; otherwise
            ' a modal premium of 10000 gives 309 in the first year and 154.5 afterwards.
            If (NoServiceTax = True) Then
                ebiOutput.ServiceTax = 0
                ebiOutput.TotalFirstPremium = 0
            Else
                ebiOutput.ServiceTax = (0.0309 * modalPremium)
                ebiOutput.TotalFirstPremium = ebiOutput.ServiceTax + modalPremium
            End If
            If (NoServiceTax = True) Then
                ebiOutput.ServiceTax_US = 0
                ebiOutput.TotalPremium = 0
            Else
                ebiOutput.ServiceTax_US = (0.01545 * modalPremium)
                ebiOutput.TotalPremium = ebiOutput.ServiceTax_US + modalPremium
            End If


            projectionCashAdvantage6 = Projection_ASENDIF(EbiInput, 4)
            projectionCashAdvantage10 = Projection_ASENDIF(EbiInput, 8)
            ' Each pass fills one policy year. tempTotalPremiumSavings and compareTotalPremiumCA
            ' keep running totals of the premiums paid and the cash benefits paid so far, and the
            ' bonus lines read the previous year's element.
            For loopPWT = 1 To EbiInput.Term

                EBIOutputCA(loopPWT - 1) = New TraditionalOutputParameters
                EBIOutputCA(loopPWT - 1).Year = loopPWT
                EBIOutputCA(loopPWT - 1).Age = CShort(EbiInput.Age + loopPWT - 1)
                ' Premiums are charged only within the premium paying term, so years 11 to 20
                ' carry 0 when the term is 10.
                If loopPWT <= EbiInput.PremiumPaymentTerm Then
                    EBIOutputCA(loopPWT - 1).AnnualPremium = ebiOutput.AnnualPremium
                Else : EBIOutputCA(loopPWT - 1).AnnualPremium = 0
                End If
                tempTotalPremiumSavings += EBIOutputCA(loopPWT - 1).AnnualPremium

                '***Guaranteed Cash Benefit***

                cashBenefitGmb = gmb
                ' Worked example: an annual premium of 70000, a gmb of 50000 and a dblMode of 0
                ' give 70000 × 50000 / 1 / 100000 = 35000.
                guaranteedCashBenefit = ebiOutput.AnnualPremium * cashBenefitGmb / (1 + dblMode) / 100000

                ' The payout factor is 0.12 for monthly payouts and 0.115 otherwise, so 35000
                ' becomes 4200 or 4025.
                If cmbCashBenefitMode.Text = "Monthly" Then
                    monthlyFactor = 0.12
                Else
                    monthlyFactor = 0.115
                End If
                guaranteedCashBenefit_US = guaranteedCashBenefit * monthlyFactor


                ' The cash benefit is paid only after the premium paying term. With a term of 10
                ' and 20 years that makes ten payments, which EBI_Generate counts as 10 times the
                ' year-20 value.
                If (loopPWT > EbiInput.PremiumPaymentTerm) Then
                    EBIOutputCA(loopPWT - 1).AnnualPremium_US = guaranteedCashBenefit_US
                Else
                    EBIOutputCA(loopPWT - 1).AnnualPremium_US = 0
                End If

                compareTotalPremiumCA = compareTotalPremiumCA + EBIOutputCA(loopPWT - 1).AnnualPremium_US
                ' The guaranteed addition is placed only on the final policy year.
                If loopPWT - 1 = EbiInput.Term - 1 Then
                    EBIOutputCA(loopPWT - 1).GuaranteeAddition = guaranteedCashBenefit  ''Maturity Benefit Change
                Else
                    EBIOutputCA(loopPWT - 1).GuaranteeAddition = 0
                End If

                '***Guaranteed Surrender Value***
                If (loopPWT < 2 Or loopPWT = EbiInput.Term) Then
                    EBIOutputCA(loopPWT - 1).GuaranteedSurrenderValue1 = 0
                Else
                    If (loopPWT < 3 And EbiInput.PremiumPaymentTerm = 10) Then
                        EBIOutputCA(loopPWT - 1).GuaranteedSurrenderValue1 = 0
                    Else
                        ' Two factor ladders, chosen by strGender, step up over years 2–3, 4–5,
                        ' 6–7 and 8 onward.
                        If strGender = 1 Then
                            If loopPWT = 1 Then
                                guaranteedSurrenderValue_fact = 0
                            ElseIf loopPWT <= 3 Then
                                guaranteedSurrenderValue_fact = 0.45
                            ElseIf loopPWT <= 5 Then
                                guaranteedSurrenderValue_fact = 0.55
                            ElseIf loopPWT <= 7 Then
                                guaranteedSurrenderValue_fact = 0.65
                            Else : guaranteedSurrenderValue_fact = 0.75
                            End If
                        Else
                            If loopPWT = 1 Then
                                guaranteedSurrenderValue_fact = 0
                            ElseIf loopPWT <= 3 Then
                                guaranteedSurrenderValue_fact = 0.4
                            ElseIf loopPWT <= 5 Then
                                guaranteedSurrenderValue_fact = 0.5
                            ElseIf loopPWT <= 7 Then
                                guaranteedSurrenderValue_fact = 0.6
                            Else : guaranteedSurrenderValue_fact = 0.65
                            End If
                        End If
                        ' Worked example, for an entrant under 45 in year 4 with 70000 a year and
                        ' a 10-year term: 0.55 × 280000 = 154000, minus the cash benefits paid so
                        ' far (0 inside the premium term).
                        EBIOutputCA(loopPWT - 1).GuaranteedSurrenderValue1 = (guaranteedSurrenderValue_fact * tempTotalPremiumSavings) - compareTotalPremiumCA
                    End If
                End If

                ' Scene 1 compounds at 0.034 and scene 2 at 0, so every scene-2 bonus stays 0.
                projection6 = 0.034
                projection10 = 0
                If loopPWT = 1 Then
                    EBIOutputCA(loopPWT - 1).EstimatedAccumulatedBonusScene1 = guaranteedCashBenefit * projection6
                    EBIOutputCA(loopPWT - 1).EstimatedAccumulatedBonusScene2 = guaranteedCashBenefit * projection10
                Else
                    ' Each year adds the rate times (cash benefit + last year's bonus). With a
                    ' cash benefit of 1000, year 1 gives 34 and year 2 gives 0.034 × 1034 + 34 =
                    ' 69.156.
                    EBIOutputCA(loopPWT - 1).EstimatedAccumulatedBonusScene1 = projection6 * (guaranteedCashBenefit + EBIOutputCA(loopPWT - 2).EstimatedAccumulatedBonusScene1) + EBIOutputCA(loopPWT - 2).EstimatedAccumulatedBonusScene1
                    EBIOutputCA(loopPWT - 1).EstimatedAccumulatedBonusScene2 = projection10 * (guaranteedCashBenefit + EBIOutputCA(loopPWT - 2).EstimatedAccumulatedBonusScene2) + EBIOutputCA(loopPWT - 2).EstimatedAccumulatedBonusScene2
                End If
                'MaturityBenefit for 6 and 10
                IRR1 = Math.Max(IRR1, EBIOutputCA(loopPWT - 1).EstimatedAccumulatedBonusScene2)
                IRR2 = Math.Max(IRR2, EBIOutputCA(loopPWT - 1).EstimatedAccumulatedBonusScene1)

                ' The terminal bonus comes from element 0 of each projection and is set only in
                ' the final year.
                If loopPWT = EbiInput.Term Then
                    Maturity_ERP1_10 = projectionCashAdvantage10(0)
                    Maturity_ERP1_6 = projectionCashAdvantage6(0)
                    EBIOutputCA(loopPWT - 1).EstimatedTerminalBonus1 = Maturity_ERP1_10
                    EBIOutputCA(loopPWT - 1).EstimatedTerminalBonus2 = Maturity_ERP1_6
                Else
                    EBIOutputCA(loopPWT - 1).EstimatedTerminalBonus1 = 0
                    EBIOutputCA(loopPWT - 1).EstimatedTerminalBonus2 = 0
                End If

                '** Death benefit ***
                EBIOutputCA(loopPWT - 1).DeathBenefit10 = Math.Max((1.05 * tempTotalPremiumSavings), (EbiInput.DeathBenefit + EBIOutputCA(loopPWT - 1).EstimatedAccumulatedBonusScene1 + projectionCashAdvantage10(loopPWT)))
                EBIOutputCA(loopPWT - 1).DeathBenefit6 = Math.Max((1.05 * tempTotalPremiumSavings), (EbiInput.DeathBenefit + EBIOutputCA(loopPWT - 1).EstimatedAccumulatedBonusScene2 + projectionCashAdvantage6(loopPWT)))

                If Gender = "Male" Then
                    iAge = Age
                Else
                    iAge = Age - 2
                End If
                ' The lookup age is clamped like the gmb row when SAOption is 10 (minimum 3, 1 or
                ' 0 by premium term), and otherwise raised to at least 45.
                iAge = IIf(EbiInput.SAOption = 10, IIf(EbiInput.PremiumPaymentTerm = "5", Math.Max(iAge, 3), IIf(EbiInput.PremiumPaymentTerm = "7", Math.Max(iAge, 1), Math.Max(iAge, 0))), Math.Max(iAge, 45))

                ' Each premium term owns a block of rows in the factor tables. For SAOption 10 the
                ' row is iAge - 3 for 5 years, 52 + iAge - 1 for 7 years and 106 + iAge for 10
                ' years, so a 10-year term at age 40 reads row 146. The cvfFactor column counts
                ' the years remaining.
                If EbiInput.PremiumPaymentTerm = 5 Then
                    factor_for_payterm = IIf(EbiInput.SAOption = 10, iAge - 3, iAge - 45)
                    cumilativeCO10 = eBIParameter.getValueForDArray("cvfFactor", CShort(iAge - 3), CShort(EbiInput.Term - loopPWT))
                ElseIf EbiInput.PremiumPaymentTerm = 7 Then
                    factor_for_payterm = IIf(EbiInput.SAOption = 10, 52 + iAge - 1, iAge - 45 + 16)
                    cumilativeCO10 = eBIParameter.getValueForDArray("cvfFactor", CShort(52 + iAge - 1), CShort(EbiInput.Term - loopPWT))
                ElseIf EbiInput.PremiumPaymentTerm = 10 Then
                    factor_for_payterm = IIf(EbiInput.SAOption = 10, 106 + iAge, iAge - 45 + 32)
                    cumilativeCO10 = eBIParameter.getValueForDArray("cvfFactor", CShort(iAge + 106), CShort(EbiInput.Term - loopPWT))
                End If

                ' factor_for_payterm is set only when the premium term is 5, 7 or 10; any other
                ' term keeps the previous value.
                NGSV_10 = eBIParameter.getValueForDArray("CADV_NGSV10_10", factor_for_payterm, CShort(loopPWT - 1))
                NGSV_6 = eBIParameter.getValueForDArray("CADV_NGSV10_6", factor_for_payterm, CShort(loopPWT - 1))


                '**Non Guaranteed Surrender Value***
                If loopPWT = 1 Then
                    DB_10 = 0
                    DB_6 = 0
                Else
                    ' DB_10 and DB_6 are used only when SAOption is not 10, and are 0 in year 1.
                    DB_10 = IIf(loopPWT = 1, 0, ngsvLookupFactor(1, 7, EbiInput.PremiumPaymentTerm, EbiInput.Term, CInt(Age), loopPWT))
                    DB_6 = IIf(loopPWT = 1, 0, ngsvLookupFactor(2, 7, EbiInput.PremiumPaymentTerm, EbiInput.Term, CInt(Age), loopPWT))
                End If

                ' The non-guaranteed value is 0 wherever the guaranteed value is forced to 0 in
                ' the early years. For years up to 5 it is the guaranteed value plus the cvfFactor
                ' share of the bonus. After year 5 it is the table factor times the annual premium
                ' divided by 1000.
                EBIOutputCA(loopPWT - 1).NonGuaranteedSurrenderValue1 = IIf(loopPWT < 2 Or (EbiInput.PremiumPaymentTerm = 10 And loopPWT < 3), 0, _
                IIf(loopPWT <= 5, EBIOutputCA(loopPWT - 1).GuaranteedSurrenderValue1 + (cumilativeCO10 * EBIOutputCA(loopPWT - 1).EstimatedAccumulatedBonusScene1), ((IIf(EbiInput.SAOption = 10, NGSV_10, DB_10) * ebiOutput.AnnualPremium) / 1000)))
                EBIOutputCA(loopPWT - 1).NonGuaranteedSurrenderValue2 = IIf(loopPWT < 2 Or (EbiInput.PremiumPaymentTerm = 10 And loopPWT < 3), 0, _
                              IIf(loopPWT <= 5, EBIOutputCA(loopPWT - 1).GuaranteedSurrenderValue1 + (cumilativeCO10 * EBIOutputCA(loopPWT - 1).EstimatedAccumulatedBonusScene2), ((IIf(EbiInput.SAOption = 10, NGSV_6, DB_6) * ebiOutput.AnnualPremium) / 1000)))

            Next loopPWT
            Maturity_ERP1_6 = EBIOutputCA(EbiInput.Term - 1).EstimatedTerminalBonus1 + IRR1 + guaranteedCashBenefit
            Maturity_ERP1_10 = EBIOutputCA(EbiInput.Term - 1).EstimatedTerminalBonus2 + IRR2 + guaranteedCashBenefit


            ' Premium, tax and maturity summaries are stored only on the first year's element.
            EBIOutputCA(0).ServiceTax = Math.Round(ebiOutput.ServiceTax)
            EBIOutputCA(0).ServiceTax_US = Math.Round(ebiOutput.ServiceTax_US)
            EBIOutputCA(0).TotalFirstPremium = Math.Round(ebiOutput.TotalFirstPremium)
            EBIOutputCA(0).TotalPremium = Math.Round(ebiOutput.TotalPremium)
            ' Fixed index 19 is the year-20 element; TotalMaturityBenefit1 pairs terminal bonus 1
            ' with IRR2, and TotalMaturityBenefit2 pairs terminal bonus 2 with IRR1.
            EBIOutputCA(0).TotalMaturityBenefit1 = Math.Round(EBIOutputCA(19).EstimatedTerminalBonus1 + IRR2 + guaranteedCashBenefit)
            EBIOutputCA(0).TotalMaturityBenefit2 = Math.Round(EBIOutputCA(19).EstimatedTerminalBonus2 + IRR1 + guaranteedCashBenefit)

            EBIOutputCA(0).wealthBoosterYearly_Scene1 = Math.Round(EBIOutputCA(19).EstimatedTerminalBonus1 + IRR2 + guaranteedCashBenefit)
            EBIOutputCA(0).wealthBoosterYearly_Scene2 = Math.Round(EBIOutputCA(19).EstimatedTerminalBonus2 + IRR1 + guaranteedCashBenefit)
            ' Rows are added in year order to the empty cloned table, so Rows(i - 1) is the row
            ' just added. Math.Round uses the default midpoint rounding to even.
            For i = 1 To EbiInput.Term
                'DESTINED FOR SS
                Dim row As DataRow = ds.Tables("BenefitDetails").NewRow()
                ds.Tables("BenefitDetails").Rows.Add(row)

                ds.Tables("BenefitDetails").Rows(i - 1).Item("AnnualPremium_1") = Math.Round(EBIOutputCA(i - 1).AnnualPremium)
                ds.Tables("BenefitDetails").Rows(i - 1).Item("PremiumPaymentTerm") = Math.Round(EbiInput.PremiumPaymentTerm)
                ds.Tables("BenefitDetails").Rows(i - 1).Item("SumAssured_1") = Math.Round(CDbl(EbiInput.DeathBenefit))
                ds.Tables("BenefitDetails").Rows(i - 1).Item("AnnualisedGuaranteedCashBenefit_1") = Math.Round(guaranteedCashBenefit_US)
                ds.Tables("BenefitDetails").Rows(i - 1).Item("MonthlyGuaranteedCashBenefit_1") = Math.Round(guaranteedCashBenefit_US / 12)
                ds.Tables("BenefitDetails").Rows(i - 1).Item("GuaranteedMaturityBenefit_1") = Math.Round(guaranteedCashBenefit)
                ds.Tables("BenefitDetails").Rows(i - 1).Item("GuaranteedSurrenderValue_1") = Math.Round(EBIOutputCA(i - 1).GuaranteedSurrenderValue1)
                ' The "6" columns take scene 2 values and the "10" columns take scene 1 values,
                ' and the surrender and death columns follow the same mapping.
                ds.Tables("BenefitDetails").Rows(i - 1).Item("Est_acc_reversionary6_1") = Math.Round(EBIOutputCA(i - 1).EstimatedAccumulatedBonusScene2)
                ds.Tables("BenefitDetails").Rows(i - 1).Item("Est_acc_reversionary10_1") = Math.Round(EBIOutputCA(i - 1).EstimatedAccumulatedBonusScene1)
                ds.Tables("BenefitDetails").Rows(i - 1).Item("Est_terminal6_1") = Math.Round(EBIOutputCA(i - 1).EstimatedTerminalBonus2)
                ds.Tables("BenefitDetails").Rows(i - 1).Item("Est_terminal10_1") = Math.Round(EBIOutputCA(i - 1).EstimatedTerminalBonus1)
                ds.Tables("BenefitDetails").Rows(i - 1).Item("Est_death_benefit6_1") = Math.Round(EBIOutputCA(i - 1).DeathBenefit6)
                ds.Tables("BenefitDetails").Rows(i - 1).Item("Est_death_benefit10_1") = Math.Round(EBIOutputCA(i - 1).DeathBenefit10)
                ds.Tables("BenefitDetails").Rows(i - 1).Item("Non_Guaranteed_Surrender6_1") = Math.Round(EBIOutputCA(i - 1).NonGuaranteedSurrenderValue2)
                ds.Tables("BenefitDetails").Rows(i - 1).Item("Non_Guaranteed_Surrender10_1") = Math.Round(EBIOutputCA(i - 1).NonGuaranteedSurrenderValue1)
                ' Columns from here on repeat the same summary figure in every year's row.
                ds.Tables("BenefitDetails").Rows(i - 1).Item("TotalGCB_1") = Math.Round(compareTotalPremiumCA)
                ds.Tables("BenefitDetails").Rows(i - 1).Item("Est_acc_rev6_1") = Math.Round(IRR2)
                ds.Tables("BenefitDetails").Rows(i - 1).Item("Est_acc_rev10_1") = Math.Round(IRR1)
                ds.Tables("BenefitDetails").Rows(i - 1).Item("Terminal_bonus6_1") = Math.Round(EBIOutputCA(EbiInput.Term - 1).EstimatedTerminalBonus2)
                ds.Tables("BenefitDetails").Rows(i - 1).Item("Terminal_bonus10_1") = Math.Round(EBIOutputCA(EbiInput.Term - 1).EstimatedTerminalBonus1)
                ds.Tables("BenefitDetails").Rows(i - 1).Item("ModalPremium_1") = Math.Round(modalPremiumCA)
                ds.Tables("BenefitDetails").Rows(i - 1).Item("ServiceTax_1") = Math.Round(ebiOutput.ServiceTax)
                ds.Tables("BenefitDetails").Rows(i - 1).Item("ServiceTax2_1") = Math.Round(ebiOutput.ServiceTax_US)
                ds.Tables("BenefitDetails").Rows(i - 1).Item("EduCess_1") = 0
                ds.Tables("BenefitDetails").Rows(i - 1).Item("EduCess2_1") = 0
                ds.Tables("BenefitDetails").Rows(i - 1).Item("PremiumInstallment_1") = Math.Round(ebiOutput.TotalFirstPremium)
                ds.Tables("BenefitDetails").Rows(i - 1).Item("PremiumInstallment2_1") = Math.Round(ebiOutput.TotalPremium)
                ' EBI_Generate reads these two maturity totals from row 0 to build lumpSum4 and
                ' lumpSum8.
                ds.Tables("BenefitDetails").Rows(i - 1).Item("EstimatedTotalMaturityBenefit10_1") = Math.Round(EBIOutputCA(EbiInput.Term - 1).EstimatedTerminalBonus2 + IRR1 + guaranteedCashBenefit)
                ds.Tables("BenefitDetails").Rows(i - 1).Item("EstimatedTotalMaturityBenefit6_1") = Math.Round(EBIOutputCA(EbiInput.Term - 1).EstimatedTerminalBonus1 + IRR2 + guaranteedCashBenefit)
            Next i
        Catch exp As Exception
            Throw exp
        End Try
    End Sub

    ''' <summary>
    ''' Copies the fields the savings projection needs into a fresh input object, using 10 as
    ''' saMultiple and 1 as premiumFrequency. It runs the macro calculator twice, with 8 and with 4,
    ''' to fill EbiOutput_8 and EbiOutput_4, which EBI_Generate reads at index 19.
    ''' </summary>
    Private Sub generateEBI_SavingsSuraksha(ByVal modalPremiumER As Double, ByVal EbiInput As TradInputParameter)
        Try
            Dim EbiInputSavingsSuraksha As New TradInputParameter
            EbiInputSavingsSuraksha.Age = EbiInput.Age
            EbiInputSavingsSuraksha.SumAssured = EbiInput.SumAssured
            EbiInputSavingsSuraksha.Term = EbiInput.Term
            EbiInputSavingsSuraksha.PremiumPaymentTerm = EbiInput.PremiumPaymentTerm
            EbiInputSavingsSuraksha.ModalPremium = modalPremiumER
            EbiInputSavingsSuraksha.PremiumPaymentFrequencyDesc = EbiInput.PremiumPaymentFrequencyDesc
            EbiInputSavingsSuraksha.salesChannel = EbiInput.salesChannel
            EbiInputSavingsSuraksha.FirstName = EbiInput.FirstName
            EbiInputSavingsSuraksha.LastName = EbiInput.LastName
            EbiInputSavingsSuraksha.Gender = EbiInput.Gender
            ' The annual premium equals the 30% share, since premiumFrequency is set to 1.
            EbiInputSavingsSuraksha.AnnualPremium = EbiInputSavingsSuraksha.ModalPremium
            EbiInputSavingsSuraksha.ServiceTaxNotApplicable = EbiInput.ServiceTaxNotApplicable
            EbiInputSavingsSuraksha.saMultiple = 10
            EbiInputSavingsSuraksha.premiumFrequency = 1
            ReDim EbiOutput_8(EbiInputSavingsSuraksha.Term - 1)
            ReDim EbiOutput_4(EbiInputSavingsSuraksha.Term - 1)
            Dim macroCalculator As New macro()
            EbiOutput_8 = macroCalculator.getMacroCalculation_SS(8, EbiInputSavingsSuraksha)
            EbiOutput_4 = macroCalculator.getMacroCalculation_SS(4, EbiInputSavingsSuraksha)
        Catch exp As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Empty illustration tables that EBI_Generate clones and fills (those of the traditional plans).
    ''' </summary>
    Function create_dataSet() As DataSet
        ' Each call returns what SaveProductRows.TradEbiTables gives, and EBI_Generate clones it,
        ' so only its schema is used.
        Return SaveProductRows.TradEbiTables()
    End Function
End Class
