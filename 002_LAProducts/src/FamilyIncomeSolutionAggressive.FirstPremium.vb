' Sets the input's annual premium and stored premium amount from its payment-frequency text, then
' returns the modal premium plus service tax and education cess.
Partial Public Class FamilyIncomeSolutionAggressive
    Inherits Product

#Region "Calculate TotalfirstPremium"
    Public Function CalculateTotalfirstPremium(ByRef ebiInput As TradInputParameter) As Double
        ' These two values are matched exactly, without case folding.
        If ebiInput.PremiumPaymentFrequencyDesc = "YEARLY" Or ebiInput.PremiumPaymentFrequencyDesc = "ANNUAL" Then
            ebiInput.AnnPremium = ebiInput.ModalPremium
            ebiInput.SinglePremiumAmount = ebiInput.ModalPremium
        ElseIf ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "HALF-YEARLY" Or ebiInput.PremiumPaymentFrequencyDesc = "HALF YEARLY" Then
            ebiInput.AnnPremium = ebiInput.ModalPremium * 2
            ebiInput.SinglePremiumAmount = ebiInput.ModalPremium
        ElseIf ebiInput.PremiumPaymentFrequencyDesc.ToUpper = ("MONTHLY") Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-ECS" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLYECS" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-CC" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-CASH/CHEQUE" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-DD" Then
            ' For example, a monthly modal premium of 1000 gives AnnPremium 12000 and
            ' SinglePremiumAmount 2000.
            ebiInput.AnnPremium = ebiInput.ModalPremium * 12
            ebiInput.SinglePremiumAmount = ebiInput.ModalPremium * 2
        Else
            ' An unrecognised frequency zeroes the annual premium but leaves SinglePremiumAmount
            ' unchanged.
            ebiInput.AnnPremium = 0
        End If
        ' The result uses only ModalPremium, so it is the same whichever branch ran.
        Return ebiInput.ModalPremium + GetServiceTax_Trad(ebiInput.ModalPremium) + GetEducationCess_Trad(ebiInput.ModalPremium)
    End Function

#End Region

End Class
