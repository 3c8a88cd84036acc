Partial Public Class EliteWealthII
    Inherits Product
End Class
