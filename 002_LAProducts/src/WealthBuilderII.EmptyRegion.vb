#Region " Imports "

Imports System
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports System.Windows.Forms

#End Region

#Region " WealthBuilderII "

Partial Public Class WealthBuilderII
    Inherits Product

#Region " Designer Code "

#Region " Windows Form Designer generated code "

#End Region

#End Region

End Class

#End Region
