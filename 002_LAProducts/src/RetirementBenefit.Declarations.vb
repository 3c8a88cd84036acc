' Holds the per-instance state of RetirementBenefit: text builders that collect response and
' illustration output, a fixed product code and names, a database helper with arrays of SQL
' statements, and the setup and disposal of designer components.
Option Strict Off
Imports System.Data.sqlclient

Partial Public Class RetirementBenefit
    Inherits LAProducts.Product

#Region "Declaration Section"

    Dim EBIResponse As New System.Text.StringBuilder
    Dim ComboInvesmentReturn As New System.Text.StringBuilder
    Dim Illustration1 As New System.Text.StringBuilder

    Dim Illustration2 As New System.Text.StringBuilder
    Dim AnnutyGSIP As New System.Text.StringBuilder
    Dim AnnutyPinsup As New System.Text.StringBuilder
    Dim PremiumSummery As New System.Text.StringBuilder
    Dim EbiInput_PinSup As New EBIInputParameters


    Dim strProductCode As String = "E05"
    Dim StrProductName As String = "Retirement Benefit Solution"
    Dim strComboProductName1 As String = "Pinnacle Super"
    Dim strComboProductName2 As String = "Guaranteed Savings Insurance Plan"
    Dim objDB As New DBSQL
    ''' <summary>
    ''' VB array sizes give the upper index, so strSQL holds two statements and the insert and
    ''' delete arrays hold five each.
    ''' </summary>
    Dim strSQL(1), strInsertDataSQL(4), strDeleteExitingData(4) As String
    Dim strResponse As New System.Text.StringBuilder
    Dim strResponseIllustration As New System.Text.StringBuilder
    Dim Fund_allocation As New System.Text.StringBuilder


#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, not during finalization, while the
        ' base class is disposed in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
