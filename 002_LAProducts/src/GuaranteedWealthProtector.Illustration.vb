' Builds this product's benefit illustration. It reads form controls and inherited fields into an
' EBIInputParameters object (EbiInput) and a TradInputParameter object, runs
' ULIPCalculation.generateEBIULIP on the second one, then replaces the contents of the WBII table
' with the results. The fixed fund split is set once on the TradInputParameter and copied to
' EbiInput, so the projection and the stored rows carry the same percentages. WBII is emptied
' before the projection, and then each policy year gets two rows: a Scene1 row tagged 8 and '1',
' and a Scene2 row tagged 4 and '2'.
Partial Public Class GuaranteedWealthProtector : Inherits Product

    Public Overrides Sub EBI_Generate()
        Dim longAssuredBenefit As Long
        InsertProdToCombo()
        EbiInput = New EBIInputParameters
        EbiInput.LoginAssistant = True
        sName_LSWII = FirstName & " " & LastName
        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        EbiInput.Age = Age
        ' Integer.Parse, CLng and Double.Parse throw on non-numeric text. Every parse in this
        ' method runs before the delete below, so a bad entry stops the method with the previous
        ' WBII rows still in place.
        EbiInput.Term = Integer.Parse(cmbPolicyTerm.Text)
        EbiInput.DeathBenefit = Integer.Parse(txtSA.Text)
        ' The check ignores case. Any text other than "SINGLE PREMIUM" gives 5, including an empty
        ' box. The same rule is repeated for objTradInput so that both objects agree.
        EbiInput.PremiumPaymentTerm = IIf(txtPPTerm.Text.ToUpper = "SINGLE PREMIUM", 1, 5)
        EbiInput.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text
        ' Val gives 0 for text that is not a number instead of throwing. The same text is later
        ' read with Double.Parse, which does throw.
        EbiInput.ModalPremium = Val(txtModalPremium.Text)
        EbiInput.PremiumAmount = dblAnnualPremium
        EbiInput.SalesChannel = cmbSalesChannel.Text
        ' Any gender other than "MALE", including an empty one, takes the GenderID 2 branch. The
        ' title is joined with no space, so FirstName becomes "Mr." followed directly by the name.
        ' That prefixed name is what the inserts below write.
        If (UCase(Gender) = "MALE") Then
            EbiInput.Gender = Gender
            EbiInput.GenderID = 1
            EbiInput.FirstName = "Mr." & FirstName
        Else
            EbiInput.Gender = Gender
            EbiInput.GenderID = 2
            EbiInput.FirstName = "Ms." & FirstName
        End If

        ' EbiInput always gets True here, while objTradInput and the stored rows use NoServiceTax.
        EbiInput.ServiceTaxNotApplicable = True

        Dim objTradInput As New TradInputParameter
        longAssuredBenefit = New Long

        longAssuredBenefit = CLng(txtAssuredBenefit.Text)
        objTradInput.FirstName = FirstName
        objTradInput.LastName = LastName
        objTradInput.PremiumAmount = Double.Parse(txtPODAnnualPremium.Text)
        objTradInput.DeathBenefit = Double.Parse(txtSA.Text)
        objTradInput.Age = Age
        objTradInput.DateOfBirth = DateOfBirth
        objTradInput.Term = Integer.Parse(cmbPolicyTerm.Text)
        objTradInput.PremiumPaymentTerm = IIf(txtPPTerm.Text.ToUpper = "SINGLE PREMIUM", 1, 5)
        objTradInput.ModalPremium = Double.Parse(txtModalPremium.Text)
        objTradInput.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text
        objTradInput.AnnualPremium = CDbl(txtPODAnnualPremium.Text)
        objTradInput.PremiumPayOption = cmbPremPayOption.Text
        ' The split is fixed at 0.35 and 0.65, which sum to 1. The inserts multiply it by 100, so
        ' the rows hold 35 and 65.
        objTradInput.MultiCapGrowthPCT = 0.35
        objTradInput.IncomePCT = 0.65
        objTradInput.PortfolioStrategy = "Fixed"
        EbiInput.MultiCapGrowthPCT = objTradInput.MultiCapGrowthPCT
        EbiInput.IncomePCT = objTradInput.IncomePCT
        EbiInput.PortfolioStrategy = objTradInput.PortfolioStrategy
        objTradInput.salesChannel = cmbSalesChannel.Text
        objTradInput.AnnualPremium = CDbl(txtPODAnnualPremium.Text)
        objTradInput.ServiceTaxNotApplicable = False

        objTradInput.SumAssured = Double.Parse(txtSA.Text)
        ' This assignment comes after the False above, so the calculation receives NoServiceTax.
        objTradInput.ServiceTaxNotApplicable = NoServiceTax
        objTradInput.salesChannel = cmbSalesChannel.Text
        If (UCase(Gender) = "MALE") Then
            objTradInput.GenderID = 1
            objTradInput.FirstName = "Mr." & FirstName
        Else
            objTradInput.GenderID = 2
            objTradInput.FirstName = "Ms." & FirstName
        End If

        objTradInput.Gender = Gender

        ' A VB upper bound of Term - 1 gives exactly Term elements. For example, a term of 10
        ' gives indices 0 to 9. Both arrays are passed to the calculation filled with zeros.
        Dim dblBighyield(objTradInput.Term - 1) As Double, dblPremium(objTradInput.Term - 1) As Double
        Dim intIndex As Integer, intYear As Integer

        For intIndex = 0 To objTradInput.Term - 1
            dblBighyield(intIndex) = 0
            dblPremium(intIndex) = 0
        Next
        ' Every row is removed, so WBII holds only this run's output. Statements are always built
        ' in element 0 of sarrdbsql before it is passed to ExecuteNonSql.
        sarrdbsql(0) = "Delete * from WBII"

        objDB.ExecuteNonSql(sarrdbsql)
        Dim ObjUliCalc As New ULIPCalculation
        Dim arrTradOutput(objTradInput.Term - 1) As TraditionalOutputParameters
        ' The returned array replaces the one sized above. The loop reads it up to EbiInput.Term -
        ' 1. That matches objTradInput.Term because both come from parsing cmbPolicyTerm.Text.
        arrTradOutput = ObjUliCalc.generateEBIULIP("GWP", objTradInput, 8, 4, dblBighyield, dblPremium)
        For intYear = 0 To EbiInput.Term - 1
            sarrdbsql(0) = ""

            ' The INSERT has no column list, so the values must match WBII's column order and
            ' count exactly. Only text values have their single quotes doubled; numbers are
            ' concatenated as they are. Several values begin with a space inside the quotes, such
            ' as "' " before the IRR.
            sarrdbsql(0) = "Insert into WBII"
            sarrdbsql(0) = sarrdbsql(0) & " values('" & arrTradOutput(intYear).amtAvailableForInvestment_Scene1 & "','" & arrTradOutput(intYear).mortalityCharge_Scene1 & "','" & arrTradOutput(intYear).serviceTaxYearly_Scene1 & "','" & arrTradOutput(intYear).polAdminChargeYearly_Scene1 & "','" & arrTradOutput(intYear).otherCharges_Scene1 & "',"

            sarrdbsql(0) = sarrdbsql(0) & " '" & arrTradOutput(intYear).totalFMCYearly_Scene1 & "','" & arrTradOutput(intYear).totalGCYearly_Scene1 & "','" & arrTradOutput(intYear).loyaltyAdditionYearly_Scene1 & "','" & arrTradOutput(intYear).wealthBoosterYearly_Scene1 & "',"

            sarrdbsql(0) = sarrdbsql(0) & " '" & arrTradOutput(intYear).fundAtEnd_Scene1 & "','" & arrTradOutput(intYear).surrenderValue_Scene1 & "','" & arrTradOutput(intYear).deathBenefit_Scene1 & "'," & arrTradOutput(intYear).commisionBrokerage_Scene1 & ","

            sarrdbsql(0) = sarrdbsql(0) & "'" & arrTradOutput(intYear).fundBeforeFMC_Scene1 & "',"
            ' The IRR is always read from the final year's entry, so every row, in both scenarios,
            ' stores the same value.
            sarrdbsql(0) = sarrdbsql(0) & " '" & arrTradOutput(intYear).annualisedPremium_Scene1 & "',' " & arrTradOutput(EbiInput.Term - 1).annualIRR10 & "','0','0','" & EbiInput.MultiCapGrowthPCT * 100 & "','0',"
            ' The Bluechip, Opportunity, Maximizer, MultiCapBal and MoneyMarket percentages, and
            ' all the PCT2 fields, are never set in this method. They go in as whatever the new
            ' EbiInput holds.
            sarrdbsql(0) = sarrdbsql(0) & " '" & EbiInput.BluechipPCT * 100 & "','" & EbiInput.OpportunityPCT * 100 & "','" & EbiInput.MaximizerPCT * 100 & "','" & EbiInput.MultiCapBalPCT * 100 & "','" & EbiInput.IncomePCT * 100 & "','" & EbiInput.MoneyMarketPCT * 100 & "','0','0','0','"

            sarrdbsql(0) = sarrdbsql(0) & "0','0','0','0',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & EbiInput.MultiCapGrowthPCT2 & "','0','" & EbiInput.BluechipPCT2 & "','" & EbiInput.OpportunityPCT2 & "','" & EbiInput.MaximizerPCT2 & "','" & EbiInput.MultiCapBalPCT2 & "','" & EbiInput.IncomePCT2 & "','" & EbiInput.MoneyMarketPCT2 & "',0,0,0,0,0,"

            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.ADBRSumAssured & "','" & EbiInput.IBRSumAssured & "','" & EbiInput.ADBRTerm & "','" & EbiInput.IBRTerm & "','" & Replace(EbiInput.SalesChannel, "'", "''") & "',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & Replace(EbiInput.PortfolioStrategy, "'", "''") & "','" & objTradInput.AnnualPremium & "','" & EbiInput.ModalPremium & "' ,'" & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.Term & "','" & EbiInput.PremiumPaymentTerm & "','" & objTradInput.SumAssured & "','0',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & Replace(EbiInput.Gender, "'", "''") & "','" & EbiInput.Age & "','" & Replace(EbiInput.FirstName, "'", "''") & "','" & Replace(EbiInput.LastName, "'", "''") & "',"
            ' Only the Scene1 row stores the text of txtPODTotalFirstPremium. The Scene2 row
            ' stores 0 in this place.
            sarrdbsql(0) = sarrdbsql(0) & "' " & Product.serviceTaxRate & "','" & Replace(txtPODTotalFirstPremium.Text, "'", "''") & "','" & Replace(objTradInput.PremiumPayOption, "'", "''") & "'," & NoServiceTax & ","

            ' The 8 is the same number passed to generateEBIULIP. The full name uses the
            ' title-prefixed first name, and '1' marks the row as Scene1.
            sarrdbsql(0) = sarrdbsql(0) & "' " & arrTradOutput(intYear).Year & "','" & 8 & "','" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','1','" & arrTradOutput(intYear).premiumAllocationCharge_Scene1 & "')"


            objDB.ExecuteNonSql(sarrdbsql)


            ' The second row for the same year follows the same column layout, using the Scene2
            ' output fields.
            sarrdbsql(0) = ""
            sarrdbsql(0) = "Insert into WBII"
            sarrdbsql(0) = sarrdbsql(0) & " values('" & arrTradOutput(intYear).amtAvailableForInvestment_Scene2 & "','" & arrTradOutput(intYear).mortalityCharge_Scene2 & "','" & arrTradOutput(intYear).serviceTaxYearly_Scene2 & "','" & arrTradOutput(intYear).polAdminChargeYearly_Scene2 & "','" & arrTradOutput(intYear).otherCharges_Scene2 & "',"

            sarrdbsql(0) = sarrdbsql(0) & " '" & arrTradOutput(intYear).totalFMCYearly_Scene2 & "','" & arrTradOutput(intYear).totalGCYearly_Scene2 & "','" & arrTradOutput(intYear).loyaltyAdditionYearly_Scene2 & "','" & arrTradOutput(intYear).wealthBoosterYearly_Scene2 & "',"

            sarrdbsql(0) = sarrdbsql(0) & " '" & arrTradOutput(intYear).fundAtEnd_Scene2 & "','" & arrTradOutput(intYear).surrenderValue_Scene2 & "','" & arrTradOutput(intYear).deathBenefit_Scene2 & "'," & arrTradOutput(intYear).commisionBrokerage_Scene2 & ","

            sarrdbsql(0) = sarrdbsql(0) & "'" & arrTradOutput(intYear).fundBeforeFMC_Scene2 & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & arrTradOutput(intYear).annualisedPremium_Scene2 & "',' " & arrTradOutput(EbiInput.Term - 1).annualIRR10 & "','0','0','" & EbiInput.MultiCapGrowthPCT * 100 & "','0',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & EbiInput.BluechipPCT * 100 & "','" & EbiInput.OpportunityPCT * 100 & "','" & EbiInput.MaximizerPCT * 100 & "','" & EbiInput.MultiCapBalPCT * 100 & "','" & EbiInput.IncomePCT * 100 & "','" & EbiInput.MoneyMarketPCT * 100 & "','0','0','0','"

            sarrdbsql(0) = sarrdbsql(0) & "0','0','0','0',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & EbiInput.MultiCapGrowthPCT2 & "','0','" & EbiInput.BluechipPCT2 & "','" & EbiInput.OpportunityPCT2 & "','" & EbiInput.MaximizerPCT2 & "','" & EbiInput.MultiCapBalPCT2 & "','" & EbiInput.IncomePCT2 & "','" & EbiInput.MoneyMarketPCT2 & "',0,0,0,0,0,"

            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.ADBRSumAssured & "','" & EbiInput.IBRSumAssured & "','" & EbiInput.ADBRTerm & "','" & EbiInput.IBRTerm & "','" & Replace(EbiInput.SalesChannel, "'", "''") & "',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & Replace(EbiInput.PortfolioStrategy, "'", "''") & "','" & objTradInput.AnnualPremium & "','" & EbiInput.ModalPremium & "' ,'" & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.Term & "','" & EbiInput.PremiumPaymentTerm & "','" & objTradInput.SumAssured & "','0',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & Replace(EbiInput.Gender, "'", "''") & "','" & EbiInput.Age & "','" & Replace(EbiInput.FirstName, "'", "''") & "','" & Replace(EbiInput.LastName, "'", "''") & "',"
            ' The Scene2 row stores 0 where the Scene1 row stores the total first premium text.
            sarrdbsql(0) = sarrdbsql(0) & "' " & Product.serviceTaxRate & "','" & 0 & "','" & Replace(objTradInput.PremiumPayOption, "'", "''") & "'," & NoServiceTax & ","

            ' The 4 matches the second number passed to generateEBIULIP, and '2' marks the row as
            ' Scene2.
            sarrdbsql(0) = sarrdbsql(0) & "' " & arrTradOutput(intYear).Year & "','" & 4 & "','" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','2','" & arrTradOutput(intYear).premiumAllocationCharge_Scene2 & "')"


            objDB.ExecuteNonSql(sarrdbsql)
        Next
    End Sub

End Class
