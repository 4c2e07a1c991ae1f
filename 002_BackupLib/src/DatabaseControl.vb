' Builds connection strings and opens, queries and closes database objects for either an Access
' file through OleDb or a MySQL server, and holds helpers that copy rows into Access files and
' maintain them. Most wrappers choose their branch from the global glbDBTYPE at call time, and
' their objects are passed around As Object and used late-bound. A caller normally goes from
' setStrConn to openDatabase, then setCommandObj, then setDataReader or setDataAdapter (optionally
' after setTransaction), and finally closeDataReader and closeDatabase. The MDB helpers always use
' OleDb whatever glbDBTYPE holds. Wrapper failures are mostly logged through WriteTraceLog and
' returned as Nothing rather than thrown.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.Windows.Forms

Module DatabaseControl

    ''' <summary>
    ''' Only setStrConn tells the two ODBC values apart; the other wrappers test for ACCESS and send
    ''' every other value down the MySql branch.
    ''' </summary>
    Public Enum DatabaseType As Short
        ACCESS = 0
        MYSQL = 1
        MYSQL_ODBC = 2
        ACCESS_ODBC = 3
    End Enum

    ''' <summary>
    ''' Returns an empty string when p_DBTYPE matches none of the four enum values. The three
    ''' server-style branches read host, user and password from the DB section of the INI file,
    ''' falling back to localhost and root, and pass the stored PWD value through Password_Func
    ''' before use.
    ''' </summary>
    Public Function setStrConn(ByVal p_db As String, ByVal p_DBTYPE As Byte) As String
        Dim l_strConn = ""
        If p_DBTYPE = DatabaseType.ACCESS Then
            l_strConn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & p_db & _
            ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD;"
        ElseIf p_DBTYPE = DatabaseType.MYSQL Then
            ' MySql connector key names; for example a database named backup with no INI entries
            ' gives "Database=backup;Data Source=localhost;User Id=root;Password=..." with the
            ' Password_Func result appended.
            l_strConn = "Database=" & p_db & ";Data Source=" & _
            GetINIValue("DB", "DATASOURCE", "localhost") & _
            ";User Id=" & GetINIValue("DB", "USERID", "root") & _
            ";Password=" & Password_Func("RESET", GetINIValue("DB", "PWD", "YOUR_ENCRYPTED_PASSWORD"))
        ElseIf p_DBTYPE = DatabaseType.MYSQL_ODBC Then
            ' Same INI values as the branch above, but written under the ODBC key names Server,
            ' UID and PWD, with a fixed Charset setting added.
            l_strConn = "Database=" & p_db & ";Server=" & _
            GetINIValue("DB", "DATASOURCE", "localhost") & _
            ";UID=" & GetINIValue("DB", "USERID", "root") & _
            ";PWD=" & Password_Func("RESET", GetINIValue("DB", "PWD", "YOUR_ENCRYPTED_PASSWORD")) & ";Charset=cp932;"
        ElseIf p_DBTYPE = DatabaseType.ACCESS_ODBC Then
            ' Here p_db is a file path given as DBQ, and only the user and password come from the
            ' INI file.
            l_strConn = "DBQ=" & p_db & ";Uid=" & GetINIValue("DB", "USERID", "root") & _
            ";Pwd=" & Password_Func("RESET", GetINIValue("DB", "PWD", "YOUR_ENCRYPTED_PASSWORD")) & ";"
        End If
        Return l_strConn
    End Function

    ''' <summary>
    ''' The branch follows glbDBTYPE, not the shape of p_connStr, so the string must have been built
    ''' for the same type. Any error, including one from the OleDb path, is logged under the
    ''' caller's method name and turned into a Nothing result. Callers therefore have to test the
    ''' returned object before using it.
    ''' </summary>
    Public Function openDatabase(ByVal p_connStr As String) As Object
        openDatabase = Nothing
        Try
            ' Only ACCESS uses OleDb; MYSQL, MYSQL_ODBC and ACCESS_ODBC all reach the
            ' MySqlConnection branch below.
            If glbDBTYPE = DatabaseType.ACCESS Then
                openDatabase = openDatabaseOLEDB(p_connStr)
            Else
                Dim mysqlConn As New MySqlConnection With {.ConnectionString = p_connStr}
                mysqlConn.Open()

                openDatabase = mysqlConn
            End If
        Catch ex As Exception
            ' StackFrame(1) is the method that called openDatabase, so the log line names the real
            ' caller and not this wrapper.
            WriteTraceLog(New StackFrame(1).GetMethod.Name & " -> openDatabase()", ex)
        End Try
    End Function

    ''' <summary>
    ''' Has no error handling of its own: an open failure is thrown to the caller, and openDatabase
    ''' is where it gets caught.
    ''' </summary>
    Public Function openDatabaseOLEDB(ByVal p_connStr As String) As Object
        Dim Conn As New OleDb.OleDbConnection(p_connStr)
        Conn.Open()
        openDatabaseOLEDB = Conn
    End Function

    ''' <summary>
    ''' p_conn must be the object openDatabase returned for the same glbDBTYPE; a Nothing or
    ''' mismatched object fails on the cast or the State check below.
    ''' </summary>
    Public Sub closeDatabase(ByVal p_conn As Object)
        If glbDBTYPE = DatabaseType.ACCESS Then
            closeDatabaseOLEDB(p_conn)
        Else
            ' The connection is closed only if it is still open, but it is disposed either way.
            Dim l_tmpConn As MySqlConnection = p_conn

            If l_tmpConn.State = ConnectionState.Open Then
                l_tmpConn.Close()
            End If
            l_tmpConn.Dispose()
        End If
        p_conn = Nothing
    End Sub


    Public Sub closeDatabaseOLEDB(ByVal p_conn As Object)
        Dim l_tmpConn As OleDbConnection = p_conn

        If l_tmpConn.State = ConnectionState.Open Then
            l_tmpConn.Close()
        End If
        l_tmpConn.Dispose()

        p_conn = Nothing
    End Sub

    ''' <summary>
    ''' Creates a command only when p_cmd is Nothing and otherwise reuses it, so one command object
    ''' can run many statements. A Nothing connection or empty text keeps the command's current
    ''' value, which lets callers change just the SQL. On failure p_cmd keeps whatever it held
    ''' before.
    ''' </summary>
    Public Sub setCommandObj(ByRef p_cmd As Object, ByVal p_conn As Object, ByVal p_cmdText As String)
        Try
            If glbDBTYPE = DatabaseType.ACCESS Then
                setCommandObjOLEDB(p_cmd, p_conn, p_cmdText)
            Else
                Dim l_tmp_cmd As MySqlCommand = p_cmd
                If l_tmp_cmd Is Nothing Then l_tmp_cmd = New MySqlCommand
                If Not p_conn Is Nothing Then l_tmp_cmd.Connection = p_conn
                If p_cmdText <> "" Then l_tmp_cmd.CommandText = p_cmdText

                p_cmd = l_tmp_cmd
            End If
        Catch ex As Exception
            ' Two log entries are written: first the caller and the SQL text, separated by a tab,
            ' then the exception itself.
            WriteTraceLog(New StackFrame(1).GetMethod.Name & " -> setCommandObj()" & _
            Chr(9) & "SQL Text=" & p_cmdText, Nothing)
            WriteTraceLog(New StackFrame(1).GetMethod.Name & " ->: setCommandObj()", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same reuse rules as setCommandObj, but exceptions are not caught here. The MDB helpers in
    ''' this module call it directly so the OleDb type is used regardless of glbDBTYPE.
    ''' </summary>
    Public Sub setCommandObjOLEDB(ByRef p_cmd As Object, ByVal p_conn As Object, ByVal p_cmdText As String)
        Dim l_tmp_cmd As OleDbCommand = p_cmd
        If l_tmp_cmd Is Nothing Then l_tmp_cmd = New OleDbCommand

        If Not p_conn Is Nothing Then l_tmp_cmd.Connection = p_conn
        If p_cmdText <> "" Then l_tmp_cmd.CommandText = p_cmdText
        p_cmd = l_tmp_cmd
    End Sub

    ''' <summary>
    ''' Runs the command's current text and returns the open reader, or Nothing if execution failed
    ''' and was logged. The reader stays tied to its connection until closeDataReader is called.
    ''' </summary>
    Public Function setDataReader(ByRef p_cmd As Object) As Object
        setDataReader = Nothing
        Try
            If glbDBTYPE = DatabaseType.ACCESS Then
                setDataReader = setDataReaderOLEDB(p_cmd)
            Else
                ' Late-bound ExecuteReader on whatever object p_cmd holds, cast to the MySql
                ' reader type.
                setDataReader = CType(p_cmd.ExecuteReader, MySqlDataReader)
            End If
        Catch ex As Exception
            WriteTraceLog(New StackFrame(1).GetMethod.Name & " -> setDataReader()", ex)
        End Try
    End Function

    Public Function setDataReaderOLEDB(ByRef p_cmd As Object) As Object
        setDataReaderOLEDB = CType(p_cmd.ExecuteReader, OleDbDataReader)
    End Function

    ''' <summary>
    ''' Closes only an open reader, and because p_dr is ByRef the caller's variable is left as
    ''' Nothing. A Nothing reader fails on the IsClosed check.
    ''' </summary>
    Public Sub closeDataReader(ByRef p_dr As Object)
        If glbDBTYPE = DatabaseType.ACCESS Then
            closeDataReaderOLEDB(p_dr)
        Else
            Dim l_dr As MySqlDataReader = p_dr
            If l_dr.IsClosed = False Then
                l_dr.Close()
            End If
        End If
        ' Clears the caller's reference on both branches, since the OleDb helper does not do this
        ' itself.
        p_dr = Nothing
    End Sub

    Public Sub closeDataReaderOLEDB(ByRef p_dr As Object)
        Dim l_dr As OleDbDataReader = p_dr
        If l_dr.IsClosed = False Then
            l_dr.Close()
        End If
    End Sub

    ' p_dt=Result Table Object
    Public Function setDataAdapter(ByRef p_cmd As Object, ByRef p_dt As DataTable) As Object
        ' p_dt is always replaced by a new table, even when the fill fails. The returned adapter
        ' is Nothing on failure, so callers should test that and not the table. On failure the
        ' table has also been disposed.
        setDataAdapter = Nothing
        p_dt = New DataTable
        If glbDBTYPE = DatabaseType.ACCESS Then
            setDataAdapter = setDataAdapterOLEDB(p_cmd, p_dt)
        Else
            Dim l_adp As New MySqlDataAdapter
            Try
                ' The adapter fills using the command as its SelectCommand, so the command must
                ' already carry its connection and SQL, for example from setCommandObj.
                l_adp.SelectCommand = p_cmd
                p_dt.Clear()
                p_dt.Columns.Clear()
                l_adp.Fill(p_dt)
                setDataAdapter = l_adp
            Catch ex As Exception
                WriteTraceLog(New StackFrame(1).GetMethod.Name & " -> setDataAdapter(MySQL):", ex)
                p_dt.Dispose()
            End Try
        End If
    End Function

    ''' <summary>
    ''' Same contract as the MySQL branch of setDataAdapter: a fresh p_dt, the filled adapter
    ''' returned on success, and Nothing returned with a disposed table on failure.
    ''' </summary>
    Public Function setDataAdapterOLEDB(ByRef p_cmd As Object, ByRef p_dt As DataTable) As Object
        setDataAdapterOLEDB = Nothing
        p_dt = New DataTable

        Dim l_adp As New OleDbDataAdapter
        Try
            l_adp.SelectCommand = p_cmd
            p_dt.Clear()
            p_dt.Columns.Clear()
            l_adp.Fill(p_dt)
            setDataAdapterOLEDB = l_adp
        Catch ex As Exception
            WriteTraceLog(New StackFrame(1).GetMethod.Name & " -> setDataAdapter(ACCESS):", ex)
            p_dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Starts a transaction on the open connection and attaches it to p_cmd. The caller receives
    ''' the transaction and must commit or roll it back itself, while p_cmd still points at it. No
    ''' error handling exists here, so a failure to begin is thrown to the caller.
    ''' </summary>
    Public Function setTransaction(ByRef p_conn As Object, ByRef p_cmd As Object) As Object
        setTransaction = Nothing
        If glbDBTYPE = DatabaseType.ACCESS Then
            setTransaction = setTransactionOLEDB(p_conn, p_cmd)
        Else
            Dim l_trn As MySqlTransaction = p_conn.BeginTransaction
            p_cmd.Transaction = l_trn
            setTransaction = l_trn
        End If
    End Function

    Public Function setTransactionOLEDB(ByRef p_conn As Object, ByRef p_cmd As Object) As Object
        Dim l_trn As OleDbTransaction = p_conn.BeginTransaction
        p_cmd.Transaction = l_trn
        Return l_trn
    End Function

    ' **************************************************************************************
    ' Function: OLEDBRefreshCache
    ' Params  : p_strconn - connection string of the MDB
    ' **************************************************************************************
    Public Sub OLEDBRefreshCache(ByRef p_strconn As String)
        ' Does nothing for MySQL. For Access it opens a separate ADODB connection with p_strconn,
        ' asks the Jet engine to refresh its cache on it, and closes it again, so the string must
        ' be one ADODB can open.
        If glbDBTYPE = DatabaseType.ACCESS Then
            Dim objJro As New JRO.JetEngine
            Dim objconn As New ADODB.Connection
            objconn.Open(p_strconn)
            objJro.RefreshCache(objconn)
            objconn.Close()
        End If
    End Sub

    '**************************************************************************************
    ' Function    : BOOLEAN HasField(p_conn, p_strTableName, p_strFieldName)
    ' Description : check the existence of the specific table and field in the ACCESS or MySQL database
    ' Params      : p_conn - database object
    '             : p_strTableName - table name
    '             : p_strFieldName - field name
    ' Returns     : True - table has the field
    '             : False - table don't has the field
    '**************************************************************************************
    Function HasField(ByVal p_conn As Object, ByVal p_strTableName As String, _
                      ByVal p_strFieldName As String) As Boolean
        Dim iCounter As Int16
        Dim pDT As DataTable

        HasField = False
        ' The three restrictions fill catalog, schema and table, so only the columns of
        ' p_strTableName come back. Late binding lets this work with either an OleDb or a MySql
        ' connection.
        pDT = p_conn.GetSchema("Columns", New String() {Nothing, Nothing, p_strTableName})
        For iCounter = 0 To pDT.Rows.Count - 1
            ' The match ignores case, so asking for "name" finds a column called NAME.
            If pDT.Rows(iCounter).Item("COLUMN_NAME").ToString.ToUpper = p_strFieldName.ToUpper Then
                HasField = True
                Exit For
            End If
        Next iCounter
    End Function

    '**************************************************************************************
    ' Function    : BOOLEAN HasPriKey(p_conn, p_strTableName)
    ' Description : check for the database whether table has the primary key
    ' Params      : p_conn - database object
    '             : p_strTableName - table name
    ' Returns     : True - table has primary key
    '             : False - table don't has primary key
    '**************************************************************************************
    Function HasPriKey(ByVal p_conn As Object, ByVal p_strTableName As String) As Boolean

        ' Needs an OleDbConnection because of GetOleDbSchemaTable.
        Dim pDT As DataTable
        HasPriKey = False
        pDT = p_conn.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Primary_Keys, New String() {Nothing, Nothing, p_strTableName})
        For Each dataValue As DataRow In pDT.Rows
            ' Returns True only when a key on the table has the name PrimaryKey, compared without
            ' case; a primary key with any other name still gives False.
            If dataValue.Item("PK_NAME").ToString.ToLower = "PrimaryKey".ToLower Then
                HasPriKey = True
                Exit For
            End If
        Next dataValue
    End Function

    ' **************************************************************************************
    ' Function    : MDBOptimize
    ' Params      : TargetMDB  - full path of the MDB file
    '             : pPwd - compact with the database password
    ' Returns     : True/False
    ' **************************************************************************************
    Function MDBOptimize(ByRef TargetMDB As String, Optional ByVal pPwd As Boolean = True) As Boolean

        ' For MySQL there is nothing to compact, so the call reports success without touching any
        ' file.
        If glbDBTYPE <> DatabaseType.ACCESS Then
            Return True
        End If
        Dim pDB As Object
        Dim JETConn, JETConn_TMP As String
        Dim comp_TMP As String
        Dim pIsRet As Boolean
        Dim ver_Provider As Integer

        ' The compacted copy goes beside the original with a suffix added to the full name:
        ' C:\data\a.mdb becomes C:\data\a.mdb_tmp.mdb.
        comp_TMP = TargetMDB & "_tmp.mdb"

        ' The detected provider version picks the provider family: 4 gives
        ' Microsoft.Jet.OLEDB.4.0, and 12 or 14 gives Microsoft.ACE.OLEDB.12.0 or 14.0.
        ver_Provider = IsExistOleDbProvider()
        If ver_Provider = 4 Then
            JETConn = "Provider=Microsoft.Jet.OLEDB." & ver_Provider & ".0;User ID=Admin;Data Source=" & TargetMDB
            JETConn_TMP = "Provider=Microsoft.Jet.OLEDB." & ver_Provider & ".0;Locale Identifier=1033;Data Source=" & comp_TMP & ";Jet OLEDB:Engine Type=5"
        Else
            JETConn = "Provider=Microsoft.ACE.OLEDB." & ver_Provider & ".0;User ID=Admin;Data Source=" & TargetMDB
            JETConn_TMP = "Provider=Microsoft.ACE.OLEDB." & ver_Provider & ".0;Locale Identifier=1033;Data Source=" & comp_TMP & ";Jet OLEDB:Engine Type=5"
        End If

        Try
            pDB = New JRO.JetEngine

            If pPwd = True Then

                ' With pPwd the same password is added to both sides, so the compacted file keeps
                ' the password the original had.
                pDB.CompactDatabase(JETConn & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD", _
                               JETConn_TMP & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD")
            Else
                pDB.CompactDatabase(JETConn, JETConn_TMP)
            End If
            pIsRet = True

        Catch ex As Exception
            WriteTraceLog(New StackFrame(1).GetMethod.Name & " -> MDBOptimize()", ex)
            pIsRet = False
        End Try

        pDB = Nothing

        ' The temporary file is deleted whenever it exists. Only after a successful compact is it
        ' first copied over TargetMDB; after a failure the original file is left as it was.
        If System.IO.File.Exists(comp_TMP) Then
            If pIsRet Then System.IO.File.Copy(comp_TMP, TargetMDB, True)
            System.IO.File.Delete(comp_TMP)
        End If

        Return pIsRet
    End Function

    ''' <summary>
    ''' Walks the OLE DB root enumerator, whose first column is the provider name. It returns 12 or
    ''' 14 for the first ACE provider found in enumeration order, and 4 when neither is registered,
    ''' meaning the Jet 4.0 provider.
    ''' </summary>
    Function IsExistOleDbProvider() As Integer

        Dim rRoot As OleDbDataReader
        Dim strResult As String

        rRoot = OleDb.OleDbEnumerator.GetRootEnumerator()
        Try
            Do While rRoot.Read()
                ' Use the Name property to retrieve the name of the OLE DB provider.
                strResult = rRoot.GetString(0)
                If strResult = "Microsoft.ACE.OLEDB.12.0" Then
                    Return 12
                ElseIf strResult = "Microsoft.ACE.OLEDB.14.0" Then
                    Return 14
                End If
            Loop
        Finally
            If Not rRoot Is Nothing Then
                ' The Finally block disposes the reader even when a Return inside the loop leaves
                ' it early.
                CType(rRoot, IDisposable).Dispose()
            End If
        End Try
        Return 4
    End Function

    ''' <summary>
    ''' Opens the file exclusively with the password in the connection string and runs an ALTER
    ''' Database Password statement. Failures of the statement are shown in a message box, logged,
    ''' and reported as False. A failure to open is not caught here and is thrown to the caller.
    ''' </summary>
    Public Function SetPasswordToMDB(ByVal p_MdbFile As String) As Boolean

        Dim l_Conn As Object
        Dim l_sql As String
        Dim l_cmd As Object = Nothing
        Dim pIsRet As Boolean
        pIsRet = True

        ' Mode=Share Exclusive is requested because changing a Jet database password needs the
        ' file opened exclusively.
        l_Conn = openDatabaseOLEDB("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & p_MdbFile & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Mode=Share Exclusive;")
        Try
            l_sql = "ALTER Database Password YOUR_DB_PASSWORD NULL "
            setCommandObjOLEDB(l_cmd, l_Conn, l_sql)
            l_cmd.ExecuteNonQuery()
        Catch ex As Exception
            glbMSG = "System error on SetPasswordToMDB() : "
            Call gclsMessageBox.Show(glbMSG & vbCrLf & ex.Message, glbAPPTITLE, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                            CType(-1, MessageBoxDefaultButton))
            WriteTraceLog(New StackFrame(1).GetMethod.Name & " -> " & glbMSG, ex)
            pIsRet = False
        End Try

        ' Runs after either outcome, so the exclusive lock is released even when the ALTER fails.
        closeDatabaseOLEDB(l_Conn)
        subDispose(l_cmd)

        Return pIsRet

    End Function

    ''' <summary>
    ''' Needs an OleDbConnection. The fourth restriction, TABLE, limits the schema rows to ordinary
    ''' tables, so views and system tables never match; the name test ignores case.
    ''' </summary>
    Public Function isExistsTableMDB(ByVal p_Conn As Object, ByVal p_TableName As String) As Boolean
        Dim p_dt As DataTable = Nothing
        isExistsTableMDB = False

        p_dt = p_Conn.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})

        For l_cnt As Int16 = 0 To p_dt.Rows.Count - 1
            If p_dt.Rows(l_cnt).Item("TABLE_NAME").ToString().ToUpper() = p_TableName.ToUpper Then
                isExistsTableMDB = True
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Empties p_TblNam in the Access target, then copies every remaining row of the open source
    ''' reader p_in_dr into it with one parameterised INSERT per row. p_out_cmd must already hold an
    ''' open OleDb connection, because every setCommandObjOLEDB call here passes Nothing and keeps
    ''' the existing one.
    ''' </summary>
    Public Sub insertDataMDB(ByVal p_TblNam As String, ByRef p_in_dr As Object, ByRef p_out_cmd As Object)
        Dim l_InsCmd As String = "INSERT INTO " & p_TblNam & " ("
        Dim l_sql As String = ""
        Dim l_FldCnt As Int16 = 0
        Dim l_FldNam As String = ""
        Dim l_FldTyp As String = ""
        Dim l_ColCnt As Int16 = 0

        ' glbDlg.lblCount shows the number of rows copied so far; it starts at 0 and is blanked
        ' when the copy ends.
        glbDlg.lblCount.Text = 0
        glbDlg.lblCount.Refresh()

        ' The DELETE runs before any row is read, so the target table is emptied even if the
        ' source reader turns out to have no rows.
        l_sql = "DELETE FROM " & p_TblNam & ";"
        Call setCommandObjOLEDB(p_out_cmd, Nothing, l_sql)
        p_out_cmd.Parameters.Clear()
        p_out_cmd.ExecuteNonQuery()

        Do While p_in_dr.Read()
            ' l_FldCnt only goes from 0 to 1, so the column list is built once from the first row
            ' and reused for every row after it.
            If l_FldCnt = 0 Then
                l_ColCnt = 0
                For i As Object = 0 To p_in_dr.FieldCount - 1
                    l_FldNam = p_in_dr.GetName(i).ToString
                    ' Skipped columns depend on the table: M_COMPANY leaves out SYSTEM_FLAG1 to 15
                    ' but keeps ID, and every other table leaves out ID, RID, SEATRIAL_ID and
                    ' SHOPTRIAL_ID. The parameter loop below must skip the same set, or the column
                    ' count and the ? count would differ.
                    Select Case p_TblNam
                        Case "M_COMPANY"
                            Select Case l_FldNam.ToUpper
                                Case "SYSTEM_FLAG1", "SYSTEM_FLAG2", "SYSTEM_FLAG3", "SYSTEM_FLAG4", "SYSTEM_FLAG5", _
                                    "SYSTEM_FLAG6", "SYSTEM_FLAG7", "SYSTEM_FLAG8", "SYSTEM_FLAG9", "SYSTEM_FLAG10", _
                                    "SYSTEM_FLAG11", "SYSTEM_FLAG12", "SYSTEM_FLAG13", "SYSTEM_FLAG14", "SYSTEM_FLAG15"
                                    Continue For
                            End Select
                        Case Else
                            Select Case l_FldNam.ToUpper
                                Case "ID", "RID", "SEATRIAL_ID", "SHOPTRIAL_ID"
                                    Continue For
                            End Select
                    End Select

                    If l_ColCnt > 0 Then
                        l_InsCmd = l_InsCmd & ","
                    End If
                    ' UNIT, MIN and CURRENCY, and any name containing # or -, are wrapped in
                    ' square brackets so Access reads them as column names. For example, PART#NO
                    ' is written as [PART#NO].
                    Select Case l_FldNam.ToUpper
                        Case "UNIT", "MIN", "CURRENCY"
                            l_InsCmd = l_InsCmd & "[" & l_FldNam & "]"
                        Case Else
                            If l_FldNam.IndexOf("#") >= 0 Then
                                l_InsCmd = l_InsCmd & "[" & l_FldNam & "]"
                            Else
                                If l_FldNam.IndexOf("-") >= 0 Then
                                    l_InsCmd = l_InsCmd & "[" & l_FldNam & "]"
                                Else
                                    l_InsCmd = l_InsCmd & l_FldNam
                                End If
                            End If
                    End Select
                    l_ColCnt = CShort(l_ColCnt + 1)
                Next
                l_InsCmd = l_InsCmd & ") VALUES ("
                l_FldCnt = CShort(l_FldCnt + 1)
            End If

            l_sql = l_InsCmd
            l_ColCnt = 0
            p_out_cmd.Parameters.Clear()

            ' OleDb matches ? placeholders by position, so parameters are added in column order,
            ' and the @p names are only labels numbered by the columns actually included.
            For l_idx As Int16 = 0 To CShort(p_in_dr.FieldCount - 1)
                l_FldNam = p_in_dr.GetName(l_idx).ToString
                l_FldTyp = p_in_dr.GetFieldType(l_idx).Name
                Select Case p_TblNam
                    Case "M_COMPANY"
                        Select Case l_FldNam.ToUpper
                            Case "SYSTEM_FLAG1", "SYSTEM_FLAG2", "SYSTEM_FLAG3", "SYSTEM_FLAG4", "SYSTEM_FLAG5", _
                                "SYSTEM_FLAG6", "SYSTEM_FLAG7", "SYSTEM_FLAG8", "SYSTEM_FLAG9", "SYSTEM_FLAG10", _
                                "SYSTEM_FLAG11", "SYSTEM_FLAG12", "SYSTEM_FLAG13", "SYSTEM_FLAG14", "SYSTEM_FLAG15"
                                Continue For
                        End Select
                    Case Else
                        Select Case l_FldNam.ToUpper
                            Case "ID", "RID", "SEATRIAL_ID", "SHOPTRIAL_ID"
                                Continue For
                        End Select
                End Select
                If l_ColCnt > 0 Then
                    l_sql = l_sql & ","
                End If

                l_sql = l_sql & "?"
                ' Choice is by the .NET type name the reader reports for the column. String values
                ' are passed through ToString without a DBNull test, while the other types send
                ' DBNull explicitly.
                Select Case l_FldTyp
                    Case "String"
                        p_out_cmd.Parameters.AddWithValue("@p" & l_ColCnt.ToString, p_in_dr.GetValue(l_idx).ToString)
                    Case "DateTime"
                        Dim l_prm As New OleDbParameter("@p" & l_ColCnt.ToString, OleDbType.Date)
                        If IsDBNull(p_in_dr.GetValue(l_idx)) Then
                            l_prm.Value = DBNull.Value
                        Else
                            Dim l_dt As DateTime = CDate(p_in_dr.GetValue(l_idx))
                            ' Drops fractions of a second: 10:15:30.750 has 7,500,000 extra ticks
                            ' past the whole second, so 10:15:30 is stored.
                            l_prm.Value = l_dt.AddTicks(-(l_dt.Ticks Mod TimeSpan.TicksPerSecond))
                        End If
                        p_out_cmd.Parameters.Add(l_prm)
                    Case Else
                        If IsDBNull(p_in_dr.GetValue(l_idx)) Then
                            p_out_cmd.Parameters.AddWithValue("@p" & l_ColCnt.ToString, DBNull.Value)
                        Else
                            p_out_cmd.Parameters.AddWithValue("@p" & l_ColCnt.ToString, p_in_dr.GetValue(l_idx))
                        End If

                End Select

                l_ColCnt = CShort(l_ColCnt + 1)
            Next
            l_sql = l_sql & ");"
            ' Keeps the command's connection and only swaps in this row's SQL text; the parameters
            ' added above stay attached.
            setCommandObjOLEDB(p_out_cmd, Nothing, l_sql)
            Try
                p_out_cmd.ExecuteNonQuery()
            Catch ex As Exception

                ' A row that fails is written to the console and thrown again, so the copy stops
                ' there instead of finishing without that row.
                Console.WriteLine("insertDataMDB " & ex.Message & " " & l_sql)
                Throw
            End Try

            ' Adding 1 to the label text works numerically through late binding, so "0" becomes 1,
            ' then 2, and so on.
            glbDlg.lblCount.Text += 1
            glbDlg.lblCount.Refresh()
        Loop
        glbDlg.lblCount.Text = ""
        glbDlg.lblCount.Refresh()
    End Sub

    ''' <summary>
    ''' Counts the company's M_SHIP rows that have any of SYSTEM_FLAG1 to 10 set other than the
    ''' current system's flag. Returns True when at least one row matches, and False when the count
    ''' is zero or no command was supplied.
    ''' </summary>
    Public Function checkSYSTEM_USE(ByRef p_syscmd As Object, ByVal p_dbtype As Short, ByVal p_currSystem As Short) As Boolean
        Dim l_sql As String
        Dim l_cnt As Short = 0

        If p_syscmd Is Nothing Then
            checkSYSTEM_USE = False
        Else
            l_sql = "SELECT Count(*) FROM M_SHIP WHERE " & _
            "Company_ID=" & glbCompanyID & " AND " & _
            "("
            ' With p_currSystem = 3 the condition becomes FLAG1, FLAG2 and FLAG4 to FLAG10 joined
            ' by Or, nine tests in all; a value outside 1 to 10 leaves all ten in.
            For i As Int16 = 1 To 10
                If i <> p_currSystem Then
                    If l_cnt > 0 Then
                        l_sql = l_sql & " Or "
                    End If
                    l_sql = l_sql & " SYSTEM_FLAG" & i.ToString & "=TRUE "
                    l_cnt = CShort(l_cnt + 1)
                End If
            Next
            l_sql = l_sql & ");"

            ' p_dbtype only chooses which helper sets the text; setCommandObj itself still
            ' branches on glbDBTYPE.
            If p_dbtype = DatabaseType.ACCESS Then
                Call setCommandObjOLEDB(p_syscmd, Nothing, l_sql)
            Else
                Call setCommandObj(p_syscmd, Nothing, l_sql)
            End If

            If p_syscmd.ExecuteScalar <= 0 Then
                checkSYSTEM_USE = False
            Else
                checkSYSTEM_USE = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Deletes the company's M_SHIP rows whose SYSTEM_FLAG1 to 10 are all false, so only ships that
    ''' no system still uses are removed. A Nothing command makes this a no-op.
    ''' </summary>
    Public Sub deleteM_SHIP(ByRef p_syscmd As Object, ByVal p_dbtype As Short)
        Dim l_sql As String

        If p_syscmd Is Nothing Then Exit Sub
        l_sql = "DELETE FROM M_SHIP WHERE " & _
        "Company_ID=" & glbCompanyID & " AND " & _
        "SYSTEM_FLAG1=FALSE AND " & _
        "SYSTEM_FLAG2=FALSE AND " & _
        "SYSTEM_FLAG3=FALSE AND " & _
        "SYSTEM_FLAG4=FALSE AND " & _
        "SYSTEM_FLAG5=FALSE AND " & _
        "SYSTEM_FLAG6=FALSE AND " & _
        "SYSTEM_FLAG7=FALSE AND " & _
        "SYSTEM_FLAG8=FALSE AND " & _
        "SYSTEM_FLAG9=FALSE AND " & _
        "SYSTEM_FLAG10=FALSE;"

        ' As in checkSYSTEM_USE, the passed command's existing connection is kept and only its SQL
        ' text is replaced before it runs.
        If p_dbtype = DatabaseType.ACCESS Then
            Call setCommandObjOLEDB(p_syscmd, Nothing, l_sql)
        Else
            Call setCommandObj(p_syscmd, Nothing, l_sql)
        End If

        p_syscmd.ExecuteNonQuery()
    End Sub

End Module
