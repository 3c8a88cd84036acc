' Builds the benefit-illustration table for this product from the proposal form. EBI_Generate
' copies form values into the shared EbiInput object and chooses the fund split, either typed in
' or set by age. It then builds per-year top-up arrays, empties table ELII, and runs
' ULIPCalculation.generateEBIULIP once. For each policy year it inserts two rows through objDB,
' reusing slot 0 of sarrdbsql: one from the _Scene1 results tagged 8 and '1', then one from the
' _Scene2 results tagged 4 and '2'. EbiInput must be filled before the calculation runs, and ELII
' must be cleared before the inserts.
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Drawing.Color
Imports CrystalDecisions.Shared
Imports LAProducts.CrystalReportHelper

Partial Public Class EliteLifeII
    Inherits Product
    
#Region " Generate EBI related Tables "
    ''' <summary>
    ''' Double.Parse, Integer.Parse and Convert throw on blank or non-numeric premium, sum assured,
    ''' term or PPT boxes; because those reads come before the delete, such a failure leaves the
    ''' previous ELII rows in place.
    ''' </summary>
    Public Overrides Sub EBI_Generate()

        InsertProdToCombo()
        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        EbiInput.PremiumAmount = Double.Parse(txtPODAnnualPremium.Text)
        EbiInput.DeathBenefit = Double.Parse(txtPODSumAssured.Text)
        EbiInput.Age = Age
        EbiInput.DateOfBirth = DateOfBirth
        ' Term sizes the top-up arrays and the output loop, so it sets how many years are
        ' illustrated; a term of 0 gives empty arrays and no inserted rows.
        EbiInput.Term = Integer.Parse(cmbTerm.Text)
        iAutomaticCoverC2_PINSUP = 0
        EbiInput.PremiumPaymentTerm = Convert.ToInt32(txtPODPPT.Text)
        EbiInput.ModalPremium = Double.Parse(txtPODModalPremium.Text)
        EbiInput.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text
        EbiInput.AnnualPremium = Convert.ToDouble(txtPODAnnualPremium.Text)

        ' The ToUpper comparison makes "Fixed" and "FIXED" alike. For a fixed portfolio each fund
        ' share is read from its box and turned into a fraction, e.g. "40" becomes 0.4; Val gives
        ' 0 for a blank or non-numeric box, so an empty box means 0% rather than an error.
        If cmbPortfolio.Text.ToUpper = "FIXED" Then

            EbiInput.OpportunityPCT = Val(txtFRDRICH.Text) / 100
            EbiInput.MultiCapGrowthPCT = Val(txtFRDGrowth.Text) / 100
            EbiInput.BluechipPCT = Val(txtFRDMultiplier.Text) / 100
            EbiInput.MultiCapBalPCT = Val(txtFRDBalance.Text) / 100
            EbiInput.IncomePCT = Val(txtFRDProtecter.Text) / 100
            EbiInput.MoneyMarketPCT = Val(txtFRDPreserver.Text) / 100
            EbiInput.DynamicPEPCT = 0 / 100
            EbiInput.MaximizerPCT = Val(txtFRDMaxV.Text) / 100
        Else
            ' Any other portfolio gets an age-based split between the growth and income funds
            ' only, in ten-year bands whose two shares always add to 100%. For example, Age 40
            ' falls in the 36–45 band, giving 65/35. The boxes are rewritten so the form shows the
            ' split used, and the other fund shares keep whatever values EbiInput already held.
            ' The bands cover every integer age: negative ages fall in the first band.
            If Age < 26 Then
                txtFRDGrowth.Text = 85
                txtFRDProtecter.Text = 15
                EbiInput.MultiCapGrowthPCT = 0.85
                EbiInput.IncomePCT = 0.15
            ElseIf Age >= 26 And Age < 36 Then
                txtFRDGrowth.Text = 75
                txtFRDProtecter.Text = 25
                EbiInput.MultiCapGrowthPCT = 0.75
                EbiInput.IncomePCT = 0.25
            ElseIf Age >= 36 And Age < 46 Then
                txtFRDGrowth.Text = 65
                txtFRDProtecter.Text = 35
                EbiInput.MultiCapGrowthPCT = 0.65
                EbiInput.IncomePCT = 0.35
            ElseIf Age >= 46 And Age < 56 Then
                txtFRDGrowth.Text = 55
                txtFRDProtecter.Text = 45
                EbiInput.MultiCapGrowthPCT = 0.55
                EbiInput.IncomePCT = 0.45
            ElseIf Age >= 56 And Age < 66 Then
                txtFRDGrowth.Text = 45
                txtFRDProtecter.Text = 55
                EbiInput.MultiCapGrowthPCT = 0.45
                EbiInput.IncomePCT = 0.55
            ElseIf Age >= 66 Then
                txtFRDGrowth.Text = 35
                txtFRDProtecter.Text = 65
                EbiInput.MultiCapGrowthPCT = 0.35
                EbiInput.IncomePCT = 0.65
            End If
        End If
        EbiInput.PortfolioStrategy = cmbPortfolio.Text
        EbiInput.salesChannel = cmbSalesChannel.Text
        EbiInput.AnnualPremium = Convert.ToDouble(txtPODAnnualPremium.Text)
        EbiInput.PremiumOption = CmbPPo.Text
        EbiInput.ServiceTaxNotApplicable = False
        EbiInput.SumAssured = Double.Parse(txtPODSumAssured.Text)
        ' A blank rider box means no rider sum assured (0); text that is not a number still
        ' throws.
        EbiInput.ADBRSumAssured = If(txtFRDRiderSA3.Text = "", 0, Convert.ToDouble(txtFRDRiderSA3.Text))
        EbiInput.IBRSumAssured = If(txtIncomeSArider.Text = "", 0, Convert.ToDouble(txtIncomeSArider.Text))
        EbiInput.ServiceTaxNotApplicable = NoServiceTax

        EbiInput.salesChannel = cmbSalesChannel.Text

        ' Only a gender of "MALE", in any letter case, gets GenderID 1 and the "Mr." prefix. Every
        ' other value, including an empty one, gets 2 and "Ms.". The prefixed first name is what
        ' goes into the name columns of every inserted row.
        Select Case UCase(Gender)
            Case "MALE"
                EbiInput.GenderID = 1
                EbiInput.FirstName = "Mr." & FirstName
            Case Else
                EbiInput.GenderID = 2
                EbiInput.FirstName = "Ms." & FirstName
        End Select
        EbiInput.Gender = Gender

        'to calculate topup amount and topup su based on the number of years d customer is living
        Dim arrTopUpPMT(EbiInput.Term - 1) As Double
        Dim arrTopUpSA(EbiInput.Term - 1) As Double
        ' The arrays are zero-based but the top-up functions take a one-based policy year, so
        ' element i holds year i+1; e.g. arrTopUpPMT(0) is TheTopUpAmount(1).
        For i As Integer = 0 To EbiInput.Term - 1
            arrTopUpPMT(i) = TheTopUpAmount(i + 1)
            arrTopUpSA(i) = TheTopUpSumAssured(i + 1)
        Next

        ' Emptying ELII first means the table holds only the current illustration, so the report
        ' never mixes rows from an earlier run.
        sarrdbsql(0) = "Delete * from ELII"
        objDB.ExecuteNonSql(sarrdbsql)

        Dim objULIPCalculation As New ULIPCalculation
        Dim ULIPOutputParametersData(EbiInput.Term - 1) As TraditionalOutputParameters
        ' The returned array replaces the one just declared; the loop below reads indexes 0 to
        ' Term-1, so the result needs at least Term entries.
        ULIPOutputParametersData = objULIPCalculation.generateEBIULIP("EL2", EbiInput, 8, 4, arrTopUpPMT, arrTopUpSA)

        Dim strPPTREGSGL As String
        ' A premium payment term of exactly 5 is labelled "Yearly"; any other term is labelled
        ' "Single Pay".
        If EbiInput.PremiumPaymentTerm = 5 Then
            strPPTREGSGL = "Yearly"
        Else
            strPPTREGSGL = "Single Pay"
        End If


        ' Two rows are written per year, scenario 1 then scenario 2, so a 10-year term leaves 20
        ' rows in ELII.
        For intIndex As Integer = 0 To EbiInput.Term - 1
            sarrdbsql(0) = ""
            '********** first row **************
            sarrdbsql(0) = "Insert into ELII"
            ' The insert has no column list, so the values must follow ELII's column order
            ' exactly; numeric results are written as quoted text.
            sarrdbsql(0) += " values('" & ULIPOutputParametersData(intIndex).amtAvailableForInvestment_Scene1 & _
                            "','" & ULIPOutputParametersData(intIndex).mortalityCharge_Scene1 & _
                            "','" & ULIPOutputParametersData(intIndex).serviceTaxYearly_Scene1 & _
                            "','" & ULIPOutputParametersData(intIndex).polAdminChargeYearly_Scene1 & _
                            "','" & ULIPOutputParametersData(intIndex).otherCharges_Scene1 & "',"

            sarrdbsql(0) += " '" & ULIPOutputParametersData(intIndex).totalFMCYearly_Scene1 & _
                            "','" & ULIPOutputParametersData(intIndex).totalGCYearly_Scene1 & _
                            "','" & ULIPOutputParametersData(intIndex).loyaltyAdditionYearly_Scene1 & _
                             "','" & ULIPOutputParametersData(intIndex).wealthBoosterYearly_Scene1 & "',"

            sarrdbsql(0) += " '" & ULIPOutputParametersData(intIndex).fundAtEnd_Scene1 & _
                            "','" & ULIPOutputParametersData(intIndex).surrenderValue_Scene1 & _
                            "','" & ULIPOutputParametersData(intIndex).deathBenefit_Scene1 & "'," & _
                             ULIPOutputParametersData(intIndex).commisionBrokerage_Scene1 & ","

            sarrdbsql(0) += "'" & ULIPOutputParametersData(intIndex).fundBeforeFMC_Scene1 & "',"

            ' annualIRR10 is always taken from the final year's entry (index Term-1), so every
            ' row, in both scenarios, carries the same end-of-term value.
            sarrdbsql(0) += " '" & ULIPOutputParametersData(intIndex).annualisedPremium_Scene1 & _
                              "',' " & ULIPOutputParametersData(EbiInput.Term - 1).annualIRR10 & "','0','0','" & _
                              EbiInput.MultiCapGrowthPCT * 100 & "','0',"
            ' Fund shares are stored back as percentages, e.g. 0.65 becomes 65. The second set
            ' below (the ...PCT2 values) is written as held, without scaling.
            sarrdbsql(0) += " '" & EbiInput.BluechipPCT * 100 & "','" & _
                                 EbiInput.OpportunityPCT * 100 & "','" & _
                                 EbiInput.MaximizerPCT * 100 & "','" & _
                                 EbiInput.MultiCapBalPCT * 100 & "','" & _
                                 EbiInput.IncomePCT * 100 & "','" & _
                                 EbiInput.MoneyMarketPCT * 100 & "','0','0','0','"

            sarrdbsql(0) += "0','0','0','0',"
            sarrdbsql(0) += " '" & EbiInput.MultiCapGrowthPCT2 & _
                               "','0','" & EbiInput.BluechipPCT2 & "','" & _
                                 EbiInput.OpportunityPCT2 & "','" & _
                                 EbiInput.MaximizerPCT2 & "','" & _
                                 EbiInput.MultiCapBalPCT2 & "','" & _
                                 EbiInput.IncomePCT2 & "','" & _
                                 EbiInput.MoneyMarketPCT2 & "',0,0,0,0,0,"

            ' Text fields double any single quote so that names or options containing an
            ' apostrophe do not end the SQL literal early; numeric fields are inserted as they
            ' convert.
            sarrdbsql(0) += "' " & EbiInput.ADBRSumAssured & "','" & _
                           EbiInput.IBRSumAssured & "','" & _
                           EbiInput.ADBRTerm & "','" & _
                           EbiInput.IBRTerm & "','" & _
                           Replace(EbiInput.salesChannel, "'", "''") & "',"

            sarrdbsql(0) += "' " & Replace(EbiInput.PortfolioStrategy, "'", "''") & "','" & _
                            EbiInput.AnnualPremium & "','" & _
                            EbiInput.ModalPremium & "' ,'" & _
                            Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "',"

            sarrdbsql(0) += "' " & EbiInput.Term & "','" & _
                             EbiInput.PremiumPaymentTerm & "','" & _
                             EbiInput.SumAssured & "','0',"

            sarrdbsql(0) += "' " & Replace(EbiInput.Gender, "'", "''") & "','" & _
                           EbiInput.Age & "','" & _
                           Replace(EbiInput.FirstName, "'", "''") & "','" & _
                           Replace(EbiInput.LastName, "'", "''") & "',"

            ' When service tax is marked not applicable the rate column is 0, otherwise
            ' serviceTaxRate; IIf evaluates both branches either way.
            sarrdbsql(0) += "' " & IIf(EbiInput.ServiceTaxNotApplicable, 0, serviceTaxRate) & "','" & _
                              Replace(txtPODTotalFirstpremium.Text, "'", "''") & "','" & Replace(EbiInput.PremiumOption, "'", "''") & "'," & _
                              NoServiceTax & "," & _
                               ""

            ' The row ends with the policy year, the scenario value 8 also passed to
            ' generateEBIULIP, the full name, scenario marker '1' and that year's premium
            ' allocation charge.
            sarrdbsql(0) += "' " & CInt(ULIPOutputParametersData(intIndex).Year) & "','" & 8 & "','" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','1','" & _
            ULIPOutputParametersData(intIndex).premiumAllocationCharge_Scene1 & "')"

            objDB.ExecuteNonSql(sarrdbsql)

            ' The second row repeats the first row's column layout using the _Scene2 results, so
            ' any column added to or removed from ELII must be changed in both statements.
            sarrdbsql(0) = ""
            sarrdbsql(0) = "Insert into ELII"
            sarrdbsql(0) += " values('" & ULIPOutputParametersData(intIndex).amtAvailableForInvestment_Scene2 & _
                            "','" & ULIPOutputParametersData(intIndex).mortalityCharge_Scene2 & _
                            "','" & ULIPOutputParametersData(intIndex).serviceTaxYearly_Scene2 & _
                            "','" & ULIPOutputParametersData(intIndex).polAdminChargeYearly_Scene2 & _
                            "','" & ULIPOutputParametersData(intIndex).otherCharges_Scene2 & "',"

            sarrdbsql(0) += " '" & ULIPOutputParametersData(intIndex).totalFMCYearly_Scene2 & _
                            "','" & ULIPOutputParametersData(intIndex).totalGCYearly_Scene2 & _
                            "','" & ULIPOutputParametersData(intIndex).loyaltyAdditionYearly_Scene2 & _
                             "','" & ULIPOutputParametersData(intIndex).wealthBoosterYearly_Scene2 & "',"

            sarrdbsql(0) += " '" & ULIPOutputParametersData(intIndex).fundAtEnd_Scene2 & _
                            "','" & ULIPOutputParametersData(intIndex).surrenderValue_Scene2 & _
                            "','" & ULIPOutputParametersData(intIndex).deathBenefit_Scene2 & "'," & _
                             ULIPOutputParametersData(intIndex).commisionBrokerage_Scene2 & ","

            sarrdbsql(0) += "'" & ULIPOutputParametersData(intIndex).fundBeforeFMC_Scene2 & "',"

            sarrdbsql(0) += " '" & ULIPOutputParametersData(intIndex).annualisedPremium_Scene2 & _
                              "',' " & ULIPOutputParametersData(EbiInput.Term - 1).annualIRR10 & "','0','0','" & _
                              EbiInput.MultiCapGrowthPCT * 100 & "','0',"

            sarrdbsql(0) += " '" & EbiInput.BluechipPCT * 100 & "','" & _
                                 EbiInput.OpportunityPCT * 100 & "','" & _
                                 EbiInput.MaximizerPCT * 100 & "','" & _
                                 EbiInput.MultiCapBalPCT * 100 & "','" & _
                                 EbiInput.IncomePCT * 100 & "','" & _
                                 EbiInput.MoneyMarketPCT * 100 & "','0','0','0','"

            sarrdbsql(0) += "0','0','0','0',"

            sarrdbsql(0) += " '" & EbiInput.MultiCapGrowthPCT2 & _
                                "','0','" & EbiInput.BluechipPCT2 & "','" & _
                                 EbiInput.OpportunityPCT2 & "','" & _
                                 EbiInput.MaximizerPCT2 & "','" & _
                                 EbiInput.MultiCapBalPCT2 & "','" & _
                                 EbiInput.IncomePCT2 & "','" & _
                                 EbiInput.MoneyMarketPCT2 & "',0,0,0,0,0,"

            sarrdbsql(0) += "' " & EbiInput.ADBRSumAssured & "','" & _
                           EbiInput.IBRSumAssured & "','" & _
                           EbiInput.ADBRTerm & "','" & _
                           EbiInput.IBRTerm & "','" & _
                           Replace(EbiInput.salesChannel, "'", "''") & "',"

            sarrdbsql(0) += "' " & Replace(EbiInput.PortfolioStrategy, "'", "''") & "','" & _
                            EbiInput.AnnualPremium & "','" & _
                            EbiInput.ModalPremium & "' ,'" & _
                            Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "',"

            sarrdbsql(0) += "' " & EbiInput.Term & "','" & _
                             EbiInput.PremiumPaymentTerm & "','" & _
                             EbiInput.SumAssured & "','0',"

            sarrdbsql(0) += "' " & Replace(EbiInput.Gender, "'", "''") & "','" & _
                           EbiInput.Age & "','" & _
                           Replace(EbiInput.FirstName, "'", "''") & "','" & _
                           Replace(EbiInput.LastName, "'", "''") & "',"

            sarrdbsql(0) += "' " & IIf(EbiInput.ServiceTaxNotApplicable, 0, serviceTaxRate) & "','" & _
                              Replace(txtPODTotalFirstpremium.Text, "'", "''") & "','" & Replace(EbiInput.PremiumOption, "'", "''") & "'," & _
                              NoServiceTax & "," & _
                               ""

            ' This row is tagged with 4, the second value given to generateEBIULIP, and scenario
            ' marker '2', which tell it apart from the first row of the same year.
            sarrdbsql(0) += "' " & CInt(ULIPOutputParametersData(intIndex).Year) & "','" & 4 & "','" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','2','" & _
            ULIPOutputParametersData(intIndex).premiumAllocationCharge_Scene2 & "')"

            objDB.ExecuteNonSql(sarrdbsql)
        Next intIndex
    End Sub
#End Region   

End Class
