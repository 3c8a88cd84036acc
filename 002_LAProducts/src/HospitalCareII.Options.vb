#Region " Option Statements "

Option Explicit On 
Option Strict On

#End Region

#Region " Imports "

Imports System.Data.SqlClient

#End Region

Partial Public Class HospitalCareII
    Inherits Product

#Region " Windows Form Designer generated code "

#End Region

End Class
