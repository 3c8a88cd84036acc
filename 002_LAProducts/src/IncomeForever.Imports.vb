Imports System.Data.OleDb
Partial Public Class IncomeForever
    Inherits LAProducts.Product
End Class
