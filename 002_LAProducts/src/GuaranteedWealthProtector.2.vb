Partial Public Class GuaranteedWealthProtector
    Inherits LAProducts.Product

End Class
