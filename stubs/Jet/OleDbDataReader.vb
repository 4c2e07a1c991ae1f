' Stand-in for the Jet engine (Access .mdb through OleDb): a .mdb file is an SQLite database (Mono.Data.Sqlite).
' OleDbDataReader reads SQLite rows as Jet gives them: by the column's Jet type (LONG/COUNTER as Integer, YESNO as
' Boolean, DATETIME as Date from the stored text, MEMO/TEXT as String), columns found by name without case.
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend NotInheritable Class OleDbDataReader
        Inherits DbDataReader

        Private ReadOnly _inner As DbDataReader
        Private ReadOnly _closeConn As OleDbConnection
        Private ReadOnly _command As IDisposable
        Private ReadOnly _owner As OleDbConnection
        Private _kinds As String()
        Private Shared ReadOnly StoredDate As New Regex("^\d{4}/\d{2}/\d{2} \d{2}:\d{2}:\d{2}$")

        Friend Sub New(ByVal inner As DbDataReader, ByVal closeConn As OleDbConnection, Optional ByVal command As IDisposable = Nothing, Optional ByVal owner As OleDbConnection = Nothing)
            _inner = inner
            _closeConn = closeConn
            _command = command
            _owner = owner
            If owner IsNot Nothing Then owner.OpenReaders.Add(Me)
        End Sub

        ''' <summary>I=Integer S=Short Y=Byte B=Boolean D=Date F=Double R=Single M=Decimal T=String, ""=no Jet type.</summary>
        Private Function Kind(ByVal i As Integer) As String
            If _kinds Is Nothing Then
                ReDim _kinds(_inner.FieldCount - 1)
                For c = 0 To _kinds.Length - 1
                    _kinds(c) = If(TypeOf _inner Is SqliteDataReader, KindOf(_inner.GetDataTypeName(c)), "")
                Next
            End If
            Return _kinds(i)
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
            Dim t = _inner.GetFieldType(ordinal)
            Return If(t Is GetType(Long), GetType(Integer), t)
        End Function

        Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
            If _inner.IsDBNull(ordinal) Then Return DBNull.Value
            Dim k = Kind(ordinal)
            Dim v As Object
            If k = "D" Then
                Try
                    v = _inner.GetString(ordinal)
                Catch ex As InvalidCastException
                    v = _inner.GetValue(ordinal)
                End Try
                Dim d As DateTime
                If TypeOf v Is String AndAlso JetSql.ParseDate(CStr(v), d) Then Return d
                If TypeOf v Is String AndAlso CStr(v).Trim() = "" Then Return DBNull.Value
                Return v
            End If
            v = _inner.GetValue(ordinal)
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
                If _inner.GetName(i) = name Then Return i
            Next
            For i = 0 To FieldCount - 1
                If String.Equals(_inner.GetName(i), name, StringComparison.OrdinalIgnoreCase) Then Return i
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
            Return _inner.GetName(ordinal)
        End Function

        Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
            Return _inner.GetDataTypeName(ordinal)
        End Function

        Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return _inner.IsDBNull(ordinal)
        End Function

        Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
            Return Convert.ToBoolean(GetValue(ordinal))
        End Function

        Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
            Return Convert.ToByte(GetValue(ordinal))
        End Function

        Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer As Byte(), ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return _inner.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
            Return Convert.ToChar(GetValue(ordinal))
        End Function

        Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer As Char(), ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return _inner.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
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
            Return _inner.GetGuid(ordinal)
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
                Return _inner.FieldCount
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return _inner.HasRows
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return _inner.IsClosed
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return _inner.RecordsAffected
            End Get
        End Property

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return _inner.Depth
            End Get
        End Property

        Public Overrides Function Read() As Boolean
            Return _inner.Read()
        End Function

        Public Overrides Function NextResult() As Boolean
            _kinds = Nothing
            Return _inner.NextResult()
        End Function

        Public Overrides Sub Close()
            If _inner.IsClosed Then Return
            _inner.Close()
            ' the SQLite statement is let go with the reader, so that closing the connection frees the file
            If _command IsNot Nothing Then _command.Dispose()
            If _owner IsNot Nothing Then _owner.OpenReaders.Remove(Me)
            If _closeConn IsNot Nothing Then _closeConn.Close()
        End Sub

        Public Overrides Function GetSchemaTable() As DataTable
            Return _inner.GetSchemaTable()
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me)
        End Function

    End Class

End Namespace
