' Loads saved application details into the form's controls and flags, and builds a benefit
' illustration dataset that is rendered to a PDF and opened. EBI_Generate fills EbiInput from form
' fields and starts from an empty copy of the create_dataSet schema. It runs one scenario per
' five-year step using rows of dt_payout, then derives a yearly payout schedule from the resulting
' InvestmentReturn tables and shifts it by one year. That schedule feeds a combined year-by-year
' table with a totals row and a one-row summary before CreatePDF is called. The class-level Sum_
' accumulators are shared across these steps and are reset only at the end of EBI_Generate.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.IO
Imports System.Text
Imports System.Math
Partial Public Class MultipleWealthBuilder
    Inherits Product
#Region "CBA Variables"

    'EBI
#End Region
#Region "Control Declaration"

#End Region

    ''' <summary>
    ''' Reads every row for the application number, so if several rows match, the last one read sets
    ''' the controls and fields. The OleDb "?" placeholder is filled by position, not by the
    ''' parameter name, and a Nothing application number is sent as an empty string. The Finally
    ''' block closes the reader first, then disposes the command and closes the connection.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim ConnectionNew As New OleDbConnection
        Dim CommandNew As New OleDbCommand
        Dim DataReaderNew As OleDbDataReader = Nothing
        ConnectionNew.ConnectionString = ConnectionString

        ConnectionNew.Open()
        Try
        CommandNew.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        CommandNew.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        CommandNew.Connection = ConnectionNew
        DataReaderNew = CommandNew.ExecuteReader
        While DataReaderNew.Read
            cmbPODPaymentMode.SelectedIndex = Common.GetComboText(DataReaderNew.Item("MODEOFPAYMENT"), cmbPODPaymentMode)
            AppNo = DataReaderNew.Item("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(DataReaderNew.Item("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(DataReaderNew.Item("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(DataReaderNew.Item("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = DataReaderNew.Item("MICR_CODE")
            PinCode = DataReaderNew.Item("PIN_CODE")
            TotalFPD = DataReaderNew.Item("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(DataReaderNew.Item("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' The three status flags are True only when the column text is exactly "Submitted".
            ' Any other text, and a DBNull (whose ToString is empty), gives False.
            IsSignedBI = IIf(DataReaderNew.Item("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(DataReaderNew.Item("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(DataReaderNew.Item("NOM_AP").ToString = "Submitted", True, False)
        End While
        Finally
        If DataReaderNew IsNot Nothing Then DataReaderNew.Close()
        CommandNew.Dispose()
        ConnectionNew.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Integer.Parse throws if the modal premium text is empty or has decimals, for example
    ''' "1000.50".
    ''' </summary>
    Public Sub CalculateComboPremium()
        Dim dServiceTax As Double
        BaseProdPaymentMode = cmbPODPaymentMode.Text


        dServiceTax = 0.03

        dTotalPremiumWOXRT_GSIP = Integer.Parse(txtPODModalPremium.Text)

    End Sub
    ''' <summary>
    ''' Returns True only when LoadComplete is True; otherwise the function's default value False is
    ''' returned without any lookup.
    ''' </summary>
    Function SumAssuredSustability(ByVal intPTerm As Integer) As Boolean

        Dim dSustabilityParameter As Double
        Dim iColVal As Integer
        Dim dSustabilityAmount As Double
        Dim dPolSusAmt As Double
        If LoadComplete = True Then
            iColVal = 0
            objParameterToRead = New EBIParameters()
            SumAssuredSustability = True
            ' Maps the term to a column of the sustainability table: 10→1, 15→2, 20→3, 25→4, a
            ' term equal to iRowsPerPage_GSIP→5, and anything else→0. If iRowsPerPage_GSIP equals
            ' one of 10 to 25, the earlier branch wins.
            If intPTerm = 10 Then
                iColVal = 1
            ElseIf intPTerm = 15 Then
                iColVal = 2
            ElseIf intPTerm = 20 Then
                iColVal = 3
            ElseIf intPTerm = 25 Then
                iColVal = 4
            ElseIf intPTerm = iRowsPerPage_GSIP Then
                iColVal = 5
            End If
            dSustabilityParameter = objParameterToRead.getValueForDArray("WB_Sustainability", Integer.Parse(Age), iColVal)
            ' Example: a premium of 50000 and a term of 25 at age 30 gives Max(500000,
            ' 0.5×50000×25=625000) = 625000. At age 50 it gives Max(500000, 312500) = 500000.
            If Age >= 0 And Age < 45 Then
                dPolSusAmt = Max((Convert.ToInt64(txtPODModalPremium.Text) * 10), (0.5 * Convert.ToInt64(txtPODModalPremium.Text) * intPTerm))
            Else
                dPolSusAmt = Max((Convert.ToInt64(txtPODModalPremium.Text) * 10), (0.25 * Convert.ToInt64(txtPODModalPremium.Text) * intPTerm))
            End If
            dSustabilityAmount = Convert.ToInt64(txtPODModalPremium.Text) * dSustabilityParameter

        End If
    End Function

    Public Overrides Sub EBI_Generate()
        Dim pay6, pay10, To6cumm, To10cumm, temp6, temp10 As Double
        InsertProdToCombo()

        iTerm_WB = Integer.Parse(txtPODTerm.Text)
        ' ReDim uses an upper bound, so Output gets term+1 elements (indexes 0 to term).
        ReDim Output(iTerm_WB)

        ' Clone copies only the schema, so each run starts with empty tables.
        ds = create_dataSet.Clone()
        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        EbiInput.PremiumAmount = Double.Parse(txtPODModalPremium.Text)

        EbiInput.DeathBenefit = 0
        EbiInput.Age = Age
        EbiInput.Term = Integer.Parse(txtPODTerm.Text)
        EbiInput.PremiumPaymentTerm = Convert.ToInt32(CmbPPT.Text)

        EbiInput.PortfolioStratery = 1

        EbiInput.ServiceTaxNotApplicable = ServiceTaxNotApplicable
        EbiInput.ModalPremium = Double.Parse(txtPODModalPremium.Text)
        EbiInput.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text

        EbiInput.OpportunityPCT = 0
        EbiInput.MultiCapGrowthPCT = 0
        EbiInput.BluechipPCT = 0
        EbiInput.MultiCapBalPCT = 0
        ' Only the income and money market shares are non-zero; Val("60")/100 gives 0.6, and text
        ' that is not numeric gives 0.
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
        EbiInput.SalesChannel = cmbSalesChannel.Text

        Dim Row As DataRow
        Dim i As Integer
        Dim k As Integer
        Dim j As Integer
        Dim KEY As String
        Dim rr As DataRow
        Dim II As Integer
        Dim ii1 As Integer
        Dim TotInvReturn, MaturityAddReturn As Integer
        Dim InvReturnTable As String

        Dim Row3 As DataRow
        Dim Row4 As DataRow

        ' Any gender other than "MALE" in any letter case, including an empty value, gets GenderID
        ' 2 and the "Ms." prefix.
        If UCase(Gender) = "MALE" Then
            EbiInput.GenderID = 1
            EbiInput.FirstName = "Mr." & FirstName
        Else
            EbiInput.GenderID = 2
            EbiInput.FirstName = "Ms." & FirstName
        End If
        EbiInput.Gender = Gender



        ' k is the years until income starts and j is the number of income years, both ends
        ' included. Example: age 35, start 45, end 64 gives k=10 and j=20, so MaturityAddReturn=10
        ' and TotInvReturn=25.
        k = Integer.Parse(cmbincomestartAge.Text) - Age
        j = Integer.Parse(cmbincomeEndAge.Text) - Integer.Parse(cmbincomestartAge.Text) + 1
        MaturityAddReturn = k

        TotInvReturn = k + j - 5

        Row = ds.Tables("EBIResponse").NewRow()
        ds.Tables("EBIResponse").Rows.Add(Row)


        With ds.Tables("EBIResponse")
            .Rows(0)("FirstName") = EbiInput.FirstName
            .Rows(0)("LastName") = EbiInput.LastName
            .Rows(0)("DateOfBirth") = Format(DateOfBirth, "dd-MMM-yyyy")
            .Rows(0)("Gender") = EbiInput.Gender
            .Rows(0)("MaritalStatus") = MaritalStatus
            .Rows(0)("Age") = Age
            .Rows(0)("Staff") = False
            .Rows(0)("AgeProof") = 0
            .Rows(0)("IncomeEndAge") = cmbincomeEndAge.Text
            .Rows(0)("IncomeStartAge") = cmbincomestartAge.Text
            ' With the example above, (25−10)/5+1 gives 4, the same count of scenarios the loop
            ' below runs.
            .Rows(0)("NumberOfPolicy") = (TotInvReturn - MaturityAddReturn) / 5 + 1
            .Rows(0)("ErrorCode") = "E00"
            .Rows(0)("ErrorMessage") = "Success"

        End With

        Dim nTableCount As Integer
        nTableCount = 1

        ' II takes 10, 15, 20, 25 and ii1 = II/5−2 gives dt_payout rows 0 to 3. The Double result
        ' is rounded when stored in the Integer, so k=12 gives 0.4, which becomes row 0.
        For II = MaturityAddReturn To TotInvReturn Step 5
            ii1 = (II / 5) - 2
            EbiInput.Term = dt_payout.Rows(ii1)("Term")
            EbiInput.DeathBenefit = Math.Round(dt_payout.Rows(ii1)("Final_SA"))
            EbiInput.ModalPremium = Math.Round(dt_payout.Rows(ii1)("Final_premium"))
            EbiInput.PremiumAmount = Math.Round(dt_payout.Rows(ii1)("Final_premium"))

            ' The counter runs 1, 2, … in the same order as the InvestmentReturn1,
            ' InvestmentReturn2 … tables read in the payout loop.
            EBI_Generate_Scenario_WB(nTableCount)
            nTableCount = nTableCount + 1
        Next

        ' Builds j+1 rows; rows 0 to j−1 hold income years k+i, and row j is all zero. In every
        ' fifth row (i=0,5,10,15) the payout is one fifth of that policy's fund value. In other
        ' rows the previous payout grows by a fixed factor.
        For i = 0 To j
            Row3 = ds.Tables("SystematicIllustration").NewRow()
            ds.Tables("SystematicIllustration").Rows.Add(Row3)

            With ds.Tables("SystematicIllustration")
                If i <= (j - 1) Then
                    .Rows(i)("Year") = (k + i)

                    If i Mod 5 = 0 Then
                        ii1 = (i / 5) + 1

                        InvReturnTable = "InvestmentReturn" & ii1

                        ' The fund row is MaturityAddReturn−1+i. With k=10, i=0 reads row 9 of
                        ' InvestmentReturn1, and i=5 reads row 14 of InvestmentReturn2. Example: a
                        ' FundValue6 of 500000 gives a payout of 100000, and the next year gives
                        ' Round(100000×1.044041221)=104404.
                        .Rows(i)("PayoutAmount6") = Math.Round(Convert.ToDouble(ds.Tables(InvReturnTable).Rows(MaturityAddReturn - 1 + i)("FundValue6") / 5))

                        .Rows(i)("MaturityBenefit6") = Math.Round(Convert.ToDouble(ds.Tables(InvReturnTable).Rows(MaturityAddReturn - 1 + i)("FundValue6")))
                        .Rows(i)("PayoutAmount10") = Math.Round(Convert.ToDouble(ds.Tables(InvReturnTable).Rows(MaturityAddReturn - 1 + i)("FundValue10") / 5))
                        .Rows(i)("MaturityBenefit10") = Math.Round(Convert.ToDouble(ds.Tables(InvReturnTable).Rows(MaturityAddReturn - 1 + i)("FundValue10")))
                    Else


                        .Rows(i)("MaturityBenefit6") = 0
                        .Rows(i)("PayoutAmount6") = Math.Round(pay6 * 1.044041221)
                        .Rows(i)("MaturityBenefit10") = 0
                        .Rows(i)("PayoutAmount10") = Math.Round(pay10 * 1.0834390030058)
                    End If


                    ' These totals are taken before the shift below, so they cover all j computed
                    ' payouts.
                    To6cumm = To6cumm + .Rows(i)("PayoutAmount6")
                    To10cumm = To10cumm + .Rows(i)("PayoutAmount10")
                    ' Holds this year's payout so the next non-fifth year can grow it.
                    pay6 = .Rows(i)("PayoutAmount6")
                    pay10 = .Rows(i)("PayoutAmount10")
                Else
                    .Rows(i)("Year") = (k + i)
                    .Rows(i)("MaturityBenefit6") = 0
                    .Rows(i)("PayoutAmount6") = 0
                    .Rows(i)("MaturityBenefit10") = 0
                    .Rows(i)("PayoutAmount10") = 0
                End If
            End With
        Next
        ' Shifts payouts down one row. Row 0 becomes 0 and row i takes row i−1's original value,
        ' which temp6 and temp10 keep before it is overwritten. The zero row at j therefore
        ' receives the last computed payout.
        pay6 = 0
        pay10 = 0
        For i = 0 To j
            With ds.Tables("SystematicIllustration")
                pay6 = .Rows(i)("PayoutAmount6")
                pay10 = .Rows(i)("PayoutAmount10")
                If i = 0 Then
                    .Rows(i)("PayoutAmount10") = 0
                    .Rows(i)("PayoutAmount6") = 0
                Else
                    .Rows(i)("PayoutAmount10") = temp10
                    .Rows(i)("PayoutAmount6") = temp6
                End If
                temp6 = pay6
                temp10 = pay10
            End With
        Next

        ' The loop below indexes rows k−1 through j+k, so those rows must already exist; only one
        ' row is added here.
        Row4 = ds.Tables("ComboInvestmentReturn").NewRow()
        ds.Tables("ComboInvestmentReturn").Rows.Add(Row4)

        ' With k=10 and j=20, i runs 9 to 29 (Years 10 to 30), reading schedule rows 0 to 20. Rows
        ' with i≥25 have premium, fund and benefit columns set to zero.
        For i = k - 1 To j + k - 1
            With ds.Tables("ComboInvestmentReturn")
                .Rows(i)("Year") = i + 1
                .Rows(i)("Age") = Age + i
                If i >= TotInvReturn Then
                    .Rows(i)("AnnualPremium") = 0
                    .Rows(i)("FundValue6") = 0

                    .Rows(i)("SurrenderValue6") = 0
                    .Rows(i)("DeathBenefit6") = 0
                    .Rows(i)("FundValue10") = 0
                    .Rows(i)("SurrenderValue10") = 0
                    .Rows(i)("DeathBenefit10") = 0
                End If
                .Rows(i)("IncomeAmount6") = Math.Round(Convert.ToDouble(ds.Tables("SystematicIllustration").Rows(i - k + 1)("PayoutAmount6")))
                Sum_IncomeAmount6 += Math.Round(Convert.ToDouble(ds.Tables("SystematicIllustration").Rows(i - k + 1)("PayoutAmount6")))

                .Rows(i)("IncomeAmount10") = Math.Round(Convert.ToDouble(ds.Tables("SystematicIllustration").Rows(i - k + 1)("PayoutAmount10")))
                Sum_IncomeAmount10 += Math.Round(Convert.ToDouble(ds.Tables("SystematicIllustration").Rows(i - k + 1)("PayoutAmount10")))
            End With
        Next

        ' The totals row sits at j+k, directly after the last year row.
        i = j + k

        With ds.Tables("ComboInvestmentReturn")
            .Rows(i)("Year") = "Total"
            .Rows(i)("Age") = 0
            .Rows(i)("AnnualPremium") = Sum_AnnualPremium
            .Rows(i)("FundValue6") = 0
            .Rows(i)("SurrenderValue6") = 0
            .Rows(i)("DeathBenefit6") = 0
            .Rows(i)("IncomeAmount6") = Sum_IncomeAmount6
            .Rows(i)("FundValue10") = 0
            .Rows(i)("SurrenderValue10") = 0
            .Rows(i)("DeathBenefit10") = 0
            .Rows(i)("IncomeAmount10") = Sum_IncomeAmount10
        End With

        rr = ds.Tables("ComboSummary").NewRow()
        ds.Tables("ComboSummary").Rows.Add(rr)


        With ds.Tables("ComboSummary")
            .Rows(0)("AnnualPremium") = Convert.ToInt64(txtFinalAmt.Text)
            ' The first payout comes from row 1 because the shift zeroed row 0.
            .Rows(0)("FirstPayout6") = Math.Round(Convert.ToDouble(ds.Tables("SystematicIllustration").Rows(1)("PayoutAmount6")))

            .Rows(0)("LastPayout6") = Math.Round(Convert.ToDouble(ds.Tables("SystematicIllustration").Rows(j)("PayoutAmount6")))

            .Rows(0)("FirstPayout10") = Math.Round(Convert.ToDouble(ds.Tables("SystematicIllustration").Rows(1)("PayoutAmount10")))

            .Rows(0)("LastPayout10") = Math.Round(Convert.ToDouble(ds.Tables("SystematicIllustration").Rows(j)("PayoutAmount10")))

            ' Adds Final_premium over all dt_payout rows and multiplies by the payment term.
            ' Example: four rows of 25000 with a term of 5 gives 500000.
            .Rows(0)("SumOfPremium") = Math.Round(Convert.ToDouble(dt_payout.Compute("Sum(Final_premium)", "") * Convert.ToInt64(CmbPPT.Text)))

            .Rows(0)("SumOfDeathBenefit") = Math.Round(Convert.ToDouble(dt_payout.Compute("Sum(Final_SA)", "")))

            .Rows(0)("SumOfPayout6") = Math.Round(Convert.ToDouble(To6cumm))

            .Rows(0)("SumOfPayout10") = Math.Round(Convert.ToDouble(To10cumm))
        End With

        ' Clears the class-level sums so the next call does not add onto this run's totals.
        Sum_AnnualPremium = 0
        Sum_IncomeAmount6 = 0
        Sum_IncomeAmount10 = 0


        Dim strFullName As String
        ' CreatePDF's returned path is opened with its default program only if the file exists.
        strFullName = CreatePDF(ds)

        If File.Exists(strFullName) Then
            Process.Start(strFullName)

        End If
    End Sub
End Class
