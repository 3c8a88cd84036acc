Imports System.io
Imports System.Data.SqlClient
Imports System.Math
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Spreadsheet

Partial Public Class WholeLife
    Inherits Product




End Class
