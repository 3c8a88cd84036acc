' Builds the combined illustration for this product from three component products and opens it as
' a PDF. EBI_Generate first calls InsertProdToCombo and CalculateComboPremium. It then fills the
' report tables in ds. It loads member fields and input objects for GSIP or PINSUP and for SKP,
' and calls their generators. A term of 10 uses PINSUP; any other term uses GSIP, and SKP runs in
' every case. The combo tables are then built by adding up rows that those generators left in ds
' (InvestmentReturn1, InvestmentReturn2, PremiumSummary2), so the generator calls have to come
' first.
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Imaging
Imports Microsoft.Office.Interop.Outlook
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices


Partial Public Class ShubhVivahSolution
    Inherits Product

#Region "Combo - Generate EBI & Benefit illustration"

    ''' <summary>
    ''' Overrides the base Product method. The order matters: premiums are calculated, each
    ''' component's generator runs, then the combo tables are summed, then the PDF is created.
    ''' </summary>
    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()
        ds = New DataSet
        ' DataSet.Clone copies the schema but no rows, so every report table starts empty. Each
        ' later Rows(0) write targets the single row added just before it.
        ds = create_dataSet.Clone
        CalculateComboPremium()

        ' A blank row is added first so that Rows(0) exists for the With block below. Writing to
        ' Rows(0) on an empty table would throw.
        Dim drEBIResponse As DataRow = ds.Tables("EBIResponse").NewRow
        ds.Tables("EBIResponse").Rows.Add(drEBIResponse)

        With ds.Tables("EBIResponse")
            .Rows(0)("FirstName") = FirstName
            .Rows(0)("LastName") = LastName
            ' Stores the date as text in day-abbreviated month-year form rather than as a Date
            ' value.
            .Rows(0)("DateOfBirth") = Format(DateOfBirth, "dd-MMM-yyyy")
            .Rows(0)("Gender") = Gender
            .Rows(0)("MaritalStatus") = MaritalStatus
            .Rows(0)("Age") = Age
            .Rows(0)("Staff") = False
            .Rows(0)("AgeProof") = 0
            .Rows(0)("ErrorCode") = "E00"
            .Rows(0)("ErrorMessage") = "Success"
        End With


#Region "genenerate EBI table for GSIP"

        iPremFrequency_GSIP = 1 ' Facing Problem with PINSUP
        sName_GSIP = FirstName & " " & LastName
        iage_GSIP = Age
        iTerm_GSIP = iTerm
        iPPT_GSIP = iPP_Term '16 / 17 / 18
        ' Integer.Parse throws FormatException unless GSIP_SumAssured holds whole-number text.
        dDeathBenefit_GSIP = Integer.Parse(GSIP_SumAssured)
        dADBRSA_GSIP = 0
        dABRSA_GSIP = 0
        dCIRSA_GSIP = 0
        dADBRPremDouble = dADBRPremDouble
        dABRPremDouble = dABRPremDouble
        dCIRPremDouble = dCIRPremDouble

        ' These member fields, together with EbiInput below, are the inputs that GenerateEBI_GSIP
        ' can read.
        dBasePre_GSIP = dSNPPremDouble
        dADBRPre_GSIP = dADBRPremDouble
        dABRPre_GSIP = dABRPremDouble
        dCIRPre_GSIP = dCIRPremDouble

        dPremiumAmount_GSIP = GSIP_Premium
        dAnnualpre_GSIP = GSIP_Premium
        bIsLifeTime_GSIP = False


        '***********Gender**************
        If (Gender.toupper = "MALE") Then
            ' The comparison ignores case. Any other value, including an empty string, gets gender
            ' code 2.
            iGender_GSIP = 1
        Else
            iGender_GSIP = 2
        End If
        sGender_GSIP = Gender


        ' Clears the GSIP table before generation, so rows from an earlier run are not mixed into
        ' this one.
        strSQL(0) = "Delete * from GSIP"
        objDB.ExecuteNonSql(strSQL)

        EbiInput.Term = iTerm_GSIP
        EbiInput.Age = Age
        EbiInput.PremiumPaymentTerm = iPP_Term
        EbiInput.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text.ToUpper
        EbiInput.ModalPremium = GSIP_Premium

        EbiInput.DeathBenefit = dDeathBenefit_GSIP
        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        EbiInput.Gender = Gender
        EbiInput.GenderID = iGender_GSIP
        EbiInput.MaritalStatus = UCase(MaritalStatus)

        ' For a term of 10 the GSIP generator is skipped, and the PINSUP scenario at the end of
        ' this region runs instead. The two branches are exclusive.
        If iTerm <> 10 Then
            GenerateEBI_GSIP(EbiInput)
        End If


        ' A ReDim without Preserve discards the old contents. Output gets upper bound
        ' iTerm_PINSUP, which means iTerm_PINSUP + 1 slots.
        ReDim Output(iTerm_PINSUP)

        'For 10 Years Term provide EBI for GSIP and PINSUP
        EbiInput_PinSup.FirstName = FirstName
        EbiInput_PinSup.LastName = LastName
        EbiInput_PinSup.MaritalStatus = EbiInput.MaritalStatus
        EbiInput_PinSup.PremiumAmount = PinSup_Premium
        EbiInput_PinSup.DeathBenefit = PinSup_SumAssured
        EbiInput_PinSup.Age = Age
        EbiInput_PinSup.Term = 10

        iAutomaticCoverC2_PINSUP = 0


        'Projected benefits
        EbiInput_PinSup.Term = 10
        ' PINSUP always uses a fixed 10-year term with 5 paying years, whatever iTerm and iPP_Term
        ' hold.
        EbiInput_PinSup.PremiumPaymentTerm = 5


        EbiInput_PinSup.ModalPremium = PinSup_Premium

        EbiInput_PinSup.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text
        ' The fund split puts 100% in HighNAVBPCT, which is set to 1 below. Every other fund
        ' share, including the second-set PCT2 fields, is set to 0.
        EbiInput_PinSup.OpportunityPCT = 0
        EbiInput_PinSup.MultiCapGrowthPCT = 0
        EbiInput_PinSup.BluechipPCT = 0
        EbiInput_PinSup.MultiCapBalPCT = 0
        EbiInput_PinSup.IncomePCT = 0
        EbiInput_PinSup.MoneyMarketPCT = 0
        EbiInput_PinSup.DynamicPEPCT = 0
        EbiInput_PinSup.MaximizerPCT = 0
        EbiInput_PinSup.HighNAVAPCT = 0
        EbiInput_PinSup.HighNAVBPCT = 1
        EbiInput_PinSup.HighNAVCPCT = 0
        EbiInput_PinSup.RGF5PCT = 0
        EbiInput_PinSup.RGF10PCT = 0
        EbiInput_PinSup.OpportunityPCT2 = 0
        EbiInput_PinSup.MultiCapGrowthPCT2 = 0
        EbiInput_PinSup.BluechipPCT2 = 0
        EbiInput_PinSup.MultiCapBalPCT2 = 0
        EbiInput_PinSup.IncomePCT2 = 0
        EbiInput_PinSup.MoneyMarketPCT2 = 0
        EbiInput_PinSup.DynamicPEPCT2 = 0
        EbiInput_PinSup.MaximizerPCT2 = 0
        EbiInput_PinSup.SalesChannel = cmbSalesChannel.Text

        ' This overwrites the FirstName set above with a salutation prefix and no space. For
        ' example, "Mr." followed by the name with nothing in between.
        If UCase(Gender) = "MALE" Then
            EbiInput_PinSup.GenderID = 1
            EbiInput_PinSup.FirstName = "Mr." & FirstName
        Else
            EbiInput_PinSup.GenderID = 2
            EbiInput_PinSup.FirstName = "Ms." & FirstName
        End If

        EbiInput_PinSup.Gender = Gender


        If iTerm = 10 Then
            ' Only reached when the term is 10, so PINSUP data goes into ds only in that case.
            EBI_Generate_Scenario_PINSUP()
        End If

        '*******This ID 10 year Term do EBI of GSIP and PINSUP
#End Region

#Region "EBI For SKP"

        ' A fresh EBIInputParameters is created, so no SKP values carry over from an earlier call.
        EbiInput_SKP = New EBIInputParameters
        sName_SKP = FirstName & " " & LastName
        '***********Loading member Variables
        EbiInput_SKP.FirstName = FirstName
        EbiInput_SKP.LastName = LastName
        EbiInput_SKP.Age = Age
        EbiInput_SKP.Term = iTerm
        EbiInput_SKP.DeathBenefit = SKP_SumAssured
        EbiInput_SKP.PremiumPaymentTerm = iPP_Term
        iAge_SKP = Age
        iTerm_SKP = iTerm
        ' Like the GSIP sum assured, this throws FormatException unless SKP_SumAssured holds
        ' whole-number text.
        dDeathBenefit_SKP = Integer.Parse(SKP_SumAssured)
        dADBRSA_SKP = 0
        EbiInput_SKP.ADBRSumAssured = 0
        dMSARSA_SKP = 0
        dCIRSA_SKP = 0
        dIBR_SKP = 0
        EbiInput_SKP.IBRSumAssured = 0
        EbiInput_SKP.CIRSumAssured = 0

        dPremiumAmount_SKP = SKP_Premium
        dMaxPercent_SKP = 0
        EbiInput_SKP.MultiCapGrowthPCT = 0
        dMultPercent_SKP = 0
        EbiInput_SKP.BluechipPCT = 0
        dRichPercent_SKP = 0
        EbiInput_SKP.OpportunityPCT = 0
        dFBalPercent_SKP = 0
        EbiInput_SKP.DynamicPEPCT = 0
        dBalPercent_SKP = 0
        EbiInput_SKP.MultiCapBalPCT = 0

        ' Fund choice is by index: index 0 puts 100% in income and index 1 puts 100% in money
        ' market. Any other index, including -1 when nothing is selected, leaves every SKP fund
        ' share at 0.
        If (cmbFunds.SelectedIndex = 0) Then  'For Income Funds
            dProPercent_SKP = 1
            EbiInput_SKP.IncomePCT = 1
        Else
            dProPercent_SKP = 0
            EbiInput_SKP.IncomePCT = 0
        End If
        If (cmbFunds.SelectedIndex = 1) Then  'Money Market Funds
            dPrePercent_SKP = 1
            EbiInput_SKP.MoneyMarketPCT = 1
        Else
            dPrePercent_SKP = 0
            EbiInput_SKP.MoneyMarketPCT = 0
        End If

        EbiInput_SKP.RGF = False
        EbiInput_SKP.RGFTerm = 0
        EbiInput_SKP.ServiceTaxNotApplicable = ServiceTaxNotApplicable
        EbiInput_SKP.PremiumAmount = SKP_Premium
        EbiInput_SKP.PortfolioStratery = 1

        bADBR_SKP = False
        bCIR_SKP = False
        bMSAR_SKP = False
        bIBR_SKP = False
        bWOP_SKP = False

        If UCase(Gender) = "MALE" Then
            EbiInput_SKP.Gender = UCase(Gender)
            EbiInput_SKP.GenderID = 1
            ' The prefix is applied to EbiInput_SKP.FirstName, which was set to plain FirstName
            ' above. The name therefore gets exactly one salutation.
            EbiInput_SKP.FirstName = "Mr." & EbiInput_SKP.FirstName
        Else
            EbiInput_SKP.Gender = UCase(Gender)
            EbiInput_SKP.GenderID = 2
            EbiInput_SKP.FirstName = "Ms." & EbiInput_SKP.FirstName
        End If
        EbiInput_SKP.WOPSumAssured = 0
        EbiInput_SKP.WOPTerm = 0
        EbiInput_SKP.WOPPremium = 0
        ' Convert.ToInt32 throws if either child-age combo holds empty or non-numeric text.
        EbiInput_SKP.ChildAge = Convert.ToInt32(CmbChildEntryAge.Text)
        EbiInput_SKP.ChildMaturityAge = Convert.ToInt32(cmbChildMaturtyage.Text)
        EbiInput_SKP.SpouseName = ""
        EbiInput_SKP.SpouseAge = 0
        EbiInput_SKP.SpouseDateOfBirth = Date.Now

        Dim strSKPSQL(1) As String
        ' Creates a 2-D array with upper bounds iTerm_SKP and 30. For a term of 15 that is 16 by
        ' 31 elements, and any earlier contents are discarded.
        ReDim dEBIof10_SKP(iTerm_SKP, 30)
        ' Clears the SKP table before GenerateEBI_SKP runs, the same way the GSIP table is cleared
        ' above.
        strSKPSQL(0) = "Delete * from SKP"
        objDB.ExecuteNonSql(strSKPSQL)
        GenerateEBI_SKP()

#End Region

#Region "Generate EBI and Benefit table for the Customer"

        ' For a term of 10 the combined sum assured is SKP plus PINSUP. Otherwise it is the SKP
        ' sum assured plus ten times the GSIP premium. For example, a GSIP premium of "12000" adds
        ' 120000, so an SKP sum of 500000 gives 620000.
        Dim iSumAssuredCombo As Double
        If iTerm = 10 Then
            iSumAssuredCombo = SKP_SumAssured + PinSup_SumAssured
        Else
            iSumAssuredCombo = SKP_SumAssured + Convert.ToDouble(Math.Round(CDec(Integer.Parse(GSIP_Premium) * 10)))
        End If
        Dim drComboSummary As DataRow = ds.Tables("ComboSummary").NewRow
        ds.Tables("ComboSummary").Rows.Add(drComboSummary)

        With ds.Tables("ComboSummary")
            ' The annual premium is copied from the text box as entered, not totalled from the
            ' component premiums.
            .Rows(0)("AnnualPremium") = txtPremiumAmount.Text
            .Rows(0)("SumAssured") = iSumAssuredCombo
            .Rows(0)("Term") = iTerm
            .Rows(0)("PremiumPaymentTerm") = iPP_Term

            ' Row iTerm - 1 is the last policy year, row 9 for a 10-year term. A term of 10 adds
            ' the final fund values of both return tables. Other terms add PremiumSummary2's
            ' estimated maturity benefit to InvestmentReturn1's final fund value.
            If iTerm = 10 Then
                .Rows(0)("MaturityBenefit6") = Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iTerm - 1)("FundValue6")) + _
                                                    Convert.ToDouble(ds.Tables("InvestmentReturn2").Rows(iTerm - 1)("FundValue6"))
                .Rows(0)("MaturityBenefit10") = Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iTerm - 1)("FundValue10")) + _
                                                    Convert.ToDouble(ds.Tables("InvestmentReturn2").Rows(iTerm - 1)("FundValue10"))
            ElseIf iTerm = 15 Then
                .Rows(0)("MaturityBenefit6") = Convert.ToDouble(ds.Tables("PremiumSummary2").Rows(0)("EstimatedBenefitAtMaturity6")) + _
                                                    Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iTerm - 1)("FundValue6"))
                .Rows(0)("MaturityBenefit10") = Convert.ToDouble(ds.Tables("PremiumSummary2").Rows(0)("EstimatedBenefitAtMaturity10")) + _
                                                    Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iTerm - 1)("FundValue10"))
            Else
                .Rows(0)("MaturityBenefit6") = Convert.ToDouble(ds.Tables("PremiumSummary2").Rows(0)("EstimatedBenefitAtMaturity6")) + _
                                                    Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iTerm - 1)("FundValue6"))
                .Rows(0)("MaturityBenefit10") = Convert.ToDouble(ds.Tables("PremiumSummary2").Rows(0)("EstimatedBenefitAtMaturity10")) + _
                                                    Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iTerm - 1)("FundValue10"))
            End If

            ' If unchecked, MarriageCost is taken from MaturityBenefit10, which was written just
            ' above. That assignment has to stay ahead of this one.
            If chkCostOfMarriage.Checked Then
                .Rows(0)("MarriageCost") = cmbAmountRequired.Text
            Else
                .Rows(0)("MarriageCost") = Math.Round(Convert.ToDouble(ds.Tables("ComboSummary").Rows(0)("MaturityBenefit10")))
            End If

            ' The label follows the term: 10 gives Option I, 15 gives Option II, and any other
            ' value gives Option III.
            If iTerm = 10 Then
                .Rows(0)("Option") = "Option I"
            ElseIf iTerm = 15 Then
                .Rows(0)("Option") = "Option II"
            Else
                .Rows(0)("Option") = "Option III"
            End If

        End With

        ' The child row holds text taken directly from the form controls.
        Dim drChild As DataRow = ds.Tables("child").NewRow
        ds.Tables("child").Rows.Add(drChild)

        With ds.Tables("child")
            .Rows(0)("Name") = txtChildName.Text
            .Rows(0)("Gender") = CmbChildGender.Text
            .Rows(0)("Age") = CmbChildEntryAge.Text
        End With

        With ds.Tables("ComboInvestmentReturn")

            ' Adds one row per policy year, from 1 to iTerm. Because the cloned table starts
            ' empty, the row just added is always at index iRow - 1. Every component table read in
            ' the loop therefore needs at least iTerm rows.
            For iRow As Integer = 1 To iTerm

                Dim drComboInvestmentReturn As DataRow = ds.Tables("ComboInvestmentReturn").NewRow

                ds.Tables("ComboInvestmentReturn").Rows.Add(drComboInvestmentReturn)

                .Rows(iRow - 1)("PolicyYear") = iRow
                ' Age always comes from InvestmentReturn2, whatever the term, so that table must
                ' be filled even when the term is not 10.
                .Rows(iRow - 1)("Age") = Convert.ToDouble(ds.Tables("InvestmentReturn2").Rows(iRow - 1)("Age"))


                ' The premium is written only for paying years. With a term of 15 and iPP_Term of
                ' 10, rows 1 to 10 show the premium and rows 11 to 15 leave AnnualPremium unset.
                If iRow <= iPP_Term Then
                    .Rows(iRow - 1)("AnnualPremium") = txtPremiumAmount.Text
                End If

                If iTerm = 10 Then

                    ' For a term of 10 the death benefits of both tables are added. Other terms
                    ' add InvestmentReturn2's GuarantedDeathBenefit columns to InvestmentReturn1's
                    ' DeathBenefit columns.
                    .Rows(iRow - 1)("DeathBenefit6") = Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iRow - 1)("DeathBenefit6")) + Convert.ToDouble(ds.Tables("InvestmentReturn2").Rows(iRow - 1)("DeathBenefit6"))
                    .Rows(iRow - 1)("DeathBenefit10") = Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iRow - 1)("DeathBenefit10")) + Convert.ToDouble(ds.Tables("InvestmentReturn2").Rows(iRow - 1)("DeathBenefit10"))
                ElseIf iTerm = 15 Then
                    .Rows(iRow - 1)("DeathBenefit6") = Convert.ToDouble(ds.Tables("InvestmentReturn2").Rows(iRow - 1)("GuarantedDeathBenefit6")) + Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iRow - 1)("DeathBenefit6"))
                    .Rows(iRow - 1)("DeathBenefit10") = Convert.ToDouble(ds.Tables("InvestmentReturn2").Rows(iRow - 1)("GuarantedDeathBenefit10")) + Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iRow - 1)("DeathBenefit10"))
                Else
                    .Rows(iRow - 1)("DeathBenefit6") = Convert.ToDouble(ds.Tables("InvestmentReturn2").Rows(iRow - 1)("GuarantedDeathBenefit6")) + Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iRow - 1)("DeathBenefit6"))
                    .Rows(iRow - 1)("DeathBenefit10") = Convert.ToDouble(ds.Tables("InvestmentReturn2").Rows(iRow - 1)("GuarantedDeathBenefit10")) + Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iRow - 1)("DeathBenefit10"))
                End If

                'Loyalty Addition
                If iTerm = 10 Then
                    ' Only a term of 10 adds the ATF columns of both tables. Other terms take ATF
                    ' from InvestmentReturn1 alone.
                    .Rows(iRow - 1)("LoyaltyAddition6") = Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iRow - 1)("ATF6")) + Convert.ToDouble(ds.Tables("InvestmentReturn2").Rows(iRow - 1)("ATF6"))
                    .Rows(iRow - 1)("LoyaltyAddition10") = Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iRow - 1)("ATF10")) + Convert.ToDouble(ds.Tables("InvestmentReturn2").Rows(iRow - 1)("ATF10"))
                ElseIf iTerm = 15 Then
                    .Rows(iRow - 1)("LoyaltyAddition6") = Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iRow - 1)("ATF6"))
                    .Rows(iRow - 1)("LoyaltyAddition10") = Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iRow - 1)("ATF10"))
                Else
                    .Rows(iRow - 1)("LoyaltyAddition6") = Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iRow - 1)("ATF6"))
                    .Rows(iRow - 1)("LoyaltyAddition10") = Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iRow - 1)("ATF10"))
                End If

                'Fund Value
                If iTerm = 10 Then
                    ' Fund value follows the same rule as the loyalty addition: the two tables are
                    ' added for a term of 10, and InvestmentReturn1 alone is used otherwise.
                    .Rows(iRow - 1)("FundValue6") = Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iRow - 1)("FundValue6")) + Convert.ToDouble(ds.Tables("InvestmentReturn2").Rows(iRow - 1)("FundValue6"))
                    .Rows(iRow - 1)("FundValue10") = Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iRow - 1)("FundValue10")) + Convert.ToDouble(ds.Tables("InvestmentReturn2").Rows(iRow - 1)("FundValue10"))
                ElseIf iTerm = 15 Then
                    .Rows(iRow - 1)("FundValue6") = Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iRow - 1)("FundValue6"))
                    .Rows(iRow - 1)("FundValue10") = Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iRow - 1)("FundValue10"))
                Else
                    .Rows(iRow - 1)("FundValue6") = Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iRow - 1)("FundValue6"))
                    .Rows(iRow - 1)("FundValue10") = Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iRow - 1)("FundValue10"))
                End If

                'surrender value
                If iTerm = 10 Then
                    ' For a term of 10 the Surrendervalue columns of both tables are added. Other
                    ' terms add InvestmentReturn2's EstimatedSurrendervalue columns to
                    ' InvestmentReturn1's Surrendervalue columns.
                    .Rows(iRow - 1)("Surrendervalue6") = Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iRow - 1)("Surrendervalue6")) + Convert.ToDouble(ds.Tables("InvestmentReturn2").Rows(iRow - 1)("Surrendervalue6"))
                    .Rows(iRow - 1)("Surrendervalue10") = Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iRow - 1)("Surrendervalue10")) + Convert.ToDouble(ds.Tables("InvestmentReturn2").Rows(iRow - 1)("Surrendervalue10"))
                ElseIf iTerm = 15 Then
                    .Rows(iRow - 1)("Surrendervalue6") = Convert.ToDouble(ds.Tables("InvestmentReturn2").Rows(iRow - 1)("EstimatedSurrendervalue6")) + Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iRow - 1)("Surrendervalue6"))
                    .Rows(iRow - 1)("Surrendervalue10") = Convert.ToDouble(ds.Tables("InvestmentReturn2").Rows(iRow - 1)("EstimatedSurrendervalue10")) + Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iRow - 1)("Surrendervalue10"))
                Else
                    .Rows(iRow - 1)("Surrendervalue6") = Convert.ToDouble(ds.Tables("InvestmentReturn2").Rows(iRow - 1)("EstimatedSurrendervalue6")) + Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iRow - 1)("Surrendervalue6"))
                    .Rows(iRow - 1)("Surrendervalue10") = Convert.ToDouble(ds.Tables("InvestmentReturn2").Rows(iRow - 1)("EstimatedSurrendervalue10")) + Convert.ToDouble(ds.Tables("InvestmentReturn1").Rows(iRow - 1)("Surrendervalue10"))
                End If

            Next

        End With

        Me.Cursor = Cursors.WaitCursor

        If iTerm = 10 Then
            ' Both term cases take the same steps: CreatePDF renders ds and returns a file path,
            ' and Process.Start opens that file with the program the system associates with it.
            pdfFilePath = CreatePDF(ds)
            Process.Start(pdfFilePath)
        Else
            pdfFilePath = CreatePDF(ds)
            Process.Start(pdfFilePath)
        End If

        Me.Cursor = Cursors.Default
#End Region

    End Sub


#End Region


End Class
