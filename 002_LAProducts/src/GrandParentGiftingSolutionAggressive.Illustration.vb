' Builds the benefit illustration for a grandparent gifting plan that combines a traditional
' policy with a ULIP, then turns it into a PDF. EBI_Generate_Scenario_WB runs both projection
' engines, writes their headline figures as XML premium summaries, and adds the year-by-year
' tables from GenerateIllustrationforBR and the story section from GenerateGPGSAggressive. It
' wraps everything with the client details in one EBIResponse document, converts that to a DataSet
' and opens the resulting PDF. CalculateTotalfirstPremim supplies the instalment and first-payment
' amounts for the ULIP summary, and both helpers are Shared, so they keep no state between calls.
Imports System.Text
Imports System.IO
Imports Microsoft.Office.Interop
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class GrandParentGiftingSolutionAggressive : Inherits Product

    ''' <summary>
    ''' Runs the whole illustration pipeline in a fixed order: it projects both products, writes the
    ''' summaries, gathers the tables, wraps them in EBIResponse and renders the PDF. It relies on
    ''' the class fields ebiInput4, ebiInputUlip, EbiInput and the form controls being filled in
    ''' before the call.
    ''' </summary>
    Private Sub EBI_Generate_Scenario_WB()
        Try

            Dim ds As New DataSet
            Dim EBIResponse As New StringBuilder
            Dim ResponseDoc As New StringBuilder
            Dim Illustration1 As New StringBuilder
            Dim illustration As New StringBuilder
            Dim Illustration2 As New StringBuilder
            Dim str As String

            Dim ObjAnnuity As Annuity
            Dim PremiumWithTax As Double
            Dim BasePremium As Double
            Dim PremiumInstallment As Double
            Dim TotalFirstPremium As Double

            ' The array gets exactly ebiInput4.Term slots (indices 0 to Term-1), so a 20-year term
            ' gives 20 rows. It is handed to GenerateEBI_CA, whose return value is kept separately
            ' as the single summary record ebiOutput.
            ReDim ebiOutputArr(ebiInput4.Term - 1)
            ebiOutput = GenerateEBI_CA(ebiInput4, ebiOutputArr)

            ' Both attribute arrays are sized to the ULIP term, not the traditional term, because
            ' they go to generateEBIULIP together with ebiInputUlip.
            Dim AdaptedAttribute(ebiInputUlip.Term - 1) As Double 'WP2
            Dim UnAdaptedAttribute(ebiInputUlip.Term - 1) As Double 'WP2
            For i As Integer = 0 To ebiInputUlip.Term - 1  ' Array Set to zero during Array initialisation
                AdaptedAttribute(i) = 0
                UnAdaptedAttribute(i) = 0
            Next
            Dim objULIPCalc As New ULIPCalculation
            ReDim ebiOutputArr1(ebiInputUlip.Term - 1)
            ' The yearly ULIP rows in ebiOutputUlip are read later by index up to Term-1 for the
            ' yield figures, and the whole array is passed to GenerateIllustrationforBR.
            ebiOutputUlip = objULIPCalc.generateEBIULIP("WB2", ebiInputUlip, 8, 4, AdaptedAttribute, UnAdaptedAttribute)

            ObjAnnuity = New Annuity()

            ' Copies the class-level DateOfBirth into EbiInput before EbiInput is passed to the
            ' illustration builders and CreatePDF.
            EbiInput.DateOfBirth = DateOfBirth

            'Updating the premium parameters.
            ResponseDoc = New StringBuilder

            ' PremiumSummary2 holds the ULIP side of the plan. It is built first in ResponseDoc,
            ' but it ends up after the illustration tables in the final response.
            ResponseDoc.Append("<PremiumSummary2>")
            ResponseDoc.Append("<ProductType>ULIP</ProductType>")
            ResponseDoc.Append(" <ProductName>WealthBuilderII </ProductName>")
            ResponseDoc.Append(" <ProductCode>UA6</ProductCode>")
            ResponseDoc.Append("<StoryCode>BS</StoryCode>")
            ResponseDoc.Append("<StoryName>OBTERO Prudential Grand Parent Gifting Solution- Aggressive</StoryName>")
            ' Math.Round on a Double uses banker's rounding by default, so 1250.5 becomes 1250 and
            ' 1251.5 becomes 1252.
            ResponseDoc.Append("<ModalPremium>" & Math.Round(ebiInputUlip.ModalPremium).ToString() & "</ModalPremium>")
            ResponseDoc.Append("<AnnualPremium>" & Math.Round(ebiOutputUlip(0).annualisedPremium_Scene1).ToString() & "</AnnualPremium>")
            ResponseDoc.Append("<ModeofPayment>" & ebiInputUlip.PremiumPaymentFrequencyDesc & "</ModeofPayment>")
            ResponseDoc.Append("<Term>" & Math.Round(ebiInputUlip.Term).ToString() & "</Term>")
            ResponseDoc.Append("<DeathBenefit>" & ebiInputUlip.DeathBenefit & "</DeathBenefit>")
            ResponseDoc.Append("<PremiumPaymentTerm>" & ebiInputUlip.PremiumPaymentTerm.ToString() & "</PremiumPaymentTerm>")
            ResponseDoc.Append("<SalesChannel>" & EbiInput.salesChannel.ToString() & "</SalesChannel>")
            ResponseDoc.Append("<PortfolioStrategy>" & "Fixed" & "</PortfolioStrategy>")
            ' The yields come from the last projected year. If ebiInputUlip.Term is 0, the index
            ' is -1 and throws, which the Catch block reports in a message box.
            ResponseDoc.Append("<Yield6>" & ebiOutputUlip(ebiInputUlip.Term - 1).annualIRR6.ToString() & "</Yield6>")
            ResponseDoc.Append("<Yield10>" & ebiOutputUlip(ebiInputUlip.Term - 1).annualIRR10.ToString() & "</Yield10>")

            ' Each fund's share is held as a fraction and written as a percentage, so 0.25 becomes
            ' 25. The seven entries are written whatever their values, including zero shares.
            Dim fundaloc As String
            ResponseDoc.Append("<FundAllocations>")

            ResponseDoc.Append("<Fund>")
            ResponseDoc.Append("<Name>MAXIMISER V Fund</Name>")
            ResponseDoc.Append("<Value>" & (ebiInputUlip.MaximizerPCT * 100).ToString & "</Value>")
            ResponseDoc.Append("</Fund>")

            ResponseDoc.Append("<Fund>")
            ResponseDoc.Append("<Name>BLUECHIP Fund</Name>")
            ResponseDoc.Append("<Value>" & (ebiInputUlip.BluechipPCT * 100).ToString & "</Value>")
            ResponseDoc.Append("</Fund>")

            ResponseDoc.Append("<Fund>")
            ResponseDoc.Append("<Name>MONEY MARKET Fund</Name>")
            ResponseDoc.Append("<Value>" & (ebiInputUlip.MoneyMarketPCT * 100).ToString & "</Value>")
            ResponseDoc.Append("</Fund>")

            ResponseDoc.Append("<Fund>")
            ResponseDoc.Append("<Name>MULTI CAP BALANCED Fund</Name>")
            ResponseDoc.Append("<Value>" & (ebiInputUlip.MultiCapBalPCT * 100).ToString & "</Value>")
            ResponseDoc.Append("</Fund>")

            ResponseDoc.Append("<Fund>")
            ResponseDoc.Append("<Name>MULTI CAP GROWTH Fund</Name>")
            ResponseDoc.Append("<Value>" & (ebiInputUlip.MultiCapGrowthPCT * 100).ToString & "</Value>")
            ResponseDoc.Append("</Fund>")

            ResponseDoc.Append("<Fund>")
            ResponseDoc.Append("<Name>OPPORTUNITIES Fund</Name>")
            ResponseDoc.Append("<Value>" & (ebiInputUlip.OpportunityPCT * 100).ToString & "</Value>")
            ResponseDoc.Append("</Fund>")

            ResponseDoc.Append("<Fund>")
            ResponseDoc.Append("<Name>INCOME Fund</Name>")
            ResponseDoc.Append("<Value>" & (ebiInputUlip.IncomePCT * 100).ToString & "</Value>")
            ResponseDoc.Append("</Fund>")

            ResponseDoc.Append("</FundAllocations>")
            ResponseDoc.Append("<TargetFundATP>" & CmbAtpFund.Text & "</TargetFundATP>")
            ' When RdbFundAllc is checked the transfer date is written as 0; otherwise the month
            ' text from CmbTransferMonth is used. IIf evaluates both branches before choosing one.
            ResponseDoc.Append("<ATPTransferDate>" & IIf(RdbFundAllc.Checked = True, 0, CmbTransferMonth.Text) & "</ATPTransferDate>")
            Dim arrPrem() As Double
            ' arrPrem comes from CalculateTotalfirstPremim: index 0 is the per-instalment base, 1
            ' the annual amount, and 2 and 3 both hold the first payment. That is why index 3
            ' fills two tags here.
            arrPrem = CalculateTotalfirstPremim(ebiInputUlip)
            ResponseDoc.Append("<AnnualPremiumWithTax>" & Convert.ToString(arrPrem(1)) & "</AnnualPremiumWithTax>")
            ResponseDoc.Append("<BasePremium>" & Convert.ToString(arrPrem(0)) & "</BasePremium>")
            ResponseDoc.Append("<PremiumInstallment>" & Convert.ToString(arrPrem(2)) & "</PremiumInstallment>")
            ResponseDoc.Append("<TotalFirstPremium>" & Convert.ToString(arrPrem(3)) & "</TotalFirstPremium>")
            ResponseDoc.Append("<PremiumInstallmentWithTax>" & Convert.ToString(arrPrem(3)) & "</PremiumInstallmentWithTax>")
            ResponseDoc.Append("</PremiumSummary2>")

            ' PremiumSummary1 describes the traditional product from the summary record ebiOutput
            ' and its inputs in ebiInput4.
            ResponseDoc.Append("<PremiumSummary1>")

            ResponseDoc.Append("<ProductType>TRADITIONAL</ProductType>")
            ResponseDoc.Append("<ProductName>Cash Advantage</ProductName>")

            ResponseDoc.Append("<StoryCode>BS</StoryCode>")
            ResponseDoc.Append("<StoryName>OBTERO Prudential Grand Parent Gifting Solution- Aggressive</StoryName>")
            ResponseDoc.Append("<ProductCode>E10</ProductCode>")
            ResponseDoc.Append("<ModalPremium>" & Math.Round(ebiInput4.ModalPremium).ToString() & "</ModalPremium>")
            ResponseDoc.Append("<AnnualPremium>" & Math.Round(ebiOutput.AnnualPremium).ToString() & "</AnnualPremium>")
            ResponseDoc.Append("<ModeofPayment>" & ebiInput4.PremiumPaymentFrequencyDesc.ToString() & "</ModeofPayment>")
            ' Sum assured and death benefit are both the rounded annual premium times saMultiple.
            ' For example, 10000.4 rounds to 10000, and times a multiple of 10 gives 100000.
            ResponseDoc.Append("<SumAssured>" & (Math.Round(ebiOutput.AnnualPremium) * ebiInput4.saMultiple).ToString() & "</SumAssured>")
            ResponseDoc.Append("<DeathBenefit>" & (Math.Round(ebiOutput.AnnualPremium) * ebiInput4.saMultiple).ToString() & "</DeathBenefit>")
            ResponseDoc.Append("<CashBenefitMode>" & ebiInput4.ModeOfIncome.ToString() & "</CashBenefitMode>")
            ResponseDoc.Append("<PremiumPaymentTerm>" & ebiInput4.PremiumPaymentTerm.ToString() & "</PremiumPaymentTerm>")
            ' The term shown is always the premium payment term plus 10, so a 5-year payment term
            ' is reported as a 15-year policy.
            ResponseDoc.Append("<Term>" & (ebiInput4.PremiumPaymentTerm + 10).ToString() & "</Term>")
            ResponseDoc.Append("<ServiceTax>" & Math.Round(ebiOutput.ServiceTax).ToString() & "</ServiceTax>")
            ResponseDoc.Append("<EduCess>" & Math.Round(ebiOutput.EducationCess).ToString() & "</EduCess>")
            ResponseDoc.Append("<PremiumInstallment>" & Convert.ToString(Math.Round(ebiOutput.TotalFirstPremium)) & "</PremiumInstallment>")

            ResponseDoc.Append("<ServiceTax_2>" & Math.Round(ebiOutput.ServiceTax_US).ToString() & "</ServiceTax_2>")
            ResponseDoc.Append("<EduCess_2>" & Math.Round(ebiOutput.EducationCess_US).ToString() & "</EduCess_2>")
            ResponseDoc.Append("<AnnualPremiumwithoutTax>" & CStr(ebiOutput.AnnualPremium) & "</AnnualPremiumwithoutTax>")
            ResponseDoc.Append("<AnnualPremiumWithTax>" & CStr(ebiOutput.AnnualPremiumWithTax) & "</AnnualPremiumWithTax>")
            ResponseDoc.Append("<PremiumInstallment_1>" & Math.Round(ebiOutput.TotalPremium).ToString() & "</PremiumInstallment_1>")
            ResponseDoc.Append("<PremiumInstallment_2>" & Math.Round(ebiOutput.TotalPremium_US).ToString() & "</PremiumInstallment_2>")
            ResponseDoc.Append("<SalesChannel>" & ebiInput4.salesChannel.ToString() & "</SalesChannel>")
            ' Both the 10 and 6 scenario tags get the same total guaranteed cash benefit, because
            ' a guaranteed amount does not depend on the assumed return.
            ResponseDoc.Append("<GuaranteedSumAssuredScen10>" & Math.Round(ebiOutput.TotalGuaranteeCashBanefit).ToString() & "</GuaranteedSumAssuredScen10>")
            ResponseDoc.Append("<GuaranteedSumAssuredScen6>" & Math.Round(ebiOutput.TotalGuaranteeCashBanefit).ToString() & "</GuaranteedSumAssuredScen6>")
            ResponseDoc.Append("<GuaranteedMaturityBenefit10>" & Math.Round(ebiOutput.GuaranteeMaturityBanefit).ToString() & "</GuaranteedMaturityBenefit10>")
            ResponseDoc.Append("<GuaranteedMaturityBenefit6>" & ebiOutput.GuaranteeMaturityBanefit.ToString() & "</GuaranteedMaturityBenefit6>")
            ' The Scene1 fields go into the "10" tags and the Scene2 fields into the "6" tags.
            ' This pairing matches the one in GenerateIllustrationforBR.
            ResponseDoc.Append("<AccumulatedReversionaryBonus10>" & Math.Round(ebiOutput.EstimatedAccumulatedBonusScene1).ToString() & "</AccumulatedReversionaryBonus10>")
            ResponseDoc.Append("<AccumulatedReversionaryBonus6>" & Math.Round(ebiOutput.EstimatedAccumulatedBonusScene2).ToString() & "</AccumulatedReversionaryBonus6>")
            ResponseDoc.Append("<EstimatedTerminalBonus10>" & Math.Round(ebiOutput.EstimatedTerminalBonus1).ToString() & "</EstimatedTerminalBonus10>")
            ResponseDoc.Append("<EstimatedTerminalBonus6>" & Math.Round(ebiOutput.EstimatedTerminalBonus2).ToString() & "</EstimatedTerminalBonus6>")
            ResponseDoc.Append("<EstimatedTotalMaturityBenefit10>" & Math.Round(ebiOutput.TotalMaturityBenefitscene1).ToString() & "</EstimatedTotalMaturityBenefit10>")
            ResponseDoc.Append("<EstimatedTotalMaturityBenefit6>" & Math.Round(ebiOutput.TotalMaturityBenefitscene2).ToString() & "</EstimatedTotalMaturityBenefit6> ")
            ResponseDoc.Append("<GuaranteedCashBenefit>" & Math.Round(ebiOutput.GuaranteedCashBenefit).ToString() & "</GuaranteedCashBenefit> ")

            ResponseDoc.Append("<SpouseAge>" & Math.Round(EbiInput.SpouseAge).ToString() & "</SpouseAge>")
            ResponseDoc.Append("</PremiumSummary1>")

            Illustration1 = New StringBuilder

            ' GenerateIllustrationforBR takes the ULIP rows as its second argument and the
            ' traditional rows as its third, and returns both yearly tables already combined.
            Illustration1 = GenerateIllustrationforBR(EbiInput, ebiOutputUlip, ebiOutputArr)

            illustration = GenerateGPGSAggressive(EbiInput, ebiOutputArr, ebiOutputUlip, ebiOutput)

            ' The order of the sections inside EBIResponse is yearly tables, then premium
            ' summaries, then the story-specific section from GenerateGPGSAggressive. Whatever
            ' reads the DataSet sees them in this sequence.
            Illustration2.Append(Illustration1)
            Illustration2.Append(ResponseDoc)
            Illustration2.Append(illustration)


            EBIResponse.Append("<EBIResponse>")
            ' SecurityElement.Escape replaces the XML special characters in the names, so a
            ' surname containing & or < does not break the document.
            EBIResponse.Append("<FirstName>" & System.Security.SecurityElement.Escape(EbiInput.FirstName) & "</FirstName>")
            EBIResponse.Append("<LastName>" & System.Security.SecurityElement.Escape(EbiInput.LastName) & "</LastName>")
            EBIResponse.Append("<DateOfBirth>" + DateOfBirth + "</DateOfBirth>")
            EBIResponse.Append("<Gender>" + Gender + "</Gender>")
            EBIResponse.Append("<MaritalStatus>" + MaritalStatus + "</MaritalStatus>")
            EBIResponse.Append("<Staff>" & Staff.ToString() & "</Staff>")
            EBIResponse.Append("<Age>" & EbiInput.Age.ToString() & "</Age>")
            ' IIf turns the flag into "1" or "0" so that the tag always holds a digit.
            EBIResponse.Append("<ServiceTaxNotApplicable>" + IIf(EbiInput.ServiceTaxNotApplicable = True, "1", "0") + "</ServiceTaxNotApplicable>")
            ' AgeProof is escaped by hand. & is replaced first, so the &lt; and &gt; added
            ' afterwards are not escaped a second time.
            EBIResponse.Append("<AgeProof>" & AgeProof.ToString.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;") & "</AgeProof>")
            EBIResponse.Append(Illustration2)
            ' The success code is written unconditionally. Any failure before this point skips the
            ' rest of the Try block, so no partial response is built.
            EBIResponse.Append("<ErrorCode>E00</ErrorCode><ErrorMessage>Success</ErrorMessage>")
            EBIResponse.Append("</EBIResponse>")
            ' The finished XML text goes to create_dataSet, and the resulting DataSet is what
            ' CreatePDF renders.
            ds = create_dataSet(EBIResponse)

            Dim strPdfPath As String = CreatePDF(ds, EbiInput)
            ' The file is opened with its associated application only if CreatePDF returned a path
            ' that now exists. Otherwise the method ends silently.
            If File.Exists(strPdfPath) Then
                System.Diagnostics.Process.Start(strPdfPath)
            End If

        Catch ex As Exception
            ' Every exception raised anywhere in the pipeline ends up here. The user sees only its
            ' message, and no PDF is opened.
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Splits the annual premium by payment mode and returns four values. Index 0 is one
    ''' instalment, 1 is the annual premium, and 2 and 3 are the amount due up front. For 12000 the
    ''' results are: yearly, 12000 and 12000; half-yearly, 6000 and 6000; monthly, 1000 and 2000
    ''' (two instalments collected at the start); monthly CC, 1000 and 1000. Any other mode keeps
    ''' the full premium as the instalment and leaves the up-front amount at 0.
    ''' </summary>
    Public Shared Function CalculateTotalfirstPremim(ByVal ebiInput As TradInputParameter) As Double()
        Dim NumPrem As Double = 0, TotalFirstPremium As Double = 0
        Dim retarr(0 To 3) As Double
        ' Modes are compared in upper case. The exception is "HALF YEARLY" with a space, which
        ' matches only when written exactly that way.
        If ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "YEARLY" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "ANNUAL" Then
            NumPrem = ebiInput.PremiumAmount
            TotalFirstPremium = ebiInput.PremiumAmount
        ElseIf (ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "HALF-YEARLY" Or ebiInput.PremiumPaymentFrequencyDesc = "HALF YEARLY") Then
            NumPrem = ebiInput.PremiumAmount / 2
            TotalFirstPremium = ebiInput.PremiumAmount / 2

        ElseIf (ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "MONTHLY" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "MONTHLY-ECS" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "MONTHLYECS" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "MONTHLY-CASH/CHEQUE" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "MONTHLY-DD") Then
            NumPrem = ebiInput.PremiumAmount / 12
            TotalFirstPremium = 2 * NumPrem
            'Modification done for Monthly CC
        ElseIf (ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "MONTHLYCC" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "MONTHLY-CC") Then
            NumPrem = ebiInput.PremiumAmount / 12
            TotalFirstPremium = 1 * NumPrem
        Else
            NumPrem = ebiInput.PremiumAmount
        End If
        retarr(0) = NumPrem
        retarr(1) = ebiInput.PremiumAmount
        retarr(2) = TotalFirstPremium
        retarr(3) = TotalFirstPremium
        Return retarr
    End Function
    ''' <summary>
    ''' Builds two XML tables and returns them as one StringBuilder, with Illustration1 before
    ''' Illustration2 even though Illustration2 is built first. ebiOutput supplies the per-year fund
    ''' and charge rows, and ebiOutputArr1 supplies the bonus and surrender rows.
    ''' </summary>
    Public Shared Function GenerateIllustrationforBR(ByVal ebiInput As TradInputParameter, ByVal ebiOutput() As TraditionalOutputParameters, ByVal ebiOutputArr1() As TraditionalOutputParameters) As System.Text.StringBuilder
        Dim Illustration1 As StringBuilder
        Dim Illustration2 As StringBuilder
        Dim Asset As Short
        Dim YearCount As Short
        Dim RES As New StringBuilder
        Illustration2 = New StringBuilder
        YearCount = 1

        Illustration2.Append("<Illustration2>")
        ' Writes one InvestmentReturn2 element per row in ebiOutput, taking the year and age from
        ' the row itself rather than from a counter.
        For Each data As TraditionalOutputParameters In ebiOutput
            Illustration2.Append("<InvestmentReturn2>")
            Illustration2.Append("<Year>" & data.Year.ToString() & "</Year>")
            Illustration2.Append("<Age>" & data.Age.ToString() & "</Age>")
            Illustration2.Append("<AnnualPremium>" & Math.Round(data.annualisedPremium_Scene1).ToString() & "</AnnualPremium>")
            ' The premium and amount invested come from the Scene1 fields, while the allocation
            ' and admin charges come from Scene2. The charge fields that differ by scenario are
            ' written twice below, once with each suffix.
            Illustration2.Append("<PremiumAllocationCharge>" & Math.Round(data.premiumAllocationCharge_Scene2).ToString() & "</PremiumAllocationCharge>")
            Illustration2.Append("<PolicyAdminCharge>" & Math.Round(data.polAdminChargeYearly_Scene2).ToString() & "</PolicyAdminCharge>")
            Illustration2.Append("<AmountForInvestment>" & Math.Round(data.amtAvailableForInvestment_Scene1).ToString() & "</AmountForInvestment>")
            Illustration2.Append("<Topup>" & Math.Round(data.TopUp).ToString() & "</Topup>")

            Illustration2.Append("<Commission>" & Math.Round(data.commisionBrokerage_Scene1).ToString() & "</Commission>")
            Illustration2.Append("<MortalityCharge6>" & Math.Round(data.mortalityCharge_Scene2).ToString() & "</MortalityCharge6>")
            Illustration2.Append("<ServiceTax6>" & Math.Round(data.serviceTaxYearly_Scene2).ToString() & "</ServiceTax6>")
            Illustration2.Append("<GuaranteeCharge6>" & Math.Round(data.totalGCYearly_Scene2).ToString() & "</GuaranteeCharge6>")
            ' A rounded negative value has its minus sign replaced by "F", so -250.4 is written as
            ' "F250". Positive values are unchanged.
            Illustration2.Append("<FMC6>" & Replace(Math.Round(data.totalFMCYearly_Scene2).ToString(), "-", "F") & "</FMC6>")
            Illustration2.Append("<FundBeforeFMC6>" & Replace(Math.Round(data.fundBeforeFMC_Scene2).ToString(), "-", "F") & "</FundBeforeFMC6>")
            Illustration2.Append("<TotalCharge6>" & Math.Round(data.otherCharges_Scene2).ToString() & "</TotalCharge6>")
            Illustration2.Append("<FundValue6>" & Replace(Math.Round(data.fundAtEnd_Scene2).ToString(), "-", "F") & "</FundValue6>")
            Illustration2.Append("<ATF6>" & Replace(Math.Round(data.loyaltyAdditionYearly_Scene2).ToString(), "-", "F") & "</ATF6>")
            ' SurrenderValue6 and DeathBenefit6 do not get the "F" replacement, so a negative
            ' value keeps its minus sign. Their "10" counterparts differ: SurrenderValue10 is
            ' replaced and DeathBenefit10 is not.
            Illustration2.Append("<SurrenderValue6>" & Math.Round(data.surrenderValue_Scene2).ToString() & "</SurrenderValue6>")
            Illustration2.Append("<DeathBenefit6>" & Math.Round(data.deathBenefit_Scene2).ToString() & "</DeathBenefit6>")

            ' This second block repeats the charge and fund figures for the Scene1 projection
            ' under the "10" suffix.
            Illustration2.Append("<MortalityCharge10>" & Math.Round(data.mortalityCharge_Scene1).ToString() & "</MortalityCharge10>")
            Illustration2.Append("<ServiceTax10>" & Math.Round(data.serviceTaxYearly_Scene1).ToString() & "</ServiceTax10>")
            Illustration2.Append("<GuaranteeCharge10>" & Math.Round(data.totalGCYearly_Scene1).ToString() & "</GuaranteeCharge10>")

            Illustration2.Append("<FMC10>" & Replace(Math.Round(data.totalFMCYearly_Scene1).ToString(), "-", "F") & "</FMC10>")
            Illustration2.Append("<FundBeforeFMC10>" & Replace(Math.Round(data.fundBeforeFMC_Scene1).ToString(), "-", "F") & "</FundBeforeFMC10>")
            Illustration2.Append("<TotalCharge10>" & Math.Round(data.otherCharges_Scene1).ToString() & "</TotalCharge10>")
            Illustration2.Append("<FundValue10>" & Replace(Math.Round(data.fundAtEnd_Scene1).ToString(), "-", "F") & "</FundValue10>")
            Illustration2.Append("<ATF10>" & Replace(Math.Round(data.loyaltyAdditionYearly_Scene1).ToString(), "-", "F") & "</ATF10>")
            Illustration2.Append("<SurrenderValue10>" & Replace(Math.Round(data.surrenderValue_Scene1).ToString(), "-", "F") & "</SurrenderValue10>")
            Illustration2.Append("<DeathBenefit10>" & Math.Round(data.deathBenefit_Scene1).ToString() & "</DeathBenefit10>")
            ' Wealth booster is written for both scenarios. It follows the same negative-to-"F"
            ' rule as the fund values.
            Illustration2.Append("<WealthBooster10>" & Replace(Math.Round(data.wealthBoosterYearly_Scene1).ToString(), "-", "F") & "</WealthBooster10>")

            Illustration2.Append("<WealthBooster6>" & Replace(Math.Round(data.wealthBoosterYearly_Scene2).ToString(), "-", "F") & "</WealthBooster6>")
            Illustration2.Append("</InvestmentReturn2>")
        Next
        Illustration2.Append("</Illustration2>")

        Illustration1 = New StringBuilder
        Illustration1.Append("<Illustration1>")
        ' Asset counts policy years from 1 no matter what the row contains. Age is the entry age
        ' plus the completed years, so entry age 60 gives 60 in year 1 and 62 in year 3.
        Asset = 1
        For Each data1 As TraditionalOutputParameters In ebiOutputArr1
            Illustration1.Append("<InvestmentReturn1>")
            Illustration1.Append("<PolicyYear>" & Asset.ToString() & "</PolicyYear>")
            Illustration1.Append("<Age>" & (Asset - 1 + ebiInput.Age).ToString() & "</Age>")
            ' The annual premium is written unrounded with its full Double text, while every other
            ' figure in this row is rounded.
            Illustration1.Append("<AnnualPremium>" & data1.AnnualPremium.ToString() & "</AnnualPremium>")
            ' The guaranteed cash benefit column is taken from the row's AnnualPremium_US field,
            ' and the maturity benefit column from GuaranteeAddition.
            Illustration1.Append("<GuaranteedCashBenefit1>" & Math.Round(data1.AnnualPremium_US).ToString() & "</GuaranteedCashBenefit1>")
            Illustration1.Append("<MaturityBenefit1>" & Math.Round(data1.GuaranteeAddition).ToString() & "</MaturityBenefit1>")
            Illustration1.Append("<Guaranteed_SV1>" & Math.Round(data1.GuaranteedSurrenderValue1).ToString() & "</Guaranteed_SV1>")
            Illustration1.Append("<EstimatedPVReversionaryBonus10>" & Math.Round(data1.EstimatedAccumulatedBonusScene1).ToString() & "</EstimatedPVReversionaryBonus10>")
            Illustration1.Append("<EstimatedPVReversionaryBonus6>" & Math.Round(data1.EstimatedAccumulatedBonusScene2).ToString() & "</EstimatedPVReversionaryBonus6>")
            Illustration1.Append("<EstimatedTerminalBonus10>" & Math.Round(data1.EstimatedTerminalBonus1).ToString() & "</EstimatedTerminalBonus10>")
            Illustration1.Append("<EstimatedTerminalBonus6>" & Math.Round(data1.EstimatedTerminalBonus2).ToString() & "</EstimatedTerminalBonus6>")
            ' Death benefit and non-guaranteed surrender value appear once per scenario. The "10"
            ' tags use the fields ending in 10 or 1, and the "6" tags use those ending in 6 or 2.
            Illustration1.Append("<Estimated_Death_Benefit10>" & Math.Round(data1.DeathBenefit10).ToString() & "</Estimated_Death_Benefit10>")
            Illustration1.Append("<Estimated_Death_Benefit6>" & Math.Round(data1.DeathBenefit6).ToString() & "</Estimated_Death_Benefit6>")
            Illustration1.Append("<NonGuaranteed_SV10>" & Math.Round(data1.NonGuaranteedSurrenderValue1).ToString() & "</NonGuaranteed_SV10>")
            Illustration1.Append("<NonGuaranteed_SV6>" & Math.Round(data1.NonGuaranteedSurrenderValue2).ToString() & "</NonGuaranteed_SV6>")
            Illustration1.Append("</InvestmentReturn1>")
            Asset = Asset + 1
        Next
        Illustration1.Append("</Illustration1>")
        ' Combining the two builders into RES lets the caller append a single object, with the
        ' traditional table ahead of the ULIP table.
        RES.Append(Illustration1)
        RES.Append(Illustration2)
        Return RES
    End Function


End Class
