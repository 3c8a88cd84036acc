' Builds a benefit illustration for the retirement product from the form's inputs, then opens the
' generated output. EBI_Generate copies the entered values into a TradInputParameter and runs the
' macro calculation twice, producing two per-year result arrays. It turns each array's final-year
' maturity benefit into an annuity amount and writes everything into empty tables cloned from the
' schema that create_dataSet infers from an embedded sample response. The filled DataSet and the
' inputs then go to AssignValues, and the path it returns is opened. Results from the run with 8
' feed the columns ending in 10, and results from the run with 4 feed those ending in 6.
Imports System.IO
Imports System.Xml

Partial Public Class RetirementIncomeSolutionIV
    Inherits LAProducts.Product

    ''' <summary>
    ''' Reads form controls and class fields such as Age, Gender, MaritalStatus and NoServiceTax,
    ''' and sets the shared fields ds, dServiceTax, dEduCess and i. It writes one row each to
    ''' EBIResponse, Annuity6, Annuity10 and PremiumSummary, Term rows to InvestmentReturn and Term
    ''' + 1 rows to ComboInvestmentReturn.
    ''' </summary>
    Public Overrides Sub EBI_Generate()
        Dim TI As TradInputParameter = New TradInputParameter()
        Dim objEBIParameters As EBIParameters
        objEBIParameters = New EBIParameters()
        ds = New DataSet()
        ' Clone copies the template's tables and columns but no rows, so every table starts empty.
        ' The writes to Rows(0) and Rows(i - 1) right after each Rows.Add rely on this, and the
        ' DataSet created just above is discarded.
        ds = create_dataSet.Clone()
        ' Each Convert or Parse of control text throws FormatException on empty or non-numeric
        ' text, so the form must be filled before this runs; term and premium payment term must
        ' also be whole numbers.
        TI.saMultiple = Convert.ToDouble(cmbSAMult.Text)
        TI.Term = Convert.ToInt64(cmbPolicyTerm.Text)
        TI.Age = Age
        TI.PremiumPaymentTerm = Convert.ToInt64(cmbPremiumPaymentTerm.Text)
        TI.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text.ToUpper()
        TI.ModalPremium = Double.Parse(txtPODModalPremium.Text)
        TI.AnnualPremium = Double.Parse(txtAnnualPremium.Text)
        TI.salesChannel = cmbSalesChannel.Text
        TI.SumAssured = Convert.ToDouble(txtSumAssured.Text)
        TI.FirstName = FirstName
        TI.LastName = LastName
        TI.Gender = Gender
        TI.premiumFrequency = intPremiumFrequency
        TI.DateOfBirth = DateOfBirth
        Dim TOP5() As TraditionalOutputParameters
        Dim TOP() As TraditionalOutputParameters

        ' UCase makes the comparison case-insensitive; every other marital status takes the
        ' assumed-spouse branch.
        If UCase(MaritalStatus) = "MARRIED" Then
            TI.SpouseAge = Convert.ToInt32(txtPODSpouseAge.Text)
            ' The string is built as month/day/year. Date.Parse reads it with the invariant culture.
            TI.SpouseBirthDate = Date.Parse(cmbPODSPMonth.Text + "/" + cmbPODSPDay.Text + "/" + cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)
        Else
            ' With no spouse entered, a spouse five years younger is assumed, with a birth date
            ' five years later and an age five less. For example, Age 33 gives SpouseAge 28.
            TI.SpouseBirthDate = TI.DateOfBirth.AddYears(5)
            TI.SpouseAge = Age - 5
        End If

        ' These sizes are replaced by the arrays returned below. What matters is that each
        ' returned array has at least Term entries, because indexes 0 to Term - 1 are read
        ' throughout.
        ReDim TOP(TI.Term - 1)
        ReDim TOP5(TI.Term - 1)

        Dim objmacro As New macro()
        Dim objAnnuity As New Annuity()

        ' The two runs differ only in the first argument; TOP feeds the columns ending in 10 and
        ' TOP5 feeds those ending in 6.
        TOP = objmacro.getMacroCalculation_SS(8, TI)
        TOP5 = objmacro.getMacroCalculation_SS(4, TI)

        Dim dAnnuityAmount1 As Double
        Dim dAnnuityAmount2 As Double
        Dim row As DataRow
        Dim row1 As DataRow

        ' With NoServiceTax set, both premium taxes are zero. Otherwise they come from the modal
        ' premium, which Convert.ToInt64 parses as a whole number, so text with a decimal part
        ' throws here even though Double.Parse accepted it earlier.
        If NoServiceTax = True Then
            dServiceTax = 0
            dEduCess = 0
        Else
            dServiceTax = GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text))
            dEduCess = GetEducationCess_Trad(Convert.ToInt64(txtPODModalPremium.Text))
        End If
        ' The final policy year's total maturity benefit becomes the price that buys each annuity:
        ' scene 1 of TOP gives the purchase price, and scene 2 of TOP5 gives the transfer price.
        Dim dpurchasePrice As Double = TOP(TI.Term - 1).BenefitSummary_TotalMaturityBenefit_Scene1
        Dim dtransferPrice As Double = TOP5(TI.Term - 1).BenefitSummary_TotalMaturityBenefit_Scene2

        ' Both calls pass identical remaining arguments, so the two annuity amounts differ only
        ' because of their prices.
        dAnnuityAmount1 = objAnnuity.calculateAnnuity(dpurchasePrice, 0, "YEARLY", 15, TI, 4, 0)
        dAnnuityAmount2 = objAnnuity.calculateAnnuity(dtransferPrice, 0, "YEARLY", 15, TI, 4, 0)

        ' This is the single header row, and Rows(0) below refers to it because the cloned table
        ' was empty.
        row = ds.Tables("EBIResponse").NewRow()
        ds.Tables("EBIResponse").Rows.Add(row)

        With ds.Tables("EBIResponse")
            .Rows(0).Item("FirstName") = TI.FirstName
            .Rows(0).Item("LastName") = TI.LastName
            .Rows(0).Item("DateOfBirth") = Format(DateOfBirth, "dd-MMM-yyyy")
            .Rows(0).Item("Gender") = TI.Gender
            ' MaritalStatus, Staff and AgeProof are written as fixed values, not taken from the
            ' inputs.
            .Rows(0).Item("MaritalStatus") = 0
            .Rows(0).Item("Staff") = False
            .Rows(0).Item("Age") = Age
            .Rows(0).Item("AgeProof") = 0
        End With

        ' A fixed base that is added to both vesting totals built in the InvestmentReturn loop.
        Dim cummAnnualIncome1 As Double = CDbl("225000")

        ''add COMBO output 

        With ds.Tables("ComboInvestmentReturn")

            ' The loop counter is the class field i, not a local, so after the loop it holds Term
            ' + 1. The second loop reuses it, and the closing combo row depends on that final
            ' value. Row i - 1 is the row just added, e.g. year 1 sits at index 0.
            For Me.i = 1 To TI.Term Step 1
                row = ds.Tables("ComboInvestmentReturn").NewRow()
                ds.Tables("ComboInvestmentReturn").Rows.Add(row)

                .Rows(i - 1).Item("PolicyYear") = i
                .Rows(i - 1).Item("Age") = Age + (i - 1)
                .Rows(i - 1).Item("AnnualPremium") = Math.Round(TI.AnnualPremium)
                .Rows(i - 1).Item("DeathBenefit6") = Math.Round(TOP5(i - 1).EstimatedDeathBenefit_Scene1)
                .Rows(i - 1).Item("DeathBenefit10") = Math.Round(TOP(i - 1).EstimatedDeathBenefit_Scene2)
                .Rows(i - 1).Item("DeathBenefit_IA6") = 0
                .Rows(i - 1).Item("DeathBenefit_IA10") = 0
                .Rows(i - 1).Item("EstimatedSurrendervalue6") = Math.Round(TOP5(i - 1).GuaranteedSurrenderValue)
                .Rows(i - 1).Item("EstimatedSurrendervalue10") = Math.Round(TOP(i - 1).GuaranteedSurrenderValue)
                ' Every year row carries the same annuity amounts; they are computed once, before
                ' the loop.
                .Rows(i - 1).Item("AnnualIncome6") = Math.Round(dAnnuityAmount2)
                .Rows(i - 1).Item("AnnualIncome10") = Math.Round(dAnnuityAmount1)

            Next
        End With

        ' ''End add to combo

        Dim dFA_SP As Double
        Dim cummFirstYearAnnualPremium As Double
        Dim cummTotalFirstPremium As Double
        Dim cummPA_10 As Double
        Dim cummPA_6 As Double
        Dim cummTotalCost_10 As Double
        Dim cummTotalCost_6 As Double
        Dim dAccumulatedGuaranteedAddition As Double
        Dim dBonusNonGuaranteeAccumulated_10 As Double
        Dim dBonusNonGuaranteeAccumulated_6 As Double

        With ds.Tables("InvestmentReturn")

            ' Reuses the field i, so when this loop finishes i is again Term + 1. Only the last
            ' iteration's running values reach PremiumSummary.
            For Me.i = 1 To TI.Term Step 1

                row = ds.Tables("InvestmentReturn").NewRow()
                ds.Tables("InvestmentReturn").Rows.Add(row)
                .Rows(i - 1).Item("PolicyYear") = i
                .Rows(i - 1).Item("Age") = Age + (i - 1)
                .Rows(i - 1).Item("AnnualPremium") = TI.AnnualPremium
                .Rows(i - 1).Item("Accumulated_Guaranteed_Addition") = Math.Round(TOP(i - 1).GuaranteeAddition)
                .Rows(i - 1).Item("Estimated_Bonuse10") = Math.Round(TOP(i - 1).EstimatedAccumulatedReversionaryBonus_Scene1)
                .Rows(i - 1).Item("EstimatedTerminalBonus10") = Math.Round(TOP(i - 1).BenefitSummary_TerminalBonus_Scene1)
                .Rows(i - 1).Item("Accumulated_Guaranteed_Addition_Estimated_Bonuse10") = Math.Round(TOP(i - 1).GuaranteeAddition)
                .Rows(i - 1).Item("AccountValue10") = Math.Round(TOP(i - 1).GuaranteeAddition)
                .Rows(i - 1).Item("Estimated_Death_Benefit10") = Math.Round(TOP(i - 1).EstimatedDeathBenefit_Scene1)
                .Rows(i - 1).Item("Guaranteed_SV10") = Math.Round(TOP(i - 1).GuaranteedSurrenderValue)
                .Rows(i - 1).Item("NonGuaranteed_SV10") = Math.Round(TOP(i - 1).NonGuaranteedSurrenderValue_Scene1)
                .Rows(i - 1).Item("SurrenderValue10") = Math.Round(TOP(i - 1).GuaranteedSurrenderValue)
                .Rows(i - 1).Item("Estimated_Loan10") = Math.Round(TOP(i - 1).EstimatedLoanAvailable_Scene1)
                .Rows(i - 1).Item("Estimated_Bonuse6") = Math.Round(TOP5(i - 1).EstimatedAccumulatedReversionaryBonus_Scene2)
                .Rows(i - 1).Item("EstimatedTerminalBonus6") = Math.Round(TOP5(i - 1).BenefitSummary_TerminalBonus_Scene2)
                .Rows(i - 1).Item("Accumulated_Guaranteed_Addition_Estimated_Bonuse6") = Math.Round(TOP5(i - 1).GuaranteeAddition)
                .Rows(i - 1).Item("AccountValue6") = Math.Round(TOP5(i - 1).GuaranteeAddition)
                .Rows(i - 1).Item("Estimated_Death_Benefit6") = Math.Round(TOP5(i - 1).EstimatedDeathBenefit_Scene2)
                .Rows(i - 1).Item("Guaranteed_SV6") = Math.Round(TOP5(i - 1).GuaranteedSurrenderValue)
                .Rows(i - 1).Item("NonGuaranteed_SV6") = Math.Round(TOP5(i - 1).NonGuaranteedSurrenderValue_Scene2)
                .Rows(i - 1).Item("SurrenderValue6") = Math.Round(TOP5(i - 1).GuaranteedSurrenderValue)
                .Rows(i - 1).Item("Estimated_Loan6") = Math.Round(TOP5(i - 1).EstimatedLoanAvailable_Scene2)

                cummFirstYearAnnualPremium = cummFirstYearAnnualPremium + Math.Round(TI.SumAssured)
                cummTotalFirstPremium = cummTotalFirstPremium + Math.Round(TI.SumAssured)
                ' dFA_SP keeps the largest GuaranteedAdditions seen so far, and because it starts
                ' at 0, negative values never register. dAccumulatedGuaranteedAddition is assigned
                ' in the same block, so the two always hold the same value.
                If (dFA_SP < TOP(i - 1).GuaranteedAdditions) Then
                    dFA_SP = TOP(i - 1).GuaranteedAdditions
                    dAccumulatedGuaranteedAddition = TOP(i - 1).GuaranteedAdditions
                End If
                ' Running totals of each year's rounded estimated terminal bonus, one total for
                ' each result array.
                cummTotalCost_10 = cummTotalCost_10 + Math.Round(TOP(i - 1).EstimatedTerminalBonus1)
                cummTotalCost_6 = cummTotalCost_6 + Math.Round(TOP5(i - 1).EstimatedTerminalBonus2)

                ' The running maximum and the terminal-bonus total are subtracted here and added
                ' back below, so cummPA_10 reduces to 225000 plus the current year's
                ' AccumulatedGuaranteedAdditionScene1; for example, 500000 gives 725000. cummPA_6
                ' likewise reduces to 225000 plus TOP5's AccumulatedGuaranteedAdditionScene2.
                dBonusNonGuaranteeAccumulated_10 = TOP(i - 1).AccumulatedGuaranteedAdditionScene1 - dFA_SP - cummTotalCost_10
                dBonusNonGuaranteeAccumulated_6 = TOP5(i - 1).AccumulatedGuaranteedAdditionScene2 - dAccumulatedGuaranteedAddition - cummTotalCost_6
                cummPA_10 = cummAnnualIncome1 + dFA_SP + dBonusNonGuaranteeAccumulated_10 + cummTotalCost_10
                cummPA_6 = cummAnnualIncome1 + dAccumulatedGuaranteedAddition + dBonusNonGuaranteeAccumulated_6 + cummTotalCost_6

            Next

        End With
        ' Adds a closing row at index Term, after the Term year rows, because i is Term + 1 at
        ' this point. The columns are strings inferred from the XML template, so the "+" suffix
        ' can be stored; with Term 30 and Age 33 the row shows PolicyYear "31+" and Age "62+".
        With ds.Tables("ComboInvestmentReturn")
            row = ds.Tables("ComboInvestmentReturn").NewRow()
            ds.Tables("ComboInvestmentReturn").Rows.Add(row)
            .Rows(i - 1).Item("PolicyYear") = i & "+"
            .Rows(i - 1).Item("Age") = (TI.Age + TI.Term - 1) & "+"
            .Rows(i - 1).Item("AnnualPremium") = 0
            .Rows(i - 1).Item("DeathBenefit6") = 0
            .Rows(i - 1).Item("DeathBenefit10") = 0
            ' On the closing row only the IA death benefit columns carry the transfer and purchase
            ' prices; premium, regular death benefit and surrender value are zero.
            .Rows(i - 1).Item("DeathBenefit_IA6") = Math.Round(dtransferPrice)
            .Rows(i - 1).Item("DeathBenefit_IA10") = Math.Round(dpurchasePrice)
            .Rows(i - 1).Item("EstimatedSurrendervalue6") = 0
            .Rows(i - 1).Item("EstimatedSurrendervalue10") = 0
            .Rows(i - 1).Item("AnnualIncome6") = Math.Round(dAnnuityAmount2)
            .Rows(i - 1).Item("AnnualIncome10") = Math.Round(dAnnuityAmount1)
        End With
        Dim rownew As DataRow

        ' Annuity6 pairs the transfer price with the TOP5-based annuity amount. Tax and cess are
        ' computed on the price with the same helpers used for the premium, and each is rounded
        ' separately.
        With ds.Tables("Annuity6")
            rownew = ds.Tables("Annuity6").NewRow()
            ds.Tables("Annuity6").Rows.Add(rownew)
            .Rows(0).Item("PurchasePrice") = Math.Round(dtransferPrice)
            .Rows(0).Item("ServiceTax") = Math.Round(GetServiceTax_Trad(dtransferPrice))
            .Rows(0).Item("EduCess") = Math.Round(GetEducationCess_Trad(dtransferPrice))
            .Rows(0).Item("ServiceTaxAndEduCess") = .Rows(0).Item("ServiceTax") + .Rows(0).Item("EduCess")

            .Rows(0).Item("AnnuityAmount") = Math.Round(dAnnuityAmount2)
        End With


        Dim rownew1 As DataRow

        ' Annuity10 mirrors Annuity6, using the purchase price and the TOP-based annuity amount.
        With ds.Tables("Annuity10")
            rownew1 = ds.Tables("Annuity10").NewRow()
            ds.Tables("Annuity10").Rows.Add(rownew1)
            .Rows(0).Item("PurchasePrice") = Math.Round(dpurchasePrice)
            .Rows(0).Item("ServiceTax") = Math.Round(GetServiceTax_Trad(dpurchasePrice))
            .Rows(0).Item("EduCess") = Math.Round(GetEducationCess_Trad(dpurchasePrice))
            .Rows(0).Item("ServiceTaxAndEduCess") = .Rows(0).Item("ServiceTax") + .Rows(0).Item("EduCess")

            .Rows(0).Item("AnnuityAmount") = Math.Round(dAnnuityAmount1)
        End With
        ' This is the spouse age shown in the summary: the entered age if married, otherwise five
        ' years older for a female proposer and five years younger for anyone else. The earlier
        ' TI.SpouseAge default is always five years younger, whatever the gender.
        Dim cummAnnuityOption As Integer

        If UCase(MaritalStatus) = "MARRIED" Then
            cummAnnuityOption = Int32.Parse(txtPODSpouseAge.Text)
        ElseIf Gender.ToUpper = "FEMALE" Then
            cummAnnuityOption = Age + 5
        Else
            cummAnnuityOption = Age - 5
        End If

        ' The single summary row; Rows(0) in the With block is this row.
        row1 = ds.Tables("PremiumSummary").NewRow()
        ds.Tables("PremiumSummary").Rows.Add(row1)
        With ds.Tables("PremiumSummary")

            .Rows(0).Item("ProductType") = "TRADITIONAL"
            .Rows(0).Item("ProductName") = "SavingSuraksha"
            .Rows(0).Item("StoryCode") = "UA7"
            .Rows(0).Item("StoryName") = "OBTERO Obnenor Retirement Income Solution IV"
            .Rows(0).Item("ProductCode") = "E01"
            .Rows(0).Item("ModeOfPayment") = TI.PremiumPaymentFrequencyDesc
            .Rows(0).Item("AnnualPremium") = Math.Round(TI.AnnualPremium)
            ' Options is 1 when premiums are paid for the whole policy term, and 0 otherwise.
            .Rows(0).Item("Options") = IIf(TI.Term = TI.PremiumPaymentTerm, 1, 0)
            .Rows(0).Item("ModalPremium") = Math.Round(TI.ModalPremium)
            .Rows(0).Item("PremiumPaymentTerm") = TI.PremiumPaymentTerm
            .Rows(0).Item("AccumulatedReversionaryBonus10") = Math.Round(TOP(TI.Term - 1).BenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene1)
            .Rows(0).Item("AccumulatedReversionaryBonus6") = Math.Round(TOP5(TI.Term - 1).BenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene2)
            .Rows(0).Item("EduCess_2") = Math.Round(dEduCess)

            .Rows(0).Item("EduCess_1") = Math.Round(dEduCess)

            ' Int32.Parse requires the total-first-premium text to be a whole number, and
            ' Math.Round then changes nothing. The same value goes into five installment and total
            ' columns.
            .Rows(0).Item("PremiumInstallment_1") = Math.Round(Int32.Parse(txtTotalFirstPremium.Text))
            .Rows(0).Item("PremiumInstallment_2") = Math.Round(Int32.Parse(txtTotalFirstPremium.Text))
            .Rows(0).Item("ServiceTax_1") = Math.Round(dServiceTax)
            .Rows(0).Item("ServiceTax_2") = Math.Round(dServiceTax)
            ' Total amount paid is always seven annual premiums, whatever the payment term; for
            ' example, 13231 gives 92617.
            .Rows(0).Item("TotalAmountPaid") = Math.Round(TI.AnnualPremium * 7)
            .Rows(0).Item("Term") = Math.Round(TI.Term)
            .Rows(0).Item("DeathBenefit") = Math.Round(TI.SumAssured)
            .Rows(0).Item("BasePremium") = Math.Round(TI.AnnualPremium)
            .Rows(0).Item("PremiumInstallment") = Math.Round(Int32.Parse(txtTotalFirstPremium.Text))
            .Rows(0).Item("ServiceTax") = Math.Round(dServiceTax)
            .Rows(0).Item("EduCess") = Math.Round(dEduCess)
            .Rows(0).Item("PremiumInstallmentWithTax") = Math.Round(Int32.Parse(txtTotalFirstPremium.Text))
            .Rows(0).Item("TotalFirstPremium") = Math.Round(Int32.Parse(txtTotalFirstPremium.Text))
            .Rows(0).Item("Age") = Age
            .Rows(0).Item("SpouseAge") = cummAnnuityOption
            .Rows(0).Item("Gender") = TI.Gender
            .Rows(0).Item("SalesChannel") = cmbSalesChannel.Text.ToString
            .Rows(0).Item("GuaranteedSumAssuredScen1") = Math.Round(TI.SumAssured)
            .Rows(0).Item("GuaranteedSumAssuredScen2") = Math.Round(TI.SumAssured)
            ' Here the Scen1 columns take the 6-side values and the Scen2 columns take the 10-side
            ' values. The two guaranteed-addition figures are equal because both variables are
            ' always set together.
            .Rows(0).Item("AccumulatedGuaranteedAdditionScen1") = Math.Round(dAccumulatedGuaranteedAddition)
            .Rows(0).Item("AccumulatedGuaranteedAdditionScen2") = Math.Round(dFA_SP)
            .Rows(0).Item("AccumulatedBonusNoGuaranteedScen1") = Math.Round(dBonusNonGuaranteeAccumulated_6)
            .Rows(0).Item("AccumulatedBonusNoGuaranteedScen2") = Math.Round(dBonusNonGuaranteeAccumulated_10)
            .Rows(0).Item("EstimatedTerminalBonus1") = Math.Round(TOP(TI.Term - 1).BenefitSummary_TerminalBonus_Scene1)
            .Rows(0).Item("EstimatedTerminalBonus2") = Math.Round(TOP5(TI.Term - 1).BenefitSummary_TerminalBonus_Scene2)
            .Rows(0).Item("GuaranteedMaturityBenefit") = Math.Round(TOP5(TI.Term - 1).GuaranteedMaturityBenefit)
            .Rows(0).Item("EstimatedTotalMaturityBenefit10") = Math.Round(TOP(TI.Term - 1).BenefitSummary_TotalMaturityBenefit_Scene1)
            .Rows(0).Item("EstimatedTotalMaturityBenefit6") = Math.Round(TOP5(TI.Term - 1).BenefitSummary_TotalMaturityBenefit_Scene2)
            ' The vesting totals are the values left after the final loop iteration: Scen1 from
            ' cummPA_6 and Scen2 from cummPA_10.
            .Rows(0).Item("TotalAmountAtVestingScen1") = Math.Round(cummPA_6)
            .Rows(0).Item("TotalAmountAtVestingScen2") = Math.Round(cummPA_10)
            ' Both yield columns take TOP5's final-year GuaranteeAddition.
            .Rows(0).Item("Yield1") = Math.Round(TOP5(TI.Term - 1).GuaranteeAddition)
            .Rows(0).Item("Yield2") = Math.Round(TOP5(TI.Term - 1).GuaranteeAddition)
        End With

        ' AcceptChanges marks every added row as unchanged before the DataSet goes to
        ' AssignValues. The wait cursor shows while output is produced, and Process.Start opens
        ' the returned path with the shell's default handler.
        ds.AcceptChanges()
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Dim strXMLFilePath As String = AssignValues(ds, TI)
        System.Diagnostics.Process.Start(strXMLFilePath)
        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub
    ''' <summary>
    ''' Parses an embedded sample response into a DataSet whose tables and columns are inferred from
    ''' the element nesting. EBI_Generate uses only the resulting schema.
    ''' </summary>
    Public Function create_dataSet() As DataSet
        Dim dsEBI As DataSet
        ' Every column that EBI_Generate writes must appear here as an element, because
        ' DataRow.Item with an unknown name throws. Elements with child elements become tables,
        ' such as EBIResponse, ComboInvestmentReturn, InvestmentReturn, Annuity6, Annuity10 and
        ' PremiumSummary, and leaf elements become string columns. The sample values are dropped
        ' by Clone.
        Dim strEBIXML As String = "<EBIResponse><FirstName>Sample</FirstName><Age></Age><LastName></LastName><DateOfBirth>1980-01-01</DateOfBirth><Gender>Male</Gender><MaritalStatus>Single</MaritalStatus><Staff>False</Staff><AgeProof>0</AgeProof><ComboDetails><ComboInvestmentReturn><PolicyYear>1</PolicyYear><Age>33</Age><AnnualPremium>13231</AnnualPremium><DeathBenefit6>465750</DeathBenefit6><DeathBenefit10>465750</DeathBenefit10><DeathBenefit_IA6>0</DeathBenefit_IA6><DeathBenefit_IA10>0</DeathBenefit_IA10><EstimatedSurrendervalue6>0</EstimatedSurrendervalue6><EstimatedSurrendervalue10>0</EstimatedSurrendervalue10><AnnualIncome6>0</AnnualIncome6><AnnualIncome10>0</AnnualIncome10></ComboInvestmentReturn></ComboDetails><Illustration><InvestmentReturn><PolicyYear>1</PolicyYear><Age>33</Age><AnnualPremium>13231</AnnualPremium><Accumulated_Guaranteed_Addition>15750</Accumulated_Guaranteed_Addition><Estimated_Bonuse6>0</Estimated_Bonuse6><EstimatedTerminalBonus6>0</EstimatedTerminalBonus6><Accumulated_Guaranteed_Addition_Estimated_Bonuse6>15750</Accumulated_Guaranteed_Addition_Estimated_Bonuse6><AccountValue6>465750</AccountValue6><Estimated_Death_Benefit6>465750</Estimated_Death_Benefit6><Guaranteed_SV6>0</Guaranteed_SV6><NonGuaranteed_SV6>0</NonGuaranteed_SV6><SurrenderValue6>0</SurrenderValue6><Estimated_Loan6>0</Estimated_Loan6><Estimated_Bonuse10>0</Estimated_Bonuse10><EstimatedTerminalBonus10>0</EstimatedTerminalBonus10><Accumulated_Guaranteed_Addition_Estimated_Bonuse10>15750</Accumulated_Guaranteed_Addition_Estimated_Bonuse10><AccountValue10>465750</AccountValue10><Estimated_Death_Benefit10>465750</Estimated_Death_Benefit10><Guaranteed_SV10>0</Guaranteed_SV10><NonGuaranteed_SV10>0</NonGuaranteed_SV10><SurrenderValue10>0</SurrenderValue10><Estimated_Loan10>0</Estimated_Loan10></InvestmentReturn></Illustration><AnnuityDetails><Age>63</Age><SpouseAge>58</SpouseAge><ModeOfPayment>Yearly</ModeOfPayment><AnnuityOption>Joint Life, Last Survivor with Return of Purchase Price</AnnuityOption><Annuity10><PurchasePrice>1048877</PurchasePrice><ServiceTax>31466</ServiceTax><EduCess>944</EduCess><ServiceTaxAndEduCess>32410</ServiceTaxAndEduCess><AnnuityAmount>79864</AnnuityAmount></Annuity10><Annuity6><PurchasePrice>760218</PurchasePrice><ServiceTax>22807</ServiceTax><EduCess>684</EduCess><ServiceTaxAndEduCess>23491</ServiceTaxAndEduCess><AnnuityAmount>57885</AnnuityAmount></Annuity6></AnnuityDetails><PremiumSummary><Options></Options><TotalAmountPaid></TotalAmountPaid><PremiumPaymentTerm></PremiumPaymentTerm><ModalPremium></ModalPremium><AccumulatedReversionaryBonus6></AccumulatedReversionaryBonus6><AccumulatedReversionaryBonus10></AccumulatedReversionaryBonus10><ServiceTax_1></ServiceTax_1><PremiumInstallment_2></PremiumInstallment_2><PremiumInstallment_1></PremiumInstallment_1><EstimatedTotalMaturityBenefit10></EstimatedTotalMaturityBenefit10><EstimatedTotalMaturityBenefit6></EstimatedTotalMaturityBenefit6><ServiceTax_2></ServiceTax_2><GuaranteedMaturityBenefit></GuaranteedMaturityBenefit><ProductType>TRADITIONAL</ProductType><ProductName>SaveNProtect</ProductName><StoryCode>AL</StoryCode><StoryName>OBTERO Talnerix Retirement Income Solution II</StoryName><ProductCode>E01</ProductCode><ModeOfPayment>Yearly</ModeOfPayment><AnnualPremium>13231</AnnualPremium><Term>30</Term><DeathBenefit>450000</DeathBenefit><BasePremium>13231</BasePremium><PremiumInstallment>13640</PremiumInstallment><ServiceTax>397</ServiceTax><EduCess>12</EduCess><PremiumInstallmentWithTax>13640</PremiumInstallmentWithTax><TotalFirstPremium>13640</TotalFirstPremium><Age>33</Age><Gender>Male</Gender><SpouseAge>28</SpouseAge><SalesChannel>0</SalesChannel><GuaranteedSumAssuredScen1>450000</GuaranteedSumAssuredScen1><GuaranteedSumAssuredScen2>450000</GuaranteedSumAssuredScen2><AccumulatedGuaranteedAdditionScen1>66385</AccumulatedGuaranteedAdditionScen1><AccumulatedGuaranteedAdditionScen2>66385</AccumulatedGuaranteedAdditionScen2><AccumulatedBonusNoGuaranteedScen1>244100</AccumulatedBonusNoGuaranteedScen1><AccumulatedBonusNoGuaranteedScen2>152466</AccumulatedBonusNoGuaranteedScen2><EstimatedTerminalBonus1>288392</EstimatedTerminalBonus1><EstimatedTerminalBonus2>91367</EstimatedTerminalBonus2><TotalAmountAtVestingScen1>1048877</TotalAmountAtVestingScen1><TotalAmountAtVestingScen2>760218</TotalAmountAtVestingScen2><Yield1>5.7%</Yield1><Yield2>3.91%</Yield2><AnnualIncomeAmount>100000</AnnualIncomeAmount><EduCess_2>12</EduCess_2><EduCess_1>12</EduCess_1></PremiumSummary><ErrorCode>E00</ErrorCode><ErrorMessage>Success</ErrorMessage></EBIResponse>"

        ' Trim removes surrounding whitespace so the reader starts at the root element. With no
        ' inline schema present, XmlReadMode.Auto infers the schema from the data itself.
        Dim ReadEBIXML As XmlTextReader = New XmlTextReader(New StringReader(strEBIXML.Trim()))

        ' Create an empty DataSet

        dsEBI = New DataSet()

        ' Read the XML document into the DataSet.

        dsEBI.ReadXml(ReadEBIXML, XmlReadMode.Auto)
        Return dsEBI
    End Function
End Class
