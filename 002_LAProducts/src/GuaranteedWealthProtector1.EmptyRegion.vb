Partial Public Class GuaranteedWealthProtector1
    Inherits LAProducts.Product

#Region " Windows Form Designer generated code "

#End Region

End Class
