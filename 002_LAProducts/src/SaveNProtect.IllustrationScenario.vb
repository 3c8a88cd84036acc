' Builds the year-by-year benefit illustration for this product under two growth scenarios,
' labelled 6 and 10, and writes one row per policy year into the SNP table.
' EBI_Generate_Scenario_SnPR reads rate tables through EBIParameters, derives the premium from
' form controls and EbiInput, compounds account values, and keeps running state from year to year
' in local "Prev" variables before computing the final vesting amounts and yields. It then calls
' InsertProdToCombo and scales the rider premiums. The remaining handlers send edits in the
' life-assured section through ChangeInLASection to every product, and UpdateLASection copies
' shared values back into locked controls. Option Strict Off allows the implicit string-to-number
' conversions used throughout.
Option Strict Off
Option Explicit On
Partial Public Class SaveNProtect
    Inherits Product
#Region "Interface to Ebi Inputs"
#Region "Variable Interface from Ebiinputs"
#Region "Proposer Page"
#Region "Plan Options Description"
#End Region 'Plan Options Description
#Region "Premium and Payment"
#End Region 'Premium and Payment
#End Region 'Proposer Page
#Region "Life Assured Page"
#End Region
#End Region
#End Region
    ''' <summary>
    ''' Runs one pass per policy year. Each pass uses the previous year's account values and
    ''' accumulated amounts, so the years must be processed in order. Yields are solved after the
    ''' loop, and the rows are inserted only once every year has been computed.
    ''' </summary>
    Public Sub EBI_Generate_Scenario_SnPR()
        Dim dSnPR_GA As Double
        Dim dSnPR_IrrForYeild10 As Double
        Dim dSnPR_IrrForYeild6 As Double
        Dim dProdYrRate As Double
        Dim dPremRateYr As Double
        Dim dPremFrequencyHYRate As Double
        Dim dPremFrequencyMYRate As Double
        Dim dPrem10th As Double
        Dim dPrem6th As Double
        Dim dCumChargesYr As Double
        Dim dCumPremAmtAndTopupYr As Double
        Dim dSnPR_LoanFactor As Double
        Dim dPrevEstimatedTerminalBonus10 As Double
        Dim dPrevEstimatedTerminalBonus6 As Double
        Dim dPrevGACalc As Double
        Dim dPrevEstimatedAccumBonus10 As Double
        Dim dPrevEstimatedAccumBonus6 As Double
        Dim dPremFactor As Double
        Dim dEBIAnnualRate As Double
        Dim dEBISemiAnnualRate As Double
        Dim dImaturity_Volume_Discount As Double
        Dim dAnnualPremiumWOTDetc As Double
        Dim dAccumAnnualPremiumWOTDetc As Double
        Dim dSnPR_MinTermSV As Integer
        Dim dEstimatedTerminalBonus1 As Double
        Dim dEstimatedTerminalBonus2 As Double
        ' A single lookup object serves the scalar, row/column and volume-discount tables read
        ' below.
        Dim EBIParams As New EBIParameters
        Dim iProdFrequency As Integer
        Dim dSurrFactor As EBIParameters
        Dim drow As EBIParameters
        Dim iPolicyStartMonth As Integer
        Dim dblTEmpTermBonus As Double
        Dim dblTEmpTermBonus10 As Double
        Dim sAppDate As String
        Dim dYield As Double
        Dim lYear As Integer
        ' Rows are indexed lYear - 1, so positions 0 to Term - 1 hold the years.
        Dim objTrado(EbiInput.Term) As TraditionalOutputParameters
        dInitialDeathBenefit_SnPR = EbiInput.DeathBenefit
        dInitialPremiumAmount_SnPR = EbiInput.PremiumAmount
        dTotalPremiumAndTopup_SnPR = 0.0
        dTotalChargesForSumm_SnPR = 0.0
        dSnPR_GA = EBIParams.getValueForSArray("SnPR_GA", 0)
        dGAFactor_SnPR = dSnPR_GA
        dSnPR_LoanFactor = EBIParams.getValueForSArray("SnPR_LoanFactor", 0)
        dLoanFactor_SnPR = dSnPR_LoanFactor
        ' Shifts the column used for the surrender-value factor lookup inside the loop.
        dSnPR_MinTermSV = EBIParams.getValueForSArray("SnPR_MinTermSV", 0)
        sProductCode = EBIParams.getValueForString("SnPR_ProductCode")
        ' Both IRR cash-flow arrays start with a negative outflow. The value is dAnnualpre_SnPR as
        ' it stands on entry, not the premium computed below.
        dIRR10_SnPR(0) = -dAnnualpre_SnPR
        dIRR6_SnPR(0) = -dAnnualpre_SnPR
        dAnnualGAEstimatedBonus_SnPR = 0.0
        dAnnualGAEstimatedBonus_SnPR = 0.0
        Dim inx As Integer
        ' Frequency code for the terminal bonus functions: Yearly is 1 and Half-Yearly is 2. Every
        ' other mode text, including all monthly variants, becomes 12.
        If cmbPODPaymentMode.Text = "Yearly" Then
            inx = 1
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            inx = 2
        Else
            inx = 12
        End If
        Dim iEBIAge As Integer
        For lYear = 1 To EbiInput.Term
            objTrado(lYear - 1) = New TraditionalOutputParameters
            ' Rate lookups use an age two years lower when GenderID is non-zero and the age is
            ' over 20. For example, age 30 with GenderID 1 reads the table at 28, while age 20 is
            ' used unchanged.
            If EbiInput.GenderID <> 0 And EbiInput.Age > 20 Then
                iEBIAge = EbiInput.Age - 2
            Else
                iEBIAge = EbiInput.Age
            End If
            ' The premium rate comes from the age row and term column. The two mode factors come
            ' from row iPremFrequency_SnPR - 1, which treats that field as 1-based.
            dPremRateYr = EBIParams.getValueByRowColLookup("SnPR_PremiumFactor", iEBIAge, EbiInput.Term)
            dEBISemiAnnualRate = EBIParams.getValueForDArray("SnPR_PaymentModeFactors", iPremFrequency_SnPR - 1, 1)
            dEBIAnnualRate = EBIParams.getValueForDArray("SnPR_PaymentModeFactors", iPremFrequency_SnPR - 1, 2) 'Args are Ebi_PayModeFact,Index,Column
            dImaturity_Volume_Discount = EBIParams.getVolDiscFactorForSnPR(EbiInput.DeathBenefit)
            'Premium Calculations
            If cmbPODPaymentMode.Text.ToUpper = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CHEQUE" Then
                ' Monthly modes read the sum assured from the text box and subtract the volume
                ' discount before the mode discount. The Trim(Str(...)) result is text, converted
                ' back into the Double field.
                dAnnualPremium_SnPR = Trim(Str(((Double.Parse(txtPODSumAssured.Text) / 1000) * (dPremRateYr - dImaturity_Volume_Discount) * (1 - dEBISemiAnnualRate) * dEBIAnnualRate)))
            Else
                ' Other modes apply the mode discount to the rate first and then subtract the
                ' volume discount. Example: benefit 100000, rate 50, semi factor 0.02, discount 2
                ' and annual factor 1 give 100 * (49 - 2) * 1 = 4700.
                dAnnualPremium_SnPR = ((dInitialDeathBenefit_SnPR / 1000) * ((dPremRateYr * (1 - dEBISemiAnnualRate)) - dImaturity_Volume_Discount) * dEBIAnnualRate)
            End If
            ' For staff, this replaces the result above with a text-box-based formula. Only the
            ' monthly branch also multiplies by dStaffDiscount.
            If Staff = True Then
                If cmbPODPaymentMode.Text.ToUpper = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CHEQUE" Then
                    dAnnualPremium_SnPR = Trim(Str(((Double.Parse(txtPODSumAssured.Text) / 1000) * (dPremRateYr - dImaturity_Volume_Discount) * (1 - dEBISemiAnnualRate) * dStaffDiscount * dEBIAnnualRate)))
                Else
                    dAnnualPremium_SnPR = Trim(Str(((Double.Parse(txtPODSumAssured.Text) / 1000) * (dPremRateYr - dImaturity_Volume_Discount) * (1 - dEBISemiAnnualRate) * dEBIAnnualRate)))
                End If
            End If
            ' Passes the 0-based frequency index, so a value of 1 here means half-yearly and
            ' doubles the amount. None of these premium inputs depend on lYear, so each pass
            ' produces the same premium. The value left after the loop feeds the yields and the
            ' inserted rows.
            dAnnualPremium_SnPR = CalcAnnualPremium_SnPR(dAnnualPremium_SnPR, iPremFrequency_SnPR - 1)

            ' A second, table-driven discount is applied on top when the staff flag equals 1.
            If iStaffDiscount_SnPR = 1 Then
                dAnnualPremium_SnPR = dAnnualPremium_SnPR * (1 - EBIParams.getValueForSArray("SnPR_StaffDiscount", 0))
            End If
            ' Rounds to whole units with Math.Round's default to-even handling of halves.
            dAnnualPremium_SnPR = Math.Round(dAnnualPremium_SnPR, 0)
            objTrado(lYear - 1).Year = CShort(lYear)
            objTrado(lYear - 1).Age = CShort(EbiInput.Age + lYear - 1)
            objTrado(lYear - 1).GuaranteedAdditions = 0
            ' Both scenarios grow at 0.035 in years 1 to 4. From year 5, scenario 6 grows at 0.01
            ' and scenario 10 at 0.025.
            If lYear <= 4 Then
                dPrem6th = 0.035
                dPrem10th = 0.035
            Else
                dPrem6th = 0.01
                dPrem10th = 0.025
            End If
            ' Year 1 compounds the death benefit, and later years compound the previous year-end
            ' value. Example: 100000 becomes 103500 in year 1 and 107122.5 in year 2.
            If lYear = 1 Then
                objTrado(lYear - 1).AccountValueatEndofyear6 = EbiInput.DeathBenefit * (1 + dPrem6th)
                objTrado(lYear - 1).AccountValueatEndofyear10 = EbiInput.DeathBenefit * (1 + dPrem10th)
            Else
                objTrado(lYear - 1).AccountValueatEndofyear6 = dPrevEstimatedAccumBonus6 * (1 + dPrem6th)
                objTrado(lYear - 1).AccountValueatEndofyear10 = dPrevEstimatedAccumBonus10 * (1 + dPrem10th)
            End If
            drow = New EBIParameters
            ' The date string is built in month/day/year order and read with the invariant culture.
            iPolicyStartMonth = Me.ageCalculation_ACBWhole(CType(Date.Parse(Me.cmbPODPCMonth.Text & "/" & Me.cmbPODPCDay.Text & "/" & Me.cmbPODPCYear.Text, System.Globalization.CultureInfo.InvariantCulture).ToString(), Date))
            'Terminal Bonu Code
            If lYear = EbiInput.Term Then 'changed for termbonus1
                ' As per BRD premium amount is consider 10={10.0026} will be get for calculation .. not consider furrter part.. passing 10.. not 10.0026
                Dim roundedocvalue As Double
                roundedocvalue = System.Math.Round(EbiInput.PremiumAmount)

                ' The terminal bonus is non-zero only in the final year, and negative results are
                ' clamped to 0. Both calls pass the rounded premium and the inx frequency code.
                objTrado(lYear - 1).EstimatedTerminalBonus1 = Math.Max(0, EBIParameters.SNP_GetTerminalBonus6(EbiInput.Term, Age, EbiInput.GenderID, inx, roundedocvalue, EbiInput.DeathBenefit))
                objTrado(lYear - 1).EstimatedTerminalBonus2 = Math.Max(0, EBIParameters.SNP_GetTerminalBonus10(EbiInput.Term, Age, EbiInput.GenderID, inx, roundedocvalue, EbiInput.DeathBenefit))
            Else
                objTrado(lYear - 1).EstimatedTerminalBonus1 = 0
                objTrado(lYear - 1).EstimatedTerminalBonus2 = 0
            End If
            ' Keeps the latest terminal bonuses for the vesting totals after the loop. Because of
            ' the branch above, these end up as the final-year values.
            dblTEmpTermBonus = objTrado(lYear - 1).EstimatedTerminalBonus1
            dblTEmpTermBonus10 = objTrado(lYear - 1).EstimatedTerminalBonus2
            ' The accumulated amount is the year-end value above the death benefit, plus the
            ' terminal bonus (which is zero before the final year).
            objTrado(lYear - 1).AccumulatedGuaranteedAdditionScene1 = objTrado(lYear - 1).AccountValueatEndofyear6 - EbiInput.DeathBenefit + objTrado(lYear - 1).EstimatedTerminalBonus1
            objTrado(lYear - 1).AccumulatedGuaranteedAdditionScene2 = objTrado(lYear - 1).AccountValueatEndofyear10 - EbiInput.DeathBenefit + objTrado(lYear - 1).EstimatedTerminalBonus2
            dEstimatedAccumBonus_SnPR6 = objTrado(lYear - 1).AccumulatedGuaranteedAdditionScene1
            dEstimatedAccumBonus_SnPR10 = objTrado(lYear - 1).AccumulatedGuaranteedAdditionScene2
            If lYear <= 4 Then
                objTrado(lYear - 1).EstimatedPVReversionaryBonus1 = 0.0
                objTrado(lYear - 1).EstimatedPVReversionaryBonus2 = 0.0
            Else
                ' From year 5, the figure is this year's accumulated amount minus last year's,
                ' excluding this year's terminal bonus. dPrevGACalc holds last year's scenario-6
                ' amount and dPrevEstimatedTerminalBonus10 holds last year's scenario-10 amount.
                objTrado(lYear - 1).EstimatedPVReversionaryBonus1 = objTrado(lYear - 1).AccumulatedGuaranteedAdditionScene1 - dPrevGACalc - objTrado(lYear - 1).EstimatedTerminalBonus1
                objTrado(lYear - 1).EstimatedPVReversionaryBonus2 = objTrado(lYear - 1).AccumulatedGuaranteedAdditionScene2 - dPrevEstimatedTerminalBonus10 - objTrado(lYear - 1).EstimatedTerminalBonus2
            End If
            ' Carries the year-end values forward as the base for next year's compounding.
            dPrevEstimatedAccumBonus6 = objTrado(lYear - 1).AccountValueatEndofyear6
            dPrevEstimatedAccumBonus10 = objTrado(lYear - 1).AccountValueatEndofyear10
            ' Years 1 to 4 report the scenario-6 accumulated amount as guaranteed additions.
            ' dGACalc_SnPR therefore ends at the year-4 value, or at the last year's value when
            ' the term is shorter than 4.
            If lYear < 5 Then
                objTrado(lYear - 1).GuaranteedAdditions = objTrado(lYear - 1).AccumulatedGuaranteedAdditionScene1
                dGACalc_SnPR = objTrado(lYear - 1).GuaranteedAdditions
            Else
                objTrado(lYear - 1).GuaranteedAdditions = 0
            End If
            dPrevGACalc = objTrado(lYear - 1).AccumulatedGuaranteedAdditionScene1
            dPrevEstimatedTerminalBonus10 = objTrado(lYear - 1).AccumulatedGuaranteedAdditionScene2
            'Calculations of Maturity nd Death Benefit
            dAccumAnnualPremiumWOTDetc = dAccumAnnualPremiumWOTDetc + dAnnualPremium_SnPR
            ' Compares the row's attained age, which is entry age + lYear - 1. Up to age 7 the
            ' death benefit is the cumulative premiums paid; after that it is the year-end value.
            ' Example: entry age 5 gives cumulative premiums in years 1 to 3 and the account value
            ' from year 4.
            If objTrado(lYear - 1).Age <= 7 Then
                objTrado(lYear - 1).DeathBenefit6 = dAccumAnnualPremiumWOTDetc
                objTrado(lYear - 1).DeathBenefit10 = dAccumAnnualPremiumWOTDetc
            Else
                objTrado(lYear - 1).DeathBenefit6 = objTrado(lYear - 1).AccountValueatEndofyear6
                objTrado(lYear - 1).DeathBenefit10 = objTrado(lYear - 1).AccountValueatEndofyear10
            End If
            'Calculation of GA Surrender Value
            dSurrFactor = New EBIParameters
            ' Row is the policy year and column is the term minus the minimum term; the table
            ' holds percentages, so the factor is divided by 100.
            dSVFactor_SnPR = dSurrFactor.getValueForDArray("SnPR_SVFactors", CShort(lYear), EbiInput.Term - dSnPR_MinTermSV) / 100
            If lYear < 3 Then
                objTrado(lYear - 1).GASurrenderValue1 = 0.0
                objTrado(lYear - 1).GASurrenderValue2 = 0.0
            Else
                ' No surrender value is shown in years 1 and 2. Example: with a premium of 10000
                ' in year 3, the fixed part is 0.35 * 10000 * 2 = 7000, plus the factor times the
                ' accumulated amount excluding the terminal bonus.
                objTrado(lYear - 1).GASurrenderValue1 = 0.35 * System.Math.Round(EbiInput.PremiumAmount) * (lYear - 1) + (dSVFactor_SnPR * (objTrado(lYear - 1).AccumulatedGuaranteedAdditionScene1 - objTrado(lYear - 1).EstimatedTerminalBonus1))
                objTrado(lYear - 1).GASurrenderValue2 = 0.35 * System.Math.Round(EbiInput.PremiumAmount) * (lYear - 1) + (dSVFactor_SnPR * (objTrado(lYear - 1).AccumulatedGuaranteedAdditionScene2 - objTrado(lYear - 1).EstimatedTerminalBonus2))
            End If
            'Estimated Guaranteed Surrender Value
            If lYear < 3 Then
                objTrado(lYear - 1).EstimatedAccumulatedBonusNonGuaranteedScene1 = 0.0
                objTrado(lYear - 1).EstimatedAccumulatedBonusNonGuaranteedScene2 = 0.0
            Else
                ' Adds the share of the death benefit earned so far, DeathBenefit * lYear / Term,
                ' before applying the factor. Example: 100000 over 10 years adds 30000 in year 3.
                objTrado(lYear - 1).EstimatedAccumulatedBonusNonGuaranteedScene1 = dSVFactor_SnPR * (objTrado(lYear - 1).AccumulatedGuaranteedAdditionScene1 - objTrado(lYear - 1).EstimatedTerminalBonus1 + (EbiInput.DeathBenefit * lYear / EbiInput.Term))
                objTrado(lYear - 1).EstimatedAccumulatedBonusNonGuaranteedScene2 = dSVFactor_SnPR * (objTrado(lYear - 1).AccumulatedGuaranteedAdditionScene2 - objTrado(lYear - 1).EstimatedTerminalBonus2 + (EbiInput.DeathBenefit * lYear / EbiInput.Term))
            End If

            ' The surrender value reported is the larger of the two methods, and the loan figures
            ' below are 80 percent of it.
            objTrado(lYear - 1).EstimatedGuaranteedSurrenderValue1 = Math.Max(objTrado(lYear - 1).GASurrenderValue1, objTrado(lYear - 1).EstimatedAccumulatedBonusNonGuaranteedScene1)
            objTrado(lYear - 1).EstimatedGuaranteedSurrenderValue2 = Math.Max(objTrado(lYear - 1).GASurrenderValue2, objTrado(lYear - 1).EstimatedAccumulatedBonusNonGuaranteedScene2)
            'Calculation for Loan Available Now
            objTrado(lYear - 1).EstimatedLoanAvailable1 = 0.8 * objTrado(lYear - 1).EstimatedGuaranteedSurrenderValue1
            objTrado(lYear - 1).EstimatedLoanAvailable2 = 0.8 * objTrado(lYear - 1).EstimatedGuaranteedSurrenderValue2
        Next lYear
        ' Algebraically this equals DeathBenefit plus the final accumulated amount, which is the
        ' final year-end value plus the terminal bonus. The GA and bonus terms cancel out.
        dEstimatedTotalVestingAmt_SnPR1 = EbiInput.DeathBenefit + dGACalc_SnPR + dblTEmpTermBonus + (dEstimatedAccumBonus_SnPR6 - dGACalc_SnPR - dblTEmpTermBonus)
        dEstimatedTotalVestingAmt_SnPR2 = EbiInput.DeathBenefit + dGACalc_SnPR + dblTEmpTermBonus10 + (dEstimatedAccumBonus_SnPR10 - dGACalc_SnPR - dblTEmpTermBonus10)
        ' Rate solves for the yield over Term beginning-of-period payments of the annual premium,
        ' starting from a 0.1 guess. If it fails, the exception is swallowed and the failed yield
        ' stays at zero.
        dYield6 = 0
        dYield10 = 0
        Try
            'Generate IRR Code
            Dim dTempYield6 As Double
            Dim dTempYield10 As Double
            ' Rate's period count is the policy term, with one premium per year.
            dTempYield6 = EbiInput.Term
            dTempYield10 = EbiInput.Term
            ' The premium is negative as an outflow against the positive vesting amount, with zero
            ' present value. Payments fall at the start of each year.
            dYield6 = Rate(dTempYield6, -1 * dAnnualPremium_SnPR, 0, dEstimatedTotalVestingAmt_SnPR1, DueDate.BegOfPeriod, 0.1)
            dYield10 = Rate(dTempYield10, -1 * dAnnualPremium_SnPR, 0, dEstimatedTotalVestingAmt_SnPR2, DueDate.BegOfPeriod, 0.1)

        Catch ex As Exception


        End Try

        ' Registers this product's first premium and mode in the shared combo before the rider
        ' amounts are scaled.
        InsertProdToCombo()
        ' Here iPremFrequency_SnPR is compared as 1-based. Rider premiums are multiplied by 1, 2
        ' or 12, and CInt rounds halves to even.
        If iPremFrequency_SnPR = 1 Then
            dADBRPre_SnPR = CInt(dADBRPremDouble)
            dABRPre_SnPR = CInt(dABRPremDouble)
            dCIRPre_SnPR = CInt(dCIRPremDouble)
        ElseIf iPremFrequency_SnPR = 2 Then
            dADBRPre_SnPR = CInt(dADBRPremDouble * 2)
            dABRPre_SnPR = CInt(dABRPremDouble * 2)
            dCIRPre_SnPR = CInt(dCIRPremDouble * 2)
        Else
            dADBRPre_SnPR = CInt(dADBRPremDouble * 12)
            dABRPre_SnPR = CInt(dABRPremDouble * 12)
            dCIRPre_SnPR = CInt(dCIRPremDouble * 12)
        End If
        ' Both branches read the combo text, so the flag does not change the stored channel.
        If Not Common.B_OBTERO_SaleChannel Then
            strSalesChannel = cmbSalesChannel.Text
        Else
            strSalesChannel = cmbSalesChannel.Text
        End If
        ' Inserts one row per year with positional values and no column list, so the order of
        ' values must match the SNP table's column order.
        For lYear = 1 To EbiInput.Term
            strSQL(0) = "Insert into SNP"
            ' Single quotes in names are doubled so they can sit inside the quoted SQL literals.
            ' The date of birth is written as dd-MMM-yyyy.
            strSQL(0) = strSQL(0) & " values('" & objTrado(lYear - 1).Year & "','" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','" & Format(DateOfBirth, "dd-MMM-yyyy") & "','" & objTrado(lYear - 1).Age & "',"
            strSQL(0) = strSQL(0) & "'" & EbiInput.Age & "','" & EbiInput.Term & "','" & EbiInput.Gender & "','" & dAnnualPremium_SnPR & "','" & objTrado(lYear - 1).GuaranteedAdditions & "',"
            strSQL(0) = strSQL(0) & "'" & objTrado(lYear - 1).EstimatedPVReversionaryBonus1 & "','" & objTrado(lYear - 1).EstimatedPVReversionaryBonus2 & "','" & objTrado(lYear - 1).EstimatedTerminalBonus1 & "','" & objTrado(lYear - 1).EstimatedTerminalBonus2 & "',"
            strSQL(0) = strSQL(0) & "'" & objTrado(lYear - 1).DeathBenefit6 & "','" & objTrado(lYear - 1).DeathBenefit10 & "','" & objTrado(lYear - 1).GASurrenderValue1 & "','" & objTrado(lYear - 1).GASurrenderValue2 & "',"
            strSQL(0) = strSQL(0) & "'" & objTrado(lYear - 1).EstimatedAccumulatedBonusNonGuaranteedScene1 & "','" & objTrado(lYear - 1).EstimatedAccumulatedBonusNonGuaranteedScene2 & "',"
            strSQL(0) = strSQL(0) & "'" & objTrado(lYear - 1).AccumulatedGuaranteedAdditionScene1 & "','" & objTrado(lYear - 1).AccumulatedGuaranteedAdditionScene2 & "','" & objTrado(lYear - 1).EstimatedGuaranteedSurrenderValue1 & "','" & objTrado(lYear - 1).EstimatedGuaranteedSurrenderValue2 & "','" & objTrado(lYear - 1).EstimatedLoanAvailable1 & "','" & objTrado(lYear - 1).EstimatedLoanAvailable2 & "',"
            strSQL(0) = strSQL(0) + "'" + EbiInput.PremiumPaymentFrequencyDesc + "',"
            strSQL(0) = strSQL(0) & "'" & EbiInput.DeathBenefit & "','" & EbiInput.ADBRSumAssured & "',"
            strSQL(0) = strSQL(0) & "'" & dADBRPre_SnPR & "','" & EbiInput.IBRSumAssured & "','" & dABRPre_SnPR & "','" & EbiInput.CIRSumAssured & "','" & dCIRPre_SnPR & "',"
            ' The "%" in the format multiplies each yield by 100 and keeps two decimals.
            strSQL(0) = strSQL(0) & "'" & EbiInput.Term & "','" & strProductCode & "','" & StrProductName & "','" & Replace(strSalesChannel, "'", "''") & "','" & dTotFirstPrem & "','" & dPremInstallment & "','" & dServiceTax & "','" & dEduCess & "','" & Format(dYield6, "###.00%") & "','" & Format(dYield10, "###.00%") & "')"
            ' The whole array is passed, with the statement in element 0.
            objDB.ExecuteNonSql(strSQL)
        Next lYear
    End Sub

    ''' <summary>
    ''' Chooses the first-premium total by the result of Common.AgeProofType for the current
    ''' AgeProof, then registers it with the mode text and dSNPPremDouble.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        If Common.AgeProofType(AgeProof) Then
            InsertIntoCombo(StrProductName, dTotalFirstPremXRT, cmbPODPaymentMode.Text, dSNPPremDouble)
        Else
            InsertIntoCombo(StrProductName, dTotalFirstPremWOXRT, cmbPODPaymentMode.Text, dSNPPremDouble)
        End If
    End Sub
    ''' <summary>
    ''' Receives the 0-based frequency index. Index 0 returns the amount unrounded, 1 rounds and
    ''' doubles, and anything else rounds and multiplies by 12. Example: 1234.6 at index 1 gives
    ''' 1235 * 2 = 2470. The string comparisons rely on Option Strict Off conversion.
    ''' </summary>
    Private Function CalcAnnualPremium_SnPR(ByVal dAnnualPremium_SnPR As Double, ByVal iPremFrequency_SnPR As Integer) As Double
        Dim dAnnulPre As Double
        If (iPremFrequency_SnPR = "0") Then
            dAnnulPre = dAnnualPremium_SnPR * 1
        ElseIf iPremFrequency_SnPR = "1" Then
            dAnnulPre = Math.Round(dAnnualPremium_SnPR) * 2
        Else
            dAnnulPre = Math.Round(dAnnualPremium_SnPR) * 12
        End If
        CalcAnnualPremium_SnPR = dAnnulPre
    End Function
    ''' <summary>
    ''' Clears Combo, then generates the illustration and the "SNP" report only if validation passes
    ''' and ShowPopUp returns False. Otherwise focus moves to the product form's popup instead.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        If ValidateInputData() Then
            If ShowPopUp() Then
                objFrmProduct.ComboShowPopUpFocus()
            Else
                Me.Cursor = Cursors.WaitCursor
                EBI_Generate()
                CReport("SNP")
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clears Common.blnSetData before SetLADetails, then asks the product form to push the
    ''' life-assured data to every product.
    ''' </summary>
    Private Sub ChangeInLASection()
        Common.blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub
    ''' <summary>
    ''' Each life-assured control below runs the same propagation as soon as its value changes.
    ''' </summary>
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub txtLAMICRCode_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub
    Private Sub txtLAPinCode_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLAHtWt_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()

    End Sub
    ''' <summary>
    ''' Copies the shared Common values into this form's life-assured fields and disables each
    ''' control so they are not edited here.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = Common.strApplicationNumber
        txtLAApplicationNo.Enabled = False
        ' Assigning SelectedIndex raises SelectedIndexChanged when the index actually changes,
        ' which routes through ChangeInLASection.
        cmbLAAddressProof.SelectedIndex = Common.intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False
        cmbLAIdentityProof.SelectedIndex = Common.intIdentityProof
        cmbLAIdentityProof.Enabled = False
        cmbLAIncomeProof.SelectedIndex = Common.intIncomeProof
        cmbLAIncomeProof.Enabled = False
        IsSignedBI = Common.blnEBIProof
        chkLAEBIProofProvided.Enabled = False
        MicrCode = Common.strMICRCode
        txtLAMICRCode.Enabled = False
        PinCode = Common.strPINCode
        txtLAPinCode.Enabled = False
        IsHtWtSubmitted = Common.blnHTWT
        chkLAHtWt.Enabled = False
        IsNomPropAppointee = Common.blnNominee
        chkLANomProposerAppointee.Enabled = False


    End Sub
    ''' <summary>
    ''' Runs only after both load flags are set. The validation result is not checked before
    ''' AllocateUpfrontValues runs.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()

        End If
    End Sub

End Class
