' Loads a saved life-stage product application into the form and builds its benefit illustration
' from it. LoadDataonProduct fills the controls from a stored row. EBI_Generate reads those
' controls back into class-level fields, works out a fixed fund charge, clears the LSA table and
' runs the year-by-year projection twice, first at a 6% return and then at 10%. The 6% run's table
' is kept whole. The 10% run adds its own charge and value columns to that table and writes each
' year as one LSA row carrying both yields, which the click handler then reports through
' CReport("LSA"). Edits to the life-assured proof, code and checkbox controls all go through one
' routine that pushes those details to the other products.
Imports System.Data.OleDb
Imports LAProducts.CConnection
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class LifeStageAssure
    Inherits Product

    ''' <summary>
    ''' Copies one application's stored product details into the form controls and into the AppNo,
    ''' MicrCode, PinCode and TotalFPD fields. When no row matches, every control keeps its current
    ''' value. When several rows match, the last row read wins.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim DtReader As OleDbDataReader = Nothing
        Dim Dbcon As New OleDbConnection
        Dim DbCmd As New OleDbCommand
        Dbcon.ConnectionString = ConnectionString
        Dbcon.Open()
        Try
        ' OleDb binds parameters by position, so the single "?" takes the one added parameter
        ' whatever name it is given. A Nothing application number is sent as an empty string.
        DbCmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        DbCmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))
        DbCmd.Connection = Dbcon
        DtReader = DbCmd.ExecuteReader
        While DtReader.Read
            cmbPODPaymentMode.SelectedIndex = GetComboText(DtReader("MODEOFPAYMENT"), cmbPODPaymentMode)
            ' The ECS city combo and its label appear only for the exact mode text "Monthly-ECS".
            ' Any other mode hides them and leaves their selection unchanged.
            If DtReader("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = GetComboText(DtReader("ECSCITY_UI"), cmbPODECSCity)
            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False
            End If
            txtPODModalPremium.Text = DtReader("MODALPREMIUM")

            cmbPODTermofIllustration.SelectedIndex = GetComboText(DtReader("PRODUCTTERM").ToString, cmbPODTermofIllustration)
            cmbPODPortfolioStratergy.SelectedIndex = GetComboText(DtReader("LSRP_PORTFOLIO").ToString, cmbPODPortfolioStratergy)
            txtPODAnnualPremium.Text = DtReader("ANNUALPREMIUM")
            txtPODSumAssured.Text = DtReader("BASEPLANSUMASSURED")
            txtPODTotalFirstPremium.Text = DtReader("TOTAL_FIRST_PREMIUM")
            cmbPODPPT.SelectedIndex = GetComboText(DtReader("COVERCONTINUANCEOPTIONAVAILE").ToString, cmbPODPPT)

            txtFRDGrowth.Text = DtReader("MAXIMISER")
            txtFRDBalance.Text = DtReader("BALANCER")
            txtFRDProtecter.Text = DtReader("PROTECTOR")
            txtFRDPreserver.Text = DtReader("PRESERVER")
            ' Only these three fund columns turn DBNull into 0. The other fund columns are
            ' assigned as read.
            txtFRDMultiplier.Text = IIf(IsDBNull(DtReader("MULTIPLIER")), 0, DtReader("MULTIPLIER"))
            txtFRDRICH.Text = IIf(IsDBNull(DtReader("RICH")), 0, DtReader("RICH"))
            txtFRDFlexiBal.Text = IIf(IsDBNull(DtReader("FLEXIBAL")), 0, DtReader("FLEXIBAL"))
            AppNo = DtReader("APPLICATION_FORM_NO")

            cmbLAAddressProof.SelectedIndex = GetComboText(DtReader("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(DtReader("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(DtReader("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = DtReader("MICR_CODE")
            PinCode = DtReader("PIN_CODE")
            TotalFPD = DtReader("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(DtReader("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)

            ' Each flag is True only when the stored text is exactly "Submitted". Any other value,
            ' including an empty one, gives False.
            IsSignedBI = IIf(DtReader("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(DtReader("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(DtReader("NOM_AP").ToString = "Submitted", True, False)
        End While
        Finally
        ' The reader is closed before the connection, and the reader is skipped when ExecuteReader
        ' never returned one.
        If DtReader IsNot Nothing Then DtReader.Close()
        DbCmd.Dispose()
        Dbcon.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Both text boxes must hold whole numbers, because Integer.Parse throws on text such as
    ''' "1250.50" or on an empty box.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        InsertIntoCombo(StrProductName, Integer.Parse(txtPODTotalFirstPremium.Text), cmbPODPaymentMode.Text, Integer.Parse(txtPODModalPremium.Text))
    End Sub

    ''' <summary>
    ''' Turns the current control values into projection inputs, then fills the LSA table. Scenario
    ''' 1 must run before scenario 0, because the 10% pass copies its columns into the 6% pass's
    ''' table. Each row it inserts also needs dYield(1), which only the 6% pass sets.
    ''' </summary>
    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()
        sName_LSA = FirstName & " " & LastName
        iAge_LSA = Age
        iTerm_LSA = Integer.Parse(cmbPODTermofIllustration.Text)
        ' Val reads only the leading number of the combo text, so text with trailing words still
        ' gives the term number, for example "15 Years" becomes 15.
        iPPT_LSA = Integer.Parse(Val(cmbPODPPT.Text))
        dDeathBenefit_LSA = Integer.Parse(txtPODSumAssured.Text)
        dPremiumAmount_LSA = Integer.Parse(txtPODAnnualPremium.Text)
        ' Each fund share is entered as a whole percentage and stored as a fraction, for example
        ' 40 becomes 0.4.
        dMaxPercent_LSA = Integer.Parse(txtFRDGrowth.Text) / 100
        dBalPercent_LSA = Integer.Parse(txtFRDBalance.Text) / 100
        dProPercent_LSA = Integer.Parse(txtFRDProtecter.Text) / 100
        dPrePercent_LSA = Integer.Parse(txtFRDPreserver.Text) / 100
        dMultPercent_LFTS = Integer.Parse(txtFRDMultiplier.Text) / 100
        dRichPercent_LFTS = Integer.Parse(txtFRDRICH.Text) / 100
        dFBalPercent_LFTS = Integer.Parse(txtFRDFlexiBal.Text) / 100
        bIsLifeTime_LSA = False
        ' The comparison ignores case. Any gender text other than "MALE" is coded as 2.
        If Gender.toupper = "MALE" Then iGender_LSA = 1 Else iGender_LSA = 2
        lifecyclemode = cmbPODPortfolioStratergy.Text.Trim()
        frequencymode = cmbPODPaymentMode.Text.Trim()

        ' Weights each fund share by a rate for its group. For example, 60% Maximiser and 40%
        ' Balancer gives 0.6 × 0.015 + 0.4 × 0.01 = 0.013, before IncludingSTandCess adjusts it.
        dFixedFMC = (dMaxPercent_LSA + dMultPercent_LFTS + dRichPercent_LFTS) * 0.015 + (dBalPercent_LSA + dFBalPercent_LFTS) * 0.01 + (dProPercent_LSA * 0.0075) + (dPrePercent_LSA * 0.0075)
        dFixedFMC = IncludingSTandCess(dFixedFMC)

        ReDim dTempEBI_LSA(iTerm_LSA, 25)
        ReDim dEBIof10_LSA(iTerm_LSA, 30)

        ' Removes the previous illustration so the LSA table holds only the rows of this run.
        strSQL(0) = "Delete * from LSA"
        objDB.ExecuteNonSql(strSQL)

        EBI_Generate_Scenario_LSA(1)
        EBI_Generate_Scenario_LSA(0)
    End Sub
    ''' <summary>
    ''' Projects one return scenario year by year into dTempEBI_LSA and stores the scenario's yield
    ''' in dYield. Scenario 0 uses a 10% gross return and any other value uses 6%. Row i-1 holds
    ''' policy year i.
    ''' </summary>
    Public Sub EBI_Generate_Scenario_LSA(ByRef iScenario_LSA As Short)
        Dim iCounter As Short
        Dim objEBIParams As New EBIParameters
        Dim dPremAllocCharge_LSA As Double
        Dim dMortalityCharge_LSA As Double
        Dim dServiceTax_LSA As Double
        Dim dInvReturn_LSA As Double
        Dim dRoP_LSA As Double
        Dim dPremAfterCharges_LSA As Double
        Dim dGAF_LSA As Double
        Dim dReductionYield_LSA As Double
        Dim DROP As Double

        Dim decFMCSum_LSA As Double
        ' A fresh array is created on each call. The 6% pass hands its array to dEBIof10_LSA by
        ' reference, so this keeps the 10% pass from overwriting that table.
        dTempEBI_LSA = New Double(iTerm_LSA, 24) {}
        dInitialDeathBenefit_LSA = dDeathBenefit_LSA
        dInitialPremiumAmount_LSA = dPremiumAmount_LSA
        sProductCode = strProductCode
        Dim dServTaxCess_LSA As Double
        ' This fixed amount is charged every year from year 2 onwards, after it passes through
        ' IncludingSTandCess.
        dServTaxCess_LSA = IncludingSTandCess(720)
        Dim dReturn As Double
        If iScenario_LSA = 0 Then dReturn = 0.1 Else dReturn = 0.06
        ReDim dIRR(iTerm_LSA)

        For iCounter = 1 To iTerm_LSA
            dTempEBI_LSA(iCounter - 1, 0) = iCounter
            ' Gives the attained age. An entry age of 30 gives 30 in year 1 and 34 in year 5.
            dTempEBI_LSA(iCounter - 1, 1) = iCounter + iAge_LSA - 1
            ' Premiums stop after the paying term. With PPT 10 and term 20, years 11 to 20 show a
            ' premium of 0, but the charges still apply.
            If iCounter > iPPT_LSA Then
                dPremiumAmount_LSA = 0
            Else
                dPremiumAmount_LSA = dInitialPremiumAmount_LSA
            End If
            dTempEBI_LSA(iCounter - 1, 2) = dPremiumAmount_LSA
            ' Year 1 shows no charges and no fund value. Every charge column and the invested
            ' amount start in year 2.
            If iCounter = 1 Then
                dTempEBI_LSA(iCounter - 1, 3) = "0"
            Else
                dPremAllocCharge_LSA = objEBIParams.getPremiumAllocationChargesLSA(dPremiumAmount_LSA, iCounter)
                dPremAllocCharge_LSA = IncludingSTandCess(dPremAllocCharge_LSA)
                dTempEBI_LSA(iCounter - 1, 3) = dPremAllocCharge_LSA
            End If
            If iCounter = 1 Then
                dTempEBI_LSA(iCounter - 1, 4) = "0"
            Else
                dTempEBI_LSA(iCounter - 1, 4) = dPremiumAmount_LSA - dPremAllocCharge_LSA
            End If
            If iCounter = 1 Then
                dTempEBI_LSA(iCounter - 1, 5) = "0"
            Else
                dTempEBI_LSA(iCounter - 1, 5) = dServTaxCess_LSA
            End If
            If iCounter = 1 Then
                dTempEBI_LSA(iCounter - 1, 6) = "0"
            Else
                dMortalityCharge_LSA = objEBIParams.getMortalityChargesForLSA(dDeathBenefit_LSA, iCounter + iAge_LSA - 1, Gender)
                dMortalityCharge_LSA = IncludingSTandCess(dMortalityCharge_LSA)
                dTempEBI_LSA(iCounter - 1, 6) = dMortalityCharge_LSA
            End If
            If iCounter = 1 Then
                dTempEBI_LSA(iCounter - 1, 9) = "0"
            Else
                ' Column 9 is the amount invested after all charges. dPremAfterCharges_LSA leaves
                ' out the mortality charge and feeds the separate column 18 chain.
                dInvReturn_LSA = dPremiumAmount_LSA - dPremAllocCharge_LSA - dServTaxCess_LSA - dMortalityCharge_LSA
                dPremAfterCharges_LSA = dPremiumAmount_LSA - dPremAllocCharge_LSA - dServTaxCess_LSA
                dTempEBI_LSA(iCounter - 1, 9) = dInvReturn_LSA
            End If

            ' dGAF_LSA starts at 0 and is set only in the final year, so the factor is added to
            ' the fund value once, at maturity. The second argument is True when the paying term
            ' is shorter than the policy term.
            If iCounter = iTerm_LSA Then
                dGAF_LSA = objEBIParams.getGAFactorLSA(iTerm_LSA, IIf(iPPT_LSA <> iTerm_LSA, True, False)) * dInitialPremiumAmount_LSA
            End If

            ' The fixed strategy uses one fund charge for every year. The lifecycle strategy looks
            ' up an age-based charge for all but the last three years.
            If lifecyclemode = "Fixed Portfolio Strategy" Then
                dReductionYield_LSA = (1 + dReturn) * (1 - dFixedFMC)
            ElseIf iCounter <= iTerm_LSA - 3 Then
                LifeCyclebasedFMC_LSA = objEBIParams.getFMCLSA(iAge_LSA + iCounter - 1, EBIParameters.FMCType.FMC_Value)
                LifeCyclebasedFMC_LSA = IncludingSTandCess(LifeCyclebasedFMC_LSA)
                PercentOne = objEBIParams.getFMCLSA(iAge_LSA + iCounter - 1, EBIParameters.FMCType.Multiplier)
                PercentTwo = objEBIParams.getFMCLSA(iAge_LSA + iCounter - 1, EBIParameters.FMCType.Protector)
                dReductionYield_LSA = (1 + dReturn) * (1 - LifeCyclebasedFMC_LSA)
            Else
                ' The last three years use lookup columns 1, 2 and 3. For a term of 20 and entry
                ' age 30, year 18 reuses the PercentOne set in year 17 (age 46), year 19 uses age
                ' 47 and year 20 uses age 48.
                Select Case iTerm_LSA - iCounter
                    Case 2
                        LifeCyclebasedFMCLast3_LSA = objEBIParams.getValueLookUp("LSRP_LifeCycleBasedFMC", 1, PercentOne)
                    Case 1
                        PercentOne = objEBIParams.getFMCLSA(iAge_LSA + iCounter - 2, EBIParameters.FMCType.Multiplier)
                        LifeCyclebasedFMCLast3_LSA = objEBIParams.getValueLookUp("LSRP_LifeCycleBasedFMC", 2, PercentOne)
                    Case 0
                        PercentOne = objEBIParams.getFMCLSA(iAge_LSA + iCounter - 2, EBIParameters.FMCType.Multiplier)
                        LifeCyclebasedFMCLast3_LSA = objEBIParams.getValueLookUp("LSRP_LifeCycleBasedFMC", 3, PercentOne)
                End Select
                LifeCyclebasedFMCLast3_LSA = IncludingSTandCess(LifeCyclebasedFMCLast3_LSA)
                dReductionYield_LSA = (1 + dReturn) * (1 - LifeCyclebasedFMCLast3_LSA)
                ' Saving the last-three-years rate here lets the charge line further down use the
                ' same rate as this year's growth.
                LifeCyclebasedFMC_LSA = LifeCyclebasedFMCLast3_LSA
            End If


            If iCounter = 1 Then
                dRoP_LSA = 0
            Else
                ' Fund value = (last year's fund + this year's invested amount) × (1 + return) ×
                ' (1 − charge rate), plus GAF in the final year. For example, (1000 + 500) × 1.06
                ' × 0.987 = 1569.33.
                dRoP_LSA = (dTempEBI_LSA(iCounter - 1 - 1, 10) + dTempEBI_LSA(iCounter - 1, 9)) * (dReductionYield_LSA) + dGAF_LSA
                DROP = (dTempEBI_LSA(iCounter - 1 - 1, 18) + dPremAfterCharges_LSA) * (dReductionYield_LSA) + dGAF_LSA
            End If
            dTempEBI_LSA(iCounter - 1, 10) = dRoP_LSA
            dTempEBI_LSA(iCounter - 1, 18) = DROP
            If iCounter = 1 Then
                dTempEBI_LSA(iCounter - 1, 7) = "0"
            Else
                If lifecyclemode = "Fixed Portfolio Strategy" Then
                    ' Applies the same charge rate to the grown balance, giving this year's charge
                    ' deducted through the fund.
                    dServiceTax_LSA = (dInvReturn_LSA + dTempEBI_LSA(iCounter - 2, 10)) * (1 + dReturn) * (dFixedFMC)
                Else
                    dServiceTax_LSA = (dInvReturn_LSA + dTempEBI_LSA(iCounter - 2, 10)) * (1 + dReturn) * (LifeCyclebasedFMC_LSA)
                End If
                dTempEBI_LSA(iCounter - 1, 7) = dServiceTax_LSA
            End If
            If iCounter = 1 Then
                dTempEBI_LSA(iCounter - 1, 8) = "0"
            Else
                ' Column 8 totals all four charges deducted in the year.
                dTempEBI_LSA(iCounter - 1, 8) = dPremAllocCharge_LSA + dServTaxCess_LSA + dMortalityCharge_LSA + dServiceTax_LSA
            End If
            dTempEBI_LSA(iCounter - 1, 11) = dGAF_LSA
            dTempEBI_LSA(iCounter - 1, 12) = dRoP_LSA
            ' In year 1, for entry ages under 7, the death benefit is the fund value alone. From
            ' age 7 it is the larger of the fund value and the sum assured. From year 2 it is the
            ' fund value plus the sum assured.
            If iCounter = 1 Then
                If iAge_LSA < 7 Then
                    dTempEBI_LSA(iCounter - 1, 13) = dRoP_LSA
                Else
                    If dRoP_LSA > dInitialDeathBenefit_LSA Then
                        dTempEBI_LSA(iCounter - 1, 13) = dRoP_LSA
                    Else
                        dTempEBI_LSA(iCounter - 1, 13) = dInitialDeathBenefit_LSA
                    End If
                End If
            Else
                dTempEBI_LSA(iCounter - 1, 13) = dRoP_LSA + dInitialDeathBenefit_LSA
            End If
            If iCounter = 1 Then
                decFMCSum_LSA = 0
                decFMCSum_LSA = DROP
            Else
                decFMCSum_LSA = decFMCSum_LSA + DROP
            End If
            ' Builds the cash-flow series for IRR: each year's premium as an outflow, with zeros
            ' after the paying term.
            dIRR(iCounter - 1) = -1 * dPremiumAmount_LSA
        Next

        ' Replaces the loop's last values with the rates at entry age, which the lifecycle rows
        ' write as the first and third fund shares.
        PercentOne = objEBIParams.getFMCLSA(iAge_LSA, EBIParameters.FMCType.Multiplier)
        PercentTwo = objEBIParams.getFMCLSA(iAge_LSA, EBIParameters.FMCType.Protector)

        ' The final column-18 value is the one inflow at maturity. The yield is the IRR of that
        ' series as a percentage.
        dIRR(iTerm_LSA) = DROP
        dYield(iScenario_LSA) = IRR(dIRR) * 100
        ' Resets the shared inputs so the next scenario starts from the original premium and sum
        ' assured.
        dDeathBenefit_LSA = dInitialDeathBenefit_LSA
        dPremiumAmount_LSA = dInitialPremiumAmount_LSA
        If iScenario_LSA = 1 Then
            ' The 6% pass keeps its whole table. Columns 14 to 22 are then filled by the 10% pass.
            dEBIof10_LSA = dTempEBI_LSA
        Else
            For iCounter = 0 To iTerm_LSA - 1
                dEBIof10_LSA(iCounter, 14) = dTempEBI_LSA(iCounter, 5) 'SERVICE TAX
                dEBIof10_LSA(iCounter, 15) = dTempEBI_LSA(iCounter, 6) 'MORTALITY CHARGE
                dEBIof10_LSA(iCounter, 16) = dTempEBI_LSA(iCounter, 7) 'SERVICE TAX FROM FMC
                dEBIof10_LSA(iCounter, 17) = dTempEBI_LSA(iCounter, 8) 'TOTAL POLICY CHARGES
                dEBIof10_LSA(iCounter, 18) = dTempEBI_LSA(iCounter, 9) 'INVESTMENT RETURN
                dEBIof10_LSA(iCounter, 19) = dTempEBI_LSA(iCounter, 10) 'RETURN ON INVESTMENT
                dEBIof10_LSA(iCounter, 20) = dTempEBI_LSA(iCounter, 11) 'GAF
                dEBIof10_LSA(iCounter, 21) = dTempEBI_LSA(iCounter, 12) 'ROP GUARANTEED
                ' Column 22 carries the 10% pass's death benefit from column 13.
                dEBIof10_LSA(iCounter, 22) = dTempEBI_LSA(iCounter, 13)
                strSQL(0) = ""
                strSQL(0) = "Insert into LSA"
                ' Each year becomes one LSA row holding both yields, both scenarios' columns and
                ' the fund split. Single quotes in entered text are doubled so they stay inside
                ' the SQL literals.
                strSQL(0) = strSQL(0) + " values('" & dEBIof10_LSA(iCounter, 0) & "','" & dEBIof10_LSA(iCounter, 1) & "','" & Age & "','" & Replace(cmbPODPortfolioStratergy.Text, "'", "''") & "','" & Replace(FirstName, "'", "''") & _
                         " " & Replace(LastName, "'", "''") & "',"
                strSQL(0) = strSQL(0) + " '" & (dDeathBenefit_LSA) & "','" & Replace(cmbPODPaymentMode.Text, "'", "''") & "','" & iPPT_LSA & "','" & iTerm_LSA & "','" & _
                IIf(lifecyclemode = "Fixed Portfolio Strategy", dMaxPercent_LSA * 100, PercentOne * 100) & "',"
                strSQL(0) = strSQL(0) + " '" & dBalPercent_LSA * 100 & "','" & IIf(lifecyclemode = "Fixed Portfolio Strategy", dProPercent_LSA * 100, PercentTwo * 100) & "','" & dPrePercent_LSA * 100 & "','" & dYield(1) & "',"
                strSQL(0) = strSQL(0) + " '" & dYield(0) & "','" & dTempEBI_LSA(iCounter, 2) & "','" & dEBIof10_LSA(iCounter, 3) & "','" & dEBIof10_LSA(iCounter, 4) & "','" & dEBIof10_LSA(iCounter, 5) & "',"
                strSQL(0) = strSQL(0) + " '" & dEBIof10_LSA(iCounter, 6) & "','" & dEBIof10_LSA(iCounter, 7) & "','" & dEBIof10_LSA(iCounter, 8) & "','" & dEBIof10_LSA(iCounter, 12) & "','" & dEBIof10_LSA(iCounter, 13) & "',"
                strSQL(0) = strSQL(0) + " '" & dEBIof10_LSA(iCounter, 9) & "','" & dEBIof10_LSA(iCounter, 10) & "','" & dEBIof10_LSA(iCounter, 11) & "','" & dEBIof10_LSA(iCounter, 16) & "',"
                strSQL(0) = strSQL(0) + " '" & dEBIof10_LSA(iCounter, 17) & "','" & dEBIof10_LSA(iCounter, 21) & "','" & dEBIof10_LSA(iCounter, 22) & "','" & dEBIof10_LSA(iCounter, 18) & "','" & dEBIof10_LSA(iCounter, 19) & "','" & dEBIof10_LSA(iCounter, 20) & "',"
                strSQL(0) = strSQL(0) + " '" & dFBalPercent_LFTS * 100 & "','" & dMultPercent_LFTS * 100 & "','" & dRichPercent_LFTS * 100 & "')"
                objDB.ExecuteNonSql(strSQL)
            Next
        End If
    End Sub
    Private Sub btnGenerateEBI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' Combo is cleared before generating. When ShowPopUp returns True, focus moves to the
        ' combo pop-up and no illustration is generated.
        Combo = False
        If ValidateInputData() Then
            If ShowPopUp() Then
                objFrmProduct.ComboShowPopUpFocus()
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            CReport("LSA")
            Me.Cursor = Cursors.Default
        End If
    End Sub
#Region "LA Controls are changed"

    ''' <summary>
    ''' Every life-assured control below routes here. SetLADetails runs first, and then the form's
    ''' update call pushes the details to the other products.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub

#End Region

End Class
