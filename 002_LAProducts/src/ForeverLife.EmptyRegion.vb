Partial Public Class ForeverLife
    Inherits LAProducts.Product


#Region "Form Designer Code"

#End Region

End Class
