' Wraps one OleDb connection to a Jet database file and runs SQL through it in three ways. It can
' run a batch of statements in one transaction, run a text query that returns a DataSet or a
' has-rows flag, or run a stored procedure that returns a DataSet, DataTable or scalar. Each
' public method opens the shared connection through CreateConnection and closes it in its Finally
' block, so calls on one instance must not overlap.
Imports LAProducts
Imports System.Data.OleDb

Public Class DBSQL

    ''' <summary>
    ''' One connection serves every call; opening it while it is already open throws, which is why
    ''' each method closes it in Finally.
    ''' </summary>
    Private conn As New OleDbConnection
    Private sqlConnStr As String
    Private sqlCmd As OleDbCommand
    Private trans As OleDbTransaction = Nothing
    Private sDataTable As New DataTable
    Private sqlDataAdapter As OleDbDataAdapter


    ''' <summary>
    ''' Boolean is an alias of HasRecords (both 0), so either name asks ExecuteSQLQuery for a
    ''' has-rows result.
    ''' </summary>
    Enum ReturnType
        HasRecords
        DataSet
        [Boolean] = HasRecords
        ' frmProduct passes it to LAProducts.DBSQL for a count: that class's single-value type.
        rtInteger = LAProducts.DBSQL.ReturnType.Scaler
    End Enum

    Enum CommandReturnType
        DATASET
        DATATABLE
        SCALAR
    End Enum


    Private Sub CreateConnection()
        sqlConnStr = dbUtility.getDbPath
        sqlConnStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sqlConnStr & "; Persist Security Info=False"
        conn.ConnectionString = sqlConnStr
        conn.Open()
    End Sub

    Public Function ExecuteNonSql(ByVal strsql As String()) As Boolean
        Try
            trans = Nothing
            CreateConnection()
            ' All statements share this transaction, so one failing statement undoes the whole
            ' batch.
            trans = conn.BeginTransaction
            Dim i As Integer
            For i = 0 To strsql.GetUpperBound(0)
                ' Callers leave the last slot empty (Dim s(n) holds n + 1); empty slots are skipped.
                If strsql(i) <> "" Then
                    sqlCmd = New OleDbCommand(strsql(i), conn, trans)
                    sqlCmd.ExecuteNonQuery()
                End If
            Next
            trans.Commit()
            Return True
        Catch sqlex As OleDb.OleDbException
            ' trans is reset to Nothing before the connection opens, so a failure while opening
            ' skips the rollback.
            If trans IsNot Nothing Then trans.Rollback()
            MessageBox.Show(sqlex.Message)
            Return False
        Finally
            CloseConnection()
            If sqlCmd IsNot Nothing Then sqlCmd.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Returns an Object: a DataSet holding one table named "Table" when rt is DataSet, otherwise
    ''' True or False for whether the query produced any row; any exception yields Nothing.
    ''' </summary>
    Public Function ExecuteSQLQuery(ByVal StrSql As String, ByVal rt As ReturnType)
        Dim ds As New DataSet
        Try
            CreateConnection()
            sqlCmd = New OleDbCommand(StrSql, conn)
            sqlCmd.CommandType = CommandType.Text
            ' A timeout of 0 lets the command run without a time limit.
            sqlCmd.CommandTimeout = 0
            sqlCmd.UpdatedRowSource = UpdateRowSource.None

            If rt = ReturnType.DataSet Then
                sqlDataAdapter = New OleDbDataAdapter(sqlCmd)
                sqlDataAdapter.Fill(ds, "Table")
                Return ds
            Else
                Dim dr As OleDbDataReader = sqlCmd.ExecuteReader
                If dr.HasRows Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            Return Nothing
        Finally
            CloseConnection()
            If sqlCmd IsNot Nothing Then sqlCmd.Dispose()
        End Try
    End Function
    Public Function ExecuteStoredProcedure(ByVal sStoredProcedureName As String, _
                                           ByVal sParameter() As OleDbParameter, _
                                           ByVal sReturnType As CommandReturnType)
        Try
            ' The command is created before the connection opens, so the Finally block has a
            ' command to dispose even when opening fails.
            sqlCmd = New OleDbCommand
            CreateConnection()
            sqlCmd.Connection = conn
            sqlCmd.CommandType = CommandType.StoredProcedure
            sqlCmd.CommandText = sStoredProcedureName
            sqlCmd.CommandTimeout = 0
            Dim i As Integer
            ' An empty parameter array has an upper bound of -1, so nothing is added.
            For i = 0 To sParameter.GetUpperBound(0)
                sqlCmd.Parameters.Add(sParameter(i))
            Next
            If sReturnType = CommandReturnType.DATASET Then
                Dim ds As New DataSet
                Dim da As OleDbDataAdapter
                da = New OleDbDataAdapter(sqlCmd)
                da.Fill(ds, "Table")
                da = Nothing
                Return ds
            ElseIf sReturnType = CommandReturnType.DATATABLE Then
                Dim ds As New DataSet
                Dim da As OleDbDataAdapter
                da = New OleDbDataAdapter(sqlCmd)
                da.Fill(ds)
                Dim dt As DataTable
                dt = ds.Tables(0)
                da = Nothing
                Return dt
            ElseIf sReturnType = CommandReturnType.SCALAR Then
                Return sqlCmd.ExecuteScalar()
            End If

        Catch ex As Exception
            Return Nothing
        Finally
            sqlCmd.Dispose()
            CloseConnection()
        End Try

    End Function

    Private Sub CloseConnection()
        conn.Close()
    End Sub
End Class
