Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Partial Public Class MoneyBackSolution
    Inherits LAProducts.Product
End Class
