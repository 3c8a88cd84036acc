Partial Public Class SmartKidPremier
    Inherits LAProducts.Product
End Class
