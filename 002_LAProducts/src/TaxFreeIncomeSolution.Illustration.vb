' Builds the yearly illustration data for this product: a helper gives the premium due in a given
' month, and a generation routine runs a ULIP projection under two scenarios and writes the
' results into the shared dataset `ds`. That routine fills a per-illustration yearly table, folds
' those values into one shared combo table, and writes a premium summary row and a fund row. State
' shared between calls includes `ds`, `EbiInput`, `Sum_AnnualPremium`,
' `PurchasePrice6`/`PurchasePrice10` and `intSpouseAge`. Illustration 1 must be generated first,
' because only that call creates the combo table's rows; later illustrations add their values to
' them.
Imports LAProducts.CalculatorConfigManagement
Imports LAProducts.CalculatorConfigManagement.ConfigManager
Imports System.IO.StringWriter
Imports System.Windows.Forms
Imports System.Data


Imports itextsharp.text
Imports itextsharp.text.pdf
Imports itextsharp.text.html

Partial Public Class TaxFreeIncomeSolution
    Inherits Product

#Region "Components designer"

#End Region

    ''' <summary>
    ''' Returns the premium due in one month of the policy, or 0. Yearly or annual premiums fall due
    ''' only in months 1, 13, 25…, where `intMonth Mod 12 = 1`. Half-yearly premiums fall due in
    ''' months 1, 7, 13…. Any frequency starting with "MONTHLY", in any case, is due every month.
    ''' The YEARLY, ANNUAL and HALF-YEARLY tests are case-sensitive, so "yearly" or an unlisted
    ''' frequency always gives 0.
    ''' </summary>
    Public Function GetAnnualPremium(ByVal strPremiumFrequency As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal intPPT As Integer, ByVal dblModalPremium As Double) As Double
        ' Once the year passes the premium paying term, nothing is due whatever the frequency. For
        ' example, with a term of 10, year 11 returns 0 even in month 121.
        If (intYear > intPPT) Then
            Return 0

        ElseIf (strPremiumFrequency = "YEARLY" Or strPremiumFrequency = "ANNUAL") And (intMonth Mod 12 = 1) Then
            Return dblModalPremium
        ElseIf (strPremiumFrequency = "HALF-YEARLY") And (intMonth Mod 6 = 1) Then
            Return dblModalPremium
        ElseIf (strPremiumFrequency.ToUpper.StartsWith("MONTHLY")) Then
            Return dblModalPremium
        Else
            Return 0

        End If
    End Function

    ''' <summary>
    ''' Fills the tables for one illustration number. The yearly table and the summary and fund
    ''' tables are chosen by suffixing that number to their names. The combo table is shared:
    ''' illustration 1 creates and sets its rows, and any other number adds to them.
    ''' </summary>
    Private Sub EBI_Generate_Scenario_WB(ByVal illustraion_no As Integer)
        Try
            Dim premiumSummary As String

            'calculate the premiums
            Dim i As Integer
            ' Both buffers hold one slot per policy year (indices 0 to Term-1) and are handed to
            ' the projection together with `EbiInput`.
            Dim fundAtEndSceneArray(EbiInput.Term - 1) As Double
            Dim surrValAtEndSceneArray(EbiInput.Term - 1) As Double
            For i = 0 To EbiInput.Term - 1
                fundAtEndSceneArray(i) = 0
                surrValAtEndSceneArray(i) = 0
            Next


            Dim illust As New ULIPCalculation()
            Dim outputParamArray(EbiInput.Term - 1) As TraditionalOutputParameters
            ' The returned array replaces the one just declared. It is read below with indices 0
            ' to Term-1, so it must hold at least `Term` elements.
            outputParamArray = illust.generateEBIULIP("WB2", EbiInput, 8, 4, fundAtEndSceneArray, surrValAtEndSceneArray)




            Dim annuityCalculationObj As New Annuity
            Dim annuityval6, annuityval10 As Double


            EbiInput.DateOfBirth = DateOfBirth
            ' For a married client the spouse age comes from the text box, unless it exceeds 60;
            ' then a spouse 5 years older (female client) or 5 years younger is substituted. The
            ' birth date is still taken from the combo boxes in that case. A non-numeric age makes
            ' `Convert.ToInt64` throw, and the catch block below reports it.
            If UCase(MaritalStatus) = "MARRIED" Then
                'ADDED FOR JOINT LIFE
                If Convert.ToInt64(txtPODSpouseAge.Text) > 60 Then
                    If Gender.ToUpper = "FEMALE" Then
                        intSpouseAge = Age + 5
                    Else
                        intSpouseAge = Age - 5
                    End If
                Else
                    intSpouseAge = Convert.ToInt64(txtPODSpouseAge.Text)
                End If

                EbiInput.SpouseAge = intSpouseAge
                ' The text is built as month/day/year and parsed with the invariant culture.
                EbiInput.SpouseBirthDate = DateTime.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)
            Else
                ' Without a spouse a notional one is assumed. For a female client aged 35 this
                ' gives age 40 and a birth date 5 years earlier. For a male client aged 35 it
                ' gives age 30 and a birth date 5 years later.
                If Gender.ToUpper = "FEMALE" Then
                    intSpouseAge = Age + 5
                    EbiInput.SpouseBirthDate = EbiInput.DateOfBirth.AddYears(-5)
                Else
                    intSpouseAge = Age - 5
                    EbiInput.SpouseBirthDate = EbiInput.DateOfBirth.AddYears(5)
                End If
                EbiInput.SpouseAge = intSpouseAge
            End If

            ' The last policy year's fund values become the purchase prices: scenario 2 feeds the
            ' "6" columns and scenario 1 feeds the "10" columns, matching the column mapping
            ' below.
            PurchasePrice6 = outputParamArray(EbiInput.Term - 1).fundAtEnd_Scene2
            PurchasePrice10 = outputParamArray(EbiInput.Term - 1).fundAtEnd_Scene1
            annuityval10 = annuityCalculationObj.calculateAnnuity(PurchasePrice10, 0, EbiInput.PremiumPaymentFrequencyDesc, EbiInput.Term, EbiInput, 4, 0)
            annuityval6 = annuityCalculationObj.calculateAnnuity(PurchasePrice6, 0, EbiInput.PremiumPaymentFrequencyDesc, EbiInput.Term, EbiInput, 4, 0)


            Dim rowOutput, rowTraditional, rowInput, rowSummary, rowFund As DataRow
            Dim tableObj As DataTable
            Dim tableName As String

            tableName = "InvestmentReturn" + CStr(illustraion_no)
            tableObj = ds.Tables(tableName)
            ' Writes one row per policy year. Row i-1 holds year i and age Age+i-1, so the table
            ' is expected to be empty beforehand; otherwise the writes land on earlier rows.
            ' `Math.Round` here rounds to a whole number, with halves going to the even neighbour.
            For i = 1 To EbiInput.Term
                rowOutput = ds.Tables(tableName).NewRow
                ds.Tables(tableName).Rows.Add(rowOutput)
                tableObj.Rows(i - 1).Item("Year") = i
                tableObj.Rows(i - 1).Item("Age") = Me.Age + (i - 1)
                tableObj.Rows(i - 1).Item("AnnualPremium") = Math.Round(outputParamArray(i - 1).annualisedPremium_Scene1)
                tableObj.Rows(i - 1).Item("PremiumAllocationCharge") = Math.Round(outputParamArray(i - 1).premiumAllocationCharge_Scene1)
                tableObj.Rows(i - 1).Item("PolicyAdminCharge") = Math.Round(outputParamArray(i - 1).polAdminChargeYearly_Scene1)
                tableObj.Rows(i - 1).Item("AmountForInvestment") = Math.Round(outputParamArray(i - 1).amtAvailableForInvestment_Scene1)

                tableObj.Rows(i - 1).Item("Topup") = Math.Round(0)

                ' Commission is taken from scenario 2 only; every other charge column has a
                ' separate value for each scenario.
                tableObj.Rows(i - 1).Item("Commission") = Math.Round(outputParamArray(i - 1).commisionBrokerage_Scene2)
                tableObj.Rows(i - 1).Item("MortalityCharge6") = Math.Round(outputParamArray(i - 1).mortalityCharge_Scene2)
                tableObj.Rows(i - 1).Item("ServiceTax6") = Math.Round(outputParamArray(i - 1).serviceTaxYearly_Scene2)
                tableObj.Rows(i - 1).Item("GuaranteeCharge6") = Math.Round(outputParamArray(i - 1).totalGCYearly_Scene2)
                tableObj.Rows(i - 1).Item("FMC6") = Math.Round(outputParamArray(i - 1).totalFMCYearly_Scene2)
                tableObj.Rows(i - 1).Item("FundBeforeFMC6") = Math.Round(outputParamArray(i - 1).fundBeforeFMC_Scene2)
                tableObj.Rows(i - 1).Item("TotalCharge6") = Math.Round(outputParamArray(i - 1).otherCharges_Scene2)
                tableObj.Rows(i - 1).Item("FundValue6") = Math.Round(outputParamArray(i - 1).fundAtEnd_Scene2)
                tableObj.Rows(i - 1).Item("ATF6") = Math.Round(outputParamArray(i - 1).loyaltyAdditionYearly_Scene2)
                tableObj.Rows(i - 1).Item("SurrenderValue6") = Math.Round(outputParamArray(i - 1).surrenderValue_Scene2)
                tableObj.Rows(i - 1).Item("DeathBenefit6") = Math.Round(outputParamArray(i - 1).deathBenefit_Scene2)
                tableObj.Rows(i - 1).Item("WealthBooster6") = Math.Round(outputParamArray(i - 1).wealthBoosterYearly_Scene2)

                tableObj.Rows(i - 1).Item("MortalityCharge10") = Math.Round(outputParamArray(i - 1).mortalityCharge_Scene1)
                tableObj.Rows(i - 1).Item("ServiceTax10") = Math.Round(outputParamArray(i - 1).serviceTaxYearly_Scene1)
                tableObj.Rows(i - 1).Item("GuaranteeCharge10") = Math.Round(outputParamArray(i - 1).totalGCYearly_Scene1)
                tableObj.Rows(i - 1).Item("FMC10") = Math.Round(outputParamArray(i - 1).totalFMCYearly_Scene1)
                tableObj.Rows(i - 1).Item("FundBeforeFMC10") = Math.Round(outputParamArray(i - 1).fundBeforeFMC_Scene1)
                tableObj.Rows(i - 1).Item("TotalCharge10") = Math.Round(outputParamArray(i - 1).otherCharges_Scene1)
                tableObj.Rows(i - 1).Item("FundValue10") = Math.Round(outputParamArray(i - 1).fundAtEnd_Scene1)
                tableObj.Rows(i - 1).Item("ATF10") = Math.Round(outputParamArray(i - 1).loyaltyAdditionYearly_Scene1)
                tableObj.Rows(i - 1).Item("SurrenderValue10") = Math.Round(outputParamArray(i - 1).surrenderValue_Scene1)
                tableObj.Rows(i - 1).Item("DeathBenefit10") = Math.Round(outputParamArray(i - 1).deathBenefit_Scene1)
                tableObj.Rows(i - 1).Item("WealthBooster10") = Math.Round(outputParamArray(i - 1).wealthBoosterYearly_Scene1)
            Next


            tableObj = Nothing

            'FILL DATA FOR COMBO


            Dim StartAge As Integer
            Dim MaturityAge As Integer
            Dim EndAge As Integer
            Dim YearToDisplay As Integer

            ' Worked example: age 40, income start age 60 and end age 80. `StartAge` becomes 20
            ' (years until income starts), `MaturityAge` becomes 21 (income years, both ends
            ' counted), and `YearToDisplay` becomes 36.
            StartAge = Int32.Parse(cmbincomestartAge.Text) - Me.Age
            MaturityAge = Int32.Parse(cmbincomeEndAge.Text) - Int32.Parse(cmbincomestartAge.Text) + 1
            EndAge = StartAge
            YearToDisplay = StartAge + MaturityAge - 5


            ''This is to add the no of rows on the combo Table depending on the no of rows on Investment table.

            For i = 0 To MaturityAge + StartAge - 1

                ' Only illustration 1 creates combo rows: StartAge+MaturityAge of them, 41 in the
                ' example. Later illustrations write into those same rows and fail if fewer exist
                ' than they index.
                If illustraion_no = 1 Then
                    rowOutput = ds.Tables("ComboInvestmentReturn").NewRow
                    ds.Tables("ComboInvestmentReturn").Rows.Add(rowOutput)

                End If

            Next


            Dim objComboTable As DataTable

            ' Only the first `YearToDisplay` rows are filled, so in the example rows 36 to 40 keep
            ' whatever they already hold.
            For i = 0 To YearToDisplay - 1

                objComboTable = ds.Tables("ComboInvestmentReturn")


                objComboTable.Rows(i).Item("Year") = (i + 1)
                objComboTable.Rows(i).Item("Age") = Me.Age + (i)

                ' Years beyond this illustration's term get zeros for every value column.
                If (i >= EbiInput.Term) Then
                    objComboTable.Rows(i).Item("AnnualPremium") = 0
                    objComboTable.Rows(i).Item("FundValue6") = 0
                    objComboTable.Rows(i).Item("SurrenderValue6") = 0
                    objComboTable.Rows(i).Item("DeathBenefit6") = 0
                    objComboTable.Rows(i).Item("IncomeAmount6") = 0

                    objComboTable.Rows(i).Item("FundValue10") = 0
                    objComboTable.Rows(i).Item("SurrenderValue10") = 0
                    objComboTable.Rows(i).Item("DeathBenefit10") = 0
                    objComboTable.Rows(i).Item("IncomeAmount10") = 0
                Else
                    ' Illustration 1 overwrites the combo values, and every other illustration
                    ' adds its own on top, so each combo row ends up holding the sum across
                    ' illustrations. `Sum_AnnualPremium` is never reset here, so it accumulates
                    ' over all calls.
                    If illustraion_no = 1 Then
                        objComboTable.Rows(i).Item("AnnualPremium") = Convert.ToInt64(ds.Tables(tableName).Rows(i).Item("AnnualPremium"))
                        objComboTable.Rows(i).Item("SurrenderValue6") = Convert.ToInt64(ds.Tables(tableName).Rows(i).Item("SurrenderValue6"))
                        objComboTable.Rows(i).Item("DeathBenefit6") = Convert.ToInt64(ds.Tables(tableName).Rows(i).Item("DeathBenefit6"))
                        objComboTable.Rows(i).Item("IncomeAmount6") = 0

                        objComboTable.Rows(i).Item("SurrenderValue10") = Convert.ToInt64(ds.Tables(tableName).Rows(i).Item("SurrenderValue10"))
                        objComboTable.Rows(i).Item("DeathBenefit10") = Convert.ToInt64(ds.Tables(tableName).Rows(i).Item("DeathBenefit10"))
                        objComboTable.Rows(i).Item("IncomeAmount10") = 0

                        Sum_AnnualPremium = Sum_AnnualPremium + Convert.ToInt64(ds.Tables(tableName).Rows(i).Item("AnnualPremium"))

                    Else

                        objComboTable.Rows(i).Item("AnnualPremium") = Convert.ToInt64(objComboTable.Rows(i).Item("AnnualPremium")) + Convert.ToInt64(ds.Tables(tableName).Rows(i).Item("AnnualPremium"))
                        objComboTable.Rows(i).Item("SurrenderValue6") = Convert.ToInt64(objComboTable.Rows(i).Item("SurrenderValue6")) + Convert.ToInt64(ds.Tables(tableName).Rows(i).Item("SurrenderValue6"))
                        objComboTable.Rows(i).Item("DeathBenefit6") = Convert.ToInt64(objComboTable.Rows(i).Item("DeathBenefit6")) + Convert.ToInt64(ds.Tables(tableName).Rows(i).Item("DeathBenefit6"))
                        objComboTable.Rows(i).Item("IncomeAmount6") = 0

                        objComboTable.Rows(i).Item("SurrenderValue10") = Convert.ToInt64(objComboTable.Rows(i).Item("SurrenderValue10")) + Convert.ToInt64(ds.Tables(tableName).Rows(i).Item("SurrenderValue10"))
                        objComboTable.Rows(i).Item("DeathBenefit10") = Convert.ToInt64(objComboTable.Rows(i).Item("DeathBenefit10")) + Convert.ToInt64(ds.Tables(tableName).Rows(i).Item("DeathBenefit10"))
                        objComboTable.Rows(i).Item("IncomeAmount10") = 0

                        Sum_AnnualPremium = Sum_AnnualPremium + Convert.ToInt64(ds.Tables(tableName).Rows(i).Item("AnnualPremium"))

                    End If

                    ' The fund value is set only in the final term year, and it is overwritten
                    ' rather than summed. In earlier years the fund columns are zeroed only while
                    ' `FundValue6` is still DBNull, so they are never left empty.
                    If EbiInput.Term - 1 = i Then
                        objComboTable.Rows(i).Item("FundValue6") = Convert.ToInt64(ds.Tables(tableName).Rows(i).Item("FundValue6"))
                        objComboTable.Rows(i).Item("FundValue10") = Convert.ToInt64(ds.Tables(tableName).Rows(i).Item("FundValue10"))

                    ElseIf (IsDBNull(objComboTable.Rows(i).Item("FundValue6"))) Then
                        objComboTable.Rows(i).Item("FundValue6") = 0
                        objComboTable.Rows(i).Item("FundValue10") = 0

                    End If
                End If

                objComboTable = Nothing
            Next

            'FILL DATA FOR PREMIUM DETAILS
            premiumSummary = "PremiumSummary" + CStr(illustraion_no)
            ' The summary uses a single row at index 0, so the table must be empty before this
            ' call.
            rowSummary = ds.Tables(premiumSummary).NewRow
            ds.Tables(premiumSummary).Rows.Add(rowSummary)

            With ds.Tables(premiumSummary)
                .Rows(0).Item("ProductType") = "ULIP"
                .Rows(0).Item("ProductName") = "Wealth Builder II"
                .Rows(0).Item("StoryCode") = "AP"
                .Rows(0).Item("StoryName") = "Northwind Life Systematic Income Solution"
                .Rows(0).Item("ProductCode") = "UA6"
                .Rows(0).Item("ModeOfPayment") = "Yearly"
                .Rows(0).Item("AnnualPremium") = Math.Round(Int32.Parse(EbiInput.ModalPremium))

                .Rows(0).Item("Term") = EbiInput.Term
                .Rows(0).Item("DeathBenefit") = Math.Round(EbiInput.DeathBenefit)
                .Rows(0).Item("PremiumInstallmentWithTax") = 0
                .Rows(0).Item("TotalFirstPremium") = 0

                .Rows(0).Item("TargetFundATP") = CmbAtpFund.Text
                .Rows(0).Item("ATPTransferDate") = Int32.Parse(CmbTransferMonth.Text)
                ' The ATP amount is the modal premium spread over 12 months and rounded; for
                ' example, 120000 gives 10000.
                .Rows(0).Item("ATPAmount") = (Math.Round(Int32.Parse(EbiInput.ModalPremium) / 12))
                .Rows(0).Item("PremiumPaymentTerm") = Math.Round(Int32.Parse(CmbPPT.Text))

                .Rows(0).Item("SalesChannel") = cmbSalesChannel.Text.ToString


                .Rows(0).Item("PortfolioStrategy") = "Fixed"


                ' Yields are read from the final-year element and rounded to 2 decimals.
                .Rows(0).Item("Yield6") = Math.Round(outputParamArray(EbiInput.Term - 1).annualIRR6, 2)
                .Rows(0).Item("Yield10") = Math.Round(outputParamArray(EbiInput.Term - 1).annualIRR10, 2)




            End With

            ' One fund row records the selected fund name with a value of 100.
            tableName = "Fund" + CStr(illustraion_no)
            tableObj = ds.Tables(tableName)

            rowFund = ds.Tables(tableName).NewRow
            ds.Tables(tableName).Rows.Add(rowFund)

            tableObj.Rows(0).Item("Name") = cmbFunds.Text
            tableObj.Rows(0).Item("Value") = 100

            tableObj = Nothing


            Dim PremiumPaymentFrequencyFlag As String = "Yearly"

        Catch ex As Exception
            ' Any failure, including parse errors on the combo-box texts, is only shown in a
            ' message box. The tables keep whatever had been written up to that point.
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    
End Class
