' Builds a two-plan insurance illustration. generateInput copies the form fields into EbiInput,
' splits the premium 80/20 between an E10 plan (ebiInput4) and an E12 plan (ebiInput5), and stores
' per-plan tax, totals and sum assured in class fields. EBI_Generate_Scenario_WB reads ebiInput4,
' ebiInput5 and EbiInput, so generateInput has to fill them first. It runs both plan calculators,
' writes a premium-summary XML block for each plan, and wraps them with applicant details and two
' detail sections into one EBIResponse document, which it turns into a DataSet and then a PDF that
' it opens. GetAnnualPremium is a standalone helper that returns the modal premium only in policy
' months when an instalment falls due.
Imports System.IO
Imports System.Text
Partial Public Class GrandParentGiftingSolutionConservative
    Inherits Product

#Region "Global Variables"


#End Region

#Region " Variables"


#End Region

#Region " Controls"
#End Region

#Region "Generate Annual Premium"
    ''' <summary>
    ''' Returns dblModalPremium when a payment falls due in policy month intMonth of year intYear,
    ''' and 0 otherwise. Yearly and half-yearly matching is exact and case-sensitive. Monthly
    ''' matching ignores case and only needs the prefix, so "Monthly ECS" counts. Any other
    ''' frequency, such as quarterly, always gives 0.
    ''' </summary>
    Function GetAnnualPremium(ByVal strPremiumFrequency As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal intPPT As Integer, ByVal dblModalPremium As Double) As Double
        Dim blnCheck As Boolean
        ' Nothing is due after the payment term; for example, with intPPT 10, year 11 returns 0
        ' for every month.
        blnCheck = intYear > intPPT
        If blnCheck Then Return 0

        ' Yearly premiums fall in months 1, 13, 25 and so on, because 13 Mod 12 = 1; month 2 gives
        ' 0.
        blnCheck = ((strPremiumFrequency = "YEARLY") Or (strPremiumFrequency = "ANNUAL")) And intMonth Mod 12 = 1
        If blnCheck Then Return dblModalPremium

        ' Half-yearly premiums fall in months 1, 7, 13 and so on, because 7 Mod 6 = 1.
        blnCheck = strPremiumFrequency = "HALF-YEARLY" And intMonth Mod 6 = 1
        If blnCheck Then Return dblModalPremium
        ' Monthly modes are due every month within the payment term, so the month number is not
        ' checked.
        blnCheck = strPremiumFrequency.ToUpper.StartsWith("MONTHLY")
        If blnCheck Then Return dblModalPremium

        Return 0
    End Function

#End Region

#Region "Generate Input"
    ''' <summary>
    ''' Fills EbiInput, splits it into ebiInput4 (80%) and ebiInput5 (20%), and sets the per-plan
    ''' premium, tax and sum assured fields. Any exception is passed on to the caller; the fields
    ''' after the failing step keep their earlier values.
    ''' </summary>
    Private Sub generateInput(Optional ByVal isBackDate As Boolean = False)
        Try

            Dim blnCheck As Boolean
            ' An empty modal premium box is set to "0" so the Double.Parse calls below do not
            ' throw on it. The annual premium and premium-to-collect boxes get no such default.
            blnCheck = txtModalPremium.Text = ""
            If blnCheck Then txtModalPremium.Text = 0

            EbiInput.FirstName = FirstName
            EbiInput.LastName = LastName

            ' On a backdated policy the premium includes backdationInterestA. The death benefit,
            ' sum assured and modal premium then come from the premium-to-collect box instead of
            ' the modal premium box.
            EbiInput.PremiumAmount = Double.Parse(txtAnnualPremium.Text) + IIf(isBackDate, backdationInterestA, 0)
            ' IIf evaluates both arguments before choosing one, so txtPremToCollect and
            ' txtModalPremium must both hold numbers whichever branch applies.
            EbiInput.DeathBenefit = IIf(isBackDate, Double.Parse(txtPremToCollect.Text), Double.Parse(txtModalPremium.Text))
            EbiInput.Age = Age

            ' This value is replaced below by PPT + 10, but the parse still runs, so a non-numeric
            ' policy term still throws here.
            EbiInput.Term = Integer.Parse(cmbPolicyTerm.Text)
            EbiInput.AnnualPremium = Double.Parse(txtAnnualPremium.Text) + IIf(isBackDate, backdationInterestA, 0)
            EbiInput.SumAssured = IIf(isBackDate, Double.Parse(txtPremToCollect.Text), Double.Parse(txtModalPremium.Text))
            EbiInput.AnnPremium = EbiInput.AnnualPremium
            EbiInput.PremiumPaymentTerm = Convert.ToInt32(cmbPPT.Text)
            EbiInput.PortfolioStrategy = "Fixed"
            EbiInput.ServiceTaxNotApplicable = ServiceTaxNotApplicable
            EbiInput.ModalPremium = IIf(isBackDate, Double.Parse(txtPremToCollect.Text), Double.Parse(txtModalPremium.Text))
            EbiInput.PremiumPaymentFrequencyDesc = cmbPaymentMode.Text
            EbiInput.MultiCapGrowthPCT = 0.35
            EbiInput.IncomePCT = 0.65
            EbiInput.ModeOfIncome = cmbCashBenefitMode.Text
            EbiInput.salesChannel = cmbSalesChannel.Text

            ' The first matching test decides the channel code, so the order matters. "CA" matches
            ' as a substring anywhere in the name, so it is tested after the more specific names,
            ' and a name that matches nothing keeps its original text.
            If (EbiInput.salesChannel.ToUpper.Contains("AGENCY")) Then
                EbiInput.salesChannel = "1"
            ElseIf (EbiInput.salesChannel.ToUpper.Contains("OBTERO") And EbiInput.salesChannel.ToUpper.Contains("BANK")) Then
                EbiInput.salesChannel = "3"
            ElseIf (EbiInput.salesChannel.ToUpper.Contains("OBTERO") And EbiInput.salesChannel.ToUpper.Contains("SECURITIES")) Then
                EbiInput.salesChannel = "4"
            ElseIf (EbiInput.salesChannel.ToUpper.Contains("BLUECHIP")) Then
                EbiInput.salesChannel = "5"
            ElseIf (EbiInput.salesChannel.ToUpper.Contains("BAJAJ")) Then
                EbiInput.salesChannel = "7"
            ElseIf (EbiInput.salesChannel.ToUpper.Contains("CA")) Then
                EbiInput.salesChannel = "2"
            ElseIf (EbiInput.salesChannel.ToUpper.Contains("BROKER")) Then
                EbiInput.salesChannel = "6"
            ElseIf (EbiInput.salesChannel.ToUpper.Contains("PROP")) Then
                EbiInput.salesChannel = "8"
            End If
            EbiInput.FirstName = FirstName
            EbiInput.Gender = Gender
            EbiInput.DateOfBirth = DateOfBirth
            EbiInput.PremiumPaymentOption = EbiInput.ModeOfIncome
            ebiInput4.salesChannel = EbiInput.salesChannel


            ' The term is always set to the premium payment term plus 10; for example, a PPT of 10
            ' gives a term of 20. This is why the summary XML also writes Term as PPT + 10.
            EbiInput.Term = EbiInput.PremiumPaymentTerm + 10

            ebiInput4.ProductCode = "E10"
            ebiInput4.ProductName = "CashAdvantage"
            ebiInput4.salesChannel = EbiInput.salesChannel
            ebiInput4.Age = EbiInput.Age
            ' The E10 plan takes 80% of the premium. For example, an annual premium of 100000
            ' gives 80000 here and 20000 to the E12 plan below.
            ebiInput4.AnnPremium = 0.8 * EbiInput.AnnPremium
            ebiInput4.DeathBenefit = EbiInput.DeathBenefit
            ebiInput4.FirstName = EbiInput.FirstName
            ebiInput4.LastName = EbiInput.LastName
            ebiInput4.ModeOfIncome = EbiInput.ModeOfIncome
            ebiInput4.ModalPremium = 0.8 * EbiInput.ModalPremium
            ebiInput4.PremiumPaymentFrequency = EbiInput.PremiumPaymentFrequency
            ebiInput4.PremiumPaymentFrequencyDesc = EbiInput.PremiumPaymentFrequencyDesc
            ebiInput4.Term = EbiInput.Term
            ebiInput4.ServiceTaxNotApplicable = EbiInput.ServiceTaxNotApplicable
            ebiInput4.PremiumPaymentTerm = EbiInput.PremiumPaymentTerm
            ebiInput4.Gender = EbiInput.Gender


            ebiInput5.ProductCode = "E12"
            ebiInput5.ProductName = "SavingsSuraksha"
            ebiInput5.salesChannel = EbiInput.salesChannel
            ebiInput5.Age = EbiInput.Age
            ebiInput5.AnnPremium = 0.2 * EbiInput.AnnPremium
            ebiInput5.DeathBenefit = EbiInput.DeathBenefit
            ebiInput5.FirstName = EbiInput.FirstName
            ebiInput5.LastName = EbiInput.LastName
            ebiInput5.ModeOfIncome = EbiInput.ModeOfIncome
            ebiInput5.ModalPremium = 0.2 * EbiInput.ModalPremium
            ebiInput5.PremiumPaymentFrequency = EbiInput.PremiumPaymentFrequency
            ebiInput5.PremiumPaymentFrequencyDesc = EbiInput.PremiumPaymentFrequencyDesc
            ebiInput5.Term = EbiInput.Term
            ebiInput5.PremiumPaymentTerm = EbiInput.PremiumPaymentTerm
            ebiInput5.ServiceTaxNotApplicable = EbiInput.ServiceTaxNotApplicable
            ebiInput4.PremiumPaymentTerm = EbiInput.PremiumPaymentTerm


            ' Entry ages 56 to 60 get a sum-assured multiple of 7, and every other age, including
            ' 55 and 61, gets 10. Both plans always share the same multiple.
            If (EbiInput.Age > 55 And EbiInput.Age <= 60) Then
                ebiInput4.saMultiple = 7
                ebiInput4.SAOption = 7
                ebiInput5.saMultiple = 7
                ebiInput5.SAOption = 7
            Else
                ebiInput4.saMultiple = 10
                ebiInput4.SAOption = 10
                ebiInput5.saMultiple = 10
                ebiInput5.SAOption = 10
            End If

            ebiInput4.Gender = EbiInput.Gender
            ebiInput5.Gender = EbiInput.Gender
            ' Both plans share one frequency description, so the E12 copy serves for both.
            strModeOfPayment = ebiInput5.PremiumPaymentFrequencyDesc
            dblProduct1Premium = ebiInput4.ModalPremium
            dblProduct2Premium = ebiInput5.ModalPremium

            dblProduct1AnnualPremium = ebiInput4.AnnualPremium
            dblProduct2AnnualPremium = ebiInput5.AnnualPremium

            dblProduct1Term = ebiInput4.Term
            dblProduct2Term = ebiInput5.Term

            dblProduct1PPT = ebiInput4.PremiumPaymentTerm
            dblProduct2PPT = ebiInput5.PremiumPaymentTerm

            ' When tax does not apply, all four tax figures are zero, so each total premium below
            ' equals its modal premium.
            If (EbiInput.ServiceTaxNotApplicable = True) Then

                dblServiceTax1 = 0
                dblServiceTax2 = 0
                dblEduCess1 = 0
                dblEduCess2 = 0

            Else

                ' Convert.ToInt32 rounds each tax amount to a whole number using banker's rounding
                ' (halves go to the even number) before the amounts are summed.
                dblServiceTax1 = Convert.ToInt32(GetServiceTax_Trad(Convert.ToDouble(dblProduct1Premium)))
                dblServiceTax2 = Convert.ToInt32(GetServiceTax_Trad(Convert.ToDouble(dblProduct2Premium)))
                dblEduCess1 = Convert.ToInt32(GetEducationCess_Trad(Convert.ToDouble(dblProduct1Premium)))
                dblEduCess2 = Convert.ToInt32(GetEducationCess_Trad(Convert.ToDouble(dblProduct2Premium)))

            End If


            dblTotalTax1 = dblServiceTax1 + dblEduCess1
            dblTotalTax2 = dblServiceTax2 + dblEduCess2

            ' Monthly payments by ECS, direct debit or "dd" collect two instalments up front. For
            ' example, a modal premium of 4000 with 200 tax gives (4000 + 200) × 2 = 8400; other
            ' modes collect one instalment.
            If strModeOfPayment.ToLower.Contains("monthly") And (strModeOfPayment.ToLower.Contains("ecs") Or strModeOfPayment.ToLower.Contains("direct") Or strModeOfPayment.ToLower.Contains("debit") Or strModeOfPayment.ToLower.Contains("dd")) Then
                dblProduct1TotalPremium = (Convert.ToDouble(dblProduct1Premium) + dblTotalTax1) * 2
                dblProduct2TotalPremium = (Convert.ToDouble(dblProduct2Premium) + dblTotalTax2) * 2
            Else
                dblProduct1TotalPremium = Convert.ToDouble(dblProduct1Premium) + dblTotalTax1
                dblProduct2TotalPremium = Convert.ToDouble(dblProduct2Premium) + dblTotalTax2
            End If
            ' Sum assured is the plan's share of the annual premium times its multiple; for
            ' example, 80000 × 10 = 800000. When backdated, it uses the entered annual premium
            ' without the backdation interest.
            dblProduct1SumAssured = IIf(isBackDate, (Double.Parse(txtAnnualPremium.Text) * 0.8 * ebiInput4.saMultiple), (ebiInput4.AnnPremium * ebiInput4.saMultiple))
            dblProduct2SumAssured = IIf(isBackDate, (Double.Parse(txtAnnualPremium.Text) * 0.2 * ebiInput5.saMultiple), (ebiInput5.AnnPremium * ebiInput5.saMultiple))
            saMult = ebiInput4.saMultiple
        Catch ex As Exception
            ' Throw with no argument rethrows the same exception with its original stack trace.
            Throw
        End Try
    End Sub
#End Region

#Region "EBI"
    ''' <summary>
    ''' Needs generateInput to have run first. Runs both plan calculators, builds the response XML,
    ''' renders it to a PDF and opens it. Any exception is shown in a message box and goes no
    ''' further.
    ''' </summary>
    Private Sub EBI_Generate_Scenario_WB()
        Try
            Dim EBIResponse_PS As New StringBuilder
            Dim DS As DataSet
            Dim EBIResponsePath As String
            Dim EBIResponse_BQ As New StringBuilder
            Dim EBIResponse_Details_BQ As New StringBuilder
            Dim PS1 As New StringBuilder
            ' The array gets one element per policy year, so a term of 20 gives indexes 0 to 19.
            ' GenerateEBI_CA fills it and returns the summary totals.
            ebiOutputArr = New TraditionalOutputParameters(ebiInput4.Term - 1) {}
            ebiOutput = GenerateEBI_CA(ebiInput4, ebiOutputArr)

            ' The E12 plan uses its own year array and calculator in the same way. Both arrays are
            ' passed on to the illustration and detail builders below.
            ebiOutputArr1 = New TraditionalOutputParameters(ebiInput5.Term - 1) {}
            ebiOutput1 = GenerateEBI_SS(ebiInput5, ebiOutputArr1)
            PS1 = New StringBuilder
            PS1.Append("<PremiumSummary1>")
            PS1.Append("<ProductType>TRADITIONAL</ProductType>")
            PS1.Append("<ProductName>Cash Advantage</ProductName>")
            PS1.Append("<StoryCode>BQ</StoryCode>")
            PS1.Append("<StoryName>OBTERO Prudential Grand Parent Gifting Solution- Conservative</StoryName>")
            PS1.Append("<ProductCode>E10</ProductCode>")

            ' Values go into the XML without escaping, unlike the applicant names later. Most
            ' figures are rounded to whole units.
            PS1.Append("<ModalPremium>" + Math.Round(ebiInput4.ModalPremium).ToString + "</ModalPremium>")
            PS1.Append("<AnnualPremium>" + Math.Round(ebiOutput.AnnualPremium).ToString + "</AnnualPremium>")
            PS1.Append("<ModeofPayment>" + ebiInput4.PremiumPaymentFrequencyDesc.ToString + "</ModeofPayment>")
            ' Sum assured and death benefit are recomputed here from the rounded annual premium
            ' times the multiple, not taken from dblProduct1SumAssured.
            PS1.Append("<SumAssured>" + (Math.Round(ebiOutput.AnnualPremium) * ebiInput4.saMultiple).ToString + "</SumAssured>")
            PS1.Append("<DeathBenefit>" + (Math.Round(ebiOutput.AnnualPremium) * ebiInput4.saMultiple).ToString + "</DeathBenefit>")
            PS1.Append("<CashBenefitMode>" + ebiInput4.ModeOfIncome.ToString + "</CashBenefitMode>")
            PS1.Append("<PremiumPaymentTerm>" + ebiInput4.PremiumPaymentTerm.ToString + "</PremiumPaymentTerm>")
            ' This matches the PPT + 10 term set in generateInput.
            PS1.Append("<Term>" + (ebiInput4.PremiumPaymentTerm + 10).ToString + "</Term>")

            'Added on 11-09-2007

            PS1.Append("<ServiceTax>" + Math.Round(ebiOutput.ServiceTax).ToString + "</ServiceTax>")
            PS1.Append("<EduCess>" + Math.Round(ebiOutput.EducationCess).ToString + "</EduCess>")


            PS1.Append("<PremiumInstallment>" + Convert.ToString(Math.Round(ebiOutput.TotalFirstPremium)) + "</PremiumInstallment>")


            PS1.Append("<ServiceTax_2>" + Math.Round(ebiOutput.ServiceTax_US).ToString + "</ServiceTax_2>")
            PS1.Append("<EduCess_2>" + Math.Round(ebiOutput.EducationCess_US).ToString + "</EduCess_2>")

            ' Written with & and no rounding, so these two tags carry the full unrounded values;
            ' the E12 block rounds them.
            PS1.Append("<AnnualPremiumwithoutTax>" & ebiOutput.AnnualPremium & "</AnnualPremiumwithoutTax>")
            PS1.Append("<AnnualPremiumWithTax>" & ebiOutput.AnnualPremiumWithTax & "</AnnualPremiumWithTax>")
            PS1.Append("<PremiumInstallment_1>" + Math.Round(ebiOutput.TotalPremium).ToString + "</PremiumInstallment_1>")
            PS1.Append("<PremiumInstallment_2>" + Math.Round(ebiOutput.TotalPremium_US).ToString + "</PremiumInstallment_2>")
            PS1.Append("<SalesChannel>" + ebiInput4.salesChannel.ToString + "</SalesChannel>")
            ' The "10" and "6" tags hold two scenario variants. For E10, Scene1 values go to the
            ' "10" tags and Scene2 values to the "6" tags.
            PS1.Append("<GuaranteedSumAssuredScen10>" + Math.Round(ebiOutput.TotalGuaranteeCashBanefit).ToString + "</GuaranteedSumAssuredScen10>")
            PS1.Append("<GuaranteedSumAssuredScen6>" + Math.Round(ebiOutput.TotalGuaranteeCashBanefit).ToString + "</GuaranteedSumAssuredScen6>")
            PS1.Append("<GuaranteedMaturityBenefit10>" + Math.Round(ebiOutput.GuaranteeMaturityBanefit).ToString + "</GuaranteedMaturityBenefit10>")
            PS1.Append("<GuaranteedMaturityBenefit6>" + ebiOutput.GuaranteeMaturityBanefit.ToString + "</GuaranteedMaturityBenefit6>")
            PS1.Append("<AccumulatedReversionaryBonus10>" + Math.Round(ebiOutput.EstimatedAccumulatedBonusScene1).ToString + "</AccumulatedReversionaryBonus10>")
            PS1.Append("<AccumulatedReversionaryBonus6>" + Math.Round(ebiOutput.EstimatedAccumulatedBonusScene2).ToString + "</AccumulatedReversionaryBonus6>")
            'end
            PS1.Append("<EstimatedTerminalBonus10>" + Math.Round(ebiOutput.EstimatedTerminalBonus1).ToString + "</EstimatedTerminalBonus10>")
            PS1.Append("<EstimatedTerminalBonus6>" + Math.Round(ebiOutput.EstimatedTerminalBonus2).ToString + "</EstimatedTerminalBonus6>")
            PS1.Append("<EstimatedTotalMaturityBenefit10>" + Math.Round(ebiOutput.TotalMaturityBenefitscene1).ToString + "</EstimatedTotalMaturityBenefit10>")
            PS1.Append("<EstimatedTotalMaturityBenefit6>" + Math.Round(ebiOutput.TotalMaturityBenefitscene2).ToString + "</EstimatedTotalMaturityBenefit6> ")
            PS1.Append("<GuaranteedCashBenefit>" + Math.Round(ebiOutput.GuaranteedCashBenefit).ToString + "</GuaranteedCashBenefit> ")
            PS1.Append("<SpouseAge>" + Math.Round(EbiInput.SpouseAge).ToString + "</SpouseAge>")
            PS1.Append("</PremiumSummary1>")

            PS1.Append("<PremiumSummary2>")
            PS1.Append("<ProductType>TRADITIONAL</ProductType>")
            PS1.Append("<ProductName>Savings Suraksha</ProductName>")
            PS1.Append("<ProductCode>E12</ProductCode>")
            PS1.Append("<StoryCode>BQ</StoryCode>")
            PS1.Append("<StoryName>OBTERO Prudential Grand Parent Gifting Solution- Conservative</StoryName>")
            PS1.Append("<ModalPremium>" + Math.Round(ebiInput5.ModalPremium).ToString + "</ModalPremium>")
            PS1.Append("<AnnualPremium>" + Math.Round(ebiOutput1.AnnualPremium).ToString + "</AnnualPremium>")
            PS1.Append("<ModeofPayment>" + ebiInput5.PremiumPaymentFrequencyDesc.ToString + "</ModeofPayment>")
            PS1.Append("<SumAssured>" + (Math.Round(ebiOutput1.AnnualPremium) * ebiInput5.saMultiple).ToString + "</SumAssured>")
            PS1.Append("<DeathBenefit>" + (Math.Round(ebiOutput1.AnnualPremium) * ebiInput5.saMultiple).ToString + "</DeathBenefit>")

            PS1.Append("<CashBenefitMode>" + ebiInput5.ModeOfIncome.ToString + "</CashBenefitMode>")
            ' The E12 block writes the payment term and sales channel from EbiInput. These equal
            ' the ebiInput5 copies, which generateInput set from EbiInput.
            PS1.Append("<PremiumPaymentTerm>" + EbiInput.PremiumPaymentTerm.ToString + "</PremiumPaymentTerm>")
            PS1.Append("<Term>" + (ebiInput5.PremiumPaymentTerm + 10).ToString + "</Term>")

            'Added on 11-09-2007
            PS1.Append("<ServiceTax>" + Math.Round(ebiOutput1.ServiceTax).ToString + "</ServiceTax>")
            PS1.Append("<EduCess>" + Math.Round(ebiOutput1.EducationCess).ToString + "</EduCess>")


            PS1.Append("<ServiceTax_2>" + Math.Round(ebiOutput1.ServiceTax_US).ToString + "</ServiceTax_2>")
            PS1.Append("<EduCess_2>" + Math.Round(ebiOutput1.EducationCess_US).ToString + "</EduCess_2>")
            'end
            PS1.Append("<AnnualPremiumwithoutTax>" + Math.Round(ebiOutput1.AnnualPremium).ToString + "</AnnualPremiumwithoutTax>")
            PS1.Append("<AnnualPremiumWithTax>" + Math.Round(ebiOutput1.AnnualPremiumWithTax).ToString + "</AnnualPremiumWithTax>")
            PS1.Append("<PremiumInstallment_1>" + Math.Round(ebiOutput1.TotalPremium).ToString + "</PremiumInstallment_1>")
            PS1.Append("<PremiumInstallment_2>" + Math.Round(ebiOutput1.TotalPremium_US).ToString + "</PremiumInstallment_2>")
            PS1.Append("<PremiumInstallment>" + Math.Round(ebiOutput1.TotalFirstPremium).ToString + "</PremiumInstallment>")
            PS1.Append("<SalesChannel>" + EbiInput.salesChannel.ToString + "</SalesChannel>")
            ' Most E12 figures from here on are written unrounded.
            PS1.Append("<GuaranteedSumAssuredScen10>" + ebiOutput1.TotalGuaranteeCashBanefit.ToString + "</GuaranteedSumAssuredScen10>")
            PS1.Append("<GuaranteedSumAssuredScen6>" + ebiOutput1.TotalGuaranteeCashBanefit.ToString + "</GuaranteedSumAssuredScen6>")
            PS1.Append("<GuaranteedMaturityBenefit10>" + ebiOutput1.GuaranteeMaturityBanefit.ToString + "</GuaranteedMaturityBenefit10>")
            PS1.Append("<GuaranteedMaturityBenefit6>" + ebiOutput1.GuaranteeMaturityBanefit.ToString + "</GuaranteedMaturityBenefit6>")
            ' For E12, Scene2 values go to the "10" tags and Scene1 values to the "6" tags, the
            ' reverse of the E10 block.
            PS1.Append("<AccumulatedReversionaryBonus10>" + ebiOutput1.EstimatedAccumulatedBonusScene2.ToString + "</AccumulatedReversionaryBonus10>")
            PS1.Append("<AccumulatedReversionaryBonus6>" + ebiOutput1.EstimatedAccumulatedBonusScene1.ToString + "</AccumulatedReversionaryBonus6>")

            PS1.Append("<EstimatedTerminalBonus10>" + ebiOutput1.EstimatedTerminalBonus2.ToString + "</EstimatedTerminalBonus10>")
            PS1.Append("<EstimatedTerminalBonus6>" + ebiOutput1.EstimatedTerminalBonus1.ToString + "</EstimatedTerminalBonus6>")
            ' Only the E12 block writes yield values; Yield1 goes to the "6" tag and Yield2 to the
            ' "10" tag.
            PS1.Append("<Yield6>" + ebiOutput1.Yield1.ToString + "</Yield6>")
            PS1.Append("<Yield10>" + ebiOutput1.Yield2.ToString + "</Yield10>")
            PS1.Append("<GuaranteedCashBenefit>" + ebiOutput1.GuaranteedCashBenefit.ToString + "</GuaranteedCashBenefit> ")
            PS1.Append("<EstimatedTotalMaturityBenefit10>" + ebiOutput1.TotalMaturityBenefitscene2.ToString + "</EstimatedTotalMaturityBenefit10>")
            PS1.Append("<EstimatedTotalMaturityBenefit6>" + ebiOutput1.TotalMaturityBenefitscene1.ToString + "</EstimatedTotalMaturityBenefit6> ")
            PS1.Append("<TotalMaturityBonus>" + ebiOutput1.EstimatedTotalVestingAmtScene1.ToString + "</TotalMaturityBonus> ")
            PS1.Append("<SpouseAge>" + Math.Round(EbiInput.SpouseAge).ToString + "</SpouseAge>")
            PS1.Append("</PremiumSummary2>")
            Dim EBIResponse_BQ_PS As New StringBuilder
            EBIResponse_BQ = New StringBuilder
            ' The body is assembled in a fixed order: the year-by-year illustration, then both
            ' premium summaries, then the solution detail section.
            EBIResponse_BQ = GenerateIllustrationforBQ(EbiInput, ebiOutputArr, ebiOutputArr1)

            EBIResponse_Details_BQ = GPGSConservativeSolution(EbiInput, ebiOutputArr, ebiOutputArr1, ebiOutput, ebiOutput1)
            EBIResponse_BQ_PS.Append(EBIResponse_BQ)
            EBIResponse_BQ_PS.Append(PS1)
            EBIResponse_BQ_PS.Append(EBIResponse_Details_BQ)
            EBIResponse_PS.Append("<EBIResponse>")
            ' SecurityElement.Escape replaces XML special characters, so names containing & or <
            ' still give well-formed XML. Date of birth, gender and marital status are written as
            ' they are.
            EBIResponse_PS.Append("<FirstName>" + System.Security.SecurityElement.Escape(EbiInput.FirstName) + "</FirstName>")
            EBIResponse_PS.Append("<LastName>" + System.Security.SecurityElement.Escape(EbiInput.LastName) + "</LastName>")
            EBIResponse_PS.Append("<DateOfBirth>" + DateOfBirth + "</DateOfBirth>")
            EBIResponse_PS.Append("<Gender>" + Gender + "</Gender>")
            EBIResponse_PS.Append("<MaritalStatus>" + MaritalStatus + "</MaritalStatus>")
            EBIResponse_PS.Append("<Staff>" + Staff.ToString + "</Staff>")
            EBIResponse_PS.Append("<Age>" + EbiInput.Age.ToString + "</Age>")

            ' The tax flag is written as "1" or "0", not as True or False.
            EBIResponse_PS.Append("<ServiceTaxNotApplicable>" + IIf(EbiInput.ServiceTaxNotApplicable = True, "1", "0") + "</ServiceTaxNotApplicable>")

            ' "&" must be replaced first, or the "&" inside "&lt;" and "&gt;" would be escaped
            ' again.
            EBIResponse_PS.Append("<AgeProof>" + AgeProof.ToString.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;") + "</AgeProof>")
            EBIResponse_PS.Append(EBIResponse_BQ_PS)
            ' A success code is always written, since any failure before this point jumps to the
            ' catch block and no response is produced.
            EBIResponse_PS.Append("<ErrorCode>E00</ErrorCode><ErrorMessage>Success</ErrorMessage>")
            EBIResponse_PS.Append("</EBIResponse>")
            ' create_dataSet turns the XML text into a DataSet, which CreatePDF uses to produce
            ' the file and return its path.
            DS = create_dataSet(EBIResponse_PS)
            EBIResponsePath = Me.CreatePDF(DS, EbiInput)
            If File.Exists(EBIResponsePath) Then
                ' Process.Start on a file path opens the file in the application the system has
                ' registered for PDF files.
                System.Diagnostics.Process.Start(EBIResponsePath)
            End If
        Catch ex As Exception
            ' Only the exception message is shown; the stack trace is lost, and the form keeps
            ' running.
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region

End Class
