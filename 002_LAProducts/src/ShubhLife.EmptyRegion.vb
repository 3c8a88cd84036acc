Partial Public Class ShubhLife
    Inherits Product ' LAProducts.Product
#Region " Windows Form Designer generated code "

#End Region

End Class
