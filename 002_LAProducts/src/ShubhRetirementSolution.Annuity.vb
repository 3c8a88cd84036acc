' Converts two fund values into four rounded figures, one for each pairing of a fund value with
' one of two annuity rates quoted per 1000. For each rate, three threshold amounts are built from
' that rate. Each figure starts as fund value / rate × 1000. It is then grossed up by a bonus of
' 0, 0.4, 0.6 or 0.7 percent, chosen by where the fund value falls against that rate's thresholds.
' The results are left in the Growth8Annuity8, Growth8Annuity4, Growth4Annuity8 and
' Growth4Annuity4 members.
Imports System.Data.SqlClient

Partial Public Class ShubhRetirementSolution
    Inherits Product



    ''' <summary>
    ''' A zero rate gives an infinite or NaN Double rather than an exception.
    ''' </summary>
    Public Sub GetShubh_Annuity(ByVal dblAnnuityWithoutDiscount8 As Double, ByVal dblAnnuityWithoutDiscount4 As Double, ByVal TotalFMCScene1 As Double, ByVal TotalFMCScene2 As Double)
        Dim AnnualPremium As Double
        Dim Scheme1 As Double
        Dim Scheme2 As Double
        Dim Scheme3 As Double

        Dim AnnualPremium4 As Double
        Dim Scheme1_4 As Double
        Dim Scheme2_4 As Double
        Dim Scheme3_4 As Double

        AnnualPremium = 100 * dblAnnuityWithoutDiscount8 / 1000
        ' With a rate of 80, the thresholds are 1912.32, 3816.96 and 9532.8.
        Scheme1 = 24000 * dblAnnuityWithoutDiscount8 * 0.996 / 1000
        Scheme2 = 48000 * dblAnnuityWithoutDiscount8 * 0.994 / 1000
        Scheme3 = 120000 * dblAnnuityWithoutDiscount8 * 0.993 / 1000

        AnnualPremium4 = 100 * dblAnnuityWithoutDiscount4 / 1000
        Scheme1_4 = 24000 * dblAnnuityWithoutDiscount4 * 0.996 / 1000
        Scheme2_4 = 48000 * dblAnnuityWithoutDiscount4 * 0.994 / 1000
        Scheme3_4 = 120000 * dblAnnuityWithoutDiscount4 * 0.993 / 1000

        Dim BonusPercent As Double = 0
        Dim BonusPercent_4 As Double = 0

        Me.Growth8Annuity8 = TotalFMCScene1 / dblAnnuityWithoutDiscount8 * 1000
        Me.Growth8Annuity4 = TotalFMCScene1 / dblAnnuityWithoutDiscount4 * 1000
        Me.Growth4Annuity8 = TotalFMCScene2 / dblAnnuityWithoutDiscount8 * 1000
        Me.Growth4Annuity4 = TotalFMCScene2 / dblAnnuityWithoutDiscount4 * 1000

        ' The comparisons are strict, so a fund equal to a threshold takes the higher band. With a
        ' rate of 80, a fund of 5000 falls below 9532.8 and gets 0.006.
        If TotalFMCScene1 < Scheme1 Then
            BonusPercent = 0
        ElseIf TotalFMCScene1 < Scheme2 Then
            BonusPercent = 0.004
        ElseIf TotalFMCScene1 < Scheme3 Then
            BonusPercent = 0.006
        Else
            BonusPercent = 0.007
        End If
        ' Continuing the example, 62500 / 0.994 ≈ 62877.26, which rounds to 62877. Math.Round
        ' rounds halves to even.
        Growth8Annuity8 = Math.Round(Growth8Annuity8 / (1 - BonusPercent))


        If TotalFMCScene1 < Scheme1_4 Then
            BonusPercent_4 = 0
        ElseIf TotalFMCScene1 < Scheme2_4 Then
            BonusPercent_4 = 0.004
        ElseIf TotalFMCScene1 < Scheme3_4 Then
            BonusPercent_4 = 0.006
        Else
            BonusPercent_4 = 0.007
        End If
        Growth8Annuity4 = Math.Round(Growth8Annuity4 / (1 - BonusPercent_4))


        ' Every branch assigns the bonus, so no value carries over from the earlier block.
        If TotalFMCScene2 < Scheme1 Then
            BonusPercent = 0
        ElseIf TotalFMCScene2 < Scheme2 Then
            BonusPercent = 0.004
        ElseIf TotalFMCScene2 < Scheme3 Then
            BonusPercent = 0.006
        Else
            BonusPercent = 0.007
        End If
        Growth4Annuity8 = Math.Round(Growth4Annuity8 / (1 - BonusPercent))

        If TotalFMCScene2 < Scheme1_4 Then
            BonusPercent_4 = 0
        ElseIf TotalFMCScene2 < Scheme2_4 Then
            BonusPercent_4 = 0.004
        ElseIf TotalFMCScene2 < Scheme3_4 Then
            BonusPercent_4 = 0.006
        Else
            BonusPercent_4 = 0.007
        End If
        Growth4Annuity4 = Math.Round(Growth4Annuity4 / (1 - BonusPercent_4))


    End Sub


End Class
