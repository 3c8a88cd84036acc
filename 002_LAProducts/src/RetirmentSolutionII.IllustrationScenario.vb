' Builds a two-scenario benefit illustration for a savings product and turns it into a PDF. The
' method first derives a rounded annual premium from parameter-table factors. It then projects two
' account-value tracks year by year through the term, deriving terminal bonuses, additions,
' surrender values and loan amounts for each. It solves each track's yield and fills a cloned
' dataset with applicant, yearly, post-term, annuity and summary rows before calling CreateSNPPDF.
' It reads form controls and many class-level _SnPR fields and writes several back, so the premium
' frequency, rider premiums and text boxes must be populated before it runs.
Partial Public Class RetirmentSolutionII
    Inherits Product
    ''' <summary>
    ''' Two passes share objOut: the first loop computes every year's figures, and the later table
    ''' loops read them back by the same zero-based index (year minus one).
    ''' </summary>
    Public Sub EBI_Generate_Scenario_SnPR()
        Dim lClaimedAmount, lSamrtHealth, lAccumSamrtHealth, lHealthCare As Double
        Dim lSamrtHealth2, lAccumSamrtHealth2, lEstimatedAccumSamrtHealth2 As Double
        Dim lBalanceDeathBenefit, lTotalVestingAmount, lProjectedSA, lHospitalizationBenefit As Double
        Dim lEstimatedAccumSamrtHealth, lEstimatedTerminalBonus1, lEstimatedTerminalBonus2, lEstimatedHealthCarePrem, lEstimatedHealthCare2 As Double
        Dim lPremHospitalizationBen, lSAOnSamrtHealthPrem, lSAOnHospitalizationBen, lSARisk As Double
        Dim lProjectedAnnuity, lProjectedAnnuity2, lTerminalBonusNonUnit, lEstimatedSumAssured, lAnnEstimatedBonusTerm As Double
        Dim lGACalc, lEstimatedAccumBonus1, lEstimatedAccumBonus2, lEstimatedAccumBonusTerm As Double
        Dim lEstimatedAccumBonusNonGauaranteedScene10, lEstimatedAccumBonusNonGauaranteedScene6 As Double
        Dim lGuaranteedSurrenderVal10, lGuaranteedSurrenderVal6, lTotalPremiumAndTopup As Double
        Dim lEstimatedGuaranteedSurrenderVal10, lEstimatedGuaranteedSurrenderVal6 As Double
        Dim lEstimatedLoanAvailable10, lEstimatedLoanAvailable6 As Double
        Dim dblYield, lEstimatedTotalVestingAmt10, lEstimatedTotalVestingAmt6 As Double
        Dim dblEstimatedTotalVestingAmt_SnPR10, dblEstimatedTotalVestingAmt_SnPR6 As Double
        ' The upper bound is Term, so the array has Term+1 slots; the projection loop fills
        ' indices 0 to Term-1.
        Dim objOut(EbiInput.Term) As TraditionalOutputParameters
        Dim iCount, index, iPremiumMode As Integer
        Dim iMaturityAge As Integer
        Dim strText As String
        Dim dblAccValue, dblClaimedSA, dblClaimedSA2, dblAnnuityIncome, dblAnnuityRate As Double
        Dim dblAccValue2 As Double
        Dim dblInvestmentRate As Double
        Dim dblFund As Double
        Dim objParm As New EBIParameters
        Dim objEsr, objSVParm As EBIParameters
        Dim iSpouseAge As Integer

        Dim dblAccountValuePrevYr, dblEstimatedAccMaturity10, dblEstimatedAccMaturity6 As Double
        Dim dblPremiumFactor, dblModeFactor1, dblModeFactor2 As Double
        Dim dblEstimatedTermBen_NonUnit As Double
        Dim dblGuaranteedThroughWithdrawal As Double
        Dim dblNetYield10 As Double

        ' Snapshot the inputs and zero the instance-level running totals so a repeated run starts
        ' clean.
        dInitialDeathBenefit_SnPR = EbiInput.DeathBenefit
        dInitialPremiumAmount_SnPR = EbiInput.PremiumAmount
        dTotalPremiumAndTopup_SnPR = 0
        dTotalChargesForSumm_SnPR = 0

        ' Scalar factors sit at index 0 of their parameter arrays; iMinTermForSV later shifts the
        ' surrender-factor column so that a term equal to it maps to column 0.
        dGAFactor_SnPR = objParm.getValueForSArray("SnPR_GA", 0)
        dLoanFactor_SnPR = objParm.getValueForSArray("SnPR_LoanFactor", 0)
        Dim iMinTermForSV As Integer = CInt(objParm.getValueForSArray("SnPR_MinTermSV", 0))
        sProductCode = objParm.getValueForString("SnPR_ProductCode")

        ' Both IRR series are seeded with the premium as a year-0 outflow, using dAnnualpre_SnPR
        ' as it stands before this method recomputes dAnnualPremium_SnPR.
        dIRR10_SnPR(0) = -dAnnualpre_SnPR
        dIRR6_SnPR(0) = -dAnnualpre_SnPR

        dAnnualGAEstimatedBonus_SnPR = 0
        dAnnualGAEstimatedBonus_SnPR = 0

        ' Only the exact texts "Yearly" and "Half-Yearly" give 1 and 2; every other text,
        ' including the monthly variants, gives 12. This mode feeds only the terminal-bonus
        ' lookups, while the premium uses iPremFrequency_SnPR.
        If Me.cmbPODPaymentMode.Text = "Yearly" Then
            iPremiumMode = 1
        ElseIf Me.cmbPODPaymentMode.Text = "Half-Yearly" Then
            iPremiumMode = 2
        Else
            iPremiumMode = 12        'for monthly
        End If

        ' One pass per policy year 1..Term; year n is stored at index n-1.
        For iCount = 1 To EbiInput.Term
            objOut(iCount - 1) = New TraditionalOutputParameters

            ' Lookup age is two years lower when GenderID is non-zero and Age is over 20. For
            ' example, Age 35 with GenderID 1 gives 33, and Age 20 stays 20.
            If EbiInput.GenderID <> 0 And EbiInput.Age > 20 Then
                iMaturityAge = EbiInput.Age - 2
            Else
                iMaturityAge = EbiInput.Age
            End If
            ' Row is the adjusted age and column is the term; none of these inputs change per
            ' year, so every pass produces the same premium.
            dblPremiumFactor = objParm.getValueByRowColLookup("SnPR_PremiumFactor", iMaturityAge, EbiInput.Term)
            ' The mode-factor row is the frequency minus one; column 1 reduces the rate and column
            ' 2 scales it.
            dblModeFactor1 = objParm.getValueForDArray("SnPR_PaymentModeFactors", iPremFrequency_SnPR - 1, 1)
            dblModeFactor2 = objParm.getValueForDArray("SnPR_PaymentModeFactors", iPremFrequency_SnPR - 1, 2)
            dblGuaranteedThroughWithdrawal = objParm.getVolDiscFactorForSnPR(EbiInput.DeathBenefit)

            ' The two formulas group terms differently. Take 100 units of 1000, factor 50,
            ' discount 2, mode factors 0.02 and 1. The monthly path gives 100*(48)*(0.98) = 4704;
            ' the other path gives 100*(49 - 2) = 4700.
            If cmbPODPaymentMode.Text.ToUpper = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CHEQUE" Then
                ' Str renders with a leading space that Trim removes, and the string converts back
                ' to Double on assignment; Double.Parse throws if SUM_Assured is not numeric.
                dAnnualPremium_SnPR = Trim(Str((Double.Parse(SUM_Assured) / 1000) * (dblPremiumFactor - dblGuaranteedThroughWithdrawal) * (1 - dblModeFactor1) * dblModeFactor2))
            Else
                dAnnualPremium_SnPR = dInitialDeathBenefit_SnPR / 1000 * ((dblPremiumFactor * (1 - dblModeFactor1)) _
                                         + (-dblGuaranteedThroughWithdrawal)) * dblModeFactor2
            End If
            '''''''''''''''''''''''Staff Discount Code'''''''''''''''''''''''''''''''''''''''''''''''''''''
            If Staff = True Then
                ' For staff, the monthly modes apply the dStaffDiscount multiplier. Other modes
                ' are recomputed with the monthly grouping and no discount, replacing the value
                ' from above.
                If cmbPODPaymentMode.Text.ToUpper = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CHEQUE" Then
                    dAnnualPremium_SnPR = Trim(Str((Double.Parse(SUM_Assured) / 1000) * (dblPremiumFactor - dblGuaranteedThroughWithdrawal) * (1 - dblModeFactor1) * dStaffDiscount * dblModeFactor2))
                Else
                    dAnnualPremium_SnPR = Trim(Str((Double.Parse(SUM_Assured) / 1000) * (dblPremiumFactor - dblGuaranteedThroughWithdrawal) * (1 - dblModeFactor1) * dblModeFactor2))
                End If
            End If
            ''''''''''''''''''''''''''''''''End Of Code''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            dAnnualPremium_SnPR = CalcAnnualPremium_SnPR(dAnnualPremium_SnPR, iPremFrequency_SnPR - 1)

            ' A separate percentage discount from the parameter table; it applies on top of the
            ' Staff path when both are set. For example, 4704 at 0.1 gives 4233.6.
            If iStaffDiscount_SnPR = 1 Then
                dAnnualPremium_SnPR = dAnnualPremium_SnPR * (1 - objParm.getValueForSArray("SnPR_StaffDiscount", 0))
            End If
            ' Math.Round with no digit count uses round-half-to-even, so 4233.5 gives 4234 and
            ' 4234.5 also gives 4234.
            dAnnualPremium_SnPR = Math.Round(dAnnualPremium_SnPR, 0)


            objOut(iCount - 1).Year = iCount
            objOut(iCount - 1).Age = EbiInput.Age + iCount - 1
            objOut(iCount - 1).GuaranteedAdditions = 0.0

            ' dblEstimatedTermBen_NonUnit holds track 6's growth rate and dblEstimatedAccMaturity6
            ' holds track 10's. Both are 0.035 in years 1-4; from year 5 they are 0.01 and 0.015.
            If iCount <= 4 Then
                dblEstimatedTermBen_NonUnit = 0.035
                dblEstimatedAccMaturity6 = 0.035
            Else
                dblEstimatedTermBen_NonUnit = 0.01
                dblEstimatedAccMaturity6 = 0.015
            End If

            '***************estimated fund value start*************************
            If iCount = 1 Then
                ' Year 1 grows the death benefit, and later years compound the carried value. With
                ' 100000: years 1-4 give 103500, 107122.5, 110871.79 and 114752.30 on both tracks.
                ' Year 5 gives 115899.82 on track 6 and 116473.59 on track 10.
                objOut(iCount - 1).AccountValueatEndofyear6 =
                    EbiInput.DeathBenefit * (1 + dblEstimatedTermBen_NonUnit)
                objOut(iCount - 1).AccountValueatEndofyear10 =
                    EbiInput.DeathBenefit * (1 + dblEstimatedAccMaturity6)
            Else
                objOut(iCount - 1).AccountValueatEndofyear6 =
                    dblAccountValuePrevYr * (1 + dblEstimatedTermBen_NonUnit)
                objOut(iCount - 1).AccountValueatEndofyear10 =
                    dblEstimatedAccMaturity10 * (1 + dblEstimatedAccMaturity6)
            End If
            '***************estimated fund value end*************************
            objEsr = New EBIParameters
            ' Terminal bonuses exist only in the final year and are clamped at zero; the lookups
            ' use the class-level Age and the rounded premium amount.
            If iCount = EbiInput.Term Then
                Dim _SNPPremiumAmt As Double = Math.Round(EbiInput.PremiumAmount)
                objOut(iCount - 1).EstimatedTerminalBonus1 =
                    Math.Max(0, EBIParameters.SNP_GetTerminalBonus6(EbiInput.Term,
                             CInt(Age), EbiInput.GenderID, iPremiumMode, _SNPPremiumAmt, EbiInput.DeathBenefit))
                objOut(iCount - 1).EstimatedTerminalBonus2 = Math.Max(0, EBIParameters.SNP_GetTerminalBonus8(EbiInput.Term,
                             CInt(Age), EbiInput.GenderID, iPremiumMode, _SNPPremiumAmt, EbiInput.DeathBenefit))
            Else
                objOut(iCount - 1).EstimatedTerminalBonus1 = 0
                objOut(iCount - 1).EstimatedTerminalBonus2 = 0
            End If

            ' Overwritten each pass, so after the loop these hold the final-year bonuses used in
            ' the vesting totals.
            lEstimatedTerminalBonus1 = objOut(iCount - 1).EstimatedTerminalBonus1
            lEstimatedTerminalBonus2 = objOut(iCount - 1).EstimatedTerminalBonus2

            ' Addition equals growth above the death benefit plus that year's terminal bonus. For
            ' example, year 1 gives 103500 - 100000 + 0 = 3500.
            objOut(iCount - 1).AccumulatedGuaranteedAdditionScene1 = objOut(iCount - 1).AccountValueatEndofyear6 - EbiInput.DeathBenefit + objOut(iCount - 1).EstimatedTerminalBonus1
            objOut(iCount - 1).AccumulatedGuaranteedAdditionScene2 = objOut(iCount - 1).AccountValueatEndofyear10 - EbiInput.DeathBenefit + objOut(iCount - 1).EstimatedTerminalBonus2

            dEstimatedAccumBonus_SnPR6 = objOut(iCount - 1).AccumulatedGuaranteedAdditionScene1

            dEstimatedAccumBonus_SnPR10 = objOut(iCount - 1).AccumulatedGuaranteedAdditionScene2

            ' At this point lAccumSamrtHealth still holds the previous year's addition (set
            ' below), so from year 5 this is the year's increment excluding the terminal bonus.
            ' For example, year 5 on track 6 gives 15899.82 - 14752.30 = 1147.52.
            If iCount <= 4 Then
                objOut(iCount - 1).EstimatedPVReversionaryBonus1 = 0
                objOut(iCount - 1).EstimatedPVReversionaryBonus2 = 0
            Else
                objOut(iCount - 1).EstimatedPVReversionaryBonus1 = objOut(iCount - 1).AccumulatedGuaranteedAdditionScene1 - lAccumSamrtHealth - objOut(iCount - 1).EstimatedTerminalBonus1
                objOut(iCount - 1).EstimatedPVReversionaryBonus2 = objOut(iCount - 1).AccumulatedGuaranteedAdditionScene2 - lAccumSamrtHealth2 - objOut(iCount - 1).EstimatedTerminalBonus2
            End If

            ' Carry both tracks into the next year's compounding.
            dblAccountValuePrevYr = objOut(iCount - 1).AccountValueatEndofyear6
            dblEstimatedAccMaturity10 = objOut(iCount - 1).AccountValueatEndofyear10

            ' Years 1-4 report track 6's accumulated addition as guaranteed. dGACalc_SnPR ends as
            ' the year-4 value (14752.30 in the example), or as the last year's value if the term
            ' is shorter.
            If iCount < 5 Then
                objOut(iCount - 1).GuaranteedAdditions = objOut(iCount - 1).AccumulatedGuaranteedAdditionScene1
                dGACalc_SnPR = objOut(iCount - 1).GuaranteedAdditions
            Else
                objOut(iCount - 1).GuaranteedAdditions = 0
            End If

            lAccumSamrtHealth = objOut(iCount - 1).AccumulatedGuaranteedAdditionScene1
            lAccumSamrtHealth2 = objOut(iCount - 1).AccumulatedGuaranteedAdditionScene2
            ' dblAccValue sums the premiums paid so far. When the attained age is 7 or less, that
            ' sum is the death benefit; otherwise the track values are.
            dblAccValue += dAnnualPremium_SnPR
            If objOut(iCount - 1).Age <= 7 Then
                objOut(iCount - 1).DeathBenefit6 = dblAccValue
                objOut(iCount - 1).DeathBenefit10 = dblAccValue
            Else
                objOut(iCount - 1).DeathBenefit6 = objOut(iCount - 1).AccountValueatEndofyear6
                objOut(iCount - 1).DeathBenefit10 = objOut(iCount - 1).AccountValueatEndofyear10
            End If

            '******************************************************************************************
            objSVParm = New EBIParameters

            ' Row is the policy year and column is the term minus the minimum term; dividing by
            ' 100 turns the table percentage into a fraction.
            dSVFactor_SnPR = objSVParm.getValueForDArray("SnPR_SVFactors", CShort(iCount), EbiInput.Term - iMinTermForSV) / 100

            ' Nothing is payable in years 1-2. Take year 3, premium 10000 and factor 0.3 on track
            ' 6: 0.35*10000*2 = 7000, plus 0.3*8717.88 = 2615.36, giving 9615.36.
            If iCount < 3 Then
                objOut(iCount - 1).GASurrenderValue1 = 0
                objOut(iCount - 1).GASurrenderValue2 = 0
            Else
                objOut(iCount - 1).GASurrenderValue1 = 0.35 * Math.Round(EbiInput.PremiumAmount) * (iCount - 1) + dSVFactor_SnPR * (objOut(iCount - 1).AccumulatedGuaranteedAdditionScene1 - objOut(iCount - 1).EstimatedTerminalBonus1)
                objOut(iCount - 1).GASurrenderValue2 = 0.35 * Math.Round(EbiInput.PremiumAmount) * (iCount - 1) + dSVFactor_SnPR * (objOut(iCount - 1).AccumulatedGuaranteedAdditionScene2 - objOut(iCount - 1).EstimatedTerminalBonus2)
            End If
            If iCount < 3 Then
                objOut(iCount - 1).EstimatedAccumulatedBonusNonGuaranteedScene1 = 0
                objOut(iCount - 1).EstimatedAccumulatedBonusNonGuaranteedScene2 = 0
            Else
                ' Adds the pro-rata share of the death benefit before applying the factor. For
                ' year 3 of a 10-year term: 0.3*(8717.88 + 30000) = 11615.36.
                objOut(iCount - 1).EstimatedAccumulatedBonusNonGuaranteedScene1 = dSVFactor_SnPR * (objOut(iCount - 1).AccumulatedGuaranteedAdditionScene1 - objOut(iCount - 1).EstimatedTerminalBonus1 + EbiInput.DeathBenefit * iCount / EbiInput.Term)
                objOut(iCount - 1).EstimatedAccumulatedBonusNonGuaranteedScene2 = dSVFactor_SnPR * (objOut(iCount - 1).AccumulatedGuaranteedAdditionScene2 - objOut(iCount - 1).EstimatedTerminalBonus2 + EbiInput.DeathBenefit * iCount / EbiInput.Term)
            End If

            ' The reported value is the larger of the two, which is 11615.36 here. The loan is 80%
            ' of it, which is 9292.29.
            objOut(iCount - 1).EstimatedGuaranteedSurrenderValue1 = Math.Max(objOut(iCount - 1).GASurrenderValue1, objOut(iCount - 1).EstimatedAccumulatedBonusNonGuaranteedScene1)
            objOut(iCount - 1).EstimatedGuaranteedSurrenderValue2 = Math.Max(objOut(iCount - 1).GASurrenderValue2, objOut(iCount - 1).EstimatedAccumulatedBonusNonGuaranteedScene2)

            objOut(iCount - 1).EstimatedLoanAvailable1 = 0.8 * objOut(iCount - 1).EstimatedGuaranteedSurrenderValue1
            objOut(iCount - 1).EstimatedLoanAvailable2 = 0.8 * objOut(iCount - 1).EstimatedGuaranteedSurrenderValue2
        Next

        ' The GA and bonus terms cancel, so each total reduces to the death benefit plus the
        ' final-year accumulated addition of its track.
        dEstimatedTotalVestingAmt_SnPR1 = EbiInput.DeathBenefit + dGACalc_SnPR + lEstimatedTerminalBonus1 + (dEstimatedAccumBonus_SnPR6 - dGACalc_SnPR - lEstimatedTerminalBonus1)
        dEstimatedTotalVestingAmt_SnPR2 = EbiInput.DeathBenefit + dGACalc_SnPR + lEstimatedTerminalBonus2 + (dEstimatedAccumBonus_SnPR10 - dGACalc_SnPR - lEstimatedTerminalBonus2)

        dYield6 = 0
        dYield10 = 0
        Try
            ' This solves for the annual rate at which Term level premiums, paid at the start of
            ' each year, grow to the vesting amount. 0.1 is the starting guess. If Rate throws,
            ' the failed yield stays at zero.
            dYield6 = Rate(EbiInput.Term, -1 * dAnnualPremium_SnPR, 0, dEstimatedTotalVestingAmt_SnPR1, DueDate.BegOfPeriod, 0.1)
            ' Both calls share one Try, so if the first throws, the second is never attempted and
            ' also stays at zero.
            dYield10 = Rate(EbiInput.Term, -1 * dAnnualPremium_SnPR, 0, dEstimatedTotalVestingAmt_SnPR2, DueDate.BegOfPeriod, 0.1)
        Catch ex As Exception

        End Try

        InsertProdToCombo()

        ' Rider premiums are scaled to a yearly figure (x1, x2 or x12 by frequency). CInt rounds
        ' half to even, so 250.25*2 = 500.5 becomes 500.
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

        ' Either branch takes the sales channel from the combo text.
        If Common.B_OBTERO_SaleChannel = False Then
            strSalesChannel = Me.cmbSalesChannel.Text
        Else
            strSalesChannel = Me.cmbSalesChannel.Text
        End If

        ' Clone copies the schema without rows, so every table starts empty; each named table must
        ' exist, or the lookup returns Nothing and the next access throws.
        Dim _ds As DataSet = create_dataSet.Clone
        Dim _row As DataRow = _ds.Tables("EBIResponse").NewRow
        _ds.Tables("EBIResponse").Rows.Add(_row)

        With _ds.Tables("EBIResponse")
            .Rows(0)("FirstName") = EbiInput.FirstName
            .Rows(0)("LastName") = EbiInput.LastName
            ' The MMM month abbreviation follows the current culture.
            .Rows(0)("DateOfBirth") = Format(DateOfBirth, "dd-MMM-yyyy")
            .Rows(0)("Gender") = EbiInput.Gender
            .Rows(0)("MaritalStatus") = 0
            .Rows(0)("Staff") = False
            .Rows(0)("AgeProof") = 0
        End With

        ' Rows are added and then addressed by iCount-1, which relies on the table starting empty.
        ' The post-term income and IA columns are zero here and are filled in the trailing row.
        With _ds.Tables("ComboInvestmentReturn")
            For iCount = 1 To EbiInput.Term
                Dim _newRow4 As DataRow = _ds.Tables("ComboInvestmentReturn").NewRow
                _ds.Tables("ComboInvestmentReturn").Rows.Add(_newRow4)

                .Rows(iCount - 1)("PolicyYear") = objOut(iCount - 1).Year
                .Rows(iCount - 1)("Age") = objOut(iCount - 1).Age
                .Rows(iCount - 1)("AnnualPremium") = Math.Round(dAnnualPremium_SnPR)
                .Rows(iCount - 1)("DeathBenefit6") = Math.Round(objOut(iCount - 1).DeathBenefit6)
                .Rows(iCount - 1)("DeathBenefit10") = Math.Round(objOut(iCount - 1).DeathBenefit10)
                .Rows(iCount - 1)("DeathBenefit_IA6") = 0
                .Rows(iCount - 1)("DeathBenefit_IA10") = 0
                .Rows(iCount - 1)("EstimatedSurrendervalue6") = Math.Round(objOut(iCount - 1).EstimatedGuaranteedSurrenderValue1)
                .Rows(iCount - 1)("EstimatedSurrendervalue10") = Math.Round(objOut(iCount - 1).EstimatedGuaranteedSurrenderValue2)
                .Rows(iCount - 1)("AnnualIncome6") = 0
                .Rows(iCount - 1)("AnnualIncome10") = 0
            Next
        End With

        ' Per-year detail for both tracks. The AccountValue columns carry the accumulated
        ' addition, not the raw account value.
        With _ds.Tables("InvestmentReturn")
            For iCount = 1 To EbiInput.Term
                Dim _newRow As DataRow = _ds.Tables("InvestmentReturn").NewRow
                _ds.Tables("InvestmentReturn").Rows.Add(_newRow)

                .Rows(iCount - 1)("PolicyYear") = objOut(iCount - 1).Year
                .Rows(iCount - 1)("Age") = objOut(iCount - 1).Age
                .Rows(iCount - 1)("AnnualPremium") = Math.Round(dAnnualPremium_SnPR)
                .Rows(iCount - 1)("Accumulated_Guaranteed_Addition") = Math.Round(objOut(iCount - 1).GuaranteedAdditions)
                .Rows(iCount - 1)("Estimated_Bonuse6") = Math.Round(objOut(iCount - 1).EstimatedPVReversionaryBonus1)
                .Rows(iCount - 1)("EstimatedTerminalBonus6") = Math.Round(objOut(iCount - 1).EstimatedTerminalBonus1)
                .Rows(iCount - 1)("Accumulated_Guaranteed_Addition_Estimated_Bonuse6") = Math.Round(objOut(iCount - 1).AccumulatedGuaranteedAdditionScene1)
                .Rows(iCount - 1)("AccountValue6") = Math.Round(objOut(iCount - 1).AccumulatedGuaranteedAdditionScene1)
                .Rows(iCount - 1)("Estimated_Death_Benefit6") = Math.Round(objOut(iCount - 1).DeathBenefit6)
                .Rows(iCount - 1)("Guaranteed_SV6") = Math.Round(objOut(iCount - 1).GASurrenderValue1)
                .Rows(iCount - 1)("NonGuaranteed_SV6") = Math.Round(objOut(iCount - 1).EstimatedAccumulatedBonusNonGuaranteedScene1)
                .Rows(iCount - 1)("SurrenderValue6") = Math.Round(objOut(iCount - 1).EstimatedGuaranteedSurrenderValue1)
                .Rows(iCount - 1)("Estimated_Loan6") = Math.Round(objOut(iCount - 1).EstimatedLoanAvailable1)

                .Rows(iCount - 1)("Estimated_Bonuse10") = Math.Round(objOut(iCount - 1).EstimatedPVReversionaryBonus2)
                .Rows(iCount - 1)("EstimatedTerminalBonus10") = Math.Round(objOut(iCount - 1).EstimatedTerminalBonus2)
                .Rows(iCount - 1)("Accumulated_Guaranteed_Addition_Estimated_Bonuse10") = Math.Round(objOut(iCount - 1).AccumulatedGuaranteedAdditionScene2)
                .Rows(iCount - 1)("AccountValue10") = Math.Round(objOut(iCount - 1).AccumulatedGuaranteedAdditionScene2)
                .Rows(iCount - 1)("Estimated_Death_Benefit10") = Math.Round(objOut(iCount - 1).DeathBenefit10)
                .Rows(iCount - 1)("Guaranteed_SV10") = Math.Round(objOut(iCount - 1).GASurrenderValue2)
                .Rows(iCount - 1)("NonGuaranteed_SV10") = Math.Round(objOut(iCount - 1).EstimatedAccumulatedBonusNonGuaranteedScene2)
                .Rows(iCount - 1)("SurrenderValue10") = Math.Round(objOut(iCount - 1).EstimatedGuaranteedSurrenderValue2)
                .Rows(iCount - 1)("Estimated_Loan10") = Math.Round(objOut(iCount - 1).EstimatedLoanAvailable2)

                lBalanceDeathBenefit += Math.Round(EbiInput.DeathBenefit)
                lProjectedSA += Math.Round(EbiInput.DeathBenefit)
                ' lSamrtHealth keeps the largest guaranteed addition seen, which is the year-4
                ' value; lSamrtHealth2 copies the same track-6 figure.
                If lSamrtHealth < objOut(iCount - 1).GuaranteedAdditions Then
                    lSamrtHealth = objOut(iCount - 1).GuaranteedAdditions
                    lSamrtHealth2 = objOut(iCount - 1).GuaranteedAdditions
                End If
                ' Only the final year's bonus is non-zero, so these sums end as the rounded final
                ' bonuses.
                lEstimatedAccumSamrtHealth += Math.Round(objOut(iCount - 1).EstimatedTerminalBonus1)
                lEstimatedAccumSamrtHealth2 += Math.Round(objOut(iCount - 1).EstimatedTerminalBonus2)
                ' Reassigned every pass, so after the loop it is the final addition minus the GA
                ' maximum and the bonus sum.
                lAccumSamrtHealth = objOut(iCount - 1).AccumulatedGuaranteedAdditionScene1 - lSamrtHealth - lEstimatedAccumSamrtHealth
                lAccumSamrtHealth2 = objOut(iCount - 1).AccumulatedGuaranteedAdditionScene2 - lSamrtHealth2 - lEstimatedAccumSamrtHealth2
                ' SUM_Assured is a string converted implicitly here. The parts telescope: the
                ' total equals the sum assured plus the final-year addition of the track.
                lTotalVestingAmount = SUM_Assured + lSamrtHealth + lAccumSamrtHealth + lEstimatedAccumSamrtHealth
                lSAOnSamrtHealthPrem = SUM_Assured + lSamrtHealth2 + lAccumSamrtHealth2 + lEstimatedAccumSamrtHealth2

            Next iCount
        End With

        lEstimatedSumAssured = lTotalVestingAmount
        lSARisk = lSAOnSamrtHealthPrem

        ' Each track's vesting total is converted to a yearly income over the term.
        lProjectedAnnuity = Calculation_Annuaty(lEstimatedSumAssured, EbiInput.Term)
        lProjectedAnnuity2 = Calculation_Annuaty(lSARisk, EbiInput.Term)

        With _ds.Tables("ComboInvestmentReturn")
            Dim _newRow3 As DataRow = _ds.Tables("ComboInvestmentReturn").NewRow
            _ds.Tables("ComboInvestmentReturn").Rows.Add(_newRow3)

            ' After a completed For loop iCount is Term+1, so index iCount-1 is the new trailing
            ' row and iCount-2 is the final year. A 10-year term gives row 10 labelled "10+".
            .Rows(iCount - 1)("PolicyYear") = CStr(objOut(iCount - 2).Year) & "+"
            .Rows(iCount - 1)("Age") = CStr(EbiInput.Age + EbiInput.Term - 1) & "+"
            .Rows(iCount - 1)("AnnualPremium") = 0
            .Rows(iCount - 1)("DeathBenefit6") = 0
            .Rows(iCount - 1)("DeathBenefit10") = 0
            .Rows(iCount - 1)("DeathBenefit_IA6") = Math.Round(lEstimatedSumAssured)
            .Rows(iCount - 1)("DeathBenefit_IA10") = Math.Round(lSARisk)
            .Rows(iCount - 1)("EstimatedSurrendervalue6") = 0
            .Rows(iCount - 1)("EstimatedSurrendervalue10") = 0
            .Rows(iCount - 1)("AnnualIncome6") = Math.Round(lProjectedAnnuity)
            .Rows(iCount - 1)("AnnualIncome10") = Math.Round(lProjectedAnnuity2)
        End With

        With _ds.Tables("Annuity6")
            Dim _newRow2 As DataRow = _ds.Tables("Annuity6").NewRow
            _ds.Tables("Annuity6").Rows.Add(_newRow2)

            .Rows(0).Item("PurchasePrice") = Math.Round(lEstimatedSumAssured)
            .Rows(0).Item("ServiceTax") = Math.Round(Product.GetServiceTax_Trad(lEstimatedSumAssured))
            .Rows(0).Item("EduCess") = Math.Round(Product.GetEducationCess_Trad(lEstimatedSumAssured))
            ' Adds the two already-rounded stored values.
            .Rows(0).Item("ServiceTaxAndEduCess") = .Rows(0).Item("ServiceTax") + .Rows(0).Item("EduCess")
            .Rows(0).Item("AnnuityAmount") = Math.Round(lProjectedAnnuity)
        End With

        With _ds.Tables("Annuity10")
            Dim _newRow2 As DataRow = _ds.Tables("Annuity10").NewRow
            _ds.Tables("Annuity10").Rows.Add(_newRow2)

            .Rows(0).Item("PurchasePrice") = Math.Round(lSARisk)
            .Rows(0).Item("ServiceTax") = Math.Round(Product.GetServiceTax_Trad(lSARisk))
            .Rows(0).Item("EduCess") = Math.Round(Product.GetEducationCess_Trad(lSARisk))
            .Rows(0).Item("ServiceTaxAndEduCess") = .Rows(0).Item("ServiceTax") + .Rows(0).Item("EduCess")
            .Rows(0).Item("AnnuityAmount") = Math.Round(lProjectedAnnuity2)
        End With

        ' A married applicant's spouse age is parsed from the text box and throws if it is not an
        ' integer. Otherwise it is assumed: Age 40 gives 45 for a female and 35 for anyone else.
        Select Case UCase(MaritalStatus)
            Case "MARRIED"
                iSpouseAge = Integer.Parse(txtPODSpouseAge.Text)
            Case Else
                If Me.Gender.ToUpper = "FEMALE" Then
                    iSpouseAge = Age + 5
                Else
                    iSpouseAge = Age - 5
                End If
        End Select

        With _ds
            Dim _newRow1 As DataRow = .Tables("PremiumSummary").NewRow
            _ds.Tables("PremiumSummary").Rows.Add(_newRow1)

            With .Tables("PremiumSummary")
                .Rows(0).Item("ProductType") = "TRADITIONAL"
                .Rows(0).Item("ProductName") = "SaveNprotect"
                .Rows(0).Item("StoryCode") = "AJ"
                .Rows(0).Item("StoryName") = "OBTERO Retirement Income Solution II"
                .Rows(0).Item("ProductCode") = "E01"
                .Rows(0).Item("ModeOfPayment") = "Yearly"
                .Rows(0).Item("AnnualPremium") = Math.Round(dAnnualPremium_SnPR)
                .Rows(0).Item("Term") = EbiInput.Term
                .Rows(0).Item("DeathBenefit") = Math.Round(EbiInput.DeathBenefit)
                .Rows(0).Item("BasePremium") = Math.Round(dAnnualPremium_SnPR)
                ' Integer.Parse means these text boxes must hold whole numbers; the CDec and
                ' Math.Round steps then leave the value unchanged.
                .Rows(0).Item("PremiumInstallment") = Math.Round(CDec(Integer.Parse(txtTotFirstPrem.Text)))
                .Rows(0).Item("ServiceTax") = Math.Round(CDec(Integer.Parse(txtServiceTax.Text)))
                .Rows(0).Item("EduCess") = Math.Round(CDec(Integer.Parse(txtEduCess.Text)))
                .Rows(0).Item("PremiumInstallmentWithTax") = Math.Round(CDec(Integer.Parse(txtTotFirstPrem.Text)))
                .Rows(0).Item("TotalFirstPremium") = Math.Round(CDec(Integer.Parse(txtTotFirstPrem.Text)))
                .Rows(0).Item("Age") = objOut(0).Age
                .Rows(0).Item("SpouseAge") = iSpouseAge
                .Rows(0).Item("Gender") = EbiInput.Gender
                .Rows(0).Item("SalesChannel") = strSalesChannel.ToString
                .Rows(0).Item("GuaranteedSumAssuredScen1") = Math.Round(EbiInput.DeathBenefit)
                .Rows(0).Item("GuaranteedSumAssuredScen2") = Math.Round(EbiInput.DeathBenefit)
                ' Scen1 columns take the suffixed-2 track totals and Scen2 the unsuffixed ones;
                ' Yield1 and Yield2 follow the same pairing.
                .Rows(0).Item("AccumulatedGuaranteedAdditionScen1") = Math.Round(lSamrtHealth2)
                .Rows(0).Item("AccumulatedGuaranteedAdditionScen2") = Math.Round(lSamrtHealth)
                .Rows(0).Item("AccumulatedBonusNoGuaranteedScen1") = Math.Round(lAccumSamrtHealth2)
                .Rows(0).Item("AccumulatedBonusNoGuaranteedScen2") = Math.Round(lAccumSamrtHealth)
                .Rows(0).Item("EstimatedTerminalBonus1") = Math.Round(lEstimatedAccumSamrtHealth2)
                .Rows(0).Item("EstimatedTerminalBonus2") = Math.Round(lEstimatedAccumSamrtHealth)
                .Rows(0).Item("TotalAmountAtVestingScen1") = Math.Round(lSAOnSamrtHealthPrem)
                .Rows(0).Item("TotalAmountAtVestingScen2") = Math.Round(lTotalVestingAmount)
                ' The percent format multiplies by 100 and appends a percent sign; the # digits
                ' suppress a leading zero, so 0.0725 shows as 7.25% and 0.005 as .50%.
                .Rows(0).Item("Yield1") = Format(dYield10, "###.00%")
                .Rows(0).Item("Yield2") = Format(dYield6, "###.00%")

            End With

        End With
        ' The PDF is opened with its associated application only if the returned path exists on
        ' disk.
        Dim path As String = CreateSNPPDF(_ds)
        If System.IO.File.Exists(path) Then
            Process.Start(path)
        End If
    End Sub

End Class
