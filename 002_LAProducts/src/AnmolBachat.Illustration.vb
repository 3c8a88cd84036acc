' Builds a year-by-year benefit illustration for this product from the values entered on the form
' and shows it as a report. Clicking the generate button validates input, then EBI_Generate fills
' EbiInput from the controls and runs TRADCalculation.generateEBITRAD. The results are written,
' one row per policy year, into the AB table through objDB, and CReport("AB") then renders that
' table. The two top-up helpers read per-year amounts from the frmtopup_PINSUP form when it
' exists.
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class AnmolBachat
    Inherits Product

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Order matters: EbiInput is fully populated before generateEBITRAD runs, and table AB is
    ''' emptied before the insert loop, so the report only ever sees rows from this run.
    ''' </summary>
    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()
        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        EbiInput.PremiumAmount = Double.Parse(txtPODAnnualPremium.Text)
        EbiInput.DeathBenefit = Double.Parse(txtPODSumAssured.Text)
        EbiInput.Age = Age
        EbiInput.Term = Int32.Parse(cmbTerm.Text)

        EbiInput.SAOption = saMultFactor
        ' A "Single Premium" choice, in any letter case, maps to a payment term of 1. Otherwise
        ' the combo text itself is converted, so "10" becomes 10.
        EbiInput.PremiumPaymentTerm = Convert.ToInt32(IIf(cmbPPT.Text.ToUpper = "SINGLE PREMIUM", 1, cmbPPT.Text))
        EbiInput.ModalPremium = Double.Parse(txtPODModalPremium.Text)
        EbiInput.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text
        EbiInput.AnnualPremium = Convert.ToDouble(txtPODAnnualPremium.Text)
        EbiInput.SumAssured = Double.Parse(txtPODSumAssured.Text)

        EbiInput.PremiumPaymentFrequency = CShort(iPremFrequency)
        'For Pink Slip mails requirement (SalesChannel)
        EbiInput.SalesChannel = cmbSalesChannel.Text
        ' Any gender other than "MALE", including an empty value, gets GenderID 2 and "Ms.". The
        ' title is prefixed to EbiInput.FirstName, so the name column is stored as, say, "Mr.Ravi
        ' Kumar".
        Select Case UCase(Gender)
            Case "MALE"
                EbiInput.GenderID = 1
                EbiInput.FirstName = ("Mr." & FirstName)
            Case Else
                EbiInput.GenderID = 2
                EbiInput.FirstName = ("Ms." & FirstName)
        End Select
        EbiInput.Gender = Gender
        Dim ServiceTax As Double = 0
        Dim ServiceTaxYr2 As Double = 0
        Dim ModalPremYr2 As Double = 0
        Dim ModalPremYr1 As Double = 0
        If NoServiceTax = True Then
            ServiceTax = 0
            ServiceTaxYr2 = 0
        Else
            ' Convert.ToInt64 needs the modal premium text to be a whole number. Both years' tax
            ' is computed on that figure, and with NoServiceTax set both taxes stay 0.
            ServiceTax = Product.GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text))
            ServiceTaxYr2 = Product.GetServiceTax_Trad_Year2(Convert.ToInt64(txtPODModalPremium.Text))
        End If
        ' Premium including tax for years 1 and 2. For example, a modal premium of 10000 with a
        ' year-1 tax of 300 gives 10300.
        ModalPremYr1 = Convert.ToInt64(txtPODModalPremium.Text) + ServiceTax
        ModalPremYr2 = Convert.ToInt64(txtPODModalPremium.Text) + ServiceTaxYr2

        ' Clears last run's rows so CReport("AB") reads only the current illustration.
        sarrdbsql(0) = "Delete * from AB"
        objDB.ExecuteNonSql(sarrdbsql)


        Dim TradObjNew As TRADCalculation
        Dim TradEbiOutputNew() As TraditionalOutputParameters
        TradObjNew = New TRADCalculation
        ReDim TradEbiOutputNew(EbiInput.Term - 1)
        ' The array that is used is the one returned here. The loop reads indices 0 to Term-1, so
        ' it must hold at least Term entries.
        TradEbiOutputNew = TradObjNew.generateEBITRAD("AB", EbiInput)
        Dim policyNumber As String = CmbPPo.Text
        ' One row per policy year. The attained-age column is Age + i, so entry age 30 gives 34 in
        ' the fifth row.
        For i As Integer = 0 To (EbiInput.Term - 1)
            'Insert the data in the database
            sarrdbsql(0) = ""

            sarrdbsql(0) = "Insert into AB"

            ' No column list is given, so the values must stay in the exact column order of table
            ' AB. Single quotes in names are doubled to keep the SQL literal intact.
            sarrdbsql(0) = _
                sarrdbsql(0) & " values('" & TradEbiOutputNew(i).policyYear & "','" & _
                                   Replace(EbiInput.FirstName, "'", "''") & " " & _
                                   Replace(EbiInput.LastName, "'", "''") & "','" & _
                                    Age & "','" & (Age + i) & "',"

            sarrdbsql(0) = _
                     sarrdbsql(0) & " '" & EbiInput.Term & "','" & _
                     EbiInput.Gender & "','" & _
                     EbiInput.AnnualPremium & "','" & _
                     EbiInput.PremiumPaymentFrequencyDesc & "',"

            sarrdbsql(0) = _
              sarrdbsql(0) & " '" & _
              EbiInput.SumAssured & "','" & _
              EbiInput.PremiumPaymentTerm & "','" & _
              strProductCode & "','" & _
              StrProductName & "',"
            'For Pink Slip mails requirement
            sarrdbsql(0) = sarrdbsql(0) & "'" & Replace(cmbSalesChannel.Text, "'", "''") & "',"

            ' These summary figures always come from the final year's output and are repeated
            ' unchanged on every row.
            sarrdbsql(0) = _
               sarrdbsql(0) & " '" & _
               TradEbiOutputNew(EbiInput.Term - 1).BenefitSummary_TotalGuaranteedCashBenefit_Scene2 & "',' " & _
               TradEbiOutputNew(EbiInput.Term - 1).GuaranteedMaturityBenefit & "',"

            sarrdbsql(0) = _
                sarrdbsql(0) & " '" & _
                TradEbiOutputNew(EbiInput.Term - 1).BenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene2 & "','" & _
                 TradEbiOutputNew(EbiInput.Term - 1).BenefitSummary_TerminalBonus_Scene2 & "','" & _
                  TradEbiOutputNew(EbiInput.Term - 1).BenefitSummary_TerminalBonus_Scene1 & "','" & _
                  TradEbiOutputNew(EbiInput.Term - 1).BenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene1 & "','" & _
                  TradEbiOutputNew(EbiInput.Term - 1).BenefitSummary_TotalGuaranteedCashBenefit_Scene1 & "','" & _
                  TradEbiOutputNew(i).AnnualPremium & "',"

            sarrdbsql(0) = _
               sarrdbsql(0) & " '" & TradEbiOutputNew(i).GuaranteedMaturityBenefit & "','" & _
               TradEbiOutputNew(i).GuaranteedCashBenefit & "','" & _
               TradEbiOutputNew(i).GuaranteedSurrenderValue & "','" & _
               TradEbiOutputNew(i).EstimatedAccumulatedReversionaryBonus_Scene2 & "','" & _
               TradEbiOutputNew(i).EstimatedTerminalBonus_Scene2 & "','" & _
               TradEbiOutputNew(i).EstimatedDeathBenefit_Scene2 & "','" & _
               TradEbiOutputNew(i).NonGuaranteedSurrenderValue_Scene2 & "',"


            sarrdbsql(0) = _
                sarrdbsql(0) & "'" & _
                TradEbiOutputNew(i).EstimatedAccumulatedReversionaryBonus_Scene1 & "','" & _
                TradEbiOutputNew(i).EstimatedTerminalBonus_Scene1 & "','" & _
                TradEbiOutputNew(i).EstimatedDeathBenefit_Scene1 & "','" & _
                TradEbiOutputNew(i).NonGuaranteedSurrenderValue_Scene1 & "',"


            ' The modal premium, tax and yearly totals are the same on every row. They are
            ' computed once above the loop.
            sarrdbsql(0) = _
                sarrdbsql(0) & "' " & _
                EbiInput.ModalPremium & "','" & _
                ServiceTax & "','" & _
                ServiceTaxYr2 & "' ,'" & _
                ModalPremYr1 & "',"

            sarrdbsql(0) = _
             sarrdbsql(0) & "' " & _
             ModalPremYr2 & "','" & _
             TradEbiOutputNew(i).BenefitSummary_TotalMaturityBenefit_Scene1 & "' ,'" & _
              TradEbiOutputNew(i).BenefitSummary_TotalMaturityBenefit_Scene2 & "')"

            ' Each year's statement is executed separately, so a failure partway leaves earlier
            ' years' rows in AB.
            objDB.ExecuteNonSql(sarrdbsql)
        Next
    End Sub

    ''' <summary>
    ''' Validation failure does nothing. If ShowPopUp returns True, focus moves to the combo popup
    ''' and generation is skipped.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        If ValidateInputData() = True Then
            If ShowPopUp() = True Then
                objFrmProduct.ComboShowPopUpFocus()
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            ' The report reads the AB rows just written, so it must follow EBI_Generate.
            CReport("AB")
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' With no top-up form, the result is 0. The key is built from the year, so year 3 reads
    ''' "TopUpAmount3". If that key is missing, the function returns the Double default of 0.
    ''' </summary>
    Private Function TheTopUpAmount(ByVal YearNo As Integer) As Double
        If IsNothing(frmtopup_PINSUP) Then
            TheTopUpAmount = 0
        ElseIf Not IsNothing(frmtopup_PINSUP.GetDesiredData.Item("TopUpAmount" & YearNo)) Then
            TheTopUpAmount = Double.Parse(frmtopup_PINSUP.GetDesiredData.Item("TopUpAmount" & YearNo))
        End If

    End Function
    ''' <summary>
    ''' Same lookup as TheTopUpAmount, using keys such as "TopUpSumAssured3", and it also falls back
    ''' to 0.
    ''' </summary>
    Private Function TheTopUpSumAssured(ByVal YearNo As Integer) As Double
        If IsNothing(frmtopup_PINSUP) Then
            TheTopUpSumAssured = 0
        ElseIf Not IsNothing(frmtopup_PINSUP.GetDesiredData.Item("TopUpSumAssured" & YearNo)) Then
            TheTopUpSumAssured = Double.Parse(frmtopup_PINSUP.GetDesiredData.Item("TopUpSumAssured" & YearNo))
        End If

    End Function
End Class
