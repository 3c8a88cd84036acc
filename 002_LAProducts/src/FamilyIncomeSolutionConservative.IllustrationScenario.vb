' Builds an XML benefit illustration for a combined proposal and turns it into a PDF. It runs
' getMacroCalculation_SS twice, with arguments 8 and 4, to get two year-by-year projections. It
' prices survivor and self annuities from the final-year maturity benefit and the year-three death
' benefit of those projections. It also reads premiums for a second set of inputs from the class
' fields ebiIcareOutput and ebiInput4, which must already hold results because nothing here
' computes them. Separate string builders collect the yearly rows, two premium summaries and a
' combo summary, all nested in one EBIResponse root that feeds create_dataSet, then CreatePDF; any
' exception ends the chain in a message box.
Imports System.Data
Imports System.IO
Imports System.Text
Partial Public Class FamilyIncomeSolutionConservative
    Inherits Product
#Region "Excel"
    ''' <summary>
    ''' Reads form controls and class fields directly, so the form inputs, EbiInput, ebiIcareOutput
    ''' and ebiInput4 must be filled before it is called. It returns nothing; its only results are
    ''' the PDF it opens or the error message it shows.
    ''' </summary>
    Private Sub EBI_Generate_Scenario_WB()
        ' A single Try wraps every step, so a parse error, a bad index or a failure in PDF
        ' creation skips all later steps and only the exception message reaches the user.
        Try

            Dim OutputResult_10Sa_ As TraditionalOutputParameters()
            Dim OutputResult_6Sa_ As TraditionalOutputParameters()

            Dim Response2 As New StringBuilder
            Dim Response1 As New StringBuilder
            Dim combo As New StringBuilder
            Dim IRR As New StringBuilder
            Dim MitraCalculation As New StringBuilder
            Dim OutputResult As New TraditionalOutputParameters
            OutputResult_10Sa_ = New TraditionalOutputParameters(ebiInput.Term - 1) {}
            OutputResult_6Sa_ = New TraditionalOutputParameters(ebiInput.Term - 1) {}


            Dim macro As New macro
            ' Each projection array is indexed by policy year minus one, and later code reads
            ' indexes 2 and Term - 1. Both arrays therefore need at least three rows and at least
            ' Term rows, or the read throws and lands in the Catch.
            OutputResult_10Sa_ = macro.getMacroCalculation_SS(8, ebiInput)
            OutputResult_6Sa_ = macro.getMacroCalculation_SS(4, ebiInput)

            ' When tax does not apply, both tax fields are forced to zero and feed the totals
            ' below. The education-cess lines do not check this flag, so cess is still computed
            ' either way.
            If EbiInput.ServiceTaxNotApplicable Then
                OutputResult.ServiceTax = 0
                OutputResult.ServiceTax_US = 0
            Else
                OutputResult.ServiceTax_US = Product.GetServiceTax_Trad_Year2(ebiInput.ModalPremium)
                OutputResult.ServiceTax = Product.GetServiceTax_Trad(ebiInput.ModalPremium)

            End If

            OutputResult.EducationCess = Product.GetEducationCess_Trad(ebiInput.ModalPremium)

            ' With a frequency of 12, the first payment is two instalments. For example, a modal
            ' premium of 1,000 with tax 180 and cess 0 gives 2 × 1,180 = 2,360; any other
            ' frequency gives 1,180.
            If (ebiInput.premiumFrequency = 12) Then
                OutputResult.TotalFirstPremium = 2 * (OutputResult.ServiceTax + ebiInput.ModalPremium + OutputResult.EducationCess)
            Else
                OutputResult.TotalFirstPremium = OutputResult.ServiceTax + ebiInput.ModalPremium + OutputResult.EducationCess
            End If

            OutputResult.EducationCess_US = Product.GetEducationCess_Trad_Year2(ebiInput.ModalPremium)

            ' The "_US" values use the year-two tax and cess functions, so PremiumInstallment_2
            ' can differ from PremiumInstallment_1 even though both come from the same
            ' ModalPremium.
            OutputResult.TotalPremium_US = (OutputResult.ServiceTax_US + ebiInput.ModalPremium + OutputResult.EducationCess_US)
            OutputResult.TotalPremium = OutputResult.ServiceTax + ebiInput.ModalPremium + OutputResult.EducationCess
            OutputResult.AnnualPremium_US = Math.Round(OutputResult.AnnualPremium) + Math.Round(Product.GetServiceTax_Trad(OutputResult.AnnualPremium)) + Math.Round(Product.GetEducationCess_Trad(OutputResult.AnnualPremium))
            Dim annuity As New Annuity
            Dim value_10_spouseAge As Double
            Dim value_10_Self As Double
            Dim value_6_spouseAge As Double
            Dim value_6_Self As Double
            Dim annual_annuity_6_sa As Double
            Dim annual_annuity_10_sa As Double
            ' EbiInput's birth date is set here, before the spouse branch below, because the
            ' non-married branch derives the spouse birth date from it with AddYears.
            EbiInput.DateOfBirth = CDate(DateOfBirth)
            ' UCase makes the match case-insensitive; every status other than MARRIED falls into
            ' Case Else and gets a derived spouse.
            Select Case UCase(MaritalStatus)
                Case "MARRIED"
                    ' Convert.ToInt64 throws on empty or non-numeric text, and Date.Parse throws
                    ' on an impossible date; both exceptions go to the Catch and stop the
                    ' illustration.
                    intSpouseAge = Convert.ToInt64(txtPODSpouseAge.Text)
                    EbiInput.SpouseAge = intSpouseAge
                    ' Date.Parse reads this month/day/year string under the invariant culture, so
                    ' the machine's date order does not matter.
                    EbiInput.SpouseBirthDate = Date.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)


                Case Else
                    ' Without a real spouse, the age gap is fixed at five years. For a female
                    ' applicant aged 30, the spouse is 35 and born five years earlier; for anyone
                    ' else aged 30, the spouse is 25 and born five years later.
                    If (Gender.ToUpper = "FEMALE") Then
                        intSpouseAge = Age + 5
                        EbiInput.SpouseBirthDate = EbiInput.DateOfBirth.AddYears(-5)
                    Else
                        intSpouseAge = Age - 5
                        EbiInput.SpouseBirthDate = EbiInput.DateOfBirth.AddYears(5)
                    End If
                    EbiInput.SpouseAge = intSpouseAge
            End Select


            ' ebiInputIA's frequency text is forced to Yearly here and is the value passed as the
            ' frequency argument in all four annuity calls below.
            ebiInputIA.PremiumPaymentFrequencyDesc = "Yearly"
            Dim x As Double
            Dim y As Double
            ' The final-year rows (index Term - 1) supply the maturity lump sums that become the
            ' survivor annuity inputs: scenario 2 of the argument-4 run and scenario 1 of the
            ' argument-8 run. Both are rounded first.
            y = (Math.Round(OutputResult_6Sa_(EbiInput.Term - 1).BenefitSummary_TotalMaturityBenefit_Scene2))
            x = (Math.Round(OutputResult_10Sa_(EbiInput.Term - 1).BenefitSummary_TotalMaturityBenefit_Scene1))

            ' EbiInput already carries the spouse age and birth date set above when it is passed
            ' here, so the spouse branch must stay ahead of these calls.
            value_10_spouseAge = annuity.calculateAnnuity(x, 0, ebiInputIA.PremiumPaymentFrequencyDesc, EbiInput.Term, EbiInput, 4, 0)
            value_6_spouseAge = annuity.calculateAnnuity(y, 0, ebiInputIA.PremiumPaymentFrequencyDesc, EbiInput.Term, EbiInput, 4, 0)
            ' Whether the annuity figures are multiplied by 12 depends on an exact,
            ' case-insensitive match on MONTHLY here. For example, a per-period value of 500
            ' becomes 6,000 a year.
            If (EbiInput.ModeOfIncome.ToUpper = "MONTHLY") Then
                annual_annuity_10_sa = value_10_spouseAge * 12
                annual_annuity_6_sa = value_6_spouseAge * 12
            Else
                annual_annuity_10_sa = value_10_spouseAge
                annual_annuity_6_sa = value_6_spouseAge
            End If

            Dim annual_self_annuity_6_sa As Double
            Dim annual_self_annuity_10_sa As Double
            Dim temp_self_annuity_10_sa As Double
            Dim temp_self_annuity_6_sa As Double
            ' The self annuities start from the rounded death benefit in the third policy year
            ' (index 2), not from a maturity value.
            temp_self_annuity_6_sa = (Math.Round(OutputResult_6Sa_(2).EstimatedDeathBenefit_Scene2))
            temp_self_annuity_10_sa = (Math.Round(OutputResult_10Sa_(2).EstimatedDeathBenefit_Scene1))
            ' The self-annuity calls receive inputParam with a fixed age and birth date, so the
            ' applicant's own age does not reach them; they also pass 0 where the survivor calls
            ' pass Term.
            Dim inputParam As TradInputParameter = EbiInput.Copy
            inputParam.Age = 45
            inputParam.DateOfBirth = #1/1/1969#
            value_10_Self = annuity.calculateAnnuity(temp_self_annuity_10_sa, 0, ebiInputIA.PremiumPaymentFrequencyDesc, 0, inputParam, 1, 0)
            value_6_Self = annuity.calculateAnnuity(temp_self_annuity_6_sa, 0, ebiInputIA.PremiumPaymentFrequencyDesc, 0, inputParam, 1, 0)

            ' Unlike the survivor branch, this test uses Contains, so any income mode whose text
            ' includes MONTHLY is annualised here.
            If (EbiInput.ModeOfIncome.ToUpper.Contains("MONTHLY")) Then
                annual_self_annuity_10_sa = value_10_Self * 12
                annual_self_annuity_6_sa = value_6_Self * 12
            Else
                annual_self_annuity_10_sa = value_10_Self
                annual_self_annuity_6_sa = value_6_Self
            End If

            Dim strPDFFile As String
            Dim outputDataSet As DataSet

            Dim productName As String = "Northwind Life Family Income Solution – Conservative"

            'PremiumSummary2
            Response1 = New StringBuilder
            ' Every amount below passes through Math.Round, which rounds halves to the nearest
            ' even whole number by default (2.5 becomes 2, 3.5 becomes 4).
            Response1.Append("<PremiumSummary2>")
            Response1.Append("<ProductType>TRADITIONAL</ProductType>")
            Response1.Append("<ProductName>Savings Suraksha</ProductName>")
            Response1.Append("<ProductCode>E11</ProductCode>")
            Response1.Append("<StoryCode>BI</StoryCode>")
            Response1.Append("<ModalPremium>" + EbiInput.ModalPremium.ToString + "</ModalPremium>")

            ' The premium figures are taken from the final-year row of the argument-4 run.
            Response1.Append("<AnnualPremium>" + (Math.Round(OutputResult_6Sa_(EbiInput.Term - 1).AnnualPremium)).ToString + "</AnnualPremium>")
            Response1.Append("<AnnualPremiumWithTax>" + (Math.Round(OutputResult.AnnualPremium_US)).ToString + "</AnnualPremiumWithTax>")
            Response1.Append("<ModeofPayment>" & EbiInput.PremiumPaymentFrequencyDesc & "</ModeofPayment>")

            ' Sum assured and death benefit are the rounded annual premium times saMultiple. For
            ' example, 10,000 × 10 gives 100,000.
            Response1.Append("<SumAssured>" + (Math.Round(OutputResult_6Sa_(EbiInput.Term - 1).AnnualPremium) * EbiInput.saMultiple).ToString + "</SumAssured>")
            Response1.Append("<DeathBenefit>" & (Math.Round(OutputResult_6Sa_(EbiInput.Term - 1).AnnualPremium) * EbiInput.saMultiple).ToString & "</DeathBenefit>")

            Response1.Append("<CashBenefitMode>" & EbiInput.ModeOfIncome.ToString & "</CashBenefitMode>")
            Response1.Append("<PremiumPaymentTerm>" + EbiInput.PremiumPaymentTerm.ToString + "</PremiumPaymentTerm>")
            Response1.Append("<Term>" + EbiInput.Term.ToString + "</Term>")
            Response1.Append("<ServiceTax>" + (Math.Round(OutputResult.ServiceTax)).ToString + "</ServiceTax>")
            Response1.Append("<EduCess>" + (Math.Round(OutputResult.EducationCess)).ToString + "</EduCess>")
            Response1.Append("<ServiceTax_2>" + (Math.Round(OutputResult.ServiceTax_US)).ToString + "</ServiceTax_2>")
            Response1.Append("<EduCess_2>" + (Math.Round(OutputResult.EducationCess_US)).ToString + "</EduCess_2>")
            Response1.Append("<PremiumInstallment_1>" + (Math.Round(OutputResult.TotalPremium)).ToString + "</PremiumInstallment_1>")
            Response1.Append("<PremiumInstallment_2>" + (Math.Round(OutputResult.TotalPremium_US)).ToString + "</PremiumInstallment_2>")
            ' The ampersand is escaped first so that the &lt; and &gt; entities added after it are
            ' not escaped a second time.
            Response1.Append("<SalesChannel>" + EbiInput.salesChannel.ToString.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;") + "</SalesChannel>")
            Response1.Append("<GuaranteedSumAssuredScen10>" & Math.Round(OutputResult_10Sa_(EbiInput.Term - 1).GuaranteeAddition) & "</GuaranteedSumAssuredScen10>")
            Response1.Append("<GuaranteedSumAssuredScen6>" & Math.Round(OutputResult_6Sa_(EbiInput.Term - 1).GuaranteeAddition) & "</GuaranteedSumAssuredScen6>")
            Response1.Append("<GuaranteedMaturityBenefit10>" & Math.Round(OutputResult_6Sa_(EbiInput.Term - 1).GuaranteedMaturityBenefit) & "</GuaranteedMaturityBenefit10>")
            Response1.Append("<GuaranteedMaturityBenefit6>" & Math.Round(OutputResult_6Sa_(EbiInput.Term - 1).GuaranteedMaturityBenefit) & "</GuaranteedMaturityBenefit6>")
            Response1.Append("<AccumulatedReversionaryBonus10>" & Math.Round(OutputResult_10Sa_(EbiInput.Term - 1).BenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene1) & "</AccumulatedReversionaryBonus10>")
            Response1.Append("<AccumulatedReversionaryBonus6>" & Math.Round(OutputResult_6Sa_(EbiInput.Term - 1).BenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene2) & "</AccumulatedReversionaryBonus6>")

            Response1.Append("<EstimatedTerminalBonus10>" & Math.Round(OutputResult_10Sa_(EbiInput.Term - 1).BenefitSummary_TerminalBonus_Scene1) & "</EstimatedTerminalBonus10>")
            Response1.Append("<EstimatedTerminalBonus6>" & Math.Round(OutputResult_6Sa_(EbiInput.Term - 1).BenefitSummary_TerminalBonus_Scene2) & "</EstimatedTerminalBonus6>")
            Response1.Append("<Yield6>" & Math.Round(OutputResult_6Sa_(EbiInput.Term - 1).BenefitSummary_GuaranteedAddition_Scene2) & "</Yield6>")
            Response1.Append("<Yield10>" & Math.Round(OutputResult_10Sa_(EbiInput.Term - 1).BenefitSummary_GuaranteedAddition_Scene1) & "</Yield10>")


            Response1.Append("<GuaranteedCashBenefit>" & Math.Round(OutputResult_10Sa_(EbiInput.Term - 1).GuaranteedMaturityBenefit) & "</GuaranteedCashBenefit> ")

            Response1.Append("<EstimatedTotalMaturityBenefit10>" & Math.Round(OutputResult_10Sa_(EbiInput.Term - 1).BenefitSummary_TotalMaturityBenefit_Scene1) & "</EstimatedTotalMaturityBenefit10>")
            Response1.Append("<EstimatedTotalMaturityBenefit6>" & Math.Round(OutputResult_6Sa_(EbiInput.Term - 1).BenefitSummary_TotalMaturityBenefit_Scene2) & "</EstimatedTotalMaturityBenefit6> ")
            Response1.Append("<TotalMaturityBonus>" & Math.Round(OutputResult_6Sa_(EbiInput.Term - 1).EstimatedTotalVestingAmtScene1) & "</TotalMaturityBonus> ")

            Response1.Append("<SpouseAge>" & Math.Round(EbiInput.SpouseAge) & "</SpouseAge>")
            Response1.Append("</PremiumSummary2>")

            ' This second summary block comes entirely from ebiIcareOutput and ebiInput4, apart
            ' from Term, which still comes from EbiInput.
            Response1.Append("<PremiumSummary1>")
            Response1.Append("<ProductType>TRADITIONAL</ProductType>")
            Response1.Append("<ProductName>iCareII</ProductName>")
            Response1.Append("<StoryCode>BI</StoryCode>")
            Response1.Append("<StoryName>Northwind Life Family Income Solution – Conservative Solution </StoryName>")
            Response1.Append("<ProductCode>T38</ProductCode>")
            ' These values are whatever an earlier step left in the class fields. If that step has
            ' not run, the fields are read unchanged.
            Response1.Append("<ModalPremium>" + Math.Round(ebiIcareOutput.BasePremium).ToString + "</ModalPremium>")
            Response1.Append("<AnnualPremium>" + Math.Round(ebiIcareOutput.AnnualPremium).ToString + "</AnnualPremium>")
            Response1.Append("<ModalPremiumWithTax>" + Math.Round(ebiIcareOutput.BasePremium_US).ToString + "</ModalPremiumWithTax>")
            Response1.Append("<AnnualPremiumWithTax>" + Math.Round(ebiIcareOutput.AnnualPremium_US).ToString + "</AnnualPremiumWithTax>")
            Response1.Append("<ModeofPayment>" & ebiInput4.PremiumPaymentFrequencyDesc & "</ModeofPayment>")
            Response1.Append("<SumAssured>" + Math.Round(ebiIcareOutput.DeathBenefit).ToString + "</SumAssured>")
            Response1.Append("<DeathBenefit>" + Math.Round(ebiIcareOutput.DeathBenefit).ToString + "</DeathBenefit>")
            Response1.Append("<ADBRSA>" & Math.Round(ebiInput4.ADBRSumAssured).ToString & "</ADBRSA>")
            Response1.Append("<PremiumPaymentTerm>" + ebiInput4.PremiumPaymentTerm.ToString() + "</PremiumPaymentTerm>")
            Response1.Append("<Term>" & EbiInput.Term & "</Term>")
            Response1.Append("<ServiceTax>" + Math.Round(ebiIcareOutput.ServiceTax).ToString + "</ServiceTax>")
            Response1.Append("<EduCess>" + Math.Round(ebiIcareOutput.EducationCess).ToString + "</EduCess>")
            Response1.Append("<PremiumInstallment>" + Convert.ToString(Math.Round(ebiIcareOutput.TotalFirstPremium)) + "</PremiumInstallment>")
            Response1.Append("<ServiceTax_2>" + Math.Round(ebiIcareOutput.ServiceTax_US).ToString + "</ServiceTax_2>")
            Response1.Append("<EduCess_2>" + Math.Round(ebiIcareOutput.EducationCess_US).ToString + "</EduCess_2>")
            Response1.Append("<SalesChannel>" + ebiInput4.salesChannel.ToString.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;") + "</SalesChannel>")
            Response1.Append("</PremiumSummary1>")

            'Illustration
            Response2.Append("<Illustration2>")
            ' There is one row per policy year, and row i reads array index i - 1. Age advances
            ' from the entry age: at entry age 30, year 1 shows 30 and year 3 shows 32.
            For i As Integer = 1 To EbiInput.Term
                Response2.Append("<InvestmentReturn2>")

                Response2.Append("<Year>" + i.ToString + "</Year>")
                Response2.Append("<Age>" + (EbiInput.Age + i - 1).ToString + "</Age>")
                Response2.Append("<AnnualPremium>" + (Math.Round(OutputResult_6Sa_(i - 1).AnnualPremium)).ToString + "</AnnualPremium>")

                Response2.Append("<GuaranteedCashBenefit1>" + (Math.Round(OutputResult_6Sa_(i - 1).AnnualPremium)).ToString + "</GuaranteedCashBenefit1>")
                Response2.Append("<MaturityBenefit1>" + (Math.Round(OutputResult_6Sa_(i - 1).GuaranteeAddition).ToString) + "</MaturityBenefit1>")
                Response2.Append("<Guaranteed_SV1>" & Math.Round(OutputResult_6Sa_(i - 1).GuaranteedSurrenderValue) & "</Guaranteed_SV1>")
                Response2.Append("<EstimatedPVReversionaryBonus10>" & Math.Round(OutputResult_10Sa_(i - 1).EstimatedAccumulatedReversionaryBonus_Scene1) & "</EstimatedPVReversionaryBonus10>")
                Response2.Append("<EstimatedPVReversionaryBonus6>" & Math.Round(OutputResult_6Sa_(i - 1).EstimatedAccumulatedReversionaryBonus_Scene2) & "</EstimatedPVReversionaryBonus6>")
                Response2.Append("<Yield10>" & Math.Round(OutputResult_10Sa_(i - 1).GuaranteeAddition) & "</Yield10>")
                Response2.Append("<Yiel6>" & Math.Round(OutputResult_6Sa_(i - 1).GuaranteeAddition) & "</Yiel6>")
                Response2.Append("<Estimated_Death_Benefit10>" & Math.Round(OutputResult_10Sa_(i - 1).EstimatedDeathBenefit_Scene1) & "</Estimated_Death_Benefit10>")
                Response2.Append("<Estimated_Death_Benefit6>" & Math.Round(OutputResult_6Sa_(i - 1).EstimatedDeathBenefit_Scene2) & "</Estimated_Death_Benefit6>")
                Response2.Append("<NonGuaranteed_SV10>" & Math.Round(OutputResult_10Sa_(i - 1).NonGuaranteedSurrenderValue_Scene1) & "</NonGuaranteed_SV10>")
                Response2.Append("<NonGuaranteed_SV6>" & Math.Round(OutputResult_6Sa_(i - 1).NonGuaranteedSurrenderValue_Scene2) & "</NonGuaranteed_SV6>")
                Response2.Append("<EstimatedLoanAvailable6>" & Math.Round(OutputResult_6Sa_(i - 1).EstimatedLoanAvailable_Scene2) & "</EstimatedLoanAvailable6>")
                Response2.Append("<EstimatedLoanAvailable10>" & Math.Round(OutputResult_10Sa_(i - 1).EstimatedLoanAvailable_Scene1) & "</EstimatedLoanAvailable10>")
                ' The four annuity columns are computed once, before the loop, so every yearly row
                ' repeats the same annual amounts.
                Response2.Append("<Annuity8>" & Math.Round(annual_self_annuity_10_sa) & "</Annuity8>")
                Response2.Append("<Annuity8Survivor>" & Math.Round(annual_annuity_10_sa) & "</Annuity8Survivor>")
                Response2.Append("<Annuity4>" & Math.Round(annual_self_annuity_6_sa) & "</Annuity4>")
                Response2.Append("<Annuity4Survivor>" & Math.Round(annual_annuity_6_sa) & "</Annuity4Survivor>")
                Response2.Append("</InvestmentReturn2>")
            Next
            Response2.Append("</Illustration2>")
            Dim netDeathBenefit As Double = 0
            Dim netADBRDeathBenefit As Double = 0

            Dim netDeathBenefit_6 As Double = 0
            Dim netDeathBenefit_10 As Double = 0
            Dim netTotalMaturity_6 As Double = 0
            Dim netTotalMaturity_10 As Double = 0
            netDeathBenefit = ebiIcareOutput.DeathBenefit
            netADBRDeathBenefit = ebiIcareOutput.DeathBenefit + ebiIcareOutput.ADBRSA

            ' The year-three death benefits and final-year maturity values are rounded once here
            ' and reused as-is in the combo summary.
            netDeathBenefit_6 = (Math.Round(OutputResult_6Sa_(2).EstimatedDeathBenefit_Scene2))

            netDeathBenefit_10 = (Math.Round(OutputResult_10Sa_(2).EstimatedDeathBenefit_Scene1))
            netTotalMaturity_10 = (Math.Round(OutputResult_10Sa_(EbiInput.Term - 1).BenefitSummary_TotalMaturityBenefit_Scene1))
            netTotalMaturity_6 = (Math.Round(OutputResult_6Sa_(EbiInput.Term - 1).BenefitSummary_TotalMaturityBenefit_Scene2))

            netDeathBenefit = OutputResult_10Sa_(2).EstimatedDeathBenefit_Scene1 + ebiIcareOutput.DeathBenefit
            netADBRDeathBenefit = OutputResult_10Sa_(2).EstimatedDeathBenefit_Scene1 + ebiIcareOutput.DeathBenefit + ebiIcareOutput.ADBRSA

            Dim single_premium As Double = 0

            Dim Total_Premiums_survivor_4yrs As Double
            Dim Total_Premiums As Double = 0
            Dim TotalPremiumPayable_survivor As Double
            Dim TotalReceiveSurvivor As Double

            Dim TotalPremiumPayable As Double
            single_premium = ebiIcareOutput.AnnualPremium
            Total_Premiums_survivor_4yrs = 0
            TotalPremiumPayable_survivor = 0
            TotalReceiveSurvivor = 0

            TotalPremiumPayable = 0
            Dim singlePremium As Double = 0
            Dim secondYearPremium As Double = 0
            ' CDbl parses the text box using the current culture and throws on non-numeric input,
            ' which ends the run in the Catch.
            singlePremium = CDbl(txtAnnualPremium.Text)
            ' The second-year amount is the sum of both tax-inclusive instalments multiplied by
            ' the payment frequency. For example, (1,000 + 500) × 12 = 18,000.
            secondYearPremium = Math.Round((OutputResult.TotalPremium_US + ebiIcareOutput.BasePremium_US) * EbiInput.premiumFrequency)
            ' The survivor total adds nine second-year amounts to the first-year figure. For
            ' example, 20,000 + 18,000 × 9 = 182,000.
            Total_Premiums_survivor_4yrs = singlePremium + secondYearPremium * 9

            TotalPremiumPayable_survivor = Math.Round(OutputResult_10Sa_(2).EstimatedDeathBenefit_Scene1)
            TotalReceiveSurvivor = Math.Round(OutputResult_6Sa_(2).EstimatedDeathBenefit_Scene2)

            ' This total covers three years of EbiInput's annual premium. For example, 10,000 × 3
            ' = 30,000.
            TotalPremiumPayable = EbiInput.AnnualPremium * 3

            Dim TotalReceiveAnnuities As Double = 0
            Dim TotalReceiveAge70Maturity As Double = 0
            ' The survivor's receipts count one unannualised annuity payment for each year from
            ' the entry age up to 70, plus the maturity value. For example, entry age 40 with
            ' 5,000 a payment and 200,000 at maturity gives 5,000 × 30 + 200,000 = 350,000.
            TotalReceiveAnnuities = Math.Round(value_10_spouseAge * ((70 - EbiInput.Age)) + netTotalMaturity_10)

            ' This adds ADBRSumAssured, the year-three death benefit, and 30 payments of the
            ' unannualised self annuity. For example, 100,000 + 300,000 + 30 × 4,000 = 520,000.
            TotalReceiveAge70Maturity = Math.Round(EbiInput.ADBRSumAssured + netDeathBenefit_10 + (value_10_Self * 30))

            combo.Append("<ComboSummary>")
            combo.Append("<PremiumPaymentTerm>" + EbiInput.PremiumPaymentTerm.ToString() + "</PremiumPaymentTerm>")
            combo.Append("<ModeOfPayment>" + EbiInput.PremiumPaymentFrequencyDesc + "</ModeOfPayment>")
            combo.Append("<AnnualPremium>" + Convert.ToString(ebiIcareOutput.BasePremium) + "</AnnualPremium>")
            combo.Append("<Age>" + EbiInput.Age.ToString + "</Age>")
            combo.Append("<SpouseAge>" + EbiInput.SpouseAge.ToString + "</SpouseAge>")
            combo.Append("<TotalFirstPremiumwithTax>" & singlePremium.ToString & "</TotalFirstPremiumwithTax>")
            combo.Append("<TotalSecondPremiumwithTax>" & secondYearPremium.ToString & "</TotalSecondPremiumwithTax>")
            combo.Append("<ModalPremium>" + Math.Round(EbiInput.ModalPremium).ToString + "</ModalPremium>")
            combo.Append("<PremiumInstallmentWithTax>" + Convert.ToString(EbiInput.AnnPremium) + "</PremiumInstallmentWithTax>")
            combo.Append("<ServiceTax>" + Math.Round(Product.GetServiceTax_Trad(EbiInput.ModalPremium)).ToString + "</ServiceTax>")
            combo.Append("<EduCess>" + Math.Round(Product.GetEducationCess_Trad(EbiInput.ModalPremium)).ToString + "</EduCess>")
            combo.Append("<TotalFirstPremium>" + Convert.ToString(EbiInput.SinglePremiumAmount) + "</TotalFirstPremium>")
            combo.Append("<ProductType>Stories</ProductType>")
            combo.Append("<ProductName></ProductName>")
            combo.Append("<StoryCode>BI</StoryCode>")
            combo.Append("<StoryName>Northwind Life Family Income Solution – Conservative Solution</StoryName>")
            combo.Append("<ProductCode>E11</ProductCode>")
            ' The figures go out crossed over: the nine-year survivor premium total under
            ' TotalPremiumPayableSurvivor, and the annuity-plus-maturity total under
            ' TotalReceiveSurvivor.
            combo.Append("<TotalPremiumPayableSurvivor>" + Convert.ToString(Total_Premiums_survivor_4yrs) + "</TotalPremiumPayableSurvivor>")
            combo.Append("<TotalReceiveSurvivor>" + Convert.ToString(TotalReceiveAnnuities) + "</TotalReceiveSurvivor>")
            combo.Append("<TotalPremiumPayable>" + Convert.ToString(TotalPremiumPayable) + "</TotalPremiumPayable>")
            combo.Append("<TotalReceive>" + Convert.ToString(TotalReceiveAge70Maturity) + "</TotalReceive>")
            combo.Append("<Term>" & EbiInput.Term.ToString & "</Term>")

            ' The AnnualIncome tags carry the per-payment annuity values, before the monthly ×12
            ' step used for the Illustration2 rows.
            combo.Append("<AnnualIncome6>" & Math.Round(value_6_Self) & "</AnnualIncome6>")
            combo.Append("<AnnualIncome10>" & Math.Round(value_10_Self) & "</AnnualIncome10>")
            combo.Append("<AnnualIncome6Survivor>" & Math.Round(value_6_spouseAge) & "</AnnualIncome6Survivor>")
            combo.Append("<AnnualIncome10Survivor>" & Math.Round(value_10_spouseAge) & "</AnnualIncome10Survivor>")
            combo.Append("<EstimatedTotalMaturityBenefit10>" & netTotalMaturity_10.ToString & "</EstimatedTotalMaturityBenefit10>")
            combo.Append("<EstimatedTotalMaturityBenefit6>" & netTotalMaturity_6.ToString & "</EstimatedTotalMaturityBenefit6> ")
            combo.Append("<DeathBenefit10>" & netDeathBenefit_10.ToString & "</DeathBenefit10>")
            combo.Append("<DeathBenefit6>" & netDeathBenefit_6.ToString & "</DeathBenefit6> ")
            combo.Append("</ComboSummary>")

            ' Fragments go in this order: yearly illustration rows, then the two premium
            ' summaries, then the combo summary. All are placed after the applicant fields, inside
            ' the EBIResponse root.
            MitraCalculation.Append(Response2)
            MitraCalculation.Append(Response1)
            MitraCalculation.Append(combo)

            IRR.Append("<EBIResponse>")
            ' SecurityElement.Escape replaces the XML special characters, including quotes and
            ' apostrophes, so the names cannot break the document structure.
            IRR.Append("<FirstName>" & System.Security.SecurityElement.Escape(EbiInput.FirstName) & "</FirstName>")
            IRR.Append("<LastName>" & System.Security.SecurityElement.Escape(EbiInput.LastName) & "</LastName>")
            IRR.Append("<DateOfBirth>" + DateOfBirth + "</DateOfBirth>")
            IRR.Append("<Gender>" + Gender + "</Gender>")
            IRR.Append("<MaritalStatus>" + MaritalStatus + "</MaritalStatus>")
            IRR.Append("<Staff>" + Staff.ToString + "</Staff>")
            IRR.Append("<Age>" + EbiInput.Age.ToString + "</Age>")
            ' IIf turns the Boolean flag into the text "1" or "0".
            IRR.Append("<ServiceTaxNotApplicable>" + IIf(EbiInput.ServiceTaxNotApplicable, "1", "0") + "</ServiceTaxNotApplicable>")
            IRR.Append("<AgeProof>" + AgeProof.ToString.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;") + "</AgeProof>")

            IRR.Append(MitraCalculation)

            ' The success code is written whenever execution reaches this point; a failure earlier
            ' never produces a response at all.
            IRR.Append("<ErrorCode>E00</ErrorCode><ErrorMessage>Success</ErrorMessage>")
            IRR.Append("</EBIResponse>")

            ' The finished XML text is handed to create_dataSet, and CreatePDF then receives that
            ' data set along with EbiInput.
            outputDataSet = create_dataSet(IRR)

            strPDFFile = CreatePDF(outputDataSet, EbiInput)

            ' Process.Start on a file path opens it with the application associated with its file
            ' type, and the file is only opened when CreatePDF's returned path exists.
            If (File.Exists(strPDFFile)) Then
                System.Diagnostics.Process.Start(strPDFFile)
            End If
        Catch ex As Exception
            ' Only the exception message is shown; nothing is logged or rethrown, so callers
            ' cannot tell the run failed.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

#End Region

End Class
