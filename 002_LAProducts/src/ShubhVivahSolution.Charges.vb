' Computes a premium allocation charge of 2% of the modal premium, charged only in the first
' policy year.
Imports System.Data.SqlClient
Imports LAProducts.Utility

Partial Public Class ShubhVivahSolution
    Inherits Product

    Private Function GetPremiumAllocationChargesSKP(ByVal strPreFreq As String, ByVal ModalPremium As Int32, ByVal Year As Int32) As Double


        ' Years of 1 or below, including zero or negatives, fall through to the 2% charge.
        If Year > 1 Then
            Return 0
        End If

        ' Example: a modal premium of 5000 gives 100.0.
        Return ModalPremium * 0.02


    End Function


End Class
