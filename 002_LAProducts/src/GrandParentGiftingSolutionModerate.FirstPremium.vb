' Turns an annual premium into a per-installment amount and an amount due up front, chosen by the
' payment frequency text, and returns both with the input premium in a four-element array.
Partial Public Class GrandParentGiftingSolutionModerate
    Inherits Product

    Public Shared Function CalculateTotalfirstPremim(ByVal ebiInput As TradInputParameter) As Double()
        Dim totalInputPrem As Double
        Dim totalPrem(3) As Double
        Dim oneTimePayAmt As Double
        ' ToUpper makes the frequency match case-insensitive, so "Yearly" and "ANNUAL" both take
        ' this branch.
        If ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "YEARLY" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "ANNUAL" Then
            totalInputPrem = ebiInput.PremiumAmount
            oneTimePayAmt = ebiInput.PremiumAmount
        ElseIf ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "HALF-YEARLY" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "HALF YEARLY" Then
            totalInputPrem = ebiInput.PremiumAmount / 2
            oneTimePayAmt = ebiInput.PremiumAmount / 2
        ElseIf ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-ECS" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLYECS" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-CASH/CHEQUE" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-DD" Then
            totalInputPrem = ebiInput.PremiumAmount / 12
            ' For example, a premium of 12000 gives an installment of 1000 and 2000 due up front.
            oneTimePayAmt = 2 * totalInputPrem
        ElseIf ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLYCC" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-CC" Then
            totalInputPrem = ebiInput.PremiumAmount / 12
            ' Card-paid monthly plans collect only one installment up front.
            oneTimePayAmt = 1 * totalInputPrem
        Else
            ' An unrecognised frequency keeps the full premium and leaves the up-front amount at
            ' 0.
            totalInputPrem = ebiInput.PremiumAmount
        End If
        ' Slot 0 holds the installment, slot 1 the input premium, and slots 2 and 3 the same
        ' up-front amount.
        totalPrem(0) = totalInputPrem
        totalPrem(1) = ebiInput.PremiumAmount
        totalPrem(2) = oneTimePayAmt
        totalPrem(3) = oneTimePayAmt
        Return totalPrem

    End Function
End Class
