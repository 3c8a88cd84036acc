' Turns the form's premium, term and mode entries into two illustration inputs: EbiInput for the
' first product and ebiInput4 for the Icare product. generateInput first fills EbiInput from the
' controls. It then sets a fixed Icare death benefit by age and annual premium band and asks
' Product.getIcareIIData for the Icare premiums. Those premiums are subtracted, so the first
' product keeps the remainder of the entered premium. Tax, total premium and sum assured figures
' for both products are then written to shared class fields. GetAnnualPremium separately returns
' the premium due in a given policy month.
Partial Public Class GrandParentSolutionConservative
    Inherits Product

    ''' <summary>
    ''' Returns the modal premium in months when an instalment falls due and 0 otherwise. For
    ''' example, yearly month 13 gives 13 Mod 12 = 1, so it is due, and half-yearly month 7 gives 7
    ''' Mod 6 = 1. YEARLY and HALF-YEARLY must match exactly, including case.
    ''' </summary>
    Function GetAnnualPremium(ByVal strPremiumFrequency As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal intPPT As Integer, ByVal dblModalPremium As Double) As Double
        ' Once the premium paying term has passed, nothing is due, whatever the frequency.
        If intYear > intPPT Then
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
    ''' <summary>
    ''' Any exception ends this method and is passed on to the caller; fields assigned before the failing step
    ''' keep their new values.
    ''' </summary>
    Private Sub generateInput()
        'Below parameters are used in creation of brochure
        Try
            EbiInput.FirstName = Me.FirstName
            EbiInput.LastName = Me.LastName
            EbiInput.PremiumAmount = Double.Parse(txtAnnualPremium.Text)
            ' DeathBenefit, SumAssured and ModalPremium all start from the modal premium box;
            ' SumAssured is replaced further down.
            EbiInput.DeathBenefit = Double.Parse(txtModalPremium.Text)
            EbiInput.Age = Me.Age
            EbiInput.Term = Integer.Parse(cmbPolicyTerm.Text)

            EbiInput.AnnualPremium = Double.Parse(txtAnnualPremium.Text) 'This is to assign the annual premium to a parameter Annual Premium 
            EbiInput.SumAssured = Double.Parse(txtModalPremium.Text)
            EbiInput.PremiumPaymentTerm = Convert.ToInt32(cmbPPT.Text)
            EbiInput.PortfolioStrategy = "Fixed"
            EbiInput.ServiceTaxNotApplicable = Me.ServiceTaxNotApplicable
            EbiInput.ModalPremium = Double.Parse(txtModalPremium.Text)
            EbiInput.PremiumPaymentFrequencyDesc = cmbPaymentMode.Text
            ' The fixed 35/65 split adds up to the whole premium.
            EbiInput.MultiCapGrowthPCT = 0.35
            EbiInput.IncomePCT = 0.65
            EbiInput.salesChannel = cmbSalesChannel.Text

            ''''''''''''Icare input''''''''''''''
            EbiInput.FirstName = Me.FirstName
            EbiInput.Gender = Me.Gender
            EbiInput.DateOfBirth = Me.DateOfBirth
            ebiInput4.salesChannel = EbiInput.salesChannel

            ebiInput4.Age = EbiInput.Age
            ' Every age falls into one of the two branches. Example: age 50 with annual premium
            ' 120000 takes the middle band, so death benefit and ADBR sum assured are both
            ' 1500000.
            If EbiInput.Age < 45 Then
                If EbiInput.AnnualPremium < 100000 Then
                    ebiInput4.DeathBenefit = 2000000

                    ebiInput4.ADBRSumAssured = 2000000
                ElseIf EbiInput.AnnualPremium >= 100000 And EbiInput.AnnualPremium < 150000 Then
                    ebiInput4.DeathBenefit = 3000000

                    ebiInput4.ADBRSumAssured = 3000000
                Else
                    ebiInput4.DeathBenefit = 5000000

                    ebiInput4.ADBRSumAssured = 5000000
                End If
            ElseIf EbiInput.Age >= 45 Then
                If EbiInput.AnnualPremium < 100000 Then
                    ebiInput4.DeathBenefit = 1000000

                    ebiInput4.ADBRSumAssured = 1000000
                ElseIf EbiInput.AnnualPremium >= 100000 And EbiInput.AnnualPremium < 150000 Then

                    ebiInput4.DeathBenefit = 1500000

                    ebiInput4.ADBRSumAssured = 1500000
                Else
                    ebiInput4.DeathBenefit = 2500000

                    ebiInput4.ADBRSumAssured = 2500000
                End If
            End If

            ebiInput4.DateOfBirth = EbiInput.DateOfBirth
            ebiInput4.FirstName = EbiInput.FirstName
            ebiInput4.LastName = EbiInput.LastName
            ebiInput4.PremiumPaymentFrequencyDesc = EbiInput.PremiumPaymentFrequencyDesc
            ebiInput4.Term = EbiInput.Term
            ebiInput4.PremiumPaymentTerm = EbiInput.PremiumPaymentTerm
            ebiInput4.ServiceTaxNotApplicable = EbiInput.ServiceTaxNotApplicable
            ebiInput4.Gender = EbiInput.Gender
            ebiInput4.PremiumOption = "II"
            ebiInput4.PremiumPayOption = "Regular Pay"                         'amend only if it affects any loading factors.
            ebiInput4.PayType = "R"

            ' This call must come before the subtractions below, which take the Icare premiums
            ' from its output.
            ebiIcareOutput = Product.getIcareIIData(ebiInput4)

            ' Ages 55 to 60 inclusive use a multiple of 7; every other age, including above 60,
            ' uses 10.
            If EbiInput.Age >= 55 And EbiInput.Age <= 60 Then
                EbiInput.saMultiple = 7
                EbiInput.SAOption = 7
            Else
                EbiInput.saMultiple = 10
                EbiInput.SAOption = 10
            End If
            EbiInput.ModeOfIncome = "Yearly"
            ' Example: an annual premium of 100000 less an Icare annual premium of 12000 leaves
            ' 88000 for the first product.
            EbiInput.ModalPremium = EbiInput.ModalPremium - ebiIcareOutput.BasePremium_US
            EbiInput.AnnualPremium = EbiInput.AnnualPremium - ebiIcareOutput.AnnualPremium_US

            ' This runs before tax is removed, so the multiple applies to the tax-inclusive
            ' remainder, e.g. 88000 * 10 = 880000.
            EbiInput.SumAssured = EbiInput.AnnualPremium * EbiInput.saMultiple

            If EbiInput.ServiceTaxNotApplicable = True Then
                EbiInput.ModalPremium = Math.Round(EbiInput.ModalPremium)
                EbiInput.AnnualPremium = Math.Round(EbiInput.AnnualPremium)
            Else
                'Product 1 has to be in modal premium and made exclusive of service tax
                EbiInput.ModalPremium = Math.Round(EbiInput.ModalPremium / 1.0309)
                EbiInput.AnnualPremium = Math.Round(EbiInput.AnnualPremium / 1.0309)
            End If

            ' Half is tested first because Half-Yearly also contains yearly; all other modes,
            ' monthly included, count as 12 payments a year.
            If EbiInput.PremiumPaymentFrequencyDesc.ToLower.Contains("half") Then
                EbiInput.premiumFrequency = 2
            ElseIf EbiInput.PremiumPaymentFrequencyDesc.ToLower.Contains("yearly") Or EbiInput.PremiumPaymentFrequencyDesc.ToLower.Contains("annual") Then
                EbiInput.premiumFrequency = 1
            Else
                EbiInput.premiumFrequency = 12
            End If

            strModeOfPayment = EbiInput.PremiumPaymentFrequencyDesc
            dblProduct1Premium = EbiInput.ModalPremium
            dblProduct2Premium = ebiIcareOutput.BasePremium
            dblProduct1AnnualPremium = EbiInput.AnnualPremium
            dblProduct2AnnualPremium = ebiIcareOutput.AnnualPremium
            dblProduct1Term = EbiInput.Term
            dblProduct2Term = ebiInput4.Term
            dblProduct1PPT = EbiInput.PremiumPaymentTerm
            dblProduct2PPT = ebiInput4.PremiumPaymentTerm

            ' NoServiceTax is checked here instead of ServiceTaxNotApplicable; when it is set,
            ' every tax and cess figure becomes 0.
            If NoServiceTax Then
                dblServiceTax1 = Convert.ToInt32(Convert.ToDouble(dblProduct1Premium) * 0)
                dblServiceTax2 = Convert.ToInt32(Convert.ToDouble(dblProduct2Premium) * 0)
                dblEduCess1 = Convert.ToInt32(dblServiceTax1 * 0)
                dblEduCess2 = Convert.ToInt32(dblServiceTax2 * 0)
                dblTotalTax1 = dblServiceTax1 + dblEduCess1
                dblTotalTax2 = dblServiceTax2 + dblEduCess2
            Else
                ' Convert.ToInt32 rounds to the nearest whole number, and halves go to the even
                ' neighbour.
                dblServiceTax1 = Convert.ToInt32(GetServiceTax_Trad(Convert.ToDouble(dblProduct1Premium)))
                dblServiceTax2 = Convert.ToInt32(ebiIcareOutput.ServiceTax_US)
                dblEduCess1 = Convert.ToInt32(GetEducationCess_Trad(Convert.ToDouble(dblProduct1Premium)))
                dblEduCess2 = Convert.ToInt32(ebiIcareOutput.EducationCess_US)
                dblTotalTax1 = dblServiceTax1 + dblEduCess1
                dblTotalTax2 = dblServiceTax2 + dblEduCess2
            End If

            ' The match is case-sensitive. For monthly modes the total covers two instalments,
            ' e.g. a premium of 5000 plus 150 tax gives 10300.
            If strModeOfPayment.Contains("Monthly") Then
                dblProduct1TotalPremium = (Convert.ToDouble(dblProduct1Premium) + dblTotalTax1) * 2
                dblProduct2TotalPremium = (Convert.ToDouble(dblProduct2Premium) + dblTotalTax2) * 2
            Else
                dblProduct1TotalPremium = Convert.ToDouble(dblProduct1Premium) + dblTotalTax1
                dblProduct2TotalPremium = Convert.ToDouble(dblProduct2Premium) + dblTotalTax2
            End If

            ' This uses the modal premium after tax removal times payments per year, e.g. 7000 *
            ' 10 * 12 = 840000.
            dblProduct1SumAssured = EbiInput.ModalPremium * EbiInput.saMultiple * EbiInput.premiumFrequency
            ' The second product's sum assured is the banded death benefit chosen above.
            dblProduct2SumAssured = ebiInput4.DeathBenefit
            saMult = EbiInput.saMultiple

        Catch ex As Exception
            Throw
        End Try

    End Sub
End Class
