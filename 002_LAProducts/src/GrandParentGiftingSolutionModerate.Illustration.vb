' Builds a benefit illustration for a plan that pairs a traditional product with a ULIP, writes it
' as XML text, turns it into a DataSet, renders a PDF and opens it. EBI_Generate_Scenario_WB runs
' the traditional calculation first and the ULIP calculation second. It writes both premium
' summaries itself. It then adds the yearly tables from GenerateIllustrationforBR and the combined
' summary from GenerateGPGSModerate. State is shared through class fields: ebiInput4, ebiInputUlip
' and EbiInput must already hold the inputs, and the output fields are filled here before either
' helper reads them.
Imports System.Text
Imports System.IO
Imports System.Math
Partial Public Class GrandParentGiftingSolutionModerate
    Inherits Product
#Region "Genrate Scenario"


    ''' <summary>
    ''' Drives the whole illustration. Each step reads outputs produced by the step before it, so
    ''' the order of the calculations and of the XML fragments matters. Any exception, such as a
    ''' zero term that makes the last-year index negative, stops the run and is shown as a message
    ''' box, so no PDF is produced.
    ''' </summary>
    Private Sub EBI_Generate_Scenario_WB()
        Try

            Dim returnDS As New DataSet
            Dim Sh1Response As New StringBuilder
            Dim ULIP2 As New StringBuilder
            Dim Illustration As New StringBuilder
            Dim IllustrationULIP As New StringBuilder
            Dim strPath As String
            ' Allocates one element per policy year, indices 0 to Term-1. For example, a term of
            ' 20 gives 20 elements. The array is passed to GenerateEBI_CA and later read as the
            ' yearly traditional rows for Illustration1.
            ebiOutputArr = New TraditionalOutputParameters(ebiInput4.Term - 1) {}
            ebiOutput = GenerateEBI_CA(ebiInput4, ebiOutputArr)
            Dim i As Integer
            Dim ar6, ar10 As Double()
            ' Two per-year arrays sized to the ULIP term. The loop sets every entry to zero before
            ' they go to generateEBIULIP.
            ReDim ar6(ebiInputUlip.Term - 1)
            ReDim ar10(ebiInputUlip.Term - 1)
            For i = 0 To ebiInputUlip.Term - 1
                ar6(i) = 0
                ar10(i) = 0
            Next
            Dim objULIPCalculation As New ULIPCalculation
            ReDim ebiOutputArr1(ebiInputUlip.Term - 1)
            ' The returned array is indexed by policy year. Index 0 supplies the first-year
            ' annualised premium, and index Term-1 supplies the yearly IRRs. For example, a term
            ' of 15 reads Yield6 and Yield10 from element 14.
            ebiOutputUlip = objULIPCalculation.generateEBIULIP("WB2", ebiInputUlip, 8, 4, ar6, ar10)

            ULIP2 = New StringBuilder()
            ULIP2.Append("<PremiumSummary2>")
            ULIP2.Append("<ProductType>ULIP</ProductType>")
            ULIP2.Append(" <ProductName>WealthBuilderII </ProductName>")
            ULIP2.Append(" <ProductCode>UA6</ProductCode>")

            ULIP2.Append("<StoryCode>BR</StoryCode>")
            ULIP2.Append("<StoryName>OBTERO Prudential Grand Parent Gifting Solution- Moderate</StoryName>")
            ' Math.Round with no mode argument rounds halves to the nearest even whole number, so
            ' 2.5 becomes 2 and 3.5 becomes 4. This applies to every rounded figure in this file.
            ULIP2.Append("<ModalPremium>" + Math.Round(ebiInputUlip.ModalPremium).ToString + "</ModalPremium>")
            ULIP2.Append("<AnnualPremium>" + Math.Round(ebiOutputUlip(0).annualisedPremium_Scene1).ToString + "</AnnualPremium>")
            ULIP2.Append("<ModeofPayment>" + ebiInputUlip.PremiumPaymentFrequencyDesc + "</ModeofPayment>")
            ULIP2.Append("<Term>" + Math.Round(ebiInputUlip.Term).ToString + "</Term>")
            ULIP2.Append("<DeathBenefit>" & ebiInputUlip.DeathBenefit & "</DeathBenefit>")
            ULIP2.Append("<PremiumPaymentTerm>" + ebiInputUlip.PremiumPaymentTerm.ToString() + "</PremiumPaymentTerm>")
            ' The sales channel comes from EbiInput, not from ebiInputUlip.
            ULIP2.Append("<SalesChannel>" + EbiInput.salesChannel.ToString + "</SalesChannel>")
            ULIP2.Append("<PortfolioStrategy>Fixed</PortfolioStrategy>")
            ULIP2.Append("<Yield6>" + ebiOutputUlip(ebiInputUlip.Term - 1).annualIRR6.ToString + "</Yield6>")
            ULIP2.Append("<Yield10>" + ebiOutputUlip(ebiInputUlip.Term - 1).annualIRR10.ToString + "</Yield10>")
            'fund allocation in fact sheet
            ULIP2.Append("<FundAllocations>")
            ULIP2.Append("<Fund>")
            ULIP2.Append("<Name>MAXIMISER V Fund</Name>")
            ULIP2.Append("<Value>" + (ebiInputUlip.MaximizerPCT * 100).ToString + "</Value>")
            ULIP2.Append("</Fund>")
            ULIP2.Append("<Fund>")
            ULIP2.Append("<Name>BLUECHIP Fund</Name>")
            ULIP2.Append("<Value>" + (ebiInputUlip.BluechipPCT * 100).ToString + "</Value>")
            ULIP2.Append("</Fund>")
            ULIP2.Append("<Fund>")
            ULIP2.Append("<Name>MONEY MARKET Fund</Name>")
            ULIP2.Append("<Value>" + (ebiInputUlip.MoneyMarketPCT * 100).ToString + "</Value>")
            ULIP2.Append("</Fund>")
            ULIP2.Append("<Fund>")
            ULIP2.Append("<Name>MULTI CAP BALANCED Fund</Name>")
            ULIP2.Append("<Value>" + (ebiInputUlip.MultiCapBalPCT * 100).ToString + "</Value>")
            ULIP2.Append("</Fund>")
            ULIP2.Append("<Fund>")
            ULIP2.Append("<Name>MULTI CAP GROWTH Fund</Name>")
            ULIP2.Append("<Value>" + (ebiInputUlip.MultiCapGrowthPCT * 100).ToString + "</Value>")
            ULIP2.Append("</Fund>")
            ULIP2.Append("<Fund>")
            ULIP2.Append("<Name>OPPORTUNITIES Fund</Name>")
            ULIP2.Append("<Value>" + (ebiInputUlip.OpportunityPCT * 100).ToString + "</Value>")
            ULIP2.Append("</Fund>")
            ULIP2.Append("<Fund>")
            ULIP2.Append("<Name>INCOME Fund</Name>")
            ULIP2.Append("<Value>" + (ebiInputUlip.IncomePCT * 100).ToString + "</Value>")
            ULIP2.Append("</Fund>")
            ULIP2.Append("</FundAllocations>")
            ULIP2.Append("<TargetFundATP>" + CmbAtpFund.Text + "</TargetFundATP>")
            ' IIf evaluates both branches and returns an Object. The & operator turns that Object
            ' into text: 0 when RdbFundAllc is checked, otherwise the selected month text.
            ULIP2.Append("<ATPTransferDate>" & IIf(Me.RdbFundAllc.Checked = True, 0, CmbTransferMonth.Text) & "</ATPTransferDate>")
            ' The returned array is read at indices 0 to 3. Index 3 is written to two tags,
            ' TotalFirstPremium and PremiumInstallmentWithTax.
            Dim total As Double() = CalculateTotalfirstPremim(ebiInputUlip)
            ULIP2.Append("<AnnualPremiumWithTax>" + Convert.ToString(total(1)) + "</AnnualPremiumWithTax>")
            ULIP2.Append("<BasePremium>" + Convert.ToString(total(0)) + "</BasePremium>")
            ULIP2.Append("<PremiumInstallment>" + Convert.ToString(total(2)) + "</PremiumInstallment>")
            ULIP2.Append("<TotalFirstPremium>" + Convert.ToString(total(3)) + "</TotalFirstPremium>")
            ULIP2.Append("<PremiumInstallmentWithTax>" + Convert.ToString(total(3)) + "</PremiumInstallmentWithTax>")
            ULIP2.Append("</PremiumSummary2>")

            ' The traditional summary goes into the same builder right after PremiumSummary2, so
            ' both summaries travel together as one fragment.
            ULIP2.Append("<PremiumSummary1>")
            ULIP2.Append("<ProductType>TRADITIONAL</ProductType>")
            ULIP2.Append("<ProductName>Cash Advantage</ProductName>")
            ULIP2.Append("<StoryCode>BR</StoryCode>")
            ULIP2.Append("<StoryName>OBTERO Prudential Grand Parent Gifting Solution- Moderate</StoryName>")
            ULIP2.Append("<ProductCode>E10</ProductCode>")

            ULIP2.Append("<ModalPremium>" + Math.Round(ebiInput4.ModalPremium).ToString + "</ModalPremium>")
            ULIP2.Append("<AnnualPremium>" + Math.Round(ebiOutput.AnnualPremium).ToString + "</AnnualPremium>")
            ULIP2.Append("<ModeofPayment>" + ebiInput4.PremiumPaymentFrequencyDesc.ToString + "</ModeofPayment>")
            ' Sum assured is the rounded annual premium times the multiple. For example, 50000 ×
            ' 10 gives 500000, and the same figure is written as DeathBenefit.
            ULIP2.Append("<SumAssured>" + (Math.Round(ebiOutput.AnnualPremium) * ebiInput4.saMultiple).ToString + "</SumAssured>")
            ULIP2.Append("<DeathBenefit>" + (Math.Round(ebiOutput.AnnualPremium) * ebiInput4.saMultiple).ToString + "</DeathBenefit>")
            ULIP2.Append("<CashBenefitMode>" + ebiInput4.ModeOfIncome.ToString + "</CashBenefitMode>")
            ULIP2.Append("<PremiumPaymentTerm>" + ebiInput4.PremiumPaymentTerm.ToString + "</PremiumPaymentTerm>")
            ' Policy term is taken as the premium payment term plus 10. For example, a premium
            ' term of 12 gives a term of 22.
            ULIP2.Append("<Term>" + CType(ebiInput4.PremiumPaymentTerm + 10, String) + "</Term>")
            ULIP2.Append("<ServiceTax>" + Math.Round(ebiOutput.ServiceTax).ToString + "</ServiceTax>")
            ULIP2.Append("<EduCess>" + Math.Round(ebiOutput.EducationCess).ToString + "</EduCess>")
            ULIP2.Append("<PremiumInstallment>" + Convert.ToString(Math.Round(ebiOutput.TotalFirstPremium)) + "</PremiumInstallment>")
            ULIP2.Append("<ServiceTax_2>" + Math.Round(ebiOutput.ServiceTax_US).ToString + "</ServiceTax_2>")
            ULIP2.Append("<EduCess_2>" + Math.Round(ebiOutput.EducationCess_US).ToString + "</EduCess_2>")
            ULIP2.Append("<AnnualPremiumwithoutTax>" & ebiOutput.AnnualPremium & "</AnnualPremiumwithoutTax>")
            ULIP2.Append("<AnnualPremiumWithTax>" & ebiOutput.AnnualPremiumWithTax & "</AnnualPremiumWithTax>")
            ULIP2.Append("<PremiumInstallment_1>" + Math.Round(ebiOutput.TotalPremium).ToString + "</PremiumInstallment_1>")
            ULIP2.Append("<PremiumInstallment_2>" + Math.Round(ebiOutput.TotalPremium_US).ToString + "</PremiumInstallment_2>")
            ULIP2.Append("<SalesChannel>" + ebiInput4.salesChannel.ToString() + "</SalesChannel>")
            ' The same guaranteed cash benefit total is written under both scenario tags.
            ULIP2.Append("<GuaranteedSumAssuredScen10>" + Math.Round(ebiOutput.TotalGuaranteeCashBanefit).ToString + "</GuaranteedSumAssuredScen10>")
            ULIP2.Append("<GuaranteedSumAssuredScen6>" + Math.Round(ebiOutput.TotalGuaranteeCashBanefit).ToString + "</GuaranteedSumAssuredScen6>")
            ULIP2.Append("<GuaranteedMaturityBenefit10>" + Math.Round(ebiOutput.GuaranteeMaturityBanefit).ToString + "</GuaranteedMaturityBenefit10>")
            ' Unlike the scenario-10 tag above it, this value is written unrounded.
            ULIP2.Append("<GuaranteedMaturityBenefit6>" + ebiOutput.GuaranteeMaturityBanefit.ToString + "</GuaranteedMaturityBenefit6>")
            ULIP2.Append("<AccumulatedReversionaryBonus10>" + Math.Round(ebiOutput.EstimatedAccumulatedBonusScene1).ToString + "</AccumulatedReversionaryBonus10>")
            ULIP2.Append("<AccumulatedReversionaryBonus6>" + Math.Round(ebiOutput.EstimatedAccumulatedBonusScene2).ToString + "</AccumulatedReversionaryBonus6>")
            ULIP2.Append("<EstimatedTerminalBonus10>" + Math.Round(ebiOutput.EstimatedTerminalBonus1).ToString + "</EstimatedTerminalBonus10>")
            ULIP2.Append("<EstimatedTerminalBonus6>" + Math.Round(ebiOutput.EstimatedTerminalBonus2).ToString + "</EstimatedTerminalBonus6>")
            ULIP2.Append("<EstimatedTotalMaturityBenefit10>" + Math.Round(ebiOutput.TotalMaturityBenefitscene1).ToString + "</EstimatedTotalMaturityBenefit10>")
            ULIP2.Append("<EstimatedTotalMaturityBenefit6>" + Math.Round(ebiOutput.TotalMaturityBenefitscene2).ToString + "</EstimatedTotalMaturityBenefit6> ")
            ULIP2.Append("<GuaranteedCashBenefit>" + Math.Round(ebiOutput.GuaranteedCashBenefit).ToString + "</GuaranteedCashBenefit> ")
            ULIP2.Append("<SpouseAge>" + Math.Round(EbiInput.SpouseAge).ToString + "</SpouseAge>")
            ULIP2.Append("</PremiumSummary1>")

            Illustration = New StringBuilder
            ' The empty builder created on the line above is replaced by the returned one. Here
            ' the ULIP rows go in as the first array and the traditional rows as the second.
            Illustration = GenerateIllustrationforBR(EbiInput, ebiOutputUlip, ebiOutputArr)
            Dim Comborider As New StringBuilder
            Comborider = GenerateGPGSModerate(EbiInput, ebiOutputArr, ebiOutputUlip, ebiOutput)
            ' Fragment order in the response is: yearly tables (Illustration1, then
            ' Illustration2), then the two premium summaries, then the combo summary.
            IllustrationULIP.Append(Illustration)
            IllustrationULIP.Append(ULIP2)
            IllustrationULIP.Append(Comborider)

            Sh1Response.Append("<EBIResponse>")
            ' SecurityElement.Escape turns &, <, >, quotes and apostrophes into entities, so names
            ' with those characters stay valid XML.
            Sh1Response.Append("<FirstName>" + System.Security.SecurityElement.Escape(EbiInput.FirstName) + "</FirstName>")
            Sh1Response.Append("<LastName>" + System.Security.SecurityElement.Escape(EbiInput.LastName) + "</LastName>")
            Sh1Response.Append("<DateOfBirth>" + DateOfBirth + "</DateOfBirth>")
            Sh1Response.Append("<Gender>" + Gender + "</Gender>")
            Sh1Response.Append("<MaritalStatus>" + MaritalStatus + "</MaritalStatus>")
            Sh1Response.Append("<Staff>" + Staff.ToString + "</Staff>")
            Sh1Response.Append("<Age>" + EbiInput.Age.ToString + "</Age>")
            ' IIf produces the text "1" or "0" for the flag.
            Sh1Response.Append("<ServiceTaxNotApplicable>" + IIf(EbiInput.ServiceTaxNotApplicable = True, "1", "0") + "</ServiceTaxNotApplicable>")

            ' The ampersand is replaced first so that the &lt; and &gt; entities added after it
            ' are not escaped a second time.
            Sh1Response.Append("<AgeProof>" + AgeProof.ToString.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;") + "</AgeProof>")
            Sh1Response.Append(IllustrationULIP)
            ' The success code is written whenever this line is reached. A failure skips the rest
            ' of the Try block instead of producing an error response.
            Sh1Response.Append("<ErrorCode>E00</ErrorCode><ErrorMessage>Success</ErrorMessage>")

            Sh1Response.Append("</EBIResponse>")
            ' The assembled XML text becomes the DataSet that CreatePDF renders. CreatePDF returns
            ' the path of the produced file.
            returnDS = create_dataSet(Sh1Response)

            strPath = CreatePDF(returnDS, EbiInput)


            ' The file is opened with Process.Start only when the returned path exists on disk.
            If File.Exists(strPath) Then
                Process.Start(strPath)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Returns Illustration1 built from the second array, followed by Illustration2 built from the
    ''' first, with no enclosing element. In Illustration1 the policy year is counted from 1, and
    ''' age is the entry age plus the year minus one. Illustration2 takes year and age from each
    ''' row. The caller passes ULIP rows first and traditional rows second.
    ''' </summary>
    Public Shared Function GenerateIllustrationforBR(ByVal ebiInput As TradInputParameter, _
                                                     ByVal ebiOutput() As TraditionalOutputParameters, _
                                                     ByVal ebiOutputArr1() As TraditionalOutputParameters) As StringBuilder
        ' With As New on a multi-variable Dim, each of the three names gets its own StringBuilder
        ' instance.
        Dim xmlResponse, Illustration2, Illustration1 As New StringBuilder
        Dim policyyear As Short = 1
        Illustration2.Append("<Illustration2>")
        ' One InvestmentReturn2 block per array element, in array order. Tags ending in 6 read the
        ' _Scene2 fields, and tags ending in 10 read the _Scene1 fields.
        For Each ebiOutputItem As TraditionalOutputParameters In ebiOutput
            Illustration2.Append("<InvestmentReturn2>")
            Illustration2.Append("<Year>" + ebiOutputItem.Year.ToString + "</Year>")
            Illustration2.Append("<Age>" + ebiOutputItem.Age.ToString + "</Age>")
            Illustration2.Append("<AnnualPremium>" + Math.Round(ebiOutputItem.annualisedPremium_Scene1).ToString + "</AnnualPremium>")
            Illustration2.Append("<PremiumAllocationCharge>" + Math.Round(ebiOutputItem.premiumAllocationCharge_Scene2).ToString + "</PremiumAllocationCharge>")
            Illustration2.Append("<PolicyAdminCharge>" + Math.Round(ebiOutputItem.polAdminChargeYearly_Scene2).ToString + "</PolicyAdminCharge>")
            Illustration2.Append("<AmountForInvestment>" + Math.Round(ebiOutputItem.amtAvailableForInvestment_Scene1).ToString + "</AmountForInvestment>")
            Illustration2.Append("<Topup>" + Math.Round(ebiOutputItem.TopUp).ToString + "</Topup>")
            Illustration2.Append("<Commission>" + Math.Round(ebiOutputItem.commisionBrokerage_Scene1).ToString + "</Commission>")
            Illustration2.Append("<MortalityCharge6>" + Math.Round(ebiOutputItem.mortalityCharge_Scene2).ToString + "</MortalityCharge6>")
            Illustration2.Append("<ServiceTax6>" + Math.Round(ebiOutputItem.serviceTaxYearly_Scene2).ToString + "</ServiceTax6>")
            Illustration2.Append("<GuaranteeCharge6>" + Math.Round(ebiOutputItem.totalGCYearly_Scene2).ToString + "</GuaranteeCharge6>")
            ' For this tag and the other Replace-wrapped tags, a negative rounded value has its
            ' minus sign replaced by F. For example, -1234 is written as F1234. SurrenderValue6,
            ' the charge tags and the death benefit tags keep a plain minus sign.
            Illustration2.Append("<FMC6>" + Replace(Math.Round(ebiOutputItem.totalFMCYearly_Scene2).ToString, "-", "F") + "</FMC6>")
            Illustration2.Append("<FundBeforeFMC6>" + Replace(Math.Round(ebiOutputItem.fundBeforeFMC_Scene2).ToString, "-", "F") + "</FundBeforeFMC6>")
            Illustration2.Append("<TotalCharge6>" + Math.Round(ebiOutputItem.otherCharges_Scene2).ToString + "</TotalCharge6>")
            Illustration2.Append("<FundValue6>" + Replace(Math.Round(ebiOutputItem.fundAtEnd_Scene2).ToString, "-", "F") + "</FundValue6>")
            Illustration2.Append("<ATF6>" + Replace(Math.Round(ebiOutputItem.loyaltyAdditionYearly_Scene2).ToString, "-", "F") + "</ATF6>")
            Illustration2.Append("<SurrenderValue6>" + Math.Round(ebiOutputItem.surrenderValue_Scene2).ToString + "</SurrenderValue6>")
            Illustration2.Append("<DeathBenefit6>" + Math.Round(ebiOutputItem.deathBenefit_Scene2).ToString + "</DeathBenefit6>")
            Illustration2.Append("<MortalityCharge10>" + Math.Round(ebiOutputItem.mortalityCharge_Scene1).ToString + "</MortalityCharge10>")
            Illustration2.Append("<ServiceTax10>" + Math.Round(ebiOutputItem.serviceTaxYearly_Scene1).ToString + "</ServiceTax10>")
            Illustration2.Append("<GuaranteeCharge10>" + Math.Round(ebiOutputItem.totalGCYearly_Scene1).ToString + "</GuaranteeCharge10>")
            Illustration2.Append("<FMC10>" + Replace(Math.Round(ebiOutputItem.totalFMCYearly_Scene1).ToString, "-", "F") + "</FMC10>")
            Illustration2.Append("<FundBeforeFMC10>" + Replace(Math.Round(ebiOutputItem.fundBeforeFMC_Scene1).ToString, "-", "F") + "</FundBeforeFMC10>")
            Illustration2.Append("<TotalCharge10>" + Math.Round(ebiOutputItem.otherCharges_Scene1).ToString + "</TotalCharge10>")
            Illustration2.Append("<FundValue10>" + Replace(Math.Round(ebiOutputItem.fundAtEnd_Scene1).ToString, "-", "F") + "</FundValue10>")
            Illustration2.Append("<ATF10>" + Replace(Math.Round(ebiOutputItem.loyaltyAdditionYearly_Scene1).ToString, "-", "F") + "</ATF10>")
            Illustration2.Append("<SurrenderValue10>" + Replace(Math.Round(ebiOutputItem.surrenderValue_Scene1).ToString, "-", "F") + "</SurrenderValue10>")
            Illustration2.Append("<DeathBenefit10>" + Math.Round(ebiOutputItem.deathBenefit_Scene1).ToString + "</DeathBenefit10>")

            Illustration2.Append("<WealthBooster10>" + Replace(Math.Round(ebiOutputItem.wealthBoosterYearly_Scene1).ToString, "-", "F") + "</WealthBooster10>")
            Illustration2.Append("<WealthBooster6>" + Replace(Math.Round(ebiOutputItem.wealthBoosterYearly_Scene2).ToString, "-", "F") + "</WealthBooster6>")
            Illustration2.Append("</InvestmentReturn2>")
        Next
        Illustration2.Append("</Illustration2>")
        Illustration1.Append("<Illustration1>")
        ' Resets the counter so Illustration1 numbers its rows from 1, whatever the first loop
        ' did.
        policyyear = 1
        For Each ebiOutputItem As TraditionalOutputParameters In ebiOutputArr1
            Illustration1.Append("<InvestmentReturn1>")
            Illustration1.Append("<PolicyYear>" + policyyear.ToString + "</PolicyYear>")
            ' Example: an entry age of 55 in policy year 3 gives 55 + 3 - 1 = 57.
            Illustration1.Append("<Age>" + (policyyear - 1 + ebiInput.Age).ToString + "</Age>")
            ' The annual premium is written unrounded here, while the other figures in this row
            ' are rounded.
            Illustration1.Append("<AnnualPremium>" + ebiOutputItem.AnnualPremium.ToString + "</AnnualPremium>")
            ' GuaranteedCashBenefit1 is read from AnnualPremium_US, and MaturityBenefit1 from
            ' GuaranteeAddition.
            Illustration1.Append("<GuaranteedCashBenefit1>" + Math.Round(ebiOutputItem.AnnualPremium_US).ToString + "</GuaranteedCashBenefit1>")
            Illustration1.Append("<MaturityBenefit1>" + Math.Round(ebiOutputItem.GuaranteeAddition).ToString + "</MaturityBenefit1>")
            Illustration1.Append("<Guaranteed_SV1>" + Math.Round(ebiOutputItem.GuaranteedSurrenderValue1).ToString + "</Guaranteed_SV1>")
            Illustration1.Append("<EstimatedPVReversionaryBonus10>" + Math.Round(ebiOutputItem.EstimatedAccumulatedBonusScene1).ToString + "</EstimatedPVReversionaryBonus10>")
            Illustration1.Append("<EstimatedPVReversionaryBonus6>" + Math.Round(ebiOutputItem.EstimatedAccumulatedBonusScene2).ToString + "</EstimatedPVReversionaryBonus6>")

            Illustration1.Append("<EstimatedTerminalBonus10>" + Math.Round(ebiOutputItem.EstimatedTerminalBonus1).ToString + "</EstimatedTerminalBonus10>")
            Illustration1.Append("<EstimatedTerminalBonus6>" + Math.Round(ebiOutputItem.EstimatedTerminalBonus2).ToString + "</EstimatedTerminalBonus6>")
            Illustration1.Append("<Estimated_Death_Benefit10>" + Math.Round(ebiOutputItem.DeathBenefit10).ToString + "</Estimated_Death_Benefit10>")
            Illustration1.Append("<Estimated_Death_Benefit6>" + Math.Round(ebiOutputItem.DeathBenefit6).ToString + "</Estimated_Death_Benefit6>")
            Illustration1.Append("<NonGuaranteed_SV10>" + Math.Round(ebiOutputItem.NonGuaranteedSurrenderValue1).ToString + "</NonGuaranteed_SV10>")
            Illustration1.Append("<NonGuaranteed_SV6>" + Math.Round(ebiOutputItem.NonGuaranteedSurrenderValue2).ToString + "</NonGuaranteed_SV6>")
            Illustration1.Append("</InvestmentReturn1>")
            policyyear = policyyear + 1
        Next
        Illustration1.Append("</Illustration1>")
        ' Illustration1 is placed before Illustration2 in the returned text.
        xmlResponse.Append(Illustration1)
        xmlResponse.Append(Illustration2)
        Return xmlResponse
    End Function

    ''' <summary>
    ''' Builds the ComboSummary block. It adds the traditional summary figures to the ULIP fund
    ''' values of the last policy year. The last row is found with ebiInput.Term - 1, so the ULIP
    ''' array must have at least ebiInput.Term elements, or the index fails and the caller's handler
    ''' reports it.
    ''' </summary>
    Public Shared Function GenerateGPGSModerate(ByVal ebiInput As TradInputParameter, _
                                                ByVal ebiOutputArr() As TraditionalOutputParameters, _
                                                ByVal ebiOutput() As TraditionalOutputParameters, _
                                                ByVal ebiOutputScene1 As TraditionalOutputParameters) As StringBuilder
        Dim ComboXml As New StringBuilder
        Dim PremiumPayable1, PremiumPayable10pay, CashBenefit1, MaturityBenefit10, GuaranteedMaturityBenefit1 As Double
        Dim TotalBenefitReceivable As Double
        Dim GuaranteedsumAssured4, GuaranteedsumAssured8, MaturityBenefit8, MaturityBenefit4 As Double
        Dim TotalBenefitReceivable4, TotalBenefitReceivable8 As Double
        Dim GuaranteedsumAssured10, Cashbenifit10, MaturityBenefit11 As Double
        PremiumPayable1 = 0
        TotalBenefitReceivable = 0
        TotalBenefitReceivable4 = 0
        TotalBenefitReceivable8 = 0
        GuaranteedsumAssured4 = 0
        GuaranteedsumAssured8 = 0
        MaturityBenefit8 = 0
        MaturityBenefit4 = 0
        GuaranteedMaturityBenefit1 = 0
        MaturityBenefit10 = 0
        PremiumPayable10pay = 0
        CashBenefit1 = 0
        GuaranteedsumAssured10 = 0
        Cashbenifit10 = 0
        MaturityBenefit11 = 0
        GuaranteedsumAssured10 = 0
        ' Each traditional summary figure is rounded once here, before it is combined or written.
        Cashbenifit10 = Math.Round(ebiOutputScene1.TotalGuaranteeCashBanefit)
        CashBenefit1 = Math.Round(ebiOutputScene1.totalGCYearly_Scene1)
        GuaranteedMaturityBenefit1 = Math.Round(ebiOutputScene1.GuaranteeMaturityBanefit)
        MaturityBenefit10 = Math.Round(ebiOutputScene1.TotalMaturityBenefitscene1)
        MaturityBenefit11 = Math.Round(ebiOutputScene1.TotalMaturityBenefitscene2)
        ' Scenario-1 combined maturity adds the traditional maturity benefit to the ULIP fund at
        ' the end of the last year, then rounds. For example, 300000 + 450000.4 gives 750000.
        MaturityBenefit4 = Math.Round(ebiOutputScene1.TotalMaturityBenefitscene1 + ebiOutput(ebiInput.Term - 1).fundAtEnd_Scene1)
        ' Same combination for scenario 2, using the _Scene2 fund value and the second traditional
        ' maturity total.
        MaturityBenefit8 = Math.Round(ebiOutputScene1.TotalMaturityBenefitscene2 + ebiOutput(ebiInput.Term - 1).fundAtEnd_Scene2)
        ' Adds the guaranteed cash benefits to the scenario-1 combined maturity. For example,
        ' 120000 + 750000 gives 870000.
        TotalBenefitReceivable = Cashbenifit10 + MaturityBenefit4
        PremiumPayable1 = ebiInput.AnnualPremium
        ComboXml.Append("<ComboSummary>")
        ComboXml.Append("<PremiumPayble1>" + Math.Round(PremiumPayable1).ToString + "</PremiumPayble1>")
        ' Total premium over the paying term is the annual premium times the premium payment term.
        ' For example, 50000 × 10 gives 500000.
        ComboXml.Append("<PremiumPayble10pay>" + Math.Round(PremiumPayable1 * ebiInput.PremiumPaymentTerm).ToString + "</PremiumPayble10pay>")
        ComboXml.Append("<CashBenefit1>" + Math.Round(CashBenefit1).ToString + "</CashBenefit1>")
        '------------------------BR changes of changing cash benefit mode starts--------------------------
        If (ebiInput.ModeOfIncome = "Monthly") Then
            ' The yearly cash benefit is split into twelve and rounded. For example, 12000 gives
            ' 1000, and 12500 gives 1041.67, written as 1042.
            ComboXml.Append("<CashBenefit1_new>" + Math.Round(CashBenefit1 / 12).ToString + "</CashBenefit1_new>")
        Else
            ComboXml.Append("<CashBenefit1_new>" + Math.Round(CashBenefit1).ToString + "</CashBenefit1_new>")
        End If
        '------------------------BR changes of changing cash benefit mode ends--------------------------
        ComboXml.Append("<Guaranteedamount1>" + Math.Round(GuaranteedMaturityBenefit1).ToString + "</Guaranteedamount1>")
        ' MaturityBenefit1 and LumpsumtobePaid_8 carry the scenario-1 combined maturity.
        ' LumpsumtobePaid_4 carries the scenario-2 combined maturity.
        ComboXml.Append("<MaturityBenefit1>" + Math.Round(MaturityBenefit4).ToString + "</MaturityBenefit1>")
        ComboXml.Append("<LumpsumtobePaid_4>" + Math.Round(MaturityBenefit8).ToString + "</LumpsumtobePaid_4>")
        ComboXml.Append("<LumpsumtobePaid_8>" + Math.Round(MaturityBenefit4).ToString + "</LumpsumtobePaid_8>")
        ComboXml.Append("<PremiumPaymentTerm>" + ebiInput.PremiumPaymentTerm.ToString + "</PremiumPaymentTerm>")
        ComboXml.Append("<ModeOfPayment>" + ebiInput.PremiumPaymentFrequencyDesc + "</ModeOfPayment>")
        ComboXml.Append("<CashBenefitMode>" + ebiInput.ModeOfIncome.ToString + "</CashBenefitMode>")
        ComboXml.Append("<Age>" + ebiInput.Age.ToString + "</Age>")
        ComboXml.Append("<TotalFirstPremiumwithTax>" + CalculateTotalfirstPremim(ebiInput).ToString() + "</TotalFirstPremiumwithTax>")
        ComboXml.Append("<PremiumInstallmentWithTax>" + Convert.ToString(ebiInput.AnnualPremium) + "</PremiumInstallmentWithTax>")
        ComboXml.Append("<TotalBenefitReceivable>" + Math.Round(TotalBenefitReceivable).ToString + "</TotalBenefitReceivable>")
        ' Both taxes are computed from the modal premium. Service tax is written as returned,
        ' while education cess is rounded.
        ComboXml.Append("<ServiceTax>" & GetServiceTax_Trad(ebiInput.ModalPremium).ToString() & "</ServiceTax>")
        ComboXml.Append("<EduCess>" & Math.Round(GetEducationCess_Trad(ebiInput.ModalPremium)).ToString() & "</EduCess>")
        ' TotalFirstPremium comes from the single premium amount of the input, not from the annual
        ' premium.
        ComboXml.Append("<TotalFirstPremium>" + Convert.ToString(ebiInput.SinglePremiumAmount) + "</TotalFirstPremium>")
        ComboXml.Append("<ProductType>Stories</ProductType>")
        ComboXml.Append("<ProductName></ProductName>")
        ComboXml.Append("<StoryCode>BR</StoryCode>")
        ComboXml.Append("<StoryName>OBTERO Prudential Grand Parent Gifting Solution- Moderate</StoryName>")
        ComboXml.Append("<ProductCode>UA6</ProductCode>")
        ComboXml.Append("<Term>" + ebiInput.Term.ToString + "</Term>")
        ComboXml.Append("<DeathBenefit>" + Convert.ToString(ebiInput.DeathBenefit) + "</DeathBenefit>")
        ComboXml.Append("<AnnualPremium>" + Convert.ToString(ebiInput.AnnualPremium) + "</AnnualPremium>")
        ComboXml.Append("</ComboSummary>")
        Return ComboXml
    End Function

#End Region

#Region "Windows Form Designer generated code"
#End Region

End Class
