' Builds a benefit illustration that sets a 15-year traditional plan beside a 10-year fund-linked
' plan computed by ULIPCalculation, for the same customer, using customer details, premiums and
' fund percentages taken from form fields. EBI_Generate fills one input object per plan and writes
' a single customer row into the EBIResponse table of a freshly cloned DataSet. It then runs
' generateEBI_CashAdvantage and after that the fund-linked calculation. generateEBI_CashAdvantage
' projects the traditional plan year by year from lookup tables and two projections, and appends
' one row per policy year to the BenefitDetails table of the same shared ds field. Both result
' arrays, the DataSet and both inputs then go to AssignValues, and the path it returns is opened
' by the shell.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class CashrichWealthSolution
    Inherits LAProducts.Product

#Region "cashadvantage"
    ''' <summary>
    ''' Depends on form fields (Age, Gender, FirstName, modalPremiumCA, modalPremiumWBII,
    ''' premiumFrequency and the text boxes) being set beforehand. It replaces the shared ds, so
    ''' tables filled by an earlier run are discarded. The traditional plan is computed before the
    ''' fund-linked one, and ds is complete before AssignValues reads it.
    ''' </summary>
    Public Overrides Sub EBI_Generate()
        Dim EbiInput_CA As New TradInputParameter
        Dim ebi_ulip_WBII As EBIParameters
        Dim EBIResult As System.Data.DataRow
        Dim ebiCA_out(), ebOutputULIP() As TraditionalOutputParameters
        Dim ULIPCalculation As ULIPCalculation

        ebi_ulip_WBII = New EBIParameters
        ds = New DataSet
        ' Clone copies only the template's table schema, so every table starts empty. The code
        ' below relies on that when it addresses the first added row as Rows(0), and when
        ' generateEBI_CashAdvantage addresses each year's row as Rows(policyYear - 1). The New
        ' DataSet on the previous line is replaced at once.
        ds = create_dataSet.Clone
        ' Convert.ToInt64 throws if the combo text is not a whole number, so the illustration
        ' stops before any table is filled.
        saMultiplier = Convert.ToInt64(cmbSaMult.Text)
        EbiInput_CA.saMultiple = saMultiplier
        ' The traditional plan is fixed at a 15-year term with 5 premium years. Its sum assured is
        ' the annual premium times the chosen multiple: a modal premium of 10,000 paid twice a
        ' year with multiple 10 gives 20,000 a year and 200,000.
        EbiInput_CA.Term = 15
        EbiInput_CA.Age = Age
        EbiInput_CA.PremiumPaymentTerm = 5
        EbiInput_CA.PremiumPaymentFrequencyDesc = TextBox1.Text.ToUpper()
        EbiInput_CA.ModalPremium = modalPremiumCA
        EbiInput_CA.AnnualPremium = modalPremiumCA * premiumFrequency
        EbiInput_CA.salesChannel = "Proprietary"
        EbiInput_CA.SumAssured = EbiInput_CA.AnnualPremium * saMultiplier
        EbiInput_CA.FirstName = FirstName
        EbiInput_CA.LastName = LastName
        EbiInput_CA.Gender = Gender
        EbiInput_CA.premiumFrequency = premiumFrequency


        ' The fund-linked plan uses fixed values: multiple 10, term 10 and 5 premium years, so its
        ' sum assured is ten times its annual premium. EbiInput_WBII is a field, not a local, so
        ' these values stay on the object after the call.
        EbiInput_WBII.saMultiple = 10
        EbiInput_WBII.Term = 10
        EbiInput_WBII.Age = Age
        EbiInput_WBII.PremiumPaymentTerm = 5
        EbiInput_WBII.PremiumPaymentFrequencyDesc = TextBox1.Text.ToUpper()
        EbiInput_WBII.ModalPremium = modalPremiumWBII

        EbiInput_WBII.AnnualPremium = modalPremiumWBII * premiumFrequency
        EbiInput_WBII.salesChannel = "Proprietary"
        EbiInput_WBII.SumAssured = EbiInput_WBII.AnnualPremium * 10
        EbiInput_WBII.FirstName = FirstName
        EbiInput_WBII.LastName = LastName
        EbiInput_WBII.Gender = Gender
        EbiInput_WBII.premiumFrequency = premiumFrequency
        EbiInput_WBII.MultiCapGrowthPCT = Convert.ToDouble(txtFRDGrowth.Text) / 100
        EbiInput_WBII.BluechipPCT = Convert.ToDouble(txtFRDMultiplier.Text) / 100
        EbiInput_WBII.OpportunityPCT = Convert.ToDouble(txtFRDRICH.Text) / 100
        EbiInput_WBII.MaximizerPCT = Convert.ToDouble(txtMaximiserV.Text) / 100
        EbiInput_WBII.MultiCapBalPCT = Convert.ToDouble(txtFRDBalance.Text) / 100
        EbiInput_WBII.IncomePCT = Convert.ToDouble(txtFRDProtecter.Text) / 100
        EbiInput_WBII.MoneyMarketPCT = Convert.ToDouble(txtFRDPreserver.Text) / 100

        ' Both branches set the spouse age to five years below Age, so the marital status value
        ' does not change the result.
        Select Case UCase(MaritalStatus)
            Case "MARRIED"
                EbiInput_CA.SpouseAge = Age - 5
            Case Else
                EbiInput_CA.SpouseAge = Age - 5
        End Select
        ' The row is added first and then filled through Rows(0), which is the new row only
        ' because the cloned table starts empty. PolicyTerm takes the fund-linked term (10), while
        ' Term_1 holds the traditional term (15).
        EBIResult = ds.Tables("EBIResponse").NewRow
        ds.Tables("EBIResponse").Rows.Add(EBIResult)
        With ds.Tables("EBIResponse")
            .Rows(0).Item("FirstName") = EbiInput_WBII.FirstName
            .Rows(0).Item("LastName") = EbiInput_WBII.LastName
            .Rows(0).Item("DateOfBirth") = Format(DateOfBirth, "dd-MMM-yyyy")
            .Rows(0).Item("ChildAge") = childAge
            .Rows(0).Item("PremiumPaymentMode") = EbiInput_WBII.PremiumPaymentFrequencyDesc
            .Rows(0).Item("Gender") = Gender
            .Rows(0).Item("PPT2") = 10
            .Rows(0).Item("PolicyTerm") = EbiInput_WBII.Term
            .Rows(0).Item("MaritalStatus") = MaritalStatus
            .Rows(0).Item("Age") = Age
            .Rows(0).Item("Staff") = False
            .Rows(0).Item("AgeProof") = 0
            .Rows(0).Item("Term_1") = 15
            .Rows(0).Item("ErrorCode") = "E00"
            .Rows(0).Item("ErrorMessage") = "Success"
        End With

        ' generateEBI_CashAdvantage works out its own annual premium as ModalPremium times
        ' premiumFrequency, so its figures come from those two fields rather than from
        ' AnnualPremium.
        EbiInput_CA.AnnualPremium = EbiInput_CA.ModalPremium

        ReDim ebiCA_out(EbiInput_CA.Term - 1)
        ReDim ebOutputULIP(EbiInput_CA.Term - 1)
        ' Returns one output per policy year (15 here) and, while doing so, appends the matching
        ' rows to the BenefitDetails table of ds.
        ebiCA_out = generateEBI_CashAdvantage(EbiInput_CA)

        Dim i As Integer
        ULIPCalculation = New ULIPCalculation
        ' Both yield arrays have one slot per fund-linked policy year and are passed as all zeros,
        ' so no year receives an extra addition or subtraction yield.
        Dim AdditionYield(EbiInput_WBII.Term - 1), SubtractionYield(EbiInput_WBII.Term - 1) As Double

        For i = 0 To EbiInput_WBII.Term - 1
            AdditionYield(i) = 0
            SubtractionYield(i) = 0
        Next
        ebOutputULIP = ULIPCalculation.generateEBIULIP("WB2", EbiInput_WBII, 8, 4, AdditionYield, SubtractionYield)

        ' AcceptChanges marks every added row as unchanged before the DataSet is handed to
        ' AssignValues.
        ds.AcceptChanges()
        Dim name As String
        ' The wait cursor covers the work in AssignValues. Process.Start then opens the returned
        ' path with the application registered for it, and the cursor is restored only after that
        ' call returns.
        Me.Cursor = Cursors.WaitCursor
        name = AssignValues(ds, ebOutputULIP, ebiCA_out, EbiInput_CA, EbiInput_WBII)
        System.Diagnostics.Process.Start(name)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reads EbiInput plus several form fields (Gender, Age, NoServiceTax, dblMode, gmb, iAge),
    ''' some of which it overwrites. It fills both the year array and the BenefitDetails rows of ds,
    ''' so ds must already hold that table, as EBI_Generate arranges. EbiInput.Term must be at least
    ''' 1 because element 0 receives the summary totals.
    ''' </summary>
    Function generateEBI_CashAdvantage(ByVal EbiInput As TradInputParameter) As TraditionalOutputParameters()
        Try
            Dim multipler As Double
            Dim guaranteedSurrenderValue10, durPctNGSV As Double
            Dim GuaranteedMaturityBenefit, NetGuaranteedMaturityBenefit, AnnualisedGuaranteedCashBenefit As Double
            Dim netAnnualisedCashBenefit As Double
            Dim GSV, EABCoompundMaturity As Double
            Dim CompoundedMaturity(), interestArray() As Double
            Dim sumPremium, totalGuaranteedCashBenefit As Double
            Dim rate10, rate6 As Double
            Dim reversionaryBonus10Array, reversionaryBonus6Array As Double
            Dim terminalBonus6, terminalBonus10 As Double
            Dim Mortality_10, Mortality_6 As Double
            Dim age6_10 As Integer
            Dim pt As Integer
            Dim modalPremium As Double
            Dim NGSV10_10, NGSV10_6, NGSV7_10, NGSV7_6 As Double
            Dim ebiParameters As EBIParameters
            Dim EbiOutput As TraditionalOutputParameters
            Dim EbiOutputArray() As TraditionalOutputParameters
            Dim policyYear As Integer
            Dim psType As Short
            Dim ptd As Integer
            Dim premPayYr As Integer

            modalPremium = EbiInput.ModalPremium
            EbiOutput = New TraditionalOutputParameters
            ReDim EbiOutputArray(EbiInput.Term - 1)
            sumPremium = 0
            totalGuaranteedCashBenefit = 0
            rate10 = 0.034
            rate6 = 0.0
            reversionaryBonus10Array = 0
            reversionaryBonus6Array = 0
            ebiParameters = New EBIParameters

            ' premPayYr is the column of the guaranteed-benefit table: 5 premium years give 1, 7
            ' give 2, and any other term gives 3.
            Select Case EbiInput.PremiumPaymentTerm
                Case "5"
                    premPayYr = 1
                Case "7"
                    premPayYr = 2
                Case Else
                    premPayYr = 3
            End Select


            ' Female ages are taken two years lower for table lookups, so a 32-year-old woman
            ' reads the row for 30. This uses the form's Age and Gender, not EbiInput.Age.
            If (Gender = "Male") Then
                age6_10 = Age
            Else
                age6_10 = Age - 2
            End If

            ' With multiple 7, the CADV_GMB6 table starts at age 45, so any younger age reads row
            ' 0. Otherwise the age itself is the CADV_GMB10 row, floored at 3, 1 or 0 for premium
            ' terms 5, 7 or any other. Example: a male aged 40 with multiple 10 and term 5 reads
            ' row 40, column 1.
            If EbiInput.saMultiple = 7 Then
                gmb = ebiParameters.getValueForDArray("CADV_GMB6", Math.Max(45, age6_10) - 45, premPayYr)
            Else
                gmb = ebiParameters.getValueForDArray("CADV_GMB10", IIf(EbiInput.PremiumPaymentTerm = 5, Math.Max(age6_10, 3), IIf(EbiInput.PremiumPaymentTerm = 7, Math.Max(age6_10, 1), Math.Max(age6_10, 0))), premPayYr)
            End If

            EbiOutput.AnnualPremium = modalPremium * EbiInput.premiumFrequency

            ' DeathBenefit is overwritten on the caller's input object and later feeds the death
            ' benefits and SumAssured_1. For example, 20,000 a year with multiple 10 gives
            ' 200,000.
            EbiInput.DeathBenefit = EbiOutput.AnnualPremium * EbiInput.saMultiple

            ' psType picks the surrender-factor scale below: ages under 45 use 0.45 to 0.75, and
            ' 45 and above use 0.40 to 0.65. It uses the unadjusted EbiInput.Age.
            If EbiInput.Age < 45 Then
                psType = 1
            Else
                psType = 2
            End If

            ' With NoServiceTax, both taxes and both premium totals are zero, not the bare
            ' premium. Otherwise the first pair adds 3.09% and the second pair 1.545%: a modal
            ' premium of 10,000 gives 309 and 10,309, then 154.5 and 10,154.5.
            If (NoServiceTax = True) Then
                EbiOutput.ServiceTax = 0.00
                EbiOutput.TotalFirstPremium = 0.0
            Else
                EbiOutput.ServiceTax = 0.0309 * modalPremium
                EbiOutput.TotalFirstPremium = EbiOutput.ServiceTax + modalPremium
            End If

            If (NoServiceTax = True) Then
                EbiOutput.ServiceTax_US = 0.0
                EbiOutput.TotalPremium = 0.0
            Else
                EbiOutput.ServiceTax_US = 0.01545 * modalPremium
                EbiOutput.TotalPremium = EbiOutput.ServiceTax_US + modalPremium
            End If

            ' Both projections are read at index policyYear for each year's death benefit and at
            ' index 0 for the terminal bonus, so each must have at least Term + 1 elements.
            interestArray = Projection_ASENDIF(EbiInput, 4)
            CompoundedMaturity = Projection_ASENDIF(EbiInput, 8)

            For policyYear = 1 To EbiInput.Term
                EbiOutputArray(policyYear - 1) = New TraditionalOutputParameters
                EbiOutputArray(policyYear - 1).Year = policyYear
                EbiOutputArray(policyYear - 1).Age = EbiInput.Age + policyYear - 1
                If policyYear <= EbiInput.PremiumPaymentTerm Then
                    EbiOutputArray(policyYear - 1).AnnualPremium = EbiOutput.AnnualPremium
                Else
                    EbiOutputArray(policyYear - 1).AnnualPremium = 0.0
                End If
                sumPremium = sumPremium + EbiOutputArray(policyYear - 1).AnnualPremium
                ' gmb is the same in every year, so the annualised benefit is identical on each
                ' pass and its last value is the one used after the loop. Example: an annual
                ' premium of 100,000, gmb 5,000 and dblMode 0 give 100,000 × 5,000 / 100,000 =
                ' 5,000.
                multipler = gmb

                AnnualisedGuaranteedCashBenefit = ((EbiOutput.AnnualPremium * multipler / (1 + dblMode)) / 100000)

                ' Each year after the premium term pays 11.5% of the annualised benefit, so 575 on
                ' 5,000. The running total of these payments is subtracted from the guaranteed
                ' surrender value.
                NetGuaranteedMaturityBenefit = 0.115

                netAnnualisedCashBenefit = AnnualisedGuaranteedCashBenefit * NetGuaranteedMaturityBenefit

                If policyYear > EbiInput.PremiumPaymentTerm Then
                    EbiOutputArray(policyYear - 1).AnnualPremium_US = netAnnualisedCashBenefit
                Else
                    EbiOutputArray(policyYear - 1).AnnualPremium_US = 0
                End If
                totalGuaranteedCashBenefit = totalGuaranteedCashBenefit + EbiOutputArray(policyYear - 1).AnnualPremium_US

                If policyYear = EbiInput.Term Then
                    EbiOutputArray(policyYear - 1).GuaranteeAddition = AnnualisedGuaranteedCashBenefit
                Else
                    EbiOutputArray(policyYear - 1).GuaranteeAddition = 0
                End If

                ' There is no guaranteed surrender value in year 1, nor in year 2 when premiums
                ' run 10 years. After that it is the year-band factor times premiums paid so far,
                ' less cash benefits already paid. For example, under 45 in year 6, with five
                ' premiums of 100,000 and one payment of 575: 0.65 × 500,000 − 575 = 324,425.
                If policyYear < 2 Then
                    EbiOutputArray(policyYear - 1).GuaranteedSurrenderValue1 = 0
                ElseIf policyYear < 3 And EbiInput.PremiumPaymentTerm = 10 Then
                    EbiOutputArray(policyYear - 1).GuaranteedSurrenderValue1 = 0
                Else
                    If psType = 1 Then
                        If policyYear = 1 Then
                            guaranteedSurrenderValue10 = 0
                        ElseIf (policyYear <= 3) Then
                            guaranteedSurrenderValue10 = 0.45
                        ElseIf (policyYear <= 5) Then
                            guaranteedSurrenderValue10 = 0.55
                        ElseIf (policyYear <= 7) Then
                            guaranteedSurrenderValue10 = 0.65
                        Else
                            guaranteedSurrenderValue10 = 0.75
                        End If
                    Else
                        If policyYear = 1 Then
                            guaranteedSurrenderValue10 = 0
                        ElseIf (policyYear <= 3) Then
                            guaranteedSurrenderValue10 = 0.4
                        ElseIf (policyYear <= 5) Then
                            guaranteedSurrenderValue10 = 0.5
                        ElseIf (policyYear <= 7) Then
                            guaranteedSurrenderValue10 = 0.6
                        Else
                            guaranteedSurrenderValue10 = 0.65
                        End If
                    End If
                    EbiOutputArray(policyYear - 1).GuaranteedSurrenderValue1 = guaranteedSurrenderValue10 * sumPremium - totalGuaranteedCashBenefit
                End If

                ' Scenario 1 compounds at 3.4% a year on the benefit plus the bonus accrued so
                ' far. Scenario 2's rate is zero, so its bonus stays 0. With a benefit of 5,000,
                ' year 1 gives 170 and year 2 gives 170 + 0.034 × 5,170 = 345.78.
                If policyYear = 1 Then
                    EbiOutputArray(policyYear - 1).EstimatedAccumulatedBonusScene1 = AnnualisedGuaranteedCashBenefit * rate10
                    EbiOutputArray(policyYear - 1).EstimatedAccumulatedBonusScene2 = AnnualisedGuaranteedCashBenefit * rate6

                Else
                    EbiOutputArray(policyYear - 1).EstimatedAccumulatedBonusScene1 = (rate10 * (AnnualisedGuaranteedCashBenefit + EbiOutputArray(policyYear - 2).EstimatedAccumulatedBonusScene1)) + EbiOutputArray(policyYear - 2).EstimatedAccumulatedBonusScene1
                    EbiOutputArray(policyYear - 1).EstimatedAccumulatedBonusScene2 = (rate6 * (AnnualisedGuaranteedCashBenefit + EbiOutputArray(policyYear - 2).EstimatedAccumulatedBonusScene2)) + EbiOutputArray(policyYear - 2).EstimatedAccumulatedBonusScene2
                End If

                ' These keep the largest accumulated bonus seen so far and feed the total maturity
                ' benefit after the loop.
                reversionaryBonus10Array = Math.Max(reversionaryBonus10Array, EbiOutputArray(policyYear - 1).EstimatedAccumulatedBonusScene1)
                reversionaryBonus6Array = Math.Max(reversionaryBonus6Array, EbiOutputArray(policyYear - 1).EstimatedAccumulatedBonusScene2)
                ' The terminal bonus appears only in the last year and is taken from element 0 of
                ' each projection.
                If policyYear = EbiInput.Term Then
                    terminalBonus10 = CompoundedMaturity(0)
                    terminalBonus6 = interestArray(0)

                    EbiOutputArray(policyYear - 1).EstimatedTerminalBonus1 = terminalBonus10
                    EbiOutputArray(policyYear - 1).EstimatedTerminalBonus2 = terminalBonus6
                Else
                    EbiOutputArray(policyYear - 1).EstimatedTerminalBonus1 = 0
                    EbiOutputArray(policyYear - 1).EstimatedTerminalBonus2 = 0
                End If

                ' The death benefit is the larger of 105% of premiums paid to date and the sum
                ' assured plus accrued bonus plus that year's projection value. For example, 105%
                ' of 300,000 is 315,000, which wins if the other side is lower.
                EbiOutputArray(policyYear - 1).DeathBenefit10 = Math.Max(1.05 * (sumPremium), EbiInput.DeathBenefit + EbiOutputArray(policyYear - 1).EstimatedAccumulatedBonusScene1 + CompoundedMaturity(policyYear))
                EbiOutputArray(policyYear - 1).DeathBenefit6 = Math.Max(1.05 * (sumPremium), EbiInput.DeathBenefit + EbiOutputArray(policyYear - 1).EstimatedAccumulatedBonusScene2 + interestArray(policyYear))

                If (Gender = "Male") Then
                    iAge = Age
                Else
                    iAge = Age - 2
                End If
                ' For multiple 10, the age floor depends on the premium term, as in the GMB
                ' lookup. For any other multiple, ages below 45 are raised to 45. iAge is a shared
                ' field and is recomputed each year.
                iAge = IIf(EbiInput.saMultiple = 10, IIf(EbiInput.PremiumPaymentTerm = 5, Math.Max(iAge, 3), IIf(EbiInput.PremiumPaymentTerm = 7, Math.Max(iAge, 1), Math.Max(iAge, 0))), Math.Max(iAge, 45))

                ' The cvfFactor rows hold one block per premium term, entered at iAge − 3, 52 +
                ' iAge − 1 and 106 + iAge, and the column is the years remaining (Term −
                ' policyYear). ptd uses the same offsets for multiple 10, or 0, 16 and 32 past age
                ' 45 otherwise. For a term other than 5, 7 or 10, both keep the previous year's
                ' values, or zero. Example: male 30, multiple 10, term 5, year 4 of 15 reads
                ' cvfFactor row 27, column 11.
                If EbiInput.PremiumPaymentTerm = 5 Then
                    durPctNGSV = ebiParameters.getValueForDArray("cvfFactor", iAge - 3, EbiInput.Term - policyYear)
                    ptd = IIf(EbiInput.saMultiple = 10, iAge - 3, iAge - 45)

                ElseIf EbiInput.PremiumPaymentTerm = 7 Then
                    durPctNGSV = ebiParameters.getValueForDArray("cvfFactor", 52 + iAge - 1, EbiInput.Term - policyYear)
                    ptd = IIf(EbiInput.saMultiple = 10, 52 + iAge - 1, iAge - 45 + 16)
                ElseIf EbiInput.PremiumPaymentTerm = 10 Then
                    durPctNGSV = ebiParameters.getValueForDArray("cvfFactor", iAge + 106, EbiInput.Term - policyYear)
                    ptd = IIf(EbiInput.saMultiple = 10, 106 + iAge, iAge - 45 + 32)
                End If

                ' All four NGSV tables are read at row ptd and column policyYear − 1 each year,
                ' although each result uses only the pair for its multiple.
                NGSV10_10 = ebiParameters.getValueForDArray("CADV_NGSV10_10", ptd, policyYear - 1)
                NGSV10_6 = ebiParameters.getValueForDArray("CADV_NGSV10_6", ptd, policyYear - 1)
                NGSV7_10 = ebiParameters.getValueForDArray("CADV_NGSV7_10", ptd, policyYear - 1)
                NGSV7_6 = ebiParameters.getValueForDArray("CADV_NGSV7_6", ptd, policyYear - 1)

                ' The non-guaranteed surrender value is zero in the same early years as the
                ' guaranteed one. Through year 5 it adds durPctNGSV times the scenario bonus to
                ' the guaranteed value. From year 6 it is the table value per 1,000 of annual
                ' premium, for example 800 × 100,000 / 1,000 = 80,000. IIf evaluates every branch,
                ' so all operands are computed even when unused.
                EbiOutputArray(policyYear - 1).NonGuaranteedSurrenderValue1 = IIf(policyYear < 2 Or (EbiInput.PremiumPaymentTerm = 10 And policyYear < 3), 0, IIf(policyYear <= 5, EbiOutputArray(policyYear - 1).GuaranteedSurrenderValue1 + (durPctNGSV * EbiOutputArray(policyYear - 1).EstimatedAccumulatedBonusScene1), (IIf(EbiInput.saMultiple = 10, NGSV10_10, NGSV7_10) * EbiOutput.AnnualPremium) / 1000))

                EbiOutputArray(policyYear - 1).NonGuaranteedSurrenderValue2 = IIf(policyYear < 2 Or (EbiInput.PremiumPaymentTerm = 10 And policyYear < 3), 0, IIf(policyYear <= 5, EbiOutputArray(policyYear - 1).GuaranteedSurrenderValue1 + (durPctNGSV * EbiOutputArray(policyYear - 1).EstimatedAccumulatedBonusScene2), (IIf(EbiInput.saMultiple = 10, NGSV10_6, NGSV7_6) * EbiOutput.AnnualPremium) / 1000))

            Next

            ' Only element 0 carries the rounded policy-level figures. The total maturity benefit
            ' is the last year's terminal bonus plus the largest accumulated bonus plus the
            ' annualised benefit.
            EbiOutputArray(0).ServiceTax = System.Math.Round(EbiOutput.ServiceTax)
            EbiOutputArray(0).ServiceTax_US = System.Math.Round(EbiOutput.ServiceTax_US)
            EbiOutputArray(0).TotalFirstPremium = System.Math.Round(EbiOutput.TotalFirstPremium)
            EbiOutputArray(0).TotalPremium = System.Math.Round(EbiOutput.TotalPremium)
            EbiOutputArray(0).TotalMaturityBenefit1 = System.Math.Round(EbiOutputArray(EbiInput.Term - 1).EstimatedTerminalBonus1 + reversionaryBonus10Array + AnnualisedGuaranteedCashBenefit)
            EbiOutputArray(0).TotalMaturityBenefit2 = System.Math.Round(EbiOutputArray(EbiInput.Term - 1).EstimatedTerminalBonus2 + reversionaryBonus6Array + AnnualisedGuaranteedCashBenefit)

            ' This pass runs after the totals above are stored, so those totals come from the
            ' values as they were before Round.
            For Each item As TraditionalOutputParameters In EbiOutputArray
                item.Round()
            Next

            ' Each year appends one row and fills it as Rows(policyYear − 1), which matches only
            ' while BenefitDetails started empty. Surrender values show 0 in the final year. The
            ' policy-level figures (totals, taxes and maturity benefits) repeat on every row.
            For policyYear = 1 To EbiInput.Term
                Dim Row As DataRow
                With ds.Tables("BenefitDetails")
                    Row = ds.Tables("BenefitDetails").NewRow
                    ds.Tables("BenefitDetails").Rows.Add(Row)
                    .Rows(policyYear - 1).Item("AnnualPremium_1") = Math.Round(EbiOutputArray(policyYear - 1).AnnualPremium)
                    .Rows(policyYear - 1).Item("PremiumPaymentTerm") = Math.Round(EbiInput.PremiumPaymentTerm)
                    .Rows(policyYear - 1).Item("SumAssured_1") = Math.Round(EbiInput.DeathBenefit)
                    .Rows(policyYear - 1).Item("AnnualisedGuaranteedCashBenefit_1") = Math.Round(netAnnualisedCashBenefit)
                    .Rows(policyYear - 1).Item("MonthlyGuaranteedCashBenefit_1") = Math.Round(netAnnualisedCashBenefit / 12)
                    .Rows(policyYear - 1).Item("GuaranteedMaturityBenefit_1") = Math.Round(AnnualisedGuaranteedCashBenefit)
                    .Rows(policyYear - 1).Item("GuaranteedSurrenderValue_1") = IIf(policyYear = EbiInput.Term, 0, Math.Round(EbiOutputArray(policyYear - 1).GuaranteedSurrenderValue1))
                    .Rows(policyYear - 1).Item("Est_acc_reversionary6_1") = Math.Round(EbiOutputArray(policyYear - 1).EstimatedAccumulatedBonusScene2)
                    .Rows(policyYear - 1).Item("Est_acc_reversionary10_1") = Math.Round(EbiOutputArray(policyYear - 1).EstimatedAccumulatedBonusScene1)
                    .Rows(policyYear - 1).Item("Est_terminal6_1") = Math.Round(EbiOutputArray(policyYear - 1).EstimatedTerminalBonus2)
                    .Rows(policyYear - 1).Item("Est_terminal10_1") = Math.Round(EbiOutputArray(policyYear - 1).EstimatedTerminalBonus1)
                    .Rows(policyYear - 1).Item("Est_death_benefit6_1") = Math.Round(EbiOutputArray(policyYear - 1).DeathBenefit6)
                    .Rows(policyYear - 1).Item("Est_death_benefit10_1") = Math.Round(EbiOutputArray(policyYear - 1).DeathBenefit10)
                    .Rows(policyYear - 1).Item("Non_Guaranteed_Surrender6_1") = IIf(policyYear = EbiInput.Term, 0, Math.Round(EbiOutputArray(policyYear - 1).NonGuaranteedSurrenderValue2))
                    .Rows(policyYear - 1).Item("Non_Guaranteed_Surrender10_1") = IIf(policyYear = EbiInput.Term, 0, Math.Round(EbiOutputArray(policyYear - 1).NonGuaranteedSurrenderValue1))
                    .Rows(policyYear - 1).Item("TotalGCB_1") = Math.Round(totalGuaranteedCashBenefit)

                    .Rows(policyYear - 1).Item("Est_acc_rev6_1") = Math.Round(reversionaryBonus6Array)
                    .Rows(policyYear - 1).Item("Est_acc_rev10_1") = Math.Round(reversionaryBonus10Array)
                    .Rows(policyYear - 1).Item("Terminal_bonus6_1") = Math.Round(EbiOutputArray(EbiInput.Term - 1).EstimatedTerminalBonus2)
                    .Rows(policyYear - 1).Item("Terminal_bonus10_1") = Math.Round(EbiOutputArray(EbiInput.Term - 1).EstimatedTerminalBonus1)
                    ' ModalPremium_1 comes from the form's modalPremiumCA, not from EbiInput.
                    .Rows(policyYear - 1).Item("ModalPremium_1") = Math.Round(modalPremiumCA)
                    .Rows(policyYear - 1).Item("ServiceTax_1") = Math.Round(EbiOutput.ServiceTax)
                    .Rows(policyYear - 1).Item("ServiceTax2_1") = Math.Round(EbiOutput.ServiceTax_US)
                    .Rows(policyYear - 1).Item("EduCess_1") = 0
                    .Rows(policyYear - 1).Item("EduCess2_1") = 0
                    .Rows(policyYear - 1).Item("PremiumInstallment_1") = Math.Round(EbiOutput.TotalFirstPremium)
                    .Rows(policyYear - 1).Item("PremiumInstallment2_1") = Math.Round(EbiOutput.TotalPremium)
                    .Rows(policyYear - 1).Item("EstimatedTotalMaturityBenefit10_1") = Math.Round(EbiOutputArray(EbiInput.Term - 1).EstimatedTerminalBonus1 + reversionaryBonus10Array + AnnualisedGuaranteedCashBenefit)
                    .Rows(policyYear - 1).Item("EstimatedTotalMaturityBenefit6_1") = Math.Round(EbiOutputArray(EbiInput.Term - 1).EstimatedTerminalBonus2 + reversionaryBonus6Array + AnnualisedGuaranteedCashBenefit)
                End With
            Next

            Return EbiOutputArray
        Catch ex As Exception
            ' Any failure is passed on to the caller, so EBI_Generate never reaches AssignValues.
            ' Rows already appended stay in ds.
            Throw ex
        End Try

    End Function
#End Region

#Region "Designer Control"

#End Region

    ''' <summary>
    ''' Empty illustration tables that EBI_Generate clones and fills (those of the traditional plans).
    ''' </summary>
    Function create_dataSet() As DataSet
        ' EBI_Generate clones this result, so only its table schema is used, not any rows it
        ' holds.
        Return SaveProductRows.TradEbiTables()
    End Function
End Class
