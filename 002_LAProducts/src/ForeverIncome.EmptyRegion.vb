Imports System.Data.SqlClient
Imports System.Data.Sql
Imports Microsoft.Win32
Imports System.Math
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Wordprocessing



Partial Public Class ForeverIncome
    Inherits LAProducts.Product
#Region " Windows Form Designer generated code "



#End Region

End Class
