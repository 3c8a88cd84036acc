' Builds XML text for an illustration that combines several policies of one product, plus helpers
' to derive the first premium and to parse such text into a DataSet. Two 2-D result grids carry
' the figures: the row is the policy index (0-based) and the column is the policy year (0-based).
' generateSSoutput fills one row of each grid per call from macro calculations.
' GenerateIllustrationforBJ reads the grids to emit yearly illustrations and premium summaries for
' each policy, then a year-by-year combined payout table and a summary of the whole combination.
' The _8 grid feeds elements suffixed 10 or Scene1, and the _4 grid feeds those suffixed 6 or
' Scene2.
Imports System.Text
Imports System.Xml
Imports System.IO
Imports System.Security.Cryptography
Partial Public Class MoneyBackSolution
    Inherits Product

    ''' <summary>
    ''' Both grids need at least ebiInput.PayoutTerm rows and ebiInput.Term columns, because the
    ''' last policy's illustration reads every year up to Term. Here counter is the number of years
    ''' by which each successive policy's term grows.
    ''' </summary>
    Public Function GenerateIllustrationforBJ(ByVal ebiInput As TradInputParameter, ByVal ebiOutput_8 As TraditionalOutputParameters(,), ByVal ebiOutput_4 As TraditionalOutputParameters(,), ByVal counter As Integer) As System.Text.StringBuilder

        Dim str As New StringBuilder
        Dim combinedOutput As New StringBuilder
        Dim j As Short = 1

        Dim sumAssured As Double

        ' Term of the first policy, so that after adding counter once per later policy the last
        ' term equals Term. Example: Term 20, PayoutTerm 3, counter 2 gives 20 - 2*2 = 16, then
        ' 18, then 20.
        Dim PayoutTerm As Integer = ebiInput.Term - (counter * (ebiInput.PayoutTerm - 1))
        ' tempComboMaturity is the 1-based year whose maturity value is read next in the combined
        ' table. tempPayoutterm stays fixed at the first maturity year.
        Dim tempComboMaturity As Integer = ebiInput.Term - (counter * (ebiInput.PayoutTerm - 1))
        Dim tempPayoutterm As Integer = ebiInput.Term - (counter * (ebiInput.PayoutTerm - 1))

        Dim InvestmentReturn As New StringBuilder
        Dim ComboSummary As New StringBuilder
        Dim combo1 As New TraditionalOutputParameters

        Dim GuaranteedPayout_10 As Double
        Dim GuaranteedPayout_6 As Double

        ' With tax switched off, both tax amounts are zero, so each cess is zero and each total
        ' equals the modal premium.
        If (ebiInput.ServiceTaxNotApplicable = True) Then
            combo1.ServiceTax = Convert.ToDouble(0)
            combo1.ServiceTax_US = Convert.ToDouble(0)
        Else
            ' Example: a modal premium of 10000 gives tax 300 and cess 9 (total 10309), and a
            ' second rate of 150 with cess 4.5 (total 10154.5).
            combo1.ServiceTax_US = (0.015 * ebiInput.ModalPremium)
            combo1.ServiceTax = (0.03 * ebiInput.ModalPremium)
        End If
        combo1.EducationCess = (0.03 * combo1.ServiceTax)

        ' For premiumFrequency 12 the first payment covers two installments, so 10309 becomes
        ' 20618.
        If ebiInput.premiumFrequency = 12 Then
            combo1.TotalFirstPremium = 2 * (combo1.ServiceTax + ebiInput.ModalPremium + combo1.EducationCess)
        Else
            combo1.TotalFirstPremium = combo1.ServiceTax + ebiInput.ModalPremium + combo1.EducationCess
        End If


        combo1.EducationCess_US = (0.03 * combo1.ServiceTax_US)
        combo1.TotalPremium_US = combo1.ServiceTax_US + ebiInput.ModalPremium + combo1.EducationCess_US
        combo1.TotalPremium = combo1.ServiceTax + ebiInput.ModalPremium + combo1.EducationCess
        ' Each part is rounded before summing, so the value emitted as AnnualPremiumWithTax is
        ' already whole.
        combo1.AnnualPremium_US = (Math.Round(ebiInput.AnnualPremium) + (Math.Round(Me.GetServiceTax_Trad(ebiInput.AnnualPremium))) + (Math.Round(GetServiceTax_Trad(ebiInput.AnnualPremium))))

        ' One pass per policy; j is 1-based, and row j - 1 of each grid is read.
        For j = 1 To ebiInput.PayoutTerm

            str.Append("<Illustration" & j & ">")
            ' PayoutTerm here is the current policy's term, which grows after each pass.
            For i As Integer = 1 To PayoutTerm

                str.Append("<InvestmentReturn" & j & ">")
                str.Append("<Year>" & i.ToString() & "</Year>")
                ' The entry age applies to year 1, so year i shows age + i - 1.
                str.Append("<Age>" & (ebiInput.Age + i - 1).ToString() & "</Age>")
                str.Append("<AnnualPremium>" & Math.Round(ebiOutput_4(j - 1, i - 1).AnnualPremium).ToString() & "</AnnualPremium>")
                str.Append("<GuaranteedCashBenefit1>" & Math.Round(ebiOutput_4(j - 1, i - 1).AnnualPremium).ToString() & "</GuaranteedCashBenefit1>")
                str.Append("<MaturityBenefit1>" & Math.Round(ebiOutput_4(j - 1, i - 1).GuaranteeAddition).ToString() & "</MaturityBenefit1>")
                str.Append("<Guaranteed_SV1>" & Math.Round(ebiOutput_4(j - 1, i - 1).GuaranteedSurrenderValue).ToString() & "</Guaranteed_SV1>")
                ' Elements ending in 10 read the _8 grid and those ending in 6 read the _4 grid,
                ' both at the same policy and year cell.
                str.Append("<EstimatedPVReversionaryBonus10>" & Math.Round(ebiOutput_8(j - 1, i - 1).EstimatedAccumulatedReversionaryBonus_Scene1).ToString() & "</EstimatedPVReversionaryBonus10>")
                str.Append("<EstimatedPVReversionaryBonus6>" & Math.Round(ebiOutput_4(j - 1, i - 1).EstimatedAccumulatedReversionaryBonus_Scene2).ToString() & "</EstimatedPVReversionaryBonus6>")
                str.Append("<Yield10>" & Math.Round(ebiOutput_8(j - 1, i - 1).GuaranteeAddition).ToString() & "</Yield10>")
                str.Append("<Yiel6>" & Math.Round(ebiOutput_4(j - 1, i - 1).GuaranteeAddition).ToString() & "</Yiel6>")
                str.Append("<Estimated_Death_Benefit10>" & Math.Round(ebiOutput_8(j - 1, i - 1).EstimatedDeathBenefit_Scene1).ToString() & "</Estimated_Death_Benefit10>")
                str.Append("<Estimated_Death_Benefit6>" & Math.Round(ebiOutput_4(j - 1, i - 1).EstimatedDeathBenefit_Scene2).ToString() & "</Estimated_Death_Benefit6>")
                str.Append("<NonGuaranteed_SV10>" & Math.Round(ebiOutput_8(j - 1, i - 1).NonGuaranteedSurrenderValue_Scene1).ToString() & "</NonGuaranteed_SV10>")
                str.Append("<NonGuaranteed_SV6>" & Math.Round(ebiOutput_4(j - 1, i - 1).NonGuaranteedSurrenderValue_Scene2).ToString() & "</NonGuaranteed_SV6>")
                str.Append("<EstimatedLoanAvailable6>" & Math.Round(ebiOutput_4(j - 1, i - 1).EstimatedLoanAvailable_Scene2).ToString() & "</EstimatedLoanAvailable6>")
                str.Append("<EstimatedLoanAvailable10>" & Math.Round(ebiOutput_8(j - 1, i - 1).EstimatedLoanAvailable_Scene1).ToString() & "</EstimatedLoanAvailable10>")
                str.Append("</InvestmentReturn" & j & ">")

                ' The combined table is built only in the last pass, where PayoutTerm equals Term,
                ' so it has one row for every year of the combination.
                If j = ebiInput.PayoutTerm Then


                    ' The opening tag is added in year 1 and the closing tag in the final year, so
                    ' the table wraps all the yearly rows.
                    If i = 1 Then

                        ComboSummary.Append("<ComboDetails>")

                    End If
                    ' With a step of 1, one policy matures each year from tempPayoutterm onward.
                    ' Example: Term 20 and PayoutTerm 3 give tempPayoutterm 18. Year 18 reads row
                    ' 0, column 17; year 19 reads row 1, column 18; year 20 reads row 2, column
                    ' 19. Years before 18 show zero payout.
                    If (counter = 1) Then

                        If i >= tempPayoutterm Then

                            ' i Mod tempPayoutterm gives 0, 1, 2… in the years after the first
                            ' maturity, which selects the policy maturing that year.
                            ' tempComboMaturity then advances to that policy's last-year column.
                            GuaranteedPayout_10 = ebiOutput_8(i Mod tempPayoutterm, tempComboMaturity - 1).BenefitSummary_TotalMaturityBenefit_Scene1
                            GuaranteedPayout_6 = ebiOutput_4(i Mod tempPayoutterm, tempComboMaturity - 1).BenefitSummary_TotalMaturityBenefit_Scene2
                            tempComboMaturity = tempComboMaturity + counter
                        Else
                            GuaranteedPayout_10 = 0
                            GuaranteedPayout_6 = 0
                        End If

                    ElseIf (counter = 2) Then

                        ' With a step of 2, a policy matures only every second year. Example: Term
                        ' 20 and PayoutTerm 3 give tempPayoutterm 16. Years 16, 18 and 20 read
                        ' rows 0, 1 and 2 at columns 15, 17 and 19, and years 17 and 19 show zero.
                        ' The i >= tempPayoutterm test stops even years before 16 (such as year 2,
                        ' where 2 Mod 16 Mod 2 is 0) from counting.
                        If (i Mod tempPayoutterm Mod 2) = 0 And i >= tempPayoutterm Then

                            GuaranteedPayout_10 = ebiOutput_8(CInt((i Mod tempPayoutterm) / 2), tempComboMaturity - 1).BenefitSummary_TotalMaturityBenefit_Scene1
                            GuaranteedPayout_6 = ebiOutput_4(CInt((i Mod tempPayoutterm) / 2), tempComboMaturity - 1).BenefitSummary_TotalMaturityBenefit_Scene2
                            tempComboMaturity = tempComboMaturity + counter

                        Else
                            GuaranteedPayout_10 = 0
                            GuaranteedPayout_6 = 0
                        End If
                    End If
                    ' Premium is shown while i - 1 is below PremiumPaymentTerm. Example: a term of
                    ' 10 shows the premium in years 1 to 10 and 0 from year 11. For a counter
                    ' other than 1 or 2, both payouts keep their initial zero.
                    If (ebiInput.PremiumPaymentTerm > i - 1) Then
                        sumAssured = ebiInput.AnnualPremium
                    Else
                        sumAssured = 0
                    End If

                    ComboSummary.Append("<ComboInvestmentReturn>")

                    ComboSummary.Append("<PolicyYear>" & i.ToString() & "</PolicyYear>")
                    ComboSummary.Append("<Age>" & (ebiInput.Age + i - 1).ToString() & "</Age>")
                    ComboSummary.Append("<AnnualPremium>" & sumAssured.ToString() & "</AnnualPremium>")
                    ComboSummary.Append("<GuaranteedPayout6>" & (GuaranteedPayout_6).ToString() & "</GuaranteedPayout6>")
                    ComboSummary.Append("<GuaranteedPayout10>" & (GuaranteedPayout_10).ToString() & "</GuaranteedPayout10>")

                    ComboSummary.Append("</ComboInvestmentReturn>")

                    If (i = PayoutTerm) Then
                        ComboSummary.Append("</ComboDetails>")
                    End If
                End If
            Next


            str.Append("</Illustration" & j & ">")

            InvestmentReturn.Append("<PremiumSummary" & j & ">")
            InvestmentReturn.Append("<ProductType>TRADITIONAL</ProductType>")
            InvestmentReturn.Append("<ProductName>Savings Suraksha</ProductName>")
            InvestmentReturn.Append("<ProductCode>E11</ProductCode>")
            InvestmentReturn.Append("<StoryCode>BI</StoryCode>")
            InvestmentReturn.Append("<ModalPremium>" & (ebiInput.ModalPremium).ToString() & "</ModalPremium>")
            InvestmentReturn.Append("<AnnualPremium>" & Math.Round(ebiOutput_4(j - 1, 0).AnnualPremium).ToString() & "</AnnualPremium>")
            InvestmentReturn.Append("<AnnualPremiumWithTax>" & Math.Round(combo1.AnnualPremium_US).ToString & "</AnnualPremiumWithTax>")
            InvestmentReturn.Append("<ModeofPayment>" & ebiInput.PremiumPaymentFrequencyDesc & "</ModeofPayment>")
            ' Sum assured is the rounded first-year premium times saMultiple. Example: 12000 times
            ' 10 gives 120000, and the same value is emitted as DeathBenefit.
            InvestmentReturn.Append("<SumAssured>" & (Math.Round(ebiOutput_4(j - 1, 0).AnnualPremium) * ebiInput.saMultiple).ToString() & "</SumAssured>")
            InvestmentReturn.Append("<DeathBenefit>" & (Math.Round(ebiOutput_4(j - 1, 0).AnnualPremium) * ebiInput.saMultiple).ToString() & "</DeathBenefit>")
            InvestmentReturn.Append("<CashBenefitMode>" & ebiInput.ModeOfIncome.ToString & "</CashBenefitMode>")
            InvestmentReturn.Append("<PremiumPaymentTerm>" & ebiInput.PremiumPaymentTerm.ToString() & "</PremiumPaymentTerm>")
            InvestmentReturn.Append("<Term>" & PayoutTerm.ToString() & "</Term>")
            InvestmentReturn.Append("<ServiceTax>" & Math.Round(combo1.ServiceTax).ToString() & "</ServiceTax>")
            InvestmentReturn.Append("<EduCess>" & Math.Round(combo1.EducationCess).ToString() & "</EduCess>")
            InvestmentReturn.Append("<ServiceTax_2>" & Math.Round(combo1.ServiceTax_US).ToString & "</ServiceTax_2>")
            InvestmentReturn.Append("<EduCess_2>" & Math.Round(combo1.EducationCess_US).ToString() & "</EduCess_2>")
            InvestmentReturn.Append("<PremiumInstallment_1>" & Math.Round(combo1.TotalPremium).ToString() & "</PremiumInstallment_1>")
            InvestmentReturn.Append("<PremiumInstallment_2>" & Math.Round(combo1.TotalPremium_US).ToString() & "</PremiumInstallment_2>")
            ' The ampersand is replaced first, so the entities added for angle brackets are not
            ' escaped a second time.
            InvestmentReturn.Append("<SalesChannel>" & ebiInput.salesChannel.ToString().Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;") & "</SalesChannel>")
            ' The summary figures come from column PayoutTerm - 1, the last year of this policy's
            ' term. They must be read before PayoutTerm is advanced at the end of the pass.
            InvestmentReturn.Append("<GuaranteedSumAssuredScen10>" & Math.Round(ebiOutput_8(j - 1, PayoutTerm - 1).GuaranteeAddition) & "</GuaranteedSumAssuredScen10>")
            InvestmentReturn.Append("<GuaranteedSumAssuredScen6>" & Math.Round(ebiOutput_4(j - 1, PayoutTerm - 1).GuaranteeAddition) & "</GuaranteedSumAssuredScen6>")
            InvestmentReturn.Append("<GuaranteedMaturityBenefit10>" & Math.Round(ebiOutput_4(j - 1, PayoutTerm - 1).GuaranteedMaturityBenefit) & "</GuaranteedMaturityBenefit10>")
            InvestmentReturn.Append("<GuaranteedMaturityBenefit6>" & Math.Round(ebiOutput_4(j - 1, PayoutTerm - 1).GuaranteedMaturityBenefit) & "</GuaranteedMaturityBenefit6>")
            InvestmentReturn.Append("<AccumulatedReversionaryBonus10>" & Math.Round(ebiOutput_8(j - 1, PayoutTerm - 1).BenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene1) & "</AccumulatedReversionaryBonus10>")
            InvestmentReturn.Append("<AccumulatedReversionaryBonus6>" & Math.Round(ebiOutput_4(j - 1, PayoutTerm - 1).BenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene2) & "</AccumulatedReversionaryBonus6>")
            InvestmentReturn.Append("<EstimatedTerminalBonus10>" & Math.Round(ebiOutput_8(j - 1, PayoutTerm - 1).BenefitSummary_TerminalBonus_Scene1) & "</EstimatedTerminalBonus10>")
            InvestmentReturn.Append("<EstimatedTerminalBonus6>" & Math.Round(ebiOutput_4(j - 1, PayoutTerm - 1).BenefitSummary_TerminalBonus_Scene2) & "</EstimatedTerminalBonus6>")
            InvestmentReturn.Append("<Yield6>" & Math.Round(ebiOutput_4(j - 1, PayoutTerm - 1).BenefitSummary_GuaranteedAddition_Scene2) & "</Yield6>")
            InvestmentReturn.Append("<Yield10>" & Math.Round(ebiOutput_8(j - 1, PayoutTerm - 1).BenefitSummary_GuaranteedAddition_Scene1) & "</Yield10>")
            InvestmentReturn.Append("<GuaranteedCashBenefit>" & Math.Round(ebiOutput_8(j - 1, PayoutTerm - 1).GuaranteedMaturityBenefit) & "</GuaranteedCashBenefit> ")
            InvestmentReturn.Append("<EstimatedTotalMaturityBenefit10>" & Math.Round(ebiOutput_8(j - 1, PayoutTerm - 1).BenefitSummary_TotalMaturityBenefit_Scene1) & "</EstimatedTotalMaturityBenefit10>")
            InvestmentReturn.Append("<EstimatedTotalMaturityBenefit6>" & Math.Round(ebiOutput_4(j - 1, PayoutTerm - 1).BenefitSummary_TotalMaturityBenefit_Scene2) & "</EstimatedTotalMaturityBenefit6> ")
            InvestmentReturn.Append("<TotalMaturityBonus>" & Math.Round(ebiOutput_4(j - 1, PayoutTerm - 1).EstimatedTotalVestingAmtScene1) & "</TotalMaturityBonus> ")
            InvestmentReturn.Append("<SpouseAge>" & Math.Round(CDec(ebiInput.SpouseAge)).ToString() & "</SpouseAge>")
            InvestmentReturn.Append("</PremiumSummary" & j & ">")

            ' Moves to the next policy's term. After the final pass the value has passed Term and
            ' is no longer used.
            PayoutTerm = PayoutTerm + counter
        Next



        ' Appended to the same builder after the combined yearly table, so the summary follows the
        ' closing ComboDetails tag.
        ComboSummary.Append("<ComboSummary>")
        ComboSummary.Append("<ModeOfPayment>" & ebiInput.PremiumPaymentFrequencyDesc & "</ModeOfPayment>")
        ComboSummary.Append("<CashBenefitMode>" & ebiInput.ModeOfIncome.ToString & "</CashBenefitMode>")
        ComboSummary.Append("<Age>" & ebiInput.Age.ToString() & "</Age>")
        ' CalculateTotalfirstPrem writes AnnualPremium and SinglePremiumAmount into ebiInput. If
        ' TradInputParameter is a class, the TotalFirstPremium and AnnualPremium elements appended
        ' afterward show those new values.
        ComboSummary.Append("<TotalFirstPremiumwithTax>" & (CalculateTotalfirstPrem(ebiInput).ToString()) & "</TotalFirstPremiumwithTax>")
        ComboSummary.Append("<PremiumInstallmentWithTax>" & Convert.ToString(ebiInput.AnnPremium) & "</PremiumInstallmentWithTax>")

        ' The service tax is emitted without rounding, while the education cess is rounded.
        ComboSummary.Append("<ServiceTax>" & Me.GetServiceTax_Trad(ebiInput.ModalPremium).ToString() & "</ServiceTax>")
        ComboSummary.Append("<EduCess>" & Math.Round(Me.GetEducationCess_Trad(ebiInput.ModalPremium)).ToString() & "</EduCess>")
        ComboSummary.Append("<TotalFirstPremium>" & Convert.ToString(ebiInput.SinglePremiumAmount) & "</TotalFirstPremium>")
        ComboSummary.Append("<ProductType>Stories</ProductType>")
        ComboSummary.Append("<ProductName>Savings Suraksha</ProductName>")
        ComboSummary.Append("<StoryCode>BJ</StoryCode>")
        ComboSummary.Append("<StoryName>OBTERO Money Back Solution</StoryName>")
        ComboSummary.Append("<ProductCode>E11</ProductCode>")
        ComboSummary.Append("<Term>" & ebiInput.Term.ToString() & "</Term>")
        ComboSummary.Append("<DeathBenefit>" & Convert.ToString(ebiInput.DeathBenefit) & "</DeathBenefit>")
        ComboSummary.Append("<AnnualPremium>" & Convert.ToString(ebiInput.AnnualPremium) & "</AnnualPremium>")
        ComboSummary.Append("<NumberofPolicies>" & Convert.ToString(ebiInput.PayoutTerm) & "</NumberofPolicies>")
        ComboSummary.Append("<PayOutOption>" & Convert.ToString(ebiInput.PlanType) & "</PayOutOption>")
        ComboSummary.Append("</ComboSummary>")


        ' Output order is all policy illustrations, then all premium summaries, then the combined
        ' table and combination summary.
        combinedOutput.Append(str)
        combinedOutput.Append(InvestmentReturn)
        combinedOutput.Append(ComboSummary)
        Return combinedOutput

    End Function

    ''' <summary>
    ''' Sets ebiInput.AnnualPremium and SinglePremiumAmount from the payment-mode text. It returns
    ''' the modal premium plus its service tax and education cess.
    ''' </summary>
    Public Function CalculateTotalfirstPrem(ByVal ebiInput As TradInputParameter) As Double

        ' YEARLY, ANNUAL and HALF YEARLY are compared case-sensitively, while the other modes are
        ' upper-cased first. A Nothing description fails the first tests without error but then
        ' throws NullReferenceException on ToUpper.
        If (ebiInput.PremiumPaymentFrequencyDesc = "YEARLY") Or (ebiInput.PremiumPaymentFrequencyDesc = "ANNUAL") Then
            ebiInput.AnnualPremium = ebiInput.ModalPremium
            ebiInput.SinglePremiumAmount = ebiInput.ModalPremium
        ElseIf (ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "HALF-YEARLY") Or (ebiInput.PremiumPaymentFrequencyDesc = "HALF YEARLY") Then
            ' Half-yearly: the annual premium is two installments and the first payment is one
            ' installment.
            ebiInput.AnnualPremium = ebiInput.ModalPremium * 2
            ebiInput.SinglePremiumAmount = ebiInput.ModalPremium
        ElseIf (ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "MONTHLY") Or (ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "MONTHLY-ECS") Or (ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "MONTHLYECS") Or (ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "MONTHLY-CC") Or (ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "MONTHLY-CASH/CHEQUE") Or (ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "MONTHLY-DD") Then
            ebiInput.AnnualPremium = ebiInput.ModalPremium * 12
            ' Monthly modes: the annual premium is 12 installments and the first payment covers
            ' two. Example: 1000 gives 12000 and 2000.
            ebiInput.SinglePremiumAmount = ebiInput.ModalPremium * 2
        Else
            ' For an unrecognized mode the annual premium becomes 0 and SinglePremiumAmount keeps
            ' its previous value.
            ebiInput.AnnualPremium = 0
        End If

        Dim totalFirstPremium As Double
        ' The return value does not depend on the mode branch. Example: 10000 plus the tax and
        ' cess that GetServiceTax_Trad and GetEducationCess_Trad return for 10000.
        totalFirstPremium = ebiInput.ModalPremium + (Me.GetServiceTax_Trad(ebiInput.ModalPremium) + Me.GetEducationCess_Trad(ebiInput.ModalPremium))
        Return totalFirstPremium
    End Function

    ''' <summary>
    ''' Parses generated XML text into a DataSet, letting ReadXml infer the tables. It returns
    ''' Nothing when parsing fails.
    ''' </summary>
    Public Function create_dataSet(ByVal str As StringBuilder) As DataSet

        Dim data As New DataSet()
        Dim xmlFile As XmlTextReader
        ' Trimming removes leading whitespace, which the reader would reject before an XML
        ' declaration.
        xmlFile = New XmlTextReader(New StringReader(str.ToString().Trim()))
        ' With no resolver, external resources referenced by the text are not fetched.
        xmlFile.XmlResolver = Nothing
        Try
            data.ReadXml(xmlFile, XmlReadMode.Auto)
            Return data
        Catch ex As Exception
            data = Nothing
            Return data
        End Try
    End Function

    ''' <summary>
    ''' Fills row counter - 1 of both grids with the per-year results for one policy. Here counter
    ''' is a 1-based row index, not the term step used by GenerateIllustrationforBJ.
    ''' </summary>
    Private Function generateSSoutput(ByRef ebiOutput8(,) As TraditionalOutputParameters, _
                                      ByRef ebiOutput4(,) As TraditionalOutputParameters, _
                                      ByVal ebiInput As TradInputParameter, _
                                      ByVal counter As Integer)
        Dim mc As New macro
        Dim macroOutput8 As TraditionalOutputParameters() = New TraditionalOutputParameters(ebiInput.Term - 1) {}
        Dim macroOutput4 As TraditionalOutputParameters() = New TraditionalOutputParameters(ebiInput.Term - 1) {}


        ' Runs the macro calculation once with 8 and once with 4. Each returned array must have at
        ' least ebiInput.Term elements, or the copy loop goes out of range.
        macroOutput8 = mc.getMacroCalculation_SS(8, ebiInput)
        macroOutput4 = mc.getMacroCalculation_SS(4, ebiInput)

        ' Copies year k of each macro result into column k - 1. Each grid therefore needs at least
        ' counter rows and Term columns.
        For k As Integer = 1 To ebiInput.Term Step 1

            ebiOutput8(counter - 1, k - 1) = macroOutput8(k - 1)
            ebiOutput4(counter - 1, k - 1) = macroOutput4(k - 1)

        Next

    End Function

End Class
