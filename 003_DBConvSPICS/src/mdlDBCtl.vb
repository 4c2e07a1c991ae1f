Option Explicit On

Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

' ******************************************************************
' * データベース接続（g_DBType 0:Access(OLE DB) 1:MySQL）          *
' ******************************************************************
Module mdlDBCtl

    '   機能      : 接続文字列の作成
    '   パラメタ  : p_db (I/-)     Access:MDBファイルのパス MySQL:データベース名
    '               p_DBTYPE (I/-) 0:Access 1:MySQL（サーバー・ユーザーはインストール先の SPICSC.ini [DB]）
    Public Function setStrConn(ByVal p_db As String, ByVal p_DBTYPE As Byte) As String
        ' A value of 0 means an Access MDB path through the Jet OLE DB provider. Every other value
        ' builds a MySQL string from SPICSC.ini in g_TargetDir, so Main must have set that folder
        ' first.
        If p_DBTYPE = 0 Then
            Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & p_db & _
                   ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD;"
        End If
        Dim strIni As String = g_TargetDir & "\SPICSC.ini"
        ' A missing key comes back as "ERROR" and goes into the string as is. The stored password
        ' is decoded with RESET.
        Return "Database=" & p_db & ";Data Source=" & GetINIValue("DB", "DATASOURCE", strIni) & _
               ";User Id=" & GetINIValue("DB", "USERID", strIni) & _
               ";Password=" & Password_Func("RESET", GetINIValue("DB", "PWD", strIni))
    End Function

    '   機能      : DB接続（g_DBType による）
    Public Function openDatabase(ByVal p_connStr As String) As Object
        openDatabase = Nothing
        Try
            ' The branch follows g_DBType, not the type passed to setStrConn, so both must agree.
            ' Any open failure is logged and Nothing is returned.
            If g_DBType = 0 Then
                openDatabase = openDatabaseOLEDB(p_connStr)
            Else
                Dim mysqlConn As New MySqlConnection(p_connStr)
                mysqlConn.Open()
                openDatabase = mysqlConn
            End If
        Catch ex As Exception
            ' StackFrame(1) names the method that called openDatabase.
            WriteTraceLog(New StackFrame(1).GetMethod.Name & " -> openDatabase()", ex)
        End Try
    End Function

    ''' <summary>
    ''' There is no Try here, so errors reach the caller; openDatabase catches them.
    ''' </summary>
    Public Function openDatabaseOLEDB(ByVal p_connStr As String) As Object
        Dim Conn As New OleDbConnection(p_connStr)
        Conn.Open()
        Return Conn
    End Function

    Public Sub closeDatabase(ByVal p_conn As Object)
        If p_conn Is Nothing Then Exit Sub
        If g_DBType = 0 Then
            closeDatabaseOLEDB(p_conn)
        Else
            ' Late-bound on the MySQL connection; the connection is closed only while open, then
            ' always disposed.
            If p_conn.State = ConnectionState.Open Then p_conn.Close()
            p_conn.Dispose()
        End If
    End Sub

    Public Sub closeDatabaseOLEDB(ByVal p_conn As Object)
        If p_conn Is Nothing Then Exit Sub
        ' An object that is not an OleDbConnection throws InvalidCastException here.
        Dim l_tmpConn As OleDbConnection = p_conn
        If l_tmpConn.State = ConnectionState.Open Then l_tmpConn.Close()
        l_tmpConn.Dispose()
    End Sub

    '   機能      : コマンドの作成・再利用
    '   備考      : 接続が Nothing、SQL が空なら、その部分はそのまま
    Public Sub setCommandObj(ByRef p_cmd As Object, Optional ByVal p_conn As Object = Nothing, Optional ByVal p_cmdText As String = "")
        ' The command type is picked from g_DBType only when a new command is created; an existing
        ' command keeps its type.
        If g_DBType = 0 Then
            setCommandObjOLEDB(p_cmd, p_conn, p_cmdText)
        Else
            If p_cmd Is Nothing Then p_cmd = New MySqlCommand
            If p_conn IsNot Nothing Then p_cmd.Connection = p_conn
            If p_cmdText <> "" Then p_cmd.CommandText = p_cmdText
        End If
    End Sub

    Public Sub setCommandObjOLEDB(ByRef p_cmd As Object, Optional ByVal p_conn As Object = Nothing, Optional ByVal p_cmdText As String = "")
        If p_cmd Is Nothing Then p_cmd = New OleDbCommand
        If p_conn IsNot Nothing Then p_cmd.Connection = p_conn
        If p_cmdText <> "" Then p_cmd.CommandText = p_cmdText
    End Sub

    Public Function setDataReaderOLEDB(ByRef p_cmd As Object) As Object
        ' Exceptions propagate to the caller. The caller owns the reader and closes it with
        ' closeDataReaderOLEDB.
        Return CType(p_cmd.ExecuteReader, OleDbDataReader)
    End Function

    Public Sub closeDataReaderOLEDB(ByRef p_dr As Object)
        If p_dr Is Nothing Then Exit Sub
        ' The caller's variable is left set and still points at the closed reader.
        If p_dr.IsClosed = False Then p_dr.Close()
    End Sub

End Module
