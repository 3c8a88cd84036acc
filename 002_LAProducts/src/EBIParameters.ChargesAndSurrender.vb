' Works out per-product policy figures for illustrations: investment and admin charges, premium
' allocation charges, mortality charges, surrender values, agent commissions, death benefits and
' an annuity amount. Most methods fetch a rate from a named table through getValueForSArray,
' getValueForDArray, getValueLookUp or getValueRangeLookUp, then scale it by the premium, fund
' value or sum assured. The others use rates written into the code. The methods shown keep no
' shared state and never call each other, so callers can use them in any order. Option Strict Off
' lets the Object returned by IIf pass straight into the numeric row arguments of the lookups.
Option Strict Off
Option Explicit On
Partial Public Class EBIParameters
	'Investment Management Charges For Pension Wealth.
	Public Function getInvestmentManagmentChargesForPW(ByVal iYear As Short) As Double
		' Returns whatever getValueForSArray gives for this table name at index iYear, unchanged;
		' no scaling or bounds handling happens here.
		getInvestmentManagmentChargesForPW = getValueForSArray("PW_Investmanagementchares", iYear)
	End Function
	'Investment Management Charges For Lifeline Wealth.
	Public Function getInvestmentManagmentChargesForLLW(ByVal iYear As Short) As Double
		getInvestmentManagmentChargesForLLW = getValueForSArray("LLW_Investmanagementchares", iYear)
	End Function
	'Investment Management Charges For SKA.
	Public Function getInvestmentManagmentChargesForSKA(ByVal iYear As Short) As Double
		getInvestmentManagmentChargesForSKA = getValueForSArray("SKA_InvestmentManagmentCharge", iYear)
	End Function
	'Investment Management Charges For LSPA
	Public Function getInvestmentManagmentChargesForLSPA(ByVal iYear As Short) As Double
		getInvestmentManagmentChargesForLSPA = getValueForSArray("LSPA_Investmanagementchares", iYear)
	End Function
	Public Function getInvestmentManagmentChargesForAP(ByVal iYear As Short) As Double
		getInvestmentManagmentChargesForAP = getValueForSArray("AP_Investmanagementchares", iYear)
	End Function
	Public Function getInvestmentManagmentChargesForEP2(ByVal iYear As Short) As Double
		getInvestmentManagmentChargesForEP2 = getValueForSArray("EL2Investmanagementchares", iYear)
	End Function
	'Investment Management Charges For PRLG
	Public Function getInvestmentManagmentChargesForPRLG(ByVal iYear As Short) As Double
		getInvestmentManagmentChargesForPRLG = getValueForSArray("PRLG_InvestmentMgmtCharges", iYear)
	End Function
	'Investment Management Charges For Skool
	Public Function getInvestmentManagmentChargesForSKUL(ByVal iYear As Short) As Double
		getInvestmentManagmentChargesForSKUL = getValueForSArray("SKUL_InvestmentMgmtCharges", iYear)
	End Function
	Public Function getInvestmentManagmentChargesForSKSP(ByVal iYear As Short) As Double
		getInvestmentManagmentChargesForSKSP = getValueForSArray("SKSP_InvestmentManagmentCharge", iYear)
	End Function
	Public Function getInvestmentManagmentChargesForLLSR(ByVal iYear As Short) As Double
		getInvestmentManagmentChargesForLLSR = getValueForSArray("LLSR_InvestmentManagmentCharge", iYear)
	End Function
	Public Function getInvestmentManagmentChargesForWA(ByVal iYear As Short) As Double
		getInvestmentManagmentChargesForWA = getValueForSArray("WA_InvestmentManagmentCharge", iYear)
	End Function
	Public Function getInvestmentManagmentChargesForLTPM(ByVal iYear As Short) As Double
        ' The rate is written into the code instead of read from a table: years 0 through 5 give
        ' 0.0135 and year 6 gives 0.0075. Any other year matches no Case and returns the Double
        ' default of 0.
        Select Case iYear
            Case 0
                getInvestmentManagmentChargesForLTPM = 0.0135
            Case 1
                getInvestmentManagmentChargesForLTPM = 0.0135
            Case 2
                getInvestmentManagmentChargesForLTPM = 0.0135
            Case 3
                getInvestmentManagmentChargesForLTPM = 0.0135
            Case 4
                getInvestmentManagmentChargesForLTPM = 0.0135
            Case 5
                getInvestmentManagmentChargesForLTPM = 0.0135
            Case 6
                getInvestmentManagmentChargesForLTPM = 0.0075
        End Select
	End Function
	Public Function getPolicyAdminChargesForLFTP(ByVal iYear As Short, ByVal iType As Short) As Double
		getPolicyAdminChargesForLFTP = getValueForSArray("LFTP_PolicyAdminCharges", 0)
	End Function
	Public Function getInvestmentManagmentChargesForLSW(ByVal iFund As Short) As Double
		' The index here is a fund number, not a policy year. The value comes from this product's
		' fund allocation table.
		getInvestmentManagmentChargesForLSW = getValueForSArray("LSW_FundAlloc", iFund)
	End Function
	Public Function getInvestmentManagmentChargesForLSWII(ByVal iFund As Short) As Double
		getInvestmentManagmentChargesForLSWII = getValueForSArray("LSW_FundAlloc", iFund)
	End Function
	Public Function getInvestmentManagmentChargesForSKP(ByVal iFund As Short) As Double
		' Indexed by fund number like the two methods above, but reads its own SKP fund allocation
		' table.
		getInvestmentManagmentChargesForSKP = getValueForSArray("SKP_FundAlloc", iFund)
	End Function
	Public Function getPolicyAdminChargesForSKUL(ByVal iYear As Short, ByVal iType As Short) As Double
		' Reads element 0 of the named admin charge array, the same shape as the other admin
		' charge getters in this file.
		getPolicyAdminChargesForSKUL = getValueForSArray("SKUL_PolicyAdminCharges", 0)
    End Function

    Public Function getPolicyAdminChargesForSKSP(ByVal iYear As Short, ByVal iType As Short) As Double
        getPolicyAdminChargesForSKSP = getValueForSArray("SKSP_PolicyAdminCharges", 0)
    End Function
    Public Function getPolicyAdminChargesForLLSR(ByVal iYear As Short, ByVal iType As Short) As Double
        getPolicyAdminChargesForLLSR = getValueForSArray("LLSR_PolicyAdminCharges", 0)
    End Function
    Public Function getPolicyAdminChargesForWA(ByVal iYear As Short, ByVal iType As Short) As Double
        getPolicyAdminChargesForWA = getValueForSArray("WA_PolicyAdminCharges", 0)
    End Function
    Public Function getPolicyAdminChargesForLFTS(ByVal iYear As Short, ByVal iType As Short) As Double
        getPolicyAdminChargesForLFTS = getValueForSArray("LFTS_PolicyAdminCharges", 0)
    End Function
    Public Function getSurrenderValueForLFTP(ByVal dFundValue As Double, ByVal iYear As Short) As Double
        Dim UBoundRow As Short
        UBoundRow = getUBoundRow("LFTP_SurrenderValue")
        ' The row is capped so it never goes past one beyond the table's upper bound. For example,
        ' with an upper bound of 10, year 7 reads row 7 and year 15 reads row 11. The factor from
        ' column 1 is multiplied by the fund value to give the surrender amount.
        getSurrenderValueForLFTP = getValueLookUp("LFTP_SurrenderValue", 1, IIf(iYear <= UBoundRow, iYear, UBoundRow + 1)) * dFundValue
    End Function
    Public Function getSurrenderValueForLFTS(ByVal dFundValue As Double, ByVal iYear As Short) As Double
        Dim UBoundRow As Short
        UBoundRow = getUBoundRow("LFTS_SurrenderValue")
        ' Uses the same year capping as the LFTP method, so years past the table's upper bound all
        ' read row UBoundRow + 1.
        getSurrenderValueForLFTS = getValueLookUp("LFTS_SurrenderValue", 1, IIf(iYear <= UBoundRow, iYear, UBoundRow + 1))
    End Function
    Public Function getSurrenderValueForLTM(ByVal iYear As Short) As Double
        Dim UBoundRow As Short
        UBoundRow = getUBoundRow("LTM_SurrenderValueFactor")
        ' Returns the factor from column 1 of the LTM table itself, with no fund value applied.
        ' Years past the upper bound read row UBoundRow + 1.
        getSurrenderValueForLTM = getValueLookUp("LTM_SurrenderValueFactor", 1, IIf(iYear <= UBoundRow, iYear, UBoundRow + 1))
    End Function
    Public Function getSurrenderValueForPW(ByVal iYear As Short) As Double
        Dim UBoundRow As Short
        UBoundRow = getUBoundRow("PW_SurrenderValue")
        ' Returns a factor, not an amount, so the caller must multiply it by the fund value. The
        ' row is capped the same way as in the other surrender lookups.
        getSurrenderValueForPW = getValueLookUp("PW_SurrenderValue", 1, IIf(iYear <= UBoundRow, iYear, UBoundRow + 1))
    End Function
    Public Function getSurrenderValueForLLW(ByVal iYear As Short) As Double
        Dim UBoundRow As Short
        UBoundRow = getUBoundRow("LLW_SurrenderValue")
        getSurrenderValueForLLW = getValueLookUp("LLW_SurrenderValue", 1, IIf(iYear <= UBoundRow, iYear, UBoundRow + 1))
    End Function
    Public Function getSurrenderValueForAC(ByVal iYear As Short) As Double
        Dim UBoundRow As Short
        UBoundRow = getUBoundRow("AC_SurrenderValue")
        getSurrenderValueForAC = getValueLookUp("AC_SurrenderValue", 1, IIf(iYear <= UBoundRow, iYear, UBoundRow + 1))
    End Function
    'Gets the Additions To Premium
    Public Function GetAdditionsToPremiumPerc(ByVal intYear As Integer) As Double
        Dim dblAdditionsToPremiumPerc As Double

        dblAdditionsToPremiumPerc = 0
        ' Years 1 to 5 give 0 and years 6 to 30 give 0.02, so year 10 returns 0.02. Years above 30
        ' match neither branch and keep the starting value of 0.
        If intYear <= 5 Then
            dblAdditionsToPremiumPerc = 0
        ElseIf intYear > 5 And intYear <= 30 Then
            dblAdditionsToPremiumPerc = 0.02
        End If
        GetAdditionsToPremiumPerc = dblAdditionsToPremiumPerc
    End Function

    Public Function getSurrenderValueForLSPA(ByVal iYear As Short) As Double
        Dim UBoundRow As Short
        UBoundRow = getUBoundRow("LSPA_SurrenderValueFactor")
        ' Factor-only lookup for LSPA, with the usual cap of UBoundRow + 1 on the row.
        getSurrenderValueForLSPA = getValueLookUp("LSPA_SurrenderValueFactor", 1, IIf(iYear <= UBoundRow, iYear, UBoundRow + 1))
    End Function


    Public Function getSurrenderValueForAP(ByVal iYear As Short) As Double
        Dim UBoundRow As Short
        UBoundRow = getUBoundRow("AP_SurrenderValueFactor")
        ' Factor-only lookup for AP. A year at or below the upper bound reads its own row; any
        ' later year reads row UBoundRow + 1.
        getSurrenderValueForAP = getValueLookUp("AP_SurrenderValueFactor", 1, IIf(iYear <= UBoundRow, iYear, UBoundRow + 1))
    End Function

    'Gets the Premium Allocation Factor based on them table passed
    Public Function GetPremiumAllocationFactor_LTP(ByVal dblPremiumAmount As Double, ByVal col As Integer, ByVal intYear As Integer, ByVal tblPremiumAllocation As String) As Double
        Try
            ' The table holds percentages, hence the division by 100. Years below 6 read their own
            ' row, and year 6 and every later year read row 6. For example, a premium of 20000
            ' with a table value of 5 gives 1000.
            If intYear < 6 Then GetPremiumAllocationFactor_LTP = dblPremiumAmount * (getValueLookUp(tblPremiumAllocation, col, intYear) / 100) Else GetPremiumAllocationFactor_LTP = dblPremiumAmount * (getValueLookUp(tblPremiumAllocation, col, 6) / 100)
        Catch exp As Exception
            ' Any exception thrown by the lookup, such as a missing table or row, is swallowed
            ' here and the charge becomes 0.
            GetPremiumAllocationFactor_LTP = 0
        End Try
    End Function

    'Gets the Agent Commitions for level term through Payout
    Public Function GetAgentPayoutRates(ByVal dblPremium As Double, ByVal intYear As Integer, ByVal tblAgentCommisionRates As String) As Double
        Dim dblAgentCommRate As Double
        Dim dblAgentPayout As Double

        ' Column 2 of the supplied table holds the payout rate for the given year. That rate is
        ' multiplied by the premium as a fraction, not divided by 100.
        dblAgentCommRate = getValueLookUp(tblAgentCommisionRates, 2, intYear)
        dblAgentPayout = dblAgentCommRate * dblPremium

        ' A negative rate would give a negative payout, so the result is floored at 0.
        If dblAgentPayout < 0 Then dblAgentPayout = 0

        GetAgentPayoutRates = dblAgentPayout

    End Function

    Public Function getSurrenderValueForEP2(ByVal iYear As Short) As Double
        Dim UBoundRow As Short
        UBoundRow = getUBoundRow("EL2SurrenderValueFactor")
        ' Factor-only lookup for EP2, reading the EL2 table with the row capped at UBoundRow + 1.
        getSurrenderValueForEP2 = getValueLookUp("EL2SurrenderValueFactor", 1, IIf(iYear <= UBoundRow, iYear, UBoundRow + 1))
    End Function
    'Surrender Value Factor for PRLG
    Public Function getSurrenderValueForPRLG(ByVal dFundValue As Double, ByVal iYear As Short) As Double
        Dim UBoundRow As Short
        UBoundRow = getUBoundRow("PRLG_SurrenderValue")
        ' Unlike the factor-only lookups, this one returns an amount. The capped-row factor is
        ' multiplied by dFundValue, so a factor of 0.9 on a fund of 100000 gives 90000.
        getSurrenderValueForPRLG = getValueLookUp("PRLG_SurrenderValue", 1, IIf(iYear <= UBoundRow, iYear, UBoundRow + 1)) * dFundValue
    End Function
    Public Function getFixedChargesForPRLG(ByVal iYear As Short, ByVal iType As Short) As Double
        getFixedChargesForPRLG = getValueForSArray("PRLG_FixedCharges", 0)
    End Function
    'Cash Value on death for life Target
    Public Function getCashValueOnDeathFor_LFTS(ByVal iAge As Integer, ByVal ddeathBenefit As Double, ByVal dTotFundValue As Double) As Double

        ' Only ages 7 to 75 take the greater of the guaranteed death benefit and the fund value.
        ' For example, at age 40 with benefit 300000 and fund 250000 the result is 300000, while
        ' at age 76 or at age 6 the result is the fund value 250000.
        If iAge > 6 Then
            'Death benefit is greater of Guaranteed death benefit or Total Fund Value
            If iAge <= 75 Then
                ' Val converts each Double through its string form before comparing. This relies
                ' on Option Strict Off, and the comparison is numeric.
                If Val(dTotFundValue) > Val(ddeathBenefit) Then
                    getCashValueOnDeathFor_LFTS = dTotFundValue
                Else
                    getCashValueOnDeathFor_LFTS = ddeathBenefit
                End If
            Else
                getCashValueOnDeathFor_LFTS = dTotFundValue
            End If
        Else
            getCashValueOnDeathFor_LFTS = dTotFundValue
        End If
    End Function
    Public Function getSurrenderValueForLSRP(ByVal dFundValue As Double, ByVal iYear As Short) As Double
        Dim UBoundRow As Short
        UBoundRow = getUBoundRow("LSRP_SurrenderValue")
        ' Returns an amount: the capped-row factor from column 1 times the fund value.
        getSurrenderValueForLSRP = getValueLookUp("LSRP_SurrenderValue", 1, IIf(iYear <= UBoundRow, iYear, UBoundRow + 1)) * dFundValue
    End Function
    Public Function getPolicyAdminChargesForLSRPModeChange(ByVal iYear As Short, ByVal iType As Short) As Double
        getPolicyAdminChargesForLSRPModeChange = getValueForSArray("LSRP_PolicyAdminCharges2", 0)
    End Function

    Public Function getMortalityChargesForLSRP(ByVal dSumAssured As Double, ByVal dFundValue As Double, ByVal dPremiumAmount As Double, ByVal dTotalCharges As Double, ByVal iAge As Short, ByVal iGender As Short) As Double
        getMortalityChargesForLSRP = 0

        ' No mortality charge is taken below age 7. This also stops the age adjustment below from
        ' producing rows under 7.
        If iAge < 7 Then
            getMortalityChargesForLSRP = 0
            Exit Function
        End If

        ' For female lives the age is set back by 2 years, but never below 7. Age 40 reads row 38,
        ' while ages 7, 8 and 9 all read row 7. iAge is passed ByVal, so the caller's age does not
        ' change.
        If iGender = LAProducts.Auto.Gender.Female Then
            If iAge >= 9 Then
                iAge = iAge - 2
            Else
                iAge = 7
            End If
        End If
        ' Only the Male value selects the male table; every other gender value, including unknown
        ' ones, reads the female table.
        If iGender = LAProducts.Auto.Gender.Male Then
            ' The table rate is per 1000 of sum assured. For example, a sum assured of 500000 at
            ' rate 1.2 gives 600.
            getMortalityChargesForLSRP = (dSumAssured * getValueLookUp("LSRP_MaleMortalityCharges", 1, iAge)) / 1000.0#
        Else
            getMortalityChargesForLSRP = (dSumAssured * getValueLookUp("LSRP_FemaleMortalityCharges", 1, iAge)) / 1000.0#
        End If
        ' A negative table rate would give a negative charge, so the result is floored at 0.
        If getMortalityChargesForLSRP < 0 Then getMortalityChargesForLSRP = 0
    End Function

    Public Function getMaxGrowthLSRP(ByVal iScenario As Short, ByVal iFund As Short) As Double
        ' Two-dimensional read: the first index is the growth scenario and the second is the fund.
        getMaxGrowthLSRP = getValueForDArray("LSRP_MaxGrowth", iScenario, iFund)
    End Function
    Public Function getInitialChargesForLifeStageRP(ByVal dPremiumAmount As Double, ByVal iYear As Short) As Double
        Dim dInitialCharges As Double
        ' The factor in column 1 for this year is a fraction of the premium, and the charge is
        ' that factor times the premium.
        dInitialCharges = getValueLookUp("LSRP_PremiumAllocationCharges", 1, iYear)
        getInitialChargesForLifeStageRP = dInitialCharges * dPremiumAmount
    End Function

    Public Function getInitialChargesForLTM(ByVal dPremiumAmount As Double, ByVal iYear As Short) As Double
        Dim dInitialCharges As Double
        ' Reads the same LSRP premium allocation table as the LifeStageRP method above, so both
        ' give the same charge for the same premium and year.
        dInitialCharges = getValueLookUp("LSRP_PremiumAllocationCharges", 1, iYear)
        getInitialChargesForLTM = dInitialCharges * dPremiumAmount
    End Function

    Public Function getPolicyAdminChargesForLSRP(ByVal iYear As Short, ByVal iType As Short) As Double
        getPolicyAdminChargesForLSRP = getValueForSArray("LSRP_PolicyAdminCharges", 0)
    End Function

    'Function to calculate Initial Expenses for lifeLong flexi Guarantee.
    Public Function getInitialChargesForLFTG(ByVal dPremiumAmount As Double, ByVal iYear As Short) As Double
        Dim dInitialCharges As Double, UBoundCol As Short

        ' Here the years run across the columns, not down the rows, so the column count limits the
        ' year.
        UBoundCol = getUBoundCol("LFTG_PremiumAllocationCharges")

        ' Column index is iYear + 1 while iYear is below UBoundCol, and UBoundCol after that. With
        ' UBoundCol 5, year 0 reads column 1, year 4 reads column 5 and year 9 also reads column
        ' 5. The premium amount is also passed to getValueRangeLookUp along with the other
        ' arguments.
        dInitialCharges = getValueRangeLookUp("LFTG_PremiumAllocationCharges", 0, 1, IIf(iYear < UBoundCol, iYear + 1, UBoundCol), dPremiumAmount)
        getInitialChargesForLFTG = dInitialCharges * dPremiumAmount
    End Function


    'Function to calculate Initial Expenses for Probity+Profit.
    Public Function getInitialChargesForPRLP(ByVal dPremiumAmount As Double, ByVal iYear As Integer, ByVal iType As Integer) As Double
        ' Type 3 reads column 1 of the PRLP table and every other type reads column 2. The row is
        ' iYear - 1, so years are expected to start at 1, with year 1 reading row 0.
        If iType = 3 Then
            Select Case iYear
                Case Is <= 5
                    ' The table holds percentages. A premium of 40000 with a value of 10 gives
                    ' 4000. Years after 5 take no initial charge.
                    getInitialChargesForPRLP = (dPremiumAmount) * (getValueForDArray("PRLP_PremiumAllocationCharges", iYear - 1, 1) / 100)
                Case Else
                    getInitialChargesForPRLP = 0
            End Select
        Else
            Select Case iYear
                Case Is <= 5
                    getInitialChargesForPRLP = (dPremiumAmount) * (getValueForDArray("PRLP_PremiumAllocationCharges", iYear - 1, 2) / 100)
                Case Else
                    getInitialChargesForPRLP = 0
            End Select
        End If
    End Function
    Public Function getFixedChargesForPRLP(ByVal iYear As Integer, ByVal iType As Integer) As Double
        getFixedChargesForPRLP = getValueForSArray("PRLP_FixedCharges", 0)
    End Function

    'Return the Fund Growth Rate
    Public Function GrowthRate(ByVal VarFund As String, ByVal VarSn As String) As Double
        ' The scenario name is matched without regard to case, because both sides go through
        ' LCase. The fund name must match exactly, case included. Any scenario or fund that
        ' matches nothing returns 0.
        Select Case LCase(VarSn)
            Case LCase("Ten")
                Select Case VarFund
                    Case "Maximiser"
                        GrowthRate = getValueForSArray("PRLP_Maximisertensn", 0)
                    Case "Protector"
                        GrowthRate = getValueForSArray("PRLP_Protectortensn", 0)
                    Case "Balancer"
                        GrowthRate = getValueForSArray("PRLP_balancertensn", 0)
                    Case "Preserver"
                        GrowthRate = getValueForSArray("PRLP_Preservertensn", 0)
                End Select
            Case LCase("six")
                Select Case VarFund
                    Case "Maximiser"
                        GrowthRate = getValueForSArray("PRLP_Maximisersixsn", 0)
                    Case "Protector"
                        GrowthRate = getValueForSArray("PRLP_Protectorsixsn", 0)
                    Case "Balancer"
                        GrowthRate = getValueForSArray("PRLP_balancersixsn", 0)
                    Case "Preserver"
                        GrowthRate = getValueForSArray("PRLP_Preserversixsn", 0)
                End Select
        End Select
    End Function

    Public Function getSurrenderValueForPRLP(ByVal dFundValue As Double, ByVal iYear As Integer) As Double
        ' Uses fixed rates with no table: years up to 2 pay nothing, year 3 pays 96% and year 4
        ' pays 98%. Year 5 onward pays the whole fund, so 100000 in year 3 gives 96000.
        If iYear <= 2 Then
            getSurrenderValueForPRLP = 0
        ElseIf iYear = 3 Then
            getSurrenderValueForPRLP = dFundValue * 0.96
        ElseIf iYear = 4 Then
            getSurrenderValueForPRLP = dFundValue * 0.98
        Else
            getSurrenderValueForPRLP = dFundValue
        End If
    End Function
    Public Function getSurrenderValueForLSP(ByVal dFundValue As Double, ByVal iYear As Short) As Double
        Dim UBoundRow As Short
        Dim dSurVal As Double
        UBoundRow = getUBoundRow("LSP_SurrenderValue")
        dSurVal = getValueLookUp("LSP_SurrenderValue", 1, IIf(iYear <= UBoundRow, iYear, UBoundRow + 1))
        ' Amount lookup with the usual cap: the factor from the capped row times the fund value.
        getSurrenderValueForLSP = getValueLookUp("LSP_SurrenderValue", 1, IIf(iYear <= UBoundRow, iYear, UBoundRow + 1)) * dFundValue
    End Function
    Public Function getPolicyAdminChargesForLSP(ByVal iprem As Integer, ByVal icol As Short) As Double
        ' Two-dimensional read from the LSP admin charge table, indexed first by the premium
        ' argument and then by the column.
        getPolicyAdminChargesForLSP = getValueForDArray("LSP_PolicyAdminCharges", iprem, icol)
    End Function
    ''' <summary>
    ''' Converts a fund value into a pension instalment. It picks a rate row from the pension type
    ''' and the age gap between the two lives, reads an annuity rate for the payment frequency, and
    ''' applies a discount keyed on the fund size. The yearly benefit is then split by the number of
    ''' payments a year.
    ''' </summary>
    Public Function getAnnuity(ByVal iRepricing As Integer, ByVal iModePension As Integer, ByVal iPensionType As Integer, ByVal iEntryAge As Integer, ByVal iSpouseAge As Integer, ByVal dFundValue As Double, ByVal iTerm As Integer, ByVal dPremiumAmount As Double, Optional ByVal iGender As Short = 0) As Double
        Dim iAge As Integer     'The age at which the pension starts.
        Dim iPentionFrqncy As Integer     'The Modal factor for converting the yearly rate to monthly, halfyearly or quarterly rate.
        Dim dTerm As Integer  'The difference between the age of the main life and his spouse
        Dim iTempAge As Integer
        Dim iPentionRow As Integer
        Dim dAge As Integer
        Dim dSpouseAge As Integer
        Dim dBenefitsAtEnd As Double
        Dim dInsuredWithImmGIO As Double

        dTerm = 0

        'Modes of pension payments
        iPentionFrqncy = 1
        ' Sets the number of payments a year; this divides the yearly benefit at the end. An
        ' unmatched mode keeps 1.
        Select Case iModePension
            Case LAProducts.Auto.ModePension.Yearly
                iPentionFrqncy = 1
            Case LAProducts.Auto.ModePension.HalfYearly
                iPentionFrqncy = 2
            Case LAProducts.Auto.ModePension.Quarterly
                iPentionFrqncy = 4
            Case LAProducts.Auto.ModePension.Monthly
                iPentionFrqncy = 12
        End Select

        'Calculating the age of the person
        dAge = iEntryAge + 1

        ' Advances the spouse's age by the term so it lines up with dAge. For example, a spouse
        ' aged 30 on a 10-year term becomes 40.
        iSpouseAge = iSpouseAge + iTerm

        ' The gap is main life minus spouse for a male main life and spouse minus main life
        ' otherwise. It is worked out before any swap below, so it always measures the male's age
        ' over the female's. For example, a male of 56 and a female of 52 give a gap of 4.
        If iGender = LAProducts.Auto.Gender.Male Then
            dTerm = dAge - iSpouseAge
        Else
            dTerm = iSpouseAge - dAge
        End If

        ' For the two joint types, a female main life is swapped with the spouse and treated as
        ' male, so the rate is read at the male's age. Every other type with a female life has 4
        ' years taken off the age.
        If iPensionType = LAProducts.Auto.PensionType.JointLife100 Or iPensionType = LAProducts.Auto.PensionType.JointLife60 Then
            If iGender = LAProducts.Auto.Gender.Female Then
                iTempAge = dAge
                dAge = iSpouseAge
                iSpouseAge = iTempAge
                iGender = LAProducts.Auto.Gender.Male
            End If
        Else
            If iGender = LAProducts.Auto.Gender.Female Then
                dAge = dAge - 4
            End If
        End If

        ' By this point a joint case with a female main life has already been recast as male. In
        ' practice the row is therefore dAge - 20, so entry age 55 gives dAge 56 and iAge 36.
        If iPensionType = LAProducts.Auto.PensionType.JointLife100 Or iPensionType = LAProducts.Auto.PensionType.JointLife60 Then
            If iGender = LAProducts.Auto.Gender.Female Then
                iAge = iSpouseAge - 20
            Else
                iAge = dAge - 20
            End If
        Else
            iAge = dAge - 20
        End If

        ' Each pension type maps to one life table row. A type that matches none of these checks
        ' leaves iPentionRow at 0.
        If iPensionType = LAProducts.Auto.PensionType.SingleLife Then
            'Life Table No.1
            iPentionRow = 1
        End If

        If iPensionType = LAProducts.Auto.PensionType.LifeJoinLife100 Then
            'Life Table No.2
            iPentionRow = 2
        End If

        If iPensionType = 4 Then
            'Life Table No.11
            iPentionRow = 11
        End If

        If iPensionType = 5 Then
            'Life Table No.12
            iPentionRow = 12
        End If

        If iPensionType = 6 Then
            'Life Table No.13
            iPentionRow = 13
        End If

        ' JointLife100 picks its row from the age gap: 0 or less gives row 3, 1 to 5 gives row 5,
        ' 6 to 10 gives row 7 and above 10 gives row 9. For example, a gap of 4 reads row 5.
        If iPensionType = LAProducts.Auto.PensionType.JointLife100 Then
            If dTerm <= 0 Then
                'Life Table No.03
                iPentionRow = 3
            End If
            If dTerm > 0 And dTerm <= 5 Then
                'Life Table No.05
                iPentionRow = 5
            End If
            If dTerm > 5 And dTerm <= 10 Then
                'Life Table No.07
                iPentionRow = 7
            End If
            If dTerm > 10 Then
                'Life Table No.09
                iPentionRow = 9
            End If
        End If

        ' The survivor-60 variant uses the even rows instead: a gap of 0 or less gives 4, 1 to 5
        ' gives 6, 6 to 10 gives 8 and above 10 gives 10.
        If iPensionType = LAProducts.Auto.PensionType.JointLifeSurvivor60 Then
            If dTerm <= 0 Then
                'Life Table No.04
                iPentionRow = 4
            End If
            If dTerm > 0 And dTerm <= 5 Then
                'Life Table No.06
                iPentionRow = 6
            End If
            If dTerm > 5 And dTerm <= 10 Then
                'Life Table No.08
                iPentionRow = 8
            End If
            If dTerm > 10 Then
                'Life Table No.10
                iPentionRow = 10
            End If
        End If

        ' Each payment frequency has its own rate table, read at the age row and pension row
        ' worked out above. An unmatched mode leaves the rate at 0.
        Select Case iModePension
            Case LAProducts.Auto.ModePension.Monthly
                dInsuredWithImmGIO = dbUtility.getIARate("LTI_Monthly_48", iAge, iPentionRow)
            Case LAProducts.Auto.ModePension.HalfYearly
                dInsuredWithImmGIO = dbUtility.getIARate("LTI_Half_Yearly_48", iAge, iPentionRow)
            Case LAProducts.Auto.ModePension.Quarterly
                dInsuredWithImmGIO = dbUtility.getIARate("LTI_Quarterly_48", iAge, iPentionRow)
            Case LAProducts.Auto.ModePension.Yearly
                dInsuredWithImmGIO = dbUtility.getIARate("LTI_Yearly_48", iAge, iPentionRow)
        End Select

        Dim dDiscounterORG As Double
        Dim dDiscounterNew As Double

        ' The discount row is chosen by the fund value divided by the rate, times 1000, rounded to
        ' 2 decimals. A fund of 500000 at rate 10000 gives 50000.
        dDiscounterORG = getValueRangeLookUp("LTI_DiscountRates", 0, 1, 2, Math.Round(dFundValue / (dInsuredWithImmGIO) * 1000, 2))

        dDiscounterNew = 1 - dDiscounterORG

        ' The rate is per 1000 and is raised by the discount. Continuing the example with a
        ' discount of 0.01: 500000 × 1000 / (10000 × 0.99) is about 50505.05 a year. For monthly
        ' payments this is divided by 12 and rounded to 4209.
        dBenefitsAtEnd = dFundValue * 1000 / (dInsuredWithImmGIO * dDiscounterNew)
        getAnnuity = System.Math.Round(dBenefitsAtEnd / (iPentionFrqncy), 0)
    End Function

    'Function to calculate Premium Allocation Charges.
    Public Function getPremiumAllocationChargesLSA(ByVal dPremiumAmount As Double, ByVal iYear As Short) As Double
        Dim dPremiumAllocation As Double
        ' The factor in column 1 for this year is a fraction of the premium, and the charge is
        ' that factor times the premium.
        dPremiumAllocation = getValueLookUp("LSA_PremiumAllocationCharges", 1, iYear)
        getPremiumAllocationChargesLSA = dPremiumAllocation * dPremiumAmount
    End Function

    'Function to calculate Mortality Charges.
    Public Function getMortalityChargesForLSA(ByVal dSumAssured As Double, ByVal iAge As Short, ByVal GenderStat As String) As Double
        getMortalityChargesForLSA = 0

        If iAge < 7 Then
            getMortalityChargesForLSA = 0
            Exit Function
        End If

        ' Gender is passed as text and must be exactly "Male" or "Female". Any other text,
        ' including different capitalisation, leaves the charge at 0. The rate is per 1000 of sum
        ' assured.
        If GenderStat = "Male" Then
            getMortalityChargesForLSA = (dSumAssured * getValueLookUp("LSA_MortalityCharges", 1, iAge)) / 1000.0#
        ElseIf GenderStat = "Female" Then
            getMortalityChargesForLSA = (dSumAssured * getValueLookUp("LSA_MortalityCharges_Female", 1, iAge)) / 1000.0#
        End If
        If getMortalityChargesForLSA < 0 Then getMortalityChargesForLSA = 0
    End Function

    'Function for getting FMC for LSA & LSAP
    Public Function getFMCLSA(ByVal iAge As Byte, ByVal Type As FMCType) As Double
        ' The FMCType enum value chooses the column of the LSRP table and the age chooses the row.
        getFMCLSA = getValueLookUp("LSRP_LCBPS", CShort(Type), iAge)
    End Function

    'Function to get GA Factor
    Public Function getGAFactorLSA(ByVal Term As Byte, ByVal PPT As Boolean) As Double
        ' A True PPT flag reads column 2 of the maturity addition table and False reads column 1,
        ' both at the row for the term.
        If PPT Then getGAFactorLSA = getValueLookUp("LSA_GuaranteedMaturityAddition", 2, Term) Else getGAFactorLSA = getValueLookUp("LSA_GuaranteedMaturityAddition", 1, Term)
    End Function

    'Function To Get GA Factor For LSAP
    Public Function getGAFactorLSAP(ByVal Term As Byte) As Double
        getGAFactorLSAP = getValueLookUp("LSAP_GuaranteedMaturityAdditio", 1, Term)
    End Function

    'Surrender Value Function for LSA
    Public Function getSurrenderValueForLSA(ByVal dFundValue As Double, ByVal iYear As Short) As Double
        Dim UBoundRow As Short
        UBoundRow = getUBoundRow("LSA_SurrenderValue")
        ' Amount lookup for LSA: the factor from the capped row times the fund value.
        getSurrenderValueForLSA = getValueLookUp("LSA_SurrenderValue", 1, IIf(iYear <= UBoundRow, iYear, UBoundRow + 1)) * dFundValue
    End Function

    Public Function GetWithDrawlValue(ByVal dblFundValueLastYear As Double, ByVal dblWithdrawlPCT As Double) As Double
        ' The withdrawal is given as a percentage, so a fund of 200000 at 5 gives 10000.
        GetWithDrawlValue = dblFundValueLastYear * dblWithdrawlPCT / 100
    End Function

    Public Shared Function GetDeathBenefit(ByVal intAge As Integer, ByVal dblDeathBenefit As Double, ByVal dblFundValue As Double, ByVal dblGuranteedFundValue As Double) As Double
        ' Shared, so no instance is needed. It returns the larger of the death benefit and the
        ' fund value; for example, 300000 and 320000 give 320000.
        GetDeathBenefit = Math.Max(dblDeathBenefit, dblFundValue)
    End Function

    Public Shared Function GetDeathBenefitLLW(ByVal intAge As Integer, ByVal dblDeathBenefit As Double, ByVal dblFundValue As Double, ByVal dblGuranteedFundValue As Double) As Double
        GetDeathBenefitLLW = Math.Max(dblDeathBenefit, dblFundValue)

    End Function

    Public Function GetPremiumAllocationCharges(ByVal dblPremiumAmount As Double, ByVal intYear As Integer, ByVal tblPremiumAllocation As String) As Double
        Try
            ' Only years 1 to 3 take a charge, and the table factor is a fraction multiplied by
            ' the premium with no division by 100. Year 4 onward gives 0, as does any exception
            ' from the lookup.
            If intYear <= 3 Then GetPremiumAllocationCharges = dblPremiumAmount * (getValueLookUp(tblPremiumAllocation, 1, intYear)) Else GetPremiumAllocationCharges = 0
        Catch exp As Exception
            GetPremiumAllocationCharges = 0
        End Try
    End Function

    'Gets the Premium Allocation Charge based on them table passed
    Public Function GetPremiumAllocationChargesForLLW(ByVal dblPremiumAmount As Double, ByVal intYear As Integer, ByVal tblPremiumAllocation As String) As Double
        Try
            Dim dPremiumFactor As Double = 0

            ' The rate steps at 500000: a premium of 500000 is charged 4% (20000), while 499999 is
            ' charged 5% (24999.95). The year and table arguments do not enter the calculation.
            If (dblPremiumAmount >= 500000) Then
                dPremiumFactor = 0.04
            Else
                dPremiumFactor = 0.05
            End If

            GetPremiumAllocationChargesForLLW = dblPremiumAmount * dPremiumFactor
        Catch exp As Exception
            GetPremiumAllocationChargesForLLW = 0
        End Try
    End Function

    'Gets the Agent Commitions for LLWSP through Income stream
    Public Function GetAgentCommisionForLLWSP(ByVal dblPremium As Double, ByVal intYear As Integer, ByVal tblAgentCommisionRates As String) As Double
        Dim dblAgentCommRate As Double
        Dim dblAgentCommision As Double

        ' Column 1 of the supplied table is the commission rate. The payout methods below read
        ' column 2 of their tables.
        dblAgentCommRate = getValueLookUp(tblAgentCommisionRates, 1, intYear)
        dblAgentCommision = dblAgentCommRate * dblPremium

        If dblAgentCommision < 0 Then dblAgentCommision = 0

        GetAgentCommisionForLLWSP = dblAgentCommision
    End Function

    'Gets the Agent Commitions for LLSP through Payout
    Function GetAgentPayoutForLLPSP(ByVal dblPremium As Double, ByVal intYear As Integer, ByVal tblAgentCommisionRates As String) As Double
        Dim dblAgentCommRate As Double
        Dim dblAgentPayout As Double

        ' Payout rate from column 2 times the premium, floored at 0 so that negative rates give
        ' nothing.
        dblAgentCommRate = getValueLookUp(tblAgentCommisionRates, 2, intYear)
        dblAgentPayout = dblAgentCommRate * dblPremium

        If dblAgentPayout < 0 Then dblAgentPayout = 0

        GetAgentPayoutForLLPSP = dblAgentPayout
    End Function

    'Gets the Payout Commitions for LLWSP through Income stream
    Public Function GetPayoutCommisionForLLWSP(ByVal dblPremium As Double, ByVal intYear As Integer, ByVal tblAgentCommisionRates As String) As Double
        Dim dblAgentCommRate As Double
        Dim dblAgentCommision As Double

        ' Same column-2 rate times premium and zero floor as the payout method above, under a
        ' commission name.
        dblAgentCommRate = getValueLookUp(tblAgentCommisionRates, 2, intYear)
        dblAgentCommision = dblAgentCommRate * dblPremium

        If dblAgentCommision < 0 Then dblAgentCommision = 0

        GetPayoutCommisionForLLWSP = dblAgentCommision
    End Function

    'Gets the Premium Allocation Charge for Life Term Protection Max (LTPM)
    Public Function GetPremiumAllocationChargesForLTPM(ByVal dblPremiumAmount As Double, ByVal intYear As Integer, ByVal sPremiumFreq As String) As Double
        Try
            Dim mFreq As Integer = 1
            ' Frequency text is compared in upper case, so capitalisation does not matter.
            ' Half-yearly gives 2 and each listed monthly payment method gives 12. Any other text,
            ' quarterly included, counts as 1. A Nothing frequency throws, and the Catch turns
            ' that into 0.
            If sPremiumFreq.ToUpper = "HALF-YEARLY" Then
                mFreq = 2
            ElseIf sPremiumFreq.ToUpper = "MONTHLY-CASH" Or sPremiumFreq.ToUpper = "MONTHLY-CHEQUE" Or sPremiumFreq.ToUpper = "MONTHLY-ECS" Or sPremiumFreq.ToUpper = "MONTHLY-DIRECT DEBIT" Or sPremiumFreq.ToUpper = "MONTHLY-CREDIT CARD" Or sPremiumFreq.ToUpper = "MONTHLY-PDC" Or sPremiumFreq.ToUpper = "MONTHLY-DEMAND DRAFT" Then
                mFreq = 12
            End If
            ' The premium is annualised so that the bands below are tested on yearly amounts.
            dblPremiumAmount = dblPremiumAmount * mFreq
            ' Bands on annualised premium: 10000 to under 15000 pays 20% in year 1, 15000 to under
            ' 25000 pays 18%, and 25000 to under 50000 pays 16%. Everything else, including
            ' amounts under 10000, pays 14%. Years 2 and 3 pay 6% in every band and later years
            ' pay 0.
            If dblPremiumAmount >= 10000 And dblPremiumAmount < 15000 Then
                If intYear <= 1 Then
                    GetPremiumAllocationChargesForLTPM = dblPremiumAmount * 0.2
                ElseIf intYear >= 2 And intYear <= 3 Then
                    GetPremiumAllocationChargesForLTPM = dblPremiumAmount * 0.06
                Else
                    GetPremiumAllocationChargesForLTPM = 0
                End If
            ElseIf dblPremiumAmount >= 15000 And dblPremiumAmount < 25000 Then
                If intYear <= 1 Then
                    GetPremiumAllocationChargesForLTPM = dblPremiumAmount * 0.18
                ElseIf intYear >= 2 And intYear <= 3 Then
                    GetPremiumAllocationChargesForLTPM = dblPremiumAmount * 0.06
                Else
                    GetPremiumAllocationChargesForLTPM = 0
                End If
            ElseIf dblPremiumAmount >= 25000 And dblPremiumAmount < 50000 Then
                If intYear <= 1 Then
                    GetPremiumAllocationChargesForLTPM = dblPremiumAmount * 0.16
                ElseIf intYear >= 2 And intYear <= 3 Then
                    GetPremiumAllocationChargesForLTPM = dblPremiumAmount * 0.06
                Else
                    GetPremiumAllocationChargesForLTPM = 0
                End If
            Else
                If intYear <= 1 Then
                    GetPremiumAllocationChargesForLTPM = dblPremiumAmount * 0.14
                ElseIf intYear >= 2 And intYear <= 3 Then
                    GetPremiumAllocationChargesForLTPM = dblPremiumAmount * 0.06
                Else
                    GetPremiumAllocationChargesForLTPM = 0
                End If
            End If
            ' The charge is brought back to one instalment. For example, a monthly premium of 1500
            ' annualises to 18000, falls in the 18% band in year 1 (3240), and becomes 270 per
            ' instalment.
            If GetPremiumAllocationChargesForLTPM > 0 Then GetPremiumAllocationChargesForLTPM = GetPremiumAllocationChargesForLTPM / mFreq 'Divide the amount by the corresponding frequency as we are multiplying the premium amount with the frequency mode
        Catch exp As Exception
            GetPremiumAllocationChargesForLTPM = 0
        End Try
    End Function

    'Gets the Premium Allocation Commission for Skool Mom365
    Public Function GetPremiumAllocationChargesForSKM(ByVal dblPremiumAmount As Double, ByVal intYear As Integer, ByVal sPremiumFreq As String, ByVal dblPremiumAllocChargePerc As Double) As Double
        Try
            Dim mFreq As Integer = 1
            If sPremiumFreq.ToUpper = "HALF-YEARLY" Then
                mFreq = 2
            ElseIf sPremiumFreq.ToUpper = "MONTHLY-CASH" Or sPremiumFreq.ToUpper = "MONTHLY-CHEQUE" Or sPremiumFreq.ToUpper = "MONTHLY-ECS" Or sPremiumFreq.ToUpper = "MONTHLY-DIRECT DEBIT" Or sPremiumFreq.ToUpper = "MONTHLY-CREDIT CARD" Or sPremiumFreq.ToUpper = "MONTHLY-PDC" Or sPremiumFreq.ToUpper = "MONTHLY-DEMAND DRAFT" Then
                mFreq = 12
            End If

            ' The percentage is applied as a multiplier, so a 5% charge must be passed as 0.05.
            ' Any exception returns 0.
            GetPremiumAllocationChargesForSKM = dblPremiumAmount * dblPremiumAllocChargePerc

        Catch exp As Exception
            GetPremiumAllocationChargesForSKM = 0
        End Try
    End Function

    'Gets the Premium Allocation Factor based on them table passed
    Public Function GetPremiumAllocationFactor(ByVal dblPremiumAmount As Double, ByVal col As Integer, ByVal intYear As Integer, ByVal tblPremiumAllocation As String) As Double
        Try
            ' Unlike the _LTP version, this applies no year cap and no division by 100. The table
            ' value is a fraction used as given, and lookup errors give 0.
            GetPremiumAllocationFactor = dblPremiumAmount * (getValueLookUp(tblPremiumAllocation, col, intYear))
        Catch exp As Exception
            GetPremiumAllocationFactor = 0
        End Try
    End Function

    'Gets the Mortality Rate (per 1000)
    Public Function GetMortalityCharges(ByVal dblDeathBenefit As Double, ByVal intAge As Integer, ByVal intGender As Integer, ByVal tblMortalityCharges As String) As Double
        Dim dblMortalityCharges As Double
        ' Gender 1 reads column 1 and any other value reads column 2.
        If intGender = 1 Then
            'Male
            dblMortalityCharges = getValueLookUp(tblMortalityCharges, 1, intAge)
        Else
            'Female
            dblMortalityCharges = getValueLookUp(tblMortalityCharges, 2, intAge)
        End If
        ' Dividing by 12000 treats the table rate as per 1000 a year and takes one twelfth of it.
        ' For example, a rate of 2.4 on a death benefit of 1000000 gives a charge of 200.
        GetMortalityCharges = (dblMortalityCharges * dblDeathBenefit) / 12000
        If GetMortalityCharges < 0 Then GetMortalityCharges = 0
    End Function

    Public Function GetMortalityChargesACE(ByVal dblDeathBenefit As Double, ByVal intAge As Integer, ByVal intGender As Integer, ByVal tblMortalityCharges As String) As Double
        ' Same monthly per-1000 charge as GetMortalityCharges, except that ages under 7 return 0
        ' before any lookup.
        If intAge < 7 Then
            GetMortalityChargesACE = 0
            Exit Function
        End If

        Dim dblMortalityCharges As Double
        If intGender = 1 Then
            'Male
            dblMortalityCharges = getValueLookUp(tblMortalityCharges, 1, intAge)
        Else
            'Female
            dblMortalityCharges = getValueLookUp(tblMortalityCharges, 2, intAge)
        End If
        GetMortalityChargesACE = (dblMortalityCharges * dblDeathBenefit) / 12000
        If GetMortalityChargesACE < 0 Then GetMortalityChargesACE = 0
    End Function


    'Gets the Mortality Rate (per 1000)
    Public Function GetMortalityChargesLLW(ByVal dblDeathBenefit As Double, ByVal intAge As Integer, ByVal intGender As Integer, ByVal tblMortalityCharges As String) As Double
        Dim dblMortalityCharges As Double
        If intGender = 1 Then
            'Male
            dblMortalityCharges = getValueLookUp(tblMortalityCharges, 1, intAge)
        Else
            'Female
            dblMortalityCharges = getValueLookUp(tblMortalityCharges, 2, intAge)
        End If
        ' Same formula as GetMortalityCharges: the gender column rate times the death benefit,
        ' divided by 12000 and floored at 0.
        GetMortalityChargesLLW = (dblMortalityCharges * dblDeathBenefit) / 12000
        If GetMortalityChargesLLW < 0 Then GetMortalityChargesLLW = 0
    End Function

    'Gets the Mortality Rate (per 1000) for Life Stage Whole Life ( Variable )
    Public Function GetMortalityChargesLSW(ByVal dblDeathBenefit As Double, ByVal intAge As Integer, ByVal intGender As Integer, ByVal tblMortalityCharges As String) As Double
        Dim dblMortalityCharges As Double = 0


        If intGender = 1 Then
            'Male
            dblMortalityCharges = getValueLookUp(tblMortalityCharges, 1, intAge)
        Else
            'Female
            dblMortalityCharges = getValueLookUp(tblMortalityCharges, 2, intAge)
        End If
        ' Monthly charge from a per-1000 yearly rate, as in the methods above. Negative table
        ' rates are floored at 0.
        GetMortalityChargesLSW = (dblMortalityCharges * dblDeathBenefit) / 12000
        If GetMortalityChargesLSW < 0 Then GetMortalityChargesLSW = 0
    End Function


    'Gets the Mortality Rate (per 1000) for Life Stage Whole Life ( Variable ) II
    Public Function GetMortalityChargesLSWII(ByVal dblDeathBenefit As Double, ByVal intAge As Integer, ByVal intGender As Integer, ByVal tblMortalityCharges As String) As Double
        Dim dblMortalityCharges As Double = 0


        If intGender = 1 Then
            'Male
            dblMortalityCharges = getValueLookUp(tblMortalityCharges, 1, intAge)
        Else
            'Female
            dblMortalityCharges = getValueLookUp(tblMortalityCharges, 2, intAge)
        End If
        ' Gender 1 reads column 1 and other values read column 2. The result is the rate times the
        ' death benefit over 12000, never below 0.
        GetMortalityChargesLSWII = (dblMortalityCharges * dblDeathBenefit) / 12000
        If GetMortalityChargesLSWII < 0 Then GetMortalityChargesLSWII = 0
    End Function

End Class
