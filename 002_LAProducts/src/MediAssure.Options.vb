Option Strict Off
Option Explicit On

Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Data.SqlClient

Partial Public Class MediAssure
	Inherits LAProducts.Product
End Class
