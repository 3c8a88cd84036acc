Partial Public Class EliteRetirementSolutionII
    Inherits Product

    ''' <summary>
    ''' Copies the report DataSet filled by EBI_Generate_Scenario_EWII into InputFiles records: one
    ''' summary record, plus one record per policy year for InvestmentReturn and for
    ''' ComboInvestmentReturn. Only the summary record and the combo records reach the PDF writer.
    ''' </summary>
    Protected Function AssignValues(ByVal dsEBI As DataSet, ByVal EbiInput As TradInputParameter) As String
        Dim x, rowcount As Integer

        Dim InputValues As New InputFiles
        ' Rows(0) means EBIResponse, PremiumSummary, Fund, Annuity10 and Annuity6 must each have
        ' at least one row.
        InputValues.EBI_Age = dsEBI.Tables("EBIResponse").Rows(0)("Age").ToString
        InputValues.EBI_Spouse = dsEBI.Tables("EBIResponse").Rows(0)("SpouseAge").ToString
        InputValues.F_Value = 1000
        InputValues.F_Name = 42432

        ' The scenario fills this cell with the modal premium text parsed as an integer and
        ' rounded, whatever the payment mode.
        InputValues.PS_AnnualPremium = dsEBI.Tables("PremiumSummary").Rows(0)("AnnualPremium").ToString

        ' The ATP amount and transfer date are set only when ATPAmount is non-empty. Otherwise
        ' they keep the InputFiles defaults.
        If Not dsEBI.Tables("PremiumSummary").Rows(0)("ATPAmount").ToString = "" Then
            ' The scenario writes ATPAmount only when manual fund allocation is off. With manual
            ' allocation the cell stays DBNull, and DBNull.ToString returns an empty string, so
            ' this block is skipped.
            InputValues.PS_ATPAmount = Convert.ToInt32(dsEBI.Tables("PremiumSummary").Rows(0)("ATPAmount"))
            ' The scenario fills this cell from the transfer month combo box, parsed as an
            ' integer.
            InputValues.PS_ATPTransferDate = CInt(dsEBI.Tables("PremiumSummary").Rows(0)("ATPTransferDate"))
        End If
        ' This is the rounded EbiInput.DeathBenefit. Sum assured copies that value, so the PDF
        ' labels it "Sum assured".
        InputValues.PS_DeathBenefit = dsEBI.Tables("PremiumSummary").Rows(0)("DeathBenefit").ToString
        InputValues.PS_ModeOfPayment = dsEBI.Tables("PremiumSummary").Rows(0)("ModeOfPayment").ToString
        ' The scenario writes the entered term here for "REGULAR PAY" and 5 for every other
        ' option.
        InputValues.PS_PremiumPaymentTerm = dsEBI.Tables("PremiumSummary").Rows(0)("PremiumPaymentTerm").ToString
        InputValues.PS_SalesChannel = 0
        ' The source fund comes from the first Fund row, not from PremiumSummary.
        InputValues.PS_SourceFundATP = dsEBI.Tables("Fund").Rows(0)("Name").ToString
        ' With manual allocation this cell is DBNull, so this gives an empty string.
        InputValues.PS_TargetFundATP = dsEBI.Tables("PremiumSummary").Rows(0)("TargetFundATP").ToString
        ' PS_Term is the scenario's EbiInput.Term, and it sets the size of both yearly arrays
        ' below.
        InputValues.PS_Term = dsEBI.Tables("PremiumSummary").Rows(0)("Term").ToString
        ' This is the IRR of the final projected year from the Scene1 results. Yield6 is not read
        ' here.
        InputValues.PS_Yield10 = dsEBI.Tables("PremiumSummary").Rows(0)("Yield10").ToString

        ' The VB bound is the upper index, so this holds PS_Term records. If the term is 0, the
        ' bound is -1, the array is empty and both yearly loops are skipped.
        Dim IR_InputValues(InputValues.PS_Term - 1) As InputFiles
        If IR_InputValues.Length > 0 Then IR_InputValues(x) = New InputFiles
        ' This reads rows 0 to PS_Term - 1 of InvestmentReturn. The table needs at least that many
        ' rows, or Rows(x) throws.
        For x = 0 To InputValues.PS_Term - 1
            ' Each element is created before it is filled, because a new array of InputFiles holds
            ' Nothing in every slot.
            IR_InputValues(x) = New InputFiles
            IR_InputValues(x).IR_AnnualPremium = dsEBI.Tables("InvestmentReturn").Rows(x)("AnnualPremium").ToString
            IR_InputValues(x).IR_AmountForInvestment = dsEBI.Tables("InvestmentReturn").Rows(x)("AmountForInvestment").ToString
            IR_InputValues(x).IR_ATF10 = dsEBI.Tables("InvestmentReturn").Rows(x)("ATF10").ToString
            IR_InputValues(x).IR_ATF6 = dsEBI.Tables("InvestmentReturn").Rows(x)("ATF6").ToString
            IR_InputValues(x).IR_Commission = dsEBI.Tables("InvestmentReturn").Rows(x)("Commission").ToString
            IR_InputValues(x).IR_DeathBenefit10 = dsEBI.Tables("InvestmentReturn").Rows(x)("DeathBenefit10").ToString
            IR_InputValues(x).IR_DeathBenefit6 = dsEBI.Tables("InvestmentReturn").Rows(x)("DeathBenefit6").ToString
            IR_InputValues(x).IR_FMC10 = dsEBI.Tables("InvestmentReturn").Rows(x)("FMC10").ToString
            IR_InputValues(x).IR_FMC6 = dsEBI.Tables("InvestmentReturn").Rows(x)("FMC6").ToString
            IR_InputValues(x).IR_FundBeforeFMC10 = dsEBI.Tables("InvestmentReturn").Rows(x)("FundBeforeFMC10").ToString
            IR_InputValues(x).IR_FundBeforeFMC6 = dsEBI.Tables("InvestmentReturn").Rows(x)("FundBeforeFMC6").ToString
            IR_InputValues(x).IR_FundValue10 = dsEBI.Tables("InvestmentReturn").Rows(x)("FundValue10").ToString
            IR_InputValues(x).IR_FundValue6 = dsEBI.Tables("InvestmentReturn").Rows(x)("FundValue6").ToString
            IR_InputValues(x).IR_GuaranteeCharge10 = dsEBI.Tables("InvestmentReturn").Rows(x)("GuaranteeCharge10").ToString
            IR_InputValues(x).IR_GuaranteeCharge6 = dsEBI.Tables("InvestmentReturn").Rows(x)("GuaranteeCharge6").ToString
            IR_InputValues(x).IR_MortalityCharge10 = dsEBI.Tables("InvestmentReturn").Rows(x)("MortalityCharge10").ToString
            IR_InputValues(x).IR_MortalityCharge6 = dsEBI.Tables("InvestmentReturn").Rows(x)("MortalityCharge6").ToString
            IR_InputValues(x).IR_PolicyAdminCharge = dsEBI.Tables("InvestmentReturn").Rows(x)("PolicyAdminCharge").ToString
            IR_InputValues(x).IR_PremiumAllocationCharge = dsEBI.Tables("InvestmentReturn").Rows(x)("PremiumAllocationCharge").ToString
            IR_InputValues(x).IR_ServiceTax10 = dsEBI.Tables("InvestmentReturn").Rows(x)("ServiceTax10").ToString
            IR_InputValues(x).IR_ServiceTax6 = dsEBI.Tables("InvestmentReturn").Rows(x)("ServiceTax6").ToString
            IR_InputValues(x).IR_SurrenderValue10 = dsEBI.Tables("InvestmentReturn").Rows(x)("SurrenderValue10").ToString
            IR_InputValues(x).IR_SurrenderValue6 = dsEBI.Tables("InvestmentReturn").Rows(x)("SurrenderValue6").ToString
            ' Years are numbered from 1, while the array index starts at 0.
            IR_InputValues(x).IR_Year = x + 1
        Next

        ' The 10 values come from the Scene1 projection: the purchase price is its rounded final
        ' fund value, and the annuity amount is what that price buys. The 6 values below come from
        ' Scene2 in the same way.
        InputValues.A10_AnnuityAmount = dsEBI.Tables("Annuity10").Rows(0)("AnnuityAmount").ToString
        InputValues.A10_PurchasePrice = dsEBI.Tables("Annuity10").Rows(0)("PurchasePrice").ToString
        InputValues.A6_AnnuityAmount = dsEBI.Tables("Annuity6").Rows(0)("AnnuityAmount").ToString
        InputValues.A6_PurchasePrice = dsEBI.Tables("Annuity6").Rows(0)("PurchasePrice").ToString

        ' Only indexes 0 to PS_Term - 1 are read. The "+" summary row sits at index Term of
        ' ComboInvestmentReturn and never reaches this array, so its annual income appears only in
        ' the annuity paragraph of the PDF.
        Dim CIR_InputValues(InputValues.PS_Term - 1) As InputFiles

        ' ComboInvestmentReturn and InvestmentReturn must each have at least PS_Term rows.
        For rowcount = 0 To InputValues.PS_Term - 1
            CIR_InputValues(rowcount) = New InputFiles
            ' In the scenario, Age holds the entry age plus the policy year minus one. For
            ' example, entry age 40 gives 42 in year 3.
            CIR_InputValues(rowcount).CIR_Age = dsEBI.Tables("ComboInvestmentReturn").Rows(rowcount)("Age").ToString
            CIR_InputValues(rowcount).CIR_AnnualPremium = dsEBI.Tables("ComboInvestmentReturn").Rows(rowcount)("AnnualPremium").ToString
            CIR_InputValues(rowcount).CIR_DeathBenefit10 = dsEBI.Tables("ComboInvestmentReturn").Rows(rowcount)("DeathBenefit10").ToString
            CIR_InputValues(rowcount).CIR_DeathBenefit6 = dsEBI.Tables("ComboInvestmentReturn").Rows(rowcount)("DeathBenefit6").ToString
            ' Addition to fund is the year's loyalty addition plus that same year's wealth
            ' booster, for example 1200 + 300 = 1500. Both values were rounded when they were
            ' stored. The two tables are paired by row index, which works because both were filled
            ' in year order.
            CIR_InputValues(rowcount).CIR_ATF10 = System.Convert.ToDouble(dsEBI.Tables("ComboInvestmentReturn").Rows(rowcount)("ATF10").ToString) + System.Convert.ToDouble(dsEBI.Tables("InvestmentReturn").Rows(rowcount)("WealthBooster10").ToString)
            CIR_InputValues(rowcount).CIR_ATF6 = System.Convert.ToDouble(dsEBI.Tables("ComboInvestmentReturn").Rows(rowcount)("ATF6").ToString) + System.Convert.ToDouble(dsEBI.Tables("InvestmentReturn").Rows(rowcount)("WealthBooster6").ToString)
            CIR_InputValues(rowcount).CIR_FundValue10 = dsEBI.Tables("ComboInvestmentReturn").Rows(rowcount)("FundValue10").ToString
            CIR_InputValues(rowcount).CIR_FundValue6 = dsEBI.Tables("ComboInvestmentReturn").Rows(rowcount)("FundValue6").ToString
            CIR_InputValues(rowcount).CIR_AnnualIncome10 = dsEBI.Tables("ComboInvestmentReturn").Rows(rowcount)("AnnualIncome10").ToString
            CIR_InputValues(rowcount).CIR_AnnualIncome6 = dsEBI.Tables("ComboInvestmentReturn").Rows(rowcount)("AnnualIncome6").ToString
            ' The year comes from the loop index, not from the PolicyYear column. For the yearly
            ' rows the two hold the same value.
            CIR_InputValues(rowcount).CIR_PolicyYear = rowcount + 1
        Next

        ' The report is built from the summary record and the combined yearly records, and dsEBI
        ' is passed along with them.
        Dim RptData As String = CreateEliteWealth_PDF(InputValues, CIR_InputValues, dsEBI)
        ' The caller opens this path only if a file exists there.
        Return RptData
    End Function

    ''' <summary>
    ''' Writes the Elite Retirement Solution II illustration to a PDF under the program's PDFs
    ''' folder: the summary from InputValues and one row per policy year from CIR_InputValues.
    ''' Returns its path.
    ''' </summary>
    Private Function CreateEliteWealth_PDF(ByVal InputValues As InputFiles, ByVal CIR_InputValues() As InputFiles, ByVal dsEBI As DataSet) As String
        ' A4.Rotate() gives a landscape A4 page. The lambda adds the body content using the
        ' document and cell font that WriteEbiPdf passes in.
        Return WriteEbiPdf("EliteRetirementSolutionII", "Elite Retirement Solution II", iTextSharp.text.PageSize.A4.Rotate(), _
            Sub(doc, cellFont)
                ' The spouse age is the entered or assumed age at entry. It is not the age at the
                ' end of the term stored in AnnuityDetails.
                doc.Add(New iTextSharp.text.Paragraph("Age: " & InputValues.EBI_Age & "   Spouse age: " & InputValues.EBI_Spouse & "   Annual premium: " & InputValues.PS_AnnualPremium & "   Sum assured: " & InputValues.PS_DeathBenefit & "   Mode: " & InputValues.PS_ModeOfPayment & "   Term: " & InputValues.PS_Term & "   Premium payment term: " & InputValues.PS_PremiumPaymentTerm, cellFont))
                doc.Add(New iTextSharp.text.Paragraph("Annuity at 10%: " & InputValues.A10_AnnuityAmount & " (purchase price " & InputValues.A10_PurchasePrice & ")   Annuity at 6%: " & InputValues.A6_AnnuityAmount & " (purchase price " & InputValues.A6_PurchasePrice & ")", cellFont))
                ' The headers are matched to the values of each row in the next line by position.
                ' Both lists have eleven entries, so a column added to one must be added to the
                ' other in the same place.
                Dim headers() As String = {"Policy Year", "Age", "Annual Premium", "Death Benefit 6%", "Death Benefit 10%", "Fund Value 6%", "Fund Value 10%", "Addition to Fund 6%", "Addition to Fund 10%", "Annual Income 6%", "Annual Income 10%"}
                ' Each yearly record becomes one row of eleven numbers in header order. The table
                ' therefore has exactly PS_Term rows, and every Annual Income cell is 0.
                doc.Add(PdfGrid(headers, CIR_InputValues.Select(Function(yearRow) New Double() {yearRow.CIR_PolicyYear, yearRow.CIR_Age, yearRow.CIR_AnnualPremium, yearRow.CIR_DeathBenefit6, yearRow.CIR_DeathBenefit10, yearRow.CIR_FundValue6, yearRow.CIR_FundValue10, yearRow.CIR_ATF6, yearRow.CIR_ATF10, yearRow.CIR_AnnualIncome6, yearRow.CIR_AnnualIncome10}), cellFont))
            End Sub)
    End Function
End Class
