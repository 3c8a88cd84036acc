Partial Public Class DiabetesCare : Inherits Product
#Region " Windows Form Designer generated code "

#End Region
End Class
