Imports System.Data.SqlClient
Imports System.Resources
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class PremierWealth : Inherits Product

#Region "Page 2 Controls"

#End Region

End Class
