' Derives the annual premium and the single-premium amount on a traditional-product input from its
' modal premium and payment frequency, writing them back onto that input, then returns the modal
' premium plus service tax and education cess.
Imports LAProducts.InputParameter
Imports LAProducts.InputParamterReader
Imports LAProducts.OutputParamterReader
Imports LAProducts.InputUserControl
Partial Public Class FamilyIncomeSolutionConservative
    Inherits Product

    Public Function CalculateTotalfirstPremium(ByRef ebiInput As TradInputParameter) As Double
        With ebiInput
            ' The yearly and annual labels are matched case-sensitively, while the other branches
            ' compare the uppercased description.
            If .PremiumPaymentFrequencyDesc = "YEARLY" Or .PremiumPaymentFrequencyDesc = "ANNUAL" Then
                .AnnPremium = ebiInput.ModalPremium
                .SinglePremiumAmount = .ModalPremium
            ElseIf .PremiumPaymentFrequencyDesc.ToUpper = "HALF-YEARLY" Or .PremiumPaymentFrequencyDesc = "HALF YEARLY" Then
                .AnnPremium = ebiInput.ModalPremium * 2
                .SinglePremiumAmount = .ModalPremium
            ElseIf .PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY" Or .PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-ECS" Or .PremiumPaymentFrequencyDesc.ToUpper = "MONTHLYECS" Or .PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-CC" Or .PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-CASH/CHEQUE" Or .PremiumPaymentFrequencyDesc.ToUpper = "MONTHLY-DD" Then
                .AnnPremium = ebiInput.ModalPremium * 12
                ' For monthly modes, the single-premium amount is two modal instalments.
                .SinglePremiumAmount = .ModalPremium * 2
            Else
                ' For an unrecognised frequency, the single-premium amount keeps whatever value it
                ' already had.
                .AnnPremium = 0
            End If
            ' The total uses the modal premium, not the annual one, so a modal premium of 1000
            ' returns 1000 plus both charges on 1000.
            Return (.ModalPremium) _
                + LAProducts.Product.GetServiceTax_Trad(.ModalPremium) _
                + LAProducts.Product.GetEducationCess_Trad(.ModalPremium)
        End With
    End Function

End Class
