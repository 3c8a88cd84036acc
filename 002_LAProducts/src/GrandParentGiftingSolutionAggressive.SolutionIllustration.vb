' Builds the combo summary that the illustration report uses for the aggressive grandparent
' gifting story, and works out the split of a first premium by payment frequency.
' GenerateGPGSAggressive reads rounded totals from the scene-level output, adds the final-year
' fund values from the yearly output, and appends each figure as an element inside a single
' ComboSummary fragment. CalculateTotalfirstPremium works only from the input's premium amount and
' frequency description, so it needs nothing computed beforehand.
Option Explicit On
Imports EBIReportManagement
Partial Public Class GrandParentGiftingSolutionAggressive
    Inherits Product


    ''' <summary>
    ''' The yearly output array ebiOutput must hold at least Term entries because its last policy
    ''' year is read by zero-based index Term - 1. The returned StringBuilder holds only the
    ''' ComboSummary element, not a full document.
    ''' </summary>
    Public Shared Function GenerateGPGSAggressive(ByVal ebiInput As TradInputParameter, ByVal ebiOutputArr() As TraditionalOutputParameters, ByVal ebiOutput() As TraditionalOutputParameters, ByVal ebiOutputScene1 As TraditionalOutputParameters) As Text.StringBuilder
        Dim sb As New System.Text.StringBuilder
        Dim BenefitWhole_Scene1, BenefitWhole_Scene2, BenefitSurvival_Scene1, BenefitSurvival_Scene2, TotKeyBenefitWhole, TotKeyBenefitSurvival, GuaranteeCB, GuaranteeMaturityBenefit, GuaranteeMoneyBack, totalGCYearly, premiumAmount, premiumEndTerm, TotalMaturityBenefitScene1, TotalMaturityBenefitScene2, TotalMaturityBenefitNoneScene, TotalMaturityBenefitNoneScene2, BenefitWhole_NoneScene, BenefitSurvival_NoneScene, totalbenefitRecievable As Double
        BenefitWhole_Scene2 = 0.0#
        BenefitSurvival_Scene1 = 0.0#
        TotKeyBenefitWhole = 0.0#
        TotKeyBenefitSurvival = 0.0#
        BenefitWhole_Scene1 = 0.0#
        BenefitSurvival_Scene2 = 0.0#
        premiumAmount = 0.0#
        GuaranteeMoneyBack = 0.0#
        GuaranteeCB = 0.0#
        totalGCYearly = 0.0#
        GuaranteeMaturityBenefit = 0.0#
        premiumEndTerm = 0.0#
        TotalMaturityBenefitScene1 = 0.0#
        TotalMaturityBenefitScene2 = 0.0#
        TotalMaturityBenefitNoneScene = 0.0#
        TotalMaturityBenefitNoneScene2 = 0.0#
        BenefitWhole_NoneScene = 0.0#
        BenefitSurvival_NoneScene = 0.0#
        totalbenefitRecievable = 0.0#
        ' Totals are rounded to whole units as they are read, so the sums below add already
        ' rounded values.
        GuaranteeCB = System.Math.Round(ebiOutputScene1.TotalGuaranteeCashBanefit)
        totalGCYearly = System.Math.Round(ebiOutputScene1.totalGCYearly_Scene1)
        GuaranteeMaturityBenefit = System.Math.Round(ebiOutputScene1.GuaranteeMaturityBanefit)
        TotalMaturityBenefitScene1 = System.Math.Round(ebiOutputScene1.TotalMaturityBenefitscene1)
        TotalMaturityBenefitScene2 = System.Math.Round(ebiOutputScene1.TotalMaturityBenefitscene2)
        ' The scene 1 total adds the scene 1 maturity benefit to the fund left at the end of the
        ' last year. For example, 100000 plus 50000.4 rounds to 150000. Scene 2 below is built the
        ' same way from its own fields.
        BenefitWhole_Scene1 = System.Math.Round(ebiOutputScene1.TotalMaturityBenefitscene1 + ebiOutput(ebiInput.Term - 1).fundAtEnd_Scene1)
        BenefitSurvival_Scene2 = System.Math.Round(ebiOutputScene1.TotalMaturityBenefitscene2 + ebiOutput(ebiInput.Term - 1).fundAtEnd_Scene2)
        ' The total receivable is the guaranteed cash benefit plus the scene 1 total. With 40000
        ' and 150000 it is 190000.
        totalbenefitRecievable = GuaranteeCB + BenefitWhole_Scene1
        premiumAmount = ebiInput.AnnualPremium
        sb.Append("<ComboSummary>")
        sb.Append("<PremiumPayble1>" + System.Math.Round(premiumAmount).ToString + "</PremiumPayble1>")
        ' Total premium payable is the annual premium times the premium payment term. For example,
        ' 50000 over 10 years gives 500000.
        sb.Append("<PremiumPayble10pay>" + System.Math.Round(premiumAmount * (ebiInput.PremiumPaymentTerm)).ToString + "</PremiumPayble10pay>")
        sb.Append("<CashBenefit1>" + System.Math.Round(totalGCYearly).ToString + "</CashBenefit1>")
        ' Only a ModeOfIncome of "Monthly" divides the yearly cash benefit by 12, so 12000 becomes
        ' 1000. Any other value writes the yearly figure unchanged.
        If ebiInput.ModeOfIncome = "Monthly" Then
            sb.Append("<CashBenefit1_new>" + System.Math.Round(totalGCYearly / 12).ToString + "</CashBenefit1_new>")
        Else
            sb.Append("<CashBenefit1_new>" + System.Math.Round(totalGCYearly).ToString + "</CashBenefit1_new>")
        End If
        sb.Append("<Guaranteedamount1>" + System.Math.Round(GuaranteeMaturityBenefit).ToString + "</Guaranteedamount1>")
        sb.Append("<MaturityBenefit1>" + System.Math.Round(BenefitWhole_Scene1).ToString + "</MaturityBenefit1>")
        ' The scene 2 total is written as lump sum 4. Lump sum 8 and MaturityBenefit1 both carry
        ' the scene 1 total.
        sb.Append("<LumpsumtobePaid_4>" + System.Math.Round(BenefitSurvival_Scene2).ToString + "</LumpsumtobePaid_4>")
        sb.Append("<LumpsumtobePaid_8>" + System.Math.Round(BenefitWhole_Scene1).ToString + "</LumpsumtobePaid_8>")
        sb.Append("<PremiumPaymentTerm>" + ebiInput.PremiumPaymentTerm.ToString + "</PremiumPaymentTerm>")
        sb.Append("<ModeOfPayment>" + ebiInput.PremiumPaymentFrequencyDesc + "</ModeOfPayment>")
        sb.Append("<CashBenefitMode>" + ebiInput.ModeOfIncome.ToString + "</CashBenefitMode>")
        sb.Append("<Age>" + ebiInput.Age.ToString + "</Age>")
        ' The value comes straight from CalculateTotalfirstPremim and is not rounded here, unlike
        ' most other amounts.
        sb.Append("<TotalFirstPremiumwithTax>" + CalculateTotalfirstPremim(ebiInput).ToString + "</TotalFirstPremiumwithTax>")
        sb.Append("<TotalBenefitReceivable>" + System.Math.Round(totalbenefitRecievable).ToString + "</TotalBenefitReceivable>")
        sb.Append("<PremiumInstallmentWithTax>" + Convert.ToString(ebiInput.AnnualPremium) + "</PremiumInstallmentWithTax>")
        ' Service tax and education cess are worked out from the modal premium rather than the
        ' annual premium, then rounded.
        sb.Append("<ServiceTax>" + System.Math.Round(GetServiceTax_Trad(ebiInput.ModalPremium)).ToString + "</ServiceTax>")
        sb.Append("<EduCess>" + System.Math.Round(GetEducationCess_Trad(ebiInput.ModalPremium)).ToString + "</EduCess>")
        sb.Append("<TotalFirstPremium>" + Convert.ToString(ebiInput.SinglePremiumAmount) + "</TotalFirstPremium>")
        ' These product and story identifiers are fixed text that does not depend on the input.
        sb.Append("<ProductType>Stories</ProductType>")
        sb.Append("<ProductName></ProductName>")
        sb.Append("<StoryCode>BS</StoryCode>")
        sb.Append("<StoryName>OBTERO Grand Parent Gifting Solution- Aggressive</StoryName>")
        sb.Append("<ProductCode>UA6</ProductCode>")
        sb.Append("<Term>" + ebiInput.Term.ToString + "</Term>")
        sb.Append("<DeathBenefit>" + Convert.ToString(ebiInput.DeathBenefit) + "</DeathBenefit>")

        sb.Append("<AnnualPremium>" + Convert.ToString(ebiInput.AnnualPremium) + "</AnnualPremium>")
        sb.Append("</ComboSummary>")
        Return sb
    End Function

    ''' <summary>
    ''' Returns four amounts. Index 0 is one instalment, index 1 is the full premium amount, and
    ''' indexes 2 and 3 are the same first-collection amount. The ByRef input is only read.
    ''' </summary>
    Public Function CalculateTotalfirstPremium(ByRef ebiInput As TradInputParameter) As Double()
        Dim pmtFreq As Double
        ' The bound 3 gives four slots, indexes 0 through 3.
        Dim firstPremium(3) As Double
        Dim firstPremium_including_tax As Double
        ''Calculate first premium
        If ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "YEARLY" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "ANNUAL" Then
            pmtFreq = ebiInput.PremiumAmount
            firstPremium_including_tax = ebiInput.PremiumAmount
        ElseIf ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "HALF-YEARLY" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "HALF YEARLY" Then
            pmtFreq = ebiInput.PremiumAmount / 2
            firstPremium_including_tax = ebiInput.PremiumAmount / 2
        ElseIf ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-ECS" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLYECS" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-CASH/CHEQUE" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-DD" Then
            pmtFreq = ebiInput.PremiumAmount / 12
            ' The card-based monthly spellings in the next branch collect only one instalment,
            ' 2000 in the same example.
            firstPremium_including_tax = 2.00 * pmtFreq
        ElseIf ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLYCC" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-CC" Then
            pmtFreq = ebiInput.PremiumAmount / 12
            firstPremium_including_tax = 1.00 * pmtFreq
        Else
            pmtFreq = ebiInput.PremiumAmount
        End If
        ' Indexes 2 and 3 are always written with the same value.
        firstPremium(0) = pmtFreq
        firstPremium(1) = ebiInput.PremiumAmount
        firstPremium(2) = firstPremium_including_tax
        firstPremium(3) = firstPremium_including_tax
        Return firstPremium
    End Function
End Class
