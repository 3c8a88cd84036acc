' Builds the illustration inputs for a plan that joins a ULIP part with an iCare II part, and
' decides which months a premium falls due. generateInput reads the form into EbiInput, then
' derives ebiInput4 from it with a fixed cover chosen by age. It passes ebiInput4 to
' Product.getIcareIIData and copies EbiInput into ebiInputUlip with that result's premiums taken
' off. Last, it fills the class-level dblProduct1/dblProduct2 premium, tax, term and cover fields
' plus saMult. GetAnnualPremium stands apart and uses none of this state.
Option Strict Off
Option Explicit On
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class FamilyIncomeSolutionAggressive
	Inherits Product

    REM ---------------------------------------------------------------------
    REM Class       : FamilyIncomeSolutionAggressive
    REM Method      : GetAnnualPremium
    REM
    REM Description : Backend logic for calculating annual premium
    REM               variables.
    REM Return Value: Double
    REM ---------------------------------------------------------------------
    Public Function GetAnnualPremium(ByVal strPremiumFrequency As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal intPPT As Integer, ByVal dblModalPremium As Double) As Double

        ' Years after the premium paying term pay nothing, so with intPPT 10, year 11 returns 0.
        If intYear > intPPT Then
            Return 0
        End If

        ' Yearly pays only in months whose remainder mod 12 is 1 (1, 13, 25). Half-yearly pays in
        ' months 1, 7, 13 and so on. Both names must match exactly in upper case. Monthly is
        ' matched case-insensitively by prefix and pays every month, and any other frequency
        ' returns 0.
        If (strPremiumFrequency = "YEARLY" Or strPremiumFrequency = "ANNUAL") And intMonth Mod 12 = 1 Then
            Return dblModalPremium
        ElseIf strPremiumFrequency = "HALF-YEARLY" And intMonth Mod 6 = 1 Then
            Return dblModalPremium
        ElseIf strPremiumFrequency.ToUpper().StartsWith("MONTHLY") Then
            Return dblModalPremium
        End If

        Return 0
    End Function
    Private Sub generateInput()
        Try
            EbiInput.FirstName = FirstName
            EbiInput.LastName = LastName
            ' Double.Parse throws on blank or non-numeric text, and the Catch rethrows it to the
            ' caller. Both cover amounts below are ten times the modal premium (5000 gives 50000)
            ' and are only starting values.
            EbiInput.PremiumAmount = Double.Parse(txtAnnualPremium.Text)
            EbiInput.DeathBenefit = Double.Parse(txtModalPremium.Text) * 10
            EbiInput.Age = Age
            EbiInput.Term = Int32.Parse(cmbPolicyTerm.Text)
            EbiInput.AnnualPremium = Double.Parse(txtAnnualPremium.Text)
            EbiInput.SumAssured = Double.Parse(txtModalPremium.Text) * 10
            EbiInput.PremiumPaymentTerm = Convert.ToInt32(cmbPPT.Text)
            EbiInput.PortfolioStrategy = 1
            EbiInput.ServiceTaxNotApplicable = ServiceTaxNotApplicable
            EbiInput.ModalPremium = Double.Parse(txtModalPremium.Text)
            EbiInput.PremiumPaymentFrequencyDesc = cmbPaymentMode.Text
            ' Each fund box holds a percentage and is stored as a fraction, so 40 becomes 0.4. Val
            ' reads a blank or non-numeric box as 0 instead of throwing.
            If RdbFundAllc.Checked = True Then
                EbiInput.OpportunityPCT = (Val(txtFRDRICH.Text)) / 100
                EbiInput.MultiCapGrowthPCT = (Val(txtFRDGrowth.Text)) / 100
                EbiInput.BluechipPCT = (Val(txtFRDMultiplier.Text)) / 100
                EbiInput.MultiCapBalPCT = (Val(txtFRDBalance.Text)) / 100
                EbiInput.IncomePCT = (Val(txtFRDProtecter.Text)) / 100
                EbiInput.MoneyMarketPCT = (Val(txtFRDPreserver.Text)) / 100
                EbiInput.DynamicPEPCT = (Val(txtFRDFlexiBal.Text)) / 100
                EbiInput.MaximizerPCT = (Val(txtFRDMaxV.Text)) / 100
                EbiInput.HighNAVAPCT = 0
                EbiInput.HighNAVBPCT = 0
                EbiInput.HighNAVCPCT = 0
                EbiInput.RGF5PCT = (Val(txtFRDRGFFund5.Text)) / 100
                EbiInput.RGF10PCT = (Val(txtFRDRGFFund10.Text)) / 100
                EbiInput.OpportunityPCT2 = (Val(txtFRDRICH2.Text)) / 100
                EbiInput.MultiCapGrowthPCT2 = (Val(txtFRDGrowth2.Text)) / 100
                EbiInput.BluechipPCT2 = (Val(txtFRDMultiplier2.Text)) / 100
                EbiInput.MultiCapBalPCT2 = (Val(txtFRDBalance2.Text)) / 100
                EbiInput.IncomePCT2 = (Val(txtFRDProtecter2.Text)) / 100
                EbiInput.MoneyMarketPCT2 = (Val(txtFRDPreserver2.Text)) / 100
                EbiInput.DynamicPEPCT2 = (Val(txtFRDFlexiBal2.Text)) / 100
                EbiInput.MaximizerPCT2 = (Val(txtFRDMaxV2.Text)) / 100
            Else
                ' ATPATS puts the whole allocation in one fund and writes 100/0 back to the boxes
                ' so the form shows the split used. If neither radio button is checked, IncomePCT
                ' and MoneyMarketPCT keep whatever EbiInput already held.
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
                EbiInput.HighNAVCPCT = 0.0
                EbiInput.RGF5PCT = 0.0
                EbiInput.RGF10PCT = 0.0
                EbiInput.OpportunityPCT2 = 0
                EbiInput.MultiCapGrowthPCT2 = 0
                EbiInput.BluechipPCT2 = 0
                EbiInput.MultiCapBalPCT2 = 0
                EbiInput.IncomePCT2 = 0
                EbiInput.MoneyMarketPCT2 = 0
                EbiInput.DynamicPEPCT2 = 0
                EbiInput.MaximizerPCT2 = 0

            End If
            REM to pass iCare II premium to ulip part of the profile
            EbiInput.salesChannel = cmbSalesChannel.Text
            EbiInput.FirstName = FirstName
            EbiInput.Gender = Gender
            EbiInput.DateOfBirth = DateOfBirth
            ebiInput4.salesChannel = EbiInput.salesChannel
            ebiInput4.Age = EbiInput.Age
            ' Fixed cover for the iCare II part by age: 35–45 gets 5,000,000, 46–50 gets 2,500,000
            ' and 51–54 gets 1,500,000. Any other age leaves DeathBenefit and ADBRSumAssured
            ' unchanged.
            If EbiInput.Age <= 45 And EbiInput.Age >= 35 Then
                ebiInput4.DeathBenefit = 5000000
                ebiInput4.ADBRSumAssured = 5000000

            ElseIf EbiInput.Age >= 46 And EbiInput.Age <= 50 Then
                ebiInput4.DeathBenefit = 2500000
                ebiInput4.ADBRSumAssured = 2500000

            ElseIf EbiInput.Age >= 51 And EbiInput.Age <= 54 Then
                ebiInput4.DeathBenefit = 1500000
                ebiInput4.ADBRSumAssured = 1500000

            End If

            ebiInput4.DateOfBirth = EbiInput.DateOfBirth
            ebiInput4.FirstName = EbiInput.FirstName
            ebiInput4.LastName = EbiInput.LastName
            ebiInput4.PremiumPaymentFrequencyDesc = EbiInput.PremiumPaymentFrequencyDesc
            ebiInput4.Term = EbiInput.Term
            ' The paying term is set from Term, not from cmbPPT, so this part pays premiums for
            ' the whole term.
            ebiInput4.PremiumPaymentTerm = EbiInput.Term
            ebiInput4.ServiceTaxNotApplicable = EbiInput.ServiceTaxNotApplicable
            ebiInput4.Gender = EbiInput.Gender
            ebiInput4.PremiumOption = "II"
            ebiInput4.PremiumPayOption = "Regular Pay"
            ebiInput4.IsStaff = Staff
            ebiInput4.PayType = "R"
            REM Important
            ebiIcareOutput = Product.getIcareIIData(ebiInput4)

            ' This runs after getIcareIIData, whose premiums are subtracted below, so ebiInput4
            ' must be complete before that call. The multiple is 7 for ages 55–60 and 10
            ' otherwise.
            If EbiInput.Age >= 55 And EbiInput.Age <= 60 Then
                EbiInput.saMultiple = 7
            Else
                EbiInput.saMultiple = 10
            End If

            ' The copy leaves EbiInput holding the full premium. Example: annual 100,000 less
            ' 12,000 iCare annual premium with tax gives 88,000, and at multiple 10 the cover is
            ' 880,000.
            ebiInputUlip = EbiInput.Copy
            ebiInputUlip.ModalPremium = ebiInputUlip.ModalPremium - ebiIcareOutput.BasePremium_US
            ebiInputUlip.AnnualPremium = ebiInputUlip.AnnualPremium - ebiIcareOutput.AnnualPremiumWithTax
            ebiInputUlip.DeathBenefit = ebiInputUlip.AnnualPremium * EbiInput.saMultiple
            ebiInputUlip.SumAssured = ebiInputUlip.DeathBenefit

            strModeOfPayment = EbiInput.PremiumPaymentFrequencyDesc
            dblProduct1Premium = ebiInputUlip.ModalPremium
            dblProduct2Premium = ebiIcareOutput.BasePremium
            dblProduct1AnnualPremium = ebiInputUlip.AnnualPremium
            dblProduct2AnnualPremium = ebiIcareOutput.AnnualPremium
            dblProduct1Term = ebiInputUlip.Term
            dblProduct2Term = ebiInput4.Term
            dblProduct1PPT = ebiInputUlip.PremiumPaymentTerm
            dblProduct2PPT = ebiInput4.PremiumPaymentTerm
            ' Product 1 tax is multiplied by zero, so its cess and total tax are also 0. Product 2
            ' takes its tax and cess from the iCare output, rounded to whole numbers by
            ' Convert.ToInt32.
            dblServiceTax1 = Convert.ToInt32(dblProduct1Premium * 0)
            dblServiceTax2 = Convert.ToInt32(ebiIcareOutput.ServiceTax_US)
            dblEduCess1 = Convert.ToInt32(dblServiceTax1 * 0.03)
            dblEduCess2 = Convert.ToInt32(ebiIcareOutput.EducationCess_US)
            dblTotalTax1 = dblServiceTax1 + dblEduCess1
            dblTotalTax2 = dblServiceTax2 + dblEduCess2
            ' For monthly mode each total is two instalments, e.g. (1,000 + 0) × 2 = 2,000.
            ' Contains is case-sensitive here, so "MONTHLY" falls into the single-instalment
            ' branch.
            If strModeOfPayment.Contains("Monthly") Then
                dblProduct1TotalPremium = ((dblProduct1Premium + dblTotalTax1) * 2)
                dblProduct2TotalPremium = ((dblProduct2Premium + dblTotalTax2) * 2)
            Else
                dblProduct1TotalPremium = (dblProduct1Premium + dblTotalTax1)
                dblProduct2TotalPremium = (dblProduct2Premium + dblTotalTax2)
            End If
            dblProduct1SumAssured = ebiInputUlip.DeathBenefit
            dblProduct2SumAssured = ebiInput4.DeathBenefit
            ' Keeps the multiple that produced dblProduct1SumAssured.
            saMult = EbiInput.saMultiple
        Catch ex As Exception
            ' A bare Throw keeps the original stack trace.
            Throw
        End Try

    End Sub

End Class
