Partial Public Class SystematicRetirementSolutionI
    Inherits Product

    ''' <summary>
    ''' Returns the premium for the give year
    ''' </summary>
    Public Function GetAnnualPremium(ByVal strPremiumFrequency As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal intPPT As Integer, ByVal dblModalPremium As Double) As Double
        'If the Premium Paying Term is over then the premium should be 0
        If intYear > intPPT Then
            ' Year intPPT still pays: with a term of 10, year 10 returns the premium and year 11
            ' returns 0.
            Return 0
        End If

        'Check if the required month of the year arrived in which the premium is to be paid
        Select Case True
            'For yearly payments premium is paid on months 1, 13, 25 and so on
            Case (strPremiumFrequency = "YEARLY" Or strPremiumFrequency = "ANNUAL") And intMonth Mod 12 = 1
                Return dblModalPremium
            'For half-yearly payments premium is paid on months 1, 7, 13, 19 and so on
            Case strPremiumFrequency = "HALF-YEARLY" And intMonth Mod 6 = 1
                Return dblModalPremium
            ' Matches any casing and any text after MONTHLY, unlike the exact upper-case checks
            ' above.
            Case strPremiumFrequency.ToUpper.StartsWith("MONTHLY")
                'Monthly premium
                Return dblModalPremium
            ' Any unrecognised frequency also lands here and pays nothing.
            Case Else
                'The month of the year when premium is not due, return zero
                Return 0
        End Select
    End Function

End Class
