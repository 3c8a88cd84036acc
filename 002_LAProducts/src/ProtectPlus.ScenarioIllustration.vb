' Builds an XML benefit illustration for a two-product combination, turns it into a PDF and opens
' it. EBI_Generate_Scenario_WB first runs the year-by-year traditional calculation and works out
' first- and second-year taxes. It then recodes the sales channel and fills separate
' StringBuilders: a premium summary for each product, a per-year illustration, and a 12-year
' combined table with its summary. These are wrapped with the applicant fields into one
' EBIResponse document and handed to create_dataSet and then CreatePDF. The method needs EbiInput,
' ebiIcareOutput, ebiInput4 and the form fields filled beforehand, and it writes SalesChannel and
' SpouseAge back into EbiInput.
Imports System.Text

Partial Public Class ProtectPlus
    Inherits Product

    ''' <summary>
    ''' Produces no return value. Its only visible results are the generated PDF being opened, the
    ''' fields it overwrites on EbiInput, or a message box if any step throws.
    ''' </summary>
    Private Sub EBI_Generate_Scenario_WB()
        Try
            Dim EBIResponse As New StringBuilder
            Dim PremiumDetails As New StringBuilder
            Dim Illustration2 As New StringBuilder
            Dim AllComboDetails As New StringBuilder
            Dim Data As New StringBuilder
            Dim IllusCalObj As New TRADCalculation
            ' The array sized here is replaced by whatever generateEBITRAD returns. Every later
            ' index into outputTrad assumes that result holds one entry per policy year, with
            ' index 0 for year 1.
            Dim outputTrad(EbiInput.Term - 1) As TraditionalOutputParameters
            outputTrad = IllusCalObj.generateEBITRAD("ASIP", EbiInput)

            Dim BasePremiumST As Double
            Dim BasePremiumST_year2 As Double

            Dim BasePremiumEduCess As Double
            Dim BasePremiumEduCess_year2 As Double

            Dim TotalFirstPremiumwithTax As Double = 0
            Dim TotalSecondPremiumwithTax As Double = 0

            ' With NoServiceTax set, all four tax amounts stay zero. Both instalments then equal
            ' the modal premium alone.
            If NoServiceTax = True Then
                BasePremiumST = 0
                BasePremiumST_year2 = 0
                BasePremiumEduCess = 0
                BasePremiumEduCess_year2 = 0
            Else
                ' Each tax figure is rounded to a whole amount before being added to the
                ' instalments. For example, returns of 1,500.4 and 30.2 become 1,500 and 30.
                BasePremiumST = Math.Round(GetServiceTax_Trad(CDbl(EbiInput.ModalPremium)))
                BasePremiumST_year2 = Math.Round(GetServiceTax_Trad_Year2(CDbl(EbiInput.ModalPremium)))
                BasePremiumEduCess = Math.Round(GetEducationCess_Trad(CDbl(EbiInput.ModalPremium)))
                BasePremiumEduCess_year2 = Math.Round(GetEducationCess_Trad_Year2(CDbl(EbiInput.ModalPremium)))
            End If

            ' Convert.ToInt64 rounds the modal premium to a whole number before the rounded taxes
            ' are added. With a modal premium of 10,000, service tax 1,500 and cess 30, the first
            ' instalment is 11,530. The second instalment uses the year-2 tax figures instead.
            TotalFirstPremiumwithTax = Convert.ToInt64(EbiInput.ModalPremium) + BasePremiumST + BasePremiumEduCess
            TotalSecondPremiumwithTax = Convert.ToInt64(EbiInput.ModalPremium) + BasePremiumST_year2 + BasePremiumEduCess_year2

            ' Stories 12 Sept 2011
            EbiInput.SpouseAge = Age - 5
            ' Replaces the free-text channel name on EbiInput with a numeric code string. The
            ' tests run in order, so the specific two-keyword matches must come before the broad
            ' "CA" substring test, which would otherwise catch many names. A name that matches
            ' nothing is left unchanged, and a Nothing channel throws, which ends in the catch
            ' below.
            If EbiInput.SalesChannel.ToUpper().Contains("AGENCY") Then
                EbiInput.SalesChannel = "1"
            ElseIf EbiInput.SalesChannel.ToUpper().Contains("OBTERO") And EbiInput.SalesChannel.ToUpper().Contains("BANK") Then
                EbiInput.SalesChannel = "3"
            ElseIf EbiInput.SalesChannel.ToUpper().Contains("OBTERO") And EbiInput.SalesChannel.ToUpper().Contains("SECURITIES") Then
                EbiInput.SalesChannel = "4"
            ElseIf EbiInput.SalesChannel.ToUpper().Contains("BLUECHIP") Then
                EbiInput.SalesChannel = "5"
            ElseIf EbiInput.SalesChannel.ToUpper().Contains("BAJAJ") Then
                EbiInput.SalesChannel = "7"
            ElseIf EbiInput.SalesChannel.ToUpper().Contains("CA") Then
                EbiInput.SalesChannel = "2"
            ElseIf EbiInput.SalesChannel.ToUpper().Contains("BROKER") Then
                EbiInput.SalesChannel = "6"
            ElseIf EbiInput.SalesChannel.ToUpper().Contains("PROP") Then
                EbiInput.SalesChannel = "8"
            End If

            Dim str As String = "OBTERO Prudential Protect Plus"

            ' PremiumSummary2 describes the traditional product from EbiInput and the last entry
            ' of outputTrad.
            PremiumDetails.Append("<PremiumSummary2>")

            PremiumDetails.Append("<ProductType>TRADITIONAL</ProductType>")
            PremiumDetails.Append("<ProductName>ASIP</ProductName>")
            PremiumDetails.Append("<ProductCode>E18</ProductCode>")
            PremiumDetails.Append("<StoryCode>BP</StoryCode>")
            PremiumDetails.Append("<ModalPremium>" + Math.Round(EbiInput.ModalPremium).ToString + "</ModalPremium>")
            PremiumDetails.Append("<AnnualPremium>" + Math.Round(EbiInput.AnnualPremium).ToString + "</AnnualPremium>")
            PremiumDetails.Append("<PremiumPaymentTerm>" + EbiInput.PremiumPaymentTerm.ToString + "</PremiumPaymentTerm>")
            PremiumDetails.Append("<Term>" + EbiInput.Term.ToString + "</Term>")
            PremiumDetails.Append("<ServiceTax>" + Math.Round(BasePremiumST).ToString + "</ServiceTax>")
            PremiumDetails.Append("<EduCess>" + Math.Round(BasePremiumEduCess).ToString + "</EduCess>")
            PremiumDetails.Append("<ServiceTax_2>" + Math.Round(BasePremiumST_year2).ToString + "</ServiceTax_2>")
            PremiumDetails.Append("<EduCess_2>" + Math.Round(BasePremiumEduCess_year2).ToString + "</EduCess_2>")
            PremiumDetails.Append("<AnnualPremiumwithoutTax>" + Math.Round(EbiInput.AnnualPremium).ToString + "</AnnualPremiumwithoutTax>")
            ' Adds the year-1 and year-2 service tax to the rounded annual premium. Education cess
            ' is not included in this sum.
            PremiumDetails.Append("<AnnualPremiumWithTax>" + Math.Round((EbiInput.AnnualPremium + BasePremiumST + BasePremiumST_year2)).ToString + "</AnnualPremiumWithTax>")
            PremiumDetails.Append("<PremiumInstallment_1>" + Math.Round(TotalFirstPremiumwithTax).ToString + "</PremiumInstallment_1>")
            PremiumDetails.Append("<PremiumInstallment_2>" + Math.Round(TotalSecondPremiumwithTax).ToString + "</PremiumInstallment_2>")
            PremiumDetails.Append("<SalesChannel>" + EbiInput.SalesChannel.ToString + "</SalesChannel>")
            '=======================================================================================================================
            PremiumDetails.Append("<GuaranteedSumAssuredScen10>" + Math.Round(outputTrad(EbiInput.Term - 1).BenefitSummary_TotalGuaranteedCashBenefit_Scene1).ToString + "</GuaranteedSumAssuredScen10>")
            PremiumDetails.Append("<GuaranteedSumAssuredScen6>" + Math.Round(outputTrad(EbiInput.Term - 1).BenefitSummary_TotalGuaranteedCashBenefit_Scene2).ToString + "</GuaranteedSumAssuredScen6>")
            ' The guaranteed maturity benefit does not come in Scene1 and Scene2 forms, so both
            ' scenario tags carry the same value.
            PremiumDetails.Append("<GuaranteedMaturityBenefit10>" + Math.Round(outputTrad(EbiInput.Term - 1).GuaranteedMaturityBenefit).ToString + "</GuaranteedMaturityBenefit10>")
            PremiumDetails.Append("<GuaranteedMaturityBenefit6>" + Math.Round(outputTrad(EbiInput.Term - 1).GuaranteedMaturityBenefit).ToString + "</GuaranteedMaturityBenefit6>")
            PremiumDetails.Append("<AccumulatedReversionaryBonus10>" + Math.Round(outputTrad(EbiInput.Term - 1).BenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene1).ToString + "</AccumulatedReversionaryBonus10>")
            PremiumDetails.Append("<AccumulatedReversionaryBonus6>" + Math.Round(outputTrad(EbiInput.Term - 1).BenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene2).ToString + "</AccumulatedReversionaryBonus6>")


            PremiumDetails.Append("<EstimatedTerminalBonus10>" + Math.Round(outputTrad(EbiInput.Term - 1).BenefitSummary_TerminalBonus_Scene1).ToString + "</EstimatedTerminalBonus10>")
            PremiumDetails.Append("<EstimatedTerminalBonus6>" + Math.Round(outputTrad(EbiInput.Term - 1).BenefitSummary_TerminalBonus_Scene2).ToString + "</EstimatedTerminalBonus6>")
            PremiumDetails.Append("<EstimatedTotalMaturityBenefit10>" + Math.Round(outputTrad(EbiInput.Term - 1).BenefitSummary_TotalMaturityBenefit_Scene1).ToString + "</EstimatedTotalMaturityBenefit10>")
            PremiumDetails.Append("<EstimatedTotalMaturityBenefit6>" + Math.Round(outputTrad(EbiInput.Term - 1).BenefitSummary_TotalMaturityBenefit_Scene2).ToString + "</EstimatedTotalMaturityBenefit6> ")
            PremiumDetails.Append("<GuaranteedCashBenefit>" + Math.Round(outputTrad(EbiInput.Term - 1).BenefitSummary_TotalGuaranteedCashBenefit_Scene1).ToString + "</GuaranteedCashBenefit> ")
            PremiumDetails.Append("<DeathBenefit>" + Math.Round(EbiInput.DeathBenefit).ToString + "</DeathBenefit> ")
            PremiumDetails.Append("<MaturityBenefit>" + Math.Round(outputTrad(EbiInput.Term - 1).GuaranteedMaturityBenefit).ToString + "</MaturityBenefit> ")
            PremiumDetails.Append("<Age>" + EbiInput.Age.ToString + "</Age>")

            PremiumDetails.Append("</PremiumSummary2>")

            '==========================================================================================================================

            PremiumDetails.Append("<PremiumSummary1>")
            PremiumDetails.Append("<ProductType>TRADITIONAL</ProductType>")
            PremiumDetails.Append("<ProductName>iCareII</ProductName>")
            PremiumDetails.Append("<StoryCode>BP</StoryCode>")
            PremiumDetails.Append("<StoryName>OBTERO Prudential Protect Plus Solution</StoryName>")
            PremiumDetails.Append("<ProductCode>T38</ProductCode>")
            ' PremiumSummary1 takes the second product's figures from ebiIcareOutput and
            ' ebiInput4. Those must already be populated, or this block throws and the catch shows
            ' the error.
            PremiumDetails.Append("<ModalPremium>" + Math.Round(ebiIcareOutput.BasePremium).ToString + "</ModalPremium>")
            PremiumDetails.Append("<AnnualPremium>" + Math.Round(ebiIcareOutput.AnnualPremium).ToString + "</AnnualPremium>")
            PremiumDetails.Append("<ModalPremiumWithTax>" + Math.Round(ebiIcareOutput.BasePremium_US).ToString + "</ModalPremiumWithTax>")
            PremiumDetails.Append("<AnnualPremiumWithTax>" + Math.Round(ebiIcareOutput.AnnualPremiumWithTax).ToString + "</AnnualPremiumWithTax>")
            PremiumDetails.Append("<ModeofPayment>" + ebiInput4.PremiumPaymentFrequencyDesc + "</ModeofPayment>")
            PremiumDetails.Append("<SumAssured>" + Math.Round(ebiIcareOutput.DeathBenefit).ToString + "</SumAssured>")
            PremiumDetails.Append("<DeathBenefit>" + Math.Round(ebiIcareOutput.DeathBenefit).ToString + "</DeathBenefit>")
            PremiumDetails.Append("<ADBRSA>" + Math.Round(ebiInput4.ADBRSumAssured).ToString + "</ADBRSA>")
            PremiumDetails.Append("<PremiumPaymentTerm>" + ebiInput4.PremiumPaymentTerm.ToString + "</PremiumPaymentTerm>")
            PremiumDetails.Append("<Term>" & ebiInput4.Term & "</Term>")
            PremiumDetails.Append("<ServiceTax>" + Math.Round(ebiIcareOutput.ServiceTax).ToString + "</ServiceTax>")
            '-------------- EDUCATIONAL AND HIGHER CESS -----------
            PremiumDetails.Append("<EduCess>" + Math.Round(ebiIcareOutput.EducationCess).ToString + "</EduCess>")
            PremiumDetails.Append("<PremiumInstallment>" + Convert.ToString(Math.Round(ebiIcareOutput.TotalFirstPremium)) + "</PremiumInstallment>")
            PremiumDetails.Append("<ServiceTax_2>" + Math.Round(ebiIcareOutput.ServiceTax_US).ToString + "</ServiceTax_2>")
            PremiumDetails.Append("<EduCess_2>" + Math.Round(ebiIcareOutput.EducationCess_US).ToString + "</EduCess_2>")

            ' The ampersand is replaced first so that the ampersands inside the "&lt;" and "&gt;"
            ' entities added next are not escaped again.
            PremiumDetails.Append("<SalesChannel>" + ebiInput4.salesChannel.ToString().Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;") + "</SalesChannel>")

            PremiumDetails.Append("</PremiumSummary1>")
            '---------------------------------------------

            Dim IllustrationBI As New StringBuilder
            Dim BIStartYear As Short = 1

            Illustration2.Append("<Illustration2>")

            ' Writes one InvestmentReturn2 block per policy year, from 1 to Term. Each block reads
            ' outputTrad at Year - 1.
            For Year As Integer = 1 To EbiInput.Term
                Illustration2.Append("<InvestmentReturn2>")
                Illustration2.Append("<Year>" + outputTrad(Year - 1).policyYear.ToString + "</Year>")
                Illustration2.Append("<Age>" + outputTrad(Year - 1).Age.ToString + "</Age>")

                Illustration2.Append("<AnnualPremium>" + Math.Round(outputTrad(Year - 1).AnnualPremium).ToString + "</AnnualPremium>")
                Illustration2.Append("<GuaranteedCashBenefit1>" + Math.Round(outputTrad(Year - 1).GuaranteedCashBenefit).ToString + "</GuaranteedCashBenefit1>")
                Illustration2.Append("<MaturityBenefit1>" + Math.Round(outputTrad(Year - 1).GuaranteedMaturityBenefit).ToString + "</MaturityBenefit1>")
                Illustration2.Append("<Guaranteed_SV1>" + Math.Round(outputTrad(Year - 1).GuaranteedSurrenderValue).ToString + "</Guaranteed_SV1>")
                ' Although the tag is named for a loan amount, its value comes from the Scene1
                ' estimated terminal bonus.
                Illustration2.Append("<EstimatedLoanAvailable6>" + Math.Round(outputTrad(Year - 1).EstimatedTerminalBonus_Scene1).ToString + "</EstimatedLoanAvailable6>")
                Illustration2.Append("<Estimated_Death_Benefit10>" + Math.Round(outputTrad(Year - 1).EstimatedDeathBenefit_Scene1).ToString + "</Estimated_Death_Benefit10>")
                Illustration2.Append("<Estimated_Death_Benefit6>" + Math.Round(outputTrad(Year - 1).EstimatedDeathBenefit_Scene1).ToString + "</Estimated_Death_Benefit6>")
                Illustration2.Append("<NonGuaranteed_SV10>" + Math.Round(outputTrad(Year - 1).NonGuaranteedSurrenderValue_Scene1).ToString + "</NonGuaranteed_SV10>")
                Illustration2.Append("<NonGuaranteed_SV6>" + Math.Round(outputTrad(Year - 1).NonGuaranteedSurrenderValue_Scene1).ToString + "</NonGuaranteed_SV6>")
                Illustration2.Append("<SurrenderValue10>" + Math.Round(outputTrad(Year - 1).NonGuaranteedSurrenderValue_Scene1).ToString + "</SurrenderValue10>")
                Illustration2.Append("<Accumulated_Guaranteed_Addition>" + Math.Round(outputTrad(Year - 1).EstimatedAccumulatedReversionaryBonus_Scene2).ToString + "</Accumulated_Guaranteed_Addition>")
                Illustration2.Append("</InvestmentReturn2>")
            Next

            Illustration2.Append("</Illustration2>")
            '-----------------------------------------------------------------------------------------

            Dim BasicSumAssured As Double = 0
            Dim BasicSumAssured_WithADBSA As Double = 0

            BasicSumAssured = ebiIcareOutput.DeathBenefit
            BasicSumAssured_WithADBSA = ebiIcareOutput.DeathBenefit + ebiIcareOutput.ADBRSA

            Dim PremiumPayable As Double = 0
            Dim PremiumPayable_year2 As Double = 0

            ' The annual premium text box is converted implicitly to Double. Non-numeric or empty
            ' text throws and ends in the catch.
            PremiumPayable = txtAnnualPremium.Text
            ' Adds the traditional first instalment to the second product's BasePremium_US and
            ' multiplies by PremiumPaymentFrequency. With 11,530 and 2,100 at a frequency of 1,
            ' the result is 13,630.
            PremiumPayable_year2 = Math.Round((TotalFirstPremiumwithTax + ebiIcareOutput.BasePremium_US) * (EbiInput.PremiumPaymentFrequency))

            Dim TotalFirstPremium As Double = 0
            Dim TotalSecondPremium As Double = 0

            ' TotalFirstPremium sums the two annual premiums and is emitted as
            ' TotalPremiumPayable. TotalSecondPremium sums the two death benefits and is emitted
            ' as TotalSumAssured.
            TotalFirstPremium = EbiInput.AnnualPremium + ebiIcareOutput.AnnualPremium
            TotalSecondPremium = EbiInput.DeathBenefit + ebiIcareOutput.DeathBenefit
            AllComboDetails.Append("<ComboDetails>")
            ' The combined table always has 12 rows, from yr 0 to 11. It reads outputTrad(0)
            ' through outputTrad(11), so the traditional output must hold at least 12 years.
            For yr As Integer = 0 To 11
                AllComboDetails.Append("<ComboInvestmentReturn>")
                AllComboDetails.Append("<PolicyYear>" & yr + 1 & "</PolicyYear>")
                AllComboDetails.Append("<Age>" & (Age + yr).ToString & "</Age>")

                ' The second product's death benefit appears only in the first 10 rows, and rows
                ' 11 and 12 show 0. This cut-off is fixed and does not depend on ebiInput4.Term.
                If yr <= 9 Then
                    AllComboDetails.Append("<DeathBenefitICare>" + Math.Round(ebiIcareOutput.DeathBenefit).ToString + "</DeathBenefitICare>")
                Else
                    AllComboDetails.Append("<DeathBenefitICare>" & 0 & "</DeathBenefitICare>")
                End If
                AllComboDetails.Append("<DeathBenefit>" + Math.Round(outputTrad(yr).EstimatedDeathBenefit_Scene1).ToString + "</DeathBenefit>")
                ' Here the second product's cover is dropped once the policy year passes
                ' ebiInput4.Term. For example, with a term of 10, yr 10 gives year 11 > 10, so 0
                ' is added to the death benefit. IIf evaluates both branches before choosing.
                Dim combo1CI As Double = IIf(yr + 1 > ebiInput4.Term, 0, ebiIcareOutput.DeathBenefit)
                AllComboDetails.Append("<SumAssured>" + Math.Round(outputTrad(yr).EstimatedDeathBenefit_Scene1 + combo1CI).ToString + "</SumAssured>")
                AllComboDetails.Append("</ComboInvestmentReturn>")

            Next
            AllComboDetails.Append("</ComboDetails>")

            AllComboDetails.Append("<ComboSummary>")
            AllComboDetails.Append("<PremiumPaymentTerm>" + EbiInput.PremiumPaymentTerm.ToString + "</PremiumPaymentTerm>")
            AllComboDetails.Append("<ModeOfPayment>" + EbiInput.PremiumPaymentFrequencyDesc + "</ModeOfPayment>")
            AllComboDetails.Append("<AnnualPremium>" + Convert.ToString(EbiInput.AnnualPremium) + "</AnnualPremium>")

            AllComboDetails.Append("<Age>" + EbiInput.Age.ToString + "</Age>")
            AllComboDetails.Append("<SpouseAge>" + EbiInput.SpouseAge.ToString + "</SpouseAge>")

            ' These two tags carry PremiumPayable and PremiumPayable_year2, not the local
            ' TotalFirstPremiumwithTax and TotalSecondPremiumwithTax computed earlier.
            AllComboDetails.Append("<TotalFirstPremiumwithTax>" + PremiumPayable.ToString + "</TotalFirstPremiumwithTax>")
            AllComboDetails.Append("<TotalSecondPremiumwithTax>" + PremiumPayable_year2.ToString + "</TotalSecondPremiumwithTax>")

            AllComboDetails.Append("<TotalSumAssured>" + Math.Round(TotalSecondPremium).ToString + "</TotalSumAssured>")
            AllComboDetails.Append("<TotalPremiumPayable>" + Math.Round(TotalFirstPremium).ToString + "</TotalPremiumPayable>")

            AllComboDetails.Append("<ProductType>Stories</ProductType>")
            AllComboDetails.Append("<ProductName></ProductName>")
            AllComboDetails.Append("<StoryCode>BP</StoryCode>")
            AllComboDetails.Append("<StoryName>OBTERO Prudential Protect Plus Solution</StoryName>")
            AllComboDetails.Append("<ProductCode>E18</ProductCode>")
            AllComboDetails.Append("<Term>" + EbiInput.Term.ToString + "</Term>")
            AllComboDetails.Append("</ComboSummary>")

            ' Sets the order of the data sections inside EBIResponse: the yearly illustration,
            ' then both premium summaries, then the combined table and summary.
            Data.Append(Illustration2)
            Data.Append(PremiumDetails)
            Data.Append(AllComboDetails)

            '-----------------------------------------------------------------------------------------
            EBIResponse.Append("<EBIResponse>")

            ' SecurityElement.Escape replaces XML special characters in the names, so free-text
            ' names cannot break the document structure.
            EBIResponse.Append("<FirstName>" + System.Security.SecurityElement.Escape(EbiInput.FirstName) + "</FirstName>")
            EBIResponse.Append("<LastName>" + System.Security.SecurityElement.Escape(EbiInput.LastName) + "</LastName>")
            EBIResponse.Append("<DateOfBirth>" + DateOfBirth + "</DateOfBirth>")
            EBIResponse.Append("<Gender>" + Gender + "</Gender>")
            EBIResponse.Append("<MaritalStatus>" + MaritalStatus + "</MaritalStatus>")
            EBIResponse.Append("<Staff>" & Staff.ToString & "</Staff>")
            EBIResponse.Append("<Age>" + EbiInput.Age.ToString + "</Age>")
            EBIResponse.Append("<ServiceTaxNotApplicable>" + IIf(EbiInput.ServiceTaxNotApplicable, "1", "0") + "</ServiceTaxNotApplicable>")
            EBIResponse.Append("<AgeProof>" + AgeProof.ToString.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;") + "</AgeProof>")
            EBIResponse.Append(Data)
            ' The success code is written unconditionally, because reaching this line means no
            ' earlier step threw.
            EBIResponse.Append("<ErrorCode>E00</ErrorCode><ErrorMessage>Success</ErrorMessage>")
            EBIResponse.Append("</EBIResponse>")

            ' The finished XML text is turned into a DataSet, which CreatePDF uses together with
            ' EbiInput to produce the report file.
            Dim reportDS As DataSet = create_dataSet(EBIResponse)

            Dim FullPath As String = CreatePDF(reportDS, EbiInput)

            ' The file is launched only when the returned path exists on disk. Otherwise the
            ' method ends without any message.
            If System.IO.File.Exists(FullPath) Then
                System.Diagnostics.Process.Start(FullPath)
            End If
        Catch ex As Exception
            ' Every failure in the method ends here with only the exception message shown. No PDF
            ' is produced and nothing is reported to the caller.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Because the parameter is passed ByRef, the AnnPremium and SinglePremiumAmount set here are
    ''' visible to the caller. The return value is the first instalment including tax, not rounded.
    ''' </summary>
    Function CalculateTotalfirstPremium(ByRef ebiInput As TradInputParameter) As Double
        ' The yearly test compares the description as given, so it is case-sensitive. Some of the
        ' half-yearly and monthly tests uppercase the description first.
        If ebiInput.PremiumPaymentFrequencyDesc = "YEARLY" Or ebiInput.PremiumPaymentFrequencyDesc = "ANNUAL" Then
            ebiInput.AnnPremium = ebiInput.ModalPremium
            ebiInput.SinglePremiumAmount = ebiInput.ModalPremium

        ElseIf ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "HALF-YEARLY" Or ebiInput.PremiumPaymentFrequencyDesc = "HALF YEARLY" Then
            ebiInput.AnnPremium = ebiInput.ModalPremium * 2
            ebiInput.SinglePremiumAmount = ebiInput.ModalPremium

        ElseIf ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "MONTHLY" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "MONTHLY-ECS" _
            Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "MONTHLYECS" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "MONTHLY-CC" _
            Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "MONTHLY-CASH/CHEQUE" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper() = "MONTHLY-DD" Then
            ' Monthly modes annualise by 12 and set the single premium amount to two instalments.
            ' For example, a modal premium of 1,000 gives AnnPremium 12,000 and
            ' SinglePremiumAmount 2,000.
            ebiInput.AnnPremium = ebiInput.ModalPremium * 12
            ebiInput.SinglePremiumAmount = ebiInput.ModalPremium * 2

        Else
            ' An unrecognised frequency zeroes AnnPremium but leaves SinglePremiumAmount at
            ' whatever it held before.
            ebiInput.AnnPremium = 0
        End If

        ' Unlike the instalments in EBI_Generate_Scenario_WB, this sum keeps the unrounded modal
        ' premium, service tax and education cess. It is computed whatever the frequency branch
        ' was.
        CalculateTotalfirstPremium = ebiInput.ModalPremium + (GetServiceTax_Trad(ebiInput.ModalPremium) + GetEducationCess_Trad(ebiInput.ModalPremium))
    End Function

End Class
