' Builds an illustration for this product from the form's entries. EBI_Generate reads the controls
' into two parameter objects, EbiInput and TradInput. It passes TradInput, with all-zero yearly
' return arrays and the numbers 8 and 4, to ULIPCalculation.generateEBIULIP. It then empties the
' WBII table and refills it with two rows per policy year, one from the _Scene1 outputs and one
' from the _Scene2 outputs. Both objects read the same controls but parse them differently, so one
' bad entry can stop the method part-way.
Partial Public Class GuaranteedWealthProtector1
    Inherits Product
#Region " Windows Form Designer generated code "
#End Region

    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()
        EbiInput = New EBIInputParameters
        EbiInput.LoginAssistant = True
        sName_LSWII = FirstName & " " & LastName
        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        EbiInput.Age = Age

        ' Int32.Parse throws a FormatException on empty or non-numeric text. It also throws on
        ' decimals.
        EbiInput.Term = Int32.Parse(cmbPolicyTerm.Text)

        ' Double.Parse throws on empty or non-numeric text. By contrast, Val on the next numbered
        ' line returns 0 for empty text and reads only the leading number, so "12ab" gives 12.
        ' Convert.ToInt32 then rounds half to even: 4.5 becomes 4 and 5.5 becomes 6.
        EbiInput.DeathBenefit = Double.Parse(txtSA.Text)

        EbiInput.PremiumPaymentTerm = Convert.ToInt32(Val(txtPPTerm.Text))

        ' The frequency is upper-cased for EbiInput only, while TradInput gets the text unchanged.
        EbiInput.PremiumPaymentFrequencyDesc = UCase(cmbPODPaymentMode.Text)
        EbiInput.ModalPremium = Convert.ToDouble(Val(txtModalPremium.Text))
        ' The EBI premium comes from the dblAnnualPremium field, but TradInput's premium is parsed
        ' from txtPODAnnualPremium, so the two can differ.
        EbiInput.PremiumAmount = Convert.ToDouble(dblAnnualPremium)
        EbiInput.SalesChannel = cmbSalesChannel.Text
        ' UCase makes the test case-insensitive. Any other value, including empty, takes the Else
        ' branch. The title is joined with no space, so "A" becomes "Mr.A". sName_LSWII above
        ' keeps the untitled name.
        If (UCase(Gender)) = "MALE" Then
            EbiInput.Gender = 1
            EbiInput.GenderID = 1
            EbiInput.FirstName = "Mr." & FirstName
        Else
            EbiInput.Gender = 2
            EbiInput.GenderID = 2
            EbiInput.FirstName = "Ms." & FirstName
        End If
        ' This flag is fixed to True for EbiInput. TradInput's flag is set twice further down, and
        ' the final value comes from NoServiceTax.
        EbiInput.ServiceTaxNotApplicable = True

        Dim TradInput As TradInputParameter
        TradInput = New TradInputParameter()
        Dim assuredBenefit As Long
        ' Convert.ToInt64 on text throws a FormatException for decimals or other non-integer text.
        assuredBenefit = Convert.ToInt64(txtAssuredBenefit.Text)
        TradInput.FirstName = FirstName
        TradInput.LastName = LastName
        TradInput.PremiumAmount = Double.Parse(txtPODAnnualPremium.Text)

        TradInput.DeathBenefit = Double.Parse(txtSA.Text)
        TradInput.Age = Age
        TradInput.Term = Int32.Parse(cmbPolicyTerm.Text)

        ' Unlike the Val path used for EbiInput, Convert.ToInt32 on text throws for "5.0" or blank
        ' input. So an entry accepted above can still fail here.
        TradInput.PremiumPaymentTerm = Convert.ToInt32(txtPPTerm.Text)

        TradInput.ModalPremium = Double.Parse(txtModalPremium.Text)
        TradInput.PremiumPaymentFrequencyDesc = (cmbPODPaymentMode.Text)
        TradInput.AnnualPremium = Convert.ToDouble(txtPODAnnualPremium.Text)
        TradInput.PremiumPayOption = cmbPremPayOption.Text
        ' The fund split is fixed at 35/65 and copied into EbiInput. Each row therefore stores 35
        ' and 65 after the multiplication by 100.
        TradInput.MultiCapGrowthPCT = 0.35
        TradInput.IncomePCT = 0.65
        TradInput.PortfolioStrategy = "Fixed"
        EbiInput.MultiCapGrowthPCT = TradInput.MultiCapGrowthPCT
        EbiInput.IncomePCT = TradInput.IncomePCT
        EbiInput.PortfolioStrategy = TradInput.PortfolioStrategy
        TradInput.salesChannel = cmbSalesChannel.Text
        TradInput.AnnualPremium = Convert.ToDouble(txtPODAnnualPremium.Text)
        TradInput.ServiceTaxNotApplicable = False
        TradInput.SumAssured = Double.Parse(txtSA.Text)
        TradInput.ServiceTaxNotApplicable = NoServiceTax
        TradInput.salesChannel = cmbSalesChannel.Text

        If (UCase(Gender)) = "MALE" Then
            TradInput.GenderID = 1
            TradInput.FirstName = "Mr." & FirstName
        Else
            TradInput.GenderID = 2
            TradInput.FirstName = "Ms." & FirstName
        End If
        TradInput.Gender = Gender

        ' Each array has Term elements, indexed 0 to Term-1, and all are zero. A Term of 0 gives
        ' empty arrays.
        Dim dblYearReturnYY(TradInput.Term - 1) As Double
        Dim lYear As Integer
        Dim intNOY As Integer
        Dim dblYearReturnYYBSE(TradInput.Term - 1) As Double
        For intNOY = 0 To TradInput.Term - 1
            dblYearReturnYY(intNOY) = 0
            dblYearReturnYYBSE(intNOY) = 0
        Next
        ' WBII is emptied first so that it holds only this run's rows. sarrdbsql(0) is reused as
        ' the single command slot for every ExecuteNonSql call.
        sarrdbsql(0) = "Delete * from WBII"
        objDB.ExecuteNonSql(sarrdbsql)
        Dim objOutput As ULIPCalculation
        objOutput = New ULIPCalculation()
        ' The pre-sized array is replaced by the returned one. The loop below reads indexes 0 to
        ' EbiInput.Term-1, so the result must have at least that many entries.
        Dim ArrTraditionalOutput(TradInput.Term - 1) As TraditionalOutputParameters
        ArrTraditionalOutput = objOutput.generateEBIULIP("GWP", TradInput, 8, 4, dblYearReturnYY, dblYearReturnYYBSE)
        Dim sPayMode As String
        If EbiInput.PremiumPaymentTerm = 5 Then
            sPayMode = "Yearly"
        Else
            sPayMode = "Single Pay"
        End If
        ' Each policy year adds two rows, scenario 1 then scenario 2. A 10-year term therefore
        ' writes 20 rows.
        For lYear = 0 To EbiInput.Term - 1
            sarrdbsql(0) = ""
            sarrdbsql(0) = "Insert into WBII"
            ' The INSERT has no column list, so the order of values must match WBII's column order
            ' exactly. Most values are quoted, but commisionBrokerage is written bare.
            sarrdbsql(0) = sarrdbsql(0) & " values('" & ArrTraditionalOutput(lYear).amtAvailableForInvestment_Scene1 & "','" & ArrTraditionalOutput(lYear).mortalityCharge_Scene1 & "','" & ArrTraditionalOutput(lYear).serviceTaxYearly_Scene1 & "','" & ArrTraditionalOutput(lYear).polAdminChargeYearly_Scene1 & "','" & ArrTraditionalOutput(lYear).otherCharges_Scene1 & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & ArrTraditionalOutput(lYear).totalFMCYearly_Scene1 & "','" & ArrTraditionalOutput(lYear).totalGCYearly_Scene1 & "','" & ArrTraditionalOutput(lYear).loyaltyAdditionYearly_Scene1 & "','" & ArrTraditionalOutput(lYear).wealthBoosterYearly_Scene1 & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & ArrTraditionalOutput(lYear).fundAtEnd_Scene1 & "','" & ArrTraditionalOutput(lYear).surrenderValue_Scene1 & "','" & ArrTraditionalOutput(lYear).deathBenefit_Scene1 & "'," & ArrTraditionalOutput(lYear).commisionBrokerage_Scene1 & ","
            sarrdbsql(0) = sarrdbsql(0) & "'" & ArrTraditionalOutput(lYear).fundBeforeFMC_Scene1 & "',"
            ' annualIRR10 is always read from the final year's entry, so every row of a run
            ' carries the same value.
            sarrdbsql(0) = sarrdbsql(0) & " '" & ArrTraditionalOutput(lYear).annualisedPremium_Scene1 & "',' " & ArrTraditionalOutput(EbiInput.Term - 1).annualIRR10 & "','0','0','" & (EbiInput.MultiCapGrowthPCT * 100) & "','0',"
            ' These fund percentages are not set in this method, so they keep whatever values the
            ' EBIInputParameters object holds.
            sarrdbsql(0) = sarrdbsql(0) & " '" & (EbiInput.BluechipPCT * 100) & "','" & (EbiInput.OpportunityPCT * 100) & "','" & (EbiInput.MaximizerPCT * 100) & "','" & (EbiInput.MultiCapBalPCT * 100) & "','" & (EbiInput.IncomePCT * 100) & "','" & (EbiInput.MoneyMarketPCT * 100) & "','0','0','0','"
            sarrdbsql(0) = sarrdbsql(0) + "0','0','0','0',"

            sarrdbsql(0) = sarrdbsql(0) & " '" & EbiInput.MultiCapGrowthPCT2 & "','0','" & EbiInput.BluechipPCT2 & "','" & EbiInput.OpportunityPCT2 & "','" & EbiInput.MaximizerPCT2 & "','" & EbiInput.MultiCapBalPCT2 & "','" & EbiInput.IncomePCT2 & "','" & EbiInput.MoneyMarketPCT2 & "',0,0,0,0,0,"
            ' Replace doubles each apostrophe in free-text fields, turning "A'B" into "A''B", so
            ' the quote does not end the SQL literal. Numeric fields are joined without this.
            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.ADBRSumAssured & "','" & EbiInput.IBRSumAssured & "','" & EbiInput.ADBRTerm & "','" & EbiInput.IBRTerm & "','" & Replace(EbiInput.SalesChannel, "'", "''") & "',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.PortfolioStrategy & "','" & TradInput.AnnualPremium & "','" & EbiInput.ModalPremium & "' ,'" & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.Term & "','" & EbiInput.PremiumPaymentTerm & "','" & TradInput.SumAssured & "','0',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.Gender & "','" & EbiInput.Age & "','" & Replace(EbiInput.FirstName, "'", "''") & "','" & Replace(EbiInput.LastName, "'", "''") & "',"
            ' In the first scenario's row, the literal 12.36 is followed by the total first
            ' premium text. NoServiceTax is written unquoted.
            sarrdbsql(0) = sarrdbsql(0) & "' " & (12.36) & "','" & Replace(txtPODTotalFirstPremium.Text, "'", "''") & "','" & Replace(TradInput.PremiumPayOption, "'", "''") & "'," & NoServiceTax & ","
            ' The last values are the policy year, the 8 passed to generateEBIULIP, the full name,
            ' the scenario marker '1', the allocation charge and the assured benefit.
            sarrdbsql(0) = sarrdbsql(0) & "' " & ArrTraditionalOutput(lYear).Year & "','" & (8) & "','" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','1','" & ArrTraditionalOutput(lYear).premiumAllocationCharge_Scene1 & "','" & assuredBenefit & "')"
            objDB.ExecuteNonSql(sarrdbsql)
            sarrdbsql(0) = ""
            ' The second row repeats the first row's layout, using the _Scene2 outputs.
            sarrdbsql(0) = "Insert into WBII"
            sarrdbsql(0) = sarrdbsql(0) & " values('" & ArrTraditionalOutput(lYear).amtAvailableForInvestment_Scene2 & "','" & ArrTraditionalOutput(lYear).mortalityCharge_Scene2 & "','" & ArrTraditionalOutput(lYear).serviceTaxYearly_Scene2 & "','" & ArrTraditionalOutput(lYear).polAdminChargeYearly_Scene2 & "','" & ArrTraditionalOutput(lYear).otherCharges_Scene2 & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & ArrTraditionalOutput(lYear).totalFMCYearly_Scene2 & "','" & ArrTraditionalOutput(lYear).totalGCYearly_Scene2 & "','" & ArrTraditionalOutput(lYear).loyaltyAdditionYearly_Scene2 & "','" & ArrTraditionalOutput(lYear).wealthBoosterYearly_Scene2 & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & ArrTraditionalOutput(lYear).fundAtEnd_Scene2 & "','" & ArrTraditionalOutput(lYear).surrenderValue_Scene2 & "','" & ArrTraditionalOutput(lYear).deathBenefit_Scene2 & "'," & ArrTraditionalOutput(lYear).commisionBrokerage_Scene2 & ","
            sarrdbsql(0) = sarrdbsql(0) & "'" & ArrTraditionalOutput(lYear).fundBeforeFMC_Scene2 & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & ArrTraditionalOutput(lYear).annualisedPremium_Scene2 & "',' " & ArrTraditionalOutput(EbiInput.Term - 1).annualIRR10 & "','0','0','" & (EbiInput.MultiCapGrowthPCT * 100) & "','0',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & (EbiInput.BluechipPCT * 100) & "','" & (EbiInput.OpportunityPCT * 100) & "','" & (EbiInput.MaximizerPCT * 100) & "','" & (EbiInput.MultiCapBalPCT * 100) & "','" & (EbiInput.IncomePCT * 100) & "','" & (EbiInput.MoneyMarketPCT * 100) & "','0','0','0','"
            sarrdbsql(0) = sarrdbsql(0) + "0','0','0','0',"

            sarrdbsql(0) = sarrdbsql(0) & " '" & EbiInput.MultiCapGrowthPCT2 & "','0','" & EbiInput.BluechipPCT2 & "','" & EbiInput.OpportunityPCT2 & "','" & EbiInput.MaximizerPCT2 & "','" & EbiInput.MultiCapBalPCT2 & "','" & EbiInput.IncomePCT2 & "','" & EbiInput.MoneyMarketPCT2 & "',0,0,0,0,0,"
            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.ADBRSumAssured & "','" & EbiInput.IBRSumAssured & "','" & EbiInput.ADBRTerm & "','" & EbiInput.IBRTerm & "','" & Replace(EbiInput.SalesChannel, "'", "''") & "',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.PortfolioStrategy & "','" & TradInput.AnnualPremium & "','" & EbiInput.ModalPremium & "' ,'" & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.Term & "','" & EbiInput.PremiumPaymentTerm & "','" & TradInput.SumAssured & "','0',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.Gender & "','" & EbiInput.Age & "','" & Replace(EbiInput.FirstName, "'", "''") & "','" & Replace(EbiInput.LastName, "'", "''") & "',"
            ' The second scenario writes 0 where the first wrote the total first premium text.
            sarrdbsql(0) = sarrdbsql(0) & "' " & (12.36) & "','" & 0 & "','" & Replace(TradInput.PremiumPayOption, "'", "''") & "'," & NoServiceTax & ","
            ' Here 4 replaces 8, matching the second number passed to generateEBIULIP, and '2'
            ' marks the scenario.
            sarrdbsql(0) = sarrdbsql(0) & "' " & ArrTraditionalOutput(lYear).Year & "','" & (4) & "','" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','2','" & ArrTraditionalOutput(lYear).premiumAllocationCharge_Scene2 & "','" & assuredBenefit & "')"
            objDB.ExecuteNonSql(sarrdbsql)
        Next
    End Sub
End Class
