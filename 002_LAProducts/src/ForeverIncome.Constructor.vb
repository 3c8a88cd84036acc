' Constructor fills in the product's code and name, creates its database object, SQL string arrays
' and response builders, then builds the form components; Dispose frees those components before
' base cleanup.
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class ForeverIncome
    Inherits Product
#Region "Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        strProductCode = "E05"
        StrProductName = "Retirement Income Solution"
        objDB = New DBSQL()
        ' The bounds are upper indexes, so these arrays hold 2, 5 and 4 strings.
        strSQL = New String(1) {}
        strInsertDataSQL = New String(4) {}
        strDeleteExitingData = New String(3) {}
        strResponse = New System.Text.StringBuilder()
        strResponseIllustration = New System.Text.StringBuilder()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' Runs whether or not disposing is set.
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
