' Builds a benefit illustration PDF for a combined plan from two arrays of yearly results.
' AssignValues fills a summary record from the input parameters and the form's cash benefit mode
' and annual premium boxes. It then builds one row per policy year, merging both arrays for the
' first ten years and using ebiOutputCA alone afterwards. CashRichWealthSolutionPDF lays these out
' and returns the file path, which AssignValues passes back.
Imports LAProducts.Utility
Imports System.Data
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports LAProducts.ExcelDBTableAdapters
Imports System.Data.OleDb

Partial Public Class CashrichWealthSolution
    Inherits Product

#Region "Member Variables"
#End Region

    ''' <summary>
    ''' Expects ebiOutputCA to hold at least PS_Term entries and ebiOutputWBII at least ten, because
    ''' both are read by year index and index 9 of ebiOutputWBII is always read.
    ''' </summary>
    Protected Function AssignValues(ByVal dsEBI As DataSet, ByVal ebiOutputWBII() As TraditionalOutputParameters, ByVal ebiOutputCA() As TraditionalOutputParameters, ByVal EbiInput As TradInputParameter, ByVal EbiInput_WBII As TradInputParameter) As String

        Dim objInput As New InputFiles


        Dim i As Integer


        objInput.nameCRW = EbiInput.FirstName + " " + EbiInput.LastName
        objInput.Gender = EbiInput.Gender
        objInput.ELMonthly = 1
        objInput.EBI_Age = EbiInput.Age
        objInput.S_CashBenefitMode = cmbCashbenefitMode.Text
        objInput.F_Value = 1000
        objInput.F_Name = 42432
        objInput.PPayable = EbiInput.PremiumAmount
        objInput.PS_DeathBenefit = EbiInput.DeathBenefit
        objInput.PS_PremiumPaymentTerm = EbiInput.PremiumPaymentTerm
        objInput.PS_TargetFundATP = 0
        objInput.PS_Term = EbiInput.Term
        objInput.WhatYouAmt = EbiInput.PremiumAmount
        objInput.BAmtA10th = 700000
        objInput.BAmtB10th = 8000000
        objInput.BAmtC15th = 900000
        objInput.BAmtD15th = 110000
        objInput.CBAmt = 120000
        objInput.CBMonthYear = 1
        objInput.img5yrAmt = Convert.ToDouble(txtAnnualPremium.Text)
        objInput.imgAge = EbiInput.Age
        objInput.imgAmt = txtAnnualPremium.Text
        ' The image figures pair the ebiOutputWBII fund at the end of year 10 (index 9) with the
        ' ebiOutputCA total maturity benefits, which come from its first entry.
        objInput.imgMB_10 = ebiOutputWBII(9).fundAtEnd_Scene1
        objInput.imgMB_4 = ebiOutputCA(0).TotalMaturityBenefit1
        objInput.imgMB_6 = ebiOutputWBII(9).fundAtEnd_Scene2
        objInput.imgMB_8 = ebiOutputCA(0).TotalMaturityBenefit2

        Dim objInputA(objInput.PS_Term - 1) As InputFiles

        objInputA(i) = New InputFiles

        ReDim objInputA(objInput.PS_Term - 1)

        ' Index i is the zero-based policy year, so with a term of 15 and age 30 the rows run from
        ' year 1 at age 30 to year 15 at age 44.
        For i = 0 To objInput.PS_Term - 1
            objInputA(i) = New InputFiles
            ' From year 11 on, the maturity columns are filled only at index 14 (policy year 15),
            ' from the totals in ebiOutputCA(0), and are zero otherwise.
            If i > 9 Then
                objInputA(i).age_a = EbiInput.Age + i
                objInputA(i).aPremium = Math.Round(ebiOutputCA(i).AnnualPremium)
                objInputA(i).deathB = Math.Round(ebiOutputCA(i).DeathBenefit10)
                objInputA(i).deathBA = Math.Round(ebiOutputCA(i).DeathBenefit6)
                objInputA(i).maturityB = Math.Round(IIf(i = 14, ebiOutputCA(0).TotalMaturityBenefit1, 0))
                objInputA(i).maturityBA = Math.Round(IIf(i = 14, ebiOutputCA(0).TotalMaturityBenefit2, 0))
                objInputA(i).annualisedGuaranteedCB = Math.Round(ebiOutputCA(i).AnnualPremium_US)
            Else
                ' Years 1 to 10 add the ebiOutputWBII premium and death benefits to the
                ' ebiOutputCA ones, and only index 9 (year 10, age 30 + 9 = 39) shows its fund at
                ' end as maturity.
                objInputA(i).age_a = EbiInput.Age + i
                objInputA(i).aPremium = Math.Round(ebiOutputCA(i).AnnualPremium + ebiOutputWBII(i).annualisedPremium_Scene1)
                objInputA(i).deathB = Math.Round(ebiOutputCA(i).DeathBenefit10 + ebiOutputWBII(i).deathBenefit_Scene1)
                objInputA(i).deathBA = Math.Round(ebiOutputCA(i).DeathBenefit6 + ebiOutputWBII(i).deathBenefit_Scene2)
                objInputA(i).maturityB = Math.Round(IIf(i = 9, ebiOutputWBII(i).fundAtEnd_Scene1, 0))
                objInputA(i).maturityBA = Math.Round(IIf(i = 9, ebiOutputWBII(i).fundAtEnd_Scene2, 0))
                objInputA(i).annualisedGuaranteedCB = Math.Round(ebiOutputCA(i).AnnualPremium_US)
            End If
            objInputA(i).PYear = i + 1
        Next
        Dim strBIPdf As String = CashRichWealthSolutionPDF(objInput, objInputA, dsEBI, ebiOutputWBII)
        Return strBIPdf
    End Function

    ''' <summary>
    ''' Writes the Cash Rich Wealth Solution illustration to a PDF under the program's PDFs folder:
    ''' the summary from objInput and one row per policy year from objInputA. Returns its path.
    ''' </summary>
    Private Function CashRichWealthSolutionPDF(ByVal objInput As InputFiles, ByVal objInputA() As InputFiles, ByVal dsEBI As DataSet, ByVal ebiOutputWBII() As TraditionalOutputParameters) As String
        ' The lambda receives the document and cell font and only adds the content.
        Return WriteEbiPdf("CashrichWealthSolution", StrProductName, iTextSharp.text.PageSize.A4, _
            Sub(doc, cellFont)
                doc.Add(New iTextSharp.text.Paragraph("Name: " & objInput.nameCRW & "   Gender: " & objInput.Gender & "   Age: " & objInput.EBI_Age, cellFont))
                doc.Add(New iTextSharp.text.Paragraph("Premium: " & objInput.PPayable & "   Sum assured: " & objInput.PS_DeathBenefit & "   Term: " & objInput.PS_Term & "   Premium payment term: " & objInput.PS_PremiumPaymentTerm & "   Cash benefit mode: " & objInput.S_CashBenefitMode, cellFont))
                Dim headers() As String = {"Policy Year", "Age", "Annual Premium", "Death Benefit (Scenario 1)", "Death Benefit (Scenario 2)", "Maturity Benefit (Scenario 1)", "Maturity Benefit (Scenario 2)", "Annualised Guaranteed Cash Benefit"}
                ' Each year becomes a Double array in header order, so a column change must update
                ' both lists together.
                doc.Add(PdfGrid(headers, objInputA.Select(Function(yearRow) New Double() {yearRow.PYear, yearRow.age_a, yearRow.aPremium, yearRow.deathB, yearRow.deathBA, yearRow.maturityB, yearRow.maturityBA, yearRow.annualisedGuaranteedCB}), cellFont))
            End Sub)
    End Function
End Class
