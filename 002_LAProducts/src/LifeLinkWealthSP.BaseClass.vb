Partial Public Class LifeLinkWealthSP : Inherits Product

#Region " Windows Form Designer generated code "

#End Region

End Class
