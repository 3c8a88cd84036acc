' Builds an XML ComboSummary fragment for a two-life family income plan from precomputed scenario
' outputs and annuity amounts, and computes a first-installment premium with taxes.
' GenerateFISConservativeIISolution reads the payment-frequency text to set the input's annual
' premium, derives premium and benefit totals, and then appends each figure as an element to a
' StringBuilder. CalculateTotalfirstPremium sets AnnPremium and SinglePremiumAmount on the same
' input object. The summary's TotalFirstPremium element is read from SinglePremiumAmount, which
' only CalculateTotalfirstPremium sets in this class.
#Region " Imports "

Imports System.Text

#End Region

Partial Public Class FamilyIncomeSolution2Conservative
    Inherits Product


    ''' <summary>
    ''' Shared, so it needs no instance. ebiOutputArr is read at indexes 0 and 2, so it must hold at
    ''' least three elements. ebiInput.AnnPremium is overwritten as a side effect, and the builder
    ''' returned holds a single ComboSummary element.
    ''' </summary>
    Public Shared Function GenerateFISConservativeIISolution(ByVal ebiInput As TradInputParameter, _
            ByVal ebiOutputArr() As TraditionalOutputParameters, ByVal ebiOutputScene1 As TraditionalOutputParameters, _
            ByVal ebiOutputiCare As TraditionalOutputParameters, _
            ByVal Annuity6 As Double, ByVal Annuity10 As Double, _
            ByVal Annuity6_Survivor As Double, ByVal Annuity10_Survivor As Double) As StringBuilder

        Dim sbComboSumm As New StringBuilder
        Dim pptFreq As Integer

        Dim annualprem, ADB As Double
        ADB = 0
        Dim DB, DBADB As Double
        DB = 0
        DBADB = 0
        'MTB  = maturity benefit

        DB = ebiOutputScene1.DeathBenefit
        DBADB = ebiOutputScene1.DeathBenefit + ebiOutputScene1.ADBRSA

        Dim DB6, DB10, MTB_6, MTB_10, AnnuityPayoutDuringTerm, totalPremiumPayable, totalPremiumPayableSurvivor, TotalReceive, TotalReceiveSurvivor As Double
        DB6 = 0
        DB10 = 0
        MTB_6 = 0
        MTB_10 = 0
        AnnuityPayoutDuringTerm = 0
        ' Both death-benefit variants come from the third scenario element and are rounded to
        ' whole units before being written out.
        DB6 = System.Math.Round(ebiOutputArr(2).DeathBenefit6)
        DB10 = System.Math.Round(ebiOutputArr(2).DeathBenefit10)

        MTB_6 = System.Math.Round(ebiOutputScene1.TotalMaturityBenefitscene1)
        MTB_10 = System.Math.Round(ebiOutputScene1.TotalMaturityBenefitscene2)

        DB = ebiOutputArr(0).deathBenefit_Scene1 + ebiOutputScene1.DeathBenefit
        DBADB = ebiOutputArr(0).deathBenefit_Scene1 + ebiOutputScene1.DeathBenefit + ebiOutputScene1.ADBRSA
        ' ToUpper makes the match case-insensitive, and a Nothing description would throw here. An
        ' unmatched description, such as "SINGLE", leaves pptFreq at 0 and AnnPremium unchanged.
        ' For example, "Quarterly" with a modal premium of 2500 gives an AnnPremium of 10000 and a
        ' pptFreq of 4.
        Select Case ebiInput.PremiumPaymentFrequencyDesc.ToUpper

            Case "ANNUAL", "YEARLY"
                ebiInput.AnnPremium = ebiInput.ModalPremium
                pptFreq = 1
            Case "HALF-YEARLY", "HALF YEARLY"
                ebiInput.AnnPremium = ebiInput.ModalPremium * 2
                pptFreq = 2
            Case "QUARTERLY"
                ebiInput.AnnPremium = ebiInput.ModalPremium * 4
                pptFreq = 4
            Case "MONTHLY-CASH/CHEQUE", "MONTHLY", "MONTHLY-ECS", "MONTHLY-CC", "MONTHLY-PDC", "MONTHLY-DD", "MONTHLY-CASH/CHQ", "MONTHLY-CC/PDC/DD", "MONTHLY-CASH", "MONTHLY-CHEQUE", "MONTHLY-CREDIT CARD", "MONTHLY-DEMAND DRAFT", "MONTHLY-DIRECT DEBIT"
                ebiInput.AnnPremium = ebiInput.ModalPremium * 12
                pptFreq = 12
        End Select

        Dim TotalfirstPremiuminTax, TotalfirstPremiuminTaxSurvivor As Double
        TotalfirstPremiuminTax = 0
        TotalfirstPremiuminTaxSurvivor = 0
        TotalfirstPremiuminTax = System.Math.Round(ebiOutputScene1.AnnualPremiumWithTax + ebiOutputiCare.AnnualPremiumWithTax)
        ' This scales the per-installment survivor premiums of the base and iCare parts to a year.
        ' For example, (1000 + 200) * 12 = 14400. If pptFreq stayed 0, the result is 0.
        TotalfirstPremiuminTaxSurvivor = System.Math.Round((ebiOutputScene1.TotalPremium_US + ebiOutputiCare.BasePremium_US) * pptFreq)

        annualprem = 0
        annualprem = ebiOutputScene1.AnnualPremium

        totalPremiumPayableSurvivor = 0
        totalPremiumPayable = 0
        TotalReceiveSurvivor = 0
        TotalReceive = 0

        ' The first year at the with-tax rate plus nine more years at the survivor rate, ten years
        ' in all. For example, 15000 + 14400 * 9 = 144600.
        totalPremiumPayableSurvivor = TotalfirstPremiuminTax + (TotalfirstPremiuminTaxSurvivor * 9)
        TotalReceiveSurvivor = System.Math.Round(ebiOutputArr(2).DeathBenefit10)

        TotalReceive = System.Math.Round(ebiOutputArr(2).DeathBenefit6)

        ' Always three annual premiums, whatever PremiumPaymentTerm holds. For example, 10000 * 3
        ' = 30000.
        totalPremiumPayable = ebiInput.AnnPremium * 3
        ' Pays the survivor annuity for each year from the current age up to 70, then adds the
        ' maturity benefit. For example, age 40, an annuity of 5000 and an MTB_10 of 100000 give
        ' 5000 * 30 + 100000 = 250000. An age above 70 makes the annuity part negative.
        AnnuityPayoutDuringTerm = System.Math.Round((Annuity10_Survivor * (70 - ebiInput.Age)) + MTB_10)
        ' This replaces the value set two lines earlier. It adds the ADB rider sum assured, the
        ' rounded DeathBenefit10 and 30 years of Annuity10, from age 70 to 100. For example,
        ' 500000 + 800000 + 6000 * 30 = 1480000.
        TotalReceive = System.Math.Round(ebiInput.ADBRSumAssured + TotalReceiveSurvivor + Annuity10 * (100 - 70))

        sbComboSumm.Append("<ComboSummary>")
        sbComboSumm.Append("<PremiumPaymentTerm>" & ebiInput.PremiumPaymentTerm.ToString() & "</PremiumPaymentTerm>")
        sbComboSumm.Append("<ModeOfPayment>" & ebiInput.PremiumPaymentFrequencyDesc & "</ModeOfPayment>")
        sbComboSumm.Append("<AnnualPremium>" & Convert.ToString(ebiInput.AnnPremium) & "</AnnualPremium>")
        sbComboSumm.Append("<Age>" & ebiInput.Age.ToString() & "</Age>")
        sbComboSumm.Append("<SpouseAge>" & ebiInput.SpouseAge.ToString() & "</SpouseAge>")
        sbComboSumm.Append("<TotalFirstPremiumwithTax>" & TotalfirstPremiuminTax.ToString() & "</TotalFirstPremiumwithTax>")
        sbComboSumm.Append("<TotalSecondPremiumwithTax>" & TotalfirstPremiuminTaxSurvivor.ToString() & "</TotalSecondPremiumwithTax>")
        sbComboSumm.Append("<ModalPremium>" & System.Math.Round(ebiInput.ModalPremium).ToString() & "</ModalPremium>")
        ' The installment-with-tax element carries the same AnnPremium value as AnnualPremium.
        sbComboSumm.Append("<PremiumInstallmentWithTax>" & Convert.ToString(ebiInput.AnnPremium) & "</PremiumInstallmentWithTax>")
        ' Service tax and education cess are computed on the modal premium and rounded separately.
        sbComboSumm.Append("<ServiceTax>" & System.Math.Round(GetServiceTax_Trad(ebiInput.ModalPremium)).ToString() & "</ServiceTax>")
        sbComboSumm.Append("<EduCess>" & System.Math.Round(GetEducationCess_Trad(ebiInput.ModalPremium)).ToString() & "</EduCess>")
        sbComboSumm.Append("<TotalFirstPremium>" & Convert.ToString(ebiInput.SinglePremiumAmount) & "</TotalFirstPremium>")
        sbComboSumm.Append("<ProductType>" & "Stories" & "</ProductType>")
        sbComboSumm.Append("<ProductName>" & "</ProductName>")
        sbComboSumm.Append("<StoryCode>BU</StoryCode>")
        sbComboSumm.Append("<StoryName>Contoso Life Family Income Solution II – Conservative Solution</StoryName>")
        sbComboSumm.Append("<ProductCode>E11</ProductCode>")
        sbComboSumm.Append("<TotalPremiumPayableSurvivor>" & Convert.ToString(totalPremiumPayableSurvivor) & "</TotalPremiumPayableSurvivor>")
        ' This element carries AnnuityPayoutDuringTerm, not the TotalReceiveSurvivor variable.
        sbComboSumm.Append("<TotalReceiveSurvivor>" & Convert.ToString(AnnuityPayoutDuringTerm) & "</TotalReceiveSurvivor>")
        sbComboSumm.Append("<TotalPremiumPayable>" & Convert.ToString(totalPremiumPayable) & "</TotalPremiumPayable>")
        sbComboSumm.Append("<TotalReceive>" & Convert.ToString(TotalReceive) & "</TotalReceive>")
        sbComboSumm.Append("<Term>" & ebiInput.Term.ToString() & "</Term>")
        sbComboSumm.Append("<AnnualIncome6>" & Math.Round(Annuity6).ToString() & "</AnnualIncome6>")
        sbComboSumm.Append("<AnnualIncome10>" & Math.Round(Annuity10).ToString() & "</AnnualIncome10>")
        sbComboSumm.Append("<AnnualIncome6Survivor>" & Math.Round(Annuity6_Survivor).ToString() & "</AnnualIncome6Survivor>")
        sbComboSumm.Append("<AnnualIncome10Survivor>" & Math.Round(Annuity10_Survivor).ToString() & "</AnnualIncome10Survivor>")
        sbComboSumm.Append("<EstimatedTotalMaturityBenefit10>" & MTB_10.ToString() & "</EstimatedTotalMaturityBenefit10>")
        sbComboSumm.Append("<EstimatedTotalMaturityBenefit6>" & MTB_6.ToString() & "</EstimatedTotalMaturityBenefit6> ")
        sbComboSumm.Append("<DeathBenefit10>" & DB10.ToString() & "</DeathBenefit10>")
        sbComboSumm.Append("<DeathBenefit6>" & DB6.ToString() & "</DeathBenefit6> ")
        sbComboSumm.Append("</ComboSummary>")

        Return sbComboSumm

    End Function

    ''' <summary>
    ''' ByRef on an object parameter lets the method mutate the caller's input. The frequency
    ''' branches only decide AnnPremium and SinglePremiumAmount. The returned value is the same for
    ''' every frequency.
    ''' </summary>
    Public Function CalculateTotalfirstPremium(ByRef ebiInput As TradInputParameter) As Double
        Dim TotalFirstPrem As Double
        ' This test is case-sensitive, unlike the later branches, so "Yearly" falls through to the
        ' Else branch.
        If ebiInput.PremiumPaymentFrequencyDesc = "YEARLY" Or ebiInput.PremiumPaymentFrequencyDesc = "ANNUAL" Then
            ebiInput.AnnPremium = ebiInput.ModalPremium
            ebiInput.SinglePremiumAmount = ebiInput.ModalPremium

        ElseIf ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "HALF-YEARLY" Or ebiInput.PremiumPaymentFrequencyDesc = "HALF YEARLY" Then
            ebiInput.AnnPremium = ebiInput.ModalPremium * 2
            ebiInput.SinglePremiumAmount = ebiInput.ModalPremium

        ElseIf ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-ECS" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLYECS" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-CC" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-CASH/CHEQUE" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-DD" Then
            ebiInput.AnnPremium = ebiInput.ModalPremium * 12
            ' For monthly modes, two modal installments are recorded as the single premium amount.
            ebiInput.SinglePremiumAmount = ebiInput.ModalPremium * 2

        Else
            ' Quarterly and any other unmatched mode end here. SinglePremiumAmount keeps whatever
            ' value it held before.
            ebiInput.AnnPremium = 0
        End If

        ' The result is one modal installment plus its service tax and education cess, computed
        ' without rounding.
        TotalFirstPrem = ebiInput.ModalPremium + GetServiceTax_Trad(ebiInput.ModalPremium) + GetEducationCess_Trad(ebiInput.ModalPremium)
        Return TotalFirstPrem
    End Function


End Class
