Partial Public Class EasyRetirement
    Inherits Product
    'POD Controles
End Class
