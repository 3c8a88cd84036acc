Imports System.Data.SqlClient
Imports Microsoft.VisualBasic

Partial Public Class HSFutureSecure
    Inherits Product
End Class
