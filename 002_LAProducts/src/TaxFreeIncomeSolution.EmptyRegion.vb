Option Strict Off
Option Explicit On
Imports System.Reflection.Assembly
Imports VB = Microsoft.VisualBasic
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class TaxFreeIncomeSolution
	Inherits LAProducts.Product
#Region "Designer Code"
#End Region
End Class
