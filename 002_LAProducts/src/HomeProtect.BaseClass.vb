Imports System.Data.SqlClient

Partial Public Class HomeProtect
    Inherits LAProducts.Product

#Region " Windows Form Designer generated code "

#End Region

End Class
