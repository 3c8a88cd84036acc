' Turns the entries on the illustration form into inputs for two products that share the entered
' premium equally, and records the figures later steps use. generateInput fills EbiInput from the
' form controls. It then derives ebiInput4 (product code E10) and ebiInputUlip (a Copy of EbiInput
' recoded as UA6), each carrying half of the premiums. Finally it stores class-level fields:
' premiums, terms, taxes, total premiums and sums assured, with product 1 taken from ebiInputUlip
' and product 2 from ebiInput4. GetAnnualPremium stands alone and returns the premium falling due
' in a given policy month.
Option Strict Off
Option Explicit On
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports BenefitIllustrator
Partial Public Class GrandParentGiftingSolutionModerate
    Inherits Product

    ''' <summary>
    ''' Returns dblModalPremium when policy month intMonth is a payment month for the given
    ''' frequency and intYear is still within the premium paying term intPPT; otherwise it returns
    ''' 0. Summing the result over the months of a year gives that year's premium.
    ''' </summary>
    Public Function GetAnnualPremium(ByVal strPremiumFrequency As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal intPPT As Integer, ByVal dblModalPremium As Double) As Double
        ' No premium is due after the paying term, whatever the frequency; for example, year 11
        ' with intPPT 10 gives 0.
        If intYear > intPPT Then
            GetAnnualPremium = 0
        ElseIf (strPremiumFrequency = "YEARLY" Or strPremiumFrequency = "ANNUAL") And intMonth Mod 12 = 1 Then
            GetAnnualPremium = dblModalPremium
        ElseIf strPremiumFrequency = "HALF-YEARLY" And intMonth Mod 6 = 1 Then
            GetAnnualPremium = dblModalPremium
        ElseIf strPremiumFrequency.ToUpper.StartsWith("MONTHLY") Then
            GetAnnualPremium = dblModalPremium
        Else
            GetAnnualPremium = 0
        End If

    End Function
    Private Sub generateInput()

        ' If any parse in this block fails, the error is passed on to the caller at that step. Fields
        ' set before the failure hold the new values, and later fields keep their previous ones.
        Try


            EbiInput.FirstName = FirstName
            EbiInput.LastName = LastName
            EbiInput.PremiumAmount = Double.Parse(txtModalPremium.Text)
            ' The death benefit is ten times the modal premium, while SumAssured below is ten
            ' times the annual premium. For a yearly mode these two values are equal.
            EbiInput.DeathBenefit = Double.Parse(txtModalPremium.Text) * 10
            EbiInput.Age = Age
            ' This Term is replaced further down by PremiumPaymentTerm + 10, before any copy to
            ' the derived inputs.
            EbiInput.Term = Integer.Parse(cmbPPT.Text)
            EbiInput.AnnualPremium = Double.Parse(txtAnnualPremium.Text)
            EbiInput.AnnPremium = Double.Parse(txtAnnualPremium.Text)
            EbiInput.SumAssured = Double.Parse(txtAnnualPremium.Text) * 10
            EbiInput.PremiumPaymentTerm = Convert.ToInt32(cmbPolicyTerm.Text)
            EbiInput.PortfolioStrategy = 1
            EbiInput.ServiceTaxNotApplicable = ServiceTaxNotApplicable
            EbiInput.ModalPremium = Double.Parse(txtModalPremium.Text)
            EbiInput.PremiumPaymentFrequencyDesc = cmbPaymentMode.Text

            If RdbFundAllc.Checked = True Then
                ' Val reads the leading number in the text and yields 0 for text that is blank or
                ' not numeric. Dividing by 100 stores a fraction, so "25" becomes 0.25.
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
                ' In single-fund mode the chosen fund gets 100% and the text boxes are written
                ' back so that the form shows the allocation used. Any selection other than
                ' "Income Fund" goes wholly to money market.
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
                ' Every other fund is zeroed. If neither radio button is checked, IncomePCT and
                ' MoneyMarketPCT keep whatever values they already held.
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
            ' The channel text is replaced by a numeric code. The tests run in order and the first
            ' match wins, and text that matches none is left unchanged.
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
            EbiInput.FirstName = FirstName
            EbiInput.Gender = Gender
            EbiInput.DateOfBirth = DateOfBirth
            EbiInput.PremiumPaymentOption = EbiInput.PremiumPaymentFrequencyDesc
            ebiInput4.Age = EbiInput.Age
            ' The policy term is the paying term plus ten years; a paying term of 15 gives a Term
            ' of 25. Both derived inputs copy this value.
            EbiInput.Term = EbiInput.PremiumPaymentTerm + 10
            ebiInput4.ProductCode = "E10"
            ebiInput4.ProductName = "CashAdvantage"

            ebiInput4.salesChannel = EbiInput.salesChannel
            ebiInput4.Age = EbiInput.Age
            ' The second product receives half of each premium figure; an annual premium of 100000
            ' gives 50000.
            ebiInput4.AnnPremium = 0.5 * EbiInput.AnnPremium
            ebiInput4.AnnualPremium = 0.5 * EbiInput.AnnualPremium
            ebiInput4.DeathBenefit = EbiInput.DeathBenefit
            ebiInput4.FirstName = EbiInput.FirstName
            ebiInput4.LastName = EbiInput.LastName
            ebiInput4.ModeOfIncome = EbiInput.ModeOfIncome
            ebiInput4.ModalPremium = 0.5 * EbiInput.ModalPremium
            ebiInput4.PremiumPaymentFrequency = EbiInput.PremiumPaymentFrequency
            ebiInput4.PremiumPaymentFrequencyDesc = EbiInput.PremiumPaymentFrequencyDesc
            ebiInput4.Term = EbiInput.Term
            ebiInput4.ServiceTaxNotApplicable = EbiInput.ServiceTaxNotApplicable
            ebiInput4.PremiumPaymentTerm = EbiInput.PremiumPaymentTerm
            ' Ages 55 to 60 inclusive use a multiple of 7 and all other ages use 10, so age 58
            ' gives 7 and age 61 gives 10.
            If EbiInput.Age >= 55 And EbiInput.Age <= 60 Then
                EbiInput.saMultiple = 7
                EbiInput.SAOption = 7
            Else
                EbiInput.saMultiple = 10
                EbiInput.SAOption = 10
            End If
            ebiInput4.saMultiple = EbiInput.saMultiple
            ebiInput4.SAOption = EbiInput.SAOption
            ebiInput4.Gender = EbiInput.Gender
            ebiInput4.IsStaff = EbiInput.IsStaff
            ebiInput4.salesChannel = EbiInput.salesChannel
            If EbiInput.Age >= 55 And EbiInput.Age <= 60 Then
                EbiInput.saMultiple = 7
            Else
                EbiInput.saMultiple = 10
            End If
            ' The unit-linked input starts as a Copy of EbiInput, so it carries the fund fractions
            ' set above, and is then given its own code and half premiums.
            ebiInputUlip = EbiInput.Copy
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
            ebiInputUlip.PremiumAmount = 0.5 * EbiInput.AnnualPremium
            ebiInputUlip.salesChannel = EbiInput.salesChannel
            ebiInputUlip.AnnPremium = 0.5 * EbiInput.AnnualPremium
            If ebiInputUlip.Age >= 55 And ebiInputUlip.Age <= 60 Then
                ebiInputUlip.saMultiple = 7
            Else
                ebiInputUlip.saMultiple = 10
            End If
            ebiInputUlip.ModalPremium = 0.5 * EbiInput.ModalPremium
            ebiInputUlip.AnnualPremium = 0.5 * EbiInput.AnnualPremium
            ebiInputUlip.PremiumAmount = 0.5 * EbiInput.AnnualPremium
            ' Cover is half the annual premium times the multiple; for example, 100000 gives 50000
            ' × 10 = 500000.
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
            '------------------------------------------------load variables of Product1 and Product2-----------------------------------------
            strModeOfPayment = EbiInput.PremiumPaymentFrequencyDesc
            ' Product 1 figures come from ebiInputUlip and product 2 figures from ebiInput4; the
            ' later calculations in this method read these fields.
            dblProduct1Premium = ebiInputUlip.ModalPremium
            dblProduct2Premium = ebiInput4.ModalPremium
            dblProduct1AnnualPremium = ebiInputUlip.AnnualPremium
            dblProduct2AnnualPremium = ebiInput4.AnnualPremium
            dblProduct1Term = ebiInputUlip.Term
            dblProduct2Term = ebiInput4.Term
            dblProduct1PPT = ebiInputUlip.PremiumPaymentTerm
            dblProduct2PPT = ebiInput4.PremiumPaymentTerm

            If EbiInput.ServiceTaxNotApplicable = True Then
                dblServiceTax1 = 0
                dblServiceTax2 = 0
                dblEduCess1 = 0
                dblEduCess2 = 0
            Else
                ' Product 1 always ends with zero tax, because its premium and its service tax are
                ' each multiplied by 0.
                dblServiceTax1 = Convert.ToInt32(Convert.ToDouble(dblProduct1Premium) * 0)
                ' Product 2 tax and cess are computed from its modal premium by GetServiceTax_Trad
                ' and GetEducationCess_Trad and then rounded by RoundOFF.
                dblServiceTax2 = RoundOFF(GetServiceTax_Trad(Convert.ToDouble(dblProduct2Premium)))
                dblEduCess1 = Convert.ToInt32(dblServiceTax1 * 0)
                dblEduCess2 = RoundOFF(GetEducationCess_Trad(Convert.ToDouble(dblProduct2Premium)))
            End If

            dblTotalTax1 = dblServiceTax1 + dblEduCess1
            dblTotalTax2 = dblServiceTax2 + dblEduCess2

            ' Monthly modes whose text also mentions ecs, direct, debit or dd double the premium
            ' plus tax. For example, 5000 with no tax gives 10000, and all other modes use a
            ' single instalment.
            If (strModeOfPayment.ToLower.Contains("monthly") And (strModeOfPayment.ToLower.Contains("ecs") Or strModeOfPayment.ToLower.Contains("direct") _
                                                             Or strModeOfPayment.ToLower.Contains("debit") Or strModeOfPayment.ToLower.Contains("dd"))) Then

                dblProduct1TotalPremium = (Convert.ToDouble(dblProduct1Premium) + dblTotalTax1) * 2
                dblProduct2TotalPremium = (Convert.ToDouble(dblProduct2Premium) + dblTotalTax2) * 2
            Else
                dblProduct1TotalPremium = Convert.ToDouble(dblProduct1Premium) + dblTotalTax1
                dblProduct2TotalPremium = Convert.ToDouble(dblProduct2Premium) + dblTotalTax2
            End If
            dblProduct1SumAssured = ebiInputUlip.DeathBenefit
            ' Product 2 sum assured is its halved annual premium times the age-based multiple; for
            ' example, 50000 × 7 = 350000 for age 58.
            dblProduct2SumAssured = ebiInput4.AnnPremium * ebiInput4.saMultiple
            saMult = EbiInput.saMultiple
        Catch ex As Exception
            ' A bare Throw passes the original exception on with its stack trace intact.
            Throw
        End Try
    End Sub

End Class
