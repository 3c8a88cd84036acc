' Builds a yearly benefit illustration for this product from the form's inputs and stores it in
' the EWII table. EBI_Generate copies policy details from the form controls into the shared
' EbiInput object. It takes the fund split either from the entered percentages or from an age
' band, and gathers each year's top-ups. It then empties EWII, calls
' ULIPCalculation.generateEBIULIP with the values 8 and 4, and inserts two rows per policy year,
' one per scenario. The delete must run before the inserts so the table holds only the current
' run.
Imports System.Data.OleDb
Imports System.Math

Partial Public Class EliteWealthII
Inherits Product

#Region "EXCEL OUTPUT GENERATION----------------------------------------------"
    ''' <summary>
    ''' Entry point that fills EbiInput, runs the calculation and writes the results, using the
    ''' shared objDB connection and the sarrdbsql command array.
    ''' </summary>
    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()

        ' ReDim without Preserve discards any earlier contents and sets the upper bound to
        ' iTerm_PINSUP.
        ReDim Output(iTerm_PINSUP)
        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        ' Double.Parse throws on blank or non-numeric text, unlike the Val calls below, which
        ' return 0 for such input.
        EbiInput.PremiumAmount = Double.Parse(txtPODAnnualPremium.Text)
        EbiInput.DeathBenefit = Double.Parse(txtPODSumAssured.Text)

        EbiInput.Age = CInt(Age)
        EbiInput.DateOfBirth = CDate(DateOfBirth)

        EbiInput.Term = Integer.Parse(cmbTerm.Text)


        iAutomaticCoverC2_PINSUP = 0

        EbiInput.PremiumOption = CmbPPo.Text
        EbiInput.PremiumPaymentTerm = Convert.ToInt32(txtPODPPT.Text)
        EbiInput.ModalPremium = Double.Parse(txtPODModalPremium.Text)
        EbiInput.PremiumPaymentFrequencyDesc = Me.cmbPODPaymentMode.Text
        EbiInput.AnnualPremium = Convert.ToDouble(txtPODAnnualPremium.Text)

        ' A "FIXED" portfolio (any letter case) uses the percentages typed as whole numbers, e.g.
        ' "60" becomes 0.6. Any other portfolio falls through to the age-banded split below.
        If cmbPortfolio.Text.ToUpper = "FIXED" Then
            EbiInput.OpportunityPCT = Val(txtFRDRICH.Text) / 100
            EbiInput.MultiCapGrowthPCT = Val(txtFRDGrowth.Text) / 100
            EbiInput.BluechipPCT = Val(txtFRDMultiplier.Text) / 100
            EbiInput.MultiCapBalPCT = Val(txtFRDBalance.Text) / 100
            EbiInput.IncomePCT = Val(txtFRDProtecter.Text) / 100
            EbiInput.MoneyMarketPCT = Val(txtFRDPreserver.Text) / 100

            EbiInput.MaximizerPCT = Val(txtMaximiserV.Text) / 100

        Else
            ' Each ten-year age band moves 10 points from growth to income, e.g. Age 40 gives
            ' 65/35. The split is written back to the text boxes so the form shows it. Fund fields
            ' not set here keep whatever EbiInput already holds.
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
        EbiInput.ADBRSumAssured = If(txtFRDRiderSA3.Text = "", 0.0, Convert.ToDouble(txtFRDRiderSA3.Text))
        EbiInput.IBRSumAssured = If(txtIncomeSArider.Text = "", 0.0, Convert.ToDouble(txtIncomeSArider.Text))
        EbiInput.SumAssured = Convert.ToDouble(txtPODSumAssured.Text)

        EbiInput.salesChannel = cmbSalesChannel.Text

        EbiInput.ServiceTaxNotApplicable = NoServiceTax
        EbiInput.PortfolioStrategy = cmbPortfolio.Text

        ' Any gender other than "MALE" (case-insensitive) gets GenderID 2 and the "Ms." prefix.
        ' The prefixed FirstName is what the rows below store.
        Select Case UCase(Gender)
            Case "MALE"
                EbiInput.GenderID = 1
                EbiInput.FirstName = "Mr." & FirstName
            Case Else
                EbiInput.GenderID = 2
                EbiInput.FirstName = "Ms." & FirstName
        End Select
        EbiInput.Gender = Gender

        ' Arrays are zero-based with Term slots, while TheTopUpAmount and TheTopUpSumAssured are
        ' read one-based. With Term 10, slots 0..9 receive years 1..10.
        Dim TopUpAmnt(EbiInput.Term - 1) As Double
        Dim TopUpSA(EbiInput.Term - 1) As Double

        For iCount = 0 To EbiInput.Term - 1
            TopUpAmnt(iCount) = TheTopUpAmount(iCount + 1)
            TopUpSA(iCount) = TheTopUpSumAssured(iCount + 1)
        Next iCount
        ' Removes the rows of any earlier run. Without it, the inserts below would add to the old
        ' rows.
        sarrdbsql(0) = "Delete * from EWII"
        objDB.ExecuteNonSql(sarrdbsql)

        Dim ULIPCALobj As New ULIPCalculation
        ' The sized array is replaced by the returned one. The loop below assumes the result has
        ' at least Term elements.
        Dim Values(EbiInput.Term - 1) As TraditionalOutputParameters
        Values = ULIPCALobj.generateEBIULIP("EW2", EbiInput, 8, 4, TopUpAmnt, TopUpSA)

        Dim PayFreq As String
        ' A premium payment term of exactly 5 maps to "Yearly", and any other term maps to "Single
        ' Pay".
        If EbiInput.PremiumPaymentTerm = 5 Then
            PayFreq = "Yearly"
        Else
            PayFreq = "Single Pay"
        End If

        ' Each year yields two inserts, so Term 10 gives 20 rows. They differ only in the _Scene1
        ' or _Scene2 values, the rate column (8 or 4) and the scenario tag (1 or 2).
        For iCount = 0 To EbiInput.Term - 1
            sarrdbsql(0) = ""
            sarrdbsql(0) = "Insert into EWII"
            ' The INSERT has no column list, so the values must stay in the exact column order of
            ' EWII. Commission is written without quotes, unlike its neighbours.
            sarrdbsql(0) = sarrdbsql(0) & " values('" & Values(iCount).amtAvailableForInvestment_Scene1 & "','" & Values(iCount).mortalityCharge_Scene1 & "','" & Values(iCount).serviceTaxYearly_Scene1 & "','" & Values(iCount).polAdminChargeYearly_Scene1 & "','" & Values(iCount).otherCharges_Scene1 & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & Values(iCount).totalFMCYearly_Scene1 & "','" & Values(iCount).totalGCYearly_Scene1 & "','" & Values(iCount).loyaltyAdditionYearly_Scene1 & "','" & Values(iCount).wealthBoosterYearly_Scene1 & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & Values(iCount).fundAtEnd_Scene1 & "','" & Values(iCount).surrenderValue_Scene1 & "','" & Values(iCount).deathBenefit_Scene1 & "'," & Values(iCount).commisionBrokerage_Scene1 & ","
            sarrdbsql(0) = sarrdbsql(0) & "'" & Values(iCount).fundBeforeFMC_Scene1 & "',"

            ' annualIRR10 is always taken from the final year's element, so every row carries the
            ' same value. Fractions are scaled back to whole percentages, e.g. 0.65 becomes 65.
            sarrdbsql(0) = sarrdbsql(0) & " '" & Values(iCount).annualisedPremium_Scene1 & "',' " & Values(EbiInput.Term - 1).annualIRR10 & "','0','0','" & EbiInput.MultiCapGrowthPCT * 100 & "','0',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & EbiInput.BluechipPCT * 100 & "','" & EbiInput.OpportunityPCT * 100 & "','" & EbiInput.MaximizerPCT * 100 & "','" & EbiInput.MultiCapBalPCT * 100 & "','" & EbiInput.IncomePCT * 100 & "','" & EbiInput.MoneyMarketPCT * 100 & "','0','0','0','"
            sarrdbsql(0) = sarrdbsql(0) & "0','0','0','0',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & EbiInput.MultiCapGrowthPCT2 & "','0','" & EbiInput.BluechipPCT2 & "','" & EbiInput.OpportunityPCT2 & "','" & EbiInput.MaximizerPCT2 & "','" & EbiInput.MultiCapBalPCT2 & "','" & EbiInput.IncomePCT2 & "','" & EbiInput.MoneyMarketPCT2 & "',0,0,0,0,0,"

            ' Free-text fields go through EscapeSqlText. Numbers are concatenated using the
            ' default string conversion of the current culture.
            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.ADBRSumAssured & "','" & EbiInput.IBRSumAssured & "','" & EbiInput.ADBRTerm & "','" & EbiInput.IBRTerm & "','" & EscapeSqlText(EbiInput.salesChannel) & "',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & EscapeSqlText(EbiInput.PortfolioStrategy) & "','" & EbiInput.AnnualPremium & "','" & EbiInput.ModalPremium & "' ,'" & EscapeSqlText(EbiInput.PremiumPaymentFrequencyDesc) & "',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.Term & "','" & EbiInput.PremiumPaymentTerm & "','" & EbiInput.SumAssured & "','0',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & EscapeSqlText(EbiInput.Gender) & "','" & EbiInput.Age & "','" & EscapeSqlText(EbiInput.FirstName) & "','" & EscapeSqlText(EbiInput.LastName) & "',"
            ' The stored tax rate is 0 when ServiceTaxNotApplicable is set, otherwise
            ' serviceTaxRate. NoServiceTax is appended unquoted.
            sarrdbsql(0) = sarrdbsql(0) & "' " & IIf(EbiInput.ServiceTaxNotApplicable, 0, serviceTaxRate) & "','" & EscapeSqlText(txtPODTotalFirstpremium.Text) & "','" & EscapeSqlText(EbiInput.PremiumOption) & "'," & NoServiceTax & ","
            ' The row ends with the policy year, the 8 that was passed to the calculation, the
            ' full name, scenario tag 1 and the allocation charge.
            sarrdbsql(0) = sarrdbsql(0) & "' " & Values(iCount).Year & "','" & 8 & "','" & EscapeSqlText(EbiInput.FirstName) & " " & EscapeSqlText(EbiInput.LastName) & "','1','" & Values(iCount).premiumAllocationCharge_Scene1 & "')"

            objDB.ExecuteNonSql(sarrdbsql)

            ' Second row for the same year, built the same way from the _Scene2 results.
            sarrdbsql(0) = ""
            sarrdbsql(0) = "Insert into EWII"
            sarrdbsql(0) = sarrdbsql(0) & " values('" & Values(iCount).amtAvailableForInvestment_Scene2 & "','" & Values(iCount).mortalityCharge_Scene2 & "','" & Values(iCount).serviceTaxYearly_Scene2 & "','" & Values(iCount).polAdminChargeYearly_Scene2 & "','" & Values(iCount).otherCharges_Scene2 & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & Values(iCount).totalFMCYearly_Scene2 & "','" & Values(iCount).totalGCYearly_Scene2 & "','" & Values(iCount).loyaltyAdditionYearly_Scene2 & "','" & Values(iCount).wealthBoosterYearly_Scene2 & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & Values(iCount).fundAtEnd_Scene2 & "','" & Values(iCount).surrenderValue_Scene2 & "','" & Values(iCount).deathBenefit_Scene2 & "'," & Values(iCount).commisionBrokerage_Scene2 & ","
            sarrdbsql(0) = sarrdbsql(0) & "'" & Values(iCount).fundBeforeFMC_Scene2 & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & Values(iCount).annualisedPremium_Scene2 & "',' " & Values(EbiInput.Term - 1).annualIRR10 & "','0','0','" & EbiInput.MultiCapGrowthPCT * 100 & "','0',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & EbiInput.BluechipPCT * 100 & "','" & EbiInput.OpportunityPCT * 100 & "','" & EbiInput.MaximizerPCT * 100 & "','" & EbiInput.MultiCapBalPCT * 100 & "','" & EbiInput.IncomePCT * 100 & "','" & EbiInput.MoneyMarketPCT * 100 & "','0','0','0','"
            sarrdbsql(0) = sarrdbsql(0) & "0','0','0','0',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & EbiInput.MultiCapGrowthPCT2 & "','0','" & EbiInput.BluechipPCT2 & "','" & EbiInput.OpportunityPCT2 & "','" & EbiInput.MaximizerPCT2 & "','" & EbiInput.MultiCapBalPCT2 & "','" & EbiInput.IncomePCT2 & "','" & EbiInput.MoneyMarketPCT2 & "',0,0,0,0,0,"

            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.ADBRSumAssured & "','" & EbiInput.IBRSumAssured & "','" & EbiInput.ADBRTerm & "','" & EbiInput.IBRTerm & "','" & EscapeSqlText(EbiInput.salesChannel) & "',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & EscapeSqlText(EbiInput.PortfolioStrategy) & "','" & EbiInput.AnnualPremium & "','" & EbiInput.ModalPremium & "' ,'" & EscapeSqlText(EbiInput.PremiumPaymentFrequencyDesc) & "',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.Term & "','" & EbiInput.PremiumPaymentTerm & "','" & EbiInput.SumAssured & "','0',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & EscapeSqlText(EbiInput.Gender) & "','" & EbiInput.Age & "','" & EscapeSqlText(EbiInput.FirstName) & "','" & EscapeSqlText(EbiInput.LastName) & "',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & IIf(EbiInput.ServiceTaxNotApplicable, 0, serviceTaxRate) & "','" & EscapeSqlText(txtPODTotalFirstpremium.Text) & "','" & EscapeSqlText(EbiInput.PremiumOption) & "'," & NoServiceTax & ","
            ' Uses 4 and tag 2 so the two scenario rows of a year can be told apart.
            sarrdbsql(0) = sarrdbsql(0) & "' " & Values(iCount).Year & "','" & 4 & "','" & EscapeSqlText(EbiInput.FirstName) & " " & EscapeSqlText(EbiInput.LastName) & "','2','" & Values(iCount).premiumAllocationCharge_Scene2 & "')"

            objDB.ExecuteNonSql(sarrdbsql)
        Next
    End Sub

    ''' <summary>
    ''' Doubles single quotes so a value such as O'Neil becomes O''Neil and stays inside its SQL
    ''' literal. Nothing is returned unchanged, and string concatenation treats it as empty.
    ''' </summary>
    Private Shared Function EscapeSqlText(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function


#End Region

End Class
