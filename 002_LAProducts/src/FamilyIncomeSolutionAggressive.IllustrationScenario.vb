' Builds the combined benefit illustration for a plan that pairs a unit-linked product with a
' traditional one, renders it as a PDF and opens it. The method runs the unit-linked projection
' once, turns its Scene1 and Scene2 results into annuity incomes, and writes three XML blocks: the
' yearly illustration, the two premium summaries and the combo summary. These blocks go inside an
' EBIResponse envelope, which is loaded into a DataSet and passed to CreatePDF. It reads
' class-level state (EbiInput, ebiInputUlip, ebiInputIA, ebiIcareOutput, ebiInput4 and form
' controls), so those must be filled before it runs. It also writes spouse and birth-date values
' back into EbiInput.
Imports LAProducts.Product
Imports System.IO
Imports System.Text
Imports System.Math

Partial Public Class FamilyIncomeSolutionAggressive
    Inherits Product

    ''' <summary>
    ''' Runs in a fixed order: projection, then spouse data, then annuities, then XML, then PDF. The
    ''' annuity calls read the spouse fields of EbiInput, so those fields must be set before the
    ''' calls. Any exception ends the run in the Catch block, so no PDF is produced.
    ''' </summary>
    Private Sub EBI_Generate_Scenario_WB() ''WB

        Dim AnnuityLT10 As Double, AnnuitySurvivor8 As Double, AnnuitySurvivorLT10 As Double, AnnuityNormal8 As Double
        Dim objAnnuity As Annuity
        Dim FundAtMatInd As Double, AnnuityNormal4 As Double, AnnuitySurvivor4 As Double, AnnuityNormal6 As Double, AnnuitySurvivor6 As Double
        Dim totAnnPremiumLT4 As Double, totAnnPremiumLT10 As Double, totAnnPremium4 As Double, totAnnPremium8 As Double, LumpsumPayout6 As Double, LumpsumPayout10 As Double
        Dim dsEBIWB As New DataSet()
        Dim deathBeneTA6 As Double, DeathBeneTA10 As Double
        Dim objULIPOutputs As TraditionalOutputParameters()
        Dim deathbeneWB6 As Double, FundAtMat6 As Double, DeathBeneWB10 As Double, FundAtMat10 As Double
        Dim strResponseEBIWB As String
        Dim totPremiumPayOut8 As Double, fMat10 As Double, totPremiumPayOut4 As Double, fMat6 As Double
        Dim sbEBIXML_WB As New StringBuilder()
        Dim sbEBIXML_Combo As New StringBuilder()
        Dim sbEBIXML_ComboUs As New StringBuilder()
        Dim sbEBIXML As New StringBuilder()
        Dim strProduct As String
        Dim sbEBIXML_total As New StringBuilder()
        Dim lpPayout10 As Double()
        Dim lpPayout6 As Double()
        Dim TotalReceive As Double, TotalReceiveSurvivor As Double
        Dim objULIP As ULIPCalculation
        Dim i As Integer
        Dim obj As TraditionalOutputParameters
        Try
            ' One slot per policy year, all zero, so the projection gets lump-sum payout arrays
            ' with nothing paid out in any year.
            lpPayout10 = New Double(EbiInput.Term - 1) {}
            lpPayout6 = New Double(EbiInput.Term - 1) {}
            For i = 0 To EbiInput.Term - 1
                lpPayout10(i) = 0
                lpPayout6(i) = 0
            Next

            objULIP = New ULIPCalculation()
            objULIPOutputs = New TraditionalOutputParameters(EbiInput.Term - 1) {}
            ' The returned array replaces the one allocated on the line above. Each element holds
            ' one year's figures for both scenarios: Scene1 fields are written to the "10" tags
            ' and Scene2 fields to the "6" tags.
            objULIPOutputs = objULIP.generateEBIULIP("WB2", ebiInputUlip, 8, 4, lpPayout10, lpPayout6)
            objAnnuity = New Annuity()

            ' CDate parses the DateOfBirth string under the current culture, so the same text can
            ' give a different date on a machine with another regional setting.
            EbiInput.DateOfBirth = CDate(DateOfBirth)

            If UCase(MaritalStatus) = "MARRIED" Then
                ' A non-numeric spouse age makes Convert.ToInt64 throw, and the Catch block turns
                ' that into a message box. intSpouseAge is a class field, so the value stays set
                ' after this method returns.
                intSpouseAge = Convert.ToInt64(txtPODSpouseAge.Text)
                EbiInput.SpouseAge = intSpouseAge
                ' The string is assembled as month/day/year and read by Date.Parse under the
                ' invariant culture.
                EbiInput.SpouseBirthDate = Date.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)
            Else
                ' When the status is not married, a spouse is assumed. For a female proposer the
                ' spouse is five years older; for any other gender value, five years younger. For
                ' example, a female aged 30 gets a spouse aged 35, whose birth date is five years
                ' before hers.
                If Gender.ToUpper() = "FEMALE" Then
                    intSpouseAge = Age + 5
                    EbiInput.SpouseBirthDate = EbiInput.DateOfBirth.AddYears(-5)
                Else
                    intSpouseAge = Age - 5
                    EbiInput.SpouseBirthDate = EbiInput.DateOfBirth.AddYears(5)
                End If
                EbiInput.SpouseAge = intSpouseAge
            End If
            ' The annuity calls below read this frequency, so every annuity here is computed as a
            ' yearly income.
            ebiInputIA.PremiumPaymentFrequencyDesc = "Yearly"

            ' These are the fund values at the end of the last policy year (index Term - 1). A
            ' Term of zero would make the index -1 and throw.
            fMat6 = objULIPOutputs(EbiInput.Term - 1).fundAtEnd_Scene2
            fMat10 = objULIPOutputs(EbiInput.Term - 1).fundAtEnd_Scene1
            ' Scene1 maturity fund becomes AnnuitySurvivor8 and Scene2 maturity fund becomes
            ' AnnuityNormal8. Both use the real EbiInput, including the spouse data set above,
            ' with the policy term and the arguments 4 and 0.
            AnnuitySurvivor8 = objAnnuity.calculateAnnuity(fMat10, 0,
                                                            ebiInputIA.PremiumPaymentFrequencyDesc, EbiInput.Term, EbiInput, 4, 0)
            AnnuityNormal8 = objAnnuity.calculateAnnuity(fMat6, 0,
                                                           ebiInputIA.PremiumPaymentFrequencyDesc, EbiInput.Term, EbiInput, 4, 0)
            ' The copy lets the lump-sum annuities use a fixed age of 45 and a fixed birth date
            ' without changing EbiInput, which is still needed for the XML below.
            Dim tmpEBIInput As TradInputParameter = EbiInput.Copy()
            tmpEBIInput.Age = 45
            tmpEBIInput.DateOfBirth = #1/1/1969#

            ' Index 2 is the third policy year, so the projection must return at least three rows.
            ' A shorter term throws here.
            totPremiumPayOut4 = objULIPOutputs(2).deathBenefit_Scene2
            totPremiumPayOut8 = objULIPOutputs(2).deathBenefit_Scene1

            ' Each year-three death benefit becomes an annuity on the fixed-age copy, with term 0
            ' and argument 1. Scene1 gives AnnuityLT10 and Scene2 gives AnnuitySurvivorLT10.
            AnnuityLT10 = objAnnuity.calculateAnnuity(totPremiumPayOut8, 0,
                                                         ebiInputIA.PremiumPaymentFrequencyDesc, 0, tmpEBIInput, 1, 0)
            AnnuitySurvivorLT10 = objAnnuity.calculateAnnuity(totPremiumPayOut4, 0,
                                                              ebiInputIA.PremiumPaymentFrequencyDesc, 0, tmpEBIInput, 1, 0)

            ' These assignments rename the four annuities for the illustration rows. Annuity8
            ' shows the Scene1 year-three value and Annuity8Survivor the Scene1 maturity value.
            ' Annuity4 shows the Scene2 year-three value and Annuity4Survivor the Scene2 maturity
            ' value.
            AnnuitySurvivor6 = AnnuitySurvivor8
            AnnuitySurvivor4 = AnnuityNormal8
            AnnuityNormal6 = AnnuityLT10
            AnnuityNormal4 = AnnuitySurvivorLT10

            strProduct = "OBTERO Harbourline Family Income Solution – Aggressive"
            ' Holds both product summaries: PremiumSummary2 for the unit-linked part and then
            ' PremiumSummary1 for the traditional part.
            sbEBIXML_ComboUs = New StringBuilder()
            sbEBIXML_ComboUs.Append("<PremiumSummary2>")
            sbEBIXML_ComboUs.Append("<ProductType>ULIP</ProductType>")
            sbEBIXML_ComboUs.Append(" <ProductName>WealthBuilderII </ProductName>")
            sbEBIXML_ComboUs.Append(" <ProductCode>UA6</ProductCode>")
            sbEBIXML_ComboUs.Append("<StoryCode>BH</StoryCode>")
            sbEBIXML_ComboUs.Append("<StoryName>OBTERO Harbourline Family Income Solution – Aggressive Solution </StoryName>")
            ' Math.Round on a Double uses round-half-to-even, so 2.5 becomes 2 and 3.5 becomes 4.
            ' This applies to every rounded figure in the output.
            sbEBIXML_ComboUs.Append("<ModalPremium>" + Math.Round(ebiInputUlip.ModalPremium).ToString() +
                                    "</ModalPremium>")
            sbEBIXML_ComboUs.Append("<AnnualPremium>" + Math.Round(ebiInputUlip.AnnualPremium).ToString() +
                                    "</AnnualPremium>")
            sbEBIXML_ComboUs.Append("<ModeofPayment>" + EbiInput.PremiumPaymentFrequencyDesc + "</ModeofPayment>")
            sbEBIXML_ComboUs.Append("<Term>" + Math.Round(EbiInput.Term).ToString() + "</Term>")
            ' The death benefit is concatenated as-is, without rounding, so any decimals in it
            ' appear in the XML.
            sbEBIXML_ComboUs.Append("<DeathBenefit>" & ebiInputUlip.DeathBenefit & "</DeathBenefit>")
            sbEBIXML_ComboUs.Append("<PremiumPaymentTerm>" + EbiInput.PremiumPaymentTerm.ToString() +
                                    "</PremiumPaymentTerm>")

            ' "&" is replaced first, so the "&" in the "&lt;" and "&gt;" produced afterwards is
            ' not escaped a second time.
            sbEBIXML_ComboUs.Append("<SalesChannel>" +
                                    EbiInput.salesChannel.ToString().Replace("&", "&amp;").Replace("<", "&lt;").
                                        Replace(">", "&gt;") + "</SalesChannel>")

            sbEBIXML_ComboUs.Append("<PortfolioStrategy>Fixed</PortfolioStrategy>")
            ' Both yields are taken from the last projection year only.
            sbEBIXML_ComboUs.Append("<Yield6>" + objULIPOutputs(EbiInput.Term - 1).annualIRR6.ToString() + "</Yield6>")
            sbEBIXML_ComboUs.Append("<Yield10>" + objULIPOutputs(EbiInput.Term - 1).annualIRR10.ToString() +
                                    "</Yield10>")
            sbEBIXML_ComboUs.Append("<FundAllocations>")
            sbEBIXML_ComboUs.Append("<Fund>")
            sbEBIXML_ComboUs.Append("<Name>MAXIMISER Fund</Name>")
            ' Allocation fractions are written as percentages. For example, a BalancerPCT of 0.25
            ' is written as 25.
            sbEBIXML_ComboUs.Append("<Value>" + (EbiInput.BalancerPCT * 100).ToString() + "</Value>")
            sbEBIXML_ComboUs.Append("</Fund>")
            sbEBIXML_ComboUs.Append("<Fund>")
            sbEBIXML_ComboUs.Append("<Name>BLUECHIP Fund</Name>")
            sbEBIXML_ComboUs.Append("<Value>" + (EbiInput.BluechipPCT * 100).ToString() + "</Value>")
            sbEBIXML_ComboUs.Append("</Fund>")
            sbEBIXML_ComboUs.Append("<Fund>")
            sbEBIXML_ComboUs.Append("<Name>MONEY MARKET Fund</Name>")
            sbEBIXML_ComboUs.Append("<Value>" + (EbiInput.MoneyMarketPCT * 100).ToString() + "</Value>")
            sbEBIXML_ComboUs.Append("</Fund>")
            sbEBIXML_ComboUs.Append("<Fund>")
            sbEBIXML_ComboUs.Append("<Name>BALANCED Fund</Name>")
            sbEBIXML_ComboUs.Append("<Value>" + (EbiInput.MultiCapBalPCT * 100).ToString() + "</Value>")
            sbEBIXML_ComboUs.Append("</Fund>")
            sbEBIXML_ComboUs.Append("<Fund>")
            sbEBIXML_ComboUs.Append("<Name>GROWTH Fund</Name>")
            sbEBIXML_ComboUs.Append("<Value>" + (EbiInput.MultiCapGrowthPCT * 100).ToString() + "</Value>")
            sbEBIXML_ComboUs.Append("</Fund>")
            sbEBIXML_ComboUs.Append("<Fund>")
            sbEBIXML_ComboUs.Append("<Name>OPPORTUNITIES Fund</Name>")
            sbEBIXML_ComboUs.Append("<Value>" + (EbiInput.OpportunityPCT * 100).ToString() + "</Value>")
            sbEBIXML_ComboUs.Append("</Fund>")
            sbEBIXML_ComboUs.Append("<Fund>")
            sbEBIXML_ComboUs.Append("<Name>INCOME Fund</Name>")
            sbEBIXML_ComboUs.Append("<Value>" + (EbiInput.IncomePCT * 100).ToString() + "</Value>")
            sbEBIXML_ComboUs.Append("</Fund>")
            sbEBIXML_ComboUs.Append("</FundAllocations>")
            sbEBIXML_ComboUs.Append("<TargetFundATP>" + CmbAtpFund.Text + "</TargetFundATP>")
            ' IIf evaluates both branches and returns an Object. When the fund-allocation option
            ' is checked, the value written is 0; otherwise it is the chosen transfer month text.
            sbEBIXML_ComboUs.Append("<ATPTransferDate>" &
                                    IIf(RdbFundAllc.Checked, 0, CmbTransferMonth.Text) & "</ATPTransferDate>")
            sbEBIXML_ComboUs.Append("</PremiumSummary2>")
            ' The traditional summary takes its premiums, taxes and cover from ebiIcareOutput and
            ' its frequency, rider cover, payment term and channel from ebiInput4. Its term is
            ' taken from EbiInput.
            sbEBIXML_ComboUs.Append("<PremiumSummary1>")
            sbEBIXML_ComboUs.Append("<ProductType>TRADITIONAL</ProductType>")
            sbEBIXML_ComboUs.Append("<ProductName>iCareII</ProductName>")
            sbEBIXML_ComboUs.Append("<StoryCode>BH</StoryCode>")
            sbEBIXML_ComboUs.Append(
                "<StoryName>OBTERO Harbourline Family Income Solution – Aggressive Solution </StoryName>"
                )
            sbEBIXML_ComboUs.Append("<ProductCode>T38</ProductCode>")
            sbEBIXML_ComboUs.Append("<ModalPremium>" + Math.Round(ebiIcareOutput.BasePremium).ToString() +
                               "</ModalPremium>")
            sbEBIXML_ComboUs.Append("<AnnualPremium>" + Math.Round(ebiIcareOutput.AnnualPremium).ToString() +
                               "</AnnualPremium>")
            ' The "_US" figures are written as the with-tax premium values, next to the base
            ' figures above.
            sbEBIXML_ComboUs.Append("<ModalPremiumWithTax>" +
                               Math.Round(ebiIcareOutput.BasePremium_US).ToString() +
                               "</ModalPremiumWithTax>")
            sbEBIXML_ComboUs.Append("<AnnualPremiumWithTax>" + Math.Round(ebiIcareOutput.AnnualPremium_US).ToString() +
                               "</AnnualPremiumWithTax>")
            sbEBIXML_ComboUs.Append("<ModeofPayment>" + ebiInput4.PremiumPaymentFrequencyDesc + "</ModeofPayment>")
            sbEBIXML_ComboUs.Append("<SumAssured>" + Math.Round(ebiIcareOutput.DeathBenefit).ToString() + "</SumAssured>")
            sbEBIXML_ComboUs.Append("<DeathBenefit>" + Math.Round(ebiIcareOutput.DeathBenefit).ToString() +
                               "</DeathBenefit>")
            sbEBIXML_ComboUs.Append("<ADBRSA>" + Math.Round(ebiInput4.ADBRSumAssured).ToString() +
                               "</ADBRSA>")
            sbEBIXML_ComboUs.Append("<PremiumPaymentTerm>" + ebiInput4.PremiumPaymentTerm.ToString() +
                               "</PremiumPaymentTerm>")
            sbEBIXML_ComboUs.Append("<Term>" & EbiInput.Term & "</Term>")
            sbEBIXML_ComboUs.Append("<ServiceTax>" + Math.Round(ebiIcareOutput.ServiceTax).ToString() +
                               "</ServiceTax>")
            sbEBIXML_ComboUs.Append("<EduCess>" + Math.Round(ebiIcareOutput.EducationCess).ToString() + "</EduCess>")
            sbEBIXML_ComboUs.Append("<PremiumInstallment>" + Convert.ToString(Math.Round(ebiIcareOutput.TotalFirstPremium)) + "</PremiumInstallment>")
            sbEBIXML_ComboUs.Append("<ServiceTax_2>" + Math.Round(ebiIcareOutput.ServiceTax_US).ToString() + "</ServiceTax_2>")
            sbEBIXML_ComboUs.Append("<EduCess_2>" + Math.Round(ebiIcareOutput.EducationCess_US).ToString() + "</EduCess_2>")
            sbEBIXML_ComboUs.Append("<SalesChannel>" +
                               ebiInput4.salesChannel.ToString().Replace("&", "&amp;").Replace("<", "&lt;").Replace(
                                   ">", "&gt;") + "</SalesChannel>")
            sbEBIXML_ComboUs.Append("</PremiumSummary1>")
            ' One InvestmentReturn2 element is written per projection row, in the order the array
            ' is returned.
            sbEBIXML_WB.Append("<Illustration2>")

            For Each obj In objULIPOutputs
                sbEBIXML_WB.Append("<InvestmentReturn2>")
                sbEBIXML_WB.Append("<Year>" + obj.Year.ToString() + "</Year>")
                sbEBIXML_WB.Append("<Age>" + obj.Age.ToString() + "</Age>")
                ' The premium and amount-for-investment columns come from Scene1, while the
                ' allocation and admin charges come from Scene2.
                sbEBIXML_WB.Append("<AnnualPremium>" + obj.annualisedPremium_Scene1.ToString() + "</AnnualPremium>")
                sbEBIXML_WB.Append("<PremiumAllocationCharge>" + Math.Round(obj.premiumAllocationCharge_Scene2).ToString() +
                                    "</PremiumAllocationCharge>")
                sbEBIXML_WB.Append("<PolicyAdminCharge>" + Math.Round(obj.polAdminChargeYearly_Scene2).ToString() +
                                    "</PolicyAdminCharge>")
                sbEBIXML_WB.Append("<AmountForInvestment>" +
                                    Math.Round(obj.amtAvailableForInvestment_Scene1).ToString() +
                                    "</AmountForInvestment>")
                ' The top-up column is always written as 0.
                sbEBIXML_WB.Append("<Topup>" + Math.Round(Decimal.Zero).ToString() + "</Topup>")
                sbEBIXML_WB.Append("<Commission>" + Math.Round(obj.commisionBrokerage_Scene1).ToString() +
                                    "</Commission>")
                sbEBIXML_WB.Append("<MortalityCharge6>" + Math.Round(obj.mortalityCharge_Scene2).ToString() +
                                    "</MortalityCharge6>")
                sbEBIXML_WB.Append("<ServiceTax6>" + Math.Round(obj.serviceTaxYearly_Scene2).ToString() +
                                    "</ServiceTax6>")
                sbEBIXML_WB.Append("<GuaranteeCharge6>" + Math.Round(obj.totalGCYearly_Scene2).ToString() +
                                    "</GuaranteeCharge6>")
                ' For this and the other fields wrapped in Replace, a minus sign in the rounded
                ' value becomes "F". For example, -12.6 rounds to -13 and is written "F13". Fields
                ' without Replace keep the minus sign.
                sbEBIXML_WB.Append("<FMC6>" + Replace(Math.Round(obj.totalFMCYearly_Scene2).ToString(), "-", "F") +
                                    "</FMC6>")
                sbEBIXML_WB.Append("<FundBeforeFMC6>" +
                                Replace(Math.Round(obj.fundBeforeFMC_Scene2).ToString(), "-", "F") +
                                    "</FundBeforeFMC6>")
                sbEBIXML_WB.Append("<TotalCharge6>" + Math.Round(obj.otherCharges_Scene2).ToString() +
                                    "</TotalCharge6>")

                sbEBIXML_WB.Append("<FundValue6>" + Replace(Math.Round(obj.fundAtEnd_Scene2).ToString(), "-", "F") +
                                    "</FundValue6>")
                sbEBIXML_WB.Append("<ATF6>" + Replace(Math.Round(obj.loyaltyAdditionYearly_Scene2).ToString(), "-", "F") +
                                    "</ATF6>")
                sbEBIXML_WB.Append("<SurrenderValue6>" + Math.Round(obj.surrenderValue_Scene2).ToString() +
                                    "</SurrenderValue6>")
                sbEBIXML_WB.Append("<DeathBenefit6>" + Math.Round(obj.deathBenefit_Scene2).ToString() +
                                    "</DeathBenefit6>")
                sbEBIXML_WB.Append("<MortalityCharge10>" + Math.Round(obj.mortalityCharge_Scene1).ToString() +
                                    "</MortalityCharge10>")
                sbEBIXML_WB.Append("<ServiceTax10>" + Math.Round(obj.serviceTaxYearly_Scene1).ToString() +
                                    "</ServiceTax10>")
                sbEBIXML_WB.Append("<GuaranteeCharge10>" + Math.Round(obj.totalGCYearly_Scene1).ToString() +
                                    "</GuaranteeCharge10>")
                sbEBIXML_WB.Append("<FMC10>" + Replace(Math.Round(obj.totalFMCYearly_Scene1).ToString(), "-", "F") +
                                    "</FMC10>")
                sbEBIXML_WB.Append("<FundBeforeFMC10>" + Replace(Math.Round(obj.fundBeforeFMC_Scene1).ToString(), "-", "F") +
                                    "</FundBeforeFMC10>")
                sbEBIXML_WB.Append("<TotalCharge10>" + Math.Round(obj.otherCharges_Scene1).ToString() +
                                    "</TotalCharge10>")
                sbEBIXML_WB.Append("<FundValue10>" + Replace(Math.Round(obj.fundAtEnd_Scene1).ToString(), "-", "F") +
                                    "</FundValue10>")
                sbEBIXML_WB.Append("<ATF10>" + Replace(Math.Round(obj.loyaltyAdditionYearly_Scene1).ToString(), "-", "F") +
                                    "</ATF10>")
                sbEBIXML_WB.Append("<SurrenderValue10>" +
                                Replace(Math.Round(obj.surrenderValue_Scene1).ToString(), "-", "F") +
                                    "</SurrenderValue10>")
                sbEBIXML_WB.Append("<DeathBenefit10>" + Math.Round(obj.deathBenefit_Scene1).ToString() +
                                    "</DeathBenefit10>")
                sbEBIXML_WB.Append("<WealthBooster10>" +
                                Replace(Math.Round(obj.wealthBoosterYearly_Scene1).ToString(), "-", "F") +
                                    "</WealthBooster10>")
                sbEBIXML_WB.Append("<WealthBooster6>" +
                                Replace(Math.Round(obj.wealthBoosterYearly_Scene2).ToString(), "-", "F") +
                                    "</WealthBooster6>")

                ' The four annuity values are computed once before the loop, so every row repeats
                ' the same figures.
                sbEBIXML_WB.Append("<Annuity8>" + Math.Round(AnnuityNormal6).ToString() + "</Annuity8>")

                sbEBIXML_WB.Append("<Annuity8Survivor>" + Math.Round(AnnuitySurvivor6).ToString() +
                                    "</Annuity8Survivor>")
                sbEBIXML_WB.Append("<Annuity4>" + Math.Round(AnnuityNormal4).ToString() + "</Annuity4>")
                sbEBIXML_WB.Append("<Annuity4Survivor>" + Math.Round(AnnuitySurvivor4).ToString() +
                                    "</Annuity4Survivor>")
                sbEBIXML_WB.Append("</InvestmentReturn2>")
            Next
            sbEBIXML_WB.Append("</Illustration2>")
            ''TRADITIONAL 2
            ''Traditional Benefits
            FundAtMatInd = 0
            deathBeneTA6 = 0
            DeathBeneTA10 = 0
            deathbeneWB6 = 0
            DeathBeneWB10 = 0
            FundAtMat6 = 0
            FundAtMat10 = 0

            ' The lump sums payable are the year-three death benefits of each scenario. The
            ' survivor lump sums are the maturity fund values taken from the last year.
            deathbeneWB6 = objULIPOutputs(2).deathBenefit_Scene2
            DeathBeneWB10 = objULIPOutputs(2).deathBenefit_Scene1

            FundAtMat6 = objULIPOutputs(EbiInput.Term - 1).fundAtEnd_Scene2
            FundAtMat10 = objULIPOutputs(EbiInput.Term - 1).fundAtEnd_Scene1
            ' Both guaranteed death figures start from the first-year Scene1 death benefit and add
            ' the traditional death benefit. The accidental figure also adds the rider sum
            ' assured.
            deathBeneTA6 = objULIPOutputs(0).deathBenefit_Scene1 + ebiIcareOutput.DeathBenefit
            DeathBeneTA10 = objULIPOutputs(0).deathBenefit_Scene1 + ebiIcareOutput.DeathBenefit +
                            ebiIcareOutput.ADBRSA

            totAnnPremiumLT4 = 0
            totAnnPremiumLT10 = 0
            totAnnPremium8 = 0
            totAnnPremium4 = 0
            LumpsumPayout10 = 0
            LumpsumPayout6 = 0

            ' These rounded lump sums feed only TotalReceive below.
            LumpsumPayout10 = Math.Round(objULIPOutputs(2).deathBenefit_Scene1)
            LumpsumPayout6 = Math.Round(objULIPOutputs(2).deathBenefit_Scene2)

            ' Total premiums over the full term against three years of premiums. For example,
            ' 100000 a year over a term of 10 gives 1000000 and 300000.
            totAnnPremium8 = EbiInput.AnnualPremium * EbiInput.Term
            totAnnPremium4 = EbiInput.AnnualPremium * 3

            TotalReceiveSurvivor = 0
            TotalReceive = 0

            ' The survivor total is the Scene1 maturity annuity paid each year up to age 70, plus
            ' the Scene1 maturity fund. For example, an annuity of 50000 at age 40 gives 30 ×
            ' 50000 = 1500000, plus the fund. An age above 70 makes the multiplier negative.
            TotalReceiveSurvivor = Math.Round(AnnuitySurvivor8 * (70 - EbiInput.Age) + FundAtMat10)
            ' The death total is the rider sum assured plus the Scene1 year-three lump sum plus 30
            ' years of the annuity bought with that lump sum.
            TotalReceive = Math.Round((ebiIcareOutput.ADBRSA + LumpsumPayout10 + (AnnuityLT10 * 30)))
            ''Combo Summary
            totAnnPremiumLT4 = objULIPOutputs(0).AnnualPremium + ebiIcareOutput.AnnualPremium
            ' Both premium bands in the combo summary are written from this value, which is the
            ' traditional annual premium alone.
            totAnnPremiumLT10 = ebiIcareOutput.AnnualPremium
            sbEBIXML_Combo.Append("<ComboSummary>")
            sbEBIXML_Combo.Append("<PremiumPaymentTerm>" + EbiInput.PremiumPaymentTerm.ToString() +
                                  "</PremiumPaymentTerm>")
            sbEBIXML_Combo.Append("<ModeOfPayment>" + EbiInput.PremiumPaymentFrequencyDesc + "</ModeOfPayment>")
            sbEBIXML_Combo.Append("<AnnualPremium_1_5>" + Convert.ToString(totAnnPremiumLT10) +
                                  "</AnnualPremium_1_5>")
            sbEBIXML_Combo.Append("<AnnualPremium_6_10>" + Convert.ToString(totAnnPremiumLT10) +
                                  "</AnnualPremium_6_10>")
            sbEBIXML_Combo.Append("<Age>" + EbiInput.Age.ToString() + "</Age>")
            sbEBIXML_Combo.Append("<SpouseAge>" + EbiInput.SpouseAge.ToString() + "</SpouseAge>")
            sbEBIXML_Combo.Append("<TotalFirstPremiumwithTax>" + EbiInput.AnnualPremium.ToString() +
                                  "</TotalFirstPremiumwithTax>")
            sbEBIXML_Combo.Append("<PremiumInstallmentWithTax>" + Convert.ToString(EbiInput.AnnualPremium) +
                                  "</PremiumInstallmentWithTax>")
            ' Tax and cess come from the traditional-product helpers applied to
            ' EbiInput.ModalPremium.
            sbEBIXML_Combo.Append("<ServiceTax>" + Math.Round(GetServiceTax_Trad(EbiInput.ModalPremium)).ToString() +
                                  "</ServiceTax>")
            sbEBIXML_Combo.Append("<EduCess>" + Math.Round(GetEducationCess_Trad(EbiInput.ModalPremium)).ToString() +
                                  "</EduCess>")
            ' The total premium over the full term is paired with the survivor total, and the
            ' three-year premium is paired with the death total.
            sbEBIXML_Combo.Append("<TotalPremiumPayableSurvivor>" + Convert.ToString(totAnnPremium8) +
                                  "</TotalPremiumPayableSurvivor>")
            sbEBIXML_Combo.Append("<TotalReceiveSurvivor>" + Convert.ToString(TotalReceiveSurvivor) +
                                  "</TotalReceiveSurvivor>")
            sbEBIXML_Combo.Append("<TotalPremiumPayable>" + Convert.ToString(totAnnPremium4) +
                                  "</TotalPremiumPayable>")
            sbEBIXML_Combo.Append("<TotalReceive>" + Convert.ToString(TotalReceive) + "</TotalReceive>")
            sbEBIXML_Combo.Append("<TotalFirstPremium>" + Convert.ToString(EbiInput.SinglePremiumAmount) +
                                  "</TotalFirstPremium>")
            sbEBIXML_Combo.Append("<ProductType>Stories</ProductType>")
            sbEBIXML_Combo.Append("<ProductName></ProductName>")
            sbEBIXML_Combo.Append("<StoryCode>BH</StoryCode>")
            sbEBIXML_Combo.Append(
                "<StoryName>OBTERO Harbourline Family Income Solution – Aggressive Solution</StoryName>")
            sbEBIXML_Combo.Append("<ProductCode>UA6</ProductCode>")
            sbEBIXML_Combo.Append("<Term>" + EbiInput.Term.ToString() + "</Term>")
            sbEBIXML_Combo.Append("<GauaranteedDeathBenefit>" + Convert.ToString(Math.Round(deathBeneTA6)) +
                                  "</GauaranteedDeathBenefit>")
            sbEBIXML_Combo.Append("<GauaranteedDeathAccidental>" + Convert.ToString(Math.Round(DeathBeneTA10)) +
                                  "</GauaranteedDeathAccidental>")
            sbEBIXML_Combo.Append("<LumptobePaid4>" + Convert.ToString(Math.Round(deathbeneWB6).ToString()) +
                                  "</LumptobePaid4>")
            sbEBIXML_Combo.Append("<LumptobePaid8>" + Convert.ToString(Math.Round(DeathBeneWB10).ToString()) +
                                  "</LumptobePaid8>")
            sbEBIXML_Combo.Append("<LumptobePaid4Survivor>" + Convert.ToString(Math.Round(FundAtMat6).ToString()) +
                                  "</LumptobePaid4Survivor>")
            sbEBIXML_Combo.Append("<LumptobePaid8Survivor>" + Convert.ToString(Math.Round(FundAtMat10).ToString()) +
                                  "</LumptobePaid8Survivor>")
            ' AnnualIncome6 and AnnualIncome10 are the incomes from the year-three death benefits
            ' of Scene2 and Scene1. The Survivor variants are the incomes from the maturity funds
            ' of Scene2 and Scene1.
            sbEBIXML_Combo.Append("<AnnualIncome6>" + Math.Round(AnnuitySurvivorLT10).ToString() + "</AnnualIncome6>")
            sbEBIXML_Combo.Append("<AnnualIncome10>" + Math.Round(AnnuityLT10).ToString() + "</AnnualIncome10>")
            sbEBIXML_Combo.Append("<AnnualIncome6Survivor>" + Math.Round(AnnuityNormal8).ToString() +
                                  "</AnnualIncome6Survivor>")
            sbEBIXML_Combo.Append("<AnnualIncome10Survivor>" + Math.Round(AnnuitySurvivor8).ToString() +
                                  "</AnnualIncome10Survivor>")
            sbEBIXML_Combo.Append("</ComboSummary>")

            ' The order of the blocks is fixed: the illustration first, then the product
            ' summaries, then the combo summary. They are placed inside the envelope after the
            ' personal fields.
            sbEBIXML_total.Append(sbEBIXML_WB)
            sbEBIXML_total.Append(sbEBIXML_ComboUs)
            sbEBIXML_total.Append(sbEBIXML_Combo)

            ''Total output
            '----------------------------------------------------------------------------

            sbEBIXML.Append("<EBIResponse>")
            ' SecurityElement.Escape replaces &, <, >, quotes and apostrophes in the names.
            ' DateOfBirth, Gender and MaritalStatus are appended as they are.
            sbEBIXML.Append("<FirstName>" + System.Security.SecurityElement.Escape(EbiInput.FirstName) + "</FirstName>")
            sbEBIXML.Append("<LastName>" + System.Security.SecurityElement.Escape(EbiInput.LastName) + "</LastName>")
            sbEBIXML.Append("<DateOfBirth>" + DateOfBirth + "</DateOfBirth>")
            sbEBIXML.Append("<Gender>" + Gender + "</Gender>")
            sbEBIXML.Append("<MaritalStatus>" + MaritalStatus + "</MaritalStatus>")
            sbEBIXML.Append("<Staff>" + Staff.ToString() + "</Staff>")
            sbEBIXML.Append("<Age>" + EbiInput.Age.ToString() + "</Age>")
            ' The boolean flag is written as "1" or "0".
            sbEBIXML.Append("<ServiceTaxNotApplicable>" + IIf(EbiInput.ServiceTaxNotApplicable, "1", "0") +
                            "</ServiceTaxNotApplicable>")
            sbEBIXML.Append("<AgeProof>" +
                            AgeProof.ToString().Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;") +
                            "</AgeProof>")

            sbEBIXML.Append(sbEBIXML_total)

            ' The success code is written into the XML itself, before the document is loaded or
            ' rendered.
            sbEBIXML.Append("<ErrorCode>E00</ErrorCode><ErrorMessage>Success</ErrorMessage>")
            sbEBIXML.Append("</EBIResponse>")

            ' The XML is turned into a DataSet, and CreatePDF returns the path of the generated
            ' PDF.
            dsEBIWB = create_dataSet(sbEBIXML)
            strResponseEBIWB = CreatePDF(dsEBIWB, EbiInput)
            ' The PDF is opened only if a file exists at the returned path. Process.Start opens it
            ' with the program registered for that file type.
            If IO.File.Exists(strResponseEBIWB) Then
                Process.Start(strResponseEBIWB)
            End If

        Catch ex As Exception
            ' Every failure in the method, from parsing, indexing, the annuity calls or PDF
            ' creation, ends here with only the exception message shown to the user.
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
