' Returns the premium paid in one policy month: the modal premium when the frequency falls due
' that month within the premium-paying term, otherwise zero.
#Region "Imports"
#End Region

Partial Public Class EliteRetirementSolutionII
	Inherits Product

#Region "Declarations"
#End Region

#Region "Public Functions"
    Public Function GetAnnualPremium(ByVal strPremiumFrequency As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal intPPT As Integer, ByVal dblModalPremium As Double) As Double

        If intYear > intPPT Then Return 0

        ' This is an exact-case match, and it pays in months 1, 13, 25 and so on.
        If (strPremiumFrequency = "YEARLY" Or strPremiumFrequency = "ANNUAL") And intMonth Mod 12 = 1 Then
            Return dblModalPremium
        End If

        ' This pays in months 1, 7, 13 and so on.
        If strPremiumFrequency = "HALF-YEARLY" And intMonth Mod 6 = 1 Then
            Return dblModalPremium
        End If

        ' Any frequency beginning with "monthly", in any case, pays every month.
        If strPremiumFrequency.ToUpper.StartsWith("MONTHLY") Then
            Return dblModalPremium
        End If

        Return 0

    End Function
#End Region

End Class
