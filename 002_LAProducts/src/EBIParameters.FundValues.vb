' Computes fund values, rider and allocation charges, and a terminal bonus for insurance benefit
' illustrations, as members of the partial EBIParameters class. Each fund-value function takes the
' previous period's value as an argument, subtracts charges, and grows the result by a monthly
' factor chosen by scenario. A run must therefore go in period order, with each result passed into
' the next call. The charge methods read rate tables through getValueLookUp, using a term or row
' and an adjusted age. GetTerminalBonus6 projects one starting policy month by month over the
' premium term and returns the last year's terminal bonus per policy.
Imports System.Data.OleDb
Imports LAProducts.EBIParameters
Imports System.Math

Partial Public Class EBIParameters
#Region "Payer Waiver"
#Region "PremiumAllocationChargesForPINAII"
    ''' <summary>
    ''' For years 1 to 5 the charge is the premium times the rate that getValueLookUp gives for row
    ''' 1 and the year, e.g. premium 10000 at rate 0.05 gives 500. From year 6 on the charge is 0. A
    ''' failed lookup or conversion also gives 0 instead of an exception.
    ''' </summary>
    Public Function GetPremiumAllocationChargesForPINAII(ByVal dblPremiumAmount As Double, ByVal intYear As Integer, ByVal tblPremiumAllocation As String) As Double
        Try
            If intYear <= 5 Then
                Return (dblPremiumAmount * CDbl(getValueLookUp(tblPremiumAllocation, 1, intYear)))
            Else
                Return CDbl(0)
            End If
        Catch ex As Exception
            Return CDbl(0)
        End Try
    End Function
#End Region
    ''' <summary>
    ''' The rate depends on strType. MALE reads the table at the given age. FEMALE reads it at age
    ''' minus 2 and gives 0 below 18. JOINT adds the primary rate at the unadjusted age to the
    ''' spouse rate at spouse age minus 2, skipping either one under 18, then scales the sum by
    ''' 0.95. Example: primary rate 2.0 plus spouse rate 1.5 gives 0.95 × 3.5 = 3.325. Any other
    ''' strType leaves the multiplier at 0, so the result is 0.
    ''' </summary>
    Public Function GetPayerWaiverCharges(ByVal intAge As Integer, ByVal intSpouseAge As Integer, ByVal iCol As Integer, ByVal intTerm As Integer, ByVal strType As String, ByVal tblName As String)
        Dim dblRate, dblMultiplier As Double
        dblRate = 0
        Dim dblTemp
        If strType.ToUpper = "MALE" Then
            iCol = 1
            dblMultiplier = 1
            dblTemp = getValueLookUp(tblName, intTerm, intAge)
        ElseIf strType.ToUpper = "FEMALE" Then
            iCol = 2
            ' Female lives are rated two years younger, and the result is checked against the
            ' minimum age of 18 before the lookup.
            intAge = intAge - 2
            dblMultiplier = 1
            If intAge < 18 Then
                dblTemp = 0
            Else
                dblTemp = getValueLookUp(tblName, intTerm, intAge)
            End If
        ElseIf strType.ToUpper = "JOINT" Then
            dblMultiplier = 0.95
            iCol = 3

            If intAge < 18 Then
                dblTemp = 0
            Else
                dblTemp = getValueLookUp(tblName, intTerm, intAge)
            End If

            ' The spouse age is reduced by 2 here, the same as for FEMALE, while the primary age
            ' in the JOINT branch is not reduced.
            If intSpouseAge - 2 < 18 Then
                ' A spouse rated under 18 adds nothing to the primary's rate.
            Else
                dblTemp = dblTemp + getValueLookUp(tblName, intTerm, intSpouseAge - 2)
            End If

        End If
        ' The multiplier is applied once to the combined rate, so for JOINT the 0.95 discount
        ' covers both lives together.
        dblTemp = dblMultiplier * dblTemp
        Return dblTemp
    End Function
#End Region

    ''' <summary>
    ''' In the first month of year 1 the fund starts from AAI; in every later month it starts from
    ''' PreviousYearRGFFV. RGFCharges is subtracted, the result is grown by the factor Scenario 1
    ''' selects (otherwise the smaller factor), and the amount RGFFMCGC is taken off.
    ''' </summary>
    Public Shared Function GetRGFFundValueSKP(ByVal intYear As Integer, ByVal intMonth As Integer,
            ByVal Scenario As Byte, ByVal AAI As Double, ByVal RGFCharges As Double, ByVal PreviousYearRGFFV As Double,
            ByVal MonthTotalRGFFMC As Double, ByVal SumofRGFCharges As Double, ByVal RGFGuaranteedMultiple As Double,
            ByVal FirstYearAAI As Double, ByVal RGFFMCGC As Double, ByVal RGFTerm As Double)
        Dim RGF, RGF1 As Double
        ' The first-month test uses the non-short-circuit And, so both conditions are always
        ' evaluated. This has no effect, because both are plain comparisons.
        If intMonth = 1 And intYear = 1 Then
            If Scenario = 1 Then
                RGF = (AAI - RGFCharges) * 1.0079741404289038 - RGFFMCGC
            Else
                RGF = (AAI - RGFCharges) * 1.004867550565343 - RGFFMCGC
            End If
        Else
            If Scenario = 1 Then
                RGF = (PreviousYearRGFFV - RGFCharges) * 1.0079741404289038 - RGFFMCGC
            Else
                RGF = (PreviousYearRGFFV - RGFCharges) * 1.004867550565343 - RGFFMCGC
            End If
        End If
        ' Only in month 12 of the RGFTerm year is the guaranteed amount computed. Example:
        ' FirstYearAAI 100000, SumofRGFCharges 5000 and multiple 1.1 give a floor of 104500.
        If intYear = RGFTerm And intMonth = 12 Then
            RGF1 = (FirstYearAAI - SumofRGFCharges) * RGFGuaranteedMultiple
        End If
        ' In every other month RGF1 stays 0, so Max returns the rolled-forward value but never
        ' less than 0. In the term's last month it returns the larger of that value and the
        ' guarantee.
        Return System.Math.Max(RGF, RGF1)
    End Function

    ''' <summary>
    ''' Same roll-forward as GetRGFFundValueSKP, except that the management charge is applied as a
    ''' rate. The grown value is multiplied by (1 - MonthTotalRGFFMC) instead of having a fixed
    ''' amount subtracted. Example: base 100000 with rate 0.001 keeps 99.9% of the grown value.
    ''' </summary>
    Public Shared Function GetYieldRGFFundValueSKP(ByVal intYear As Integer, ByVal intMonth As Integer,
            ByVal Scenario As Byte, ByVal AAI As Double, ByVal RGFCharges As Double, ByVal PreviousYearRGFFV As Double,
            ByVal MonthTotalRGFFMC As Double, ByVal SumofRGFCharges As Double, ByVal RGFGuaranteedMultiple As Double,
            ByVal FirstYearAAI As Double, ByVal RGFFMCGC As Double, ByVal RGFTerm As Double)
        Dim RGF, RGF1 As Double
        If intMonth = 1 And intYear = 1 Then
            If Scenario = 1 Then
                RGF = (AAI - RGFCharges) * 1.0079741404289038 * (1 - MonthTotalRGFFMC)
            Else
                RGF = (AAI - RGFCharges) * 1.004867550565343 * (1 - MonthTotalRGFFMC)
            End If
        Else
            If Scenario = 1 Then
                RGF = (PreviousYearRGFFV - RGFCharges) * 1.0079741404289038 * (1 - MonthTotalRGFFMC)
            Else
                RGF = (PreviousYearRGFFV - RGFCharges) * 1.004867550565343 * (1 - MonthTotalRGFFMC)
            End If
        End If
        ' The guarantee test and the floor at 0 work exactly as in GetRGFFundValueSKP.
        If intYear = RGFTerm And intMonth = 12 Then
            RGF1 = (FirstYearAAI - SumofRGFCharges) * RGFGuaranteedMultiple
        End If
        Return System.Math.Max(RGF, RGF1)
    End Function
    ''' <summary>
    ''' Last year's fund value plus the premium, less admin, mortality and top-up charges, is grown
    ''' by one monthly factor. Six_Percent takes the smaller factor; every other scenario takes the
    ''' larger one.
    ''' </summary>
    Public Shared Function GetFundValueAsPerFMCSKP(ByVal intYear As Integer, ByVal intFundID As Short,
        ByVal intScenario As Short, ByVal dblPolicyAdminCharges As Double, ByVal dblMortalityCharges As Double,
        ByVal dblPremiumAllocationCharges As Double, ByVal dblPremiumAmount As Double, ByVal dblFundFMC As Double,
        ByVal dblFundValueLastYear As Double, ByVal dblTotalFundValueLastYear As Double,
        Optional ByVal dblTopUp As Double = 0, Optional ByVal dblTopUpCharges As Double = 0,
        Optional ByVal dblWithdrawl As Double = 0) As Double
        Try
            Dim dblCharges, dblFValue, dblMultiplier, dblFVAsPerFMC As Double
            dblCharges = dblPolicyAdminCharges + dblMortalityCharges + dblTopUpCharges
            dblFValue = (dblFundValueLastYear + dblPremiumAmount) - dblCharges

            If intScenario = EBIParameters.Scenario.Six_Percent Then
                dblMultiplier = 1.004867550565343
            Else
                dblMultiplier = 1.0079741404289038
            End If
            ' A negative grown value is clamped to 0, so an overdrawn fund never carries a deficit
            ' into the next call.
            dblFVAsPerFMC = dblFValue * dblMultiplier
            If dblFVAsPerFMC < 0 Then
                dblFVAsPerFMC = 0
            End If
            Return dblFVAsPerFMC
        Catch ex As Exception
            ' Any exception inside the calculation gives 0, which the next period then receives as
            ' its starting fund.
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Yield variant. Year 1 starts from the premium alone and ignores dblFundValueLastYear. Later
    ''' years add last year's fund value. In both cases only admin and top-up charges are deducted,
    ''' and the growth factor is multiplied by (1 - dblFundFMC).
    ''' </summary>
    Public Shared Function GetFundValueAsPerFMCForYieldSKP(ByVal intYear As Integer, ByVal intFundID As Short,
        ByVal intScenario As Short, ByVal dblPolicyAdminCharges As Double, ByVal dblMortalityCharges As Double,
        ByVal dblPremiumAllocationCharges As Double, ByVal dblPremiumAmount As Double, ByVal dblFundFMC As Double,
        ByVal dblFundValueLastYear As Double, ByVal dblTotalFundValueLastYear As Double,
        Optional ByVal dblTopUp As Double = 0, Optional ByVal dblTopUpCharges As Double = 0,
        Optional ByVal dblWithdrawl As Double = 0) As Double
        Try
            Dim dblCharges, dblFValue, dblMultiplier, dblFVAsPerFMC As Double
            If intYear = 1 Then
                dblCharges = dblPolicyAdminCharges + dblTopUpCharges
                dblFValue = (dblPremiumAmount) - dblCharges
            Else
                dblCharges = dblFundValueLastYear
                dblFValue = dblCharges + dblPremiumAmount - (dblPolicyAdminCharges + dblTopUpCharges)
            End If
            ' Example: with dblFundFMC 0.001 the Six_Percent multiplier is 1.004867550565343 ×
            ' 0.999. The result is then floored at 0, as in the non-yield function.
            If intScenario = EBIParameters.Scenario.Six_Percent Then
                dblMultiplier = 1.004867550565343 * (1 - dblFundFMC)
            Else
                dblMultiplier = 1.0079741404289038 * (1 - dblFundFMC)
            End If
            dblFVAsPerFMC = dblMultiplier * dblFValue
            If dblFVAsPerFMC < 0 Then
                dblFVAsPerFMC = 0
            End If
            Return dblFVAsPerFMC
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Reads row 1 at the given age and converts the result with CInt. CInt rounds to the nearest
    ''' integer, with halves going to the even neighbour, so a table value of 2.5 becomes 2.
    ''' </summary>
    Public Function GetSAMultipleforLTPM(ByVal intAge As Integer, ByVal tblSAMultiple As String) As Integer
        Return CInt(getValueLookUp(tblSAMultiple, 1, Integer.Parse(CStr(intAge))))
    End Function

    ''' <summary>
    ''' RGF selects which share to return. FMC gives the part weighted by RGFFacor; FV gives the
    ''' remainder, 1 - RGFFacor. Growth is one annual factor: 1.06 under Six_Percent, otherwise 1.1.
    ''' </summary>
    Public Shared Function RGFFMC_FV(ByVal RGF As FMCorFV, ByVal Yr As Byte, ByVal PrevRGFFV As Double,
    ByVal PrevFixedFV As Double, ByVal AAI As Double, ByVal PolAD As Double, ByVal OtherCgs As Double,
    ByVal iScenario As Scenario) As Double
        Dim Value, Facor, returnValue As Double
        If iScenario = Scenario.Six_Percent Then
            returnValue = 1.06
        Else
            returnValue = (1 + 0.1)
        End If
        If RGF = FMCorFV.FMC Then
            Facor = RGFFacor
        Else
            Facor = (1 - RGFFacor)
        End If
        ' Year 1 takes AAI less all charges. Years 2 to 5 spread the charges in proportion to the
        ' previous RGF value's share of the total. Example: PrevRGF 60, PrevFixed 30, AAI 10 and
        ' charges 5 give 60 - 5 × 60/100 = 57. Any other year leaves Value at 0, so the function
        ' returns 0.
        Select Case Yr
            Case 1
                Value = 0 + AAI - PolAD - OtherCgs
            Case 2, 3, 4, 5 'To Return Value for RGFAllocation EBI For Five Yrs.
                Value = PrevRGFFV - ((PolAD + OtherCgs) * PrevRGFFV / (PrevFixedFV + PrevRGFFV + AAI))
        End Select
        Return Value * returnValue * Facor
    End Function
    ''' <summary>
    ''' Mirror of RGFFMC_FV for the fixed portion. The FMC/FV share comes from FixedFacor, which is
    ''' passed in. The growth factors are the same annual ones.
    ''' </summary>
    Public Shared Function FIXED_FMC_FV(ByVal Fixed As FMCorFV, ByVal FixedFacor As Double, ByVal Yr As Byte,
    ByVal PrevRGFFV As Double, ByVal PrevFixedFV As Double, ByVal AAI As Double, ByVal PolAD As Double,
    ByVal OtherCgs As Double, ByVal iScenario As Scenario) As Double
        Dim Value, returnValue, Facor As Double
        If iScenario = Scenario.Six_Percent Then
            returnValue = 1.06
        Else
            returnValue = (1 + 0.1)
        End If
        If Fixed = FMCorFV.FMC Then
            Facor = FixedFacor
        Else
            Facor = (1 - FixedFacor)   ' We Need to Return FV.
        End If
        ' Year 1 gives 0, because RGFFMC_FV assigns the whole year-1 net amount to the RGF part.
        ' Years 2 to 5 add AAI to the previous fixed value and take the remaining share of the
        ' charges. With the figures from RGFFMC_FV this is 40 - 5 × 40/100 = 38, and 38 plus 57
        ' equals the full 95 after charges. If the denominator is 0, Double division yields NaN or
        ' infinity rather than an exception.
        Select Case Yr
            Case 1
                Value = 0
            Case 2, 3, 4, 5
                Value = AAI + PrevFixedFV - ((PolAD + OtherCgs) * (PrevFixedFV + AAI) / (PrevFixedFV + PrevRGFFV + AAI))
        End Select
        Return Value * returnValue * Facor
    End Function


#Region "FMC"
    ''' <summary>
    ''' Last year's fund plus the premium net of allocation charges, less admin, mortality and other
    ''' charges, is grown by the scenario's monthly factor. Unlike the SKP version, the result is
    ''' not floored at 0, so a negative value is passed on to the next period.
    ''' </summary>
    Public Shared Function GetFundValueAsPerFMCFor_LTM(ByVal intYear As Integer, ByVal _
    intFundID As Short, ByVal intScenario As Short, ByVal dblPolicyAdminCharges As Double, ByVal dblMortalityCharges _
    As Double, ByVal dblOtherCharges As Double, ByVal dblPremiumAllocationCharges As Double, ByVal dblPremiumAmount As _
    Double, ByVal dblFundFMC As Double, ByVal dblFundValueLastYear As Double, ByVal dblTotalFundValueLastYear As Double,
    Optional ByVal dblTopUp As Double = 0, Optional ByVal dblTopUpCharges As Double = 0,
    Optional ByVal dblWithdrawl As Double = 0) As Double
        Try
            Dim dblCharges, dblFValue, dblMultiplier, dblFVAsPerFMC As Double
            dblCharges = dblPolicyAdminCharges + dblMortalityCharges + dblOtherCharges
            dblFValue = dblFundValueLastYear + (dblPremiumAmount - dblPremiumAllocationCharges) - dblCharges

            If intScenario = EBIParameters.Scenario.Six_Percent Then
                dblMultiplier = 1.004867550565343
            Else
                dblMultiplier = 1.0079741404289038
            End If
            dblFVAsPerFMC = dblFValue * dblMultiplier
            Return dblFVAsPerFMC
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' In every year the fund is last year's value plus the premium net of allocation charges, less
    ''' admin and top-up charges. It is then grown by the scenario factor times (1 - dblFundFMC),
    ''' with no floor at 0. Any exception gives 0.
    ''' </summary>
    Public Shared Function GetFundValueAsPerFMCForYieldFor_LTM(ByVal intYear As Integer,
    ByVal intFundID As Short, ByVal intScenario As Short, ByVal dblPolicyAdminCharges As Double, ByVal dblMortalityCharges _
     As Double, ByVal dblPremiumAllocationCharges As Double, ByVal dblPremiumAmount As Double, ByVal dblFundFMC As _
     Double,
    ByVal dblFundValueLastYear As Double, ByVal dblTotalFundValueLastYear As Double,
    Optional ByVal dblTopUp As Double = 0, Optional ByVal dblTopUpCharges As Double = 0,
    Optional ByVal dblWithdrawl As Double = 0) As Double
        Try
            Dim dblCharges, dblFValue, dblMultiplier, dblFVAsPerFMC As Double
            If (intYear = 1) Then
                dblCharges = dblPolicyAdminCharges + dblTopUpCharges
                dblFValue = dblFundValueLastYear + (dblPremiumAmount - dblPremiumAllocationCharges) - dblCharges
            Else
                dblCharges = dblFundValueLastYear
                dblFValue = dblCharges + (dblPremiumAmount - dblPremiumAllocationCharges) - (dblPolicyAdminCharges + dblTopUpCharges)
            End If

            If intScenario = EBIParameters.Scenario.Six_Percent Then
                dblMultiplier = 1.004867550565343 * (1 - dblFundFMC)
            Else
                dblMultiplier = 1.0079741404289038 * (1 - dblFundFMC)
            End If
            dblFVAsPerFMC = dblFValue * dblMultiplier
            Return dblFVAsPerFMC
        Catch ex As Exception
            Return 0
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Shifts the age by one year: up when intGender is 1, down otherwise. Yearly or annual
    ''' premiums read the SKM_Payer table and all other frequencies read SKM_Non_Payer, by term and
    ''' shifted age. The rate is applied per 12000 of premium and floored at 0. Example: rate 6 on
    ''' premium 24000 gives 12.
    ''' </summary>
    Public Function GetPayerWaiverCharges(ByVal dblPremiumAmount As Double, ByVal intGender As Integer,
        ByVal strPremiumFrequency As String, ByVal intAppAge As Integer, ByVal intTerm As Integer) As Double
        Dim dblCharges As Double
        If intGender = 1 Then
            intAppAge = intAppAge + 1
        Else
            intAppAge = intAppAge - 1
        End If
        If strPremiumFrequency.ToUpper = "YEARLY" Or strPremiumFrequency.ToUpper = "ANNUAL" Then
            dblCharges = getValueLookUp("SKM_Payer", intTerm, intAppAge) * dblPremiumAmount / 12000
        Else
            dblCharges = getValueLookUp("SKM_Non_Payer", intTerm, intAppAge) * dblPremiumAmount / 12000
        End If
        If dblCharges < 0 Then
            dblCharges = 0
        End If
        Return dblCharges
    End Function

    ''' <summary>
    ''' Female lives aged 2 or more are rated two years younger. The table row is the term minus 9,
    ''' so term 15 reads row 6. The premium is capped at 1,000,000 before the rate is applied per
    ''' 12000. Example: rate 1.2 on 1,500,000 uses the cap and gives 100.
    ''' </summary>
    Public Function GetIBRCharges_SKM(ByVal dblPremiumAmount As Double, ByVal intAge As Integer,
        ByVal intGender As Integer, ByVal intTerm As Integer) As Double
        Dim dblPremium, dblIBRPerc, dblCharges As Double
        If intGender = 2 And intAge >= 2 Then
            intAge = intAge - 2
        End If
        dblIBRPerc = getValueLookUp("SKM_IBRPerc", intTerm - 9, intAge)
        dblPremium = Math.Min(1000000, dblPremiumAmount)
        dblCharges = dblIBRPerc * dblPremium / 12000
        If dblCharges < 0 Then
            dblCharges = 0
        End If
        Return dblCharges
    End Function

    ''' <summary>
    ''' Annualises a modal premium by how many payments a year the frequency string implies. Any
    ''' frequency string not matched here returns 0, so an unmatched frequency produces a zero
    ''' yearly premium.
    ''' </summary>
    Public Shared Function GetYearlyPremiumSKM(ByVal strPremiumFrequency As String, ByVal intYear As Integer,
        ByVal intMonth As Integer, ByVal dblModalPremium As Double) As Double
        If strPremiumFrequency = "YEARLY" Then
            Return dblModalPremium
        ElseIf strPremiumFrequency = "HALF-YEARLY" Then
            Return dblModalPremium * 2
        ElseIf strPremiumFrequency = "MONTHLY" Then
            Return dblModalPremium * 12
        ElseIf strPremiumFrequency.StartsWith("MONTHLY") Then
            Return dblModalPremium * 12
        Else
            Return 0
        End If
    End Function


    ''' <summary>
    ''' Projects one starting policy month by month over the premium term. Each month tracks
    ''' policies in force, premium income, expenses, commission, asset-share growth, reversionary
    ''' and vested bonus, death outgo and bonus-related transfers. Month 12 of the final year is
    ''' then recomputed with the exit surplus, reserve and tax, giving the asset share per policy.
    ''' The terminal bonus is that per-policy asset share less sum assured and vested bonus.
    ''' </summary>
    Public Shared Function GetTerminalBonus6(ByVal PremiumPaymentTerm As Integer, ByVal Age1 As Integer,
        ByVal GenderID As Integer, ByVal Frequency As Integer, ByVal BasePremium As Double, ByVal SumAssured As Double) As _
        Double

        'Age1, PPT, GenderID, Frequency, BasePremium, SumAssured
        Dim arrABAR_Grp(PremiumPaymentTerm - 1, 12) As TraditionalOutputParameters
        ' One row per policy year. Only the last row receives VestedBonusAtStart, ABAR values,
        ' SurplusASOutgo and TerminalBonus. The month grid above it has column 0 unused, because
        ' months run 1 to 12.
        Dim arrPolicy1(PremiumPaymentTerm - 1) As TraditionalOutputParameters
        ' Running month count across all years: month m of year y is (y - 1) × 12 + m. It drives
        ' the premium timing, the first-year expenses and the final-month reserve.
        Dim counterA As Double = 0
        Dim qx As Double
        Dim a1u As Double
        Dim qty As Integer


        Dim monthwisepremium As Double
        Dim qz, qz1 As Double
        Dim fy, fexp As Double
        Dim yy1, iexp As Double
        Dim y, m As Integer

        ' Every table read through getValueForDArray goes through this instance.
        Dim ObjEBI As New EBIParameters

        '*******************************INPUTS*********************************
        Dim PolicyIFstarts As Integer = 1  'Population
        ' ExpQ_PC is qx for ages up to 30 and qx - a1u, i.e. 0.8, above that. It scales the table
        ' mortality rate.
        qx = 0.9
        a1u = 0.1

        Dim qx1, yf As Double
        Dim bx, abar As Double
        Dim bx1 As Double
        ' qz is the tax rate used to gross up bonus costs and to tax the final surplus. qz1 is the
        ' annual growth rate that is converted to a monthly rate for the asset share.
        qz = 0.1416
        qz1 = 0.0590
        Dim TotalSumAt2Crores As Double
        TotalSumAt2Crores = 1120 + (ObjEBI.getValueForDArray("WL_Commission", 1, 1)) * (Frequency * BasePremium) * 0.103
        ' fy and iexp load the annual premium in month 1 only. yf applies to each premium received
        ' in the first twelve months. bx charges the annual premium monthly. bx1 compounds the
        ' fixed renewal expense monthly. abar compounds the expense-reserve term.
        fexp = 0.0002
        fy = 0.112
        iexp = 0.048
        yf = 0.032
        bx = 0.0165
        bx1 = 0.004471698917043021
        abar = 0.0414
        Dim m1 As Double
        ' Months between premium payments. Example: Frequency 12 gives 1 and Frequency 2 gives 6.
        m1 = 12 / Frequency

        '*******************************INPUTS*******************************************

        Try
            For y = 1 To PremiumPaymentTerm
                arrPolicy1(y - 1) = New TraditionalOutputParameters
                arrPolicy1(y - 1).Year = CType(y, Int16)
                ' Attained age is entry age plus completed years, e.g. Age1 35 in year 3 gives 37.
                arrPolicy1(y - 1).Age = CType(y + Age1 - 1, Int16)
                Dim Age As Integer = arrPolicy1(y - 1).Age

                For m = 1 To 12
                    counterA = counterA + 1
                    arrABAR_Grp(y - 1, m) = New TraditionalOutputParameters
                    ' In-force policies chain month to month: each month starts with the previous
                    ' month's PolicyIFend. Month 1 of a later year reads month 12 of the year
                    ' before, so rows must be filled in order.
                    If (y = 1 And m = 1) Then
                        arrABAR_Grp(y - 1, m).PolicyIFstarts = PolicyIFstarts
                    Else
                        If m = 1 Then
                            arrABAR_Grp(y - 1, m).PolicyIFstarts = arrABAR_Grp(y - 2, 12).PolicyIFend
                        Else
                            arrABAR_Grp(y - 1, m).PolicyIFstarts = arrABAR_Grp(y - 1, m - 1).PolicyIFend
                        End If
                    End If

                    If arrPolicy1(y - 1).Age > 30 Then
                        arrABAR_Grp(y - 1, m).ExpQ_PC = qx - a1u
                    Else
                        arrABAR_Grp(y - 1, m).ExpQ_PC = qx
                    End If

                    'To Increment or Decrement Age as Per Gender ID
                    Dim decode As Integer
                    ' GenderID 0 reads the mortality table one year older than the attained age;
                    ' any other GenderID reads it one year younger. The lookup row then adds
                    ' another 1.
                    If GenderID = 0 Then
                        decode = Age + 1
                    Else
                        decode = Age - 1
                    End If

                    qx1 = ObjEBI.getValueForDArray("WL_lic94-96", CType(decode + 1, Short), 1)

                    ' Converts the adjusted annual rate to a monthly one as 1 - (1 - q)^(1/12).
                    ' Example: q = 0.012 gives about 0.001005 per month.
                    arrABAR_Grp(y - 1, m).DeathRate = 1 - (1 - qx1 * arrABAR_Grp(y - 1, m).ExpQ_PC) ^ (1 / 12)

                    arrABAR_Grp(y - 1, m).DeathNumbers = arrABAR_Grp(y - 1, m).PolicyIFstarts * arrABAR_Grp(y - 1,
                    m).DeathRate
                    arrABAR_Grp(y - 1, m).PolicyIFend = arrABAR_Grp(y - 1, m).PolicyIFstarts - arrABAR_Grp(y - 1,
                    m).DeathNumbers
                    ' A premium is received when (counterA - 1) is a multiple of m1. For
                    ' half-yearly payment (m1 = 6) that is months 1, 7, 13 and so on. Income is
                    ' BasePremium times the policies in force at the start of the month.
                    If (counterA - 1) Mod m1 = 0 Then
                        arrABAR_Grp(y - 1, m).PremiumIncome = BasePremium * arrABAR_Grp(y - 1, m).PolicyIFstarts
                    Else
                        arrABAR_Grp(y - 1, m).PremiumIncome = 0
                    End If

                    '-----For Initial Expense-----
                    monthwisepremium = monthwisepremium + arrABAR_Grp(y - 1, m).PremiumIncome
                    ' monthwisepremium, updated just above, is the cumulative premium income so
                    ' far and later serves as the death benefit below age 7. The fixed initial
                    ' expense applies only in the very first month.
                    If (y = 1 And m = 1) Then
                        'Initial Fixed Expenses
                        arrABAR_Grp(y - 1, m).InitialFixedExp = TotalSumAt2Crores + (SumAssured * fexp)

                    Else
                        arrABAR_Grp(y - 1, m).InitialFixedExp = 0
                    End If
                    ' Premium-related initial expense covers only the first twelve projected
                    ' months. Month 1 also carries the fy + iexp loading on the full annual
                    ' premium.
                    If counterA > 12 Then
                        arrABAR_Grp(y - 1, m).InitialPremRelatedExp = 0
                    Else
                        If counterA = 1 Then
                            'Initial Premium-Related Expense
                            arrABAR_Grp(y - 1, m).InitialPremRelatedExp = (Frequency * BasePremium * (fy + iexp)) +
                                    arrABAR_Grp(y - 1, m).PremiumIncome * yf
                        Else
                            arrABAR_Grp(y - 1, m).InitialPremRelatedExp = arrABAR_Grp(y - 1, m).PremiumIncome * yf
                        End If
                    End If
                    '-----End of Initial Expenses-----

                    'Renewal Fixed Expenses 
                    If (y = 1 And m = 1) Then
                        ' The inflation index starts at 1 and is multiplied by (1 + bx1) each
                        ' month, so month n carries (1 + bx1)^(n - 1).
                        arrABAR_Grp(y - 1, m).Inflation = 1
                    Else
                        If (m = 1) Then
                            arrABAR_Grp(y - 1, m).Inflation = arrABAR_Grp(y - 2, 12).Inflation * (1 + bx1)
                        Else
                            arrABAR_Grp(y - 1, m).Inflation = arrABAR_Grp(y - 1, m - 1).Inflation * (1 + bx1) 'Monthly inflation
                        End If
                    End If
                    Dim renewalfixedexp As Double
                    If y = PremiumPaymentTerm + 1 Then
                        renewalfixedexp = 200
                    Else
                        renewalfixedexp = 350
                    End If
                    ' Renewal expense per month is the in-force count × inflation index × the
                    ' yearly fixed amount / 12. To that is added the in-force count × bx × annual
                    ' premium / 12.
                    arrABAR_Grp(y - 1, m).RenewalFixedExp = arrABAR_Grp(y - 1, m).PolicyIFstarts * _
                    arrABAR_Grp(y - 1, m).Inflation * renewalfixedexp / 12 + (arrABAR_Grp(y - 1, m).PolicyIFstarts * (bx) * (Frequency * BasePremium) / 12)

                    Dim VariableComm As Double
                    Dim intCommYear As Integer
                    ' Commission rates are read for years 1 to 10. Every year after the tenth
                    ' reuses the year-10 rate.
                    If y > 10 Then
                        intCommYear = 10
                    Else
                        intCommYear = y
                    End If
                    VariableComm = ObjEBI.getValueForDArray("WL_Commission", CType(intCommYear, Short), 1)
                    ' Commission follows premium income, so it is zero in months with no premium.
                    arrABAR_Grp(y - 1, m).Commission = VariableComm * arrABAR_Grp(y - 1, m).PremiumIncome

                    'TOTAL EXPENSE AND COMMISSION

                    arrABAR_Grp(y - 1, m).TotExpAndCommission = arrABAR_Grp(y - 1, m).InitialFixedExp + arrABAR_Grp(y -
                    1, m).InitialPremRelatedExp + arrABAR_Grp(y - 1, m).RenewalFixedExp + arrABAR_Grp(y - 1,
                    m).Commission

                    'AS BEFORE ALLOWING FOR GROWTH(ABAG) ‘=F20+J21-P21
                    If (y = 1 And m = 1) Then
                        ' The asset share rolls forward from the previous month's AsAtEnd. Only
                        ' the first month starts from nothing, with premium income less that
                        ' month's expenses and commission.
                        arrABAR_Grp(y - 1, m).ASBeforeGrowth = arrABAR_Grp(y - 1, m).PremiumIncome - arrABAR_Grp(y - 1,
                    m).TotExpAndCommission
                    Else
                        If m = 1 Then
                            arrABAR_Grp(y - 1, m).ASBeforeGrowth = arrABAR_Grp(y - 2, 12).AsAtEnd + arrABAR_Grp(y - 1,
                    m).PremiumIncome - arrABAR_Grp(y - 1, m).TotExpAndCommission
                        Else
                            arrABAR_Grp(y - 1, m).ASBeforeGrowth = arrABAR_Grp(y - 1, m - 1).AsAtEnd + arrABAR_Grp(y - 1,
                    m).PremiumIncome - arrABAR_Grp(y - 1, m).TotExpAndCommission
                        End If
                    End If
                    'TWO ROWS FOR FUND MNGT (ROW 29 AND 30)

                    If m > PremiumPaymentTerm * 12 Then
                        arrABAR_Grp(y - 1, m).MonthlyFER = 0
                    Else
                        ' Monthly growth rate equivalent to an annual rate of qz1, applied to the
                        ' asset share before exits.
                        arrABAR_Grp(y - 1, m).MonthlyFER = (1 + qz1) ^ (1 / 12) - 1
                    End If

                    'AS AFTER ALLOWING FOR GROWTH(ABAG)
                    arrABAR_Grp(y - 1, m).ASAfterGrowth = arrABAR_Grp(y - 1, m).ASBeforeGrowth * (1 + arrABAR_Grp(y - 1,
                    m).MonthlyFER)

                    'AS PER $ PRE POLICY AFTER GROWTH ‘=Q23/F20
                    If IsError(arrABAR_Grp(y - 1, m).ASAfterGrowth / arrABAR_Grp(y - 1, m).PolicyIFstarts) Then
                        arrABAR_Grp(y - 1, m).ASPPAfterGrowth = 0
                    Else
                        arrABAR_Grp(y - 1, m).ASPPAfterGrowth = arrABAR_Grp(y - 1, m).ASAfterGrowth / arrABAR_Grp(y - 1,
                    m).PolicyIFstarts
                    End If

                    'REVERSIONARY BONUS

                    If m Mod 12 = 0 Then
                        ' Reversionary bonus is declared only in month 12. Its rate depends on
                        ' entry age and a column of PremiumPaymentTerm - 9, e.g. term 15 reads
                        ' column 6. The rate is applied to SumAssured.
                        yy1 = ObjEBI.getValueForDArray("WL_ReversionaryBonus6", CType(Age1, Short), CType(PremiumPaymentTerm - 9, Short))
                        arrABAR_Grp(y - 1, m).ReversionaryBonus = SumAssured * yy1
                    Else
                        arrABAR_Grp(y - 1, m).ReversionaryBonus = 0
                    End If

                    'VESTED BONUSES AT START
                    If counterA > (PremiumPaymentTerm) * 12 + 1 Then
                        arrABAR_Grp(y - 1, m).VestedBonusAtStart = 0
                    Else
                        ' Vested bonus at the start of a month is the previous month's vested
                        ' bonus plus its reversionary bonus. Because bonus is declared only in
                        ' month 12, the vested amount steps up only at the start of each new year.
                        If (y = 1 And m = 1) Then
                            arrABAR_Grp(y - 1, m).VestedBonusAtStart = 0
                        Else
                            If m = 1 Then
                                arrABAR_Grp(y - 1, m).VestedBonusAtStart = arrABAR_Grp(y - 2, 12).ReversionaryBonus +
                                                                           arrABAR_Grp(y - 2, 12).VestedBonusAtStart
                            Else
                                arrABAR_Grp(y - 1, m).VestedBonusAtStart = arrABAR_Grp(y - 1, m - 1).ReversionaryBonus +
                                                                           arrABAR_Grp(y - 1, m - 1).VestedBonusAtStart
                            End If
                        End If
                    End If

                    'DEATH OUTGO
                    If Age < 7 Then
                        ' Below attained age 7, deaths pay back the cumulative premium income.
                        ' From age 7 on, each death pays twice the sum assured plus vested bonus,
                        ' floored at 0.
                        arrABAR_Grp(y - 1, m).DeathOutgo = monthwisepremium * arrABAR_Grp(y - 1, m).DeathNumbers
                    Else
                        arrABAR_Grp(y - 1, m).DeathOutgo = Math.Max((SumAssured * 2 + arrABAR_Grp(y - 1,
                    m).VestedBonusAtStart), 0) * arrABAR_Grp(y - 1, m).DeathNumbers
                    End If

                    'AS AFTER EXITS BEFORE SHTRANSFER 
                    arrABAR_Grp(y - 1, m).ASAfterExitsBeforeSHtransfer = (arrABAR_Grp(y - 1, m).ASAfterGrowth - arrABAR_Grp(y -
                    1, m).DeathOutgo)

                    'Age for the ABAR lookups
                    If ((m Mod 12) = 0) Then
                        ' In month 12 the ABAR tables are read one age higher. This value of qty
                        ' remains set after the month loop and is reused for the final-year
                        ' reserve lookups.
                        qty = Age + 1
                    Else
                        qty = Age
                    End If
                    'Covert Male ABAR Code 
                    If GenderID = 0 Then 'Male
                        ' The cost-of-bonus factor is read by age and remaining premium years,
                        ' then multiplied by that month's reversionary bonus. The shareholder
                        ' transfer is cost / 0.9 × 0.1, and tax grosses both up by qz. Example: a
                        ' cost of 90 gives a transfer of 10 and tax of 100 / (1 - 0.1416) × 0.1416
                        ' ≈ 16.50. Transfer plus tax, times PolicyIFend, comes off the asset
                        ' share. Since only month 12 has a bonus, only month 12 bears these
                        ' deductions.
                        arrABAR_Grp(y - 1, m).ABARCostofBonus = ObjEBI.getValueForDArray("WL_ABARCostofBonusMale",
                        CType(qty, Short), CType(PremiumPaymentTerm - y + 1, Short))
                    Else
                        arrABAR_Grp(y - 1, m).ABARCostofBonus = ObjEBI.getValueForDArray("WL_ABARCostofBonusFemale",
                        CType(qty, Short), CType(PremiumPaymentTerm - y + 1, Short))
                    End If

                    'COST OF BONUS PP
                    arrABAR_Grp(y - 1, m).CostofBonusPP = arrABAR_Grp(y - 1, m).ABARCostofBonus *
                        arrABAR_Grp(y - 1, m).ReversionaryBonus

                    'S/H TRANSFER (FOR PHI POLICIES ONLY)
                    arrABAR_Grp(y - 1, m).SHTransferPP = (arrABAR_Grp(y - 1, m).CostofBonusPP / 0.9) * 0.1

                    'TAX ON REVERSIONARY BONUS PP
                    arrABAR_Grp(y - 1, m).TaxReversionaryBonus = ((arrABAR_Grp(y - 1, m).CostofBonusPP +
                                                                   arrABAR_Grp(y - 1, m).SHTransferPP) / (1 - qz)) * qz

                    'AS AFTER ALLOWING FOR REVERSIONARY BONUS & TAX
                    arrABAR_Grp(y - 1, m).ASAfterRevBonus = arrABAR_Grp(y - 1, m).ASAfterExitsBeforeSHtransfer -
                                                            ((arrABAR_Grp(y - 1, m).SHTransferPP +
                                                              arrABAR_Grp(y - 1, m).TaxReversionaryBonus) *
                                                             arrABAR_Grp(y - 1, m).PolicyIFend)

                    'SURPLUS AS OUTGO ON EX
                    arrABAR_Grp(y - 1, m).SurplusASOutgo = 0

                    'ABAR FOR RESERVE Formula
                    If counterA > (PremiumPaymentTerm) * 12 + 1 Then
                        arrABAR_Grp(y - 1, m).ABARSumAss = 0
                    Else
                        If GenderID = 0 Then 'Male
                            ' The sum-assured reserve factor is read by age for the gender. It is
                            ' used only in the reserve, which is nonzero in the final month alone.
                            arrABAR_Grp(y - 1, m).ABARSumAss = ObjEBI.getValueForDArray("WL_ABARforReserveMale", CType(qty, Short), 1)
                        Else
                            arrABAR_Grp(y - 1, m).ABARSumAss = ObjEBI.getValueForDArray("WL_ABARforReserveFemale", CType(qty, Short), 1)

                        End If
                    End If

                    'ABAR FOR EXPENSE RESERVE
                    If counterA > (PremiumPaymentTerm) * 12 + 1 Then
                        arrABAR_Grp(y - 1, m).ABAREx = 0
                    Else
                        'Covert Male ABAR Code 
                        If GenderID = 0 Then 'Male

                            ' The expense-reserve factor is read by age for the gender, in the
                            ' same way as the sum-assured factor.
                            arrABAR_Grp(y - 1, m).ABAREx = ObjEBI.getValueForDArray("WL_abarforExpenseReserveMale", CType(qty, Short), 1)

                        Else
                            arrABAR_Grp(y - 1, m).ABAREx = ObjEBI.getValueForDArray("WL_abarforExpenseReserveFemale", CType(qty, Short), 1)

                        End If
                    End If

                    'RESERVE-ELC COMPONENT
                    If counterA = (PremiumPaymentTerm) * 12 Then

                        ' Set only in the projection's last month. The reserve is (SumAssured ×
                        ' ABARSumAss + 16⅔ × (1 + abar)^PremiumPaymentTerm × ABAREx) per surviving
                        ' policy, times PolicyIFend.
                        arrABAR_Grp(y - 1, m).ReserveELCComponent = (SumAssured * arrABAR_Grp(y - 1, m).ABARSumAss +
                      ((16 + (2 / 3)) * (1 + abar) ^ PremiumPaymentTerm) * arrABAR_Grp(y - 1, m).ABAREx) * arrABAR_Grp(y - 1, m).PolicyIFend
                    Else
                        arrABAR_Grp(y - 1, m).ReserveELCComponent = 0
                    End If

                    'SURPLUS AFTER RESERVE-ELC COMPONENT
                    arrABAR_Grp(y - 1, m).SurplusAfterReserveELCComponent = 0

                    'SURPLUS AFTER TAX
                    arrABAR_Grp(y - 1, m).Tax = 0
                    ' Surplus, tax and the terminal-bonus shares are zero inside the month loop.
                    ' For the final month they are recomputed after the loop, once the exit
                    ' surplus is known.
                    arrABAR_Grp(y - 1, m).SurplusAfterTax = 0 '= SurplusAfterReserve+SurplusAfterTax clc afterwards


                    'PH SHARE OF TERMINAL BONUS PER POLICY
                    If IsError(arrABAR_Grp(y - 1, m).SurplusAfterTax * 0.9 / arrABAR_Grp(y - 1, m).PolicyIFend) Then
                        arrABAR_Grp(y - 1, m).PHShareTerminalBonusPP = 0
                    Else
                        arrABAR_Grp(y - 1, m).PHShareTerminalBonusPP = 0
                    End If


                    'S/H SHARE OF TERMINAL BONUS 
                    arrABAR_Grp(y - 1, m).SHTransferTerminalBonus = 0 '= SurplusAfterReserve+SurplusAfterTax clc afterwards

                    'AS AT END

                    arrABAR_Grp(y - 1, m).AsAtEnd = arrABAR_Grp(y - 1, m).ASAfterRevBonus -
                 arrABAR_Grp(y - 1, m).ReserveELCComponent - arrABAR_Grp(y - 1, m).Tax - arrABAR_Grp(y - 1,
                 m).SHTransferTerminalBonus


                    'AS AT END PER POLICY
                    If IsError(arrABAR_Grp(y - 1, m).AsAtEnd / arrABAR_Grp(y - 1, m).PolicyIFend) Then
                        arrABAR_Grp(y - 1, m).AsAtEndPP = 0
                    Else
                        ' Per-policy asset share, dividing the end-of-month asset share by the
                        ' policies still in force.
                        arrABAR_Grp(y - 1, m).AsAtEndPP = arrABAR_Grp(y - 1, m).AsAtEnd / arrABAR_Grp(y - 1, m).PolicyIFend
                    End If

                    'Terminal Bonus
                    arrABAR_Grp(y - 1, m).TerminalBonus = 0
                Next

                ' After For m = 1 To 12 finishes, m is 13, so m - 1 addresses month 12 of the
                ' current year. This block runs only in the last premium year and sets the
                ' year-level vested bonus to include the final declaration.
                If y = PremiumPaymentTerm And m = 13 Then
                    arrPolicy1(y - 1).VestedBonusAtStart = arrABAR_Grp(y - 1, m - 1).ReversionaryBonus + arrABAR_Grp(y -
                    1, m - 1).VestedBonusAtStart
                    If GenderID = 0 Then 'Male

                        ' qty still holds the month-12 age, one above the attained age, so the
                        ' year-level reserve factors match the final month's.
                        arrPolicy1(y - 1).ABARSumAss = ObjEBI.getValueForDArray("WL_ABARforReserveMale", CType(qty, Short), 1)

                    Else
                        arrPolicy1(y - 1).ABARSumAss = ObjEBI.getValueForDArray("WL_ABARforReserveFemale", CType(qty, Short), 1)

                    End If

                    If GenderID = 0 Then 'Male
                        arrPolicy1(y - 1).ABAREx = ObjEBI.getValueForDArray("WL_abarforExpenseReserveMale", CType(qty, Short), 1)
                    Else
                        arrPolicy1(y - 1).ABAREx = ObjEBI.getValueForDArray("WL_abarforExpenseReserveFemale", CType(qty, Short), 1)
                    End If

                End If
                If y = PremiumPaymentTerm Then
                    ' Surplus on exit is the month-12 asset share after bonus costs, less sum
                    ' assured plus vested bonus for every policy still in force.
                    arrPolicy1(y - 1).SurplusASOutgo = arrABAR_Grp(y - 1, m - 1).ASAfterRevBonus - ((SumAssured +
                    arrPolicy1(y - 1).VestedBonusAtStart) * arrABAR_Grp(y - 1, m - 1).PolicyIFend)
                    ' L1*M16 SURPLUS AS INCOME AT T1 ON EXIT

                    arrABAR_Grp(y - 1, m - 1).SurplusAfterReserveELCComponent = arrPolicy1(y -
                    1).SurplusASOutgo - arrABAR_Grp(y - 1, m - 1).ReserveELCComponent 'Column M * Column U

                    ' The surplus left after the reserve is taxed at qz. The after-tax amount is
                    ' then split 90% to policyholders and 10% to shareholders.
                    arrABAR_Grp(y - 1, m - 1).Tax = arrABAR_Grp(y - 1, m - 1).SurplusAfterReserveELCComponent * qz

                    arrABAR_Grp(y - 1, m - 1).SurplusAfterTax = arrABAR_Grp(y - 1, m - 1).SurplusAfterReserveELCComponent -
                                                                 arrABAR_Grp(y - 1, m - 1).Tax


                    'divide by 0 error
                    If IsError(arrABAR_Grp(y - 1, m - 1).SurplusAfterTax * 0.9 / arrABAR_Grp(y - 1, m - 1).PolicyIFend) Then
                        arrABAR_Grp(y - 1, m - 1).PHShareTerminalBonusPP = 0
                    Else
                        ' The policyholder share is spread over the survivors, e.g. 1000 after tax
                        ' with 0.95 policies in force gives about 947.37 per policy.
                        arrABAR_Grp(y - 1, m - 1).PHShareTerminalBonusPP = (arrABAR_Grp(y - 1, m - 1).SurplusAfterTax *
                    0.9 / arrABAR_Grp(y - 1, m - 1).PolicyIFend) 'U14*90%/L1
                    End If

                    'S/H SHARE OF TERMINAL BONUS
                    arrABAR_Grp(y - 1, m - 1).SHTransferTerminalBonus = arrABAR_Grp(y - 1, m - 1).SurplusAfterTax * 0.1


                    'AS AT END
                    '=P14-Q14-S14-T14

                    arrABAR_Grp(y - 1, m - 1).AsAtEnd = arrABAR_Grp(y - 1, m - 1).ASAfterRevBonus -
                                                       arrABAR_Grp(y - 1, m - 1).ReserveELCComponent - arrABAR_Grp(y - 1,
                    m - 1).Tax - arrABAR_Grp(y - 1, m - 1).SHTransferTerminalBonus


                    If IsError(arrABAR_Grp(y - 1, m - 1).AsAtEnd / arrABAR_Grp(y - 1, m - 1).PolicyIFend) Then
                        ' AsAtEnd for month 12 is restated with the reserve, tax and shareholder
                        ' share removed, and then expressed per surviving policy.
                        arrABAR_Grp(y - 1, m - 1).AsAtEndPP = 0
                    Else
                        arrABAR_Grp(y - 1, m - 1).AsAtEndPP = arrABAR_Grp(y - 1, m - 1).AsAtEnd / arrABAR_Grp(y - 1,
                    m - 1).PolicyIFend
                    End If

                    'TERMINAL BONUS
                    arrPolicy1(y - 1).TerminalBonus = arrABAR_Grp(y - 1, m - 1).AsAtEndPP - SumAssured -
                    arrPolicy1(y - 1).VestedBonusAtStart

                End If

            Next
            ' After For y = 1 To PremiumPaymentTerm finishes, y is one past the term, so y - 2
            ' indexes the last year's row. A term below 1 makes the index negative and raises an
            ' exception.
            Return arrPolicy1(y - 2).TerminalBonus
        Catch ex As Exception
            ' Any exception from the table lookups or the projection is passed back to the caller
            ' rather than turned into 0.
            Throw ex
        End Try
    End Function


End Class
