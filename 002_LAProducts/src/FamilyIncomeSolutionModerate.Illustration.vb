' Builds the combined illustration for a two-part plan: one unit-linked policy projected under two
' scenarios and one traditional policy whose figures are already held in ebiIcareOutput and
' ebiInput4. The method runs the projection, turns end-of-term fund values and death benefits into
' annual income figures through Annuity, and writes everything into one EBIResponse XML string. It
' then loads that XML into a DataSet, renders a PDF from it and opens the file. Throughout, fields
' ending in Scene2 feed the variables and tags suffixed 6 or 4, and fields ending in Scene1 feed
' those suffixed 10 or 8. Any exception stops the whole run and is shown in a message box, so no
' PDF is produced.
Imports System.IO
Imports System.Text

Partial Public Class FamilyIncomeSolutionModerate
    Inherits Product

#Region "sales_Illustration excel"

    ''' <summary>
    ''' Reads the shared inputs EbiInput, ebiInputUlip, ebiInputIA, ebiInput4 and ebiIcareOutput,
    ''' plus the form's spouse controls. It writes the spouse age and birth date back into EbiInput
    ''' and intSpouseAge before any annuity figure is computed. EbiInput.Term must be at least 3,
    ''' because rows 0, 2 and Term-1 of the projection are read directly.
    ''' </summary>
    Private Sub EBI_Generate_Scenario_WB()
        Try

            Dim xmlSale As New System.Text.StringBuilder
            Dim xmlIllustration2 As New System.Text.StringBuilder
            Dim xmlIllustration1 As New System.Text.StringBuilder
            Dim xmlCombo As New System.Text.StringBuilder
            Dim xmlRopCom As New StringBuilder

            Dim annualPremium As Double = 0

            ' Five times the annual premium, scaled by 1.01 and rounded, is reported as
            ' AssuredBenefit. For example, an annual premium of 10000 gives 50000 × 1.01 = 50500.
            annualPremium = Math.Round(ebiInputUlip.AnnualPremium * 5 * 1.01)

            ' VB array bounds are inclusive, so each array holds Term entries. Both are left all
            ' zero and passed as the last two arguments of the projection, which matches the Topup
            ' value of 0 written for every year below.
            Dim AnnualTopUpPremium_6(EbiInput.Term - 1) As Double
            Dim AnnualTopUpPremium_10(EbiInput.Term - 1) As Double

            For i As Integer = 0 To EbiInput.Term - 1
                AnnualTopUpPremium_6(i) = 0
                AnnualTopUpPremium_10(i) = 0
            Next

            Dim ulip As New ULIPCalculation
            Dim ebiOutputUlip As TraditionalOutputParameters()
            ebiOutputUlip = New TraditionalOutputParameters(EbiInput.Term - 1) {}

            ' Arguments are passed as they stand: a "GWP" code, the ULIP input, 8 and 4, and the
            ' two zero arrays. The code treats the returned array as one row per policy year, with
            ' index Term-1 as the final year.
            ebiOutputUlip = ulip.generateEBIULIP("GWP", ebiInputUlip, 8, 4, AnnualTopUpPremium_6, AnnualTopUpPremium_10)

            Dim paySurvivor6, paySurvivor10, recSurvivor6, recSurvivor10 As Double
            Dim pay6, pay10, rec6, rec10 As Double
            Dim objAnnuity As New Annuity

            ' The date of birth must be on EbiInput before the else branch, because AddYears
            ' derives the spouse birth date from it. It must also be set before the annuity calls,
            ' which receive EbiInput.
            EbiInput.DateOfBirth = DateOfBirth
            If UCase(MaritalStatus) = "MARRIED" Then
                ' Convert.ToInt64 and Date.Parse throw on blank or malformed form input, which
                ' ends the method in the Catch. Month, day and year are joined as "M/D/Y" and
                ' parsed with the invariant culture, so the order does not depend on the machine's
                ' locale.
                intSpouseAge = Convert.ToInt64(txtPODSpouseAge.Text)
                EbiInput.SpouseAge = intSpouseAge
                EbiInput.SpouseBirthDate = Date.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)
            Else
                ' Without a married status a spouse is assumed five years apart. For a female
                ' client the spouse is five years older; for anyone else, five years younger. For
                ' example, Age 30 gives a spouse age of 35 or 25, with the birth date moved five
                ' years earlier or later to match.
                If Gender.ToUpper = "FEMALE" Then
                    intSpouseAge = Age + 5
                    EbiInput.SpouseBirthDate = EbiInput.DateOfBirth.AddYears(-5)
                Else
                    intSpouseAge = Age - 5
                    EbiInput.SpouseBirthDate = EbiInput.DateOfBirth.AddYears(5)
                End If
                EbiInput.SpouseAge = intSpouseAge
            End If
            ' All four annuity calls below receive this frequency through ebiInputIA.
            ebiInputIA.PremiumPaymentFrequencyDesc = "Yearly"

            Dim dblFundaAtEnd_Scene2Survivor As Double = ebiOutputUlip(EbiInput.Term - 1).fundAtEnd_Scene2
            Dim dblFundAtEnd_Scene1Survivor As Double = ebiOutputUlip(EbiInput.Term - 1).fundAtEnd_Scene1

            ' The "pay" figures turn the final-year fund value of each scenario into income. They
            ' pass the policy term, the real EbiInput and 4.
            pay10 = objAnnuity.calculateAnnuity(dblFundAtEnd_Scene1Survivor, 0, ebiInputIA.PremiumPaymentFrequencyDesc, EbiInput.Term, EbiInput, 4, 0)
            pay6 = objAnnuity.calculateAnnuity(dblFundaAtEnd_Scene2Survivor, 0, ebiInputIA.PremiumPaymentFrequencyDesc, EbiInput.Term, EbiInput, 4, 0)

            ' Age and birth date are overridden only on ebiInputCopy. Only the two "rec" calls
            ' receive it, and they pass term 0 and 1 in place of the term and 4.
            Dim ebiInputCopy As TradInputParameter = EbiInput.Copy
            ebiInputCopy.Age = 45
            ebiInputCopy.DateOfBirth = #1/1/1969#

            Dim DB_EOT6 As Double = ebiOutputUlip(EbiInput.Term - 1).deathBenefit_Scene2
            Dim DB_EOT10 As Double = ebiOutputUlip(EbiInput.Term - 1).deathBenefit_Scene1

            rec10 = objAnnuity.calculateAnnuity(DB_EOT10, 0, ebiInputIA.PremiumPaymentFrequencyDesc, 0, ebiInputCopy, 1, 0)
            rec6 = objAnnuity.calculateAnnuity(DB_EOT6, 0, ebiInputIA.PremiumPaymentFrequencyDesc, 0, ebiInputCopy, 1, 0)

            ' Each survivor/receive variable is a plain alias of the matching pay/rec value. The
            ' same four numbers are repeated in every year of the illustration and again in the
            ' combo summary.
            paySurvivor10 = pay10
            paySurvivor6 = pay6
            recSurvivor10 = rec10
            recSurvivor6 = rec6

            Dim Scenario_Report_Name As String = "Northwind Life Family Income Solution – Moderate"

            Dim xmlPrem_Sum As New StringBuilder

            ' PremiumSummary2 carries the unit-linked policy's figures and PremiumSummary1 the
            ' traditional policy's. The two are written back to back, with no enclosing element.
            xmlPrem_Sum.Append("<PremiumSummary2>")
            xmlPrem_Sum.Append("<ProductType>ULIP</ProductType>")
            xmlPrem_Sum.Append(" <ProductName>Guaranteed Wealth Protector </ProductName>")
            xmlPrem_Sum.Append(" <ProductCode>U98</ProductCode>")

            xmlPrem_Sum.Append("<StoryCode>BF</StoryCode>")
            xmlPrem_Sum.Append("<StoryName>Northwind Life Family Income Solution – Moderate Solution </StoryName>")

            xmlPrem_Sum.Append("<ModalPremium>" & Math.Round(ebiInputUlip.ModalPremium).ToString & "</ModalPremium>")
            xmlPrem_Sum.Append("<AnnualPremium>" & Math.Round(ebiInputUlip.AnnualPremium).ToString & "</AnnualPremium>")
            xmlPrem_Sum.Append("<ModeofPayment>" & EbiInput.PremiumPaymentFrequencyDesc & "</ModeofPayment>")
            xmlPrem_Sum.Append("<Term>" & Math.Round(EbiInput.Term).ToString & "</Term>")

            xmlPrem_Sum.Append("<DeathBenefit>" & ebiInputUlip.DeathBenefit & "</DeathBenefit>")
            xmlPrem_Sum.Append("<AssuredBenefit>" & annualPremium & "</AssuredBenefit>")

            xmlPrem_Sum.Append("<PremiumPaymentTerm>" & EbiInput.PremiumPaymentTerm.ToString & "</PremiumPaymentTerm>")
            ' The ampersand is replaced first, so the "&lt;" and "&gt;" introduced afterwards are
            ' not escaped a second time. AgeProof uses the same sequence.
            xmlPrem_Sum.Append("<SalesChannel>" & EbiInput.salesChannel.ToString.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;") & "</SalesChannel>")
            xmlPrem_Sum.Append("<PortfolioStrategy>Fixed</PortfolioStrategy>")

            ' Only the final projection row's IRR values are reported.
            xmlPrem_Sum.Append("<Yield6>" & ebiOutputUlip(EbiInput.Term - 1).annualIRR6.ToString & "</Yield6>")
            xmlPrem_Sum.Append("<Yield10>" & ebiOutputUlip(EbiInput.Term - 1).annualIRR10.ToString & "</Yield10>")

            xmlPrem_Sum.Append("<FundAllocations>")

            xmlPrem_Sum.Append("<Fund>")
            xmlPrem_Sum.Append("<Name>MAXIMISER Fund</Name>")
            ' Each fund name is paired with the EbiInput percentage shown on its own line. Stored
            ' fractions are scaled by 100, so 0.25 is written as 25.
            xmlPrem_Sum.Append("<Value>" & (EbiInput.BalancerPCT * 100).ToString & "</Value>")
            xmlPrem_Sum.Append("</Fund>")

            xmlPrem_Sum.Append("<Fund>")
            xmlPrem_Sum.Append("<Name>BLUECHIP Fund</Name>")
            xmlPrem_Sum.Append("<Value>" & (EbiInput.BluechipPCT * 100).ToString & "</Value>")
            xmlPrem_Sum.Append("</Fund>")

            xmlPrem_Sum.Append("<Fund>")
            xmlPrem_Sum.Append("<Name>MONEY MARKET Fund</Name>")
            xmlPrem_Sum.Append("<Value>" & (EbiInput.MoneyMarketPCT * 100).ToString & "</Value>")
            xmlPrem_Sum.Append("</Fund>")

            xmlPrem_Sum.Append("<Fund>")
            xmlPrem_Sum.Append("<Name>BALANCED Fund</Name>")
            xmlPrem_Sum.Append("<Value>" & (EbiInput.MultiCapBalPCT * 100).ToString & "</Value>")
            xmlPrem_Sum.Append("</Fund>")

            xmlPrem_Sum.Append("<Fund>")
            xmlPrem_Sum.Append("<Name>GROWTH Fund</Name>")
            xmlPrem_Sum.Append("<Value>" & (EbiInput.MultiCapGrowthPCT * 100).ToString & "</Value>")
            xmlPrem_Sum.Append("</Fund>")

            xmlPrem_Sum.Append("<Fund>")
            xmlPrem_Sum.Append("<Name>OPPORTUNITIES Fund</Name>")
            xmlPrem_Sum.Append("<Value>" & (EbiInput.OpportunityPCT * 100).ToString & "</Value>")
            xmlPrem_Sum.Append("</Fund>")

            xmlPrem_Sum.Append("<Fund>")
            xmlPrem_Sum.Append("<Name>INCOME Fund</Name>")
            xmlPrem_Sum.Append("<Value>" & (EbiInput.IncomePCT * 100).ToString & "</Value>")
            xmlPrem_Sum.Append("</Fund>")

            xmlPrem_Sum.Append("</FundAllocations>")
            xmlPrem_Sum.Append("</PremiumSummary2>")

            xmlPrem_Sum.Append("<PremiumSummary1>")

            xmlPrem_Sum.Append("<ProductType>TRADITIONAL</ProductType>")
            xmlPrem_Sum.Append("<ProductName>iCareII</ProductName>")
            xmlPrem_Sum.Append("<StoryCode>BF</StoryCode>")
            xmlPrem_Sum.Append("<StoryName>Northwind Life Family Income Solution – Moderate Solution </StoryName>")
            xmlPrem_Sum.Append("<ProductCode>T38</ProductCode>")

            ' The traditional policy's premiums, taxes and benefits are read as they stand from
            ' ebiIcareOutput and ebiInput4. This method never computes them, so they must be
            ' filled before it runs.
            xmlPrem_Sum.Append("<ModalPremium>" & Math.Round(ebiIcareOutput.BasePremium).ToString & "</ModalPremium>")
            xmlPrem_Sum.Append("<AnnualPremium>" & Math.Round(ebiIcareOutput.AnnualPremium).ToString & "</AnnualPremium>")
            xmlPrem_Sum.Append("<ModalPremiumWithTax>" & Math.Round(ebiIcareOutput.BasePremium_US).ToString & "</ModalPremiumWithTax>")
            xmlPrem_Sum.Append("<AnnualPremiumWithTax>" & Math.Round(ebiIcareOutput.AnnualPremium_US).ToString & "</AnnualPremiumWithTax>")

            xmlPrem_Sum.Append("<ModeofPayment>" & ebiInput4.PremiumPaymentFrequencyDesc & "</ModeofPayment>")
            xmlPrem_Sum.Append("<SumAssured>" & Math.Round(ebiIcareOutput.DeathBenefit).ToString & "</SumAssured>")
            xmlPrem_Sum.Append("<DeathBenefit>" & Math.Round(ebiIcareOutput.DeathBenefit).ToString & "</DeathBenefit>")
            xmlPrem_Sum.Append("<ADBRSA>" & Math.Round(ebiInput4.ADBRSumAssured).ToString & "</ADBRSA>")
            xmlPrem_Sum.Append("<PremiumPaymentTerm>" & ebiInput4.PremiumPaymentTerm.ToString & "</PremiumPaymentTerm>")
            xmlPrem_Sum.Append("<Term>" & EbiInput.Term & "</Term>")
            xmlPrem_Sum.Append("<ServiceTax>" & Math.Round(ebiIcareOutput.ServiceTax).ToString & "</ServiceTax>")
            xmlPrem_Sum.Append("<EduCess>" & Math.Round(ebiIcareOutput.EducationCess).ToString & "</EduCess>")
            xmlPrem_Sum.Append("<PremiumInstallment>" & Convert.ToString(Math.Round(ebiIcareOutput.TotalFirstPremium)) & "</PremiumInstallment>")
            xmlPrem_Sum.Append("<ServiceTax_2>" & Math.Round(ebiIcareOutput.ServiceTax_US).ToString & "</ServiceTax_2>")
            xmlPrem_Sum.Append("<EduCess_2>" & Math.Round(ebiIcareOutput.EducationCess_US).ToString & "</EduCess_2>")
            xmlPrem_Sum.Append("<SalesChannel>" & ebiInput4.salesChannel.ToString.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;") & "</SalesChannel>")

            xmlPrem_Sum.Append("</PremiumSummary1>")

            xmlIllustration2.Append("<Illustration2>")

            ' One InvestmentReturn2 element is written per projection row, mixing Scene1 values
            ' for the 10-suffixed tags and Scene2 values for the 6-suffixed tags.
            For Each eachOutput As TraditionalOutputParameters In ebiOutputUlip

                xmlIllustration2.Append("<InvestmentReturn2>")
                xmlIllustration2.Append("<Year>" & eachOutput.Year.ToString & "</Year>")
                xmlIllustration2.Append("<Age>" & eachOutput.Age.ToString & "</Age>")
                ' The annual premium column always comes from Scene1, while the allocation and
                ' admin charges come from Scene2.
                xmlIllustration2.Append("<AnnualPremium>" & eachOutput.annualisedPremium_Scene1.ToString & "</AnnualPremium>")
                xmlIllustration2.Append("<PremiumAllocationCharge>" & Math.Round(eachOutput.premiumAllocationCharge_Scene2).ToString & "</PremiumAllocationCharge>")
                xmlIllustration2.Append("<PolicyAdminCharge>" & Math.Round(eachOutput.polAdminChargeYearly_Scene2).ToString & "</PolicyAdminCharge>")

                xmlIllustration2.Append("<AmountForInvestment>" & Math.Round(eachOutput.amtAvailableForInvestment_Scene1).ToString & "</AmountForInvestment>")

                xmlIllustration2.Append("<Topup>" & Math.Round(0D).ToString & "</Topup>")
                xmlIllustration2.Append("<Commission>" & Math.Round(eachOutput.commisionBrokerage_Scene1).ToString & "</Commission>")
                xmlIllustration2.Append("<MortalityCharge6>" & Math.Round(eachOutput.mortalityCharge_Scene2).ToString & "</MortalityCharge6>")
                xmlIllustration2.Append("<ServiceTax6>" & Math.Round(eachOutput.serviceTaxYearly_Scene2).ToString & "</ServiceTax6>")
                xmlIllustration2.Append("<GuaranteeCharge6>" & Math.Round(eachOutput.totalGCYearly_Scene2).ToString & "</GuaranteeCharge6>")
                ' For these columns a negative rounded amount has its minus sign replaced by "F",
                ' so -12 is written as "F12". Columns without Replace keep the minus sign.
                xmlIllustration2.Append("<FMC6>" & Replace(Math.Round(eachOutput.totalFMCYearly_Scene2).ToString, "-", "F") & "</FMC6>")
                xmlIllustration2.Append("<FundBeforeFMC6>" & Replace(Math.Round(eachOutput.fundBeforeFMC_Scene2).ToString, "-", "F") & "</FundBeforeFMC6>")
                xmlIllustration2.Append("<TotalCharge6>" & Math.Round(eachOutput.otherCharges_Scene2).ToString & "</TotalCharge6>")
                xmlIllustration2.Append("<FundValue6>" & Replace(Math.Round(eachOutput.fundAtEnd_Scene2).ToString, "-", "F") & "</FundValue6>")
                xmlIllustration2.Append("<ATF6>" & Replace(Math.Round(eachOutput.loyaltyAdditionYearly_Scene2).ToString, "-", "F") & "</ATF6>")
                xmlIllustration2.Append("<SurrenderValue6>" & Math.Round(eachOutput.surrenderValue_Scene2).ToString & "</SurrenderValue6>")
                xmlIllustration2.Append("<DeathBenefit6>" & Math.Round(eachOutput.deathBenefit_Scene2).ToString & "</DeathBenefit6>")
                xmlIllustration2.Append("<MortalityCharge10>" & Math.Round(eachOutput.mortalityCharge_Scene1).ToString & "</MortalityCharge10>")
                xmlIllustration2.Append("<ServiceTax10>" & Math.Round(eachOutput.serviceTaxYearly_Scene1).ToString & "</ServiceTax10>")
                xmlIllustration2.Append("<GuaranteeCharge10>" & Math.Round(eachOutput.totalGCYearly_Scene1).ToString & "</GuaranteeCharge10>")
                xmlIllustration2.Append("<FMC10>" & Replace(Math.Round(eachOutput.totalFMCYearly_Scene1).ToString, "-", "F") & "</FMC10>")
                xmlIllustration2.Append("<FundBeforeFMC10>" & Replace(Math.Round(eachOutput.fundBeforeFMC_Scene1).ToString, "-", "F") & "</FundBeforeFMC10>")
                xmlIllustration2.Append("<TotalCharge10>" & Math.Round(eachOutput.otherCharges_Scene1).ToString & "</TotalCharge10>")
                xmlIllustration2.Append("<FundValue10>" & Replace(Math.Round(eachOutput.fundAtEnd_Scene1).ToString, "-", "F") & "</FundValue10>")
                xmlIllustration2.Append("<ATF10>" & Replace(Math.Round(eachOutput.loyaltyAdditionYearly_Scene1).ToString, "-", "F") & "</ATF10>")
                xmlIllustration2.Append("<SurrenderValue10>" & Replace(Math.Round(eachOutput.surrenderValue_Scene1).ToString, "-", "F") & "</SurrenderValue10>")
                xmlIllustration2.Append("<DeathBenefit10>" & Math.Round(eachOutput.deathBenefit_Scene1).ToString & "</DeathBenefit10>")
                xmlIllustration2.Append("<WealthBooster10>" & Replace(Math.Round(eachOutput.wealthBoosterYearly_Scene1).ToString, "-", "F") & "</WealthBooster10>")
                xmlIllustration2.Append("<WealthBooster6>" & Replace(Math.Round(eachOutput.wealthBoosterYearly_Scene2).ToString, "-", "F") & "</WealthBooster6>")

                ' The rec values go to the Annuity8/Annuity4 tags and the pay values to the
                ' Survivor tags. The 10 values map to 8 and the 6 values to 4.
                xmlIllustration2.Append("<Annuity8>" & Math.Round(recSurvivor10).ToString & "</Annuity8>")
                xmlIllustration2.Append("<Annuity8Survivor>" & Math.Round(paySurvivor10).ToString & "</Annuity8Survivor>")
                xmlIllustration2.Append("<Annuity4>" & Math.Round(recSurvivor6).ToString & "</Annuity4>")
                xmlIllustration2.Append("<Annuity4Survivor>" & Math.Round(paySurvivor6).ToString & "</Annuity4Survivor>")

                xmlIllustration2.Append("</InvestmentReturn2>")
            Next

            xmlIllustration2.Append("</Illustration2>")

            Dim BEOT_6_10, BEOT_6, BEOT_10, FundOfOnlyULIP_6, FundOfOnlyULIP_10 As Double
            Dim TotalLumpsumPayout_6, TotalLumpsumPayout_10 As Double
            BEOT_10 = Nothing
            BEOT_6 = Nothing
            BEOT_6_10 = Nothing
            TotalLumpsumPayout_6 = Nothing
            TotalLumpsumPayout_10 = Nothing
            FundOfOnlyULIP_6 = Nothing
            FundOfOnlyULIP_10 = Nothing
            TotalLumpsumPayout_6 = ebiOutputUlip(2).deathBenefit_Scene2
            TotalLumpsumPayout_10 = ebiOutputUlip(2).deathBenefit_Scene1

            FundOfOnlyULIP_6 = ebiOutputUlip(EbiInput.Term - 1).fundAtEnd_Scene2
            FundOfOnlyULIP_10 = ebiOutputUlip(EbiInput.Term - 1).fundAtEnd_Scene1

            ' The guaranteed death benefit adds the first-year Scene1 death benefit to the
            ' traditional death benefit. The accidental figure also adds ADBRSA. For example,
            ' 500000 + 1000000 = 1500000, and with an ADBRSA of 1000000 it becomes 2500000.
            BEOT_6 = ebiOutputUlip(0).deathBenefit_Scene1 + ebiIcareOutput.DeathBenefit
            BEOT_6_10 = ebiOutputUlip(0).deathBenefit_Scene1 + ebiIcareOutput.DeathBenefit + ebiIcareOutput.ADBRSA

            Dim TotalInvestment_6, TotalAnnualPremium_6, TotalAnnualPremium_10 As Double
            TotalInvestment_6 = Nothing
            TotalAnnualPremium_10 = Nothing
            TotalAnnualPremium_6 = Nothing

            TotalAnnualPremium_6 = Math.Round(ebiOutputUlip(2).deathBenefit_Scene1)
            TotalAnnualPremium_10 = ebiIcareOutput.AnnualPremium_US
            ' The first-year annualised premium plus the traditional annual premium with tax is
            ' reported as AnnualPremium_1_5. The traditional premium alone is reported as
            ' AnnualPremium_6_10.
            TotalInvestment_6 = ebiOutputUlip(0).annualisedPremium_Scene1 + ebiIcareOutput.AnnualPremium_US

            Dim DB10, DB6 As Double
            Dim TotalPremiumPayableSurvivor, TotalPremiumPayable As Double
            TotalPremiumPayableSurvivor = Nothing
            TotalPremiumPayable = Nothing
            DB10 = Nothing
            DB6 = Nothing
            ' DB10 is read from the third projection row (index 2), not the final one, and feeds
            ' TotalReceive below.
            DB10 = Math.Round(ebiOutputUlip(2).deathBenefit_Scene1)
            DB6 = Math.Round(ebiOutputUlip(2).deathBenefit_Scene2)
            ' Both premiums are multiplied by five. For example, 100000 and 20000 give 500000 +
            ' 100000 = 600000. TotalPremiumPayable is three times the EbiInput premium alone, so
            ' 100000 gives 300000.
            TotalPremiumPayableSurvivor = EbiInput.AnnualPremium * 5 + ebiIcareOutput.AnnualPremium_US * 5
            TotalPremiumPayable = EbiInput.AnnualPremium * 3

            Dim TotalReceiveSurvivor, TotalReceive As Double
            TotalReceiveSurvivor = Nothing
            TotalReceive = Nothing
            ' The survivor total is the Scene1 pay income for each year from the client's age up
            ' to 70, plus the Scene1 final fund. For example, pay10 12000 at Age 35 with a fund of
            ' 800000 gives 12000 × 35 + 800000 = 1220000. Ages above 70 make the multiplier
            ' negative.
            TotalReceiveSurvivor = Math.Round(pay10 * (70 - EbiInput.Age) + FundOfOnlyULIP_10)

            ' The death total is ADBRSA plus the year-3 Scene1 death benefit plus thirty years of
            ' rec10. For example, 1000000 + 550000 + 40000 × 30 = 2750000.
            TotalReceive = Math.Round(ebiIcareOutput.ADBRSA + DB10 + rec10 * 30)

            xmlCombo.Append("<ComboSummary>")

            xmlCombo.Append("<PremiumPaymentTerm>" & EbiInput.PremiumPaymentTerm.ToString & "</PremiumPaymentTerm>")
            xmlCombo.Append("<ModeOfPayment>" & EbiInput.PremiumPaymentFrequencyDesc & "</ModeOfPayment>")
            xmlCombo.Append("<AnnualPremium_1_5>" & Convert.ToString(TotalInvestment_6) & "</AnnualPremium_1_5>")
            xmlCombo.Append("<AnnualPremium_6_10>" & Convert.ToString(TotalAnnualPremium_10) & "</AnnualPremium_6_10>")
            xmlCombo.Append("<Age>" & EbiInput.Age.ToString & "</Age>")
            xmlCombo.Append("<SpouseAge>" & EbiInput.SpouseAge.ToString & "</SpouseAge>")
            ' The same EbiInput.AnnualPremium is written twice: rounded here and unrounded in
            ' PremiumInstallmentWithTax.
            xmlCombo.Append("<TotalFirstPremiumwithTax>" & Math.Round(EbiInput.AnnualPremium).ToString & "</TotalFirstPremiumwithTax>")
            xmlCombo.Append("<PremiumInstallmentWithTax>" & Convert.ToString(EbiInput.AnnualPremium) & "</PremiumInstallmentWithTax>")
            ' The tax and cess are derived from the modal premium through GetServiceTax_Trad and
            ' GetEducationCess_Trad rather than read from ebiIcareOutput.
            xmlCombo.Append("<ServiceTax>" & Math.Round(GetServiceTax_Trad(EbiInput.ModalPremium)).ToString & "</ServiceTax>")
            xmlCombo.Append("<EduCess>" & Math.Round(GetEducationCess_Trad(EbiInput.ModalPremium)).ToString & "</EduCess>")
            xmlCombo.Append("<TotalFirstPremium>" & Convert.ToString(EbiInput.SinglePremiumAmount) & "</TotalFirstPremium>")
            xmlCombo.Append("<TotalPremiumPayableSurvivor>" & Convert.ToString(TotalPremiumPayableSurvivor) & "</TotalPremiumPayableSurvivor>")
            xmlCombo.Append("<TotalReceiveSurvivor>" & Convert.ToString(TotalReceiveSurvivor) & "</TotalReceiveSurvivor>")
            xmlCombo.Append("<TotalPremiumPayable>" & Convert.ToString(TotalPremiumPayable) & "</TotalPremiumPayable>")
            xmlCombo.Append("<TotalReceive>" & Convert.ToString(TotalReceive) & "</TotalReceive>")

            xmlCombo.Append("<ProductType>Stories</ProductType>")
            xmlCombo.Append("<ProductName></ProductName>")
            xmlCombo.Append("<StoryCode>BF</StoryCode>")
            xmlCombo.Append("<StoryName>Northwind Life Family Income Solution – Moderate Solution</StoryName>")
            xmlCombo.Append("<ProductCode>U98</ProductCode>")
            xmlCombo.Append("<Term>" & EbiInput.Term.ToString & "</Term>")
            xmlCombo.Append("<GauaranteedDeathBenefit>" & Convert.ToString(Math.Round(BEOT_6)) & "</GauaranteedDeathBenefit>")
            xmlCombo.Append("<GauaranteedDeathAccidental>" & Convert.ToString(Math.Round(BEOT_6_10)) & "</GauaranteedDeathAccidental>")

            ' The lump sums are the final-year death benefits, and the survivor lump sums on the
            ' following lines are the final-year fund values. These are the same amounts that were
            ' fed into the annuity calls above.
            xmlCombo.Append("<LumptobePaid4>" & Convert.ToString(Math.Round(ebiOutputUlip(EbiInput.Term - 1).deathBenefit_Scene2).ToString) & "</LumptobePaid4>")
            xmlCombo.Append("<LumptobePaid8>" & Convert.ToString(Math.Round(ebiOutputUlip(EbiInput.Term - 1).deathBenefit_Scene1).ToString) & "</LumptobePaid8>")

            xmlCombo.Append("<LumptobePaid4Survivor>" & Convert.ToString(Math.Round(ebiOutputUlip(EbiInput.Term - 1).fundAtEnd_Scene2).ToString) & "</LumptobePaid4Survivor>")
            xmlCombo.Append("<LumptobePaid8Survivor>" & Convert.ToString(Math.Round(ebiOutputUlip(EbiInput.Term - 1).fundAtEnd_Scene1).ToString) & "</LumptobePaid8Survivor>")

            xmlCombo.Append("<AnnualIncome6>" & Math.Round(rec6).ToString & "</AnnualIncome6>")
            xmlCombo.Append("<AnnualIncome10>" & Math.Round(rec10).ToString & "</AnnualIncome10>")

            xmlCombo.Append("<AnnualIncome6Survivor>" & Math.Round(pay6).ToString & "</AnnualIncome6Survivor>")
            xmlCombo.Append("<AnnualIncome10Survivor>" & Math.Round(pay10).ToString & "</AnnualIncome10Survivor>")

            xmlCombo.Append("</ComboSummary>")
            ' The order of the report sections is fixed here: illustration rows, then both premium
            ' summaries, then the combo summary. All of them sit inside EBIResponse after the
            ' client fields.
            xmlRopCom.Append(xmlIllustration2)
            xmlRopCom.Append(xmlPrem_Sum)
            xmlRopCom.Append(xmlCombo)

            xmlSale.Append("<EBIResponse>")
            ' SecurityElement.Escape replaces the five XML special characters in the names, so
            ' they cannot break the element structure.
            xmlSale.Append("<FirstName>" & System.Security.SecurityElement.Escape(EbiInput.FirstName) & "</FirstName>")
            xmlSale.Append("<LastName>" & System.Security.SecurityElement.Escape(EbiInput.LastName) & "</LastName>")
            xmlSale.Append("<DateOfBirth>" + DateOfBirth + "</DateOfBirth>")
            xmlSale.Append("<Gender>" + Gender + "</Gender>")
            xmlSale.Append("<MaritalStatus>" + MaritalStatus + "</MaritalStatus>")
            xmlSale.Append("<Staff>" & Staff.ToString & "</Staff>")
            xmlSale.Append("<Age>" & EbiInput.Age.ToString & "</Age>")
            ' IIf returns an Object, so the "1" or "0" flag is joined with + onto the surrounding
            ' strings.
            xmlSale.Append("<ServiceTaxNotApplicable>" + IIf(EbiInput.ServiceTaxNotApplicable, "1", "0") + "</ServiceTaxNotApplicable>")
            xmlSale.Append("<AgeProof>" & AgeProof.ToString.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;") & "</AgeProof>")
            xmlSale.Append(xmlRopCom)
            ' The response always ends with a success code. A failure anywhere earlier skips
            ' straight to the Catch instead of writing an error code.
            xmlSale.Append("<ErrorCode>E00</ErrorCode><ErrorMessage>Success</ErrorMessage>")
            xmlSale.Append("</EBIResponse>")

            Dim ds As DataSet
            ' create_dataSet receives the whole builder, and CreatePDF returns a file path. The
            ' file is opened with the system's default handler only if it exists at that path, so
            ' an empty or wrong path opens nothing.
            ds = create_dataSet(xmlSale)
            Dim strAbsoluteVirtualdPath As String
            strAbsoluteVirtualdPath = CreatePDF(ds, EbiInput)
            If (File.Exists(strAbsoluteVirtualdPath)) Then
                System.Diagnostics.Process.Start(strAbsoluteVirtualdPath)
            End If

        Catch ex As Exception
            ' Only the exception message is shown, and the method returns normally afterwards.
            MessageBox.Show(ex.Message)
        End Try
    End Sub


#End Region

End Class
