Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Partial Public Class AnmolBachat
	Inherits LAProducts.Product
End Class
