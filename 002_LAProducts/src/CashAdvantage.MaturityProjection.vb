' Computes a guaranteed maturity benefit and cash benefit for the form, and runs a month-by-month
' fund projection that returns yearly excess-fund values plus a terminal bonus. getGMB reads a
' factor from an EBIParameters table into the shared gmb field. Guaranteed_Maturity_Benefit then
' scales gmb by the annual premium and a frequency factor, fills the benefit and first-premium
' text boxes, and is re-run when the cash benefit mode changes once LoadComplete is set.
' Projection_ASENDIF chooses a projection routine by CA_Version. Projection_ASENDIF_1 first builds
' decrement, premium, expense and cash-benefit arrays, then rolls a fund forward month by month
' using a scenario-driven yield and mortality rates loaded through getLICValues_CA.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class CashAdvantage
	Inherits Product

	''' <summary>
	''' Sets the shared iAge and gmb fields, which Guaranteed_Maturity_Benefit reads straight after
	''' calling this. The table and row come from the sum-assured multiple and rating age, and the
	''' column comes from the premium term.
	''' </summary>
	Public Sub getGMB(ByVal ppt As Integer, ByVal age As Integer, ByVal gender As String, ByVal saMult As Integer)
		Dim pptValue As Double
		' Premium term maps to a table column: 5 gives 1, 7 gives 2, and any other term gives 3.
		If ppt = 5 Then
			pptValue = 1
		ElseIf ppt = 7 Then 
			pptValue = 2
		Else
			pptValue = 3
		End If

		Dim ebi As New EBIParameters
		' Any gender text other than "male" (case-insensitive) is rated two years younger, so age
		' 40 becomes iAge 38.
		If gender.ToLower = "male" Then
			iAge = age
		Else
			iAge = age - 2
		End If
		' Multiple 7 uses the GMB6 table, with rows counted from age 45: iAge 38 and iAge 50 give
		' rows 0 and 5. Other multiples use GMB10, with the row floored at 3, 1 or 0 for terms 5,
		' 7 and others.
		If saMult = 7 Then
			gmb = ebi.getValueForDArray("CADV_GMB6", Math.Max(45, iAge) - 45, pptValue)
		Else
			gmb = ebi.getValueForDArray("CADV_GMB10", VB.IIf(ppt = 5, Math.Max(iAge, 3), VB.IIf(ppt = 7, Math.Max(iAge, 1), Math.Max(iAge, 0))), pptValue)
		End If
	End Sub

	''' <summary>
	''' txtPPT and cmbSAMult must hold integer text, because Convert.ToInt64 throws otherwise. The
	''' maturity benefit is round(AnnualPremium * gmb / frequency factor / 100000). For example,
	''' premium 50000, gmb 250000 and frequency code 2 give 121951.
	''' </summary>
	Public Sub Guaranteed_Maturity_Benefit(ByVal AnnualPremium As Double, ByVal SAMult As Integer)
		getGMB(CInt(Convert.ToInt64(Me.txtPPT.Text)), CInt(Age), Gender, CInt(Convert.ToInt64(Me.cmbSAMult.Text)))
		Dim PremiumFrequency As Double
		' Frequency code 1 divides by 1, code 2 divides by 1.025, and every other code divides by
		' 1.045.
		If (iPremFrequency_Cash = 1) Then
			PremiumFrequency = 1
		ElseIf (iPremFrequency_Cash = 2) Then 
			PremiumFrequency = 1.025
		Else
			PremiumFrequency = 1.045
		End If
		txtMaturityBenefit.Text = CStr(Math.Round(AnnualPremium * gmb / PremiumFrequency / 100000))
		' The cash benefit is 1% of the already-rounded maturity benefit for "Monthly" and 11.5%
		' for any other mode. From 121951 this gives 1220 monthly or 14024 yearly; Math.Round
		' sends exact halves to the even number.
		If Me.cmbCashBenefitMode.Text = "Monthly" Then
			txtCashBenefit.Text = CStr(Math.Round(Convert.ToDouble(txtMaturityBenefit.Text) * 0.01))
		Else
			txtCashBenefit.Text = CStr(Math.Round(Convert.ToDouble(txtMaturityBenefit.Text) * 0.115))
		End If
		If Me.cmbCashBenefitMode.Text = "Monthly" Then
			lblcashBenefit.Text = "per Month"
		Else
			lblcashBenefit.Text = "per Year"
		End If

		' Both taxes are worked out on the modal premium text, and are zeroed when NoServiceTax is
		' set.
		If NoServiceTax = True Then
			dServiceTax = 0
			dEduCess = 0
		Else
			dServiceTax = GetServiceTax_Trad((Convert.ToInt64(Me.txtPODModalPremium.Text)))
			dEduCess = GetEducationCess_Trad((Convert.ToInt64(Me.txtPODModalPremium.Text)))
		End If
		' Yearly and half-yearly modes, and any mode whose text contains CREDIT or CC, show one
		' taxed modal premium. Every other mode shows twice that amount.
		If Me.cmbPODPaymentMode.Text.ToUpper = "YEARLY" Or Me.cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Or
		 Me.cmbPODPaymentMode.Text.ToUpper.Contains("CREDIT") Or Me.cmbPODPaymentMode.Text.ToUpper.Contains("CC") Then
			dTotalFirstPremWOXRT = Convert.ToInt64(Me.txtPODModalPremium.Text) + dServiceTax + dEduCess
		Else
			dTotalFirstPremWOXRT = (Convert.ToInt64(Me.txtPODModalPremium.Text) + dServiceTax + dEduCess) * 2
		End If

		Me.txtTotalFirstPremium.Text = CStr(Math.Round(dTotalFirstPremWOXRT))
	End Sub


	''' <summary>
	''' Events raised before LoadComplete is set are ignored, so that half-filled controls are not
	''' parsed during form load.
	''' </summary>
	Private Sub cmbCashBenefitMode_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbCashBenefitMode.SelectedIndexChanged
		If LoadComplete = False Then Exit Sub
		Guaranteed_Maturity_Benefit(Convert.ToDouble(txtAnnualPremium.Text), CInt(Convert.ToDouble(cmbSAMult.Text)))
	End Sub

	''' <summary>
	''' CA_Version 1 and 2 each route to their own projection routine with the same inputs.
	''' </summary>
	Public Function Projection_ASENDIF(ByVal EBIInput As TradInputParameter, ByVal iscenario As Integer) As Double()
		If CA_Version = 1 Then
			Return Projection_ASENDIF_1(EBIInput, iscenario)
		ElseIf CA_Version = 2 Then 
			Return Projection_ASENDIF_2(EBIInput, iscenario)
		Else

		End If
	End Function

    ''' <summary>
    ''' The table name is built from the version, so CA_Version 1 reads "lic_ca_1". The projection
    ''' looks up rows of its first table by the Age column and reads the rate column.
    ''' </summary>
    Public Function getLICValues_CA() As DataSet
        Dim dsLICValues As New DataSet
        dsLICValues = dbUtility.fillDataset("lic_ca_" & CA_Version, "")
        Return dsLICValues
    End Function

    ''' <summary>
    ''' The returned array has Term + 1 slots. Slot k, for k from 1 to Term, holds ExcessFund at
    ''' month 12k, and slot 0 holds the terminal bonus. Scenario 10 uses mixed asset yields;
    ''' scenarios 4, 6 and 8 use flat yields with fixed discount and bonus rates.
    ''' </summary>
    Public Function Projection_ASENDIF_1(ByVal EBIInput As TradInputParameter, ByVal iscenario As Integer) As Double()
        Dim yearlyValues As Double()
        Dim policyAge, ppt, pptMonths, sa_mult, policyTerm As Integer
        Dim pp1, pp2, renewal_exp, bonus_rate, exp_rate, comm_rate, Credibility_age, sa, exp_fac, location_rate, SAbf, renewal_commrate, TBL_EOY_biii As Double
        Dim Paymode_value As Short
        Dim modeStart, val_rate, modeLast As Double
        Dim modeFirst As Double = 1
        modeLast = 1
        Dim AIR_G, policyMonths, freq, projMonths As Double
        Dim distChannel As String
        Dim cashBenefitRate, PayMode, J, intr_rate, adj_rate, inflation, first_yr_exp As Double
        Dim mth, calcMonth, resMonth As Integer
        Dim genderFlag As Short
        Dim monthlyChargeRate, qxBE, annualRate, qxRes As Double
        Dim yearNo, nextYearNo, attainedAge, premiumDue, ratingAge, scenario, gmbRow, firstMonthFlag As Integer
        Dim ebi As EBIParameters
        Dim gmbRate, gmbAmount, gmbRate2, minPremium As Double
        Dim fixedAcqExpense, premAcqExpense, saAcqExpense, firstYearMaint, trailRate, trailRateRes, maintBase, maintMonthly, trailMonths As Double
        Dim trailComm, trailCommRes, annualMaintCost, maintCost As Double
        Dim dsLICValues As DataSet
        Dim netYield, monthlyYield, gsecYield, expInflation, extraIncome, peRatio, earningsYield, yieldAdjust As Double
        Dim equityYield, blendedYield As Object
        Dim discRate, monthlyDiscRate, expIndex, revBonusRate, cumBonus, bonusFlag, bonusAdded, surplus, terminalBonus, terminalBonusPct As Double
        Dim assetYields, assetMix As Double()
        Dim PolicyYear, MonthNo, InforceStart, InforceStartRes, MonthlyMaintCost, PremiumPaid, PremiumCollected, CumPremium As Double()
        Dim Deaths, InforceEnd, DeathsRes, InforceEndRes, Commission, CommissionDue, CommissionPaid, SumAssured As Double()
        Dim DeathBenefitRes, DecrementsRes, DeathBenefitBE, DeathsPaid, DecrementsBE, PremiumIncome, InitialOutgo, CashBenefitOutgo As Double()
        Dim MaturitiesRes, MaturitiesPaid, MaturitiesBE, TotalExpense, FundStart, ExpenseOutgo, ExpenseCharged, ReserveFactor As Double()
        Dim DeathOutgo, FundBeforeInterest, InterestEarned, FundCharges, FundAfterCharges, FundAfterDeaths, BonusRates, AccumBonus As Double()
        Dim CumCashBenefit, ShareholderTransfer, TaxOnTransfer, FundEnd, FundEndPerPolicy, MaturityOutgo, CashFlowTotal, CashFlowGuaranteed As Double()
        Dim CashFlowNet, CashBenefitPerPolicy, DeathBenefit, FundPerSurvivor, TransferPerPolicy, TaxPerPolicy, SAPlusBonus, FundPerPolicy, ExcessFund As Double()

        ' With modeFirst and modeLast both 1, modeStart is 1 and the outer loop has a single pass.
        ' The Return inside that pass ends the function.
        If modeFirst = modeLast Then
            modeStart = 1
        Else
            modeStart = modeFirst
        End If
        For Paymode_value = modeStart To modeStart + modeLast - modeFirst
            AIR_G = 1
            exp_fac = 1
            sa_mult = EBIInput.saMultiple
            policyAge = EBIInput.Age
            policyMonths = EBIInput.Term * 12
            projMonths = policyMonths
            policyTerm = EBIInput.Term
            ppt = EBIInput.PremiumPaymentTerm
            pptMonths = ppt * 12
            ' The premium is annualised as modal premium * intPremiumFrequency. The sum assured is
            ' the multiple times that, so 10 * 5000 * 12 gives 600000.
            pp1 = EBIInput.ModalPremium * intPremiumFrequency
            pp2 = EBIInput.ModalPremium * intPremiumFrequency
            sa = EBIInput.saMultiple * EBIInput.ModalPremium * intPremiumFrequency

            SAbf = 1

            location_rate = 0.2
            freq = intPremiumFrequency
            exp_rate = 0.001
            inflation = 0.0025
            intr_rate = 0.1352
            J = 0.1
            ' adj_rate works out to 0.1352 + 0.8648 * 0.1 = 0.22168. ExcessFund later keeps the 1
            ' - adj_rate share of the per-policy excess.
            adj_rate = intr_rate + (1 - intr_rate) / (1 / J)

            comm_rate = 0.0133
            first_yr_exp = 0.0029
            renewal_exp = 0.003
            bonus_rate = 0
            renewal_commrate = 0.029
            val_rate = 0.064
            TBL_EOY_biii = 1

            If ppt = 5 Then
                Credibility_age = 2
            ElseIf ppt = 7 Then
                Credibility_age = 3
            ElseIf ppt = 10 Then
                Credibility_age = 4
            Else
                Credibility_age = 5
            End If

            distChannel = "TIED"
            cashBenefitRate = 0.01
            PayMode = ppt

            ' Each array has projMonths + 1 slots, so months 1 to projMonths index directly and
            ' slot 0 is not used by the month arrays.
            ReDim yearlyValues(EBIInput.Term)
            ReDim PolicyYear(projMonths)
            ReDim MonthNo(projMonths)
            ReDim InforceStart(projMonths)
            ReDim InforceStartRes(projMonths)
            ReDim MonthlyMaintCost(projMonths)
            ReDim PremiumPaid(projMonths)
            ReDim PremiumCollected(projMonths)
            ReDim CumPremium(projMonths)
            ReDim Deaths(projMonths)
            ReDim InforceEnd(projMonths)
            ReDim DeathsRes(projMonths)
            ReDim InforceEndRes(projMonths)
            ReDim Commission(projMonths)
            ReDim CommissionDue(projMonths)
            ReDim CommissionPaid(projMonths)
            ReDim SumAssured(projMonths)
            ReDim DeathBenefitRes(projMonths)
            ReDim DecrementsRes(projMonths)
            ReDim DeathBenefitBE(projMonths)
            ReDim DeathsPaid(projMonths)
            ReDim DecrementsBE(projMonths)
            ReDim PremiumIncome(projMonths)
            ReDim InitialOutgo(projMonths)
            ReDim CashBenefitOutgo(projMonths)
            ReDim MaturitiesRes(projMonths)
            ReDim MaturitiesPaid(projMonths)
            ReDim MaturitiesBE(projMonths)
            ReDim TotalExpense(projMonths)
            ReDim FundStart(projMonths)
            ReDim ExpenseOutgo(projMonths)
            ReDim ExpenseCharged(projMonths)
            ReDim ReserveFactor(projMonths)
            ReDim DeathOutgo(projMonths)
            ReDim FundBeforeInterest(projMonths)
            ReDim InterestEarned(projMonths)
            ReDim FundCharges(projMonths)
            ReDim FundAfterCharges(projMonths)
            ReDim FundAfterDeaths(projMonths)
            ReDim BonusRates(projMonths)
            ReDim AccumBonus(projMonths)
            ReDim CumCashBenefit(projMonths)
            ReDim ShareholderTransfer(projMonths)
            ReDim TaxOnTransfer(projMonths)
            ReDim FundEnd(projMonths)
            ReDim FundEndPerPolicy(projMonths)
            ReDim MaturityOutgo(projMonths)
            ReDim CashFlowTotal(projMonths)
            ReDim CashFlowGuaranteed(projMonths)
            ReDim CashFlowNet(projMonths)
            ReDim CashBenefitPerPolicy(projMonths)
            ReDim DeathBenefit(projMonths)
            ReDim FundPerSurvivor(projMonths)
            ReDim TransferPerPolicy(projMonths)
            ReDim TaxPerPolicy(projMonths)
            ReDim SAPlusBonus(projMonths)
            ReDim FundPerPolicy(projMonths)
            ReDim ExcessFund(projMonths)

            If EBIInput.Gender.ToUpper = "MALE" Then
                genderFlag = 1
            Else
                genderFlag = -1
            End If
            ' The rating age is clamped and then mapped to a row block of CADV_ImpGMBRateTab.
            ' SAOption 10 starts at rows 0, 52 and 106 for terms 5, 7 and others. SAOption 7
            ' starts at rows 161, 177 and 193. For example, SAOption 10, term 7 and rating age 28
            ' give row 79. Any other SAOption leaves gmbRow at 0. The clamped age is also the base
            ' for the mortality lookups.
            If EBIInput.Gender.ToUpper = "MALE" Then
                ratingAge = EBIInput.Age
            Else
                ratingAge = EBIInput.Age - 2
            End If
            If CDbl(EBIInput.SAOption) = 10 Then
                If EBIInput.PremiumPaymentTerm = 5 Then
                    ratingAge = CInt(IIf(ratingAge < 3, 3, ratingAge))
                    gmbRow = ratingAge - 3
                ElseIf EBIInput.PremiumPaymentTerm = 7 Then
                    ratingAge = CInt(IIf(ratingAge < 1, 1, ratingAge))
                    gmbRow = ratingAge + 51
                Else
                    ratingAge = CInt(IIf(ratingAge < 0, 0, ratingAge))
                    gmbRow = ratingAge + 106
                End If
            ElseIf CDbl(EBIInput.SAOption) = 7 Then
                If EBIInput.PremiumPaymentTerm = 5 Then
                    ratingAge = CInt(IIf(ratingAge <= 45, 45, ratingAge))
                    gmbRow = ratingAge - 45 + 161
                ElseIf EBIInput.PremiumPaymentTerm = 7 Then
                    ratingAge = CInt(IIf(ratingAge <= 45, 45, ratingAge))
                    gmbRow = ratingAge - 45 + 161 + 16
                Else
                    ratingAge = CInt(IIf(ratingAge <= 45, 45, ratingAge))
                    gmbRow = ratingAge - 45 + 161 + 32
                End If
            End If

            ebi = New EBIParameters
            ' The column 9 rate times the annual premium gives gmbAmount. This is the guaranteed
            ' maturity amount and the base for both the cash benefits and the reversionary
            ' bonuses.
            gmbRate = ebi.getValueForDArray("CADV_ImpGMBRateTab", gmbRow, 9)
            gmbAmount = gmbRate * pp2
            gmbRate2 = ebi.getValueForDArray("CADV_ImpGMBRateTab", gmbRow, 13)

            If ppt = 5 Then
                minPremium = 40000
            ElseIf ppt = 7 Then
                minPremium = 35000
            Else
                minPremium = 15000
            End If

            ' These acquisition costs are charged once, in month 1: a fixed 2618, 32.2% of the
            ' annual premium and 0.02% of the sum assured. With a premium of 60000 and a sum
            ' assured of 600000, the total is 2618 + 19320 + 120 = 22058.
            fixedAcqExpense = 2618
            premAcqExpense = 0.322 * pp2
            saAcqExpense = 0.0002 * sa
            firstYearMaint = 280.593742285467
            trailRate = 0.015
            trailRateRes = 0.017
            maintBase = 303
            maintMonthly = maintBase / 12
            trailMonths = 36

            ' The mortality table is loaded once, before the month loop, and every month's row
            ' lookup reads from it.
            dsLICValues = New DataSet
            dsLICValues = getLICValues_CA()

            ' This first pass fills everything that does not depend on the fund: decrements,
            ' premiums, commissions, expenses and cash benefits.
            For mth = 1 To projMonths
                ' PolicyYear and yearNo both come from ExcelRound1(mth / 12). The attained age is
                ' the rating age plus yearNo; if no row has that Age, the (0) index throws.
                PolicyYear(mth) = ExcelRound1(mth / 12)
                MonthNo(mth) = mth
                yearNo = ExcelRound1(mth / 12)
                nextYearNo = ExcelRound1((mth + 1) / 12)
                attainedAge = ratingAge + yearNo
                annualRate = CDbl(dsLICValues.Tables(0).Select("Age=" & attainedAge)(0)("rate"))

                ' Each annual rate is converted to a monthly one as 1 - (1 - q)^(1/12). Year 1
                ' scales q by 1 for best estimate and by 1.1 for the reserve basis; later years
                ' scale it by 0.75 and 0.85. For example, q = 0.012 gives about 0.0010056 a month.
                If yearNo = 1 Then
                    qxBE = (1 - (1 - annualRate * 1) ^ (1 / 12)) * exp_fac
                    qxRes = (1 - (1 - annualRate * 1.1) ^ (1 / 12)) * exp_fac
                Else
                    qxBE = (1 - (1 - annualRate * 0.75) ^ (1 / 12)) * exp_fac
                    qxRes = (1 - (1 - annualRate * 0.85) ^ (1 / 12)) * exp_fac
                End If

                ' Both inforce streams start from one policy, so amounts multiplied by
                ' InforceStart are per original policy.
                If mth = 1 Then
                    InforceStart(mth) = 1
                    InforceStartRes(mth) = 1
                Else
                    InforceStart(mth) = InforceEnd(mth - 1)
                    InforceStartRes(mth) = InforceEndRes(mth - 1)
                End If

                ' The annual maintenance cost steps down through policy years 1 to 3 and then
                ' stays flat. It is spread evenly over months, and inflation is added later
                ' through expIndex.
                Select Case PolicyYear(mth)
                    Case 1
                        annualMaintCost = 280.593742285467
                    Case 2
                        annualMaintCost = 269.164921865611
                    Case 3
                        annualMaintCost = 251.547600917222
                    Case Else
                        annualMaintCost = 236.887022556857
                End Select
                MonthlyMaintCost(mth) = annualMaintCost / 12

                ' And binds tighter than Or here. At yearly frequency, 12 / freq is 12, so a
                ' 5-year term bills months 1, 13, 25, 37 and 49. At monthly frequency, mth Mod 1
                ' is never 1, so only the second clause applies and every month up to pptMonths is
                ' billed.
                If mth Mod (12 / freq) = 1 And mth < pptMonths Or freq = 12 And mth <= pptMonths Then
                    premiumDue = 1
                Else
                    premiumDue = 0
                End If
                PremiumPaid(mth) = pp2 / freq * premiumDue
                PremiumCollected(mth) = pp2 / freq * premiumDue
                ' Cumulative premiums set the 105%-of-premiums floor on the death benefit in the
                ' second pass.
                If mth = 1 Then
                    CumPremium(mth) = PremiumCollected(mth)
                Else
                    CumPremium(mth) = PremiumCollected(mth) + CumPremium(mth - 1)
                End If

                Deaths(mth) = InforceStart(mth) * qxBE
                InforceEnd(mth) = InforceStart(mth) - Deaths(mth)
                DeathsRes(mth) = InforceStartRes(mth) * qxRes
                InforceEndRes(mth) = InforceStartRes(mth) - DeathsRes(mth)

                ' Commission is looked up with the policy year capped at 5, so every year after
                ' the fifth uses the year-5 entry.
                Commission(mth) = COMM(distChannel, ppt, Math.Min(yearNo, 5)) * PremiumPaid(mth)
                CommissionDue(mth) = COMM(distChannel, ppt, Math.Min(yearNo, 5)) * pp2 / freq * premiumDue
                SumAssured(mth) = sa

                ' In the final month, the reserve decrements include both deaths and the surviving
                ' maturities. Earlier months count deaths only. These decrements feed the reserve
                ' factors.
                If mth = policyMonths Then
                    DeathBenefitRes(mth) = DeathsRes(mth) * SumAssured(mth) / sa
                    DecrementsRes(mth) = DeathsRes(mth) + InforceEndRes(mth)
                    MaturitiesRes(mth) = InforceEndRes(mth)
                    DeathBenefitBE(mth) = DeathsPaid(mth) * SumAssured(mth) / sa
                    DecrementsBE(mth) = DeathsPaid(mth) + MaturitiesPaid(mth)
                    MaturitiesBE(mth) = InforceEnd(mth)
                ElseIf mth < policyMonths Then
                    DeathBenefitRes(mth) = DeathsRes(mth) * SumAssured(mth) / sa
                    DecrementsRes(mth) = DeathsRes(mth)
                    DeathBenefitBE(mth) = DeathsPaid(mth) * SumAssured(mth) / sa
                    DecrementsBE(mth) = DeathsPaid(mth)
                End If

                PremiumIncome(mth) = PremiumPaid(mth) * InforceStart(mth)

                ' Trail commission runs for the first 36 months at 1.5% / 12 of the annual
                ' premium, which is 75 a month on 60000. The 1.7% reserve-basis figure is computed
                ' alongside it.
                If mth <= trailMonths Then
                    trailComm = trailRate / 12 * pp2
                    trailCommRes = trailRateRes / 12 * pp2
                Else
                    trailComm = 0
                    trailCommRes = 0
                End If
                If mth = 1 Then
                    InitialOutgo(mth) = fixedAcqExpense + premAcqExpense + saAcqExpense + Commission(mth) + trailComm
                ElseIf mth <= policyMonths Then
                    InitialOutgo(mth) = Commission(mth) + trailComm
                End If

                ' The cash benefit starts once PolicyYear exceeds PayMode, the premium term. It
                ' pays 1% of gmbAmount each month per policy in force; the per-policy value
                ' divides the inforce back out.
                If PolicyYear(mth) > PayMode Then
                    CashBenefitOutgo(mth) = gmbAmount * cashBenefitRate * InforceStart(mth)
                    CashBenefitPerPolicy(mth) = CashBenefitOutgo(mth) / InforceStart(mth)
                Else
                    CashBenefitOutgo(mth) = 0
                    CashBenefitPerPolicy(mth) = 0
                End If
            Next

            ' Scenario 10 sets five separate yields, with the last one 5.35% above the first.
            ' Every other scenario sets all five to scenario / 100, so 8 gives 0.08 each. The mix
            ' weights sum to 1.
            scenario = iscenario
            ReDim assetYields(4)
            assetMix = New Double() {0.1, 0.45, 0.22, 0.03, 0.2}
            If scenario = 10 Then
                assetYields(0) = 0.0862
                assetYields(1) = 0.0912
                assetYields(2) = 0.0957
                assetYields(3) = 0.0722
                assetYields(4) = assetYields(0) + 0.0535
            Else
                assetYields(0) = scenario / 100
                assetYields(1) = scenario / 100
                assetYields(2) = scenario / 100
                assetYields(3) = scenario / 100
                assetYields(4) = scenario / 100
            End If
            netYield = sumProduct(assetYields, assetMix) - exp_rate
            ' The annual net yield is turned into its monthly compound equivalent, so 0.08 becomes
            ' about 0.006434.
            monthlyYield = (1 + netYield) ^ (1 / 12) - 1
            gsecYield = assetYields(0)
            expInflation = Math.Max(gsecYield - comm_rate, 0)
            extraIncome = 0
            peRatio = 17.81
            ' The earnings yield is 1 / 17.81, about 0.05615. blendedYield takes 16% of it plus
            ' 80% of 70% of the first asset yield, which is about 0.05726 under scenario 10.
            earningsYield = 1 / peRatio
            equityYield = assetYields(0) * 0.7
            blendedYield = location_rate * 0.8 * earningsYield + (1 - location_rate) * equityYield
            yieldAdjust = -0.000144282987085902

            For calcMonth = 1 To projMonths
                If calcMonth = 1 Then
                    firstMonthFlag = 1
                Else
                    firstMonthFlag = 0
                End If
                ' This is the monthly equivalent of a 0.3% annual fund charge, since bonus_rate is
                ' 0.
                monthlyChargeRate = 1 - (1 - renewal_exp - bonus_rate) ^ (1 / 12)

                ' Flat scenarios, where the first and last yields are equal, use fixed discount
                ' rates: 4.55%, 3.95% and 2.55% for 8, 6 and 4. Any other flat scenario keeps
                ' discRate's earlier value, which starts at 0. Scenario 10 gives about 0.05726 -
                ' 0.0025 + 0.000144 = 0.0549.
                If assetYields(0) = assetYields(4) Then
                    If scenario = 8 Then
                        discRate = 0.0455
                    ElseIf scenario = 6 Then
                        discRate = 0.0395
                    ElseIf scenario = 4 Then
                        discRate = 0.0255
                    End If
                Else
                    discRate = CDbl(blendedYield - inflation - yieldAdjust)
                End If
                monthlyDiscRate = (1 + discRate) ^ (1 / 12) - 1
                ' Expense inflation is the first asset yield less 1.33%, floored at 0. That gives
                ' 0.0729 under scenario 10 and 0 under scenario 4.
                expInflation = Math.Max(gsecYield - comm_rate, 0)

                ' expIndex starts at 1 and compounds by the monthly inflation each month.
                ' FundStart carries the previous FundEnd, so the months must be processed in
                ' order.
                If calcMonth = 1 Then
                    expIndex = 1
                    maintCost = MonthlyMaintCost(calcMonth) * expIndex
                    TotalExpense(calcMonth) = InitialOutgo(calcMonth) + maintCost
                    FundStart(calcMonth) = 0
                ElseIf calcMonth <= policyMonths Then
                    expIndex *= 1 + ((1 + expInflation) ^ (1 / 12) - 1)
                    maintCost = MonthlyMaintCost(calcMonth) * expIndex
                    TotalExpense(calcMonth) = InitialOutgo(calcMonth) + maintCost
                    FundStart(calcMonth) = FundEnd(calcMonth - 1)
                End If
                ExpenseOutgo(calcMonth) = TotalExpense(calcMonth) * InforceStart(calcMonth)
                ExpenseCharged(calcMonth) = TotalExpense(calcMonth) * InforceStart(calcMonth)

                ' Reserve factors for every month are filled once, on the first month, from Res
                ' over the reserve decrements at this month's discount rate. Each is divided by
                ' the reserve-basis survivors, and the final month is fixed at 1.
                If firstMonthFlag = 1 And calcMonth <= policyMonths Then
                    For resMonth = calcMonth To policyMonths
                        If resMonth < policyMonths Then
                            ReserveFactor(resMonth) = Res(DecrementsRes, resMonth, policyMonths, "EOP", monthlyDiscRate) / InforceEndRes(resMonth)
                        ElseIf resMonth = policyMonths Then
                            ReserveFactor(resMonth) = 1
                        Else
                            ReserveFactor(resMonth) = 0
                        End If
                    Next
                End If

                ' The reversionary bonus rate is a percentage chosen by scenario. Any other
                ' scenario keeps its earlier value, which starts at 0.
                If iscenario = 10 Then
                    revBonusRate = 5.25
                ElseIf iscenario = 6 Then
                    revBonusRate = 0.125
                ElseIf iscenario = 8 Then
                    revBonusRate = 3.4000000000000004
                ElseIf iscenario = 4 Then
                    revBonusRate = 0
                End If

                ' The death benefit is the larger of the sum assured plus bonus accumulated to
                ' last month and 105% of premiums paid so far. For example, a sum assured of
                ' 600000 against 300000 paid gives 600000.
                If calcMonth = 1 Then
                    SAPlusBonus(calcMonth) = SumAssured(calcMonth)
                    DeathBenefit(calcMonth) = Math.Max(SAPlusBonus(calcMonth), 1.05 * CumPremium(calcMonth))
                    cumBonus = 0
                ElseIf calcMonth <= policyMonths Then
                    SAPlusBonus(calcMonth) = SumAssured(calcMonth) + AccumBonus(calcMonth - 1)
                    DeathBenefit(calcMonth) = Math.Max(SAPlusBonus(calcMonth), 1.05 * CumPremium(calcMonth))
                End If

                If calcMonth <= policyMonths Then
                    PremiumIncome(calcMonth) = PremiumPaid(calcMonth) * InforceStart(calcMonth)
                    ' Each month the fund adds premium income and removes expenses and cash
                    ' benefits, then earns monthlyYield and pays the charge on the grown amount.
                    FundBeforeInterest(calcMonth) = FundStart(calcMonth) + PremiumIncome(calcMonth) - ExpenseCharged(calcMonth) - CashBenefitOutgo(calcMonth)
                    InterestEarned(calcMonth) = FundBeforeInterest(calcMonth) * monthlyYield + extraIncome * TBL_EOY_biii
                    FundCharges(calcMonth) = (FundBeforeInterest(calcMonth) + InterestEarned(calcMonth)) * monthlyChargeRate
                    FundAfterCharges(calcMonth) = FundBeforeInterest(calcMonth) + InterestEarned(calcMonth) - FundCharges(calcMonth)
                    FundPerPolicy(calcMonth) = FundAfterCharges(calcMonth) / InforceStart(calcMonth)
                    ' ExcessFund is the per-policy fund above SAPlusBonus, floored at 0, times
                    ' 0.77832. At each twelfth month it is also stored in yearlyValues, so month
                    ' 24 fills slot 2.
                    ExcessFund(calcMonth) = Math.Max(FundPerPolicy(calcMonth) - SAPlusBonus(calcMonth), 0) * (1 - adj_rate)
                    If calcMonth Mod 12 = 0 Then yearlyValues(CInt(calcMonth / 12)) = ExcessFund(calcMonth)
                    ' From month 2 on, the excess is added into SAPlusBonus and the death benefit,
                    ' so deaths this month are paid on the larger amount.
                    If calcMonth <> 1 Then
                        SAPlusBonus(calcMonth) = SumAssured(calcMonth) + AccumBonus(calcMonth - 1) + ExcessFund(calcMonth)
                        DeathBenefit(calcMonth) = Math.Max(SAPlusBonus(calcMonth), 1.05 * CumPremium(calcMonth))
                    End If
                    ' Each death also pays the adj_rate share of the excess, grossed back up from
                    ' ExcessFund.
                    DeathOutgo(calcMonth) = (DeathBenefit(calcMonth) + ExcessFund(calcMonth) / (1 - adj_rate) * adj_rate) * Deaths(calcMonth)
                    FundAfterDeaths(calcMonth) = FundAfterCharges(calcMonth) - DeathOutgo(calcMonth)
                    FundPerSurvivor(calcMonth) = FundAfterDeaths(calcMonth) / (InforceStart(calcMonth) - Deaths(calcMonth))
                End If

                ' A bonus is declared only at year ends from year SAbf, which is 1. BonusRates
                ' stays 0 in every other month.
                If calcMonth Mod 12 = 0 And calcMonth <= policyMonths And calcMonth / 12 >= SAbf Then
                    bonusFlag = 1
                Else
                    bonusFlag = 0
                End If
                If bonusFlag = 1 Then BonusRates(calcMonth) = revBonusRate

                If calcMonth < 12 Then
                    cumBonus = 0
                    bonusAdded = 0
                Else
                    ' Bonuses compound on gmbAmount plus the bonus already added. With 500000 at
                    ' 5.25, year 1 adds 26250 and year 2 adds 526250 * 0.0525 = 27628.125.
                    bonusAdded = (gmbAmount + AccumBonus(calcMonth - 1)) * BonusRates(calcMonth) / 100 * bonusFlag
                    cumBonus += bonusAdded
                End If
                AccumBonus(calcMonth) = cumBonus

                ' The cumulative cash benefit per policy stays 0 through the premium term and then
                ' adds each month's per-policy payment.
                If calcMonth <= PayMode * 12 Then
                    CumCashBenefit(calcMonth) = 0
                Else
                    CumCashBenefit(calcMonth) = CumCashBenefit(calcMonth - 1) + CashBenefitOutgo(calcMonth) / InforceStart(calcMonth)
                End If

                ' Each declared bonus, scaled by that month's reserve factor, funds a shareholder
                ' transfer at the intr_rate share and tax at the J share, both on this month's
                ' survivors. Both are 0 in months with no bonus.
                ShareholderTransfer(calcMonth) = bonusAdded * ReserveFactor(calcMonth) / (1 - adj_rate) * intr_rate * (InforceStart(calcMonth) - Deaths(calcMonth))
                TaxOnTransfer(calcMonth) = bonusAdded * ReserveFactor(calcMonth) / (1 - J) * J * (InforceStart(calcMonth) - Deaths(calcMonth))
                TransferPerPolicy(calcMonth) = ShareholderTransfer(calcMonth) / (InforceStart(calcMonth) - Deaths(calcMonth))
                TaxPerPolicy(calcMonth) = TaxOnTransfer(calcMonth) / (InforceStart(calcMonth) - Deaths(calcMonth))

                ' At maturity, the surplus is the per-survivor fund above gmbAmount, accumulated
                ' bonus and this month's transfers, floored at 0. A further 13.52% of it goes to
                ' the shareholder transfer and 8.648% to tax.
                If calcMonth = policyMonths Then
                    surplus = Math.Max(0, FundPerSurvivor(calcMonth) - gmbAmount - AccumBonus(calcMonth) - TransferPerPolicy(calcMonth) - TaxPerPolicy(calcMonth))
                    ShareholderTransfer(calcMonth) = ShareholderTransfer(calcMonth) + surplus * intr_rate * (InforceStart(calcMonth) - Deaths(calcMonth))
                    TaxOnTransfer(calcMonth) = TaxOnTransfer(calcMonth) + surplus * (1 - intr_rate) * J * (InforceStart(calcMonth) - Deaths(calcMonth))
                End If
                FundEnd(calcMonth) = FundAfterDeaths(calcMonth) - ShareholderTransfer(calcMonth) - TaxOnTransfer(calcMonth)
                FundEndPerPolicy(calcMonth) = FundEnd(calcMonth) / InforceEnd(calcMonth)

                ' The terminal bonus is the remaining 77.832% of the surplus, so a surplus of
                ' 10000 splits into 1352, 864.8 and 7783.2. terminalBonusPct is the terminal
                ' bonus's share of the total maturity payout.
                If calcMonth = policyMonths Then
                    terminalBonus = surplus * (1 - intr_rate) * (1 - J)
                    MaturityOutgo(calcMonth) = (gmbAmount + AccumBonus(calcMonth) + terminalBonus) * InforceEnd(calcMonth)
                    If MaturityOutgo(calcMonth) = 0 Then
                        terminalBonusPct = 0
                    Else
                        terminalBonusPct = terminalBonus * InforceEnd(calcMonth) / MaturityOutgo(calcMonth) * 100
                    End If
                Else
                    terminalBonus = 0
                    MaturityOutgo(calcMonth) = 0
                End If

                ' Per-policy policyholder cash flows count premiums as negative and cash benefits
                ' as positive. In the final month, the total view adds gmbAmount, accumulated
                ' bonus and terminal bonus, while the guaranteed view adds gmbAmount only.
                If calcMonth < policyMonths Then
                    CashFlowTotal(calcMonth) = -PremiumPaid(calcMonth) + CashBenefitPerPolicy(calcMonth)
                    CashFlowGuaranteed(calcMonth) = -PremiumPaid(calcMonth) + CashBenefitPerPolicy(calcMonth)
                ElseIf calcMonth = policyMonths Then
                    CashFlowTotal(calcMonth) = -PremiumPaid(calcMonth) + (gmbAmount + AccumBonus(calcMonth) + terminalBonus) + CashBenefitPerPolicy(calcMonth)
                    CashFlowGuaranteed(calcMonth) = -PremiumPaid(calcMonth) + gmbAmount + CashBenefitPerPolicy(calcMonth)
                End If
            Next

            ' Slot 0 takes the terminal bonus left over from the final month of the loop.
            yearlyValues(0) = terminalBonus
            Return yearlyValues
        Next
    End Function

End Class
