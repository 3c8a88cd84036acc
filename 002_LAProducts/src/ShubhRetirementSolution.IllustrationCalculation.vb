' Projects a retirement policy illustration month by month and writes it to report tables.
' GenerateEBI rolls a fund forward through twelve months per policy year under two growth factors
' (scene 1 and scene 2) plus two tax-free yield series, then folds each year's months into one
' yearly record. GetShubh_Annuity returns its results through the four Growth…Annuity… fields, so
' they are zeroed before each of its three calls and read right after it. Output goes to the
' InvestmentReturn2, PremiumSummary2 and ComboSummary tables of ds; ComboSummary also reads
' PremiumSummary1 and InvestmentReturn1, which must already hold a row.
Partial Public Class ShubhRetirementSolution
    Inherits Product

#Region "Methods"

#Region "Private Methods"

    ''' <summary>
    ''' Runs in a fixed order: the monthly projection and yearly roll-up, then the joint-life
    ''' annuity factors, the final-year annuity and the optional yield, then table output. Besides
    ''' EbiInput it reads form controls (the investment option combo and the spouse age and term
    ''' text boxes) and the Gender and Age properties, so the form must be filled before the call.
    ''' InvestmentReturn2 rows are addressed by year index, so that table must be empty on entry. In
    ''' every table written here, columns ending in 10 take scene 1 and columns ending in 6 take
    ''' scene 2.
    ''' </summary>
    Private Sub GenerateEBI()

        ' Annuity factors from the SR_Tied_8 and SR_Tied_4 lookups; the same pair is passed to all
        ' three GetShubh_Annuity calls.
        Dim dblFactor8 As Double
        Dim dblFactor4 As Double
        ' Column index for the SR_Tied lookups: an age at vesting, floored at 45.
        Dim intJoinLife As Integer

        '=============================== VariableDeclaration ==============================
        Dim dblMinDeadTerm As Double
        ' Annualised IRR percentages; they stay 0 and are still written to PremiumSummary2 when
        ' RequiredYield is off.
        Dim dblYieldScene1 As Double
        Dim dblYieldScene2 As Double
        ' One yearly record per policy year, where element year-1 holds year `year`; it is the
        ' source for every InvestmentReturn2 row.
        Dim arrObjShubhRetirementParams(EbiInput.Term - 1) As EBIOutputParameters
        ' Month grid indexed (year-1, month); the month dimension runs 0..12 but only 1..12 are
        ' filled, so element 0 is never assigned.
        Dim arrObjYearOutput(EbiInput.Term - 1, 12) As EBIOutputParameters
        ' Holds Term*12+1 cash flows for IRR: slots 0..Term*12-1 carry each month's premium as a
        ' negative, and the last slot, Term*12, takes the final fund value as the single inflow.
        Dim arrMonthNetCash((EbiInput.Term * 12)) As Double
        Dim arrObjMonthOutput(EbiInput.Term - 1, 5) As Double

        ' Despite the name this holds the yearly premium total, the modal premium times the number
        ' of payments a year.
        Dim dblMonthlyPremium As Double
        ' Assigned only in years 1 to 5; from year 6 the monthly allocation charge is no longer
        ' computed from it.
        Dim dblPremiumAllocationRate As Double = 0
        Dim dblServiceTaxRate As Double
        ' 0 or 1; every tax term multiplies by it, so when service tax does not apply each (1 +
        ' rate × multiplier) factor becomes exactly 1 and every tax amount becomes 0.
        Dim sngServiceTaxMultiplication As Single
        ' Monthly growth multiplier for scene 1 and its yield series; dblFundManagementChargeRate
        ' plays the same part for scene 2.
        Dim dblGuranteedFMC As Double
        Dim dblFundManagementChargeRate As Double
        Dim dblAdminChargeRate As Double
        Dim dblLoyaltyChargeRate As Double
        Dim dblPolicyAdminChargeRate As Double
        ' Chosen per year from the sales channel and the policy year; it is applied to the yearly
        ' premium for agent commission.
        Dim dblCommissionRate As Double

        Dim strInvestmentOption As String
        Dim intCounter As Integer
        Dim intMonthCounter As Integer
        Dim intAgeDiff As Integer
        Dim intCol As Integer
        Dim intCol1 As Integer

        ' Factor read from SR_GSVFactor for each year; it scales PremiumPaymentTerm × yearly
        ' premium into GCScene1 and GCScene2.
        Dim dblFactor As Double

        '======================== (1) Code Start Variable Declaration ==========================
        Dim dblYearSumFV1 As Double
        Dim dblYearSumFV2 As Double
        Dim dblYearSumFVYield1 As Double
        Dim dblYearSumFVYield2 As Double

        ' Multiplier on premiums paid so far that gives the monthly death benefit.
        Dim dblDeathRiskBand As Double
        ' Rounded vesting amount, factor × premium term × yearly premium, published as
        ' AssuredBenefit.
        Dim dblTotalAmountAtVestingScene As Double

        ' Factor from the SR_AgreCong lookup for the final year; it is also published ×100 as
        ' AssuredBenefitfactor.
        Dim dblTotalFMC As Double                       ' AgreCong
        Dim intRowTotalFMC As Integer                   ' AgreCong

        Dim dblPerAnnualGuranteeChargeonCorpus As Double

        Dim intRowDeathBenefitMultiple As Integer

        '======================== (1) Code End Variable Declaration ==========================
        '======================================================================================

        dblServiceTaxRate = 0.1236
        ' Fixed monthly rates used throughout the projection; each rate that carries tax is
        ' applied as rate × (1 + dblServiceTaxRate × sngServiceTaxMultiplication).
        dblFundManagementChargeRate = 0.0032737397821989145
        dblGuranteedFMC = 0.00643403011000343
        dblAdminChargeRate = 0.0011243882066516164
        dblPerAnnualGuranteeChargeonCorpus = 0.0004166666666666667

        ' Defaults in case the frequency matches no case below.
        dblMonthlyPremium = 0
        strInvestmentOption = ""

        Try
            ' Turns every tax term on or off at once.
            If ServiceTaxNotApplicable Then
                sngServiceTaxMultiplication = 0
            Else
                sngServiceTaxMultiplication = 1
            End If
            ' Frequency 0 pays once a year, 1 twice and 2 every month; for example a modal premium
            ' of 5,000 at frequency 2 gives 60,000 a year. Any other value leaves the premium at
            ' 0.
            Select Case EbiInput.PremiumPaymentFrequency
                Case 0
                    dblMonthlyPremium = EbiInput.ModalPremium
                Case 1
                    dblMonthlyPremium = EbiInput.ModalPremium * 2
                Case 2
                    dblMonthlyPremium = EbiInput.ModalPremium * 12
            End Select

            ' Upper-cased so it matches the upper-cased literals in the risk-band and row-offset
            ' tests; it requires a selected item.
            strInvestmentOption = cmbInvesmentOption.SelectedItem.ToUpper()
            ' Main loop, one pass per policy year. After it ends intCounter is Term+1, which the
            ' code after the loop relies on.
            For intCounter = 1 To EbiInput.Term
                arrObjShubhRetirementParams(intCounter - 1) = New EBIOutputParameters
                Dim objYearOutput As New EBIOutputParameters
                ' The scene totals restart every year; the yield totals are cleared only after
                ' their month-12 use.
                dblYearSumFV1 = 0
                dblYearSumFV2 = 0

                ' Year 10 uses the higher loyalty rate; from year 11 on the lower one applies.
                If intCounter = 10 Then
                    dblLoyaltyChargeRate = 0.02
                Else
                    dblLoyaltyChargeRate = 0.005
                End If

                '==================== (3) Code Start Assign Year and Age value  , LoyaltyAdditionRate=================
                arrObjShubhRetirementParams(intCounter - 1).Year = intCounter
                ' Age in year n is entry age + n - 1; for example entry age 40 gives age 44 in
                ' year 5.
                arrObjShubhRetirementParams(intCounter - 1).Age = intCounter + EbiInput.Age - 1

                ' The admin rate falls once premiums stop, which lowers the monthly charge for the
                ' rest of the term.
                If intCounter <= EbiInput.PremiumPaymentTerm Then
                    dblPolicyAdminChargeRate = 0.003
                Else
                    dblPolicyAdminChargeRate = 0.001
                End If

                ' Years after the premium term keep the default premium of the new record, so the
                ' cumulative premium stays flat in those years.
                If intCounter <= EbiInput.PremiumPaymentTerm Then
                    arrObjShubhRetirementParams(intCounter - 1).AnnualPremium = dblMonthlyPremium
                End If
                ' For monthly payers the allocation rate drops from year 3; for annual and
                ' half-yearly payers it stays the same for all five years.
                If intCounter <= 5 Then
                    If EbiInput.PremiumPaymentFrequency = 0 OrElse EbiInput.PremiumPaymentFrequency = 1 Then
                        dblPremiumAllocationRate = 0.03

                    ElseIf EbiInput.PremiumPaymentFrequency = 2 Then
                        If intCounter <= 2 Then
                            dblPremiumAllocationRate = 0.03
                        Else
                            dblPremiumAllocationRate = 0.02
                        End If

                    End If
                End If


                '==================== (3) Code End Assign Year and Age value  , LoyaltyAdditionRate======================
                '===========================================================================================================


                '==================== (4) Code Start Monthly Premium allocation to arrObjMonthOutput Array ================

                For intMonthCounter = 1 To 12


                    ' Each month gets its own record so that later months and the next year can
                    ' read its closing Final_FV values.
                    arrObjYearOutput(intCounter - 1, intMonthCounter) = New EBIOutputParameters

                    If intCounter <= EbiInput.PremiumPaymentTerm Then
                        ' Premium falls due in month 1 for annual payers, in months 1 and 7 for
                        ' half-yearly payers and in every month for monthly payers, and only
                        ' within the premium term.
                        If intMonthCounter = 1 OrElse (EbiInput.PremiumPaymentFrequency = 1 AndAlso intMonthCounter = 7) OrElse EbiInput.PremiumPaymentFrequency = 2 Then
                            arrObjYearOutput(intCounter - 1, intMonthCounter).ModalPremium = EbiInput.ModalPremium
                        Else
                            arrObjYearOutput(intCounter - 1, intMonthCounter).ModalPremium = 0
                        End If
                    Else
                        arrObjYearOutput(intCounter - 1, intMonthCounter).ModalPremium = 0
                    End If

                    If intCounter < 6 Then
                        arrObjYearOutput(intCounter - 1, intMonthCounter).PremiumAllocationCharge = arrObjYearOutput(intCounter - 1, intMonthCounter).ModalPremium * dblPremiumAllocationRate
                    Else
                        arrObjShubhRetirementParams(intCounter - 1).PremiumAllocationCharge = 0
                    End If
                    objYearOutput.PremiumAllocationCharge = objYearOutput.PremiumAllocationCharge + arrObjYearOutput(intCounter - 1, intMonthCounter).PremiumAllocationCharge

                    ' Net invested amount after the allocation charge and its tax; the yield
                    ' series in the next line leaves out tax.
                    arrObjYearOutput(intCounter - 1, intMonthCounter).AmountAvailableForInvestment = arrObjYearOutput(intCounter - 1, intMonthCounter).ModalPremium - (arrObjYearOutput(intCounter - 1, intMonthCounter).PremiumAllocationCharge * (1 + (dblServiceTaxRate * sngServiceTaxMultiplication)))

                    arrObjYearOutput(intCounter - 1, intMonthCounter).AmountAvailableForInvestmentYeild = arrObjYearOutput(intCounter - 1, intMonthCounter).ModalPremium - arrObjYearOutput(intCounter - 1, intMonthCounter).PremiumAllocationCharge

                    ' Capped at 500 a month: 60,000 × 0.003 = 180, but 200,000 × 0.003 = 600,
                    ' which becomes 500. The same charge is taken in every month of the year.
                    arrObjYearOutput(intCounter - 1, intMonthCounter).PolicyAdminCharge = System.Math.Min(500, dblMonthlyPremium * dblPolicyAdminChargeRate)
                    objYearOutput.PolicyAdminCharge = objYearOutput.PolicyAdminCharge + arrObjYearOutput(intCounter - 1, intMonthCounter).PolicyAdminCharge


                    'Fund Bal Value IN Secene 1 Fund Bal Value IN Secene 2
                    If intCounter = 1 AndAlso intMonthCounter = 1 Then
                        ' The very first month has no opening balance, so the fund starts from
                        ' this month's net amount less the admin charge with tax.
                        arrObjYearOutput(intCounter - 1, intMonthCounter).FundBalValueScene1 = arrObjYearOutput(intCounter - 1, intMonthCounter).AmountAvailableForInvestment - (arrObjYearOutput(intCounter - 1, intMonthCounter).PolicyAdminCharge * (1 + (dblServiceTaxRate * sngServiceTaxMultiplication)))

                        arrObjYearOutput(intCounter - 1, intMonthCounter).FundBalValueScene2 = arrObjYearOutput(intCounter - 1, intMonthCounter).AmountAvailableForInvestment - (arrObjYearOutput(intCounter - 1, intMonthCounter).PolicyAdminCharge * (1 + (dblServiceTaxRate * sngServiceTaxMultiplication)))

                        'Fund Value for Yield in Scheme 1 & 2
                        arrObjYearOutput(intCounter - 1, intMonthCounter).FundValueForYieldScene1 = arrObjYearOutput(intCounter - 1, intMonthCounter).AmountAvailableForInvestmentYeild - arrObjYearOutput(intCounter - 1, intMonthCounter).PolicyAdminCharge
                        arrObjYearOutput(intCounter - 1, intMonthCounter).FundValueForYieldScene2 = arrObjYearOutput(intCounter - 1, intMonthCounter).AmountAvailableForInvestmentYeild - arrObjYearOutput(intCounter - 1, intMonthCounter).PolicyAdminCharge
                    Else
                        ' Month 1 of later years opens from month 12 of the previous year; every
                        ' other month opens from the month before, so months must be filled in
                        ' order.
                        If intMonthCounter = 1 Then
                            arrObjYearOutput(intCounter - 1, intMonthCounter).FundBalValueScene1 = arrObjYearOutput(intCounter - 1, intMonthCounter).AmountAvailableForInvestment - arrObjYearOutput(intCounter - 1, intMonthCounter).PolicyAdminCharge * (1 + dblServiceTaxRate * sngServiceTaxMultiplication) + arrObjYearOutput(intCounter - 2, 12).Final_FV1
                            arrObjYearOutput(intCounter - 1, intMonthCounter).FundBalValueScene2 = arrObjYearOutput(intCounter - 1, intMonthCounter).AmountAvailableForInvestment - arrObjYearOutput(intCounter - 1, intMonthCounter).PolicyAdminCharge * (1 + dblServiceTaxRate * sngServiceTaxMultiplication) + arrObjYearOutput(intCounter - 2, 12).Final_FV2

                            arrObjYearOutput(intCounter - 1, intMonthCounter).FundValueForYieldScene1 = arrObjYearOutput(intCounter - 1, intMonthCounter).AmountAvailableForInvestmentYeild - arrObjYearOutput(intCounter - 1, intMonthCounter).PolicyAdminCharge + arrObjYearOutput(intCounter - 2, 12).Final_FVYield1
                            arrObjYearOutput(intCounter - 1, intMonthCounter).FundValueForYieldScene2 = arrObjYearOutput(intCounter - 1, intMonthCounter).AmountAvailableForInvestmentYeild - arrObjYearOutput(intCounter - 1, intMonthCounter).PolicyAdminCharge + arrObjYearOutput(intCounter - 2, 12).Final_FVYield2
                        Else
                            arrObjYearOutput(intCounter - 1, intMonthCounter).FundBalValueScene1 = arrObjYearOutput(intCounter - 1, intMonthCounter).AmountAvailableForInvestment - arrObjYearOutput(intCounter - 1, intMonthCounter).PolicyAdminCharge * (1 + dblServiceTaxRate * sngServiceTaxMultiplication) + arrObjYearOutput(intCounter - 1, intMonthCounter - 1).Final_FV1
                            arrObjYearOutput(intCounter - 1, intMonthCounter).FundBalValueScene2 = arrObjYearOutput(intCounter - 1, intMonthCounter).AmountAvailableForInvestment - arrObjYearOutput(intCounter - 1, intMonthCounter).PolicyAdminCharge * (1 + dblServiceTaxRate * sngServiceTaxMultiplication) + arrObjYearOutput(intCounter - 1, intMonthCounter - 1).Final_FV2

                            arrObjYearOutput(intCounter - 1, intMonthCounter).FundValueForYieldScene1 = arrObjYearOutput(intCounter - 1, intMonthCounter).AmountAvailableForInvestmentYeild - arrObjYearOutput(intCounter - 1, intMonthCounter).PolicyAdminCharge + arrObjYearOutput(intCounter - 1, intMonthCounter - 1).Final_FVYield1
                            arrObjYearOutput(intCounter - 1, intMonthCounter).FundValueForYieldScene2 = arrObjYearOutput(intCounter - 1, intMonthCounter).AmountAvailableForInvestmentYeild - arrObjYearOutput(intCounter - 1, intMonthCounter).PolicyAdminCharge + arrObjYearOutput(intCounter - 1, intMonthCounter - 1).Final_FVYield2
                        End If
                    End If

                    ' Charge on the grown balance; scene 1 grows by dblGuranteedFMC and scene 2 by
                    ' dblFundManagementChargeRate, the same factors used in the closing value
                    ' below.
                    arrObjYearOutput(intCounter - 1, intMonthCounter).FundManagementChargeScene1 = arrObjYearOutput(intCounter - 1, intMonthCounter).FundBalValueScene1 * (1 + dblGuranteedFMC) * dblAdminChargeRate
                    arrObjYearOutput(intCounter - 1, intMonthCounter).FundManagementChargeScene2 = arrObjYearOutput(intCounter - 1, intMonthCounter).FundBalValueScene2 * (1 + dblFundManagementChargeRate) * dblAdminChargeRate

                    objYearOutput.FundManagementChargeScene1 = objYearOutput.FundManagementChargeScene1 + arrObjYearOutput(intCounter - 1, intMonthCounter).FundManagementChargeScene1
                    objYearOutput.FundManagementChargeScene2 = objYearOutput.FundManagementChargeScene2 + arrObjYearOutput(intCounter - 1, intMonthCounter).FundManagementChargeScene2

                    ' Guarantee charge on the same grown balance; it is summed for the year and
                    ' deducted with tax in TotalFVBeforeLA.
                    arrObjYearOutput(intCounter - 1, intMonthCounter).GuranteedChargeScene1 = arrObjYearOutput(intCounter - 1, intMonthCounter).FundBalValueScene1 * (1 + dblGuranteedFMC) * dblPerAnnualGuranteeChargeonCorpus
                    arrObjYearOutput(intCounter - 1, intMonthCounter).GuranteedChargeScene2 = arrObjYearOutput(intCounter - 1, intMonthCounter).FundBalValueScene2 * (1 + dblFundManagementChargeRate) * dblPerAnnualGuranteeChargeonCorpus

                    objYearOutput.GuranteedChargeScene1 = objYearOutput.GuranteedChargeScene1 + arrObjYearOutput(intCounter - 1, intMonthCounter).GuranteedChargeScene1
                    objYearOutput.GuranteedChargeScene2 = objYearOutput.GuranteedChargeScene2 + arrObjYearOutput(intCounter - 1, intMonthCounter).GuranteedChargeScene2

                    '================================= Calculate Servise Tax Scheme 1 =================================
                    arrObjYearOutput(intCounter - 1, intMonthCounter).TotalTaxOnFMCScene1 = (arrObjYearOutput(intCounter - 1, intMonthCounter).PremiumAllocationCharge + arrObjYearOutput(intCounter - 1, intMonthCounter).PolicyAdminCharge + arrObjYearOutput(intCounter - 1, intMonthCounter).FundManagementChargeScene1 + arrObjYearOutput(intCounter - 1, intMonthCounter).GuranteedChargeScene1) * dblServiceTaxRate * sngServiceTaxMultiplication

                    arrObjYearOutput(intCounter - 1, intMonthCounter).TotalTaxOnFMCScene2 = (arrObjYearOutput(intCounter - 1, intMonthCounter).PremiumAllocationCharge + arrObjYearOutput(intCounter - 1, intMonthCounter).PolicyAdminCharge + arrObjYearOutput(intCounter - 1, intMonthCounter).FundManagementChargeScene2 + arrObjYearOutput(intCounter - 1, intMonthCounter).GuranteedChargeScene2) * dblServiceTaxRate * sngServiceTaxMultiplication

                    ' The monthly tax on all charges is added to the year total that becomes
                    ' Servicetax1 and Servicetax2.
                    objYearOutput.TotalTaxOnFMCScene1 = objYearOutput.TotalTaxOnFMCScene1 + arrObjYearOutput(intCounter - 1, intMonthCounter).TotalTaxOnFMCScene1
                    objYearOutput.TotalTaxOnFMCScene2 = objYearOutput.TotalTaxOnFMCScene2 + arrObjYearOutput(intCounter - 1, intMonthCounter).TotalTaxOnFMCScene2

                    ' Closing value before loyalty: grown balance × (1 - admin rate with tax) less
                    ' the guarantee charge with tax.
                    arrObjYearOutput(intCounter - 1, intMonthCounter).TotalFVBeforeLAScene1 = arrObjYearOutput(intCounter - 1, intMonthCounter).FundBalValueScene1 * (1 + dblGuranteedFMC) * (1 - dblAdminChargeRate * (1 + dblServiceTaxRate * sngServiceTaxMultiplication)) - arrObjYearOutput(intCounter - 1, intMonthCounter).GuranteedChargeScene1 * (1 + dblServiceTaxRate * sngServiceTaxMultiplication)

                    arrObjYearOutput(intCounter - 1, intMonthCounter).TotalFVBeforeLAScene2 = arrObjYearOutput(intCounter - 1, intMonthCounter).FundBalValueScene2 * (1 + dblFundManagementChargeRate) * (1 - dblAdminChargeRate * (1 + dblServiceTaxRate * sngServiceTaxMultiplication)) - arrObjYearOutput(intCounter - 1, intMonthCounter).GuranteedChargeScene2 * (1 + dblServiceTaxRate * sngServiceTaxMultiplication)


                    ' The yield series grows at the same factors but deducts neither tax nor
                    ' guarantee charge, so it feeds only the IRR.
                    arrObjYearOutput(intCounter - 1, intMonthCounter).TotalFVBeforeLAYield1 = arrObjYearOutput(intCounter - 1, intMonthCounter).FundValueForYieldScene1 * (1 + dblGuranteedFMC) * (1 - dblAdminChargeRate)
                    arrObjYearOutput(intCounter - 1, intMonthCounter).TotalFVBeforeLAYield2 = arrObjYearOutput(intCounter - 1, intMonthCounter).FundValueForYieldScene2 * (1 + dblFundManagementChargeRate) * (1 - dblAdminChargeRate)


                    ' No loyalty addition before year 10; from then on it is paid once a year, in
                    ' month 12.
                    If intCounter < 10 Then
                        arrObjYearOutput(intCounter - 1, intMonthCounter).LoyaltyAdditionScene1 = 0
                        arrObjYearOutput(intCounter - 1, intMonthCounter).LoyaltyAdditionScene2 = 0
                    Else

                        dblYearSumFV1 = dblYearSumFV1 + arrObjYearOutput(intCounter - 1, intMonthCounter).TotalFVBeforeLAScene1
                        dblYearSumFV2 = dblYearSumFV2 + arrObjYearOutput(intCounter - 1, intMonthCounter).TotalFVBeforeLAScene2

                        dblYearSumFVYield1 = dblYearSumFVYield1 + arrObjYearOutput(intCounter - 1, intMonthCounter).TotalFVBeforeLAYield1
                        dblYearSumFVYield2 = dblYearSumFVYield2 + arrObjYearOutput(intCounter - 1, intMonthCounter).TotalFVBeforeLAYield2

                        ' The addition is the average of the twelve monthly values times the
                        ' year's loyalty rate; for example a sum of 1,200,000 at 0.005 gives
                        ' 100,000/12... that is, 1,200,000 / 12 × 0.005 = 500.
                        If intMonthCounter = 12 Then
                            arrObjYearOutput(intCounter - 1, intMonthCounter).LoyaltyAdditionScene1 = (dblYearSumFV1 / 12 * dblLoyaltyChargeRate)
                            arrObjYearOutput(intCounter - 1, intMonthCounter).LoyaltyAdditionScene2 = (dblYearSumFV2 / 12 * dblLoyaltyChargeRate)

                            arrObjYearOutput(intCounter - 1, intMonthCounter).LoyaltyAdditionYield1 = (dblYearSumFVYield1 / 12 * dblLoyaltyChargeRate)
                            arrObjYearOutput(intCounter - 1, intMonthCounter).LoyaltyAdditionYield2 = (dblYearSumFVYield2 / 12 * dblLoyaltyChargeRate)

                            ' Only the yield totals are cleared here; the scene totals restart at
                            ' the top of the next year.
                            dblYearSumFVYield1 = 0
                            dblYearSumFVYield2 = 0
                        End If

                    End If

                    ' The loyalty addition is summed into the year record, so it shows in the year
                    ' it is paid.
                    objYearOutput.LoyaltyAdditionScene1 = objYearOutput.LoyaltyAdditionScene1 + arrObjYearOutput(intCounter - 1, intMonthCounter).LoyaltyAdditionScene1
                    objYearOutput.LoyaltyAdditionScene2 = objYearOutput.LoyaltyAdditionScene2 + arrObjYearOutput(intCounter - 1, intMonthCounter).LoyaltyAdditionScene2

                    'Loyalty Addition Scene 1  'Total FV Scene 1            'Total FV Scene 2
                    arrObjYearOutput(intCounter - 1, intMonthCounter).Final_FV1 = arrObjYearOutput(intCounter - 1, intMonthCounter).TotalFVBeforeLAScene1 + arrObjYearOutput(intCounter - 1, intMonthCounter).LoyaltyAdditionScene1
                    arrObjYearOutput(intCounter - 1, intMonthCounter).Final_FV2 = arrObjYearOutput(intCounter - 1, intMonthCounter).TotalFVBeforeLAScene2 + arrObjYearOutput(intCounter - 1, intMonthCounter).LoyaltyAdditionScene2

                    ' The Final values are the closing balances that the next month, or month 1 of
                    ' the next year, opens from.
                    arrObjYearOutput(intCounter - 1, intMonthCounter).Final_FVYield1 = arrObjYearOutput(intCounter - 1, intMonthCounter).TotalFVBeforeLAYield1 + arrObjYearOutput(intCounter - 1, intMonthCounter).LoyaltyAdditionYield1
                    arrObjYearOutput(intCounter - 1, intMonthCounter).Final_FVYield2 = arrObjYearOutput(intCounter - 1, intMonthCounter).TotalFVBeforeLAYield2 + arrObjYearOutput(intCounter - 1, intMonthCounter).LoyaltyAdditionYield2

                    'Death Benefit - Monthly defined in LookUp
                    Dim objTempEBIParam As New EBIParameters()

                    ' Base lookup column from the term: with a premium term of 5, term 15 gives
                    ' 15/5 - 1 = 2; otherwise it gives 15/5 + 2 = 5.
                    If EbiInput.PremiumPaymentTerm = 5 Then
                        intCol = CInt(EbiInput.Term / 5 - 1)
                    Else
                        intCol = CInt(EbiInput.Term / 5 + 2)
                    End If

                    ' Aggressive uses a fixed band; the other options read their own lookup by the
                    ' column above and the policy year.
                    If strInvestmentOption = "Aggressive".ToUpper() Then
                        dblDeathRiskBand = 1.01
                    ElseIf strInvestmentOption = "Moderate".ToUpper() Then
                        dblDeathRiskBand = objTempEBIParam.getValueLookUp("SR_Moderate", CShort(intCol), intCounter)
                    Else
                        dblDeathRiskBand = objTempEBIParam.getValueLookUp("SR_Conservative", CShort(intCol), intCounter)
                    End If

                    ' Death benefit = band × premiums paid so far, capped at the premium term; for
                    ' example band 1.01, year 3, term 5 and 60,000 a year give 1.01 × 3 × 60,000 =
                    ' 181,800.
                    arrObjYearOutput(intCounter - 1, intMonthCounter).DeathBenefitScene1 = dblDeathRiskBand * System.Math.Min(intCounter, EbiInput.PremiumPaymentTerm) * dblMonthlyPremium

                    arrObjYearOutput(intCounter - 1, intMonthCounter).DeathBenefitScene2 = dblDeathRiskBand * System.Math.Min(intCounter, EbiInput.PremiumPaymentTerm) * dblMonthlyPremium

                    ' Month m of year n maps to slot (n-1)×12 + m - 1; premiums go in as outflows,
                    ' and months with no premium hold 0.
                    arrMonthNetCash((intCounter - 1) * 12 + intMonthCounter - 1) = 0
                    arrMonthNetCash((intCounter - 1) * 12 + intMonthCounter - 1) = -1 * arrObjYearOutput(intCounter - 1, intMonthCounter).ModalPremium

                Next

                ' Despite its name this accumulates premiums paid, not fund values.
                If intCounter = 1 Then
                    arrObjShubhRetirementParams(intCounter - 1).SumFinalFVScene1 = arrObjShubhRetirementParams(intCounter - 1).AnnualPremium
                Else
                    arrObjShubhRetirementParams(intCounter - 1).SumFinalFVScene1 = arrObjShubhRetirementParams(intCounter - 2).SumFinalFVScene1 + arrObjShubhRetirementParams(intCounter - 1).AnnualPremium
                End If

                arrObjShubhRetirementParams(intCounter - 1).PremiumAllocationCharge = objYearOutput.PremiumAllocationCharge
                ' Yearly net investment, computed from the yearly totals rather than summed over
                ' the months.
                arrObjShubhRetirementParams(intCounter - 1).AmountAvailableForInvestment = arrObjShubhRetirementParams(intCounter - 1).AnnualPremium - (arrObjShubhRetirementParams(intCounter - 1).PremiumAllocationCharge * (1 + (dblServiceTaxRate * sngServiceTaxMultiplication)))

                If intCounter = 1 Then
                    arrObjShubhRetirementParams(intCounter - 1).Cumulitive_AnnualPremium = arrObjShubhRetirementParams(intCounter - 1).AnnualPremium
                Else
                    arrObjShubhRetirementParams(intCounter - 1).Cumulitive_AnnualPremium = arrObjShubhRetirementParams(intCounter - 2).Cumulitive_AnnualPremium + arrObjShubhRetirementParams(intCounter - 1).AnnualPremium
                End If

                ' Scene 1 tax is later written to ServiceTax10 and scene 2 to ServiceTax6.
                arrObjShubhRetirementParams(intCounter - 1).Servicetax1 = objYearOutput.TotalTaxOnFMCScene1

                arrObjShubhRetirementParams(intCounter - 1).Servicetax2 = objYearOutput.TotalTaxOnFMCScene2

                arrObjShubhRetirementParams(intCounter - 1).PolicyAdminCharge = objYearOutput.PolicyAdminCharge

                arrObjShubhRetirementParams(intCounter - 1).OtherChargeScene1 = 0
                arrObjShubhRetirementParams(intCounter - 1).OtherChargeScene2 = 0

                arrObjShubhRetirementParams(intCounter - 1).FundManagementChargeScene1 = objYearOutput.FundManagementChargeScene1
                arrObjShubhRetirementParams(intCounter - 1).FundManagementChargeScene2 = objYearOutput.FundManagementChargeScene2

                arrObjShubhRetirementParams(intCounter - 1).GuranteedChargeScene1 = objYearOutput.GuranteedChargeScene1
                arrObjShubhRetirementParams(intCounter - 1).GuranteedChargeScene2 = objYearOutput.GuranteedChargeScene2

                arrObjShubhRetirementParams(intCounter - 1).LoyaltyAdditionScene1 = objYearOutput.LoyaltyAdditionScene1
                arrObjShubhRetirementParams(intCounter - 1).LoyaltyAdditionScene2 = objYearOutput.LoyaltyAdditionScene2


                arrObjShubhRetirementParams(intCounter - 1).FundManagementChargeScene1 = CDbl(arrObjShubhRetirementParams(intCounter - 1).FundManagementChargeScene1)
                arrObjShubhRetirementParams(intCounter - 1).FundManagementChargeScene2 = CDbl(arrObjShubhRetirementParams(intCounter - 1).FundManagementChargeScene2)

                arrObjShubhRetirementParams(intCounter - 1).GuranteedChargeScene1 = CDbl(arrObjShubhRetirementParams(intCounter - 1).GuranteedChargeScene1)
                arrObjShubhRetirementParams(intCounter - 1).GuranteedChargeScene2 = CDbl(arrObjShubhRetirementParams(intCounter - 1).GuranteedChargeScene2)

                ' The year-end fund value is month 12's closing balance.
                arrObjShubhRetirementParams(intCounter - 1).Final_FV1 = arrObjYearOutput(intCounter - 1, 12).Final_FV1
                arrObjShubhRetirementParams(intCounter - 1).Final_FV2 = arrObjYearOutput(intCounter - 1, 12).Final_FV2


                ' Rebuilds the fund before charges by adding the year's fund and guarantee charges
                ' with tax back onto the year-end value and taking out the loyalty addition; it
                ' uses the unrounded values, so it must run before the rounding below.
                arrObjShubhRetirementParams(intCounter - 1).FundBeforeFMCScene1 = System.Math.Round(arrObjShubhRetirementParams(intCounter - 1).Final_FV1 + (arrObjShubhRetirementParams(intCounter - 1).GuranteedChargeScene1 + arrObjShubhRetirementParams(intCounter - 1).FundManagementChargeScene1) * (1 + dblServiceTaxRate * sngServiceTaxMultiplication) - arrObjShubhRetirementParams(intCounter - 1).LoyaltyAdditionScene1)
                arrObjShubhRetirementParams(intCounter - 1).FundBeforeFMCScene2 = System.Math.Round(arrObjShubhRetirementParams(intCounter - 1).Final_FV2 + (arrObjShubhRetirementParams(intCounter - 1).GuranteedChargeScene2 + arrObjShubhRetirementParams(intCounter - 1).FundManagementChargeScene2) * (1 + dblServiceTaxRate * sngServiceTaxMultiplication) - arrObjShubhRetirementParams(intCounter - 1).LoyaltyAdditionScene2)

                arrObjShubhRetirementParams(intCounter - 1).FundManagementChargeScene1 = System.Math.Round(arrObjShubhRetirementParams(intCounter - 1).FundManagementChargeScene1)
                arrObjShubhRetirementParams(intCounter - 1).FundManagementChargeScene2 = System.Math.Round(arrObjShubhRetirementParams(intCounter - 1).FundManagementChargeScene2)

                arrObjShubhRetirementParams(intCounter - 1).Final_FV1 = System.Math.Round(arrObjShubhRetirementParams(intCounter - 1).Final_FV1)
                arrObjShubhRetirementParams(intCounter - 1).Final_FV2 = System.Math.Round(arrObjShubhRetirementParams(intCounter - 1).Final_FV2)

                arrObjShubhRetirementParams(intCounter - 1).LoyaltyAdditionScene1 = System.Math.Round(arrObjShubhRetirementParams(intCounter - 1).LoyaltyAdditionScene1)
                arrObjShubhRetirementParams(intCounter - 1).LoyaltyAdditionScene2 = System.Math.Round(arrObjShubhRetirementParams(intCounter - 1).LoyaltyAdditionScene2)

                arrObjShubhRetirementParams(intCounter - 1).GuranteedChargeScene1 = System.Math.Round(arrObjShubhRetirementParams(intCounter - 1).GuranteedChargeScene1)
                arrObjShubhRetirementParams(intCounter - 1).GuranteedChargeScene2 = System.Math.Round(arrObjShubhRetirementParams(intCounter - 1).GuranteedChargeScene2)


                ' Only the final year carries the vesting amount; all other years get 0.
                If intCounter = EbiInput.Term Then

                    Dim obj As New EBIParameters
                    If EbiInput.PremiumPaymentTerm = 5 Then
                        ' Lookup column from the combo position, offset by 3 for a premium term
                        ' other than 5, so the combo order must match the SR_AgreCong columns.
                        intCol1 = cmbInvesmentOption.SelectedIndex + 1
                    Else
                        intCol1 = cmbInvesmentOption.SelectedIndex + 4
                    End If

                    intRowTotalFMC = CInt(EbiInput.Term / 5 - 1)
                    dblTotalFMC = obj.getValueLookUp("SR_AgreCong", CShort(intRowTotalFMC), intCol1)

                    ' Vesting value is the higher of the factor amount and the fund: factor 1.5,
                    ' term 5 and 60,000 give 450,000, so a fund of 520,000 wins.
                    arrObjShubhRetirementParams(intCounter - 1).TotalFMCScene1 = System.Math.Max(dblTotalFMC * EbiInput.PremiumPaymentTerm * dblMonthlyPremium, arrObjShubhRetirementParams(intCounter - 1).Final_FV1)
                    arrObjShubhRetirementParams(intCounter - 1).TotalFMCScene2 = System.Math.Max(dblTotalFMC * EbiInput.PremiumPaymentTerm * dblMonthlyPremium, arrObjShubhRetirementParams(intCounter - 1).Final_FV2)

                    dblTotalAmountAtVestingScene = System.Math.Round(dblTotalFMC * EbiInput.PremiumPaymentTerm * dblMonthlyPremium)
                Else
                    arrObjShubhRetirementParams(intCounter - 1).TotalFMCScene1 = 0
                    arrObjShubhRetirementParams(intCounter - 1).TotalFMCScene2 = 0
                End If


                arrObjShubhRetirementParams(intCounter - 1).TotalFMCScene1 = System.Math.Round(arrObjShubhRetirementParams(intCounter - 1).TotalFMCScene1)
                arrObjShubhRetirementParams(intCounter - 1).TotalFMCScene2 = System.Math.Round(arrObjShubhRetirementParams(intCounter - 1).TotalFMCScene2)


                'Germent lookUp multiplyer code.
                If EbiInput.PremiumPaymentTerm = 5 Then
                    ' The row base matches the death-band column rule above.
                    intRowDeathBenefitMultiple = CInt(EbiInput.Term / 5 - 1)
                Else
                    intRowDeathBenefitMultiple = CInt(EbiInput.Term / 5 + 2)
                End If


                ' Each investment option reads its own block of SR_GSVFactor, 8 rows apart:
                ' Aggressive at the base row, Moderate at +8, Conservative at +16.
                If strInvestmentOption = "Aggressive".ToUpper() Then
                    intRowDeathBenefitMultiple = intRowDeathBenefitMultiple
                ElseIf strInvestmentOption = "Moderate".ToUpper() Then
                    intRowDeathBenefitMultiple = intRowDeathBenefitMultiple + 8
                Else
                    intRowDeathBenefitMultiple = intRowDeathBenefitMultiple + 16
                End If


                Dim objInvesmentDeathBenefitMultiple As New EBIParameters

                ' Read with the policy year + 1 and the row computed above.
                dblFactor = objInvesmentDeathBenefitMultiple.getValueLookUp("SR_GSVFactor", CShort(intCounter + 1), intRowDeathBenefitMultiple)

                arrObjShubhRetirementParams(intCounter - 1).GCScene1 = System.Math.Round(dblFactor * EbiInput.PremiumPaymentTerm * dblMonthlyPremium)
                arrObjShubhRetirementParams(intCounter - 1).GCScene2 = System.Math.Round(dblFactor * EbiInput.PremiumPaymentTerm * dblMonthlyPremium)

                ' No surrender value in years 1 to 4; from year 5 it is the year-end fund, floored
                ' at 0.
                If intCounter < 5 Then
                    arrObjShubhRetirementParams(intCounter - 1).SurrenderValueScene1 = 0
                    arrObjShubhRetirementParams(intCounter - 1).SurrenderValueScene2 = 0
                Else
                    'Surrender value as per Sir's Instruction
                    arrObjShubhRetirementParams(intCounter - 1).SurrenderValueScene1 = System.Math.Round(System.Math.Max(arrObjShubhRetirementParams(intCounter - 1).Final_FV1, 0))
                    arrObjShubhRetirementParams(intCounter - 1).SurrenderValueScene2 = System.Math.Round(System.Math.Max(arrObjShubhRetirementParams(intCounter - 1).Final_FV2, 0))
                End If


                ' The yearly death benefit is month 12's value.
                arrObjShubhRetirementParams(intCounter - 1).DeathBenefitScene1 = arrObjYearOutput(intCounter - 1, 12).DeathBenefitScene1
                arrObjShubhRetirementParams(intCounter - 1).DeathBenefitScene2 = arrObjYearOutput(intCounter - 1, 12).DeathBenefitScene2

                ' The guaranteed figure keeps the premium-based amount before it is compared with
                ' the fund.
                arrObjShubhRetirementParams(intCounter - 1).GuaranteedDeathBenefitScene1 = System.Math.Round(arrObjShubhRetirementParams(intCounter - 1).DeathBenefitScene1)
                arrObjShubhRetirementParams(intCounter - 1).GuaranteedDeathBenefitScene2 = System.Math.Round(arrObjShubhRetirementParams(intCounter - 1).DeathBenefitScene2)

                ' The payable death benefit is the higher of the year-end fund and the
                ' premium-based amount.
                arrObjShubhRetirementParams(intCounter - 1).DeathBenefitScene1 = System.Math.Round(System.Math.Max(arrObjShubhRetirementParams(intCounter - 1).Final_FV1, arrObjShubhRetirementParams(intCounter - 1).DeathBenefitScene1))
                arrObjShubhRetirementParams(intCounter - 1).DeathBenefitScene2 = System.Math.Round(System.Math.Max(arrObjShubhRetirementParams(intCounter - 1).Final_FV2, arrObjShubhRetirementParams(intCounter - 1).DeathBenefitScene2))

                'EBI Commission calculation
                If EbiInput.SalesChannel = "Agency" And intCounter = 1 Then
                    dblCommissionRate = 0.075
                ElseIf (EbiInput.SalesChannel = "ICICI Bank" Or EbiInput.SalesChannel = "Brokers" Or EbiInput.SalesChannel = "Bajaj Capital" Or EbiInput.SalesChannel = "CA and Brokers") And intCounter = 1 Then
                    dblCommissionRate = 0.12
                Else
                    dblCommissionRate = 0.02
                End If

                ' Nothing is paid for Proprietary sales or after the premium term; otherwise it is
                ' premium × rate, for example 60,000 × 0.075 = 4,500 in year 1 and 1,200 after.
                If EbiInput.SalesChannel = "Proprietary" Then
                    arrObjShubhRetirementParams(intCounter - 1).AgentCommisiondScene1 = 0
                Else
                    If intCounter > Me.EbiInput.PremiumPaymentTerm Then
                        arrObjShubhRetirementParams(intCounter - 1).AgentCommisiondScene1 = 0
                    Else
                        If intCounter = 1 Then
                            arrObjShubhRetirementParams(intCounter - 1).AgentCommisiondScene1 = (dblMonthlyPremium * dblCommissionRate)
                        Else
                            arrObjShubhRetirementParams(intCounter - 1).AgentCommisiondScene1 = (dblMonthlyPremium * dblCommissionRate)
                        End If
                    End If
                End If
            Next

            '==================== (8) Code Start NetCash Array for GSV and SV ====================================
            Dim ebixCAGR As New EBIParameters()
            ' Joint-life column: term + entry age for men and 4 less for others, never below 45;
            ' entry age 40 with term 15 gives 55.
            intJoinLife = 0
            Dim intTiedRow As Integer = 0

            If UCase(Me.Gender) = "MALE" Then
                intJoinLife = System.Math.Max(45, Me.EbiInput.Term + Me.EbiInput.Age)
            Else
                intJoinLife = System.Math.Max(45, Me.EbiInput.Term + Me.EbiInput.Age - 4)
            End If

            ' Spouse age at vesting, from the form text boxes; non-numeric text throws.
            Dim intSpouseAge As Integer = CInt(Convert.ToInt64(Me.txtPODSpouseAge.Text) + Convert.ToInt64(Me.txtTerm.Text))
            Dim intJoinLifeIndex As Integer = 0

            ' Age gap at vesting; for example age 40, term 15 and spouse 33 give 55 - 48 = 7.
            If UCase(Me.Gender) = "MALE" Then
                intJoinLifeIndex = (Me.Age + Convert.ToInt64(Me.txtTerm.Text)) - intSpouseAge
            Else
                intJoinLifeIndex = (-1 * Me.Age + Convert.ToInt64(Me.txtTerm.Text)) - intSpouseAge
            End If

            dblMinDeadTerm = 0

            ' Bands the gap upward: 1 to 5 gives 5, 6 to 10 gives 10, and above 10 gives 15; zero
            ' or a negative gap gives 0.
            If intJoinLifeIndex <= 0 Then
                dblMinDeadTerm = 0
            ElseIf intJoinLifeIndex <= 5 Then
                dblMinDeadTerm = 5
            ElseIf intJoinLifeIndex <= 10 Then
                dblMinDeadTerm = 10
            Else
                dblMinDeadTerm = 15
            End If
            ' Band to row: 0 → 3, 5 → 4 + 1 = 5, 10 → 4 + 3 = 7, 15 → 4 + 5 = 9.
            If dblMinDeadTerm <= 0 Then
                intTiedRow = 3
            Else
                intTiedRow = 4 + (((dblMinDeadTerm / 5) * 2) - 1)
            End If

            ' Both factors share one row and column; the tables differ only by name.
            dblFactor8 = ebixCAGR.getValueLookUp("SR_Tied_8", CShort(intTiedRow), intJoinLife)
            dblFactor4 = ebixCAGR.getValueLookUp("SR_Tied_4", CShort(intTiedRow), intJoinLife)

            '( 1 ) Code Start Shubh Retirement Annuity Calculation
            Growth8Annuity8 = 0
            ' GetShubh_Annuity writes these fields, so they are cleared first to keep a prior
            ' run's results out.
            Growth8Annuity4 = 0
            Growth4Annuity8 = 0
            Growth4Annuity4 = 0

            Dim dblCorpus1, dblCorpus2 As Double
            ' intCounter is Term+1 after the year loop, so intCounter - 2 is the final year's
            ' index; the corpus is the vesting value for each scene.
            dblCorpus1 = arrObjShubhRetirementParams(intCounter - 2).TotalFMCScene1
            dblCorpus2 = arrObjShubhRetirementParams(intCounter - 2).TotalFMCScene2

            ' The corpus for scene 1 and scene 2 yields four annuities, one per growth and annuity
            ' factor pair.
            GetShubh_Annuity(dblFactor8, dblFactor4, dblCorpus1, dblCorpus2)

            arrObjShubhRetirementParams(intCounter - 2).Growth8Annuity8 = Growth8Annuity8
            arrObjShubhRetirementParams(intCounter - 2).Growth8Annuity4 = Growth8Annuity4
            arrObjShubhRetirementParams(intCounter - 2).Growth4Annuity8 = Growth4Annuity8
            arrObjShubhRetirementParams(intCounter - 2).Growth4Annuity4 = Growth4Annuity4

            '(1) Code End Shubh Retirement Annuity Calculation
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''

            arrObjShubhRetirementParams(intCounter - 2).FundValueForYieldScene1 = arrObjYearOutput(intCounter - 2, intMonthCounter - 1).Final_FVYield1
            ' intMonthCounter is 13 after the month loop, so intMonthCounter - 1 is month 12 of
            ' the final year.
            arrObjShubhRetirementParams(intCounter - 2).FundValueForYieldScene2 = arrObjYearOutput(intCounter - 2, intMonthCounter - 1).Final_FVYield2

            ' The yield is computed only on request, since each IRR call walks the whole cash-flow
            ' array.
            If Me.EbiInput.RequiredYield Then
                '( 2 )Code  Start IRR calculation of Yield Scene 1&2
                arrMonthNetCash((intCounter - 2) * 12 + intMonthCounter - 1) = arrObjShubhRetirementParams(intCounter - 2).FundValueForYieldScene1
                ' The final fund goes into the last slot (for term 15, slot 180) and the monthly
                ' IRR r is annualised as ((1 + r)^12 - 1) × 100; r = 0.005 gives about 6.17. IRR
                ' needs at least one positive and one negative flow.
                arrObjShubhRetirementParams(intCounter - 2).YieldScene1 = (((1 + IRR(arrMonthNetCash, 0)) ^ 12) - 1) * 100
                dblYieldScene1 = arrObjShubhRetirementParams(intCounter - 2).YieldScene1

                ' The same array is reused; only the final slot changes for scene 2.
                arrMonthNetCash((intCounter - 2) * 12 + intMonthCounter - 1) = arrObjShubhRetirementParams(intCounter - 2).FundValueForYieldScene2
                arrObjShubhRetirementParams(intCounter - 2).YieldScene2 = (((1 + IRR(arrMonthNetCash, 0)) ^ 12) - 1) * 100
                dblYieldScene2 = arrObjShubhRetirementParams(intCounter - 2).YieldScene2
                '(2)Code  End IRR calculation of Yield Scene 1&2
            End If

            ' Each year record is rounded before its values are copied into the table.
            For Each itm In arrObjShubhRetirementParams
                itm.Round()
            Next

            '==================== (8) Code End NetCash Array for GSV and SV ======================================
            '=====================================================================================================


            For intCounter = 1 To EbiInput.Term
                'For Investment Returns.
                Dim dtProratedPremium As DataTable
                ' A new row is added each year and then addressed as Rows(year-1), which is only
                ' the same row when the table started empty.
                Dim drProratedPremium As DataRow
                dtProratedPremium = ds.Tables("InvestmentReturn2")
                drProratedPremium = ds.Tables("InvestmentReturn2").NewRow
                ds.Tables("InvestmentReturn2").Rows.Add(drProratedPremium)
                dtProratedPremium.Rows(intCounter - 1).Item("Year") = arrObjShubhRetirementParams(intCounter - 1).Year
                dtProratedPremium.Rows(intCounter - 1).Item("Age") = EbiInput.Age + intCounter - 1
                dtProratedPremium.Rows(intCounter - 1).Item("AnnualPremium") = arrObjShubhRetirementParams(intCounter - 1).AnnualPremium
                dtProratedPremium.Rows(intCounter - 1).Item("CumulativeAnnualPremium") = arrObjShubhRetirementParams(intCounter - 1).Cumulitive_AnnualPremium
                dtProratedPremium.Rows(intCounter - 1).Item("PremiumAllocationCharge") = arrObjShubhRetirementParams(intCounter - 1).PremiumAllocationCharge
                dtProratedPremium.Rows(intCounter - 1).Item("AmountForInvestment") = arrObjShubhRetirementParams(intCounter - 1).AmountAvailableForInvestment
                dtProratedPremium.Rows(intCounter - 1).Item("PolicyAdminCharge") = arrObjShubhRetirementParams(intCounter - 1).PolicyAdminCharge
                ' Suffix 6 columns take scene 2 and suffix 10 columns take scene 1, so keep the
                ' pairs matched when editing.
                dtProratedPremium.Rows(intCounter - 1).Item("ServiceTax6") = System.Math.Round(arrObjShubhRetirementParams(intCounter - 1).Servicetax2)
                dtProratedPremium.Rows(intCounter - 1).Item("ServiceTax10") = System.Math.Round(arrObjShubhRetirementParams(intCounter - 1).Servicetax1)

                dtProratedPremium.Rows(intCounter - 1).Item("OtherCharge6") = arrObjShubhRetirementParams(intCounter - 1).OtherChargeScene2
                dtProratedPremium.Rows(intCounter - 1).Item("OtherCharge10") = arrObjShubhRetirementParams(intCounter - 1).OtherChargeScene1

                dtProratedPremium.Rows(intCounter - 1).Item("FundBeforeFMC6") = System.Math.Round(arrObjShubhRetirementParams(intCounter - 1).FundBeforeFMCScene2)
                dtProratedPremium.Rows(intCounter - 1).Item("FundBeforeFMC10") = System.Math.Round(arrObjShubhRetirementParams(intCounter - 1).FundBeforeFMCScene1)

                dtProratedPremium.Rows(intCounter - 1).Item("FMC6") = arrObjShubhRetirementParams(intCounter - 1).FundManagementChargeScene2
                dtProratedPremium.Rows(intCounter - 1).Item("FMC10") = arrObjShubhRetirementParams(intCounter - 1).FundManagementChargeScene1

                dtProratedPremium.Rows(intCounter - 1).Item("GuaranteeCharge6") = arrObjShubhRetirementParams(intCounter - 1).GuranteedChargeScene2
                dtProratedPremium.Rows(intCounter - 1).Item("GuaranteeCharge10") = arrObjShubhRetirementParams(intCounter - 1).GuranteedChargeScene1

                dtProratedPremium.Rows(intCounter - 1).Item("ATF6") = (arrObjShubhRetirementParams(intCounter - 1).LoyaltyAdditionScene2)
                dtProratedPremium.Rows(intCounter - 1).Item("ATF10") = arrObjShubhRetirementParams(intCounter - 1).LoyaltyAdditionScene1

                dtProratedPremium.Rows(intCounter - 1).Item("FundValue6") = arrObjShubhRetirementParams(intCounter - 1).Final_FV2
                dtProratedPremium.Rows(intCounter - 1).Item("FundValue10") = arrObjShubhRetirementParams(intCounter - 1).Final_FV1

                dtProratedPremium.Rows(intCounter - 1).Item("TotalAmountAtVestingScen6") = arrObjShubhRetirementParams(intCounter - 1).TotalFMCScene2
                dtProratedPremium.Rows(intCounter - 1).Item("TotalAmountAtVestingScen10") = arrObjShubhRetirementParams(intCounter - 1).TotalFMCScene1


                ' Guaranteed_SV columns receive the same guaranteed death benefit as
                ' Guaranteed_Death_Benefit below.
                dtProratedPremium.Rows(intCounter - 1).Item("Guaranteed_SV6") = arrObjShubhRetirementParams(intCounter - 1).GuaranteedDeathBenefitScene2
                dtProratedPremium.Rows(intCounter - 1).Item("Guaranteed_SV10") = arrObjShubhRetirementParams(intCounter - 1).GuaranteedDeathBenefitScene1


                dtProratedPremium.Rows(intCounter - 1).Item("SurrenderValue6") = arrObjShubhRetirementParams(intCounter - 1).SurrenderValueScene2
                dtProratedPremium.Rows(intCounter - 1).Item("SurrenderValue10") = arrObjShubhRetirementParams(intCounter - 1).SurrenderValueScene1

                dtProratedPremium.Rows(intCounter - 1).Item("Guaranteed_Death_Benefit6") = arrObjShubhRetirementParams(intCounter - 1).GuaranteedDeathBenefitScene2
                dtProratedPremium.Rows(intCounter - 1).Item("Guaranteed_Death_Benefit10") = arrObjShubhRetirementParams(intCounter - 1).GuaranteedDeathBenefitScene1
                dtProratedPremium.Rows(intCounter - 1).Item("DeathBenefit6") = arrObjShubhRetirementParams(intCounter - 1).DeathBenefitScene2
                dtProratedPremium.Rows(intCounter - 1).Item("DeathBenefit10") = arrObjShubhRetirementParams(intCounter - 1).DeathBenefitScene1

                ' Only the scene 1 commission field is set, and it fills the single commission
                ' column.
                dtProratedPremium.Rows(intCounter - 1).Item("Commission") = arrObjShubhRetirementParams(intCounter - 1).AgentCommisiondScene1

                ' Releases only the local reference; the row stays in ds.
                dtProratedPremium = Nothing

            Next




            Dim objPremiumSummary2 As DataTable
            Dim drPremiumSummary2 As DataRow

            'For Premium Summary.

            drPremiumSummary2 = ds.Tables("PremiumSummary2").NewRow
            ' PremiumSummary2 holds a single row that every later read indexes as Rows(0).
            ds.Tables("PremiumSummary2").Rows.Add(drPremiumSummary2)
            objPremiumSummary2 = ds.Tables("PremiumSummary2")
            Dim dblServicetax, dblEducationcess As Double
            ' Tax and cess are worked out on the yearly premium through the traditional-product
            ' helpers and rounded to whole units.
            dblServicetax = System.Math.Round(GetServiceTax_Trad(dblMonthlyPremium))
            dblEducationcess = System.Math.Round(GetEducationCess_Trad(dblMonthlyPremium))

            ' Fixed product labels written for the report.
            objPremiumSummary2.Rows(0).Item("ProductType") = "ULIP"
            objPremiumSummary2.Rows(0).Item("ProductName") = "ShubhRetirement"
            objPremiumSummary2.Rows(0).Item("ProductCode") = "U94"
            objPremiumSummary2.Rows(0).Item("ModeOfPayment") = "Yearly"

            objPremiumSummary2.Rows(0).Item("AnnualPremium") = arrObjShubhRetirementParams(0).AnnualPremium
            ' The term shown here is fixed at 15 and does not follow EbiInput.Term.
            objPremiumSummary2.Rows(0).Item("Term") = 15
            ' Summary death benefit is ten times the first year's premium.
            objPremiumSummary2.Rows(0).Item("DeathBenefit") = System.Math.Round(arrObjShubhRetirementParams(0).AnnualPremium * 10)
            objPremiumSummary2.Rows(0).Item("PremiumPaymentTerm") = EbiInput.PremiumPaymentTerm
            objPremiumSummary2.Rows(0).Item("SalesChannel") = Me.cmbSalesChannel.Text
            objPremiumSummary2.Rows(0).Item("PortfolioStrategy") = Me.cmbInvesmentOption.Text

            objPremiumSummary2.Rows(0).Item("RGF") = False

            objPremiumSummary2.Rows(0).Item("AnnuityOption") = "JOINT LIFE, LAST SURVIVOR WITH RETURN OF PURCHASE PRICE"
            objPremiumSummary2.Rows(0).Item("PensionFrequency") = "Yearly"
            objPremiumSummary2.Rows(0).Item("AnnuityYears") = 0
            objPremiumSummary2.Rows(0).Item("SpouseAge") = Me.txtPODSpouseAge.Text

            objPremiumSummary2.Rows(0).Item("ChildAge") = 0

            ' Rounded yields; both remain 0 when RequiredYield was off.
            objPremiumSummary2.Rows(0).Item("Yield6") = System.Math.Round(dblYieldScene2)
            objPremiumSummary2.Rows(0).Item("Yield10") = System.Math.Round(dblYieldScene1)

            ' The factor × 100 is parsed back as text, so a factor whose ×100 value has a fraction
            ' throws a FormatException, which the Catch rethrows.
            objPremiumSummary2.Rows(0).Item("AssuredBenefitfactor") = Int32.Parse(CStr(dblTotalFMC * 100))
            objPremiumSummary2.Rows(0).Item("AssuredBenefit") = Int64.Parse(CStr(dblTotalAmountAtVestingScene))
            ' intCounter is again Term+1 after the table loop, so these read the final year's
            ' annuities.
            objPremiumSummary2.Rows(0).Item("AnnuityScene8_8") = arrObjShubhRetirementParams(intCounter - 2).Growth8Annuity8
            objPremiumSummary2.Rows(0).Item("AnnuityScene8_4") = arrObjShubhRetirementParams(intCounter - 2).Growth8Annuity4
            objPremiumSummary2.Rows(0).Item("AnnuityScene4_8") = arrObjShubhRetirementParams(intCounter - 2).Growth4Annuity8
            objPremiumSummary2.Rows(0).Item("AnnuityScene4_4") = arrObjShubhRetirementParams(intCounter - 2).Growth4Annuity4

            objPremiumSummary2 = Nothing

            Dim dtCombinationSummary As DataTable
            Dim drCombinationSummary As DataRow
            ' ComboSummary gets one row holding the Option 1 and Option 2 splits and their totals.
            drCombinationSummary = ds.Tables("ComboSummary").NewRow
            ds.Tables("ComboSummary").Rows.Add(drCombinationSummary)
            dtCombinationSummary = ds.Tables("ComboSummary")

            ' Division binds tighter than addition, so only a third of the fund is added to the
            ' estimated benefit: 300,000 + 900,000 / 3 = 600,000.
            dtCombinationSummary.Rows(0).Item("LumSumAmt_Option1_Per8") = System.Math.Round(Convert.ToInt64(ds.Tables("PremiumSummary1").Rows(0).Item("EstimatedBenefitAtMaturity10")) + System.Math.Round(Convert.ToInt64(ds.Tables("InvestmentReturn2").Rows(intCounter - 2).Item("FundValue10"))) / 3)
            dtCombinationSummary.Rows(0).Item("LumSumAmt_Option1_Per4") = System.Math.Round(Convert.ToInt64(ds.Tables("PremiumSummary1").Rows(0).Item("EstimatedBenefitAtMaturity6")) + System.Math.Round(Convert.ToInt64(ds.Tables("InvestmentReturn2").Rows(intCounter - 2).Item("FundValue6"))) / 3)
            ' The other two thirds buy the annuity; a fund of 900,000 gives 600,000.
            dtCombinationSummary.Rows(0).Item("IAPurchaseAmt_Option1_Per8") = System.Math.Round((Convert.ToInt64(ds.Tables("InvestmentReturn2").Rows(intCounter - 2).Item("FundValue10")) * 2) / 3)
            dtCombinationSummary.Rows(0).Item("IAPurchaseAmt_Option1_Per4") = System.Math.Round((Convert.ToInt64(ds.Tables("InvestmentReturn2").Rows(intCounter - 2).Item("FundValue6")) * 2) / 3)

            ' The 15 is passed with each purchase amount to Calculation_Annuaty.
            dtCombinationSummary.Rows(0).Item("Annuity_Prev_Option1_Per8") = System.Math.Round(Calculation_Annuaty(dtCombinationSummary.Rows(0).Item("IAPurchaseAmt_Option1_Per8"), 15))
            dtCombinationSummary.Rows(0).Item("Annuity_Prev_Option1_Per4") = System.Math.Round(Calculation_Annuaty(dtCombinationSummary.Rows(0).Item("IAPurchaseAmt_Option1_Per4"), 15))

            '(3) Code Start Option 1 Shubh Retirement Annuity Calculation

            Growth8Annuity8 = 0
            ' Cleared again so the Option 1 results cannot carry over the final-year annuities.
            Growth8Annuity4 = 0
            Growth4Annuity8 = 0
            Growth4Annuity4 = 0

            ' The Option 1 purchase amounts replace the vesting corpus for this call.
            dblCorpus1 = dtCombinationSummary.Rows(0).Item("IAPurchaseAmt_Option1_Per8")
            dblCorpus2 = dtCombinationSummary.Rows(0).Item("IAPurchaseAmt_Option1_Per4")

            GetShubh_Annuity(dblFactor8, dblFactor4, dblCorpus1, dblCorpus2)
            dtCombinationSummary.Rows(0).Item("Annuity8_Option1_Per8") = System.Math.Round(Growth8Annuity8)
            dtCombinationSummary.Rows(0).Item("Annuity8_Option1_Per4") = System.Math.Round(Growth8Annuity4)
            dtCombinationSummary.Rows(0).Item("Annuity4_Option1_Per8") = System.Math.Round(Growth4Annuity8)
            dtCombinationSummary.Rows(0).Item("Annuity4_Option1_Per4") = System.Math.Round(Growth4Annuity4)

            ' Years from vesting to age 80 using the form Age property: age 40 and term 15 give
            ' 25.
            intAgeDiff = 80 - (EbiInput.Term + Age)
            ' Each yearly annuity times the years to 80; an annuity of 40,000 over 25 years gives
            ' 1,000,000.
            dtCombinationSummary.Rows(0).Item("AF80_Annuity_Prev_Option1_Per8") = System.Math.Round(Convert.ToInt64(dtCombinationSummary.Rows(0).Item("Annuity_Prev_Option1_Per8") * intAgeDiff))
            dtCombinationSummary.Rows(0).Item("AF80_Annuity_Prev_Option1_Per4") = System.Math.Round(Convert.ToInt64(dtCombinationSummary.Rows(0).Item("Annuity_Prev_Option1_Per4") * intAgeDiff))
            dtCombinationSummary.Rows(0).Item("AF80_Annuity8_Option1_Per8") = System.Math.Round(Convert.ToInt64(dtCombinationSummary.Rows(0).Item("Annuity8_Option1_Per8") * intAgeDiff))
            dtCombinationSummary.Rows(0).Item("AF80_Annuity8_Option1_Per4") = System.Math.Round(Convert.ToInt64(dtCombinationSummary.Rows(0).Item("Annuity8_Option1_Per4") * intAgeDiff))
            dtCombinationSummary.Rows(0).Item("AF80_Annuity4_Option1_Per8") = System.Math.Round(Convert.ToInt64(dtCombinationSummary.Rows(0).Item("Annuity4_Option1_Per8") * intAgeDiff))
            dtCombinationSummary.Rows(0).Item("AF80_Annuity4_Option1_Per4") = System.Math.Round(Convert.ToInt64(dtCombinationSummary.Rows(0).Item("Annuity4_Option1_Per4") * intAgeDiff))

            ' After death the purchase amount itself is shown, consistent with the return of
            ' purchase price label.
            dtCombinationSummary.Rows(0).Item("Annuity_AfterDeath_Option1_Per8") = System.Math.Round(Convert.ToInt64(dtCombinationSummary.Rows(0).Item("IAPurchaseAmt_Option1_Per8")))
            dtCombinationSummary.Rows(0).Item("Annuity_AfterDeath_Option1_Per4") = System.Math.Round(Convert.ToInt64(dtCombinationSummary.Rows(0).Item("IAPurchaseAmt_Option1_Per4")))
            ' Placeholder 0, overwritten by the full Option 1 total further down.
            dtCombinationSummary.Rows(0).Item("Total_Benefits_Recievable_Option1") = 0

            ' Option 2 lump sum is seven first-year premiums from InvestmentReturn1 plus five from
            ' InvestmentReturn2: 50,000 × 7 + 60,000 × 5 = 650,000.
            dtCombinationSummary.Rows(0).Item("LumSumAmt_Option2_Per8") = System.Math.Round((Convert.ToInt64(ds.Tables("InvestmentReturn1").Rows(0).Item("AnnualPremium")) * 7) + (Convert.ToInt64(ds.Tables("InvestmentReturn2").Rows(0).Item("AnnualPremium")) * 5))
            dtCombinationSummary.Rows(0).Item("LumSumAmt_Option2_Per4") = System.Math.Round((Convert.ToInt64(ds.Tables("InvestmentReturn1").Rows(0).Item("AnnualPremium")) * 7) + (Convert.ToInt64(ds.Tables("InvestmentReturn2").Rows(0).Item("AnnualPremium")) * 5))

            Dim intEstimatedBenefit8Fv, intEstimatedBenefit4Fv As Integer

            ' Whole estimated benefit plus final fund; CInt throws an OverflowException above the
            ' Integer range.
            intEstimatedBenefit8Fv = CInt(System.Math.Round(Convert.ToInt64(ds.Tables("PremiumSummary1").Rows(0).Item("EstimatedBenefitAtMaturity10")) + Convert.ToInt64(ds.Tables("InvestmentReturn2").Rows(intCounter - 2).Item("FundValue10"))))
            intEstimatedBenefit4Fv = CInt(System.Math.Round(Convert.ToInt64(ds.Tables("PremiumSummary1").Rows(0).Item("EstimatedBenefitAtMaturity6")) + Convert.ToInt64(ds.Tables("InvestmentReturn2").Rows(intCounter - 2).Item("FundValue6"))))

            ' The remainder after the lump sum buys the annuity: 300,000 + 900,000 - 650,000 =
            ' 550,000.
            dtCombinationSummary.Rows(0).Item("IAPurchaseAmt_Option2_Per8") = System.Math.Round(intEstimatedBenefit8Fv - ((Convert.ToInt64(ds.Tables("InvestmentReturn1").Rows(0).Item("AnnualPremium")) * 7) + (Convert.ToInt64(ds.Tables("InvestmentReturn2").Rows(0).Item("AnnualPremium")) * 5)))
            dtCombinationSummary.Rows(0).Item("IAPurchaseAmt_Option2_Per4") = System.Math.Round(intEstimatedBenefit4Fv - ((Convert.ToInt64(ds.Tables("InvestmentReturn1").Rows(0).Item("AnnualPremium")) * 7) + (Convert.ToInt64(ds.Tables("InvestmentReturn2").Rows(0).Item("AnnualPremium")) * 5)))

            ' Option 2 prior-style annuity, by the same call and 15 as Option 1.
            dtCombinationSummary.Rows(0).Item("Annuity_Prev_Option2_Per8") = System.Math.Round(Calculation_Annuaty(dtCombinationSummary.Rows(0).Item("IAPurchaseAmt_Option2_Per8"), 15))
            dtCombinationSummary.Rows(0).Item("Annuity_Prev_Option2_Per4") = System.Math.Round(Calculation_Annuaty(dtCombinationSummary.Rows(0).Item("IAPurchaseAmt_Option2_Per4"), 15))

            Growth8Annuity8 = 0
            Growth8Annuity4 = 0
            Growth4Annuity8 = 0
            Growth4Annuity4 = 0

            ' The Option 2 purchase amounts become the corpus for the last annuity call.
            dblCorpus1 = Math.Round(Convert.ToInt64(dtCombinationSummary.Rows(0).Item("IAPurchaseAmt_Option2_Per8")))
            dblCorpus2 = Math.Round(Convert.ToInt64(dtCombinationSummary.Rows(0).Item("IAPurchaseAmt_Option2_Per4")))

            GetShubh_Annuity(dblFactor8, dblFactor4, dblCorpus1, dblCorpus2)
            dtCombinationSummary.Rows(0).Item("Annuity8_Option2_Per8") = System.Math.Round(Growth8Annuity8)
            dtCombinationSummary.Rows(0).Item("Annuity8_Option2_Per4") = System.Math.Round(Growth8Annuity4)
            dtCombinationSummary.Rows(0).Item("Annuity4_Option2_Per8") = System.Math.Round(Growth4Annuity8)
            dtCombinationSummary.Rows(0).Item("Annuity4_Option2_Per4") = System.Math.Round(Growth4Annuity4)

            ' Unlike Option 1, this recomputes the annuity rather than reusing the rounded stored
            ' value.
            dtCombinationSummary.Rows(0).Item("AF80_Annuity_Prev_Option2_Per8") = System.Math.Round(intAgeDiff * Calculation_Annuaty(dtCombinationSummary.Rows(0).Item("IAPurchaseAmt_Option2_Per8"), 15))
            dtCombinationSummary.Rows(0).Item("AF80_Annuity_Prev_Option2_Per4") = System.Math.Round(intAgeDiff * Calculation_Annuaty(dtCombinationSummary.Rows(0).Item("IAPurchaseAmt_Option2_Per4"), 15))
            dtCombinationSummary.Rows(0).Item("AF80_Annuity8_Option2_Per8") = System.Math.Round(Convert.ToInt64(dtCombinationSummary.Rows(0).Item("Annuity8_Option2_Per8") * intAgeDiff))
            dtCombinationSummary.Rows(0).Item("AF80_Annuity8_Option2_Per4") = System.Math.Round(Convert.ToInt64(dtCombinationSummary.Rows(0).Item("Annuity8_Option2_Per4") * intAgeDiff))
            dtCombinationSummary.Rows(0).Item("AF80_Annuity4_Option2_Per8") = System.Math.Round(Convert.ToInt64(dtCombinationSummary.Rows(0).Item("Annuity4_Option2_Per8") * intAgeDiff))
            dtCombinationSummary.Rows(0).Item("AF80_Annuity4_Option2_Per4") = System.Math.Round(Convert.ToInt64(dtCombinationSummary.Rows(0).Item("Annuity4_Option2_Per4") * intAgeDiff))

            dtCombinationSummary.Rows(0).Item("Annuity_AfterDeath_Option2_Per8") = System.Math.Round(Convert.ToInt64(dtCombinationSummary.Rows(0).Item("IAPurchaseAmt_Option2_Per8")))
            dtCombinationSummary.Rows(0).Item("Annuity_AfterDeath_Option2_Per4") = System.Math.Round(Convert.ToInt64(dtCombinationSummary.Rows(0).Item("IAPurchaseAmt_Option2_Per4")))

            ' Total = lump sum + purchase amount + prior-style annuity × years to 80; with the
            ' numbers above, 600,000 + 600,000 + 1,000,000 = 2,200,000.
            dtCombinationSummary.Rows(0).Item("Total_Benefits_Recievable_Option1") = System.Math.Round((Convert.ToInt64(ds.Tables("PremiumSummary1").Rows(0).Item("EstimatedBenefitAtMaturity10")) + System.Math.Round(Convert.ToInt64(ds.Tables("InvestmentReturn2").Rows(intCounter - 2).Item("FundValue10"))) / 3) + System.Math.Round(Convert.ToInt64(ds.Tables("InvestmentReturn2").Rows(intCounter - 2).Item("FundValue10")) * 2 / 3) + dtCombinationSummary.Rows(0).Item("Annuity_Prev_Option1_Per8") * intAgeDiff)
            ' The Option 2 total uses the scene 2 fund and the Per4 annuity.
            dtCombinationSummary.Rows(0).Item("Total_Benefits_Recievable_Option2") = System.Math.Round((Convert.ToInt64(ds.Tables("PremiumSummary1").Rows(0).Item("EstimatedBenefitAtMaturity6")) + System.Math.Round(Convert.ToInt64(ds.Tables("InvestmentReturn2").Rows(intCounter - 2).Item("FundValue6"))) / 3) + System.Math.Round(Convert.ToInt64(ds.Tables("InvestmentReturn2").Rows(intCounter - 2).Item("FundValue6")) * 2 / 3) + dtCombinationSummary.Rows(0).Item("Annuity_Prev_Option2_Per4") * intAgeDiff)


            ' Premium total uses the same 7 + 5 split as the Option 2 lump sum.
            dtCombinationSummary.Rows(0).Item("SumOfAllPremium") = System.Math.Round((Convert.ToInt64(ds.Tables("InvestmentReturn1").Rows(0).Item("AnnualPremium")) * 7) + (Convert.ToInt64(ds.Tables("InvestmentReturn2").Rows(0).Item("AnnualPremium")) * 5))
            ' Final-year fund plus the estimated benefit; row Term-1 is the same row as
            ' intCounter-2.
            dtCombinationSummary.Rows(0).Item("TotalMaturityBenefit10") = Convert.ToInt64(ds.Tables("InvestmentReturn2").Rows(EbiInput.Term - 1).Item("FundValue10").ToString()) + Convert.ToInt64(ds.Tables("PremiumSummary1").Rows(0).Item("EstimatedBenefitAtMaturity10").ToString())
            dtCombinationSummary.Rows(0).Item("TotalMaturityBenefit6") = Convert.ToInt64(ds.Tables("InvestmentReturn2").Rows(EbiInput.Term - 1).Item("FundValue6").ToString()) + Convert.ToInt64(ds.Tables("PremiumSummary1").Rows(0).Item("EstimatedBenefitAtMaturity6").ToString())

            ' The PremiumSummary1 death benefit plus this product's assured benefit.
            dtCombinationSummary.Rows(0).Item("SumofAssuredBenefits") = Convert.ToInt64(System.Math.Round(Convert.ToDouble(ds.Tables("PremiumSummary1").Rows(0).Item("DeathBenefit")) + Convert.ToDouble(ds.Tables("PremiumSummary2").Rows(0).Item("AssuredBenefit"))))

            '(3) Code End Shubh Retirement Annuity Calculation


            dtCombinationSummary = Nothing
        Catch ex As Exception
            ' Any failure in the calculation or table writes is passed to the caller.
            Throw ex
        End Try

    End Sub


#End Region


#End Region


End Class
