' Builds the benefit illustration for a two-component combination plan as one XML document, turns
' it into a DataSet, renders a PDF from it and opens the file. The savings component's per-year
' values come from two macro scenario runs (argument 8 feeds every tag suffixed 10 or Scene1,
' argument 4 every tag suffixed 6 or Scene2). The protection component's figures are read from the
' class fields ebiIcareOutput and ebiInput4, so these must be filled before the illustration is
' generated. CalculateTotalfirstPremium derives the first-instalment and annualised amounts that
' the combo summary later reads from EbiInput.
Imports System.Text

Partial Public Class GrandParentSolutionConservative
    Inherits Product


    ''' <summary>
    ''' Any exception aborts the whole illustration and is only shown in a message box, so no PDF is
    ''' produced on partial data.
    ''' </summary>
    Private Sub EBI_Generate_Scenario_WB()

        Dim strOutputFile As String
        Dim ds As DataSet
        Dim DBYR1TO3, DBYR4TO9 As Double
        Dim DeathBenefit6, DeathBenefit10, EstimatedTotalMaturityBenefit10, EstimatedTotalMaturityBenefit6 As Double
        Dim PremiumAmount, PremiumAmountForDeathBenefit As Double
        Dim TotalPremiumPayableSurvivor, TotalPremiumPayable, DBLESSADB10, DBLESSADB6 As Double
        Dim TotalFirstPremium, TotalSecondPremium, TotalReceiveSurvivor, TotalReceive As Double
        Try
            Dim EBIResponse As New StringBuilder()
            Dim premSummary As New StringBuilder()
            Dim Illustration2 As New StringBuilder()
            Dim ebiSummary As New StringBuilder()
            Dim Illustration1 As New StringBuilder()
            Dim ebiOutput As TraditionalOutputParameters
            Dim EbiIcare As TraditionalOutputParameters()
            Dim objMacro As macro
            Dim ebiIcare3 As TraditionalOutputParameters()

            ebiOutput = New TraditionalOutputParameters
            ' Each scenario array holds one entry per policy year, indexed 0 to Term - 1; later
            ' code reads index Term - 1 for maturity values and index 2 for the third-year death
            ' benefit, so Term must be at least 3.
            ebiIcare3 = New TraditionalOutputParameters(EbiInput.Term - 1) {}
            EbiIcare = New TraditionalOutputParameters(EbiInput.Term - 1) {}
            objMacro = New macro
            ' The two calls return the arrays that are actually used, replacing the empty arrays
            ' created just above.
            ebiIcare3 = objMacro.getMacroCalculation_SS(8, EbiInput)
            EbiIcare = objMacro.getMacroCalculation_SS(4, EbiInput)


            ' With tax waived, both tax amounts are zero and AnnualPremium_US becomes 0 rather
            ' than the bare premium; education cess below is still computed regardless of this
            ' flag.
            If EbiInput.ServiceTaxNotApplicable = True Then
                ebiOutput.ServiceTax = 0
                ebiOutput.ServiceTax_US = 0
                ebiOutput.AnnualPremium_US = 0
            Else
                ' The year-2 tax function is used for the renewal instalment (the _US fields),
                ' while the first-year function feeds the first instalment.
                ebiOutput.ServiceTax_US = (Math.Round(GetServiceTax_Trad_Year2(EbiInput.ModalPremium)))
                ebiOutput.ServiceTax = (Math.Round(Product.GetServiceTax_Trad(EbiInput.ModalPremium)))
                ebiOutput.AnnualPremium_US = (Math.Round(EbiInput.AnnualPremium)) + (Math.Round(GetServiceTax_Trad(EbiInput.AnnualPremium))) + (Math.Round(Product.GetServiceTax_Trad(EbiInput.AnnualPremium)))
            End If

            ebiOutput.EducationCess = Product.GetEducationCess_Trad(EbiInput.ModalPremium)
            ' A premiumFrequency of 12 means monthly, where two instalments are collected up
            ' front, e.g. modal 1000, tax 50 and cess 20 give 2 × 1070 = 2140.
            If EbiInput.premiumFrequency = 12 Then
                ebiOutput.TotalFirstPremium = 2 * (ebiOutput.ServiceTax + EbiInput.ModalPremium + ebiOutput.EducationCess)
            Else
                ebiOutput.TotalFirstPremium = ebiOutput.ServiceTax + EbiInput.ModalPremium + ebiOutput.EducationCess
            End If

            ebiOutput.EducationCess_US = Product.GetEducationCess_Trad_Year2(EbiInput.ModalPremium)
            ' Renewal total sums unrounded parts and is rounded only when written out; the
            ' first-year total below rounds tax and cess individually before adding them.
            ebiOutput.TotalPremium_US = ebiOutput.ServiceTax_US + EbiInput.ModalPremium + ebiOutput.EducationCess_US
            ebiOutput.TotalPremium = Math.Round(ebiOutput.ServiceTax) + EbiInput.ModalPremium + Math.Round(ebiOutput.EducationCess)
            ' Replaces the channel description in EbiInput with a numeric code. Matching is by
            ' substring and first match wins, so order matters: any value containing "CA" gets 2
            ' unless an earlier keyword matched, and a value matching nothing is kept as given.
            If EbiInput.salesChannel.ToUpper.Contains("AGENCY") Then
                EbiInput.salesChannel = "1"
            ElseIf EbiInput.salesChannel.ToUpper.Contains("OBTERO") And EbiInput.salesChannel.ToUpper.Contains("BANK") Then
                EbiInput.salesChannel = "3"
            ElseIf EbiInput.salesChannel.ToUpper.Contains("OBTERO") And EbiInput.salesChannel.ToUpper.Contains("SECURITIES") Then
                EbiInput.salesChannel = "4"
            ElseIf EbiInput.salesChannel.ToUpper.Contains("BLUECHIP") Then
                EbiInput.salesChannel = "5"
            ElseIf EbiInput.salesChannel.ToUpper.Contains("BAJAJ") Then
                EbiInput.salesChannel = "7"
            ElseIf EbiInput.salesChannel.ToUpper.Contains("CA") Then
                EbiInput.salesChannel = "2"
            ElseIf EbiInput.salesChannel.ToUpper.Contains("BROKER") Then
                EbiInput.salesChannel = "6"
            ElseIf EbiInput.salesChannel.ToUpper.Contains("PROP") Then
                EbiInput.salesChannel = "8"
            End If
            Dim Storycode As String = "OBTERO Prudential Wealth Protection Solution – Conservative"
            premSummary = New StringBuilder()
            premSummary.Append("<PremiumSummary2>")
            premSummary.Append("<ProductType>TRADITIONAL</ProductType>")
            premSummary.Append("<ProductName>Savings Suraksha</ProductName>")
            premSummary.Append("<ProductCode>E11</ProductCode>")
            premSummary.Append("<StoryCode>BM</StoryCode>")
            premSummary.Append("<ModalPremium>" & EbiInput.ModalPremium.ToString & "</ModalPremium>")
            ' Index Term - 1 is the last policy year, e.g. Term 10 reads entry 9.
            premSummary.Append("<AnnualPremium>" & Math.Round(EbiIcare(EbiInput.Term - 1).AnnualPremium).ToString & "</AnnualPremium>")
            premSummary.Append("<AnnualPremiumWithTax>" & Math.Round(ebiOutput.AnnualPremium_US).ToString & "</AnnualPremiumWithTax>")
            premSummary.Append("<ModeofPayment>" & EbiInput.PremiumPaymentFrequencyDesc & "</ModeofPayment>")
            ' Sum assured is the rounded annual premium times the multiple, e.g. 50,000 × 10 =
            ' 500,000; the death benefit tag below uses the same figure.
            premSummary.Append("<SumAssured>" & (Math.Round(EbiIcare(EbiInput.Term - 1).AnnualPremium) * EbiInput.saMultiple).ToString & "</SumAssured>")
            premSummary.Append("<DeathBenefit>" & (Math.Round(EbiIcare(EbiInput.Term - 1).AnnualPremium) * EbiInput.saMultiple).ToString & "</DeathBenefit>")
            premSummary.Append("<CashBenefitMode>" & EbiInput.ModeOfIncome.ToString & "</CashBenefitMode>")
            premSummary.Append("<PremiumPaymentTerm>" & EbiInput.PremiumPaymentTerm.ToString & "</PremiumPaymentTerm>")
            premSummary.Append("<Term>" & EbiInput.Term.ToString & "</Term>")
            premSummary.Append("<ServiceTax>" & Math.Round(ebiOutput.ServiceTax).ToString & "</ServiceTax>")
            premSummary.Append("<EduCess>" & Math.Round(ebiOutput.EducationCess).ToString & "</EduCess>")
            premSummary.Append("<ServiceTax_2>" & Math.Round(ebiOutput.ServiceTax_US).ToString & "</ServiceTax_2>")
            premSummary.Append("<EduCess_2>" & Math.Round(ebiOutput.EducationCess_US).ToString & "</EduCess_2>")
            premSummary.Append("<PremiumInstallment_1>" & Math.Round(ebiOutput.TotalPremium).ToString & "</PremiumInstallment_1>")
            premSummary.Append("<PremiumInstallment_2>" & Math.Round(ebiOutput.TotalPremium_US).ToString & "</PremiumInstallment_2>")
            ' The ampersand is replaced first so the entities produced by the later replacements
            ' are not escaped a second time.
            premSummary.Append("<SalesChannel>" & EbiInput.salesChannel.ToString.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;") & "</SalesChannel>")
            premSummary.Append("<GuaranteedSumAssuredScen10>" & Math.Round(ebiIcare3(EbiInput.Term - 1).GuaranteeAddition) & "</GuaranteedSumAssuredScen10>")
            premSummary.Append("<GuaranteedSumAssuredScen6>" & Math.Round(EbiIcare(EbiInput.Term - 1).GuaranteeAddition) & "</GuaranteedSumAssuredScen6>")
            premSummary.Append("<GuaranteedMaturityBenefit10>" & Math.Round(EbiIcare(EbiInput.Term - 1).GuaranteedMaturityBenefit) & "</GuaranteedMaturityBenefit10>")
            premSummary.Append("<GuaranteedMaturityBenefit6>" & Math.Round(EbiIcare(EbiInput.Term - 1).GuaranteedMaturityBenefit) & "</GuaranteedMaturityBenefit6>")
            premSummary.Append("<AccumulatedReversionaryBonus10>" & Math.Round(ebiIcare3(EbiInput.Term - 1).BenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene1) & "</AccumulatedReversionaryBonus10>")
            premSummary.Append("<AccumulatedReversionaryBonus6>" & Math.Round(EbiIcare(EbiInput.Term - 1).BenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene2) & "</AccumulatedReversionaryBonus6>")
            premSummary.Append("<EstimatedTerminalBonus10>" & Math.Round(ebiIcare3(EbiInput.Term - 1).BenefitSummary_TerminalBonus_Scene1) & "</EstimatedTerminalBonus10>")
            premSummary.Append("<EstimatedTerminalBonus6>" & Math.Round(EbiIcare(EbiInput.Term - 1).BenefitSummary_TerminalBonus_Scene2) & "</EstimatedTerminalBonus6>")
            ' The accumulated bonus is the reversionary bonus plus the terminal bonus of the final
            ' year, summed before rounding.
            premSummary.Append("<EstimatedAccumulatedBonusScene10>" & Math.Round(ebiIcare3(EbiInput.Term - 1).BenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene1 + ebiIcare3(EbiInput.Term - 1).BenefitSummary_TerminalBonus_Scene1).ToString & "</EstimatedAccumulatedBonusScene10>")
            premSummary.Append("<EstimatedAccumulatedBonusScene6>" & Math.Round(EbiIcare(EbiInput.Term - 1).BenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene2 + EbiIcare(EbiInput.Term - 1).BenefitSummary_TerminalBonus_Scene2).ToString & "</EstimatedAccumulatedBonusScene6>")
            premSummary.Append("<Yield6>" & Math.Round(EbiIcare(EbiInput.Term - 1).BenefitSummary_GuaranteedAddition_Scene2) & "</Yield6>")
            premSummary.Append("<Yield10>" & Math.Round(ebiIcare3(EbiInput.Term - 1).BenefitSummary_GuaranteedAddition_Scene1) & "</Yield10>")
            premSummary.Append("<GuaranteedCashBenefit>" & Math.Round(ebiIcare3(EbiInput.Term - 1).GuaranteedMaturityBenefit) & "</GuaranteedCashBenefit> ")
            premSummary.Append("<EstimatedTotalMaturityBenefit10>" & Math.Round(ebiIcare3(EbiInput.Term - 1).BenefitSummary_TotalMaturityBenefit_Scene1) & "</EstimatedTotalMaturityBenefit10>")
            premSummary.Append("<EstimatedTotalMaturityBenefit6>" & Math.Round(EbiIcare(EbiInput.Term - 1).BenefitSummary_TotalMaturityBenefit_Scene2) & "</EstimatedTotalMaturityBenefit6> ")
            premSummary.Append("<TotalMaturityBonus>" & Math.Round(EbiIcare(EbiInput.Term - 1).EstimatedTotalVestingAmtScene1) & "</TotalMaturityBonus> ")
            premSummary.Append("<SpouseAge>" & Math.Round(EbiInput.SpouseAge).ToString & "</SpouseAge>")
            premSummary.Append("</PremiumSummary2>")

            ' The protection component's section is built from ebiIcareOutput and ebiInput4, which
            ' this method reads but never sets, while the term shown is taken from EbiInput.
            premSummary.Append("<PremiumSummary1>")
            premSummary.Append("<ProductType>TRADITIONAL</ProductType>")
            premSummary.Append("<ProductName>iCareII</ProductName>")
            premSummary.Append("<StoryCode>BM</StoryCode>")
            premSummary.Append("<StoryName>OBTERO Prudential Wealth Protection Solution – Conservative Solution </StoryName>")
            premSummary.Append("<ProductCode>T38</ProductCode>")
            premSummary.Append("<ModalPremium>" & Math.Round(ebiIcareOutput.BasePremium).ToString & "</ModalPremium>")
            premSummary.Append("<AnnualPremium>" & Math.Round(ebiIcareOutput.AnnualPremium).ToString & "</AnnualPremium>")
            premSummary.Append("<ModalPremiumWithTax>" & Math.Round(ebiIcareOutput.BasePremium_US).ToString & "</ModalPremiumWithTax>")
            premSummary.Append("<AnnualPremiumWithTax>" & Math.Round(ebiIcareOutput.AnnualPremium_US).ToString & "</AnnualPremiumWithTax>")
            premSummary.Append("<ModeofPayment>" & ebiInput4.PremiumPaymentFrequencyDesc & "</ModeofPayment>")
            premSummary.Append("<SumAssured>" & Math.Round(ebiIcareOutput.DeathBenefit).ToString & "</SumAssured>")
            premSummary.Append("<DeathBenefit>" & Math.Round(ebiIcareOutput.DeathBenefit).ToString & "</DeathBenefit>")
            premSummary.Append("<ADBRSA>" & Math.Round(ebiInput4.ADBRSumAssured).ToString & "</ADBRSA>")
            premSummary.Append("<PremiumPaymentTerm>" & ebiInput4.PremiumPaymentTerm.ToString & "</PremiumPaymentTerm>")
            premSummary.Append("<Term>" & EbiInput.Term & "</Term>")
            premSummary.Append("<ServiceTax>" & Math.Round(ebiIcareOutput.ServiceTax).ToString & "</ServiceTax>")
            premSummary.Append("<EduCess>" & Math.Round(ebiIcareOutput.EducationCess).ToString & "</EduCess>")
            premSummary.Append("<PremiumInstallment>" & Convert.ToString(Math.Round(ebiIcareOutput.TotalFirstPremium)) & "</PremiumInstallment>")
            premSummary.Append("<ServiceTax_2>" & Math.Round(ebiIcareOutput.ServiceTax_US).ToString & "</ServiceTax_2>")
            premSummary.Append("<EduCess_2>" & Math.Round(ebiIcareOutput.EducationCess_US).ToString & "</EduCess_2>")
            ' Escaped the same way as the first section's channel, but this value is ebiInput4's
            ' channel, which the mapping above leaves unchanged.
            premSummary.Append("<SalesChannel>" & ebiInput4.salesChannel.ToString.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;") & "</SalesChannel>")
            premSummary.Append("</PremiumSummary1>")

            Illustration2.Append("<Illustration2>")
            ' One row per policy year; array index is yr - 1 and age is entry age plus completed
            ' years, e.g. age 30 gives 30 in year 1 and 39 in year 10.
            For yr As Integer = 1 To EbiInput.Term
                Illustration2.Append("<InvestmentReturn2>")
                Illustration2.Append("<Year>" & yr.ToString & "</Year>")
                Illustration2.Append("<Age>" & (EbiInput.Age + yr - 1).ToString & "</Age>")
                Illustration2.Append("<AnnualPremium>" & (Math.Round(EbiIcare(yr - 1).AnnualPremium).ToString & "</AnnualPremium>"))
                Illustration2.Append("<GuaranteedCashBenefit1>" & (Math.Round(EbiIcare(yr - 1).AnnualPremium).ToString & "</GuaranteedCashBenefit1>"))
                Illustration2.Append("<MaturityBenefit1>" & (Math.Round(EbiIcare(yr - 1).GuaranteeAddition).ToString & "</MaturityBenefit1>"))
                Illustration2.Append("<Guaranteed_SV1>" & (Math.Round(EbiIcare(yr - 1).GuaranteedSurrenderValue).ToString & "</Guaranteed_SV1>"))
                Illustration2.Append("<EstimatedPVReversionaryBonus10>" & (Math.Round(ebiIcare3(yr - 1).EstimatedAccumulatedReversionaryBonus_Scene1).ToString & "</EstimatedPVReversionaryBonus10>"))
                Illustration2.Append("<EstimatedPVReversionaryBonus6>" & (Math.Round(EbiIcare(yr - 1).EstimatedAccumulatedReversionaryBonus_Scene2).ToString & "</EstimatedPVReversionaryBonus6>"))
                Illustration2.Append("<Yield10>" & (Math.Round(ebiIcare3(yr - 1).GuaranteeAddition).ToString & "</Yield10>"))
                Illustration2.Append("<Yiel6>" & (Math.Round(EbiIcare(yr - 1).GuaranteeAddition).ToString & "</Yiel6>"))
                Illustration2.Append("<Estimated_Death_Benefit10>" & (Math.Round(ebiIcare3(yr - 1).EstimatedDeathBenefit_Scene1).ToString & "</Estimated_Death_Benefit10>"))
                Illustration2.Append("<Estimated_Death_Benefit6>" & (Math.Round(EbiIcare(yr - 1).EstimatedDeathBenefit_Scene2).ToString & "</Estimated_Death_Benefit6>"))
                Illustration2.Append("<NonGuaranteed_SV10>" & (Math.Round(ebiIcare3(yr - 1).NonGuaranteedSurrenderValue_Scene1).ToString & "</NonGuaranteed_SV10>"))
                Illustration2.Append("<NonGuaranteed_SV6>" & (Math.Round(EbiIcare(yr - 1).NonGuaranteedSurrenderValue_Scene2).ToString & "</NonGuaranteed_SV6>"))
                Illustration2.Append("<EstimatedLoanAvailable6>" & (Math.Round(EbiIcare(yr - 1).EstimatedLoanAvailable_Scene2).ToString & "</EstimatedLoanAvailable6>"))
                Illustration2.Append("<EstimatedLoanAvailable10>" & (Math.Round(ebiIcare3(yr - 1).EstimatedLoanAvailable_Scene1).ToString & "</EstimatedLoanAvailable10>"))
                Illustration2.Append("</InvestmentReturn2>")
            Next
            Illustration2.Append("</Illustration2>")
            ' following code is used for getting the value of combo summary.
            DBYR1TO3 = 0
            DBYR4TO9 = 0
            ' Policy-year death benefit bands: these first values are replaced below by versions
            ' that also include the savings component's year-3 death benefit.
            DBYR1TO3 = ebiIcareOutput.DeathBenefit
            DBYR4TO9 = ebiIcareOutput.DeathBenefit + ebiIcareOutput.ADBRSA
            DeathBenefit6 = 0
            DeathBenefit10 = 0
            EstimatedTotalMaturityBenefit6 = 0
            EstimatedTotalMaturityBenefit10 = 0
            ' Index 2 is the third policy year; both scenario death benefits are taken from it for
            ' the combo summary.
            DeathBenefit6 = Math.Round(EbiIcare(2).EstimatedDeathBenefit_Scene2)
            DeathBenefit10 = Math.Round(ebiIcare3(2).EstimatedDeathBenefit_Scene1)
            EstimatedTotalMaturityBenefit10 = Math.Round(ebiIcare3(EbiInput.Term - 1).BenefitSummary_TotalMaturityBenefit_Scene1)
            EstimatedTotalMaturityBenefit6 = Math.Round(EbiIcare(EbiInput.Term - 1).BenefitSummary_TotalMaturityBenefit_Scene2)

            ' The year-1-to-3 figure adds the scenario-10 third-year death benefit to the
            ' protection death benefit, and the year-4-to-9 figure also adds ADBRSA.
            DBYR1TO3 = ebiIcare3(2).EstimatedDeathBenefit_Scene1 + ebiIcareOutput.DeathBenefit
            DBYR4TO9 = ebiIcare3(2).EstimatedDeathBenefit_Scene1 + ebiIcareOutput.DeathBenefit + ebiIcareOutput.ADBRSA


            PremiumAmountForDeathBenefit = 0
            PremiumAmount = 0
            PremiumAmount = ebiIcareOutput.AnnualPremium

            TotalPremiumPayableSurvivor = 0
            TotalPremiumPayable = 0
            DBLESSADB10 = 0
            DBLESSADB6 = 0
            TotalFirstPremium = 0
            TotalSecondPremium = 0
            ' The first-year total comes from the form's text box; non-numeric text throws here
            ' and ends in the message box.
            TotalFirstPremium = CDbl(txtAnnualPremium.Text)
            ' Second-year total is both components' renewal instalments with tax, scaled to a
            ' year, e.g. (1070 + 530) × 12 = 19,200.
            TotalSecondPremium = Math.Round((ebiOutput.TotalPremium_US + ebiIcareOutput.BasePremium_US) * EbiInput.premiumFrequency)
            ' Survivor total assumes one first-year payment plus nine renewal years, e.g. 20,000 +
            ' 9 × 19,200 = 192,800.
            TotalPremiumPayableSurvivor = TotalFirstPremium + TotalSecondPremium * 9
            DBLESSADB10 = Math.Round(ebiIcare3(2).EstimatedDeathBenefit_Scene1)
            DBLESSADB6 = Math.Round(EbiIcare(2).EstimatedDeathBenefit_Scene2)
            ' Total payable counts three years of premium: the first-year amount plus two renewal
            ' years.
            TotalPremiumPayable = TotalSecondPremium * 2 + Convert.ToDouble(txtAnnualPremium.Text)
            TotalReceiveSurvivor = 0
            TotalReceive = 0
            TotalReceiveSurvivor = Math.Round(EstimatedTotalMaturityBenefit10)
            ' On death the amount received is the protection ADBRSA plus the scenario-10 death
            ' benefit of the third year.
            TotalReceive = Math.Round(ebiIcareOutput.ADBRSA + DBLESSADB10)
            ebiSummary.Append("<ComboSummary>")
            ebiSummary.Append("<PremiumPaymentTerm>" & EbiInput.PremiumPaymentTerm.ToString & "</PremiumPaymentTerm>")
            ebiSummary.Append("<ModeOfPayment>" & EbiInput.PremiumPaymentFrequencyDesc & "</ModeOfPayment>")
            ebiSummary.Append("<AnnualPremium>" & Convert.ToString(ebiIcareOutput.BasePremium) & "</AnnualPremium>")
            ebiSummary.Append("<Age>" & EbiInput.Age.ToString & "</Age>")
            ebiSummary.Append("<SpouseAge>" & EbiInput.SpouseAge.ToString & "</SpouseAge>")
            ebiSummary.Append("<TotalFirstPremiumwithTax>" & TotalFirstPremium.ToString & "</TotalFirstPremiumwithTax>")
            ebiSummary.Append("<TotalSecondPremiumwithTax>" & TotalSecondPremium.ToString & "</TotalSecondPremiumwithTax>")
            ebiSummary.Append("<ModalPremium>" & Math.Round(EbiInput.ModalPremium).ToString & "</ModalPremium>")
            ' AnnPremium and SinglePremiumAmount are read straight from EbiInput;
            ' CalculateTotalfirstPremium is the method here that sets them from the payment mode.
            ebiSummary.Append("<PremiumInstallmentWithTax>" & Convert.ToString(EbiInput.AnnPremium) & "</PremiumInstallmentWithTax>")
            ebiSummary.Append("<ServiceTax>" & (GetServiceTax_Trad(EbiInput.ModalPremium).ToString) & "</ServiceTax>")
            ebiSummary.Append("<EduCess>" & Math.Round(GetEducationCess_Trad(EbiInput.ModalPremium)).ToString & "</EduCess>")
            ebiSummary.Append("<TotalFirstPremium>" & Convert.ToString(EbiInput.SinglePremiumAmount) & "</TotalFirstPremium>")
            ebiSummary.Append("<ProductType>Stories</ProductType>")
            ebiSummary.Append("<ProductName></ProductName>")

            ebiSummary.Append("<StoryCode>BM</StoryCode>")
            ebiSummary.Append("<StoryName>OBTERO Prudential Wealth Protection Solution – Conservative Solution</StoryName>")
            ebiSummary.Append("<ProductCode>E11</ProductCode>")
            ebiSummary.Append("<TotalPremiumPayableSurvivor>" & Convert.ToString(TotalPremiumPayableSurvivor) & "</TotalPremiumPayableSurvivor>")
            ebiSummary.Append("<TotalReceiveSurvivor>" & Convert.ToString(TotalReceiveSurvivor) & "</TotalReceiveSurvivor>")
            ebiSummary.Append("<TotalPremiumPayable>" & Convert.ToString(TotalPremiumPayable) & "</TotalPremiumPayable>")
            ebiSummary.Append("<TotalReceive>" & Convert.ToString(TotalReceive) & "</TotalReceive>")
            ebiSummary.Append("<Term>" & EbiInput.Term.ToString & "</Term>")
            ebiSummary.Append("<EstimatedTotalMaturityBenefit10>" & EstimatedTotalMaturityBenefit10.ToString & "</EstimatedTotalMaturityBenefit10>")
            ebiSummary.Append("<EstimatedTotalMaturityBenefit6>" & EstimatedTotalMaturityBenefit6.ToString & "</EstimatedTotalMaturityBenefit6> ")
            ebiSummary.Append("<DeathBenefit10>" & DeathBenefit10.ToString & "</DeathBenefit10>")
            ebiSummary.Append("<DeathBenefit6>" & DeathBenefit6.ToString & "</DeathBenefit6> ")
            ebiSummary.Append("</ComboSummary>")

            ' Sections are placed in a fixed order: per-year illustration, both premium summaries,
            ' then the combo summary.
            Illustration1.Append(Illustration2)
            Illustration1.Append(premSummary)
            Illustration1.Append(ebiSummary)
            EBIResponse.Append("<EBIResponse>")
            ' Name fields pass through SecurityElement.Escape so XML special characters in them do
            ' not break the document.
            EBIResponse.Append("<FirstName>" + System.Security.SecurityElement.Escape(EbiInput.FirstName) + "</FirstName>")
            EBIResponse.Append("<LastName>" + System.Security.SecurityElement.Escape(EbiInput.LastName) + "</LastName>")
            EBIResponse.Append("<DateOfBirth>" + DateOfBirth + "</DateOfBirth>")
            EBIResponse.Append("<Gender>" + Gender + "</Gender>")
            EBIResponse.Append("<MaritalStatus>" + MaritalStatus + "</MaritalStatus>")
            EBIResponse.Append("<Staff>" + Staff.ToString & "</Staff>")
            EBIResponse.Append("<Age>" & EbiInput.Age.ToString & "</Age>")

            ' The boolean flag is written as "1" or "0".
            EBIResponse.Append("<ServiceTaxNotApplicable>" + IIf(EbiInput.ServiceTaxNotApplicable = True, "1", "0") + "</ServiceTaxNotApplicable>")
            EBIResponse.Append("<AgeProof>" + AgeProof.ToString.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;") + "</AgeProof>")
            EBIResponse.Append(Illustration1)
            EBIResponse.Append("<ErrorCode>E00</ErrorCode><ErrorMessage>Success</ErrorMessage>")
            EBIResponse.Append("</EBIResponse>")

            ' The XML is parsed into a DataSet that CreatePDF uses together with EbiInput to
            ' render the report and return its file path.
            ds = create_dataSet(EBIResponse)
            strOutputFile = Me.CreatePDF(ds, EbiInput)

            ' The PDF is opened with the system's default handler only when the returned path
            ' points to an existing file.
            If System.IO.File.Exists(strOutputFile) = True Then
                System.Diagnostics.Process.Start(strOutputFile)
            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Sets AnnPremium and SinglePremiumAmount on the passed input according to the payment mode,
    ''' and returns one instalment with tax and cess, whatever the mode.
    ''' </summary>
    Public Function CalculateTotalfirstPremium(ByRef ebiInput As TradInputParameter) As Double

        Dim Totalfirstpremiun As Double
        ' Only the yearly descriptions are compared without upper-casing, so they must already be
        ' upper case to match; the half-yearly check upper-cases only its hyphenated form.
        If ebiInput.PremiumPaymentFrequencyDesc = "YEARLY" Or ebiInput.PremiumPaymentFrequencyDesc = "ANNUAL" Then
            ebiInput.AnnPremium = ebiInput.ModalPremium
            ebiInput.SinglePremiumAmount = ebiInput.ModalPremium
        ElseIf ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "HALF-YEARLY" Or ebiInput.PremiumPaymentFrequencyDesc = "HALF YEARLY" Then
            ' Half-yearly: annual premium is two instalments, e.g. 5000 gives 10,000, and one
            ' instalment is collected first.
            ebiInput.AnnPremium = ebiInput.ModalPremium * 2
            ebiInput.SinglePremiumAmount = ebiInput.ModalPremium
        ElseIf ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-ECS" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLYECS" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-CC" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-CASH/CHEQUE" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-DD" Then
            ' Monthly: annual premium is twelve instalments and two are collected first, e.g. 1000
            ' gives 12,000 and 2000, matching the two-instalment first premium in the
            ' illustration.
            ebiInput.AnnPremium = ebiInput.ModalPremium * 12
            ebiInput.SinglePremiumAmount = ebiInput.ModalPremium * 2
        Else
            ' For an unrecognised mode the annual premium becomes 0 and SinglePremiumAmount keeps
            ' whatever value it had.
            ebiInput.AnnPremium = 0
        End If
        ' The returned amount is one instalment with first-year tax and cess, e.g. 1000 + 50 + 20
        ' = 1070.
        Totalfirstpremiun = ebiInput.ModalPremium + GetServiceTax_Trad(ebiInput.ModalPremium) + GetEducationCess_Trad(ebiInput.ModalPremium)

        Return Totalfirstpremiun
    End Function

    Public Overrides Sub InsertProdToCombo()
        ' CalculateComboPremium runs before the modal premium text box is read, so the value
        ' inserted is whatever the box holds after that call.
        CalculateComboPremium()
        ' The text is parsed as Int64 and then narrowed with CInt, so a non-numeric value fails in
        ' parsing and a value beyond the Int32 range overflows; the same amount is passed in both
        ' premium positions.
        InsertIntoCombo(StrProductName, CInt(Convert.ToInt64(txtModalPremium.Text)), "Yearly", CInt(Convert.ToInt64(txtModalPremium.Text)))
    End Sub

End Class
