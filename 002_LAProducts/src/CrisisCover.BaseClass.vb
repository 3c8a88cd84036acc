Partial Public Class CrisisCover : Inherits Product

End Class
