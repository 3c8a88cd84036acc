' Returns the premium due in a given policy year and month: the modal premium when an instalment
' falls due under the frequency, otherwise zero.
Partial Public Class ShubhVivahSolution
    Inherits Product

    Public Function GetAnnualPremium(ByVal strPremiumFrequency As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal intPPT As Integer, ByVal dblModalPremium As Double) As Double
        ' Years past the premium paying term owe nothing; year 11 of a 10-year term gives 0.
        If intYear > intPPT Then Return 0
        ' Months count on across years, so yearly pays in months 1, 13, 25 and half-yearly in 1,
        ' 7, 13.
        If (strPremiumFrequency = "YEARLY" Or strPremiumFrequency = "ANNUAL") And (intMonth Mod 12 = 1) Then
            Return dblModalPremium
        ElseIf (strPremiumFrequency = "HALF-YEARLY" And intMonth Mod 6 = 1) Then
            Return dblModalPremium
        ElseIf strPremiumFrequency.ToUpper.StartsWith("MONTHLY") Then
            Return dblModalPremium
        Else
            Return 0
        End If
    End Function

End Class
