Imports LAProducts.Utility
Imports iTextSharp.text
Imports iTextSharp.text.pdf


Partial Public Class MultipleWealthBuilder
    Inherits Product
#Region "Product Specifications"

#Region "Method : GetAnnualPremium"

    ''' <summary>
    ''' Returns the premium due in one policy month: the modal premium in a due month, otherwise 0.
    ''' </summary>
    Function GetAnnualPremium(ByVal strPremiumFrequency As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal intPPT As Integer, ByVal dblModalPremium As Double) As Double

        ' Nothing is due past the paying term, e.g. intPPT 10 and intYear 11 gives 0 whatever the
        ' frequency.
        If intYear > intPPT Then Return 0
        ' Case-sensitive match; due only when intMonth Mod 12 = 1, e.g. months 1, 13, 25.
        If (strPremiumFrequency = "YEARLY" Or strPremiumFrequency = "ANNUAL") And intMonth Mod 12 = 1 Then
            Return dblModalPremium
        ElseIf strPremiumFrequency = "HALF-YEARLY" And intMonth Mod 6 = 1 Then
            ' Half-yearly is due when intMonth Mod 6 = 1, e.g. months 1, 7, 13.
            Return dblModalPremium
        ElseIf strPremiumFrequency.ToUpper.StartsWith("MONTHLY") Then
            ' This test ignores case, so any frequency starting with MONTHLY is due every month.
            Return dblModalPremium
        Else
            ' Off-cycle months and unrecognised frequencies both give 0.
            Return 0
        End If

    End Function


#End Region


#End Region

End Class
