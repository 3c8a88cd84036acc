Imports LAProducts

' Core of LAProducts: the parameter file (binary.dat beside the dlls), the age rules and the
' shared calculation helpers.
Public Class CoreTests

    <Fact>
    Public Sub ParameterFile_GivesTheDatesFrmMainShows()
        Dim ebi As New EBIParameters()
        Try
            Assert.Equal(New Date(2015, 6, 10), ebi.getValueForDate("RelDate", 0))
            Dim valid As Date = ebi.getValueForDate("ValidDate", 0)
            Assert.True(valid <= New Date(2015, 12, 31))
            Assert.True(valid >= New Date(2015, 6, 10))
        Finally
            ebi.Class_Terminate_Renamed()
        End Try
    End Sub

    <Fact>
    Public Sub ParameterFile_SingleValueTableValueAndBounds()
        Dim ebi As New EBIParameters()
        Try
            ' A 1 x 1 array: the date is held as its OLE number.
            Assert.Equal(New Date(2015, 6, 10).ToOADate(), ebi.getValueForSArray("RelDate", 0))
            ' ss_lic: ages 0 to 110 in column 0, the rate in column 1; names ignore case.
            Assert.Equal(110, ebi.getUBoundRow("SS_LIC"))
            Assert.Equal(1, ebi.getUBoundCol("ss_lic"))
            Assert.Equal(40.0, ebi.getValueForDArray("ss_lic", 40, 0))
            Dim q40 As Double = ebi.getValueForDArray("ss_lic", 40, 1)
            Assert.Equal(q40, ebi.getValueLookUp("ss_lic", 1, 40))
            ' Column by column: index 111 + 40 is row 40 of column 1.
            Assert.Equal(q40, ebi.getValueForSArray("ss_lic", 151))
            Assert.True(q40 > 0 AndAlso q40 < ebi.getValueLookUp("ss_lic", 1, 41))
            ' The rider table: rows keyed by age, columns by rider term - 9.
            Assert.Equal(0.4, ebi.getValueLookUp("ELII_IBRiderCharge", 1, 18), 6)
            Assert.Equal(47, ebi.getUBoundRow("ELII_IBRiderCharge"))
            Assert.Equal(16, ebi.getUBoundCol("ELII_IBRiderCharge"))
        Finally
            ebi.Class_Terminate_Renamed()
        End Try
    End Sub

    <Fact>
    Public Sub ParameterFile_UnknownNameOrKeyGivesZero()
        Dim ebi As New EBIParameters()
        Try
            Assert.Equal(0.0, ebi.getValueForSArray("NoSuchArray", 0))
            Assert.Equal(0.0, ebi.getValueForDArray("NoSuchArray", 1, 1))
            Assert.Equal(0, ebi.getUBoundRow("NoSuchArray"))
            Assert.Equal(New Date(), ebi.getValueForDate("NoSuchArray", 0))
            Assert.Equal(0.0, ebi.getValueLookUp("ss_lic", 1, 200))
        Finally
            ebi.Class_Terminate_Renamed()
        End Try
    End Sub

    ' Joint payer waiver (SmartKid Premier): a spouse of 19, rated two years younger, is below
    ' the table's 18, so the charge is the primary's rate alone, less 5%.
    <Fact>
    Public Sub PayerWaiver_JointCoverKeepsThePrimaryShare()
        Dim ebi As New EBIParameters()
        Try
            Dim primary As Double = ebi.getValueLookUp("SKP_Payer_SL_Annual", 10, 30)
            Assert.True(primary > 0)
            Assert.Equal(0.95 * primary, CDbl(ebi.GetPayerWaiverCharges(30, 19, 3, 10, "JOINT", "SKP_Payer_SL_Annual")), 6)
        Finally
            ebi.Class_Terminate_Renamed()
        End Try
    End Sub

    ' Common is a Friend module of each assembly; the products and frmProduct call it by name.
    Private Shared Function Age(asm As Reflection.Assembly, rule As String, dob As Date) As Integer
        Return CInt(asm.GetType(asm.GetName().Name & ".Common").GetMethod(rule).Invoke(Nothing, New Object() {dob}))
    End Function

    <Fact>
    Public Sub AgeRules_NearestAndLastBirthday()
        Dim today As Date = Date.Today
        For Each asm In {GetType(Product).Assembly, GetType(LoginAssistant.DBSQL).Assembly}
            ' 30 years 5 months: 30 either way.
            Assert.Equal(30, Age(asm, "ageCalculation", today.AddYears(-30).AddMonths(-5)))
            ' 30 years 6 months: nearest birthday rounds up, last birthday does not.
            Assert.Equal(31, Age(asm, "ageCalculation", today.AddYears(-30).AddMonths(-6)))
            Assert.Equal(30, Age(asm, "ageCalculation_IA", today.AddYears(-30).AddMonths(-6)))
            ' One day short of six months borrows a month.
            Assert.Equal(30, Age(asm, "ageCalculation", today.AddYears(-30).AddMonths(-6).AddDays(1)))
            ' 30th birthday tomorrow: 29 completed years, 11 months past the last birthday.
            Assert.Equal(29, Age(asm, "ageCalculation_IA", today.AddYears(-30).AddDays(1)))
            Assert.Equal(30, Age(asm, "ageCalculation", today.AddYears(-30).AddDays(1)))
        Next
    End Sub

    <Fact>
    Public Sub ServiceTaxRates_OfTheNewMethod()
        Assert.Equal(1400.0, Product.GetServiceTax(10000), 6)
        Assert.Equal(1400.0, Product.GetServiceTax(10000, True), 6)
        Assert.Equal(350.0, Product.GetServiceTax_Trad(10000), 6)
        Assert.Equal(175.0, Product.GetServiceTax_Trad_Year2(10000), 6)
        ' Swachh Bharat cess replaces education cess; its rate is 0.
        Assert.Equal(0.0, Product.GetEducationCess(10000), 6)
        Assert.Equal(0.0, Product.GetEducationCess_Trad(10000), 6)
    End Sub

    <Fact>
    Public Sub ProductChargeHelpers_OnAProductScreen()
        Dim p As New iCareII()
        Try
            Assert.Equal(1123.6, p.IncludingSTandCess(1000), 6)
            Assert.Equal(1500.0, p.NSAPCharges(10000, 40), 6)
            Assert.Equal(2500.0, p.NSAPCharges(10000, 41), 6)
            Assert.Equal(3, p.ExcelRound(2.5))
            Assert.Equal(2, p.ExcelRound(2.4))
            Assert.Equal(3, p.ExcelRoundCADV(2.1))
            Assert.Equal(2, Product.RoundOFF2(2.5))
        Finally
            p.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub GuaranteedReturnFund_SplitsChargesAndGrowth()
        Dim p As New iCareII()
        Try
            Dim fmcShare As Double = 0.015 * 1.1236
            ' Year 1: AAI less charges, grown at 6%, the FV part keeps all but the FMC share.
            Assert.Equal(97500 * 1.06 * (1 - fmcShare), p.RGFFMC_FV(Product.FMCorFV.FV, 1, 0, 0, 100000, 2000, 500, Product.Scenario.Six_Percent), 6)
            ' Later years: charges shared pro rata between the RGF part and the fixed part.
            Dim rgf As Double = p.RGFFMC_FV(Product.FMCorFV.FMC, 2, 100000, 50000, 10000, 1000, 600, Product.Scenario.Tem_Percent)
            Dim fixedPart As Double = p.FIXED_FMC_FV(Product.FMCorFV.FMC, 1, 2, 100000, 50000, 10000, 1000, 600, Product.Scenario.Tem_Percent)
            Assert.Equal(99000 * 1.1 * fmcShare, rgf, 6)
            Assert.Equal(59400 * 1.1, fixedPart, 6)
            Assert.Equal(0.0, p.FIXED_FMC_FV(Product.FMCorFV.FV, 0.5, 1, 0, 0, 100000, 1000, 500, Product.Scenario.Six_Percent), 6)
        Finally
            p.Dispose()
        End Try
    End Sub

    ' A 10-year EL2 plan as Elite Life II hands it over: yearly premium 50,000 for 10 years,
    ' sum assured 500,000, 75/25 growth/income, no top-ups.
    Private Shared Function UlipInput(ibrSumAssured As Double) As TradInputParameter
        Dim input As New TradInputParameter()
        input.Age = 30
        input.DateOfBirth = Date.Today.AddYears(-30)
        input.Gender = "Male"
        input.GenderID = 1
        input.Term = 10
        input.PremiumPaymentTerm = 10
        input.PremiumPaymentFrequencyDesc = "Yearly"
        input.ModalPremium = 50000
        input.AnnualPremium = 50000
        input.PremiumAmount = 50000
        input.SumAssured = 500000
        input.DeathBenefit = 500000
        input.MultiCapGrowthPCT = 0.75
        input.IncomePCT = 0.25
        input.salesChannel = "Agency"
        input.IBRSumAssured = ibrSumAssured
        input.IBRTerm = If(ibrSumAssured > 0, 10, 0)
        Return input
    End Function

    <Fact>
    Public Sub UlipIllustration_EL2_FundsGrowAndRiderCosts()
        Dim noTopUp(9) As Double
        Dim rows = New ULIPCalculation().generateEBIULIP("EL2", UlipInput(0), 8, 4, noTopUp, noTopUp)
        Assert.Equal(10, rows.Length)
        For y As Integer = 0 To 9
            Assert.Equal(y + 1, rows(y).Year)
            Assert.Equal(50000.0, rows(y).annualisedPremium_Scene1, 6)
            ' The 8% scene ends above the 4% scene, and the death benefit is never below the
            ' sum assured.
            Assert.True(rows(y).fundAtEnd_Scene1 > rows(y).fundAtEnd_Scene2)
            Assert.True(rows(y).deathBenefit_Scene1 >= 500000)
            If y > 0 Then Assert.True(rows(y).fundAtEnd_Scene1 > rows(y - 1).fundAtEnd_Scene1)
        Next
        ' Mortality is charged on the sum at risk, while the fund is below the sum assured.
        Assert.True(rows(0).mortalityCharge_Scene1 > 0)
        ' Net yields (final year): below the gross rates, the lower scene lower.
        Assert.InRange(rows(9).YieldScene1, 0.5, 8.0)
        Assert.True(rows(9).YieldScene2 < rows(9).YieldScene1)

        ' An income benefit rider of 1,000,000 for 10 years at age 30 costs its table rate
        ' (ELII_IBRiderCharge, age 30, term 10: 0.64) per 1000 a year, taken from the fund.
        Dim withRider = New ULIPCalculation().generateEBIULIP("EL2", UlipInput(1000000), 8, 4, noTopUp, noTopUp)
        Assert.Equal(0.0, rows(0).otherCharges_Scene1, 6)
        Assert.Equal(0.64 * 1000, withRider(0).otherCharges_Scene1, 6)
        Assert.True(withRider(9).fundAtEnd_Scene1 < rows(9).fundAtEnd_Scene1)
    End Sub

    ' Assured Savings Insurance Plan (ASIP) as the product hands it over: age 30, premium 50,000
    ' a year for 7 years, term 12, sum assured 500,000.
    <Fact>
    Public Sub TradIllustration_ASIP_CashBenefitsMaturityAndDeath()
        Dim input As New EBIInputParameters()
        input.Age = 30
        input.Gender = "Male"
        input.Term = 12
        input.PremiumPaymentTerm = 7
        input.PremiumPaymentFrequencyDesc = "Yearly"
        input.ModalPremium = 50000
        input.AnnualPremium = 50000
        input.SumAssured = 500000
        input.SalesChannel = "Agency"
        Dim rows = New TRADCalculation().generateEBITRAD("ASIP", input)
        Assert.Equal(12, rows.Length)
        Dim gmb As Double = rows(11).GuaranteedMaturityBenefit
        Assert.True(gmb > 0)
        Dim total As Double = 0
        For y As Integer = 1 To 12
            Dim r = rows(y - 1)
            Assert.Equal(y, r.policyYear)
            Assert.Equal(If(y <= 7, 50000.0, 0.0), r.AnnualPremium)
            ' Cash benefit: 10% (term 12) of year x premium while paying, then of all premiums.
            Dim cash As Double = If(y <= 7, y * 50000 * 0.1, 350000 * 0.1)
            Assert.Equal(cash, r.EstimatedAccumulatedReversionaryBonus_Scene2, 6)
            total += cash
            Assert.Equal(total, r.GuaranteedCashBenefit, 6)
            ' Death: sum assured plus the cash benefits so far (above GMB and 105% of premiums).
            Assert.Equal(500000 + total, r.EstimatedDeathBenefit_Scene1, 6)
            Assert.Equal(Math.Round(total + gmb), r.BenefitSummary_TotalMaturityBenefit_Scene1, 6)
            If y < 12 Then Assert.Equal(0.0, r.GuaranteedMaturityBenefit)
        Next
        ' PPT 7: no surrender value in year 1, one from year 2.
        Assert.Equal(0.0, rows(0).GuaranteedSurrenderValue)
        Assert.True(rows(1).GuaranteedSurrenderValue > 0)
    End Sub

End Class
