Imports System.Data.OleDb

Partial Public Class RetirmentSolutionII
    Inherits Product

#Region " Windows Form Designer generated code "

#End Region

End Class
