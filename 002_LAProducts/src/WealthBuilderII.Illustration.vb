' Builds a yearly benefit illustration for a WealthBuilderII policy and stores it in the WBII
' table. EBI_Generate copies policy, insured-person and rider values from the form controls into
' the shared EbiInput object. It then picks a fund split, either from user-entered percentages or
' from the insured's age band, and gathers per-year top-ups. It passes all of this to
' ULIPCalculation.generateEBIULIP. It empties WBII and inserts two rows per policy year, one for
' each scenario returned by the calculation, through objDB using the shared sarrdbsql array.
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class WealthBuilderII
    Inherits Product

    Public Overrides Sub EBI_Generate()
        Dim arrOutputValues() As TraditionalOutputParameters
        Dim arrTopUpAmount() As Double
        Dim arrTopUpSumAssured() As Double
        Dim i, iCount As Integer
        Dim oWB As ULIPCalculation

        InsertProdToCombo()
        ' Term comes from the combo's selected item. ReDim Output(iTerm_WB) gives Output Term+1
        ' slots, indexed 0 to Term.
        iTerm_WB = CShort(Integer.Parse(cmbTerm.SelectedItem))
        ReDim Output(iTerm_WB)
        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        ' Double.Parse throws on empty or non-numeric premium or sum assured text, whereas the
        ' fund boxes below use Val, which yields 0 for such text.
        EbiInput.PremiumAmount = Double.Parse(txtPODAnnualPremium.Text)
        EbiInput.DeathBenefit = Double.Parse(txtPODSumAssured.Text)
        EbiInput.Age = Age
        EbiInput.DateOfBirth = DateOfBirth
        EbiInput.Term = Integer.Parse(cmbTerm.SelectedItem)
        iAutomaticCoverC2_WB = 0
        EbiInput.PremiumPaymentTerm = Convert.ToInt32(txtPODPPT.Text)
        ' Maps the option text case-insensitively: "ONE PAY" becomes "One Pay" and "REGULAR PAY"
        ' becomes "Regular Pay". Any other text, including empty, becomes "Limited Pay".
        EbiInput.PremiumOption = IIf(CmbPPo.Text.ToUpper = "ONE PAY", "One Pay", IIf(CmbPPo.Text.ToUpper = "REGULAR PAY", "Regular Pay", "Limited Pay"))
        EbiInput.ServiceTaxNotApplicable = ServiceTaxNotApplicable
        EbiInput.ModalPremium = Double.Parse(txtPODModalPremium.Text)
        EbiInput.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text

        'Fund Allocation
        'code start
        If cmbPortfolio.Text.ToUpper = "FIXED" Then
            ' For the FIXED strategy the user's fund percentages become fractions, so 40 becomes
            ' 0.4. Every second-set (PCT2) fund is forced to 0.
            EbiInput.OpportunityPCT = Convert.ToDouble(Val(txtFRDRICH.Text)) / 100
            EbiInput.MultiCapGrowthPCT = Convert.ToDouble(Val(txtFRDGrowth.Text)) / 100
            EbiInput.BluechipPCT = Convert.ToDouble(Val(txtFRDMultiplier.Text)) / 100
            EbiInput.MultiCapBalPCT = Convert.ToDouble(Val(txtFRDBalance.Text)) / 100
            EbiInput.IncomePCT = Convert.ToDouble(Val(txtFRDProtecter.Text)) / 100
            EbiInput.MoneyMarketPCT = Convert.ToDouble(Val(txtFRDPreserver.Text)) / 100
            EbiInput.DynamicPEPCT = 0.0
            EbiInput.MaximizerPCT = Convert.ToDouble(Val(txtMaximiserV.Text)) / 100
            EbiInput.HighNAVBPCT = 0.0
            EbiInput.RGF5PCT = 0.0
            EbiInput.RGF10PCT = 0.0
            EbiInput.OpportunityPCT2 = 0.0
            EbiInput.MultiCapGrowthPCT2 = 0.0
            EbiInput.BluechipPCT2 = 0.0
            EbiInput.MultiCapBalPCT2 = 0.0
            EbiInput.IncomePCT2 = 0.0
            EbiInput.MoneyMarketPCT2 = 0.0
            EbiInput.DynamicPEPCT2 = 0.0
            EbiInput.MaximizerPCT2 = 0.0
        ElseIf Age < 26 Then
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
        EbiInput.PortfolioStrategy = cmbPortfolio.Text
        'code end

        EbiInput.AnnualPremium = Convert.ToDouble(txtPODAnnualPremium.Text)
        EbiInput.salesChannel = cmbSalesChannel.Text
        EbiInput.SumAssured = Convert.ToDouble(txtPODSumAssured.Text)
        EbiInput.ADBRSumAssured = Convert.ToDouble(txtFRDRiderSA3.Text)
        EbiInput.IBRSumAssured = Convert.ToDouble(txtIncomeSArider.Text)
        ' Replaces the value assigned from ServiceTaxNotApplicable earlier, so the service-tax
        ' column in the rows follows NoServiceTax.
        EbiInput.ServiceTaxNotApplicable = NoServiceTax
        ' Any gender other than "MALE" in any case gets ID 2. The title is prefixed with no space,
        ' so FirstName becomes "Mr." or "Ms." followed directly by the name. Every name column
        ' written below carries this prefix.
        If UCase(Gender) = "MALE" Then
            EbiInput.GenderID = 1
            EbiInput.FirstName = "Mr." & FirstName
        Else
            EbiInput.GenderID = 2
            EbiInput.FirstName = "Ms." & FirstName
        End If
        EbiInput.Gender = Gender
        ' The top-up sources are read 1-based while these arrays are 0-based with Term slots. With
        ' Term 10, arrTopUpAmount(0) receives TheTopUpAmount(1) and arrTopUpAmount(9) receives
        ' TheTopUpAmount(10).
        ReDim arrTopUpAmount(EbiInput.Term - 1)
        ReDim arrTopUpSumAssured(EbiInput.Term - 1)
        For iCount = 0 To EbiInput.Term - 1
            arrTopUpAmount(iCount) = TheTopUpAmount(iCount + 1)
            arrTopUpSumAssured(iCount) = TheTopUpSumAssured(iCount + 1)
        Next
        ' Clears WBII before inserting, so the table holds only the current illustration. Without
        ' this, rows from an earlier run would mix with the new ones.
        sarrdbsql(0) = "Delete * from WBII"
        objDB.ExecuteNonSql(sarrdbsql)
        oWB = New LAProducts.ULIPCalculation
        ReDim arrOutputValues(EbiInput.Term - 1)

        ' The calculation returns one TraditionalOutputParameters per policy year, read below at
        ' indexes 0 to Term-1. The 8 passed here is also written into each scenario-1 row, and the
        ' 4 into each scenario-2 row.
        arrOutputValues = oWB.generateEBIULIP("WB2", EbiInput, 8, 4, arrTopUpAmount, arrTopUpSumAssured)
        Dim sPremPayingMode As String
        If EbiInput.PremiumPaymentTerm = 5 Then
            sPremPayingMode = "Yearly"
        Else
            sPremPayingMode = "Single Pay"
        End If
        ' Each year writes a scenario-1 row and then a scenario-2 row. Each INSERT has no column
        ' list, so the concatenated values must stay in WBII's column order. Adding or dropping
        ' one value shifts every later column, and both scenario blocks must change together.
        For i = 0 To EbiInput.Term - 1

            sarrdbsql(0) = ""
            sarrdbsql(0) = "Insert into WBII" 'WBII-Scenario - 1

            ' Most values are wrapped in single quotes as text literals. Commission brokerage is
            ' written unquoted.
            sarrdbsql(0) += " values('" & arrOutputValues(i).amtAvailableForInvestment_Scene1 & "','" & arrOutputValues(i).mortalityCharge_Scene1 & "','" & arrOutputValues(i).serviceTaxYearly_Scene1 & "','" & arrOutputValues(i).polAdminChargeYearly_Scene1 & "','" & arrOutputValues(i).otherCharges_Scene1 & "',"
            'amtAvailableForInvestment_Scene1  - ucMortalityCharge - serviceTaxYearly - polAdminChargeYearly - otherCharges,

            sarrdbsql(0) += " '" & arrOutputValues(i).totalFMCYearly_Scene1 & "','" & arrOutputValues(i).totalGCYearly_Scene1 & "','" & arrOutputValues(i).loyaltyAdditionYearly_Scene1 & "','" & arrOutputValues(i).wealthBoosterYearly_Scene1 & "',"
            'totalFMCYearly_Scene1 - totalGCYearly_Scene1 - loyaltyAdditionYearly_Scene1 - wealthBoosterYearly_Scene1,

            sarrdbsql(0) += " '" & arrOutputValues(i).fundAtEnd_Scene1 & "','" & arrOutputValues(i).surrenderValue_Scene1 & "','" & arrOutputValues(i).deathBenefit_Scene1 & "'," & arrOutputValues(i).commisionBrokerage_Scene1 & ","
            'fundAtEnd_Scene1 - surrenderValue_Scene1 - deathBenefit_Scene1, commisionBrokerage_Scene1,

            sarrdbsql(0) += "'" & arrOutputValues(i).fundBeforeFMC_Scene1 & "',"
            ' annualIRR10 is always taken from the last year's element, so every row for the
            ' policy carries the final-year figure. Fund fractions are scaled back to percentages,
            ' so 0.65 is written as 65.
            sarrdbsql(0) += " '" & arrOutputValues(i).annualisedPremium_Scene1 & "',' " & arrOutputValues(EbiInput.Term - 1).annualIRR10 & "','0','0','" & EbiInput.MultiCapGrowthPCT * 100 & "','0',"
            'annualisedPremium_Scene1 - annualIRR10

            sarrdbsql(0) += " '" & EbiInput.BluechipPCT * 100 & "','" & EbiInput.OpportunityPCT * 100 & "','" & EbiInput.MaximizerPCT * 100 & "','" & EbiInput.MultiCapBalPCT * 100 & "','" & EbiInput.IncomePCT * 100 & "','" & EbiInput.MoneyMarketPCT * 100 & "','0','0','0','"
            sarrdbsql(0) += "0','0','0','0',"
            ' The second-set fund values are written as fractions without the *100 scaling,
            ' followed by five unquoted zeros.
            sarrdbsql(0) += " '" & EbiInput.MultiCapGrowthPCT2 & "','0','" & EbiInput.BluechipPCT2 & "','" & EbiInput.OpportunityPCT2 & "','" & EbiInput.MaximizerPCT2 & "','" & EbiInput.MultiCapBalPCT2 & "','" & EbiInput.IncomePCT2 & "','" & EbiInput.MoneyMarketPCT2 & "',0,0,0,0,0,"
            ' Doubling single quotes in free-text fields keeps an apostrophe from ending the SQL
            ' literal. ADBRTerm and IBRTerm are written as EbiInput already holds them; this
            ' method does not assign them.
            sarrdbsql(0) += "' " & EbiInput.ADBRSumAssured & "','" & EbiInput.IBRSumAssured & "','" & EbiInput.ADBRTerm & "','" & EbiInput.IBRTerm & "','" & Replace(EbiInput.salesChannel, "'", "''") & "',"

            ' For One Pay the payment-mode column takes txtPPo's text. Otherwise it takes the
            ' payment-frequency combo's text.
            sarrdbsql(0) += "' " & Replace(EbiInput.PortfolioStrategy, "'", "''") & "','" & EbiInput.AnnualPremium & "','" & EbiInput.ModalPremium & "' ,'" & Replace(CStr(IIf(CmbPPo.Text.ToUpper = "ONE PAY", txtPPo.Text, cmbPODPaymentMode.Text)), "'", "''") & "',"
            'PortfolioStrategy - Premium Amount, - PPT

            sarrdbsql(0) += "' " & EbiInput.Term & "','" & EbiInput.PremiumPaymentTerm & "','" & EbiInput.SumAssured & "','0',"

            ' The Title column receives the prefixed first name built earlier, not a separate
            ' title.
            sarrdbsql(0) += "' " & Replace(EbiInput.Gender, "'", "''") & "','" & EbiInput.Age & "','" & Replace(EbiInput.FirstName, "'", "''") & "','" & Replace(EbiInput.LastName, "'", "''") & "',"
            'Gender - Age - Title - LastName
            sarrdbsql(0) += "' " & IIf(EbiInput.ServiceTaxNotApplicable, 0, serviceTaxRate) & "','" & Replace(txtPODTotalFirstpremium.Text, "'", "''") & "','" & EbiInput.PremiumOption & "'," & NoServiceTax & ","
            'serviceTaxRate - PODTotalFirstpremium - PremiumOption NoServiceTax
            sarrdbsql(0) += "' " & arrOutputValues(i).Year & "','" & 8 & "','" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','1','" & arrOutputValues(i).premiumAllocationCharge_Scene1 & "')"
            ' Runs one INSERT per row, so each year's scenario-1 row is stored before its
            ' scenario-2 row.
            objDB.ExecuteNonSql(sarrdbsql)
            'Scenario 2
            sarrdbsql(0) = ""
            ' Scenario 2 repeats the scenario-1 layout with the _Scene2 output fields. Only the
            ' trailing values differ: 4 instead of 8 and scenario number 2.
            sarrdbsql(0) = "Insert into WBII" 'WBII-Scenario - 2

            sarrdbsql(0) += " values('" & arrOutputValues(i).amtAvailableForInvestment_Scene2 & "','" & arrOutputValues(i).mortalityCharge_Scene2 & "','" & arrOutputValues(i).serviceTaxYearly_Scene2 & "','" & arrOutputValues(i).polAdminChargeYearly_Scene2 & "','" & arrOutputValues(i).otherCharges_Scene2 & "',"
            'amtAvailableForInvestment_Scene2 - ucMortalityCharge - serviceTaxYearly - polAdminChargeYearly - otherCharges,

            sarrdbsql(0) += " '" & arrOutputValues(i).totalFMCYearly_Scene2 & "','" & arrOutputValues(i).totalGCYearly_Scene2 & "','" & arrOutputValues(i).loyaltyAdditionYearly_Scene2 & "','" & arrOutputValues(i).wealthBoosterYearly_Scene2 & "',"
            'totalFMCYearly_Scene2 - totalGCYearly_Scene2 - loyaltyAdditionYearly_Scene2 - wealthBoosterYearly_Scene2,

            sarrdbsql(0) += " '" & arrOutputValues(i).fundAtEnd_Scene2 & "','" & arrOutputValues(i).surrenderValue_Scene2 & "','" & arrOutputValues(i).deathBenefit_Scene2 & "'," & arrOutputValues(i).commisionBrokerage_Scene2 & ","
            'fundAtEnd_Scene2 - surrenderValue_Scene2 - deathBenefit_Scene2, commisionBrokerage_Scene2,

            sarrdbsql(0) += "'" & arrOutputValues(i).fundBeforeFMC_Scene2 & "',"
            ' Scenario 2 also uses the last year's annualIRR10 element.
            sarrdbsql(0) += " '" & arrOutputValues(i).annualisedPremium_Scene2 & "',' " & arrOutputValues(EbiInput.Term - 1).annualIRR10 & "','0','0','" & EbiInput.MultiCapGrowthPCT * 100 & "','0',"
            'annualisedPremium_Scene2 - annualIRR10

            sarrdbsql(0) += " '" & EbiInput.BluechipPCT * 100 & "','" & EbiInput.OpportunityPCT * 100 & "','" & EbiInput.MaximizerPCT * 100 & "','" & EbiInput.MultiCapBalPCT * 100 & "','" & EbiInput.IncomePCT * 100 & "','" & EbiInput.MoneyMarketPCT * 100 & "','0','0','0','"
            sarrdbsql(0) += "0','0','0','0',"
            sarrdbsql(0) += " '" & EbiInput.MultiCapGrowthPCT2 & "','0','" & EbiInput.BluechipPCT2 & "','" & EbiInput.OpportunityPCT2 & "','" & EbiInput.MaximizerPCT2 & "','" & EbiInput.MultiCapBalPCT2 & "','" & EbiInput.IncomePCT2 & "','" & EbiInput.MoneyMarketPCT2 & "',0,0,0,0,0,"
            sarrdbsql(0) += "' " & EbiInput.ADBRSumAssured & "','" & EbiInput.IBRSumAssured & "','" & EbiInput.ADBRTerm & "','" & EbiInput.IBRTerm & "','" & Replace(EbiInput.salesChannel, "'", "''") & "',"

            sarrdbsql(0) += "' " & Replace(EbiInput.PortfolioStrategy, "'", "''") & "','" & EbiInput.AnnualPremium & "','" & EbiInput.ModalPremium & "' ,'" & Replace(CStr(IIf(CmbPPo.Text.ToUpper = "ONE PAY", txtPPo.Text, cmbPODPaymentMode.Text)), "'", "''") & "',"
            'PortfolioStrategy - Premium Amount, - PPT

            sarrdbsql(0) += "' " & EbiInput.Term & "','" & EbiInput.PremiumPaymentTerm & "','" & EbiInput.SumAssured & "','0',"

            sarrdbsql(0) += "' " & Replace(EbiInput.Gender, "'", "''") & "','" & EbiInput.Age & "','" & Replace(EbiInput.FirstName, "'", "''") & "','" & Replace(EbiInput.LastName, "'", "''") & "',"
            'Gender - Age - Title - LastName
            sarrdbsql(0) += "' " & IIf(EbiInput.ServiceTaxNotApplicable, 0, serviceTaxRate) & "','" & Replace(txtPODTotalFirstpremium.Text, "'", "''") & "','" & EbiInput.PremiumOption & "'," & NoServiceTax & ","
            'serviceTaxRate - PODTotalFirstpremium - PremiumOption NoServiceTax
            sarrdbsql(0) += "' " & arrOutputValues(i).Year & "','" & 4 & "','" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','2','" & arrOutputValues(i).premiumAllocationCharge_Scene2 & "')"


            ' Writes the scenario-2 row for year i before the loop moves to the next year.
            objDB.ExecuteNonSql(sarrdbsql)
        Next

    End Sub

End Class
