' Builds a year-by-year benefit illustration for this product and stores it in the ELII table.
' EBI_Generate copies form values into two parameter objects: EbiInput supplies the descriptive
' row fields and TradInput drives the ULIP calculator. It clears ELII, runs generateEBIULIP once
' for the whole term, and then writes two rows per policy year. Those rows are scenario 1, tied to
' the rate 8, and scenario 2, tied to the rate 4; both rates are passed to the calculator and
' written back into their rows.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.Office.Interop
Imports DocumentFormat.OpenXml.Packaging
Imports LAProducts.clsGlobalVariables

Partial Public Class ShubhLife
    Inherits Product


    ''' <summary>
    ''' Reads its inputs directly from the form's controls and fields, so those must be filled
    ''' before the call. Integer.Parse and Double.Parse throw on empty or non-numeric text, while
    ''' Val returns 0 or a leading number instead, e.g. Val("12abc") gives 12.
    ''' </summary>
    Public Overrides Sub EBI_Generate()

        InsertProdToCombo()

        EbiInput = New EBIInputParameters
        EbiInput.LoginAssistant = True
        sName_LSWII = FirstName & " " & LastName

        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        EbiInput.Age = Age
        EbiInput.Term = Integer.Parse(cmbPolicyTerm.Text)
        EbiInput.DeathBenefit = Integer.Parse(txtSA.Text)
        EbiInput.PremiumPaymentTerm = Val(txtPPTerm.Text)
        ' The frequency is upper-cased for EbiInput, which is what gets stored, whereas TradInput
        ' receives the text exactly as typed.
        EbiInput.PremiumPaymentFrequencyDesc = UCase$(cmbPODPaymentMode.Text)
        EbiInput.ModalPremium = Val(txtModalPremium.Text)
        EbiInput.PremiumAmount = (dblAnnualPremium)
        EbiInput.SalesChannel = cmbSalesChannel.Text

        ' The gender test ignores case, so "male" also matches. Any other value, including an
        ' empty string, falls to code 2 and the "Ms." prefix, so a female "Asha" is stored as
        ' "Ms.Asha".
        If UCase(Gender) = "MALE" Then
            EbiInput.Gender = 1
            EbiInput.GenderID = 1
            EbiInput.FirstName = "Mr." & FirstName
        Else
            EbiInput.Gender = 2
            EbiInput.GenderID = 2
            EbiInput.FirstName = "Ms." & FirstName
        End If

        EbiInput.ServiceTaxNotApplicable = True
        Dim TradInput As New TradInputParameter
        Dim Rates As TraditionalOutputParameters()
        Dim Payout As String
        Dim outrate(), outpay() As Double


        Dim UlipInput As ULIPCalculation
        Dim ebirec As Integer
        Dim nCount As Integer

        TradInput.FirstName = FirstName
        TradInput.LastName = LastName
        TradInput.PremiumAmount = Double.Parse(txtPODAnnualPremium.Text)
        TradInput.DeathBenefit = Double.Parse(txtSA.Text)
        TradInput.Age = Age
        TradInput.Term = Integer.Parse(cmbPolicyTerm.Text)
        TradInput.PremiumPaymentTerm = Convert.ToInt32(txtPPTerm.Text)
        TradInput.ModalPremium = Double.Parse(txtModalPremium.Text)
        TradInput.PremiumPaymentFrequencyDesc = (cmbPODPaymentMode.Text)
        TradInput.AnnualPremium = Convert.ToDouble(txtPODAnnualPremium.Text)
        ' The fixed 35/65 fund split is mirrored into EbiInput so that the stored rows show 35 and
        ' 65 after the later multiplication by 100.
        TradInput.MultiCapGrowthPCT = 0.35
        TradInput.IncomePCT = 0.65
        EbiInput.MultiCapGrowthPCT = TradInput.MultiCapGrowthPCT
        EbiInput.IncomePCT = TradInput.IncomePCT
        TradInput.PortfolioStrategy = "Fixed"
        TradInput.salesChannel = cmbSalesChannel.Text
        TradInput.AnnualPremium = Convert.ToDouble(txtPODAnnualPremium.Text)
        TradInput.ServiceTaxNotApplicable = False
        TradInput.SumAssured = Double.Parse(txtSA.Text)
        ' This later assignment from NoServiceTax overrides the False set a few lines earlier, so
        ' NoServiceTax is the value the calculator sees.
        TradInput.ServiceTaxNotApplicable = NoServiceTax
        TradInput.salesChannel = cmbSalesChannel.Text
        If UCase(Gender) = "MALE" Then
            TradInput.GenderID = 1
            TradInput.FirstName = "Mr." & FirstName
        Else
            TradInput.GenderID = 2
            TradInput.FirstName = "Ms." & FirstName
        End If

        TradInput.Gender = Gender
        ' These arrays hold one slot per policy year and are handed to the calculator zero-filled;
        ' for a 10-year term the indices run 0 to 9.
        ReDim outrate(TradInput.Term - 1)
        ReDim outpay(TradInput.Term - 1)
        For nCount = 0 To TradInput.Term - 1
            outrate(nCount) = 0.0
            outpay(nCount) = 0.0
        Next

        ' Emptying ELII first leaves the table holding only this run's rows, which keeps each year
        ' and scenario pair unique.
        sarrdbsql(0) = "Delete * from ELII"
        objDB.ExecuteNonSql(sarrdbsql)

        UlipInput = New ULIPCalculation()

        ' The returned array replaces this one. The row loop reads indexes up to EbiInput.Term -
        ' 1, which is parsed from the same combo text, so the result needs at least Term entries.
        ReDim Rates(TradInput.Term - 1)

        Rates = UlipInput.generateEBIULIP("GWP", TradInput, 8, 4, outrate, outpay)

        ' A premium payment term of exactly 5 gives "Yearly"; any other term, such as 10, gives
        ' "Single Pay".
        If EbiInput.PremiumPaymentTerm = 5 Then
            Payout = "Yearly"
        Else : Payout = "Single Pay"
        End If

        ' Each iteration writes one row per scenario, so a 10-year term produces 20 rows. Values
        ' are concatenated into the SQL text, and text fields pass through Replace, which doubles
        ' single quotes so that a name like O'Neil stays inside its literal.
        For ebirec = 0 To (EbiInput.Term - 1)
            sarrdbsql(0) = ""

            'Scenario 1
            sarrdbsql(0) = "Insert into ELII"
            sarrdbsql(0) += " values('" & Rates(ebirec).amtAvailableForInvestment_Scene1 & "','" & Rates(ebirec).mortalityCharge_Scene1 & "','" & Rates(ebirec).serviceTaxYearly_Scene1 & "','" & Rates(ebirec).polAdminChargeYearly_Scene1 & _
                "','" & Rates(ebirec).otherCharges_Scene1 & "',"
            sarrdbsql(0) += " '" & Rates(ebirec).totalFMCYearly_Scene1 & "','" & Rates(ebirec).totalGCYearly_Scene1 & "','" & Rates(ebirec).loyaltyAdditionYearly_Scene1 & "','" & Rates(ebirec).wealthBoosterYearly_Scene1 & "',"
            sarrdbsql(0) += " '" & Rates(ebirec).fundAtEnd_Scene1 & "','" & Rates(ebirec).surrenderValue_Scene1 & "','" & Rates(ebirec).deathBenefit_Scene1 & "'," & Rates(ebirec).commisionBrokerage_Scene1 & ","
            sarrdbsql(0) += "'" & Rates(ebirec).fundBeforeFMC_Scene1 & "',"
            ' The IRR is always read from the final year's element, so every row in a run carries
            ' the same value. Percentages are scaled here, turning 0.35 into 35.
            sarrdbsql(0) += " '" & Rates(ebirec).annualisedPremium_Scene1 & "',' " & Rates(EbiInput.Term - 1).annualIRR10 & "','0','0','" & EbiInput.MultiCapGrowthPCT * 100.0R & "','0',"
            sarrdbsql(0) += " '" & EbiInput.BluechipPCT * 100.0R & "','" & EbiInput.OpportunityPCT * 100.0R & "','" & EbiInput.MaximizerPCT * 100.0R & "','" & EbiInput.MultiCapBalPCT * 100.0R & "','" & EbiInput.IncomePCT * 100.0R & "','" & EbiInput.MoneyMarketPCT * 100.0R & "','0','0','0','"
            sarrdbsql(0) += "0','0','0','0',"
            sarrdbsql(0) += " '" & EbiInput.MultiCapGrowthPCT2 & "','0','" & EbiInput.BluechipPCT2 & "','" & EbiInput.OpportunityPCT2 & "','" & EbiInput.MaximizerPCT2 & "','" & EbiInput.MultiCapBalPCT2 & "','" & EbiInput.IncomePCT2 & "','" & EbiInput.MoneyMarketPCT2 & "',0,0,0,0,0,"
            sarrdbsql(0) += "' " & EbiInput.ADBRSumAssured & "','" & EbiInput.IBRSumAssured & "','" & EbiInput.ADBRTerm & "','" & EbiInput.IBRTerm & "','" & Replace(EbiInput.SalesChannel, "'", "''") & "',"
            sarrdbsql(0) += "' " & Replace(EbiInput.PortfolioStrategy, "'", "''") & "','" & EbiInput.AnnualPremium & "','" & EbiInput.ModalPremium & "' ,'" & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "',"
            sarrdbsql(0) += "' " & EbiInput.Term & "','" & EbiInput.PremiumPaymentTerm & "','" & EbiInput.SumAssured & "','0',"
            sarrdbsql(0) += "' " & EbiInput.Gender & "','" & EbiInput.Age & "','" & Replace(EbiInput.FirstName, "'", "''") & "','" & Replace(EbiInput.LastName, "'", "''") & "',"
            ' Only scenario 1 records the total first premium textbox; 12.36 is written as a
            ' constant.
            sarrdbsql(0) += "' " & 12.36 & "','" & Replace(txtPODTotalFirstPremium.Text, "'", "''") & "','" & Replace(EbiInput.PremiumOption, "'", "''") & "',false,"
            ' The values statement names no columns, so the order of the values must match ELII's
            ' column order exactly. This closes with the year, the rate 8, the full name, the
            ' scenario marker '1' and the allocation charge.
            sarrdbsql(0) += "' " & CInt(Rates(ebirec).Year) & "','" & 8 & "','" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','1','" & Rates(ebirec).premiumAllocationCharge_Scene1 & "')"

            ' Runs immediately, so an error in a later year leaves the earlier years' rows already
            ' inserted.
            objDB.ExecuteNonSql(sarrdbsql)


            sarrdbsql(0) = ""
            'Scenario 2
            sarrdbsql(0) = "Insert into ELII"
            ' Scenario 2 repeats the scenario 1 layout value for value but reads the _Scene2
            ' results.
            sarrdbsql(0) += " values('" & Rates(ebirec).amtAvailableForInvestment_Scene2 & "','" & Rates(ebirec).mortalityCharge_Scene2 & "','" & Rates(ebirec).serviceTaxYearly_Scene2 & "','" & Rates(ebirec).polAdminChargeYearly_Scene2 & _
                "','" & Rates(ebirec).otherCharges_Scene2 & "',"
            sarrdbsql(0) += " '" & Rates(ebirec).totalFMCYearly_Scene2 & "','" & Rates(ebirec).totalGCYearly_Scene2 & "','" & Rates(ebirec).loyaltyAdditionYearly_Scene2 & "','" & Rates(ebirec).wealthBoosterYearly_Scene2 & "',"
            sarrdbsql(0) += " '" & Rates(ebirec).fundAtEnd_Scene2 & "','" & Rates(ebirec).surrenderValue_Scene2 & "','" & Rates(ebirec).deathBenefit_Scene2 & "'," & Rates(ebirec).commisionBrokerage_Scene2 & ","
            sarrdbsql(0) += "'" & Rates(ebirec).fundBeforeFMC_Scene2 & "',"
            sarrdbsql(0) += " '" & Rates(ebirec).annualisedPremium_Scene2 & "',' " & Rates(EbiInput.Term - 1).annualIRR10 & "','0','0','" & EbiInput.MultiCapGrowthPCT * 100.0R & "','0',"
            sarrdbsql(0) += " '" & EbiInput.BluechipPCT * 100.0R & "','" & EbiInput.OpportunityPCT * 100.0R & "','" & EbiInput.MaximizerPCT * 100.0R & "','" & EbiInput.MultiCapBalPCT * 100.0R & "','" & EbiInput.IncomePCT * 100.0R & "','" & EbiInput.MoneyMarketPCT * 100.0R & "','0','0','0','"
            sarrdbsql(0) += "0','0','0','0',"
            sarrdbsql(0) += " '" & EbiInput.MultiCapGrowthPCT2 & "','0','" & EbiInput.BluechipPCT2 & "','" & EbiInput.OpportunityPCT2 & "','" & EbiInput.MaximizerPCT2 & "','" & EbiInput.MultiCapBalPCT2 & "','" & EbiInput.IncomePCT2 & "','" & EbiInput.MoneyMarketPCT2 & "',0,0,0,0,0,"
            sarrdbsql(0) += "' " & EbiInput.ADBRSumAssured & "','" & EbiInput.IBRSumAssured & "','" & EbiInput.ADBRTerm & "','" & EbiInput.IBRTerm & "','" & Replace(EbiInput.SalesChannel, "'", "''") & "',"
            sarrdbsql(0) += "' " & Replace(EbiInput.PortfolioStrategy, "'", "''") & "','" & EbiInput.AnnualPremium & "','" & EbiInput.ModalPremium & "' ,'" & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "',"
            sarrdbsql(0) += "' " & EbiInput.Term & "','" & EbiInput.PremiumPaymentTerm & "','" & EbiInput.SumAssured & "','0',"
            sarrdbsql(0) += "' " & EbiInput.Gender & "','" & EbiInput.Age & "','" & Replace(EbiInput.FirstName, "'", "''") & "','" & Replace(EbiInput.LastName, "'", "''") & "',"
            ' In this scenario the first-premium column is written as 0 rather than taken from the
            ' textbox.
            sarrdbsql(0) += "' " & 12.36 & "','" & 0 & "','" & Replace(EbiInput.PremiumOption, "'", "''") & "',false,"
            ' This row is tagged with the rate 4 and the scenario marker '2', which is how the two
            ' rows of one year are told apart.
            sarrdbsql(0) += "' " & CInt(Rates(ebirec).Year) & "','" & 4 & "','" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','2','" & Rates(ebirec).premiumAllocationCharge_Scene2 & "')"

            ' Each year's scenario 2 row is inserted straight after its scenario 1 row.
            objDB.ExecuteNonSql(sarrdbsql)
        Next

    End Sub
End Class
