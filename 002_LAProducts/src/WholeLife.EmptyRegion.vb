#Region " Imports "

Imports System.Data.SqlClient

#End Region

Partial Public Class WholeLife : Inherits Product

#Region " Designer Code "

#End Region

#Region " Declarations "

#Region " Product - Specific "

#Region " Model 1 Specific Declarations "


#End Region
	
#End Region

#End Region

End Class
