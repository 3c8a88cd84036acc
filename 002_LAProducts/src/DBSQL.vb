Imports System.Data.OleDb
Public Class DBSQL
    ''' <summary>
    ''' One connection object is shared by every call. Each public method opens it through
    ''' CreateConnection and closes it in its Finally block, so calls on one instance must not
    ''' overlap.
    ''' </summary>
    Private conn As New OleDbConnection
    Private sqlConnStr As String
    Private sqlCmd As OleDbCommand
    ''' <summary>
    ''' The Catch in ExecuteNonSql rolls back only while trans.Connection is non-null, which holds
    ''' only until the transaction has been committed or rolled back.
    ''' </summary>
    Private trans As OleDbTransaction = Nothing
    Private sDataTable As New DataTable
    Private sqlDataAdapter As OleDbDataAdapter

    ''' <summary>
    ''' Wraps the file path from dbUtility.getDbPath in a Jet OLE DB connection string and opens the
    ''' shared connection; if Open fails, the exception reaches the caller's Try block.
    ''' </summary>
    Private Sub CreateConnection()
        sqlConnStr = dbUtility.getDbPath
        sqlConnStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + sqlConnStr + "; Persist Security Info=False"
        conn.ConnectionString = sqlConnStr
        conn.Open()
    End Sub
    Private Sub CloseConnection()
        conn.Close()
    End Sub
    ' Where sParameter is given, the ? marks of strsql(i) take the values of sParameter(i) in order.
    Public Function ExecuteNonSql(ByVal strsql() As String, Optional ByVal sParameter()() As Object = Nothing) As Boolean
        Dim i As Integer
        Try
            CreateConnection()
            ' All statements share one transaction, so either every non-empty statement is
            ' committed or, on an OleDbException, the whole batch is rolled back.
            trans = conn.BeginTransaction()
            For i = 0 To strsql.GetUpperBound(0) Step 1
                ' An empty string is skipped along with its parameter row, but the indices still
                ' have to line up: strsql(2) takes its values from sParameter(2).
                If strsql(i) <> "" Then
                    sqlCmd = New OleDbCommand(strsql(i), conn, trans)
                    If sParameter IsNot Nothing AndAlso sParameter(i) IsNot Nothing Then
                        For Each value As Object In sParameter(i)
                            ' OLE DB binds parameters by position rather than name, so the values
                            ' must be added in the order of the ? marks; a Nothing value is sent
                            ' as an empty string.
                            sqlCmd.Parameters.AddWithValue("?", If(value, ""))
                        Next
                    End If
                    sqlCmd.ExecuteNonQuery()
                End If
            Next i
            trans.Commit()
            ExecuteNonSql = True
        Catch sqlEx As OleDbException
            If trans IsNot Nothing AndAlso trans.Connection IsNot Nothing Then trans.Rollback()
            ExecuteNonSql = False
            WriteString("ExecuteNonSql : " & sqlEx.Message)
            MessageBox.Show(sqlEx.Message)

            ' i still holds the index of the statement that failed, so this logs the exact text
            ' that raised the error.
            WriteString(strsql(i))
        Finally
            CloseConnection()
            If sqlCmd IsNot Nothing Then sqlCmd.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Depending on rt, returns a DataSet whose table is named "Table", a Boolean telling whether
    ''' any row exists, or the first column of the first row converted to String; any exception is
    ''' logged and gives Nothing.
    ''' </summary>
    Public Function ExecuteSQLQuery(ByVal StrSql As String, ByVal rt As ReturnType) As Object
        Dim ds As New DataSet
        Dim sdr As OleDbDataReader
        Try
            CreateConnection()
            sqlCmd = New OleDbCommand(StrSql, conn)
            sqlCmd.CommandType = CommandType.Text
            ' A timeout of 0 lets the command wait without limit.
            sqlCmd.CommandTimeout = 0
            sqlCmd.UpdatedRowSource = UpdateRowSource.None
            If rt = ReturnType.DataSet Then
                sqlDataAdapter = New OleDbDataAdapter(sqlCmd)
                sqlDataAdapter.Fill(ds, "Table")
                Return ds
            ElseIf rt = ReturnType.HasRecords Then
                sdr = sqlCmd.ExecuteReader
                ' The reader is used only to test for a first row; no rows are read.
                If sdr.HasRows Then Return True Else Return False
            ElseIf rt = ReturnType.Scaler Then
                Dim count As String
                ' The implicit conversion to String gives Nothing when the query returns no row.
                count = sqlCmd.ExecuteScalar
                Return count
            End If

        Catch ex As Exception
            WriteString("ExecuteSQLQuery : " & ex.Message)
            Return Nothing
        Finally
            CloseConnection()
            If sqlCmd IsNot Nothing Then sqlCmd.Dispose()
        End Try
    End Function
    Public Enum ReturnType As Integer
        HasRecords
        DataSet
        Scaler
        ' Single value (frmProduct's sum of the combo premiums).
        AgentName = Scaler
    End Enum
    ''' <summary>
    ''' Adds the caller's OleDbParameter objects in array order, then runs the named procedure and
    ''' returns a DataSet, the first DataTable or a scalar according to sReturnType; errors are
    ''' logged and give Nothing.
    ''' </summary>
    Public Function ExecuteStoredProcedure(ByVal sStoredProcedureName As String, _
    ByVal sParameter() As OleDbParameter, ByVal sReturnType As CommandReturnType) As Object
        Dim i As Integer
        Try
            sqlCmd = New OleDbCommand
            CreateConnection()
            sqlCmd.Connection = conn
            sqlCmd.CommandType = CommandType.StoredProcedure
            sqlCmd.CommandText = sStoredProcedureName
            sqlCmd.CommandTimeout = 0
            ' An empty array has an upper bound of -1, so the loop adds nothing; a Nothing array
            ' throws, and the Catch turns that into a Nothing result.
            For i = 0 To sParameter.GetUpperBound(0) Step 1
                sqlCmd.Parameters.Add(sParameter.GetValue(i))
            Next i
            If sReturnType = CommandReturnType.DATASET Then
                Dim sDataSet As New DataSet
                Dim sDataAdapter As New OleDbDataAdapter(sqlCmd)
                sDataAdapter.Fill(sDataSet, "Table")
                sDataAdapter = Nothing
                Return sDataSet
            ElseIf sReturnType = CommandReturnType.DATATABLE Then
                Dim sDataSet As New DataSet
                Dim sDataAdapter As New OleDbDataAdapter(sqlCmd)
                sDataAdapter.Fill(sDataSet)
                ' Only the first result set is returned, and Fill gives it the default name
                ' "Table".
                Dim sTable As DataTable = sDataSet.Tables(0)
                sDataAdapter = Nothing
                Return sTable
            ElseIf sReturnType = CommandReturnType.SCALAR Then
                Return sqlCmd.ExecuteScalar
            End If
        Catch ex As Exception
            WriteString("ExecuteStoredProcedure : " & ex.Message)
            Return Nothing
        Finally
            sqlCmd.Dispose()
            CloseConnection()
        End Try
    End Function
    Public Enum CommandReturnType
        DATASET
        DATATABLE
        SCALAR
    End Enum

End Class
