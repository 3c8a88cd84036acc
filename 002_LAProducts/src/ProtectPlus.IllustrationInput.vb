' Builds illustration inputs for two linked products from the form and works out premiums, taxes
' and first-payment totals for both. GetAnnualPremium decides, month by month, whether a modal
' premium falls due. generateInput fills EbiInput from the form, copies the shared details into
' ebiInput4, and passes ebiInput4 to getIcareIIData. The base premium that call returns then sets
' EbiInput's premium and sum assured. The results are kept in class-level fields (dblProduct1…,
' dblProduct2…, saMult), so generateInput has to run before any code that reads them.
Partial Public Class ProtectPlus
    Inherits Product

    ''' <summary>
    ''' Returns the modal premium in a month when one is due and 0 otherwise, with months counted
    ''' from 1. Yearly premiums fall in months 1, 13, 25 and so on, half-yearly ones in 1, 7, 13,
    ''' and monthly ones in every month. For example, half-yearly at month 7 gives 7 Mod 6 = 1, so
    ''' the premium is paid, while month 12 gives 0. Years after the premium paying term return 0.
    ''' Only the monthly test ignores case, and any other frequency text returns 0.
    ''' </summary>
    Public Function GetAnnualPremium(ByVal strPremiumFrequency As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal intPPT As Integer, ByVal dblModalPremium As Double) As Double
        If intYear > intPPT Then Return 0
        If (strPremiumFrequency = "YEARLY" Or strPremiumFrequency = "ANNUAL") And intMonth Mod 12 = 1 Then Return dblModalPremium
        If strPremiumFrequency = "HALF-YEARLY" And intMonth Mod 6 = 1 Then Return dblModalPremium
        If strPremiumFrequency.ToUpper.StartsWith("MONTHLY") Then Return dblModalPremium
        Return 0
    End Function
    Private Sub generateInput()
        ' If a parse or lookup fails, the method stops at that step and passes the error on;
        ' any fields not yet assigned keep their earlier values.
        Try
            EbiInput.FirstName = FirstName
            EbiInput.LastName = LastName
            ' The premium, death benefit, annual premium and sum assured read here are all
            ' replaced further down by figures derived from the linked product's base premium.
            EbiInput.PremiumAmount = Double.Parse(Me.txtAnnualPremium.Text)
            EbiInput.DeathBenefit = Double.Parse(Me.txtAnnualPremium.Text)
            EbiInput.Age = CInt(Age)
            EbiInput.Term = Integer.Parse(Me.cmbPolicyTerm.Text)
            EbiInput.AnnualPremium = Double.Parse(Me.txtAnnualPremium.Text)
            EbiInput.SumAssured = Double.Parse(Me.txtAnnualPremium.Text)
            EbiInput.PremiumPaymentTerm = CType(Convert.ToInt32(Me.cmbPPT.Text), Short)
            EbiInput.PortfolioStrategy = "Fixed"
            EbiInput.ServiceTaxNotApplicable = CType(ServiceTaxNotApplicable, Boolean)
            EbiInput.ModalPremium = Double.Parse(Me.txtAnnualPremium.Text)
            EbiInput.PremiumPaymentFrequencyDesc = Me.cmbPaymentMode.Text
            EbiInput.MultiCapGrowthPCT = 0.35
            EbiInput.IncomePCT = 0.65
            EbiInput.SalesChannel = Me.cmbSalesChannel.Text
            EbiInput.FirstName = FirstName
            EbiInput.Gender = Gender
            EbiInput.DateOfBirth = DateOfBirth
            ebiInput4.salesChannel = EbiInput.SalesChannel
            ebiInput4.Age = EbiInput.Age
            ebiInput4.DeathBenefit = EbiInput.SumAssured
            ' The rider sum assured is capped at 5,000,000. A sum assured of 6,000,000 gives
            ' 5,000,000, and 300,000 stays 300,000.
            If EbiInput.SumAssured > 5000000 Then
                ebiInput4.ADBRSumAssured = 5000000
            Else
                ebiInput4.ADBRSumAssured = EbiInput.SumAssured
            End If
            ebiInput4.DateOfBirth = EbiInput.DateOfBirth
            ebiInput4.FirstName = EbiInput.FirstName
            ebiInput4.LastName = EbiInput.LastName
            ebiInput4.PremiumPaymentFrequencyDesc = EbiInput.PremiumPaymentFrequencyDesc
            ebiInput4.Term = 10
            ebiInput4.PremiumPaymentTerm = EbiInput.PremiumPaymentTerm
            ebiInput4.ServiceTaxNotApplicable = EbiInput.ServiceTaxNotApplicable
            ebiInput4.Gender = EbiInput.Gender
            ebiInput4.PremiumOption = "II"
            ebiInput4.PremiumPayOption = "Regular Pay"
            ebiInput4.IsStaff = CType(Staff, Boolean)
            ebiInput4.PayType = "R"
            ' This call must come after every ebiInput4 field is set, because its BasePremium
            ' drives EbiInput's modal premium below.
            ebiIcareOutput = getIcareIIData(ebiInput4)
            ' Ages 55 to 60 get 7 and all other ages get 10. SAOption is set to "10" again later,
            ' so saMult always ends up as 10.
            If EbiInput.Age >= 55 And EbiInput.Age <= 60 Then
                EbiInput.SAOption = 7
            Else
                EbiInput.SAOption = 10
            End If
            If EbiInput.ServiceTaxNotApplicable Then
                EbiInput.ModalPremium = Math.Round(EbiInput.ModalPremium)
                EbiInput.AnnualPremium = Math.Round(EbiInput.AnnualPremium)
            Else
                EbiInput.ModalPremium = Math.Round(EbiInput.ModalPremium / 1.0309)
                EbiInput.AnnualPremium = Math.Round(EbiInput.AnnualPremium / 1.0309)
            End If
            ' Sets the number of payments per year. "half" is tested first because "half-yearly"
            ' also contains "yearly" and would otherwise count as 1. Any text that matches neither
            ' test, including the monthly modes, gives 12.
            If EbiInput.PremiumPaymentFrequencyDesc.ToLower.Contains("half") Then
                EbiInput.PremiumPaymentFrequency = 2
            ElseIf EbiInput.PremiumPaymentFrequencyDesc.ToLower.Contains("yearly") Or EbiInput.PremiumPaymentFrequencyDesc.ToLower.Contains("annual") Then
                EbiInput.PremiumPaymentFrequency = 1
            Else
                EbiInput.PremiumPaymentFrequency = 12
            End If
            ' Sets the multiplier applied to the linked product's base premium. Ages up to 40 get
            ' 2.75 for yearly and 3 otherwise. Ages 41 to 45 get 3 or 3.25, and older ages get 3.5
            ' or 3.75.
            Dim dblMultiplier As Double = 0
            If EbiInput.Age <= 40 Then
                If EbiInput.PremiumPaymentFrequency = 1 Then
                    dblMultiplier = 2.75
                Else
                    dblMultiplier = 3
                End If
            Else
                If EbiInput.Age >= 41 And EbiInput.Age <= 45 Then
                    If EbiInput.PremiumPaymentFrequency = 1 Then
                        dblMultiplier = 3
                    Else
                        dblMultiplier = 3.25
                    End If
                Else
                    If EbiInput.PremiumPaymentFrequency = 1 Then
                        dblMultiplier = 3.5
                    Else
                        dblMultiplier = 3.75
                    End If
                End If
            End If
            EbiInput.ModeOfIncome = "Yearly"
            ' The modal premium has a floor of 12,000 a year spread over the instalments. Example:
            ' base 4,000 at age 35 paid yearly gives 11,000, which the floor lifts to 12,000, so
            ' the annual premium is 12,000 and the sum assured 120,000. Example: base 500 at age
            ' 50 paid monthly gives 1,875 against a floor of 1,000, so the annual premium is
            ' 22,500 and the sum assured 225,000.
            EbiInput.ModalPremium = Math.Round(Math.Max(ebiIcareOutput.BasePremium * dblMultiplier, 12000 / EbiInput.PremiumPaymentFrequency))
            EbiInput.AnnualPremium = Math.Round(EbiInput.ModalPremium * EbiInput.PremiumPaymentFrequency)
            EbiInput.SumAssured = Math.Round(EbiInput.AnnualPremium * 10)
            EbiInput.DeathBenefit = EbiInput.SumAssured
            EbiInput.SAOption = "10"
            EbiInput.PremiumAmount = EbiInput.AnnualPremium
            EbiInput.SalesChannel = cmbSalesChannel.Text
            If UCase(Gender) = "MALE" Then
                EbiInput.GenderID = 1
            Else
                EbiInput.GenderID = 2
            End If
            EbiInput.Gender = Gender
            strModeOfPayment = EbiInput.PremiumPaymentFrequencyDesc
            dblProduct1Premium = EbiInput.ModalPremium
            dblProduct2Premium = ebiIcareOutput.BasePremium
            dblProduct1AnnualPremium = EbiInput.AnnualPremium
            dblProduct2AnnualPremium = ebiIcareOutput.AnnualPremium
            dblProduct1Term = EbiInput.Term
            dblProduct2Term = ebiInput4.Term
            dblProduct1PPT = EbiInput.PremiumPaymentTerm
            dblProduct2PPT = ebiInput4.PremiumPaymentTerm
            ' Product 1's taxes are computed on its modal premium and rounded to whole numbers.
            ' Product 2's taxes are taken straight from the linked product's output.
            dblServiceTax1 = Convert.ToInt32(product.GetServiceTax_Trad(Convert.ToDouble(dblProduct1Premium)))
            dblServiceTax2 = ebiIcareOutput.ServiceTax
            dblEduCess1 = Convert.ToInt32(product.GetEducationCess_Trad(Convert.ToDouble(dblProduct1Premium)))
            dblEduCess2 = ebiIcareOutput.EducationCess
            dblTotalTax1 = dblServiceTax1 + dblEduCess1
            dblTotalTax2 = dblServiceTax2 + dblEduCess2
            ' For monthly modes without "cc" or "credit" in the text, product 1's first payment is
            ' two instalments plus tax. Product 2 always uses TotalFirstPremium.
            If strModeOfPayment.Contains("Monthly") And strModeOfPayment.ToLower.Contains("cc") = False And strModeOfPayment.ToLower.Contains("credit") = False Then
                dblProduct1TotalPremium = (Convert.ToDouble(dblProduct1Premium) + dblTotalTax1) * 2
                dblProduct2TotalPremium = ebiIcareOutput.TotalFirstPremium
            Else
                dblProduct1TotalPremium = Convert.ToDouble(dblProduct1Premium) + dblTotalTax1
                dblProduct2TotalPremium = ebiIcareOutput.TotalFirstPremium
            End If
            dblProduct1SumAssured = EbiInput.SumAssured
            dblProduct2SumAssured = ebiInput4.DeathBenefit
            saMult = CInt(EbiInput.SAOption)
        Catch ex As Exception
            Throw
        End Try
    End Sub
End Class
