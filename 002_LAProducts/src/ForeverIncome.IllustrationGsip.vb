' Projects a Guaranteed SIP illustration month by month over the policy term for two growth rates,
' the 6 series at 0.06 and the 10 series at 0.08. It then rolls each year's twelve months into one
' yearly row. Those rows, annuity purchase amounts priced through Calculation_Annuaty, and premium
' and tax figures are written as XML into the shared strResponse builder. That XML is loaded into
' a DataSet, passed to CreatePDF, and the file at pdfFilePath is then opened. The method reads
' class members such as Age, Gender, MaritalStatus, DateOfBirth, dDeathBenefit_GSIP, dServiceTax
' and dEduCess, and writes txtPODSpouseAge.Text, so those members carry state between this method
' and the rest of the class.
Option Explicit On

Imports LAProducts
Imports System.Xml

Partial Public Class ForeverIncome
    Inherits Product

#Region "Income 2020"

#Region "Guaranteed Step-up Income Plan (GSIP)"

    ''' <summary>
    ''' Takes Term, PremiumPaymentTerm, ModalPremium, the frequency text, Age, names and Gender from
    ''' EbiInput, and overwrites EbiInput.DeathBenefit as a side effect. Term must be at least 1,
    ''' because the summary reads the yearly row at Term - 1.
    ''' </summary>
    Public Sub GenerateEBI_GSIP(ByVal EbiInput As TradInputParameter)
        Dim oEBIParameter As New EBIParameters
        Dim iEBIOutput As New TraditionalOutputParameters
        Dim premiumTotal As Double
        Dim crytemp, cryIntemp, InTotIncome As Double
        Dim maturityTotal6, addSATotal6 As Double
        Dim mortality6, localrate6 As Double
        Dim mortality10, localrate10 As Double
        Dim GenGSIPEBI10 As Double
        Dim todate As Date
        Dim MortalityCharge As Double
        Dim StaffDiscount As Double
        Dim StaffDiscountPercentage As Double
        Dim SARegularYear1Percentage As Double
        Dim sysTax1 As Double
        Dim AdjPremium As Double
        Dim BSPremium As Double
        Dim int_Interest As Double
        Dim GenIncome As Double


        ' One yearly row per policy year, at index year - 1. The monthly grid is sized Term + 1 by
        ' 13, but only rows 0 to Term - 1 and months 1 to 12 are ever filled, so month index 0
        ' stays Nothing.
        Dim iTradParam(EbiInput.Term - 1) As TraditionalOutputParameters
        Dim iTradparamIUL(EbiInput.Term, 12) As TraditionalOutputParameters
        Dim dSysWithrawal6, dSysWithdrawal10 As Double
        Dim i As Integer
        Dim DthCharge, SAregular As Double
        Dim month As Integer
        Dim JanuaryCount As Integer
        Dim NoOfPremiumInforce As Integer
        Dim NoOfPremiumInforceCount As Integer
        Dim Flag As Integer
        Dim AmountPayable As Double
        Dim FundChargeMultiplier As Short
        Dim AnnualPremiumMultiplier As Short
        Dim AgeOfWife As Integer

        Dim AnnExponentiationFactor6 As Double
        Dim CentInvestValue10, _
            CentInvestValue6, _
            Potential_Interest_Rate, _
            Int_Percentage_Without_Guarantee As Double


        ' Growth rates of the two series; each becomes a monthly rate after taking 0.001 off.
        ' Example: 0.06 gives (1.059)^(1/12) - 1 ≈ 0.00479 per month, and 0.08 gives
        ' (1.079)^(1/12) - 1 ≈ 0.00636.
        mortality6 = 0.06
        mortality10 = 0.08
        localrate6 = ((1 + (mortality6 - 0.001)) ^ (1 / 12)) - 1
        localrate10 = ((1 + (mortality10 - 0.001)) ^ (1 / 12)) - 1

        ' 5% a year turned into a monthly rate, (1.05)^(1/12) - 1 ≈ 0.00407, used for the premium
        ' accumulation that sets the death benefit.
        Potential_Interest_Rate = 0.05
        Int_Percentage_Without_Guarantee = ((1 + Potential_Interest_Rate) ^ (1 / 12)) - 1

        Dim data As String = ""


        NoOfPremiumInforceCount = 0
        JanuaryCount = 0
        Flag = 0
        AmountPayable = 0
        AnnualPremiumMultiplier = 1
        FundChargeMultiplier = 0
        premiumTotal = 0
        StaffDiscount = 0
        CentInvestValue6 = 0
        CentInvestValue10 = 0
        BSPremium = 0
        AdjPremium = 0
        ' int_Interest is used only for TotalFirstPremium at the end. SARegularYear1Percentage is
        ' subtracted as a flat amount spread over year 1. sysTax1 is the base of a monthly
        ' deduction that grows 5.5% a year.
        int_Interest = 0.0309
        AnnExponentiationFactor6 = 1.03
        SARegularYear1Percentage = 1400
        sysTax1 = 345
        GenIncome = 0
        InTotIncome = 0
        NoOfPremiumInforce = 0
        StaffDiscountPercentage = 0


        Dim xmlDocument As XmlDocument

        Dim objDataSet As System.Data.DataSet

        Try
            ' Maps the frequency text, ignoring case, to premiums per year: 1, 2 or 12. Any text
            ' not listed is treated as one premium a year.
            Select Case EbiInput.PremiumPaymentFrequencyDesc.ToUpper
                Case "ANNUAL", "YEARLY"
                    AnnualPremiumMultiplier = 1
                    FundChargeMultiplier = 1
                Case "HALF-YEARLY"
                    AnnualPremiumMultiplier = 2
                    FundChargeMultiplier = 2
                Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE"
                    AnnualPremiumMultiplier = 12
                    FundChargeMultiplier = 3
                Case "MONTHLY-CC", "MONTHLY-DD", "MONTHLY-ECS", "MONTHLY-PDC", "MONTHLY-DIRECT DEBIT", "MONTHLY-CREDIT CARD", "MONTHLY-DEMAND DRAFT"
                    AnnualPremiumMultiplier = 12
                    FundChargeMultiplier = 4
                Case Else
                    AnnualPremiumMultiplier = 1
                    FundChargeMultiplier = 4
            End Select
            ' Annualised premium; for example, a monthly 1,000 gives 12,000. The death benefit
            ' written back into EbiInput is that times PPT, e.g. 12,000 × 10 = 120,000, replacing
            ' whatever the caller passed. It drives the regular additions and surrender values
            ' below.
            BSPremium = AnnualPremiumMultiplier * EbiInput.ModalPremium
            EbiInput.DeathBenefit = (BSPremium * EbiInput.PremiumPaymentTerm)

            AdjPremium = BSPremium * EbiInput.PremiumPaymentTerm
            ' premiumTotal is the rounded modal premium, used both for the yearly rows and as the
            ' per-instalment amount given to GetAnnualPremium.
            premiumTotal = System.Math.Round(EbiInput.ModalPremium)
            StaffDiscountPercentage = 0


            ' Order matters here. Each month reads the previous month's row, and month 1 reads
            ' month 12 of the year before, so years and months must run ascending.
            For i = 1 To EbiInput.Term

                iTradParam(i - 1) = New TraditionalOutputParameters
                iTradParam(i - 1).Year = i
                iTradParam(i - 1).Age = i + EbiInput.Age - 1
                ' Premium is shown only within the premium payment term; later years show 0.
                If i <= EbiInput.PremiumPaymentTerm Then
                    iTradParam(i - 1).BasePremium = premiumTotal
                Else
                    iTradParam(i - 1).BasePremium = 0.0
                End If

                iTradParam(i - 1).AnnualPremium = iTradParam(i - 1).BasePremium * AnnualPremiumMultiplier
                ' Every yearly row carries the same premium × PPT figure, and each monthly row
                ' below carries the equal AdjPremium.
                iTradParam(i - 1).DeathBenefit = EbiInput.DeathBenefit

                For month = 1 To 12
                    iTradparamIUL(i - 1, month) = New TraditionalOutputParameters
                    iTradparamIUL(i - 1, month).DeathBenefit = AdjPremium
                    ' Whatever GetAnnualPremium returns for this year and month is the premium
                    ' paid that month. A positive value counts one more in-force instalment, and
                    ' every month adds to AmountPayable, so both are running totals from the
                    ' policy start, not per year.
                    iTradparamIUL(i - 1, month).BasePremium = GetAnnualPremium(EbiInput.PremiumPaymentFrequencyDesc, i, month, EbiInput.PremiumPaymentTerm, premiumTotal)


                    If iTradparamIUL(i - 1, month).BasePremium > 0 Then
                        NoOfPremiumInforce = NoOfPremiumInforce + 1
                    End If

                    AmountPayable = AmountPayable + iTradparamIUL(i - 1, month).BasePremium

                    If i <= EbiInput.PremiumPaymentTerm Then
                        ' The allocation charge is looked up only while premiums are due, and it
                        ' is subtracted from the fund in the same month.
                        MortalityCharge = oEBIParameter.GetPremiumAllocationCharges_GSIP(iTradparamIUL(i - 1, month).BasePremium, i, "GSIP_PremiumAllocationCharges")
                    Else
                        MortalityCharge = 0
                    End If

                    ' Applies only in the very first month, as BSPremium times
                    ' StaffDiscountPercentage. That percentage is set to 0 above, so it deducts
                    ' nothing as the code stands.
                    If i = 1 And month = 1 Then
                        DthCharge = BSPremium * StaffDiscountPercentage
                    Else
                        DthCharge = 0
                    End If


                    ' Holds the first year's annualised premium; the surrender charge later leaves
                    ' it out of the premiums paid.
                    If i = 1 And month = 1 Then
                        GenGSIPEBI10 = BSPremium
                    End If

                    'SA Charge regular in first year
                    If i = 1 And month = 1 And AnnualPremiumMultiplier = 1 Then
                        SAregular = SARegularYear1Percentage
                    ElseIf i = 1 And AnnualPremiumMultiplier = 2 And (month = 1 Or month = 7) Then
                        SAregular = (SARegularYear1Percentage / 2)
                    ElseIf i = 1 And AnnualPremiumMultiplier = 12 Then
                        SAregular = (SARegularYear1Percentage / 12)
                    Else
                        SAregular = 0
                    End If

                    Dim basePremium1, basePremium12 As Double

                    basePremium1 = 0
                    basePremium12 = 0


                    ' Monthly deduction: 345 grown 5.5% per year, rounded to cents, then divided
                    ' by 12. Year 1 gives 345 / 12 = 28.75. It is taken every month of every year,
                    ' even after premiums stop.
                    basePremium1 = System.Math.Round(sysTax1 * ((1 + 0.055) ^ (i - 1)), 2) / 12


                    ' Rounds to cents and adds a cent if the rounding went down, so the deduction
                    ' is rounded up. For example, 28.743 becomes 28.75, while 31.9992 rounds to
                    ' 32.00 and stays there.
                    basePremium12 = System.Math.Round(basePremium1, 2)
                    If (basePremium1 - basePremium12 > 0) Then
                        basePremium12 = basePremium12 + 0.01
                    End If


                    ' Fund value before growth is this month's premium, less the allocation
                    ' charge, DthCharge, the year-1 charge and the monthly deduction, plus the
                    ' previous month's closing fund value. When month is 1, the previous value is
                    ' month 12 of the prior year.
                    If i = 1 And month = 1 Then
                        iTradparamIUL(i - 1, month).EstFundValue6 = iTradparamIUL(i - 1, month).BasePremium - MortalityCharge - DthCharge - SAregular - basePremium12
                        iTradparamIUL(i - 1, month).EstFundValue10 = iTradparamIUL(i - 1, month).BasePremium - MortalityCharge - DthCharge - SAregular - basePremium12
                    ElseIf month = 1 Then
                        iTradparamIUL(i - 1, month).EstFundValue6 = iTradparamIUL(i - 1, month).BasePremium - MortalityCharge - DthCharge - SAregular - basePremium12 + iTradparamIUL(i - 2, 12).EstFundValue6
                        iTradparamIUL(i - 1, month).EstFundValue10 = iTradparamIUL(i - 1, month).BasePremium - MortalityCharge - DthCharge - SAregular - basePremium12 + iTradparamIUL(i - 2, 12).EstFundValue10
                    Else
                        iTradparamIUL(i - 1, month).EstFundValue6 = iTradparamIUL(i - 1, month).BasePremium - MortalityCharge - DthCharge - SAregular - basePremium12 + iTradparamIUL(i - 1, month - 1).EstFundValue6
                        iTradparamIUL(i - 1, month).EstFundValue10 = iTradparamIUL(i - 1, month).BasePremium - MortalityCharge - DthCharge - SAregular - basePremium12 + iTradparamIUL(i - 1, month - 1).EstFundValue10
                    End If

                    ' Growth is applied after the deductions, at each series' monthly rate, giving
                    ' the closing value that the next month reads.
                    iTradparamIUL(i - 1, month).EstFundValue6 = iTradparamIUL(i - 1, month).EstFundValue6 * (1 + localrate6)

                    iTradparamIUL(i - 1, month).EstFundValue10 = iTradparamIUL(i - 1, month).EstFundValue10 * (1 + localrate10)

                    ' Inside the loop i never exceeds Term, so every year's month 12 credits half
                    ' the rate times the death benefit. With 120,000 that is 3,600 for the 6
                    ' series and 4,800 for the 10 series. Other months credit 0.
                    If i <= EbiInput.Term And month = 12 Then
                        iTradparamIUL(i - 1, month).EstRegularAdditions6 = EbiInput.DeathBenefit * mortality6 / 2
                        iTradparamIUL(i - 1, month).EstRegularAdditions10 = EbiInput.DeathBenefit * mortality10 / 2
                    Else
                        iTradparamIUL(i - 1, month).EstRegularAdditions6 = 0
                        iTradparamIUL(i - 1, month).EstRegularAdditions10 = 0
                    End If

                    ' Running totals of all additions credited so far. They feed the maturity
                    ' residual, the surrender base and the output summary.
                    GenIncome = GenIncome + iTradparamIUL(i - 1, month).EstRegularAdditions6
                    InTotIncome = InTotIncome + iTradparamIUL(i - 1, month).EstRegularAdditions10


                    ' At the last month of the term, the maturity addition is the fund value left
                    ' after taking off the death benefit and every regular addition already
                    ' credited. All other months get 0.
                    If i = EbiInput.Term And month = 12 Then
                        iTradparamIUL(i - 1, month).EstMaturityAddition6 = iTradparamIUL(i - 1, month).EstFundValue6 - EbiInput.DeathBenefit - GenIncome
                        iTradparamIUL(i - 1, month).EstMaturityAddition10 = iTradparamIUL(i - 1, month).EstFundValue10 - EbiInput.DeathBenefit - InTotIncome
                    Else
                        iTradparamIUL(i - 1, month).EstMaturityAddition6 = 0
                        iTradparamIUL(i - 1, month).EstMaturityAddition10 = 0
                    End If
                    maturityTotal6 = 0
                    crytemp = 0
                    If i = EbiInput.Term And month = 12 Then
                        maturityTotal6 = EbiInput.DeathBenefit + GenIncome + iTradparamIUL(i - 1, month).EstMaturityAddition6
                        crytemp = EbiInput.DeathBenefit + InTotIncome + iTradparamIUL(i - 1, month).EstMaturityAddition10
                    End If

                    Dim int_SurrenderCharge6, _
                        int_SurrenderCharge10 As Double

                    int_SurrenderCharge6 = 0
                    int_SurrenderCharge10 = 0
                    ' From month 12 of year 3 onward, this candidate is 35% of premiums paid
                    ' beyond the first annualised premium; before that it is 0. Example: 36,000
                    ' paid with BSPremium 12,000 gives 0.35 × 24,000 = 8,400.
                    If i = 3 And month = 12 Then
                        int_SurrenderCharge6 = 0.35 * (AmountPayable - GenGSIPEBI10)
                        int_SurrenderCharge10 = 0.35 * (AmountPayable - GenGSIPEBI10)
                    ElseIf i > 3 Then
                        int_SurrenderCharge6 = 0.35 * (AmountPayable - GenGSIPEBI10)
                        int_SurrenderCharge10 = 0.35 * (AmountPayable - GenGSIPEBI10)
                    End If

                    addSATotal6 = 0
                    cryIntemp = 0

                    ' The other candidate is the death benefit plus additions to date, scaled by
                    ' instalments paid over instalments due. Monthly with 36 paid and PPT 10 gives
                    ' 36 / 12 / 10 = 0.3. The final-month test sits before i > 3 so the last month
                    ' gets 0 instead.
                    If i = 3 And month = 12 Then
                        addSATotal6 = (EbiInput.DeathBenefit + GenIncome) * (NoOfPremiumInforce / AnnualPremiumMultiplier / EbiInput.PremiumPaymentTerm)
                        cryIntemp = (EbiInput.DeathBenefit + InTotIncome) * (NoOfPremiumInforce / AnnualPremiumMultiplier / EbiInput.PremiumPaymentTerm)

                    ElseIf i = EbiInput.Term And month = 12 Then
                        addSATotal6 = 0
                        cryIntemp = 0

                    ElseIf i > 3 Then
                        addSATotal6 = (EbiInput.DeathBenefit + GenIncome) * (NoOfPremiumInforce / AnnualPremiumMultiplier / EbiInput.PremiumPaymentTerm)
                        cryIntemp = (EbiInput.DeathBenefit + InTotIncome) * (NoOfPremiumInforce / AnnualPremiumMultiplier / EbiInput.PremiumPaymentTerm)
                    End If

                    ' Discounts that amount at the series rate plus 0.02 over the remaining years:
                    ' Term - i at month 12, otherwise Term + 1 - i. Example: Term 15, year 5,
                    ' month 6 gives 11 years, dividing by 1.08^11 ≈ 2.33 for the 6 series and
                    ' 1.10^11 ≈ 2.85 for the 10 series.
                    dSysWithrawal6 = addSATotal6 * (1 / ((1 + mortality6 + 0.02) ^ IIf(month = 12, EbiInput.Term - i, EbiInput.Term + 1 - i)))
                    dSysWithdrawal10 = cryIntemp * (1 / ((1 + mortality10 + 0.02) ^ IIf(month = 12, EbiInput.Term - i, EbiInput.Term + 1 - i)))

                    ' The surrender value is the larger candidate. It is therefore 0 through years
                    ' 1 and 2 and up to month 11 of year 3, and it is forced to 0 at the term's
                    ' last month.
                    If i = EbiInput.Term And month = 12 Then
                        iTradparamIUL(i - 1, month).EstSurrenderValue6 = 0
                        iTradparamIUL(i - 1, month).EstSurrenderValue10 = 0

                    Else

                        iTradparamIUL(i - 1, month).EstSurrenderValue6 = Math.Max(int_SurrenderCharge6, dSysWithrawal6)
                        iTradparamIUL(i - 1, month).EstSurrenderValue10 = Math.Max(int_SurrenderCharge10, dSysWithdrawal10)
                    End If

                    ' Loan available is 80% of the surrender value.
                    iTradparamIUL(i - 1, month).EstLoanAvailable6 = iTradparamIUL(i - 1, month).EstSurrenderValue6 * 0.8
                    iTradparamIUL(i - 1, month).EstLoanAvailable10 = iTradparamIUL(i - 1, month).EstSurrenderValue10 * 0.8




                    'Death Benefit 6& 10


                    If i = 1 And month = 1 Then
                        iTradparamIUL(i - 1, month).DeathBenefityear1 = iTradparamIUL(i - 1, month).BasePremium * (1 + Int_Percentage_Without_Guarantee)
                        iTradparamIUL(i - 1, month).DeathBenefityear2 = iTradparamIUL(i - 1, month).BasePremium * (1 + Int_Percentage_Without_Guarantee)
                    Else
                        If month = 1 Then
                            iTradparamIUL(i - 1, month).DeathBenefityear1 = (iTradparamIUL(i - 2, 12).DeathBenefityear1 + iTradparamIUL(i - 1, month).BasePremium) * (1 + Int_Percentage_Without_Guarantee)
                            iTradparamIUL(i - 1, month).DeathBenefityear2 = (iTradparamIUL(i - 2, 12).DeathBenefityear2 + iTradparamIUL(i - 1, month).BasePremium) * (1 + Int_Percentage_Without_Guarantee)
                        Else
                            iTradparamIUL(i - 1, month).DeathBenefityear1 = (iTradparamIUL(i - 1, month - 1).DeathBenefityear1 + iTradparamIUL(i - 1, month).BasePremium) * (1 + Int_Percentage_Without_Guarantee)
                            iTradparamIUL(i - 1, month).DeathBenefityear2 = (iTradparamIUL(i - 1, month - 1).DeathBenefityear2 + iTradparamIUL(i - 1, month).BasePremium) * (1 + Int_Percentage_Without_Guarantee)
                        End If
                    End If

                    ' Death benefit is the larger of the accumulated premiums and 10 times the
                    ' annualised premium, so at least 120,000 when BSPremium is 12,000. All three
                    ' branches apply the same formula.
                    If i = 1 And month = 1 Then
                        iTradparamIUL(i - 1, month).DeathBenefit6 = System.Math.Max(iTradparamIUL(i - 1, month).DeathBenefityear1, 10.0! * BSPremium)
                        iTradparamIUL(i - 1, month).DeathBenefit10 = System.Math.Max(iTradparamIUL(i - 1, month).DeathBenefityear2, 10.0! * BSPremium)
                    ElseIf month = 1 Then
                        iTradparamIUL(i - 1, month).DeathBenefit6 = System.Math.Max(iTradparamIUL(i - 1, month).DeathBenefityear1, 10.0! * BSPremium)
                        iTradparamIUL(i - 1, month).DeathBenefit10 = System.Math.Max(iTradparamIUL(i - 1, month).DeathBenefityear2, 10.0! * BSPremium)
                    Else
                        iTradparamIUL(i - 1, month).DeathBenefit6 = System.Math.Max(iTradparamIUL(i - 1, month).DeathBenefityear1, 10.0! * BSPremium)
                        iTradparamIUL(i - 1, month).DeathBenefit10 = System.Math.Max(iTradparamIUL(i - 1, month).DeathBenefityear2, 10.0! * BSPremium)
                    End If

                    ' Rolls the months into the year. Additions are summed over the 12 months,
                    ' while death benefit, surrender and loan values are overwritten each month,
                    ' so the yearly row keeps the month 12 values.
                    iTradParam(i - 1).EstRegularAdditions6 += iTradparamIUL(i - 1, month).EstRegularAdditions6
                    iTradParam(i - 1).EstMaturityAddition6 += iTradparamIUL(i - 1, month).EstMaturityAddition6
                    iTradParam(i - 1).DeathBenefit6 = iTradparamIUL(i - 1, month).DeathBenefit6
                    iTradParam(i - 1).EstSurrenderValue6 = iTradparamIUL(i - 1, month).EstSurrenderValue6
                    iTradParam(i - 1).EstLoanAvailable6 = iTradparamIUL(i - 1, month).EstLoanAvailable6
                    iTradParam(i - 1).EstRegularAdditions10 += iTradparamIUL(i - 1, month).EstRegularAdditions10

                    iTradParam(i - 1).EstMaturityAddition10 += iTradparamIUL(i - 1, month).EstMaturityAddition10
                    iTradParam(i - 1).DeathBenefit10 = iTradparamIUL(i - 1, month).DeathBenefit10
                    iTradParam(i - 1).EstSurrenderValue10 = iTradparamIUL(i - 1, month).EstSurrenderValue10
                    iTradParam(i - 1).EstLoanAvailable10 = iTradparamIUL(i - 1, month).EstLoanAvailable10

                Next

            Next

            iEBIOutput.Age = EbiInput.Age
            iEBIOutput.BasePremium = EbiInput.ModalPremium
            iEBIOutput.AnnualPremium = BSPremium
            iEBIOutput.DeathBenefit = EbiInput.DeathBenefit
            ' dServiceTax and dEduCess are class fields; this method reads them but does not
            ' compute them.
            iEBIOutput.ServiceTax = System.Math.Round(ExcelRound(dServiceTax + dEduCess))

            ' Number of premiums counted in TotalPremium: 1 for annual and half-yearly, 4 for the
            ' listed monthly modes, and 2 for MONTHLY-ECS and anything unlisted, such as
            ' MONTHLY-CREDIT CARD.
            Dim paymentAmtMultiplier As Integer = 1
            Select Case EbiInput.PremiumPaymentFrequencyDesc.ToUpper
                Case "ANNUAL", "YEARLY"
                    paymentAmtMultiplier = 1
                Case "HALF-YEARLY"
                    paymentAmtMultiplier = 1
                Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE", "MONTHLY-CC", "MONTHLY-PDC", "MONTHLY-DEMAND DRAFT", "MONTHLY-DD", "MONTHLY-DIRECT DEBIT"
                    paymentAmtMultiplier = 4
                Case "MONTHLY-ECS"
                    paymentAmtMultiplier = 2
                Case Else
                    paymentAmtMultiplier = 2
            End Select
            iEBIOutput.TotalPremium = System.Math.Round(ExcelRound(EbiInput.ModalPremium + dServiceTax + dEduCess) * paymentAmtMultiplier)
            iEBIOutput.EstRegularAdditions6 = GenIncome
            iEBIOutput.EstRegularAdditions10 = InTotIncome
            ' Summary values come from the last yearly row, so they hold the final month's
            ' maturity addition and death benefit.
            iEBIOutput.EstMaturityAddition6 = iTradParam(EbiInput.Term - 1).EstMaturityAddition6
            iEBIOutput.EstMaturityAddition10 = iTradParam(EbiInput.Term - 1).EstMaturityAddition10
            iEBIOutput.DeathBenefit6 = iTradParam(EbiInput.Term - 1).DeathBenefit6
            iEBIOutput.DeathBenefit10 = iTradParam(EbiInput.Term - 1).DeathBenefit10


            ' RoundGSIP runs on each yearly row after iEBIOutput was filled. The summary fields
            ' above are therefore taken before it, and the XML rows below after it.
            For Each iData As TraditionalOutputParameters In iTradParam
                iData.RoundGSIP()
            Next


        Catch ex As Exception
            Throw ex
        End Try
        Dim purchaseamt6 As Double
        Dim purchaseamt10 As Double

        'Annuity
        Dim _Annuity6 As Double
        Dim _Annuity10 As Double
        ' Annuity purchase price at maturity: dDeathBenefit_GSIP, a class field rather than
        ' EbiInput.DeathBenefit, plus total regular additions plus the maturity addition, rounded
        ' to a whole number.
        purchaseamt6 = System.Math.Round(dDeathBenefit_GSIP + iEBIOutput.EstRegularAdditions6 + iEBIOutput.EstMaturityAddition6)
        purchaseamt10 = System.Math.Round(dDeathBenefit_GSIP + iEBIOutput.EstRegularAdditions10 + iEBIOutput.EstMaturityAddition10)

        _Annuity6 = Calculation_Annuaty(purchaseamt6, EbiInput)
        _Annuity10 = Calculation_Annuaty(purchaseamt10, EbiInput)


        ' Clears the shared builder so nothing from an earlier call stays in the response.
        strResponse.Remove(0, strResponse.Length)
        strResponse.Append("<EBIResponse>")
        strResponse.Append("<FirstName>" & EbiInput.FirstName & "</FirstName>")
        strResponse.Append("<LastName>" & EbiInput.LastName & "</LastName>")
        strResponse.Append("<DateOfBirth>" & DateOfBirth & "</DateOfBirth>")
        strResponse.Append("<Gender>" & EbiInput.Gender & "</Gender>")
        strResponse.Append("<MaritalStatus>" & MaritalStatus & "</MaritalStatus>")
        strResponse.Append("<Staff>False</Staff>")
        strResponse.Append("<AgeProof>0</AgeProof>")

        strResponse.Append("<ComboDetails>")

        Dim sum6, sum10, _
            sum1, sum2, sum3, sum4, _
            sum5, sum7, sum8, sum9 As Double

        ' One ComboInvestmentReturn per year. Its DeathBenefit is the 10 series value, and
        ' guaranteed benefit and annual income stay 0 until the extra row after the loop.
        For i = 1 To EbiInput.Term
            strResponse.Append("<ComboInvestmentReturn>")

            strResponse.Append("<PolicyYear>" & iTradParam(i - 1).Year & "</PolicyYear>")
            strResponse.Append("<Age>" & iTradParam(i - 1).Age & "</Age>")
            strResponse.Append("<DeathBenefit>" & iTradParam(i - 1).DeathBenefit10 & "</DeathBenefit>")
            strResponse.Append("<AnnualPremium>" & iTradParam(i - 1).AnnualPremium & "</AnnualPremium>")
            strResponse.Append("<EstimatedRegularAdditions6>" & iTradParam(i - 1).EstRegularAdditions6 & "</EstimatedRegularAdditions6>")
            strResponse.Append("<EstimatedRegularAdditions10>" & iTradParam(i - 1).EstRegularAdditions10 & "</EstimatedRegularAdditions10>")
            strResponse.Append("<EstimatedMaturityAddition6>" & iTradParam(i - 1).EstMaturityAddition6 & "</EstimatedMaturityAddition6>")
            strResponse.Append("<EstimatedMaturityAddition10>" & iTradParam(i - 1).EstMaturityAddition10 & "</EstimatedMaturityAddition10>")
            strResponse.Append("<GuarantedDeathBenefit6>" & 0 & "</GuarantedDeathBenefit6>")
            strResponse.Append("<GuarantedDeathBenefit10>" & 0 & "</GuarantedDeathBenefit10>")
            strResponse.Append("<EstimatedSurrendervalue6>" & iTradParam(i - 1).EstSurrenderValue6 & "</EstimatedSurrendervalue6>")
            strResponse.Append("<EstimatedSurrendervalue10>" & iTradParam(i - 1).EstSurrenderValue10 & "</EstimatedSurrendervalue10>")
            strResponse.Append("<EstimatedLoanAvailable6>" & iTradParam(i - 1).EstLoanAvailable6 & "</EstimatedLoanAvailable6>")
            strResponse.Append("<EstimatedLoanAvailable10>" & iTradParam(i - 1).EstLoanAvailable10 & "</EstimatedLoanAvailable10>")
            strResponse.Append("<AnnualIncome6>" & 0 & "</AnnualIncome6>")
            strResponse.Append("<AnnualIncome10>" & 0 & "</AnnualIncome10>")

            strResponse.Append("</ComboInvestmentReturn>")


            ' Totals over all years; several of them are written into the premium summary further
            ' down.
            sum1 = sum1 + iTradParam(i - 1).EstRegularAdditions6
            sum4 = sum4 + iTradParam(i - 1).EstRegularAdditions10

            sum2 = sum2 + iTradParam(i - 1).EstMaturityAddition6
            sum5 = sum5 + iTradParam(i - 1).EstMaturityAddition10

            sum3 = sum3 + iTradParam(i - 1).DeathBenefit6
            sum6 = sum6 + iTradParam(i - 1).DeathBenefit10

            sum7 = sum7 + iTradParam(i - 1).EstSurrenderValue6
            sum8 = sum8 + iTradParam(i - 1).EstSurrenderValue10
            sum9 = sum9 + iTradParam(i - 1).EstLoanAvailable6
            sum10 = sum10 + iTradParam(i - 1).EstLoanAvailable10
        Next
        'For Maturity Year
        strResponse.Append("<ComboInvestmentReturn>")
        strResponse.Append("<PolicyYear>" & EbiInput.Term & "+</PolicyYear>")
        strResponse.Append("<Age>" & Age + EbiInput.Term - 1 & "+</Age>")
        strResponse.Append("<DeathBenefit>" & 0 & "</DeathBenefit>")
        strResponse.Append("<AnnualPremium>" & 0 & "</AnnualPremium>")
        strResponse.Append("<EstimatedRegularAdditions6>" & 0 & "</EstimatedRegularAdditions6>")
        strResponse.Append("<EstimatedRegularAdditions10>" & 0 & "</EstimatedRegularAdditions10>")
        strResponse.Append("<EstimatedMaturityAddition6>" & 0 & "</EstimatedMaturityAddition6>")
        strResponse.Append("<EstimatedMaturityAddition10>" & 0 & "</EstimatedMaturityAddition10>")
        strResponse.Append("<GuarantedDeathBenefit6>" & purchaseamt6 & "</GuarantedDeathBenefit6>")
        strResponse.Append("<GuarantedDeathBenefit10>" & purchaseamt10 & "</GuarantedDeathBenefit10>")
        strResponse.Append("<EstimatedSurrendervalue6>" & 0 & "</EstimatedSurrendervalue6>")
        strResponse.Append("<EstimatedSurrendervalue10>" & 0 & "</EstimatedSurrendervalue10>")
        strResponse.Append("<EstimatedLoanAvailable6>" & 0 & "</EstimatedLoanAvailable6>")
        strResponse.Append("<EstimatedLoanAvailable10>" & 0 & "</EstimatedLoanAvailable10>")
        strResponse.Append("<AnnualIncome6>" & _Annuity6 & "</AnnualIncome6>")
        strResponse.Append("<AnnualIncome10>" & _Annuity10 & "</AnnualIncome10>")
        strResponse.Append("</ComboInvestmentReturn>")
        strResponse.Append("</ComboDetails>")

        ' Year-by-year illustration; the 6 and 10 death benefits are written under the
        ' GuarantedDeathBenefit tags.
        strResponse.Append("<Illustration>")
        For i = 1 To EbiInput.Term
            strResponse.Append("<InvestmentReturn>")
            strResponse.Append("<PolicyYear>" & iTradParam(i - 1).Year & "</PolicyYear>")
            strResponse.Append("<Age>" & iTradParam(i - 1).Age & "</Age>")
            strResponse.Append("<AnnualPremium>" & iTradParam(i - 1).AnnualPremium & "</AnnualPremium>")
            strResponse.Append("<EstimatedRegularAdditions6>" & iTradParam(i - 1).EstRegularAdditions6 & "</EstimatedRegularAdditions6>")
            strResponse.Append("<EstimatedRegularAdditions10>" & iTradParam(i - 1).EstRegularAdditions10 & "</EstimatedRegularAdditions10>")
            strResponse.Append("<EstimatedMaturityAddition6>" & iTradParam(i - 1).EstMaturityAddition6 & "</EstimatedMaturityAddition6>")
            strResponse.Append("<EstimatedMaturityAddition10>" & iTradParam(i - 1).EstMaturityAddition10 & "</EstimatedMaturityAddition10>")
            strResponse.Append("<GuarantedDeathBenefit6>" & iTradParam(i - 1).DeathBenefit6 & "</GuarantedDeathBenefit6>")
            strResponse.Append("<GuarantedDeathBenefit10>" & iTradParam(i - 1).DeathBenefit10 & "</GuarantedDeathBenefit10>")
            strResponse.Append("<EstimatedSurrendervalue6>" & iTradParam(i - 1).EstSurrenderValue6 & "</EstimatedSurrendervalue6>")
            strResponse.Append("<EstimatedSurrendervalue10>" & iTradParam(i - 1).EstSurrenderValue10 & "</EstimatedSurrendervalue10>")
            strResponse.Append("<EstimatedLoanAvailable6>" & iTradParam(i - 1).EstLoanAvailable6 & "</EstimatedLoanAvailable6>")
            strResponse.Append("<EstimatedLoanAvailable10>" & iTradParam(i - 1).EstLoanAvailable10 & "</EstimatedLoanAvailable10>")
            strResponse.Append("</InvestmentReturn>")
        Next
        strResponse.Append("</Illustration>")


        ' If not married, a spouse age is assumed: 5 years below the applicant's for MALE and 5
        ' above otherwise, written to txtPODSpouseAge. When married, the textbox keeps whatever
        ' value it already holds.
        If Convert.ToString(MaritalStatus).ToUpper <> "MARRIED" Then
            If Convert.ToString(Gender).ToUpper = "MALE" Then
                AgeOfWife = Age - 5
                todate = Convert.ToDateTime(DateOfBirth).AddYears(5)
            Else
                AgeOfWife = Age + 5
                todate = Convert.ToDateTime(DateOfBirth).AddYears(-5)
            End If
            txtPODSpouseAge.Text = AgeOfWife
        End If

        strResponse.Append("<AnnuityDetails>")
        ' Ages at annuity start are current ages plus Term. An unmarried male aged 35 with Term 15
        ' gives Age 50 and SpouseAge 30 + 15 = 45. The textbox text must parse as a whole number,
        ' or Convert.ToInt64 throws.
        strResponse.Append("<Age>" & Age + EbiInput.Term & "</Age>")
        strResponse.Append("<SpouseAge>" & (Convert.ToInt64(txtPODSpouseAge.Text) + EbiInput.Term).ToString & "</SpouseAge>")
        strResponse.Append("<ModeOfPayment>" & EbiInput.PremiumPaymentFrequencyDesc & "</ModeOfPayment>")
        strResponse.Append("<AnnuityOption>" & "Joint Life, Last Survivor with Return of Purchase Price" & "</AnnuityOption>")

        strResponse.Append("<Annuity10>")
        strResponse.Append("<PurchasePrice>" & purchaseamt10 & "</PurchasePrice>")
        ' Tax and cess on each purchase price are rounded separately and then added, so their
        ' total can differ from rounding the unrounded sum.
        strResponse.Append("<ServiceTax>" & System.Math.Round(Product.GetServiceTax_Trad(purchaseamt10)) & "</ServiceTax>")
        strResponse.Append("<EduCess>" & System.Math.Round(Product.GetEducationCess_Trad(purchaseamt10)) & "</EduCess>")
        strResponse.Append("<ServiceTaxAndEduCess>" & System.Math.Round(System.Math.Round(Product.GetServiceTax_Trad(purchaseamt10)) + System.Math.Round(Product.GetEducationCess_Trad(purchaseamt10))) & "</ServiceTaxAndEduCess>")
        strResponse.Append("<AnnuityAmount>" & _Annuity10 & "</AnnuityAmount>")
        strResponse.Append("</Annuity10>")
        strResponse.Append("<Annuity6>")
        strResponse.Append("<PurchasePrice>" & purchaseamt6 & "</PurchasePrice>")
        strResponse.Append("<ServiceTax>" & System.Math.Round(Product.GetServiceTax_Trad(purchaseamt6)) & "</ServiceTax>")
        strResponse.Append("<EduCess>" & System.Math.Round(Product.GetEducationCess_Trad(purchaseamt6)) & "</EduCess>")
        strResponse.Append("<ServiceTaxAndEduCess>" & System.Math.Round(System.Math.Round(Product.GetServiceTax_Trad(purchaseamt6)) + System.Math.Round(Product.GetEducationCess_Trad(purchaseamt6))) & "</ServiceTaxAndEduCess>")
        strResponse.Append("<AnnuityAmount>" & _Annuity6 & "</AnnuityAmount>")
        strResponse.Append("</Annuity6>")
        strResponse.Append("</AnnuityDetails>")

        ' Tax and cess here are on the annualised premium BSPremium, not the modal premium.
        Dim my_Tax, my_Cess As Double
        my_Tax = System.Math.Round(Product.GetServiceTax_Trad(BSPremium))
        my_Cess = System.Math.Round(Product.GetEducationCess_Trad(BSPremium))


        strResponse.Append("<PremiumSummary>")
        strResponse.Append("<ProductType>" & "TRADITIONAL" & "</ProductType>")
        strResponse.Append("<ProductName>" & "Guaranteed SIP" & "</ProductName>")
        strResponse.Append("<StoryCode>" & "AA" & "</StoryCode>")
        strResponse.Append("<ProductCode>" & "E05" & "</ProductCode>")
        strResponse.Append("<ModeOfPayment>" & EbiInput.PremiumPaymentFrequencyDesc & "</ModeOfPayment>")
        strResponse.Append("<AnnualPremium>" & BSPremium & "</AnnualPremium>")
        strResponse.Append("<Term>" & EbiInput.Term & "</Term>")
        strResponse.Append("<DeathBenefit>" & Me.dDeathBenefit_GSIP & "</DeathBenefit>")
        strResponse.Append("<BasePremium>" & EbiInput.ModalPremium & "</BasePremium>")
        strResponse.Append("<PremiumInstallment>" & BSPremium + my_Tax + my_Cess & "</PremiumInstallment>")
        strResponse.Append("<ServiceTax>" & my_Tax & "</ServiceTax>")
        strResponse.Append("<EduCess>" & my_Cess & "</EduCess>")
        strResponse.Append("<PremiumInstallmentWithTax>" & EbiInput.ModalPremium & "</PremiumInstallmentWithTax>")
        strResponse.Append("<AnnualPremiumWithTax>" & BSPremium + my_Tax + my_Cess & "</AnnualPremiumWithTax>")

        ' TotalFirstPremium adds 3.09%: to the modal premium for YEARLY and HALF-YEARLY, and to
        ' two modal premiums for MONTHLY-ECS and MONTHLY-DIRECT DEBIT. Modal 1,000 monthly gives
        ' 2,000 + 61.8, rounded to 2,062. Other modes, ANNUAL included, write no TotalFirstPremium
        ' element at all.
        If EbiInput.PremiumPaymentFrequencyDesc.ToUpper = "YEARLY" Then
            strResponse.Append("<TotalFirstPremium>" & System.Math.Round(EbiInput.ModalPremium + (EbiInput.ModalPremium * int_Interest), 0) & "</TotalFirstPremium>")
        ElseIf EbiInput.PremiumPaymentFrequencyDesc.ToUpper = "HALF-YEARLY" Then
            strResponse.Append("<TotalFirstPremium>" & System.Math.Round(EbiInput.ModalPremium + (EbiInput.ModalPremium * int_Interest), 0) & "</TotalFirstPremium>")
        ElseIf EbiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-ECS" Or EbiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-DIRECT DEBIT" Then
            strResponse.Append("<TotalFirstPremium>" & System.Math.Round((EbiInput.ModalPremium * 2) + ((EbiInput.ModalPremium * 2) * int_Interest), 0) & "</TotalFirstPremium>")
        End If

        strResponse.Append("<Age>" & Age & "</Age>")
        strResponse.Append("<PremiumPaymentTerm>" & EbiInput.PremiumPaymentTerm & "</PremiumPaymentTerm>")
        strResponse.Append("<EstimatedRegularAdditions6>" & sum1 & "</EstimatedRegularAdditions6>")
        strResponse.Append("<EstimatedRegularAdditions10>" & sum4 & "</EstimatedRegularAdditions10>")
        strResponse.Append("<EstimatedMaturityAddition6>" & sum2 & "</EstimatedMaturityAddition6>")
        strResponse.Append("<EstimatedMaturityAddition10>" & sum5 & "</EstimatedMaturityAddition10>")
        strResponse.Append("<EstimatedMaturityBenefit6>" & sum9 & "</EstimatedMaturityBenefit6>")
        strResponse.Append("<EstimatedMaturityBenefit10>" & sum10 & "</EstimatedMaturityBenefit10>")
        strResponse.Append("<EstimatedBenefitAtMaturity6>" & purchaseamt6 & "</EstimatedBenefitAtMaturity6>")
        strResponse.Append("<EstimatedBenefitAtMaturity10>" & purchaseamt10 & "</EstimatedBenefitAtMaturity10>")
        strResponse.Append("</PremiumSummary>")
        strResponse.Append("<ErrorCode>" & "E00" & "</ErrorCode>")
        strResponse.Append("<ErrorMessage>" & "Success" & "</ErrorMessage>")
        strResponse.Append("</EBIResponse>")

        ' With XmlResolver set to Nothing, LoadXml does not fetch external resources while parsing
        ' the built string.
        xmlDocument = New XmlDocument()
        xmlDocument.XmlResolver = Nothing

        xmlDocument.LoadXml(strResponse.ToString)

        objDataSet = New System.Data.DataSet

        ' ReadXml infers the DataSet's tables from the nested elements, and CreatePDF receives
        ' that DataSet.
        objDataSet.ReadXml(New XmlNodeReader(xmlDocument))

        CreatePDF(objDataSet)

        ' Opens the file at pdfFilePath only after CreatePDF has returned.
        System.Diagnostics.Process.Start(pdfFilePath)
    End Sub

#End Region

#End Region

End Class
