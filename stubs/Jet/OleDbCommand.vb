' Stand-in for the Jet engine (Access .mdb through OleDb): a .mdb file is an SQLite database (Mono.Data.Sqlite).
' OleDbCommand runs the Jet SQL (turned into SQLite's by JetSql/JetDdl) with its ? parameters bound in order;
' also OleDbParameter, OleDbParameterCollection, OleDbType and OleDbDataAdapter.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    ''' <summary>
    ''' Runs the command text through JetSql.Translate on the connection's SQLite connection and
    ''' binds the ? markers by position from Parameters, converting each value with JetValue. An IN
    ''' database is attached as jetin for that one statement only. Readers, scalars and non-queries
    ''' all go through Run, which also turns SQLite errors into OleDbException. The enum values here
    ''' match the library's, but only some of its members are present.
    ''' </summary>
    Friend Enum OleDbType
        Empty = 0
        SmallInt = 2
        [Integer] = 3
        [Single] = 4
        [Double] = 5
        Currency = 6
        [Date] = 7
        [Boolean] = 11
        [Variant] = 12
        [Decimal] = 14
        TinyInt = 16
        UnsignedTinyInt = 17
        BigInt = 20
        [Char] = 129
        WChar = 130
        Numeric = 131
        DBDate = 133
        DBTimeStamp = 135
        VarChar = 200
        LongVarChar = 201
        VarWChar = 202
        LongVarWChar = 203
    End Enum

    Friend NotInheritable Class OleDbCommand
        Inherits DbCommand

        Private _text As String = ""
        Private _conn As OleDbConnection
        Private _tran As OleDbTransaction
        Private ReadOnly _params As New OleDbParameterCollection()

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String)
            _text = cmdText
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            _text = cmdText
            _conn = connection
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
            Me.New(cmdText, connection)
            _tran = transaction
        End Sub

        Public Overrides Property CommandText As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, "")
            End Set
        End Property

        ''' <summary>
        ''' The timeout is stored but never applied, unlike the library, where it limits how long a
        ''' command may run.
        ''' </summary>
        Public Overrides Property CommandTimeout As Integer = 30
        ''' <summary>
        ''' CommandType is never read, so the text always runs as SQL, whereas the library also
        ''' handles StoredProcedure and TableDirect.
        ''' </summary>
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean
        Public Overrides Property UpdatedRowSource As UpdateRowSource

        Public Shadows Property Connection As OleDbConnection
            Get
                Return _conn
            End Get
            Set(value As OleDbConnection)
                _conn = value
            End Set
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return _conn
            End Get
            Set(value As DbConnection)
                _conn = CType(value, OleDbConnection)
            End Set
        End Property

        Public Shadows Property Transaction As OleDbTransaction
            Get
                Return _tran
            End Get
            Set(value As OleDbTransaction)
                _tran = value
            End Set
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return _tran
            End Get
            Set(value As DbTransaction)
                _tran = CType(value, OleDbTransaction)
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return _params
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return _params
            End Get
        End Property

        ''' <summary>
        ''' Cancel and Prepare do nothing here, while the library's Prepare readies the command at
        ''' the provider and its Cancel tries to stop a running command.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub

        Public Overrides Sub Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New OleDbParameter()
        End Function

        ' ---- running ----

        ''' <summary>A .NET value as it is kept in the SQLite file: dates as JetSql.DateFormat text,
        ''' True as -1 (Jet's Yes), whole numbers as Int64.</summary>
        Friend Shared Function JetValue(ByVal v As Object, ByVal dataType As OleDbType) As Object
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
            If TypeOf v Is String AndAlso (dataType = OleDbType.Date OrElse dataType = OleDbType.DBDate OrElse dataType = OleDbType.DBTimeStamp) Then
                Dim d As DateTime
                If JetSql.ParseDate(CStr(v), d) OrElse DateTime.TryParse(CStr(v), d) Then Return JetSql.DateText(d)
            End If
            Select Case Type.GetTypeCode(v.GetType())
                Case TypeCode.DateTime : Return JetSql.DateText(CDate(v))
                Case TypeCode.Boolean : Return If(CBool(v), -1L, 0L)
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64
                    Return Convert.ToInt64(v)
                Case TypeCode.Single, TypeCode.Decimal : Return Convert.ToDouble(v)
                Case TypeCode.Char : Return v.ToString()
            End Select
            Return v
        End Function

        Private Function Connected() As OleDbConnection
            If _conn Is Nothing OrElse _conn.Inner Is Nothing Then Throw New InvalidOperationException("The connection is not open.")
            Return _conn
        End Function

        Private Function Build(ByVal plan As JetSql.Plan) As SqliteCommand
            Dim cn = Connected()
            Dim cmd As New SqliteCommand(plan.Sql, cn.Inner)
            ' The connection's current transaction is used and the command's own Transaction is
            ' ignored, so a command with no transaction or another one does not fail as it would
            ' in the library.
            If cn.CurrentTransaction IsNot Nothing Then cmd.Transaction = cn.CurrentTransaction.Inner
            If plan.ParamCount > _params.Count Then Throw New OleDbException("No value given for one or more required parameters.")
            For i = 0 To plan.ParamCount - 1
                cmd.Parameters.Add(New SqliteParameter("@jp" & i, JetValue(_params(i).Value, _params(i).OleDbType)))
            Next
            Return cmd
        End Function

        ''' <summary>Runs the statement; an IN '' "MS Access;DATABASE=..." target is attached for it.</summary>
        Private Function Run(Of T)(ByVal work As Func(Of SqliteCommand, T)) As T
            Dim cn = Connected()
            Dim plan = JetSql.Translate(_text)
            Try
                If plan.Rebuild IsNot Nothing Then plan.Rebuild(cn.Inner)
                ' A statement that translates to nothing, such as ALTER DATABASE PASSWORD, changes
                ' nothing; ExecuteReader then returns Nothing and ExecuteNonQuery returns 0, where
                ' the library would run the statement.
                If plan.Sql = "" Then Return Nothing
                If plan.AttachPath Is Nothing Then Return work(Build(plan))
                Dim file = JetSql.LocalPath(plan.AttachPath)
                If Not IO.File.Exists(file) Then Throw New OleDbException("Could not find file '" & plan.AttachPath & "'.")
                Using a As New SqliteCommand("ATTACH DATABASE @f AS jetin", cn.Inner)
                    a.Parameters.Add(New SqliteParameter("@f", file))
                    a.ExecuteNonQuery()
                End Using
                Try
                    Return work(Build(plan))
                Finally
                    JetDdl.Exec(cn.Inner, "DETACH DATABASE jetin")
                End Try
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Return Run(Function(c)
                           Using c
                               Return c.ExecuteNonQuery()
                           End Using
                       End Function)
        End Function

        Public Shadows Function ExecuteReader() As OleDbDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function

        Public Shadows Function ExecuteReader(ByVal behavior As CommandBehavior) As OleDbDataReader
            Return Run(Function(c) New OleDbDataReader(c.ExecuteReader(), If((behavior And CommandBehavior.CloseConnection) <> 0, _conn, Nothing), c, _conn))
        End Function

        Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
            Return ExecuteReader(behavior)
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using r = ExecuteReader()
                If r Is Nothing OrElse Not r.Read() OrElse r.FieldCount = 0 Then Return Nothing
                Return r.GetValue(0)
            End Using
        End Function

    End Class

    Friend NotInheritable Class OleDbParameter
        Inherits DbParameter

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String, ByVal value As Object)
            ParameterName = name
            Me.Value = value
        End Sub

        Public Sub New(ByVal name As String, ByVal dataType As OleDbType)
            ParameterName = name
            OleDbType = dataType
        End Sub

        Public Sub New(ByVal name As String, ByVal dataType As OleDbType, ByVal size As Integer)
            Me.New(name, dataType)
            Me.Size = size
        End Sub

        Public Property OleDbType As OleDbType = OleDbType.VarWChar

        ''' <summary>
        ''' Only Date maps to DateTime and back; every other type reads as Object, and other DbType
        ''' values that are set are ignored, unlike the library's full mapping.
        ''' </summary>
        Public Overrides Property DbType As DbType
            Get
                Return If(OleDbType = OleDbType.Date, DbType.DateTime, DbType.Object)
            End Get
            Set(value As DbType)
                If value = DbType.DateTime OrElse value = DbType.Date Then OleDbType = OleDbType.Date
            End Set
        End Property

        ''' <summary>
        ''' Direction is never read, so every parameter is bound as input and no output value is
        ''' written back.
        ''' </summary>
        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable As Boolean
        Public Overrides Property ParameterName As String = ""
        Public Overrides Property Size As Integer
        Public Overrides Property SourceColumn As String = ""
        Public Overrides Property SourceColumnNullMapping As Boolean
        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
        Public Overrides Property Value As Object

        Public Overrides Sub ResetDbType()
            OleDbType = OleDbType.VarWChar
        End Sub

    End Class

    Friend NotInheritable Class OleDbParameterCollection
        Inherits DbParameterCollection

        Private ReadOnly _list As New List(Of OleDbParameter)

        ''' <summary>
        ''' Nothing, or a parameter already in another collection, is accepted here, where the
        ''' library throws.
        ''' </summary>
        Public Overloads Function Add(ByVal value As OleDbParameter) As OleDbParameter
            _list.Add(value)
            Return value
        End Function

        Public Overloads Function Add(ByVal name As String, ByVal dataType As OleDbType) As OleDbParameter
            Return Add(New OleDbParameter(name, dataType))
        End Function

        Public Overloads Function Add(ByVal name As String, ByVal dataType As OleDbType, ByVal size As Integer) As OleDbParameter
            Return Add(New OleDbParameter(name, dataType, size))
        End Function

        Public Function AddWithValue(ByVal name As String, ByVal value As Object) As OleDbParameter
            Return Add(New OleDbParameter(name, value))
        End Function

        Public Overloads Overrides Function Add(ByVal value As Object) As Integer
            _list.Add(CType(value, OleDbParameter))
            Return _list.Count - 1
        End Function

        Default Public Shadows Property Item(ByVal index As Integer) As OleDbParameter
            Get
                Return _list(index)
            End Get
            Set(value As OleDbParameter)
                _list(index) = value
            End Set
        End Property

        ''' <summary>
        ''' An unknown name looks up index -1 and throws ArgumentOutOfRangeException, where the
        ''' library throws IndexOutOfRangeException.
        ''' </summary>
        Default Public Shadows Property Item(ByVal name As String) As OleDbParameter
            Get
                Return _list(IndexOf(name))
            End Get
            Set(value As OleDbParameter)
                _list(IndexOf(name)) = value
            End Set
        End Property

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return _list
            End Get
        End Property

        Public Overrides Sub AddRange(ByVal values As Array)
            For Each v In values : Add(v) : Next
        End Sub

        Public Overrides Sub Clear()
            _list.Clear()
        End Sub

        Public Overloads Overrides Function Contains(ByVal value As Object) As Boolean
            Return _list.Contains(TryCast(value, OleDbParameter))
        End Function

        Public Overloads Overrides Function Contains(ByVal value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(ByVal array As Array, ByVal index As Integer)
            CType(_list, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides Function GetEnumerator() As IEnumerator
            Return _list.GetEnumerator()
        End Function

        Protected Overloads Overrides Function GetParameter(ByVal index As Integer) As DbParameter
            Return _list(index)
        End Function

        Protected Overloads Overrides Function GetParameter(ByVal parameterName As String) As DbParameter
            Return _list(IndexOf(parameterName))
        End Function

        Public Overloads Overrides Function IndexOf(ByVal value As Object) As Integer
            Return _list.IndexOf(TryCast(value, OleDbParameter))
        End Function

        Public Overloads Overrides Function IndexOf(ByVal parameterName As String) As Integer
            Return _list.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Overrides Sub Insert(ByVal index As Integer, ByVal value As Object)
            _list.Insert(index, CType(value, OleDbParameter))
        End Sub

        Public Overrides Sub Remove(ByVal value As Object)
            _list.Remove(TryCast(value, OleDbParameter))
        End Sub

        Public Overloads Overrides Sub RemoveAt(ByVal index As Integer)
            _list.RemoveAt(index)
        End Sub

        Public Overloads Overrides Sub RemoveAt(ByVal parameterName As String)
            _list.RemoveAt(IndexOf(parameterName))
        End Sub

        Protected Overloads Overrides Sub SetParameter(ByVal index As Integer, ByVal value As DbParameter)
            _list(index) = CType(value, OleDbParameter)
        End Sub

        Protected Overloads Overrides Sub SetParameter(ByVal parameterName As String, ByVal value As DbParameter)
            _list(IndexOf(parameterName)) = CType(value, OleDbParameter)
        End Sub

    End Class

    Friend NotInheritable Class OleDbDataAdapter
        Inherits DbDataAdapter

        Public Sub New()
        End Sub

        Public Sub New(ByVal selectCommand As OleDbCommand)
            Me.SelectCommand = selectCommand
        End Sub

    End Class

End Namespace
