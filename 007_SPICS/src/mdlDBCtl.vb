' Wraps database access for two backends, chosen at every call by glbAppInfo.DB_TYPE: 0 uses OleDb
' against Access/Jet files, and any other value uses the MySQL client. A caller opens a
' connection, prepares a command on it, optionally starts a transaction, reads through a
' DataReader or fills a DataTable, then closes the reader and the connection. Values pass as
' Object, so each helper casts to the backend's concrete type or calls members late-bound, and
' DB_TYPE must not change between opening and closing. Further helpers compact, password-protect
' and inspect MDB files, create the per-company attachment and image folders, and strip alternate
' data streams from a folder.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

Module mdlDBCtl
    ''' <summary>
    ''' The logger takes the module's own type name, so every entry from these helpers is grouped
    ''' under one logger.
    ''' </summary>
    Private ReadOnly log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)
    ''' <summary>
    ''' DBへのコネクション確立
    ''' </summary>
    ''' <param name="p_connStr">
    ''' </param>
    ''' <returns>
    ''' </returns>
    ''' <remarks>
    ''' 作成  2013/05/24
    ''' 更新  2014/06/23 :LocalDB対応
    ''' <history>
    '''   2019/11/14 Upd system named
    ''' </history>
    ''' </remarks>
    Function openDatabase(p_connStr As String) As Object
        ' Nothing is what callers get back when opening fails, because the exception is logged and
        ' swallowed below; a caller must test for Nothing before using the result.
        Dim conn As Object = Nothing

        Try
            ' The branches differ only in provider type, and the other helpers branch the same way
            ' on DB_TYPE.
            If (glbAppInfo.DB_TYPE = 0) Then
                conn = openDatabaseOLEDB(p_connStr)
            Else
                ' The connection string goes in through the property before Open, so an invalid
                ' string or an unreachable server throws inside the Try.
                Dim mySqlConn As New MySqlConnection()
                mySqlConn.ConnectionString = p_connStr
                mySqlConn.Open()
                conn = mySqlConn
            End If

        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)

            ' StackFrame(1) names the calling method, so the trace shows which screen or routine
            ' failed to connect.
            WriteTraceLog(New System.Diagnostics.StackFrame(1).GetMethod.Name & " -> openDatabase()", ex)
        End Try

        Return conn

    End Function
    ''' <summary>
    ''' DBへ接続
    ''' </summary>
    ''' <param name="p_connStr">
    ''' </param>
    ''' <returns>
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Function openDatabaseOLEDB(p_connStr As String) As Object
        ' There is no Try here, so a bad path or a wrong password throws straight to the caller;
        ' openDatabase catches it, while the MDB helpers below let it propagate.
        Dim conn As New OleDbConnection(p_connStr)
        conn.Open()
        Return conn

    End Function
    ''' <summary>
    ''' DBコネクションクローズ
    ''' </summary>
    ''' <param name="p_conn">
    ''' </param>
    ''' <remarks>
    ''' 作成  2013/05/24
    ''' 更新  2014/06/23 :LocalDB対応
    ''' </remarks>
    Sub closeDatabase(p_conn As Object)
        ' Passing Nothing is a no-op, so closing twice or closing after a failed open does not
        ' throw.
        If (p_conn IsNot Nothing) Then
            ' DB_TYPE must still hold the value the connection was opened with, or the cast in the
            ' matching branch throws InvalidCastException.
            If (glbAppInfo.DB_TYPE = 0) Then
                closeDatabaseOLEDB(p_conn)
            Else
                Dim mySqlConn As MySqlConnection = CType(p_conn, MySqlConnection)
                If (mySqlConn.State = ConnectionState.Open) Then
                    mySqlConn.Close()
                End If
                ' Dispose runs even when the connection was already closed, which releases the
                ' pooled or native handle in both cases.
                mySqlConn.Dispose()
            End If
            p_conn = Nothing
        End If

    End Sub
    ''' <summary>
    ''' DBコネクションクローズ
    ''' </summary>
    ''' <param name="p_conn">
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    Sub closeDatabaseOLEDB(p_conn As Object)
        ' Casting Nothing yields Nothing, so the test below turns a missing connection into a
        ' no-op.
        Dim conn As OleDbConnection = CType(p_conn, OleDbConnection)

        'コネクションをクローズ
        If (conn IsNot Nothing) Then
            If (conn.State = ConnectionState.Open) Then
                conn.Close()
            End If
            conn.Dispose()
            p_conn = Nothing
        End If

    End Sub
    ''' <summary>
    ''' コマンドオブジェクト生成
    ''' </summary>
    ''' <param name="p_cmd">
    ''' </param>
    ''' <param name="p_conn">
    ''' </param>
    ''' <param name="p_cmdText">
    ''' </param>
    ''' <remarks>
    ''' 作成  2013/05/24
    ''' 更新  2014/06/23 :LocalDB対応
    ''' </remarks>
    Sub setCommandObj(ByRef p_cmd As Object, Optional p_conn As Object = Nothing, Optional p_cmdText As String = "")
        ' Any cast failure in either branch, including one raised inside setCommandObjOLEDB, ends
        ' up in this Catch, and p_cmd then stays as it was passed in.
        Try
            If (glbAppInfo.DB_TYPE = 0) Then
                setCommandObjOLEDB(p_cmd, p_conn, p_cmdText)
            Else
                ' An existing command is reused, so the same object can be pointed at a new
                ' connection or new SQL across calls.
                Dim mySqlCmd As MySqlCommand = CType(p_cmd, MySqlCommand)
                If (mySqlCmd Is Nothing) Then
                    mySqlCmd = New MySqlCommand

                End If
                If (p_conn IsNot Nothing) Then
                    mySqlCmd.Connection = CType(p_conn, MySqlConnection)

                End If
                ' With the default empty text the existing CommandText is kept, which lets a
                ' caller attach a connection without touching the SQL.
                If (p_cmdText <> "") Then
                    mySqlCmd.CommandText = p_cmdText

                End If
                ' p_cmd is ByRef, so a newly created command is handed back to the caller through
                ' the argument.
                p_cmd = mySqlCmd
            End If

        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            ' The SQL text is written as a separate trace entry before the exception, so the
            ' failing statement can be found in the trace.
            WriteTraceLog(New System.Diagnostics.StackFrame(1).GetMethod.Name & " -> setCommandObj()" & vbTab & "SQL Text=" & p_cmdText, Nothing)
            WriteTraceLog(New System.Diagnostics.StackFrame(1).GetMethod.Name & " ->: setCommandObj()", ex)
        End Try
    End Sub
    ''' <summary>
    ''' コマンドオブジェクト生成
    ''' </summary>
    ''' <param name="p_cmd">
    ''' </param>
    ''' <param name="p_conn">
    ''' </param>
    ''' <param name="p_cmdText">
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    Sub setCommandObjOLEDB(ByRef p_cmd As Object, p_conn As Object, p_cmdText As String)
        ' Follows the same rules as the MySQL branch: reuse or create, and change the connection
        ' or text only when one is supplied.
        Dim OleDbCmd As OleDbCommand = CType(p_cmd, OleDbCommand)
        If OleDbCmd Is Nothing Then
            OleDbCmd = New OleDbCommand

        End If
        If p_conn IsNot Nothing Then
            OleDbCmd.Connection = CType(p_conn, OleDbConnection)

        End If
        If p_cmdText <> "" Then
            OleDbCmd.CommandText = p_cmdText

        End If
        p_cmd = OleDbCmd
    End Sub
    ''' <summary>
    ''' DataReader生成
    ''' </summary>
    ''' <param name="p_cmd">
    ''' </param>
    ''' <returns>
    ''' </returns>
    ''' <remarks>
    ''' 作成  2013/05/24
    ''' 更新  2014/06/23 :LocalDB対応
    ''' </remarks>
    Function setDataReader(ByRef p_cmd As Object) As Object
        ' Returns Nothing when execution fails, because the exception is logged and not rethrown.
        Dim rs As Object = Nothing
        Try
            If (glbAppInfo.DB_TYPE = 0) Then
                rs = setDataReaderOLEDB(p_cmd)
            Else
                ' ExecuteReader is called late-bound on the Object, so the command must be a
                ' MySqlCommand that already has a connection and text set by setCommandObj.
                Dim rder As MySqlDataReader = p_cmd.ExecuteReader
                rs = rder
            End If

        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)

            WriteTraceLog(New System.Diagnostics.StackFrame(1).GetMethod.Name & " -> setDataReader()", ex)
        End Try
        ' While the returned reader is open it keeps its connection busy, so closeDataReader
        ' should run before the same connection runs another command.
        Return rs
    End Function
    ''' <summary>
    ''' DataReader生成
    ''' </summary>
    ''' <param name="p_cmd">
    ''' </param>
    ''' <returns>
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Function setDataReaderOLEDB(ByRef p_cmd As Object) As Object
        ' Late-bound like the MySQL branch; any exception goes up to setDataReader, which logs it.
        Dim rs As OleDbDataReader = p_cmd.ExecuteReader

        Return rs

    End Function
    ''' <summary>
    ''' DataReaderクローズ
    ''' </summary>
    ''' <param name="p_dr">
    ''' </param>
    ''' <remarks>
    ''' 作成  2013/05/24
    ''' 更新  2014/06/23 :LocalDB対応
    ''' </remarks>
    Sub closeDataReader(ByRef p_dr As Object)
        ' There is no Nothing check, so a reader that setDataReader failed to create makes the
        ' cast or the IsClosed call throw.
        If (glbAppInfo.DB_TYPE = 0) Then
            closeDataReaderOLEDB(p_dr)
        Else
            Dim reader As MySqlDataReader = CType(p_dr, MySqlDataReader)
            ' The IsClosed test makes closing an already closed reader harmless.
            If (reader.IsClosed = False) Then
                reader.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' DataReaderクローズ
    ''' </summary>
    ''' <param name="p_dr">
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    Sub closeDataReaderOLEDB(ByRef p_dr As Object)
        ' The cast needs an OleDbDataReader; a reader from the other provider throws
        ' InvalidCastException here.
        Dim oledbReaderr = CType(p_dr, OleDbDataReader)
        If (oledbReaderr.IsClosed = False) Then
            oledbReaderr.Close()
        End If

    End Sub
    ''' <summary>
    ''' DataAdapterの生成
    ''' </summary>
    ''' <param name="p_cmd">
    ''' </param>
    ''' <param name="p_dt">
    ''' </param>
    ''' <returns>
    ''' </returns>
    ''' <remarks>
    ''' 作成  2013/05/24
    ''' 更新  2014/06/23 :LocalDB対応
    ''' </remarks>
    Function setDataAdapter(ByRef p_cmd As Object, ByRef p_dt As DataTable) As Object
        ' The result starts as Nothing, so a failed Fill returns Nothing rather than a
        ' half-configured adapter.
        setDataAdapter = Nothing
        ' p_dt is ByRef, so any table the caller passed in is replaced by a new one, and the call
        ' returns a fresh table each time.
        p_dt = New DataTable
        If (glbAppInfo.DB_TYPE = 0) Then
            setDataAdapter = setDataAdapterOLEDB(p_cmd, p_dt)
        Else
            Dim mySqlAdapter As MySqlDataAdapter = New MySqlDataAdapter
            Try
                ' The command must already be a MySqlCommand with its text and connection set,
                ' since the adapter only runs it as its SelectCommand.
                mySqlAdapter.SelectCommand = CType(p_cmd, MySqlCommand)
                p_dt.Clear()
                p_dt.Columns.Clear()
                ' Fill opens a closed connection itself and closes it again afterwards, so a
                ' connection opened by openDatabase stays as the caller left it.
                mySqlAdapter.Fill(p_dt)
                setDataAdapter = mySqlAdapter

            Catch ex As Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                WriteTraceLog(New System.Diagnostics.StackFrame(1).GetMethod.Name & " -> setDataAdapter(MySQL):", ex)
                ' After a failure the caller still holds the table object, now disposed, and the
                ' function returns Nothing.
                p_dt.Dispose()
            End Try

        End If

    End Function
    ''' <summary>
    ''' DataAdapterの生成
    ''' </summary>
    ''' <param name="p_cmd">
    ''' </param>
    ''' <param name="p_dt">
    ''' </param>
    ''' <returns>
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Function setDataAdapterOLEDB(ByRef p_cmd As Object, ByRef p_dt As DataTable) As Object
        ' Same contract as the MySQL branch of setDataAdapter: a new table through p_dt, the
        ' adapter on success, Nothing on failure.
        setDataAdapterOLEDB = Nothing
        p_dt = New DataTable
        Dim adapter As OleDbDataAdapter = New OleDbDataAdapter
        Try
            ' The cast needs an OleDbCommand; a wrong type is caught below and logged under the
            ' ACCESS tag.
            adapter.SelectCommand = CType(p_cmd, OleDbCommand)
            p_dt.Clear()
            p_dt.Columns.Clear()
            ' Columns come from the result set, so the table's schema follows whatever SELECT the
            ' command holds.
            adapter.Fill(p_dt)

            setDataAdapterOLEDB = adapter
        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            WriteTraceLog(New System.Diagnostics.StackFrame(1).GetMethod.Name & " -> setDataAdapter(ACCESS):", ex)
            ' On this path the caller receives Nothing and a disposed table.
            p_dt.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' トランザクションの開始
    ''' </summary>
    ''' <param name="p_conn">
    ''' </param>
    ''' <param name="p_cmd">
    ''' </param>
    ''' <returns>
    ''' </returns>
    ''' <remarks>
    ''' 作成  2013/05/24
    ''' 更新  2014/06/23 :LocalDB対応
    ''' </remarks>
    Function setTransaction(ByRef p_conn As Object, ByRef p_cmd As Object) As Object
        ' There is no Try, so a failure to begin the transaction, such as one already pending on
        ' the connection, throws to the caller.
        setTransaction = Nothing
        If (glbAppInfo.DB_TYPE = 0) Then
            setTransaction = setTransactionOLEDB(p_conn, p_cmd)
        Else
            Dim mySqlTran As MySqlTransaction
            ' BeginTransaction is called late-bound, so p_conn must be an open MySqlConnection.
            mySqlTran = p_conn.BeginTransaction
            ' The command is enlisted here, so later executions through p_cmd run inside the
            ' transaction until the caller commits or rolls back the returned object.
            p_cmd.Transaction = mySqlTran
            setTransaction = mySqlTran
        End If

    End Function
    ''' <summary>
    ''' トランザクションの開始
    ''' </summary>
    ''' <param name="p_conn">
    ''' </param>
    ''' <param name="p_cmd">
    ''' </param>
    ''' <returns>
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Function setTransactionOLEDB(ByRef p_conn As Object, ByRef p_cmd As Object) As Object
        ' OleDb refuses to execute a command on a connection with a pending transaction unless the
        ' command's Transaction is set, which is why the next line is needed.
        Dim OleTran As OleDbTransaction = p_conn.BeginTransaction

        p_cmd.Transaction = OleTran
        Return OleTran

    End Function
    ''' <summary>
    ''' OLEDBでの直接更新でもキャッシュ内容を参照で来るようにリフレッシュするのは
    ''' ADOを参照に入れなけれならない
    ''' メニューは ツール ‐ 参照設定
    ''' COMタブでJRO 2.6 Object Library を選択
    ''' </summary>
    ''' <param name="p_strconn">OleDb 接続文字列</param>
    ''' <remarks>
    ''' 2013.02 Add
    ''' </remarks>
    Sub OLEDBRefreshCache(ByRef p_strconn As String)
        ' Runs only for the OleDb backend; for MySQL the call does nothing.
        If (glbAppInfo.DB_TYPE = 0) Then
            Dim jro As New JRO.JetEngine
            Dim cnn As New ADODB.Connection
            ' A separate ADODB connection is opened from the same connection string, because JRO's
            ' RefreshCache needs an ADO connection rather than an OleDbConnection.
            cnn.Open(p_strconn)
            ' The refresh makes Jet write out its pending changes and reload its read cache, so
            ' rows changed through another connection become visible.
            jro.RefreshCache(cnn)
            cnn.Close()
        End If

    End Sub
    ''' <summary>
    ''' MDBの最適化処理
    ''' </summary>
    ''' <param name="TargetMDB">MDB対象データベースファイル</param>
    ''' <param name="pPwd">パスワード設定あり/なし (true=パスワードあり)</param>
    ''' <returns>処理結果 (true=成功, false=失敗)</returns>
    ''' <remarks>
    ''' 作成  2013/05/24
    ''' 更新  2014/06/23 :LocalDB対応
    ''' </remarks>
    Function MDBOptimize(ByRef TargetMDB As String, Optional pPwd As Boolean = True) As Boolean
        'JROを生成
        If (glbAppInfo.DB_TYPE <> 0) Then
            'セカンダリの場合
            Return True
        End If
        ' objJRO is declared as Object, so CompactDatabase below is bound at run time.
        Dim objJRO As Object
        'テンポラリのMDBへのパス
        Dim srcConnectionString As String
        ' The destination string names the temporary file that the compaction writes.
        Dim destConnectionString As String

        'テンポラリファイル(MDB)へのパス
        Dim TempTargetMDB As String
        ' For example, C:\db\data.mdb gives C:\db\data_tmp.mdb, in the same folder as the target,
        ' so the copy back below stays within one directory.
        TempTargetMDB = IO.Path.GetDirectoryName(TargetMDB) + "\" + IO.Path.GetFileNameWithoutExtension(TargetMDB) + "_tmp.mdb"
        'テンポラリファイルが存在している時は
        If (IO.File.Exists(TempTargetMDB)) Then
            'テンポラリファイルを削除
            IO.File.Delete(TempTargetMDB)
        End If

        'Provider(OLEDB)のバージョンを確認
        If (glbOledbVer = 4) Then
            '接続文字列(1)を作成
            srcConnectionString = "Provider=Microsoft.Jet.OLEDB." & glbOledbVer & ".0" & ";User ID=Admin;Data Source=" & TargetMDB
            '接続文字列(2)を作成
            destConnectionString = "Provider=Microsoft.Jet.OLEDB." & glbOledbVer & ".0" & ";Locale Identifier=1033;" & "Data Source=" & TempTargetMDB & ";Jet OLEDB:Engine Type=5"
        Else
            '接続文字列(1)を作成
            srcConnectionString = "Provider=Microsoft.ACE.OLEDB." & glbOledbVer & ".0" & ";User ID=Admin;Data Source=" & TargetMDB
            '接続文字列(2)を作成
            destConnectionString = "Provider=Microsoft.ACE.OLEDB." & glbOledbVer & ".0" & ";Locale Identifier=1033;" & "Data Source=" & TempTargetMDB & ";Jet OLEDB:Engine Type=5"
        End If

        ' Only the compaction is guarded; a failure to delete a leftover temporary file above
        ' throws to the caller.
        Try
            'JRO生成
            objJRO = New JRO.JetEngine

            'MDBの最適化(コンパクト実行)
            If (pPwd = True) Then
                ' With pPwd the same password is given to both source and destination, so the
                ' compacted copy keeps the database password.
                objJRO.CompactDatabase(srcConnectionString & ";Jet OLEDB:Database Password=YOUR_MDB_PASSWORD", destConnectionString & ";Jet OLEDB:Database Password=YOUR_MDB_PASSWORD")
            Else
                ' Without pPwd the source must have no database password, or Jet refuses to open
                ' it and the Catch returns False.
                objJRO.CompactDatabase(srcConnectionString, destConnectionString)
            End If

            ' Success is judged only by CompactDatabase not throwing; the file replacement that
            ' follows is not part of this flag.
            MDBOptimize = True
        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)

            WriteTraceLog(New System.Diagnostics.StackFrame(1).GetMethod.Name & " -> MDBOptimize()", ex)
            ' On failure the original file has not been touched, because the compaction writes
            ' only to the temporary path.
            MDBOptimize = False
        End Try
        'JRO開放
        objJRO = Nothing

        'MDBの名前を元に戻す
        If (MDBOptimize = True AndAlso IO.File.Exists(TempTargetMDB) = True) Then
            ' This runs outside the Try, only when compaction succeeded and the temp file
            ' exists. It overwrites the original in place, and a copy or delete failure propagates
            ' to the caller.
            IO.File.Copy(TempTargetMDB, TargetMDB, True)
            ' Removing the temporary copy means the next run starts from a clean path.
            IO.File.Delete(TempTargetMDB)
        End If

    End Function
    ''' <summary>
    ''' MDBファイルにパスワードを付加する処理
    ''' </summary>
    ''' <param name="p_MdbFile">MDBファイル</param>
    ''' <returns>処理結果 (true=成功, false=失敗)</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 2015.08 Add
    ''' </history>
    Function SetPasswordToMDB(ByVal p_MdbFile As String) As Boolean
        ' Conn and OleDbCmd are Objects so that they fit the ByRef Object parameters of the OleDb
        ' helpers.
        Dim Conn As Object
        Dim OleDbCmd As Object = Nothing
        Dim strSQL As String
        Dim bln As Boolean = True

        'MDB接続(パスワードあり)
        Conn = openDatabaseOLEDB("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & p_MdbFile & ";Jet OLEDB:Database Password=YOUR_MDB_PASSWORD;Mode=Share Exclusive;")

        Try
            ' Jet's syntax is ALTER DATABASE PASSWORD new old, so this statement sets the password
            ' in the first position with NULL in the old-password position.
            strSQL = "ALTER Database Password YOUR_MDB_PASSWORD NULL "
            setCommandObjOLEDB(OleDbCmd, Conn, strSQL)
            ' The log line masks the password instead of logging strSQL itself.
            log.InfoFormat("[DB] SQL Write Command : {0}", "ALTER Database Password **** NULL ")
            OleDbCmd.ExecuteNonQuery()
        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)

            glbMSG = setIfLangText("System error on SetPasswordToMDB() : ", "システムエラー SetPasswordToMDB() : ")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG & vbCrLf & ex.Message)
            ' The user sees a message box with the localized text and the exception message, and
            ' the function then returns False instead of throwing.
            gclsMessageBox.Show(glbMSG & vbCrLf & ex.Message, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
            WriteTraceLog(New System.Diagnostics.StackFrame(1).GetMethod.Name & " -> " & glbMSG, ex)

            bln = False
        End Try
        'MDBを閉じる
        closeDatabaseOLEDB(Conn)
        subDispose(OleDbCmd)

        Return bln

    End Function
    ''' <summary>
    ''' MDBファイルにテーブルが存在するかチェック
    ''' </summary>
    ''' <param name="p_MdbFile">MDBファイル</param>
    ''' <param name="p_TableName">テーブル名称</param>
    ''' <returns>True:存在する/False:存在しない</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 2015.08 Add
    ''' </history>
    Function MDBTableExists(ByRef p_MdbFile As String, ByVal p_TableName As String) As Boolean
        Dim Conn As Object = Nothing
        Dim dTable As DataTable = Nothing
        ' The counter is Int16, which limits the loop to 32767 schema rows.
        Dim row As Int16
        Dim blnExist As Boolean = False

        'MDB接続(パスワードあり)
        Conn = openDatabaseOLEDB("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & p_MdbFile & ";Jet OLEDB:Database Password=YOUR_MDB_PASSWORD;")

        'データテーブル作成
        dTable = Conn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})

        For row = 0 To dTable.Rows.Count - 1

            ' The comparison ignores case through ToUpper; for example, "orders" matches a table
            ' named ORDERS.
            If dTable.Rows(row)("TABLE_NAME").ToString.ToUpper = p_TableName.ToUpper Then
                blnExist = True

                ' The loop stops at the first match; an empty schema table skips the loop and
                ' leaves the result False.
                Exit For
            End If
        Next

        'MDBを閉じる
        closeDatabaseOLEDB(Conn)

        ' This method has no Try, so an open or schema failure throws to the caller.
        Return blnExist

    End Function
    ''' <summary>
    ''' ACCESSファイル内のテーブル削除
    ''' </summary>
    ''' <param name="p_DBF">DBFファイル名(フルパス)</param>
    ''' <param name="p_Tbl">テーブル名称</param>
    ''' <remarks>
    ''' 2017.01 add
    ''' </remarks>
    Sub DropTableMDB(ByVal p_DBF As String, ByVal p_Tbl As String)
        Dim Conn As Object = Nothing
        Dim Cmd As OleDbCommand = Nothing

        ' The open is outside the Try, so a bad path or password throws before any cleanup is set
        ' up.
        Conn = openDatabaseOLEDB("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & p_DBF & ";Jet OLEDB:Database Password=YOUR_MDB_PASSWORD;")

        Try
        Cmd = New OleDbCommand
        Cmd.Connection = Conn
        ' The table name is concatenated into the SQL as given, so a name with spaces or reserved
        ' words has to arrive already bracketed.
        Cmd.CommandText = "DROP TABLE " & p_Tbl & ";"
        log.InfoFormat("[DB] SQL Write Command : {0}", Cmd.CommandText)
        ' If the table does not exist Jet throws here; there is no Catch, so after the Finally the
        ' exception reaches the caller.
        Cmd.ExecuteNonQuery()

        Finally
        ' The Finally closes the connection and disposes the command whether the DROP succeeded or
        ' not.
        closeDatabaseOLEDB(Conn)
        subDispose(Cmd)
        End Try

    End Sub
    ''' <summary>
    ''' 添付資料用のフォルダーがなかったら作成
    ''' </summary>
    ''' <remarks>
    ''' 作成
    ''' </remarks>
    ''' <history>
    ''' 2017.08.17 Upd  フォルダパス
    ''' </history>
    Sub createAttacheFolder()

        ' DB_PATH must end with a separator; for example, DB_PATH D:\Data\, company C01 and ship
        ' S1 give D:\Data\C01\S1\AttachRequis.
        glbAttachPATH = glbAppInfo.DB_PATH & glbCompanyCODE & "\" & glbAppInfo.SHIP_CODE & "\AttachRequis"

        ' The global path is set even when the folder already exists, so later code can rely on
        ' glbAttachPATH after this call.
        If (System.IO.Directory.Exists(glbAttachPATH) = False) Then
            ' CreateDirectory also creates any missing company or ship folders above it.
            System.IO.Directory.CreateDirectory(glbAttachPATH)
        End If

    End Sub
    ''' <summary>
    ''' 画像保存用のフォルダーがなかったら作成
    ''' </summary>
    ''' <remarks>
    ''' 作成
    ''' </remarks>
    Sub createImageFolder()

        ' Built the same way as the attachment folder, with Image as the last segment, and stored
        ' in glbImagePATH for later use.
        glbImagePATH = glbAppInfo.DB_PATH & glbCompanyCODE & "\" & glbAppInfo.SHIP_CODE & "\Image"

        If (System.IO.Directory.Exists(glbImagePATH) = False) Then
            System.IO.Directory.CreateDirectory(glbImagePATH)
        End If

    End Sub
    ''' <summary>
    ''' ロック解除
    ''' </summary>
    ''' <param name="p_Path">path文字列(DBパス)</param>
    ''' <remarks>
    ''' 作成
    ''' </remarks>
    Public Sub unblockFile(ByVal p_Path As String)

        ' The shell object is created late-bound through COM, so its members are resolved at run
        ' time.
        Dim oShell As Object                    'シェル

        Dim FilePath As String

        ' The utility is looked for only under the SystemRoot folder; if it is not there the
        ' method does nothing.
        FilePath = Environment.GetEnvironmentVariable("SystemRoot") & "\streams.exe"

        If (System.IO.File.Exists(FilePath) = True) Then

            oShell = CreateObject("Wscript.Shell")

            'カレントディレクトリを設定
            oShell.CurrentDirectory = p_Path.Substring(0, p_Path.Length() - 1)
            Try

                ' streams -d deletes alternate data streams from every file matching the pattern;
                ' Run does not wait by default, so a failure inside the tool is not seen here.
                oShell.Run("cmd.exe /c start /NORMAL streams -d """ & p_Path & "*.*""", AppWinStyle.Hide)

            Catch ex As Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                ' Unlike the other helpers, this one writes its trace to the console rather than
                ' through WriteTraceLog.
                Console.WriteLine(New System.Diagnostics.StackFrame(1).GetMethod.Name & " -> unblockFile() " & ex.Message)
            End Try

        End If
    End Sub

End Module
