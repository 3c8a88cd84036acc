' Gives the premium due in a policy month: the modal premium when the frequency falls due within
' the premium-paying term, otherwise zero.
Partial Public Class EliteWealthRetirement
    Inherits Product

    Function GetAnnualPremium(ByVal strPremiumFrequency As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal intPPT As Integer, ByVal dblModalPremium As Double) As Double
        If intYear > intPPT Then
            Return 0
        End If
        ' Remainder 1 hits months 1, 13, 25, the first month of each policy year.
        If ((strPremiumFrequency = "YEARLY" Or strPremiumFrequency = "ANNUAL") And intMonth Mod 12 = 1) Then
            Return dblModalPremium
        End If
        If (strPremiumFrequency = "HALF-YEARLY" And intMonth Mod 6 = 1) Then
            Return dblModalPremium
        End If
        ' Case-insensitive, unlike the exact names above.
        If (strPremiumFrequency.ToUpper.StartsWith("MONTHLY")) Then
            Return dblModalPremium
        End If
        Return 0
    End Function

End Class
