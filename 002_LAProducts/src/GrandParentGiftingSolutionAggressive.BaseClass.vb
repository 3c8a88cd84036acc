#Region "Imports"
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System
Imports DocumentFormat.OpenXml.Packaging
Imports System.Net.Mail
#End Region

Partial Public Class GrandParentGiftingSolutionAggressive
    Inherits Product

#Region " Windows Form Designer generated code "

#End Region

End Class
