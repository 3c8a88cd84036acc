Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Partial Public Class iCareII
    Inherits LAProducts.Product


#Region " Windows Form Designer generated code "


#End Region

End Class
