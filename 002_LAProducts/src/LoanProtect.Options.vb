Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class LoanProtect
    Inherits Product
End Class
