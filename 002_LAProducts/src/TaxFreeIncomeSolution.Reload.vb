' Reloads a saved application into this plan's form and builds its benefit illustration PDF.
' LoadDataonProduct reads the stored product-details row for an application number and pushes its
' values into combos and properties. EBI_Generate takes premium, term and income-age inputs from
' the form and runs one scenario per five-year block of the income period, using rows of
' dt_payout. It then fills the SystematicIllustration, ComboInvestmentReturn and ComboSummary
' tables of a fresh schema copy and passes the set to CreatePDF. The class-level Sum_ totals carry
' across calls and are set to zero at the end of EBI_Generate.
Imports System.IO
Imports System.Data.OleDb

Partial Public Class TaxFreeIncomeSolution
    Inherits Product



    ''' <summary>
    ''' If several rows match, each one overwrites the same fields, so the last row read wins. With
    ''' no matching row the form is left unchanged.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim cn As New OleDbConnection
        Dim cmd As New OleDbCommand
        cn.ConnectionString = ConnectionString
        cn.Open()
        Dim dr As OleDbDataReader = Nothing
        Try
        ' OleDb binds "?" placeholders by position, so the parameter name is not used; only the
        ' order of the AddWithValue calls matters. A Nothing application number is sent as an
        ' empty string.
        cmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        cmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        cmd.Connection = cn
        dr = cmd.ExecuteReader
        While dr.Read()
            cmbPODPaymentMode.SelectedIndex = Common.GetComboText(dr("MODEOFPAYMENT"), cmbPODPaymentMode)
            AppNo = dr("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(dr("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(dr("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(dr("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = dr("MICR_CODE")
            PinCode = dr("PIN_CODE")
            TotalFPD = dr("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(dr("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' These three flags are True only for the exact, case-sensitive text "Submitted". A
            ' DBNull column gives an empty string through ToString and so gives False.
            IsSignedBI = IIf(dr("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(dr("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(dr("NOM_AP").ToString = "Submitted", True, False)
        End While

        Finally
            ' The reader is checked for Nothing because ExecuteReader can throw before dr is
            ' assigned.
            If dr IsNot Nothing Then dr.Close()
            cmd.Dispose()
            cn.Close()
        End Try
    End Sub

    Public Sub CalculateComboPremium()
        BaseProdPaymentMode = cmbPODPaymentMode.Text
        Dim dAmt As Double = 0.03
        ' Integer.Parse throws for empty or decimal text such as "1500.50", and for values above
        ' Integer.MaxValue.
        dTotalPremiumWOXRT_GSIP = Integer.Parse(txtPODModalPremium.Text)
    End Sub

    ''' <summary>
    ''' The result is True whenever LoadComplete is set; otherwise it keeps the function's default
    ''' of False.
    ''' </summary>
    Public Function SumAssuredSustability(ByVal intPTerm As Integer) As Boolean
        If LoadComplete Then
            Dim sumTerm As Integer = 0
            objParameterToRead = New EBIParameters
            SumAssuredSustability = True
            ' Any term other than 10, 15, 20, 25 or 30 leaves sumTerm at 0.
            If intPTerm = 10 Then
                sumTerm = 1
            ElseIf intPTerm = 15 Then
                sumTerm = 2
            ElseIf intPTerm = 20 Then
                sumTerm = 3
            ElseIf intPTerm = 25 Then
                sumTerm = 4
            ElseIf intPTerm = 30 Then
                sumTerm = 5
            End If
            Dim dblIncomeMultiplier As Double = 10
            Dim IncomeAmount As Double
            Dim SumAssuredvale As Double
            ' Example: a premium of 50000 with a term of 20 gives Max(500000, 0.5*50000*20=500000)
            ' = 500000 under age 45. At 45 or older it gives Max(500000, 250000) = 500000.
            If Age >= 0 And Age < 45 Then
                SumAssuredvale = Math.Max(Convert.ToInt64(txtPODModalPremium.Text) * 10, 0.5 * Convert.ToInt64(txtPODModalPremium.Text) * intPTerm)
            Else
                SumAssuredvale = Math.Max(Convert.ToInt64(txtPODModalPremium.Text) * 10, 0.25 * Convert.ToInt64(txtPODModalPremium.Text) * intPTerm)
            End If
            IncomeAmount = Convert.ToInt64(txtPODModalPremium.Text) * dblIncomeMultiplier

        End If
    End Function

    Public Overrides Sub EBI_Generate()
        Dim strSummaryPDFPath As String
        Dim incomeAmount10, lastIncamount10, sumPayout10, incomeAmount6, lastIncamount6, sumPayout6 As Double

        InsertProdToCombo()
        iTerm_WB = Integer.Parse(txtPODTerm.Text)
        ' ReDim creates iTerm_WB+1 elements, indexed 0 through the term.
        ReDim Output(iTerm_WB)
        '-------------------------------------Initialize Dataset-------------------------------------'
        ds = create_dataSet.Clone

        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        EbiInput.PremiumAmount = Double.Parse(txtPODModalPremium.Text)
        EbiInput.DeathBenefit = 0
        EbiInput.Age = CInt(Age)
        EbiInput.Term = Integer.Parse(txtPODTerm.Text)
        EbiInput.ModalPremium = Double.Parse(txtPODModalPremium.Text)
        EbiInput.PremiumPaymentTerm = Convert.ToInt32(CmbPPT.Text)
        EbiInput.AnnualPremium = EbiInput.ModalPremium
        EbiInput.PortfolioStrategy = 1
        EbiInput.ServiceTaxNotApplicable = ServiceTaxNotApplicable
        EbiInput.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text
        EbiInput.OpportunityPCT = 0
        EbiInput.MultiCapGrowthPCT = 0
        EbiInput.BluechipPCT = 0
        EbiInput.MultiCapBalPCT = 0
        ' Val returns 0 for non-numeric text, so a value of "40" becomes 0.4.
        EbiInput.IncomePCT = Val(IncomeFundPer) / 100
        EbiInput.MoneyMarketPCT = Val(MoneyMarketPer) / 100
        EbiInput.DynamicPEPCT = 0
        EbiInput.MaximizerPCT = 0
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
        EbiInput.salesChannel = cmbSalesChannel.Text
        EbiInput.Gender = Gender
        '-------------------------------------Initialize Parameters-------------------------------------'
        Dim row, sumRow As DataRow
        Dim iTempCount, iWBCounter, iend, iRowCount As Integer
        Dim iRow As Integer
        '-------------------------------------Calculate Parameters-------------------------------------'
        Dim iAge As Integer = Int32.Parse(cmbincomestartAge.Text) - Age

        ' This is an inclusive count of income years. Example: age 40, start age 60 and end age 79
        ' give iAge 20 and iRowCount 20.
        iRowCount = Int32.Parse(cmbincomeEndAge.Text) - Int32.Parse(cmbincomestartAge.Text) + 1

        Dim istart As Integer = iAge

        ' iend marks the start of the last five-year block: in the example 20 + 20 - 5 = 35.
        iend = iAge + iRowCount - 5

        '-------------------------------------Create table for all Parameters to insert in PDF-------------------------------------'
        row = ds.Tables("EBIResponse").NewRow
        ds.Tables("EBIResponse").Rows.Add(row)
        With ds.Tables("EBIResponse")
            .Rows(0).Item("FirstName") = EbiInput.FirstName
            .Rows(0).Item("LastName") = EbiInput.LastName
            .Rows(0).Item("DateOfBirth") = Format(DateOfBirth, "dd-MMM-yyyy")
            .Rows(0).Item("Gender") = EbiInput.Gender
            .Rows(0).Item("MaritalStatus") = MaritalStatus
            .Rows(0).Item("Age") = Age
            .Rows(0).Item("Staff") = False
            .Rows(0).Item("AgeProof") = 0
            .Rows(0).Item("IncomeEndAge") = cmbincomeEndAge.Text
            .Rows(0).Item("IncomeStartAge") = cmbincomestartAge.Text
            ' With the example values, (35-20)/5+1 = 4, which matches the number of passes of the
            ' loop below (20, 25, 30, 35).
            .Rows(0).Item("NumberOfPolicy") = (iend - istart) / 5 + 1
            .Rows(0).Item("ErrorCode") = "E00"
            .Rows(0).Item("ErrorMessage") = "Success"
        End With
        iWBCounter = 1
        For iTempCount = istart To iend Step 5
            ' "/" divides in floating point and the result is rounded to Integer. In the example
            ' it yields rows 2, 3, 4 and 5, so dt_payout must hold a row at each of those indexes.
            iRow = iTempCount / 5 - 2
            EbiInput.Term = dt_payout.Rows(iRow).Item("Term")
            EbiInput.DeathBenefit = Math.Round(dt_payout.Rows(iRow).Item("Final_SA"))
            EbiInput.ModalPremium = Math.Round(dt_payout.Rows(iRow).Item("Final_premium"))
            EbiInput.AnnualPremium = EbiInput.ModalPremium
            EbiInput.SumAssured = EbiInput.DeathBenefit
            EbiInput.PremiumAmount = Math.Round(dt_payout.Rows(iRow).Item("Final_premium"))
            ' Blocks are numbered from 1 by iWBCounter. The loop below reads a table named
            ' "InvestmentReturn" plus that same number for each block.
            EBI_Generate_Scenario_WB(iWBCounter)

            iWBCounter = iWBCounter + 1
        Next


        ' The loop runs iRowCount+1 times. The extra last row is written as all zeros.
        For iTempCount = 0 To iRowCount
            row = ds.Tables("SystematicIllustration").NewRow
            ds.Tables("SystematicIllustration").Rows.Add(row)
            With ds.Tables("SystematicIllustration")
                If iTempCount <= iRowCount - 1 Then
                    .Rows(iTempCount).Item("Year") = iAge + iTempCount
                    ' At the start of each five-year block, iRow selects that block's table (1 for
                    ' years 0-4, 2 for 5-9, and so on). The payout is one fifth of the fund value
                    ' at position istart-1+iTempCount.
                    If iTempCount Mod 5 = 0 Then
                        iRow = (iTempCount / 5) + 1
                        Dim strfundvalue As String = "InvestmentReturn" & iRow
                        .Rows(iTempCount).Item("PayoutAmount6") = Math.Round(Convert.ToDouble(ds.Tables(strfundvalue).Rows(istart - 1 + iTempCount).Item("FundValue6") / 5))
                        .Rows(iTempCount).Item("MaturityBenefit6") = Math.Round(Convert.ToDouble(ds.Tables(strfundvalue).Rows(istart - 1 + iTempCount).Item("FundValue6")))
                        .Rows(iTempCount).Item("PayoutAmount10") = Math.Round(Convert.ToDouble(ds.Tables(strfundvalue).Rows(istart - 1 + iTempCount).Item("FundValue10") / 5))
                        .Rows(iTempCount).Item("MaturityBenefit10") = Math.Round(Convert.ToDouble(ds.Tables(strfundvalue).Rows(istart - 1 + iTempCount).Item("FundValue10")))
                    Else
                        .Rows(iTempCount).Item("MaturityBenefit6") = 0
                        ' Inside a block, each year's payout is the previous year's payout times a
                        ' fixed factor. For example, 10000 becomes Round(10440.41) = 10440 in the
                        ' 6 column.
                        .Rows(iTempCount).Item("PayoutAmount6") = Math.Round(incomeAmount6 * 1.044041221)
                        .Rows(iTempCount).Item("MaturityBenefit10") = 0
                        .Rows(iTempCount).Item("PayoutAmount10") = Math.Round(incomeAmount10 * 1.0834390030058)
                    End If
                    sumPayout6 += .Rows(iTempCount).Item("PayoutAmount6")
                    sumPayout10 += .Rows(iTempCount).Item("PayoutAmount10")
                    ' These keep this year's payout as the base for the next year's growth.
                    incomeAmount6 = .Rows(iTempCount).Item("PayoutAmount6")
                    incomeAmount10 = .Rows(iTempCount).Item("PayoutAmount10")

                Else
                    .Rows(iTempCount).Item("Year") = iAge + iTempCount
                    .Rows(iTempCount).Item("MaturityBenefit6") = 0
                    .Rows(iTempCount).Item("PayoutAmount6") = 0
                    .Rows(iTempCount).Item("MaturityBenefit10") = 0
                    .Rows(iTempCount).Item("PayoutAmount10") = 0
                End If
            End With
        Next
        incomeAmount6 = 0
        incomeAmount10 = 0
        ' This pass shifts every payout down by one row. Row 0 becomes 0, row k takes the original
        ' value of row k-1, and the extra last row receives the final real payout. The
        ' incomeAmount variables capture each value before it is overwritten.
        For iTempCount = 0 To iRowCount
            With ds.Tables("SystematicIllustration")
                incomeAmount6 = .Rows(iTempCount).Item("PayoutAmount6")
                incomeAmount10 = .Rows(iTempCount).Item("PayoutAmount10")
                If iTempCount = 0 Then
                    .Rows(iTempCount).Item("PayoutAmount10") = 0
                    .Rows(iTempCount).Item("PayoutAmount6") = 0

                Else
                    .Rows(iTempCount).Item("PayoutAmount10") = lastIncamount10
                    .Rows(iTempCount).Item("PayoutAmount6") = lastIncamount6
                End If
                lastIncamount6 = incomeAmount6
                lastIncamount10 = incomeAmount10
            End With
        Next

        sumRow = ds.Tables("ComboInvestmentReturn").NewRow
        ds.Tables("ComboInvestmentReturn").Rows.Add(sumRow)
        ' Rows are indexed directly, so the table must already hold rows up to index
        ' iRowCount+iAge. In the example, rows 19 to 39 read shifted SystematicIllustration rows 0
        ' to 20.
        For iTempCount = iAge - 1 To iRowCount + iAge - 1
            With ds.Tables("ComboInvestmentReturn")
                .Rows(iTempCount).Item("Year") = iTempCount + 1
                .Rows(iTempCount).Item("Age") = Age + iTempCount
                ' From the last block's start onward, premium, fund, surrender and death columns
                ' are shown as zero; only income amounts remain.
                If iTempCount >= iend Then
                    .Rows(iTempCount).Item("AnnualPremium") = 0
                    .Rows(iTempCount).Item("FundValue6") = 0
                    .Rows(iTempCount).Item("SurrenderValue6") = 0
                    .Rows(iTempCount).Item("DeathBenefit6") = 0
                    .Rows(iTempCount).Item("FundValue10") = 0
                    .Rows(iTempCount).Item("SurrenderValue10") = 0
                    .Rows(iTempCount).Item("DeathBenefit10") = 0
                End If
                .Rows(iTempCount).Item("IncomeAmount6") = Math.Round(Convert.ToDouble(ds.Tables("SystematicIllustration").Rows(iTempCount - iAge + 1).Item("PayoutAmount6")))
                Sum_IncomeAmount6 += Math.Round(Convert.ToDouble(ds.Tables("SystematicIllustration").Rows(iTempCount - iAge + 1).Item("PayoutAmount6")))
                .Rows(iTempCount).Item("IncomeAmount10") = Math.Round(Convert.ToDouble(ds.Tables("SystematicIllustration").Rows(iTempCount - iAge + 1).Item("PayoutAmount10")))
                Sum_IncomeAmount10 += Math.Round(Convert.ToDouble(ds.Tables("SystematicIllustration").Rows(iTempCount - iAge + 1).Item("PayoutAmount10")))
            End With
        Next
        ' The total row sits just after the last loop row, at index 40 in the example.
        iTempCount = iRowCount + iAge
        With ds.Tables("ComboInvestmentReturn")
            .Rows(iTempCount).Item("Year") = "Total"
            .Rows(iTempCount).Item("Age") = 0
            .Rows(iTempCount).Item("AnnualPremium") = Sum_AnnualPremium
            .Rows(iTempCount).Item("FundValue6") = 0
            .Rows(iTempCount).Item("SurrenderValue6") = 0
            .Rows(iTempCount).Item("DeathBenefit6") = 0
            .Rows(iTempCount).Item("IncomeAmount6") = Sum_IncomeAmount6
            .Rows(iTempCount).Item("FundValue10") = 0
            .Rows(iTempCount).Item("SurrenderValue10") = 0
            .Rows(iTempCount).Item("DeathBenefit10") = 0
            .Rows(iTempCount).Item("IncomeAmount10") = Sum_IncomeAmount10
        End With

        sumRow = ds.Tables("ComboSummary").NewRow
        ds.Tables("ComboSummary").Rows.Add(sumRow)
        With ds.Tables("ComboSummary")
            .Rows(0).Item("AnnualPremium") = Convert.ToInt64(txtFinalAmt.Text)
            ' Row 1 is read because row 0 was zeroed by the shift, and row iRowCount holds the
            ' last real payout.
            .Rows(0).Item("FirstPayout6") = Math.Round(Convert.ToDouble(ds.Tables("SystematicIllustration").Rows(1).Item("PayoutAmount6")))
            .Rows(0).Item("LastPayout6") = Math.Round(Convert.ToDouble(ds.Tables("SystematicIllustration").Rows(iRowCount).Item("PayoutAmount6")))
            .Rows(0).Item("FirstPayout10") = Math.Round(Convert.ToDouble(ds.Tables("SystematicIllustration").Rows(1).Item("PayoutAmount10")))
            .Rows(0).Item("LastPayout10") = Math.Round(Convert.ToDouble(ds.Tables("SystematicIllustration").Rows(iRowCount).Item("PayoutAmount10")))
            ' An empty filter makes Compute sum every dt_payout row. The premium total is then
            ' multiplied by the premium paying term.
            .Rows(0).Item("SumOfPremium") = Math.Round(Convert.ToDouble(dt_payout.Compute("Sum(Final_premium)", "") * Convert.ToInt64(CmbPPT.Text)))
            .Rows(0).Item("SumOfDeathBenefit") = Math.Round(Convert.ToDouble(dt_payout.Compute("Sum(Final_SA)", "")))
            .Rows(0).Item("SumOfPayout6") = Math.Round(Convert.ToDouble(sumPayout6))
            .Rows(0).Item("SumOfPayout10") = Math.Round(Convert.ToDouble(sumPayout10))

        End With
        ' These totals are class fields, so they are cleared here to let the next call accumulate
        ' from zero.
        Sum_AnnualPremium = 0
        Sum_IncomeAmount6 = 0
        Sum_IncomeAmount10 = 0
        strSummaryPDFPath = CreatePDF(ds)
        ' The PDF is opened with the system's default viewer only if CreatePDF's returned path
        ' exists.
        If File.Exists(strSummaryPDFPath) Then
            System.Diagnostics.Process.Start(strSummaryPDFPath)
        End If

    End Sub
End Class
