' Prepares the illustration input for a two-product bundle: a base plan held in EbiInput and a
' term cover held in ebiInput4. generateInput reads the form's text fields into both inputs and
' prices the cover through getIcareIIData. It then subtracts the cover's premium from the entered
' totals so the remainder funds the base plan. Per-product premiums, taxes, totals and sums
' assured are stored in class fields. GetAnnualPremium separately decides whether a modal premium
' falls due in a given policy month.
Imports System.Windows.Forms.DialogResult
Imports System.Data.SqlClient
Imports LAProducts.AttachmentOperations


Partial Public Class FamilyIncomeSolutionConservative
    Inherits Product

    ' Payments a year, the value EbiInput.premiumFrequency carries.
    Private Enum Frequency
        Yearly = 1
        Half_Yearly = 2
        Monthly = 12
    End Enum

#Region " VB.NET Form Designer Generated Code "

#End Region

    ''' <summary>
    ''' Gives the premium due in policy month intMonth of year intYear. It returns zero after the
    ''' premium paying term. Yearly mode pays in months 1, 13, 25 and so on; half-yearly pays in
    ''' months 1, 7, 13 and so on; any mode starting with "MONTHLY" pays every month. Only the
    ''' monthly test ignores case. Example: half-yearly in month 7 gives 7 Mod 6 = 1, so the premium
    ''' is returned, while month 8 returns 0.
    ''' </summary>
    Public Function GetAnnualPremium(ByVal strPremiumFrequency As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal intPPT As Integer, ByVal dblModalPremium As Double) As Double

        ' The final paying year itself (intYear = intPPT) still pays; only later years return
        ' zero.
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
    ''' Builds the base plan input (EbiInput) and term cover input (ebiInput4), then splits premium
    ''' and tax between them. Any exception ends the method and is passed on to the caller; fields
    ''' set before the failing step keep their new values.
    ''' </summary>
    Private Sub generateInput()

        Try

            EbiInput.FirstName = FirstName
            EbiInput.LastName = LastName
            ' Double.Parse throws on empty or non-numeric text, and that exception reaches the
            ' caller through the rethrow below.
            EbiInput.PremiumAmount = Double.Parse(Me.txtAnnualPremium.Text)
            EbiInput.DeathBenefit = Double.Parse(Me.txtModalPremium.Text)
            EbiInput.Age = Age
            EbiInput.Term = Integer.Parse(Me.cmbPolicyTerm.Text)
            EbiInput.AnnualPremium = Double.Parse(Me.txtAnnualPremium.Text)
            ' This sum assured is provisional; it is recomputed from the net annual premium
            ' further down.
            EbiInput.SumAssured = Double.Parse(Me.txtModalPremium.Text)
            EbiInput.PremiumPaymentTerm = Convert.ToInt32(Me.cmbPPT.Text)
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

            ' Cover amount by age band: 35–45 gets 5,000,000, 46–50 gets 2,500,000 and 51–54 gets
            ' 1,500,000. Ages outside these bands leave both ebiInput4 amounts unchanged.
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
            ebiInput4.PremiumPaymentTerm = EbiInput.PremiumPaymentTerm
            ebiInput4.ServiceTaxNotApplicable = EbiInput.ServiceTaxNotApplicable
            ebiInput4.Gender = EbiInput.Gender

            ebiInput4.PremiumOption = "II"
            ebiInput4.PremiumPayOption = "Regular Pay"
            ebiInput4.IsStaff = Staff
            ebiInput4.PayType = "R"
            ' The cover is priced before the base plan amounts change, because its premiums are
            ' subtracted from the entered totals below.
            ebiIcareOutput = getIcareIIData(ebiInput4)

            ' Ages 55–60 use a sum assured multiple of 7; every other age uses 10.
            If EbiInput.Age >= 55 And EbiInput.Age <= 60 Then
                EbiInput.saMultiple = 7
                EbiInput.SAOption = CStr(7)
            Else
                EbiInput.saMultiple = 10
                EbiInput.SAOption = CStr(10)
            End If

            EbiInput.ModeOfIncome = "Yearly"

            ' Example: an entered annual premium of 100,000 and a cover annual premium of 8,000
            ' leave 92,000 for the base plan.
            EbiInput.ModalPremium = EbiInput.ModalPremium - ebiIcareOutput.BasePremium_US
            EbiInput.AnnualPremium = EbiInput.AnnualPremium - ebiIcareOutput.AnnualPremium


            ' The multiple is applied before the rounding and division below, so 92,000 with
            ' multiple 10 gives 920,000.
            EbiInput.SumAssured = EbiInput.AnnualPremium * EbiInput.saMultiple

            If EbiInput.ServiceTaxNotApplicable Then
                EbiInput.ModalPremium = Math.Round(EbiInput.ModalPremium)
                EbiInput.AnnualPremium = Math.Round(EbiInput.AnnualPremium)
            Else
                ' When tax applies, the amounts are divided by 1.0309 and rounded, so 92,000
                ' becomes 89,242.
                EbiInput.ModalPremium = Math.Round(EbiInput.ModalPremium / 1.0309)
                EbiInput.AnnualPremium = Math.Round(EbiInput.AnnualPremium / 1.0309)
            End If

            ' "half" is checked first because a half-yearly description also contains "yearly".
            ' Anything matching neither test, including blank text, becomes Monthly.
            If EbiInput.PremiumPaymentFrequencyDesc.ToLower.Contains("half") Then
                EbiInput.premiumFrequency = Frequency.Half_Yearly
            ElseIf EbiInput.PremiumPaymentFrequencyDesc.ToLower.Contains("yearly") Or _
                EbiInput.PremiumPaymentFrequencyDesc.ToLower.Contains("annual") Then
                EbiInput.premiumFrequency = Frequency.Yearly
            Else
                EbiInput.premiumFrequency = Frequency.Monthly
            End If

            strModeOfPayment = EbiInput.PremiumPaymentFrequencyDesc
            dblProduct1Premium = EbiInput.ModalPremium                              'Premium Amount Basic
            dblProduct2Premium = ebiIcareOutput.BasePremium
            dblProduct1AnnualPremium = EbiInput.AnnualPremium                   'Annual Premium" Product 1
            dblProduct2AnnualPremium = ebiIcareOutput.AnnualPremium             'Annual Premium" Product 2
            dblProduct1Term = EbiInput.Term
            dblProduct2Term = ebiInput4.Term
            dblProduct1PPT = EbiInput.PremiumPaymentTerm
            dblProduct2PPT = ebiInput4.PremiumPaymentTerm
            ' Product 1 tax comes from the Product helpers applied to its modal premium, while
            ' product 2 tax is read from the cover output. Convert.ToInt32 rounds each amount to a
            ' whole number, with halves going to the even neighbour.
            dblServiceTax1 = Convert.ToInt32(Product.GetServiceTax_Trad(dblProduct1Premium))
            dblServiceTax2 = Convert.ToInt32(ebiIcareOutput.ServiceTax_US)
            dblEduCess1 = Convert.ToInt32(Product.GetEducationCess_Trad(dblServiceTax1))
            dblEduCess2 = Convert.ToInt32(ebiIcareOutput.EducationCess_US)
            dblTotalTax1 = dblServiceTax1 + dblEduCess1
            dblTotalTax2 = dblServiceTax2 + dblEduCess2

            ' For monthly modes whose description mentions ECS, direct, debit or dd, the total is
            ' twice premium plus tax. Example: a premium of 2,000 with tax of 62 gives 4,124.
            If strModeOfPayment.ToLower.Contains("monthly") And _
                        (strModeOfPayment.ToLower.Contains("ecs") Or strModeOfPayment.ToLower.Contains("direct") Or _
                                strModeOfPayment.ToLower.Contains("debit") Or strModeOfPayment.ToLower.Contains("dd")) Then

                dblProduct1TotalPremium = (dblProduct1Premium + dblTotalTax1) * 2
                dblProduct2TotalPremium = (dblProduct2Premium + dblTotalTax2) * 2
            Else

                dblProduct1TotalPremium = dblProduct1Premium + dblTotalTax1
                dblProduct2TotalPremium = dblProduct2Premium + dblTotalTax2

            End If

            dblProduct1SumAssured = EbiInput.SumAssured         'Sum Assured Amount Product 1
            ' The cover's sum assured is the age-band amount set above.
            dblProduct2SumAssured = ebiInput4.DeathBenefit          'Sum Assured Amount Product 2
            saMult = EbiInput.saMultiple

        Catch ex As Exception
            ' Throw without an argument keeps the original stack trace.
            Throw
        End Try


    End Sub

End Class
