' Projects a savings-style policy month by month over its full term and returns a per-year array
' of projected values, with the terminal bonus at maturity placed in index 0. A first monthly loop
' builds the demographic and cash tables: survivors under two mortality bases, premiums,
' commissions, expenses and survival benefits. A second loop uses those tables to roll a fund
' forward each month, and derives death benefits, compound annual bonuses, bonus costs and the
' maturity surplus. The second loop reads arrays the first loop fills, so the two loops must stay
' in this order. Res, COMM, sumProduct and ExcelRound1 are small helpers used by the projection.
Option Strict Off
Option Explicit On

Imports System.Math

Partial Public Class CashrichRetirementSolution
    Inherits Product

#Region "Projection Codes"
    ''' <summary>
    ''' Reads age, gender, term, premium payment term and SAOption from EBIInput, and the modal
    ''' premium and frequency from class members. iscenario selects the fund returns, discount rate
    ''' and bonus rate. The returned array has Term + 1 entries: entries 1..Term hold the terminal
    ''' surplus at each policy-year end, and entry 0 holds the terminal bonus.
    ''' </summary>
    Function Projection_ASENDIF(ByVal EBIInput As EBIInputParameters, ByVal iscenario As Integer) As Double()
        Dim Policy_Duration_In As Double
        Dim Policy_Duration_Start As Double = 1
        Dim First_Proj_Year As Double
        Policy_Duration_In = 1

        ' Both duration values are fixed at 1, so First_Proj_Year is 1 and the outer loop below
        ' runs exactly once; the Return inside it ends the function on that single pass.
        If Policy_Duration_Start = Policy_Duration_In Then
            First_Proj_Year = 1
        Else
            First_Proj_Year = Policy_Duration_Start
        End If
        For inntProjYear As Short = First_Proj_Year To First_Proj_Year + Policy_Duration_In - Policy_Duration_Start
            Dim Policy_Duration As Double = 1
            Dim CV_Purchased_Rider_Units_BOP As Double = 1
            Dim SA_Idx As Integer = EBIInput.SAOption
            Dim currAge As Integer = EBIInput.Age
            Dim NumMonths As Double = EBIInput.Term * 12
            Dim NUM_PROJECTION_MTHS As Double = NumMonths
            Dim NumYears As Integer = EBIInput.Term
            Dim PremiumPaymentTerm As Integer = EBIInput.PremiumPaymentTerm
            Dim NumProjMonths As Integer = PremiumPaymentTerm * 12
            Dim CV_Premium_Amount_PI As Double
            Dim CV_Premium_Amount_RI As Double
            Dim CV_Tot_Premium_Amount_INFA As Double
            ' Annualised premium: modal premium times the number of payments a year, e.g. 10,000
            ' monthly × 12 = 120,000.
            CV_Premium_Amount_PI = modalPremiumCA * intPremiumFrequency
            CV_Premium_Amount_RI = modalPremiumCA * intPremiumFrequency
            ' The sum assured is SAOption times the annualised premium, e.g. 10 × 120,000 =
            ' 1,200,000; it is also the denominator in the death-claim ratios below.
            CV_Tot_Premium_Amount_INFA = EBIInput.SAOption * modalPremiumCA * intPremiumFrequency
            Dim CV_Purchased_Rider_Units_Proj_Day_EOP As Double = 1
            Dim CV_Ind_Live_Prob_1000 As Double = 0.2
            Dim CV_Av_Factor As Double = intPremiumFrequency
            Dim CV_Prob_Psn_Death As Double = 0.001
            Dim CV_Fund_Mgmt_Charge As Double = 0.0025
            Dim CV_Comm_Perc_YR1_Pol_OA_X As Double = 0.1352
            Dim CV_Comm_Perc_YR2_15_Pol_OA_X As Double = 0.1
            ' Works out to 0.1352 + (1 − 0.1352) × 0.1 = 0.22168. This combined factor scales
            ' terminal surplus and bonus costs in the second loop.
            Dim CV_Str_OA_Comm_FAC_COMY_Pol As Double = CV_Comm_Perc_YR1_Pol_OA_X + (1 - CV_Comm_Perc_YR1_Pol_OA_X) / (1 / CV_Comm_Perc_YR2_15_Pol_OA_X)
            Dim CV_Inv_Prob_Surr As Double = 0.0133

            Dim probpoliciesterminates As Double = 0.0029

            Dim CV_Inv_Prob_PW_Mly As Double = 0.003
            Dim CV_Bid_Offer_spread As Double = 0
            Dim CV_Inv_Prc_Pt_EOM As Double = 0.029
            Dim earnedinterestrate As Double = 0.064
            Dim InvestmentPerformance_Paid As Double = 1
            Dim CV_Comm_Incl_Rider_YR_Val As Double
            If PremiumPaymentTerm = 5 Then
                CV_Comm_Incl_Rider_YR_Val = 2
            ElseIf PremiumPaymentTerm = 7 Then
                CV_Comm_Incl_Rider_YR_Val = 3
            ElseIf PremiumPaymentTerm = 10 Then
                CV_Comm_Incl_Rider_YR_Val = 4
            Else
                CV_Comm_Incl_Rider_YR_Val = 5
            End If
            Dim SALES_CHNL As String = "TIED"
            Dim COMM_DUR As Double = 0.01
            Dim PolTerm As Double = PremiumPaymentTerm

            ' Sized to Term, so the valid indices are 0..Term: one slot for each policy year plus
            ' slot 0 for the terminal bonus.
            Dim Projection_Result_Arr(EBIInput.Term) As Double
            ' Monthly arrays run 0..NUM_PROJECTION_MTHS; both loops use indices 1..N and leave
            ' index 0 at zero.
            Dim CV_Av_Year_Arr(NUM_PROJECTION_MTHS) As Double
            Dim CV_Av_Year_Seq_No_Arr(NUM_PROJECTION_MTHS) As Double
            Dim PERC_LIVE_BOP_MO_STD_Arr(NUM_PROJECTION_MTHS) As Double
            Dim PERC_LIVE_BOP_MO_ADV_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Mth_Inv_Yld_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Prem_Paid_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Prem_Income_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Cum_Prem_Arr(NUM_PROJECTION_MTHS) As Double
            Dim PERC_DEATH_MO_STD_Arr(NUM_PROJECTION_MTHS) As Double
            Dim PERC_LIVE_EOP_MO_STD_Arr(NUM_PROJECTION_MTHS) As Double
            Dim PERC_DEATH_MO_ADV_Arr(NUM_PROJECTION_MTHS) As Double
            Dim PERC_LIVE_EOP_MO_ADV_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Commission_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Commission_Gross_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Reserve_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Sum_Assured_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Death_Claim_ADV_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Benefit_Outgo_ADV_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Death_Claim_STD_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Death_Outgo_STD_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Benefit_Outgo_STD_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Exp_Prem_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Expense_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Survival_Benefit_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Maturity_Rate_ADV_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Maturity_Outgo_STD_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Maturity_Rate_STD_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Total_Expense_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Fund_BOP_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Exp_Expense_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Expense_Charge_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Annuity_PV_Factor_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Death_Outgo_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Fund_Before_Int_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Fund_Int_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Fund_Charge_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Fund_EOP_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Fund_After_Death_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Bonus_Rate_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Cum_Bonus_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Cum_Survival_Benefit_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Bonus_Cost_Shareholder_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Bonus_Cost_Tax_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Fund_EOP_Net_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Fund_EOP_Per_Pol_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Maturity_Benefit_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Policyholder_Cashflow_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Policyholder_Cashflow_Gtd_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Cashflow_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Survival_Benefit_Per_Pol_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Death_Benefit_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Fund_After_Death_Per_Pol_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Bonus_Cost_Shareholder_Per_Pol_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Bonus_Cost_Tax_Per_Pol_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Death_Benefit_Base_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Fund_Per_Pol_Arr(NUM_PROJECTION_MTHS) As Double
            Dim Terminal_Surplus_Arr(NUM_PROJECTION_MTHS) As Double

            Dim GND_IDX As Short
            Select Case EBIInput.Gender.ToUpper
                Case "MALE" : GND_IDX = 1
                Case Else : GND_IDX = -1
            End Select

            ' Females are rated two years younger. The male branch reads the class's Age member,
            ' not EBIInput.Age.
            Dim Cov_Main_Pol_Pri_Change_Age_In As Integer
            If EBIInput.Gender.ToUpper = "MALE" Then
                Cov_Main_Pol_Pri_Change_Age_In = Age
            Else
                Cov_Main_Pol_Pri_Change_Age_In = Age - 2
            End If

            ' Maps the rated age to a row of the rate table, with a separate block of rows for
            ' each SAOption/PremiumPaymentTerm pair. Example: male aged 30, SAOption 10, term 5
            ' gives row 27; female aged 50, SAOption 7, term 7 is rated at 48 and gives row 48 −
            ' 45 + 161 + 16 = 180. For any other SAOption the row stays at its default of 0.
            Dim ORDN_OF_RATE_AGE As Integer
            If EBIInput.SAOption = 10 Then
                If EBIInput.PremiumPaymentTerm = "5" Then
                    ' IIf returns Object; Option Strict Off lets the result be assigned to an
                    ' Integer. The age is first floored so the row offset cannot fall below the
                    ' block start.
                    Cov_Main_Pol_Pri_Change_Age_In = IIf(Cov_Main_Pol_Pri_Change_Age_In < 3, 3, Cov_Main_Pol_Pri_Change_Age_In)
                    ORDN_OF_RATE_AGE = Cov_Main_Pol_Pri_Change_Age_In - 3
                ElseIf EBIInput.PremiumPaymentTerm = "7" Then
                    Cov_Main_Pol_Pri_Change_Age_In = IIf(Cov_Main_Pol_Pri_Change_Age_In < 1, 1, Cov_Main_Pol_Pri_Change_Age_In)
                    ORDN_OF_RATE_AGE = Cov_Main_Pol_Pri_Change_Age_In + 51
                Else
                    Cov_Main_Pol_Pri_Change_Age_In = IIf(Cov_Main_Pol_Pri_Change_Age_In < 0, 0, Cov_Main_Pol_Pri_Change_Age_In)
                    ORDN_OF_RATE_AGE = Cov_Main_Pol_Pri_Change_Age_In + 106
                End If
            ElseIf EBIInput.SAOption = 7 Then
                If EBIInput.PremiumPaymentTerm = "5" Then
                    Cov_Main_Pol_Pri_Change_Age_In = IIf(Cov_Main_Pol_Pri_Change_Age_In <= 45, 45, Cov_Main_Pol_Pri_Change_Age_In)
                    ORDN_OF_RATE_AGE = Cov_Main_Pol_Pri_Change_Age_In - 45 + 161
                ElseIf EBIInput.PremiumPaymentTerm = "7" Then
                    Cov_Main_Pol_Pri_Change_Age_In = IIf(Cov_Main_Pol_Pri_Change_Age_In <= 45, 45, Cov_Main_Pol_Pri_Change_Age_In)
                    ORDN_OF_RATE_AGE = Cov_Main_Pol_Pri_Change_Age_In - 45 + 161 + 16
                Else
                    Cov_Main_Pol_Pri_Change_Age_In = IIf(Cov_Main_Pol_Pri_Change_Age_In <= 45, 45, Cov_Main_Pol_Pri_Change_Age_In)
                    ORDN_OF_RATE_AGE = Cov_Main_Pol_Pri_Change_Age_In - 45 + 161 + 32
                End If
            End If

            Dim our As New EBIParameters

            ' Reads column 9 of CADV_ImpGMBRateTab at the computed row.
            Dim CV_IMP_GMB_Rate As Double = our.getValueForDArray("CADV_ImpGMBRateTab", ORDN_OF_RATE_AGE, 9)
            ' This amount, not the SAOption-based sum assured, is the base for bonuses, survival
            ' benefits and the maturity benefit.
            Dim Cov_Main_Cur_SA As Double = CV_IMP_GMB_Rate * CV_Premium_Amount_RI

            Dim CV_Rider_Cur_Month_Sum_Prem As Double = our.getValueForDArray("CADV_ImpGMBRateTab", ORDN_OF_RATE_AGE, 13)

            Dim CV_Max_Cum_Cur_Mth_Sum_Prems As Double
            Select Case PremiumPaymentTerm
                Case 5 : CV_Max_Cum_Cur_Mth_Sum_Prems = 40000
                Case 7 : CV_Max_Cum_Cur_Mth_Sum_Prems = 35000
                Case Else : CV_Max_Cum_Cur_Mth_Sum_Prems = 15000
            End Select

            Dim CV_Policy_Fee As Double = 2618.0
            ' The initial expense is 32.2% of the annual premium and the acquisition cost is 0.02%
            ' of the sum assured; both are charged in month 1 only.
            Dim CV_INI_Expns_BCOST As Double = 0.322 * CV_Premium_Amount_RI
            Dim CV_Rider_Acqui_Costs As Double = 0.0002 * CV_Tot_Premium_Amount_INFA

            Dim MTH_INV_YLD_Pram As Double = 280.593742285467

            Dim CV_PW_Infl_Pram_PW As Double = 0.02 * 0.75
            Dim CV_Infl_Rate_INFA As Double = 0.017

            Dim CV_Factor_FROM_monthto_Year_convert As Double = 303
            Dim CV_Variable_for_Getting_mnth_to_Year As Double = CV_Factor_FROM_monthto_Year_convert / 12

            ' Despite its name, this is compared with the month counter below, so the charge
            ' applies to months 1–36.
            Dim CV_PW_Reserve_Maturity_Years As Double = 36

            ' First pass: fills the survivor, premium, commission, outgo, expense and
            ' survival-benefit tables that the second pass reads.
            For inntProjMnth As Integer = 1 To NUM_PROJECTION_MTHS
                ' ExcelRound1 acts as a ceiling, so months 1–12 fall in year 1 and month 13 in
                ' year 2.
                CV_Av_Year_Arr(inntProjMnth) = ExcelRound1(inntProjMnth / 12)
                CV_Av_Year_Seq_No_Arr(inntProjMnth) = inntProjMnth

                Dim CY_Av_Yr As Integer = ExcelRound1(inntProjMnth / 12)
                Dim AV_YR_PLS_ONE As Integer = ExcelRound1((inntProjMnth + 1) / 12)

                ' Attained age is the rated age plus the policy year. It indexes column 1 of
                ' CADV_MORTALITY.
                Dim CovSpecific_Index_Of_Any_Lookup_Age As Integer = Cov_Main_Pol_Pri_Change_Age_In + CY_Av_Yr

                'Mortality_Rate
                Dim Ann_Mortality_Rate_Mort_Table As Double = our.getValueForDArray("CADV_MORTALITY", CovSpecific_Index_Of_Any_Lookup_Age, 1)

                Dim Mth_Mortality_Rate_1st_Std As Double
                Dim Mth_Mortality_Rate_1st_Adv As Double
                ' Year 1 uses 100% and 110% of the table rate; later years use 75% and 85%. Each
                ' annual rate q becomes a monthly rate through 1 − (1 − q)^(1/12), e.g. q = 0.0012
                ' gives about 0.0001 a month.
                If CY_Av_Yr = 1 Then
                    Mth_Mortality_Rate_1st_Std = (1 - (1 - Ann_Mortality_Rate_Mort_Table * 1) ^ (1 / 12)) * CV_Purchased_Rider_Units_BOP
                    Mth_Mortality_Rate_1st_Adv = (1 - (1 - Ann_Mortality_Rate_Mort_Table * 1.1) ^ (1 / 12)) * CV_Purchased_Rider_Units_BOP
                Else
                    Mth_Mortality_Rate_1st_Std = (1 - (1 - Ann_Mortality_Rate_Mort_Table * 0.75) ^ (1 / 12)) * CV_Purchased_Rider_Units_BOP
                    Mth_Mortality_Rate_1st_Adv = (1 - (1 - Ann_Mortality_Rate_Mort_Table * 0.85) ^ (1 / 12)) * CV_Purchased_Rider_Units_BOP
                End If

                ' Survivors start at 1 and chain month to month: each month's opening survivors
                ' equal the previous month's closing survivors, under each of the two bases.
                If inntProjMnth = 1 Then
                    PERC_LIVE_BOP_MO_STD_Arr(inntProjMnth) = 1
                    PERC_LIVE_BOP_MO_ADV_Arr(inntProjMnth) = 1
                Else
                    PERC_LIVE_BOP_MO_STD_Arr(inntProjMnth) = PERC_LIVE_EOP_MO_STD_Arr(inntProjMnth - 1)
                    PERC_LIVE_BOP_MO_ADV_Arr(inntProjMnth) = PERC_LIVE_EOP_MO_ADV_Arr(inntProjMnth - 1)
                End If

                ' Picks a yearly amount by policy year, with year 4 onward sharing one value. Its
                ' monthly twelfth is later multiplied by an inflation index and added to expenses.
                Dim Ann_Inv_Yld_Rate As Double
                Select Case CV_Av_Year_Arr(inntProjMnth)
                    Case 1 : Ann_Inv_Yld_Rate = 280.593742285467
                    Case 2 : Ann_Inv_Yld_Rate = 269.164921865611
                    Case 3 : Ann_Inv_Yld_Rate = 251.547600917222
                    Case Else : Ann_Inv_Yld_Rate = 236.887022556857
                End Select
                Mth_Inv_Yld_Arr(inntProjMnth) = Ann_Inv_Yld_Rate / 12

                Dim Prem_Due_Ind As Integer
                ' And binds tighter than Or. Premiums fall due when the month is 1 past a multiple
                ' of 12 / frequency and before month PPT×12, or in every month up to PPT×12 for
                ' monthly payers (12 / 12 = 1, so Mod never returns 1). Example: annual payment
                ' with a 5-year term gives months 1, 13, 25, 37 and 49.
                If inntProjMnth Mod (12 / CV_Av_Factor) = 1 And inntProjMnth < NumProjMonths Or CV_Av_Factor = 12 And inntProjMnth <= NumProjMonths Then
                    Prem_Due_Ind = 1
                Else
                    Prem_Due_Ind = 0
                End If

                ' Each instalment is the annual premium divided by the frequency, and it is zero
                ' in months with no premium due.
                Prem_Paid_Arr(inntProjMnth) = CV_Premium_Amount_RI / CV_Av_Factor * Prem_Due_Ind
                Prem_Income_Arr(inntProjMnth) = CV_Premium_Amount_RI / CV_Av_Factor * Prem_Due_Ind
                If inntProjMnth = 1 Then
                    Cum_Prem_Arr(inntProjMnth) = Prem_Income_Arr(inntProjMnth)
                Else
                    Cum_Prem_Arr(inntProjMnth) = Prem_Income_Arr(inntProjMnth) + Cum_Prem_Arr(inntProjMnth - 1)
                End If

                PERC_DEATH_MO_STD_Arr(inntProjMnth) = PERC_LIVE_BOP_MO_STD_Arr(inntProjMnth) * Mth_Mortality_Rate_1st_Std
                PERC_LIVE_EOP_MO_STD_Arr(inntProjMnth) = PERC_LIVE_BOP_MO_STD_Arr(inntProjMnth) - PERC_DEATH_MO_STD_Arr(inntProjMnth)
                PERC_DEATH_MO_ADV_Arr(inntProjMnth) = PERC_LIVE_BOP_MO_ADV_Arr(inntProjMnth) * Mth_Mortality_Rate_1st_Adv
                PERC_LIVE_EOP_MO_ADV_Arr(inntProjMnth) = PERC_LIVE_BOP_MO_ADV_Arr(inntProjMnth) - PERC_DEATH_MO_ADV_Arr(inntProjMnth)

                ' Capping the year at 5 only matters for the year-1 test inside COMM. With the
                ' "TIED" channel, COMM takes its final Else branch in each term group.
                Commission_Arr(inntProjMnth) = COMM(SALES_CHNL, PremiumPaymentTerm, Min(CY_Av_Yr, 5)) * Prem_Paid_Arr(inntProjMnth)
                Commission_Gross_Arr(inntProjMnth) = COMM(SALES_CHNL, PremiumPaymentTerm, Min(CY_Av_Yr, 5)) * CV_Premium_Amount_RI / CV_Av_Factor * Prem_Due_Ind

                Sum_Assured_Arr(inntProjMnth) = CV_Tot_Premium_Amount_INFA

                ' Benefit_Outgo_ADV_Arr holds the death fraction for each month, plus the
                ' surviving fraction in the final month. The Sum_Assured / CV_Tot ratio equals 1
                ' whenever the sum assured is nonzero. This array feeds Res for the annuity
                ' factors.
                If inntProjMnth = NumMonths Then
                    Death_Claim_ADV_Arr(inntProjMnth) = PERC_DEATH_MO_ADV_Arr(inntProjMnth) * Sum_Assured_Arr(inntProjMnth) / CV_Tot_Premium_Amount_INFA
                    Benefit_Outgo_ADV_Arr(inntProjMnth) = PERC_DEATH_MO_ADV_Arr(inntProjMnth) + PERC_LIVE_EOP_MO_ADV_Arr(inntProjMnth)
                    Maturity_Rate_ADV_Arr(inntProjMnth) = PERC_LIVE_EOP_MO_ADV_Arr(inntProjMnth)
                    Death_Claim_STD_Arr(inntProjMnth) = Death_Outgo_STD_Arr(inntProjMnth) * Sum_Assured_Arr(inntProjMnth) / CV_Tot_Premium_Amount_INFA
                    Benefit_Outgo_STD_Arr(inntProjMnth) = Death_Outgo_STD_Arr(inntProjMnth) + Maturity_Outgo_STD_Arr(inntProjMnth)
                    Maturity_Rate_STD_Arr(inntProjMnth) = PERC_LIVE_EOP_MO_STD_Arr(inntProjMnth)
                ElseIf inntProjMnth < NumMonths Then
                    Death_Claim_ADV_Arr(inntProjMnth) = PERC_DEATH_MO_ADV_Arr(inntProjMnth) * Sum_Assured_Arr(inntProjMnth) / CV_Tot_Premium_Amount_INFA
                    Benefit_Outgo_ADV_Arr(inntProjMnth) = PERC_DEATH_MO_ADV_Arr(inntProjMnth)
                    Death_Claim_STD_Arr(inntProjMnth) = Death_Outgo_STD_Arr(inntProjMnth) * Sum_Assured_Arr(inntProjMnth) / CV_Tot_Premium_Amount_INFA
                    Benefit_Outgo_STD_Arr(inntProjMnth) = Death_Outgo_STD_Arr(inntProjMnth)
                End If

                Exp_Prem_Arr(inntProjMnth) = Prem_Paid_Arr(inntProjMnth) * PERC_LIVE_BOP_MO_STD_Arr(inntProjMnth)

                Dim Ann_Cashflow_Supp_Chart As Double
                Dim Infl_Cost_Mth As Double
                If inntProjMnth <= CV_PW_Reserve_Maturity_Years Then
                    Ann_Cashflow_Supp_Chart = CV_PW_Infl_Pram_PW / 12 * CV_Premium_Amount_RI
                    Infl_Cost_Mth = CV_Infl_Rate_INFA / 12 * CV_Premium_Amount_RI
                Else
                    Ann_Cashflow_Supp_Chart = 0
                    Infl_Cost_Mth = 0
                End If

                ' Month 1 carries all one-off costs plus commission. Later months carry commission
                ' plus the 36-month charge.
                If inntProjMnth = 1 Then
                    Expense_Arr(inntProjMnth) = CV_Policy_Fee + CV_INI_Expns_BCOST + CV_Rider_Acqui_Costs + Commission_Arr(inntProjMnth) + Ann_Cashflow_Supp_Chart
                ElseIf inntProjMnth <= NumMonths Then
                    Expense_Arr(inntProjMnth) = Commission_Arr(inntProjMnth) + Ann_Cashflow_Supp_Chart
                End If

                ' Survival benefits start once the policy year exceeds the premium term: 1% of
                ' Cov_Main_Cur_SA times opening survivors. The per-policy figure divides the
                ' survivors back out, e.g. 100,000 gives 1,000 a month.
                If CV_Av_Year_Arr(inntProjMnth) > PolTerm Then
                    Survival_Benefit_Arr(inntProjMnth) = Cov_Main_Cur_SA * COMM_DUR * PERC_LIVE_BOP_MO_STD_Arr(inntProjMnth)
                    Survival_Benefit_Per_Pol_Arr(inntProjMnth) = Survival_Benefit_Arr(inntProjMnth) / PERC_LIVE_BOP_MO_STD_Arr(inntProjMnth)
                Else
                    Survival_Benefit_Arr(inntProjMnth) = 0
                    Survival_Benefit_Per_Pol_Arr(inntProjMnth) = 0
                End If
            Next

            Dim Scenario As Integer = iscenario
            Dim Fund_Return_Arr(4) As Double
            Dim Asset_Mix_Arr As Double() = {0.1, 0.45, 0.22, 0.03, 0.2}
            ' Scenario 10 uses a set return for each asset, with the fifth being the first plus
            ' 0.0535. Any other scenario gives every asset scenario/100, e.g. 8 → 0.08.
            If Scenario = 10 Then
                Fund_Return_Arr(0) = 0.0862
                Fund_Return_Arr(1) = 0.0912
                Fund_Return_Arr(2) = 0.0957
                Fund_Return_Arr(3) = 0.0722
                Fund_Return_Arr(4) = Fund_Return_Arr(0) + 0.0535
            Else
                Fund_Return_Arr(0) = Scenario / 100
                Fund_Return_Arr(1) = Scenario / 100
                Fund_Return_Arr(2) = Scenario / 100
                Fund_Return_Arr(3) = Scenario / 100
                Fund_Return_Arr(4) = Scenario / 100
            End If

            ' The asset-mix weights sum to 1. For scenario 8 the gross return is 0.08 − 0.001 =
            ' 0.079, and the monthly return is 1.079^(1/12) − 1 ≈ 0.00636.
            Dim Gross_Inv_Return As Double = sumProduct(Fund_Return_Arr, Asset_Mix_Arr) - CV_Prob_Psn_Death
            Dim Mth_Inv_Return As Double = (1 + Gross_Inv_Return) ^ (1 / 12) - 1
            Dim Equity_Return As Double = Fund_Return_Arr(0)
            ' Expense inflation is the first asset's return less 0.0133, floored at 0, e.g. 0.0667
            ' under scenario 8.
            Dim Expense_Infl_Rate As Double = Max(Equity_Return - CV_Inv_Prob_Surr, 0)
            Dim Fund_Addition As Double = 0
            Dim Annuity_Factor As Double = 17.81
            Dim Annuity_Rate As Double = 1 / Annuity_Factor
            Dim Equity_Return_Adj As Object = Fund_Return_Arr(0) * 0.7
            ' This Object arithmetic is late-bound under Option Strict Off. For scenario 10: 0.16
            ' / 17.81 + 0.8 × 0.0862 × 0.7 ≈ 0.05726.
            Dim Blended_Rate As Object = CV_Ind_Live_Prob_1000 * 0.8 * Annuity_Rate + (1 - CV_Ind_Live_Prob_1000) * Equity_Return_Adj
            Dim Rate_Adjustment As Double = -0.000144282987085902

            ' Declared outside the monthly loop, so these values carry from month to month.
            ' Terminal_Bonus keeps its value from the final month for the return.
            Dim Disc_Rate As Double
            Dim Infl_Index As Double
            Dim Cum_Bonus As Double
            Dim Bonus_Rate As Double
            Dim Maturity_Surplus As Double
            Dim Terminal_Bonus As Double

            For inntProjMnth As Integer = 1 To NUM_PROJECTION_MTHS
                Dim First_Month_Ind As Integer
                If inntProjMnth = 1 Then
                    First_Month_Ind = 1
                Else
                    First_Month_Ind = 0
                End If

                ' About 0.00025 a month. It is recomputed every month, but the result is the same
                ' each time.
                Dim Mth_Fund_Charge As Double = 1 - (1 - CV_Inv_Prob_PW_Mly - CV_Bid_Offer_spread) ^ (1 / 12)

                ' The first and fifth returns are equal exactly when the scenario is not 10.
                ' Scenarios 8, 6 and 4 then use fixed discount rates, and any other value leaves
                ' Disc_Rate at its prior value (0 at start). For scenario 10 the blended rate
                ' gives 0.05726 − 0.0025 + 0.000144 ≈ 0.0549.
                If Fund_Return_Arr(0) = Fund_Return_Arr(4) Then
                    If Scenario = 8 Then
                        Disc_Rate = 0.0455
                    ElseIf Scenario = 6 Then
                        Disc_Rate = 0.0395
                    ElseIf Scenario = 4 Then
                        Disc_Rate = 0.0255
                    End If
                Else
                    Disc_Rate = Blended_Rate - CV_Fund_Mgmt_Charge - Rate_Adjustment
                End If
                Dim Disc_Rate_Mth As Double = (1 + Disc_Rate) ^ (1 / 12) - 1

                Expense_Infl_Rate = Max(Equity_Return - CV_Inv_Prob_Surr, 0)

                Dim Infl_Expense As Double
                If inntProjMnth = 1 Then
                    Infl_Index = 1
                    Infl_Expense = Mth_Inv_Yld_Arr(inntProjMnth) * Infl_Index
                    Total_Expense_Arr(inntProjMnth) = Expense_Arr(inntProjMnth) + Infl_Expense
                    Fund_BOP_Arr(inntProjMnth) = 0
                ElseIf inntProjMnth <= NumMonths Then
                    ' The index grows by the monthly equivalent of Expense_Infl_Rate, so 12 months
                    ' later it equals 1 + rate.
                    Infl_Index *= 1 + ((1 + Expense_Infl_Rate) ^ (1 / 12) - 1)
                    Infl_Expense = Mth_Inv_Yld_Arr(inntProjMnth) * Infl_Index
                    Total_Expense_Arr(inntProjMnth) = Expense_Arr(inntProjMnth) + Infl_Expense
                    ' The fund opens each month at the previous month's closing net fund, which is
                    ' set at the end of this loop body.
                    Fund_BOP_Arr(inntProjMnth) = Fund_EOP_Net_Arr(inntProjMnth - 1)
                End If

                Exp_Expense_Arr(inntProjMnth) = Total_Expense_Arr(inntProjMnth) * PERC_LIVE_BOP_MO_STD_Arr(inntProjMnth)
                Expense_Charge_Arr(inntProjMnth) = Total_Expense_Arr(inntProjMnth) * PERC_LIVE_BOP_MO_STD_Arr(inntProjMnth)

                ' Runs only in month 1 and fills the factor for every month at once, using month
                ' 1's monthly discount rate. Each factor is the discounted later ADV outgo divided
                ' by the ADV survivors at that month's end; the final month's factor is 1.
                If First_Month_Ind = 1 And inntProjMnth <= NumMonths Then
                    For inntRemMnth As Integer = inntProjMnth To NumMonths
                        If inntRemMnth < NumMonths Then
                            Annuity_PV_Factor_Arr(inntRemMnth) = Res(Benefit_Outgo_ADV_Arr, inntRemMnth, NumMonths, "EOP", Disc_Rate_Mth) / PERC_LIVE_EOP_MO_ADV_Arr(inntRemMnth)
                        ElseIf inntRemMnth = NumMonths Then
                            Annuity_PV_Factor_Arr(inntRemMnth) = 1
                        Else
                            Annuity_PV_Factor_Arr(inntRemMnth) = 0
                        End If
                    Next
                End If

                ' Bonus rates are percentages (divided by 100 below). Any other scenario keeps the
                ' previous value, which starts at 0.
                If iscenario = 10 Then
                    Bonus_Rate = 5.25
                ElseIf iscenario = 6 Then
                    Bonus_Rate = 0.125
                ElseIf iscenario = 8 Then
                    Bonus_Rate = 3.4000000000000004
                ElseIf iscenario = 4 Then
                    Bonus_Rate = 0
                End If

                ' The death benefit is the larger of the base and 105% of premiums paid to date.
                ' From month 2 the base includes bonuses declared up to the previous month.
                If inntProjMnth = 1 Then
                    Death_Benefit_Base_Arr(inntProjMnth) = Sum_Assured_Arr(inntProjMnth)
                    Death_Benefit_Arr(inntProjMnth) = Max(Death_Benefit_Base_Arr(inntProjMnth), 1.05 * Cum_Prem_Arr(inntProjMnth))
                    Cum_Bonus = 0
                ElseIf inntProjMnth <= NumMonths Then
                    Death_Benefit_Base_Arr(inntProjMnth) = Sum_Assured_Arr(inntProjMnth) + Cum_Bonus_Arr(inntProjMnth - 1)
                    Death_Benefit_Arr(inntProjMnth) = Max(Death_Benefit_Base_Arr(inntProjMnth), 1.05 * Cum_Prem_Arr(inntProjMnth))
                End If

                If inntProjMnth <= NumMonths Then
                    Exp_Prem_Arr(inntProjMnth) = Prem_Paid_Arr(inntProjMnth) * PERC_LIVE_BOP_MO_STD_Arr(inntProjMnth)
                    ' Fund roll: add survivor-weighted premium, deduct survivor-weighted expenses
                    ' and survival benefits, then add interest at the monthly return and take the
                    ' fund charge on the grown amount.
                    Fund_Before_Int_Arr(inntProjMnth) = Fund_BOP_Arr(inntProjMnth) + Exp_Prem_Arr(inntProjMnth) - Expense_Charge_Arr(inntProjMnth) - Survival_Benefit_Arr(inntProjMnth)
                    Fund_Int_Arr(inntProjMnth) = Fund_Before_Int_Arr(inntProjMnth) * Mth_Inv_Return + Fund_Addition * InvestmentPerformance_Paid
                    Fund_Charge_Arr(inntProjMnth) = (Fund_Before_Int_Arr(inntProjMnth) + Fund_Int_Arr(inntProjMnth)) * Mth_Fund_Charge
                    Fund_EOP_Arr(inntProjMnth) = Fund_Before_Int_Arr(inntProjMnth) + Fund_Int_Arr(inntProjMnth) - Fund_Charge_Arr(inntProjMnth)
                    Fund_Per_Pol_Arr(inntProjMnth) = Fund_EOP_Arr(inntProjMnth) / PERC_LIVE_BOP_MO_STD_Arr(inntProjMnth)
                    ' Terminal surplus is the per-policy fund above the death-benefit base,
                    ' floored at 0 and reduced by the 0.22168 factor.
                    Terminal_Surplus_Arr(inntProjMnth) = Max(Fund_Per_Pol_Arr(inntProjMnth) - Death_Benefit_Base_Arr(inntProjMnth), 0) * (1 - CV_Str_OA_Comm_FAC_COMY_Pol)
                    ' At each year end (month 12 × k) the surplus goes into result slot k; m / 12
                    ' is exact there.
                    If inntProjMnth Mod 12 = 0 Then Projection_Result_Arr(inntProjMnth / 12) = Terminal_Surplus_Arr(inntProjMnth)
                    If Not inntProjMnth = 1 Then
                        ' From month 2 the death-benefit base is rebuilt to include this month's
                        ' terminal surplus, and the 105% floor is reapplied.
                        Death_Benefit_Base_Arr(inntProjMnth) = Sum_Assured_Arr(inntProjMnth) + Cum_Bonus_Arr(inntProjMnth - 1) + Terminal_Surplus_Arr(inntProjMnth)
                        Death_Benefit_Arr(inntProjMnth) = Max(Death_Benefit_Base_Arr(inntProjMnth), 1.05 * Cum_Prem_Arr(inntProjMnth))
                    End If
                    ' Dividing by (1 − factor) and multiplying by the factor adds back the portion
                    ' of gross surplus that the factor took out. The total is weighted by this
                    ' month's standard deaths.
                    Death_Outgo_Arr(inntProjMnth) = (Death_Benefit_Arr(inntProjMnth) + Terminal_Surplus_Arr(inntProjMnth) / (1 - CV_Str_OA_Comm_FAC_COMY_Pol) * CV_Str_OA_Comm_FAC_COMY_Pol) * PERC_DEATH_MO_STD_Arr(inntProjMnth)
                    Fund_After_Death_Arr(inntProjMnth) = Fund_EOP_Arr(inntProjMnth) - Death_Outgo_Arr(inntProjMnth)
                    ' Dividing by opening survivors minus deaths gives the value per closing
                    ' survivor.
                    Fund_After_Death_Per_Pol_Arr(inntProjMnth) = Fund_After_Death_Arr(inntProjMnth) / (PERC_LIVE_BOP_MO_STD_Arr(inntProjMnth) - PERC_DEATH_MO_STD_Arr(inntProjMnth))
                End If

                Dim Bonus_Ind As Double
                ' A bonus is declared on each policy anniversary within the term, from year 1
                ' onward.
                If inntProjMnth Mod 12 = 0 And inntProjMnth <= NumMonths And inntProjMnth / 12 >= CV_Purchased_Rider_Units_Proj_Day_EOP Then
                    Bonus_Ind = 1
                Else
                    Bonus_Ind = 0
                End If
                If Bonus_Ind = 1 Then Bonus_Rate_Arr(inntProjMnth) = Bonus_Rate

                Dim Bonus_Amount As Double
                If inntProjMnth < 12 Then
                    Cum_Bonus = 0
                    Bonus_Amount = 0
                Else
                    ' Compound bonus on Cov_Main_Cur_SA plus earlier bonuses. Example: 100,000 at
                    ' 5.25 gives 5,250 in year 1 and (105,250) × 0.0525 ≈ 5,525.63 in year 2.
                    Bonus_Amount = (Cov_Main_Cur_SA + Cum_Bonus_Arr(inntProjMnth - 1)) * Bonus_Rate_Arr(inntProjMnth) / 100 * Bonus_Ind
                    Cum_Bonus += Bonus_Amount
                End If
                Cum_Bonus_Arr(inntProjMnth) = Cum_Bonus

                ' Accumulates per-policy survival benefits only after the premium term.
                If inntProjMnth <= PolTerm * 12 Then
                    Cum_Survival_Benefit_Arr(inntProjMnth) = 0
                Else
                    Cum_Survival_Benefit_Arr(inntProjMnth) = Cum_Survival_Benefit_Arr(inntProjMnth - 1) + Survival_Benefit_Arr(inntProjMnth) / PERC_LIVE_BOP_MO_STD_Arr(inntProjMnth)
                End If

                ' Each bonus is valued with the month's annuity factor, grossed up, and split into
                ' a 0.1352 share and a 0.1 share, both weighted by closing survivors. The
                ' per-policy versions divide those survivors back out.
                Bonus_Cost_Shareholder_Arr(inntProjMnth) = Bonus_Amount * Annuity_PV_Factor_Arr(inntProjMnth) / (1 - CV_Str_OA_Comm_FAC_COMY_Pol) * CV_Comm_Perc_YR1_Pol_OA_X * (PERC_LIVE_BOP_MO_STD_Arr(inntProjMnth) - PERC_DEATH_MO_STD_Arr(inntProjMnth))
                Bonus_Cost_Tax_Arr(inntProjMnth) = Bonus_Amount * Annuity_PV_Factor_Arr(inntProjMnth) / (1 - CV_Comm_Perc_YR2_15_Pol_OA_X) * CV_Comm_Perc_YR2_15_Pol_OA_X * (PERC_LIVE_BOP_MO_STD_Arr(inntProjMnth) - PERC_DEATH_MO_STD_Arr(inntProjMnth))
                Bonus_Cost_Shareholder_Per_Pol_Arr(inntProjMnth) = Bonus_Cost_Shareholder_Arr(inntProjMnth) / (PERC_LIVE_BOP_MO_STD_Arr(inntProjMnth) - PERC_DEATH_MO_STD_Arr(inntProjMnth))
                Bonus_Cost_Tax_Per_Pol_Arr(inntProjMnth) = Bonus_Cost_Tax_Arr(inntProjMnth) / (PERC_LIVE_BOP_MO_STD_Arr(inntProjMnth) - PERC_DEATH_MO_STD_Arr(inntProjMnth))

                ' In the maturity month the surplus is measured against the per-policy costs
                ' computed just above, before the maturity shares are added to them. The order of
                ' these steps therefore matters.
                If inntProjMnth = NumMonths Then
                    Maturity_Surplus = Max(0, Fund_After_Death_Per_Pol_Arr(inntProjMnth) - Cov_Main_Cur_SA - Cum_Bonus_Arr(inntProjMnth) - Bonus_Cost_Shareholder_Per_Pol_Arr(inntProjMnth) - Bonus_Cost_Tax_Per_Pol_Arr(inntProjMnth))
                    Bonus_Cost_Shareholder_Arr(inntProjMnth) = Bonus_Cost_Shareholder_Arr(inntProjMnth) + Maturity_Surplus * CV_Comm_Perc_YR1_Pol_OA_X * (PERC_LIVE_BOP_MO_STD_Arr(inntProjMnth) - PERC_DEATH_MO_STD_Arr(inntProjMnth))
                    Bonus_Cost_Tax_Arr(inntProjMnth) = Bonus_Cost_Tax_Arr(inntProjMnth) + Maturity_Surplus * (1 - CV_Comm_Perc_YR1_Pol_OA_X) * CV_Comm_Perc_YR2_15_Pol_OA_X * (PERC_LIVE_BOP_MO_STD_Arr(inntProjMnth) - PERC_DEATH_MO_STD_Arr(inntProjMnth))
                End If

                ' The net fund after death outgo and bonus costs becomes the next month's opening
                ' fund.
                Fund_EOP_Net_Arr(inntProjMnth) = Fund_After_Death_Arr(inntProjMnth) - Bonus_Cost_Shareholder_Arr(inntProjMnth) - Bonus_Cost_Tax_Arr(inntProjMnth)
                Fund_EOP_Per_Pol_Arr(inntProjMnth) = Fund_EOP_Net_Arr(inntProjMnth) / PERC_LIVE_EOP_MO_STD_Arr(inntProjMnth)

                If inntProjMnth = NumMonths Then
                    ' Terminal bonus is the maturity surplus × (1 − 0.1352) × (1 − 0.1), i.e. ×
                    ' 0.77832. In every other month it is reset to 0.
                    Terminal_Bonus = Maturity_Surplus * (1 - CV_Comm_Perc_YR1_Pol_OA_X) * (1 - CV_Comm_Perc_YR2_15_Pol_OA_X)
                    Maturity_Benefit_Arr(inntProjMnth) = (Cov_Main_Cur_SA + Cum_Bonus_Arr(inntProjMnth) + Terminal_Bonus) * PERC_LIVE_EOP_MO_STD_Arr(inntProjMnth)
                    Dim Terminal_Bonus_Perc As Double
                    If Maturity_Benefit_Arr(inntProjMnth) = 0 Then
                        Terminal_Bonus_Perc = 0
                    Else
                        Terminal_Bonus_Perc = Terminal_Bonus * PERC_LIVE_EOP_MO_STD_Arr(inntProjMnth) / Maturity_Benefit_Arr(inntProjMnth) * 100
                    End If
                Else
                    Terminal_Bonus = 0
                    Maturity_Benefit_Arr(inntProjMnth) = 0
                End If

                ' Premiums are negative cash flows, and survival benefits are per policy. At
                ' maturity, the full cash flow adds sum assured, bonuses and terminal bonus, while
                ' the guaranteed version adds only Cov_Main_Cur_SA.
                If inntProjMnth < NumMonths Then
                    Policyholder_Cashflow_Arr(inntProjMnth) = -Prem_Paid_Arr(inntProjMnth) + Survival_Benefit_Per_Pol_Arr(inntProjMnth)
                    Policyholder_Cashflow_Gtd_Arr(inntProjMnth) = -Prem_Paid_Arr(inntProjMnth) + Survival_Benefit_Per_Pol_Arr(inntProjMnth)
                ElseIf inntProjMnth = NumMonths Then
                    Policyholder_Cashflow_Arr(inntProjMnth) = -Prem_Paid_Arr(inntProjMnth) + (Cov_Main_Cur_SA + Cum_Bonus_Arr(inntProjMnth) + Terminal_Bonus) + Survival_Benefit_Per_Pol_Arr(inntProjMnth)
                    Policyholder_Cashflow_Gtd_Arr(inntProjMnth) = -Prem_Paid_Arr(inntProjMnth) + Cov_Main_Cur_SA + Survival_Benefit_Per_Pol_Arr(inntProjMnth)
                End If
            Next

            ' Slot 0 receives the terminal bonus left by the final month.
            Projection_Result_Arr(0) = Terminal_Bonus
            Return Projection_Result_Arr

        Next
    End Function

#Region "commonfunctions"
    ''' <summary>
    ''' Present value, at the end of month st, of arr(st+1..prd) discounted monthly at intr. Returns
    ''' 0 when st is not below prd. The parameters are Object, so the arithmetic is late-bound.
    ''' </summary>
    Shared Function Res(arr As Double(), st As Object, prd As Object, cf_occ As Object, intr As Object) As Double
        If st < prd Then
            Dim arr1(prd - st) As Double
            Dim arr2(prd - st) As Double
            ' Index 0 of both arrays stays 0, so it adds nothing to the sum product. Example: st =
            ' prd − 1 gives arr(prd) / (1 + intr).
            For i As Short = 1 To prd - st
                arr1(i) = arr(st + i)
                arr2(i) = 1 / (1 + intr) ^ i
            Next
            ' "EOP" values at the period end. Any other flag multiplies by (1 + intr), which
            ' shifts the cash flows one period earlier.
            If cf_occ = "EOP" Then

                Return sumProduct(arr1, arr2)
            Else

                Return sumProduct(arr1, arr2) * (1 + intr)
            End If
        Else
            Return 0
        End If

    End Function
    ''' <summary>
    ''' Commission rate by premium term and year. The three channel branches give identical rates,
    ''' so only iPPT and iYEAR decide the result: year 1 pays 0.1351, 0.1892 or 0.2705 for terms 5,
    ''' 7 or 10, and every other case pays 0.05.
    ''' </summary>
    Shared Function COMM(SALES_CHNL As String, iPPT As Integer, iYEAR As Integer) As Double
        If iPPT = 5 Then
            If SALES_CHNL = "CA" Then
                If iYEAR = 1 Then COMM = 0.1351 Else COMM = 0.05
            ElseIf SALES_CHNL = "BR" Then
                If iYEAR = 1 Then COMM = 0.1351 Else COMM = 0.05
            Else
                If iYEAR = 1 Then COMM = 0.1351 Else COMM = 0.05
            End If
        ElseIf iPPT = 7 Then
            If SALES_CHNL = "CA" Then
                If iYEAR = 1 Then COMM = 0.1892 Else COMM = 0.05
            ElseIf SALES_CHNL = "BR" Then
                If iYEAR = 1 Then COMM = 0.1892 Else COMM = 0.05
            Else
                If iYEAR = 1 Then COMM = 0.1892 Else COMM = 0.05
            End If
        ElseIf iPPT = 10 Then
            If SALES_CHNL = "CA" Then
                If iYEAR = 1 Then COMM = 0.2705 Else COMM = 0.05
            ElseIf SALES_CHNL = "BR" Then
                If iYEAR = 1 Then COMM = 0.2705 Else COMM = 0.05
            Else
                If iYEAR = 1 Then COMM = 0.2705 Else COMM = 0.05
            End If
        Else
            If SALES_CHNL = "CA" Then
                COMM = 0.05
            ElseIf SALES_CHNL = "BR" Then
                COMM = 0.05
            Else
                COMM = 0.05
            End If
        End If
        Return COMM
    End Function
    ''' <summary>
    ''' Dot product of two arrays, like a spreadsheet SUMPRODUCT.
    ''' </summary>
    Shared Function sumProduct(BE_VAL As Double(), ASS_MIX As Double()) As Double

        'BE_VAL,ASS_MIX are arrays
        Dim i As Short
        Dim ArrLenght As Short
        Dim Temp_Res_Arr As Double
        Dim Eval_Res_Arr As Double = 0
        ' The loop length comes from BE_VAL alone, so ASS_MIX must be at least as long. The Short
        ' counter limits arrays to 32,767 elements.
        ArrLenght = BE_VAL.Length - 1
        For i = 0 To ArrLenght
            Temp_Res_Arr = BE_VAL(i) * ASS_MIX(i)
            Eval_Res_Arr = Eval_Res_Arr + Temp_Res_Arr
        Next
        Return Eval_Res_Arr
    End Function
    ''' <summary>
    ''' Math.Round rounds halves to even; bumping up whenever the input exceeds the rounded value
    ''' makes the result the ceiling. For example, 1.4 → 2, 2.5 → 3 and 1.0 → 1.
    ''' </summary>
    Function ExcelRound1(dblAmount As Double) As Integer
        Dim intRet As Integer

        intRet = Math.Round(dblAmount)
        If dblAmount > intRet Then intRet = intRet + 1

        Return intRet
    End Function
#End Region
#End Region
End Class
