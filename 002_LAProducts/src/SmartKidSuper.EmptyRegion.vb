Partial Public Class SmartKidSuper
    Inherits Product

#Region " Windows Form Designer generated code "


#End Region

End Class
