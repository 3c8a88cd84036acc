' Builds a two-scenario benefit illustration for a traditional savings product and handles the
' life-assured section of the form. EBI_Generate_Scenario_SnPR prices the premium from lookup
' tables. It then projects each policy year into an array of TraditionalOutputParameters,
' compounding an account value at two guaranteed rate paths (the "6" and "10" series) and deriving
' bonuses, surrender values, loans and death benefits. It copies that array into a cloned DataSet,
' adds a summary row and yields, and renders and opens a PDF. Several running values are carried
' between loop iterations and into the summary, so the loops' order matters. The event handlers
' push life-assured edits into shared Common state, and UpdateLASection pulls that state back and
' locks the controls.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.IO
Imports CrystalDecisions
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared

Partial Public Class CrorepatiSolution
    Inherits Product

#Region " Windows Form Designer generated code "

#End Region



    Public Sub EBI_Generate_Scenario_SnPR()

        Dim SumOfBaseBonusGA6 As Double
        Dim SumOfBonusGA10 As Double
        Dim MaxGuranteedAddition10 As Double
        Dim MaxGuranteedAddition6 As Double
        Dim SumOfBaseTerminalBonus As Double
        Dim SumOfTerminalBonus As Double
        Dim TerminalBonus2 As Double
        Dim TerminalBonus1 As Double
        Dim SumOfBaseDeathBenefit As Double
        Dim SumOfDeathBenefit As Double
        Dim SumAssuredBaseScene6 As Double
        Dim SumAssuredScene10 As Double

        Dim dPVReversionaryBonusScene1_ForYear As Double
        Dim dPVReversionaryBonusScene2_ForYear As Double

        Dim dInterestRateyear6_ForYear As Double
        Dim dInterestRateyear10_ForYear As Double

        Dim PremiumFactor_ForYear As Double
        Dim PaymentModeFactor_ForYear As Double
        Dim ModalFactor_ForYear As Double
        Dim dPVAnnualPremium_SnPR_ForYear As Double

        Dim objEbiCalc As New EBIParameters

        Dim ArrTradOutParams() As TraditionalOutputParameters

        Dim AccountValueEndOfYear6_SnPR As Double
        Dim AccountValueEndOfYear10_SnPR As Double

        Dim year As Integer
        Dim iPremFrequency As Integer
        Dim iMinTermToGetSV As Integer

        Dim ModeFactor As Double
        Dim dRebatePremFactor As Double
        Dim iModeFactor As Integer
        Dim DeathbenefitFactor_ForYear As Double
        Dim tempDeathBenefit As Integer

        ' VB array bounds are inclusive, so this holds Term + 1 slots, and only indices 0 to Term
        ' - 1 are filled and read.
        ArrTradOutParams = New LAProducts.TraditionalOutputParameters(EbiInput.Term) {}

        dInitialDeathBenefit_SnPR = EbiInput.DeathBenefit
        dInitialPremiumAmount_SnPR = EbiInput.PremiumAmount

        dTotalPremiumAndTopup_SnPR = 0
        dTotalChargesForSumm_SnPR = 0


        ' Product constants come from EBIParameters lookups keyed by name, and iMinTermToGetSV
        ' later offsets the surrender-factor column.
        dGAFactor_SnPR = objEbiCalc.getValueForSArray("SnPR_GA", 0)
        dLoanFactor_SnPR = objEbiCalc.getValueForSArray("SnPR_LoanFactor", 0)
        iMinTermToGetSV = CType(objEbiCalc.getValueForSArray("SnPR_MinTermSV", 0), Int32)
        sProductCode = objEbiCalc.getValueForString("SnPR_ProductCode")


        ' The cash-flow series for both scenarios starts with the first annual premium as an
        ' outflow, using the field's value at call time.
        dIRR10_SnPR(0) = 0 - dAnnualpre_SnPR
        dIRR6_SnPR(0) = 0 - dAnnualpre_SnPR

        dAnnualGAEstimatedBonus_SnPR = 0
        dAnnualGAEstimatedBonus_SnPR = 0

        ' The local iPremFrequency is a payment count (1, 2 or 12, with any unrecognised text
        ' treated as 12) and goes only to the terminal bonus functions; the rest of the pricing is
        ' indexed by the field iPremFrequency_SnPR.
        If cmbPODPaymentMode.Text = "Yearly" Then
            iPremFrequency = 1
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            iPremFrequency = 2
        Else
            iPremFrequency = 12
        End If

        For year = 1 To EbiInput.Term

            ArrTradOutParams(year - 1) = New TraditionalOutputParameters


            ' For a nonzero GenderID above age 20, the premium table is read two years younger, so
            ' age 30 looks up row 28; otherwise the actual age is used.
            If EbiInput.GenderID <> 0 And EbiInput.Age > 20 Then         'ie, gender  is Male
                tempDeathBenefit = EbiInput.Age - 2
            Else
                tempDeathBenefit = EbiInput.Age
            End If

            ' The row is the adjusted age and the column is the term, so the per-thousand premium
            ' rate depends on both.
            PremiumFactor_ForYear = objEbiCalc.getValueByRowColLookup("SnPR_PremiumFactor", CType(tempDeathBenefit, Int16), CType(EbiInput.Term, Int16))

            ' Row iPremFrequency_SnPR - 1 selects the payment mode, column 1 is a mode discount
            ' and column 2 a modal multiplier.
            PaymentModeFactor_ForYear = objEbiCalc.getValueForDArray("SnPR_PaymentModeFactors", iPremFrequency_SnPR - 1, 1)
            ModalFactor_ForYear = objEbiCalc.getValueForDArray("SnPR_PaymentModeFactors", iPremFrequency_SnPR - 1, 2)
            ' This rebate factor depends on the size of the death benefit and is subtracted from
            ' the per-thousand rate.
            DeathbenefitFactor_ForYear = objEbiCalc.getVolDiscFactorForSnPR(EbiInput.DeathBenefit)

            ' If payment mode is monthly then for arriving at DB for each year we do as below
            If cmbPODPaymentMode.Text.ToUpper = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CHEQUE" Then

                ' Monthly modes subtract the rebate before applying the mode discount, while other
                ' modes discount first and then subtract. With rate 60, rebate 1 and discount
                ' 0.02, monthly gives 59 × 0.98 = 57.82 per thousand and the other modes give 58.8
                ' − 1 = 57.8.
                dAnnualPremium_SnPR = Trim(Str((((Double.Parse(SUM_Assured)) / 1000) * (PremiumFactor_ForYear - DeathbenefitFactor_ForYear) * (1 - PaymentModeFactor_ForYear) * ModalFactor_ForYear)))
            Else
                dAnnualPremium_SnPR = (dInitialDeathBenefit_SnPR / 1000) * (((PremiumFactor_ForYear) * (1 - PaymentModeFactor_ForYear)) - DeathbenefitFactor_ForYear) * ModalFactor_ForYear
            End If

            ' When Staff is set, this recomputes the premium from SUM_Assured with the
            ' subtract-then-discount order for every mode, and monthly modes also multiply by
            ' dStaffDiscount.
            If Staff = True Then
                If cmbPODPaymentMode.Text.ToUpper = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CHEQUE" Then
                    dAnnualPremium_SnPR = Trim(Str(((Double.Parse(SUM_Assured)) / 1000) * (PremiumFactor_ForYear - DeathbenefitFactor_ForYear) * (1 - PaymentModeFactor_ForYear) * dStaffDiscount * ModalFactor_ForYear))
                Else
                    dAnnualPremium_SnPR = Trim(Str(((Double.Parse(SUM_Assured)) / 1000) * (PremiumFactor_ForYear - DeathbenefitFactor_ForYear) * (1 - PaymentModeFactor_ForYear) * ModalFactor_ForYear))
                End If

            End If

            'If payment frequency is every 1 yr, every 6 months ..
            dAnnualPremium_SnPR = CalcAnnualPremium_SnPR(dAnnualPremium_SnPR, iPremFrequency_SnPR - 1)

            'If the staff discount check box is checked then multiply by the discount
            If iStaffDiscount_SnPR = 1 Then
                ' After CalcAnnualPremium_SnPR scales the modal premium to a yearly total, this
                ' optional discount takes off a further table fraction.
                dAnnualPremium_SnPR = dAnnualPremium_SnPR * (1 - objEbiCalc.getValueForSArray("SnPR_StaffDiscount", 0))
            End If

            ' The whole-rupee result is what every row and the yield calculation use.
            dAnnualPremium_SnPR = System.Math.Round(dAnnualPremium_SnPR, 0)

            ''=======================Assign Values========================
            ArrTradOutParams(year - 1).Year = year
            ' Attained age is entry age plus completed years, so the first year shows the entry
            ' age.
            ArrTradOutParams(year - 1).Age = EbiInput.Age + year - 1
            ArrTradOutParams(year - 1).GuaranteedAdditions = 0

            ' The first four years earn 3.5% in both scenarios. After that, the "6" series earns
            ' 1% and the "10" series 1.5%.
            If year <= 4 Then
                'Guaranteed:
                dInterestRateyear6_ForYear = 0.035
                dInterestRateyear10_ForYear = 0.035
            Else
                'Guaranteed:
                dInterestRateyear6_ForYear = 0.01
                dInterestRateyear10_ForYear = 0.015
            End If


            If year = 1 Then
                ' Year 1 compounds from the death benefit itself. With 1,000,000, both values are
                ' 1,035,000.
                ArrTradOutParams(year - 1).AccountValueatEndofyear6 = EbiInput.DeathBenefit * (1.0 + dInterestRateyear6_ForYear)
                ArrTradOutParams(year - 1).AccountValueatEndofyear10 = EbiInput.DeathBenefit * (1.0 + dInterestRateyear10_ForYear)
            Else
                ArrTradOutParams(year - 1).AccountValueatEndofyear6 = AccountValueEndOfYear6_SnPR * (1.0 + dInterestRateyear6_ForYear)
                ArrTradOutParams(year - 1).AccountValueatEndofyear10 = AccountValueEndOfYear10_SnPR * (1.0 + dInterestRateyear10_ForYear)
            End If


            ' 4.6 Estimated Terminal Bonus
            Dim ebi As New EBIParameters
            Dim TB6 As Double
            Dim TB10 As Double
            Dim PremiumModeval As Integer
            Dim pREmiumError As String
            Dim declPremAmount As Double

            ' Terminal bonus is declared for the last year of the term only
            If year = EbiInput.Term Then
                ' The declared premium is rounded to whole units before it is passed to the bonus
                ' functions.
                declPremAmount = System.Math.Round(EbiInput.PremiumAmount)
                ' Negative results are floored at zero, and only the final policy year gets a
                ' terminal bonus.
                ArrTradOutParams(year - 1).EstimatedTerminalBonus1 = System.Math.Max(0, EBIParameters.SNP_GetTerminalBonus6(EbiInput.Term, Age, EbiInput.GenderID, iPremFrequency, declPremAmount, EbiInput.DeathBenefit))
                ArrTradOutParams(year - 1).EstimatedTerminalBonus2 = System.Math.Max(0, EBIParameters.SNP_GetTerminalBonus8(EbiInput.Term, Age, EbiInput.GenderID, iPremFrequency, declPremAmount, EbiInput.DeathBenefit))
            Else
                ArrTradOutParams(year - 1).EstimatedTerminalBonus1 = 0
                ArrTradOutParams(year - 1).EstimatedTerminalBonus2 = 0
            End If


            TerminalBonus1 = ArrTradOutParams(year - 1).EstimatedTerminalBonus1
            TerminalBonus2 = ArrTradOutParams(year - 1).EstimatedTerminalBonus2

            ' 4.7 Accumulated Guaranteed Addition + Estimated Bonus : Version 6&10

            ArrTradOutParams(year - 1).AccumulatedGuaranteedAdditionScene1 = (ArrTradOutParams(year - 1).AccountValueatEndofyear6 - EbiInput.DeathBenefit) + ArrTradOutParams(year - 1).EstimatedTerminalBonus1
            ' The accumulated figure is the growth of the account over the death benefit plus any
            ' terminal bonus. In year 4 of the example that is about 147,523.
            ArrTradOutParams(year - 1).AccumulatedGuaranteedAdditionScene2 = (ArrTradOutParams(year - 1).AccountValueatEndofyear10 - EbiInput.DeathBenefit) + ArrTradOutParams(year - 1).EstimatedTerminalBonus2


            ' These keep the latest year's values, so after the loop they hold the final year's
            ' figures for the vesting amount.
            dEstimatedAccumBonus_SnPR6 = ArrTradOutParams(year - 1).AccumulatedGuaranteedAdditionScene1
            dEstimatedAccumBonus_SnPR10 = ArrTradOutParams(year - 1).AccumulatedGuaranteedAdditionScene2

            ' 4.8 Estimated PV Reversionary Bonus

            'EstimatedPVReversionaryBonus1 = Accumulatedgaurenteedadditions + Estimatedbonus 6% -EstimatedTerminalBonus1 - EstimatedPVReversionaryBonus1 (previous year)	=0 if m_year <= 4
            'EstimatedPVReversionaryBonus2 = Accumulatedgaurenteedadditions + Estimatedbonus 10% -EstimatedTerminalBonus2 - EstimatedPVReversionaryBonus2 (previous year)	=0 if m_year <= 4


            If year <= 4 Then

                ' No reversionary bonus is shown while the 3.5% guaranteed rate applies.
                ArrTradOutParams(year - 1).EstimatedPVReversionaryBonus1 = 0
                ArrTradOutParams(year - 1).EstimatedPVReversionaryBonus2 = 0

            Else

                ArrTradOutParams(year - 1).EstimatedPVReversionaryBonus1 = ArrTradOutParams(year - 1).AccumulatedGuaranteedAdditionScene1 - dPVReversionaryBonusScene1_ForYear - ArrTradOutParams(year - 1).EstimatedTerminalBonus1
                ArrTradOutParams(year - 1).EstimatedPVReversionaryBonus2 = ArrTradOutParams(year - 1).AccumulatedGuaranteedAdditionScene2 - dPVReversionaryBonusScene2_ForYear - ArrTradOutParams(year - 1).EstimatedTerminalBonus2
            End If

            AccountValueEndOfYear6_SnPR = ArrTradOutParams(year - 1).AccountValueatEndofyear6
            AccountValueEndOfYear10_SnPR = ArrTradOutParams(year - 1).AccountValueatEndofyear10

            ' Years 1 to 4 report the accumulated scenario-1 figure as guaranteed additions.
            ' dGACalc_SnPR ends as year 4's value, or the final year's if the term is under 5.
            If year < 5 Then

                ArrTradOutParams(year - 1).GuaranteedAdditions = ArrTradOutParams(year - 1).AccumulatedGuaranteedAdditionScene1
                dGACalc_SnPR = ArrTradOutParams(year - 1).GuaranteedAdditions
            Else
                ArrTradOutParams(year - 1).GuaranteedAdditions = 0
            End If

            dPVReversionaryBonusScene1_ForYear = ArrTradOutParams(year - 1).AccumulatedGuaranteedAdditionScene1
            dPVReversionaryBonusScene2_ForYear = ArrTradOutParams(year - 1).AccumulatedGuaranteedAdditionScene2


            ' This running total of premiums starts at zero and adds the rounded annual premium
            ' each year.
            dPVAnnualPremium_SnPR_ForYear = dPVAnnualPremium_SnPR_ForYear + dAnnualPremium_SnPR

            ' While attained age is 7 or less, the death benefit is the premiums paid so far; from
            ' 8 on, it is the scenario's account value.
            If ArrTradOutParams(year - 1).Age <= 7 Then

                ArrTradOutParams(year - 1).DeathBenefit6 = dPVAnnualPremium_SnPR_ForYear
                ArrTradOutParams(year - 1).DeathBenefit10 = dPVAnnualPremium_SnPR_ForYear
            Else
                ' If the age is above 7 then the DB = AV of that year
                ArrTradOutParams(year - 1).DeathBenefit6 = ArrTradOutParams(year - 1).AccountValueatEndofyear6
                ArrTradOutParams(year - 1).DeathBenefit10 = ArrTradOutParams(year - 1).AccountValueatEndofyear10
            End If

            Dim eb As New EBIParameters
            ' The surrender factor row is the policy year and the column is the term minus the
            ' minimum surrender term, and the table's percent is divided by 100.
            dSVFactor_SnPR = (eb.getValueForDArray("SnPR_SVFactors", CType(year, Short), CType((EbiInput.Term - iMinTermToGetSV), Short)) / 100)

            If year < 3 Then

                ' No surrender value is shown in the first two policy years.
                ArrTradOutParams(year - 1).GASurrenderValue1 = 0
                ArrTradOutParams(year - 1).GASurrenderValue2 = 0

            Else

                ' This is 35% of the rounded premium for each completed year, plus the factor
                ' times the accumulation without the terminal bonus. With premium 57,800, year 3,
                ' factor 0.3 and accumulation 108,718, it is 40,460 + 32,615 = 73,075.
                ArrTradOutParams(year - 1).GASurrenderValue1 = ((0.35) * (Math.Round(EbiInput.PremiumAmount)) * (year - 1)) + (dSVFactor_SnPR * (ArrTradOutParams(year - 1).AccumulatedGuaranteedAdditionScene1 - (ArrTradOutParams(year - 1).EstimatedTerminalBonus1)))
                ArrTradOutParams(year - 1).GASurrenderValue2 = ((0.35) * (Math.Round(EbiInput.PremiumAmount)) * (year - 1)) + (dSVFactor_SnPR * (ArrTradOutParams(year - 1).AccumulatedGuaranteedAdditionScene2 - (ArrTradOutParams(year - 1).EstimatedTerminalBonus2)))
            End If

            'Estimated Accumulated Bonus (non-guaranteed)
            If year < 3 Then

                ArrTradOutParams(year - 1).EstimatedAccumulatedBonusNonGuaranteedScene1 = 0
                ArrTradOutParams(year - 1).EstimatedAccumulatedBonusNonGuaranteedScene2 = 0

            Else

                ' The non-guaranteed figure adds a straight-line share of the death benefit (year
                ' / term) before applying the factor.
                ArrTradOutParams(year - 1).EstimatedAccumulatedBonusNonGuaranteedScene1 = dSVFactor_SnPR * (ArrTradOutParams(year - 1).AccumulatedGuaranteedAdditionScene1 - ArrTradOutParams(year - 1).EstimatedTerminalBonus1 + (EbiInput.DeathBenefit * year / EbiInput.Term))
                ArrTradOutParams(year - 1).EstimatedAccumulatedBonusNonGuaranteedScene2 = dSVFactor_SnPR * (ArrTradOutParams(year - 1).AccumulatedGuaranteedAdditionScene2 - ArrTradOutParams(year - 1).EstimatedTerminalBonus2 + (EbiInput.DeathBenefit * year / EbiInput.Term))

            End If

            ' The reported surrender value is the larger of the guaranteed and non-guaranteed
            ' figures.
            ArrTradOutParams(year - 1).EstimatedGuaranteedSurrenderValue1 = System.Math.Max(ArrTradOutParams(year - 1).GASurrenderValue1, ArrTradOutParams(year - 1).EstimatedAccumulatedBonusNonGuaranteedScene1)
            ArrTradOutParams(year - 1).EstimatedGuaranteedSurrenderValue2 = System.Math.Max(ArrTradOutParams(year - 1).GASurrenderValue2, ArrTradOutParams(year - 1).EstimatedAccumulatedBonusNonGuaranteedScene2)

            ' The loan available is 80% of that surrender value.
            ArrTradOutParams(year - 1).EstimatedLoanAvailable1 = ArrTradOutParams(year - 1).EstimatedGuaranteedSurrenderValue1 * 0.8
            ArrTradOutParams(year - 1).EstimatedLoanAvailable2 = ArrTradOutParams(year - 1).EstimatedGuaranteedSurrenderValue2 * 0.8

        Next year

        ' 4.17 Estimated Total Vesting Amount
        dEstimatedTotalVestingAmt_SnPR1 = EbiInput.DeathBenefit + dGACalc_SnPR + TerminalBonus1 + (dEstimatedAccumBonus_SnPR6 - dGACalc_SnPR - TerminalBonus1)
        ' The two gain terms cancel algebraically, so each vesting amount equals the death benefit
        ' plus the final year's accumulated figure for its scenario.
        dEstimatedTotalVestingAmt_SnPR2 = EbiInput.DeathBenefit + dGACalc_SnPR + TerminalBonus2 + (dEstimatedAccumBonus_SnPR10 - dGACalc_SnPR - TerminalBonus2)

        ' Payments fall at the start of each period, with a 10% starting guess. If Rate throws,
        ' the error is passed on to the caller, so no stale yields are shown.
        Try
            ' Rate solves for the yield over Term periods of premium paid at the start of each
            ' period with a future value equal to vesting, starting from a 10% guess.
            dYield6 = Rate(EbiInput.Term, -1 * dAnnualPremium_SnPR, 0, dEstimatedTotalVestingAmt_SnPR1, DueDate.BegOfPeriod, 0.1)
            dYield10 = Rate(EbiInput.Term, -1 * dAnnualPremium_SnPR, 0, dEstimatedTotalVestingAmt_SnPR2, DueDate.BegOfPeriod, 0.1)
        Catch ex As Exception
            Throw
        End Try

        ''===================Populate to Combo=============================
        InsertProdToCombo()

        ' The rider premiums are scaled by 1, 2 or 12 payments a year to match the yearly base
        ' premium, and CInt rounds halves to even.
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

        ''sales channel details should be populated
        If Common.B_OBTERO_SaleChannel = False Then
            ' Both branches take the sales channel from the combo text.
            strSalesChannel = cmbSalesChannel.Text
        Else
            strSalesChannel = cmbSalesChannel.Text
        End If

        Dim Trad_Res_DS As DataSet
        Dim NewRow As DataRow

        ' Clone copies the schema only, so every table starts empty and row 0 below is the row
        ' just added.
        Trad_Res_DS = create_dataSet.Clone

        ' Create new row and add it to Table of the DataSet
        NewRow = Trad_Res_DS.Tables("EBIResponse").NewRow()
        ' The row is added first so that the With block can address it as Rows(0).
        Trad_Res_DS.Tables("EBIResponse").Rows.Add(NewRow)

        With Trad_Res_DS.Tables("EBIResponse")
            .Rows(0)("FirstName") = EbiInput.FirstName
            .Rows(0)("LastName") = EbiInput.LastName
            ' The date of birth is stored as formatted text, not as a date value.
            .Rows(0)("DateOfBirth") = Format(DateOfBirth, "dd-MMM-yyyy")
            .Rows(0)("Gender") = EbiInput.Gender
            .Rows(0)("MaritalStatus") = 0

            .Rows(0)("Staff") = False

            .Rows(0)("AgeProof") = 0

        End With

        Dim TradInv_DataTable As DataTable
        TradInv_DataTable = Trad_Res_DS.Tables("InvestmentReturn")

        ' The second loop reads the array filled above, and each newly added row becomes index
        ' year - 1 because the table started empty.
        For year = 1 To EbiInput.Term

            NewRow = Trad_Res_DS.Tables("InvestmentReturn").NewRow()
            Trad_Res_DS.Tables("InvestmentReturn").Rows.Add(NewRow)
            TradInv_DataTable.Rows(year - 1)("PolicyYear") = ArrTradOutParams(year - 1).Year
            TradInv_DataTable.Rows(year - 1)("Age") = ArrTradOutParams(year - 1).Age
            ' Every row shows the same premium, which is the value left from the last projection
            ' year.
            TradInv_DataTable.Rows(year - 1)("AnnualPremium") = System.Math.Round(dAnnualPremium_SnPR)
            TradInv_DataTable.Rows(year - 1)("Accumulated_Guaranteed_Addition") = System.Math.Round(ArrTradOutParams(year - 1).GuaranteedAdditions)
            TradInv_DataTable.Rows(year - 1)("Estimated_Bonuse6") = System.Math.Round(ArrTradOutParams(year - 1).EstimatedPVReversionaryBonus1)
            TradInv_DataTable.Rows(year - 1)("EstimatedTerminalBonus6") = System.Math.Round(ArrTradOutParams(year - 1).EstimatedTerminalBonus1)
            TradInv_DataTable.Rows(year - 1)("Accumulated_Guaranteed_Addition_Estimated_Bonuse6") = System.Math.Round(ArrTradOutParams(year - 1).AccumulatedGuaranteedAdditionScene1)
            ' The AccountValue columns carry the accumulated-addition figures, not the compounded
            ' account values.
            TradInv_DataTable.Rows(year - 1)("AccountValue6") = System.Math.Round(ArrTradOutParams(year - 1).AccumulatedGuaranteedAdditionScene1)
            TradInv_DataTable.Rows(year - 1)("Estimated_Death_Benefit6") = System.Math.Round(ArrTradOutParams(year - 1).DeathBenefit6)
            TradInv_DataTable.Rows(year - 1)("Guaranteed_SV6") = System.Math.Round(ArrTradOutParams(year - 1).GASurrenderValue1)
            TradInv_DataTable.Rows(year - 1)("NonGuaranteed_SV6") = System.Math.Round(ArrTradOutParams(year - 1).EstimatedAccumulatedBonusNonGuaranteedScene1)
            TradInv_DataTable.Rows(year - 1)("SurrenderValue6") = System.Math.Round(ArrTradOutParams(year - 1).EstimatedGuaranteedSurrenderValue1)
            TradInv_DataTable.Rows(year - 1)("Estimated_Loan6") = System.Math.Round(ArrTradOutParams(year - 1).EstimatedLoanAvailable1)

            TradInv_DataTable.Rows(year - 1)("Estimated_Bonuse10") = System.Math.Round(ArrTradOutParams(year - 1).EstimatedPVReversionaryBonus2)
            TradInv_DataTable.Rows(year - 1)("EstimatedTerminalBonus10") = System.Math.Round(ArrTradOutParams(year - 1).EstimatedTerminalBonus2)
            TradInv_DataTable.Rows(year - 1)("Accumulated_Guaranteed_Addition_Estimated_Bonuse10") = System.Math.Round(ArrTradOutParams(year - 1).AccumulatedGuaranteedAdditionScene2)
            TradInv_DataTable.Rows(year - 1)("AccountValue10") = System.Math.Round(ArrTradOutParams(year - 1).AccumulatedGuaranteedAdditionScene2)
            TradInv_DataTable.Rows(year - 1)("Estimated_Death_Benefit10") = System.Math.Round(ArrTradOutParams(year - 1).DeathBenefit10)
            TradInv_DataTable.Rows(year - 1)("Guaranteed_SV10") = System.Math.Round(ArrTradOutParams(year - 1).GASurrenderValue2)
            TradInv_DataTable.Rows(year - 1)("NonGuaranteed_SV10") = System.Math.Round(ArrTradOutParams(year - 1).EstimatedAccumulatedBonusNonGuaranteedScene2)
            TradInv_DataTable.Rows(year - 1)("SurrenderValue10") = System.Math.Round(ArrTradOutParams(year - 1).EstimatedGuaranteedSurrenderValue2)
            TradInv_DataTable.Rows(year - 1)("Estimated_Loan10") = System.Math.Round(ArrTradOutParams(year - 1).EstimatedLoanAvailable2)

            'Needed for premium summary
            SumOfBaseDeathBenefit += System.Math.Round(EbiInput.DeathBenefit)
            ' Both sums add the same rounded death benefit each year, so each ends as Term × death
            ' benefit.
            SumOfDeathBenefit += System.Math.Round(EbiInput.DeathBenefit)
            ' These track the largest guaranteed addition seen, and the two variables always hold
            ' the same value.
            If MaxGuranteedAddition10 < ArrTradOutParams(year - 1).GuaranteedAdditions Then
                MaxGuranteedAddition10 = ArrTradOutParams(year - 1).GuaranteedAdditions
                MaxGuranteedAddition6 = ArrTradOutParams(year - 1).GuaranteedAdditions
            End If

            ' Only the final year has a nonzero terminal bonus, so these sums end as that year's
            ' bonus.
            SumOfBaseTerminalBonus += System.Math.Round(ArrTradOutParams(year - 1).EstimatedTerminalBonus1)
            SumOfTerminalBonus += System.Math.Round(ArrTradOutParams(year - 1).EstimatedTerminalBonus2)
            ' These are overwritten each iteration, so only the final year's value reaches the
            ' summary: the final accumulation minus the peak guaranteed addition minus the
            ' terminal bonus.
            SumOfBaseBonusGA6 = ArrTradOutParams(year - 1).AccumulatedGuaranteedAdditionScene1 - MaxGuranteedAddition10 - SumOfBaseTerminalBonus
            SumOfBonusGA10 = ArrTradOutParams(year - 1).AccumulatedGuaranteedAdditionScene2 - MaxGuranteedAddition6 - SumOfTerminalBonus
            ' SUM_Assured is added to the three vesting parts, and again the last iteration's
            ' value is what is reported.
            SumAssuredBaseScene6 = SUM_Assured + MaxGuranteedAddition10 + SumOfBaseBonusGA6 + SumOfBaseTerminalBonus
            SumAssuredScene10 = SUM_Assured + MaxGuranteedAddition6 + SumOfBonusGA10 + SumOfTerminalBonus

        Next year

        Dim TraditionalSummRow As DataRow
        ' The summary table also starts empty after Clone, so its single row is Rows(0).
        TraditionalSummRow = Trad_Res_DS.Tables("PremiumSummary").NewRow()
        Trad_Res_DS.Tables("PremiumSummary").Rows.Add(TraditionalSummRow)
        With Trad_Res_DS.Tables("PremiumSummary")
            .Rows(0)("ProductType") = "TRADITIONAL"
            .Rows(0)("ProductName") = "SaveNprotect"
            .Rows(0)("StoryCode") = "AJ"
            .Rows(0)("StoryName") = "OBTERO Prudential Crorepati Solution"
            .Rows(0)("ProductCode") = "E01"
            .Rows(0)("ModeOfPayment") = cmbPODPaymentMode.Text.Trim
            .Rows(0)("AnnualPremium") = System.Math.Round(dAnnualPremium_SnPR)
            .Rows(0)("Term") = EbiInput.Term
            .Rows(0)("DeathBenefit") = System.Math.Round(EbiInput.DeathBenefit)
            .Rows(0)("BasePremium") = System.Math.Round(dAnnualPremium_SnPR)
            ' Integer.Parse throws if these boxes hold empty or non-integer text.
            .Rows(0)("PremiumInstallment") = System.Math.Round(Integer.Parse(txtTotFirstPrem.Text))
            .Rows(0)("ServiceTax") = System.Math.Round(Integer.Parse(txtServiceTax.Text))
            .Rows(0)("EduCess") = System.Math.Round(Integer.Parse(txtEduCess.Text))
            .Rows(0)("PremiumInstallmentWithTax") = System.Math.Round(Integer.Parse(txtTotFirstPrem.Text))
            .Rows(0)("TotalFirstPremium") = System.Math.Round(Integer.Parse(txtTotFirstPrem.Text))

            .Rows(0)("Age") = ArrTradOutParams(0).Age
            .Rows(0)("Gender") = EbiInput.Gender
            .Rows(0)("SalesChannel") = strSalesChannel.ToString
            ' Scenario 1 summary columns take the "10"-series values and Scenario 2 columns take
            ' the "6"-series values.
            .Rows(0)("GuaranteedSumAssuredScen1") = System.Math.Round((SumOfDeathBenefit))
            .Rows(0)("GuaranteedSumAssuredScen2") = System.Math.Round((SumOfBaseDeathBenefit))
            .Rows(0)("AccumulatedGuaranteedAdditionScen1") = System.Math.Round(MaxGuranteedAddition6)
            .Rows(0)("AccumulatedGuaranteedAdditionScen2") = System.Math.Round(MaxGuranteedAddition10)
            .Rows(0)("AccumulatedBonusNoGuaranteedScen1") = System.Math.Round(SumOfBonusGA10)
            .Rows(0)("AccumulatedBonusNoGuaranteedScen2") = System.Math.Round(SumOfBaseBonusGA6)
            .Rows(0)("EstimatedTerminalBonus1") = System.Math.Round(SumOfTerminalBonus)
            .Rows(0)("EstimatedTerminalBonus2") = System.Math.Round(SumOfBaseTerminalBonus)
            .Rows(0)("TotalAmountAtVestingScen1") = System.Math.Round(SumAssuredScene10)
            .Rows(0)("TotalAmountAtVestingScen2") = System.Math.Round(SumAssuredBaseScene6)
            ' The "%" format multiplies the rate by 100, so 0.0543 shows as 5.43%.
            .Rows(0)("Yield1") = Format(dYield10, "###.00%")
            .Rows(0)("Yield2") = Format(dYield6, "###.00%")
        End With

        ' CreateSNPPDF returns a path, and the PDF is opened in the shell's default viewer only if
        ' that file exists.
        Dim PDFName As String = CreateSNPPDF(Trad_Res_DS)

        If File.Exists(PDFName) Then
            System.Diagnostics.Process.Start(PDFName)
        End If
    End Sub

    ''' <summary>
    ''' The first premium added to the combo depends on the age-proof type: it uses the XRT total
    ''' when Common.AgeProofType returns True and the WOXRT total otherwise.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()

        If Common.AgeProofType(AgeProof) = True Then

            InsertIntoCombo(StrProductName, dTotalFirstPremXRT, cmbPODPaymentMode.Text, dSNPPremDouble)
        Else
            InsertIntoCombo(StrProductName, dTotalFirstPremWOXRT, cmbPODPaymentMode.Text, dSNPPremDouble)
        End If

    End Sub


    ''' <summary>
    ''' The index is frequency minus one. Index 0 returns the amount unchanged, index 1 rounds and
    ''' doubles it, and any other index rounds and multiplies by 12. For example, 4,816.4 monthly
    ''' becomes 4,816 × 12 = 57,792.
    ''' </summary>
    Private Function CalcAnnualPremium_SnPR(ByVal dAnnualPremium_SnPR As Double, ByVal iPremFrequency_SnPR As Integer) As Double

        'Check whether the policy is yearly, half-yearly or monthly.
        If iPremFrequency_SnPR = "0" Then
            CalcAnnualPremium_SnPR = dAnnualPremium_SnPR * 1
        ElseIf iPremFrequency_SnPR = "1" Then
            CalcAnnualPremium_SnPR = System.Math.Round(dAnnualPremium_SnPR) * 2
        Else
            CalcAnnualPremium_SnPR = System.Math.Round(dAnnualPremium_SnPR) * 12
        End If

    End Function

    ''' <summary>
    ''' Clearing Product.Combo selects the full illustration path. Generation runs only after
    ''' ValidateInputData passes, and the wait cursor is shown during it.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click


        ''If the combo is false then generate the EBI ELSE DoCalculation
        Product.Combo = False

        If ValidateInputData() Then
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            Me.Cursor = Cursors.Default
        End If

    End Sub

    'to change values when there is a change in LA section
    Private Sub ChangeInLASection()
        ' The flag is cleared before the details are re-read from this form and pushed to the
        ' other product forms.
        Common.blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()

    End Sub

    ''' <summary>
    ''' Each of these handlers routes a life-assured field change through ChangeInLASection.
    ''' </summary>
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub


    ''' -----------------------------------------------
    ''' <summary>
    ''' 	update LA panel values in current form with values in common
    ''' </summary>
    Public Sub UpdateLASection()
        ' Values are copied from Common so that all forms show the same life-assured data, and
        ' each control is disabled so that it can only be changed where Common is set.
        AppNo = Common.strApplicationNumber
        'Life assured application number must be prefilled.
        txtLAApplicationNo.Enabled = False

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

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 	Populates fields with default values
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overrides Sub PopulateUpfront()

        ' The defaults are applied only after both load flags are set, so calls made during form
        ' construction do nothing.
        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub

End Class
