' Stand-in for the Jet engine (Access .mdb through OleDb): a .mdb file is an SQLite database (Mono.Data.Sqlite).
' OleDbConnection opens "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=...;Jet OLEDB:Database Password=..." on the
' SQLite file (the password is accepted as given), and answers the schema questions the code asks
' (tables, columns, primary keys). Also OleDbTransaction, OleDbException, OleDbSchemaGuid, OleDbEnumerator.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend NotInheritable Class OleDbConnection
        Inherits DbConnection

        Private _connStr As String = ""
        Private _path As String = ""
        Friend Inner As SqliteConnection
        Friend CurrentTransaction As OleDbTransaction
        Friend ReadOnly OpenReaders As New List(Of OleDbDataReader)

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return _connStr
            End Get
            Set(value As String)
                _connStr = If(value, "")
                Dim b As New DbConnectionStringBuilder()
                b.ConnectionString = _connStr
                Dim ds As Object = Nothing
                _path = If(b.TryGetValue("Data Source", ds), CStr(ds), "")
            End Set
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return _path
            End Get
        End Property

        ''' <summary>
        ''' This stub returns a fixed text whether or not the connection is open. The real
        ''' OleDbConnection asks the provider for this and throws InvalidOperationException while
        ''' the connection is closed.
        ''' </summary>
        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return "04.00.0000"
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return If(Inner Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        Public Overrides Sub Open()
            If Inner IsNot Nothing Then Throw New InvalidOperationException("The connection is already open.")
            Dim file = JetSql.LocalPath(_path)
            If _path = "" OrElse Not IO.File.Exists(file) Then Throw New OleDbException("Could not find file '" & _path & "'.")
            JetFunctions.Register()
            ' WAL lets one connection write while another still reads the same file, as Jet allows.
            Dim cn As New SqliteConnection("Data Source=" & file & ";Version=3;Journal Mode=WAL;Synchronous=Normal")
            Try
                cn.Open()
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
            Inner = cn
        End Sub

        Public Overrides Sub Close()
            If Inner IsNot Nothing Then
                ' Jet ends the readers of a closed connection; SQLite would keep the file open for them.
                For Each r In OpenReaders.ToArray() : r.Close() : Next
                Inner.Close()
                Inner.Dispose()
                Inner = Nothing
            End If
            CurrentTransaction = Nothing
        End Sub

        Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
            Throw New NotSupportedException()
        End Sub

        Public Shadows Function BeginTransaction() As OleDbTransaction
            Return CType(BeginDbTransaction(IsolationLevel.ReadCommitted), OleDbTransaction)
        End Function

        Public Shadows Function BeginTransaction(ByVal level As IsolationLevel) As OleDbTransaction
            Return CType(BeginDbTransaction(level), OleDbTransaction)
        End Function

        Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
            If Inner Is Nothing Then Throw New InvalidOperationException("The connection is closed.")
            ' The isolation level asked for is dropped here, and OleDbTransaction always reports
            ' ReadCommitted. The real transaction keeps the level it was begun with.
            CurrentTransaction = New OleDbTransaction(Me, Inner.BeginTransaction())
            Return CurrentTransaction
        End Function

        Public Shadows Function CreateCommand() As OleDbCommand
            Return New OleDbCommand("", Me)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return CreateCommand()
        End Function

        ' ---- schema ----

        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
            If schema = OleDbSchemaGuid.Tables Then Return SchemaTables(restrictions)
            If schema = OleDbSchemaGuid.Columns Then Return SchemaColumns(restrictions)
            If schema = OleDbSchemaGuid.Primary_Keys Then Return SchemaPrimaryKeys(restrictions)
            ' Only these three schemas are answered, and any other GUID throws
            ' NotSupportedException. The real Jet provider also answers others, such as indexes
            ' and views.
            Throw New NotSupportedException("Schema " & schema.ToString())
        End Function

        Public Overrides Function GetSchema(ByVal collectionName As String, ByVal restrictionValues As String()) As DataTable
            Select Case collectionName.ToUpperInvariant()
                Case "TABLES" : Return SchemaTables(restrictionValues)
                Case "COLUMNS" : Return SchemaColumns(restrictionValues)
            End Select
            Throw New NotSupportedException("Schema " & collectionName)
        End Function

        Public Overrides Function GetSchema(ByVal collectionName As String) As DataTable
            Return GetSchema(collectionName, Nothing)
        End Function

        Private Shared Function Restriction(ByVal r As Object(), ByVal i As Integer) As String
            If r Is Nothing OrElse r.Length <= i OrElse r(i) Is Nothing OrElse TypeOf r(i) Is DBNull Then Return Nothing
            Return CStr(r(i))
        End Function

        Private Function TableNames(ByVal only As String) As List(Of String)
            If Inner Is Nothing Then Throw New InvalidOperationException("The connection is closed.")
            Dim r As New List(Of String)
            Using cmd As New SqliteCommand("SELECT name FROM sqlite_master WHERE type='table' AND name NOT LIKE 'sqlite%' ORDER BY name", Inner)
                Using rd = cmd.ExecuteReader()
                    While rd.Read()
                        Dim n = rd.GetString(0)
                        If only Is Nothing OrElse String.Equals(n, only, StringComparison.OrdinalIgnoreCase) Then r.Add(n)
                    End While
                End Using
            End Using
            Return r
        End Function

        Private Shared Function NewTable(ParamArray names As String()) As DataTable
            Dim dt As New DataTable()
            For Each n In names
                dt.Columns.Add(n, If(n = "ORDINAL_POSITION" OrElse n = "KEY_SEQ", GetType(Long), GetType(String)))
            Next
            Return dt
        End Function

        Private Function SchemaTables(ByVal r As Object()) As DataTable
            ' Only these four columns and only TABLE rows are given. The real schema table also
            ' has DESCRIPTION, DATE_CREATED and others, and lists views and system tables.
            Dim dt = NewTable("TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "TABLE_TYPE")
            Dim type = Restriction(r, 3)
            If type IsNot Nothing AndAlso Not type.Equals("TABLE", StringComparison.OrdinalIgnoreCase) Then Return dt
            For Each n In TableNames(Restriction(r, 2))
                dt.Rows.Add(DBNull.Value, DBNull.Value, n, "TABLE")
            Next
            Return dt
        End Function

        Private Function SchemaColumns(ByVal r As Object()) As DataTable
            ' DATA_TYPE holds the declared type text here. The real Columns schema gives a numeric
            ' OLE DB type code there and returns more columns.
            Dim dt = NewTable("TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "COLUMN_NAME", "ORDINAL_POSITION", "COLUMN_DEFAULT", "IS_NULLABLE", "DATA_TYPE")
            Dim col = Restriction(r, 3)
            For Each n In TableNames(Restriction(r, 2))
                Dim pos = 0
                For Each c In JetDdl.ReadColumns(Inner, n)
                    pos += 1
                    If col Is Nothing OrElse String.Equals(c.Name, col, StringComparison.OrdinalIgnoreCase) Then
                        dt.Rows.Add(DBNull.Value, DBNull.Value, n, c.Name, pos, If(c.Dflt, CObj(DBNull.Value)), If(c.NotNull, "NO", "YES"), c.Type)
                    End If
                Next
            Next
            Return dt
        End Function

        Private Function SchemaPrimaryKeys(ByVal r As Object()) As DataTable
            Dim dt = NewTable("TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "COLUMN_NAME", "KEY_SEQ", "PK_NAME")
            For Each n In TableNames(Restriction(r, 2))
                For Each c In JetDdl.ReadColumns(Inner, n).Where(Function(x) x.Pk > 0).OrderBy(Function(x) x.Pk)
                    ' Jet names the key index of a table "PrimaryKey".
                    dt.Rows.Add(DBNull.Value, DBNull.Value, n, c.Name, c.Pk, "PrimaryKey")
                Next
            Next
            Return dt
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

    End Class

    Friend NotInheritable Class OleDbTransaction
        Inherits DbTransaction

        Private ReadOnly _conn As OleDbConnection
        Friend Inner As SqliteTransaction

        Friend Sub New(ByVal conn As OleDbConnection, ByVal inner As SqliteTransaction)
            _conn = conn
            Me.Inner = inner
        End Sub

        Public Shadows ReadOnly Property Connection As OleDbConnection
            Get
                Return _conn
            End Get
        End Property

        Protected Overrides ReadOnly Property DbConnection As DbConnection
            Get
                Return _conn
            End Get
        End Property

        Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
            Get
                Return IsolationLevel.ReadCommitted
            End Get
        End Property

        Public Overrides Sub Commit()
            Inner.Commit()
            _conn.CurrentTransaction = Nothing
        End Sub

        Public Overrides Sub Rollback()
            Inner.Rollback()
            _conn.CurrentTransaction = Nothing
        End Sub

    End Class

    Friend NotInheritable Class OleDbException
        Inherits DbException

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

    End Class

    Friend NotInheritable Class OleDbSchemaGuid
        ''' <summary>
        ''' These values differ from those of the real OleDbSchemaGuid fields, so GUIDs taken from
        ''' anywhere else never match the schema branches of GetOleDbSchemaTable.
        ''' </summary>
        Public Shared ReadOnly Tables As New Guid("4a6f6574-0000-0000-0000-000000000001")
        Public Shared ReadOnly Columns As New Guid("4a6f6574-0000-0000-0000-000000000002")
        Public Shared ReadOnly Primary_Keys As New Guid("4a6f6574-0000-0000-0000-000000000003")
    End Class

    Friend NotInheritable Class OleDbEnumerator
        ''' <summary>The OLE DB providers of this machine: only this Jet stand-in.</summary>
        Public Shared Function GetRootEnumerator() As OleDbDataReader
            Dim dt As New DataTable()
            dt.Columns.Add("SOURCES_NAME", GetType(String))
            dt.Columns.Add("SOURCES_DESCRIPTION", GetType(String))
            ' This is one fixed row with two columns. The real root enumerator lists each
            ' installed provider with more columns, such as SOURCES_PARSENAME and SOURCES_TYPE.
            dt.Rows.Add("Microsoft.Jet.OLEDB.4.0", "Jet stand-in on SQLite")
            Return New OleDbDataReader(dt.CreateDataReader(), Nothing)
        End Function
    End Class

End Namespace
