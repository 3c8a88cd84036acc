' Stand-in for System.Data.OleDb with the Jet 4.0 provider (Access .MDB files).
' Mono's own OleDb is not implemented and Jet is a Windows component, so these classes, declared in
' the namespace System.Data.OleDb and compiled into each project that uses them (the project's own
' types bind before the same-named types of System.Data), hand every call on to SQLite through
' Mono.Data.Sqlite. TALMERO.MDB and Structure.mdb are SQLite files under those names (built by
' tools/make_db.py from data/sql). The Jet SQL the code sends is turned into SQLite SQL on the way
' (JetSql below): '?' parameters bind by position, #dates#, & concatenation, TOP n, Delete * from,
' and the Jet functions the code's SQL uses. Database errors are raised as OleDbException.
' Only the members the program calls are here. Objects of these classes belong to the assembly that
' created them and must not be handed to the other assembly.
Imports System.Collections.Generic
Imports System.Data.Common
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    ''' <summary>A connection to an Access database; opens the SQLite file named by Data Source.</summary>
    Public Class OleDbConnection
        Inherits DbConnection

        Private _connectionString As String = ""
        Private _inner As SqliteConnection
        Private _state As ConnectionState = ConnectionState.Closed
        Private ReadOnly _readers As New List(Of WeakReference)

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            _connectionString = If(connectionString, "")
        End Sub

        Public Overrides Property ConnectionString() As String
            Get
                Return _connectionString
            End Get
            Set(ByVal value As String)
                If _state <> ConnectionState.Closed Then
                    Throw New InvalidOperationException("Not allowed to change the 'ConnectionString' property. The connection's current state is open.")
                End If
                _connectionString = If(value, "")
            End Set
        End Property

        Public Overrides ReadOnly Property Database() As String
            Get
                Return ""
            End Get
        End Property

        ''' <summary>The Data Source value of the connection string, as given.</summary>
        Public Overrides ReadOnly Property DataSource() As String
            Get
                Return JetSql.ConnectionValue(_connectionString, "Data Source")
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion() As String
            Get
                Return "04.00.0000"
            End Get
        End Property

        Public Overrides ReadOnly Property State() As ConnectionState
            Get
                Return _state
            End Get
        End Property

        Friend ReadOnly Property Inner() As SqliteConnection
            Get
                Return _inner
            End Get
        End Property

        Friend Property CurrentTransaction() As OleDbTransaction

        ''' <summary>Opens the file named by Data Source. Backslashes become '/', since SQLite
        ''' takes the path as given; a missing file raises OleDbException as Jet does.</summary>
        Public Overrides Sub Open()
            If _state <> ConnectionState.Closed Then
                Throw New InvalidOperationException("The connection was not closed. The connection's current state is open.")
            End If
            ' The Provider key of the connection string is never read, so any string with a Data
            ' Source opens that file through SQLite. OleDbConnection.Open throws when the
            ' connection string names no OLE DB provider.
            Dim path As String = DataSource.Trim().Trim("'"c, """"c)
            If path = "" Then
                Throw New InvalidOperationException("The ConnectionString property has not been initialized.")
            End If
            path = path.Replace("\", "/")
            If Not File.Exists(path) Then
                Throw New OleDbException("Could not find file '" & path & "'.", Nothing)
            End If
            JetSql.RegisterFunctions()
            ' Write-ahead logging: a reader left open (Jet locks only pages) does not lock out the
            ' writers on other connections.
            Dim cn As New SqliteConnection("Data Source=" & path & ";Version=3;Pooling=False;Journal Mode=WAL")
            Try
                cn.Open()
                Using pragma As SqliteCommand = cn.CreateCommand()
                    pragma.CommandText = "PRAGMA busy_timeout = 30000"
                    pragma.ExecuteNonQuery()
                End Using
            Catch ex As SqliteException
                cn.Dispose()
                Throw New OleDbException(ex.Message, ex)
            End Try
            _inner = cn
            _state = ConnectionState.Open
            OnStateChange(New StateChangeEventArgs(ConnectionState.Closed, ConnectionState.Open))
        End Sub

        ''' <summary>Closes the readers still open on this connection, rolls back a pending
        ''' transaction and closes the file.</summary>
        Public Overrides Sub Close()
            If _state = ConnectionState.Closed Then Return
            For Each w As WeakReference In _readers.ToArray()
                Dim r As OleDbDataReader = TryCast(w.Target, OleDbDataReader)
                If r IsNot Nothing AndAlso Not r.IsClosed Then r.Close()
            Next
            _readers.Clear()
            If CurrentTransaction IsNot Nothing Then
                CurrentTransaction.Abandon()
                CurrentTransaction = Nothing
            End If
            _inner.Close()
            _inner.Dispose()
            _inner = Nothing
            _state = ConnectionState.Closed
            OnStateChange(New StateChangeEventArgs(ConnectionState.Open, ConnectionState.Closed))
        End Sub

        Friend Sub TrackReader(ByVal reader As OleDbDataReader)
            _readers.RemoveAll(Function(w) Not w.IsAlive)
            _readers.Add(New WeakReference(reader))
        End Sub

        Public Shadows Function BeginTransaction() As OleDbTransaction
            Return CType(BeginDbTransaction(IsolationLevel.ReadCommitted), OleDbTransaction)
        End Function

        Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
            If _state <> ConnectionState.Open Then
                Throw New InvalidOperationException("BeginTransaction requires an open and available Connection. The connection's current state is closed.")
            End If
            If CurrentTransaction IsNot Nothing Then
                Throw New InvalidOperationException("OleDbConnection does not support parallel transactions.")
            End If
            Dim t As SqliteTransaction
            Try
                ' The isolation level passed to BeginDbTransaction is only stored, for the
                ' IsolationLevel property to report. It is not handed to SQLite, which starts the
                ' transaction with its own default, whereas OleDb passes the level to the
                ' provider.
                t = _inner.BeginTransaction()
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
            CurrentTransaction = New OleDbTransaction(Me, t, isolationLevel)
            Return CurrentTransaction
        End Function

        Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
            Throw New NotSupportedException("The Jet provider has no databases to change to.")
        End Sub

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New OleDbCommand("", Me)
        End Function

        ''' <summary>Schema rowsets. Columns: TABLE_NAME, COLUMN_NAME, ORDINAL_POSITION, DATA_TYPE,
        ''' IS_NULLABLE of every user table, filtered by the restrictions {catalog, schema, table,
        ''' column}.</summary>
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
            If _state <> ConnectionState.Open Then
                Throw New InvalidOperationException("GetOleDbSchemaTable requires an open and available Connection. The connection's current state is closed.")
            End If
            If schema <> OleDbSchemaGuid.Columns Then
                Throw New ArgumentException("The schema rowset " & schema.ToString() & " is not supported by the Jet stand-in.")
            End If
            Dim tableFilter As String = RestrictionAt(restrictions, 2)
            Dim columnFilter As String = RestrictionAt(restrictions, 3)
            Dim result As New DataTable("Columns")
            result.Columns.Add("TABLE_CATALOG", GetType(String))
            result.Columns.Add("TABLE_SCHEMA", GetType(String))
            result.Columns.Add("TABLE_NAME", GetType(String))
            result.Columns.Add("COLUMN_NAME", GetType(String))
            result.Columns.Add("ORDINAL_POSITION", GetType(Long))
            ' This rowset has fewer columns than OleDb's COLUMNS rowset, which also carries
            ' defaults, lengths and other details. DATA_TYPE here holds SQLite's declared type
            ' text as a String, where OleDb gives a numeric OLE DB type code. TABLE_CATALOG and
            ' TABLE_SCHEMA stay null in every row.
            result.Columns.Add("DATA_TYPE", GetType(String))
            result.Columns.Add("IS_NULLABLE", GetType(Boolean))
            Dim tables As New List(Of String)
            Try
                Using cmd As SqliteCommand = _inner.CreateCommand()
                    cmd.CommandText = "SELECT name FROM sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%' ORDER BY name"
                    Using r As SqliteDataReader = cmd.ExecuteReader()
                        While r.Read()
                            tables.Add(r.GetString(0))
                        End While
                    End Using
                End Using
                For Each t As String In tables
                    If tableFilter IsNot Nothing AndAlso Not String.Equals(t, tableFilter, StringComparison.OrdinalIgnoreCase) Then Continue For
                    Using cmd As SqliteCommand = _inner.CreateCommand()
                        cmd.CommandText = "PRAGMA table_info([" & t.Replace("]", "]]") & "])"
                        Using r As SqliteDataReader = cmd.ExecuteReader()
                            While r.Read()
                                Dim col As String = Convert.ToString(r.GetValue(1))
                                If columnFilter IsNot Nothing AndAlso Not String.Equals(col, columnFilter, StringComparison.OrdinalIgnoreCase) Then Continue While
                                result.Rows.Add(Nothing, Nothing, t, col, Convert.ToInt64(r.GetValue(0)) + 1, Convert.ToString(r.GetValue(2)), Convert.ToInt64(r.GetValue(3)) = 0)
                            End While
                        End Using
                    End Using
                Next
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
            Return result
        End Function

        Private Shared Function RestrictionAt(ByVal restrictions As Object(), ByVal index As Integer) As String
            If restrictions Is Nothing OrElse restrictions.Length <= index Then Return Nothing
            Dim v As Object = restrictions(index)
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
            Return v.ToString()
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>The schema rowsets GetOleDbSchemaTable knows.</summary>
    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Columns As Guid = New Guid("c8b52214-5cf3-11ce-ade5-00aa0044773d")
    End Class

    ''' <summary>A local transaction on one connection.</summary>
    Public NotInheritable Class OleDbTransaction
        Inherits DbTransaction

        Private _connection As OleDbConnection
        Private _inner As SqliteTransaction
        Private ReadOnly _isolationLevel As IsolationLevel

        Friend Sub New(ByVal connection As OleDbConnection, ByVal inner As SqliteTransaction, ByVal isolationLevel As IsolationLevel)
            _connection = connection
            _inner = inner
            _isolationLevel = isolationLevel
        End Sub

        Friend ReadOnly Property Inner() As SqliteTransaction
            Get
                Return _inner
            End Get
        End Property

        Protected Overrides ReadOnly Property DbConnection() As DbConnection
            Get
                Return _connection
            End Get
        End Property

        Public Overrides ReadOnly Property IsolationLevel() As IsolationLevel
            Get
                Return _isolationLevel
            End Get
        End Property

        Public Overrides Sub Commit()
            Finish(True)
        End Sub

        Public Overrides Sub Rollback()
            Finish(False)
        End Sub

        Private Sub Finish(ByVal commit As Boolean)
            If _inner Is Nothing Then
                Throw New InvalidOperationException("This OleDbTransaction has completed; it is no longer usable.")
            End If
            Try
                If commit Then _inner.Commit() Else _inner.Rollback()
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            Finally
                _inner.Dispose()
                _inner = Nothing
                If _connection IsNot Nothing AndAlso _connection.CurrentTransaction Is Me Then _connection.CurrentTransaction = Nothing
                _connection = Nothing
            End Try
        End Sub

        ''' <summary>Called when the connection closes with the transaction pending: rolls back.</summary>
        Friend Sub Abandon()
            If _inner Is Nothing Then Return
            Try
                _inner.Rollback()
            Catch ex As SqliteException
                ' The file is being closed; SQLite drops the pending transaction with it.
            End Try
            _inner.Dispose()
            _inner = Nothing
            _connection = Nothing
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso _inner IsNot Nothing Then Rollback()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>An error the database reports; raised for every SQLite error.</summary>
    <Serializable()>
    Public NotInheritable Class OleDbException
        Inherits Global.System.Runtime.InteropServices.ExternalException

        ''' <summary>
        ''' For database errors, the message is SQLite's own text passed through, not Jet's wording.
        ''' Code that matches Jet's error text will not recognise it here. Only the messages written
        ''' in this file follow Jet's wording.
        ''' </summary>
        Friend Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

    ''' <summary>A command: Jet SQL turned into SQLite SQL, '?' parameters bound by position.</summary>
    Public Class OleDbCommand
        Inherits DbCommand

        Private _commandText As String = ""
        Private _commandType As CommandType = CommandType.Text
        Private _commandTimeout As Integer = 30
        Private _connection As OleDbConnection
        Private _transaction As OleDbTransaction
        Private ReadOnly _parameters As New OleDbParameterCollection
        Private _updatedRowSource As UpdateRowSource = UpdateRowSource.Both
        Private _designTimeVisible As Boolean = True

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText
            _connection = connection
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
            CommandText = cmdText
            _connection = connection
            _transaction = transaction
        End Sub

        Public Overrides Property CommandText() As String
            Get
                Return _commandText
            End Get
            Set(ByVal value As String)
                _commandText = If(value, "")
            End Set
        End Property

        Public Overrides Property CommandTimeout() As Integer
            Get
                Return _commandTimeout
            End Get
            Set(ByVal value As Integer)
                If value < 0 Then Throw New ArgumentException("Invalid CommandTimeout value " & value & "; the value must be >= 0.")
                _commandTimeout = value
            End Set
        End Property

        Public Overrides Property CommandType() As CommandType
            Get
                Return _commandType
            End Get
            Set(ByVal value As CommandType)
                _commandType = value
            End Set
        End Property

        Public Shadows Property Connection() As OleDbConnection
            Get
                Return _connection
            End Get
            Set(ByVal value As OleDbConnection)
                _connection = value
            End Set
        End Property

        Protected Overrides Property DbConnection() As DbConnection
            Get
                Return _connection
            End Get
            Set(ByVal value As DbConnection)
                _connection = CType(value, OleDbConnection)
            End Set
        End Property

        Public Shadows Property Transaction() As OleDbTransaction
            Get
                Return _transaction
            End Get
            Set(ByVal value As OleDbTransaction)
                _transaction = value
            End Set
        End Property

        Protected Overrides Property DbTransaction() As DbTransaction
            Get
                Return _transaction
            End Get
            Set(ByVal value As DbTransaction)
                _transaction = CType(value, OleDbTransaction)
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters() As OleDbParameterCollection
            Get
                Return _parameters
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection() As DbParameterCollection
            Get
                Return _parameters
            End Get
        End Property

        Public Overrides Property UpdatedRowSource() As UpdateRowSource
            Get
                Return _updatedRowSource
            End Get
            Set(ByVal value As UpdateRowSource)
                _updatedRowSource = value
            End Set
        End Property

        Public Overrides Property DesignTimeVisible() As Boolean
            Get
                Return _designTimeVisible
            End Get
            Set(ByVal value As Boolean)
                _designTimeVisible = value
            End Set
        End Property

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New OleDbParameter()
        End Function

        Public Overrides Sub Prepare()
            ' Nothing is prepared here; only the connection is checked. None of
            ' OleDbCommand.Prepare's checks on parameters run, such as its demand for a non-zero
            ' Size on each variable-length parameter.
            CheckConnection("Prepare")
        End Sub

        ''' <summary>
        ''' The body is empty, so a running command is never stopped. OleDbCommand.Cancel asks the
        ''' provider to cancel it.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub

        Public Overrides Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = BuildCommand("ExecuteNonQuery")
                Try
                    Return cmd.ExecuteNonQuery()
                Catch ex As SqliteException
                    Throw New OleDbException(ex.Message, ex)
                End Try
            End Using
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using cmd As SqliteCommand = BuildCommand("ExecuteScalar")
                Try
                    Using r As SqliteDataReader = cmd.ExecuteReader()
                        If r.FieldCount > 0 AndAlso r.Read() Then
                            Return OleDbDataReader.JetValue(r, 0)
                        End If
                        Return Nothing
                    End Using
                Catch ex As SqliteException
                    Throw New OleDbException(ex.Message, ex)
                End Try
            End Using
        End Function

        Public Shadows Function ExecuteReader() As OleDbDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function

        Public Shadows Function ExecuteReader(ByVal behavior As CommandBehavior) As OleDbDataReader
            Dim cmd As SqliteCommand = BuildCommand("ExecuteReader")
            Try
                Dim reader As New OleDbDataReader(cmd, cmd.ExecuteReader(behavior And Not CommandBehavior.CloseConnection), _connection, (behavior And CommandBehavior.CloseConnection) <> 0)
                _connection.TrackReader(reader)
                Return reader
            Catch ex As SqliteException
                cmd.Dispose()
                Throw New OleDbException(ex.Message, ex)
            End Try
        End Function

        Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
            Return ExecuteReader(behavior)
        End Function

        Private Sub CheckConnection(ByVal method As String)
            If _connection Is Nothing Then
                Throw New InvalidOperationException(method & ": Connection property has not been initialized.")
            End If
            If _connection.State <> ConnectionState.Open Then
                Throw New InvalidOperationException(method & " requires an open and available Connection. The connection's current state is closed.")
            End If
        End Sub

        ''' <summary>The SQLite command for this command's text, with the parameters bound in the
        ''' order of the '?' marks.</summary>
        Private Function BuildCommand(ByVal method As String) As SqliteCommand
            CheckConnection(method)
            If _commandText.Trim() = "" Then
                Throw New InvalidOperationException(method & ": CommandText property has not been initialized")
            End If
            Dim text As String
            Select Case _commandType
                Case CommandType.StoredProcedure, CommandType.TableDirect
                    ' A Jet stored query is a saved SELECT; here it is a view or table of that name.
                    text = "SELECT * FROM [" & _commandText.Trim().Trim("["c, "]"c) & "]"
                Case Else
                    text = _commandText
            End Select
            Dim marks As Integer
            Dim sql As String
            Try
                sql = JetSql.Translate(text, marks)
            Catch ex As FormatException
                Throw New OleDbException(ex.Message, ex)
            End Try
            If marks > _parameters.Count Then
                Throw New OleDbException("No value given for one or more required parameters.", Nothing)
            End If
            Dim cmd As SqliteCommand = _connection.Inner.CreateCommand()
            cmd.CommandText = sql
            ' Zero means no limit for OleDb; SQLite's busy wait is given its longest usual span.
            cmd.CommandTimeout = If(_commandTimeout = 0, 300, _commandTimeout)
            Dim t As OleDbTransaction = If(_transaction, _connection.CurrentTransaction)
            If t IsNot Nothing AndAlso t.Inner IsNot Nothing Then cmd.Transaction = t.Inner
            ' Only the first marks parameters are bound, in collection order, and any parameters
            ' after them are left out. Only Value reaches SQLite, with dates turned into ISO text
            ' by ParameterValue. The DbType and Size set on a parameter do not convert the value,
            ' as the OleDb provider does by the parameter's type.
            For i As Integer = 0 To marks - 1
                Dim p As OleDbParameter = _parameters(i)
                Dim sp As New SqliteParameter("@p" & i.ToString(CultureInfo.InvariantCulture))
                Dim v As Object = p.Value
                If v Is Nothing Then v = DBNull.Value
                sp.Value = JetSql.ParameterValue(v)
                cmd.Parameters.Add(sp)
            Next
            Return cmd
        End Function
    End Class

    ''' <summary>Reads the rows of a query. Columns keep the order of the table (SELECT *) or the
    ''' select list; Item takes a position or a name (any letter case).</summary>
    Public NotInheritable Class OleDbDataReader
        Inherits DbDataReader

        Private _command As SqliteCommand
        Private _reader As SqliteDataReader
        Private _connection As OleDbConnection
        Private ReadOnly _closeConnection As Boolean
        Private _closed As Boolean

        Friend Sub New(ByVal command As SqliteCommand, ByVal reader As SqliteDataReader, ByVal connection As OleDbConnection, ByVal closeConnection As Boolean)
            _command = command
            _reader = reader
            _connection = connection
            _closeConnection = closeConnection
        End Sub

        ''' <summary>A column value as Jet would give it: text kept in a date column is read as a
        ''' date, whatever format it was written in; empty text there is Null.</summary>
        Friend Shared Function JetValue(ByVal reader As SqliteDataReader, ByVal ordinal As Integer) As Object
            ' If GetValue throws FormatException, the value is re-read as text. Blank text gives
            ' DBNull. Other text is parsed as a date, first in the current culture and then in the
            ' invariant one. Text that fails both parses comes back as a String, a value a Jet
            ' date column never yields.
            Try
                Return reader.GetValue(ordinal)
            Catch ex As FormatException
                Dim text As String = reader.GetString(ordinal)
                If text.Trim() = "" Then Return DBNull.Value
                Dim d As DateTime
                If DateTime.TryParse(text, CultureInfo.CurrentCulture, DateTimeStyles.None, d) OrElse DateTime.TryParse(text, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then
                    Return d
                End If
                Return text
            End Try
        End Function

        Private Sub CheckOpen(ByVal method As String)
            If _closed Then Throw New InvalidOperationException("Invalid attempt to call " & method & " when reader is closed.")
        End Sub

        Public Overrides Function Read() As Boolean
            CheckOpen("Read")
            Try
                Return _reader.Read()
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
        End Function

        Public Overrides Function NextResult() As Boolean
            CheckOpen("NextResult")
            Try
                Return _reader.NextResult()
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
        End Function

        Public Overrides Sub Close()
            If _closed Then Return
            _closed = True
            _reader.Close()
            _command.Dispose()
            If _closeConnection AndAlso _connection IsNot Nothing Then _connection.Close()
            _connection = Nothing
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Public Overrides ReadOnly Property IsClosed() As Boolean
            Get
                Return _closed
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows() As Boolean
            Get
                CheckOpen("HasRows")
                Return _reader.HasRows
            End Get
        End Property

        Public Overrides ReadOnly Property FieldCount() As Integer
            Get
                CheckOpen("FieldCount")
                Return _reader.FieldCount
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected() As Integer
            Get
                Return _reader.RecordsAffected
            End Get
        End Property

        Public Overrides ReadOnly Property Depth() As Integer
            Get
                Return 0
            End Get
        End Property

        Default Public Overloads Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return GetValue(ordinal)
            End Get
        End Property

        Default Public Overloads Overrides ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property

        Public Overrides Function GetName(ByVal ordinal As Integer) As String
            CheckOpen("GetName")
            Return _reader.GetName(ordinal)
        End Function

        Public Overrides Function GetOrdinal(ByVal name As String) As Integer
            CheckOpen("GetOrdinal")
            For i As Integer = 0 To _reader.FieldCount - 1
                If String.Equals(_reader.GetName(i), name, StringComparison.Ordinal) Then Return i
            Next
            For i As Integer = 0 To _reader.FieldCount - 1
                If String.Equals(_reader.GetName(i), name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Throw New IndexOutOfRangeException(name)
        End Function

        Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
            CheckOpen("GetValue")
            Return JetValue(_reader, ordinal)
        End Function

        Public Overrides Function GetValues(ByVal values As Object()) As Integer
            Dim n As Integer = Math.Min(values.Length, FieldCount)
            For i As Integer = 0 To n - 1
                values(i) = GetValue(i)
            Next
            Return n
        End Function

        Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
            CheckOpen("IsDBNull")
            Return _reader.IsDBNull(ordinal)
        End Function

        ''' <summary>The type of a column's values: the type its declaration maps to, or Object
        ''' for a computed column, whose values may differ from row to row.</summary>
        Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
            CheckOpen("GetFieldType")
            If String.IsNullOrEmpty(_reader.GetDataTypeName(ordinal)) Then Return GetType(Object)
            Return _reader.GetFieldType(ordinal)
        End Function

        Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
            CheckOpen("GetDataTypeName")
            Return _reader.GetDataTypeName(ordinal)
        End Function

        Public Overrides Function GetSchemaTable() As DataTable
            CheckOpen("GetSchemaTable")
            Return _reader.GetSchemaTable()
        End Function

        Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
            ' This getter and the other typed getters below that go through Convert change the
            ' value's type: for example, an Int64 from SQLite is read by GetInt32 and a number is
            ' read by GetString. OleDbDataReader throws InvalidCastException when the column's
            ' type is not the one asked for.
            Return Convert.ToBoolean(GetValue(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
            Return Convert.ToByte(GetValue(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer As Byte(), ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            CheckOpen("GetBytes")
            Return _reader.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
            Return Convert.ToChar(GetValue(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer As Char(), ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            CheckOpen("GetChars")
            Return _reader.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetDateTime(ByVal ordinal As Integer) As DateTime
            Return Convert.ToDateTime(GetValue(ordinal), CultureInfo.CurrentCulture)
        End Function

        Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
            Return Convert.ToDecimal(GetValue(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
            Return Convert.ToDouble(GetValue(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
            Return Convert.ToSingle(GetValue(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
            CheckOpen("GetGuid")
            Return _reader.GetGuid(ordinal)
        End Function

        Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
            Return Convert.ToInt16(GetValue(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
            Return Convert.ToInt32(GetValue(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
            Return Convert.ToInt64(GetValue(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetString(ByVal ordinal As Integer) As String
            ' A Null column gives "" here, because Convert.ToString turns DBNull into an empty
            ' string. OleDbDataReader.GetString throws on a Null column instead.
            Return Convert.ToString(GetValue(ordinal), CultureInfo.CurrentCulture)
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me)
        End Function
    End Class

    ''' <summary>A parameter; bound by its position in the collection, its name is not used.</summary>
    Public NotInheritable Class OleDbParameter
        Inherits DbParameter

        Private _name As String = ""
        Private _value As Object
        Private _dbType As DbType = DbType.String
        Private _direction As ParameterDirection = ParameterDirection.Input
        Private _isNullable As Boolean
        Private _size As Integer
        Private _sourceColumn As String = ""
        Private _sourceVersion As DataRowVersion = DataRowVersion.Current
        Private _sourceColumnNullMapping As Boolean

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String, ByVal value As Object)
            _name = If(name, "")
            Me.Value = value
        End Sub

        Public Overrides Property DbType() As DbType
            Get
                Return _dbType
            End Get
            Set(ByVal value As DbType)
                _dbType = value
            End Set
        End Property

        Public Overrides Sub ResetDbType()
            _dbType = DbType.String
        End Sub

        Public Overrides Property Direction() As ParameterDirection
            Get
                Return _direction
            End Get
            Set(ByVal value As ParameterDirection)
                _direction = value
            End Set
        End Property

        Public Overrides Property IsNullable() As Boolean
            Get
                Return _isNullable
            End Get
            Set(ByVal value As Boolean)
                _isNullable = value
            End Set
        End Property

        Public Overrides Property ParameterName() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = If(value, "")
            End Set
        End Property

        Public Overrides Property Size() As Integer
            Get
                Return _size
            End Get
            Set(ByVal value As Integer)
                _size = value
            End Set
        End Property

        Public Overrides Property SourceColumn() As String
            Get
                Return _sourceColumn
            End Get
            Set(ByVal value As String)
                _sourceColumn = If(value, "")
            End Set
        End Property

        Public Overrides Property SourceColumnNullMapping() As Boolean
            Get
                Return _sourceColumnNullMapping
            End Get
            Set(ByVal value As Boolean)
                _sourceColumnNullMapping = value
            End Set
        End Property

        Public Overrides Property SourceVersion() As DataRowVersion
            Get
                Return _sourceVersion
            End Get
            Set(ByVal value As DataRowVersion)
                _sourceVersion = value
            End Set
        End Property

        ''' <summary>Setting a value also sets DbType from the value's type.</summary>
        Public Overrides Property Value() As Object
            Get
                Return _value
            End Get
            Set(ByVal value As Object)
                _value = value
                If value IsNot Nothing AndAlso Not TypeOf value Is DBNull Then
                    Select Case Type.GetTypeCode(value.GetType())
                        Case TypeCode.Boolean : _dbType = DbType.Boolean
                        Case TypeCode.Byte : _dbType = DbType.Byte
                        Case TypeCode.Int16 : _dbType = DbType.Int16
                        Case TypeCode.Int32 : _dbType = DbType.Int32
                        Case TypeCode.Int64 : _dbType = DbType.Int64
                        Case TypeCode.Single : _dbType = DbType.Single
                        Case TypeCode.Double : _dbType = DbType.Double
                        Case TypeCode.Decimal : _dbType = DbType.Decimal
                        Case TypeCode.DateTime : _dbType = DbType.DateTime
                        Case Else : _dbType = DbType.String
                    End Select
                End If
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return _name
        End Function
    End Class

    ''' <summary>The parameters of a command, in the order of the command's '?' marks.</summary>
    Public NotInheritable Class OleDbParameterCollection
        Inherits DbParameterCollection

        Private ReadOnly _items As New List(Of OleDbParameter)
        Private ReadOnly _sync As New Object

        Friend Sub New()
        End Sub

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Return Add(New OleDbParameter(parameterName, value))
        End Function

        Public Overloads Function Add(ByVal value As OleDbParameter) As OleDbParameter
            ' There is no check that the parameter already belongs to another collection, which
            ' OleDbParameterCollection refuses with ArgumentException. Here the same parameter
            ' object can sit in the collections of two commands at once.
            If value Is Nothing Then Throw New ArgumentNullException("value")
            _items.Add(value)
            Return value
        End Function

        Public Overloads Overrides Function Add(ByVal value As Object) As Integer
            Add(CType(value, OleDbParameter))
            Return _items.Count - 1
        End Function

        Public Overrides Sub AddRange(ByVal values As Array)
            For Each v As Object In values
                Add(CType(v, OleDbParameter))
            Next
        End Sub

        Public Overrides Sub Clear()
            _items.Clear()
        End Sub

        Public Overloads Overrides Function Contains(ByVal value As Object) As Boolean
            Return _items.Contains(TryCast(value, OleDbParameter))
        End Function

        Public Overloads Overrides Function Contains(ByVal value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(ByVal array As Array, ByVal index As Integer)
            CType(_items, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides ReadOnly Property Count() As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Public Overrides Function GetEnumerator() As IEnumerator
            Return _items.GetEnumerator()
        End Function

        Protected Overloads Overrides Function GetParameter(ByVal index As Integer) As DbParameter
            Return _items(index)
        End Function

        Protected Overloads Overrides Function GetParameter(ByVal parameterName As String) As DbParameter
            Dim i As Integer = IndexOf(parameterName)
            If i < 0 Then Throw New IndexOutOfRangeException("An OleDbParameter with ParameterName '" & parameterName & "' is not contained by this OleDbParameterCollection.")
            Return _items(i)
        End Function

        Default Public Overloads Property Item(ByVal index As Integer) As OleDbParameter
            Get
                Return _items(index)
            End Get
            Set(ByVal value As OleDbParameter)
                _items(index) = value
            End Set
        End Property

        Public Overloads Overrides Function IndexOf(ByVal value As Object) As Integer
            Return _items.IndexOf(TryCast(value, OleDbParameter))
        End Function

        Public Overloads Overrides Function IndexOf(ByVal parameterName As String) As Integer
            For i As Integer = 0 To _items.Count - 1
                If String.Equals(_items(i).ParameterName, parameterName, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        Public Overrides Sub Insert(ByVal index As Integer, ByVal value As Object)
            _items.Insert(index, CType(value, OleDbParameter))
        End Sub

        Public Overrides Sub Remove(ByVal value As Object)
            ' A parameter that is not in the collection is passed over silently, because
            ' List.Remove just returns False. OleDbParameterCollection.Remove throws
            ' ArgumentException in that case.
            _items.Remove(CType(value, OleDbParameter))
        End Sub

        Public Overloads Overrides Sub RemoveAt(ByVal index As Integer)
            _items.RemoveAt(index)
        End Sub

        Public Overloads Overrides Sub RemoveAt(ByVal parameterName As String)
            Dim i As Integer = IndexOf(parameterName)
            If i < 0 Then Throw New IndexOutOfRangeException("An OleDbParameter with ParameterName '" & parameterName & "' is not contained by this OleDbParameterCollection.")
            _items.RemoveAt(i)
        End Sub

        Protected Overloads Overrides Sub SetParameter(ByVal index As Integer, ByVal value As DbParameter)
            _items(index) = CType(value, OleDbParameter)
        End Sub

        Protected Overloads Overrides Sub SetParameter(ByVal parameterName As String, ByVal value As DbParameter)
            Dim i As Integer = IndexOf(parameterName)
            If i < 0 Then Throw New IndexOutOfRangeException("An OleDbParameter with ParameterName '" & parameterName & "' is not contained by this OleDbParameterCollection.")
            _items(i) = CType(value, OleDbParameter)
        End Sub

        Public Overrides ReadOnly Property SyncRoot() As Object
            Get
                Return _sync
            End Get
        End Property
    End Class

    ''' <summary>Fills DataSets from a select command and, with a command builder, writes rows back.</summary>
    Public NotInheritable Class OleDbDataAdapter
        Inherits DbDataAdapter

        Friend RowUpdatingHandler As Action(Of RowUpdatingEventArgs)

        Public Sub New()
        End Sub

        Public Sub New(ByVal selectCommand As OleDbCommand)
            Me.SelectCommand = selectCommand
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            Me.SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Shadows Property SelectCommand() As OleDbCommand
            Get
                Return CType(MyBase.SelectCommand, OleDbCommand)
            End Get
            Set(ByVal value As OleDbCommand)
                MyBase.SelectCommand = value
            End Set
        End Property

        Protected Overrides Sub OnRowUpdating(ByVal value As RowUpdatingEventArgs)
            If RowUpdatingHandler IsNot Nothing Then RowUpdatingHandler(value)
            MyBase.OnRowUpdating(value)
        End Sub
    End Class

    ''' <summary>Makes the INSERT, UPDATE and DELETE commands of an adapter from its SELECT; the
    ''' values go in as '?' parameters.</summary>
    Public NotInheritable Class OleDbCommandBuilder
        Inherits DbCommandBuilder

        Public Sub New()
            QuotePrefix = "["
            QuoteSuffix = "]"
        End Sub

        Public Sub New(ByVal adapter As OleDbDataAdapter)
            Me.New()
            MyBase.DataAdapter = adapter
        End Sub

        Protected Overrides Sub ApplyParameterInfo(ByVal parameter As DbParameter, ByVal datarow As DataRow, ByVal statementType As StatementType, ByVal whereClause As Boolean)
            Dim t As Type = TryCast(datarow("DataType"), Type)
            If t Is Nothing Then Return
            Select Case Type.GetTypeCode(t)
                Case TypeCode.Boolean : parameter.DbType = DbType.Boolean
                Case TypeCode.Int16 : parameter.DbType = DbType.Int16
                Case TypeCode.Int32 : parameter.DbType = DbType.Int32
                Case TypeCode.Int64 : parameter.DbType = DbType.Int64
                Case TypeCode.Single, TypeCode.Double : parameter.DbType = DbType.Double
                Case TypeCode.Decimal : parameter.DbType = DbType.Decimal
                Case TypeCode.DateTime : parameter.DbType = DbType.DateTime
                Case TypeCode.String : parameter.DbType = DbType.String
            End Select
        End Sub

        Protected Overloads Overrides Function GetParameterName(ByVal parameterOrdinal As Integer) As String
            Return "p" & parameterOrdinal.ToString(CultureInfo.InvariantCulture)
        End Function

        Protected Overloads Overrides Function GetParameterName(ByVal parameterName As String) As String
            Return "@" & parameterName
        End Function

        Protected Overrides Function GetParameterPlaceholder(ByVal parameterOrdinal As Integer) As String
            Return "?"
        End Function

        Protected Overrides Sub SetRowUpdatingHandler(ByVal adapter As DbDataAdapter)
            ' Called once to join this builder to the adapter and again to part them.
            Dim a As OleDbDataAdapter = CType(adapter, OleDbDataAdapter)
            If a.RowUpdatingHandler IsNot Nothing AndAlso a.RowUpdatingHandler.Target Is Me Then
                a.RowUpdatingHandler = Nothing
            Else
                a.RowUpdatingHandler = AddressOf RowUpdatingHandler
            End If
        End Sub
    End Class

    ''' <summary>Turns Jet SQL into SQLite SQL and holds the Jet functions the code's SQL uses.</summary>
    Friend NotInheritable Class JetSql

        Private Shared _registered As Boolean
        Private Shared ReadOnly DayFirstFormats As String() = {"d/M/yyyy", "d/M/yyyy H:mm:ss", "d/M/yyyy h:mm:ss tt", "d-M-yyyy", "d.M.yyyy"}

        ''' <summary>The value of one key of a connection string ("Data Source", "Provider").</summary>
        Friend Shared Function ConnectionValue(ByVal connectionString As String, ByVal key As String) As String
            Dim b As New DbConnectionStringBuilder()
            Try
                b.ConnectionString = connectionString
            Catch ex As ArgumentException
                Return ""
            End Try
            Dim v As Object = Nothing
            If b.TryGetValue(key, v) Then Return Convert.ToString(v, CultureInfo.InvariantCulture)
            Return ""
        End Function

        Friend Shared Sub RegisterFunctions()
            If _registered Then Return
            SqliteFunction.RegisterFunction(GetType(JetRight))
            _registered = True
        End Sub

        ''' <summary>A parameter value as SQLite keeps it: dates as ISO text, so that they compare
        ''' and read back as the #date# literals do.</summary>
        Friend Shared Function ParameterValue(ByVal v As Object) As Object
            If TypeOf v Is DateTime Then Return IsoDate(CDate(v))
            Return v
        End Function

        Private Shared Function IsoDate(ByVal d As DateTime) As String
            If d.TimeOfDay = TimeSpan.Zero Then Return d.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
            Return d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Jet to SQLite: '?' to @p0, @p1 ... (marks gets their count), #date# to
        ''' 'yyyy-MM-dd', &amp; to ||, TOP n to LIMIT n, Delete * from to DELETE FROM. Text in quotes
        ''' and [names] pass unchanged.</summary>
        Friend Shared Function Translate(ByVal sql As String, ByRef marks As Integer) As String
            Dim sb As New StringBuilder(sql.Length + 16)
            Dim limit As String = Nothing
            marks = 0
            Dim i As Integer = 0
            Dim n As Integer = sql.Length
            While i < n
                Dim c As Char = sql(i)
                If c = "'"c OrElse c = """"c Then
                    Dim j As Integer = i + 1
                    While j < n
                        If sql(j) = c Then
                            If j + 1 < n AndAlso sql(j + 1) = c Then
                                j += 2
                                Continue While
                            End If
                            Exit While
                        End If
                        j += 1
                    End While
                    If j >= n Then Throw New FormatException("Syntax error in string in query expression '" & sql.Substring(i) & "'.")
                    If c = "'"c Then
                        sb.Append(sql, i, j - i + 1)
                    Else
                        ' Jet takes "text" as a string literal.
                        sb.Append("'"c).Append(sql.Substring(i + 1, j - i - 1).Replace("""""", """").Replace("'", "''")).Append("'"c)
                    End If
                    i = j + 1
                ElseIf c = "["c Then
                    Dim j As Integer = sql.IndexOf("]"c, i + 1)
                    If j < 0 Then Throw New FormatException("Invalid bracketing of name '" & sql.Substring(i) & "'.")
                    sb.Append(sql, i, j - i + 1)
                    i = j + 1
                ElseIf c = "#"c Then
                    Dim j As Integer = sql.IndexOf("#"c, i + 1)
                    If j < 0 Then Throw New FormatException("Syntax error in date in query expression '" & sql.Substring(i) & "'.")
                    Dim text As String = sql.Substring(i + 1, j - i - 1).Trim()
                    Dim d As DateTime
                    ' Jet reads a #date# literal in US order (month/day/year) or as ISO, and as
                    ' day/month/year when that is the only valid reading (#14/12/2026#).
                    If Not DateTime.TryParse(text, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, d) AndAlso
                       Not DateTime.TryParseExact(text, DayFirstFormats, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, d) Then
                        Throw New FormatException("Syntax error in date in query expression '#" & text & "#'.")
                    End If
                    sb.Append("'"c).Append(IsoDate(d)).Append("'"c)
                    i = j + 1
                ElseIf c = "?"c Then
                    sb.Append("@p").Append(marks.ToString(CultureInfo.InvariantCulture))
                    marks += 1
                    i += 1
                ElseIf c = "&"c Then
                    ' The two operators treat Null differently. Jet's & takes Null as empty text,
                    ' so 'a' & Null gives 'a'. SQLite's || gives Null when either side is Null, so
                    ' such a concatenation comes back Null here.
                    sb.Append(" || ")
                    i += 1
                ElseIf Char.IsLetter(c) OrElse c = "_"c Then
                    Dim j As Integer = i
                    While j < n AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c)
                        j += 1
                    End While
                    Dim word As String = sql.Substring(i, j - i)
                    If word.Equals("TOP", StringComparison.OrdinalIgnoreCase) AndAlso PreviousWordIsSelect(sb) Then
                        Dim k As Integer = j
                        While k < n AndAlso Char.IsWhiteSpace(sql(k))
                            k += 1
                        End While
                        Dim m As Integer = k
                        While m < n AndAlso Char.IsDigit(sql(m))
                            m += 1
                        End While
                        If m > k Then
                            limit = sql.Substring(k, m - k)
                            i = m
                            Continue While
                        End If
                    End If
                    If word.Equals("DELETE", StringComparison.OrdinalIgnoreCase) Then
                        ' Delete * from T and Delete T.* from T are DELETE FROM T.
                        Dim k As Integer = j
                        While k < n AndAlso Char.IsWhiteSpace(sql(k))
                            k += 1
                        End While
                        Dim fromAt As Integer = IndexOfWord(sql, "FROM", k)
                        If fromAt > k AndAlso sql.Substring(k, fromAt - k).Trim().EndsWith("*") Then
                            sb.Append("DELETE ")
                            i = fromAt
                            Continue While
                        End If
                    End If
                    If word.Equals("RIGHT", StringComparison.OrdinalIgnoreCase) AndAlso NextCharIs(sql, j, "("c) Then
                        ' RIGHT is a keyword to SQLite (RIGHT JOIN); the Jet function goes by another name.
                        word = "JetRight"
                    End If
                    sb.Append(word)
                    i = j
                Else
                    sb.Append(c)
                    i += 1
                End If
            End While
            ' LIMIT is appended to the end of the whole statement, so a TOP n inside a subquery
            ' limits the outer result instead. A later TOP also replaces the count of an earlier
            ' one. LIMIT stops at exactly n rows, while Jet's TOP n also returns rows tied with
            ' the last one on the ORDER BY values.
            If limit IsNot Nothing Then
                Dim body As String = sb.ToString().TrimEnd()
                Dim semi As Boolean = body.EndsWith(";")
                If semi Then body = body.Substring(0, body.Length - 1)
                Return body & " LIMIT " & limit & If(semi, ";", "")
            End If
            Return sb.ToString()
        End Function

        Private Shared Function NextCharIs(ByVal sql As String, ByVal start As Integer, ByVal c As Char) As Boolean
            Dim k As Integer = start
            While k < sql.Length AndAlso Char.IsWhiteSpace(sql(k))
                k += 1
            End While
            Return k < sql.Length AndAlso sql(k) = c
        End Function

        Private Shared Function PreviousWordIsSelect(ByVal sb As StringBuilder) As Boolean
            Dim s As String = sb.ToString().TrimEnd()
            Return s.EndsWith("SELECT", StringComparison.OrdinalIgnoreCase) OrElse s.EndsWith("DISTINCT", StringComparison.OrdinalIgnoreCase)
        End Function

        Private Shared Function IndexOfWord(ByVal sql As String, ByVal word As String, ByVal start As Integer) As Integer
            Dim at As Integer = sql.IndexOf(word, start, StringComparison.OrdinalIgnoreCase)
            While at >= 0
                Dim before As Boolean = at = 0 OrElse Not (Char.IsLetterOrDigit(sql(at - 1)) OrElse sql(at - 1) = "_"c)
                Dim afterAt As Integer = at + word.Length
                Dim after As Boolean = afterAt >= sql.Length OrElse Not (Char.IsLetterOrDigit(sql(afterAt)) OrElse sql(afterAt) = "_"c)
                If before AndAlso after Then Return at
                at = sql.IndexOf(word, at + 1, StringComparison.OrdinalIgnoreCase)
            End While
            Return -1
        End Function
    End Class

    ''' <summary>Jet's Right(text, n): the last n characters; Null stays Null.</summary>
    <SqliteFunction(Name:="JetRight", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend NotInheritable Class JetRight
        Inherits SqliteFunction

        Public Overrides Function Invoke(ByVal args As Object()) As Object
            If args(0) Is Nothing OrElse TypeOf args(0) Is DBNull Then Return DBNull.Value
            Dim s As String = Convert.ToString(args(0), CultureInfo.InvariantCulture)
            Dim count As Integer = Convert.ToInt32(args(1), CultureInfo.InvariantCulture)
            If count >= s.Length Then Return s
            ' A negative count gives "" here. Jet's Right raises an invalid procedure call error
            ' for a negative length.
            If count <= 0 Then Return ""
            Return s.Substring(s.Length - count)
        End Function
    End Class

End Namespace
