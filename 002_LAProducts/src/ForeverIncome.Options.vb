Option Strict Off
Option Explicit On

Partial Public Class ForeverIncome
    Inherits Product
End Class
