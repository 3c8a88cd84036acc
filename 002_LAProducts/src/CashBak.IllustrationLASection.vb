' Builds a year-by-year benefit illustration for a 15- or 20-year policy and handles the form
' events around it. EBI_Generate_Scenario_CB fills the shared grid dTempEBI_CB and the cash-flow
' arrays dIRREBI10_CB and dIRREBI6_CB, and for scenario 0 writes one row per policy year to table
' CB. Those rows also carry dTotalFirstPremium, dPremInst and EBIAnnualPremium, which
' AllocateUpfrontValues sets, so they show whatever the last PopulateUpfront run produced. Changes
' to the LA proof, code and check controls are pushed through SetLADetails to every product. A
' sales-channel change reloads the pay modes and recalculates the premiums.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports LAProducts.Common
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class CashBak
    Inherits Product
#Region " EBI "
    ''' <summary>
    ''' Runs one pass over policy years 1 to iTerm_CB, and row i-1 of dTempEBI_CB receives that
    ''' year's values. Terminal bonus, guaranteed and variable additions, surrender values and
    ''' paybacks all depend on the running totals carried from earlier years, so the steps inside
    ''' the loop must keep their order.
    ''' </summary>
    Public Sub EBI_Generate_Scenario_CB(ByVal iScenario_CB As Integer)
        Dim dbTotProductPrem As Double
        Dim dbADBPrem As Double
        Dim dbABRPrem As Double
        Dim dbCIBPrem As Double
        Dim dSATotal_CB6 As Double
        Dim dSATotal_CB10 As Double
        Dim dADBA As Double
        Dim dADB As Double
        Dim dAB10 As Double
        Dim dAB6 As Double
        Dim dCB10 As Double
        Dim dCB6 As Double
        Dim dMaturity_CB6 As Double
        Dim dMaturity_CB10 As Double
        Dim dPrevCB10 As Double
        Dim dPrevCB6 As Double
        Dim dCB10_Scen1 As Double
        Dim dCB6_Scen1 As Double
        Dim dCB10_Scen2 As Double
        Dim dCB6_Scen2 As Double
        Dim dCB_Total10 As Double
        Dim dCB_Total6 As Double
        Dim dTotDB_CB10 As Double
        Dim dTotDB_CB6 As Double
        Dim dPB As Double
        Dim dcb_fin As Double
        Dim dsv_max10 As Double
        Dim dsv_max6 As Double
        Dim dacc_sdv As Double
        Dim dacc_bn_sv As Double
        Dim daccval As Double
        Dim dACB As Double
        Dim dTotalBenefit_CB As Double
        Dim dMinFP_CB10 As Double
        Dim dMinFP_CB6 As Double
        Dim dTotal_AccumAdd_CB10 As Double
        Dim dTotal_AccumAdd_CB6 As Double
        Dim iMode_CB As Integer
        Dim iTermNew As Integer
        Dim objEBIParameters As New EBIParameters
        ' VB sizes the array to iTerm_CB+1 elements, and the loop fills indices 0 to iTerm_CB-1.
        Dim objCBOutputParameters(iTerm_CB) As TraditionalOutputParameters
        Dim iCount As Integer
        Dim iCounter As Integer
        Dim iTermBenefitPayCount As Integer
        Dim shtPolicyYear As Short
        Dim dCBval As Double
        Dim iStart As Integer
        Dim iEnd As Integer
        Dim arrTemp() As String
        Dim dRate As Double
        ' The match on the exact text maps Yearly to 1 and Half-Yearly to 2, and any other mode is
        ' treated as monthly (12).
        If cmbPODPaymentMode.Text = "Yearly" Then
            iMode_CB = 1
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            iMode_CB = 2
        Else
            iMode_CB = 12
        End If
        ' iTermNew is the payback interval used with Mod below. A term of 15 pays back in years 3,
        ' 6, 9, 12 and 15, and a term of 20 pays back in years 4, 8, 12, 16 and 20, which gives
        ' five paybacks either way.
        If iTerm_CB = 15 Then
            iTermNew = 3
            sProductCode = objEBIParameters.getValueForString("CB15_ProductCode")
        ElseIf iTerm_CB = 20 Then
            iTermNew = 4
            sProductCode = objEBIParameters.getValueForString("CB20_ProductCode")
        End If
        ' Go by the keys, not the names. dCB10_Scen2 holds CB_Scenario1 and dCB6_Scen2 holds
        ' CB_Scenario2, and from year 5 onward each is applied to the opposite maturity series.
        dCB10_Scen2 = objEBIParameters.getValueForSArray("CB_Scenario1", 0)
        dCB6_Scen2 = objEBIParameters.getValueForSArray("CB_Scenario2", 0)
        dCBval = objEBIParameters.getValueForSArray("CB_SV", 0)
        dRate = objEBIParameters.getValueForSArray("CB_Rate_Scenario1", 0)
        iCounter = 1
        ' Converts the premium and rider amounts to annual figures according to iPPT_CB. For
        ' example, with iPPT_CB = 1 a premium of 10000.4 is rounded to 10000 and doubled to 20000.
        ' For 2, 3 and 4 the rounded premium is divided by dModal_Adjust_Factor and the riders are
        ' multiplied by 12.
        If iPPT_CB = 1 Then
            dbTotProductPrem = System.Math.Round(dPremiumAmount_CB) * 2
            dbADBPrem = dADBRAmount_CB * 2
            dbABRPrem = dABRAmount_CB * 2
            dbCIBPrem = dIBRAmount_CB * 2
        ElseIf iPPT_CB = 3 Or iPPT_CB = 2 Or iPPT_CB = 4 Then
            dbTotProductPrem = System.Math.Round(System.Math.Round(dPremiumAmount_CB) / dModal_Adjust_Factor)
            dbADBPrem = dADBRAmount_CB * 12
            dbABRPrem = dABRAmount_CB * 12
            dbCIBPrem = dIBRAmount_CB * 12
        Else
            dbTotProductPrem = System.Math.Round(dPremiumAmount_CB)
            dbADBPrem = dADBRAmount_CB
            dbABRPrem = dABRAmount_CB
            dbCIBPrem = dIBRAmount_CB
        End If
        ' ReDim discards the earlier contents and gives indices 0 to iTerm_CB, so there is one
        ' extra slot for the maturity flow that is set after the loop.
        ReDim dIRREBI10_CB(iTerm_CB)
        ReDim dIRREBI6_CB(iTerm_CB)
        dPrevCB10 = 0
        dCB_Total10 = 0
        ' dADBA is reset to 0 at the start of every year and is set again only in years 1 to 4.
        ' After a 15- or 20-year loop it is therefore 0.
        For i = 1 To iTerm_CB
            dADBA = 0
            objCBOutputParameters(i - 1) = New TraditionalOutputParameters
            ' A terminal bonus appears only in the final year and is floored at 0. Bonus1 comes
            ' from the "6" routine and Bonus2 from the "10" routine, and the gender is passed as
            ' iGender_CB - 1.
            If i = iTerm_CB Then
                dPB = System.Math.Round(dBase_PremAmt)
                objCBOutputParameters(i - 1).EstimatedTerminalBonus1 = System.Math.Max(0, EBIParameters.CB_GetTerminalBonus6(iTerm_CB, Age, iGender_CB - 1, iMode_CB, dPB, dSumAssuredAmt))
                objCBOutputParameters(i - 1).EstimatedTerminalBonus2 = System.Math.Max(0, EBIParameters.CB_GetTerminalBonus10(iTerm_CB, Age, iGender_CB - 1, iMode_CB, dPB, dSumAssuredAmt))
            Else
                objCBOutputParameters(i - 1).EstimatedTerminalBonus1 = 0
                objCBOutputParameters(i - 1).EstimatedTerminalBonus2 = 0
            End If
            ' Years 1 to 4 compound the guaranteed rate g as (1+g)^i - 1. For example, g = 0.05 at
            ' i = 2 gives 0.1025, so dADBA = 0.1025 × SA. dcb_fin keeps the year-4 factor as the
            ' base for later years. Both totals grow as (prev + SA) × 1.035 - SA, so SA = 100000
            ' in year 1 gives 3500.
            If i <= 4 Then
                dMaturity_CB10 = (1 + objEBIParameters.getValueForSArray("CB_RB_Scenario1_GA", 0)) ^ i - 1
                dADBA = dMaturity_CB10 * dSumAssuredAmt
                dCB6 = 0
                dCB10 = 0
                dTotal_AccumGuarantAdd = dADBA
                dacc_bn_sv = ((objEBIParameters.getValueForSArray("CB_RB_Scenario1_GA", 0) + 1) ^ i) - 1
                dEstAccumB_Scen2 = System.Math.Round(dacc_bn_sv * dSumAssuredAmt, 0)
                dcb_fin = dMaturity_CB10
                dCB_Total10 = (dPrevCB10 + dSumAssuredAmt) * 1.035 - dSumAssuredAmt + objCBOutputParameters(i - 1).EstimatedTerminalBonus2
                dCB_Total6 = (dPrevCB6 + dSumAssuredAmt) * 1.035 - dSumAssuredAmt + objCBOutputParameters(i - 1).EstimatedTerminalBonus1
            Else
                dMaturity_CB10 = (dcb_fin + 1) * ((1 + dCB6_Scen2) ^ (i - 5)) * dCB6_Scen2
                dMaturity_CB6 = (dcb_fin + 1) * ((1 + dCB10_Scen2) ^ (i - 5)) * dCB10_Scen2
                dCB_Total10 = (dPrevCB10 + dSumAssuredAmt) * 1.025 - dSumAssuredAmt + objCBOutputParameters(i - 1).EstimatedTerminalBonus2
                dCB_Total6 = (dPrevCB6 + dSumAssuredAmt) * 1.01 - dSumAssuredAmt + objCBOutputParameters(i - 1).EstimatedTerminalBonus1
                dCB6 = dCB_Total10 - dPrevCB10 - objCBOutputParameters(i - 1).EstimatedTerminalBonus2
                dCB10 = dCB_Total6 - dPrevCB6 - objCBOutputParameters(i - 1).EstimatedTerminalBonus1
                dacc_bn_sv = ((dcb_fin + 1) * ((1 + dRate) ^ (i - 5)) * dRate) + dacc_bn_sv
                dEstAccumB_Scen2 = System.Math.Round(dacc_bn_sv * dSumAssuredAmt, 0)
                dTotal_AccumAdd_CB6 = dTotal_AccumAdd_CB6 + dCB10
                dTotal_AccumAdd_CB10 = dTotal_AccumAdd_CB10 + dCB6
            End If
            dACB = dacc_bn_sv
            If dADBA > 0 Then
                dADB = dADBA
            Else
                dADB = dADB
            End If

            ' The death benefit is the sum assured plus the running total, which includes the
            ' terminal bonus in the final year.
            dTotDB_CB10 = dSumAssuredAmt + dCB_Total10
            dTotDB_CB6 = dSumAssuredAmt + dCB_Total6

            ' shtPolicyYear selects the CB_PaidUpValueTable column: column 1 for a 15-year term
            ' and column 2 for a 20-year term.
            If iTerm_CB = 15 Then
                shtPolicyYear = 1
            Else
                shtPolicyYear = 2
            End If
            ' Surrender values start in year 3, so years 1 and 2 keep their initial 0. The first
            ' value is max(0, 0.35 × premiums paid + SVCV factor × additions without terminal
            ' bonus - paybacks so far). For example, with an annual premium of 20000, year 3
            ' starts from 0.35 × 2 × 20000 = 14000. dTotalBenefit_CB is updated later in the loop,
            ' so a payback made in the same year is not yet deducted.
            If i >= 3 And iTerm_CB = 15 Then
                dSATotal_CB10 = System.Math.Max(0, (0.35 * (i - 1) * dbTotProductPrem + objEBIParameters.getValueForSArray("CB15_SVCV", i - 1) * (dCB_Total10 - objCBOutputParameters(i - 1).EstimatedTerminalBonus2)) - dTotalBenefit_CB)
                dSATotal_CB6 = System.Math.Max(0, (0.35 * (i - 1) * dbTotProductPrem + objEBIParameters.getValueForSArray("CB15_SVCV", i - 1) * (dCB_Total6 - objCBOutputParameters(i - 1).EstimatedTerminalBonus1)) - dTotalBenefit_CB)
                ' The second value scales the paid-up factor per 1000 of sum assured plus the
                ' additions, less paybacks, by SVCV. The larger of the two values is shown, and
                ' 80% of it becomes the MinFP figure.
                daccval = System.Math.Max(0, objEBIParameters.getValueForSArray("CB15_SVCV", i - 1) * (objEBIParameters.getValueForDArray("CB_PaidUpValueTable", i - 3, shtPolicyYear) * dSumAssuredAmt / 1000 + (dCB_Total10 - objCBOutputParameters(i - 1).EstimatedTerminalBonus2) - dTotalBenefit_CB))
                dacc_sdv = System.Math.Max(0, objEBIParameters.getValueForSArray("CB15_SVCV", i - 1) * (objEBIParameters.getValueForDArray("CB_PaidUpValueTable", i - 3, shtPolicyYear) * dSumAssuredAmt / 1000 + (dCB_Total6 - objCBOutputParameters(i - 1).EstimatedTerminalBonus1) - dTotalBenefit_CB))
                dsv_max10 = System.Math.Max(daccval, dSATotal_CB10)
                dsv_max6 = System.Math.Max(dacc_sdv, dSATotal_CB6)
                dMinFP_CB10 = 0.8 * dsv_max10 'MinFP
                dMinFP_CB6 = 0.8 * dsv_max6 'MinFP
            ElseIf i >= 3 And iTerm_CB = 20 Then
                dSATotal_CB10 = System.Math.Max(0, (0.35 * (i - 1) * dbTotProductPrem + objEBIParameters.getValueForSArray("CB20_SVCV", i - 1) * (dCB_Total10 - objCBOutputParameters(i - 1).EstimatedTerminalBonus2)) - dTotalBenefit_CB)
                dSATotal_CB6 = System.Math.Max(0, (0.35 * (i - 1) * dbTotProductPrem + objEBIParameters.getValueForSArray("CB20_SVCV", i - 1) * (dCB_Total6 - objCBOutputParameters(i - 1).EstimatedTerminalBonus1)) - dTotalBenefit_CB)
                ' In year 20 of a 20-year term the paid-up lookup uses row i-4 in column 2. Other
                ' years use row i-3.
                If i = 20 Then
                    daccval = System.Math.Max(0, objEBIParameters.getValueForSArray("CB20_SVCV", i - 1) * (objEBIParameters.getValueForDArray("CB_PaidUpValueTable", i - 4, 2) * dSumAssuredAmt / 1000 + (dCB_Total10 - objCBOutputParameters(i - 1).EstimatedTerminalBonus2) - dTotalBenefit_CB))
                    dacc_sdv = System.Math.Max(0, objEBIParameters.getValueForSArray("CB20_SVCV", i - 1) * (objEBIParameters.getValueForDArray("CB_PaidUpValueTable", i - 4, 2) * dSumAssuredAmt / 1000 + (dCB_Total6 - objCBOutputParameters(i - 1).EstimatedTerminalBonus1) - dTotalBenefit_CB))
                Else
                    daccval = System.Math.Max(0, objEBIParameters.getValueForSArray("CB20_SVCV", i - 1) * (objEBIParameters.getValueForDArray("CB_PaidUpValueTable", i - 3, shtPolicyYear) * dSumAssuredAmt / 1000 + (dCB_Total10 - objCBOutputParameters(i - 1).EstimatedTerminalBonus2) - dTotalBenefit_CB))
                    dacc_sdv = System.Math.Max(0, objEBIParameters.getValueForSArray("CB20_SVCV", i - 1) * (objEBIParameters.getValueForDArray("CB_PaidUpValueTable", i - 3, shtPolicyYear) * dSumAssuredAmt / 1000 + (dCB_Total6 - objCBOutputParameters(i - 1).EstimatedTerminalBonus1) - dTotalBenefit_CB))
                End If
                dsv_max10 = System.Math.Max(daccval, dSATotal_CB10)
                dsv_max6 = System.Math.Max(dacc_sdv, dSATotal_CB6)
                dMinFP_CB10 = 0.8 * dsv_max10 'MinFP
                dMinFP_CB6 = 0.8 * dsv_max6 'MinFP
            End If
            ' iCounter counts paybacks up to five. The first one replaces dTotalBenefit_CB, and
            ' the second to fourth add to it and are stored in rows 0 to 3 of dTermBenefit1. The
            ' fifth only sets dTermBenefit, so it reaches the grid and the cash flows but not
            ' dTotalBenefit_CB or dTermBenefit1.
            If (i Mod iTermNew = 0 And iCounter <= 5) Then
                If iCounter = 1 Then
                    dTermBenefit = dSumAssuredAmt * objEBIParameters.getValueForSArray("CB_PayBack1", 0)
                    dTermBenefit1(0, 0) = i
                    dTermBenefit1(0, 1) = dTermBenefit
                    dTotalBenefit_CB = dTermBenefit
                ElseIf iCounter = 2 Then
                    dTermBenefit = dSumAssuredAmt * objEBIParameters.getValueForSArray("CB_PayBack2", 0)
                    dTermBenefit1(1, 0) = i
                    dTermBenefit1(1, 1) = dTermBenefit
                    dTotalBenefit_CB = dTotalBenefit_CB + dTermBenefit
                ElseIf iCounter = 3 Then
                    dTermBenefit = dSumAssuredAmt * objEBIParameters.getValueForSArray("CB_PayBack3", 0)
                    dTermBenefit1(2, 0) = i
                    dTermBenefit1(2, 1) = dTermBenefit
                    dTotalBenefit_CB = dTotalBenefit_CB + dTermBenefit
                ElseIf iCounter = 4 Then
                    dTermBenefit = dSumAssuredAmt * objEBIParameters.getValueForSArray("CB_PayBack4", 0)
                    dTermBenefit1(3, 0) = i
                    dTermBenefit1(3, 1) = dTermBenefit
                    dTotalBenefit_CB = dTotalBenefit_CB + dTermBenefit
                ElseIf iCounter = 5 Then
                    dTermBenefit = dSumAssuredAmt * objEBIParameters.getValueForSArray("CB_PayBack5", 0)
                End If
                iCounter = iCounter + 1
            Else
                dTermBenefit = 0
            End If
            ' The previous totals are stored only after the surrender and payback steps, because
            ' those steps read this year's totals.
            dPrevCB10 = dCB_Total10
            dPrevCB6 = dCB_Total6
            ' In the cash-flow layout, indices 0 and 1 both receive year 1's premium-minus-payback
            ' flow and index i receives year i's. The last index is overwritten after the loop
            ' with the maturity amount.
            If i = 1 Then
                dIRREBI10_CB(i - 1) = (-dbTotProductPrem) + dTermBenefit
                dIRREBI6_CB(i - 1) = (-dbTotProductPrem) + dTermBenefit
                dIRREBI10_CB(i) = (-dbTotProductPrem) + dTermBenefit
                dIRREBI6_CB(i) = (-dbTotProductPrem) + dTermBenefit
            Else
                dIRREBI10_CB(i) = (-dbTotProductPrem) + dTermBenefit
                dIRREBI6_CB(i) = (-dbTotProductPrem) + dTermBenefit
            End If
            ' Column 0 holds the year as text and columns 1 to 19 hold the year's figures, which
            ' the insert below reads back by position.
            dTempEBI_CB(i - 1, 0) = CStr(i)
            dTempEBI_CB(i - 1, 1) = dTermBenefit
            dTempEBI_CB(i - 1, 2) = dMaturity_CB10
            dTempEBI_CB(i - 1, 3) = dADBA
            dTempEBI_CB(i - 1, 4) = dCB6
            dTempEBI_CB(i - 1, 5) = dCB_Total10
            dTempEBI_CB(i - 1, 9) = dCB_Total6
            dTempEBI_CB(i - 1, 6) = dTotDB_CB10
            dTempEBI_CB(i - 1, 7) = dSATotal_CB10
            dTempEBI_CB(i - 1, 8) = dCB10
            dTempEBI_CB(i - 1, 10) = dTotDB_CB6
            dTempEBI_CB(i - 1, 11) = dSATotal_CB6
            dTempEBI_CB(i - 1, 12) = daccval
            dTempEBI_CB(i - 1, 13) = dacc_sdv
            dTempEBI_CB(i - 1, 14) = dsv_max10
            dTempEBI_CB(i - 1, 15) = dsv_max6
            dTempEBI_CB(i - 1, 16) = dMinFP_CB10
            dTempEBI_CB(i - 1, 17) = dMinFP_CB6
            dTempEBI_CB(i - 1, 18) = objCBOutputParameters(i - 1).EstimatedTerminalBonus1
            dTempEBI_CB(i - 1, 19) = objCBOutputParameters(i - 1).EstimatedTerminalBonus2
        Next i
        ' dEstAccumB_Scen2 keeps the last year's rounded accumulation. Because dADBA is 0 after
        ' year 4, the subtraction changes it only for terms of four years or less.
        dEstAccumB_Scen2 = dEstAccumB_Scen2 - dADBA
        ' Maturity works out to half the sum assured plus the final total, since dADBA cancels.
        ' For example, SA = 100000 with a total of 30000 gives 80000.
        dIRREBI10_CB(iTerm_CB) = dSumAssuredAmt * 0.5 + dADBA + (dCB_Total10 - dADBA)
        dIRREBI6_CB(iTerm_CB) = dSumAssuredAmt * 0.5 + dADBA + (dCB_Total6 - dADBA)
        ' Only scenario 0 writes to the database. Assigning the array makes dEBIof10_CB refer to
        ' the same grid as dTempEBI_CB.
        If iScenario_CB = 0 Then
            dEBIof10_CB = dTempEBI_CB
            For i = 1 To iTerm_CB
                ' Each year's row is built as literal SQL, and single quotes in the name are
                ' doubled. The IRR values are recomputed on every row from the full arrays with a
                ' guess of 0, formatted to four decimals and multiplied by 100. For example,
                ' 0.05123456 is formatted as ".0512", which becomes 5.12.
                sarrdbsql(0) = ""
                sarrdbsql(0) = "Insert into CB"
                sarrdbsql(0) = sarrdbsql(0) & " values('" & dEBIof10_CB(i - 1, 0) & "','" & dEBIof10_CB(i - 1, 1) & "','" & dEBIof10_CB(i - 1, 5) & "','" & dEBIof10_CB(i - 1, 6) & "','" & Replace(sName_CB, "'", "''") & "',"
                sarrdbsql(0) = sarrdbsql(0) & " '" & iAge_CB & "','" & iTerm_CB & "','" & Gender & "','" & dSumAssuredAmt & "','" & dbTotProductPrem & "',"
                sarrdbsql(0) = sarrdbsql(0) & " '" & dSumAssuredAmt & "','" & dbTotProductPrem & "','" & dADBRSA_CB & "',"
                sarrdbsql(0) = sarrdbsql(0) & " '" & dbADBPrem & "','" & dABRSA_CB & "','" & dbABRPrem & "','" & dCIRSA_CB & "','" & dbCIBPrem & "',"
                sarrdbsql(0) = sarrdbsql(0) & " '" & System.Math.Round(dSumAssuredAmt * 0.5) & "','" & System.Math.Round(dSumAssuredAmt * 0.5) & "','" & System.Math.Round(dADBA) & "','" & System.Math.Round(dADBA) & "','" & System.Math.Round(dEstAccumB_Scen2) & "',"
                sarrdbsql(0) = sarrdbsql(0) & " '" & System.Math.Round(dCB_Total10 - dADBA) & "','" & System.Math.Round(dSumAssuredAmt * 0.5 + dADBA + dEstAccumB_Scen2) & "','" & System.Math.Round(dSumAssuredAmt * 0.5 + dADBA + (dCB_Total10 - dADBA)) & "'," &
                    CDbl(Format(IRR(dIRREBI6_CB, 0), "#,##.####")) * 100 & "," &
                    CDbl(Format(IRR(dIRREBI10_CB, 0), "#,##.####")) * 100 & ","
                sarrdbsql(0) = sarrdbsql(0) & " '" & System.Math.Round(dTempEBI_CB(i - 1, 3)) & "','" & System.Math.Round(dTempEBI_CB(i - 1, 8)) & "','" & System.Math.Round(dTempEBI_CB(i - 1, 4)) & "'," &
                    System.Math.Round(dTempEBI_CB(i - 1, 9)) & "," & System.Math.Round(dTempEBI_CB(i - 1, 10)) & "," & dTempEBI_CB(i - 1, 7) & "," & dTempEBI_CB(i - 1, 11) & "," &
                    dTotalFirstPremium & "," & dPremInst & "," & dServiceTax & "," & dEduCess & "," & EBIAnnualPremium & ",'" & strSalesChannel & "'," &
                    System.Math.Round(dTempEBI_CB(i - 1, 12)) & "," & System.Math.Round(dTempEBI_CB(i - 1, 13)) & "," & System.Math.Round(dTempEBI_CB(i - 1, 14)) & "," &
                    System.Math.Round(dTempEBI_CB(i - 1, 15)) & "," & System.Math.Round(dTempEBI_CB(i - 1, 16)) & "," & System.Math.Round(dTempEBI_CB(i - 1, 17)) & ",'" &
                    cmbPODPaymentMode.Text & "'," & System.Math.Round(dTempEBI_CB(i - 1, 18)) & "," & System.Math.Round(dTempEBI_CB(i - 1, 19)) & ")"
                ' Runs one insert for each policy year.
                objDB.ExecuteNonSql(sarrdbsql)
            Next
        End If
    End Sub
#End Region

#Region "Events"

    ''' <summary>
    ''' When validation passes but ShowPopUp reports a pending popup, focus is moved to it and
    ''' nothing is generated. Otherwise EBI_Generate runs before the CB report is produced.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        If ValidateInputData() Then
            If ShowPopUp() Then
                objFrmProduct.ComboShowPopUpFocus()
                Exit Sub
            Else
                Me.Cursor = Cursors.WaitCursor
                EBI_Generate()
                CReport("CB")
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears blnSetData before SetLADetails reads the controls, then propagates the LA data to all
    ''' products.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    ''' <summary>
    ''' Each LA control handler below funnels into ChangeInLASection.
    ''' </summary>
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Copies the shared LA values into the controls and locks them. Setting SelectedIndex raises
    ''' SelectedIndexChanged when the index actually changes, which runs ChangeInLASection again.
    ''' </summary>
    Public Sub UpdateLASection()

        '******Assign the values from Common-----------------------
        AppNo = strApplicationNumber 'Application number

        txtLAApplicationNo.Enabled = False
        cmbLAAddressProof.SelectedIndex = intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False
        cmbLAIdentityProof.SelectedIndex = intIdentityProof
        cmbLAIdentityProof.Enabled = False
        cmbLAIncomeProof.SelectedIndex = intIncomeProof
        cmbLAIncomeProof.Enabled = False
        IsSignedBI = blnEBIProof
        MicrCode = strMICRCode
        txtLAMICRCode.Enabled = False
        PinCode = strPINCode
        txtLAPinCode.Enabled = False
        IsHtWtSubmitted = blnHTWT
        chkLAHtWt.Enabled = False
        IsNomPropAppointee = blnNominee
        chkLANomProposerAppointee.Enabled = False

    End Sub
#End Region

    ''' <summary>
    ''' Runs only after both load flags are set. The validation result is not checked, so the
    ''' allocation always follows it.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub

    ''' <summary>
    ''' Shows rounded premium components, and the NSAP extra is included only when AgeProofType
    ''' accepts the age proof. dTotalFirstPremium and dPremInst are then read back from the text
    ''' boxes, so they hold the rounded values.
    ''' </summary>
    Private Function AllocateUpfrontValues()
        txtCashBakPremInst.Text = System.Math.Round(dBase_PremAmt)
        txtADBR.Text = System.Math.Round(dADBR_PremAmt)
        txtABR.Text = System.Math.Round(dABR_PremAmt)
        txtCIR.Text = System.Math.Round(dCIBR_PremAmt)
        If AgeProofType(AgeProof) = True Then
            txtNSAPExtra.Text = dNSAPCharges
            txtPremInst.Text = System.Math.Round(dFinalPremium + dNSAPCharges)
        Else
            txtNSAPExtra.Text = "0"
            txtPremInst.Text = System.Math.Round(dFinalPremium)
        End If
        txtServiceTax.Text = dServiceTax
        txtEduCess.Text = dEduCess
        txtPremArrear.Text = dPremiumArrear
        txtStdEduCessArrears.Text = dSTEduCessArrear
        txtInterestAmt.Text = dInterestAmount
        If AgeProofType(AgeProof) = True Then
            txtTotFirstPrem.Text = System.Math.Round(dTotalFirstPremXRT)
        Else
            txtTotFirstPrem.Text = System.Math.Round(dTotalFirstPremWOXRT)

        End If
        dTotalFirstPremium = txtTotFirstPrem.Text
        dPremInst = txtPremInst.Text
        ' Annualises instalment, service tax and cess by mode. For example, a monthly 1000 + 50 +
        ' 1 = 1051 becomes 12612.
        If (cmbPODPaymentMode.Text.ToUpper = "YEARLY") Then
            EBIAnnualPremium = dPremInst + dServiceTax + dEduCess
        ElseIf (cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY") Then
            EBIAnnualPremium = (dPremInst + dServiceTax + dEduCess) * 2
        Else
            EBIAnnualPremium = (dPremInst + dServiceTax + dEduCess) * 12
        End If
        ' A value that is an exact multiple of 0.5 is raised with Ceiling, because Math.Round
        ' rounds halves to even by default. For example, 12612.5 becomes 12613 instead of 12612,
        ' and whole numbers are unchanged.
        If EBIAnnualPremium Mod 0.5 = 0 Then
            EBIAnnualPremium = System.Math.Ceiling(EBIAnnualPremium)
        Else
            EBIAnnualPremium = System.Math.Round(EBIAnnualPremium)
        End If
    End Function

    ''' <summary>
    ''' Resets dMinAP to 6000 on every change. Under the OBTERO channel flag, indices 1 and 3 load
    ''' the PayModeCAB list and the others load the full list, and then the first mode is selected.
    ''' </summary>
    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged

        dMinAP = 6000

        'If OBTERO is selected then only ECS paymode available
        If B_OBTERO_SaleChannel Then
            If cmbSalesChannel.SelectedIndex = 1 Or cmbSalesChannel.SelectedIndex = 3 Then
                PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeCAB, True)
            Else
                PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
            End If
            cmbPODPaymentMode.SelectedIndex = 0
        End If
        ' The channel text is stored for the CB insert, and the premiums are then recalculated in
        ' order: annual first, then modal, then the upfront display.
        strSalesChannel = cmbSalesChannel.Text
        Set_AnnualPremium()
        CalcModalPremium()
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub

End Class
