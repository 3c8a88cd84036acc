' Builds and displays a combined benefit illustration that pairs a unit-linked plan with a
' traditional plan. It first runs the unit-linked projection, then turns the final-year fund
' values and the third-year death benefits into annual annuity incomes. Next it converts the sales
' channel text to a numeric code and writes three XML blocks: a per-year illustration, two premium
' summaries and a combo summary. These blocks are wrapped with the customer details, parsed into a
' DataSet and rendered to a PDF with iTextSharp, which is then opened. The routine reads EbiInput,
' ebiInputUlip, ebiInputIA, ebiInput4, ebiOutput and several form controls without checking them,
' so those must already be filled in before it is called.
Imports System.Text

Imports iTextSharp.text
Imports iTextSharp.text.pdf

Imports System.IO
Imports System.Diagnostics

Partial Public Class FamilyIncomeSolution2Aggressive
    Inherits Product

    ''' <summary>
    ''' Runs as one unit inside a single Try block. Any failure in the projection, in parsing the
    ''' form inputs or in building the PDF stops the whole routine, and only the exception message
    ''' is shown.
    ''' </summary>
    Private Sub EBI_Generate_Scenario_WB()

        ' The two names differ only in letter case, and Visual Basic is case-insensitive. They are
        ' still written this way here, so any edit touching them must be checked to see that it
        ' compiles and keeps the two scenario values apart.
        Dim DeathBeniftITRBG As Double, deathBenefitITRBG As Double
        Dim _FundValue10_combo As Double, _FundValue4_combo As Double
        Dim ds As DataSet
        Dim _etiiaAnnuiyIA4, _etiiaAnnuiyIA8 As Double
        Dim tiia4 As Double, tiia8 As Double
        Dim objTradEbiInput7 As TradInputParameter
        Try
            ds = New DataSet

            Dim sb_UlipSummary As New System.Text.StringBuilder
            Dim sb_ProductSummary As New System.Text.StringBuilder
            Dim sb_StorySummary As System.Text.StringBuilder
            Dim sb_Response As New System.Text.StringBuilder
            Dim sb_Illustration As New System.Text.StringBuilder
            Dim sb_ComboSummary As New System.Text.StringBuilder
            ' Declaring with an upper bound of Term - 1 gives exactly Term elements, one per
            ' policy year. For example, a 10-year term gives indices 0 to 9.
            Dim arr_tpOptUB(EbiInput.Term - 1) As Double
            Dim arr_tpOptU_etiu(EbiInput.Term - 1) As Double
            ' Every year's entry in both arrays is set to zero before they are passed to the
            ' projection below.
            For counter As Integer = 0 To EbiInput.Term - 1
                arr_tpOptUB(counter) = 0
                arr_tpOptU_etiu(counter) = 0
            Next
            Dim objULIPCalculation As ULIPCalculation
            objULIPCalculation = New ULIPCalculation
            ' The array allocated here is replaced by the one generateEBIULIP returns. Later code
            ' indexes that result at 0, 2 and Term - 1, so it must hold at least three entries and
            ' at least Term entries.
            Dim objUlipOutput8(EbiInput.Term - 1) As TraditionalOutputParameters
            objUlipOutput8 = objULIPCalculation.generateEBIULIP("WB2", ebiInputUlip, 8, 4, arr_tpOptUB, arr_tpOptU_etiu)

            Dim _tiua6, _tiua8, _tiua4, _tiua10 As Double

            Dim objAnnuity As Annuity = New Annuity

            ' Copied before the spouse branch, because the unmarried path derives the spouse birth
            ' date from EbiInput.DateOfBirth.
            EbiInput.DateOfBirth = DateOfBirth


            ' For married applicants the spouse data comes from the form. Convert.ToInt64 and
            ' Integer.Parse throw on blank or non-numeric text, and New Date throws on an
            ' impossible day; any of these ends the routine in the Catch.
            If UCase(MaritalStatus) = "MARRIED" Then
                intSpouseAge = Convert.ToInt64(txtPODSpouseAge.Text)
                EbiInput.SpouseAge = intSpouseAge
                ' The date is built from its year, month and day parts.
                EbiInput.SpouseBirthDate = New Date(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text), Integer.Parse(cmbPODSPDay.Text))
            Else
                ' For unmarried applicants a spouse five years apart is assumed. A 30-year-old
                ' female gets a spouse age of 35 and a birth date five years earlier. A
                ' 30-year-old male gets 25 and a birth date five years later.
                If Gender.ToUpper = "FEMALE" Then
                    intSpouseAge = Age + 5
                    EbiInput.SpouseBirthDate = EbiInput.DateOfBirth.AddYears(-5)
                Else
                    intSpouseAge = Age - 5
                    EbiInput.SpouseBirthDate = EbiInput.DateOfBirth.AddYears(5)
                End If
                EbiInput.SpouseAge = intSpouseAge
            End If
            ' Set before the annuity calls, which all receive this frequency text as their third
            ' argument.
            ebiInputIA.PremiumPaymentFrequencyDesc = "Yearly"
            ' Index Term - 1 is the final projection year. Scene2 feeds the "4"-named value and
            ' Scene1 the "10"-named value.
            _FundValue4_combo = objUlipOutput8(EbiInput.Term - 1).fundAtEnd_Scene2
            _FundValue10_combo = objUlipOutput8(EbiInput.Term - 1).fundAtEnd_Scene1
            ' The Scene1 final fund value goes into _etiiaAnnuiyIA4, and the Scene2 value into
            ' tiia4. Both calls use the full term and the same trailing arguments (4, 0).
            _etiiaAnnuiyIA4 = objAnnuity.calculateAnnuity(_FundValue10_combo, 0, ebiInputIA.PremiumPaymentFrequencyDesc, EbiInput.Term, EbiInput, 4, 0)
            tiia4 = objAnnuity.calculateAnnuity(_FundValue4_combo, 0, ebiInputIA.PremiumPaymentFrequencyDesc, EbiInput.Term, EbiInput, 4, 0)
            ' Age 45 and its matching birth date are set on the object returned by Copy rather
            ' than on EbiInput, so the annuities priced from the death benefits use these
            ' settings.
            objTradEbiInput7 = EbiInput.Copy()
            objTradEbiInput7.Age = 45
            objTradEbiInput7.DateOfBirth = calcDOB(45)
            ' Index 2 is the third projection year. Its death benefit in each scenario is the
            ' amount priced into an annuity below, using term 0 and the argument 1.
            DeathBeniftITRBG = objUlipOutput8(2).deathBenefit_Scene2
            deathBenefitITRBG = objUlipOutput8(2).deathBenefit_Scene1
            _etiiaAnnuiyIA8 = objAnnuity.calculateAnnuity(deathBenefitITRBG, 0, ebiInputIA.PremiumPaymentFrequencyDesc, 0, objTradEbiInput7, 1, 0)
            tiia8 = objAnnuity.calculateAnnuity(DeathBeniftITRBG, 0, ebiInputIA.PremiumPaymentFrequencyDesc, 0, objTradEbiInput7, 1, 0)

            ' These aliases feed the annuity tags repeated in every illustration row. Annuity8
            ' takes _tiua4, Annuity8Survivor takes _tiua6, Annuity4 takes _tiua10 and
            ' Annuity4Survivor takes _tiua8.
            _tiua6 = _etiiaAnnuiyIA4
            _tiua8 = tiia4
            _tiua4 = _etiiaAnnuiyIA8
            _tiua10 = tiia8

            ' The Contains tests run in order and the first match wins, so order matters. Text
            ' containing both "CA" and "BROKER" becomes "2", because the "CA" test comes first.
            ' Text that matches none of the tests is left as it was.
            If EbiInput.salesChannel.ToUpper().Contains("AGENCY") Then
                EbiInput.salesChannel = "1"
            ElseIf EbiInput.salesChannel.ToUpper().Contains("OBTERO") And EbiInput.salesChannel.ToUpper().Contains("BANK") Then
                EbiInput.salesChannel = "3"
            ElseIf EbiInput.salesChannel.ToUpper().Contains("OBTERO") And EbiInput.salesChannel.ToUpper().Contains("SECURITIES") Then
                EbiInput.salesChannel = "4"
            ElseIf EbiInput.salesChannel.ToUpper().Contains("BLUECHIP") Then
                EbiInput.salesChannel = "5"
            ElseIf EbiInput.salesChannel.ToUpper().Contains("BAJAJ") Then
                EbiInput.salesChannel = "7"
            ElseIf EbiInput.salesChannel.ToUpper().Contains("CA") Then
                EbiInput.salesChannel = "2"
            ElseIf EbiInput.salesChannel.ToUpper().Contains("BROKER") Then
                EbiInput.salesChannel = "6"
            ElseIf EbiInput.salesChannel.ToUpper().Contains("PROP") Then
                EbiInput.salesChannel = "8"
            End If

            'UlipSummary
            Dim totalpremium As Double()
            ' Starts a fresh builder. The unit-linked summary goes in first, followed by the
            ' traditional summary in the same builder.
            sb_ProductSummary = New System.Text.StringBuilder
            sb_ProductSummary.Append("<PremiumSummary2>")
            sb_ProductSummary.Append("<ProductType>ULIP</ProductType>")
            sb_ProductSummary.Append(" <ProductName>WealthBuilderII </ProductName>")
            sb_ProductSummary.Append(" <ProductCode>UA6</ProductCode>")

            sb_ProductSummary.Append("<StoryCode>BT</StoryCode>")
            sb_ProductSummary.Append("<StoryName>OBTERO Prudential Family Income Solution II – Aggressive Solution </StoryName>")

            ' Math.Round with no mode rounds halves to the nearest even number. A premium of
            ' 2500.5 prints as 2500, and 2501.5 prints as 2502.
            sb_ProductSummary.Append("<ModalPremium>" & Math.Round(ebiInputUlip.ModalPremium).ToString() & "</ModalPremium>")
            sb_ProductSummary.Append("<AnnualPremium>" & Math.Round(objUlipOutput8(0).annualisedPremium_Scene1).ToString() & "</AnnualPremium>")
            sb_ProductSummary.Append("<ModeofPayment>" & ebiInputUlip.PremiumPaymentFrequencyDesc & "</ModeofPayment>")
            ' CDec converts the term to Decimal so that the Decimal overload of Math.Round is
            ' used. A whole-number term prints unchanged.
            sb_ProductSummary.Append("<Term>" & Math.Round(CDec(ebiInputUlip.Term)).ToString() & "</Term>")
            sb_ProductSummary.Append("<DeathBenefit>" & ebiInputUlip.DeathBenefit & "</DeathBenefit>")
            sb_ProductSummary.Append("<PremiumPaymentTerm>" & ebiInputUlip.PremiumPaymentTerm.ToString() & "</PremiumPaymentTerm>")
            sb_ProductSummary.Append("<SalesChannel>" & EbiInput.salesChannel.ToString() & "</SalesChannel>")
            sb_ProductSummary.Append("<PortfolioStrategy>Fixed</PortfolioStrategy>")
            ' Both yields are taken from the final projection year and written without rounding,
            ' in the current culture's number format.
            sb_ProductSummary.Append("<Yield6>" & objUlipOutput8(ebiInputUlip.Term - 1).annualIRR6.ToString() & "</Yield6>")
            sb_ProductSummary.Append("<Yield10>" & objUlipOutput8(ebiInputUlip.Term - 1).annualIRR10.ToString() & "</Yield10>")
            sb_ProductSummary.Append("<FundAllocations>")
            sb_ProductSummary.Append("<Fund>")

            sb_ProductSummary.Append("<Name>MAXIMISER V Fund</Name>")
            ' Each allocation is a fraction scaled to a percentage. A value of 0.25 prints as 25.
            sb_ProductSummary.Append("<Value>" & (ebiInputUlip.MaximizerPCT * 100).ToString() & "</Value>")

            sb_ProductSummary.Append("</Fund>")
            sb_ProductSummary.Append("<Fund>")
            sb_ProductSummary.Append("<Name>BLUECHIP Fund</Name>")
            sb_ProductSummary.Append("<Value>" & (ebiInputUlip.BluechipPCT * 100).ToString() & "</Value>")
            sb_ProductSummary.Append("</Fund>")

            sb_ProductSummary.Append("<Fund>")
            sb_ProductSummary.Append("<Name>MONEY MARKET Fund</Name>")
            sb_ProductSummary.Append("<Value>" & (ebiInputUlip.MoneyMarketPCT * 100).ToString() & "</Value>")
            sb_ProductSummary.Append("</Fund>")

            sb_ProductSummary.Append("<Fund>")
            sb_ProductSummary.Append("<Name>MULTI CAP BALANCED Fund</Name>")
            sb_ProductSummary.Append("<Value>" & (ebiInputUlip.MultiCapBalPCT * 100).ToString() & "</Value>")
            sb_ProductSummary.Append("</Fund>")

            sb_ProductSummary.Append("<Fund>")
            sb_ProductSummary.Append("<Name>MULTI CAP GROWTH Fund</Name>")
            sb_ProductSummary.Append("<Value>" & (ebiInputUlip.MultiCapGrowthPCT * 100).ToString() & "</Value>")
            sb_ProductSummary.Append("</Fund>")

            sb_ProductSummary.Append("<Fund>")
            sb_ProductSummary.Append("<Name>OPPORTUNITIES Fund</Name>")
            sb_ProductSummary.Append("<Value>" & (ebiInputUlip.OpportunityPCT * 100).ToString() & "</Value>")
            sb_ProductSummary.Append("</Fund>")

            sb_ProductSummary.Append("<Fund>")
            sb_ProductSummary.Append("<Name>INCOME Fund</Name>")
            sb_ProductSummary.Append("<Value>" & (ebiInputUlip.IncomePCT * 100).ToString() & "</Value>")
            sb_ProductSummary.Append("</Fund>")
            sb_ProductSummary.Append("</FundAllocations>")
            sb_ProductSummary.Append("<TargetFundATP>" & CmbAtpFund.Text & "</TargetFundATP>")
            ' IIf evaluates both branches and returns an Object, so CmbTransferMonth.Text is read
            ' even when the checkbox is ticked. The tag holds 0 when RdbFundAllc is checked and
            ' the selected month text otherwise.
            sb_ProductSummary.Append("<ATPTransferDate>" & IIf(Me.RdbFundAllc.Checked = True, 0, CmbTransferMonth.Text) & "</ATPTransferDate>")

            ' The returned array is read by position: 0 base premium, 1 annual premium with tax, 2
            ' installment, 3 first premium. Index 3 is written to both the TotalFirstPremium and
            ' PremiumInstallmentWithTax tags.
            totalpremium = CalculateTotalfirstPremium(ebiInputUlip)
            sb_ProductSummary.Append("<AnnualPremiumWithTax>" & Convert.ToString(totalpremium(1)) & "</AnnualPremiumWithTax>")


            sb_ProductSummary.Append("<BasePremium>" & Convert.ToString(totalpremium(0)) & "</BasePremium>")
            sb_ProductSummary.Append("<PremiumInstallment>" & Convert.ToString(totalpremium(2)) & "</PremiumInstallment>")
            sb_ProductSummary.Append("<TotalFirstPremium>" & Convert.ToString(totalpremium(3)) & "</TotalFirstPremium>")
            sb_ProductSummary.Append("<PremiumInstallmentWithTax>" & Convert.ToString(totalpremium(3)) & "</PremiumInstallmentWithTax>")


            sb_ProductSummary.Append("</PremiumSummary2>")



            'Trad . Product Summary
            sb_ProductSummary.Append("<PremiumSummary1>")
            sb_ProductSummary.Append("<ProductType>TRADITIONAL</ProductType>")
            sb_ProductSummary.Append("<ProductName>iCareII</ProductName>")

            sb_ProductSummary.Append("<StoryCode>BT</StoryCode>")
            sb_ProductSummary.Append("<StoryName>OBTERO Prudential Family Income Solution II – Aggressive Solution </StoryName>")


            sb_ProductSummary.Append("<ProductCode>T38</ProductCode>")

            ' The traditional-plan figures come from ebiOutput, while the term, premium payment
            ' term, sales channel and ADBR sum assured come from ebiInput4.
            sb_ProductSummary.Append("<ModalPremium>" & Math.Round(ebiOutput.BasePremium).ToString() & "</ModalPremium>")

            sb_ProductSummary.Append("<ModalPremiumWithTax>" & Math.Round(ebiOutput.BasePremium_US).ToString() & "</ModalPremiumWithTax>")
            sb_ProductSummary.Append("<AnnualPremium>" & Math.Round(ebiOutput.AnnualPremium).ToString() & "</AnnualPremium>")
            sb_ProductSummary.Append("<AnnualPremiumWithTax>" & Math.Round(ebiOutput.AnnualPremiumWithTax).ToString() & "</AnnualPremiumWithTax>")

            sb_ProductSummary.Append("<ModeofPayment>" & EbiInput.PremiumPaymentFrequencyDesc & "</ModeofPayment>")
            sb_ProductSummary.Append("<SumAssured>" & Math.Round(ebiOutput.DeathBenefit).ToString() & "</SumAssured>")

            ' The same rounded death benefit is written to both SumAssured and DeathBenefit.
            sb_ProductSummary.Append("<DeathBenefit>" & Math.Round(ebiOutput.DeathBenefit).ToString() & "</DeathBenefit>")
            sb_ProductSummary.Append("<ADBRSA>" & Math.Round(ebiInput4.ADBRSumAssured).ToString() & "</ADBRSA>")
            sb_ProductSummary.Append("<PremiumPaymentTerm>" & ebiInput4.PremiumPaymentTerm.ToString() & "</PremiumPaymentTerm>")
            sb_ProductSummary.Append("<Term>" & ebiInput4.Term & "</Term>")
            sb_ProductSummary.Append("<ServiceTax>" & Math.Round(ebiOutput.ServiceTax).ToString() & "</ServiceTax>")
            sb_ProductSummary.Append("<EduCess>" & Math.Round(ebiOutput.EducationCess).ToString() & "</EduCess>")
            sb_ProductSummary.Append("<PremiumInstallment>" & Convert.ToString(Math.Round(ebiOutput.TotalFirstPremium)) & "</PremiumInstallment>")

            sb_ProductSummary.Append("<ServiceTax_2>" & Math.Round(ebiOutput.ServiceTax_US).ToString() & "</ServiceTax_2>")
            sb_ProductSummary.Append("<EduCess_2>" & Math.Round(ebiOutput.EducationCess_US).ToString() & "</EduCess_2>")

            ' Unlike the unit-linked summary, this reads ebiInput4's channel, which the mapping
            ' above does not convert.
            sb_ProductSummary.Append("<SalesChannel>" & ebiInput4.salesChannel.ToString() & "</SalesChannel>")

            sb_ProductSummary.Append("</PremiumSummary1>")

            sb_StorySummary = New System.Text.StringBuilder

            sb_Illustration.Append("<Illustration2>")

            ' Writes one InvestmentReturn2 element per projection year, in the order of the
            ' returned array.
            For Each objUlipOutput4 As TraditionalOutputParameters In objUlipOutput8
                sb_Illustration.Append("<InvestmentReturn2>")
                sb_Illustration.Append("<Year>" & objUlipOutput4.Year.ToString() & "</Year>")
                sb_Illustration.Append("<Age>" & objUlipOutput4.Age.ToString() & "</Age>")
                sb_Illustration.Append("<AnnualPremium>" & objUlipOutput4.annualisedPremium_Scene1.ToString() & "</AnnualPremium>")
                sb_Illustration.Append("<PremiumAllocationCharge>" & Math.Round(objUlipOutput4.premiumAllocationCharge_Scene2).ToString() & "</PremiumAllocationCharge>")
                sb_Illustration.Append("<PolicyAdminCharge>" & Math.Round(objUlipOutput4.polAdminChargeYearly_Scene2).ToString() & "</PolicyAdminCharge>")
                sb_Illustration.Append("<AmountForInvestment>" & Math.Round(objUlipOutput4.amtAvailableForInvestment_Scene1).ToString() & "</AmountForInvestment>")
                ' Top-up is always written as 0.
                sb_Illustration.Append("<Topup>" & Math.Round(CDec(0.0)).ToString() & "</Topup>")


                sb_Illustration.Append("<Commission>" & Math.Round(objUlipOutput4.commisionBrokerage_Scene1).ToString() & "</Commission>")
                sb_Illustration.Append("<MortalityCharge6>" & Math.Round(objUlipOutput4.mortalityCharge_Scene2).ToString() & "</MortalityCharge6>")
                sb_Illustration.Append("<ServiceTax6>" & Math.Round(objUlipOutput4.serviceTaxYearly_Scene2).ToString() & "</ServiceTax6>")
                sb_Illustration.Append("<GuaranteeCharge6>" & Math.Round(objUlipOutput4.totalGCYearly_Scene2).ToString() & "</GuaranteeCharge6>")
                ' For these fields a minus sign is replaced by "F", so -1500 is written as
                ' "F1500". The fields without Replace keep the minus sign.
                sb_Illustration.Append("<FMC6>" & Replace(Math.Round(objUlipOutput4.totalFMCYearly_Scene2).ToString(), "-", "F") & "</FMC6>")
                sb_Illustration.Append("<FundBeforeFMC6>" & Replace(Math.Round(objUlipOutput4.fundBeforeFMC_Scene2).ToString(), "-", "F") & "</FundBeforeFMC6>")
                sb_Illustration.Append("<TotalCharge6>" & Math.Round(objUlipOutput4.otherCharges_Scene2).ToString() & "</TotalCharge6>")
                sb_Illustration.Append("<FundValue6>" & Replace(Math.Round(objUlipOutput4.fundAtEnd_Scene2).ToString(), "-", "F") & "</FundValue6>")
                sb_Illustration.Append("<ATF6>" & Replace(Math.Round(objUlipOutput4.loyaltyAdditionYearly_Scene2).ToString(), "-", "F") & "</ATF6>")
                sb_Illustration.Append("<SurrenderValue6>" & Math.Round(objUlipOutput4.surrenderValue_Scene2).ToString() & "</SurrenderValue6>")
                sb_Illustration.Append("<DeathBenefit6>" & Math.Round(objUlipOutput4.deathBenefit_Scene2).ToString() & "</DeathBenefit6>")
                sb_Illustration.Append("<MortalityCharge10>" & Math.Round(objUlipOutput4.mortalityCharge_Scene1).ToString() & "</MortalityCharge10>")
                sb_Illustration.Append("<ServiceTax10>" & Math.Round(objUlipOutput4.serviceTaxYearly_Scene1).ToString() & "</ServiceTax10>")
                sb_Illustration.Append("<GuaranteeCharge10>" & Math.Round(objUlipOutput4.totalGCYearly_Scene1).ToString() & "</GuaranteeCharge10>")
                sb_Illustration.Append("<FMC10>" & Replace(Math.Round(objUlipOutput4.totalFMCYearly_Scene1).ToString(), "-", "F") & "</FMC10>")
                sb_Illustration.Append("<FundBeforeFMC10>" & Replace(Math.Round(objUlipOutput4.fundBeforeFMC_Scene1).ToString(), "-", "F") & "</FundBeforeFMC10>")
                sb_Illustration.Append("<TotalCharge10>" & Math.Round(objUlipOutput4.otherCharges_Scene1).ToString() & "</TotalCharge10>")
                sb_Illustration.Append("<FundValue10>" & Replace(Math.Round(objUlipOutput4.fundAtEnd_Scene1).ToString(), "-", "F") & "</FundValue10>")
                sb_Illustration.Append("<ATF10>" & Replace(Math.Round(objUlipOutput4.loyaltyAdditionYearly_Scene1).ToString(), "-", "F") & "</ATF10>")
                sb_Illustration.Append("<SurrenderValue10>" & Replace(Math.Round(objUlipOutput4.surrenderValue_Scene1).ToString(), "-", "F") & "</SurrenderValue10>")
                sb_Illustration.Append("<DeathBenefit10>" & Math.Round(objUlipOutput4.deathBenefit_Scene1).ToString() & "</DeathBenefit10>")
                sb_Illustration.Append("<WealthBooster10>" & Replace(Math.Round(objUlipOutput4.wealthBoosterYearly_Scene1).ToString(), "-", "F") & "</WealthBooster10>")
                sb_Illustration.Append("<WealthBooster6>" & Replace(Math.Round(objUlipOutput4.wealthBoosterYearly_Scene2).ToString(), "-", "F") & "</WealthBooster6>")
                ' The four annuity values are fixed for the whole illustration, so every yearly
                ' row repeats the same numbers.
                sb_Illustration.Append("<Annuity8>" & Math.Round(_tiua4).ToString() & "</Annuity8>")
                sb_Illustration.Append("<Annuity8Survivor>" & Math.Round(_tiua6).ToString() & "</Annuity8Survivor>")
                sb_Illustration.Append("<Annuity4>" & Math.Round(_tiua10).ToString() & "</Annuity4>")
                sb_Illustration.Append("<Annuity4Survivor>" & Math.Round(_tiua8).ToString() & "</Annuity4Survivor>")

                sb_Illustration.Append("</InvestmentReturn2>")
            Next
            sb_Illustration.Append("</Illustration2>")
            ' The same illustration builder is also appended to sb_UlipSummary further down.
            sb_StorySummary.Append(sb_Illustration)
            'Combo Summary 
            Dim _LumpSum4_combo As Double, _LumpSum8_combo As Double
            Dim _LumpSum4Survivor_combo As Double, _LumpSum8Survivor_combo As Double
            ' The third-year death benefits are used as the lump sums, and the final-year fund
            ' values as the survivor lump sums.
            _LumpSum4_combo = objUlipOutput8(2).deathBenefit_Scene2
            _LumpSum8_combo = objUlipOutput8(2).deathBenefit_Scene1

            _LumpSum4Survivor_combo = objUlipOutput8(EbiInput.Term - 1).fundAtEnd_Scene2
            _LumpSum8Survivor_combo = objUlipOutput8(EbiInput.Term - 1).fundAtEnd_Scene1

            Dim IA10DB_Annual As Double
            Dim IA4DB_Annual As Double
            ' The year-1 Scene1 death benefit is added to the traditional death benefit, and the
            ' accidental variant adds ADBRSA on top. For example, 500000 + 1000000 gives 1500000,
            ' and with an ADBRSA of 200000 the accidental figure is 1700000.
            IA10DB_Annual = objUlipOutput8(0).deathBenefit_Scene1 + ebiOutput.DeathBenefit
            IA4DB_Annual = objUlipOutput8(0).deathBenefit_Scene1 + ebiOutput.DeathBenefit + ebiOutput.ADBRSA

            ' Annualises the modal premium. A quarterly premium of 5000 gives 20000 and a monthly
            ' premium of 1000 gives 12000. A frequency text not listed here leaves AnnPremium at
            ' its previous value.
            Select Case Me.EbiInput.PremiumPaymentFrequencyDesc.ToUpper

                Case "ANNUAL", "YEARLY"
                    Me.EbiInput.AnnPremium = Me.EbiInput.ModalPremium
                Case "HALF-YEARLY", "HALF YEARLY"
                    Me.EbiInput.AnnPremium = Me.EbiInput.ModalPremium * 2.0
                Case "QUARTERLY"
                    Me.EbiInput.AnnPremium = Me.EbiInput.ModalPremium * 4.0
                Case "MONTHLY-CASH/CHEQUE", "MONTHLY", "MONTHLY-ECS", "MONTHLY-CC", "MONTHLY-PDC", "MONTHLY-DD", "MONTHLY-CASH/CHQ", "MONTHLY-CC/PDC/DD", "MONTHLY-CASH", "MONTHLY-CHEQUE", "MONTHLY-CREDIT CARD", "MONTHLY-DEMAND DRAFT", "MONTHLY-DIRECT DEBIT"
                    Me.EbiInput.AnnPremium = Me.EbiInput.ModalPremium * 12.0
            End Select

            Dim _IAbasicDB4_combo As Double = 0
            Dim _lumptobePaid4_combo As Double = 0
            Dim _IAbasicDB10_combo As Double = 0
            Dim _lumptobePaid10_combo As Double = 0
            ' Rounded third-year death benefits. These are the values written into the
            ' AnnualPremium_1_5 and AnnualPremium_6_10 tags below.
            _IAbasicDB10_combo = Math.Round(objUlipOutput8(2).deathBenefit_Scene1)
            _IAbasicDB4_combo = Math.Round(objUlipOutput8(2).deathBenefit_Scene2)
            ' The survivor total is the annual premium multiplied by the full term, for example
            ' 20000 × 10 = 200000. The other total always uses 3 years, for example 20000 × 3 =
            ' 60000.
            _lumptobePaid10_combo = EbiInput.AnnPremium * EbiInput.Term
            _lumptobePaid4_combo = EbiInput.AnnPremium * 3
            Dim Tpopt8_payment_combo As Double = 0
            Dim Tpopt8_income_combo As Double = 0
            ' The survivor total adds the final-fund annuity multiplied by (70 − age) to the final
            ' Scene1 fund value. For example, age 35 with an annuity of 12000 and a fund of 400000
            ' gives 12000 × 35 + 400000 = 820000. A negative multiplier results if the age is
            ' above 70.
            Tpopt8_payment_combo = Math.Round((_etiiaAnnuiyIA4 * (70 - (EbiInput.Age))) + _LumpSum8Survivor_combo)
            ' The death-case total is ADBRSA plus the rounded third-year Scene1 death benefit plus
            ' 30 times the annuity priced from that benefit. For example, 200000 + 500000 + 30 ×
            ' 25000 = 1450000.
            Tpopt8_income_combo = Math.Round(ebiOutput.ADBRSA + _IAbasicDB10_combo + (_etiiaAnnuiyIA8 * 30))

            sb_ComboSummary.Append("<ComboSummary>")
            sb_ComboSummary.Append("<PremiumPaymentTerm>" & EbiInput.PremiumPaymentTerm.ToString() & "</PremiumPaymentTerm>")

            sb_ComboSummary.Append("<ModeOfPayment>" & EbiInput.PremiumPaymentFrequencyDesc & "</ModeOfPayment>")
            sb_ComboSummary.Append("<AnnualPremium_1_5>" & Convert.ToString(_IAbasicDB10_combo) & "</AnnualPremium_1_5>")
            sb_ComboSummary.Append("<AnnualPremium_6_10>" & Convert.ToString(_IAbasicDB4_combo) & "</AnnualPremium_6_10>")
            sb_ComboSummary.Append("<Age>" & EbiInput.Age.ToString() & "</Age>")
            sb_ComboSummary.Append("<SpouseAge>" & EbiInput.SpouseAge.ToString() & "</SpouseAge>")


            ' Both tags receive the annualised premium computed above, not a separately taxed
            ' figure.
            sb_ComboSummary.Append("<TotalFirstPremiumwithTax>" & Convert.ToString(EbiInput.AnnPremium).ToString() & "</TotalFirstPremiumwithTax>")
            sb_ComboSummary.Append("<PremiumInstallmentWithTax>" & Convert.ToString(EbiInput.AnnPremium) & "</PremiumInstallmentWithTax>")

            ' Tax and cess are computed from the modal premium, not from the annualised one.
            sb_ComboSummary.Append("<ServiceTax>" & Math.Round(GetServiceTax_Trad(EbiInput.ModalPremium)).ToString() & "</ServiceTax>")
            sb_ComboSummary.Append("<EduCess>" & Math.Round(GetEducationCess_Trad(EbiInput.ModalPremium)).ToString() & "</EduCess>")

            sb_ComboSummary.Append("<TotalPremiumPayableSurvivor>" & Convert.ToString(_lumptobePaid10_combo) & "</TotalPremiumPayableSurvivor>")
            sb_ComboSummary.Append("<TotalReceiveSurvivor>" & Convert.ToString(Tpopt8_payment_combo) & "</TotalReceiveSurvivor>")
            sb_ComboSummary.Append("<TotalPremiumPayable>" & Convert.ToString(_lumptobePaid4_combo) & "</TotalPremiumPayable>")
            sb_ComboSummary.Append("<TotalReceive>" & Convert.ToString(Tpopt8_income_combo) & "</TotalReceive>")
            ' Written as it stands from EbiInput, with no rounding.
            sb_ComboSummary.Append("<TotalFirstPremium>" & Convert.ToString((EbiInput.SinglePremiumAmount)) & "</TotalFirstPremium>")
            sb_ComboSummary.Append("<ProductType>Stories</ProductType>")
            sb_ComboSummary.Append("<ProductName></ProductName>")

            sb_ComboSummary.Append("<StoryCode>BT</StoryCode>")
            sb_ComboSummary.Append("<StoryName>OBTERO Prudential Family Income Solution II – Aggressive Solution</StoryName>")

            sb_ComboSummary.Append("<ProductCode>UA6</ProductCode>")

            sb_ComboSummary.Append("<Term>" & EbiInput.Term.ToString() & "</Term>")
            sb_ComboSummary.Append("<GauaranteedDeathBenefit>" & Convert.ToString(Math.Round(IA10DB_Annual)) & "</GauaranteedDeathBenefit>")
            sb_ComboSummary.Append("<GauaranteedDeathAccidental>" & Convert.ToString(Math.Round(IA4DB_Annual)) & "</GauaranteedDeathAccidental>")

            sb_ComboSummary.Append("<LumptobePaid4>" & Convert.ToString(Math.Round(_LumpSum4_combo).ToString()) & "</LumptobePaid4>")
            sb_ComboSummary.Append("<LumptobePaid8>" & Convert.ToString(Math.Round(_LumpSum8_combo).ToString()) & "</LumptobePaid8>")
            sb_ComboSummary.Append("<LumptobePaid4Survivor>" & Convert.ToString(Math.Round(_LumpSum4Survivor_combo).ToString()) & "</LumptobePaid4Survivor>")
            sb_ComboSummary.Append("<LumptobePaid8Survivor>" & Convert.ToString(Math.Round(_LumpSum8Survivor_combo).ToString()) & "</LumptobePaid8Survivor>")

            ' The income tags cross-reference the annuities. AnnualIncome6 is tiia8 (Scene2 death
            ' benefit) and AnnualIncome10 is _etiiaAnnuiyIA8 (Scene1 death benefit). The survivor
            ' tags use tiia4 (Scene2 fund) and _etiiaAnnuiyIA4 (Scene1 fund).
            sb_ComboSummary.Append("<AnnualIncome6>" & Math.Round(tiia8).ToString() & "</AnnualIncome6>")
            sb_ComboSummary.Append("<AnnualIncome10>" & Math.Round(_etiiaAnnuiyIA8).ToString() & "</AnnualIncome10>")
            sb_ComboSummary.Append("<AnnualIncome6Survivor>" & Math.Round(tiia4).ToString() & "</AnnualIncome6Survivor>")
            sb_ComboSummary.Append("<AnnualIncome10Survivor>" & Math.Round(_etiiaAnnuiyIA4).ToString() & "</AnnualIncome10Survivor>")
            sb_ComboSummary.Append("</ComboSummary>")

            Dim filename As String


            ' Fixes the order of the child blocks: illustration, then both premium summaries, then
            ' the combo summary. The DataSet built below is read from this XML.
            sb_UlipSummary.Append(sb_Illustration)
            sb_UlipSummary.Append(sb_ProductSummary)
            sb_UlipSummary.Append(sb_ComboSummary)
            sb_Response.Append("<EBIResponse>")


            ' SecurityElement.Escape replaces the XML special characters in the names so that the
            ' response stays well-formed.
            sb_Response.Append("<FirstName>" & System.Security.SecurityElement.Escape(EbiInput.FirstName) & "</FirstName>")
            sb_Response.Append("<LastName>" & System.Security.SecurityElement.Escape(EbiInput.LastName) & "</LastName>")
            ' These values are concatenated without escaping, so a "<" or "&" in them would make
            ' the XML that create_dataSet parses malformed.
            sb_Response.Append("<DateOfBirth>" + DateOfBirth + "</DateOfBirth>")
            sb_Response.Append("<Gender>" + Gender + "</Gender>")
            sb_Response.Append("<MaritalStatus>" + MaritalStatus + "</MaritalStatus>")
            sb_Response.Append("<Staff>" & Staff.ToString() & "</Staff>")
            sb_Response.Append("<Age>" & EbiInput.Age.ToString() & "</Age>")
            ' IIf returns an Object; the flag is written as "1" when tax does not apply and "0"
            ' otherwise.
            sb_Response.Append("<ServiceTaxNotApplicable>" + IIf(EbiInput.ServiceTaxNotApplicable = True, "1", "0") + "</ServiceTaxNotApplicable>")
            ' Only FirstName, LastName and AgeProof are entity-replaced before being placed in the XML.
            sb_Response.Append("<AgeProof>" & AgeProof.ToString().Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;") & "</AgeProof>")

            sb_Response.Append(sb_UlipSummary)

            ' The success code is added unconditionally, because any error path leaves through the
            ' Catch before this point.
            sb_Response.Append("<ErrorCode>E00</ErrorCode><ErrorMessage>Success</ErrorMessage>")
            sb_Response.Append("</EBIResponse>")

            ' The response XML is turned into a DataSet for the PDF builder. CreatePDF returns the
            ' path of the file it wrote.
            ds = create_dataSet(sb_Response)
            filename = CreatePDF(ds, EbiInput)

            ' Process.Start opens the file with whatever application the system associates with
            ' it. It is only called when the file actually exists on disk.
            If File.Exists(filename) Then
                Process.Start(filename)
            End If


        Catch ex As Exception
            ' Every exception from the whole routine is reduced to its message text in a dialog,
            ' and no PDF is opened.
            MessageBox.Show(ex.Message)
        End Try

    End Sub
End Class
