Imports System.Data.SqlClient
Imports System.Security.Permissions
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports LAProducts.Common
Imports CrystalDecisions.CrystalReports.Engine.ReportDocument
Imports LAProducts.DataEntryForm
Imports LAProducts.Database
Imports System.Data.OleDb
Partial Public Class LifestageWealthII
    Inherits Product

#Region " Windows Form Designer generated code "

#End Region
End Class
