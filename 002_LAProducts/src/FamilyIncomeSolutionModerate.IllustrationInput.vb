' Turns the form's entries into inputs for two combined products, then works out each product's
' premium, term, tax and sum assured. generateInput fills EbiInput from the controls and builds
' ebiInput4 from it. ebiInput4 has fixed terms and age-banded cover, and is passed to
' getIcareIIData. The ULIP input is a copy of EbiInput with that call's premiums taken off, so the
' call must run first. Results are left in class fields named dblProduct1, dblProduct2 and saMult.
' GetAnnualPremium separately tells whether a modal premium is due in a given policy month.
Imports LAAutoWrap


Partial Public Class FamilyIncomeSolutionModerate
    Inherits Product


    ''' <summary>
    ''' Gives the modal premium for months when a payment is due, else 0. For yearly, months 1, 13,
    ''' 25 pay, since month 13 Mod 12 = 1. For half-yearly, months 1, 7, 13 pay. Monthly pays every
    ''' month. Years past intPPT and any other frequency give 0.
    ''' </summary>
    Function GetAnnualPremium(ByVal strPremiumFrequency As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal intPPT As Integer, ByVal dblModalPremium As Double) As Double
        If intYear > intPPT Then
            Return 0
        End If
        ' The YEARLY, ANNUAL and HALF-YEARLY checks are case-sensitive, but the MONTHLY check
        ' upper-cases first, so "yearly" in lower case returns 0.
        If (strPremiumFrequency = "YEARLY" Or strPremiumFrequency = "ANNUAL") And intMonth Mod 12 = 1 Then
            Return dblModalPremium
        End If
        If strPremiumFrequency = "HALF-YEARLY" And intMonth Mod 6 = 1 Then
            Return dblModalPremium
        End If
        If strPremiumFrequency.ToUpper.StartsWith("MONTHLY") Then
            Return dblModalPremium
        End If
        Return 0
    End Function
    Private Sub generateInput()
        ' A failed parse stops the method and the error passes to the caller. Fields set before it hold
        ' new values and the rest keep old ones.
        Try
            EbiInput.FirstName = FirstName
            EbiInput.LastName = LastName
            EbiInput.PremiumAmount = Double.Parse(Me.txtAnnualPremium.Text)
            EbiInput.DeathBenefit = Double.Parse(Me.txtModalPremium.Text) * 10
            EbiInput.Age = Age
            EbiInput.Term = Integer.Parse(Me.cmbPolicyTerm.Text)
            EbiInput.AnnualPremium = Double.Parse(Me.txtAnnualPremium.Text)
            EbiInput.SumAssured = Double.Parse(Me.txtModalPremium.Text) * 10
            EbiInput.PremiumPaymentTerm = 5
            EbiInput.PortfolioStrategy = "Fixed"
            EbiInput.ServiceTaxNotApplicable = ServiceTaxNotApplicable
            EbiInput.ModalPremium = Double.Parse(Me.txtModalPremium.Text)
            EbiInput.PremiumPaymentFrequencyDesc = Me.cmbPaymentMode.Text
            EbiInput.MultiCapGrowthPCT = 0.35
            EbiInput.IncomePCT = 0.65
            EbiInput.salesChannel = Me.cmbSalesChannel.Text
            EbiInput.FirstName = FirstName
            EbiInput.Gender = Gender
            EbiInput.DateOfBirth = DateOfBirth


            ebiInput4.salesChannel = EbiInput.salesChannel
            ebiInput4.Age = EbiInput.Age
            ' Ages outside 35 to 54 match no band, so ebiInput4's cover fields keep whatever
            ' values they held before.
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
            ebiInput4.Term = 10
            ebiInput4.PremiumPaymentTerm = 10
            ebiInput4.ServiceTaxNotApplicable = EbiInput.ServiceTaxNotApplicable
            ebiInput4.Gender = EbiInput.Gender
            ebiInput4.PremiumOption = "II"
            ebiInput4.PremiumPayOption = "Regular Pay"
            ebiInput4.IsStaff = Staff
            ebiInput4.PayType = "R"
            ebiIcareOutput = getIcareIIData(ebiInput4)
            ' Example: an age-57 applicant gets multiple 7, an age-40 applicant gets 10.
            If EbiInput.Age >= 55 And EbiInput.Age <= 60 Then
                EbiInput.saMultiple = 7
            Else
                EbiInput.saMultiple = 10
            End If

            'prepare data for ulip 
            ebiInputUlip = EbiInput.Copy()
            ' The ULIP gets what is left of the total once the second product's premium is
            ' removed. Example: annual 100000 less a getIcareIIData annual of 20000 leaves 80000,
            ' and at multiple 10 that gives a death benefit of 800000.
            ebiInputUlip.ModalPremium = ebiInputUlip.ModalPremium - ebiIcareOutput.BasePremium_US
            ebiInputUlip.AnnualPremium = ebiInputUlip.AnnualPremium - ebiIcareOutput.AnnualPremium_US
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
            ' Multiplying by 0.00 makes product 1's service tax and cess always 0. Product 2's tax
            ' comes from the getIcareIIData output instead. Convert.ToInt32 rounds half-values to
            ' the nearest even integer.
            dblServiceTax1 = Convert.ToInt32((Convert.ToDouble(dblProduct1Premium) * 0.00))
            dblServiceTax2 = Convert.ToInt32(ebiIcareOutput.ServiceTax_US)
            dblEduCess1 = Convert.ToInt32(dblServiceTax1 * 0.03)
            dblEduCess2 = Convert.ToInt32(ebiIcareOutput.EducationCess_US)
            dblTotalTax1 = dblServiceTax1 + dblEduCess1
            dblTotalTax2 = dblServiceTax2 + dblEduCess2
            ' For monthly modes that also mention ecs, direct, debit or dd, each total is doubled.
            ' Example: a premium of 5000 with 0 tax gives 10000. All other modes give premium plus
            ' tax.
            If strModeOfPayment.ToLower.Contains("monthly") And (strModeOfPayment.ToLower.Contains("ecs") Or strModeOfPayment.ToLower.Contains("direct") Or strModeOfPayment.ToLower.Contains("debit") Or strModeOfPayment.ToLower.Contains("dd")) Then
                dblProduct1TotalPremium = (Convert.ToDouble(dblProduct1Premium) + dblTotalTax1) * 2
                dblProduct2TotalPremium = (Convert.ToDouble(dblProduct2Premium) + dblTotalTax2) * 2
            Else
                dblProduct1TotalPremium = Convert.ToDouble(dblProduct1Premium) + dblTotalTax1
                dblProduct2TotalPremium = Convert.ToDouble(dblProduct2Premium) + dblTotalTax2
            End If
            dblProduct1SumAssured = ebiInputUlip.DeathBenefit
            dblProduct2SumAssured = ebiInput4.DeathBenefit
            saMult = EbiInput.saMultiple
        Catch ex As Exception
            Throw
        End Try
    End Sub
End Class
