' Returns the modal premium for a policy month when a payment falls due under the given frequency,
' otherwise zero.
Imports System.Math

Imports LAProducts.Common

Partial Public Class RetirementBenefit
    Inherits Product
#Region "Projections"

    ''' <summary>
    ''' Calculate Annual Premium
    ''' </summary>
    Public Function GetAnnualPremium(ByVal strPremiumFrequency As String, _
      ByVal intYear As Integer, ByVal intMonth As Integer, ByVal intPPT As Integer, _
      ByVal dblModalPremium As Double) As Double
        ' Years beyond intPPT pay nothing at any frequency.
        If intYear > intPPT Then Return 0.0
        ' Due in months 1, 13, 25 and so on; this frequency match is case-sensitive.
        If (strPremiumFrequency = "YEARLY" Or strPremiumFrequency = "ANNUAL") _
        And intMonth Mod 12 = 1 Then Return dblModalPremium
        If (strPremiumFrequency = "HALF-YEARLY") _
        And intMonth Mod 6 = 1 Then Return dblModalPremium
        ' Any casing of a MONTHLY prefix pays every month.
        If strPremiumFrequency.ToUpper.StartsWith("MONTHLY") Then Return dblModalPremium
        Return 0.0
    End Function

#End Region

End Class
