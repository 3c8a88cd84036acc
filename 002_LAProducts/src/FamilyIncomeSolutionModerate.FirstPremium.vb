' Derives annual and up-front premium figures from the modal premium by payment frequency, writes
' them into the input object, and returns the modal premium plus service tax and education cess.
Partial Public Class FamilyIncomeSolutionModerate
    Inherits Product

    Public Function CalculateTotalfirstPremium(ByRef ebiInput As TradInputParameter) As Double
        '   Get the total First premium including all taxes and cess.
        If ebiInput.PremiumPaymentFrequencyDesc = "YEARLY" Or ebiInput.PremiumPaymentFrequencyDesc = "ANNUAL" Then
            ebiInput.AnnPremium = ebiInput.ModalPremium
            ebiInput.SinglePremiumAmount = ebiInput.ModalPremium

        ElseIf ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "HALF-YEARLY" Or ebiInput.PremiumPaymentFrequencyDesc = "HALF YEARLY" Then
            ebiInput.AnnPremium = ebiInput.ModalPremium * 2
            ebiInput.SinglePremiumAmount = ebiInput.ModalPremium

        ElseIf ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY" _
        Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-ECS" _
        Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLYECS" _
        Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-CC" _
        Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-CASH/CHEQUE" _
        Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-DD" Then
            ebiInput.AnnPremium = ebiInput.ModalPremium * 12
            ' Monthly takes two modal premiums up front, so a modal premium of 1000 gives
            ' AnnPremium 12000 and SinglePremiumAmount 2000.
            ebiInput.SinglePremiumAmount = ebiInput.ModalPremium * 2
        Else
            ' Unrecognised frequencies leave SinglePremiumAmount unchanged.
            ebiInput.AnnPremium = 0
        End If

        ' Built from the modal premium alone, so the frequency branches above do not affect the
        ' returned value.
        Dim FirstYearPremium As Double = ebiInput.ModalPremium + GetServiceTax_Trad(ebiInput.ModalPremium) + GetEducationCess_Trad(ebiInput.ModalPremium)

        Return FirstYearPremium

    End Function

End Class
