#Region " Imports "

Imports System.Data.SqlClient
Imports LAF = LAProducts.FinanceFunctions

#End Region

Partial Public Class LifeGuard
	Inherits Product


#Region " Windows Form Designer generated code "

#End Region

End Class
