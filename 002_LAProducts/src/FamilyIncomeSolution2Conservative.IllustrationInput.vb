' Splits one entered premium between two underlying products and sets the class-level figures used
' to illustrate the combination. generateInput reads the form controls into EbiInput and derives a
' fixed-cover input, ebiInput4, whose premium comes back from getIcareIIData. The rest of the
' entered premium, less tax, becomes the premium of the second input, ebiInput7. GetAnnualPremium
' stands on its own and gives the premium due in a given policy month.
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class FamilyIncomeSolution2Conservative
    Inherits Product

    ''' <summary>
    ''' Returns the modal premium when the given month is a due month within the paying term,
    ''' otherwise 0; summing it over months gives the premium paid per year.
    ''' </summary>
    Public Function GetAnnualPremium(ByVal strPremiumFrequency As String, ByVal intYear As Integer, _
                                ByVal intMonth As Integer, ByVal intPPT As Integer, ByVal dblModalPremium As Double) As Double
        ' After the paying term nothing is due, whatever the frequency.
        If intYear > intPPT Then Return 0
        ' Yearly premiums fall in months 1, 13, 25 and so on. Half-yearly ones fall in months 1,
        ' 7, 13 and so on. These two names must match exactly in upper case, and any frequency not
        ' matched here returns 0.
        If (strPremiumFrequency = "YEARLY" Or strPremiumFrequency = "ANNUAL") And (intMonth Mod 12 = 1) Then Return dblModalPremium
        If strPremiumFrequency = "HALF-YEARLY" And (intMonth Mod 6 = 1) Then Return dblModalPremium
        ' Only this test ignores case and accepts any suffix, so every month is a due month for
        ' monthly modes.
        If strPremiumFrequency.ToUpper().StartsWith("MONTHLY") Then Return dblModalPremium
        Return 0
    End Function
    ''' <summary>
    ''' Double.Parse and Integer.Parse throw on blank or non-numeric control text, and the catch
    ''' below rethrows it, so the caller must validate the form first.
    ''' </summary>
    Private Sub generateInput()
        Try
            EbiInput.FirstName = FirstName
            EbiInput.LastName = LastName

            EbiInput.PremiumAmount = Double.Parse(Me.txtAnnualPremium.Text)
            EbiInput.DeathBenefit = Double.Parse(Me.txtModalPremium.Text)

            EbiInput.Age = Age
            EbiInput.Term = Integer.Parse(cmbPolicyTerm.Text)
            EbiInput.AnnualPremium = Double.Parse(txtAnnualPremium.Text)
            EbiInput.SumAssured = Double.Parse(txtModalPremium.Text)
            EbiInput.AnnPremium = EbiInput.AnnualPremium
            EbiInput.PremiumPaymentTerm = Convert.ToInt32(cmbPPT.Text)
            EbiInput.PortfolioStrategy = "Fixed"
            EbiInput.ServiceTaxNotApplicable = ServiceTaxNotApplicable
            EbiInput.ModalPremium = Double.Parse(txtModalPremium.Text)
            EbiInput.PremiumPaymentFrequencyDesc = cmbPaymentMode.Text
            EbiInput.MultiCapGrowthPCT = 0.35
            EbiInput.IncomePCT = 0.65
            EbiInput.salesChannel = cmbSalesChannel.Text
            EbiInput.FirstName = FirstName
            EbiInput.Gender = Gender
            EbiInput.DateOfBirth = DateOfBirth

            ' ebiInput4 is the fixed-cover product, priced by getIcareIIData from the bands below.
            ebiInput4.salesChannel = EbiInput.salesChannel
            ebiInput4.Age = EbiInput.Age
            ' The death benefit is picked from age and annual-premium bands. For example, age 40
            ' with a premium of 120000 falls in the 100000–149999 band and gets 2500000, and age
            ' 50 with 260000 gets 5000000.
            If (EbiInput.Age <= 45 And EbiInput.AnnualPremium >= 65000 And EbiInput.AnnualPremium <= 99999) Then
                ebiInput4.DeathBenefit = 1000000
            ElseIf (EbiInput.Age <= 45 And EbiInput.AnnualPremium >= 100000 And EbiInput.AnnualPremium <= 149999) Then
                ebiInput4.DeathBenefit = 2500000
            ElseIf (EbiInput.Age <= 45 And EbiInput.AnnualPremium >= 150000 And EbiInput.AnnualPremium <= 249999) Then
                ebiInput4.DeathBenefit = 5000000
            ElseIf (EbiInput.Age <= 45 And EbiInput.AnnualPremium >= 250000) Then
                ebiInput4.DeathBenefit = 10000000
            ElseIf (EbiInput.Age >= 46 And EbiInput.AnnualPremium >= 65000 And EbiInput.AnnualPremium <= 99999) Then
                ebiInput4.DeathBenefit = 500000
            ElseIf (EbiInput.Age >= 46 And EbiInput.AnnualPremium >= 100000 And EbiInput.AnnualPremium <= 149999) Then
                ebiInput4.DeathBenefit = 1500000
            ElseIf (EbiInput.Age >= 46 And EbiInput.AnnualPremium >= 150000 And EbiInput.AnnualPremium <= 249999) Then
                ebiInput4.DeathBenefit = 2500000
            ElseIf (EbiInput.Age >= 46 And EbiInput.AnnualPremium >= 250000) Then
                ebiInput4.DeathBenefit = 5000000
            Else
                ebiInput4.DeathBenefit = 1500000

            End If
            ebiInput4.DateOfBirth = EbiInput.DateOfBirth
            ebiInput4.FirstName = EbiInput.FirstName
            ebiInput4.LastName = EbiInput.LastName
            ebiInput4.PremiumPaymentFrequencyDesc = EbiInput.PremiumPaymentFrequencyDesc
            ebiInput4.Term = EbiInput.Term
            ebiInput4.PremiumPaymentTerm = EbiInput.Term
            ebiInput4.ServiceTaxNotApplicable = EbiInput.ServiceTaxNotApplicable
            ebiInput4.Gender = EbiInput.Gender
            ebiInput4.PremiumOption = "I"
            ebiInput4.PremiumPayOption = "Regular Pay"
            ebiInput4.IsStaff = Staff
            ebiInput4.PayType = "R"
            ' ebiOutput supplies the premium of the fixed-cover product, and everything after this
            ' step depends on it.
            ebiOutput = getIcareIIData(ebiInput4)

            Dim Loading As Double
            Dim dblServiceTax As Double, dblEducationCess As Double, dblTotalTax As Double

            ' The second product receives what is left of the entered premium after the
            ' fixed-cover premium is taken out.
            ebiInput7.ModalPremium = EbiInput.ModalPremium - ebiOutput.BasePremium_US
            ebiInput7.AnnPremium = EbiInput.AnnPremium - ebiOutput.AnnualPremiumWithTax
            If EbiInput.ServiceTaxNotApplicable = True Then
                ebiInput7.ModalPremium = Math.Floor(ebiInput7.ModalPremium)
                ebiInput7.AnnPremium = Math.Floor(ebiInput7.AnnPremium)
            Else
                ' When tax applies, dividing by 1.0309 and flooring strips tax from the remainder.
                ' For example, 7000 becomes 6790.
                ebiInput7.ModalPremium = Math.Floor(ebiInput7.ModalPremium / 1.0309)
                ebiInput7.AnnPremium = Math.Floor(ebiInput7.AnnPremium / 1.0309)
            End If

            ' Tax is worked out again on the net premium so the parts can be checked against the
            ' entered modal premium.
            dblServiceTax = Math.Round(GetServiceTax_Trad(ebiInput7.ModalPremium))
            dblEducationCess = Math.Round(GetEducationCess_Trad(ebiInput7.ModalPremium))
            dblTotalTax = dblServiceTax + dblEducationCess
            ' Rounding can leave the net premium, its tax and the rounded fixed-cover premium a
            ' little off the entered amount. For example, parts that sum to 9998 against 10000
            ' give a loading of 2, which is added to the net premium so the total matches exactly.
            If Not ebiInput7.ModalPremium + dblTotalTax + Math.Round(ebiOutput.BasePremium_US) = EbiInput.ModalPremium Then
                Loading = EbiInput.ModalPremium - (ebiInput7.ModalPremium + dblTotalTax + Math.Round(ebiOutput.BasePremium_US))
                ebiInput7.ModalPremium = ebiInput7.ModalPremium + Loading
            End If
            ebiInput7.salesChannel = EbiInput.salesChannel
            ebiInput7.Age = EbiInput.Age
            ebiInput7.DeathBenefit = EbiInput.DeathBenefit
            ebiInput7.FirstName = EbiInput.FirstName
            ebiInput7.LastName = EbiInput.LastName
            ebiInput7.ModeOfIncome = "YEARLY"
            ebiInput7.PremiumPaymentFrequencyDesc = EbiInput.PremiumPaymentFrequencyDesc
            ebiInput7.Term = EbiInput.Term
            ebiInput7.PremiumPaymentTerm = EbiInput.PremiumPaymentTerm
            ebiInput7.ServiceTaxNotApplicable = EbiInput.ServiceTaxNotApplicable
            EbiInput.ModeOfIncome = "YEARLY"
            ebiInput7.PremiumPaymentTerm = EbiInput.PremiumPaymentTerm

            ' Ages 55 to 60 take a sum-assured multiple of 7, and all other ages take 10.
            If (EbiInput.Age >= 55 And EbiInput.Age <= 60) Then
                ebiInput7.saMultiple = 7
                ebiInput7.SAOption = 7
            Else
                ebiInput7.saMultiple = 10
                ebiInput7.SAOption = 10
            End If
            ebiInput7.Gender = EbiInput.Gender
            ' The class-level fields set from here on carry both products' figures to the code
            ' that renders the illustration.
            strModeOfPayment = ebiInput7.PremiumPaymentFrequencyDesc
            dblProduct1Premium = ebiInput7.ModalPremium
            dblProduct2Premium = ebiOutput.BasePremium
            dblProduct1AnnualPremium = ebiInput7.AnnualPremium
            dblProduct2AnnualPremium = ebiOutput.AnnualPremium
            dblProduct1Term = ebiInput7.Term
            dblProduct2Term = ebiInput4.Term
            dblProduct1PPT = ebiInput7.PremiumPaymentTerm
            dblProduct2PPT = ebiInput4.PremiumPaymentTerm
            ' Tax is zero for both products when tax is not applicable. Otherwise each product is
            ' taxed with its own pair of functions.
            If EbiInput.ServiceTaxNotApplicable = True Then
                dblServiceTax1 = 0
                dblServiceTax2 = 0
                dblEduCess1 = 0
                dblEduCess2 = 0
            Else
                dblServiceTax1 = Convert.ToInt32(GetServiceTax_Trad(dblProduct1Premium))
                dblServiceTax2 = Convert.ToInt32(GetServiceTax_Trad_Year2(dblProduct2Premium))
                dblEduCess1 = Convert.ToInt32(GetEducationCess_Trad(dblProduct1Premium))
                dblEduCess2 = Convert.ToInt32(GetEducationCess_Trad_Year2(dblProduct2Premium))
            End If
            dblTotalTax1 = dblServiceTax1 + dblEduCess1
            dblTotalTax2 = dblServiceTax2 + dblEduCess2
            ' For a monthly mode paid by ECS, direct debit or DD, both totals are doubled. A
            ' lowercase substring match decides this case.
            If strModeOfPayment.ToLower.Contains("monthly") And (strModeOfPayment.ToLower.Contains("ecs") Or strModeOfPayment.ToLower.Contains("direct") Or
                    strModeOfPayment.ToLower.Contains("debit") Or strModeOfPayment.ToLower.Contains("dd")) Then
                dblProduct1TotalPremium = (dblProduct1Premium + dblTotalTax1) * 2
                dblProduct2TotalPremium = (dblProduct2Premium + dblTotalTax2) * 2
            Else
                dblProduct1TotalPremium = dblProduct1Premium + dblTotalTax1
                dblProduct2TotalPremium = dblProduct2Premium + dblTotalTax2
            End If
            ' The second product's cover is the multiple times its annual premium. For example, 10
            ' × 60000 gives 600000.
            dblProduct1SumAssured = ebiInput7.saMultiple * ebiInput7.AnnPremium
            dblProduct2SumAssured = ebiInput4.DeathBenefit
            saMult = ebiInput7.saMultiple
        Catch ex As Exception
            Throw
        End Try
    End Sub


End Class
