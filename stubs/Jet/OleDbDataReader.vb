' Stand-in for the Jet engine (Access .mdb through OleDb): a .mdb file is an SQLite database (Mono.Data.Sqlite).
' OleDbDataReader reads SQLite rows as Jet gives them: by the column's Jet type (LONG/COUNTER as Integer, YESNO as
' Boolean, DATETIME as Date from the stored text, MEMO/TEXT as String), columns found by name without case.
' All rows are read when the command runs and the SQLite statement is let go at once: an open SQLite read keeps
' a snapshot that stops its connection writing after another connection has committed (WAL), which Jet allows.
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend NotInheritable Class OleDbDataReader
        Inherits DbDataReader

        ''' <summary>One result of the statement: column names (as Jet gives them, and as SQLite gave them), declared types, field types and rows.</summary>
        Private NotInheritable Class Result
            Friend Names, Bare, Declared, Kinds As String()
            Friend Types As Type()
            Friend ReadOnly Rows As New List(Of Object())
        End Class

        Private ReadOnly _results As New List(Of Result)
        Private _set As Integer
        Private _row As Integer = -1
        Private _closed As Boolean
        Private _records As Integer
        Private ReadOnly _closeConn As OleDbConnection
        Private ReadOnly _owner As OleDbConnection
        Private Shared ReadOnly StoredDate As New Regex("^\d{4}/\d{2}/\d{2} \d{2}:\d{2}:\d{2}$")

        Friend Sub New(ByVal inner As DbDataReader, ByVal closeConn As OleDbConnection, Optional ByVal command As IDisposable = Nothing, Optional ByVal owner As OleDbConnection = Nothing)
            _closeConn = closeConn
            _owner = owner
            Try
                Do
                    _results.Add(Load(inner))
                Loop While inner.NextResult()
                _records = inner.RecordsAffected
            Finally
                inner.Close()
                If command IsNot Nothing Then command.Dispose()
            End Try
            If owner IsNot Nothing Then owner.OpenReaders.Add(Me)
        End Sub

        Private Shared Function Load(ByVal inner As DbDataReader) As Result
            Dim n = inner.FieldCount
            Dim res As New Result With {.Names = New String(n - 1) {}, .Declared = New String(n - 1) {}, .Kinds = New String(n - 1) {}, .Types = New Type(n - 1) {}}
            For c = 0 To n - 1
                res.Names(c) = inner.GetName(c)
                res.Declared(c) = inner.GetDataTypeName(c)
                res.Kinds(c) = If(TypeOf inner Is SqliteDataReader, KindOf(res.Declared(c)), "")
            Next
            ' Jet names a column "Table.Column" when two or more columns of the result share its name (SQLite keeps
            ' the bare name). The table is the column's origin table, not an alias: the code's joins that read such
            ' names (mdlHistoryTab) call their derived tables by the table's own name.
            res.Bare = CType(res.Names.Clone(), String())
            Dim seen As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
            For Each name In res.Bare
                seen(name) = If(seen.ContainsKey(name), seen(name), 0) + 1
            Next
            If TypeOf inner Is SqliteDataReader AndAlso seen.Count < n Then
                Dim schema = inner.GetSchemaTable()
                For c = 0 To n - 1
                    Dim table = Convert.ToString(schema.Rows(c)("BaseTableName"))
                    If seen(res.Bare(c)) > 1 AndAlso table <> "" Then res.Names(c) = table & "." & res.Bare(c)
                Next
            End If
            Dim first = True
            Do
                Dim more = n > 0 AndAlso inner.Read()
                If first Then
                    ' SQLite gives an undeclared column the type of the first row's value
                    For c = 0 To n - 1 : res.Types(c) = inner.GetFieldType(c) : Next
                    first = False
                End If
                If Not more Then Exit Do
                Dim row(n - 1) As Object
                For c = 0 To n - 1
                    If inner.IsDBNull(c) Then
                        row(c) = DBNull.Value
                    ElseIf res.Kinds(c) = "D" Then
                        Try
                            row(c) = inner.GetString(c)
                        Catch ex As InvalidCastException
                            row(c) = inner.GetValue(c)
                        End Try
                    Else
                        row(c) = inner.GetValue(c)
                    End If
                Next
                res.Rows.Add(row)
            Loop
            Return res
        End Function

        Private ReadOnly Property Current As Result
            Get
                Return _results(_set)
            End Get
        End Property

        ''' <summary>The stored value of the current row's column.</summary>
        Private Function Raw(ByVal i As Integer) As Object
            If _closed OrElse _row < 0 OrElse _row >= Current.Rows.Count Then Throw New InvalidOperationException("No data exists for the row/column.")
            Return Current.Rows(_row)(i)
        End Function

        ''' <summary>I=Integer S=Short Y=Byte B=Boolean D=Date F=Double R=Single M=Decimal T=String, ""=no Jet type.</summary>
        Private Function Kind(ByVal i As Integer) As String
            Return Current.Kinds(i)
        End Function

        Friend Shared Function KindOf(ByVal declared As String) As String
            Dim u = If(declared, "").ToUpperInvariant()
            Dim p = u.IndexOf("("c)
            If p >= 0 Then u = u.Substring(0, p).Trim()
            Select Case u
                Case "COUNTER", "AUTOINCREMENT", "IDENTITY", "LONG", "INT", "INTEGER", "MEDIUMINT" : Return "I"
                Case "SMALLINT", "SHORT" : Return "S"
                Case "BYTE", "TINYINT" : Return "Y"
                Case "BIT", "YESNO", "LOGICAL", "BOOLEAN", "BOOL" : Return "B"
                Case "DATETIME", "DATE", "TIME", "TIMESTAMP", "SMALLDATE" : Return "D"
                Case "DOUBLE", "FLOAT", "REAL", "NUMBER" : Return "F"
                Case "SINGLE" : Return "R"
                Case "CURRENCY", "MONEY", "DECIMAL", "NUMERIC" : Return "M"
                Case "TEXT", "VARCHAR", "CHAR", "NVARCHAR", "NCHAR", "MEMO", "LONGTEXT", "MEDIUMTEXT", "NOTE", "STRING", "LONGCHAR" : Return "T"
            End Select
            Return ""
        End Function

        Private Shared ReadOnly KindTypes As New Dictionary(Of String, Type) From {
            {"I", GetType(Integer)}, {"S", GetType(Short)}, {"Y", GetType(Byte)}, {"B", GetType(Boolean)}, {"D", GetType(DateTime)},
            {"F", GetType(Double)}, {"R", GetType(Single)}, {"M", GetType(Decimal)}, {"T", GetType(String)}}

        Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
            Dim k = Kind(ordinal)
            If k <> "" Then Return KindTypes(k)
            Dim t = Current.Types(ordinal)
            Return If(t Is GetType(Long), GetType(Integer), t)
        End Function

        Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
            Dim v = Raw(ordinal)
            If TypeOf v Is DBNull Then Return DBNull.Value
            Dim k = Kind(ordinal)
            If k = "D" Then
                Dim d As DateTime
                If TypeOf v Is String AndAlso JetSql.ParseDate(CStr(v), d) Then Return d
                If TypeOf v Is String AndAlso CStr(v).Trim() = "" Then Return DBNull.Value
                Return v
            End If
            Try
                Select Case k
                    Case "I" : Return Convert.ToInt32(v)
                    Case "S" : Return Convert.ToInt16(v)
                    Case "Y" : Return Convert.ToByte(v)
                    Case "B" : Return If(TypeOf v Is Boolean, v, Convert.ToDouble(v) <> 0)
                    Case "F" : Return Convert.ToDouble(v)
                    Case "R" : Return Convert.ToSingle(v)
                    Case "M" : Return Convert.ToDecimal(v)
                    Case "T" : Return Convert.ToString(v)
                End Select
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException OrElse TypeOf ex Is InvalidCastException
                Return v
            End Try
            ' An expression column: Jet gives Count(*) as Integer and Max(date) as Date.
            If TypeOf v Is Long AndAlso CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue Then Return CInt(v)
            If TypeOf v Is String AndAlso StoredDate.IsMatch(CStr(v)) Then
                Dim d As DateTime
                If JetSql.ParseDate(CStr(v), d) Then Return d
            End If
            Return v
        End Function

        Public Overrides Function GetValues(ByVal values As Object()) As Integer
            Dim n = Math.Min(values.Length, FieldCount)
            For i = 0 To n - 1 : values(i) = GetValue(i) : Next
            Return n
        End Function

        Public Overrides Function GetOrdinal(ByVal name As String) As Integer
            For i = 0 To FieldCount - 1
                If Current.Names(i) = name Then Return i
            Next
            For i = 0 To FieldCount - 1
                If String.Equals(Current.Names(i), name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            ' The bare name of a shared column finds the first of them, as the code's bare reads of one need
            ' (GENUINE_TYPE in the history join).
            For i = 0 To FieldCount - 1
                If String.Equals(Current.Bare(i), name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Throw New IndexOutOfRangeException(name)
        End Function

        Default Public Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return GetValue(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property

        Public Overrides Function GetName(ByVal ordinal As Integer) As String
            Return Current.Names(ordinal)
        End Function

        Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
            Return Current.Declared(ordinal)
        End Function

        Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return TypeOf Raw(ordinal) Is DBNull
        End Function

        ''' <summary>
        ''' This getter and the typed getters below convert through Convert, so GetInt64 on an
        ''' Integer column gives a Long. The real reader throws InvalidCastException when the
        ''' column's type differs from the getter's.
        ''' </summary>
        Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
            Return Convert.ToBoolean(GetValue(ordinal))
        End Function

        Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
            Return Convert.ToByte(GetValue(ordinal))
        End Function

        Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer As Byte(), ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return Copy(CType(Raw(ordinal), Byte()), dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
            Return Convert.ToChar(GetValue(ordinal))
        End Function

        Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer As Char(), ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return Copy(GetString(ordinal).ToCharArray(), dataOffset, buffer, bufferOffset, length)
        End Function

        Private Shared Function Copy(Of T)(ByVal data As T(), ByVal dataOffset As Long, ByVal buffer As T(), ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            If buffer Is Nothing Then Return data.Length
            Dim n = CInt(Math.Max(0, Math.Min(length, data.Length - dataOffset)))
            If n > 0 Then Array.Copy(data, dataOffset, buffer, bufferOffset, n)
            Return n
        End Function

        Public Overrides Function GetDateTime(ByVal ordinal As Integer) As DateTime
            Return Convert.ToDateTime(GetValue(ordinal))
        End Function

        Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
            Return Convert.ToDecimal(GetValue(ordinal))
        End Function

        Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
            Return Convert.ToDouble(GetValue(ordinal))
        End Function

        Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
            Return Convert.ToSingle(GetValue(ordinal))
        End Function

        Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
            Dim v = Raw(ordinal)
            If TypeOf v Is Guid Then Return CType(v, Guid)
            Return If(TypeOf v Is Byte(), New Guid(CType(v, Byte())), New Guid(CStr(v)))
        End Function

        Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
            Return Convert.ToInt16(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
            Return Convert.ToInt32(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
            Return Convert.ToInt64(GetValue(ordinal))
        End Function

        Public Overrides Function GetString(ByVal ordinal As Integer) As String
            Return CStr(GetValue(ordinal))
        End Function

        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return Current.Names.Length
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return Current.Rows.Count > 0
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return _closed
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return _records
            End Get
        End Property

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return 0
            End Get
        End Property

        Public Overrides Function Read() As Boolean
            ' A closed reader gives False here and in NextResult, where the real OleDbDataReader
            ' throws InvalidOperationException.
            If _closed OrElse _row >= Current.Rows.Count Then Return False
            _row += 1
            Return _row < Current.Rows.Count
        End Function

        Public Overrides Function NextResult() As Boolean
            If _closed OrElse _set + 1 >= _results.Count Then Return False
            _set += 1
            _row = -1
            Return True
        End Function

        Public Overrides Sub Close()
            If _closed Then Return
            _closed = True
            If _owner IsNot Nothing Then _owner.OpenReaders.Remove(Me)
            If _closeConn IsNot Nothing Then _closeConn.Close()
        End Sub

        Public Overrides Function GetSchemaTable() As DataTable
            ' Only four columns are given, and AllowDBNull is always True. The real schema table
            ' also has ColumnSize, IsKey, BaseTableName and more.
            Dim dt As New DataTable("SchemaTable")
            dt.Columns.Add("ColumnName", GetType(String))
            dt.Columns.Add("ColumnOrdinal", GetType(Integer))
            dt.Columns.Add("DataType", GetType(Type))
            dt.Columns.Add("AllowDBNull", GetType(Boolean))
            For i = 0 To FieldCount - 1 : dt.Rows.Add(GetName(i), i, GetFieldType(i), True) : Next
            Return dt
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me)
        End Function

    End Class

End Namespace
