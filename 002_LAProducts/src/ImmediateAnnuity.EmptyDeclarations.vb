Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class ImmediateAnnuity
    Inherits LAProducts.Product
#Region "Declarations"
#End Region

End Class
