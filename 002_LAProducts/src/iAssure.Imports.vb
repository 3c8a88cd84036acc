Imports System.Data.Odbc

Partial Public Class iAssure
    Inherits Product

End Class
