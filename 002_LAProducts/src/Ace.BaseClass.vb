Option Strict Off
Option Explicit On
Imports System
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports Microsoft.Office.Interop
Partial Public Class Ace
	Inherits LAProducts.Product
#Region "Windows Form Designer generated code "
#End Region 
End Class
