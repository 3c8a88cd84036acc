' Holds the shared state and event handlers of a Windows Forms product screen that derives from
' Product. String builders, a database object and SQL string arrays are kept as fields for use
' elsewhere in the class. The constructor and Dispose manage the designer components, while the
' handlers pass delete clicks, application-number edits and key filtering on to shared helpers.
#Region "NameSpace Reffral"
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports BLExcelNameSpace
Imports OutlookIssuanceNamespace

#End Region

Partial Public Class EliteRetirementSolutionII
    Inherits Product

#Region "Controls"
#End Region

#Region "Variables Declaration"
    Dim EBIResponse As New System.Text.StringBuilder()
    Dim ComboInvesmentReturn As New System.Text.StringBuilder()
    Dim Illustration1 As New System.Text.StringBuilder()
    Dim Illustration2 As New System.Text.StringBuilder()
    Dim AnnutyGSIP As New System.Text.StringBuilder()
    Dim AnnutyPinsup As New System.Text.StringBuilder()
    Dim PremiumSummery As New System.Text.StringBuilder()
#End Region

#Region "Variables & Constant Declaration"

    Dim dSumAssured As Double = 0

    'This Region is Declared To Take Parameter(InpTerm and PPT From Product Screens)
    Public EbiInput As New TradInputParameter()

    Dim strProductCode As String = "AN"
    Dim StrProductName As String = "Elite Retirement Solution II"

    Dim objDB As New DBSQL()
    ''' <summary>
    ''' A VB array bound is its last index, so strSQL holds two strings, strInsertDataSQL five and
    ''' strDeleteExitingData four.
    ''' </summary>
    Dim strSQL(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String
    Dim strResponse As New System.Text.StringBuilder()
    Dim strResponseIllustration As New System.Text.StringBuilder()
    Dim Fund_allocation As New System.Text.StringBuilder()
#End Region

#Region "Pension Constructor"
    ''' <summary>
    ''' InitializeComponent builds the designer controls that the handlers below are wired to.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' components is only disposed when the designer actually created it, which avoids a
            ' null reference.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region "Other Functions Section"


    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' The report application number is updated from AppNo before ChangeInLASection runs.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim KeyChar As Integer = Asc(e.KeyChar)
        ' Setting Handled to True drops the typed character, so onlynumber decides which keys
        ' reach the four text boxes that share this handler.
        e.Handled = onlynumber(KeyChar)
    End Sub


#End Region


End Class
