' Converts a purchase amount into a rounded total, using a rate per thousand looked up by row and
' column and then grossed up by a tiered loading fee. The column is the age at the end of the
' term, and the row is a bucketed age gap between the insured and the spouse. Scenario 8 reads the
' SR_Tied_8 table and scenario 4 reads SR_Tied_4; any other scenario returns 0.
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class IncomeForever2
    Inherits Product
    Public Function calculateAnnuityAmount(ByVal purchasePrice As Double, ByVal scenario As Integer) As Double
        Dim insured As Integer
        Dim ret As Double

        'Source: Immediate_Needs_Analysis.rxl
        'Sheet:RS1_Age&Gender_Hist_Look_Up
        Dim colNum As Integer
        Dim EbiParam As New EBIParameters
        insured = 0
        colNum = 0
        Dim gen = UCase(Gender)
        Dim maxTR_AGE As Integer
        Dim maxAGE As Integer
        Dim maxSPAGE As Integer

        If gen = "MALE" Then
            ' The lookup column is Term plus age, never below 45; for non-male input the age is
            ' lowered by 4 first.
            maxTR_AGE = Math.Max(45 + 0, EbiInput.Term + EbiInput.Age)
        Else
            maxTR_AGE = Math.Max(45 + 0, EbiInput.Term + EbiInput.Age - 4)
        End If


        maxSPAGE = EbiInput.SpouseAge + 20
        maxAGE = 0
        gen = UCase(Gender)
        ' Both branches reduce to a plain age gap: Age - SpouseAge for male, SpouseAge - Age
        ' otherwise, because the +20 terms cancel.
        If gen = "MALE" Then
            maxAGE = Age + 20 - maxSPAGE
        Else
            maxAGE = (-1) * Age - 20 + maxSPAGE
        End If
        Dim maxDiff As Integer = maxAGE
        Dim diff_AGE20_first As Long = 0


        ' Rounds the gap up to 0, 5, 10 or 15; a gap of 7 becomes 10, and zero or negative gaps
        ' become 0.
        If maxDiff <= 0 Then
            diff_AGE20_first = 0
        ElseIf maxDiff <= 5 Then
            diff_AGE20_first = 5
        ElseIf maxDiff <= 10 Then
            diff_AGE20_first = 10
        Else : diff_AGE20_first = 15
        End If

        Dim diff_AGE20_actuary As Integer
        ' Maps the bucket to the table row 3, 5, 7 or 9; for example, bucket 10 gives 4 + 10/5*2 -
        ' 1 = 7.
        If diff_AGE20_first <= 0 Then
            diff_AGE20_actuary = 3
        Else
            diff_AGE20_actuary = 4 + diff_AGE20_first / 5 * 2 - 1
        End If

        'Sheet:RS1_Premium_Immediate_Needs
        Dim SR_PA_Tied_8 As Double
        SR_PA_Tied_8 = EbiParam.getValueLookUp("SR_Tied_8", diff_AGE20_actuary, maxTR_AGE)

        Dim SR_PA_Tied_4 As Double
        SR_PA_Tied_4 = EbiParam.getValueLookUp("SR_Tied_4", diff_AGE20_actuary, maxTR_AGE)

        Dim charge_4 = 100 * SR_PA_Tied_8 / 1000
        ' These are tier break points; at a rate of 50 they are 1195.2, 2385.6 and 5958.
        Dim prem_4_min_2 = 24000 * SR_PA_Tied_8 * 0.996 / 1000
        Dim prem_4_min_1 = 48000 * SR_PA_Tied_8 * 0.994 / 1000
        Dim prem_4_1 = 120000 * SR_PA_Tied_8 * 0.993 / 1000

        Dim charge_6 = 100 * SR_PA_Tied_4 / 1000
        Dim prem_6_min_2 = 24000 * SR_PA_Tied_4 * 0.996 / 1000
        Dim prem_6_min_1 = 48000 * SR_PA_Tied_4 * 0.994 / 1000
        Dim prem_6_1 = 120000 * SR_PA_Tied_4 * 0.993 / 1000
        Dim loadingFee4 As Double = 0
        Dim premTotal As Double = 0

        If scenario = 8 Then
            ' With a rate of 50 and a price of 3000, the price falls in the 0.006 tier, so 60000 /
            ' 0.994 rounds to 60362.
            premTotal = purchasePrice / SR_PA_Tied_8 * 1000
            If purchasePrice < prem_4_min_2 Then
                loadingFee4 = 0
            ElseIf purchasePrice < prem_4_min_1 Then
                loadingFee4 = 0.004
            ElseIf purchasePrice < prem_4_1 Then
                loadingFee4 = 0.006
            Else : loadingFee4 = 0.007
            End If
            premTotal = Math.Round(premTotal / (1 - loadingFee4))
            ret = premTotal
        ElseIf scenario = 4 Then
            ' This branch repeats the scenario 8 steps, using the SR_Tied_4 rate and its
            ' thresholds.
            Dim premTotal6 As Double = purchasePrice / SR_PA_Tied_4 * 1000
            If purchasePrice < prem_6_min_2 Then
                loadingFee4 = 0
            ElseIf purchasePrice < prem_6_min_1 Then
                loadingFee4 = 0.004
            ElseIf purchasePrice < prem_6_1 Then
                loadingFee4 = 0.006
            Else : loadingFee4 = 0.007
            End If
            premTotal6 = Math.Round(premTotal6 / (1 - loadingFee4))
            ret = premTotal6
        Else

        End If

        ' ret keeps its default of 0 for any scenario other than 8 or 4.
        Return ret
    End Function

End Class
