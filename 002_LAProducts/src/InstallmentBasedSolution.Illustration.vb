' Builds one XML response for a combined savings illustration that pairs a unit-linked projection
' with a traditional product's premium and benefit figures, turns it into a DataSet, renders a PDF
' from it and opens the file. EBI_Generate_Scenario_WB drives the flow: it runs the unit-linked
' calculation, maps the sales channel text to a numeric code, writes the two premium summary
' blocks, then asks GenerateIllustrationforBW for the per-year rows and
' GenerateInstallmentSolution for the combined totals. Both summary code paths take their premium
' split from CalculateTotalfirstPremium. The class-level inputs and outputs (EbiInput,
' ebiInputUlip, ebiOutput, ebiInput4) and the form controls must already hold values before the
' driver runs, because it reads them directly.
Imports System.Data.SqlClient
Imports System.Data
Imports System.IO
Imports System.Text
Imports System.Xml

Imports LAProducts.CommonFunction
Imports LAProducts.EncryptDecrypt

Partial Public Class InstallmentBasedSolution
    Inherits Product

    ' Common EBI XML for Wealth Builder and EBI output parameters for ICare & other products

    Private Sub EBI_Generate_Scenario_WB()
        ' Any exception in calculation, XML building, PDF creation or file opening ends up in the
        ' Catch below, so no partial response is saved or opened.
        Try
            Dim ds As New DataSet
            Dim EBIResponse As StringBuilder
            Dim ulipPremiumSm As StringBuilder
            Dim Illustration1 As StringBuilder
            Dim Illustration2 As StringBuilder
            Dim ComboSummary As StringBuilder

            EBIResponse = New StringBuilder()
            ulipPremiumSm = New StringBuilder()
            Illustration1 = New StringBuilder()
            Illustration2 = New StringBuilder()
            ComboSummary = New StringBuilder()


            '#Calculate ULIP - WealthBuilder
            Dim ulipyield(EbiInput.Term - 1) As Double
            Dim ulipyield4(EbiInput.Term - 1) As Double

            ' Fills both yield arrays with zeros across all Term slots (index 0 to Term - 1)
            ' before they are passed into the unit-linked calculation.
            For i As Integer = 0 To (EbiInput.Term - 1)
                ulipyield(i) = 0
                ulipyield4(i) = 0
            Next
            Dim ulipCal As New ULIPCalculation
            Dim ebiulipOutput(EbiInput.Term - 1) As TraditionalOutputParameters
            ' The returned array replaces the preallocated one. Later code indexes it at 0 (first
            ' year), at 2 (third year) and at Term - 1 (last year), so it needs at least three
            ' rows and at least Term rows.
            ebiulipOutput = ulipCal.generateEBIULIP("WB2", ebiInputUlip, 8, 4, ulipyield, ulipyield4)

            ' Select Case True takes the first Case whose test is true, so order matters. The
            ' OBTERO bank and securities tests must stay ahead of the shorter substring tests. A
            ' channel matching no Case keeps its text unchanged, and a null channel throws into
            ' the Catch.
            Select Case True
                Case EbiInput.salesChannel.ToUpper.Contains("AGENCY") 'Agency
                    ' The mapped code overwrites EbiInput.salesChannel itself, so the SalesChannel
                    ' element written later carries the code and not the text. If this method runs
                    ' again on the same input, the value "1" matches no Case and is left
                    ' unchanged.
                    EbiInput.salesChannel = "1"
                Case EbiInput.salesChannel.ToUpper.Contains("OBTERO") And EbiInput.salesChannel.ToUpper.Contains("BANK")
                    EbiInput.salesChannel = "3"
                Case EbiInput.salesChannel.ToUpper.Contains("OBTERO") And EbiInput.salesChannel.ToUpper.Contains("SECURITIES")
                    EbiInput.salesChannel = "4"
                Case EbiInput.salesChannel.ToUpper.Contains("BLUECHIP")
                    EbiInput.salesChannel = "5"
                Case EbiInput.salesChannel.ToUpper.Contains("BAJAJ")
                    EbiInput.salesChannel = "7"
                ' Only two letters are needed to match here, so any channel that contains them and
                ' is not caught by an earlier Case becomes "2". For example, "LOCAL BROKER"
                ' contains "CA" and maps to "2", not "6".
                Case EbiInput.salesChannel.ToUpper.Contains("CA")
                    EbiInput.salesChannel = "2"
                Case EbiInput.salesChannel.ToUpper.Contains("BROKER")
                    EbiInput.salesChannel = "6"
                Case EbiInput.salesChannel.ToUpper.Contains("PROP")
                    EbiInput.salesChannel = "8"
            End Select
            Dim strStoryName As String = "OBTERO Prudential Installment Based Savings Solution"
            ulipPremiumSm = New StringBuilder
            '-------PremiumSummary2 is ULIP outputs starts-----------------------------------------
            ulipPremiumSm.Append("<PremiumSummary2>")
            ulipPremiumSm.Append("<ProductType>ULIP</ProductType>")
            ulipPremiumSm.Append(" <ProductName>WealthBuilderII </ProductName>")
            ulipPremiumSm.Append(" <ProductCode>UA6</ProductCode>")
            ulipPremiumSm.Append("<StoryCode>BW</StoryCode>")
            ulipPremiumSm.Append("<StoryName>OBTERO Prudential Installment Based Savings Solution</StoryName>")
            ' Math.Round without a MidpointRounding argument rounds halves to even, so 1500.5
            ' becomes 1500 and 1501.5 becomes 1502. The same rule applies to every rounded figure
            ' in this file.
            ulipPremiumSm.Append("<ModalPremium>" & Math.Round(ebiInputUlip.ModalPremium).ToString & "</ModalPremium>")
            ' The annual premium is taken from the first-year row of the unit-linked output.
            ulipPremiumSm.Append("<AnnualPremium>" & Math.Round(ebiulipOutput(0).AnnualPremium).ToString & "</AnnualPremium>")
            ulipPremiumSm.Append("<ModeofPayment>" & ebiInputUlip.PremiumPaymentFrequencyDesc & "</ModeofPayment>")
            ulipPremiumSm.Append("<Term>" & Math.Round(ebiInputUlip.Term).ToString & "</Term>")
            ulipPremiumSm.Append("<DeathBenefit>" & ebiInputUlip.DeathBenefit & "</DeathBenefit>")
            ulipPremiumSm.Append("<PremiumPaymentTerm>" & ebiInputUlip.PremiumPaymentTerm.ToString & "</PremiumPaymentTerm>")
            ulipPremiumSm.Append("<SalesChannel>" & EbiInput.salesChannel.ToString & "</SalesChannel>")
            ulipPremiumSm.Append("<PortfolioStrategy>Fixed</PortfolioStrategy>")
            ' Yield6 reads the Scene2 fields and Yield10 reads the Scene1 fields, the same pairing
            ' the "6" and "10" columns use in GenerateIllustrationforBW. Keep the two consistent
            ' if either one changes. The row index comes from ebiInputUlip.Term, not
            ' EbiInput.Term.
            ulipPremiumSm.Append("<Yield6>" & ebiulipOutput(ebiInputUlip.Term - 1).YieldScene2.ToString & "</Yield6>")
            ulipPremiumSm.Append("<Yield10>" & ebiulipOutput(ebiInputUlip.Term - 1).YieldScene1.ToString & "</Yield10>")
            ulipPremiumSm.Append("<FundAllocations>")
            ulipPremiumSm.Append("<Fund>")
            ulipPremiumSm.Append("<Name>MAXIMISER V Fund</Name>")
            ' Fund shares are stored as fractions and written as percentages. For example, 0.25
            ' becomes 25.
            ulipPremiumSm.Append("<Value>" & ((ebiInputUlip.MaximizerPCT) * 100).ToString & "</Value>")
            ulipPremiumSm.Append("</Fund>")
            ulipPremiumSm.Append("<Fund>")
            ulipPremiumSm.Append("<Name>BLUECHIP Fund</Name>")
            ulipPremiumSm.Append("<Value>" & ((ebiInputUlip.BluechipPCT) * 100).ToString & "</Value>")
            ulipPremiumSm.Append("</Fund>")
            ulipPremiumSm.Append("<Fund>")
            ulipPremiumSm.Append("<Name>MONEY MARKET Fund</Name>")
            ulipPremiumSm.Append("<Value>" & ((ebiInputUlip.MoneyMarketPCT) * 100).ToString & "</Value>")
            ulipPremiumSm.Append("</Fund>")
            ulipPremiumSm.Append("<Fund>")
            ulipPremiumSm.Append("<Name>MULTI CAP BALANCED Fund</Name>")
            ulipPremiumSm.Append("<Value>" & ((ebiInputUlip.MultiCapBalPCT) * 100).ToString & "</Value>")
            ulipPremiumSm.Append("</Fund>")
            ulipPremiumSm.Append("<Fund>")
            ulipPremiumSm.Append("<Name>MULTI CAP GROWTH Fund</Name>")
            ulipPremiumSm.Append("<Value>" & ((ebiInputUlip.MultiCapGrowthPCT) * 100).ToString & "</Value>")
            ulipPremiumSm.Append("</Fund>")
            ulipPremiumSm.Append("<Fund>")
            ulipPremiumSm.Append("<Name>OPPORTUNITIES Fund</Name>")
            ulipPremiumSm.Append("<Value>" & ((ebiInputUlip.OpportunityPCT) * 100).ToString & "</Value>")
            ulipPremiumSm.Append("</Fund>")
            ulipPremiumSm.Append("<Fund>")
            ulipPremiumSm.Append("<Name>INCOME Fund</Name>")
            ulipPremiumSm.Append("<Value>" & ((ebiInputUlip.IncomePCT) * 100).ToString & "</Value>")
            ulipPremiumSm.Append("</Fund>")
            ulipPremiumSm.Append("</FundAllocations>")

            ' The ATP fund and transfer month come straight from the form's controls, not from the
            ' input objects.
            ulipPremiumSm.Append("<TargetFundATP>" & CmbAtpFund.Text & "</TargetFundATP>")
            ' IIf evaluates both branches and returns Object. When the fund-allocation option is
            ' checked, the element holds "0"; otherwise it holds the transfer-month text.
            ulipPremiumSm.Append("<ATPTransferDate>" & IIf(RdbFundAllc.Checked = True, 0, CmbTransferMonth.Text) & "</ATPTransferDate>")
            ' The result layout is [0] first-year instalment, [1] full premium amount, [2] and [3]
            ' the instalment to display.
            Dim resultArray() As Double = CalculateTotalfirstPremium(ebiInputUlip)
            ulipPremiumSm.Append("<AnnualPremiumWithTax>" & Convert.ToString(resultArray(1)) & "</AnnualPremiumWithTax>")
            ulipPremiumSm.Append("<BasePremium>" & Convert.ToString(resultArray(0)) & "</BasePremium>")
            ulipPremiumSm.Append("<PremiumInstallment>" & Convert.ToString(resultArray(2)) & "</PremiumInstallment>")
            ulipPremiumSm.Append("<TotalFirstPremium>" & Convert.ToString(resultArray(3)) & "</TotalFirstPremium>")

            ' Index 3 always equals index 2 in CalculateTotalfirstPremium, so this element and
            ' TotalFirstPremium carry the same number as PremiumInstallment.
            ulipPremiumSm.Append("<PremiumInstallmentWithTax>" & Convert.ToString(resultArray(3)) & "</PremiumInstallmentWithTax>")
            ulipPremiumSm.Append("</PremiumSummary2>")
            '-------PremiumSummary2 is ULIP outputs ends -------------------------------------------

            '-------PremiumSummary1 is Traditional outputs starts------------------------------------
            ulipPremiumSm.Append("<PremiumSummary1>")
            ulipPremiumSm.Append("<ProductType>TRADITIONAL</ProductType>")
            ulipPremiumSm.Append("<ProductName>iCareII</ProductName>")
            ulipPremiumSm.Append("<StoryCode>BW</StoryCode>")
            ulipPremiumSm.Append("<StoryName>OBTERO Prudential Installment Based Savings Solution</StoryName>")
            ulipPremiumSm.Append("<ProductCode>T38</ProductCode>")
            ' The traditional block reads the class-level ebiOutput (one output object, not a
            ' yearly array) and ebiInput4, not the unit-linked input.
            ulipPremiumSm.Append("<ModalPremium>" & Math.Round(ebiOutput.BasePremium).ToString & "</ModalPremium>")
            ulipPremiumSm.Append("<ModalPremiumWithTax>" & Math.Round(ebiOutput.BasePremium_US).ToString & "</ModalPremiumWithTax>")
            ulipPremiumSm.Append("<AnnualPremium>" & Math.Round(ebiOutput.AnnualPremium).ToString & "</AnnualPremium>")
            ulipPremiumSm.Append("<AnnualPremiumWithTax>" & Math.Round(ebiOutput.AnnualPremiumWithTax).ToString & "</AnnualPremiumWithTax>")
            ulipPremiumSm.Append("<ModeofPayment>" & EbiInput.PremiumPaymentFrequencyDesc & "</ModeofPayment>")
            ulipPremiumSm.Append("<SumAssured>" & Math.Round(ebiOutput.DeathBenefit).ToString & "</SumAssured>")
            ulipPremiumSm.Append("<DeathBenefit>" & Math.Round(ebiOutput.DeathBenefit).ToString & "</DeathBenefit>")
            ulipPremiumSm.Append("<ADBRSA>" & Math.Round(ebiInput4.ADBRSumAssured).ToString & "</ADBRSA>")
            ulipPremiumSm.Append("<PremiumPaymentTerm>" & ebiInput4.PremiumPaymentTerm.ToString & "</PremiumPaymentTerm>")
            ulipPremiumSm.Append("<Term>" & ebiInput4.Term.ToString & "</Term>")
            ulipPremiumSm.Append("<ServiceTax>" & Math.Round(ebiOutput.ServiceTax).ToString & "</ServiceTax>")
            ' The element names here do not match the field names they are filled from. Keep this
            ' tag-to-field mapping when renaming either side, because the PDF is built from these
            ' tags.
            ulipPremiumSm.Append("<EduCess>" & Math.Round(ebiOutput.SwatchBharat).ToString & "</EduCess>")
            ulipPremiumSm.Append("<PremiumInstallment>" & System.Convert.ToString(Math.Round(ebiOutput.TotalFirstPremium)) & "</PremiumInstallment>")
            ulipPremiumSm.Append("<ServiceTax_2>" & Math.Round(ebiOutput.ServiceTax_US).ToString & "</ServiceTax_2>")
            ulipPremiumSm.Append("<EduCess_2>" & Math.Round(ebiOutput.SwatchBharat_US).ToString & "</EduCess_2>")
            ' The ampersand is escaped first; doing it later would turn the "&lt;" and "&gt;"
            ' already produced into "&amp;lt;" and "&amp;gt;".
            ulipPremiumSm.Append("<SalesChannel>" & ebiInput4.salesChannel.ToString.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;") & "</SalesChannel>")
            ulipPremiumSm.Append("</PremiumSummary1>")
            '-------PremiumSummary1 is Traditional outputs ends-------------------------------------

            Illustration1 = New StringBuilder()
            ' Produces the year-by-year rows from the unit-linked output array.
            Illustration1 = GenerateIllustrationforBW(EbiInput, ebiulipOutput)

            ' The scalar traditional output is passed as the Scene1 argument, next to the yearly
            ' unit-linked array and the unit-linked input.
            Illustration2 = GenerateInstallmentSolution(EbiInput, ebiulipOutput, ebiOutput, ebiInputUlip)


            ' The response body order is the yearly illustration, then PremiumSummary2 and
            ' PremiumSummary1, then the combined summary block.
            ComboSummary.Append(Illustration1)
            ComboSummary.Append(ulipPremiumSm)
            ComboSummary.Append(Illustration2)

            EBIResponse.Append("<EBIResponse>")
            ' SecurityElement.Escape replaces <, >, &, quote and apostrophe with XML entities, so
            ' names containing these characters do not break the document.
            EBIResponse.Append("<FirstName>" + System.Security.SecurityElement.Escape(EbiInput.FirstName) + "</FirstName>")
            EBIResponse.Append("<LastName>" + System.Security.SecurityElement.Escape(EbiInput.LastName) + "</LastName>")
            EBIResponse.Append("<DateOfBirth>" + DateOfBirth + "</DateOfBirth>")
            EBIResponse.Append("<Gender>" + Gender + "</Gender>")
            EBIResponse.Append("<MaritalStatus>" + MaritalStatus + "</MaritalStatus>")
            EBIResponse.Append("<Staff>" + Staff.ToString + "</Staff>")
            EBIResponse.Append("<Age>" + EbiInput.Age.ToString + "</Age>")
            ' The boolean flag is written as "1" or "0", not as True or False.
            EBIResponse.Append("<ServiceTaxNotApplicable>" + IIf(EbiInput.ServiceTaxNotApplicable = True, "1", "0") + "</ServiceTaxNotApplicable>")
            EBIResponse.Append("<AgeProof>" + AgeProof.ToString.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;") + "</AgeProof>")
            EBIResponse.Append(ComboSummary)
            ' The success code is fixed text. It is only ever written when every step above
            ' finished without throwing.
            EBIResponse.Append("<ErrorCode>E00</ErrorCode><ErrorMessage>Success</ErrorMessage>")
            EBIResponse.Append("</EBIResponse>")

            ' For saving EBIResponse
            ds = create_dataSet(EBIResponse)
            'Call Generate PDF
            Dim path As String = CreatePDF(ds, EbiInput)

            ' Opens the PDF with the system's default handler, only when CreatePDF produced a file
            ' at the returned path.
            If File.Exists(path) Then
                System.Diagnostics.Process.Start(path)
            End If
        Catch ex As Exception
            ' The error is shown to the user and not rethrown, so the caller returns normally
            ' whether or not a PDF was produced.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Splits a premium into a four-entry array by payment frequency and does not change the input.
    ''' Taking PremiumAmount 12000 as an example: yearly gives [12000, 12000, 12000, 12000];
    ''' half-yearly gives [6000, 12000, 6000, 6000]; monthly, ECS, cash/cheque or DD gives [1000,
    ''' 12000, 2000, 2000]; monthly card gives [1000, 12000, 1000, 1000]. A null frequency
    ''' description throws NullReferenceException.
    ''' </summary>
    Function CalculateTotalfirstPremium(ByRef ebiInput As TradInputParameter) As Double()

        Dim totalPremium() As Double = New Double(3) {}
        Dim monthlyPremForFirstYr As Double
        Dim monthlyPremToBeShowed As Double
        ' Each test uppercases the description first, so "Yearly" and "annual" both match.
        If (ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "YEARLY" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "ANNUAL") Then
            monthlyPremForFirstYr = ebiInput.PremiumAmount
            monthlyPremToBeShowed = ebiInput.PremiumAmount
        ElseIf (ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "HALF-YEARLY" Or ebiInput.PremiumPaymentFrequencyDesc = "HALF YEARLY") Then
            ' Half-yearly matches "HALF-YEARLY" in any case, or "HALF YEARLY" only in exactly that
            ' spelling, because the second test skips ToUpper.
            monthlyPremForFirstYr = ebiInput.PremiumAmount / 2
            monthlyPremToBeShowed = ebiInput.PremiumAmount / 2
        ElseIf (ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-ECS" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLYECS" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-CASH/CHEQUE" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-DD") Then
            monthlyPremForFirstYr = ebiInput.PremiumAmount / 12
            ' Ordinary monthly modes show two monthly instalments. For example, 12000 / 12 = 1000,
            ' so 2000 is shown.
            monthlyPremToBeShowed = 2 * monthlyPremForFirstYr
        ElseIf (ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLYCC" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-CC") Then
            monthlyPremForFirstYr = ebiInput.PremiumAmount / 12
            ' Card-based monthly modes show a single instalment, so 1000 is shown for 12000.
            monthlyPremToBeShowed = 1 * monthlyPremForFirstYr
        Else
            ' An unrecognised frequency keeps the whole premium as the first-year figure and
            ' leaves the displayed instalment at zero, so entries 2 and 3 come back as 0.
            monthlyPremForFirstYr = ebiInput.PremiumAmount
        End If

        ' Entries 2 and 3 always hold the same value.
        totalPremium(0) = monthlyPremForFirstYr
        totalPremium(1) = ebiInput.PremiumAmount
        totalPremium(2) = monthlyPremToBeShowed
        totalPremium(3) = monthlyPremToBeShowed
        Return totalPremium
    End Function

    '.......................................GenerateInstallmentSolution Starts ........................................
    Public Function GenerateInstallmentSolution(ByVal ebiInput As TradInputParameter, ByVal ebiOutput() As TraditionalOutputParameters, ByVal ebiOutputScene1 As TraditionalOutputParameters, ByVal inputUlip As TradInputParameter) As StringBuilder
        ' Builds the ComboSummary block of combined totals. It uses the premium split of the
        ' unit-linked input, benefits from the third-year and last-year unit-linked rows, and
        ' premiums and the guaranteed death benefit from the traditional output.
        Dim ComboSummary As New StringBuilder()
        Dim GauaranteedDeathBenefit, LumptobePaid4, LumptobePaid8, LumptobePaid4Survivor, LumptobePaid8Survivor, installmentPremium, TotalFirstPremimun, TotalFirstPremiumwithTax, monthlyPremForFirstYr As Double
        Dim MonthlyPremiumShow As Double
        Dim TotalPremiumPayableSurvivor, TotalPremiumPayable, PremiumInstallmentWithTaxYearly, PremiumInstallmentWithTax, deathBenefit_Scene1, deathBenefit_Scene2, TotalReceive, TotalReceiveSurvivor As Double
        Dim resultArray() As Double

        TotalFirstPremimun = 0
        GauaranteedDeathBenefit = 0
        LumptobePaid4 = 0
        LumptobePaid8 = 0
        LumptobePaid8Survivor = 0
        LumptobePaid4Survivor = 0
        TotalReceiveSurvivor = 0
        deathBenefit_Scene1 = 0
        installmentPremium = 0
        MonthlyPremiumShow = 0
        monthlyPremForFirstYr = 0
        TotalFirstPremiumwithTax = 0

        ' The split is taken from the unit-linked input, not from ebiInput.
        resultArray = CalculateTotalfirstPremium(inputUlip)
        monthlyPremForFirstYr = Math.Round(resultArray(0))  'monthly premium
        installmentPremium = Math.Round(resultArray(2))   'Premium Installment
        ' Despite its name, MonthlyPremiumShow holds entry 1, the full premium amount rounded. For
        ' example, 12000.
        MonthlyPremiumShow = Math.Round(resultArray(1)) 'annual premium
        TotalFirstPremimun = Math.Round(resultArray(3))

        ' Index 2 is the third projection year, so the array must hold at least three rows or this
        ' throws IndexOutOfRangeException.
        LumptobePaid4 = ebiOutput(2).deathBenefit_Scene2
        LumptobePaid8 = ebiOutput(2).deathBenefit_Scene1

        ' The survivor lump sums are the fund values in the last row, chosen by ebiInput.Term.
        LumptobePaid4Survivor = ebiOutput(ebiInput.Term - 1).fundAtEnd_Scene2
        LumptobePaid8Survivor = ebiOutput(ebiInput.Term - 1).fundAtEnd_Scene1

        GauaranteedDeathBenefit = ebiOutputScene1.DeathBenefit
        TotalPremiumPayableSurvivor = 0
        TotalPremiumPayable = 0
        PremiumInstallmentWithTaxYearly = 0
        PremiumInstallmentWithTax = 0
        deathBenefit_Scene1 = 0
        deathBenefit_Scene2 = 0
        TotalReceive = 0
        TotalReceiveSurvivor = 0

        deathBenefit_Scene1 = Math.Round(ebiOutput(2).deathBenefit_Scene1)
        deathBenefit_Scene2 = Math.Round(ebiOutput(2).deathBenefit_Scene2)

        ' Survivor total is three years of premiums. With ModalPremium 1000 and frequency 12 that
        ' is 1000 * 3 * 12 = 36000, while the full total for Term 10 is 1000 * 10 * 12 = 120000.
        TotalPremiumPayableSurvivor = ebiInput.ModalPremium * 3 * ebiInput.PremiumPaymentFrequency
        TotalPremiumPayable = ebiInput.ModalPremium * ebiInput.Term * ebiInput.PremiumPaymentFrequency
        TotalReceiveSurvivor = Math.Round(LumptobePaid8Survivor)
        ' Adds the traditional guaranteed death benefit to the rounded third-year Scene1 death
        ' benefit. For example, 500000 + 84000 = 584000.
        TotalReceive = Math.Round(ebiOutputScene1.DeathBenefit + deathBenefit_Scene1)

        ' Adds the rounded full unit-linked premium to the traditional annual premium with tax.
        ' For example, 12000 + 10500 = 22500, and the yearly field is ten times that, 225000.
        PremiumInstallmentWithTax = MonthlyPremiumShow + ebiOutputScene1.AnnualPremiumWithTax
        PremiumInstallmentWithTaxYearly = PremiumInstallmentWithTax * 10

        ' Adds the displayed unit-linked instalment to the traditional annual premium without tax.
        ' For example, 2000 + 10000 = 12000.
        TotalFirstPremiumwithTax = installmentPremium + ebiOutputScene1.AnnualPremium
        '----------------------------SET DATA TO XML -----------------------------

        ComboSummary.Append("<ComboSummary>")
        ComboSummary.Append("<ProductType>Stories</ProductType>")
        ComboSummary.Append("<ProductName></ProductName>")
        ComboSummary.Append("<StoryCode>BW</StoryCode>")
        ComboSummary.Append("<StoryName>OBTERO Prudential Installment Based Savings Solution</StoryName>")
        ComboSummary.Append("<ProductCode>UA6</ProductCode>")
        ' Numbers are formatted with the current culture, so separators depend on the machine's
        ' regional settings.
        ComboSummary.Append("<Term>" + ebiInput.Term.ToString() + "</Term>")
        ComboSummary.Append("<PremiumPaymentTerm>" + ebiInput.PremiumPaymentTerm.ToString() + "</PremiumPaymentTerm>")
        ComboSummary.Append("<ModeOfPayment>" + ebiInput.PremiumPaymentFrequencyDesc + "</ModeOfPayment>")
        ComboSummary.Append("<Age>" + ebiInput.Age.ToString() + "</Age>")
        ComboSummary.Append("<TotalFirstPremiumwithTax>" & Convert.ToString(TotalFirstPremiumwithTax).ToString & "</TotalFirstPremiumwithTax>")
        ComboSummary.Append("<PremiumInstallmentWithTax>" & Convert.ToString(PremiumInstallmentWithTax) & "</PremiumInstallmentWithTax>")
        ComboSummary.Append("<PremiumInstallmentWithTaxYearly>" & Convert.ToString(PremiumInstallmentWithTaxYearly) & "</PremiumInstallmentWithTaxYearly>")
        ComboSummary.Append("<TotalPremiumPayableSurvivor>" & Convert.ToString(TotalPremiumPayableSurvivor) & "</TotalPremiumPayableSurvivor>")
        ComboSummary.Append("<TotalReceiveSurvivor>" & Convert.ToString(TotalReceiveSurvivor) & "</TotalReceiveSurvivor>")

        ComboSummary.Append("<TotalPremiumPayable>" & Convert.ToString(TotalPremiumPayable) & "</TotalPremiumPayable>")
        ComboSummary.Append("<TotalReceive>" & Convert.ToString(TotalReceive) & "</TotalReceive>")
        ' This element takes SinglePremiumAmount from ebiInput directly, not any figure computed
        ' above.
        ComboSummary.Append("<TotalFirstPremium>" + Convert.ToString(ebiInput.SinglePremiumAmount) + "</TotalFirstPremium>")
        ' The remaining benefit figures are rounded to whole units only when written.
        ComboSummary.Append("<GauaranteedDeathBenefit>" + Convert.ToString(Math.Round(GauaranteedDeathBenefit)) + "</GauaranteedDeathBenefit>")
        ComboSummary.Append("<LumptobePaid4>" + Convert.ToString(Math.Round(LumptobePaid4).ToString) + "</LumptobePaid4>")
        ComboSummary.Append("<LumptobePaid8>" + Convert.ToString(Math.Round(LumptobePaid8).ToString) + "</LumptobePaid8>")
        ComboSummary.Append("<LumptobePaid4Survivor>" + Convert.ToString(Math.Round(LumptobePaid4Survivor).ToString) + "</LumptobePaid4Survivor>")
        ComboSummary.Append("<LumptobePaid8Survivor>" + Convert.ToString(Math.Round(LumptobePaid8Survivor).ToString) + "</LumptobePaid8Survivor>")
        ComboSummary.Append("</ComboSummary>")


        Return ComboSummary
    End Function

    '................................................GenerateInstallmentSolution Ends .......................................
    '.........................................GenerateIllustrationforBW Starts.............................................
    Public Function GenerateIllustrationforBW(ByVal ebiInput As TradInputParameter, ByVal ebiOutput() As TraditionalOutputParameters) As StringBuilder

        ' Writes one InvestmentReturn2 element per projection row inside an Illustration2 wrapper,
        ' and returns it inside a separate builder.
        Dim Illustration1 As New StringBuilder()
        Dim Illustration2 As New StringBuilder()
        Dim count As Short = 1

        '----------------------------SET DATA TO XML -----------------------------
        Illustration2.Append("<Illustration2>")
        ' Rows are written in array order. An empty array yields an Illustration2 element with no
        ' children.
        For Each values As TraditionalOutputParameters In ebiOutput

            Illustration2.Append("<InvestmentReturn2>")
            Illustration2.Append("<Year>" + values.Year.ToString() + "</Year>")
            Illustration2.Append("<Age>" + values.Age.ToString() + "</Age>")
            ' Annual premium is written unrounded, with every decimal the Double carries.
            Illustration2.Append("<AnnualPremium>" + values.AnnualPremium.ToString + "</AnnualPremium>")
            Illustration2.Append("<PremiumAllocationCharge>" + Math.Round(values.premiumAllocationCharge_Scene2).ToString + "</PremiumAllocationCharge>")

            Illustration2.Append("<PolicyAdminCharge>" + Math.Round(values.polAdminChargeYearly_Scene2).ToString() + "</PolicyAdminCharge>")

            Illustration2.Append("<AmountForInvestment>" + Math.Round(values.amtAvailableForInvestment_Scene1).ToString() + "</AmountForInvestment>")
            Illustration2.Append("<Topup>" + Math.Round(values.TopUp).ToString() + "</Topup>")

            Illustration2.Append("<Commission>" + Math.Round(values.commisionBrokerage_Scene1).ToString() + "</Commission>")
            Illustration2.Append("<MortalityCharge6>" + Math.Round(values.mortalityCharge_Scene2).ToString() + "</MortalityCharge6>")
            Illustration2.Append("<ServiceTax6>" + Math.Round(values.serviceTaxYearly_Scene2).ToString() + "</ServiceTax6>")
            Illustration2.Append("<GuaranteeCharge6>" + Math.Round(values.totalGCYearly_Scene2).ToString() + "</GuaranteeCharge6>")
            ' A rounded negative value has its minus sign replaced by "F". For example, -125.4
            ' rounds to -125 and is written as "F125". Only the elements wrapped in Replace get
            ' this treatment.
            Illustration2.Append("<FMC6>" + Replace(Math.Round(values.totalFMCYearly_Scene2).ToString(), "-", "F") + "</FMC6>")
            Illustration2.Append("<FundBeforeFMC6>" + Replace(Math.Round(values.fundBeforeFMC_Scene2).ToString(), "-", "F") + "</FundBeforeFMC6>")
            Illustration2.Append("<TotalCharge6>" + Math.Round(values.otherCharges_Scene2).ToString() + "</TotalCharge6>")
            Illustration2.Append("<FundValue6>" + Replace(Math.Round(values.fundAtEnd_Scene2).ToString(), "-", "F") + "</FundValue6>")
            Illustration2.Append("<ATF6>" + Replace(Math.Round(values.loyaltyAdditionYearly_Scene2).ToString(), "-", "F") + "</ATF6>")
            ' SurrenderValue6 and the death-benefit columns are not passed through Replace, so a
            ' negative value here keeps its minus sign.
            Illustration2.Append("<SurrenderValue6>" + Math.Round(values.surrenderValue_Scene2).ToString() + "</SurrenderValue6>")
            Illustration2.Append("<DeathBenefit6>" + Math.Round(values.deathBenefit_Scene2).ToString() + "</DeathBenefit6>")

            Illustration2.Append("<MortalityCharge10>" + Math.Round(values.mortalityCharge_Scene1).ToString() + "</MortalityCharge10>")
            Illustration2.Append("<ServiceTax10>" + Math.Round(values.serviceTaxYearly_Scene1).ToString() + "</ServiceTax10>")
            Illustration2.Append("<GuaranteeCharge10>" + Math.Round(values.totalGCYearly_Scene1).ToString() + "</GuaranteeCharge10>")
            Illustration2.Append("<FMC10>" + Replace(Math.Round(values.totalFMCYearly_Scene1).ToString(), "-", "F") + "</FMC10>")
            Illustration2.Append("<FundBeforeFMC10>" + Replace(Math.Round(values.fundBeforeFMC_Scene1).ToString(), "-", "F") + "</FundBeforeFMC10>")
            Illustration2.Append("<TotalCharge10>" + Math.Round(values.otherCharges_Scene1).ToString() + "</TotalCharge10>")
            Illustration2.Append("<FundValue10>" + Replace(Math.Round(values.fundAtEnd_Scene1).ToString(), "-", "F") + "</FundValue10>")
            Illustration2.Append("<ATF10>" + Replace(Math.Round(values.loyaltyAdditionYearly_Scene1).ToString(), "-", "F") + "</ATF10>")
            ' Unlike SurrenderValue6, the Scene1 surrender value goes through the minus-to-"F"
            ' replacement.
            Illustration2.Append("<SurrenderValue10>" + Replace(Math.Round(values.surrenderValue_Scene1).ToString(), "-", "F") + "</SurrenderValue10>")
            Illustration2.Append("<DeathBenefit10>" + Math.Round(values.deathBenefit_Scene1).ToString() + "</DeathBenefit10>")
            Illustration2.Append("<WealthBooster10>" + Replace(Math.Round(values.wealthBoosterYearly_Scene1).ToString(), "-", "F") + "</WealthBooster10>")
            Illustration2.Append("<WealthBooster6>" + Replace(Math.Round(values.wealthBoosterYearly_Scene2).ToString(), "-", "F") + "</WealthBooster6>")

            Illustration2.Append("</InvestmentReturn2>")

        Next

        Illustration2.Append("</Illustration2>")

        '----------------------------SET DATA TO XML -----------------------------
        Illustration1.Append(Illustration2)
        ' The returned builder holds only the Illustration2 block, and the caller appends it first
        ' in the response body.
        Return Illustration1
    End Function
End Class
