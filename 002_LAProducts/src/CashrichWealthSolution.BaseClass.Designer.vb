Partial Public Class CashrichWealthSolution
    Inherits LAProducts.Product

End Class
