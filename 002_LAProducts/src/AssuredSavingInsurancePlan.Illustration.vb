' Produces a benefit illustration for this plan from the values entered on the form. The button
' handler validates the input, then either hands focus to a combo pop-up or calls EBI_Generate and
' requests the "ASIP" report. EBI_Generate copies the form fields into the shared EbiInput and
' works out first- and second-year tax on the modal premium. It then has TRADCalculation project
' each policy year and writes one row per year into table AB, replacing whatever rows were there
' before.
Partial Public Class AssuredSavingInsurancePlan
Inherits Product

    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()
        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        EbiInput.PremiumAmount = Double.Parse(txtPODAnnualPremium.Text)
        EbiInput.DeathBenefit = Double.Parse(txtPODSumAssured.Text)
        EbiInput.Age = Age
        EbiInput.Term = Integer.Parse(cmbTerm.Text)
        EbiInput.SAOption = saMultFactor
        ' Single premium is stored as a payment term of 1, and any other choice is read as a
        ' number of years, so "SINGLE PREMIUM" gives 1 and "10" gives 10.
        EbiInput.PremiumPaymentTerm = Convert.ToInt32(IIf(cmbPPT.Text.ToUpper = "SINGLE PREMIUM", 1, cmbPPT.Text))
        EbiInput.ModalPremium = Double.Parse(txtPODModalPremium.Text)
        EbiInput.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text
        EbiInput.AnnualPremium = Convert.ToDouble(txtPODAnnualPremium.Text)
        EbiInput.SumAssured = Double.Parse(txtPODSumAssured.Text)
        EbiInput.PremiumPaymentFrequency = iPremFrequency
        EbiInput.SalesChannel = cmbSalesChannel.Text
        ' The gender check ignores case, and anything other than MALE is treated as GenderID 2.
        ' FirstName is overwritten here with a title prefix, so the inserted rows carry "Mr." or
        ' "Ms." before the name.
        Select Case UCase(Gender)
            Case "MALE"
                EbiInput.GenderID = 1
                EbiInput.FirstName = "Mr." & FirstName
            Case Else
                EbiInput.GenderID = 2
                EbiInput.FirstName = "Ms." & FirstName
        End Select
        EbiInput.Gender = Gender
        Dim dblServiceTaxFirstYear As Double
        Dim dblServiceTaxSecondYear As Double
        Dim dblModalPremiumWithSerTaxFirstYear As Double
        Dim dblModalPremiumWithSerTaxSecondYear As Double
        dblServiceTaxFirstYear = 0.0
        dblServiceTaxSecondYear = 0.0
        dblModalPremiumWithSerTaxSecondYear = 0.0
        dblModalPremiumWithSerTaxFirstYear = 0.0
        ' Each year's tax is the service tax and the education cess, each rounded on its own and
        ' then added. Year 2 uses separate functions, so the two years can differ.
        If NoServiceTax = True Then
            dblServiceTaxFirstYear = 0
            dblServiceTaxSecondYear = 0
        Else
            dblServiceTaxFirstYear = Math.Round(GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text))) + Math.Round(GetEducationCess_Trad(Convert.ToInt64(txtPODModalPremium.Text)))
            dblServiceTaxSecondYear = Math.Round(GetServiceTax_Trad_Year2(Convert.ToInt64(txtPODModalPremium.Text))) + Math.Round(GetEducationCess_Trad_Year2(Convert.ToInt64(txtPODModalPremium.Text)))
        End If
        ' The premium including tax for each year is the modal premium plus that year's tax. With
        ' NoServiceTax set, both values equal the modal premium.
        dblModalPremiumWithSerTaxFirstYear = Convert.ToInt64(txtPODModalPremium.Text) + dblServiceTaxFirstYear
        dblModalPremiumWithSerTaxSecondYear = Convert.ToInt64(txtPODModalPremium.Text) + dblServiceTaxSecondYear
        '***running Traditional EBI
        sarrdbsql(0) = "Delete * from AB"
        ' AB is emptied first so that it holds only the rows from this run.
        objDB.ExecuteNonSql(sarrdbsql)
        Dim trad As TRADCalculation = New TRADCalculation()
        ' The loop reads entries 0 to Term-1, so the array returned by generateEBITRAD must have
        ' at least Term elements.
        Dim objEBITRAD(EbiInput.Term - 1) As TraditionalOutputParameters
        Dim i As Integer
        objEBITRAD = trad.generateEBITRAD("ASIP", EbiInput)
        Dim msg As String
        msg = CmbPPo.Text
        ' Writes one row per policy year. The attained age is Age + i, so a 30-year-old gets 30 in
        ' the first row and 30+Term-1 in the last.
        For i = 0 To EbiInput.Term - 1
            sarrdbsql(0) = ""
            sarrdbsql(0) = "Insert into AB"
            ' Single quotes in text values are doubled so they stay inside the quoted SQL
            ' literals.
            sarrdbsql(0) = sarrdbsql(0) & " values('" & _
                objEBITRAD(i).policyYear & "','" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','" & Age & "','" & Age + i & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & EbiInput.Term & "','" & Replace(EbiInput.Gender, "'", "''") & "','" & _
            EbiInput.AnnualPremium & "','" & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & EbiInput.SumAssured & "','" & EbiInput.PremiumPaymentTerm & "','" & _
            Replace(strProductCode, "'", "''") & "','" & Replace(StrProductName, "'", "''") & "',"
            sarrdbsql(0) = sarrdbsql(0) & "'" & Replace(cmbSalesChannel.Text, "'", "''") & "',"
            ' The benefit-summary columns always come from the final-year element (Term-1), so
            ' they repeat unchanged in every row. The per-year columns use element i.
            sarrdbsql(0) = sarrdbsql(0) & " '" & objEBITRAD(EbiInput.Term - 1).BenefitSummary_TotalGuaranteedCashBenefit_Scene2 & "',' " & objEBITRAD(EbiInput.Term - 1).GuaranteedMaturityBenefit & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & objEBITRAD(EbiInput.Term - 1).BenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene2 & "','" & _
            objEBITRAD(EbiInput.Term - 1).BenefitSummary_TerminalBonus_Scene2 & "','" & _
            objEBITRAD(EbiInput.Term - 1).BenefitSummary_TerminalBonus_Scene1 & "','" & _
            objEBITRAD(EbiInput.Term - 1).BenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene1 & "','" & _
            objEBITRAD(EbiInput.Term - 1).BenefitSummary_TotalGuaranteedCashBenefit_Scene1 & "','" & objEBITRAD(i).AnnualPremium & "',"
            sarrdbsql(0) = sarrdbsql(0) & " '" & objEBITRAD(i).GuaranteedMaturityBenefit & "','" & _
            objEBITRAD(i).GuaranteedCashBenefit & "','" & objEBITRAD(i).GuaranteedSurrenderValue & "','" & objEBITRAD(i).EstimatedAccumulatedReversionaryBonus_Scene2 & "','" & objEBITRAD(i).EstimatedTerminalBonus_Scene2 & "','" & objEBITRAD(i).EstimatedDeathBenefit_Scene2 & "','" & objEBITRAD(i).NonGuaranteedSurrenderValue_Scene2 & "',"
            sarrdbsql(0) = sarrdbsql(0) & "'" & objEBITRAD(i).EstimatedAccumulatedReversionaryBonus_Scene1 & "','" & objEBITRAD(i).EstimatedTerminalBonus_Scene1 & "','" & objEBITRAD(i).EstimatedDeathBenefit_Scene1 & "','" & objEBITRAD(i).NonGuaranteedSurrenderValue_Scene1 & "',"
            ' The tax and tax-inclusive premiums are computed once before the loop, so they are
            ' the same in every row.
            sarrdbsql(0) = sarrdbsql(0) & "' " & EbiInput.ModalPremium & "','" & dblServiceTaxFirstYear & "','" & dblServiceTaxSecondYear & "' ,'" & dblModalPremiumWithSerTaxFirstYear & "',"
            sarrdbsql(0) = sarrdbsql(0) & "' " & dblModalPremiumWithSerTaxSecondYear & "','" & objEBITRAD(i).BenefitSummary_TotalMaturityBenefit_Scene1 & "' ,'" & objEBITRAD(i).BenefitSummary_TotalMaturityBenefit_Scene2 & "')"
            objDB.ExecuteNonSql(sarrdbsql)

        Next

    End Sub


    ''' <summary>
    ''' Combo is cleared first. If validation fails, nothing else happens. If a pop-up is due, focus
    ''' moves to the product form's combo instead of generating. Otherwise AB is rebuilt before the
    ''' report is requested, with the wait cursor shown during the work.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        If ValidateInputData() = True Then
            If ShowPopUp() = True Then
                objFrmProduct.ComboShowPopUpFocus()
            Else
                Me.Cursor = Cursors.WaitCursor
                EBI_Generate()
                Call CReport("ASIP")
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

End Class
