' Builds a two-scenario retirement illustration. It runs the unit-linked projection for every
' policy year, turns each scenario's final fund into an annuity income, and fills the tables of a
' cloned dataset: client header, combined and detailed yearly projections, annuity details,
' premium summary and fund split. Scenario 2 results feed every column ending in 6, and scenario 1
' results feed every column ending in 10. The code reads form controls and class fields such as
' Age, Gender, MaritalStatus, DateOfBirth and EbiInput, and writes intSpouseAge and intPPT back.
' Those inputs must be set before the method runs. The finished dataset goes to AssignValues, and
' the file path it returns is opened if that file exists.
Imports System.Math
Imports System.Text

Partial Public Class EliteRetirementSolutionII
    Inherits Product
#Region "Elite Wealth II Specific"

#Region "For EBI start"

#End Region
#End Region

#Region "Elite Wealth II Specific"
    ''' <summary>
    ''' EbiInput.Term must be at least 1, because the last-year element objTempEBIOutput(Term - 1)
    ''' is read directly. The tables are filled in a set order because the extra combined row later
    ''' reuses lngCount as left by the detailed loop.
    ''' </summary>
    Private Sub EBI_Generate_Scenario_EWII()
        Dim Tenure As Integer
        Dim objTradeObject As Annuity
        Dim objDataRow, objAnnuityData, objAnnuityDetails As DataRow
        Dim objDataSet As DataSet
        Dim objTempEBIOutput() As TraditionalOutputParameters

        ' These per-year arrays are sized to the term and left at zero for every year before being
        ' passed to the projection.
        Dim dblMinNiftyReturn(EbiInput.Term - 1) As Double
        Dim dblMaxNiftyReturn(EbiInput.Term - 1) As Double

        For i As Integer = 0 To EbiInput.Term - 1 Step 1
            dblMinNiftyReturn(i) = 0
            dblMaxNiftyReturn(i) = 0
        Next

        Dim objULIPCalc As New ULIPCalculation()

        Dim UnitFund As String

        ReDim objTempEBIOutput(EbiInput.Term - 1)

        UnitFund = "EW2"

        ' The returned array holds one element per policy year, with index 0 for year 1. Each
        ' element carries both scenarios' yearly figures, and the final element also supplies the
        ' IRR values used in the premium summary.
        objTempEBIOutput = objULIPCalc.generateEBIULIP(UnitFund, EbiInput, 8, 4, dblMinNiftyReturn, dblMaxNiftyReturn)

        objTradeObject = New Annuity
        ' The tenure is the number of years from the current age to the age chosen in
        ' cmbPlannedAge. For example, age 35 and planned age 60 give 25, which both annuity
        ' calculations use. Convert.ToInt64 throws on non-numeric text.
        Tenure = CInt(Convert.ToInt64(cmbPlannedAge.Text) - Age)
        EbiInput.DateOfBirth = CDate(DateOfBirth)
        'validating spouse age < 60 as per pricing sheet
        If (UCase(MaritalStatus) = "MARRIED") Then
            ' A married spouse age above 60 is not used. Instead the spouse is taken as five years
            ' older than a female client or five years younger than a male client, so a
            ' 40-year-old woman gets 45. The spouse birth date below is still read from the date
            ' combos in both cases.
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
            ' DateTime.Parse reads this month/day/year text under the invariant culture, so the
            ' machine's own date order does not change how it is read.
            EbiInput.SpouseBirthDate = DateTime.Parse(cmbPODSPMonth.Text + "/" + cmbPODSPDay.Text + "/" + cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)
        Else
            ' An unmarried client gets a notional spouse with the same five-year offset. The birth
            ' date is shifted from the client's own so that date and age agree: AddYears(-5) goes
            ' with Age + 5, and AddYears(5) goes with Age - 5.
            If Gender.ToUpper() = "FEMALE" Then
                intSpouseAge = Age + 5
                EbiInput.SpouseBirthDate = EbiInput.DateOfBirth.AddYears(-5)
            Else
                intSpouseAge = Age - 5
                EbiInput.SpouseBirthDate = EbiInput.DateOfBirth.AddYears(5)
            End If
            EbiInput.SpouseAge = intSpouseAge
        End If

        Dim Surplus6, Surplus10 As Double
        ' The final-year fund of each scenario becomes that scenario's annuity purchase price, the
        ' maturity death benefit in the extra combined row, and the PurchasePrice of its annuity
        ' table.
        Surplus6 = objTempEBIOutput(EbiInput.Term - 1).fundAtEnd_Scene2
        Surplus10 = objTempEBIOutput(EbiInput.Term - 1).fundAtEnd_Scene1

        Dim annualIncome_Scene2 As Double = 0.0R
        Dim annualIncome_Scene1 As Double = 0.0R

        ' Both scenarios are converted with the same frequency, tenure and input, so the two
        ' incomes differ only through the fund amount passed in.
        annualIncome_Scene1 = objTradeObject.calculateAnnuity(Surplus10, 0.0R, EbiInput.PremiumPaymentFrequencyDesc, Tenure, EbiInput, 4, 0)
        annualIncome_Scene2 = objTradeObject.calculateAnnuity(Surplus6, 0.0R, EbiInput.PremiumPaymentFrequencyDesc, Tenure, EbiInput, 4, 0)

        ' DataSet.Clone copies only the schema, so every table starts empty. Each Rows(0) written
        ' below is therefore the first row added to that table here.
        objDataSet = create_dataSet.Clone()

        objDataRow = objDataSet.Tables("EBIResponse").NewRow()
        objDataSet.Tables("EBIResponse").Rows.Add(objDataRow)

        With objDataSet.Tables("EBIResponse")

            .Rows(0)("FirstName") = EbiInput.FirstName
            .Rows(0)("LastName") = EbiInput.LastName
            .Rows(0)("DateOfBirth") = Format(DateOfBirth, "dd-MMM-yyyy")
            .Rows(0)("Gender") = EbiInput.Gender
            ' MaritalStatus, Staff and AgeProof are written as fixed values whatever the form
            ' holds.
            .Rows(0)("MaritalStatus") = 0
            .Rows(0)("Age") = Age
            .Rows(0)("SpouseAge") = intSpouseAge
            .Rows(0)("Staff") = False
            .Rows(0)("AgeProof") = 0
        End With

        With objDataSet.Tables("ComboInvestmentReturn")
            ' Each policy year gets one combined row at index lngCountCombo - 1. The income
            ' columns stay zero in these rows, because the annuity incomes appear only in the
            ' extra row added after the term.
            For lngCountCombo As Integer = 1 To EbiInput.Term Step 1
                objAnnuityData = objDataSet.Tables("ComboInvestmentReturn").NewRow()

                objDataSet.Tables("ComboInvestmentReturn").Rows.Add(objAnnuityData)

                .Rows(lngCountCombo - 1)("PolicyYear") = lngCountCombo
                .Rows(lngCountCombo - 1)("Age") = Age + (lngCountCombo - 1)
                .Rows(lngCountCombo - 1)("AnnualPremium") = Math.Round(Int32.Parse(objTempEBIOutput(lngCountCombo - 1).annualisedPremium_Scene1))
                .Rows(lngCountCombo - 1)("DeathBenefit6") = Math.Round(objTempEBIOutput(lngCountCombo - 1).deathBenefit_Scene2)
                .Rows(lngCountCombo - 1)("DeathBenefit10") = Math.Round(objTempEBIOutput(lngCountCombo - 1).deathBenefit_Scene1)
                .Rows(lngCountCombo - 1)("DeathBenefit_IA6") = 0
                .Rows(lngCountCombo - 1)("DeathBenefit_IA10") = 0
                .Rows(lngCountCombo - 1)("FundValue6") = Math.Round(objTempEBIOutput(lngCountCombo - 1).fundAtEnd_Scene2)
                .Rows(lngCountCombo - 1)("FundValue10") = Math.Round(objTempEBIOutput(lngCountCombo - 1).fundAtEnd_Scene1)
                .Rows(lngCountCombo - 1)("ATF6") = Math.Round(objTempEBIOutput(lngCountCombo - 1).loyaltyAdditionYearly_Scene2)
                .Rows(lngCountCombo - 1)("ATF10") = Math.Round(objTempEBIOutput(lngCountCombo - 1).loyaltyAdditionYearly_Scene1)

                .Rows(lngCountCombo - 1)("AnnualIncome6") = 0
                .Rows(lngCountCombo - 1)("AnnualIncome10") = 0

            Next

        End With

        Dim lngCount As Integer
        With objDataSet.Tables("InvestmentReturn")
            ' The detailed breakdown takes premium, allocation charge, admin charge and amount for
            ' investment from scenario 1 only, and commission from scenario 2 only. Top-up is
            ' always zero. The other charge, fund, surrender and death columns are filled per
            ' scenario.
            For lngCount = 1 To EbiInput.Term Step 1


                objAnnuityDetails = objDataSet.Tables("InvestmentReturn").NewRow()
                objDataSet.Tables("InvestmentReturn").Rows.Add(objAnnuityDetails)

                .Rows(lngCount - 1)("Year") = lngCount
                .Rows(lngCount - 1)("Age") = Age + (lngCount - 1)
                .Rows(lngCount - 1)("AnnualPremium") = Math.Round(objTempEBIOutput(lngCount - 1).annualisedPremium_Scene1)
                .Rows(lngCount - 1)("PremiumAllocationCharge") = Math.Round(objTempEBIOutput(lngCount - 1).premiumAllocationCharge_Scene1)
                .Rows(lngCount - 1)("PolicyAdminCharge") = Math.Round(objTempEBIOutput(lngCount - 1).polAdminChargeYearly_Scene1)
                .Rows(lngCount - 1)("AmountForInvestment") = Math.Round(objTempEBIOutput(lngCount - 1).amtAvailableForInvestment_Scene1)
                .Rows(lngCount - 1)("Topup") = Math.Round(0)
                .Rows(lngCount - 1)("Commission") = Math.Round(objTempEBIOutput(lngCount - 1).commisionBrokerage_Scene2)
                .Rows(lngCount - 1)("MortalityCharge6") = Math.Round(objTempEBIOutput(lngCount - 1).mortalityCharge_Scene2)
                .Rows(lngCount - 1)("ServiceTax6") = Math.Round(objTempEBIOutput(lngCount - 1).serviceTaxYearly_Scene2)
                .Rows(lngCount - 1)("GuaranteeCharge6") = Math.Round(objTempEBIOutput(lngCount - 1).totalGCYearly_Scene2)
                .Rows(lngCount - 1)("FMC6") = Math.Round(objTempEBIOutput(lngCount - 1).totalFMCYearly_Scene2)
                .Rows(lngCount - 1)("FundBeforeFMC6") = Math.Round(objTempEBIOutput(lngCount - 1).fundBeforeFMC_Scene2)
                .Rows(lngCount - 1)("TotalCharge6") = Math.Round(objTempEBIOutput(lngCount - 1).otherCharges_Scene2)
                .Rows(lngCount - 1)("FundValue6") = Math.Round(objTempEBIOutput(lngCount - 1).fundAtEnd_Scene2)
                .Rows(lngCount - 1)("ATF6") = Math.Round(objTempEBIOutput(lngCount - 1).loyaltyAdditionYearly_Scene2)
                .Rows(lngCount - 1)("SurrenderValue6") = Math.Round(objTempEBIOutput(lngCount - 1).surrenderValue_Scene2)
                .Rows(lngCount - 1)("DeathBenefit6") = Math.Round(objTempEBIOutput(lngCount - 1).deathBenefit_Scene2)
                .Rows(lngCount - 1)("WealthBooster6") = Math.Round(objTempEBIOutput(lngCount - 1).wealthBoosterYearly_Scene2)
                .Rows(lngCount - 1)("MortalityCharge10") = Math.Round(objTempEBIOutput(lngCount - 1).mortalityCharge_Scene1)
                .Rows(lngCount - 1)("ServiceTax10") = Math.Round(objTempEBIOutput(lngCount - 1).serviceTaxYearly_Scene1)
                .Rows(lngCount - 1)("GuaranteeCharge10") = Math.Round(objTempEBIOutput(lngCount - 1).totalGCYearly_Scene1)
                .Rows(lngCount - 1)("FMC10") = Math.Round(objTempEBIOutput(lngCount - 1).totalFMCYearly_Scene1)
                .Rows(lngCount - 1)("FundBeforeFMC10") = Math.Round(objTempEBIOutput(lngCount - 1).fundBeforeFMC_Scene1)
                .Rows(lngCount - 1)("TotalCharge10") = Math.Round(objTempEBIOutput(lngCount - 1).otherCharges_Scene1)
                .Rows(lngCount - 1)("FundValue10") = Math.Round(objTempEBIOutput(lngCount - 1).fundAtEnd_Scene1)
                .Rows(lngCount - 1)("ATF10") = Math.Round(objTempEBIOutput(lngCount - 1).loyaltyAdditionYearly_Scene1)
                .Rows(lngCount - 1)("SurrenderValue10") = Math.Round(objTempEBIOutput(lngCount - 1).surrenderValue_Scene1)
                .Rows(lngCount - 1)("DeathBenefit10") = Math.Round(objTempEBIOutput(lngCount - 1).deathBenefit_Scene1)
                .Rows(lngCount - 1)("WealthBooster10") = Math.Round(objTempEBIOutput(lngCount - 1).wealthBoosterYearly_Scene1)
            Next
        End With
        '******************** here the modification is done for the last year  
        With objDataSet.Tables("ComboInvestmentReturn")

            ' When the For loop ends, lngCount equals Term + 1. So Rows(lngCount - 1) is the row
            ' just added at index Term, and objTempEBIOutput(lngCount - 2) is the last policy
            ' year. With a 20-year term this writes row 20 with policy year "20+". No other row
            ' may be added to this table between the two loops.
            objAnnuityData = objDataSet.Tables("ComboInvestmentReturn").NewRow()

            objDataSet.Tables("ComboInvestmentReturn").Rows.Add(objAnnuityData)

            .Rows(lngCount - 1)("PolicyYear") = CInt(objTempEBIOutput(lngCount - 2).Year) & "+"
            ' The age shown is the age in the final policy year with a plus sign, so entry age 35
            ' and term 20 give "54+". Premium, fund and ATF columns are zero in this row; it
            ' carries only the maturity funds and the two annuity incomes.
            .Rows(lngCount - 1)("Age") = (EbiInput.Age + EbiInput.Term - 1) & "+"
            .Rows(lngCount - 1)("AnnualPremium") = 0
            .Rows(lngCount - 1)("DeathBenefit6") = Math.Round(Surplus6)
            .Rows(lngCount - 1)("DeathBenefit10") = Math.Round(Surplus10)
            .Rows(lngCount - 1)("DeathBenefit_IA6") = 0
            .Rows(lngCount - 1)("DeathBenefit_IA10") = 0
            .Rows(lngCount - 1)("FundValue6") = 0
            .Rows(lngCount - 1)("FundValue10") = 0
            .Rows(lngCount - 1)("ATF6") = 0
            .Rows(lngCount - 1)("ATF10") = 0

            .Rows(lngCount - 1)("AnnualIncome6") = Math.Round(annualIncome_Scene2)
            .Rows(lngCount - 1)("AnnualIncome10") = Math.Round(annualIncome_Scene1)

        End With

        objAnnuityDetails = objDataSet.Tables("AnnuityDetails").NewRow()

        objDataSet.Tables("AnnuityDetails").Rows.Add(objAnnuityDetails)

        With objDataSet.Tables("AnnuityDetails")
            .Rows(0)("Age") = Age
            ' The spouse age is moved forward by the term, giving the spouse's age when the
            ' annuity starts: a spouse of 35 with a 20-year term shows 55. The client Age column
            ' keeps the current age.
            .Rows(0)("SpouseAge") = intSpouseAge + EbiInput.Term
            .Rows(0)("ModeOfPayment") = "Annual"
            .Rows(0)("AnnuityOption") = "Joint Life, Last Survivor with Return of Purchase Price"

        End With

        'first policy values
        objAnnuityData = objDataSet.Tables("Annuity6").NewRow()
        objDataSet.Tables("Annuity6").Rows.Add(objAnnuityData)

        With objDataSet.Tables("Annuity6")
            .Rows(0)("PurchasePrice") = Math.Round(Surplus6)
            ' Tax and cess come from GetServiceTax_Trad and GetEducationCess_Trad applied to the
            ' purchase price. The combined column adds the two values already stored in the row,
            ' so it always equals the sum of the rounded figures shown.
            .Rows(0)("ServiceTax") = Math.Round(GetServiceTax_Trad(Surplus6))
            .Rows(0)("EduCess") = Math.Round(Math.Round(GetEducationCess_Trad(Surplus6)))
            .Rows(0)("ServiceTaxAndEduCess") = .Rows(0)("ServiceTax") + .Rows(0)("EduCess")
            .Rows(0)("AnnuityAmount") = Math.Round(annualIncome_Scene2)

        End With
        ' This table has the same layout as Annuity6 but is built from scenario 1's fund and
        ' income.
        objAnnuityData = objDataSet.Tables("Annuity10").NewRow()
        objDataSet.Tables("Annuity10").Rows.Add(objAnnuityData)

        With objDataSet.Tables("Annuity10")
            .Rows(0)("PurchasePrice") = Math.Round(Surplus10)
            .Rows(0)("ServiceTax") = Math.Round(GetServiceTax_Trad(Surplus10))
            .Rows(0)("EduCess") = Math.Round(Math.Round(GetEducationCess_Trad(Surplus10)))
            .Rows(0)("ServiceTaxAndEduCess") = .Rows(0)("ServiceTax") + .Rows(0)("EduCess")
            .Rows(0)("AnnuityAmount") = Math.Round(annualIncome_Scene1)

        End With


        'Premium Summary
        objAnnuityData = objDataSet.Tables("PremiumSummary").NewRow()
        objDataSet.Tables("PremiumSummary").Rows.Add(objAnnuityData)

        ' The premium payment term is the term typed in txtPODTerm for regular pay and a fixed 5
        ' otherwise. intPPT is a class field, so this value stays set after the method returns.
        If cmbPpo.Text.ToUpper = "REGULAR PAY" Then
            intPPT = Integer.Parse(txtPODTerm.Text)
        Else
            intPPT = 5
        End If
        With objDataSet.Tables("PremiumSummary")
            .Rows(0)("ProductType") = "ULIP"
            .Rows(0)("ProductName") = "Elite Wealth II"
            .Rows(0)("StoryCode") = "AP"
            .Rows(0)("StoryName") = "Fabrikam Life Elite Retirement Solution"
            .Rows(0)("ProductCode") = "U91"
            .Rows(0)("ModeOfPayment") = "Annual"
            ' Integer.Parse on the modal premium text throws when the text is blank or has a
            ' decimal part.
            .Rows(0)("AnnualPremium") = Math.Round(Integer.Parse(txtPODModalPremium.Text))
            .Rows(0)("Term") = EbiInput.Term
            .Rows(0)("DeathBenefit") = Math.Round(EbiInput.DeathBenefit)
            .Rows(0)("PremiumInstallmentWithTax") = 0
            .Rows(0)("TotalFirstPremium") = 0
            .Rows(0)("PremiumPaymentTerm") = Math.Round(Integer.Parse(intPPT))
            .Rows(0)("SalesChannel") = cmbSalesChannel.Text
            .Rows(0)("PortfolioStrategy") = ""
            ' Both yields are read from the final-year element only. The unrounded annuity incomes
            ' are stored beside them.
            .Rows(0)("Yield6") = objTempEBIOutput(EbiInput.Term - 1).annualIRR6
            .Rows(0)("Yield10") = objTempEBIOutput(EbiInput.Term - 1).annualIRR10
            .Rows(0)("AnnuityScene6") = annualIncome_Scene2
            .Rows(0)("AnnuityScene10") = annualIncome_Scene1
        End With

        ' Manual allocation adds one Fund row for each fund with a positive share, in a fixed
        ' order. Each share is a fraction scaled to a whole percent, so 0.35 becomes 35. Funds at
        ' zero get no row.
        If RdbFundAllc.Checked Then 'Manual
            If EbiInput.MultiCapGrowthPCT > 0 Then
                With objDataSet.Tables("Fund")
                    objAnnuityData = objDataSet.Tables("Fund").NewRow()
                    objDataSet.Tables("Fund").Rows.Add(objAnnuityData)
                    ' This block writes through Rows(0) after adding the row. That targets the
                    ' MultiCap row only because it is the first row added to the empty Fund table.
                    .Rows(0)("Name") = "MultiCap Growth Fund"
                    .Rows(0)("Value") = Math.Round(EbiInput.MultiCapGrowthPCT * 100)
                End With
            End If

            If EbiInput.BluechipPCT > 0 Then
                With objDataSet.Tables("Fund")
                    objAnnuityData = objDataSet.Tables("Fund").NewRow()
                    ' From here on each row is filled by column position before it is added. The
                    ' Fund table's first two columns must therefore stay Name and then Value.
                    objAnnuityData(0) = "Bluechip Fund"
                    objAnnuityData(1) = Math.Round(EbiInput.BluechipPCT * 100)
                    objDataSet.Tables("Fund").Rows.Add(objAnnuityData)
                End With
            End If

            If EbiInput.OpportunityPCT > 0 Then
                With objDataSet.Tables("Fund")
                    objAnnuityData = objDataSet.Tables("Fund").NewRow()
                    objAnnuityData(0) = "Opportunities Fund"
                    objAnnuityData(1) = Math.Round(EbiInput.OpportunityPCT * 100)
                    objDataSet.Tables("Fund").Rows.Add(objAnnuityData)
                End With
            End If
            If EbiInput.DynamicPEPCT > 0 Then
                With objDataSet.Tables("Fund")
                    objAnnuityData = objDataSet.Tables("Fund").NewRow()
                    objAnnuityData(0) = "Dynamic P/E Fund"
                    objAnnuityData(1) = Math.Round(EbiInput.DynamicPEPCT * 100)
                    objDataSet.Tables("Fund").Rows.Add(objAnnuityData)
                End With
            End If
            If EbiInput.MultiCapBalPCT > 0 Then
                With objDataSet.Tables("Fund")
                    objAnnuityData = objDataSet.Tables("Fund").NewRow()
                    objAnnuityData(0) = "MultiCap Balanced Fund"
                    objAnnuityData(1) = Math.Round(EbiInput.MultiCapBalPCT * 100)
                    objDataSet.Tables("Fund").Rows.Add(objAnnuityData)
                End With
            End If
            If EbiInput.IncomePCT > 0 Then
                With objDataSet.Tables("Fund")
                    objAnnuityData = objDataSet.Tables("Fund").NewRow()
                    objAnnuityData(0) = "Income Fund"
                    objAnnuityData(1) = Math.Round(EbiInput.IncomePCT * 100)
                    objDataSet.Tables("Fund").Rows.Add(objAnnuityData)
                End With
            End If
            If EbiInput.MoneyMarketPCT > 0 Then
                With objDataSet.Tables("Fund")

                    objAnnuityData = objDataSet.Tables("Fund").NewRow()
                    objAnnuityData(0) = "Money Market Fund"
                    objAnnuityData(1) = Math.Round(EbiInput.MoneyMarketPCT * 100)
                    objDataSet.Tables("Fund").Rows.Add(objAnnuityData)
                End With
            End If
            If EbiInput.HighNAVAPCT > 0 Then
                With objDataSet.Tables("Fund")
                    objAnnuityData = objDataSet.Tables("Fund").NewRow()
                    objAnnuityData(0) = "Highest NAV Fund A"
                    objAnnuityData(1) = Math.Round(EbiInput.HighNAVAPCT * 100)
                    objDataSet.Tables("Fund").Rows.Add(objAnnuityData)
                End With
            End If
            If EbiInput.HighNAVBPCT > 0 Then
                With objDataSet.Tables("Fund")
                    objAnnuityData = objDataSet.Tables("Fund").NewRow()
                    objAnnuityData(0) = "Highest NAV Fund B"
                    objAnnuityData(1) = Math.Round(EbiInput.HighNAVBPCT * 100)
                    objDataSet.Tables("Fund").Rows.Add(objAnnuityData)
                End With
            End If
            If EbiInput.HighNAVCPCT > 0 Then
                With objDataSet.Tables("Fund")
                    objAnnuityData = objDataSet.Tables("Fund").NewRow()
                    objAnnuityData(0) = "Highest NAV Fund C"
                    objAnnuityData(1) = Math.Round(EbiInput.HighNAVCPCT * 100)
                    objDataSet.Tables("Fund").Rows.Add(objAnnuityData)
                End With
            End If
            If EbiInput.RGF5PCT > 0 Then
                With objDataSet.Tables("Fund")
                    objAnnuityData = objDataSet.Tables("Fund").NewRow()
                    objAnnuityData(0) = "Return Guarantee Fund 5"
                    objAnnuityData(1) = Math.Round(EbiInput.RGF5PCT * 100)
                    objDataSet.Tables("Fund").Rows.Add(objAnnuityData)
                End With
            End If
            If EbiInput.RGF10PCT > 0 Then
                With objDataSet.Tables("Fund")
                    objAnnuityData = objDataSet.Tables("Fund").NewRow()
                    objAnnuityData(0) = "Return Guarantee Fund 10"
                    objAnnuityData(1) = Math.Round(EbiInput.RGF10PCT * 100)
                    objDataSet.Tables("Fund").Rows.Add(objAnnuityData)
                End With
            End If
            If EbiInput.MaximizerPCT > 0 Then
                With objDataSet.Tables("Fund")
                    objAnnuityData = objDataSet.Tables("Fund").NewRow()
                    objAnnuityData(0) = "Maximiser V :"
                    objAnnuityData(1) = Math.Round(EbiInput.MaximizerPCT * 100)
                    objDataSet.Tables("Fund").Rows.Add(objAnnuityData)
                End With
            End If
        Else
            With objDataSet.Tables("Fund")
                objAnnuityData = objDataSet.Tables("Fund").NewRow()
                objDataSet.Tables("Fund").Rows.Add(objAnnuityData)
                ' Without manual allocation, the single fund picked in cmbFunds takes 100 percent.
                ' The ATP fields are then added to the premium summary row.
                .Rows(0)("Name") = cmbFunds.Text
                .Rows(0)("Value") = 100
            End With
            With objDataSet.Tables("PremiumSummary")
                .Rows(0)("TargetFundATP") = CmbAtpFund.Text
                ' The transfer month text must parse as an integer, or this line throws.
                .Rows(0)("ATPTransferDate") = Integer.Parse(CmbTransferMonth.Text)
                ' The ATP amount is a twelfth of the modal premium, rounded, so 120000 gives
                ' 10000.
                .Rows(0)("ATPAmount") = Math.Round(Integer.Parse(txtPODModalPremium.Text) / 12)
            End With
        End If
        Dim stTempPath As String
        Dim stWriteLocation As String

        stWriteLocation = "Yearly"

        ' AssignValues receives the filled dataset and input and returns a file path.
        ' Process.Start opens that file with its associated application, and a path with no file
        ' behind it is simply skipped.
        stTempPath = AssignValues(objDataSet, EbiInput)

        If System.IO.File.Exists(stTempPath) Then
            Process.Start(stTempPath)
        End If
    End Sub
#End Region
End Class
