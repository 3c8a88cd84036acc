Partial Public Class SaveNProtect
    Inherits Product

#Region " Windows Form Designer generated code "

#End Region

End Class
