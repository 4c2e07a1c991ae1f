' Backs up and restores the SCS ship data between the central databases and Access .mdb files, and
' drives the dialog's progress bars while doing so. backupMySQL_SCS fills a company-level
' ADMAXC_DB.mdb and one SCSC_DB_<SHIP_CODE>.mdb per ship flagged SYSTEM_FLAG6, each made from a
' template copy under glbINIPATH\Temp. On restore, restore_ADMAXC_DB_SCS merges ships, the option
' row and users from a backup's ADMAXC_DB.mdb into the central company tables. restore_SCSC_DB_SCS
' moves the ship files into glbDBPATH and rewrites their IDs in place, while
' restoreMySQL_SCSC_DB_SCS loads the ship files into SCS_DB. Every query is built as text from
' glbCompanyID and row values, with sqlIdentifier quoting column names and sqlNumber formatting
' numbers.
Imports System.IO
Imports System.Globalization

Module ScsBackupUtilities

    ''' <summary>
    ''' Writes the backup for glbCompanyID into Temp files: company tables are read from admax_db
    ''' and ship tables from scs_db. Each query's reader is passed with the Access command and the
    ''' table name to insertDataMDB. Any exception ends the whole backup, and the outer Finally then
    ''' closes the readers and connections that were opened.
    ''' </summary>
    Public Sub backupMySQL_SCS(ByVal p_DEST_PATH As String)

        'コピーテーブル定義
        Dim io_COMPANY_db() As String = {"M_COMPANY", "M_SHIP", "M_OPTION", "M_PERSON", _
                                        "M_CATEGORY_SCS", "SUPPLIER_Master", "PO_Master"}
        ' Eleven tables are copied per ship, each filtered by COMPANY_ID and SHIP_ID. The same
        ' list appears again in both ship restore methods, and all three copies must name the same
        ' tables for a backup to restore completely.
        Dim io_SHIP_db() As String = {"Annual_List", "CSMD_History", "CSMD_List", "DELIV_History", _
                                        "DELIV_List", "ImpExp_History", "ORDER_History", "ORDER_List", _
                                        "PARTS_Master", "M_EQUIPMENT_SCS", "STORES_Master"}

        Dim admaxcStrConn As String
        Dim scscStrConn As String

        ' Database names are passed with a second argument of 1 here, while the .mdb files below
        ' are opened with a full path and 0.
        admaxcStrConn = setStrConn("admax_db", 1)
        scscStrConn = setStrConn("scs_db", 1)

        'プログレスバーの表示
        glbDlg.ProgressBarB.Value = 0
        glbDlg.ProgressBarB.Minimum = 0
        ' The maximum starts at the seven company tables; the count query below adds eleven steps
        ' per flagged ship, so two ships give 7 + 22 = 29 steps, one per table copied.
        glbDlg.ProgressBarB.Maximum = io_COMPANY_db.Length
        glbDlg.ProgressBarB.Visible = True
        glbDlg.ProgressBarB.Refresh()

        Dim admaxcConn As Object = Nothing
        Dim admaxcComm As Object = Nothing
        Dim admaxcdr As Object = Nothing
        Dim scscConn As Object = Nothing
        Dim scscComm As Object = Nothing
        Dim scscdr As Object = Nothing
        Dim acsConn As Object = Nothing
        Dim acsComm As Object = Nothing

        admaxcConn = openDatabase(admaxcStrConn)
        setCommandObj(admaxcComm, admaxcConn, "")
        Try

        'SYSTEM_FLAG6=TRUEの船の数を取得する
        Dim cntstrSQL As String = "SELECT Count(*) FROM M_SHIP WHERE COMPANY_ID=" & glbCompanyID & " AND SYSTEM_FLAG6=TRUE;"
        setCommandObj(admaxcComm, Nothing, cntstrSQL)
        ' Count(*) comes back through ExecuteScalar and is narrowed to Short; with zero flagged
        ' ships the bar keeps only the company steps and the ship loop below reads no rows.
        Dim intCnt As Short = admaxcComm.ExecuteScalar
        If intCnt > 0 Then
            'SHIP_IDの数だけループする
            glbDlg.ProgressBarB.Maximum += (io_SHIP_db.Length * intCnt)
        End If

        'ADMAXC_DB.mdbコピー
        File.Copy(glbAPPPATH & "\Template\ADMAXC_DB.mdb", glbINIPATH & "\Temp\ADMAXC_DB.mdb", True)
        ' The template overwrites any Temp file left from an earlier run, because overwrite is
        ' True. Each backup therefore starts from the template, and AlterTableADMAXCDB is applied
        ' to the copy before it is opened.
        AlterTableADMAXCDB(glbINIPATH & "\Temp\ADMAXC_DB.mdb")

        'MSAccessファイル(ADMAXC_DB.mdb)オープン
        acsConn = openDatabaseOLEDB(setStrConn(glbINIPATH & "\Temp\ADMAXC_DB.mdb", 0))
        setCommandObjOLEDB(acsComm, acsConn, "")

        ' Every company table is read only for glbCompanyID. M_SHIP keeps only flagged ships and
        ' M_OPTION only SYSTEM_NO 6, the same rows restore_ADMAXC_DB_SCS reads back. For M_OPTION
        ' and company 3 the text is SELECT * FROM M_OPTION WHERE COMPANY_ID=3 AND SYSTEM_NO=6;
        For inCnt As Short = 0 To io_COMPANY_db.Length - 1
            'M_COMPANY, M_SHIPの抽出
            cntstrSQL = "SELECT * FROM " & io_COMPANY_db(inCnt) & " "
            cntstrSQL &= "WHERE COMPANY_ID=" & glbCompanyID
            Select Case io_COMPANY_db(inCnt)
                Case "M_SHIP"
                    cntstrSQL &= " AND SYSTEM_FLAG6=TRUE;"
                Case "M_OPTION"
                    cntstrSQL &= " AND SYSTEM_NO=6;"
                Case Else
                    cntstrSQL &= ";"
            End Select
            setCommandObj(admaxcComm, Nothing, cntstrSQL)
            Try
                admaxcdr = setDataReader(admaxcComm)
                insertDataMDB(io_COMPANY_db(inCnt), admaxcdr, acsComm)

            Catch ex As Exception
                ' A failed table is logged and thrown again, so the backup stops instead of
                ' finishing without that table.
                WriteTraceLog("mdlfuncSCS -> backupMySQL_SCS() " & ex.ToString, Nothing)
                Throw
            Finally
                ' The reader is closed after each table, whether or not the copy worked, before
                ' admaxcComm is given the next query on the same connection.
                closeDataReader(admaxcdr)
            End Try
            glbDlg.ProgressBarB.Value += 1
        Next
        'MSAccessファイル(ADMAXC_DB.mdb)クローズ
        closeDatabaseOLEDB(acsConn)

        'SUBDBコピー
        scscConn = openDatabase(scscStrConn)
        setCommandObj(scscComm, scscConn, "")

        'SCS
        cntstrSQL = "SELECT * FROM M_SHIP WHERE COMPANY_ID=" & glbCompanyID & " AND SYSTEM_FLAG6=TRUE;"
        setCommandObj(admaxcComm, Nothing, cntstrSQL)
        admaxcdr = setDataReader(admaxcComm)

        ' One Access file is made per flagged ship and named from SHIP_CODE, again overwriting any
        ' earlier file of that name. Its Access connection is closed at the end of each pass,
        ' before the next ship's file is opened.
        Do While admaxcdr.Read
            'SCSC_DB_XXX.mdbコピー
            File.Copy(glbAPPPATH & "\Template\SCSC_DB_xxx.mdb", glbINIPATH & "\Temp\SCSC_DB_" & admaxcdr.Item("SHIP_CODE") & ".mdb", True)
            AlterTableSPICSCDB(glbINIPATH & "\Temp\SCSC_DB_" & admaxcdr.Item("SHIP_CODE") & ".mdb")

            'MSAccessファイル(xxx.mdb)オープン
            acsConn = openDatabaseOLEDB(setStrConn(glbINIPATH & "\Temp\SCSC_DB_" & admaxcdr.Item("SHIP_CODE") & ".mdb", 0))
            setCommandObjOLEDB(acsComm, acsConn, "")

            For iInCnt As Short = 0 To io_SHIP_db.Length - 1
                'SHIP_ID単位毎
                cntstrSQL = "SELECT * FROM " & io_SHIP_db(iInCnt) & " "
                ' For company 3 and ship 12 this gives SELECT * FROM ORDER_List WHERE COMPANY_ID=3
                ' AND SHIP_ID=12; the SHIP_ID comes from the current row of the open ship reader.
                cntstrSQL &= "" & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & admaxcdr.Item("SHIP_ID") & ";"
                setCommandObj(scscComm, Nothing, cntstrSQL)
                Try
                    scscdr = setDataReader(scscComm)
                    insertDataMDB(io_SHIP_db(iInCnt), scscdr, acsComm)
                    Console.WriteLine("backupMySQL_SCS-2 " & io_SHIP_db(iInCnt))
                Catch ex As Exception
                    ' Errors here go to the console and then to the caller.
                    Console.WriteLine("backupMySQL_SCS-2 " & ex.Message)
                    Throw
                Finally
                    closeDataReader(scscdr)
                End Try
                glbDlg.ProgressBarB.Value += 1
            Next

            'MSAccessファイル(xxx.mdb)クローズ
            closeDatabaseOLEDB(acsConn)
        Loop
        Finally
        ' After the loop, or after an exception inside it, admaxcdr still holds the ship reader
        ' and acsConn the last Access file opened, so both are checked for Nothing and handed to
        ' their close helpers.
        If (admaxcdr IsNot Nothing) Then closeDataReader(admaxcdr)
        If (acsConn IsNot Nothing) Then closeDatabaseOLEDB(acsConn)

        'adMAX(scsC)クローズ
        If (scscConn IsNot Nothing) Then closeDatabase(scscConn)
        'adMAX(scs)クローズ
        closeDatabase(admaxcConn)
        End Try

    End Sub

    ''' <summary>
    ''' Merges the company-level backup file into the central tables. inDB is joined directly to
    ''' "ADMAXC_DB.mdb", so it needs a trailing path separator. All writes share one transaction: on
    ''' success it commits and returns True; on any exception it rolls back, logs, shows a warning
    ''' and returns False.
    ''' </summary>
    Public Function restore_ADMAXC_DB_SCS(ByVal inDB As String) As Boolean

        Dim bRet As Boolean = False

        'MySQL
        Dim mysqlConn As Object ' MySQL接続オブジェクト
        Dim mysqlComm As Object ' MySQLコマンドオブジェクト
        Dim mysqldr As Object

        'MSAccess
        Dim acsConn As Object ' MSAccess接続オブジェクト
        Dim acsComm01 As Object
        Dim acsComm02 As Object
        Dim acsdr As Object

        Dim admaxcStrConn As String
        Dim strSQL As String

        Dim transComm As Object = Nothing

        admaxcStrConn = setStrConn(inDB & "ADMAXC_DB.mdb", 0)


        acsConn = openDatabaseOLEDB(admaxcStrConn)
        setCommandObjOLEDB(acsComm01, acsConn, "")
        setCommandObjOLEDB(acsComm02, acsConn, "")

        ' glbDBTYPE selects the target: 0 opens ADMAXC_DB.mdb under glbDBPATH, and any other value
        ' opens the ADMAX_DB server database. The same value steers escaping, identifier quoting
        ' and the form of date literals below.
        If (glbDBTYPE = 0) Then
            admaxcStrConn = setStrConn(glbDBPATH & "ADMAXC_DB.mdb", 0)
        Else
            admaxcStrConn = setStrConn("ADMAX_DB", 1)
        End If
        mysqlConn = openDatabase(admaxcStrConn)
        setCommandObj(mysqlComm, mysqlConn, "")

        'トランザクション開始
        transComm = setTransaction(mysqlConn, mysqlComm)

        '台帳用船舶DBコピー(ADMAXC_DB)
        glbDlg.ProgressBarR.Value = 0
        glbDlg.ProgressBarR.Minimum = 0
        ' There are six steps: ships, options and users, plus three steps for the remaining table
        ' names. Those three only advance the bar, and this method writes nothing to those tables.
        glbDlg.ProgressBarR.Maximum = 6
        Try
            'M_COMPANY,M_SHIPは
            '削除済なので無視する
            '船舶DB追加
            strSQL = "SELECT * FROM M_SHIP ORDER BY SHIP_NAME;"
            setCommandObjOLEDB(acsComm01, Nothing, strSQL)
            acsdr = setDataReaderOLEDB(acsComm01)
            Do While acsdr.Read
                'SHIP_CODEが在る場合は更新、無い場合は追加
                strSQL = "SELECT Count(*) FROM M_SHIP WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_CODE='" & chkEscapeString(acsdr.Item("SHIP_CODE").ToString, glbDBTYPE) & "';"
                setCommandObj(mysqlComm, Nothing, strSQL)
                ' A code not yet present is inserted with every backup column except COMPANY_ID
                ' and SHIP_ID. COMPANY_ID is set to glbCompanyID and SHIP_ID is left out of both
                ' lists. A code already present only gets SYSTEM_FLAG6 set, and its other columns
                ' keep their central values.
                If mysqlComm.ExecuteScalar <= 0 Then
                    '追加
                    strSQL = "INSERT INTO M_SHIP (COMPANY_ID"
                    'SHIP_ID,COMPANY_ID以降をスキップ
                    For i As Short = 0 To acsdr.FieldCount - 1
                        Select Case acsdr.GetName(i).ToString.ToUpper
                            Case "COMPANY_ID", "SHIP_ID"
                            Case Else
                                strSQL &= ","
                                strSQL &= sqlIdentifier(acsdr.GetName(i), glbDBTYPE)
                        End Select
                    Next
                    ' With columns COMPANY_ID, SHIP_ID, SHIP_CODE and SHIP_NAME on a server
                    ' target, this builds INSERT INTO M_SHIP (COMPANY_ID,`SHIP_CODE`,`SHIP_NAME`)
                    ' VALUES (5,'A1', 'Ship'); The comma written after the company ID is why cnt
                    ' suppresses the separator only before the first copied value.
                    strSQL &= ") VALUES ("
                    'COMPANY_ID,SHIP_ID
                    strSQL &= "" & glbCompanyID.ToString & ","

                    'SHIP_ID,COMPANY_ID以降をスキップ
                    Dim cnt As Short = 0
                    For i As Short = 0 To acsdr.FieldCount - 1
                        Select Case acsdr.GetName(i).ToString.ToUpper
                            Case "COMPANY_ID", "SHIP_ID"
                            Case Else
                                If (cnt > 0) Then strSQL &= ", "
                                ' Each value is formatted by the reader's field type. Strings are
                                ' escaped and quoted, and a DBNull string becomes '' because
                                ' DBNull.ToString is empty. Dates become NULL, a # literal for
                                ' Access or a quoted literal otherwise. Anything else goes through
                                ' sqlNumber, which turns DBNull into 0.
                                Select Case acsdr.GetFieldType(i).Name
                                    Case "String"
                                        Dim str As String
                                        str = chkEscapeString(acsdr.GetValue(i).ToString, glbDBTYPE)
                                        strSQL &= "'" & str & "'"
                                    Case "DateTime"
                                        If IsDBNull(acsdr.GetValue(i)) Then
                                            strSQL &= "NULL"
                                        ElseIf glbDBTYPE = 0 Then
                                            strSQL &= "#" & Format$(acsdr.GetValue(i), "yyyy/MM/dd HH:mm:ss") & "#"
                                        Else
                                            strSQL &= "'" & Format$(acsdr.GetValue(i), "yyyy/MM/dd HH:mm:ss") & "'"
                                        End If
                                    Case Else
                                        strSQL &= sqlNumber(acsdr.GetValue(i))
                                End Select
                                cnt += 1
                        End Select
                    Next
                    strSQL &= ");"
                Else
                    strSQL = "UPDATE M_SHIP SET SYSTEM_FLAG6=True WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_CODE='" & chkEscapeString(acsdr.Item("SHIP_CODE").ToString, glbDBTYPE) & "';"
                End If
                setCommandObj(mysqlComm, Nothing, strSQL)
                mysqlComm.ExecuteNonQuery()
            Loop
            closeDataReaderOLEDB(acsdr)
            glbDlg.ProgressBarR.Value += 1

            'M_OPTION
            strSQL = "DELETE FROM M_OPTION WHERE COMPANY_ID=" & glbCompanyID & " AND SYSTEM_NO=6;"
            setCommandObj(mysqlComm, Nothing, strSQL)
            mysqlComm.ExecuteNonQuery()

            strSQL = "SELECT * FROM M_OPTION WHERE SYSTEM_NO=6;"
            setCommandObjOLEDB(acsComm01, Nothing, strSQL)
            acsdr = setDataReaderOLEDB(acsComm01)
            If acsdr.Read Then
                ' The column list names COMPANY_ID, SYSTEM_NO and 35 option columns: 20 flags,
                ' then five each of data, strings and control values. Each loop leaves a trailing
                ' comma, and the Substring call removes it before VALUES is appended. The value
                ' loops follow the same order, so the two lists line up.
                strSQL = "INSERT INTO M_OPTION (COMPANY_ID, SYSTEM_NO, "
                For ii As Integer = 1 To 20
                    strSQL &= "OPTION_FLAG" & CStr(ii) & ","
                Next
                For ii As Integer = 1 To 5
                    strSQL &= "OPTION_DATA" & CStr(ii) & ","
                Next
                For ii As Integer = 1 To 5
                    strSQL &= "OPTION_STR" & CStr(ii) & ","
                Next
                For ii As Integer = 1 To 5
                    strSQL &= "CONTROL_VAL" & CStr(ii) & ","
                Next
                strSQL = strSQL.Substring(0, strSQL.Length - 1) & ") VALUES ("
                strSQL &= glbCompanyID & ","
                strSQL &= "6,"
                For ii As Integer = 1 To 20
                    strSQL &= sqlNumber(acsdr.Item("OPTION_FLAG" & CStr(ii))) & ","
                Next
                For ii As Integer = 1 To 5
                    strSQL &= sqlNumber(acsdr.Item("OPTION_DATA" & CStr(ii))) & ","
                Next
                For ii As Integer = 1 To 5
                    ' Null text options are stored as '' rather than NULL, while the numeric
                    ' options above fall back to sqlNumber's 0.
                    strSQL &= IIf(IsDBNull(acsdr.Item("OPTION_STR" & CStr(ii))), "''", "'" & chkEscapeString(acsdr.Item("OPTION_STR" & CStr(ii)).ToString, glbDBTYPE) & "'") & ","
                Next
                For ii As Integer = 1 To 5
                    strSQL &= IIf(IsDBNull(acsdr.Item("CONTROL_VAL" & CStr(ii))), "''", "'" & chkEscapeString(acsdr.Item("CONTROL_VAL" & CStr(ii)).ToString, glbDBTYPE) & "'") & ","
                Next
                strSQL = strSQL.Substring(0, strSQL.Length - 1) & ");"
                setCommandObj(mysqlComm, Nothing, strSQL)
                mysqlComm.ExecuteNonQuery()
            End If
            closeDataReaderOLEDB(acsdr)
            glbDlg.ProgressBarR.Value += 1

            'ユーザー
            '  管理No6が未使用の場合は、削除する
            If checkSYSTEM_USE(mysqlComm, glbDBTYPE, 6) = False Then
                strSQL = "DELETE FROM M_PERSON WHERE COMPANY_ID=" & glbCompanyID & ";"
                setCommandObj(mysqlComm, Nothing, strSQL)
                mysqlComm.ExecuteNonQuery()

                strSQL = "SELECT * FROM M_PERSON ORDER BY PERSON_ID"
                setCommandObjOLEDB(acsComm01, Nothing, strSQL)
                acsdr = setDataReaderOLEDB(acsComm01)
                Do While acsdr.Read
                    ' Unlike ships, PERSON_ID is taken from the backup, so restored users keep
                    ' their backup IDs under the current company.
                    strSQL = "INSERT INTO M_PERSON (COMPANY_ID, PERSON_ID, USER_NAME, USER_PASSWORD, USER_RANK, USER_RIGHT) "
                    strSQL &= "VALUES (" & glbCompanyID.ToString & ", "
                    strSQL &= sqlNumber(acsdr.Item("PERSON_ID")) & ", "
                    strSQL &= "'" & chkEscapeString(acsdr.Item("USER_NAME").ToString, glbDBTYPE) & "', "
                    strSQL &= "'" & chkEscapeString(acsdr.Item("USER_PASSWORD").ToString, glbDBTYPE) & "', "
                    strSQL &= "'" & chkEscapeString(acsdr.Item("USER_RANK").ToString, glbDBTYPE) & "', "
                    strSQL &= sqlNumber(acsdr.Item("USER_RIGHT")) & ");"
                    setCommandObj(mysqlComm, Nothing, strSQL)
                    mysqlComm.ExecuteNonQuery()
                Loop
                closeDataReaderOLEDB(acsdr)
            End If
            glbDlg.ProgressBarR.Value += 1

            ' These three increments bring the bar to its maximum of 6 without any query.
            glbDlg.ProgressBarR.Value += 1 'PO_Master
            glbDlg.ProgressBarR.Value += 1 'M_CATEGORY
            glbDlg.ProgressBarR.Value += 1 'SUPPLIER_Master

            ' The commit is reached only after every step above has succeeded. Any exception skips
            ' it, and the Catch rolls back the ship, option and user changes together.
            transComm.Commit()
            bRet = True
            'MySQL登録成功 ------------------------------------------------
        Catch ex As Exception
            transComm.RollBack()
            bRet = False
            WriteTraceLog("mdlfuncSCS -> restore_ADMAXC_DB_SCS() " & ex.ToString, Nothing)
            glbMSG = "SYSTEM Error !! " & vbCrLf & ex.Message
            gclsMessageBox.Show(glbMSG, glbAPPTITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
        Finally
            ' This runs on success and on failure: the row label is cleared, the reader is closed
            ' if set, and both commands and both connections are released.
            glbDlg.lblCountR.Text = ""
            glbDlg.lblCountR.Refresh()
            If (acsdr IsNot Nothing) Then
                closeDataReaderOLEDB(acsdr)
            End If
            If (mysqldr IsNot Nothing) Then
                closeDataReaderOLEDB(mysqldr)
            End If
            subDispose(acsComm02)
            subDispose(acsComm01)
            closeDatabaseOLEDB(acsConn)
            subDispose(mysqlComm)
            closeDatabase(mysqlConn)
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Installs the per-ship files from the backup folder inDB into glbDBPATH and adapts them to
    ''' the current company. No Catch is present, so an exception reaches the caller after the
    ''' Finally blocks have closed the files that were open.
    ''' </summary>
    Public Sub restore_SCSC_DB_SCS(ByVal inDB As String)

        Dim dir As New System.IO.DirectoryInfo(inDB)

        '台帳用船舶DBコピー(船舶別)
        subDeleteFile(glbDBPATH, "SCSC_DB*.mdb")

        glbDlg.ProgressBarR.Value = 0
        glbDlg.ProgressBarR.Minimum = 0
        ' The maximum counts every .mdb, ADMAXC_DB.mdb included, and the loop advances once per
        ' file whether moved or not. With four files it takes four steps and ends full.
        glbDlg.ProgressBarR.Maximum = dir.GetFiles("*.mdb").Count

        ' Old SCSC_DB files in glbDBPATH were deleted just above, so moving the backup's ship
        ' files does not hit an existing destination, which File.Move would reject with an
        ' exception.
        For Each fi As System.IO.FileInfo In dir.GetFiles("*.mdb")
            ' The file name is appended directly to glbDBPATH, so that path must end with a
            ' separator.
            If fi.Name <> "ADMAXC_DB.mdb" Then System.IO.File.Move(fi.FullName, glbDBPATH & fi.Name)
            glbDlg.ProgressBarR.Value += 1
        Next

        Dim io_SHIP_db() As String = {"Annual_List", "CSMD_History", "CSMD_List", "DELIV_History", _
                                        "DELIV_List", "ImpExp_History", "ORDER_History", "ORDER_List", _
                                        "PARTS_Master", "M_EQUIPMENT_SCS", "STORES_Master"}

        Dim strSQL As String = ""

        Dim acsConn_mst As Object = Nothing
        Dim acsComm_mst As Object = Nothing
        Dim acsdr_mst As Object = Nothing

        Dim acsConn As Object = Nothing
        Dim acsComm As Object = Nothing

        acsConn_mst = openDatabaseOLEDB(setStrConn(glbDBPATH & "ADMAXC_DB.mdb", 0))
        setCommandObjOLEDB(acsComm_mst, acsConn_mst, "")
        Try

        'SYSTEM_FLAG6=TRUEの船舶を取得する
        strSQL = "SELECT * FROM M_SHIP "
        strSQL &= "WHERE Company_ID=" & glbCompanyID & " AND SYSTEM_FLAG6=TRUE "
        strSQL &= "ORDER BY SHIP_CODE;"

        setCommandObjOLEDB(acsComm_mst, Nothing, strSQL)
        ' The flagged ships are filled into a table and then walked by index, so acsComm_mst can
        ' be reused for the flag updates inside the loop.
        setDataAdapterOLEDB(acsComm_mst, acsdr_mst)
        For k As Short = 0 To acsdr_mst.Rows.Count - 1
            ' A flagged ship whose file was not in the backup has its flag cleared, matched by
            ' SHIP_ID, and is then skipped.
            If Not IO.File.Exists(glbDBPATH & "SCSC_DB_" & acsdr_mst.Rows(k).Item("SHIP_CODE") & ".mdb") Then
                strSQL = "UPDATE M_SHIP SET SYSTEM_FLAG6=FALSE "
                strSQL &= "WHERE Company_ID=" & glbCompanyID & " AND SHIP_ID=" & acsdr_mst.Rows(k).Item("SHIP_ID") & ";"

                setCommandObjOLEDB(acsComm_mst, Nothing, strSQL)
                acsComm_mst.ExecuteNonQuery()

                Continue For
            End If

            acsConn = openDatabaseOLEDB(setStrConn(glbDBPATH & "SCSC_DB_" & acsdr_mst.Rows(k).Item("SHIP_CODE") & ".mdb", 0))
            setCommandObjOLEDB(acsComm, acsConn, "")
            Try

            For inCnt As Short = 0 To io_SHIP_db.Count - 1
                ' There is no WHERE clause, so every row in the ship's file gets the current
                ' company and this ship's SHIP_ID, whatever IDs the file held before. Company 3
                ' and ship 12 give UPDATE PARTS_Master SET Company_ID=3, SHIP_ID=12;
                strSQL = "UPDATE " & io_SHIP_db(inCnt) & " SET Company_ID=" & glbCompanyID & ", SHIP_ID=" & acsdr_mst.Rows(k).Item("SHIP_ID") & ";"
                setCommandObjOLEDB(acsComm, Nothing, strSQL)
                acsComm.ExecuteNonQuery()
            Next

            Finally
            ' Each ship file is released before the next one is opened, also when one of its
            ' updates throws.
            subDispose(acsComm)
            closeDatabaseOLEDB(acsConn)
            End Try
        Next
        deleteM_SHIP(acsComm_mst, 0)
        Finally
        subDispose(acsComm_mst)
        closeDatabaseOLEDB(acsConn_mst)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the ship files in folder inDB into the SCS_DB tables for each ship flagged in
    ''' ADMAX_DB. Deletes and inserts on SCS_DB share one transaction, while flag updates go through
    ''' the ADMAX_DB connection outside it and so survive a rollback. Returns True only when the
    ''' commit and the following deleteM_SHIP both succeed; otherwise the error is logged and shown,
    ''' and False is returned.
    ''' </summary>
    Public Function restoreMySQL_SCSC_DB_SCS(ByVal inDB As String) As Boolean

        Dim io_SHIP_db() As String = {"Annual_List", "CSMD_History", "CSMD_List", "DELIV_History", _
                                        "DELIV_List", "ImpExp_History", "ORDER_History", "ORDER_List", _
                                        "PARTS_Master", "M_EQUIPMENT_SCS", "STORES_Master"}

        'adMAX(scs)読込
        'MySQL
        Dim mysqlConn_admaxc As Object = Nothing
        Dim mysqlComm_admaxc As Object = Nothing
        Dim mysqldr_admaxc As Object = Nothing

        'MySQL
        Dim mysqlConn_scs As Object = Nothing
        Dim mysqlComm_scs As Object = Nothing

        'MSAccess
        Dim acsConn As Object = Nothing
        Dim acsComm As Object = Nothing
        Dim acsdr As Object = Nothing

        Dim strSQL As String = ""
        Dim strVal As String = ""
        Dim bRet As Boolean = False
        Dim committed As Boolean = False

        'トランザクション開始
        Dim transComm As Object = Nothing

        'データベース接続
        mysqlConn_admaxc = openDatabase(setStrConn("ADMAX_DB", 1))
        setCommandObj(mysqlComm_admaxc, mysqlConn_admaxc, "")
        mysqlConn_scs = openDatabase(setStrConn("SCS_DB", 1))
        setCommandObj(mysqlComm_scs, mysqlConn_scs, "")

        'トランザクション開始
        transComm = setTransaction(mysqlConn_scs, mysqlComm_scs)

        'MySQL(adMAX(scs))の書込開始
        glbDlg.ProgressBarR.Value = 0
        glbDlg.ProgressBarR.Minimum = 0
        glbDlg.ProgressBarR.Maximum = io_SHIP_db.Length
        Try

            'SYSTEM_FLAG6=TRUEの船をキーにする
            strSQL = "SELECT * FROM M_SHIP "
            strSQL &= "WHERE Company_ID=" & glbCompanyID & " AND SYSTEM_FLAG6=TRUE "
            strSQL &= "ORDER BY SHIP_CODE;"
            setCommandObj(mysqlComm_admaxc, Nothing, strSQL)
            setDataAdapter(mysqlComm_admaxc, mysqldr_admaxc)
            Dim inCnt As Short

            ' Once the ship count is known, the first maximum is replaced by eleven steps per
            ' flagged ship, so three ships give 33.
            glbDlg.ProgressBarR.Maximum = io_SHIP_db.Length * mysqldr_admaxc.Rows.Count

            'SHIP_IDをキーにMSAccess(xxx.mdb)をオープン
            For inCntSHIP As Short = 0 To mysqldr_admaxc.Rows.Count - 1
                ' The ship's current rows are deleted from all eleven tables before its file is
                ' checked. A ship without a file therefore ends with no rows in those tables after
                ' the commit, and with its flag cleared.
                For inCnt = 0 To io_SHIP_db.Length - 1
                    'MySQLデータ削除
                    strSQL = "DELETE FROM " & io_SHIP_db(inCnt) & " "
                    strSQL &= "WHERE Company_ID=" & glbCompanyID & " AND SHIP_ID=" & mysqldr_admaxc.Rows(inCntSHIP).Item("SHIP_ID") & ";"

                    setCommandObj(mysqlComm_scs, Nothing, strSQL)
                    mysqlComm_scs.ExecuteNonQuery()
                Next

                '船舶DBが存在しない
                If Not IO.File.Exists(inDB & "SCSC_DB_" & mysqldr_admaxc.Rows(inCntSHIP).Item("SHIP_CODE") & ".mdb") Then
                    ' This flag update goes through the ADMAX_DB command, outside the SCS_DB
                    ' transaction. A skipped ship adds no progress steps, so the bar stops eleven
                    ' steps short of its maximum for each missing file.
                    strSQL = "UPDATE M_SHIP SET SYSTEM_FLAG6=FALSE "
                    strSQL &= "WHERE Company_ID=" & glbCompanyID & " AND SHIP_ID=" & mysqldr_admaxc.Rows(inCntSHIP).Item("SHIP_ID") & ";"

                    setCommandObj(mysqlComm_admaxc, Nothing, strSQL)
                    mysqlComm_admaxc.ExecuteNonQuery()

                    '船舶DBが存在しない場合
                    Continue For
                End If

                'MySQLテーブルコピーSTART ------------------------------------------------
                '台帳用船舶DBオープン
                acsConn = openDatabaseOLEDB(setStrConn(inDB & "SCSC_DB_" & mysqldr_admaxc.Rows(inCntSHIP).Item("SHIP_CODE") & ".mdb", 0))
                setCommandObjOLEDB(acsComm, acsConn, "")

                'SHIP_IDをキーにMSAccessをオープン
                For inCnt = 0 To io_SHIP_db.Length - 1
                    glbDlg.lblCountR.Text = "0"
                    glbDlg.lblCountR.Refresh()

                    'SHIP_ID単位毎
                    strSQL = "SELECT * FROM " & io_SHIP_db(inCnt) & " "
                    ' Every row in the ship's file is copied; the file holds only that ship's
                    ' rows, and the IDs are set from the central ship row below.
                    strSQL &= ";"
                    setCommandObjOLEDB(acsComm, Nothing, strSQL)
                    acsdr = setDataReaderOLEDB(acsComm)
                    'MSAccessからMySQLへコピー
                    Do While acsdr.Read
                        Dim cnt As Short = 0

                        'insert M_xxxxxxxxの設定
                        strSQL = "INSERT INTO " & io_SHIP_db(inCnt) & " (COMPANY_ID,SHIP_ID"
                        For i As Short = 0 To acsdr.FieldCount - 1
                            Select Case acsdr.GetName(i).ToString.ToUpper
                                Case "COMPANY_ID", "SHIP_ID"
                                ' These key columns are left out of both the column and value
                                ' lists, so their values in the file are not copied. COMPANY_ID
                                ' and SHIP_ID are written from glbCompanyID and the central ship
                                ' row instead.
                                Case "ANNUAL_L_ID", "CSMD_H_ID", "CSMD_L_ID", "DELIV_H_ID", "DELIV_L_ID", "IMPEXP_ID", _
                                    "ORDER_H_ID", "ORDER_L_ID", "PARTS_ID", "STORES_ID", "EUIP_ID"
                                Case Else
                                    strSQL &= ","
                                    strSQL &= sqlIdentifier(acsdr.GetName(i), 1)
                            End Select
                        Next
                        strSQL &= ") VALUES ("
                        'COMPANY_ID,SHIP_ID
                        strSQL &= "" & glbCompanyID.ToString & ","
                        strSQL &= "" & mysqldr_admaxc.Rows(inCntSHIP).Item("SHIP_ID").ToString & ","
                        'SHIP_ID,COMPANY_ID以降をスキップ
                        For i As Short = 0 To acsdr.FieldCount - 1
                            Select Case acsdr.GetName(i).ToString.ToUpper
                                Case "COMPANY_ID", "SHIP_ID"
                                Case "ANNUAL_L_ID", "CSMD_H_ID", "CSMD_L_ID", "DELIV_H_ID", "DELIV_L_ID", "IMPEXP_ID", _
                                    "ORDER_H_ID", "ORDER_L_ID", "PARTS_ID", "STORES_ID", "EUIP_ID"
                                Case Else
                                    If (cnt > 0) Then strSQL &= ", "
                                    ' Values are formatted as in restore_ADMAXC_DB_SCS but always
                                    ' in the server form: dates are quoted, strings are escaped
                                    ' with type 1, and identifiers are quoted with backticks.
                                    Select Case acsdr.GetFieldType(i).Name
                                        Case "String"
                                            strVal = chkEscapeString(acsdr.GetValue(i).ToString, 1)
                                            strSQL &= "'" & strVal & "'"
                                        Case "DateTime"
                                            If IsDBNull(acsdr.GetValue(i)) Then
                                                strSQL &= "NULL"
                                            Else
                                                strSQL &= "'" & Format$(acsdr.GetValue(i), "yyyy/MM/dd HH:mm:ss") & "'"
                                            End If
                                        Case Else
                                            strSQL &= sqlNumber(acsdr.GetValue(i))
                                    End Select
                                    cnt += 1
                            End Select
                        Next
                        strSQL &= ");"

                        setCommandObj(mysqlComm_scs, Nothing, strSQL)
                        mysqlComm_scs.ExecuteNonQuery()
                        ' The label was reset to "0" for this table. Because the label text is a
                        ' String and 1 is a number, + adds them numerically, so the label shows 1,
                        ' 2, 3 as each row is inserted.
                        glbDlg.lblCountR.Text += 1
                        glbDlg.lblCountR.Refresh()
                    Loop
                    closeDataReaderOLEDB(acsdr)

                    glbDlg.lblCountR.Text = ""
                    glbDlg.lblCountR.Refresh()

                    glbDlg.ProgressBarR.Value += 1
                    glbDlg.ProgressBarR.Refresh()
                Next
                subDispose(acsComm)
                closeDatabaseOLEDB(acsConn)
            Next

            '登録成功 ------------------------------------------------
            transComm.Commit()
            ' The flag is set right after Commit, so that a failure while closing SCS_DB or in
            ' deleteM_SHIP makes the Catch skip rolling back a transaction that is already
            ' committed.
            committed = True
            ' SCS_DB is closed before deleteM_SHIP runs on the ADMAX_DB command.
            subDispose(mysqlComm_scs)
            closeDatabase(mysqlConn_scs)

            deleteM_SHIP(mysqlComm_admaxc, 1)

            bRet = True
        Catch ex As Exception
            If Not committed Then transComm.RollBack()
            WriteTraceLog("mdlfuncSCS -> restore_SCSC_DB_SCS() " & ex.ToString, Nothing)
            glbMSG = "SYSTEM Error !! " & vbCrLf & ex.Message
            gclsMessageBox.Show(glbMSG, glbAPPTITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
        Finally
            ' Only connections still set are closed, which covers an exception in the middle of a
            ' ship's file or before the commit.
            If (acsConn IsNot Nothing) Then
                subDispose(acsComm)
                closeDatabaseOLEDB(acsConn)
            End If
            If (mysqlConn_scs IsNot Nothing) Then
                subDispose(mysqlComm_scs)
                closeDatabase(mysqlConn_scs)
            End If
            subDispose(mysqlComm_admaxc)
            closeDatabase(mysqlConn_admaxc)
        End Try

        'データベース切断
        Return bRet
    End Function

    ''' <summary>
    ''' Quotes a column name for the target database: square brackets for dbType 0 and backticks for
    ''' any other value, doubling the closing quote character inside the name. For example A]B
    ''' becomes [A]]B] and ORDER becomes `ORDER`.
    ''' </summary>
    Private Function sqlIdentifier(ByVal name As String, ByVal dbType As Integer) As String
        If dbType = 0 Then
            Return "[" & name.Replace("]", "]]") & "]"
        End If
        Return "`" & name.Replace("`", "``") & "`"
    End Function

    ''' <summary>
    ''' Renders a value as number text that does not depend on the current culture. Nothing and
    ''' DBNull give 0. Strings are parsed as Decimal, allowing a sign, exponent and surrounding
    ''' spaces (" 12.50 " gives 12.50), and non-numeric text throws. Other values use invariant
    ''' conversion, so 1.5 stays 1.5 where the culture writes 1,5, and a Boolean becomes True or
    ''' False.
    ''' </summary>
    Private Function sqlNumber(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return "0"
        If TypeOf value Is String Then
            Return Decimal.Parse(CStr(value), NumberStyles.Float, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
        End If
        Return Convert.ToString(value, CultureInfo.InvariantCulture)
    End Function

End Module
