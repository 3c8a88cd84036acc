Option Strict Off
Option Explicit On 

Imports System.Data.SqlClient
Imports System.Windows.Forms

Partial Public Class CashBak
#Region " Windows Form Designer generated code "
    Inherits LAProducts.Product

#End Region

End Class
