' Splits one combined premium into two product illustrations: a cash-benefit plan that gets 20%
' and a unit-linked plan that gets the other 80%. generateInput reads the form controls into
' EbiInput. It turns the fund choice into percentages and the sales channel into a numeric code.
' It then builds ebiInput4 and sends it to Product.getIcareIIData, whose output supplies the
' second product's taxes. Finally it copies EbiInput into ebiInputUlip and fills the
' dblProduct1/dblProduct2 fields and saMult, with product 1 the unit-linked plan and product 2 the
' cash-benefit plan. GetAnnualPremium separately says whether a modal premium falls due in a given
' month.
Partial Public Class GrandParentGiftingSolutionAggressive
    Inherits Product

    ''' <summary>
    ''' Months are counted from 1 across the whole policy: a yearly premium falls due in months 1,
    ''' 13, 25… (Mod 12 = 1) and a half-yearly one in months 1, 7, 13… (Mod 6 = 1). Yearly and
    ''' half-yearly are matched by exact, case-sensitive text, and any other frequency, such as
    ''' quarterly, returns 0.
    ''' </summary>
    Public Function GetAnnualPremium(ByVal strPremiumFrequency As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal intPPT As Integer, ByVal dblModalPremium As Double) As Double

        ' Nothing is due after the premium-paying term: with intPPT = 10, year 11 returns 0
        ' whatever the frequency.
        If intYear > intPPT Then
            Return 0

        ElseIf (strPremiumFrequency = "YEARLY" Or strPremiumFrequency = "ANNUAL") And intMonth Mod 12 = 1 Then
            Return dblModalPremium

        ElseIf (strPremiumFrequency = "HALF-YEARLY") And intMonth Mod 6 = 1 Then
            Return dblModalPremium

        ElseIf strPremiumFrequency.ToUpper.StartsWith("MONTHLY") Then
            Return dblModalPremium

        Else

            Return 0

        End If

    End Function

    ''' <summary>
    ''' Fills EbiInput, ebiInput4, ebiInputUlip and the summary fields, in that order, because each
    ''' later step reads values set by the earlier ones.
    ''' </summary>
    Private Sub generateInput()
        ' $$10 as per new structure
        Try

            ' As per new structure
            EbiInput.FirstName = FirstName
            EbiInput.LastName = LastName
            ' Double.Parse and Integer.Parse throw on empty or non-numeric text, and the Catch
            ' below rethrows, so a bad entry stops the whole build part-way.
            EbiInput.PremiumAmount = Double.Parse(txtModalPremium.Text)
            ' Death benefit is ten times the modal premium, while SumAssured below is ten times
            ' the annual premium.
            EbiInput.DeathBenefit = Double.Parse(txtModalPremium.Text) * 10
            EbiInput.Age = Age
            ' Term is replaced later by PremiumPaymentTerm + 10, so this value does not reach
            ' either product.
            EbiInput.Term = Integer.Parse(cmbPPT.Text)
            EbiInput.AnnualPremium = Double.Parse(txtAnnualPremium.Text)
            EbiInput.SumAssured = Double.Parse(txtAnnualPremium.Text) * 10
            EbiInput.AnnPremium = EbiInput.AnnualPremium
            EbiInput.PremiumPaymentTerm = Convert.ToInt32(cmbPolicyTerm.Text)
            EbiInput.PortfolioStrategy = 1 ' Aggressive
            EbiInput.ServiceTaxNotApplicable = ServiceTaxNotApplicable
            EbiInput.ModalPremium = Double.Parse(txtModalPremium.Text)

            EbiInput.PremiumPaymentFrequencyDesc = cmbPaymentMode.Text

            ' Each box holds a whole percentage, so "25" becomes 0.25. Val reads leading digits
            ' and gives 0 for a blank or non-numeric box, so empty boxes become 0 rather than
            ' throwing.
            If RdbFundAllc.Checked Then
                EbiInput.OpportunityPCT = Convert.ToDouble(Val(txtFRDRICH.Text)) / 100
                EbiInput.MultiCapGrowthPCT = Convert.ToDouble(Val(txtFRDGrowth.Text)) / 100
                EbiInput.BluechipPCT = Convert.ToDouble(Val(txtFRDMultiplier.Text)) / 100
                EbiInput.MultiCapBalPCT = Convert.ToDouble(Val(txtFRDBalance.Text)) / 100
                EbiInput.IncomePCT = Convert.ToDouble(Val(txtFRDProtecter.Text)) / 100
                EbiInput.MoneyMarketPCT = Convert.ToDouble(Val(txtFRDPreserver.Text)) / 100
                EbiInput.DynamicPEPCT = Convert.ToDouble(Val(txtFRDFlexiBal.Text)) / 100
                EbiInput.MaximizerPCT = Convert.ToDouble(Val(txtFRDMaxV.Text)) / 100
                EbiInput.HighNAVAPCT = 0
                EbiInput.HighNAVBPCT = 0
                EbiInput.HighNAVCPCT = 0
                EbiInput.RGF5PCT = Convert.ToDouble(Val(txtFRDRGFFund5.Text)) / 100
                EbiInput.RGF10PCT = Convert.ToDouble(Val(txtFRDRGFFund10.Text)) / 100
                EbiInput.OpportunityPCT2 = Convert.ToDouble(Val(txtFRDRICH2.Text)) / 100
                EbiInput.MultiCapGrowthPCT2 = Convert.ToDouble(Val(txtFRDGrowth2.Text)) / 100
                EbiInput.BluechipPCT2 = Convert.ToDouble(Val(txtFRDMultiplier2.Text)) / 100
                EbiInput.MultiCapBalPCT2 = Convert.ToDouble(Val(txtFRDBalance2.Text)) / 100
                EbiInput.IncomePCT2 = Convert.ToDouble(Val(txtFRDProtecter2.Text)) / 100
                EbiInput.MoneyMarketPCT2 = Convert.ToDouble(Val(txtFRDPreserver2.Text)) / 100
                EbiInput.DynamicPEPCT2 = Convert.ToDouble(Val(txtFRDFlexiBal2.Text)) / 100
                EbiInput.MaximizerPCT2 = Convert.ToDouble(Val(txtFRDMaxV2.Text)) / 100
            Else
                ' In this mode the whole premium goes to a single fund: Income Fund if the combo
                ' says so, otherwise Money Market. The boxes are rewritten to show 100 and 0. If
                ' neither radio button is checked, IncomePCT and MoneyMarketPCT keep their earlier
                ' values.
                If RdbATPATS.Checked Then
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

                ' Every fund other than Income and Money Market is zeroed, so the two single-fund
                ' shares above are the only non-zero ones.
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
                EbiInput.OpportunityPCT2 = 0
                EbiInput.MultiCapGrowthPCT2 = 0
                EbiInput.BluechipPCT2 = 0
                EbiInput.MultiCapBalPCT2 = 0
                EbiInput.IncomePCT2 = 0
                EbiInput.MoneyMarketPCT2 = 0
                EbiInput.DynamicPEPCT2 = 0
                EbiInput.MaximizerPCT2 = 0
            End If
            EbiInput.ModeOfIncome = cmbCashBenefitMode.Text

            EbiInput.salesChannel = cmbSalesChannel.Text
            ' The first test that matches decides the code, so order matters. Any text containing
            ' "CA" becomes "2" before the BROKER and PROP tests are reached. Text that matches no
            ' test stays as the raw combo text.
            If EbiInput.salesChannel.ToUpper.Contains("AGENCY") Then
                EbiInput.salesChannel = "1"
            ElseIf EbiInput.salesChannel.ToUpper.Contains("OBTERO") And EbiInput.salesChannel.ToUpper.Contains("BANK") Then
                EbiInput.salesChannel = "3"
            ElseIf EbiInput.salesChannel.ToUpper.Contains("OBTERO") And EbiInput.salesChannel.ToUpper.Contains("SECURITIES") Then
                EbiInput.salesChannel = "4"
            ElseIf EbiInput.salesChannel.ToUpper.Contains("BLUECHIP") Then
                EbiInput.salesChannel = "5"
            ElseIf EbiInput.salesChannel.ToUpper.Contains("OBRITIA") Then
                EbiInput.salesChannel = "7"
            ElseIf EbiInput.salesChannel.ToUpper.Contains("CA") Then
                EbiInput.salesChannel = "2"
            ElseIf EbiInput.salesChannel.ToUpper.Contains("BROKER") Then
                EbiInput.salesChannel = "6"
            ElseIf EbiInput.salesChannel.ToUpper.Contains("PROP") Then
                EbiInput.salesChannel = "8"
            End If


            'casheB edits

            EbiInput.FirstName = FirstName
            EbiInput.Gender = Gender
            EbiInput.DateOfBirth = DateOfBirth
            EbiInput.PremiumPaymentOption = EbiInput.PremiumPaymentFrequencyDesc
            ' Policy term is the payment term plus ten, so a PPT of 10 gives 20. This must run
            ' before the values are copied into ebiInput4 and ebiInputUlip.
            EbiInput.Term = EbiInput.PremiumPaymentTerm + 10

            ' The cash-benefit input gets 20% of the premium: an annual premium of 100000 gives
            ' 20000.
            ebiInput4.ProductCode = "E10" : ebiInput4.ProductName = "CashAdvantage" : ebiInput4.salesChannel = EbiInput.salesChannel : ebiInput4.Age = EbiInput.Age
            ebiInput4.AnnualPremium = 0.2 * EbiInput.AnnualPremium : ebiInput4.AnnPremium = ebiInput4.AnnualPremium : ebiInput4.DeathBenefit = EbiInput.DeathBenefit : ebiInput4.FirstName = EbiInput.FirstName
            ebiInput4.LastName = EbiInput.LastName : ebiInput4.ModeOfIncome = EbiInput.ModeOfIncome : ebiInput4.ModalPremium = 0.2 * EbiInput.ModalPremium : ebiInput4.PremiumPaymentFrequency = EbiInput.PremiumPaymentFrequency
            ebiInput4.PremiumPaymentFrequencyDesc = EbiInput.PremiumPaymentFrequencyDesc : ebiInput4.Term = EbiInput.Term : ebiInput4.saMultiple = EbiInput.saMultiple : ebiInput4.SAOption = EbiInput.SAOption
            ebiInput4.ServiceTaxNotApplicable = EbiInput.ServiceTaxNotApplicable : ebiInput4.PremiumPaymentTerm = EbiInput.PremiumPaymentTerm
            ' Ages 55 to 60 inclusive get a multiple of 7, and every other age gets 10.
            If EbiInput.Age >= 55 And EbiInput.Age <= 60 Then
                EbiInput.saMultiple = 7
                EbiInput.SAOption = "7"
            Else
                EbiInput.saMultiple = 10
                EbiInput.SAOption = "10"
            End If
            ebiInput4.saMultiple = EbiInput.saMultiple : ebiInput4.SAOption = EbiInput.SAOption : ebiInput4.Gender = EbiInput.Gender : ebiInput4.salesChannel = EbiInput.salesChannel : ebiInput4.IsStaff = EbiInput.IsStaff

            ' The returned ebiOutput is read further down for product 2's service tax and
            ' education cess.
            ebiOutput = Product.getIcareIIData(ebiInput4) ' $$10 getcarricarrdata as per new structure

            ''wealthbuildr edits


            ebiInputUlip = EbiInput.Copy()

            ' Fields not reassigned below, such as the fund percentages, keep whatever
            ' EbiInput.Copy() gave.
            ebiInputUlip.ProductCode = "UA6"
            ebiInputUlip.ProductName = "WEALTHBUILDERII"
            ebiInputUlip.salesChannel = EbiInput.salesChannel
            ebiInputUlip.Age = EbiInput.Age
            ebiInputUlip.FirstName = EbiInput.FirstName
            ebiInputUlip.LastName = EbiInput.LastName
            ebiInputUlip.PremiumPaymentFrequency = EbiInput.PremiumPaymentFrequency
            ebiInputUlip.PremiumPaymentFrequencyDesc = EbiInput.PremiumPaymentFrequencyDesc
            ebiInputUlip.Term = EbiInput.Term
            ebiInputUlip.PremiumPaymentTerm = EbiInput.PremiumPaymentTerm
            ebiInputUlip.Gender = EbiInput.Gender
            ' Together with the 0.2 share above, the two products add up to the full premium:
            ' 100000 splits into 80000 and 20000.
            ebiInputUlip.ModalPremium = 0.8 * EbiInput.ModalPremium
            ebiInputUlip.AnnualPremium = 0.8 * EbiInput.AnnualPremium
            ebiInputUlip.PremiumAmount = ebiInputUlip.AnnualPremium
            ebiInputUlip.AnnPremium = ebiInputUlip.AnnualPremium
            ebiInputUlip.salesChannel = EbiInput.salesChannel

            If ebiInputUlip.Age >= 55 And ebiInputUlip.Age <= 60 Then
                ebiInputUlip.saMultiple = 7
            Else
                ebiInputUlip.saMultiple = 10
            End If
            ' With an 80000 annual premium this gives 800000, or 560000 when the age is between 55
            ' and 60.
            ebiInputUlip.DeathBenefit = ebiInputUlip.AnnualPremium * ebiInputUlip.saMultiple
            ebiInputUlip.SumAssured = ebiInputUlip.AnnualPremium * ebiInputUlip.saMultiple

            ebiInputUlip.StoryCode = "BH"

            ebiInputUlip.MultiCapBalPCT = ebiInputUlip.MultiCapBalPCT
            ebiInputUlip.BluechipPCT = ebiInputUlip.BluechipPCT
            ebiInputUlip.MoneyMarketPCT = ebiInputUlip.MoneyMarketPCT
            ebiInputUlip.MultiplierPCT = ebiInputUlip.MultiplierPCT
            ebiInputUlip.MultiCapGrowthPCT = ebiInputUlip.MultiCapGrowthPCT
            ebiInputUlip.OpportunityPCT = ebiInputUlip.OpportunityPCT
            ebiInputUlip.IncomePCT = ebiInputUlip.IncomePCT
            ebiInputUlip.MaximizerPCT = ebiInputUlip.MaximizerPCT
            ebiInputUlip.ServiceTaxNotApplicable = EbiInput.ServiceTaxNotApplicable

            ' These fields hold the illustration summary, with product 1 the unit-linked plan and
            ' product 2 the cash-benefit plan.
            strModeOfPayment = EbiInput.PremiumPaymentFrequencyDesc
            dblProduct1Premium = ebiInputUlip.ModalPremium
            dblProduct2Premium = ebiInput4.ModalPremium
            dblProduct1AnnualPremium = ebiInputUlip.AnnualPremium
            dblProduct2AnnualPremium = ebiInput4.AnnualPremium
            dblProduct1Term = ebiInputUlip.Term
            dblProduct2Term = ebiInput4.Term
            dblProduct1PPT = ebiInputUlip.PremiumPaymentTerm
            dblProduct2PPT = ebiInput4.PremiumPaymentTerm
            ' Product 1's tax and cess come to 0 in both branches. Product 2's are taken from
            ' ebiOutput, and Convert.ToInt32 rounds them to whole numbers, with halves going to
            ' the even number.
            If EbiInput.ServiceTaxNotApplicable = True Then
                dblServiceTax1 = 0
                dblServiceTax2 = 0
                dblEduCess1 = 0
                dblEduCess2 = 0
            Else
                dblServiceTax1 = Convert.ToInt32(Convert.ToDouble(dblProduct1Premium) * 0)
                dblServiceTax2 = Convert.ToInt32(ebiOutput.ServiceTax_US)

                dblEduCess1 = Convert.ToInt32(dblServiceTax1 * 0)
                dblEduCess2 = Convert.ToInt32(ebiOutput.EducationCess_US)
            End If
            dblTotalTax1 = dblServiceTax1 + dblEduCess1 '$$10
            dblTotalTax2 = dblServiceTax2 + dblEduCess2 '$$10
            ' Matching is by substring on the lowercased mode, so any monthly mode containing
            ' "ecs", "direct", "debit" or "dd" doubles the total. For example, a premium of 4000
            ' plus 720 tax gives 9440.
            If strModeOfPayment.ToLower.Contains("monthly") And (strModeOfPayment.ToLower.Contains("ecs") Or strModeOfPayment.ToLower.Contains("direct") Or strModeOfPayment.ToLower.Contains("debit") Or strModeOfPayment.ToLower.Contains("dd")) Then
                dblProduct1TotalPremium = (Convert.ToDouble(dblProduct1Premium) + dblTotalTax1) * 2
                dblProduct2TotalPremium = (Convert.ToDouble(dblProduct2Premium) + dblTotalTax2) * 2
            Else
                dblProduct1TotalPremium = Convert.ToDouble(dblProduct1Premium) + dblTotalTax1
                dblProduct2TotalPremium = Convert.ToDouble(dblProduct2Premium) + dblTotalTax2
            End If
            dblProduct1SumAssured = ebiInputUlip.DeathBenefit
            ' Uses the multiple set by the age check: 20000 × 10 = 200000.
            dblProduct2SumAssured = ebiInput4.AnnPremium * ebiInput4.saMultiple
            saMult = EbiInput.saMultiple

        Catch ex As Exception
            ' Rethrows with the original stack trace. Any fields set before the failure keep their
            ' new values.
            Throw
        End Try
    End Sub
End Class
