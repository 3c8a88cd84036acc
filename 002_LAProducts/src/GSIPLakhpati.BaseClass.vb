Partial Public Class GSIPLakhpati
    Inherits Product

End Class
