' Holds the illustration logic for this product. GetAnnualPremium decides whether a modal premium
' falls due in a given policy month. EBI_Generate_Scenario_WB runs a two-scenario projection
' through ULIPCalculation, derives a spouse age and birth date, prices an annuity from each
' scenario's final fund value, and fills a schema-only copy of the report DataSet table by table.
' It then passes that DataSet to CreatePDF and opens the resulting file if it exists. Any
' exception along the way is reported in a message box instead of being thrown.
Imports System.IO

Partial Public Class SystematicRetirementSolutionII
    Inherits Product

    ''' <summary>
    ''' Returns the modal premium only in months when an instalment is due, otherwise 0. Years past
    ''' intPPT always give 0. Frequencies other than the three handled here, including quarterly,
    ''' also give 0. YEARLY, ANNUAL and HALF-YEARLY are matched case-sensitively, while MONTHLY is
    ''' matched after upper-casing. Example: HALF-YEARLY with intYear 3 and intPPT 5 returns the
    ''' premium in month 7 (7 Mod 6 = 1) and 0 in month 12.
    ''' </summary>
    Public Function GetAnnualPremium(ByVal strPremiumFrequency As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal intPPT As Integer, ByVal dblModalPremium As Double) As Double
        If intYear > intPPT Then
            Return 0
        ElseIf (strPremiumFrequency = "YEARLY" Or strPremiumFrequency = "ANNUAL") And (intMonth Mod 12 = 1) Then
            Return dblModalPremium
        ElseIf (strPremiumFrequency = "HALF-YEARLY" And intMonth Mod 6 = 1) Then
            Return dblModalPremium
        ElseIf (strPremiumFrequency.ToUpper().StartsWith("MONTHLY")) Then
            Return dblModalPremium
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Any failure in this routine, such as non-numeric text in a form field, a parse error or a
    ''' missing table, ends in the Catch block with a message box, and no PDF is produced.
    ''' </summary>
    Private Sub EBI_Generate_Scenario_WB()

        Try
            Dim Scene1Annuity, Scene2Annuity As Double
            Dim objAnnuity As Annuity

            Dim row1, row2 As DataRow

            Dim dsEBI As DataSet

            ' Copies the date of birth into EbiInput before EbiInput is passed to generateEBIULIP.
            EbiInput.DateOfBirth = DateOfBirth

            If MaritalStatus = "Married" Then

            End If

            ' Each array has one slot per policy year (indices 0 to Term - 1), and both are handed
            ' to generateEBIULIP with every value set to zero.
            Dim AnnualPremiums(EbiInput.Term - 1), SinglePremiums(EbiInput.Term - 1) As Double

            'initialization of array - dnt remove, this is imp
            For i As Integer = 0 To EbiInput.Term - 1
                AnnualPremiums(i) = 0
                SinglePremiums(i) = 0
            Next

            Dim ulipCalc As New ULIPCalculation
            ' The array is replaced by the return value of generateEBIULIP. Later code reads
            ' indices up to Term - 1, so the returned array must have at least Term entries.
            Dim tradOP(EbiInput.Term - 1) As TraditionalOutputParameters

            tradOP = ulipCalc.generateEBIULIP("WB2", EbiInput, 8, 4, AnnualPremiums, SinglePremiums)

            objAnnuity = New Annuity

            EbiInput.DateOfBirth = DateOfBirth
            If UCase(MaritalStatus) = "MARRIED" Then
                ' When the entered spouse age is above 60, it is replaced by a value derived from
                ' the proposer's age. Example: a female proposer aged 40 with 65 entered gets a
                ' spouse age of 45.
                If Convert.ToInt64(txtPODSpouseAge.Text) > 60 Then
                    If Gender.ToUpper() = "FEMALE" Then
                        intSpouseAge = Age + 5
                    Else
                        intSpouseAge = Age - 5
                    End If
                Else
                    intSpouseAge = Convert.ToInt64(txtPODSpouseAge.Text)
                End If
                EbiInput.SpouseAge = intSpouseAge
                ' The month/day/year text is parsed with the invariant culture.
                EbiInput.SpouseBirthDate = DateTime.Parse(String.Concat(cmbPODSPMonth.Text, "/", cmbPODSPDay.Text, "/", cmbPODSPYear.Text), System.Globalization.CultureInfo.InvariantCulture)
            Else
                ' If the proposer is not married, a spouse is assumed five years apart. For a
                ' female proposer the spouse is five years older, so the spouse birth date is five
                ' years earlier; for a male proposer the spouse is five years younger, with a
                ' later birth date.
                If Gender.ToUpper() = "FEMALE" Then
                    intSpouseAge = Age + 5
                    EbiInput.SpouseBirthDate = EbiInput.DateOfBirth.AddYears(-5)
                Else
                    intSpouseAge = Age - 5
                    EbiInput.SpouseBirthDate = EbiInput.DateOfBirth.AddYears(5)
                End If
                EbiInput.SpouseAge = intSpouseAge
            End If

            ' The final-year fund value of each scenario becomes the purchase price for that
            ' scenario's annuity and the closing death benefit in the summary row.
            Dim Scene2DB As Double = tradOP(EbiInput.Term - 1).fundAtEnd_Scene2
            Dim Scene1DB As Double = tradOP(EbiInput.Term - 1).fundAtEnd_Scene1

            Scene1Annuity = objAnnuity.calculateAnnuity(Scene1DB, 0, EbiInput.PremiumPaymentFrequencyDesc, EbiInput.Term, EbiInput, 4, 0)
            Scene2Annuity = objAnnuity.calculateAnnuity(Scene2DB, 0, EbiInput.PremiumPaymentFrequencyDesc, EbiInput.Term, EbiInput, 4, 0)

            ' DataSet.Clone copies the schema without data, so every table starts empty. Each
            ' table below therefore adds a row before writing to Rows(0) or Rows(intCount - 1).
            dsEBI = create_dataSet().Clone

            row1 = dsEBI.Tables("EBIResponse").NewRow()
            dsEBI.Tables("EBIResponse").Rows.Add(row1)
            With dsEBI.Tables("EBIResponse")
                .Rows(0).Item("FirstName") = EbiInput.FirstName
                .Rows(0).Item("LastName") = EbiInput.LastName
                .Rows(0).Item("DateOfBirth") = Format(DateOfBirth, "dd-MMM-yyyy")
                .Rows(0).Item("Gender") = EbiInput.Gender
                ' MaritalStatus is written as 0 whether the proposer is married or not.
                .Rows(0).Item("MaritalStatus") = 0
                .Rows(0).Item("Age") = Age
                .Rows(0).Item("SpouseAge") = intSpouseAge
                .Rows(0).Item("Staff") = False
                .Rows(0).Item("AgeProof") = 0
            End With

            Dim intCount As Integer

            With dsEBI.Tables("ComboInvestmentReturn")
                ' Adds one row per policy year. Row index and tradOP index are both intCount - 1,
                ' so year 1 maps to tradOP(0).
                For intCount = 1 To EbiInput.Term

                    row2 = dsEBI.Tables("ComboInvestmentReturn").NewRow()
                    dsEBI.Tables("ComboInvestmentReturn").Rows.Add(row2)

                    .Rows(intCount - 1).Item("PolicyYear") = intCount
                    .Rows(intCount - 1).Item("Age") = Age + (intCount - 1)
                    .Rows(intCount - 1).Item("AnnualPremium") = Math.Round(Integer.Parse(tradOP(intCount - 1).annualisedPremium_Scene1))

                    ' Columns ending in 6 take the Scene2 figures, and columns ending in 10 take
                    ' the Scene1 figures. The same pairing is used in every table below.
                    .Rows(intCount - 1).Item("DeathBenefit6") = Math.Round(tradOP(intCount - 1).deathBenefit_Scene2)
                    .Rows(intCount - 1).Item("DeathBenefit10") = Math.Round(tradOP(intCount - 1).deathBenefit_Scene1)

                    .Rows(intCount - 1).Item("DeathBenefit_IA6") = 0
                    .Rows(intCount - 1).Item("DeathBenefit_IA10") = 0
                    .Rows(intCount - 1).Item("FundValue6") = Math.Round(tradOP(intCount - 1).fundAtEnd_Scene2)
                    .Rows(intCount - 1).Item("FundValue10") = Math.Round(tradOP(intCount - 1).fundAtEnd_Scene1)
                    ' In this table, ATF is the loyalty addition plus the wealth booster.
                    ' InvestmentReturn keeps the two in separate ATF and WealthBooster columns.
                    .Rows(intCount - 1).Item("ATF6") = Math.Round(tradOP(intCount - 1).loyaltyAdditionYearly_Scene2 + tradOP(intCount - 1).wealthBoosterYearly_Scene2)
                    .Rows(intCount - 1).Item("ATF10") = Math.Round(tradOP(intCount - 1).loyaltyAdditionYearly_Scene1 + tradOP(intCount - 1).wealthBoosterYearly_Scene1)
                    .Rows(intCount - 1).Item("AnnualIncome6") = 0
                    .Rows(intCount - 1).Item("AnnualIncome10") = 0

                Next intCount
            End With

            With dsEBI.Tables("InvestmentReturn")
                For intCount = 1 To EbiInput.Term

                    row2 = dsEBI.Tables("InvestmentReturn").NewRow()
                    dsEBI.Tables("InvestmentReturn").Rows.Add(row2)

                    .Rows(intCount - 1).Item("Year") = intCount
                    .Rows(intCount - 1).Item("Age") = Age + (intCount - 1)
                    .Rows(intCount - 1).Item("AnnualPremium") = Math.Round(tradOP(intCount - 1).annualisedPremium_Scene1)
                    .Rows(intCount - 1).Item("PremiumAllocationCharge") = Math.Round(tradOP(intCount - 1).premiumAllocationCharge_Scene1)
                    .Rows(intCount - 1).Item("PolicyAdminCharge") = Math.Round(tradOP(intCount - 1).polAdminChargeYearly_Scene1)
                    .Rows(intCount - 1).Item("AmountForInvestment") = Math.Round(tradOP(intCount - 1).amtAvailableForInvestment_Scene1)
                    .Rows(intCount - 1).Item("Topup") = Math.Round(Decimal.Zero)
                    ' The single Commission column is filled from the Scene2 figures.
                    .Rows(intCount - 1).Item("Commission") = Math.Round(tradOP(intCount - 1).commisionBrokerage_Scene2)
                    .Rows(intCount - 1).Item("MortalityCharge6") = Math.Round(tradOP(intCount - 1).mortalityCharge_Scene2)
                    .Rows(intCount - 1).Item("ServiceTax6") = Math.Round(tradOP(intCount - 1).serviceTaxYearly_Scene2)
                    .Rows(intCount - 1).Item("GuaranteeCharge6") = Math.Round(tradOP(intCount - 1).totalGCYearly_Scene2)
                    .Rows(intCount - 1).Item("FMC6") = Math.Round(tradOP(intCount - 1).totalFMCYearly_Scene2)
                    .Rows(intCount - 1).Item("FundBeforeFMC6") = Math.Round(tradOP(intCount - 1).fundBeforeFMC_Scene2)
                    .Rows(intCount - 1).Item("TotalCharge6") = Math.Round(tradOP(intCount - 1).otherCharges_Scene2)
                    .Rows(intCount - 1).Item("FundValue6") = Math.Round(tradOP(intCount - 1).fundAtEnd_Scene2)
                    .Rows(intCount - 1).Item("ATF6") = Math.Round(tradOP(intCount - 1).loyaltyAdditionYearly_Scene2)
                    .Rows(intCount - 1).Item("SurrenderValue6") = Math.Round(tradOP(intCount - 1).surrenderValue_Scene2)
                    .Rows(intCount - 1).Item("DeathBenefit6") = Math.Round(tradOP(intCount - 1).deathBenefit_Scene2)
                    .Rows(intCount - 1).Item("WealthBooster6") = Math.Round(tradOP(intCount - 1).wealthBoosterYearly_Scene2)
                    .Rows(intCount - 1).Item("MortalityCharge10") = Math.Round(tradOP(intCount - 1).mortalityCharge_Scene1)
                    .Rows(intCount - 1).Item("ServiceTax10") = Math.Round(tradOP(intCount - 1).serviceTaxYearly_Scene1)
                    .Rows(intCount - 1).Item("GuaranteeCharge10") = Math.Round(tradOP(intCount - 1).totalGCYearly_Scene1)
                    .Rows(intCount - 1).Item("FMC10") = Math.Round(tradOP(intCount - 1).totalFMCYearly_Scene1)
                    .Rows(intCount - 1).Item("FundBeforeFMC10") = Math.Round(tradOP(intCount - 1).fundBeforeFMC_Scene1)
                    .Rows(intCount - 1).Item("TotalCharge10") = Math.Round(tradOP(intCount - 1).otherCharges_Scene1)
                    .Rows(intCount - 1).Item("FundValue10") = Math.Round(tradOP(intCount - 1).fundAtEnd_Scene1)
                    .Rows(intCount - 1).Item("ATF10") = Math.Round(tradOP(intCount - 1).loyaltyAdditionYearly_Scene1)
                    .Rows(intCount - 1).Item("SurrenderValue10") = Math.Round(tradOP(intCount - 1).surrenderValue_Scene1)
                    .Rows(intCount - 1).Item("DeathBenefit10") = Math.Round(tradOP(intCount - 1).deathBenefit_Scene1)
                    .Rows(intCount - 1).Item("WealthBooster10") = Math.Round(tradOP(intCount - 1).wealthBoosterYearly_Scene1)
                Next intCount
            End With

            ' Appends one closing row after the yearly rows. After the loop, intCount equals Term
            ' + 1. With Term 10, the new row is Rows(10), and PolicyYear reads tradOP(9).Year
            ' followed by "+".
            With dsEBI.Tables("ComboInvestmentReturn")

                row2 = dsEBI.Tables("ComboInvestmentReturn").NewRow()
                dsEBI.Tables("ComboInvestmentReturn").Rows.Add(row2)

                .Rows(intCount - 1).Item("PolicyYear") = tradOP(intCount - 2).Year & "+"
                ' The age shown is the age in the final policy year plus a trailing "+". For
                ' example, Age 35 with Term 10 gives "44+".
                .Rows(intCount - 1).Item("Age") = EbiInput.Age + EbiInput.Term - 1 & "+"
                .Rows(intCount - 1).Item("AnnualPremium") = 0
                .Rows(intCount - 1).Item("DeathBenefit6") = Math.Round(Scene2DB)
                .Rows(intCount - 1).Item("DeathBenefit10") = Math.Round(Scene1DB)
                .Rows(intCount - 1).Item("DeathBenefit_IA6") = 0
                .Rows(intCount - 1).Item("DeathBenefit_IA10") = 0
                .Rows(intCount - 1).Item("FundValue6") = 0
                .Rows(intCount - 1).Item("FundValue10") = 0
                .Rows(intCount - 1).Item("ATF6") = 0
                .Rows(intCount - 1).Item("ATF10") = 0
                ' In this closing row the annuity income replaces fund values: fund and ATF
                ' columns are zero, and the annual income columns hold each scenario's annuity.
                .Rows(intCount - 1).Item("AnnualIncome6") = Math.Round(Scene2Annuity)
                .Rows(intCount - 1).Item("AnnualIncome10") = Math.Round(Scene1Annuity)

            End With

            With dsEBI.Tables("AnnuityDetails")

                row2 = dsEBI.Tables("AnnuityDetails").NewRow()
                dsEBI.Tables("AnnuityDetails").Rows.Add(row2)

                .Rows(0).Item("Age") = Age
                ' Reports the spouse's age at the end of the term, not at entry.
                .Rows(0).Item("SpouseAge") = intSpouseAge + EbiInput.Term
                .Rows(0).Item("ModeOfPayment") = "Yearly"
                .Rows(0).Item("AnnuityOption") = "Joint Life, Last Survivor with Return of Purchase Price"

            End With

            With dsEBI.Tables("Annuity6")

                row2 = dsEBI.Tables("Annuity6").NewRow()
                dsEBI.Tables("Annuity6").Rows.Add(row2)

                .Rows(0).Item("PurchasePrice") = Math.Round(Scene2DB)
                .Rows(0).Item("ServiceTax") = Math.Round(Product.GetServiceTax_Trad(Scene2DB))
                .Rows(0).Item("EduCess") = Math.Round(Product.GetEducationCess_Trad(Scene2DB))
                ' Adds the already-rounded service tax and cess values read back from the same
                ' row, so the total matches the two displayed figures.
                .Rows(0).Item("ServiceTaxAndEduCess") = CDbl(.Rows(0).Item("ServiceTax")) + CDbl(.Rows(0).Item("EduCess"))
                .Rows(0).Item("AnnuityAmount") = Math.Round(Scene2Annuity)

            End With

            With dsEBI.Tables("Annuity10")

                row2 = dsEBI.Tables("Annuity10").NewRow()
                dsEBI.Tables("Annuity10").Rows.Add(row2)

                .Rows(0).Item("PurchasePrice") = Math.Round(Scene1DB)
                ' Tax and cess for the Scene1 annuity are computed on the Scene1 final fund value,
                ' mirroring the Annuity6 block for Scene2.
                .Rows(0).Item("ServiceTax") = Math.Round(Product.GetServiceTax_Trad(Scene1DB))
                .Rows(0).Item("EduCess") = Math.Round(Product.GetEducationCess_Trad(Scene1DB))
                .Rows(0).Item("ServiceTaxAndEduCess") = CDbl(.Rows(0).Item("ServiceTax")) + CDbl(.Rows(0).Item("EduCess"))
                .Rows(0).Item("AnnuityAmount") = Math.Round(Scene1Annuity)

            End With

            Dim SummaryDataRow As DataRow = dsEBI.Tables("PremiumSummary").NewRow()
            dsEBI.Tables("PremiumSummary").Rows.Add(SummaryDataRow)


            With dsEBI.Tables("PremiumSummary")

                .Rows(0).Item("ProductType") = "ULIP"
                .Rows(0).Item("ProductName") = "Wealth Builder II"
                .Rows(0).Item("StoryCode") = "AP"
                .Rows(0).Item("StoryName") = "Northwind Life Systematic Retirement Solution II"
                .Rows(0).Item("ProductCode") = "U91"
                .Rows(0).Item("ModeOfPayment") = "Yearly"
                ' AnnualPremium here is parsed from the annual income text box, not taken from the
                ' projection. Non-integer text throws and lands in the Catch block.
                .Rows(0).Item("AnnualPremium") = Math.Round(Integer.Parse(txtAnnualIncome.Text))
                .Rows(0).Item("Term") = EbiInput.Term
                .Rows(0).Item("DeathBenefit") = Math.Round(EbiInput.DeathBenefit)
                .Rows(0).Item("PremiumInstallmentWithTax") = 0
                .Rows(0).Item("TotalFirstPremium") = 0
                .Rows(0).Item("TargetFundATP") = CmbAtpFund.Text
                .Rows(0).Item("ATPTransferDate") = Integer.Parse(CmbTransferMonth.Text)
                ' The annual income is divided by 12 and rounded, so 120000 gives 10000.
                ' Math.Round on a Double rounds halves to the nearest even number.
                .Rows(0).Item("ATPAmount") = Math.Round(Integer.Parse(txtAnnualIncome.Text) / 12)
                .Rows(0).Item("PremiumPaymentTerm") = Math.Round(Integer.Parse(ppt))
                .Rows(0).Item("SalesChannel") = cmbSalesChannel.Text.ToString()
                .Rows(0).Item("PortfolioStrategy") = ""
                ' Both yields come from the last projection year's entry.
                .Rows(0).Item("Yield6") = tradOP(EbiInput.Term - 1).annualIRR6
                .Rows(0).Item("Yield10") = tradOP(EbiInput.Term - 1).annualIRR10
                .Rows(0).Item("AnnuityScene6") = Scene2Annuity
                .Rows(0).Item("AnnuityScene10") = Scene1Annuity
            End With

            Dim FundtradOP As DataRow

            With dsEBI.Tables("Fund")

                FundtradOP = dsEBI.Tables("Fund").NewRow()
                dsEBI.Tables("Fund").Rows.Add(FundtradOP)

                ' Writes a single fund row holding the selected fund name with a value of 100.
                .Rows(0).Item("Name") = cmbFunds.Text
                .Rows(0).Item("Value") = 100

            End With

            Dim strModeOfPayment As String

            strModeOfPayment = "Yearly"


            ' CreatePDF returns a file path, and Process.Start is called only when that file
            ' exists on disk.
            Dim gcFilename As String = CreatePDF(dsEBI)

            If File.Exists(gcFilename) Then
                Diagnostics.Process.Start(gcFilename)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

End Class
