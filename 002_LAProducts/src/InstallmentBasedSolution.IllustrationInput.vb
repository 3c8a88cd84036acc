' InstallmentBasedSolution builds an illustration that splits one premium between a traditional
' plan (ebiInput4) and a unit-linked plan (ebiInputUlip). generateInput reads the form into
' EbiInput and derives the annual premium and frequency code. It then looks up the traditional
' plan's sum assured from a database table, prices that plan through getIcareIIData, and gives
' what is left of the premium to the unit-linked plan. The results go into the class's Product1
' fields (unit-linked) and Product2 fields (traditional) for later use. GetAnnualPremium is
' separate: it returns the premium that falls due in a given month of a given year.
Partial Public Class InstallmentBasedSolution
    Inherits Product

    ''' <summary>
    ''' Returns the modal premium only in months where a payment falls, counting months from 1.
    ''' Yearly pays in months 1, 13, 25 (Mod 12 = 1), and half-yearly pays in months 1, 7, 13. The
    ''' yearly and half-yearly checks are case-sensitive, while the monthly check ignores case.
    ''' Quarterly and any other frequency return 0.
    ''' </summary>
    Public Function GetAnnualPremium(ByVal strPremiumFrequency As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal intPPT As Integer, ByVal dblModalPremium As Double) As Double
        ' Once the year passes the premium payment term, nothing is due. For example, with intPPT
        ' 10, year 11 returns 0 whatever the month.
        If intYear > intPPT Then Return 0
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

    ''' <summary>
    ''' Builds the inputs for the traditional plan (ebiInput4) and the unit-linked plan
    ''' (ebiInputUlip) from the form, then stores premiums, taxes, totals and sums assured in
    ''' the fields. Any exception ends the method and is passed on to the caller; the fields assigned
    ''' after the failing step keep their earlier values.
    ''' </summary>
    Private Sub generateInput()
        Try
            EbiInput.FirstName = FirstName
            EbiInput.LastName = LastName
            ' Double.Parse throws on an empty or non-numeric box, and the Catch below passes that
            ' on. AnnualPremium set here is kept only when the frequency matches none of the
            ' branches further down.
            EbiInput.PremiumAmount = Double.Parse(txtAnnualPremium.Text)
            EbiInput.DeathBenefit = Double.Parse(txtModalPremium.Text) * 10
            EbiInput.Age = Age
            EbiInput.Term = Integer.Parse(cmbPolicyTerm.Text)
            EbiInput.AnnualPremium = Double.Parse(txtAnnualPremium.Text)
            EbiInput.SumAssured = Double.Parse(txtModalPremium.Text) * 10
            EbiInput.PremiumPaymentTerm = Convert.ToInt32(txtPPT.Text)
            EbiInput.PortfolioStrategy = 1
            EbiInput.ServiceTaxNotApplicable = ServiceTaxNotApplicable
            EbiInput.ModalPremium = Double.Parse(cmbPremiumAmount.Text)
            EbiInput.PremiumPaymentFrequencyDesc = cmbPaymentMode.Text
            ' Val reads leading digits and gives 0 for an empty box, so a blank fund share counts
            ' as 0%. Each entry is divided by 100, so 25 becomes 0.25.
            If RdbFundAllc.Checked = True Then
                ''FRD
                EbiInput.OpportunityPCT = Val(txtFRDRICH.Text) / 100
                EbiInput.MultiCapGrowthPCT = Val(txtFRDGrowth.Text) / 100
                EbiInput.BluechipPCT = Val(txtFRDMultiplier.Text) / 100
                EbiInput.MultiCapBalPCT = Val(txtFRDBalance.Text) / 100
                EbiInput.IncomePCT = Val(txtFRDProtecter.Text) / 100
                EbiInput.MoneyMarketPCT = Val(txtFRDPreserver.Text) / 100
                EbiInput.DynamicPEPCT = Val(txtFRDFlexiBal.Text) / 100
                EbiInput.MaximizerPCT = Val(txtFRDMaxV.Text) / 100
                EbiInput.HighNAVAPCT = 0
                EbiInput.HighNAVBPCT = 0
                EbiInput.HighNAVCPCT = 0
                EbiInput.RGF5PCT = Val(txtFRDRGFFund5.Text) / 100
                EbiInput.RGF10PCT = Val(txtFRDRGFFund10.Text) / 100
                EbiInput.OpportunityPCT2 = Val(txtFRDRICH2.Text) / 100
                EbiInput.MultiCapGrowthPCT2 = Val(txtFRDGrowth2.Text) / 100
                EbiInput.BluechipPCT2 = Val(txtFRDMultiplier2.Text) / 100
                EbiInput.MultiCapBalPCT2 = Val(txtFRDBalance2.Text) / 100
                EbiInput.IncomePCT2 = Val(txtFRDProtecter2.Text) / 100
                EbiInput.MoneyMarketPCT2 = Val(txtFRDPreserver2.Text) / 100
                EbiInput.DynamicPEPCT2 = Val(txtFRDFlexiBal2.Text) / 100
                EbiInput.MaximizerPCT2 = Val(txtFRDMaxV2.Text) / 100
            Else
                ' If neither option is checked, IncomePCT and MoneyMarketPCT are left as they
                ' were, and only the other shares are zeroed below.
                If RdbATPATS.Checked = True Then
                    ''ATP/ATS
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
                EbiInput.OpportunityPCT2 = 0
                EbiInput.MultiCapGrowthPCT2 = 0
                EbiInput.BluechipPCT2 = 0
                EbiInput.MultiCapBalPCT2 = 0
                EbiInput.IncomePCT2 = 0
                EbiInput.MoneyMarketPCT2 = 0
                EbiInput.DynamicPEPCT2 = 0
                EbiInput.MaximizerPCT2 = 0
            End If
            EbiInput.salesChannel = cmbSalesChannel.Text

            Dim strTerm As String = Nothing
            ' The frequency is upper-cased, so this match ignores case. strTerm names the column
            ' of the sum-assured table to read, and it stays Nothing if no branch matches.
            Dim strFreq As String = EbiInput.PremiumPaymentFrequencyDesc.ToUpper
            If strFreq = "ANNUAL" OrElse strFreq = "YEARLY" Then
                ebiInputUlip.PremiumAmount = EbiInput.ModalPremium
                ' Annualises the modal premium. For example, a monthly premium of 5000 gives 60000
                ' and frequency 12.
                EbiInput.AnnualPremium = EbiInput.ModalPremium
                EbiInput.PremiumPaymentFrequency = 1
                strTerm = "Yrate"
            ElseIf strFreq = "HALF-YEARLY" OrElse strFreq = "HALF YEARLY" Then
                ebiInputUlip.PremiumAmount = EbiInput.ModalPremium * 2
                EbiInput.AnnualPremium = EbiInput.ModalPremium * 2
                EbiInput.PremiumPaymentFrequency = 2
                strTerm = "Hrate"
            ElseIf strFreq = "QUARTERLY" Then
                ebiInputUlip.PremiumAmount = EbiInput.ModalPremium * 4
                EbiInput.AnnualPremium = EbiInput.ModalPremium * 4
                EbiInput.PremiumPaymentFrequency = 4
                strTerm = "Qrate"
            ElseIf strFreq = "MONTHLY-CASH/CHEQUE" OrElse strFreq = "MONTHLY" OrElse strFreq = "MONTHLY-ECS" OrElse strFreq = "MONTHLY-CC" OrElse _
                strFreq = "MONTHLY-PDC" OrElse strFreq = "MONTHLY-DD" OrElse _
                strFreq = "MONTHLY-CASH/CHQ" OrElse strFreq = "MONTHLY-CC/PDC/DD" OrElse strFreq = "MONTHLY-CASH" OrElse strFreq = "MONTHLY-CHEQUE" OrElse strFreq = "MONTHLY-CREDIT CARD" OrElse strFreq = "MONTHLY-DEMAND DRAFT" OrElse strFreq = "MONTHLY-DIRECT DEBIT" Then
                ebiInputUlip.PremiumAmount = EbiInput.ModalPremium * 12
                EbiInput.AnnualPremium = EbiInput.ModalPremium * 12
                EbiInput.PremiumPaymentFrequency = 12
                strTerm = "Mrate"
            End If
            EbiInput.FirstName = FirstName
            EbiInput.Gender = Gender
            EbiInput.DateOfBirth = DateOfBirth
            ' Type 1 applies up to 120000 yearly, 60000 half-yearly or 10000 monthly, and type 2
            ' applies above those limits. For example, 100000 yearly gives type 1 and 150000 gives
            ' type 2. Quarterly always gives type 2 because no branch tests frequency 4.
            If EbiInput.ModalPremium <= 120000 And EbiInput.PremiumPaymentFrequency = 1 Then
                EbiInput.PensionType = 1
            ElseIf EbiInput.ModalPremium <= 60000 And EbiInput.PremiumPaymentFrequency = 2 Then
                EbiInput.PensionType = 1
            ElseIf EbiInput.ModalPremium <= 10000 And EbiInput.PremiumPaymentFrequency = 12 Then
                EbiInput.PensionType = 1
            Else
                EbiInput.PensionType = 2
            End If
            Dim intGender As Short
            ' Only "male", in any case, maps to 0. Every other value maps to 1.
            If EbiInput.Gender.ToLower = "male" Then
                intGender = 0
            Else
                intGender = 1
            End If

            Dim dsSA As New DataSet, dblSumAssured1 As Double
            dsSA = dbUtility.fillDataset("IBSolSAtable", "")
            Dim dt As DataTable = dsSA.Tables(0)
            ' Builds a filter such as "AGE=30 AND Gender =1 AND Type =1" and reads the strTerm
            ' column of the first matching row. If no row matches, the index fails and the
            ' exception reaches the caller.
            dblSumAssured1 = dt.Select("AGE=" & EbiInput.Age & " AND Gender =" & intGender & " AND Type =" & EbiInput.PensionType)(0)(strTerm)
            ebiInput4.ProductCode = "T38"
            ebiInput4.ProductName = "iCareII"
            ebiInput4.salesChannel = EbiInput.salesChannel
            ebiInput4.Age = EbiInput.Age
            ebiInput4.DeathBenefit = dblSumAssured1
            ebiInput4.FirstName = EbiInput.FirstName
            ebiInput4.LastName = EbiInput.LastName
            ebiInput4.ModeOfIncome = EbiInput.PremiumPaymentFrequencyDesc
            ebiInput4.PremiumPaymentFrequency = EbiInput.PremiumPaymentFrequency
            ebiInput4.PremiumPaymentFrequencyDesc = EbiInput.PremiumPaymentFrequencyDesc
            ebiInput4.Term = EbiInput.Term
            ebiInput4.PremiumPaymentTerm = ebiInput4.Term
            ebiInput4.ServiceTaxNotApplicable = EbiInput.ServiceTaxNotApplicable
            ebiInput4.Gender = EbiInput.Gender
            ebiInput4.PremiumOption = "I"
            ebiInput4.PremiumPayOption = "Regular Pay"
            ebiInput4.IsStaff = Staff
            ebiInput4.PayType = "R"
            ' ebiOutput supplies the base premium, the annual premium with tax, and the taxes that
            ' the unit-linked split and the totals below depend on, so this call must come first.
            ebiOutput = getIcareIIData(ebiInput4)
            ebiInput4.salesChannel = EbiInput.salesChannel
            ' The multiple is 7 for ages 55 to 60 inclusive, and 10 otherwise.
            If EbiInput.Age >= 55 And EbiInput.Age <= 60 Then
                EbiInput.saMultiple = 7
            Else
                EbiInput.saMultiple = 10
            End If

            ''Wealthbuilder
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
            ebiInputUlip.salesChannel = EbiInput.salesChannel
            If ebiInputUlip.Age >= 55 And ebiInputUlip.Age <= 60 Then
                ebiInputUlip.saMultiple = 7
            Else
                ebiInputUlip.saMultiple = 10
            End If

            ' The unit-linked plan receives the remainder of the premium. For example, a modal
            ' premium of 10000 with a traditional base premium of 3000 leaves 7000.
            ebiInputUlip.ModalPremium = EbiInput.ModalPremium - ebiOutput.BasePremium_US
            ebiInputUlip.AnnualPremium = ebiInputUlip.PremiumAmount - ebiOutput.AnnualPremiumWithTax
            ebiInputUlip.PremiumAmount = ebiInputUlip.AnnualPremium

            ' The sum assured is the larger of 10 times the annual premium and a share of premium
            ' times term. With PremiumAmount 84000 and term 25, under age 45 it is max(840000,
            ' 1050000) = 1050000. From age 45 it is max(840000, 525000) = 840000.
            If EbiInput.Age >= 0 And EbiInput.Age < 45 Then
                ebiInputUlip.DeathBenefit = Math.Max(ebiInputUlip.PremiumAmount * 10, ebiInputUlip.PremiumAmount * 0.5 * ebiInputUlip.Term)
            Else
                ebiInputUlip.DeathBenefit = Math.Max(ebiInputUlip.PremiumAmount * 10, ebiInputUlip.PremiumAmount * 0.25 * ebiInputUlip.Term)
            End If
            ebiInputUlip.DeathBenefit = Math.Round(ebiInputUlip.DeathBenefit)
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
            ' Convert.ToInt32 rounds to the nearest whole number, with halves going to the even
            ' value, so 2.5 becomes 2.
            If EbiInput.ServiceTaxNotApplicable Then
                dblServiceTax1 = 0
                dblServiceTax2 = 0
                dblEduCess1 = 0
                dblEduCess2 = 0
            Else
                dblServiceTax1 = Convert.ToInt32(dblProduct1Premium * 0)
                dblServiceTax2 = Convert.ToInt32(ebiOutput.ServiceTax_US)
                dblEduCess1 = Convert.ToInt32(dblServiceTax1 * 0)
                dblEduCess2 = Convert.ToInt32(ebiOutput.EducationCess_US)
            End If
            dblTotalTax1 = dblServiceTax1 + dblEduCess1
            dblTotalTax2 = dblServiceTax2 + dblEduCess2

            ' Monthly modes that mention ecs, direct, debit or dd double the total, as if two
            ' instalments were collected. For example, "MONTHLY-CC/PDC/DD" matches through "dd",
            ' and a premium of 5000 with no tax gives 10000. "MONTHLY-CASH" keeps the single
            ' amount.
            If strModeOfPayment.ToLower.Contains("monthly") And (strModeOfPayment.ToLower.Contains("ecs") Or strModeOfPayment.ToLower.Contains("direct") Or strModeOfPayment.ToLower.Contains("debit") Or strModeOfPayment.ToLower.Contains("dd")) Then
                dblProduct1TotalPremium = (dblProduct1Premium + dblTotalTax1) * 2
                dblProduct2TotalPremium = (dblProduct2Premium + dblTotalTax2) * 2
            Else
                dblProduct1TotalPremium = dblProduct1Premium + dblTotalTax1
                dblProduct2TotalPremium = dblProduct2Premium + dblTotalTax2
            End If
            dblProduct1SumAssured = ebiInputUlip.DeathBenefit
            dblProduct2SumAssured = ebiInput4.DeathBenefit
            saMult = EbiInput.saMultiple
        Catch ex As Exception
            Throw
        End Try

    End Sub

End Class
