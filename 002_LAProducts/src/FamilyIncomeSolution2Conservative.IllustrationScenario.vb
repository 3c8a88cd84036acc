' Builds the benefit illustration for the conservative family income solution and opens it as a
' PDF. EBI_Generate_Scenario_WB projects the savings plan into a per-year output array, fills in
' spouse details and prices immediate annuities from the projected death and maturity benefits. It
' then assembles one XML response from the per-year Illustration2 block, two premium summaries and
' the solution block. It reads class state set up beforehand (EbiInput, ebiInput2 to ebiInput7,
' ebiOutput) and overwrites the shared annuity output fields as it runs. The XML becomes a
' DataSet, CreatePDF renders it and the file is opened; any exception only surfaces as a message
' box.
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO
Imports System.Text
Partial Public Class FamilyIncomeSolution2Conservative
    Inherits Product

    ''' <summary>
    ''' Runs the whole scenario in one pass, and the order of steps matters. Each annuity amount is
    ''' read from the shared output fields right after it is computed, before a later call
    ''' overwrites those fields. Any failure, such as bad spouse input or a short projection array,
    ''' is caught at the end, so no PDF is produced.
    ''' </summary>
    Private Sub EBI_Generate_Scenario_WB()
        Try

            Dim decImmAnnuity As Double, decImmAnnuity8Survivor As Double
            Dim dblImmAnnuity10 As Double, dblImmAnnuity6 As Double
            Dim EBIResponse As New Text.StringBuilder
            Dim stbPS2 As New System.Text.StringBuilder
            Dim sbrBI As New Text.StringBuilder
            Dim sbr As New Text.StringBuilder
            Dim Illustration2 As New Text.StringBuilder
            Dim ebiOutputIncorr As New TraditionalOutputParameters
            ' The upper bound is Term - 1, so the array holds Term elements, one per policy year;
            ' GenerateEBI_SS fills it and returns the aggregate figures separately.
            Dim ebiOutputArr(ebiInput7.Term - 1) As TraditionalOutputParameters
            Dim strProductName As String

            ebiOutputIncorr = GenerateEBI_SS(ebiInput7, ebiOutputArr)

            EbiInput.DateOfBirth = DateOfBirth

            ' The comparison ignores case, so "married" and "Married" both take this branch; the
            ' spouse age text must be numeric or Convert.ToInt64 throws.
            If UCase(MaritalStatus) = "MARRIED" Then
                intSpouseAge = Convert.ToInt64(txtPODSpouseAge.Text)
                EbiInput.SpouseAge = intSpouseAge
                ' The date string is assembled in month/day/year order and parsed by the invariant
                ' culture's rules.
                EbiInput.SpouseBirthDate = Date.Parse(cmbPODSPMonth.Text + "/" + cmbPODSPDay.Text + "/" + cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)
            Else
                ' When no spouse is given, one is assumed five years apart: a female life gets a
                ' spouse five years older and a male life one five years younger. For example, age
                ' 30 gives a spouse age of 35 or 25, with the birth date moved by the same five
                ' years.
                If Gender.ToUpper = "FEMALE" Then
                    intSpouseAge = Age + 5
                    EbiInput.SpouseBirthDate = EbiInput.DateOfBirth.AddYears(-5)
                Else
                    intSpouseAge = Age - 5
                    EbiInput.SpouseBirthDate = EbiInput.DateOfBirth.AddYears(5)
                End If
                EbiInput.SpouseAge = intSpouseAge
            End If

            ' Copies the common fields from EbiInput into each annuity input before the specific
            ' fields below are set, so spouse data must already be in place here.
            SetInputParameterForImmAnuity(EbiInput, ebiInput2)
            SetInputParameterForImmAnuity(EbiInput, ebiInput3)
            SetInputParameterForImmAnuity(EbiInput, ebiInput5)
            SetInputParameterForImmAnuity(EbiInput, ebiInput6)


            ' Index 2 is the third policy year, so a term shorter than three years throws here and
            ' ends in the message box. The annuity is priced on that year's death benefit under
            ' the first scenario.
            ebiInput2.DeathBenefit = Math.Round(ebiOutputArr(2).DeathBenefit10)
            ebiInput2.PremiumPaymentFrequencyDesc = "Yearly"
            ebiInput2.PensionType = 1
            ebiInput2.Age = 45
            ebiInput2.salesChannel = EbiInput.salesChannel
            ' The birth date is derived from 45 minus the term; for a 15-year term calcDOB
            ' receives 30.
            ebiInput2.DateOfBirth = calcDOB(45 - ebiInput2.Term)
            ebiInput2.ProductCode = "BI"


            ' This result is read into dblImmAnnuity10 below, before the GenerateEBI_IA call for
            ' ebiInput5 replaces ebiOutputImmAnnuty10.
            ebiOutputImmAnnuty10 = GenerateEBI_IA(ebiInput2)
            ebiInput3.DeathBenefit = Math.Round(ebiOutputArr(2).DeathBenefit6)
            ebiInput3.PremiumPaymentFrequencyDesc = "Yearly"
            ebiInput3.PensionType = 1
            ebiInput3.Age = 45
            ebiInput3.salesChannel = EbiInput.salesChannel
            ebiInput3.DateOfBirth = calcDOB(45 - ebiInput2.Term)
            ebiInput3.ProductCode = "BI"

            ebiOutputImmAnnuty6 = GenerateEBI_IA(ebiInput3)

            ' Annuity amounts are annualised for monthly income: a monthly payout of 1,000 is
            ' reported as 12,000, and any other mode is used as returned.
            If EbiInput.ModeOfIncome.ToUpper = "MONTHLY" Then
                dblImmAnnuity10 = ebiOutputImmAnnuty10.AnnuityAmmount * 12
                dblImmAnnuity6 = ebiOutputImmAnnuty6.AnnuityAmmount * 12
            Else
                dblImmAnnuity10 = ebiOutputImmAnnuty10.AnnuityAmmount
                dblImmAnnuity6 = ebiOutputImmAnnuty6.AnnuityAmmount
            End If

            ' The second pair of annuities uses pension type 2 and is priced on the projected
            ' total maturity benefit: scene2 feeds the "10" figure and scene1 the survivor ("6")
            ' figure.
            ebiInput5.DeathBenefit = ebiOutputIncorr.TotalMaturityBenefitscene2
            ebiInput5.PremiumPaymentFrequencyDesc = "Yearly"
            ebiInput5.Age = EbiInput.Age
            ebiInput5.ProductCode = "BI"
            ebiInput5.PensionType = 2
            ebiOutputImmAnnuty10 = GenerateEBI_IA(ebiInput5)

            ebiInput6.DeathBenefit = ebiOutputIncorr.TotalMaturityBenefitscene1
            ebiInput6.PremiumPaymentFrequencyDesc = "Yearly"
            ebiInput6.ProductCode = "BI"
            ebiInput6.PensionType = 2
            ebiOutputImmAnnuty6 = GenerateEBI_IA(ebiInput6)

            If EbiInput.ModeOfIncome.ToUpper = "MONTHLY" Then
                decImmAnnuity = ebiOutputImmAnnuty10.AnnuityAmmount * 12
                decImmAnnuity8Survivor = ebiOutputImmAnnuty6.AnnuityAmmount * 12
            Else
                decImmAnnuity = ebiOutputImmAnnuty10.AnnuityAmmount
                decImmAnnuity8Survivor = ebiOutputImmAnnuty6.AnnuityAmmount
            End If



            ' Maps the channel text to a numeric code by substring, and the first match wins, so
            ' order matters. For example, "LOCAL BROKER" contains "CA" and becomes "2", not "6".
            ' Text that matches nothing is left unchanged. ebiInput2 and ebiInput3 copied the
            ' original text before this step.
            If EbiInput.salesChannel.ToUpper.Contains("AGENCY") Then
                EbiInput.salesChannel = "1"
            ElseIf EbiInput.salesChannel.ToUpper.Contains("OBTERO") And EbiInput.salesChannel.ToUpper.Contains("BANK") Then
                EbiInput.salesChannel = "3"
            ElseIf EbiInput.salesChannel.ToUpper.Contains("OBTERO") And EbiInput.salesChannel.ToUpper.Contains("SECURITIES") Then
                EbiInput.salesChannel = "4"
            ElseIf EbiInput.salesChannel.ToUpper.Contains("BLUECHIP") Then
                EbiInput.salesChannel = "5"
            ElseIf EbiInput.salesChannel.ToUpper.Contains("BAJAJ") Then
                EbiInput.salesChannel = "7"
            ElseIf EbiInput.salesChannel.ToUpper.Contains("CA") Then
                EbiInput.salesChannel = "2"
            ElseIf EbiInput.salesChannel.ToUpper.Contains("BROKER") Then
                EbiInput.salesChannel = "6"
            ElseIf EbiInput.salesChannel.ToUpper.Contains("PROP") Then
                EbiInput.salesChannel = "8"
            End If

            strProductName = "OBTERO Prudential Family Income Solution II – Conservative"

            ' Holds two sibling elements, PremiumSummary2 and PremiumSummary1, with no common
            ' root; they only become valid inside the EBIResponse root added later.
            stbPS2 = New System.Text.StringBuilder
            stbPS2.Append("<PremiumSummary2>")
            stbPS2.Append("<ProductType>TRADITIONAL</ProductType>")
            stbPS2.Append("<ProductName>Savings Suraksha</ProductName>")
            stbPS2.Append("<ProductCode>E11</ProductCode>")
            stbPS2.Append("<StoryCode>BU</StoryCode>")
            stbPS2.Append("<StoryName>OBTERO Prudential Family Income Solution II – Conservative Solution </StoryName>")
            stbPS2.Append("<ModalPremium>" + ebiInput7.ModalPremium.ToString + "</ModalPremium>")
            stbPS2.Append("<AnnualPremium>" + Math.Round(ebiOutputIncorr.AnnualPremium).ToString + "</AnnualPremium>")
            stbPS2.Append("<ModeofPayment>" + EbiInput.PremiumPaymentFrequencyDesc + "</ModeofPayment>")
            ' Sum assured and death benefit are both the rounded annual premium times the SA
            ' multiple; an annual premium of 50,000 with multiple 10 gives 500,000.
            stbPS2.Append("<SumAssured>" + (Math.Round(ebiOutputIncorr.AnnualPremium) * ebiInput7.saMultiple).ToString + "</SumAssured>")
            stbPS2.Append("<DeathBenefit>" + (Math.Round(ebiOutputIncorr.AnnualPremium) * ebiInput7.saMultiple).ToString + "</DeathBenefit>")
            stbPS2.Append("<CashBenefitMode>" + ebiInput7.ModeOfIncome.ToString + "</CashBenefitMode>")
            stbPS2.Append("<PremiumPaymentTerm>" + EbiInput.PremiumPaymentTerm.ToString + "</PremiumPaymentTerm>")
            stbPS2.Append("<Term>" + ebiInput7.Term.ToString + "</Term>")
            stbPS2.Append("<ServiceTax>" + Math.Round(ebiOutputIncorr.ServiceTax).ToString + "</ServiceTax>")
            stbPS2.Append("<EduCess>" + Math.Round(ebiOutputIncorr.EducationCess).ToString + "</EduCess>")
            stbPS2.Append("<ServiceTax_2>" + Math.Round(ebiOutputIncorr.ServiceTax_US).ToString + "</ServiceTax_2>")
            stbPS2.Append("<EduCess_2>" + Math.Round(ebiOutputIncorr.EducationCess_US).ToString + "</EduCess_2>")
            stbPS2.Append("<AnnualPremiumwithoutTax>" + Math.Round(ebiOutputIncorr.AnnualPremium).ToString + "</AnnualPremiumwithoutTax>")
            stbPS2.Append("<AnnualPremiumWithTax>" + Math.Round(ebiOutputIncorr.AnnualPremiumWithTax).ToString + "</AnnualPremiumWithTax>")
            stbPS2.Append("<PremiumInstallment_1>" + Math.Round(ebiOutputIncorr.TotalPremium).ToString + "</PremiumInstallment_1>")
            stbPS2.Append("<PremiumInstallment_2>" + Math.Round(ebiOutputIncorr.TotalPremium_US).ToString + "</PremiumInstallment_2>")
            stbPS2.Append("<PremiumInstallment>" + Math.Round(ebiOutputIncorr.TotalFirstPremium).ToString + "</PremiumInstallment>")
            stbPS2.Append("<SalesChannel>" + EbiInput.salesChannel.ToString + "</SalesChannel>")
            ' The "10" tags take the scene2 and Yield2 figures and the "6" tags take scene1 and
            ' Yield1; both guaranteed maturity tags below carry the same value.
            stbPS2.Append("<GuaranteedSumAssuredScen10>" + ebiOutputIncorr.Yield2.ToString + "</GuaranteedSumAssuredScen10>")
            stbPS2.Append("<GuaranteedSumAssuredScen6>" + ebiOutputIncorr.Yield1.ToString + "</GuaranteedSumAssuredScen6>")
            stbPS2.Append("<GuaranteedMaturityBenefit10>" + ebiOutputIncorr.GuaranteeMaturityBanefit.ToString + "</GuaranteedMaturityBenefit10>")
            stbPS2.Append("<GuaranteedMaturityBenefit6>" + ebiOutputIncorr.GuaranteeMaturityBanefit.ToString + "</GuaranteedMaturityBenefit6>")
            stbPS2.Append("<AccumulatedReversionaryBonus10>" + ebiOutputIncorr.EstimatedAccumulatedBonusScene2.ToString + "</AccumulatedReversionaryBonus10>")
            stbPS2.Append("<AccumulatedReversionaryBonus6>" + ebiOutputIncorr.EstimatedAccumulatedBonusScene1.ToString + "</AccumulatedReversionaryBonus6>")
            stbPS2.Append("<EstimatedTerminalBonus10>" + ebiOutputIncorr.EstimatedTerminalBonus2.ToString + "</EstimatedTerminalBonus10>")
            stbPS2.Append("<EstimatedTerminalBonus6>" + ebiOutputIncorr.EstimatedTerminalBonus1.ToString + "</EstimatedTerminalBonus6>")
            stbPS2.Append("<Yield6>" + ebiOutputIncorr.Yield1.ToString + "</Yield6>")
            stbPS2.Append("<Yield10>" + ebiOutputIncorr.Yield2.ToString + "</Yield10>")
            stbPS2.Append("<GuaranteedCashBenefit>" + ebiOutputIncorr.GuaranteedCashBenefit.ToString + "</GuaranteedCashBenefit> ")
            stbPS2.Append("<EstimatedTotalMaturityBenefit10>" + ebiOutputIncorr.TotalMaturityBenefitscene2.ToString + "</EstimatedTotalMaturityBenefit10>")
            stbPS2.Append("<EstimatedTotalMaturityBenefit6>" + ebiOutputIncorr.TotalMaturityBenefitscene1.ToString + "</EstimatedTotalMaturityBenefit6> ")
            stbPS2.Append("<TotalMaturityBonus>" + ebiOutputIncorr.EstimatedTotalVestingAmtScene1.ToString + "</TotalMaturityBonus> ")
            stbPS2.Append("<SpouseAge>" + Math.Round(EbiInput.SpouseAge).ToString + "</SpouseAge>")
            stbPS2.Append("</PremiumSummary2>")


            ' The protection summary draws on ebiOutput and ebiInput4 as the class holds them;
            ' nothing in this method recomputes them.
            stbPS2.Append("<PremiumSummary1>")
            stbPS2.Append("<ProductType>TRADITIONAL</ProductType>")
            stbPS2.Append("<ProductName>iCareII</ProductName>")
            stbPS2.Append("<StoryCode>BU</StoryCode>")
            stbPS2.Append("<StoryName>OBTERO Prudential Family Income Solution II – Conservative Solution </StoryName>")
            stbPS2.Append("<ProductCode>T38</ProductCode>")
            stbPS2.Append("<ModalPremium>" + Math.Round(ebiOutput.BasePremium).ToString + "</ModalPremium>")
            stbPS2.Append("<ModalPremiumWithTax>" + Math.Round(ebiOutput.BasePremium_US).ToString + "</ModalPremiumWithTax>")
            stbPS2.Append("<AnnualPremium>" + Math.Round(ebiOutput.AnnualPremium).ToString + "</AnnualPremium>")
            stbPS2.Append("<AnnualPremiumWithTax>" + Math.Round(ebiOutput.AnnualPremiumWithTax).ToString + "</AnnualPremiumWithTax>")
            stbPS2.Append("<ModeofPayment>" + EbiInput.PremiumPaymentFrequencyDesc + "</ModeofPayment>")
            stbPS2.Append("<SumAssured>" + Math.Round(ebiOutput.DeathBenefit).ToString + "</SumAssured>")
            stbPS2.Append("<DeathBenefit>" + Math.Round(ebiOutput.DeathBenefit).ToString + "</DeathBenefit>")
            stbPS2.Append("<ADBRSA>" + Math.Round(EbiInput.ADBRSumAssured).ToString() + "</ADBRSA>")
            stbPS2.Append("<PremiumPaymentTerm>" + ebiInput4.PremiumPaymentTerm.ToString + "</PremiumPaymentTerm>")
            stbPS2.Append("<Term>" + CType(ebiInput4.Term, String) + "</Term>")
            stbPS2.Append("<ServiceTax>" + Math.Round(ebiOutput.ServiceTax).ToString + "</ServiceTax>")
            stbPS2.Append("<EduCess>" + Math.Round(ebiOutput.EducationCess).ToString + "</EduCess>")
            stbPS2.Append("<PremiumInstallment>" + Convert.ToString(Math.Round(ebiOutput.TotalFirstPremium)) + "</PremiumInstallment>")
            stbPS2.Append("<ServiceTax_2>" + Math.Round(ebiOutput.ServiceTax_US).ToString + "</ServiceTax_2>")
            stbPS2.Append("<EduCess_2>" + Math.Round(ebiOutput.EducationCess_US).ToString + "</EduCess_2>")
            stbPS2.Append("<SalesChannel>" + ebiInput4.salesChannel.ToString + "</SalesChannel>")
            stbPS2.Append("</PremiumSummary1>")

            ' The arguments are positional: decImmAnnuity8Survivor (from ebiInput6) lands in the
            ' helper's dblimmediateannuity4Survivor parameter, and decImmAnnuity (from ebiInput5)
            ' in dblimmediateannuity8Survivor.
            sbrBI = GenerateIllustrationforBI(EbiInput, ebiOutputArr, ebiInput2, ebiInput3, decImmAnnuity8Survivor, decImmAnnuity)
            sbr = GenerateFISConservativeIISolution(EbiInput, ebiOutputArr, ebiOutputIncorr, ebiOutput, dblImmAnnuity6, dblImmAnnuity10, decImmAnnuity8Survivor, decImmAnnuity)

            ' The order of this block sets the element order in the response: per-year
            ' illustration first, then the premium summaries, then the solution block.
            Illustration2.Append(sbrBI)
            Illustration2.Append(stbPS2)
            Illustration2.Append(sbr)

            EBIResponse.Append("<EBIResponse>")
            ' Ampersands are escaped first so the entities added next are not escaped again; with
            ' the order reversed, "<" would become "&amp;lt;". Only the names and the age proof
            ' are escaped; the other values are inserted as they are.
            EBIResponse.Append("<FirstName>" + EbiInput.FirstName.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;") + "</FirstName>")
            EBIResponse.Append("<LastName>" + EbiInput.LastName.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;") + "</LastName>")
            EBIResponse.Append("<DateOfBirth>" + DateOfBirth + "</DateOfBirth>")
            EBIResponse.Append("<Gender>" + Gender + "</Gender>")
            EBIResponse.Append("<MaritalStatus>" + MaritalStatus + "</MaritalStatus>")
            EBIResponse.Append("<Staff>" + Staff.ToString() + "</Staff>")
            EBIResponse.Append("<Age>" + EbiInput.Age.ToString() + "</Age>")
            ' The flag is written as "1" or "0" instead of True/False.
            EBIResponse.Append("<ServiceTaxNotApplicable>" + IIf(EbiInput.ServiceTaxNotApplicable = True, "1", "0") + "</ServiceTaxNotApplicable>")
            EBIResponse.Append("<AgeProof>" + AgeProof.ToString().Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;") + "</AgeProof>")

            EBIResponse.Append(Illustration2)
            EBIResponse.Append("<ErrorCode>E00</ErrorCode><ErrorMessage>Success</ErrorMessage>")
            EBIResponse.Append("</EBIResponse>")

            ' The XML string is loaded into a DataSet, and the PDF is built from its tables.
            Dim dsEBI As DataSet = create_dataSet(EBIResponse)
            Dim strPDFFileName As String

            strPDFFileName = CreatePDF(dsEBI, EbiInput)
            ' The PDF is opened with the program the system associates with that file type, and
            ' only if CreatePDF actually left a file at the returned path.
            If File.Exists(strPDFFileName) Then
                System.Diagnostics.Process.Start(strPDFFileName)
            End If

        Catch ex As Exception
            ' Only the exception message is shown; the stack trace is lost and the method returns
            ' normally.
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    'For BI
    Public Shared Function GenerateIllustrationforBI(ByVal ebiInput As TradInputParameter, ByVal ebiOutputArr() As TraditionalOutputParameters, ByVal ebiInput2 As TradInputParameter, ByVal ebiInput3 As TradInputParameter, ByVal dblimmediateannuity4Survivor As Double, ByVal dblimmediateannuity8Survivor As Double) As StringBuilder
        Dim dblImmAnnuity As Double
        Dim dblImmAnnuity6 As Double
        Dim EBIResponse As New StringBuilder, sbrBI As New Text.StringBuilder
        Dim objeOutputImmAnnuty10 As TraditionalOutputParameters
        Dim objeOutputImmAnnuty6 As TraditionalOutputParameters

        Dim shtYear As Short = 1

        dblImmAnnuity = 0.0
        dblImmAnnuity6 = 0.0

        sbrBI.Append("<Illustration2>")
        For Each ebiOutputIncorr As TraditionalOutputParameters In ebiOutputArr
            ' The death benefit is reset from the current year's projection on every pass, so each
            ' row's annuity reflects that year's benefit and not the third-year figure used by the
            ' caller.
            ebiInput2.DeathBenefit = ebiOutputIncorr.DeathBenefit10
            ebiInput2.Age = 45
            ebiInput2.PensionType = 1
            objeOutputImmAnnuty10 = GenerateEBI_IA(ebiInput2)

            ebiInput3.DeathBenefit = ebiOutputIncorr.DeathBenefit6
            ebiInput3.Age = 45
            ebiInput3.PensionType = 1
            objeOutputImmAnnuty6 = GenerateEBI_IA(ebiInput3)

            ' Annualised in the same way as in the caller: monthly payouts are multiplied by 12
            ' and other modes are used as returned.
            If ebiInput.ModeOfIncome.ToUpper = "MONTHLY" Then
                dblImmAnnuity = objeOutputImmAnnuty10.AnnuityAmmount * 12
                dblImmAnnuity6 = objeOutputImmAnnuty6.AnnuityAmmount * 12
            Else
                dblImmAnnuity = objeOutputImmAnnuty10.AnnuityAmmount
                dblImmAnnuity6 = objeOutputImmAnnuty6.AnnuityAmmount
            End If

            sbrBI.Append("<InvestmentReturn2>")

            sbrBI.Append("<Year>" + ebiOutputIncorr.Year.ToString + "</Year>")
            sbrBI.Append("<Age>" + ebiOutputIncorr.Age.ToString + "</Age>")
            sbrBI.Append("<AnnualPremium>" + Math.Round(ebiOutputIncorr.AnnualPremium).ToString + "</AnnualPremium>")
            ' The tag names differ from their sources: GuaranteedCashBenefit1 takes
            ' AnnualPremium_US and MaturityBenefit1 takes GuaranteeAddition.
            sbrBI.Append("<GuaranteedCashBenefit1>" + Math.Round(ebiOutputIncorr.AnnualPremium_US).ToString + "</GuaranteedCashBenefit1>")
            sbrBI.Append("<MaturityBenefit1>" + Math.Round(ebiOutputIncorr.GuaranteeAddition).ToString + "</MaturityBenefit1>")
            sbrBI.Append("<Guaranteed_SV1>" + Math.Round(ebiOutputIncorr.GuaranteedSurrenderValue1).ToString + "</Guaranteed_SV1>")

            sbrBI.Append("<EstimatedPVReversionaryBonus10>" + Math.Round(ebiOutputIncorr.EstimatedAccumulatedBonusScene2).ToString + "</EstimatedPVReversionaryBonus10>")
            sbrBI.Append("<EstimatedPVReversionaryBonus6>" + Math.Round(ebiOutputIncorr.EstimatedAccumulatedBonusScene1).ToString + "</EstimatedPVReversionaryBonus6>")
            sbrBI.Append("<Yield10>" + Math.Round(ebiOutputIncorr.Yield2).ToString + "</Yield10>")
            ' The element is emitted as "Yiel6" exactly, so whatever reads this XML must match
            ' that name.
            sbrBI.Append("<Yiel6>" + Math.Round(ebiOutputIncorr.Yield1).ToString + "</Yiel6>")
            sbrBI.Append("<Estimated_Death_Benefit10>" + Math.Round(ebiOutputIncorr.DeathBenefit10).ToString + "</Estimated_Death_Benefit10>")
            sbrBI.Append("<Estimated_Death_Benefit6>" + Math.Round(ebiOutputIncorr.DeathBenefit6).ToString + "</Estimated_Death_Benefit6>")
            sbrBI.Append("<NonGuaranteed_SV10>" + Math.Round(ebiOutputIncorr.NonGuaranteedSurrenderValue2).ToString + "</NonGuaranteed_SV10>")
            sbrBI.Append("<NonGuaranteed_SV6>" + Math.Round(ebiOutputIncorr.NonGuaranteedSurrenderValue1).ToString + "</NonGuaranteed_SV6>")
            sbrBI.Append("<EstimatedLoanAvailable6>" + Math.Round(ebiOutputIncorr.EstimatedLoanAvailable1).ToString + "</EstimatedLoanAvailable6>")
            sbrBI.Append("<EstimatedLoanAvailable10>" + Math.Round(ebiOutputIncorr.EstimatedLoanAvailable2).ToString + "</EstimatedLoanAvailable10>")
            ' Annuity8 and Annuity4 vary by year, while both survivor tags repeat the caller's
            ' fixed values.
            sbrBI.Append("<Annuity8>" + Math.Round(dblImmAnnuity).ToString + "</Annuity8>")
            sbrBI.Append("<Annuity8Survivor>" + Math.Round(dblimmediateannuity8Survivor).ToString + "</Annuity8Survivor>")
            sbrBI.Append("<Annuity4>" + Math.Round(dblImmAnnuity6).ToString + "</Annuity4>")
            sbrBI.Append("<Annuity4Survivor>" + Math.Round(dblimmediateannuity4Survivor).ToString + "</Annuity4Survivor>")
            sbrBI.Append("</InvestmentReturn2>")
        Next
        sbrBI.Append("</Illustration2>")
        ' The finished block is copied into a fresh builder, and that builder is the one returned.
        EBIResponse.Append(sbrBI)
        Return EBIResponse
    End Function
End Class
