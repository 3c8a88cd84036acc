' Builds the year-by-year benefit illustration for a single-premium pension plan, and copies
' application and product details into a DataSet. EBI_Generate_Scenario_LLSP runs once per growth
' scenario. Scenario 0 fills a table that is kept in dEBIof10_LLSP. Scenario 1 then copies its own
' fund, surrender and death values into that table and writes each policy year as a row of the
' LLSP database table, so it relies on scenario 0 having run first. Top-ups come from
' TheTopUpAmount, and the button handler validates input before generating and printing the
' report.
Partial Public Class LifeLinkSuperPension
    Inherits Product

    ' Inputs

#Region "Generate Scenario LLSP"
    ''' <summary>
    ''' Column layout of each row (index = year - 1): 0 year, 1 age, 2 premium, 3 death benefit, 4
    ''' initial charges, 6 admin charge, 8 rounded charges, 10 top-up, 14 rounded fund value, 15
    ''' surrender value, 16 death cash value, 17 unrounded fund value, 26 amount allocated, 27 and
    ''' 29 the scenario-1 fund charge and total charges, 28 and 30 the same for scenario 0. htEBI
    ''' keeps years 1 to 5 under keys such as AAI3 or RGFFV5 for RGFFV_Last.
    ''' </summary>
    Private Sub EBI_Generate_Scenario_LLSP(ByVal iScenario As Integer)
        Dim dTemp, dSBreak, dFBreak As Double
        Dim i As Integer
        Dim dAnnuity, dRGFFV, dRGFFMC, dFixedFV, dFixedFMC, dPrevRGFFV, dPrevFixedFV As Double
        Dim dInvestmentManagmentCharges, dPolAdmin, dOtherCharges, dInitialCharges, dTotalCharges, dFundMgmtCharges2 As Double
        Dim dSurrenderValue, dCashValueOnDeath As Double
        Dim obj As New EBIParameters
        Dim dAgentCom As Double
        dRGFFMC = 0 : dFixedFMC = 0 : dRGFFV = 0 : dFixedFV = 0 : dFundMgmtCharges2 = 0
        dAgentCom = 0 : dPrevRGFFV = 0 : dPrevFixedFV = 0 : dInvestmentManagmentCharges = 0
        Dim htEBI As New Hashtable()
        Dim htTemp As New Hashtable

        ' ReDim without Preserve allocates a fresh array on each call, so the table already kept
        ' in dEBIof10_LLSP is not cleared here; rows run 0 to iTerm_LLSP and columns 0 to 30.
        ReDim dTempEBI_LLSP(iTerm_LLSP, 30)
        sProductCode = obj.getValueForString("LLSP_ProductCode")
        ' dIRR holds iTerm_LLSP + 1 cash flows: one outflow per year, then the final fund value at
        ' index iTerm_LLSP.
        ReDim dIRR(iTerm_LLSP)

        For i = 1 To iTerm_LLSP
            dTempEBI_LLSP(i - 1, 0) = i
            ' Attained age for the year: entry age 40 gives 40 in year 1 and 49 in year 10.
            dTempEBI_LLSP(i - 1, 1) = i + iage_LLSP - 1

            'only the first year you will pay the premium along with interest amount
            If (i = 1) Then
                dFBreak = dPremiumAmount_LLSP
            Else
                dFBreak = 0
            End If

            dTempEBI_LLSP(i - 1, 2) = dFBreak
            dTempEBI_LLSP(i - 1, 3) = dDeathBenefit_LLSP
            Dim dTopUpAmount As Double = TheTopUpAmount(i)
            dTempEBI_LLSP(i - 1, 10) = dTopUpAmount

            dInitialCharges = obj.getInitialChargesLLSP(dFBreak, i)
            ' Top-ups carry a flat 1% initial charge on top of the premium charge, before service
            ' tax and cess are added; a 10,000 top-up adds 100.
            dInitialCharges += dTopUpAmount * 0.01
            dInitialCharges = IncludingSTandCess(dInitialCharges)
            dTempEBI_LLSP(i - 1, 4) = dInitialCharges
            ' Amount allocated to the fund is premium plus top-up less initial charges, e.g.
            ' 100,000 + 0 - 2,000 = 98,000.
            dTempEBI_LLSP(i - 1, 26) = (Double.Parse(dTempEBI_LLSP(i - 1, 2)) + dTopUpAmount - Double.Parse(dTempEBI_LLSP(i - 1, 4))).ToString

            ' Only years 1 to 5 are kept in htEBI, because the chkFRDRGF branch below runs for
            ' those years only.
            If (i <= 5) Then htEBI("AAI" & i) = dTempEBI_LLSP(i - 1, 26)

            dPolAdmin = obj.getFixedChargesLLSP(i)
            dPolAdmin = IncludingSTandCess(dPolAdmin)
            dTempEBI_LLSP(i - 1, 6) = dPolAdmin

            If (i <= 5) Then htEBI("Polad" & i) = dTempEBI_LLSP(i - 1, 6)

            dSurrenderValue = obj.getSurrenderValueLLSP(dSBreak, i)

            'here Other charges are nil, because we have not considered in UL & WL
            dOtherCharges = 0

            If (i <= 5) Then htEBI("Other" & i) = 0

            dTotalCharges = dInitialCharges + dOtherCharges + dPolAdmin
            ' Column 8 holds charges without fund management; the chkFRDRGF branch later adds its
            ' fund charges to dTotalCharges but does not rewrite this column.
            dTempEBI_LLSP(i - 1, 8) = Math.Round(dTotalCharges)

            Dim dFundValueBeforeCharges As Double
            dFundValueBeforeCharges = dFBreak - dInitialCharges
            Dim dFund_Mgmt_Charges As Double

            ' The allocation text boxes are summed into four groups and passed with four charge
            ' rates for the scenario, in index order 0, 2, 1, 3; the result is then used as a
            ' percentage (divided by 100). Double.Parse throws if any box is empty or not numeric.
            dFund_Mgmt_Charges = sumProduct(Double.Parse(txtFRDGrowth.Text) + Double.Parse(txtFRDMultiplier.Text) + Double.Parse(txtFRDRICH.Text), _
                                                Double.Parse(txtFRDBalance.Text) + Double.Parse(txtFRDFlexiBal.Text), Double.Parse(txtFRDProtecter.Text), _
                                                Double.Parse(txtFRDPreserver.Text), obj.getInvestmentManagmentChargesLLSP(iScenario, 0), _
                                                obj.getInvestmentManagmentChargesLLSP(iScenario, 2), obj.getInvestmentManagmentChargesLLSP(iScenario, 1), _
                                                obj.getInvestmentManagmentChargesLLSP(iScenario, 3))

            dFund_Mgmt_Charges = IncludingSTandCess(dFund_Mgmt_Charges)

            ' For years 1 to 5 with chkFRDRGF ticked, charges come from RGFFMC_FV and
            ' FIXED_FMC_FV, which take the previous year's values carried in dPrevRGFFV and
            ' dPrevFixedFV. Scenario 0 fills columns 28 and 30; any other scenario fills 27 and
            ' 29.
            If (chkFRDRGF.Checked = True And i <= 5) Then ' RGF Start

                dRGFFMC = RGFFMC_FV(FMCorFV.FMC, i, dPrevRGFFV, dPrevFixedFV, dTempEBI_LLSP(i - 1, 26), dPolAdmin, 0, iScenario)
                If (i <= 5) Then htEBI("RGFFMC" & i) = dRGFFMC

                dFixedFMC = FIXED_FMC_FV(FMCorFV.FMC, dFund_Mgmt_Charges / 100, i, dPrevRGFFV, dPrevFixedFV, dTempEBI_LLSP(i - 1, 26), dPolAdmin, dOtherCharges, iScenario, 0)
                If (i <= 5) Then htEBI("FixedFMC" & i) = dFixedFMC

                If (iScenario = 0) Then
                    dTempEBI_LLSP(i - 1, 28) = dRGFFMC + dFixedFMC
                    dTempEBI_LLSP(i - 1, 30) = dInitialCharges + dTempEBI_LLSP(i - 1, 6) + (dRGFFMC + dFixedFMC)
                Else
                    dTempEBI_LLSP(i - 1, 27) = dRGFFMC + dFixedFMC
                    dTempEBI_LLSP(i - 1, 29) = dInitialCharges + dTempEBI_LLSP(i - 1, 6) + (dRGFFMC + dFixedFMC)

                End If
                dTotalCharges = dInitialCharges + dOtherCharges + dPolAdmin + (dRGFFMC + dFixedFMC)  ' RGF End
            Else
                ' Otherwise the fund charge is the opening fund (last year's rounded column 14,
                ' none in year 1) plus this year's allocation less the admin charge, times the
                ' rate, grown by 10% in scenario 0 and 6% in scenario 1. E.g. 100,000 + 98,000 -
                ' 500 = 197,500 at 1% gives 1,975 x 1.1 = 2,172.5.
                If (iScenario = 0) Then

                    If (i = 1) Then
                        dTempEBI_LLSP(i - 1, 28) = (dTempEBI_LLSP(i - 1, 26) - dTempEBI_LLSP(i - 1, 6)) * dFund_Mgmt_Charges / 100 * 1.1
                    Else
                        ' Reading column 14 of the previous row carries the rounded fund value,
                        ' not the unrounded column 17, into the next year.
                        dTempEBI_LLSP(i - 1, 28) = (dTempEBI_LLSP(i - 1 - 1, 14) + dTempEBI_LLSP(i - 1, 26) - dTempEBI_LLSP(i - 1, 6)) * dFund_Mgmt_Charges / 100 * 1.1
                    End If
                    dTempEBI_LLSP(i - 1, 30) = dInitialCharges + dTempEBI_LLSP(i - 1, 6) + dTempEBI_LLSP(i - 1, 28)
                ElseIf (iScenario = 1) Then

                    If (i = 1) Then
                        dTempEBI_LLSP(i - 1, 27) = (dTempEBI_LLSP(i - 1, 26) - dTempEBI_LLSP(i - 1, 6)) * dFund_Mgmt_Charges / 100 * 1.06
                    Else
                        dTempEBI_LLSP(i - 1, 27) = (dTempEBI_LLSP(i - 1 - 1, 14) + dTempEBI_LLSP(i - 1, 26) - dTempEBI_LLSP(i - 1, 6)) * dFund_Mgmt_Charges / 100 * 1.06
                    End If
                    dTempEBI_LLSP(i - 1, 29) = dInitialCharges + dTempEBI_LLSP(i - 1, 6) + dTempEBI_LLSP(i - 1, 27)

                End If
            End If

            If (chkFRDRGF.Checked = True And i <= 5) Then

                ' In year 5 the fund value comes from RGFFV_Last, which reads the year 1 to 5
                ' entries collected in htEBI, so the earlier keys must already be stored; years 1
                ' to 4 use RGFFMC_FV.
                If (i = 5) Then
                    dRGFFV = Math.Round(RGFFV_Last(htEBI, iScenario))
                    If (i <= 5) Then htEBI("RGFFV" & i) = dRGFFV

                Else
                    dRGFFV = RGFFMC_FV(FMCorFV.FV, i, dPrevRGFFV, dPrevFixedFV, dTempEBI_LLSP(i - 1, 26), dPolAdmin, dOtherCharges, iScenario)
                    If (i <= 5) Then htEBI("RGFFV" & i) = dRGFFV
                End If

                dFixedFV = FIXED_FMC_FV(FMCorFV.FV, dFund_Mgmt_Charges / 100, i, dPrevRGFFV, dPrevFixedFV, dTempEBI_LLSP(i - 1, 26), dPolAdmin, dOtherCharges, iScenario, 0)
                If (i <= 5) Then htEBI("FixedFV" & i) = dFixedFV

                ' These hand this year's values to next year's RGFFMC_FV and FIXED_FMC_FV calls.
                dPrevRGFFV = dRGFFV
                dPrevFixedFV = dFixedFV

                dSBreak = dRGFFV + dFixedFV

            Else

                ' The fund value uses the same base as the charge above, less the charge rate and
                ' grown by the scenario factor: year 1 with 98,000 allocated, 500 admin and a 1%
                ' rate gives 97,500 x 0.99 x 1.1 = 106,177.5. Only scenarios 0 and 1 are handled,
                ' so any other value keeps dSBreak from the previous year.
                If (iScenario = 0) Then
                    If (i = 1) Then
                        dSBreak = (dTempEBI_LLSP(i - 1, 26) - dTempEBI_LLSP(i - 1, 6)) * (1 - dFund_Mgmt_Charges / 100) * 1.1
                    Else
                        dSBreak = (dTempEBI_LLSP(i - 1 - 1, 14) + dTempEBI_LLSP(i - 1, 26) - dTempEBI_LLSP(i - 1, 6)) * (1 - dFund_Mgmt_Charges / 100) * 1.1
                    End If
                ElseIf (iScenario = 1) Then
                    If (i = 1) Then
                        dSBreak = (dTempEBI_LLSP(i - 1, 26) - dTempEBI_LLSP(i - 1, 6)) * (1 - dFund_Mgmt_Charges / 100) * 1.06
                    Else
                        dSBreak = (dTempEBI_LLSP(i - 1 - 1, 14) + dTempEBI_LLSP(i - 1, 26) - dTempEBI_LLSP(i - 1, 6)) * (1 - dFund_Mgmt_Charges / 100) * 1.06
                    End If
                End If
            End If

            ' Column 14 is rounded for display and for the next year's opening fund, while column
            ' 17 keeps the unrounded value.
            dTempEBI_LLSP(i - 1, 14) = Math.Round(dSBreak)
            dTemp = dSBreak

            dTempEBI_LLSP(i - 1, 17) = dTemp
            ' The death value uses the year's attained age, the death benefit and the unrounded
            ' fund value.
            dCashValueOnDeath = obj.getCashValueOnDeathForLLSP(CShort(i + iage_LLSP - 1), dDeathBenefit_LLSP, dTemp)
            dTempEBI_LLSP(i - 1, 16) = Math.Round(dCashValueOnDeath)

            ' The surrender value is computed again now that dSBreak holds this year's fund value.
            dSurrenderValue = obj.getSurrenderValueLLSP(dSBreak, i)
            dTempEBI_LLSP(i - 1, 15) = Math.Round(dSurrenderValue)

            'for calculating IRR
            dIRR(i - 1) = -1 * (dFBreak + dTopUpAmount)
        Next
        ' The last entry is the final year's unrounded fund value, the only inflow that IRR solves
        ' against; with a 10-year term, entries 0 to 9 are outflows and entry 10 is the final
        ' fund.
        dIRR(iTerm_LLSP) = dTemp

        ' Multiplying the IRR result by 100 stores the yield as a percentage.
        dYield(iScenario) = IRR(dIRR, 0) * 100
        ' After the loop i equals iTerm_LLSP + 1, so i + iage_LLSP - 2 is the age in the final
        ' year: entry age 40 and a 20-year term give 59. Gender 2 passes 57 and its own gender
        ' code, and other genders pass 0.
        If iGender_LLSP = 2 Then
            dAnnuity = obj.getAnnuity(iRepricingYears_LLSP, iPensionMode_LLSP, iPensionType_LLSP, i + iage_LLSP - 4, iSpouseAge_LLSP, dTemp, iTerm_LLSP, dPremiumAmount_LLSP, iGender_LLSP)
        Else
            dAnnuity = obj.getAnnuity(iRepricingYears_LLSP, iPensionMode_LLSP, iPensionType_LLSP, i + iage_LLSP - 2, iSpouseAge_LLSP, dTemp, iTerm_LLSP, dPremiumAmount_LLSP, 0)
        End If

        If (iScenario = 0) Then
            ' Arrays are reference types, so this keeps the scenario-0 table itself; the next
            ' call's ReDim allocates a new dTempEBI_LLSP and leaves this one intact.
            dEBIof10_LLSP = dTempEBI_LLSP
            dAnnuEBI10_LLSP = dAnnuity
        Else
            dAnnuEBI6_LLSP = dAnnuity
            ' Scenario 1 merges its fund, surrender and death values into columns 11 to 13 of the
            ' scenario-0 table, plus its charge columns 27 and 29, and writes one database row per
            ' policy year.
            For i = 0 To iTerm_LLSP - 1

                dEBIof10_LLSP(i, 11) = dTempEBI_LLSP(i, 14)
                dEBIof10_LLSP(i, 12) = dTempEBI_LLSP(i, 15)
                dEBIof10_LLSP(i, 13) = dTempEBI_LLSP(i, 16)
                ' WRITE IN DB
                dEBIof10_LLSP(i, 27) = dTempEBI_LLSP(i, 27)
                dEBIof10_LLSP(i, 29) = dTempEBI_LLSP(i, 29)

                sarrdbsql(0) = ""

                ' The INSERT lists no columns, so the values must stay in the LLSP table's column
                ' order. Free text has apostrophes doubled so it stays inside its quoted literal,
                ' and the yields and Common.flgRGF are written unquoted.
                sarrdbsql(0) = "Insert into LLSP"
                sarrdbsql(0) &= " values('" & dEBIof10_LLSP(i, 0) & "','" & dEBIof10_LLSP(i, 1) & "','" & _
                                          dEBIof10_LLSP(i, 2) & "','" & dEBIof10_LLSP(i, 4) & "','" & _
                                          dEBIof10_LLSP(i, 6) & "',"
                sarrdbsql(0) &= " '" & dEBIof10_LLSP(i, 8) & "','" & dEBIof10_LLSP(i, 11) & "','" & _
                                          dEBIof10_LLSP(i, 12) & "','" & dEBIof10_LLSP(i, 13) & "','" & _
                                          dEBIof10_LLSP(i, 14) & "',"
                sarrdbsql(0) &= " '" & dEBIof10_LLSP(i, 15) & "','" & dEBIof10_LLSP(i, 16) & "',"

                sarrdbsql(0) &= " '" & Replace(sName_LLSP, "'", "''") & "','" & iage_LLSP & "','" & iTerm_LLSP & "','" & _
                                          dPremiumAmount_LLSP & "',"
                sarrdbsql(0) &= " '" & dMaxPercent_LLSP * 100 & "','" & dBalPercent_LLSP * 100 & "','" & _
                                          dProPercent_LLSP * 100 & "','" & dPrePercent_LLSP * 100 & "','" & _
                                          Replace(sAnnuOpt1_LLSP, "'", "''") & "',"
                sarrdbsql(0) &= " '" & dAnnuEBI6_LLSP & "','" & Replace(sPensionPer_LLSP, "'", "''") & "','" & _
                                          dAnnuEBI10_LLSP & "','" & Replace(sPensionPer_LLSP, "'", "''") & "','" & Replace(cmbFRDFrequencyofPension.Text.ToString, "'", "''") & "',"

                'New changes made for RGF
                sarrdbsql(0) = sarrdbsql(0) & " '" & "Single" & "','" & Replace(txtPODSinglePremium.Text, "'", "''") & "','" & dEBIof10_LLSP(i, 26) & "','" & dEBIof10_LLSP(i, 27) & "','" & dEBIof10_LLSP(i, 28) & "','" & dEBIof10_LLSP(i, 29) & "','" & dEBIof10_LLSP(i, 30) & "','" & IIf(chkFRDRGF.Checked = True, "Yes", "No") & "'," & Common.flgRGF & "," & dYield(1) & "," & dYield(0) & ","
                'Flexi
                sarrdbsql(0) &= " '" & dFBalPercent_LFTS * 100 & "','" & dMultPercent_LFTS * 100 & "','" & dRichPercent_LFTS * 100 & "','" & dEBIof10_LLSP(i, 10) & "')"
                ' One statement runs per year, so a 10-year term adds 10 rows.
                objDB.ExecuteNonSql(sarrdbsql)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Reads the top-up for a policy year from frmtopup_LLSP under a key such as TopUpAmount3. With
    ''' no form, or no entry for that year, the result is 0, since a Double function that ends
    ''' without Return yields its default; non-numeric text makes Double.Parse throw.
    ''' </summary>
    Private Function TheTopUpAmount(ByVal YearNo As Integer) As Double

        If IsNothing(frmtopup_LLSP) Then Return 0

        If Not IsNothing(frmtopup_LLSP.GetDesiredData("TopUpAmount" & YearNo)) Then Return Double.Parse(frmtopup_LLSP.GetDesiredData("TopUpAmount" & YearNo))

    End Function

#End Region

    ''' <summary>
    ''' Generation runs only when the inputs validate; if ShowPopUp returns true, focus moves to the
    ''' popup combo instead and no illustration is produced.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(sender As Object, e As EventArgs) Handles btnGenerateEBI.Click
        If (ValidateInputData()) Then
            If (ShowPopUp()) Then
                objFrmProduct.ComboShowPopUpFocus()
            Else
                Me.Cursor = Cursors.WaitCursor
                EBI_Generate()
                CReport(("LLSP"))
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the first row of the applicant table, plus the application number in Application, from
    ''' the class properties. A proof-provided flag is "false" only when the description is exactly
    ''' Not Submitted, and the other booleans are written as lowercase "true" or "false" text.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)

        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age

        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
        dt.Tables("applicant").Rows(0)("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0)("addressProofCode") = FindProofCode(AddressPhotoProof).ToString
        dt.Tables("applicant").Rows(0)("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0)("identityProofCode") = FindProofCode(IdentityProof).ToString
        dt.Tables("applicant").Rows(0)("EBIProofProvided") = IIf(IsSignedBI, "true", "false")
        dt.Tables("applicant").Rows(0)("MICRCodeFromECSMandate") = MicrCode
        dt.Tables("applicant").Rows(0)("pinCode") = PinCode
        dt.Tables("applicant").Rows(0)("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
        dt.Tables("applicant").Rows(0)("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")

        ' Introducing New XML Variables
        dt.Tables("applicant").Rows(0)("gender") = Gender
        dt.Tables("applicant").Rows(0)("firstName") = FirstName
        dt.Tables("applicant").Rows(0)("lastName") = LastName
        dt.Tables("applicant").Rows(0)("dateOfBirth") = DateOfBirth
        dt.Tables("applicant").Rows(0)("currentAge") = Age
        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus
        ' AcceptChanges marks the applicant rows as unchanged; it is called for this table only.
        dt.Tables("applicant").AcceptChanges()

    End Sub

    ''' <summary>
    ''' ProductID 0 overwrites the first existing products row, and any other ID appends a new row
    ''' with Application_Id 0 and products_Id set to ProductID. The premium fields all come from the
    ''' single premium text box, and the mode is fixed as Yearly.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("basePlanSumAssured") = 0
            dt.Tables("products").Rows(0)("basePremium") = txtPODSinglePremium.Text
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = txtPODSinglePremium.Text
            dt.Tables("products").Rows(0)("totalPremiumXRT") = txtPODSinglePremium.Text
            dt.Tables("products").Rows(0)("modeOfPayment") = "Yearly"
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = txtPODTotalFirstPremium.Text
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = txtPODTotalFirstPremium.Text
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("singlePremium") = txtPODSinglePremium.Text
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = txtPODTermofpolicy.Text
            ' Maturity age is entry age plus term, e.g. 35 + 15 = 50; Integer.Parse throws if the
            ' term box does not hold a whole number.
            dt.Tables("products").Rows(0)("productMaturityAge") = (Age + Integer.Parse(txtPODTermofpolicy.Text))
            dt.Tables("products").Rows(0)("productVestingAge") = cmbPODVestingAge.Text
            dt.Tables("products").Rows(0)("modalPremium") = txtPODSinglePremium.Text
            dt.Tables("products").Rows(0)("productFPD") = IIf(AgeProofType(AgeProof) = True, txtPODSinglePremium.Text, txtPODSinglePremium.Text)
        Else

            Dim row As DataRow = dt.Tables("products").NewRow()
            row("Application_Id") = 0
            row("products_Id") = ProductID
            row("productCode") = strProductCode
            row("productName") = StrProductName
            row("basePlanSumAssured") = 0
            row("basePremium") = txtPODSinglePremium.Text
            row("totalPremiumWOXRT") = txtPODSinglePremium.Text
            row("totalPremiumXRT") = txtPODSinglePremium.Text
            row("modeOfPayment") = "Yearly"
            row("modeOfPaymentFPD") = PayModeFPD
            row("totalFirstPremiumWOXRT") = txtPODTotalFirstPremium.Text
            row("totalFirstPremiumXRT") = txtPODTotalFirstPremium.Text
            row("collectedProductFPD") = TotalFPD
            row("singlePremium") = txtPODSinglePremium.Text
            row("comboSeqNo") = ComboSeqNo
            row("productTerm") = txtPODTermofpolicy.Text
            row("productMaturityAge") = (Age + Integer.Parse(txtPODTermofpolicy.Text))
            row("productVestingAge") = cmbPODVestingAge.Text
            row("modalPremium") = txtPODSinglePremium.Text
            row("productFPD") = IIf(AgeProofType(AgeProof) = True, txtPODSinglePremium.Text, txtPODSinglePremium.Text)
            dt.Tables("products").Rows.Add(row)

        End If
        ' Commits the products rows so the written values are no longer flagged as added or
        ' modified.
        dt.Tables("products").AcceptChanges()

    End Sub
End Class
