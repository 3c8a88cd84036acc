Partial Public Class LifeLinkPensionSP
    Inherits LAProducts.Product

End Class
