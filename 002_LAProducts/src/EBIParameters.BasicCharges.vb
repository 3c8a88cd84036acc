' Provides the arithmetic for a month-by-month policy projection: mortality and rider charges,
' agent commission, premium timing, fund growth, surrender values and death benefits. Instance
' methods read rate tables by name through getValueLookUp, while the Shared methods take their
' rates, growth factors or DataTables as arguments. No state is kept between calls. Each function
' works only from its arguments, so the caller feeds the previous month's outputs back in (last
' fund value, previous RGF value, summed charges) and must call them in month order. Most charge
' and commission functions floor their result at zero.
Imports LAProducts
Partial Public Class EBIParameters

#Region "Charges"

#Region "Mortality Charges"
    ''' <summary>
    ''' Returns the monthly mortality charge: the looked-up rate times the death benefit divided by
    ''' 12000. For example, a rate of 1.2 on a benefit of 100000 gives 10. Unlike the LTPM variant,
    ''' the result is not floored at zero.
    ''' </summary>
    Public Function GetMortalityChargesForLTM(ByVal dblDeathBenefit As Double, ByVal intAge As Integer, ByVal intGender As Integer, ByVal tblMortalityCharges As String) As Double
        Dim dblMortalityCharge As Double

        ' Ages below 7 are charged nothing and skip the table lookup entirely.
        If intAge < 7 Then
            Return 0
        End If

        ' Gender 1 reads column 1 of the table. Any other value, including 0, falls through to
        ' column 2.
        If intGender = 1 Then
            dblMortalityCharge = getValueLookUp(tblMortalityCharges, 1, intAge)
        Else
            dblMortalityCharge = getValueLookUp(tblMortalityCharges, 2, intAge)
        End If

        Return dblMortalityCharge * dblDeathBenefit / 12000
    End Function
    ''' <summary>
    ''' Uses the same rate, age cut-off and 12000 divisor as GetMortalityChargesForLTM, but a
    ''' negative rate is clamped to a zero charge.
    ''' </summary>
    Public Function GetMortalityChargesForLTPM(ByVal dblDeathBenefit As Double, ByVal intAge As Integer, ByVal intGender As Integer, ByVal tblMortalityCharges As String) As Double
        Dim dblMortalityCharge As Double
        Dim dblRate As Double
        If intAge < 7 Then
            dblMortalityCharge = 0
        Else
            If intGender = 1 Then
                dblRate = getValueLookUp(tblMortalityCharges, 1, intAge)
            Else
                dblRate = getValueLookUp(tblMortalityCharges, 2, intAge)
            End If
            dblMortalityCharge = dblRate * dblDeathBenefit / 12000
        End If
        If dblMortalityCharge < 0 Then dblMortalityCharge = 0
        Return dblMortalityCharge
    End Function
    ''' <summary>
    ''' The charge base is the larger of the sum assured and 105% of summed premiums, and strType
    ''' rather than intGender picks the column. For example, with premiums 100000 (base 105000) and
    ''' sum assured 90000, a rate of 2 gives 2 × 105000 / 12000 = 17.5.
    ''' </summary>
    Public Function GetMortalityChargesSKP(ByVal strType As String, ByVal dblSAAmount As Double, ByVal dblSumFinalPremiumAmount As Double, ByVal intAge As Integer, ByVal intSPAge As Integer, ByVal intGender As Integer, ByVal tblMortalityCharges As String) As Double
        Dim intType As Integer
        Dim dblMortalityCharge As Double
        ' Ages below 20 return 0 before any lookup.
        If intAge < 20 Then Return 0
        If intGender = 2 And intAge > 8 Then
            intAge = intAge
        End If
        ' strType is compared upper-cased, so "male", "Male" and "MALE" all match. A value
        ' matching none of the three branches leaves the rate at 0, so the result is 0.
        If strType.ToUpper() = "MALE" Then
            intType = 1
            dblMortalityCharge = getValueLookUp(tblMortalityCharges, intType, intAge)
        ElseIf strType.ToUpper = "FEMALE" Then
            intType = 2
            dblMortalityCharge = getValueLookUp(tblMortalityCharges, intType, intAge)
        ElseIf strType.ToUpper() = "JOINT" Then
            ' A joint life adds the column-1 rate at intAge to the column-2 rate at the second
            ' life's age intSPAge.
            dblMortalityCharge = getValueLookUp(tblMortalityCharges, 1, intAge)
            dblMortalityCharge += getValueLookUp(tblMortalityCharges, 2, intSPAge) 'Joint case
            intType = 3
        End If

        If dblMortalityCharge < 0 Then dblMortalityCharge = 0

        Dim dblZ As Double
        dblZ = dblSumFinalPremiumAmount * 1.05
        ' If the sum assured is exactly equal to 105% of premiums, the Else branch uses dblZ,
        ' which gives the same base.
        If dblSAAmount > dblZ Then
            dblMortalityCharge = dblMortalityCharge * dblSAAmount / 12000
        Else
            dblMortalityCharge = dblMortalityCharge * dblZ / 12000
        End If
        ' The 5% reduction for a joint life is applied after the base multiplication. For example,
        ' a charge of 20 becomes 19.
        If strType.ToUpper() = "JOINT" Then
            dblMortalityCharge *= 0.95
        End If
        Return dblMortalityCharge
    End Function

#End Region

#Region "TAX"



    ''' <summary>
    ''' Commission is the rate looked up for the policy year (second argument 1, third argument
    ''' intYear) times the premium, floored at zero.
    ''' </summary>
    Public Function GetAgentCommisionForLTPM(ByVal dblPremium As Double, ByVal intYear As Integer, ByVal tblAgentCommisionRates As String) As Double
        Dim dblCommisionRates As Double
        Dim dblCommision As Double

        dblCommisionRates = getValueLookUp(tblAgentCommisionRates, 1, intYear)

        dblCommision = dblCommisionRates * dblPremium
        If dblCommision < 0 Then dblCommision = 0
        Return dblCommision
    End Function
    ''' <summary>
    ''' Adds 0.5% of any positive top-up to the year's rate-times-premium commission. For example, a
    ''' rate of 0.1 on premium 10000 with top-up 20000 gives 1000 + 100 = 1100.
    ''' </summary>
    Public Function GetAgentCommisionForAP(ByVal dblPremium As Double, ByVal intYear As Integer, ByVal tblAgentCommisionRates As String, ByVal dblTopup As Double) As Double
        Dim dblCommisionRates As Double
        Dim dblCommision As Double

        dblCommisionRates = getValueLookUp(tblAgentCommisionRates, 1, intYear)

        dblCommision = dblCommisionRates * dblPremium
        If (dblTopup > 0) Then dblCommision = dblCommision + (dblTopup * 0.005)
        If dblCommision < 0 Then dblCommision = 0
        Return dblCommision
    End Function
    ''' <summary>
    ''' Uses the same formula as GetAgentCommisionForAP, including the 0.5% top-up term.
    ''' </summary>
    Public Function GetAgentCommisionForLSW(ByVal dblPremium As Double, ByVal intYear As Integer, ByVal tblAgentCommisionRates As String, ByVal dblTopup As Double) As Double
        Dim dblCommisionRates As Double
        Dim dblCommision As Double

        dblCommisionRates = getValueLookUp(tblAgentCommisionRates, 1, intYear)

        dblCommision = dblCommisionRates * dblPremium
        If (dblTopup > 0) Then dblCommision = dblCommision + (dblTopup * 0.005)
        If dblCommision < 0 Then dblCommision = 0
        Return dblCommision
    End Function
    ''' <summary>
    ''' When the table argument is the literal "Agency" and the year is 1, a flat 5% rate is used
    ''' with no lookup.
    ''' </summary>
    Public Function GetAgentCommisionForLSWII(ByVal dblPremium As Double, ByVal intYear As Integer, ByVal tblAgentCommisionRates As String, ByVal dblTopup As Double) As Double
        Dim dblCommisionRates As Double
        Dim dblCommision As Double

        If tblAgentCommisionRates = "Agency" And intYear = 1 Then
            dblCommisionRates = 0.05
        Else
            ' In every other case the passed table name is replaced, so the lookup always reads
            ' "LSWII_AgentCommisionRates". The parameter is ByVal, so the caller's string is
            ' unchanged.
            tblAgentCommisionRates = "LSWII_AgentCommisionRates"
            dblCommisionRates = getValueLookUp(tblAgentCommisionRates, 1, intYear)
        End If

        dblCommision = dblCommisionRates * dblPremium
        If (dblTopup > 0) Then dblCommision = dblCommision + (dblTopup * 0.005)
        If dblCommision < 0 Then dblCommision = 0
        Return dblCommision
    End Function
    ''' <summary>
    ''' Has the same "Agency" first-year 5% rule as the LSWII variant, but otherwise looks up the
    ''' passed table name. An "Agency" argument in later years therefore looks up a table with that
    ''' name.
    ''' </summary>
    Public Function GetAgentCommisionForIE(ByVal dblPremium As Double, ByVal intYear As Integer, ByVal tblAgentCommisionRates As String, ByVal dblTopup As Double) As Double
        Dim dblCommisionRates As Double
        Dim dblCommision As Double

        If tblAgentCommisionRates = "Agency" And intYear = 1 Then
            dblCommisionRates = 0.05
        Else
            dblCommisionRates = getValueLookUp(tblAgentCommisionRates, 1, intYear)
        End If

        dblCommision = dblCommisionRates * dblPremium
        If (dblTopup > 0) Then dblCommision = dblCommision + (dblTopup * 0.005)
        If dblCommision < 0 Then dblCommision = 0
        Return dblCommision
    End Function
    ''' <summary>
    ''' Returns the plain rate-for-year times premium, floored at zero, with no top-up term.
    ''' </summary>
    Public Function GetAgentCommisionForEP2(ByVal dblPremium As Double, ByVal intYear As Integer, ByVal tblAgentCommisionRates As String) As Double
        Dim dblCommisionRates As Double
        Dim dblCommision As Double

        dblCommisionRates = getValueLookUp(tblAgentCommisionRates, 1, intYear)

        dblCommision = dblCommisionRates * dblPremium
        If dblCommision < 0 Then dblCommision = 0
        Return dblCommision
    End Function
    ''' <summary>
    ''' Despite its name, returns the commission amount (rate times premium), not the rate itself.
    ''' </summary>
    Public Function GetAgentCommisionRates(ByVal dblPremium As Double, ByVal intYear As Integer, ByVal tblAgentCommisionRates As String) As Double
        Dim dblCommisionRates As Double
        Dim dblCommision As Double

        dblCommisionRates = getValueLookUp(tblAgentCommisionRates, 1, intYear)

        dblCommision = dblCommisionRates * dblPremium
        If dblCommision < 0 Then dblCommision = 0
        Return dblCommision
    End Function
    ''' <summary>
    ''' Uses the same rate-times-premium rule as GetAgentCommisionForLTPM.
    ''' </summary>
    Public Function GetAgentCommisionForSKM(ByVal dblPremium As Double, ByVal intYear As Integer, ByVal tblAgentCommisionRates As String) As Double
        Dim dblCommisionRates As Double
        Dim dblCommision As Double

        dblCommisionRates = getValueLookUp(tblAgentCommisionRates, 1, intYear)

        dblCommision = dblCommisionRates * dblPremium
        If dblCommision < 0 Then dblCommision = 0
        Return dblCommision
    End Function
    ''' <summary>
    ''' Uses the same rate-times-premium rule as GetAgentCommisionForLTPM.
    ''' </summary>
    Public Function GetAgentCommisionForSKA(ByVal dblPremium As Double, ByVal intYear As Integer, ByVal tblAgentCommisionRates As String) As Double
        Dim dblCommisionRates As Double
        Dim dblCommision As Double

        dblCommisionRates = getValueLookUp(tblAgentCommisionRates, 1, intYear)

        dblCommision = dblCommisionRates * dblPremium
        If dblCommision < 0 Then dblCommision = 0
        Return dblCommision
    End Function
    ''' <summary>
    ''' Uses the same rate-times-premium rule as GetAgentCommisionForLTPM.
    ''' </summary>
    Public Function GetAgentCommisionForLTM(ByVal dblPremium As Double, ByVal intYear As Integer, ByVal tblAgentCommisionRates As String) As Double
        Dim dblCommisionRates As Double
        Dim dblCommision As Double

        dblCommisionRates = getValueLookUp(tblAgentCommisionRates, 1, intYear)

        dblCommision = dblCommisionRates * dblPremium
        If dblCommision < 0 Then dblCommision = 0
        Return dblCommision
    End Function
    ''' <summary>
    ''' Uses the same rate-times-premium rule as GetAgentCommisionForLTPM.
    ''' </summary>
    Public Function GetAgentCommisionForPW(ByVal dblPremium As Double, ByVal intYear As Integer, ByVal tblAgentCommisionRates As String) As Double
        Dim dblCommisionRates As Double
        Dim dblCommision As Double

        dblCommisionRates = getValueLookUp(tblAgentCommisionRates, 1, intYear)

        dblCommision = dblCommisionRates * dblPremium
        If dblCommision < 0 Then dblCommision = 0
        Return dblCommision
    End Function

#End Region

#Region "IBR Charges"
    ''' <summary>
    ''' Ages below 8 are not charged. Otherwise the charge is the rate times the death benefit
    ''' divided by 12000, floored at zero.
    ''' </summary>
    Public Function GetIBRCharges(ByVal dblDeathBenefit As Double, ByVal intAge As Integer, ByVal intterm As Integer, ByVal tblIBRCharges As String) As Double
        Dim dblRate As Double
        Dim dblIBRCharges As Double
        If intAge < 8 Then Return 0
        ' The column is the term minus 9, so a term of 10 reads column 1 and a term of 15 reads
        ' column 6.
        dblRate = getValueLookUp(tblIBRCharges, intterm - 9, intAge)
        dblIBRCharges = dblRate * dblDeathBenefit / 12000
        If dblIBRCharges < 0 Then dblIBRCharges = 0
        Return dblIBRCharges
    End Function
#End Region
#Region "Waiver Charges"
    ''' <summary>
    ''' The term selects the column directly and there is no age cut-off, so every age goes to the
    ''' lookup.
    ''' </summary>
    Public Function GetWaiverCharges(ByVal dblAmount As Double, ByVal intAge As Integer, ByVal intTerm As Integer, ByVal tblWaiverCharges As String) As Double
        Dim dblWaiverCharges As Double
        Dim dblCharges As Double
        dblCharges = getValueLookUp(tblWaiverCharges, intTerm, intAge)
        dblWaiverCharges = dblCharges * dblAmount / 12000
        If dblWaiverCharges < 0 Then dblWaiverCharges = 0
        Return dblWaiverCharges
    End Function
#End Region

#Region "XRT Charges"

    ''' <summary>
    ''' Reads columns 3 (gender 1) or 4 (any other gender) of the given table, scaled by a
    ''' multiplier from the first cell of "LSPA_XRTMultiple". There is no age cut-off.
    ''' </summary>
    Public Function GetXRTCharges(ByVal dblDeathBenefit As Double, ByVal intAge As Integer, ByVal intGender As Integer, ByVal tblXRTCharges As String) As Double
        Dim dblXRT As Double
        Dim dblXRTRates As Double = 0
        If intGender = 1 Then
            dblXRTRates = getValueLookUp(tblXRTCharges, 3, intAge)
        Else
            dblXRTRates = getValueLookUp(tblXRTCharges, 4, intAge)
        End If


        ' The multiplier table name is fixed, so the same multiplier applies whatever
        ' tblXRTCharges is passed.
        dblXRT = getValueLookUp("LSPA_XRTMultiple", 1, 1) * dblXRTRates * dblDeathBenefit / 12000
        If dblXRT < 0 Then dblXRT = 0
        Return dblXRT
    End Function
    ''' <summary>
    ''' tblXRTCharges is not read. Rates always come from columns 3 or 4 of "SKM_Mortality", and the
    ''' multiplier comes from "SKM_XRTMultiples".
    ''' </summary>
    Public Function GetXRTChargesSKM(ByVal dblDeathBenefit As Double, ByVal intAge As Integer, ByVal intGender As Integer, ByVal tblXRTCharges As String) As Double
        Dim dblXRT As Double
        Dim dblXRTRates As Double = 0
        If intGender = 1 Then
            dblXRTRates = getValueLookUp("SKM_Mortality", 3, intAge)
        Else
            dblXRTRates = getValueLookUp("SKM_Mortality", 4, intAge)
        End If

        dblXRT = getValueLookUp("SKM_XRTMultiples", 1, 1) * dblXRTRates * dblDeathBenefit / 12000
        If dblXRT < 0 Then dblXRT = 0
        Return dblXRT
    End Function

#End Region

#Region "Surrender value"
    ''' <summary>
    ''' Years below 3 pay nothing, and years 3 and 4 pay the fund less a looked-up fraction. From
    ''' year 5 onward the full fund value is paid.
    ''' </summary>
    Public Function GetSurrenderValue(ByVal dblFundValue As Double, ByVal intYear As Short, ByVal tblSurrenderValue As String) As Double
        Dim maxYear As Short = getUBoundRow(tblSurrenderValue)
        If intYear < 3 Then Return 0
        If intYear = 3 Or intYear = 4 Then
            ' For example, a looked-up factor of 0.1 on a fund of 1000 in year 3 returns 900. IIf
            ' evaluates both of its branches before choosing one, and the choice depends on the
            ' row bound read through getUBoundRow.
            Return (1 - getValueLookUp(tblSurrenderValue, 1, IIf(intYear <= maxYear, intYear, maxYear + 1))) * dblFundValue
        End If
        Return dblFundValue
    End Function
#End Region

#Region "Tax on mortality"

    ''' <summary>
    ''' dblTaxPercent must be a fraction: 0.15 on 100 gives 15, while passing 15 gives 1500.
    ''' </summary>
    Public Function GetTax(ByVal dblAmount As Double, ByVal dblTaxPercent As Double) As Double
        Return dblAmount * dblTaxPercent
    End Function

#End Region

#End Region

#Region "Functions"

#Region "Basic"

    ''' <summary>
    ''' Subtracts the premium allocation charge from the premium. The result is not floored, so a
    ''' charge above the premium gives a negative amount.
    ''' </summary>
    Public Function GetAmountAvailableForInvestment(ByVal dblPremiumAmount As Double, ByVal dblPremiumAllocationCharges As Double) As Double
        Return dblPremiumAmount - dblPremiumAllocationCharges
    End Function

    ''' <summary>
    ''' Returns the premium received in a given month. YEARLY pays in months 1, 13, 25 and so on,
    ''' and HALF-YEARLY pays in months 1, 7, 13 and so on. An unrecognised frequency returns 0.
    ''' </summary>
    Public Shared Function GetAnnualPremium(ByVal strPremiumFrequency As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal dblModalPremium As Double) As Double
        If strPremiumFrequency = "YEARLY" And intMonth Mod 12 = 1 Then Return dblModalPremium
        If strPremiumFrequency = "HALF-YEARLY" And intMonth Mod 6 = 1 Then Return dblModalPremium
        If strPremiumFrequency = "MONTHLY-ECS" Then
            ' For MONTHLY-ECS in year 1, month 1 collects two instalments and month 2 collects
            ' none. Months 3 to 12 collect one each, so the year still totals 12.
            If intYear = 1 Then
                If intMonth = 1 Then
                    Return dblModalPremium * 2
                ElseIf intMonth < 3 Then
                    Return 0
                Else
                    Return dblModalPremium
                End If
            Else
                Return dblModalPremium
            End If
        ElseIf strPremiumFrequency = "MONTHLY-CASH" Then
            ' For MONTHLY-CASH in year 1, month 1 collects four instalments and months 2 to 4
            ' collect none. Months 5 to 12 add 8, for 12 in total.
            If intYear = 1 Then
                If intMonth = 1 Then
                    Return dblModalPremium * 4
                ElseIf intMonth < 5 Then
                    Return 0
                Else
                    Return dblModalPremium
                End If
            Else
                Return dblModalPremium
            End If
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Unlike GetAnnualPremium, both monthly frequencies pay one instalment every month with no
    ''' first-year advance, and intYear is not read.
    ''' </summary>
    Public Shared Function GetAnnualPremiumLSW(ByVal strPremiumFrequency As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal dblModalPremium As Double) As Double
        If strPremiumFrequency = "YEARLY" And intMonth Mod 12 = 1 Then Return dblModalPremium
        If strPremiumFrequency = "HALF-YEARLY" And intMonth Mod 6 = 1 Then Return dblModalPremium
        If strPremiumFrequency = "MONTHLY-ECS" Then
            Return dblModalPremium
        ElseIf strPremiumFrequency = "MONTHLY-CASH" Then
            Return dblModalPremium
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Behaves the same as GetAnnualPremiumLSW.
    ''' </summary>
    Public Shared Function GetAnnualPremiumLSWII(ByVal strPremiumFrequency As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal dblModalPremium As Double) As Double
        If strPremiumFrequency = "YEARLY" And intMonth Mod 12 = 1 Then Return dblModalPremium
        If strPremiumFrequency = "HALF-YEARLY" And intMonth Mod 6 = 1 Then Return dblModalPremium
        If strPremiumFrequency = "MONTHLY-ECS" Then
            Return dblModalPremium
        ElseIf strPremiumFrequency = "MONTHLY-CASH" Then
            Return dblModalPremium
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Reads column 1 of the fixed "LFTP_MortalityCharges" table, so gender only shifts the row,
    ''' not the column.
    ''' </summary>
    Public Function GetMortalityChargesForLTG(ByVal dblPremiumAmount As Double, ByVal intAge As Integer, ByVal intGender As Integer) As Double
        Dim dblMortalityCharges As Double

        Dim intRow As Double = 0

        ' Ages below 7 are charged nothing.
        If intAge < 7 Then Return 0

        ' Gender 2 reads the row two ages younger. For example, a 30-year-old reads row 28, and
        ' because ages below 7 already returned, the age is never reduced below 5.
        If intGender = 2 And intAge >= 2 Then intAge = intAge - 2

        intRow = intAge


        'Get rate per thousand
        dblMortalityCharges = getValueLookUp("LFTP_MortalityCharges", 1, intRow)

        ' A looked-up rate of 2 on 60000 gives 2 × 60000 / 12000 = 10, and a negative rate is
        ' clamped to 0.
        dblMortalityCharges = dblMortalityCharges * dblPremiumAmount / 12000
        If dblMortalityCharges < 0 Then dblMortalityCharges = 0

        Return dblMortalityCharges

    End Function



    ''' <summary>
    ''' The rate is passed in rather than looked up, and the result is not floored.
    ''' </summary>
    Public Shared Function GetADBRCharges(ByVal dblADBRSumAssured As Double, ByVal dblADBRCharges As Double) As Double
        Return dblADBRCharges * dblADBRSumAssured / 12000
    End Function

    Public Shared Function GetCIRCharges(ByVal dblCIRSumAssured As Double, ByVal dblCIRRATES As Double) As Double
        Return dblCIRRATES * dblCIRSumAssured / 12000
    End Function
    ''' <summary>
    ''' Divides by 1200 rather than 12000. For example, sum 100000 at rate 1.2 gives 100.
    ''' </summary>
    Public Shared Function GetWOPRCharges(ByVal dblWOPSumAssured As Double, ByVal dblWOPRates As Double) As Double
        Return dblWOPSumAssured * dblWOPRates / 1200
    End Function

    ''' <summary>
    ''' Rolls the RGF fund forward one month. The value is reduced by charges, then grown by the
    ''' scenario factor net of the fund management charge. At month 12 of year 5 the result is
    ''' floored at a guaranteed value.
    ''' </summary>
    Public Shared Function GetRGFFundValue(ByVal intYear As Integer, ByVal intMonth As Integer, ByVal Scenario As Byte, ByVal AAI As Double, ByVal RGFCharges As Double, ByVal PreviousYearRGFFV As Double, ByVal MonthTotalRGFFMC As Double, ByVal SumofRGFCharges As Double, ByVal RGFGuaranteedMultiple As Double, ByVal FirstYearAAI As Double)
        Dim RGFPostMC As Double
        Dim RGFGC As Double
        Dim RGFFV As Double
        ' Only the very first month starts from the allocated amount AAI. Every later month starts
        ' from the previous value, which the caller must supply.
        If intMonth = 1 And intYear = 1 Then
            RGFPostMC = AAI - RGFCharges
        Else
            RGFPostMC = PreviousYearRGFFV - RGFCharges
        End If
        ' Scenario 1 uses one growth constant and every other Scenario value uses the other.
        If Scenario = 1 Then
            RGFGC = (1 + 0.00797414042890385) * (1 - MonthTotalRGFFMC)
        Else
            RGFGC = (1 + 0.0048675505653433) * (1 - MonthTotalRGFFMC)
        End If
        RGFPostMC = RGFPostMC * RGFGC
        ' Outside the year 5, month 12 point, RGFFV stays at its default of 0, so Math.Max still
        ' floors every month's result at zero.
        If intYear = 5 And intMonth = 12 Then
            ' The guarantee is the first-year allocation less all RGF charges taken, times the
            ' guaranteed multiple. For example, (10000 − 800) × 1.1 = 10120.
            RGFFV = (FirstYearAAI - SumofRGFCharges) * RGFGuaranteedMultiple
        End If

        Return Math.Max(RGFPostMC, RGFFV)


    End Function
    ''' <summary>
    ''' Applies growth without the (1 − FMC) factor and then subtracts RGFSCen. The guarantee is
    ''' tested at month 12 of TranchTerm rather than year 5.
    ''' </summary>
    Public Shared Function GetRGFFundValue1(ByVal intYear As Integer, ByVal intMonth As Integer, ByVal Scenario As Byte, ByVal AAI As Double, ByVal RGFCharges As Double, ByVal PreviousYearRGFFV As Double, ByVal MonthTotalRGFFMC As Double, ByVal SumofRGFCharges As Double, ByVal RGFGuaranteedMultiple As Double, ByVal FirstYearAAI As Double, ByVal RGFSCen As Double, ByVal TranchTerm As Integer)
        Dim RGFPostMC As Double
        Dim RGFGC As Double
        Dim RGFFV As Double
        If intMonth = 1 And intYear = 1 Then
            RGFPostMC = AAI - RGFCharges
        Else
            RGFPostMC = PreviousYearRGFFV - RGFCharges
        End If
        ' Only Scenarios 0, 1 and 2 set a factor. Any other value leaves RGFGC at 0, so the
        ' month's value becomes −RGFSCen and then 0 after the Math.Max.
        If Scenario = 1 Then
            RGFGC = (1 + 0.00797414042890385)
        ElseIf Scenario = 0 Then
            RGFGC = (1 + 0.0048675505653433)
        ElseIf Scenario = 2 Then
            RGFGC = (1 + 0.00643403011000338)
        End If
        RGFPostMC = (RGFPostMC * RGFGC - RGFSCen)
        If intYear = TranchTerm And intMonth = 12 Then
            RGFFV = (FirstYearAAI - SumofRGFCharges) * RGFGuaranteedMultiple
        End If

        Return Math.Max(RGFPostMC, RGFFV)


    End Function

    ''' <summary>
    ''' Uses the same roll-forward as GetRGFFundValue, but recognises three scenarios. An unlisted
    ''' Scenario gives a zero growth factor and so a zero result outside the guarantee month.
    ''' </summary>
    Public Shared Function GetRGFFundValueYeild(ByVal intYear As Integer, ByVal intMonth As Integer, ByVal Scenario As Byte, ByVal AAI As Double, ByVal RGFCharges As Double, ByVal PreviousYearRGFFV As Double, ByVal MonthTotalRGFFMC As Double, ByVal SumofRGFCharges As Double, ByVal RGFGuaranteedMultiple As Double, ByVal FirstYearAAI As Double)
        Dim RGFPostMC As Double
        Dim RGFGC As Double
        Dim RGFFV As Double
        If intMonth = 1 And intYear = 1 Then
            RGFPostMC = AAI - RGFCharges
        Else
            RGFPostMC = PreviousYearRGFFV - RGFCharges
        End If
        If Scenario = 1 Then
            RGFGC = (1 + 0.00797414042890385)
        ElseIf Scenario = 0 Then
            RGFGC = (1 + 0.0048675505653433)
        ElseIf Scenario = 2 Then
            RGFGC = (1 + 0.00643403011000338)
        End If
        RGFPostMC = RGFPostMC * RGFGC * (1 - MonthTotalRGFFMC)
        If intYear = 5 And intMonth = 12 Then
            RGFFV = (FirstYearAAI - SumofRGFCharges) * RGFGuaranteedMultiple
        End If

        Return Math.Max(RGFPostMC, RGFFV)


    End Function
    ''' <summary>
    ''' Uses the same calculation as GetRGFFundValueYeild, except that the guarantee month is month
    ''' 12 of year RgfTranch.
    ''' </summary>
    Public Shared Function GetRGFFundValueYeild1(ByVal intYear As Integer, ByVal intMonth As Integer, ByVal Scenario As Byte, ByVal AAI As Double, ByVal RGFCharges As Double, ByVal PreviousYearRGFFV As Double, ByVal MonthTotalRGFFMC As Double, ByVal SumofRGFCharges As Double, ByVal RGFGuaranteedMultiple As Double, ByVal FirstYearAAI As Double, ByVal RgfTranch As Integer)
        Dim RGFPostMC As Double
        Dim RGFGC As Double
        Dim RGFFV As Double
        If intMonth = 1 And intYear = 1 Then
            RGFPostMC = AAI - RGFCharges
        Else
            RGFPostMC = PreviousYearRGFFV - RGFCharges
        End If
        If Scenario = 1 Then
            RGFGC = (1 + 0.00797414042890385)
        ElseIf Scenario = 0 Then
            RGFGC = (1 + 0.0048675505653433)
        ElseIf Scenario = 2 Then
            RGFGC = (1 + 0.00643403011000338)
        End If
        RGFPostMC = RGFPostMC * RGFGC * (1 - MonthTotalRGFFMC)
        If intYear = RgfTranch And intMonth = 12 Then
            RGFFV = (FirstYearAAI - SumofRGFCharges) * RGFGuaranteedMultiple
        End If

        Return Math.Max(RGFPostMC, RGFFV)


    End Function

    ''' <summary>
    ''' In the very first month the whole admin charge falls on the RGF fund. Afterwards the charge
    ''' is shared in proportion to the RGF value. For example, 100 × 400 / (600 + 1400) = 20.
    ''' </summary>
    Public Shared Function GetRGFCharges(ByVal intYear As Integer, ByVal intMonth As Integer, ByVal PolAdminCgs As Double, ByVal AAI As Double, ByVal PreviousRGFFV As Double, ByVal PreviousFVatYearEnd As Double) As Double
        If intMonth = 1 And intYear = 1 Then
            GetRGFCharges = PolAdminCgs
        Else
            ' A zero denominator gives a non-finite floating-point result rather than an
            ' exception.
            GetRGFCharges = PolAdminCgs * PreviousRGFFV / (AAI + PreviousFVatYearEnd)
        End If

    End Function

    ''' <summary>
    ''' Returns the fund management charge amount: the post-charge value times the growth factor
    ''' times the FMC rate. This is the amount that the (1 − FMC) factor removes in GetRGFFundValue.
    ''' </summary>
    Public Shared Function GetRGFFMCandGC(ByVal intYear As Integer, ByVal intMonth As Integer, ByVal Scenario As Byte, ByVal MonthTotalRGFFMC As Double, ByVal AAI As Double, ByVal PreviousRGFFV As Double, ByVal RGFCgs As Double) As Double
        Dim RGFPostMC As Double
        Dim RGFGC As Double
        If intMonth = 1 And intYear = 1 Then
            RGFPostMC = AAI - RGFCgs
        Else
            RGFPostMC = PreviousRGFFV - RGFCgs
        End If
        If Scenario = 1 Then
            RGFGC = (1 + 0.00797414042890385) * MonthTotalRGFFMC
        Else
            RGFGC = (1 + 0.0048675505653433) * MonthTotalRGFFMC
        End If
        GetRGFFMCandGC = RGFPostMC * RGFGC

    End Function

    ''' <summary>
    ''' Returns the post-charge value grown by the scenario factor with no FMC applied. Scenario 1
    ''' selects one constant and any other value selects the other.
    ''' </summary>
    Public Shared Function GetRGFFMCandGC1(ByVal intYear As Integer, ByVal intMonth As Integer, ByVal Scenario As Byte, ByVal MonthTotalRGFFMC As Double, ByVal AAI As Double, ByVal PreviousRGFFV As Double, ByVal RGFCgs As Double) As Double
        Dim RGFPostMC As Double
        Dim RGFGC As Double
        If intMonth = 1 And intYear = 1 Then
            RGFPostMC = AAI - RGFCgs
        Else
            RGFPostMC = PreviousRGFFV - RGFCgs
        End If
        If Scenario = 1 Then
            RGFGC = (1 + 0.00797414042890385)
        Else
            RGFGC = (1 + 0.0048675505653433)
        End If
        GetRGFFMCandGC1 = RGFPostMC * RGFGC

    End Function

    ''' <summary>
    ''' Multiplies the pre-growth amount by the scenario growth factor and the FMC factor. Given the
    ''' same base and factor, this result plus GetFundValue's result equals the grown base.
    ''' </summary>
    Public Shared Function GetFundManagementCharges(ByVal dblAmountAvailableForInvestment As Double, ByVal dblFundValueLastYear As Double, ByVal dblMortalityCharge As Double, ByVal dblPolicyAdminCharges As Double, ByVal dblFMCFactor As Double, ByVal intYear As Integer, ByVal intScenario As Short) As Double
        Try
            If intScenario = 1 Then
                Return (dblAmountAvailableForInvestment + dblFundValueLastYear - (dblPolicyAdminCharges - dblMortalityCharge)) * ((1 + 0.00797414042890385) * dblFMCFactor)
            Else
                Return (dblAmountAvailableForInvestment + dblFundValueLastYear - (dblPolicyAdminCharges - dblMortalityCharge)) * ((1 + 0.0048675505653433) * dblFMCFactor)
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

  
    ''' <summary>
    ''' Grows the premium plus last year's total fund, adjusted by the admin and mortality terms, by
    ''' the scenario factor times (1 − investment management charge). Scenario 1 selects one
    ''' constant and any other value selects the other.
    ''' </summary>
    Public Shared Function GetFundValue(ByVal intYear As Integer, ByVal intFundID As Short, ByVal intScenario As Short, ByVal dblPolicyAdminCharges As Double, ByVal dblMortalityCharges As Double, ByVal dblPremiumAllocationCharges As Double, ByVal dblPremiumAmount As Double, ByVal dblTotalFundValueLastYear As Double, ByVal dblInvestmentMgmtCharge As Double, ByVal dblTopUp As Double, ByVal dblTopUpCharges As Double, ByVal tblMaxGrowth As Integer) As Double
        Try
            Dim PostMortalityCharge As Double
            Dim GrossCharge As Double
            Dim FundValueInstant As Double
            PostMortalityCharge = dblPremiumAmount + dblTotalFundValueLastYear - (dblPolicyAdminCharges - dblMortalityCharges)
            If intScenario = 1 Then
                GrossCharge = (1 + 0.00797414042890385) * (1 - dblInvestmentMgmtCharge)
            Else
                GrossCharge = (1 + 0.0048675505653433) * (1 - dblInvestmentMgmtCharge)
            End If

            FundValueInstant = (GrossCharge * PostMortalityCharge)
            Return FundValueInstant
        Catch ex As Exception
            Return 0

        End Try
    End Function

    ''' <summary>
    ''' In year 1 the fund starts from the premium net of allocation, admin, mortality and top-up
    ''' charges. In later years this fund's last value is carried forward, and the charges are
    ''' deducted in proportion to its share of the total fund.
    ''' </summary>
    Public Shared Function GetFundValueAsPerFMC(ByVal intYear As Integer, ByVal intFundID As Short, ByVal intScenario As Short, ByVal dblPolicyAdminCharges As Double, ByVal dblMortalityCharges As Double, ByVal dblPremiumAllocationCharges As Double, ByVal dblPremiumAmount As Double, ByVal dblFundFMC As Double, ByVal dblFundValueLastYear As Double, ByVal dblTotalFundValueLastYear As Double, ByVal tblMaxGrowth As Double, ByVal tblInvestmentMgntCharges As Double, Optional ByVal dblTopUp As Double = 0, Optional ByVal dblTopUpCharges As Double = 0, Optional ByVal dblWithdrawl As Double = 0) As Double
        Try
            Dim dblCharges As Double
            Dim dblPostMortalityValue As Double
            If intYear = 1 Then
                dblCharges = dblPolicyAdminCharges + dblMortalityCharges + dblTopUpCharges
                dblPostMortalityValue = dblPremiumAmount - dblPremiumAllocationCharges - dblCharges
            Else
                dblCharges = dblFundValueLastYear
                ' For example, a fund holding 600 of a 1000 total bears 60% of charges of 50,
                ' which is 30. A zero total gives a non-finite result rather than an exception, so
                ' the Catch does not turn it into 0.
                dblPostMortalityValue = dblCharges + (dblPremiumAmount - dblPremiumAllocationCharges) - (dblPolicyAdminCharges + dblMortalityCharges + dblTopUpCharges) * dblFundValueLastYear / dblTotalFundValueLastYear
            End If

            Dim dblGrossCharge As Double
            ' tblMaxGrowth is used here as the growth rate itself, and it is combined with (1 −
            ' FMC). Top-up and withdrawal are then grown at the same gross factor.
            dblGrossCharge = (1 + tblMaxGrowth) * (1 - dblFundFMC)

            Dim dblFundValueAsPerPremiumAmount As Double
            dblFundValueAsPerPremiumAmount = dblGrossCharge * dblPostMortalityValue + dblGrossCharge * dblTopUp - dblGrossCharge * dblWithdrawl

            Return dblFundValueAsPerPremiumAmount

        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Works like GetFundValueAsPerFMC, but mortality charges are left out of the deductions in
    ''' every year.
    ''' </summary>
    Public Shared Function GetFundValueAsPerFMCForYield(ByVal intYear As Integer, ByVal intFundID As Short, ByVal intScenario As Short, ByVal dblPolicyAdminCharges As Double, ByVal dblMortalityCharges As Double, ByVal dblPremiumAllocationCharges As Double, ByVal dblPremiumAmount As Double, ByVal dblFundFMC As Double, ByVal dblFundValueLastYear As Double, ByVal dblTotalFundValueLastYear As Double, ByVal tblMaxGrowth As Double, ByVal tblInvestmentMgntCharges As Double, Optional ByVal dblTopUp As Double = 0, Optional ByVal dblTopUpCharges As Double = 0, Optional ByVal dblWithdrawl As Double = 0) As Double
        Try
            Dim dblCharges As Double
            Dim dblPostMortalityValue As Double
            If intYear = 1 Then

                dblCharges = dblPolicyAdminCharges + dblTopUpCharges
                dblPostMortalityValue = dblPremiumAmount - dblPremiumAllocationCharges - dblCharges
            Else
                dblCharges = dblFundValueLastYear
                dblPostMortalityValue = dblCharges + (dblPremiumAmount - dblPremiumAllocationCharges) - (dblPolicyAdminCharges + dblTopUpCharges) * dblFundValueLastYear / dblTotalFundValueLastYear
            End If
            Dim intGrossCharge As Double
            intGrossCharge = (1 + tblMaxGrowth) * (1 - dblFundFMC)
            Dim dblFundValueAsPerPremiumAmount As Double
            dblFundValueAsPerPremiumAmount = intGrossCharge * dblPostMortalityValue + intGrossCharge * dblTopUp - intGrossCharge * dblWithdrawl


            Return dblFundValueAsPerPremiumAmount


        Catch ex As Exception
            Return 0
        End Try
        
    End Function

    ''' <summary>
    ''' Deducts admin, mortality and top-up charges from last value plus premium in every year.
    ''' Neither the allocation charge nor the FMC is applied, and top-up and withdrawal amounts are
    ''' not added.
    ''' </summary>
    Public Shared Function GetFundValueAsPerFMCforLSW(ByVal intYear As Integer, ByVal intFundID As Short, ByVal intScenario As Short, ByVal dblPolicyAdminCharges As Double, ByVal dblMortalityCharges As Double, ByVal dblPremiumAllocationCharges As Double, ByVal dblPremiumAmount As Double, ByVal dblFundFMC As Double, ByVal dblFundValueLastYear As Double, ByVal dblTotalFundValueLastYear As Double, Optional ByVal dblTopUp As Double = 0, Optional ByVal dblTopUpCharges As Double = 0, Optional ByVal dblWithdrawl As Double = 0) As Double
        Try
            Dim dblCharges As Double
            Dim dblPostMortalityValue As Double
            dblCharges = dblPolicyAdminCharges + dblMortalityCharges + dblTopUpCharges
            dblPostMortalityValue = dblFundValueLastYear + dblPremiumAmount - dblCharges
            Dim dblGrossCharge As Double
            ' Scenario 0 selects one growth constant and any other value selects the other.
            If intScenario = 0 Then
                dblGrossCharge = 1.0048675505653433
            Else
                dblGrossCharge = 1.00797414042890385

            End If


            Dim dblFundValueAsPerPremiumAmount As Double
            dblFundValueAsPerPremiumAmount = dblPostMortalityValue * dblGrossCharge
            Return dblFundValueAsPerPremiumAmount


        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Behaves the same as GetFundValueAsPerFMCforLSW.
    ''' </summary>
    Public Shared Function GetFundValueAsPerFMCforLSWII(ByVal intYear As Integer, ByVal intFundID As Short, ByVal intScenario As Short, ByVal dblPolicyAdminCharges As Double, ByVal dblMortalityCharges As Double, ByVal dblPremiumAllocationCharges As Double, ByVal dblPremiumAmount As Double, ByVal dblFundFMC As Double, ByVal dblFundValueLastYear As Double, ByVal dblTotalFundValueLastYear As Double, Optional ByVal dblTopUp As Double = 0, Optional ByVal dblTopUpCharges As Double = 0, Optional ByVal dblWithdrawl As Double = 0) As Double
        Try
            Dim dblCharges As Double
            Dim dblPostMortalityValue As Double
            dblCharges = dblPolicyAdminCharges + dblMortalityCharges + dblTopUpCharges
            dblPostMortalityValue = dblFundValueLastYear + dblPremiumAmount - dblCharges
            Dim dblGrossCharge As Double
            If intScenario = 0 Then
                dblGrossCharge = 1.0048675505653433
            Else
                dblGrossCharge = 1.00797414042890385

            End If


            Dim dblFundValueAsPerPremiumAmount As Double
            dblFundValueAsPerPremiumAmount = dblPostMortalityValue * dblGrossCharge
            Return dblFundValueAsPerPremiumAmount


        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' In year 1 only admin and top-up charges are deducted from the premium. In later years admin
    ''' and mortality are deducted from premium plus last value, and top-up charges are not.
    ''' </summary>
    Public Shared Function GetFundValueAsPerFMCForYieldforLSW(ByVal intYear As Integer, ByVal intFundID As Short, ByVal intScenario As Short, ByVal dblPolicyAdminCharges As Double, ByVal dblMortalityCharges As Double, ByVal dblPremiumAllocationCharges As Double, ByVal dblPremiumAmount As Double, ByVal dblFundFMC As Double, ByVal dblFundValueLastYear As Double, ByVal dblTotalFundValueLastYear As Double, Optional ByVal dblTopUp As Double = 0, Optional ByVal dblTopUpCharges As Double = 0, Optional ByVal dblWithdrawl As Double = 0) As Double
        Try
            Dim dblCharges As Double
            Dim dblPostMortalityValue As Double
            If intYear = 1 Then

                dblCharges = dblPolicyAdminCharges + dblTopUpCharges
                dblPostMortalityValue = dblPremiumAmount - dblCharges
            Else
                dblPostMortalityValue = dblPremiumAmount + dblFundValueLastYear - dblPolicyAdminCharges - dblMortalityCharges
            End If
            Dim intGrossCharge As Double
            ' Scenario 0 selects one constant and any other value selects the other, each applied
            ' together with (1 − FMC).
            If intScenario = 0 Then
                intGrossCharge = (1 + 0.0048675505653433) * (1 - dblFundFMC)
            Else
                intGrossCharge = (1 + 0.00797414042890385) * (1 - dblFundFMC)

            End If


            Return intGrossCharge * dblPostMortalityValue


        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Uses the same deductions as the LSW yield variant but recognises three scenarios. Any other
    ''' scenario leaves the factor at 0, so the result is 0.
    ''' </summary>
    Public Shared Function GetFundValueAsPerFMCForYieldforLSWII(ByVal intYear As Integer, ByVal intFundID As Short, ByVal intScenario As Short, ByVal dblPolicyAdminCharges As Double, ByVal dblMortalityCharges As Double, ByVal dblPremiumAllocationCharges As Double, ByVal dblPremiumAmount As Double, ByVal dblFundFMC As Double, ByVal dblFundValueLastYear As Double, ByVal dblTotalFundValueLastYear As Double, Optional ByVal dblTopUp As Double = 0, Optional ByVal dblTopUpCharges As Double = 0, Optional ByVal dblWithdrawl As Double = 0) As Double
        Try
            Dim dblCharges As Double
            Dim dblPostMortalityValue As Double
            If intYear = 1 Then

                dblCharges = dblPolicyAdminCharges + dblTopUpCharges
                dblPostMortalityValue = dblPremiumAmount - dblCharges
            Else
                dblPostMortalityValue = dblPremiumAmount + dblFundValueLastYear - dblPolicyAdminCharges - dblMortalityCharges
            End If
            Dim intGrossCharge As Double
            If intScenario = 0 Then
                intGrossCharge = (1 + 0.0048675505653433) * (1 - dblFundFMC)
            ElseIf intScenario = 1 Then
                intGrossCharge = (1 + 0.00797414042890385) * (1 - dblFundFMC)
            ElseIf intScenario = 2 Then
                intGrossCharge = (1 + 0.00643403011000338) * (1 - dblFundFMC)
            End If

            Return intGrossCharge * dblPostMortalityValue
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' The filter uses intScenario + 1, because + binds tighter than &amp;: scenario 0 matches rows
    ''' with SCENARIO = 1. If no row matches, indexing (0) throws instead of returning a default.
    ''' </summary>
    Public Shared Function GetMaxGrowth(ByVal intFundID As Short, ByVal intScenario As Short, ByVal tblMaxGrowth As DataTable) As Double
        Return CType(tblMaxGrowth.Select("FUNDID = " & intFundID & " AND SCENARIO = " & intScenario + 1)(0)("GROWTHFACTOR"), Double)
    End Function

    ''' <summary>
    ''' Any matching BONUSYEARS row makes the function return the single BONUSRATES value from the
    ''' first product-master row. The rate does not vary by year.
    ''' </summary>
    Public Shared Function GetBonusRates(ByVal intYear As Short, ByVal tblBonusRates As DataTable, ByVal tblProductMaster As DataTable) As Double
        If tblBonusRates.Select("BONUSYEARS = " & intYear).Length > 0 Then
            Return CType(tblProductMaster.Rows(0)("BONUSRATES"), Double)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Pays the fund less the given charge fraction only from year 4. For example, 1000 × (1 −
    ''' 0.05) = 950.
    ''' </summary>
    Public Shared Function GetSurrenderValueNoDiv(ByVal dblFundValue As Double, ByVal intYear As Short, ByVal tblSurrenderValue As Double) As Double
        If intYear > 3 Then
            Return dblFundValue * (1 - tblSurrenderValue)
        Else
            Return 0
        End If
    End Function

   
    ''' <summary>
    ''' Pays only after year 5. The argument multiplies the fund directly, and a 0 argument is
    ''' treated as 1, paying the full fund.
    ''' </summary>
    Public Shared Function GetSurrenderValueLLW(ByVal dblFundValue As Double, ByVal intYear As Short, ByVal tblSurrenderValue As Double) As Double
        If intYear > 5 Then
            Return dblFundValue * IIf(tblSurrenderValue = 0, 1, tblSurrenderValue)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Unlike GetSurrenderValueNoDiv, the argument multiplies the fund directly, so callers pass
    ''' the retained fraction rather than the charge.
    ''' </summary>
    Public Shared Function GetSurrenderValueNoDivforLSW(ByVal dblFundValue As Double, ByVal intYear As Short, ByVal tblSurrenderValue As Double) As Double
        If intYear > 3 Then
            Return dblFundValue * tblSurrenderValue
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Behaves the same as GetSurrenderValueNoDivforLSW.
    ''' </summary>
    Public Shared Function GetSurrenderValueNoDivforLSWII(ByVal dblFundValue As Double, ByVal intYear As Short, ByVal tblSurrenderValue As Double) As Double
        If intYear > 3 Then
            Return dblFundValue * tblSurrenderValue
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' There is no year cut-off. The factor for every year comes from the fixed
    ''' "LLPSP_SurrenderValue" table.
    ''' </summary>
    Public Function GetSurrenderValueLLPSP(ByVal dblFundValue As Double, ByVal intYear As Integer) As Double
        Dim dblSurrValue As Double
        dblSurrValue = getValueLookUp("LLPSP_SurrenderValue", 1, intYear)
        Return dblFundValue * dblSurrValue
    End Function

    ''' <summary>
    ''' Uses hard-coded steps: nothing before year 4, 90% in year 4 (1000 gives 900), 95% in year 5,
    ''' and the full fund afterwards.
    ''' </summary>
    Public Shared Function GetSurrenderValueLTPM(ByVal dblFundValue As Double, ByVal intYear As Short) As Double
        If intYear < 4 Then Return 0
        If intYear = 4 Then Return dblFundValue * 0.9
        If intYear = 5 Then Return dblFundValue * 0.95
        Return dblFundValue
    End Function

    ''' <summary>
    ''' Below age 7 only the fund value is paid. From age 7 the greater of the death benefit and the
    ''' fund is paid.
    ''' </summary>
    Public Shared Function GetDeathBenefitLTPM(ByVal intAge As Integer, ByVal dblDeathBenefit As Double, ByVal dblFundValue As Double, ByVal dblGuranteedFundValue As Double) As Double
        If intAge < 7 Then Return dblFundValue
        Return Math.Max(dblDeathBenefit, dblFundValue)
    End Function

    ''' <summary>
    ''' Has no year gate, so the charge fraction is deducted from the fund in every year.
    ''' </summary>
    Public Shared Function getSurrenderValueForAP(ByVal dblFundValue As Double, ByVal intYear As Short, ByVal tblSurrenderValue As Double) As Double
        Return dblFundValue * (1 - tblSurrenderValue)
    End Function

    ''' <summary>
    ''' Ages 7 to 75 inclusive receive the greater of the fund and the death benefit. Younger or
    ''' older lives receive only the fund value.
    ''' </summary>
    Public Shared Function GetDeathBenefit(ByVal intAge As Integer, ByVal dblDeathBenefit As Double, ByVal dblFundValue As Double) As Double
        If intAge >= 7 Then
            If intAge > 75 Then
                Return dblFundValue
            Else
                If dblFundValue > dblDeathBenefit Then
                    Return dblFundValue
                Else
                    Return dblDeathBenefit
                End If
            End If
        Else
            Return dblFundValue
        End If
    End Function
#End Region

#End Region

End Class
