Partial Public Class SmartkidNewULRP
    Inherits Product

#Region " Windows Form Designer generated code "

#End Region

End Class
