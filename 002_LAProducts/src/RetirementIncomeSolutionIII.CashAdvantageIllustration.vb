' Builds a year-by-year benefit illustration for one policy term and premium payment term, and
' writes it into the "BenefitDetails" table of the shared dataset ds. generateEBI_CashAdvantage
' first resolves rate-table rows from age, gender and the SAOption multiple, then derives the
' annual premium, sum assured and tax figures. One loop then fills an array of
' TraditionalOutputParameters with each year's premium, cash benefit, surrender values, compounded
' bonus and death benefit. A second loop writes those figures, rounded and joined by policy-wide
' totals, as one new row per year. calculateAnnuityAmount turns each scenario's maturity total
' into a periodic annuity amount. Both read class state (Age, Gender, intPremiumFrequency,
' dblMode, cmbCashBenefitMode, ds), which must be set before the call.
Option Explicit On
Imports System.Windows.Forms
Imports System.Math
Partial Public Class RetirementIncomeSolutionIII
    Inherits Product

    ''' <summary>
    ''' Overwrites EbiInput.Term, PremiumPaymentTerm and DeathBenefit, so the caller sees the
    ''' changed object afterwards. With a Term below 1 the loops do not run and the reads of the
    ''' last year after the first loop fail. Any exception is rethrown to the caller.
    ''' </summary>
    Public Sub generateEBI_CashAdvantage(ByVal EbiInput As LAProducts.TradInputParameter, ByVal payType As Integer, ByVal policyTerm As Integer)
        Try
            EbiInput.Term = policyTerm
            EbiInput.PremiumPaymentTerm = payType

            ' Zero-based with one entry per policy year, so year k is stored at index k - 1.
            Dim tradOutParams(EbiInput.Term - 1) As TraditionalOutputParameters

            ' Holds the policy-wide figures (annual premium, taxes, first and later instalments),
            ' not per-year values.
            Dim objTraditionalParameter As New TraditionalOutputParameters
            Dim Guaranteed_Maturity_Benefit_Non_Deduction As Double = 0
            Dim TotalGauranteedCashBenaft As Double = 0
            Dim TotalNonGuaranteedSurrenderValue1 As Double = 0
            Dim TotalNonGuaranteedSurrenderValue2 As Double = 0
            Dim Non_Guaranteed_Surrender_Value1 As Double = 0
            Dim k As Integer
            Dim Total_Estimated_Bonus_10_Percent As Double = 0
            Dim Total_Estimated_Bonus_6_Percent As Double = 0
            Dim Max_Estimated_Bonus_10_Percent As Double = 0
            Dim Max_Estimated_Bonus_6_Percent As Double = 0
            Dim PremiumPaymentTermVariable As Integer = 0
            Dim PremiumPaymentTerm As Integer = 0
            Dim tmpGuaranteed_Cash_Benfit_10 As Double
            Dim GuaranteedAnnuity As Double
            Dim tmpData(EbiInput.Term) As Double

            Dim Total_Annual_Premium As Double = 0
            Dim Total_Annual_Premium_US As Double = 0
            ' The scenario-1 bonus compounds at this rate each year. The scenario-2 rate is 0, so
            ' that accumulated bonus stays 0 in every year.
            Dim Estimated_Accumulated_Reversionary_Bonus_10_Percent As Double = 0.034
            Dim Estimated_Accumulated_Reversionary_Bonus_6_Percent As Double = 0
            ' Running maxima of the accumulated bonus over all years, used after the loop in the
            ' maturity totals.
            Dim MaxEstimated_Accumulated_Reversionary_Bonus_10_Percent As Double = 0
            Dim MaxEstimated_Accumulated_Reversionary_Bonus_6_Percent As Double = 0
            Dim ng10_single_pay_factor As Object = 0.2758
            Dim ng6_single_pay_factor As Object = 0.3257
            Dim objParameterToRead As EBIParameters
            objParameterToRead = New EBIParameters

            ' These arrays are replaced by the Projection_ASENDIF results below. Index 0 and index
            ' k (1 to Term) are read later, so the returned arrays need at least Term + 1 entries.
            Dim terminalbonus_10_percent(EbiInput.Term) As Double
            Dim terminalbonus_6_percent(EbiInput.Term) As Double

            Dim genderAge As Integer
            Dim Estimated_Terminal_Bonus_10_percent As Double
            Dim Estimated_Terminal_Bonus_6_percent As Double
            Dim singlePremiumRateSearchAge As Double

            ' The term is compared with text and converted by VB. A term of 5 selects column 1, 7
            ' selects column 2, and any other term (such as 10) selects column 3.
            If EbiInput.PremiumPaymentTerm = "5" Then
                PremiumPaymentTermVariable = 1
            ElseIf EbiInput.PremiumPaymentTerm = "7" Then
                PremiumPaymentTermVariable = 2
            Else
                PremiumPaymentTermVariable = 3
            End If

            ' Any gender other than "Male" reads rows two years younger, so a female aged 40 uses
            ' 38.
            If Me.Gender = "Male" Then
                genderAge = Age
            Else
                genderAge = Age - 2
            End If
            ' SAOption 7 reads CADV_GMB6 at a row offset from 45 that is floored at 0, so age 40
            ' reads row 0 and age 50 reads row 5. Otherwise CADV_GMB10 is read at the age itself,
            ' floored at 3, 1 or 0 for terms 5, 7 and others.
            If EbiInput.SAOption = 7 Then
                gmb = objParameterToRead.getValueForDArray("CADV_GMB6", (Math.Max(45, genderAge) - 45), PremiumPaymentTermVariable)
            Else
                gmb = objParameterToRead.getValueForDArray("CADV_GMB10", IIf(EbiInput.PremiumPaymentTerm = "5", Math.Max(genderAge, 3), IIf(EbiInput.PremiumPaymentTerm = "7", Math.Max(genderAge, 1), Math.Max(genderAge, 0))), PremiumPaymentTermVariable)
            End If

            modalPremium = EbiInput.ModalPremium
            ' A modal premium of 10,000 with intPremiumFrequency 12 gives an annual premium of
            ' 120,000. With SAOption 10, the sum assured becomes 1,200,000.
            objTraditionalParameter.AnnualPremium = modalPremium * intPremiumFrequency
            EbiInput.DeathBenefit = (objTraditionalParameter.AnnualPremium * EbiInput.SAOption)
            Dim singlePremiumRate As Short
            ' Selects the surrender factor schedule: 1 below age 45, 2 otherwise. It uses
            ' EbiInput.Age without the gender adjustment.
            If EbiInput.Age < 45 Then
                singlePremiumRate = 1
            Else
                singlePremiumRate = 2
            End If

            ' The first instalment adds 3.09% of the modal premium and later instalments add
            ' 1.545%. A 10,000 premium gives totals of 10,309 and 10,154.5, and NoServiceTax
            ' removes both amounts.
            Const serviceTaxApplicable As Double = 0.0309
            Const serviceTaxApplicableForUS As Double = 0.01545
            If NoServiceTax = True Then
                objTraditionalParameter.ServiceTax = 0
                objTraditionalParameter.TotalFirstPremium = modalPremium
            Else
                objTraditionalParameter.ServiceTax = serviceTaxApplicable * modalPremium
                objTraditionalParameter.TotalFirstPremium = objTraditionalParameter.ServiceTax + modalPremium
            End If
            If NoServiceTax = True Then
                objTraditionalParameter.ServiceTax_US = 0
                objTraditionalParameter.TotalPremium = modalPremium
            Else
                objTraditionalParameter.ServiceTax_US = serviceTaxApplicableForUS * modalPremium
                objTraditionalParameter.TotalPremium = objTraditionalParameter.ServiceTax_US + modalPremium
            End If


            ' The results are used in two ways: element 0 is read as the maturity terminal bonus,
            ' and element k as the year-k terminal bonus inside the death benefit.
            terminalbonus_6_percent = Projection_ASENDIF(EbiInput, 4)
            terminalbonus_10_percent = Projection_ASENDIF(EbiInput, 8)

            ' Order matters because premium and cash-benefit totals carry across years and each
            ' year's bonus builds on the previous year's.
            For k = 1 To EbiInput.Term
                tradOutParams(k - 1) = New TraditionalOutputParameters

                tradOutParams(k - 1).Year = k
                tradOutParams(k - 1).Age = EbiInput.Age + k - 1

                '----------------------------Premium paying term and annual premium----------------------------
                '-----Annual Premium Calculation------
                If k <= EbiInput.PremiumPaymentTerm Then
                    ' Premium is charged only in the first PremiumPaymentTerm years and is 0 after
                    ' that.
                    tradOutParams(k - 1).AnnualPremium = objTraditionalParameter.AnnualPremium
                Else
                    tradOutParams(k - 1).AnnualPremium = 0
                End If
                'temp value to calculate the surrendervalue1 
                Total_Annual_Premium = Total_Annual_Premium + tradOutParams(k - 1).AnnualPremium

                Dim GuaranteedCashBenafit As Double

                '-----Guaranteed Cash Benaft Calculation-----
                GuaranteedCashBenafit = gmb
                ' The same value is computed every year: annual premium × gmb / (1 + dblMode) /
                ' 100000. For example, 120,000 × 50,000 / 1 / 100000 = 60,000.
                GuaranteedAnnuity = ((objTraditionalParameter.AnnualPremium * GuaranteedCashBenafit) / (1 + dblMode)) / 100000
                '----Guaranteed Cash Benaft Calculation----

                Dim ratio As Double
                ' The cash benefit rate is 12% when the mode text is exactly "Monthly" and 11.5%
                ' otherwise, so 60,000 gives 7,200 or 6,900.
                If cmbCashBenefitMode.Text = "Monthly" Then
                    ratio = 0.12
                Else
                    ratio = 0.115
                End If


                tmpGuaranteed_Cash_Benfit_10 = GuaranteedAnnuity * ratio

                '-----Annual Premium Calculation------
                If k > EbiInput.PremiumPaymentTerm Then
                    ' The cash benefit is paid only after the premium term. Its running total is
                    ' later subtracted from the guaranteed surrender value.
                    tradOutParams(k - 1).AnnualPremium_US = tmpGuaranteed_Cash_Benfit_10

                Else
                    tradOutParams(k - 1).AnnualPremium_US = 0
                End If
                'temp value to calculate the surrendervalue1 
                Total_Annual_Premium_US = Total_Annual_Premium_US + tradOutParams(k - 1).AnnualPremium_US

                '-----Guaranteed Maturity Benafit Non_Deduction Calculation-----
                If k = EbiInput.Term Then
                    ' The guaranteed maturity amount appears only in the final year.
                    tradOutParams(k - 1).GuaranteeAddition = GuaranteedAnnuity
                Else
                    tradOutParams(k - 1).GuaranteeAddition = 0
                End If

                Dim Cash_Surrender_Value As Double
                ' There is no guaranteed surrender value in year 1, or in years 1 and 2 for a
                ' 10-year payment term. Otherwise it is the year-band factor × premiums paid so
                ' far − cash benefits paid so far. For example, under 45, term 5, year 4: 0.55 ×
                ' 480,000 − 0 = 264,000.
                If k < 2 Then
                    tradOutParams(k - 1).GuaranteedSurrenderValue1 = 0
                ElseIf k < 3 And EbiInput.PremiumPaymentTerm = 10 Then
                    tradOutParams(k - 1).GuaranteedSurrenderValue1 = 0
                ElseIf singlePremiumRate = 1 Then
                    If k = 1 Then
                        Cash_Surrender_Value = 0
                    ElseIf k <= 3 Then
                        Cash_Surrender_Value = 0.45
                    ElseIf k <= 5 Then
                        Cash_Surrender_Value = 0.55
                    ElseIf k <= 7 Then
                        Cash_Surrender_Value = 0.65
                    Else
                        Cash_Surrender_Value = 0.75
                    End If
                    tradOutParams(k - 1).GuaranteedSurrenderValue1 = (Cash_Surrender_Value * Total_Annual_Premium) - Total_Annual_Premium_US
                Else
                    ' For ages 45 and over, each year band uses a lower factor.
                    If k = 1 Then
                        Cash_Surrender_Value = 0
                    ElseIf k <= 3 Then
                        Cash_Surrender_Value = 0.4
                    ElseIf k <= 5 Then
                        Cash_Surrender_Value = 0.5
                    ElseIf k <= 7 Then
                        Cash_Surrender_Value = 0.6
                    Else
                        Cash_Surrender_Value = 0.65
                    End If


                    tradOutParams(k - 1).GuaranteedSurrenderValue1 = (Cash_Surrender_Value * Total_Annual_Premium) - Total_Annual_Premium_US

                End If

                ' Each year adds rate × (guaranteed annuity + last year's accumulated bonus). With
                ' 60,000 at 0.034, year 1 gives 2,040 and year 2 gives 0.034 × 62,040 + 2,040 =
                ' 4,149.36.
                If k = 1 Then
                    tradOutParams(k - 1).EstimatedAccumulatedBonusScene1 = GuaranteedAnnuity * Estimated_Accumulated_Reversionary_Bonus_10_Percent
                    tradOutParams(k - 1).EstimatedAccumulatedBonusScene2 = GuaranteedAnnuity * Estimated_Accumulated_Reversionary_Bonus_6_Percent
                Else
                    tradOutParams(k - 1).EstimatedAccumulatedBonusScene1 = Estimated_Accumulated_Reversionary_Bonus_10_Percent * (GuaranteedAnnuity + tradOutParams(k - 2).EstimatedAccumulatedBonusScene1) + tradOutParams(k - 2).EstimatedAccumulatedBonusScene1
                    tradOutParams(k - 1).EstimatedAccumulatedBonusScene2 = Estimated_Accumulated_Reversionary_Bonus_6_Percent * (GuaranteedAnnuity + tradOutParams(k - 2).EstimatedAccumulatedBonusScene2) + tradOutParams(k - 2).EstimatedAccumulatedBonusScene2
                End If

                ' Keeps the largest accumulated bonus seen so far across years.
                MaxEstimated_Accumulated_Reversionary_Bonus_10_Percent = Math.Max(MaxEstimated_Accumulated_Reversionary_Bonus_10_Percent, tradOutParams(k - 1).EstimatedAccumulatedBonusScene1)
                MaxEstimated_Accumulated_Reversionary_Bonus_6_Percent = Math.Max(MaxEstimated_Accumulated_Reversionary_Bonus_6_Percent, tradOutParams(k - 1).EstimatedAccumulatedBonusScene2)

                '-----Estimated Terminal Bonus Calculation-----
                If k = EbiInput.Term Then
                    Estimated_Terminal_Bonus_10_percent = terminalbonus_10_percent(0)
                    Estimated_Terminal_Bonus_6_percent = terminalbonus_6_percent(0)
                    tradOutParams(k - 1).EstimatedTerminalBonus1 = Estimated_Terminal_Bonus_10_percent
                    tradOutParams(k - 1).EstimatedTerminalBonus2 = Estimated_Terminal_Bonus_6_percent
                Else
                    tradOutParams(k - 1).EstimatedTerminalBonus1 = 0
                    tradOutParams(k - 1).EstimatedTerminalBonus2 = 0
                End If

                '-----Death Benefiet 10 Calculation-----
                tradOutParams(k - 1).DeathBenefit10 = Math.Max(105 / 100 * (Total_Annual_Premium), EbiInput.DeathBenefit + tradOutParams(k - 1).EstimatedAccumulatedBonusScene1 + terminalbonus_10_percent(k))
                tradOutParams(k - 1).DeathBenefit6 = Math.Max(105 / 100 * (Total_Annual_Premium), EbiInput.DeathBenefit + tradOutParams(k - 1).EstimatedAccumulatedBonusScene2 + terminalbonus_6_percent(k))

                'fetch non-guaranteed surrender value
                If Gender = "Male" Then
                    iAge = Age
                Else
                    iAge = Age - 2
                End If

                iAge = IIf(EbiInput.SAOption = 10, IIf(EbiInput.PremiumPaymentTerm = "5", Math.Max(iAge, 3), IIf(EbiInput.PremiumPaymentTerm = "7", Math.Max(iAge, 1), Math.Max(iAge, 0))), Math.Max(iAge, 45))

                ' By term, cvfFactor rows start at iAge − 3, 52 + iAge − 1 or 106 + iAge, and the
                ' column is the years remaining (Term − k). The surrender tables use the same rows
                ' for SAOption 10; otherwise the row is iAge − 45 plus 0, 16 or 32. For example,
                ' term 7 at age 50 gives row 21.
                Dim rowTorecord As Integer
                If EbiInput.PremiumPaymentTerm = 5 Then
                    singlePremiumRateSearchAge = objParameterToRead.getValueForDArray("cvfFactor", iAge - 3, EbiInput.Term - k)
                    rowTorecord = IIf(EbiInput.SAOption = 10, iAge - 3, iAge - 45)
                ElseIf EbiInput.PremiumPaymentTerm = 7 Then
                    singlePremiumRateSearchAge = objParameterToRead.getValueForDArray("cvfFactor", 52 + iAge - 1, EbiInput.Term - k)
                    rowTorecord = IIf(EbiInput.SAOption = 10, 52 + iAge - 1, iAge - 45 + 16)
                ElseIf EbiInput.PremiumPaymentTerm = 10 Then
                    singlePremiumRateSearchAge = objParameterToRead.getValueForDArray("cvfFactor", 106 + iAge, EbiInput.Term - k)
                    rowTorecord = IIf(EbiInput.SAOption = 10, 106 + iAge, iAge - 45 + 32)
                End If


                ' All four tables are read every year at column k − 1, but only the pair matching
                ' SAOption is used.
                Dim nonGuaranteedSurrenderValue As Double = objParameterToRead.getValueForDArray("CADV_NGSV10_10", rowTorecord, k - 1)
                Dim nonGuaranteedSurrenderValue01 As Double = objParameterToRead.getValueForDArray("CADV_NGSV10_6", rowTorecord, k - 1)
                Dim nonGuaranteedSurrenderValue02 As Double = objParameterToRead.getValueForDArray("CADV_NGSV7_10", rowTorecord, k - 1)
                Dim nonGuaranteedSurrenderValue03 As Double = objParameterToRead.getValueForDArray("CADV_NGSV7_6", rowTorecord, k - 1)

                ' Zero in the same early years as the guaranteed value. Through year 5 it is the
                ' guaranteed value + cvfFactor × accumulated bonus. Later it is the table value ×
                ' annual premium / 1000, for example 500 × 120,000 / 1000 = 60,000. IIf evaluates
                ' every branch.
                tradOutParams(k - 1).NonGuaranteedSurrenderValue1 = IIf(k < 2 Or (EbiInput.PremiumPaymentTerm = 10 And k < 3), 0, IIf(k <= 5, tradOutParams(k - 1).GuaranteedSurrenderValue1 + singlePremiumRateSearchAge * tradOutParams(k - 1).EstimatedAccumulatedBonusScene1, (IIf(EbiInput.SAOption = 10, nonGuaranteedSurrenderValue, nonGuaranteedSurrenderValue02) * objTraditionalParameter.AnnualPremium) / 1000))
                tradOutParams(k - 1).NonGuaranteedSurrenderValue2 = IIf(k < 2 Or (EbiInput.PremiumPaymentTerm = 10 And k < 3), 0, IIf(k <= 5, tradOutParams(k - 1).GuaranteedSurrenderValue1 + singlePremiumRateSearchAge * tradOutParams(k - 1).EstimatedAccumulatedBonusScene2, (IIf(EbiInput.SAOption = 10, nonGuaranteedSurrenderValue01, nonGuaranteedSurrenderValue03) * objTraditionalParameter.AnnualPremium) / 1000))
                '--------------------------------------------------------------------------------------------------------------
            Next k

            ' Maturity total = final terminal bonus + largest accumulated bonus + guaranteed
            ' annuity. The same sums are written again to every row below.
            Dim tmpBenefit10 As Double = tradOutParams(EbiInput.Term - 1).EstimatedTerminalBonus1 + MaxEstimated_Accumulated_Reversionary_Bonus_10_Percent + GuaranteedAnnuity
            Dim tmpBenefit6 As Double = tradOutParams(EbiInput.Term - 1).EstimatedTerminalBonus2 + MaxEstimated_Accumulated_Reversionary_Bonus_6_Percent + GuaranteedAnnuity

            ' Converts each total at the cash benefit mode. This call can show a message box when
            ' the result is below the minimum.
            Dim immediateAnnuityAmountTemp1 As Double = calculateAnnuityAmount(tmpBenefit10, cmbCashBenefitMode.Text)
            Dim immediateAnnuityAmountTemp2 As Double = calculateAnnuityAmount(tmpBenefit6, cmbCashBenefitMode.Text)


            ' Stores the scenario-1 maturity total, not the converted annuity amount.
            immediateAnnuityAmount = tmpBenefit10
            ' Appends one row per year and addresses it as Rows(k − 1), so BenefitDetails is
            ' expected to be empty on entry.
            For k = 1 To EbiInput.Term
                'Create a new Row
                Dim dataTableBenefitDetails As DataTable

                dataTableBenefitDetails = ds.Tables("BenefitDetails")

                Dim drRow As DataRow = ds.Tables("BenefitDetails").NewRow()
                ds.Tables("BenefitDetails").Rows.Add(drRow)

                ' Round is Math.Round on Double, which rounds halves to even, so 2.5 becomes 2.
                dataTableBenefitDetails.Rows(k - 1)("AnnualPremium_1") = Round(tradOutParams(k - 1).AnnualPremium)
                dataTableBenefitDetails.Rows(k - 1)("PremiumPaymentTerm") = Round(EbiInput.PremiumPaymentTerm)
                dataTableBenefitDetails.Rows(k - 1)("SumAssured_1") = Round(EbiInput.DeathBenefit)
                dataTableBenefitDetails.Rows(k - 1)("AnnualisedGuaranteedCashBenefit_1") = Round(tmpGuaranteed_Cash_Benfit_10)
                dataTableBenefitDetails.Rows(k - 1)("MonthlyGuaranteedCashBenefit_1") = Round(tmpGuaranteed_Cash_Benfit_10 / 12)
                dataTableBenefitDetails.Rows(k - 1)("GuaranteedMaturityBenefit_1") = Round(GuaranteedAnnuity)
                dataTableBenefitDetails.Rows(k - 1)("GuaranteedSurrenderValue_1") = Round(tradOutParams(k - 1).GuaranteedSurrenderValue1)
                dataTableBenefitDetails.Rows(k - 1)("Est_acc_reversionary6_1") = Round(tradOutParams(k - 1).EstimatedAccumulatedBonusScene2)
                dataTableBenefitDetails.Rows(k - 1)("Est_acc_reversionary10_1") = Round(tradOutParams(k - 1).EstimatedAccumulatedBonusScene1)
                dataTableBenefitDetails.Rows(k - 1)("Est_terminal6_1") = Round(tradOutParams(k - 1).EstimatedTerminalBonus2)
                dataTableBenefitDetails.Rows(k - 1)("Est_terminal10_1") = Round(tradOutParams(k - 1).EstimatedTerminalBonus1)
                dataTableBenefitDetails.Rows(k - 1)("Est_death_benefit6_1") = Round(tradOutParams(k - 1).DeathBenefit6)
                dataTableBenefitDetails.Rows(k - 1)("Est_death_benefit10_1") = Round(tradOutParams(k - 1).DeathBenefit10)
                dataTableBenefitDetails.Rows(k - 1)("Non_Guaranteed_Surrender6_1") = Round(tradOutParams(k - 1).NonGuaranteedSurrenderValue2)
                dataTableBenefitDetails.Rows(k - 1)("Non_Guaranteed_Surrender10_1") = Round(tradOutParams(k - 1).NonGuaranteedSurrenderValue1)
                ' This and the later policy-wide columns repeat the same value on every row. The
                ' cash benefit total is the full-term sum, not a running one.
                dataTableBenefitDetails.Rows(k - 1)("TotalGCB_1") = Round(Total_Annual_Premium_US)
                dataTableBenefitDetails.Rows(k - 1)("Est_acc_rev6_1") = Round(MaxEstimated_Accumulated_Reversionary_Bonus_6_Percent)
                dataTableBenefitDetails.Rows(k - 1)("Est_acc_rev10_1") = Round(MaxEstimated_Accumulated_Reversionary_Bonus_10_Percent)
                dataTableBenefitDetails.Rows(k - 1)("Terminal_bonus6_1") = Round(tradOutParams(EbiInput.Term - 1).EstimatedTerminalBonus2)
                dataTableBenefitDetails.Rows(k - 1)("Terminal_bonus10_1") = Round(tradOutParams(EbiInput.Term - 1).EstimatedTerminalBonus1)
                dataTableBenefitDetails.Rows(k - 1)("ModalPremium_1") = Round(modalPremium)
                dataTableBenefitDetails.Rows(k - 1)("ServiceTax_1") = Round((objTraditionalParameter.ServiceTax))
                dataTableBenefitDetails.Rows(k - 1)("ServiceTax2_1") = Round((objTraditionalParameter.ServiceTax_US))
                ' Education cess columns are always written as 0.
                dataTableBenefitDetails.Rows(k - 1)("EduCess_1") = 0
                dataTableBenefitDetails.Rows(k - 1)("EduCess2_1") = 0
                dataTableBenefitDetails.Rows(k - 1)("PremiumInstallment_1") = Round((objTraditionalParameter.TotalFirstPremium))
                dataTableBenefitDetails.Rows(k - 1)("PremiumInstallment2_1") = Round((objTraditionalParameter.TotalPremium))
                dataTableBenefitDetails.Rows(k - 1)("EstimatedTotalMaturityBenefit10_1") = Round((tradOutParams(EbiInput.Term - 1).EstimatedTerminalBonus1 + MaxEstimated_Accumulated_Reversionary_Bonus_10_Percent + GuaranteedAnnuity))
                dataTableBenefitDetails.Rows(k - 1)("EstimatedTotalMaturityBenefit6_1") = Round(tradOutParams(EbiInput.Term - 1).EstimatedTerminalBonus2 + MaxEstimated_Accumulated_Reversionary_Bonus_6_Percent + GuaranteedAnnuity)
                dataTableBenefitDetails.Rows(k - 1)("annuityAmount_10") = Round(immediateAnnuityAmountTemp1)
                dataTableBenefitDetails.Rows(k - 1)("annuityAmount_6") = Round(immediateAnnuityAmountTemp2)

                dataTableBenefitDetails = Nothing
                '--------------------------------------------------------------------------------------------------------------
            Next k
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Divides the purchase price by a per-1000 annuity rate from a mode-specific table, then
    ''' adjusts it by a size-based rate band and splits it over the payments per year.
    ''' </summary>
    Public Function calculateAnnuityAmount(ByVal purchasePrice As Double, ByVal mode As String) As Double
        ' Replaces the class-level objParameterToRead with a new instance on each call.
        objParameterToRead = New EBIParameters
        Dim amount As Double
        Dim yearsD As Double
        Dim oneAddI As Double
        Dim genderCode As Integer
        Dim gender1 As String
        Dim loadingVariable As Integer
        Dim genderRow As Integer
        Dim colIndex As Double
        Dim row As Double
        Dim M As Double
        Dim genderCol As Double
        Dim RateOfPayment As Double
        Dim age_f As Integer
        Dim modeN As Integer
        Dim Annuity As Double
        Dim mode_temp As String
        ' Matching ignores case and surrounding spaces. Any other text leaves modeN at 0.
        Select Case Trim(mode.ToUpper)
            Case "YEARLY"
                modeN = 1
            Case "HALF-YEARLY"
                modeN = 2
            Case "QUARTERLY"
                modeN = 4
            Case "MONTHLY"
                modeN = 12
        End Select
        ' Only "FEMALE", in any case, gives code 2; every other value is treated as 1.
        If Gender.ToUpper = "FEMALE" Then
            genderCode = 2
        Else
            genderCode = 1
        End If
        Dim annuityAge As Integer

        ' Adding 20 here and subtracting 20 below makes the row the age itself for males and age −
        ' 4 for females. For example, a female aged 40 reads row 36.
        annuityAge = Me.Age + 20

        age_f = annuityAge - 5
        If genderCode = 2 Then
            annuityAge = annuityAge - 4
        End If
        genderRow = annuityAge - 20

        ' yearsD is fixed at 5, so loadingVariable is always 5 and the table column never changes.
        yearsD = 5
        If yearsD <= 0 Then
            loadingVariable = 3
        End If
        If yearsD > 0 And yearsD <= 5 Then
            loadingVariable = 5
        End If
        If yearsD > 5 And yearsD <= 10 Then
            loadingVariable = 7
        End If
        If yearsD > 10 Then
            loadingVariable = 9
        End If
        ' The mode is upper-cased but not trimmed here. Text that matches no case leaves Annuity
        ' at 0.
        mode_temp = mode.ToUpper
        Select Case mode_temp
            Case "MONTHLY"
                Annuity = objParameterToRead.getValueForDArray("LTI_Monthly_12", genderRow, loadingVariable)
            Case "HALF-YEARLY"
                Annuity = objParameterToRead.getValueForDArray("LTI_Half_Yearly_12", genderRow, loadingVariable)
            Case "QUARTERLY"
                Annuity = objParameterToRead.getValueForDArray("LTI_Quarterly_12", genderRow, loadingVariable)
            Case "YEARLY"
                Annuity = objParameterToRead.getValueForDArray("LTI_Yearly_12", genderRow, loadingVariable)
        End Select

        ' Price / rate × 1000, rounded, picks the band. For example, 30,000 / 1,000 × 1000 =
        ' 30,000.
        oneAddI = ((Double.Parse(purchasePrice)) / Annuity * 1000)
        oneAddI = Round(oneAddI)

        ' Monthly bands deduct 0%, 1.5%, 2.5% or 3%, and other modes 0%, 0.4%, 0.6% or 0.7%. Below
        ' 100, no band is set.
        If mode.ToUpper = "MONTHLY" Then
            If oneAddI >= 100 And oneAddI < 24000 Then
                RateOfPayment = 0
            ElseIf oneAddI >= 24000 And oneAddI < 48000 Then
                RateOfPayment = 0.015
            ElseIf oneAddI >= 48000 And oneAddI < 120000 Then
                RateOfPayment = 0.025
            ElseIf oneAddI >= 120000 Then
                RateOfPayment = 0.03
            End If
        Else
            If oneAddI >= 100 And oneAddI < 24000 Then
                RateOfPayment = 0
            ElseIf oneAddI >= 24000 And oneAddI < 48000 Then
                RateOfPayment = 0.004
            ElseIf oneAddI >= 48000 And oneAddI < 120000 Then
                RateOfPayment = 0.006
            ElseIf oneAddI >= 120000 Then
                RateOfPayment = 0.007
            End If
        End If

        ' Turns the deduction into a divisor, so 0.015 becomes 0.985 and raises M.
        RateOfPayment = 1 - RateOfPayment

        ' Continuing the example: 30,000 × 1000 / (1,000 × 0.985) = 30,456.85. Prices giving under
        ' 100 produce 0.
        If (oneAddI >= 100) Then
            M = (Double.Parse(purchasePrice) * 1000) / (Annuity * RateOfPayment)
        Else
            M = 0
        End If
        ' Below LTI_MinAnnuity, a message box shows the minimum and M is returned unrounded and
        ' undivided. Otherwise the monthly example gives Round(30,456.85 / 12) = 2,538.
        If Round(M) < (objParameterToRead.getValueForSArray("LTI_MinAnnuity", 0)) Then
            MessageBox.Show("Premium cannot be less than " & (objParameterToRead.getValueForSArray("LTI_MinAnnuity", 0)), Me.StrProductName)
        Else
            M = Round(M / modeN)
        End If

        amount = M
        Return amount
    End Function


End Class
