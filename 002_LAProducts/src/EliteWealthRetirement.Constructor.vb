' Sets up a retirement product form and wires two input handlers. The constructor gives each
' response and illustration text buffer an empty StringBuilder, makes new input and database
' objects, sizes the SQL string arrays, sets the product code and name, and only then builds the
' controls. Editing the application number updates the report number and calls ChangeInLASection.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop
Imports DocumentFormat.OpenXml.Spreadsheet
Imports iTextSharp.text.html
Imports System.Text
Imports System.Data.SqlClient
Partial Public Class EliteWealthRetirement
    Inherits LAProducts.Product

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        EBIResponse = New System.Text.StringBuilder()
        ComboInvesmentReturn = New System.Text.StringBuilder()
        Illustration1 = New System.Text.StringBuilder()
        Illustration2 = New System.Text.StringBuilder()
        AnnutyGSIP = New System.Text.StringBuilder()
        AnnutyPinsup = New System.Text.StringBuilder()
        PremiumSummery = New System.Text.StringBuilder()
        dSumAssured = 0
        EbiInput = New EBIInputParameters()
        intPPT = 5
        strProductCode = "AN"
        StrProductName = "Elite Retirement Solution"
        objDB = New DBSQL()
        ' VB array bounds are upper indexes, so these arrays hold 2, 5 and 4 strings.
        strSQL = New String(1) {}
        strInsertDataSQL = New String(4) {}
        strDeleteExitingData = New String(3) {}
        strResponse = New System.Text.StringBuilder()
        strResponseIllustration = New System.Text.StringBuilder()
        Fund_allocation = New System.Text.StringBuilder()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit dispose, while the base class is
        ' always called.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region " mehtods"

#End Region

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' The report number takes the value of AppNo before ChangeInLASection runs.
        strApplicationNumber_ForPQSReport = AppNo

        ChangeInLASection()
    End Sub

    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        ' When onlynumber returns True, the keystroke is dropped from all four boxes.
        e.Handled = Common.onlynumber(KeyAscii)

    End Sub

End Class
