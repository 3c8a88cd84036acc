Partial Public Class HSFutureSecure
    Inherits LAProducts.Product

End Class
