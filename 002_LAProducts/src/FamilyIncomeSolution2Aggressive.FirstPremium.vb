Partial Public Class FamilyIncomeSolution2Aggressive
    Inherits LAProducts.Product


#Region "Premium calculation"
    Public Function CalculateTotalfirstPremium(ByRef ebiInput As TradInputParameter) As Double()
        'This function will compute and return the actual premium amount to be paid first year. If premium paid yearly is 
        'Rs10000 and premium payment frequency is half yearly then this function will return a value of Rs 5000/-
        Dim premium As Double = 0.0
        ' Upper bound 3 gives four slots: instalment, yearly premium, then the upfront amount
        ' twice.
        Dim totalPremium(3) As Double
        Dim ReqPremium As Double
        If ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "YEARLY" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "ANNUAL" Then
            premium = ebiInput.PremiumAmount
            ReqPremium = ebiInput.PremiumAmount
        ElseIf ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "HALF-YEARLY" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "HALF YEARLY" Then
            premium = ebiInput.PremiumAmount / 2
            ReqPremium = ebiInput.PremiumAmount / 2
        ElseIf ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-ECS" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLYECS" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-CASH/CHEQUE" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-DD" Then
            premium = ebiInput.PremiumAmount / 12
            ' Monthly non-card plans collect two instalments upfront, e.g. yearly 12000 gives 1000
            ' a month and 2000 required.
            ReqPremium = 2 * premium
        ElseIf ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLYCC" Or ebiInput.PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-CC" Then
            premium = ebiInput.PremiumAmount / 12
            ' Card payments collect only one monthly instalment upfront.
            ReqPremium = 1 * premium
        Else
            ' Unmatched frequencies charge the yearly amount, but ReqPremium stays 0, so elements
            ' 2 and 3 return 0.
            premium = ebiInput.PremiumAmount
        End If
        totalPremium(0) = premium
        totalPremium(1) = ebiInput.PremiumAmount
        totalPremium(2) = ReqPremium
        totalPremium(3) = ReqPremium

        Return totalPremium
    End Function
#End Region

End Class
