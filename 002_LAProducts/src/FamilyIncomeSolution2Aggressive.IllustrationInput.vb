' Builds the inputs for a two-product illustration from the form's controls. GetAnnualPremium is a
' standalone helper that reports the premium due in a given policy month. generateInput fills
' EbiInput from the form and the fund split, then builds ebiInput4 for a second product with a
' death benefit banded by age and premium. It calls Product.getIcareIIData on ebiInput4 and
' subtracts that product's premiums from the entered premium to form ebiInputUlip. The result is
' published through class fields for each product's premium, tax, term and sum assured, so
' getIcareIIData must run before ebiInputUlip is derived.
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class FamilyIncomeSolution2Aggressive : Inherits Product

#Region " Windows Form Designer generated code "

#End Region




    ''' <summary>
    ''' Returns the modal premium only in months when an installment falls due within the premium
    ''' paying term, otherwise 0. Yearly pays in months 1, 13, 25 and so on, because 13 Mod 12 = 1,
    ''' while month 14 gives 0. Half-yearly pays in months 1, 7, 13. Yearly and half-yearly match
    ''' case-sensitively, monthly matches in any case, and any other frequency text returns 0.
    ''' </summary>
    Public Function GetAnnualPremium(ByVal strPremiumFrequency As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal intPPT As Integer, ByVal dblModalPremium As Double) As Double

        ' Past the premium paying term nothing is due, whatever the frequency.
        If (intYear > intPPT) Then
            Return 0
        ElseIf (strPremiumFrequency = "YEARLY" Or strPremiumFrequency = "ANNUAL") And intMonth Mod 12 = 1 Then
            Return dblModalPremium
        ElseIf strPremiumFrequency = "HALF-YEARLY" And intMonth Mod 6 = 1 Then
            Return dblModalPremium
        ElseIf strPremiumFrequency.ToUpper.StartsWith("MONTHLY") Then
            Return dblModalPremium
        Else
            Return 0
        End If

    End Function


    Private Sub generateInput()

        Try

            'Setting the input parameters for the input variable
            EbiInput.FirstName = FirstName
            EbiInput.LastName = LastName
            ' Double.Parse throws on blank or non-numeric text, and the Catch below rethrows it.
            ' PremiumAmount and AnnualPremium both come from the annual premium box.
            EbiInput.PremiumAmount = Double.Parse(txtAnnualPremium.Text)
            ' Death benefit and sum assured are ten times the modal premium, so a modal premium of
            ' 5000 gives 50000.
            EbiInput.DeathBenefit = Double.Parse(txtModalPremium.Text) * 10
            EbiInput.Age = Age
            EbiInput.Term = Integer.Parse(cmbPolicyTerm.Text)
            EbiInput.AnnualPremium = Double.Parse(txtAnnualPremium.Text)
            EbiInput.SumAssured = Double.Parse(txtModalPremium.Text) * 10
            EbiInput.PremiumPaymentTerm = Convert.ToInt32(cmbPPT.Text)
            EbiInput.PortfolioStrategy = 1
            EbiInput.ServiceTaxNotApplicable = ServiceTaxNotApplicable
            EbiInput.ModalPremium = Double.Parse(txtModalPremium.Text)
            EbiInput.PremiumPaymentFrequencyDesc = cmbPaymentMode.Text


            ' Each manual fund percentage is divided by 100, so "25" becomes 0.25. Val returns 0
            ' for blank or non-numeric text, so empty boxes give 0 instead of throwing.
            If RdbFundAllc.Checked = True Then
                EbiInput.OpportunityPCT = Convert.ToDouble(Val(txtFRDRICH.Text) / 100)
                EbiInput.MultiCapGrowthPCT = Convert.ToDouble(Val(txtFRDGrowth.Text) / 100)
                EbiInput.BluechipPCT = Convert.ToDouble(Val(txtFRDMultiplier.Text) / 100)
                EbiInput.MultiCapBalPCT = Convert.ToDouble(Val(txtFRDBalance.Text) / 100)
                EbiInput.IncomePCT = Convert.ToDouble(Val(txtFRDProtecter.Text) / 100)
                EbiInput.MoneyMarketPCT = Convert.ToDouble(Val(txtFRDPreserver.Text) / 100)
                EbiInput.DynamicPEPCT = Convert.ToDouble(Val(txtFRDFlexiBal.Text) / 100)
                EbiInput.MaximizerPCT = Convert.ToDouble(Val(txtFRDMaxV.Text) / 100)
                EbiInput.HighNAVAPCT = 0
                EbiInput.HighNAVBPCT = 0
                EbiInput.HighNAVCPCT = 0
                EbiInput.RGF5PCT = Convert.ToDouble(Val(txtFRDRGFFund5.Text) / 100)
                EbiInput.RGF10PCT = Convert.ToDouble(Val(txtFRDRGFFund10.Text) / 100)
                EbiInput.OpportunityPCT2 = Convert.ToDouble(Val(txtFRDRICH2.Text) / 100)
                EbiInput.MultiCapGrowthPCT2 = Convert.ToDouble(Val(txtFRDGrowth2.Text) / 100)
                EbiInput.BluechipPCT2 = Convert.ToDouble(Val(txtFRDMultiplier2.Text) / 100)
                EbiInput.MultiCapBalPCT2 = Convert.ToDouble(Val(txtFRDBalance2.Text) / 100)
                EbiInput.IncomePCT2 = Convert.ToDouble(Val(txtFRDProtecter2.Text) / 100)
                EbiInput.MoneyMarketPCT2 = Convert.ToDouble(Val(txtFRDPreserver2.Text) / 100)
                EbiInput.DynamicPEPCT2 = Convert.ToDouble(Val(txtFRDFlexiBal2.Text) / 100)
                EbiInput.MaximizerPCT2 = Convert.ToDouble(Val(txtFRDMaxV2.Text) / 100)
            Else
                ' With this option the whole premium goes to either the Income fund or the
                ' MoneyMarket fund. The boxes are rewritten to 100 and 0 so the form shows the
                ' split. If neither radio button is checked, IncomePCT and MoneyMarketPCT keep
                ' whatever values they already had.
                If RdbATPATS.Checked = True Then
                    If cmbFunds.Text = "Income Fund" Then
                        EbiInput.IncomePCT = 1
                        txtFRDProtecter.Text = 100
                        EbiInput.MoneyMarketPCT = 0
                        txtFRDPreserver.Text = 0
                    Else
                        EbiInput.IncomePCT = 0
                        txtFRDProtecter.Text = 0
                        EbiInput.MoneyMarketPCT = 1
                        txtFRDPreserver.Text = 100
                    End If
                End If


                EbiInput.BluechipPCT = 0
                EbiInput.MultiCapGrowthPCT = 0
                EbiInput.OpportunityPCT = 0

                EbiInput.MultiCapBalPCT = 0

                EbiInput.DynamicPEPCT = 0
                EbiInput.MaximizerPCT = 0


                EbiInput.HighNAVAPCT = 0
                EbiInput.HighNAVBPCT = 0
                EbiInput.HighNAVCPCT = 0
                EbiInput.RGF5PCT = 0
                EbiInput.RGF10PCT = 0

                ''fund percent settings for Fund2
                EbiInput.OpportunityPCT2 = 0
                EbiInput.MultiCapGrowthPCT2 = 0
                EbiInput.BluechipPCT2 = 0

                EbiInput.MultiCapBalPCT2 = 0
                EbiInput.IncomePCT2 = 0
                EbiInput.MoneyMarketPCT2 = 0

                EbiInput.DynamicPEPCT2 = 0
                EbiInput.MaximizerPCT2 = 0
            End If
            ''
            EbiInput.salesChannel = cmbSalesChannel.Text
            EbiInput.FirstName = FirstName
            EbiInput.Gender = Gender
            EbiInput.DateOfBirth = DateOfBirth
            ebiInput4.salesChannel = EbiInput.salesChannel

            'ADDING ONE MORE PRODUCT FOR THIS LAYOUT
            ebiInput4.Age = EbiInput.Age

            ' The second product's death benefit is banded by age and annual premium. For example,
            ' age 40 with premium 120000 gives 2500000, and age 50 with the same premium gives
            ' 1500000. Premiums below 65000, or values falling between band edges such as 99999.5,
            ' drop to the final Else and get 1500000.
            If EbiInput.Age <= 45 And EbiInput.AnnualPremium >= 65000 And EbiInput.AnnualPremium <= 99999 Then
                ebiInput4.DeathBenefit = 1000000
            ElseIf EbiInput.Age <= 45 And EbiInput.AnnualPremium >= 100000 And EbiInput.AnnualPremium <= 149999 Then
                ebiInput4.DeathBenefit = 2500000
            ElseIf EbiInput.Age <= 45 And EbiInput.AnnualPremium >= 150000 And EbiInput.AnnualPremium <= 249999 Then
                ebiInput4.DeathBenefit = 5000000
            ElseIf EbiInput.Age <= 45 And EbiInput.AnnualPremium >= 250000 Then
                ebiInput4.DeathBenefit = 10000000

            ElseIf EbiInput.Age >= 46 And EbiInput.AnnualPremium >= 65000 And EbiInput.AnnualPremium <= 99999 Then
                ebiInput4.DeathBenefit = 500000
            ElseIf EbiInput.Age >= 46 And EbiInput.AnnualPremium >= 100000 And EbiInput.AnnualPremium <= 149999 Then
                ebiInput4.DeathBenefit = 1500000
            ElseIf EbiInput.Age >= 46 And EbiInput.AnnualPremium >= 150000 And EbiInput.AnnualPremium <= 249999 Then
                ebiInput4.DeathBenefit = 2500000
            ElseIf EbiInput.Age >= 46 And EbiInput.AnnualPremium >= 250000 Then
                ebiInput4.DeathBenefit = 5000000
            Else
                ebiInput4.DeathBenefit = 1500000
            End If


            ebiInput4.DateOfBirth = EbiInput.DateOfBirth
            ebiInput4.FirstName = EbiInput.FirstName

            ebiInput4.LastName = EbiInput.LastName
            ebiInput4.PremiumPaymentFrequencyDesc = EbiInput.PremiumPaymentFrequencyDesc
            ebiInput4.Term = EbiInput.Term
            ' The second product's premium paying term is set equal to its policy term, not taken
            ' from the PPT box.
            ebiInput4.PremiumPaymentTerm = ebiInput4.Term
            ebiInput4.ServiceTaxNotApplicable = EbiInput.ServiceTaxNotApplicable
            ebiInput4.Gender = EbiInput.Gender

            ebiInput4.PremiumOption = "I"
            ebiInput4.PremiumPayOption = "Regular Pay"
            ebiInput4.IsStaff = Staff
            ebiInput4.PayType = "R"

            ' ebiInput4 must be fully populated before this call, because its output premiums are
            ' subtracted from the entered premium when ebiInputUlip is derived below.
            ebiOutput = Product.getIcareIIData(ebiInput4)
            ebiInput4.salesChannel = EbiInput.salesChannel
            ' The sum assured multiple is 7 for ages 55 to 60 inclusive and 10 for every other
            ' age.
            If EbiInput.Age >= 55 And EbiInput.Age <= 60 Then
                EbiInput.saMultiple = 7
            Else
                EbiInput.saMultiple = 10
            End If
            ' The ULIP part gets what remains after the second product's share. For example,
            ' annual premium 100000 less AnnualPremiumWithTax of 12000 leaves 88000, which also
            ' becomes its PremiumAmount.
            ebiInputUlip = EbiInput.Copy()
            ebiInputUlip.ModalPremium = EbiInput.ModalPremium - ebiOutput.BasePremium_US
            ebiInputUlip.AnnualPremium = ebiInputUlip.PremiumAmount - ebiOutput.AnnualPremiumWithTax
            ebiInputUlip.PremiumAmount = ebiInputUlip.AnnualPremium
            ' The death benefit is the larger of 10 times the premium and a term-based multiple:
            ' 0.5 per year under age 45, 0.25 per year otherwise. For example, 88000 over 25 years
            ' at age 30 gives max(880000, 1100000), which is 1100000. Age 45 takes the 0.25 branch
            ' here, although the banding above groups 45 with younger ages.
            If EbiInput.Age >= 0 And EbiInput.Age < 45 Then
                ebiInputUlip.DeathBenefit = Math.Round(Math.Max(ebiInputUlip.PremiumAmount * 10, ebiInputUlip.PremiumAmount * 0.5 * ebiInputUlip.Term))
            Else
                ebiInputUlip.DeathBenefit = Math.Round(Math.Max(ebiInputUlip.PremiumAmount * 10, ebiInputUlip.PremiumAmount * 0.25 * ebiInputUlip.Term))
            End If
            ebiInputUlip.SumAssured = ebiInputUlip.DeathBenefit

            strModeOfPayment = EbiInput.PremiumPaymentFrequencyDesc
            dblProduct1Premium = ebiInputUlip.ModalPremium
            dblProduct2Premium = ebiOutput.BasePremium

            dblProduct1AnnualPremium = ebiInputUlip.AnnualPremium
            dblProduct2AnnualPremium = ebiOutput.AnnualPremium

            dblProduct1Term = ebiInputUlip.Term
            dblProduct2Term = ebiInput4.Term

            dblProduct1PPT = ebiInputUlip.PremiumPaymentTerm
            dblProduct2PPT = ebiInput4.PremiumPaymentTerm

            ' Product 1's tax is multiplied by 0, so it is always 0. Product 2's tax comes from
            ' the output's service tax and cess, rounded to whole numbers by Convert.ToInt32,
            ' which rounds halves to even.
            If EbiInput.ServiceTaxNotApplicable = True Then
                dblServiceTax1 = 0
                dblServiceTax2 = 0

                dblEduCess1 = 0
                dblEduCess2 = 0
            Else
                dblServiceTax1 = Convert.ToInt32(dblProduct1Premium * (0))
                dblServiceTax2 = Convert.ToInt32(ebiOutput.ServiceTax_US)

                dblEduCess1 = Convert.ToInt32(dblServiceTax1 * (0))
                dblEduCess2 = Convert.ToInt32(ebiOutput.EducationCess_US)
            End If
            dblTotalTax1 = dblServiceTax1 + dblEduCess1
            dblTotalTax2 = dblServiceTax2 + dblEduCess2

            ' For monthly modes whose text contains "ecs", "direct", "debit" or "dd", both totals
            ' are doubled. For example, a modal premium of 5000 with no tax gives 10000. "dd"
            ' matches any text containing those two letters together.
            If strModeOfPayment.ToLower.Contains("monthly") And (strModeOfPayment.ToLower.Contains("ecs") _
                                                                 Or strModeOfPayment.ToLower.Contains("direct") _
                                                                 Or strModeOfPayment.ToLower.Contains("debit") _
                                                                 Or strModeOfPayment.ToLower.Contains("dd")) Then
                dblProduct1TotalPremium = (dblProduct1Premium + dblTotalTax1) * 2
                dblProduct2TotalPremium = (dblProduct2Premium + dblTotalTax2) * 2
            Else
                dblProduct1TotalPremium = dblProduct1Premium + dblTotalTax1
                dblProduct2TotalPremium = dblProduct2Premium + dblTotalTax2
            End If

            ' The method returns nothing, so these fields carry its results to other members of
            ' the class.
            dblProduct1SumAssured = ebiInputUlip.DeathBenefit
            dblProduct2SumAssured = ebiInput4.DeathBenefit

            saMult = EbiInput.saMultiple

        Catch ex As Exception
            ' Rethrows the original exception with its stack trace intact. The Try adds no
            ' handling of its own.
            Throw
        End Try


    End Sub
End Class
