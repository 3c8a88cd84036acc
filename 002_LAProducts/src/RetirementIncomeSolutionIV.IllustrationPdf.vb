' Builds the illustration for this retirement product from a computed result DataSet, and returns
' the file name that CreatePDF produces for that DataSet. AssignValues reads single values from
' row 0 of the EBIResponse, PremiumSummary, Annuity6 and Annuity10 tables into an RISIV object and
' an Ad_EBIInput summary. It then builds one Ad_EBIInput per policy year from the InvestmentReturn
' table, using Term as the number of years. Tax and installment figures are derived from the modal
' premium before CreatePDF is called.
Imports iTextSharp.text


Partial Public Class RetirementIncomeSolutionIV
    Inherits Product

#Region " Variable Declarations "

#End Region

    ''' <summary>
    ''' Every lookup by table name and row 0 needs that table and row to exist; a missing row
    ''' throws, and a missing table name gives Nothing and so a NullReferenceException on the next
    ''' member access. EbiInput is only consulted for PremiumPaymentTerm in the yearly loop.
    ''' </summary>
    Protected Function AssignValues(ByVal dsEBI As DataSet, EbiInput As TradInputParameter) As String
        Dim idxRowCount As Integer
        Dim pdfRow() As pdfInputDetails
        Dim pdfFileName As String
        Dim RIS4row As pdfInputDetails
        Dim RISEbi4row As Ad_EBIInput
        Dim RISEbi4Rows() As Ad_EBIInput
        Dim RIS4 As New RISIV
        ' The display name joins first and last name with one space, so empty parts still leave
        ' that space.
        RIS4.name = dsEBI.Tables("EBIResponse").Rows(0)("FirstName").ToString & " " & dsEBI.Tables("EBIResponse").Rows(0)("LastName").ToString
        RIS4.Gender = dsEBI.Tables("EBIResponse").Rows(0)("Gender").ToString

        ' Annuity6 feeds the fields suffixed 4 and Annuity10 feeds those suffixed 8, here and in
        ' the B1_ block below.
        RIS4.benef2a4Term = dsEBI.Tables("Annuity6").Rows(0)("AnnuityAmount").ToString
        RIS4.benef2a8Term = dsEBI.Tables("Annuity10").Rows(0)("AnnuityAmount").ToString
        RIS4.CurrntAge = dsEBI.Tables("EBIResponse").Rows(0)("Age").ToString
        RIS4.SpouseAge = dsEBI.Tables("PremiumSummary").Rows(0)("SpouseAge").ToString

        RIS4.image14maturityvalue = dsEBI.Tables("PremiumSummary").Rows(0)("EstimatedTotalMaturityBenefit6").ToString
        RIS4.image18maturityvalue = dsEBI.Tables("PremiumSummary").Rows(0)("EstimatedTotalMaturityBenefit10").ToString
        RIS4.image1Age = dsEBI.Tables("EBIResponse").Rows(0)("Age").ToString
        RIS4.image1PPT = dsEBI.Tables("PremiumSummary").Rows(0)("PremiumPaymentTerm").ToString
        RIS4.image1premium = dsEBI.Tables("PremiumSummary").Rows(0)("TotalAmountPaid").ToString
        RIS4.image1Term = dsEBI.Tables("PremiumSummary").Rows(0)("Term").ToString

        ' Maturity and lump-sum fields both take PurchasePrice from the same annuity table, so
        ' each pair always shows equal values.
        RIS4.B1_Maturity8 = dsEBI.Tables("Annuity10").Rows(0)("PurchasePrice").ToString
        RIS4.B1_Maturity4 = dsEBI.Tables("Annuity6").Rows(0)("PurchasePrice").ToString
        RIS4.B1_Annual8 = dsEBI.Tables("Annuity10").Rows(0)("AnnuityAmount").ToString
        RIS4.B1_Annual4 = dsEBI.Tables("Annuity6").Rows(0)("AnnuityAmount").ToString
        RIS4.B1_Lump8 = dsEBI.Tables("Annuity10").Rows(0)("PurchasePrice").ToString
        RIS4.B1_Lump4 = dsEBI.Tables("Annuity6").Rows(0)("PurchasePrice").ToString

        RIS4.AD__PS1_SalesChannel = dsEBI.Tables("PremiumSummary").Rows(0)("SalesChannel").ToString

        RIS4.img2LSumAmount = 0
        RIS4.img2Nominee = dsEBI.Tables("PremiumSummary").Rows(0)("Options").ToString
        RIS4.img2spouse = dsEBI.Tables("PremiumSummary").Rows(0)("DeathBenefit").ToString
        RIS4.img2Uspouse = dsEBI.Tables("Annuity10").Rows(0)("AnnuityAmount").ToString
        RIS4.ppayable1to7 = dsEBI.Tables("PremiumSummary").Rows(0)("TotalAmountPaid").ToString
        RIS4.Tody = Date.Today
        RIS4.TermA = dsEBI.Tables("PremiumSummary").Rows(0)("Term").ToString
        RIS4.TPoliyTerm = dsEBI.Tables("PremiumSummary").Rows(0)("Term").ToString
        RIS4.TPremiumPaymentTerm = dsEBI.Tables("PremiumSummary").Rows(0)("PremiumPaymentTerm").ToString
        RIS4.TPremiumPaymentMode = dsEBI.Tables("PremiumSummary").Rows(0)("ModeOfPayment").ToString
        RIS4.TModalPremium = dsEBI.Tables("PremiumSummary").Rows(0)("ModalPremium").ToString
        ' Only the two monthly codes are expanded to full wording; any other mode text passes
        ' through unchanged.
        If RIS4.TPremiumPaymentMode = "Monthly-CC" Then
            RIS4.TPremiumPaymentMode = "Monthly-Credit Card"
        ElseIf RIS4.TPremiumPaymentMode = "Monthly-DD" Then
            RIS4.TPremiumPaymentMode = "Monthly-Direct Debit"
        Else
            RIS4.TPremiumPaymentMode = RIS4.TPremiumPaymentMode
        End If
        RIS4.TSumAssured = dsEBI.Tables("PremiumSummary").Rows(0)("DeathBenefit").ToString
        RIS4.TAnnualPremium = dsEBI.Tables("PremiumSummary").Rows(0)("AnnualPremium").ToString

        Dim TermValue
        ' Term sets the number of yearly rows, so a non-numeric Term throws here; a Term of 10
        ' means InvestmentReturn must hold at least 10 rows.
        TermValue = Convert.ToInt32(dsEBI.Tables("PremiumSummary").Rows(0)("Term"))


        RISEbi4row = New Ad_EBIInput
        RISEbi4row.AD__IvAnnualPremium = dsEBI.Tables("PremiumSummary").Rows(0)("AnnualPremium").ToString
        RISEbi4row.Ad__PS2_PremiumPaymentTerm = dsEBI.Tables("PremiumSummary").Rows(0)("PremiumPaymentTerm").ToString
        RISEbi4row.AD_PS2_AccumulatedReversionaryBonus10 = dsEBI.Tables("PremiumSummary").Rows(0)("AccumulatedReversionaryBonus10").ToString
        RISEbi4row.AD_PS2_AccumulatedReversionaryBonus6 = dsEBI.Tables("PremiumSummary").Rows(0)("AccumulatedReversionaryBonus6").ToString
        RISEbi4row.Ad__EBI_Age = dsEBI.Tables("EBIResponse").Rows(0)("Age").ToString
        RISEbi4row.AD_PS2_CashBenefitMode = "yearly"
        RISEbi4row.AD__PS2_DeathBenefit = dsEBI.Tables("PremiumSummary").Rows(0)("DeathBenefit").ToString
        RISEbi4row.AD_PS2_EduCess_2 = dsEBI.Tables("PremiumSummary").Rows(0)("EduCess_2").ToString
        RISEbi4row.AD_PS2_EduCess = dsEBI.Tables("PremiumSummary").Rows(0)("EduCess_1").ToString
        ' The 10 field takes the column ending in 1 and the 6 field the one ending in 2; Yield1
        ' and Yield2 below follow the same pairing.
        RISEbi4row.AD_PS2_EstimatedTerminalBonus10 = dsEBI.Tables("PremiumSummary").Rows(0)("EstimatedTerminalBonus1").ToString
        RISEbi4row.AD_PS2_EstimatedTerminalBonus6 = dsEBI.Tables("PremiumSummary").Rows(0)("EstimatedTerminalBonus2").ToString
        RISEbi4row.AD_PS2_EstimatedTotalMaturityBenefit10 = dsEBI.Tables("PremiumSummary").Rows(0)("EstimatedTotalMaturityBenefit10").ToString
        RISEbi4row.AD_PS2_EstimatedTotalMaturityBenefit6 = dsEBI.Tables("PremiumSummary").Rows(0)("EstimatedTotalMaturityBenefit6").ToString
        ' Both scenarios take the single GuaranteedMaturityBenefit column, so they can't differ.
        RISEbi4row.AD_PS2_GuaranteedMaturityBenefit10 = dsEBI.Tables("PremiumSummary").Rows(0)("GuaranteedMaturityBenefit").ToString
        RISEbi4row.AD_PS2_GuaranteedMaturityBenefit6 = dsEBI.Tables("PremiumSummary").Rows(0)("GuaranteedMaturityBenefit").ToString
        RISEbi4row.AD_PS2_GuaranteedSumAssuredScen10 = dsEBI.Tables("PremiumSummary").Rows(0)("Yield1").ToString
        RISEbi4row.AD_PS2_GuaranteedSumAssuredScen6 = dsEBI.Tables("PremiumSummary").Rows(0)("Yield2").ToString
        ' Sizing to TermValue - 1 gives exactly Term elements, indexed 0 through Term - 1; a Term
        ' of 0 gives an empty array and the loop is skipped.
        ReDim RISEbi4Rows(TermValue - 1)
        For idxRowCount = 0 To TermValue - 1
            RISEbi4Rows(idxRowCount) = New Ad_EBIInput
            RISEbi4Rows(idxRowCount).AD__IvAge = dsEBI.Tables("InvestmentReturn").Rows(idxRowCount)("Age").ToString
            ' Years past the premium payment term show zero premium. With PremiumPaymentTerm 5,
            ' index 5 is policy year 6 and 6 > 5, so 0 is stored. IIf evaluates both branches, so
            ' the row is read even in those years.
            RISEbi4Rows(idxRowCount).AD__IvAnnualPremium = IIf(idxRowCount + 1 > EbiInput.PremiumPaymentTerm, 0, dsEBI.Tables("InvestmentReturn").Rows(idxRowCount)("AnnualPremium").ToString)
            RISEbi4Rows(idxRowCount).AD__IvGuaranteedCashBenefit1 = dsEBI.Tables("InvestmentReturn").Rows(idxRowCount)("Accumulated_Guaranteed_Addition").ToString
            RISEbi4Rows(idxRowCount).AD__IvGuaranteed_SV1 = dsEBI.Tables("InvestmentReturn").Rows(idxRowCount)("Guaranteed_SV10").ToString
            RISEbi4Rows(idxRowCount).AD__IvEstimatedPVReversionaryBonus10 = dsEBI.Tables("InvestmentReturn").Rows(idxRowCount)("Estimated_Bonuse10").ToString
            RISEbi4Rows(idxRowCount).AD__IvEstimated_Death_Benefit10 = dsEBI.Tables("InvestmentReturn").Rows(idxRowCount)("Estimated_Death_Benefit10").ToString
            RISEbi4Rows(idxRowCount).AD__IvNonGuaranteed_SV10 = dsEBI.Tables("InvestmentReturn").Rows(idxRowCount)("NonGuaranteed_SV10").ToString
            ' The terminal bonus fields for each scenario are filled from the Estimated_Loan
            ' columns of that scenario.
            RISEbi4Rows(idxRowCount).AD__IvEstimatedTerminalBonus10 = dsEBI.Tables("InvestmentReturn").Rows(idxRowCount)("Estimated_Loan10").ToString
            RISEbi4Rows(idxRowCount).AD__IvEstimatedPVReversionaryBonus6 = dsEBI.Tables("InvestmentReturn").Rows(idxRowCount)("Estimated_Bonuse6").ToString
            RISEbi4Rows(idxRowCount).AD__IvEstimated_Death_Benefit6 = dsEBI.Tables("InvestmentReturn").Rows(idxRowCount)("Estimated_Death_Benefit6").ToString
            RISEbi4Rows(idxRowCount).AD__IvNonGuaranteed_SV6 = dsEBI.Tables("InvestmentReturn").Rows(idxRowCount)("NonGuaranteed_SV6").ToString
            RISEbi4Rows(idxRowCount).AD__IvEstimatedTerminalBonus6 = dsEBI.Tables("InvestmentReturn").Rows(idxRowCount)("Estimated_Loan6").ToString
            ' Policy years are numbered from 1, one ahead of the array index.
            RISEbi4Rows(idxRowCount).AD__IvPolicyYear = idxRowCount + 1
        Next
        RISEbi4row.AD_PS2_ModalPremium = dsEBI.Tables("PremiumSummary").Rows(0)("ModalPremium").ToString

        ' First-year tax is the sum of the two helper results on the modal premium.
        RISEbi4row.AD_PS2_ServiceTax = GetServiceTax_Trad(RISEbi4row.AD_PS2_ModalPremium) + GetEducationCess_Trad(RISEbi4row.AD_PS2_ModalPremium)
        ' Later-year tax is worked in two steps, with the second overwriting the first. For a
        ' modal premium of 10000, this line gives 150, and the next gives 0.03 * 150 + 0.015 *
        ' 10000 = 154.5.
        RISEbi4row.AD_PS2_ServiceTax_2 = 0.015 * RISEbi4row.AD_PS2_ModalPremium
        RISEbi4row.AD_PS2_ServiceTax_2 = (0.03 * RISEbi4row.AD_PS2_ServiceTax_2) + (0.015 * RISEbi4row.AD_PS2_ModalPremium)

        ' Each installment is the modal premium plus its tax, so it depends on the tax lines above
        ' running first.
        RISEbi4row.AD_PS2_PremiumInstallment = RISEbi4row.AD_PS2_ModalPremium + RISEbi4row.AD_PS2_ServiceTax
        RISEbi4row.AD_PS2_PremiumInstallment_2 = RISEbi4row.AD_PS2_ServiceTax_2 + RISEbi4row.AD_PS2_ModalPremium

        RISEbi4row.AD__Term = dsEBI.Tables("PremiumSummary").Rows(0)("Term").ToString

        RIS4row = New pdfInputDetails
        ReDim pdfRow(15)
        ' The returned name comes only from CreatePDF on the DataSet passed in.
        pdfFileName = CreatePDF(dsEBI)
        Return pdfFileName


    End Function

End Class
