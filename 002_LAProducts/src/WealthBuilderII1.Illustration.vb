' Builds and stores the benefit illustration for this product. The button handler validates input,
' then either shows the combo pop-up or runs EBI_Generate and asks for the WBII report.
' EBI_Generate copies form values into EbiInput and picks the fund split from either the
' fixed-portfolio boxes or an age band. It collects each policy year's top-up amount and sum
' assured, then clears the WBII table. It passes everything to ULIPCalculation.generateEBIULIP and
' writes two rows per policy year into WBII, one for each scenario. The report runs after
' generation, so it only sees rows that generation has rewritten.
Partial Public Class WealthBuilderII1
    Inherits Product

#Region "Windows Form Designer generated code "


#End Region

    ''' <summary>
    ''' Adds this product to the combo list through InsertIntoCombo, using the product name, the
    ''' total first premium, the payment mode text and the modal premium as they currently stand on
    ''' the form.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        InsertIntoCombo(StrProductName, txtPODTotalFirstpremium.Text, cmbPODPaymentMode.Text, txtPODModalPremium.Text)
    End Sub

    Public Overrides Sub EBI_Generate()

        ' The product is registered in the combo list before any illustration figures are
        ' computed, so this happens even if a later conversion of form text fails.
        InsertProdToCombo()

        iTerm_WB = CType(cmbTerm.SelectedItem, Int16)
        ' ReDim with the upper bound iTerm_WB gives Output term + 1 elements (indexes 0 through
        ' term).
        ReDim Output(iTerm_WB)
        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        EbiInput.PremiumAmount = CDbl(txtPODAnnualPremium.Text)
        EbiInput.DeathBenefit = CDbl(txtPODSumAssured.Text)
        EbiInput.Age = Age
        EbiInput.Term = CType(cmbTerm.SelectedItem, Int32)
        iAutomaticCoverC2_WB = 0
        EbiInput.PremiumPaymentTerm = Convert.ToInt32(txtPODPPT.Text)
        ' Maps the option text case-insensitively: "ONE PAY" becomes "One Pay" and "REGULAR PAY"
        ' becomes "Regular Pay". Any other text, including an empty box, becomes "Limited Pay".
        EbiInput.PremiumOption = IIf(CmbPPo.Text.ToUpper = "ONE PAY", "One Pay", IIf(CmbPPo.Text.ToUpper = "REGULAR PAY", "Regular Pay", "Limited Pay"))
        EbiInput.ServiceTaxNotApplicable = ServiceTaxNotApplicable
        EbiInput.ModalPremium = CDbl(txtPODModalPremium.Text)
        EbiInput.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text

        ' With the "FIXED" strategy, each fund share is typed as a percent and stored as a
        ' fraction, so 40 becomes 0.4. Val turns a blank box into 0. The second set of shares (the
        ' PCT2 fields) is zeroed.
        If cmbPortfolio.Text.ToUpper = "FIXED" Then
            EbiInput.OpportunityPCT = Val(txtFRDRICH.Text) / 100
            EbiInput.MultiCapGrowthPCT = Val(txtFRDGrowth.Text) / 100
            EbiInput.BluechipPCT = Val(txtFRDMultiplier.Text) / 100
            EbiInput.MultiCapBalPCT = Val(txtFRDBalance.Text) / 100
            EbiInput.IncomePCT = Val(txtFRDProtecter.Text) / 100
            EbiInput.MoneyMarketPCT = Val(txtFRDPreserver.Text) / 100
            EbiInput.DynamicPEPCT = 0
            EbiInput.MaximizerPCT = Val(txtMaximiserV.Text) / 100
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

        ElseIf Age > 66 Then
            EbiInput.MultiCapGrowthPCT = 0.35
            EbiInput.IncomePCT = 0.65
        ElseIf Age > 56 Then
            EbiInput.MultiCapGrowthPCT = 0.45
            EbiInput.IncomePCT = 0.55
        ElseIf Age > 46 Then
            EbiInput.MultiCapGrowthPCT = 0.55
            EbiInput.IncomePCT = 0.45
        ElseIf Age > 36 Then
            EbiInput.MultiCapGrowthPCT = 0.65
            EbiInput.IncomePCT = 0.35
        ElseIf Age > 26 Then
            EbiInput.MultiCapGrowthPCT = 0.75
            EbiInput.IncomePCT = 0.25
        ElseIf Age > 18 Then
            EbiInput.MultiCapGrowthPCT = 0.85
            EbiInput.IncomePCT = 0.15
        End If

        EbiInput.PortfolioStrategy = cmbPortfolio.Text
        EbiInput.AnnualPremium = Convert.ToDouble(txtPODAnnualPremium.Text)
        EbiInput.salesChannel = cmbSalesChannel.Text
        EbiInput.SumAssured = Convert.ToDouble(txtPODSumAssured.Text)
        EbiInput.ADBRSumAssured = Convert.ToDouble(txtFRDRiderSA3.Text)
        EbiInput.IBRSumAssured = Convert.ToDouble(txtIncomeSArider.Text)
        ' This later assignment takes NoServiceTax, so it is the value the calculation and the
        ' inserts see.
        EbiInput.ServiceTaxNotApplicable = NoServiceTax

        ' The gender match ignores case. Anything other than "MALE" gets GenderID 2 and the "Ms."
        ' prefix. The prefixed first name is the one written into every row below.
        Select Case UCase(Me.Gender)
            Case "MALE"
                EbiInput.GenderID = 1
                EbiInput.FirstName = "Mr." & Me.FirstName
            Case Else
                EbiInput.GenderID = 2
                EbiInput.FirstName = "Ms." & Me.FirstName
        End Select
        EbiInput.Gender = Me.Gender

        ' Topup updation
        Dim arTopUpAmount(EbiInput.Term - 1) As Double
        Dim arTopUpSA(EbiInput.Term - 1) As Double
        Dim i As Integer
        ' Slot i holds policy year i + 1. A 10-year term, for example, fills indexes 0 to 9 with
        ' years 1 to 10.
        For i = 0 To EbiInput.Term - 1
            arTopUpAmount(i) = TheTopUpAmount(i + 1)
            arTopUpSA(i) = TheTopUpSumAssured(i + 1)
        Next

        ' Every existing WBII row is removed first, so the table holds only this run's rows when
        ' the report reads it.
        sarrdbsql(0) = "Delete * from WBII"

        objDB.ExecuteNonSql(sarrdbsql)

        Dim objUL As New LAProducts.ULIPCalculation
        Dim op() As TraditionalOutputParameters
        Dim PremOp As String
        ReDim op(EbiInput.Term - 1)

        ' The ReDim above is replaced by the array this call returns. The loop below reads op(0)
        ' through op(Term - 1), so the returned array must have at least Term entries.
        op = objUL.generateEBIULIP("WB2", EbiInput, 8, 4, arTopUpAmount, arTopUpSA)

        If EbiInput.PremiumPaymentTerm = 5 Then
            PremOp = "Yearly"
        Else : PremOp = "Single Pay"
        End If

        ' Each policy year produces two rows. The first uses the _Scene1 figures with 8 and row
        ' tag '1'. The second uses the _Scene2 figures with 4 and row tag '2'. The 8 and 4 match
        ' the two numbers passed to generateEBIULIP.
        For j As Integer = 0 To EbiInput.Term - 1

            sarrdbsql(0) = ""
            ' The insert has no column list, so each value's position must match the column order
            ' of the WBII table. Adding or moving a value shifts every column after it.
            sarrdbsql(0) = "Insert into WBII"
            sarrdbsql(0) = sarrdbsql(0) & " values('" & op(j).amtAvailableForInvestment_Scene1 & "','" & op(j).mortalityCharge_Scene1 & "','" & op(j).serviceTaxYearly_Scene1 & "','" & op(j).polAdminChargeYearly_Scene1 & "','" & op(j).otherCharges_Scene1 & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & op(j).totalFMCYearly_Scene1 & "','" & op(j).totalGCYearly_Scene1 & "','" & op(j).loyaltyAdditionYearly_Scene1 & "','" & op(j).wealthBoosterYearly_Scene1 & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & op(j).fundAtEnd_Scene1 & "','" & op(j).surrenderValue_Scene1 & "','" & op(j).deathBenefit_Scene1 & "'," & op(j).commisionBrokerage_Scene1 & ","
            sarrdbsql(0) = sarrdbsql(0) & "'" & op(j).fundBeforeFMC_Scene1 & "',"
            ' The IRR column always comes from the last year's output, op(Term - 1), so every row
            ' of the run carries the same figure. Fund shares are multiplied back to percents here
            ' (0.65 is written as 65), while the PCT2 shares below are written as fractions.
            sarrdbsql(0) = sarrdbsql(0) & " '" & op(j).annualisedPremium_Scene1 & "',' " & op(EbiInput.Term - 1).annualIRR10 & "','0','0','" & EbiInput.MultiCapGrowthPCT * 100 & "','0',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & EbiInput.BluechipPCT * 100 & "','" & EbiInput.OpportunityPCT * 100 & "','" & EbiInput.MaximizerPCT * 100 & "','" & EbiInput.MultiCapBalPCT * 100 & "','" & EbiInput.IncomePCT * 100 & "','" & EbiInput.MoneyMarketPCT * 100 & "','0','0','0','"
            sarrdbsql(0) = sarrdbsql(0) & "0','0','0','0',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & EbiInput.MultiCapGrowthPCT2 & "','0','" & EbiInput.BluechipPCT2 & "','" & EbiInput.OpportunityPCT2 & "','" & EbiInput.MaximizerPCT2 & "','" & EbiInput.MultiCapBalPCT2 & "','" & EbiInput.IncomePCT2 & "','" & EbiInput.MoneyMarketPCT2 & "',0,0,0,0,0,"
            ' Text fields have their single quotes doubled so that a name such as O'Neil does not
            ' end the SQL string literal early.
            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.ADBRSumAssured & "','" & EbiInput.IBRSumAssured & "','" & EbiInput.ADBRTerm _
                           & "','" & EbiInput.IBRTerm & "','" & EbiInput.salesChannel.Replace("'", "''") & "',"
            ' This column holds the txtPPo text for a one-pay policy and the payment mode text
            ' otherwise.
            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.PortfolioStrategy.Replace("'", "''") & "','" & EbiInput.AnnualPremium & "','" & EbiInput.ModalPremium & "' ,'" & CStr(IIf(CmbPPo.Text.ToUpper = "ONE PAY", txtPPo.Text, cmbPODPaymentMode.Text)).Replace("'", "''") & "',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.Term & "','" & EbiInput.PremiumPaymentTerm & "','" & EbiInput.SumAssured & "','0',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.Gender.Replace("'", "''") & "','" & EbiInput.Age & "','" & EbiInput.FirstName.Replace("'", "''") & "','" & EbiInput.LastName.Replace("'", "''") & "',"
            ' Scene 1 writes NoServiceTax unquoted into this column, while scene 2 writes the
            ' literal false in the same position.
            sarrdbsql(0) = sarrdbsql(0) & "' " & 12.36 & "','" & 0 & "','" & EbiInput.PremiumOption.Replace("'", "''") & "'," & NoServiceTax & ","
            sarrdbsql(0) = sarrdbsql(0) & "' " & (op(j)).Year & "','" & 8 & "','" & EbiInput.FirstName.Replace("'", "''") & " " & EbiInput.LastName.Replace("'", "''") & "','1','" & op(j).premiumAllocationCharge_Scene1 & "')"
            objDB.ExecuteNonSql(sarrdbsql)

            sarrdbsql(0) = ""
            sarrdbsql(0) = "Insert into WBII"
            sarrdbsql(0) = sarrdbsql(0) & " values('" & op(j).amtAvailableForInvestment_Scene2 & "','" & op(j).mortalityCharge_Scene2 & "','" & op(j).serviceTaxYearly_Scene2 & "','" & op(j).polAdminChargeYearly_Scene2 & "','" & op(j).otherCharges_Scene2 & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & op(j).totalFMCYearly_Scene2 & "','" & op(j).totalGCYearly_Scene2 & "','" & op(j).loyaltyAdditionYearly_Scene2 & "','" & op(j).wealthBoosterYearly_Scene2 & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & op(j).fundAtEnd_Scene2 & "','" & op(j).surrenderValue_Scene2 & "','" & op(j).deathBenefit_Scene2 & "'," & op(j).commisionBrokerage_Scene2 & ","
            sarrdbsql(0) = sarrdbsql(0) & "'" & op(j).fundBeforeFMC_Scene2 & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & op(j).annualisedPremium_Scene2 & "',' " & op(EbiInput.Term - 1).annualIRR10 & "','0','0','" & EbiInput.MultiCapGrowthPCT * 100 & "','0',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & EbiInput.BluechipPCT * 100 & "','" & EbiInput.OpportunityPCT * 100 & "','" & EbiInput.MaximizerPCT * 100 & "','" & EbiInput.MultiCapBalPCT * 100 & "','" & EbiInput.IncomePCT * 100 & "','" & EbiInput.MoneyMarketPCT * 100 & "','0','0','0','"
            sarrdbsql(0) = sarrdbsql(0) & "0','0','0','0',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & EbiInput.MultiCapGrowthPCT2 & "','0','" & EbiInput.BluechipPCT2 & "','" & EbiInput.OpportunityPCT2 & "','" & EbiInput.MaximizerPCT2 & "','" & EbiInput.MultiCapBalPCT2 & "','" & EbiInput.IncomePCT2 & "','" & EbiInput.MoneyMarketPCT2 & "',0,0,0,0,0,"
            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.ADBRSumAssured & "','" & EbiInput.IBRSumAssured & "','" & EbiInput.ADBRTerm _
                           & "','" & EbiInput.IBRTerm & "','" & EbiInput.salesChannel.Replace("'", "''") & "',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.PortfolioStrategy.Replace("'", "''") & "','" & EbiInput.AnnualPremium & "','" & EbiInput.ModalPremium & "' ,'" & CStr(IIf(CmbPPo.Text.ToUpper = "ONE PAY", txtPPo.Text, cmbPODPaymentMode.Text)).Replace("'", "''") & "',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.Term & "','" & EbiInput.PremiumPaymentTerm & "','" & EbiInput.SumAssured & "','0',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.Gender.Replace("'", "''") & "','" & EbiInput.Age & "','" & EbiInput.FirstName.Replace("'", "''") & "','" & EbiInput.LastName.Replace("'", "''") & "',"
            ' Apart from the _Scene2 figures, the literal false and the 4 with row tag '2', this
            ' row repeats the scene 1 layout value for value.
            sarrdbsql(0) = sarrdbsql(0) & "' " & 12.36 & "','" & 0 & "','" & EbiInput.PremiumOption.Replace("'", "''") & "',false,"
            sarrdbsql(0) = sarrdbsql(0) & "' " & (op(j)).Year & "','" & 4 & "','" & EbiInput.FirstName.Replace("'", "''") & " " & EbiInput.LastName.Replace("'", "''") & "','2','" & op(j).premiumAllocationCharge_Scene2 & "')"
            objDB.ExecuteNonSql(sarrdbsql)
        Next
    End Sub
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' Combo is cleared before validation, so a single illustration run starts out not flagged
        ' as a combo.
        Combo = False
        If ValidateInputData() Then

            'P.O Selected as though it is combo
            'So Show Pop up
            If ShowPopUp() Then
                ' When the pop-up applies, focus moves to the product form's combo pop-up, and no
                ' illustration is generated.
                objFrmProduct.ComboShowPopUpFocus()
            Else
                ' The wait cursor stays on for both table generation and the report request, then
                ' the default cursor comes back.
                Me.Cursor = Cursors.WaitCursor
                EBI_Generate()
                Call CReport("WBII")
                Me.Cursor = Cursors.Default
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the top-up amount for one policy year by looking up the key "TopUpAmount" followed
    ''' by the year, such as "TopUpAmount3". If the top-up form does not exist, the result is 0. If
    ''' the key returns Nothing, the function result is never assigned, so it also comes back as 0.
    ''' </summary>
    Private Function TheTopUpAmount(ByVal YearNo As Integer) As Double
        If IsNothing(frmtopup_WB) Then
            TheTopUpAmount = 0
        ElseIf Not IsNothing(frmtopup_WB.GetDesiredData("TopUpAmount" & YearNo)) Then
            TheTopUpAmount = CDbl(frmtopup_WB.GetDesiredData("TopUpAmount" & YearNo))
        End If

    End Function
End Class
