Imports System.Data.OleDb
Public Class dbUtility

    ''' <summary>
    ''' Instance field behind databasePath; the shared methods below do not read it and take the
    ''' path from getDbPath instead.
    ''' </summary>
    Dim strDatabasepath As String = "C:\Blaze\LoginAssistant\TALMERO.MDB"
    Shared strMsgBoxHeaderInfo As String = "OBTERO TALNERIX : Login Assistant"

    Public Property databasePath() As String
        Get
            Return strDatabasepath
        End Get
        Set(ByVal Value As String)
            strDatabasepath = Value
        End Set
    End Property

    Public Shared Function setSSVersion(ByVal intVersion As Integer)
        SS_Version = intVersion
    End Function
    Public Shared Function getWorkingFolderPath() As String
        Dim workingFolderPath As String
        ' Appends a separator so a file name can be concatenated directly, as getDbPath does.
        workingFolderPath = AppDomain.CurrentDomain.BaseDirectory.ToString + "\"
        Return workingFolderPath
    End Function
    ''' <summary>
    ''' The database file is expected in the application's base folder; DBSQL and the helpers below
    ''' both connect to this path.
    ''' </summary>
    Public Shared Function getDbPath() As String
        Dim dbPath As String
        dbPath = getWorkingFolderPath() & "TALMERO.MDB"
        Return dbPath
    End Function
    ''' <summary>
    ''' Returns a new, unopened connection each time, so every fetch helper owns its connection and
    ''' closes it in Finally.
    ''' </summary>
    Private Shared Function connectionString() As OleDbConnection
        Dim conn As New OleDbConnection
        conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & getDbPath() & ";" & "Persist Security Info=False"
        Return conn
    End Function
    ''' <summary>
    ''' Converts the first column of the first row to Double; CDbl throws when that value is DBNull
    ''' or no row matches, and after the message box the exception is rethrown to the caller.
    ''' </summary>
    Public Shared Function fetchColumn(ByVal query As String) As Double
        Dim cn As OleDbConnection = connectionString()
        Dim cmd As New OleDbCommand
        Try
            cn.Open()
            cmd.CommandText = query
            cmd.CommandType = CommandType.Text
            cmd.Connection = cn
            fetchColumn = CDbl(cmd.ExecuteScalar())
        Catch ex As Exception
            MessageBox.Show(ex.Message, strMsgBoxHeaderInfo)
            Throw
        Finally
            cmd.Dispose()
            cn.Close()
        End Try
    End Function
    ''' <summary>
    ''' On failure the message is shown and the function returns Nothing without rethrowing, so a
    ''' caller receives Nothing rather than an exception.
    ''' </summary>
    Private Shared Function fetchTable(ByVal query As String) As DataSet
        Dim cn As OleDbConnection = connectionString()
        Dim cmd As New OleDbCommand
        Try
            Dim ds As New DataSet
            Dim da As OleDbDataAdapter
            cn.Open()
            cmd.CommandText = query
            cmd.CommandType = CommandType.Text
            cmd.Connection = cn
            da = New OleDbDataAdapter
            da.SelectCommand = cmd
            da.Fill(ds)
            fetchTable = ds
        Catch ex As Exception
            MessageBox.Show(ex.Message, strMsgBoxHeaderInfo)
        Finally
            cmd.Dispose()
            cn.Close()
        End Try
    End Function
    Public Shared Function getIARate(ByVal rateType As String, ByVal rowNo As Integer, ByVal colNo As Integer) As Double
        Try
            ' The column name is built from its parts: rateType "A", colNo 5 and rowNo 30 give
            ' "select A_5 from IARate where age=30".
            Dim sql As String = "select " & rateType & "_" & colNo & " from IARate where age=" & rowNo
            getIARate = fetchColumn(sql)
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Shared Function getNGSVRate(ByVal scenario As String, ByVal productCode As String, ByVal saOption As Integer, ByVal ppt As Integer, ByVal term As Integer, ByVal age As Integer, ByVal policyYear As Integer) As Double
        Try
            ' The table name is NGSV_CA_ followed by scenario, and the column is the policy year
            ' in brackets: scenario "1" with policyYear 10 selects NGSV_CA_1.[10].
            Dim sql As String = "select NGSV_CA_" & scenario & ".[" & policyYear & "] from NGSV_CA_" & scenario & " where age= " & age & " and  ppt=" & ppt & " and  term= " & term
            getNGSVRate = fetchColumn(sql)
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Shared Function fillDataset(ByVal tableName As String, Optional ByVal strCondition As String = "") As DataSet
        Try
            ' strCondition is appended verbatim, so it must carry its own WHERE keyword; with the
            ' default empty string every row of the table is returned.
            Dim sql As String = "select * from " & tableName & " " & strCondition
            fillDataset = fetchTable(sql)
        Catch ex As Exception
            MessageBox.Show(ex.Message, strMsgBoxHeaderInfo)
        End Try
    End Function
    Public Shared Function getIBRCharge(ByVal productCode As String, ByVal term As Integer, ByVal age As Integer) As Double
        Try
            ' For example, productCode "P1", term 20 and age 35 give "select P1_IBRRate.[20] from
            ' P1_IBRRate where age= 35".
            Dim sql As String = "select " & productCode & "_IBRRate.[" & term & "] from " & productCode & "_IBRRate where age= " & age
            getIBRCharge = fetchColumn(sql)
        Catch ex As Exception
            Throw
        End Try
    End Function
End Class
