Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class ShubhRetirementSP1
    Inherits LAProducts.Product

End Class
