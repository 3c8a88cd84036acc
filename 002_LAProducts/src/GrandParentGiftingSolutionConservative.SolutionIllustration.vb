' Builds XML text fragments for a benefit illustration out of per-year output records that have
' already been calculated. GenerateIllustrationforBQ writes one table per output array.
' GPGSConservativeSolution merges the two arrays position by position into a combined year table
' and then writes a summary. While writing that summary it calls CalculateTotalfirstPremium, which
' sets the annual and first-installment premium fields on the input from the payment frequency and
' returns the modal premium plus taxes. Values are concatenated as raw text with no XML escaping.
Imports System.Text
Partial Public Class GrandParentGiftingSolutionConservative
    Inherits Product

    ''' <summary>
    ''' Writes the &lt;Illustration1&gt; and &lt;Illustration2&gt; blocks, one element per record in
    ''' array order, and returns them joined with no enclosing root, so the caller must wrap them.
    ''' Math.Round without a mode rounds midpoints to even, so 2.5 becomes 2, and ToString formats
    ''' the result with the current culture.
    ''' </summary>
    Public Function GenerateIllustrationforBQ(ByVal ebiInput As TradInputParameter, ByVal ebiOutputArr() As TraditionalOutputParameters, ByVal ebiOutputArr1() As TraditionalOutputParameters) As StringBuilder
        Dim sbTemp As New StringBuilder
        Dim sbFinal As New StringBuilder
        Dim intCount As Short = 1
        Dim sbillu1 As New StringBuilder
        sbillu1.Append("<Illustration1>")
        ' MainCounter is the 1-based policy year, and age is derived from it rather than read from
        ' the record. With input Age 30, the third record gets PolicyYear 3 and Age 32.
        Dim MainCounter As Short = 1
        For Each Illus1 As TraditionalOutputParameters In ebiOutputArr
            sbillu1.Append("<InvestmentReturn1>")
            sbillu1.Append("<PolicyYear>" & MainCounter.ToString() & "</PolicyYear>")
            sbillu1.Append("<Age>" & (MainCounter - 1 + ebiInput.Age).ToString() & "</Age>")
            sbillu1.Append("<AnnualPremium>" & Math.Round(Illus1.AnnualPremium).ToString() & "</AnnualPremium>")
            sbillu1.Append("<GuaranteedCashBenefit1>" & Math.Round(Illus1.AnnualPremium_US).ToString() & "</GuaranteedCashBenefit1>")
            sbillu1.Append("<MaturityBenefit1>" & Math.Round(Illus1.GuaranteeAddition).ToString() & "</MaturityBenefit1>")

            sbillu1.Append("<Guaranteed_SV1>" & Math.Round(Illus1.GuaranteedSurrenderValue1).ToString() & "</Guaranteed_SV1>")
            ' In this block the fields numbered 1 or Scene1 feed the 10-suffixed tags, and those
            ' numbered 2 or Scene2 feed the 6-suffixed tags.
            sbillu1.Append("<EstimatedPVReversionaryBonus10>" & Math.Round(Illus1.EstimatedAccumulatedBonusScene1).ToString() & "</EstimatedPVReversionaryBonus10>")
            sbillu1.Append("<EstimatedPVReversionaryBonus6>" & Math.Round(Illus1.EstimatedAccumulatedBonusScene2).ToString() & "</EstimatedPVReversionaryBonus6>")


            sbillu1.Append("<EstimatedTerminalBonus10>" & Math.Round(Illus1.EstimatedTerminalBonus1).ToString() & "</EstimatedTerminalBonus10>")
            sbillu1.Append("<EstimatedTerminalBonus6>" & Math.Round(Illus1.EstimatedTerminalBonus2).ToString() & "</EstimatedTerminalBonus6>")
            sbillu1.Append("<Estimated_Death_Benefit10>" & Math.Round(Illus1.DeathBenefit10).ToString() & "</Estimated_Death_Benefit10>")
            sbillu1.Append("<Estimated_Death_Benefit6>" & Math.Round(Illus1.DeathBenefit6).ToString() & "</Estimated_Death_Benefit6>")
            sbillu1.Append("<NonGuaranteed_SV10>" & Math.Round(Illus1.NonGuaranteedSurrenderValue1).ToString() & "</NonGuaranteed_SV10>")
            sbillu1.Append("<NonGuaranteed_SV6>" & Math.Round(Illus1.NonGuaranteedSurrenderValue2).ToString() & "</NonGuaranteed_SV6>")
            sbillu1.Append("</InvestmentReturn1>")

            MainCounter += 1
        Next
        sbillu1.Append("</Illustration1>")
        sbTemp.Append("<Illustration2>")
        ' This block takes Year and Age from each record instead of a counter, so its rows follow
        ' whatever years the second array holds. Here the 2-numbered fields feed the 10-suffixed
        ' tags and the 1-numbered fields the 6-suffixed ones.
        For Each Illus2 As TraditionalOutputParameters In ebiOutputArr1
            sbTemp.Append("<InvestmentReturn2>")
            sbTemp.Append("<Year>" & Illus2.Year.ToString() & "</Year>")
            sbTemp.Append("<Age>" & Illus2.Age.ToString() & "</Age>")
            sbTemp.Append("<AnnualPremium>" & Math.Round(Illus2.AnnualPremium).ToString() & "</AnnualPremium>")
            sbTemp.Append("<GuaranteedCashBenefit1>" & Math.Round(Illus2.AnnualPremium_US).ToString() & "</GuaranteedCashBenefit1>")
            sbTemp.Append("<MaturityBenefit1>" & Math.Round(Illus2.GuaranteeAddition).ToString() & "</MaturityBenefit1>")


            sbTemp.Append("<Guaranteed_SV1>" & Math.Round(Illus2.GuaranteedSurrenderValue1).ToString() & "</Guaranteed_SV1>")
            sbTemp.Append("<EstimatedPVReversionaryBonus10>" & Math.Round(Illus2.EstimatedAccumulatedBonusScene2).ToString() & "</EstimatedPVReversionaryBonus10>")
            sbTemp.Append("<EstimatedPVReversionaryBonus6>" & Math.Round(Illus2.EstimatedAccumulatedBonusScene1).ToString() & "</EstimatedPVReversionaryBonus6>")
            ' Yields are rounded to whole numbers like the money values, so 5.5 is written as 6
            ' and 4.5 as 4.
            sbTemp.Append("<Yield10>" & Math.Round(Illus2.Yield2).ToString() & "</Yield10>")
            sbTemp.Append("<Yiel6>" & Math.Round(Illus2.Yield1).ToString() & "</Yiel6>")
            sbTemp.Append("<Estimated_Death_Benefit10>" & Math.Round(Illus2.DeathBenefit10).ToString() & "</Estimated_Death_Benefit10>")
            sbTemp.Append("<Estimated_Death_Benefit6>" & Math.Round(Illus2.DeathBenefit6).ToString() & "</Estimated_Death_Benefit6>")
            sbTemp.Append("<NonGuaranteed_SV10>" & Math.Round(Illus2.NonGuaranteedSurrenderValue2).ToString() & "</NonGuaranteed_SV10>")
            sbTemp.Append("<NonGuaranteed_SV6>" & Math.Round(Illus2.NonGuaranteedSurrenderValue1).ToString() & "</NonGuaranteed_SV6>")

            sbTemp.Append("<EstimatedLoanAvailable6>" & Math.Round(Illus2.EstimatedLoanAvailable1).ToString() & "</EstimatedLoanAvailable6>")
            sbTemp.Append("<EstimatedLoanAvailable10>" & Math.Round(Illus2.EstimatedLoanAvailable2).ToString() & "</EstimatedLoanAvailable10>")

            sbTemp.Append("</InvestmentReturn2>")
        Next
        sbTemp.Append("</Illustration2>")
        ' Illustration1 always comes before Illustration2 in the returned text.
        sbFinal.Append(sbillu1)
        sbFinal.Append(sbTemp)
        Return (sbFinal)
    End Function

    ''' <summary>
    ''' Pairs ebiOutputArr(i) with ebiOutputArr1(i) by position, while ebiOutput and ebiOutput1
    ''' supply the policy totals. Preconditions: Term is at least 2, both arrays hold at least
    ''' Term-1 records and an index 1, and ebiOutputArr holds an index 10. Otherwise an
    ''' IndexOutOfRangeException is thrown.
    ''' </summary>
    Public Function GPGSConservativeSolution(ByVal ebiInput As TradInputParameter, ByVal ebiOutputArr() As TraditionalOutputParameters, ByVal ebiOutputArr1() As TraditionalOutputParameters, ByVal ebiOutput As TraditionalOutputParameters, ByVal ebiOutput1 As TraditionalOutputParameters) As StringBuilder

        Dim sb As StringBuilder
        sb = New StringBuilder()

        Dim TotalPremiumPaying As Double = 0
        Dim TotalFirst10Years As Double = 0
        Dim TotalLast10Years As Double = 0
        Dim TotalCashBenefit As Double = 0
        Dim NetCoverAmount_10 As Double = 0
        Dim NetCoverAmount_6 As Double = 0
        Dim CoverAmount_10 As Double = 0
        Dim CoverAmount_6 As Double = 0
        Dim CommulativeYearlyGuaranteeCashBenefit_10 As Double = 0
        Dim CommulativeYearlyGuaranteeCashBenefit_6 As Double = 0
        Dim CommulativeYearlyGuaranteeMaturityBenefit_10 As Double = 0
        Dim CommulativeYearlyGuaranteeMaturityBenefit_6 As Double = 0
        Dim YearlyPremium10 As Double = 0
        Dim YearlyPremium6 As Double = 0
        Dim TotalSumAssuredScene1 As Double = 0
        Dim TotalSumAssuredScene2 As Double = 0
        Dim ReversionaryBonus_10 As Double = 0
        Dim ReversionaryBonus_6 As Double = 0
        Dim TotalEstimatedMaturityBenefit_10 As Double = 0
        Dim TotalEstimatedMaturityBenefit_6 As Double = 0
        Dim TotalMaturityBenefit As Double = 0
        Dim top As Integer
        Dim i As Integer = 0

        sb.Append("<ComboDetails>")

        ' The totals are rounded once here, so the later Math.Round calls on these variables leave
        ' them unchanged.
        CommulativeYearlyGuaranteeCashBenefit_10 = System.Math.Round(ebiOutput.TotalGuaranteeCashBanefit)
        CommulativeYearlyGuaranteeCashBenefit_6 = System.Math.Round(ebiOutput.totalGCYearly_Scene1)
        CommulativeYearlyGuaranteeMaturityBenefit_10 = System.Math.Round(ebiOutput.GuaranteeMaturityBanefit)
        CommulativeYearlyGuaranteeMaturityBenefit_6 = System.Math.Round(ebiOutput.TotalMaturityBenefitscene2)
        ReversionaryBonus_10 = System.Math.Round(ebiOutput.TotalMaturityBenefitscene1)
        ' Each estimated maturity total adds a rounded figure from ebiOutput to a scene total from
        ' ebiOutput1, cross-paired: _10 uses scene1 then scene2, and _6 uses scene2 then scene1.
        ' For example, 50000 + 20000.6 rounds to 70001.
        TotalEstimatedMaturityBenefit_10 = System.Math.Round(ReversionaryBonus_10 + ebiOutput1.TotalMaturityBenefitscene2)
        TotalEstimatedMaturityBenefit_6 = System.Math.Round(CommulativeYearlyGuaranteeMaturityBenefit_6 + ebiOutput1.TotalMaturityBenefitscene1)

        'total benefit recieved
        TotalMaturityBenefit = CommulativeYearlyGuaranteeCashBenefit_10 + TotalEstimatedMaturityBenefit_10
        ' top fixes the year index read for TotalLast10Years, so ebiOutputArr must have an
        ' eleventh record whenever a regular row is written.
        top = 10

        ' Writes Term rows: Term-1 regular rows, then one closing row. With Term 15, policy years
        ' 1 to 14 are followed by a row labelled "14+".
        For i = 0 To ebiInput.Term - 1

            sb.Append("<ComboInvestmentReturn>")

            If i <> ebiInput.Term - 1 Then
                sb.Append("<PolicyYear>" & (i + 1).ToString() & "</PolicyYear>")
                sb.Append("<Age>" & ebiOutputArr(i).Age.ToString() & "</Age>")

                ' This is recomputed on every pass from index 1 of both arrays, so it never varies
                ' by year. The summary later reads the value left here.
                TotalFirst10Years = System.Math.Round(ebiOutputArr(1).AnnualPremium + ebiOutputArr1(1).AnnualPremium)
                TotalLast10Years = System.Math.Round(ebiOutputArr(top).AnnualPremium)
                If i <= ebiInput.Term - 1 Then

                    sb.Append("<AnnualPremium>" & System.Math.Round(ebiOutputArr(i).AnnualPremium + ebiOutputArr1(i).AnnualPremium).ToString() & "</AnnualPremium>")
                    ' The sum is rounded before multiplying. For example, 10000.4 + 5000.3 gives
                    ' 15001, and with saMultiple 10 the cover is 150010 on every row, because it
                    ' reads index 1 rather than i.
                    sb.Append("<GuaranteedEstimatedCover>" & (System.Math.Round(ebiOutputArr(1).AnnualPremium + ebiOutputArr1(1).AnnualPremium) * ebiInput.saMultiple).ToString() & "</GuaranteedEstimatedCover>")
                Else
                    sb.Append("<AnnualPremium>" & System.Math.Round(ebiOutputArr(i).AnnualPremium).ToString() & "</AnnualPremium>")
                    sb.Append("<GuaranteedEstimatedCover>" & System.Math.Round(ebiOutputArr(1).AnnualPremium * ebiInput.saMultiple).ToString() & "</GuaranteedEstimatedCover>")
                End If


                If i = ebiInput.Term - 1 Then
                    sb.Append("<LumpSumPay8>" & TotalEstimatedMaturityBenefit_10.ToString() & "</LumpSumPay8>")
                    sb.Append("<LumpSumPay4>" & TotalEstimatedMaturityBenefit_6.ToString() & "</LumpSumPay4>")
                Else
                    sb.Append("<LumpSumPay8>" & CStr(0) & "</LumpSumPay8>")
                    sb.Append("<LumpSumPay4>" & CStr(0) & "</LumpSumPay4>")
                End If

                sb.Append("<AnnualIncometIA8>" & CStr(0) & "</AnnualIncometIA8>")
                sb.Append("<AnnualIncometIA4>" & CStr(0) & "</AnnualIncometIA4>")
                ' Surrender values cross-pair: the 8 tag adds the first array's SV1 to the second
                ' array's SV2, and the 4 tag does the reverse. The death benefits below add
                ' like-named fields.
                sb.Append("<NonGuaranteed_SV8>" & System.Math.Round(ebiOutputArr(i).NonGuaranteedSurrenderValue1 + ebiOutputArr1(i).NonGuaranteedSurrenderValue2).ToString() & "</NonGuaranteed_SV8>")
                sb.Append("<NonGuaranteed_SV4>" & System.Math.Round(ebiOutputArr(i).NonGuaranteedSurrenderValue2 + ebiOutputArr1(i).NonGuaranteedSurrenderValue1).ToString() & "</NonGuaranteed_SV4>")
                sb.Append("<Estimated_Death_Benefit8>" & System.Math.Round(ebiOutputArr(i).DeathBenefit10 + ebiOutputArr1(i).DeathBenefit10).ToString() & "</Estimated_Death_Benefit8>")
                sb.Append("<Estimated_Death_Benefit4>" & System.Math.Round(ebiOutputArr(i).DeathBenefit6 + ebiOutputArr1(i).DeathBenefit6).ToString() & "</Estimated_Death_Benefit4>")

            Else
                ' The closing row shows i followed by "+" and the previous record's age plus one.
                ' In VB, + binds tighter than &, so Age + 1 is added before " onwards" is
                ' appended. If Term is 1, i - 1 is -1 and the index throws.
                sb.Append("<PolicyYear>" & i.ToString() & "+</PolicyYear>")
                sb.Append("<Age>" & ebiOutputArr(i - 1).Age + 1 & " onwards</Age>")
                sb.Append("<AnnualPremium>0</AnnualPremium>")
                sb.Append("<GuaranteedEstimatedCover>0</GuaranteedEstimatedCover>")
                sb.Append("<LumpSumPay8>0</LumpSumPay8>")
                sb.Append("<LumpSumPay4>0</LumpSumPay4>")
                sb.Append("<NonGuaranteed_SV8>0</NonGuaranteed_SV8>")
                sb.Append("<NonGuaranteed_SV4>0</NonGuaranteed_SV4>")
                sb.Append("<Estimated_Death_Benefit8>0</Estimated_Death_Benefit8>")
                sb.Append("<Estimated_Death_Benefit4>0</Estimated_Death_Benefit4>")
            End If

            sb.Append("</ComboInvestmentReturn>")

        Next

        sb.Append("</ComboDetails>")
        sb.Append("<ComboSummary>")
        ' With the 15001 example and PremiumPaymentTerm 10, PremiumPayble1 is 15001 and
        ' PremiumPayble10pay is 150010.
        sb.Append("<PremiumPayble1>" & System.Math.Round(TotalFirst10Years).ToString() & "</PremiumPayble1>")
        sb.Append("<PremiumPayble10pay>" & System.Math.Round(TotalFirst10Years * ebiInput.PremiumPaymentTerm).ToString() & "</PremiumPayble10pay>")
        sb.Append("<CashBenefit1>" & System.Math.Round(CommulativeYearlyGuaranteeCashBenefit_6).ToString() & "</CashBenefit1>")

        ' The comparison is case-sensitive, so "MONTHLY" takes the Else branch and shows the
        ' yearly figure. For "Monthly", 12500 / 12 rounds to 1042.
        If ebiInput.ModeOfIncome = "Monthly" Then
            sb.Append("<CashBenefit1_new>" & System.Math.Round(CommulativeYearlyGuaranteeCashBenefit_6 / 12).ToString() & "</CashBenefit1_new>")
        Else
            sb.Append("<CashBenefit1_new>" & System.Math.Round(CommulativeYearlyGuaranteeCashBenefit_6).ToString() & "</CashBenefit1_new>")
        End If

        sb.Append("<Guaranteedamount1>" & System.Math.Round(CommulativeYearlyGuaranteeMaturityBenefit_10).ToString() & "</Guaranteedamount1>")
        sb.Append("<MaturityBenefit1>" & System.Math.Round(ReversionaryBonus_10).ToString() & "</MaturityBenefit1>")
        sb.Append("<LumpsumtobePaid_4>" & System.Math.Round(TotalEstimatedMaturityBenefit_6).ToString() & "</LumpsumtobePaid_4>")
        sb.Append("<LumpsumtobePaid_8>" & System.Math.Round(TotalEstimatedMaturityBenefit_10).ToString() & "</LumpsumtobePaid_8>")
        sb.Append("<PremiumPaymentTerm>" & ebiInput.PremiumPaymentTerm.ToString() & "</PremiumPaymentTerm>")
        sb.Append("<ModeOfPayment>" & ebiInput.PremiumPaymentFrequencyDesc & "</ModeOfPayment>")
        sb.Append("<CashBenefitMode>" & ebiInput.ModeOfIncome.ToString() & "</CashBenefitMode>")
        sb.Append("<Age>" & ebiInput.Age.ToString() & "</Age>")
        sb.Append("<TotalBenefitReceivable>" & System.Math.Round(TotalMaturityBenefit).ToString() & "</TotalBenefitReceivable>")
        ' This call must run before the next line and before TotalFirstPremium, because it writes
        ' AnnPremium and SinglePremiumAmount on ebiInput and those tags read them. Moving them
        ' above this call would emit the earlier values.
        sb.Append("<TotalFirstPremiumwithTax>" & CalculateTotalfirstPremium(ebiInput).ToString() & "</TotalFirstPremiumwithTax>")
        sb.Append("<PremiumInstallmentWithTax>" & Convert.ToString(ebiInput.AnnPremium) & "</PremiumInstallmentWithTax>")
        ' These tax tags are computed here directly from ModalPremium, separately from the helpers
        ' used inside CalculateTotalfirstPremium. With ModalPremium 10000, ServiceTax is 120 and
        ' EduCess is Round(0.36), which is 0.
        sb.Append("<ServiceTax>" & System.Math.Round(ebiInput.ModalPremium * 0.012).ToString() & "</ServiceTax>")
        sb.Append("<EduCess>" & System.Math.Round((ebiInput.ModalPremium * 0.012) * 0.003).ToString() & "</EduCess>")
        sb.Append("<TotalFirstPremium>" & Convert.ToString(ebiInput.SinglePremiumAmount) & "</TotalFirstPremium>")
        sb.Append("<StoryName>Northwind Life Income Forever Solution</StoryName>")
        sb.Append("<Term>" & ebiInput.Term.ToString() & "</Term>")
        sb.Append("<DeathBenefit>" & Convert.ToString(ebiInput.DeathBenefit) & "</DeathBenefit>")
        sb.Append("<AnnualPremium>" & Convert.ToString(ebiInput.AnnualPremium) & "</AnnualPremium>")
        sb.Append("</ComboSummary>")

        Return sb
    End Function

    ''' <summary>
    ''' Because the parameter is ByRef, the caller's argument sees the AnnPremium and
    ''' SinglePremiumAmount assignments even if TradInputParameter is a structure.
    ''' </summary>
    Public Function CalculateTotalfirstPremium(ByRef ebiInput As TradInputParameter) As Double
        Dim totalPremium As Double
        ' This first test compares the raw description case-sensitively. In VB, Nothing compares
        ' equal to an empty string, so this line does not throw, but the ToUpper calls below do
        ' throw NullReferenceException on a Nothing description.
        If ebiInput.PremiumPaymentFrequencyDesc = "YEARLY" Or ebiInput.PremiumPaymentFrequencyDesc = "ANNUAL" Then
            ebiInput.AnnPremium = ebiInput.ModalPremium
            ebiInput.SinglePremiumAmount = ebiInput.ModalPremium
        ElseIf ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "HALF-YEARLY" Or ebiInput.PremiumPaymentFrequencyDesc = "HALF YEARLY" Then
            ebiInput.AnnPremium = ebiInput.ModalPremium * 2
            ebiInput.SinglePremiumAmount = ebiInput.ModalPremium
        ElseIf ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "MONTHLY" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "MONTHLY-ECS" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "MONTHLYECS" _
           Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "MONTHLY-CC" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "MONTHLY-CASH/CHEQUE" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "MONTHLY-DD" Then
            ' With a monthly modal premium of 1000, AnnPremium becomes 12000 and
            ' SinglePremiumAmount becomes 2000.
            ebiInput.AnnPremium = ebiInput.ModalPremium * 12
            ebiInput.SinglePremiumAmount = ebiInput.ModalPremium * 2
        Else
            ' For an unmatched frequency, AnnPremium becomes 0 and SinglePremiumAmount keeps
            ' whatever value it already held.
            ebiInput.AnnPremium = 0
        End If
        ' The return value ignores the frequency: it is always ModalPremium plus the results of
        ' GetServiceTax_Trad and GetEducationCess_Trad on that same amount.
        totalPremium = ebiInput.ModalPremium + GetServiceTax_Trad(ebiInput.ModalPremium) + GetEducationCess_Trad(ebiInput.ModalPremium)
        Return totalPremium
    End Function

End Class
