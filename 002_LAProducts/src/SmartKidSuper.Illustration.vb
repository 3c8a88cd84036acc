' Builds a two-scenario unit-linked illustration and stores it in the WBII table. EBI_Generate
' reads the policy, fund-split and rider values from the form into the shared EbiInput object. It
' passes EbiInput and per-year top-up arrays to ULIPCalculation.generateEBIULIP. It then deletes
' all WBII rows and inserts two rows for each policy year, one per scenario, using the shared
' sarrdbsql buffer and objDB. Under a non-fixed portfolio it also writes the age-based fund split
' back into the form's text boxes.
Imports LAProducts.ULIPCalculation
Partial Public Class SmartKidSuper
    Inherits Product

    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()
        ' Output is re-dimensioned with an upper bound of iTerm_WB, so it has Term + 1 slots; a
        ' term of 10 gives indexes 0 to 10.
        iTerm_WB = Integer.Parse(cmbTerm.SelectedItem)

        ReDim Output(iTerm_WB)

        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        EbiInput.PremiumAmount = Double.Parse(Me.txtPODAnnualPremium.Text)
        EbiInput.DeathBenefit = Double.Parse(Me.txtPODSumAssured.Text)
        EbiInput.Age = Age
        EbiInput.DateOfBirth = DateOfBirth
        EbiInput.Term = Integer.Parse(Me.cmbTerm.SelectedItem)
        iAutomaticCoverC2_WB = 0

        EbiInput.PremiumPaymentTerm = Convert.ToInt32(Me.txtPODPPT.Text)

        EbiInput.PremiumOption = IIf(Me.CmbPPo.Text.ToUpper = "ONE PAY", "One Pay", IIf(Me.CmbPPo.Text.ToUpper = "REGULAR PAY", "Regular Pay", "Limited Pay"))

        EbiInput.ServiceTaxNotApplicable = ServiceTaxNotApplicable
        EbiInput.ModalPremium = Double.Parse(Me.txtPODModalPremium.Text)
        EbiInput.PremiumPaymentFrequencyDesc = Me.cmbPODPaymentMode.Text

        ' A portfolio name containing "FIXED" uses the user's own fund split, and each percentage
        ' box is turned into a fraction. Val returns 0 for blank or non-numeric text, so an empty
        ' box gives a 0 share rather than an error; "40" becomes 0.4. Every second-set (PCT2)
        ' share and the listed unused funds are forced to 0.
        If Me.cmbPortfolio.Text.ToUpper.Contains("FIXED") Then
            EbiInput.OpportunityPCT = Convert.ToDouble(Val(Me.txtFRDRICH.Text)) / 100
            EbiInput.MultiCapGrowthPCT = Convert.ToDouble(Val(Me.txtFRDGrowth.Text)) / 100
            EbiInput.BluechipPCT = Convert.ToDouble(Val(Me.txtFRDMultiplier.Text)) / 100
            EbiInput.MultiCapBalPCT = Convert.ToDouble(Val(Me.txtFRDBalance.Text)) / 100
            EbiInput.IncomePCT = Convert.ToDouble(Val(Me.txtFRDProtecter.Text)) / 100
            EbiInput.MoneyMarketPCT = Convert.ToDouble(Val(Me.txtFRDPreserver.Text)) / 100
            EbiInput.DynamicPEPCT = 0
            EbiInput.MaximizerPCT = Convert.ToDouble(Val(Me.txtMaximiserV.Text)) / 100
            EbiInput.MaximiserIndiaFund = Convert.ToDouble(Val(Me.txtMaximizeIndiaFund.Text)) / 100
            EbiInput.HighNAVBPCT = 0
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
        Else
            ' Any other portfolio gets a split chosen from age bands. Only the growth and income
            ' shares are assigned here, and they always add to 100. For example, Age 30 falls in
            ' the 26–35 band and gives 75/25, which is shown in the boxes and stored as 0.75 and
            ' 0.25.
            If Age < 26 Then
                Me.txtFRDGrowth.Text = 80
                Me.txtFRDProtecter.Text = 20
                EbiInput.MultiCapGrowthPCT = 0.8
                EbiInput.IncomePCT = 0.2
            ElseIf Age >= 26 And Age < 36 Then
                Me.txtFRDGrowth.Text = 75
                Me.txtFRDProtecter.Text = 25
                EbiInput.MultiCapGrowthPCT = 0.75
                EbiInput.IncomePCT = 0.25
            ElseIf Age >= 36 And Age < 46 Then
                Me.txtFRDGrowth.Text = 65
                Me.txtFRDProtecter.Text = 35
                EbiInput.MultiCapGrowthPCT = 0.65
                EbiInput.IncomePCT = 0.35
            ElseIf Age >= 46 And Age < 56 Then
                Me.txtFRDGrowth.Text = 55
                Me.txtFRDProtecter.Text = 45
                EbiInput.MultiCapGrowthPCT = 0.55
                EbiInput.IncomePCT = 0.45
            ElseIf Age >= 56 And Age < 66 Then
                Me.txtFRDGrowth.Text = 45
                Me.txtFRDProtecter.Text = 55
                EbiInput.MultiCapGrowthPCT = 0.45
                EbiInput.IncomePCT = 0.55
            ElseIf Age >= 66 Then
                Me.txtFRDGrowth.Text = 35
                Me.txtFRDProtecter.Text = 65
                EbiInput.MultiCapGrowthPCT = 0.35
                EbiInput.IncomePCT = 0.65
            End If
        End If

        EbiInput.PortfolioStrategy = Me.cmbPortfolio.Text
        EbiInput.AnnualPremium = Convert.ToDouble(txtPODAnnualPremium.Text)

        EbiInput.salesChannel = Me.cmbSalesChannel.Text

        EbiInput.SumAssured = Convert.ToDouble(txtPODSumAssured.Text)
        EbiInput.ADBRSumAssured = Convert.ToDouble(txtFRDRiderSA3.Text)
        EbiInput.IBRSumAssured = Convert.ToDouble(txtIncomeSArider.Text)
        EbiInput.ServiceTaxNotApplicable = NoServiceTax
        ' Gender is matched case-insensitively. Anything other than "MALE", including an empty
        ' value, gets GenderID 2 and the "Ms." prefix, and the prefixed name is what the rows
        ' store.
        If UCase(Gender) = "MALE" Then
            EbiInput.GenderID = 1
            EbiInput.FirstName = "Mr." & FirstName
        Else
            EbiInput.GenderID = 2
            EbiInput.FirstName = "Ms." & FirstName
        End If
        EbiInput.Gender = Gender
        ' The top-up sources are read from index 1, while the calculator arrays start at 0, so
        ' year y goes to index y - 1. With a term of 10, TheTopUpAmount(1..10) fills
        ' TopUpAmount(0..9).
        Dim TopUpAmount(EbiInput.Term - 1), TopUpSumAssured(EbiInput.Term - 1) As Double
        For iT = 0 To EbiInput.Term - 1
            TopUpAmount(iT) = TheTopUpAmount(iT + 1)
            TopUpSumAssured(iT) = TheTopUpSumAssured(iT + 1)
        Next
        ' WBII is emptied before each run, so it only ever holds the rows of the latest
        ' illustration.
        sarrdbsql(0) = "Delete * from WBII"
        objDB.ExecuteNonSql(sarrdbsql)

        Dim ULIP_UA8 As New ULIPCalculation
        Dim Output_UA8(EbiInput.Term - 1) As TraditionalOutputParameters
        Output_UA8 = ULIP_UA8.generateEBIULIP("UA8", EbiInput, 8, 4, TopUpAmount, TopUpSumAssured)
        Dim strPremiumFreq As String
        If EbiInput.PremiumPaymentTerm = 5 Then
            strPremiumFreq = "Yearly"
        Else
            strPremiumFreq = "Single Pay"
        End If
        ' Single quotes are doubled so values can sit inside SQL string literals. A last name of
        ' O'Neil becomes O''Neil.
        Dim sqlFirstName As String = Replace(EbiInput.FirstName, "'", "''")
        Dim sqlLastName As String = Replace(EbiInput.LastName, "'", "''")
        Dim sqlSalesChannel As String = Replace(EbiInput.salesChannel, "'", "''")
        Dim sqlPortfolioStrategy As String = Replace(EbiInput.PortfolioStrategy, "'", "''")
        Dim sqlPaymentMode As String = Replace(CStr(IIf(Me.CmbPPo.Text.ToUpper = "ONE PAY", txtPPo.Text, Me.cmbPODPaymentMode.Text)), "'", "''")
        Dim sqlGender As String = Replace(CStr(EbiInput.Gender), "'", "''")
        Dim sqlTotalFirstPremium As String = Replace(txtPODTotalFirstpremium.Text, "'", "''")
        Dim sqlPremiumOption As String = Replace(CStr(EbiInput.PremiumOption), "'", "''")
        ' Each policy year produces two rows. The rows are positional VALUES lists, so their order
        ' must match WBII's column order exactly. Every row carries annualIRR10 from the final
        ' year's output, not from its own year. Fund shares are multiplied by 100 (0.75 becomes
        ' 75), but the PCT2 shares are written as stored fractions.
        For ctr As Integer = 0 To EbiInput.Term - 1
            ' sarrdbsql(0) is the slot ExecuteNonSql runs, so it is rebuilt from scratch for each
            ' statement.
            sarrdbsql(0) = ""
            sarrdbsql(0) = "Insert into WBII"
            sarrdbsql(0) = sarrdbsql(0) & " values('" & Output_UA8(ctr).amtAvailableForInvestment_Scene1 & "','" _
                        & Output_UA8(ctr).mortalityCharge_Scene1 & "','" & Output_UA8(ctr).serviceTaxYearly_Scene1 & "','" _
                        & Output_UA8(ctr).polAdminChargeYearly_Scene1 & "','" & Output_UA8(ctr).otherCharges_Scene1 & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & Output_UA8(ctr).totalFMCYearly_Scene1 & "','" & Output_UA8(ctr).totalGCYearly_Scene1 & "','" & Output_UA8(ctr).loyaltyAdditionYearly_Scene1 & "','" & Output_UA8(ctr).wealthBoosterYearly_Scene1 & "',"
            ' The brokerage value is concatenated without quotes, unlike its neighbours, so it
            ' goes in as a bare number.
            sarrdbsql(0) = sarrdbsql(0) & " '" & Output_UA8(ctr).fundAtEnd_Scene1 & "','" & Output_UA8(ctr).surrenderValue_Scene1 & "','" & Output_UA8(ctr).deathBenefit_Scene1 & "'," & Output_UA8(ctr).commisionBrokerage_Scene1 & ","
            sarrdbsql(0) = sarrdbsql(0) & "'" & Output_UA8(ctr).fundBeforeFMC_Scene1 & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & Output_UA8(ctr).annualisedPremium_Scene1 & "',' " & Output_UA8(EbiInput.Term - 1).annualIRR10 & "','0','0','" & (EbiInput.MultiCapGrowthPCT * 100) & "','0',"

            sarrdbsql(0) = sarrdbsql(0) & " '" & (EbiInput.BluechipPCT * 100) & "','" & (EbiInput.OpportunityPCT * 100) & "','" & (EbiInput.MaximizerPCT * 100) & "','" & (EbiInput.MultiCapBalPCT * 100) & "','" & (EbiInput.IncomePCT * 100) & "','" & (EbiInput.MoneyMarketPCT * 100) & "','0','0','0','"
            sarrdbsql(0) = sarrdbsql(0) & (EbiInput.MaximiserIndiaFund * 100) & "','0','0','0',"

            sarrdbsql(0) = sarrdbsql(0) & " '" & EbiInput.MultiCapGrowthPCT2 & "','0','" & EbiInput.BluechipPCT2 & "','" & EbiInput.OpportunityPCT2 & "','" & EbiInput.MaximizerPCT2 & "','" & EbiInput.MultiCapBalPCT2 & "','" & EbiInput.IncomePCT2 & "','" & EbiInput.MoneyMarketPCT2 & "',0,0,0,0,0,"
            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.ADBRSumAssured & "','" & EbiInput.IBRSumAssured & "','" & EbiInput.ADBRTerm & "','" & EbiInput.IBRTerm & "','" & sqlSalesChannel & "',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & sqlPortfolioStrategy & "','" & EbiInput.AnnualPremium & "','" & EbiInput.ModalPremium & "' ,'" & sqlPaymentMode & "',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.Term & "','" & EbiInput.PremiumPaymentTerm & "','" & EbiInput.SumAssured & "','0',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & sqlGender & "','" & EbiInput.Age & "','" & sqlFirstName & "','" & sqlLastName & "',"

            ' The tax column gets 0 when ServiceTaxNotApplicable is set, otherwise serviceTaxRate.
            ' NoServiceTax is also appended unquoted as its own column.
            sarrdbsql(0) = sarrdbsql(0) & "' " & IIf(EbiInput.ServiceTaxNotApplicable, 0, serviceTaxRate) & "','" & sqlTotalFirstPremium & "','" & sqlPremiumOption & "'," & NoServiceTax & ","
            ' The closing values are the year, the literal 8, the full name, scenario tag '1' and
            ' the scenario 1 allocation charge. These tags distinguish this row from its scenario
            ' 2 twin.
            sarrdbsql(0) = sarrdbsql(0) & "' " & Output_UA8(ctr).Year & "','" & 8 & "','" & sqlFirstName & " " & sqlLastName & "','1','" & Output_UA8(ctr).premiumAllocationCharge_Scene1 & "')"
            objDB.ExecuteNonSql(sarrdbsql)

            ' The second row has the same layout built from the _Scene2 fields. It ends with the
            ' literal 4 and tag '2', so any column change must be made identically in both
            ' statements.
            sarrdbsql(0) = ""
            sarrdbsql(0) = "Insert into WBII"
            sarrdbsql(0) = sarrdbsql(0) & " values('" & Output_UA8(ctr).amtAvailableForInvestment_Scene2 & "','" _
                        & Output_UA8(ctr).mortalityCharge_Scene2 & "','" & Output_UA8(ctr).serviceTaxYearly_Scene2 & "','" _
                        & Output_UA8(ctr).polAdminChargeYearly_Scene2 & "','" & Output_UA8(ctr).otherCharges_Scene2 & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & Output_UA8(ctr).totalFMCYearly_Scene2 & "','" & Output_UA8(ctr).totalGCYearly_Scene2 & "','" & Output_UA8(ctr).loyaltyAdditionYearly_Scene2 & "','" & Output_UA8(ctr).wealthBoosterYearly_Scene2 & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & Output_UA8(ctr).fundAtEnd_Scene2 & "','" & Output_UA8(ctr).surrenderValue_Scene2 & "','" & Output_UA8(ctr).deathBenefit_Scene2 & "'," & Output_UA8(ctr).commisionBrokerage_Scene2 & ","
            sarrdbsql(0) = sarrdbsql(0) & "'" & Output_UA8(ctr).fundBeforeFMC_Scene2 & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & Output_UA8(ctr).annualisedPremium_Scene2 & "',' " & Output_UA8(EbiInput.Term - 1).annualIRR10 & "','0','0','" & (EbiInput.MultiCapGrowthPCT * 100) & "','0',"

            sarrdbsql(0) = sarrdbsql(0) & " '" & (EbiInput.BluechipPCT * 100) & "','" & (EbiInput.OpportunityPCT * 100) & "','" & (EbiInput.MaximizerPCT * 100) & "','" & (EbiInput.MultiCapBalPCT * 100) & "','" & (EbiInput.IncomePCT * 100) & "','" & (EbiInput.MoneyMarketPCT * 100) & "','0','0','0','"
            sarrdbsql(0) = sarrdbsql(0) & (EbiInput.MaximiserIndiaFund * 100) & "','0','0','0',"

            sarrdbsql(0) = sarrdbsql(0) & " '" & EbiInput.MultiCapGrowthPCT2 & "','0','" & EbiInput.BluechipPCT2 & "','" & EbiInput.OpportunityPCT2 & "','" & EbiInput.MaximizerPCT2 & "','" & EbiInput.MultiCapBalPCT2 & "','" & EbiInput.IncomePCT2 & "','" & EbiInput.MoneyMarketPCT2 & "',0,0,0,0,0,"
            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.ADBRSumAssured & "','" & EbiInput.IBRSumAssured & "','" & EbiInput.ADBRTerm & "','" & EbiInput.IBRTerm & "','" & sqlSalesChannel & "',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & sqlPortfolioStrategy & "','" & EbiInput.AnnualPremium & "','" & EbiInput.ModalPremium & "' ,'" & sqlPaymentMode & "',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.Term & "','" & EbiInput.PremiumPaymentTerm & "','" & EbiInput.SumAssured & "','0',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & sqlGender & "','" & EbiInput.Age & "','" & sqlFirstName & "','" & sqlLastName & "',"

            sarrdbsql(0) = sarrdbsql(0) & "' " & IIf(EbiInput.ServiceTaxNotApplicable, 0, serviceTaxRate) & "','" & sqlTotalFirstPremium & "','" & sqlPremiumOption & "'," & NoServiceTax & ","
            sarrdbsql(0) = sarrdbsql(0) & "' " & Output_UA8(ctr).Year & "','" & 4 & "','" & sqlFirstName & " " & sqlLastName & "','2','" & Output_UA8(ctr).premiumAllocationCharge_Scene2 & "')"
            objDB.ExecuteNonSql(sarrdbsql)
        Next
    End Sub
End Class
