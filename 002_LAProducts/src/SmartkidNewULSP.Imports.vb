#Region "Imports"
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
#End Region


Partial Public Class SmartkidNewULSP
    Inherits LAProducts.Product

#Region "Variable Declaration"

#End Region

End Class
