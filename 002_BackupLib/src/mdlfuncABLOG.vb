' Backs up one company's ship log data from the server databases into Access .mdb files, and
' restores it back. backupMySQL_ABLOG fills a fresh ADMAXC_DB.mdb with master tables, and one
' ABLOGC_DB_<SHIP_CODE>.mdb per ship flagged SYSTEM_FLAG4, all through insertDataMDB.
' restore_ADMAXC_DB_ABLOG merges the master file into the master database.
' restoreMySQL_ABLOGC_DB_ABLOG copies each ship file into the log database under the target ids,
' while restore_ABLOGC_DB_ABLOG moves the ship files into glbDBPATH and rewrites their ids in
' place. The ship restores pick ships by SYSTEM_FLAG4 in M_SHIP, so they see a ship only once its
' master row is restored and flagged.
Imports Ionic.Zip
Imports System.IO
Imports System.Windows.Forms

Module mdlfuncABLOG

    ''' <summary>
    '''  MySQLのシップデータをmdbにバックアップする
    ''' </summary>
    ''' <param name="p_DEST_PATH">mdb出力先パス</param>
    ''' <remarks></remarks>
    Public Sub backupMySQL_ABLOG(ByVal p_DEST_PATH As String, Optional ByVal p_Flag As Byte = 0)
        ' Runs in two phases on one master connection: first every table in CTBL_MASTER goes into
        ' the single ADMAXC_DB.mdb copy, then each flagged ship gets its own template copy holding
        ' its rows of every table in CTBL_SETTING. The progress bar is sized to match both phases,
        ' so it starts at the length of this list: five steps for the five master tables.
        Dim CTBL_MASTER() As String = {"M_COMPANY", "M_SHIP", "M_OPTION", "M_PERSON", "M_ABLOGIMP"}
        ' Each ship adds one progress step per table here. With 22 tables and 3 flagged ships, the
        ' ship phase takes 66 steps. restore_ABLOGC_DB_ABLOG repeats this list to rewrite ids in
        ' the moved files, so a table added here and not there keeps the ids it was backed up
        ' with.
        Dim CTBL_SETTING() As String = {"Ablog_Entry", "ArDep_Log", "Daily_Log", "DailyLog_Remarks", _
                "Master_Data", "Perform_Graph", "PFM_Report_1", "PFM_Report_2", "PFM_Report_3", _
                "PFM_Report_4", "Range_Set", "Sea_Trial", "Sea_Trial_Disp", "Shop_Trial", _
                "Sp_Log", "SpLog_Remarks", "Voyage_List", "Working_Hour", "InputCheckTable", _
                "EMISSION_REPORT_LOG", "EMISSION_REPORT_LIST", "EMISSION_FACTOR"}

        Dim l_strSQL As String

        Dim l_strCONN_ADMAX As String
        Dim l_strCONN_ABLOG As String

        ' Every database object is declared As Object, so calls such as ExecuteScalar, Read and
        ' Item are resolved at run time against whatever the set… and open… helpers place in them.
        Dim l_cmdADMAX As Object = Nothing
        Dim l_cmdABLOG As Object = Nothing
        Dim l_drADMAX As Object = Nothing
        Dim l_cmdSetting As Object = Nothing
        Dim l_objMasterDBCN As Object = Nothing
        Dim l_objAblogDBCN As Object = Nothing
        Dim l_objSettingDBCN As Object = Nothing
        Dim l_drABLOG As Object = Nothing

        ' Holds the count of flagged ships read at the top. It sizes the progress bar only; the
        ' ship loop itself runs on its own reader.
        Dim l_shtMaxShip As Short

        Dim l_shtCnt As Short

        ' The second argument of setStrConn is 1 for the server databases and 0 when it is handed
        ' an .mdb path, as in the calls below.
        l_strCONN_ADMAX = setStrConn("admax_db", 1)
        ' Any p_Flag other than 0 selects ablogIT_db instead of ablog_db.
        ' restoreMySQL_ABLOGC_DB_ABLOG applies the same rule, so a backup and its restore need the
        ' same flag to use the same database.
        l_strCONN_ABLOG = setStrConn(IIf(p_Flag = 0, "ablog_db", "ablogIT_db"), 1)

        '-----------------------------------------------------------------------
        'プログレスバーの設定
        '-----------------------------------------------------------------------
        With glbDlg.ProgressBarB
            ' The bar starts with one step per master table and is widened below once the ship
            ' count is known. Value is reset to 0 before Maximum is changed, so a Value left over
            ' from a longer earlier run is not above the new range.
            .Value = 0
            .Minimum = 0
            .Maximum = CTBL_MASTER.Length
            .Visible = True
            .Refresh()
        End With

        '-----------------------------------------------------------------------
        'ADMAX_DBへ接続
        '-----------------------------------------------------------------------
        l_objMasterDBCN = openDatabase(l_strCONN_ADMAX)
        'コマンドオブジェクト設定
        setCommandObj(l_cmdADMAX, l_objMasterDBCN, "")
        '対象データ数取得(M_SHIP)
        l_strSQL = "SELECT Count(*) FROM M_SHIP WHERE COMPANY_ID=" & glbCompanyID & _
                    " AND SYSTEM_FLAG4=TRUE;"
        'コマンドオブジェクト設定
        setCommandObj(l_cmdADMAX, Nothing, l_strSQL)
        ' The Count(*) scalar is narrowed to Short on assignment. It uses the same company and
        ' SYSTEM_FLAG4 filter as the ship query further down, so the steps reserved here match the
        ' ships that query reads.
        l_shtMaxShip = l_cmdADMAX.ExecuteScalar
        ' With no flagged ships, the bar keeps its five master steps. The ship loop below then
        ' reads no rows and writes no ship files.
        If l_shtMaxShip > 0 Then
            ' Example: 5 master tables plus 22 tables × 3 ships gives a maximum of 71. The master
            ' loop adds 5 and the ship loop adds 66, so the bar ends exactly full.
            glbDlg.ProgressBarB.Maximum += CTBL_SETTING.Length * l_shtMaxShip
        End If

        '-----------------------------------------------------------------------
        'MDBファイルにデータを追加
        '-----------------------------------------------------------------------
        '雛形コピー
        File.Copy(glbAPPPATH & "\Template\ADMAXC_DB.mdb", _
                        glbINIPATH & "\Temp\ADMAXC_DB.mdb", True)
        'DB更新
        AlterTableADMAXCDB(glbINIPATH & "\Temp\ADMAXC_DB.mdb")
        'DBオープン(追加先)
        l_objSettingDBCN = openDatabaseOLEDB(setStrConn(glbINIPATH & "\Temp\ADMAXC_DB.mdb", 0))
        'コマンドオブジェクト設定
        setCommandObjOLEDB(l_cmdSetting, l_objSettingDBCN, "")

        'ADMAX_DB処理---------------------------------------------------------
        '追加
        '全てのマスタテーブルを処理
        For l_shtCnt = 0 To CTBL_MASTER.Length - 1
            ' l_cmdSetting holds the OLE DB command on the Access copy, and insertDataMDB writes
            ' every table through it. M_SHIP is limited to ships flagged with SYSTEM_FLAG4.
            ' M_OPTION is limited to SYSTEM_NO 4. Every other master table takes all rows of the
            ' company.
            l_strSQL = "SELECT * FROM " & CTBL_MASTER(l_shtCnt) & " "
            ' Every master table, M_COMPANY included, is cut down to the current glbCompanyID. The
            ' backup file therefore holds only this company's rows.
            l_strSQL &= "WHERE COMPANY_ID=" & glbCompanyID
            Select Case CTBL_MASTER(l_shtCnt)
                Case "M_SHIP"
                    l_strSQL &= " AND SYSTEM_FLAG4=TRUE;"
                Case "M_OPTION"
                    l_strSQL &= " AND SYSTEM_NO=4;"
                Case Else
                    l_strSQL &= ";"
            End Select
            'コマンドオブジェクト設定
            setCommandObj(l_cmdADMAX, Nothing, l_strSQL)
            ' A table that fails is written to the console and thrown again, so the backup stops
            ' instead of finishing without that table's rows.
            Try
                'データリーダーセット
                l_drADMAX = setDataReader(l_cmdADMAX)
                ' insertDataMDB runs while the ADMAX reader is open on the server connection and
                ' the OLE DB command is open on the copied file. The Finally below closes the
                ' reader whether or not the insert throws, so the next table's reader can be
                ' opened.
                insertDataMDB(CTBL_MASTER(l_shtCnt), l_drADMAX, l_cmdSetting)
            Catch exp As Exception
                Console.WriteLine(exp.Message)
                Throw
            Finally
                'データリーダークローズ
                closeDataReader(l_drADMAX)
            End Try

            ' One step per master table, taken only after its rows are all written.
            glbDlg.ProgressBarB.Value += 1
        Next

        'DB切断
        closeDatabaseOLEDB(l_objSettingDBCN)

        'ABLOG_DB処理-------------------------------------------------------------
        '追加
        'DBオープン(ABLOG_DB)
        l_objAblogDBCN = openDatabase(l_strCONN_ABLOG)
        'コマンドオブジェクト設定
        setCommandObj(l_cmdABLOG, l_objAblogDBCN, "")

        ' Re-reads the flagged ships in full rather than reusing the count, because each row's
        ' SHIP_CODE names the ship file and its SHIP_ID filters the log tables.
        l_strSQL = "SELECT * FROM M_SHIP WHERE COMPANY_ID=" & glbCompanyID & " AND SYSTEM_FLAG4=TRUE;"
        'コマンドオブジェクト設定
        setCommandObj(l_cmdADMAX, Nothing, l_strSQL)
        'データリーダーセット
        l_drADMAX = setDataReader(l_cmdADMAX)

        ' For each ship, the template is copied to Temp under the ship's code, overwriting a file
        ' left by an earlier run, then altered, opened, filled table by table and closed before
        ' the next ship. Example: SHIP_CODE A01 writes Temp\ABLOGC_DB_A01.mdb.
        While l_drADMAX.Read()
            '雛形コピー
            File.Copy(glbAPPPATH & "\Template\ABLOGC_DB_xxx.mdb", _
                            glbINIPATH & "\Temp\ABLOGC_DB_" & l_drADMAX.Item("SHIP_CODE") & ".mdb", True)
            'DB更新
            AlterTableABLOGCDB(glbINIPATH & "\Temp\ABLOGC_DB_" & l_drADMAX.Item("SHIP_CODE") & ".mdb")

            'DBオープン(追加先)
            l_objSettingDBCN = openDatabaseOLEDB(setStrConn(glbINIPATH & "\Temp\ABLOGC_DB_" & l_drADMAX.Item("SHIP_CODE") & ".mdb", 0))
            'コマンドオブジェクト設定
            setCommandObjOLEDB(l_cmdSetting, l_objSettingDBCN, "")

            ' Every log table is read from the ABLOG connection. Only the rows whose SHIP_ID
            ' equals the master row's SHIP_ID go into this ship's file.
            For l_shtCnt = 0 To CTBL_SETTING.Length - 1
                l_strSQL = "SELECT * FROM " & CTBL_SETTING(l_shtCnt) & " "
                l_strSQL &= "WHERE COMPANY_ID=" & glbCompanyID & " "
                ' SHIP_ID is taken straight from the master reader's current row, so the file
                ' keeps the server's ship id. Both restore paths later replace that id with the
                ' target's.
                l_strSQL &= " AND SHIP_ID=" & l_drADMAX.Item("SHIP_ID") & ";"

                'コマンドオブジェクト設定
                setCommandObj(l_cmdABLOG, Nothing, l_strSQL)
                ' Same handling as the master tables: a failure stops the whole backup, and
                ' Finally still closes the ABLOG reader.
                Try
                    'データリーダーセット
                    l_drABLOG = setDataReader(l_cmdABLOG)
                    insertDataMDB(CTBL_SETTING(l_shtCnt), l_drABLOG, l_cmdSetting)
                Catch exp As Exception
                    Console.WriteLine(exp.Message)
                    Throw
                Finally
                    'データリーダークローズ
                    closeDataReader(l_drABLOG)
                End Try

                ' One step per table per ship, matching the CTBL_SETTING.Length × ship count added
                ' to the maximum earlier.
                glbDlg.ProgressBarB.Value += 1
            Next

            'DB切断
            closeDatabaseOLEDB(l_objSettingDBCN)
        End While
        ' The ship reader is closed before the ABLOG connection, and before the master connection
        ' it reads from is closed last.
        closeDataReader(l_drADMAX)
        closeDatabase(l_objAblogDBCN)

        'DB切断
        closeDatabase(l_objMasterDBCN)

    End Sub

    ''' <summary>
    '''  mdbからMySQL(ADMAX_DB)にデータを復元する
    ''' </summary>
    ''' <param name="inDB"></param>
    ''' <remarks></remarks>
    Public Function restore_ADMAXC_DB_ABLOG(ByVal inDB As String) As Boolean

        ' Merges the backed-up master file into the master database in one transaction, in three
        ' phases: ships, M_OPTION for system 4, then M_PERSON. It returns True only after Commit.
        ' Any exception is logged, shown in a message box and turns the result into False, and
        ' Finally closes both connections either way.
        Dim l_objADMAXOLECN As Object = Nothing
        Dim l_objADMAXOLECMD_S As Object = Nothing
        Dim l_objADMAXOLECMD_I As Object = Nothing
        Dim l_objADMAXDR As Object
        Dim l_objABLOGIMPDR As Object
        Dim l_objMasterDBCN As Object = Nothing
        Dim l_objMasterDBCMD As Object = Nothing
        Dim l_objTransaction As Object = Nothing
        Dim l_strSQL As String
        Dim l_strCONN_ADMAX As String
        Dim l_shtFieldIdx As Short
        Dim l_strEscapeString As String
        Dim l_intShipID As Integer
        Dim l_blnRet As Boolean = False

        ' inDB is joined to the file name with no separator, so it must end with one. For example,
        ' C:\Backup\ gives C:\Backup\ADMAXC_DB.mdb.
        l_strCONN_ADMAX = setStrConn(inDB & "ADMAXC_DB.mdb", 0)
        'mdbコマンドオブジェクト設定
        l_objADMAXOLECN = openDatabaseOLEDB(l_strCONN_ADMAX)
        ' Two commands share the backup connection. _S drives the outer readers (M_SHIP, M_OPTION,
        ' M_PERSON), and _I runs the M_ABLOGIMP lookup while the M_SHIP reader on _S is still
        ' open.
        setCommandObjOLEDB(l_objADMAXOLECMD_S, l_objADMAXOLECN, "")
        setCommandObjOLEDB(l_objADMAXOLECMD_I, l_objADMAXOLECN, "")

        '復元先DBへ接続
        If glbDBTYPE = 0 Then
            ' With glbDBTYPE 0, the target is the Access ADMAXC_DB.mdb in glbDBPATH; with any
            ' other value, it is the server ADMAX_DB. The same value later picks date delimiters,
            ' column quoting and identity queries. restore_ABLOGC_DB_ABLOG reads the glbDBPATH
            ' file written here.
            l_strCONN_ADMAX = setStrConn(glbDBPATH & "ADMAXC_DB.mdb", 0)
        Else
            l_strCONN_ADMAX = setStrConn("ADMAX_DB", 1)
        End If
        ' Every statement below runs through l_objMasterDBCMD, which setTransaction ties to this
        ' connection, so all three phases commit together at the end.
        l_objMasterDBCN = openDatabase(l_strCONN_ADMAX)
        'コマンドオブジェクト設定
        setCommandObj(l_objMasterDBCMD, l_objMasterDBCN, "")

        'トランザクションの開始
        l_objTransaction = setTransaction(l_objMasterDBCN, l_objMasterDBCMD)

        ' One step is taken after each phase: ships, options and persons.
        glbDlg.ProgressBarR.Value = 0
        glbDlg.ProgressBarR.Minimum = 0
        glbDlg.ProgressBarR.Maximum = 4

        Try
            'マスタデータを取得
            l_strSQL = "SELECT * FROM M_SHIP ORDER BY SHIP_NAME;"
            'コマンドオブジェクト設定
            setCommandObjOLEDB(l_objADMAXOLECMD_S, Nothing, l_strSQL)
            'データリーダーセット
            l_objADMAXDR = setDataReaderOLEDB(l_objADMAXOLECMD_S)

            ' Ships are matched between the file and the target by SHIP_CODE within the current
            ' company, not by SHIP_ID, because ids are assigned separately in each database.
            While l_objADMAXDR.Read
                l_strSQL = "SELECT Count(*) FROM M_SHIP "
                ' SHIP_CODE is escaped with the target's rules (glbDBTYPE), since this query runs
                ' on the target connection.
                l_strSQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_CODE='" & chkEscapeString(l_objADMAXDR.Item("SHIP_CODE").ToString(), glbDBTYPE) & "';"
                'コマンドオブジェクト設定
                setCommandObj(l_objMasterDBCMD, Nothing, l_strSQL)
                ' A count of zero means the ship is new: its row is inserted and the target
                ' assigns a new SHIP_ID. Otherwise the existing row is kept and only its
                ' SYSTEM_FLAG4 is set.
                If l_objMasterDBCMD.ExecuteScalar <= 0 Then
                    ' l_shtFieldIdx counts the values written. COMPANY_ID is written before the
                    ' loop with its own trailing comma, so a comma goes before the second and
                    ' later loop values only.
                    l_shtFieldIdx = 0
                    'M_SHIPに挿入
                    l_strSQL = "INSERT INTO M_SHIP (COMPANY_ID"

                    ' The column list skips COMPANY_ID and SHIP_ID. Example, for columns
                    ' COMPANY_ID, SHIP_ID, SHIP_CODE, SHIP_NAME on Access: INSERT INTO M_SHIP
                    ' (COMPANY_ID,[SHIP_CODE],[SHIP_NAME]) VALUES (7,'A01','Name').
                    For idx As Short = 0 To l_objADMAXDR.FieldCount - 1
                        Select Case l_objADMAXDR.GetName(idx).ToString.ToUpper
                            Case "COMPANY_ID", "SHIP_ID"
                                Continue For
                            Case Else
                                l_strSQL &= ","
                                l_strSQL &= quoteColumnName(l_objADMAXDR.GetName(idx).ToString, glbDBTYPE)
                        End Select
                    Next

                    l_strSQL &= ") VALUES ("
                    l_strSQL &= glbCompanyID.ToString() & ","

                    ' This loop must skip exactly the names the column loop skipped, or values
                    ' shift into the wrong columns.
                    For idx As Short = 0 To l_objADMAXDR.FieldCount - 1
                        Select Case l_objADMAXDR.GetName(idx).ToString.ToUpper
                            Case "COMPANY_ID", "SHIP_ID"
                                Continue For
                            ' SYSTEM_FLAG4 is written as TRUE whatever the file holds, so the
                            ' restored ship is picked up by the flag filters of the ship restore
                            ' methods.
                            Case "SYSTEM_FLAG4"
                                If l_shtFieldIdx > 0 Then
                                    l_strSQL &= ", "
                                End If
                                l_strSQL &= "TRUE"
                                l_shtFieldIdx += 1
                            Case Else
                                If l_shtFieldIdx > 0 Then
                                    l_strSQL &= ", "
                                End If
                                ' A value is rendered by the .NET type name the reader reports.
                                ' String is quoted and escaped, and a null string becomes ''
                                ' because DBNull's text is empty. DateTime is NULL or a formatted
                                ' literal. Anything else is written as its text.
                                Select Case l_objADMAXDR.GetFieldType(idx).Name
                                    Case "String"
                                        l_strEscapeString = chkEscapeString(l_objADMAXDR.GetValue(idx).ToString(), glbDBTYPE)
                                        l_strSQL &= "'" & l_strEscapeString & "'"
                                    Case "DateTime"
                                        If IsDBNull(l_objADMAXDR.GetValue(idx)) Then
                                            l_strSQL &= "NULL"
                                        Else
                                            ' Access needs # around date literals, while the
                                            ' server form takes a quoted string in the same
                                            ' yyyy/MM/dd HH:mm:ss layout.
                                            If glbDBTYPE = 0 Then
                                                l_strSQL &= "#" & Format(l_objADMAXDR.GetValue(idx), "yyyy/MM/dd HH:mm:ss") & "#"
                                            Else
                                                l_strSQL &= "'" & Format(l_objADMAXDR.GetValue(idx), "yyyy/MM/dd HH:mm:ss") & "'"
                                            End If
                                        End If
                                    Case Else
                                        If IsDBNull(l_objADMAXDR.GetValue(idx)) Then
                                            ' A null number or flag is written as 0 rather than
                                            ' NULL, so a restored row never holds NULL in these
                                            ' columns.
                                            l_strSQL &= "0"
                                        Else
                                            l_strSQL &= l_objADMAXDR.GetValue(idx)
                                        End If
                                End Select
                                l_shtFieldIdx += 1
                        End Select
                    Next

                    l_strSQL &= ");"
                    'コマンドオブジェクト設定
                    setCommandObj(l_objMasterDBCMD, Nothing, l_strSQL)
                    ' The insert and the identity query run back to back on the same connection.
                    ' @@IDENTITY and LAST_INSERT_ID() both report the last id generated on that
                    ' connection.
                    l_objMasterDBCMD.ExecuteNonQuery()

                    '追加したM_SHIP.SHIP_IDを取得
                    If glbDBTYPE = 0 Then
                        l_strSQL = "SELECT @@IDENTITY;"
                    Else
                        l_strSQL = "SELECT LAST_INSERT_ID() FROM M_SHIP;"
                    End If
                    'コマンドオブジェクト設定
                    setCommandObj(l_objMasterDBCMD, Nothing, l_strSQL)
                    l_intShipID = CInt(l_objMasterDBCMD.ExecuteScalar())
                Else
                    l_intShipID = CInt(l_objADMAXDR.Item("SHIP_ID"))
                    'シップをABLOGの対象にする
                    l_strSQL = "UPDATE M_SHIP SET SYSTEM_FLAG4=TRUE "
                    ' An existing ship keeps its own SHIP_ID and all other columns; only its flag
                    ' changes, so it joins the flag-filtered ship lists.
                    l_strSQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_CODE='" & chkEscapeString(l_objADMAXDR.Item("SHIP_CODE").ToString(), glbDBTYPE) & "';"
                    'コマンドオブジェクト設定
                    setCommandObj(l_objMasterDBCMD, Nothing, l_strSQL)
                    l_objMasterDBCMD.ExecuteNonQuery()
                End If
                'ABLOG立上インポートにシップを追加
                l_strSQL = "DELETE FROM M_ABLOGIMP "
                l_strSQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_CODE='" & chkEscapeString(l_objADMAXDR.Item("SHIP_CODE").ToString(), glbDBTYPE) & "';"
                'コマンドオブジェクト設定
                setCommandObj(l_objMasterDBCMD, Nothing, l_strSQL)
                ' The target's import row for this ship is always removed first. It is replaced
                ' below only if the file has one, so a ship with no M_ABLOGIMP row in the file
                ' ends up with none.
                l_objMasterDBCMD.ExecuteNonQuery()

                l_strSQL = "SELECT * FROM M_ABLOGIMP "
                ' This lookup runs against the .mdb, so the escape rule is 0 for Access whatever
                ' the target is. It filters by the current glbCompanyID, so a file written under a
                ' different company id yields no row here.
                l_strSQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_CODE='" & chkEscapeString(l_objADMAXDR.Item("SHIP_CODE").ToString(), 0) & "';"
                'コマンドオブジェクト設定
                setCommandObjOLEDB(l_objADMAXOLECMD_I, Nothing, l_strSQL)
                l_objABLOGIMPDR = setDataReaderOLEDB(l_objADMAXOLECMD_I)
                ' Only the first matching row is copied; any further rows for the same code are
                ' left out.
                If l_objABLOGIMPDR.Read Then
                    'M_ABLOGIMPに挿入
                    l_strSQL = "INSERT INTO M_ABLOGIMP (COMPANY_ID, SHIP_CODE, LastImpDate) "
                    l_strSQL &= "VALUES ("
                    l_strSQL &= glbCompanyID & ", "
                    l_strSQL &= "'" & chkEscapeString(l_objABLOGIMPDR.Item("SHIP_CODE").ToString(), glbDBTYPE) & "', "

                    If IsDBNull(l_objABLOGIMPDR.Item("LastImpDate")) Then
                        l_strSQL &= "Null"
                    Else
                        ' Only the date part of LastImpDate is written, so its time of day is
                        ' dropped. The delimiter is # for Access and a quote for the server.
                        l_strSQL &= IIf(glbDBTYPE = 0, "#", "'") & CDate(l_objABLOGIMPDR.Item("LastImpDate")).ToString("yyyy/MM/dd") & IIf(glbDBTYPE = 0, "#", "'")
                    End If

                    l_strSQL &= ");"
                    'コマンドオブジェクト設定
                    setCommandObj(l_objMasterDBCMD, Nothing, l_strSQL)
                    l_objMasterDBCMD.ExecuteNonQuery()
                End If
                ' Closed on every pass so the _I command is free for the next ship's lookup.
                closeDataReaderOLEDB(l_objABLOGIMPDR)
            End While
            'データリーダークローズ
            closeDataReaderOLEDB(l_objADMAXDR)

            glbDlg.ProgressBarR.Value += 1

            '設定データを取得
            '-----------------------------------------------------------------------
            'M_OPTION
            '-----------------------------------------------------------------------
            'データ削除
            l_strSQL = "DELETE FROM M_OPTION WHERE COMPANY_ID=" & glbCompanyID & " AND SYSTEM_NO=4;"
            'コマンドオブジェクト設定
            setCommandObj(l_objMasterDBCMD, Nothing, l_strSQL)
            ' Options for system 4 are replaced outright: the target's row goes first, then at
            ' most one row from the file is inserted.
            l_objMasterDBCMD.ExecuteNonQuery()
            'M_OPTIONに挿入
            l_strSQL = "SELECT * FROM M_OPTION WHERE SYSTEM_NO=4;"
            'コマンドオブジェクト設定
            setCommandObjOLEDB(l_objADMAXOLECMD_S, Nothing, l_strSQL)
            'データリーダーセット
            l_objADMAXDR = setDataReaderOLEDB(l_objADMAXOLECMD_S)

            ' Only the first row is used. If the file has none, the target is left with no system
            ' 4 options after the delete above.
            If l_objADMAXDR.Read Then
                ' The list names COMPANY_ID and SYSTEM_NO and then 35 option columns (20 flags and
                ' 5 each of data, strings and control values). Every name ends with a comma, and
                ' the last one is trimmed at the VALUES step.
                l_strSQL = "INSERT INTO M_OPTION (COMPANY_ID, SYSTEM_NO, "
                For i2 As Integer = 1 To 20
                    l_strSQL &= "OPTION_FLAG" & i2 & ","
                Next
                For i2 As Integer = 1 To 5
                    l_strSQL &= "OPTION_DATA" & i2 & ","
                Next
                For i2 As Integer = 1 To 5
                    l_strSQL &= "OPTION_STR" & i2 & ","
                Next
                For i2 As Integer = 1 To 5
                    l_strSQL &= "CONTROL_VAL" & i2 & ","
                Next
                ' The Substring drops the trailing comma: "...CONTROL_VAL5," becomes
                ' "...CONTROL_VAL5) VALUES (".
                l_strSQL = l_strSQL.Substring(0, l_strSQL.Length - 1) & ") VALUES ("
                l_strSQL &= glbCompanyID & ","
                l_strSQL &= "4,"
                For i2 As Integer = 1 To 20
                    ' Flags and data values go through toNumberText, so numbers stored as text in
                    ' the file are written as bare numbers. Null values become 0.
                    l_strSQL &= IIf(IsDBNull(l_objADMAXDR.Item("OPTION_FLAG" & CStr(i2))), "0", toNumberText(l_objADMAXDR.Item("OPTION_FLAG" & CStr(i2)))) & ","
                Next
                For i2 As Integer = 1 To 5
                    l_strSQL &= IIf(IsDBNull(l_objADMAXDR.Item("OPTION_DATA" & i2)), "0", toNumberText(l_objADMAXDR.Item("OPTION_DATA" & i2))) & ","
                Next
                For i2 As Integer = 1 To 5
                    ' Text options and control values are quoted and escaped for the target. A
                    ' null value becomes an empty string, not NULL.
                    l_strSQL &= IIf(IsDBNull(l_objADMAXDR.Item("OPTION_STR" & CStr(i2))), "''", "'" & chkEscapeString(l_objADMAXDR.Item("OPTION_STR" & CStr(i2)).ToString(), glbDBTYPE) & "'") & ","
                Next
                For i2 As Integer = 1 To 5
                    l_strSQL &= IIf(IsDBNull(l_objADMAXDR.Item("CONTROL_VAL" & CStr(i2))), "''", "'" & chkEscapeString(l_objADMAXDR.Item("CONTROL_VAL" & CStr(i2)).ToString(), glbDBTYPE) & "'") & ","
                Next
                ' Same trim as for the column list, closing the statement after the last control
                ' value.
                l_strSQL = l_strSQL.Substring(0, l_strSQL.Length - 1) & ");"
                'コマンドオブジェクト設定
                setCommandObj(l_objMasterDBCMD, Nothing, l_strSQL)
                l_objMasterDBCMD.ExecuteNonQuery()
            End If
            closeDataReaderOLEDB(l_objADMAXDR)

            glbDlg.ProgressBarR.Value += 1

            ' Persons are replaced only when checkSYSTEM_USE returns False. When it returns True,
            ' the target's M_PERSON rows are left exactly as they were.
            If Not checkSYSTEM_USE(l_objMasterDBCMD, glbDBTYPE, 4) Then
                'データ削除
                l_strSQL = "DELETE FROM M_PERSON WHERE COMPANY_ID=" & glbCompanyID & ";"
                'コマンドオブジェクト設定
                setCommandObj(l_objMasterDBCMD, Nothing, l_strSQL)
                l_objMasterDBCMD.ExecuteNonQuery()
                'M_PERSONに挿入
                l_strSQL = "SELECT * FROM M_PERSON ORDER BY PERSON_ID"
                'コマンドオブジェクト設定
                setCommandObjOLEDB(l_objADMAXOLECMD_S, Nothing, l_strSQL)
                'データリーダーセット
                l_objADMAXDR = setDataReaderOLEDB(l_objADMAXOLECMD_S)

                While l_objADMAXDR.Read
                    l_strSQL = "INSERT INTO M_PERSON (COMPANY_ID, PERSON_ID, USER_NAME, USER_PASSWORD, USER_RANK, USER_RIGHT) "
                    l_strSQL &= "VALUES (" & glbCompanyID.ToString() & ", "
                    ' PERSON_ID and USER_RIGHT pass through toNumberText. Text columns are escaped
                    ' for the target's type.
                    l_strSQL &= toNumberText(l_objADMAXDR.Item("PERSON_ID")) & ", "
                    l_strSQL &= "'" & chkEscapeString(l_objADMAXDR.Item("USER_NAME").ToString(), glbDBTYPE) & "', "
                    l_strSQL &= "'" & chkEscapeString(l_objADMAXDR.Item("USER_PASSWORD").ToString(), glbDBTYPE) & "', "
                    l_strSQL &= "'" & chkEscapeString(l_objADMAXDR.Item("USER_RANK").ToString(), glbDBTYPE) & "', "
                    l_strSQL &= toNumberText(l_objADMAXDR.Item("USER_RIGHT")) & ");"
                    'コマンドオブジェクト設定
                    setCommandObj(l_objMasterDBCMD, Nothing, l_strSQL)
                    l_objMasterDBCMD.ExecuteNonQuery()
                End While
                'データリーダークローズ
                closeDataReaderOLEDB(l_objADMAXDR)
            End If

            glbDlg.ProgressBarR.Value += 1

            ' Commit is reached only when all three phases have run without an exception, so a
            ' failure part way leaves nothing committed.
            l_objTransaction.Commit()
            l_blnRet = True
        Catch exp As Exception
            ' Failures are reported to the user and logged, not thrown, so callers learn of them
            ' only through the False result.
            WriteTraceLog("mdlfuncABLOG -> restore_ADMAXC_DB_ABLOG() " & exp.ToString(), Nothing)
            glbMSG = "SYSTEM Error !! " & vbCrLf & exp.Message
            gclsMessageBox.Show(glbMSG, glbAPPTITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
        Finally
            ' The commands are disposed before their connections are closed, and this runs on
            ' success and failure alike.
            subDispose(l_objADMAXOLECMD_I)
            subDispose(l_objADMAXOLECMD_S)

            closeDatabaseOLEDB(l_objADMAXOLECN)
            subDispose(l_objMasterDBCMD)
            closeDatabase(l_objMasterDBCN)
        End Try

        Return l_blnRet
    End Function

    ''' <summary>
    '''  mdbからMySQL(ABLOG_DB)にデータを復元する
    ''' </summary>
    ''' <param name="inDB"></param>
    ''' <remarks></remarks>
    Public Sub restore_ABLOGC_DB_ABLOG(ByVal inDB As String)
        ' Moves every backed-up ship file from inDB into glbDBPATH. For each ship flagged in the
        ' ADMAXC_DB.mdb already in glbDBPATH, it rewrites Company_ID and SHIP_ID on all rows of
        ' the ship's file so they point at that master. It runs with no transaction, so updates
        ' already made stay if a later step throws.
        Dim l_Folder As DirectoryInfo
        Dim l_File As FileInfo

        ' Files are moved to glbDBPATH & name, so glbDBPATH must end with a separator.
        l_Folder = New DirectoryInfo(inDB)

        '対象フォルダのmdbをアプリフォルダへ移動

        '旧ファイルを削除
        subDeleteFile(glbDBPATH, "ABLOGC_DB*.mdb")

        '-----------------------------------------------------------------------
        'プログレスバーの設定
        '-----------------------------------------------------------------------
        With glbDlg.ProgressBarR
            ' Maximum counts every .mdb in the folder, ADMAXC_DB.mdb included. That file still
            ' takes a step even though it is not moved, so the bar ends full.
            .Value = 0
            .Minimum = 0
            .Maximum = l_Folder.GetFiles("*.mdb").Count
        End With

        For Each l_File In l_Folder.GetFiles("*.mdb")

            ' ADMAXC_DB.mdb stays in inDB. File.Move fails when the destination already exists,
            ' which is why the old ABLOGC_DB*.mdb files are deleted first.
            If l_File.Name <> "ADMAXC_DB.mdb" Then
                'ファイルをアプリフォルダに移動
                File.Move(l_File.FullName, glbDBPATH & l_File.Name)

            End If


            glbDlg.ProgressBarR.Value += 1
        Next

        ' Must list the same tables the backup wrote into each ship file. A listed table missing
        ' from a file makes its UPDATE fail.
        Dim CTBL_SETTING() As String = {"Ablog_Entry", "ArDep_Log", "Daily_Log", "DailyLog_Remarks", _
            "Master_Data", "Perform_Graph", "PFM_Report_1", "PFM_Report_2", "PFM_Report_3", _
            "PFM_Report_4", "Range_Set", "Sea_Trial", "Sea_Trial_Disp", "Shop_Trial", _
            "Sp_Log", "SpLog_Remarks", "Voyage_List", "Working_Hour", "InputCheckTable", _
            "EMISSION_REPORT_LOG", "EMISSION_REPORT_LIST", "EMISSION_FACTOR"}

        Dim l_objADMaxOLECN As Object = Nothing
        Dim l_objADMaxOLECMD As Object = Nothing
        Dim l_objADMaxDataTable As Object = Nothing
        Dim l_objADMaxDataTableAdapter As Object = Nothing
        Dim l_objSettingDBCN As Object = Nothing
        Dim l_objSettingDBCMD As Object = Nothing

        Dim l_strSQL As String = ""
        Dim l_shtCnt As Short

        '-----------------------------------------------------------------------
        'ADMAXC_DBのTBL作成
        '-----------------------------------------------------------------------
        'ADMAXC_DBのM_SHIPテーブルを処理
        l_objADMaxOLECN = openDatabaseOLEDB(setStrConn(glbDBPATH & "ADMAXC_DB.mdb", 0))
        ' One command serves both the ship query and the flag updates inside the loop.
        setCommandObjOLEDB(l_objADMaxOLECMD, l_objADMaxOLECN, "")

        'データレコード数チェック
        l_strSQL = "SELECT * FROM M_SHIP "
        ' Ships are read from the Access master in glbDBPATH, filtered by company and flag and
        ' ordered by SHIP_CODE.
        l_strSQL &= "WHERE Company_ID=" & glbCompanyID & " AND SYSTEM_FLAG4=TRUE "
        l_strSQL &= "ORDER BY SHIP_CODE;"
        'コマンドオブジェクト設定
        setCommandObjOLEDB(l_objADMaxOLECMD, Nothing, l_strSQL)
        ' The ships are loaded into a table rather than read with a reader, so the same command is
        ' free to run the UPDATE statements inside the loop.
        l_objADMaxDataTableAdapter = setDataAdapterOLEDB(l_objADMaxOLECMD, _
                                                    l_objADMaxDataTable)


        ' One pass per flagged ship. Ship ids come from this master, not from the file names.
        For intCnt As Short = 0 To l_objADMaxDataTable.Rows.Count() - 1

            '-----------------------------------------------------------------------
            '各船のOPENSHIP情報DBにデータ挿入
            '-----------------------------------------------------------------------
            With l_objADMaxDataTable
                'OPENSHIP情報DBのデータ復元コマンドの準備
                If Not IO.File.Exists(glbDBPATH & "ABLOGC_DB_" & .Rows(intCnt).Item("SHIP_CODE") & ".mdb") Then
                    ' A flagged ship with no moved file is unflagged in the Access master, so
                    ' later flag queries no longer list it.
                    l_strSQL = "UPDATE M_SHIP SET SYSTEM_FLAG4=FALSE "
                    l_strSQL &= "WHERE Company_ID=" & glbCompanyID & " AND SHIP_ID=" & .Rows(intCnt).Item("SHIP_ID") & ";"
                    'コマンドオブジェクト設定
                    setCommandObjOLEDB(l_objADMaxOLECMD, Nothing, l_strSQL)
                    l_objADMaxOLECMD.ExecuteNonQuery()
                    Continue For
                End If
            End With

            'OPENSHIP情報データ復元用DBオープン
            l_objSettingDBCN = openDatabaseOLEDB(setStrConn(glbDBPATH & "ABLOGC_DB_" & l_objADMaxDataTable.Rows(intCnt).Item("SHIP_CODE") & ".mdb", 0))
            'OPENSHIP情報DBのテーブルオブジェクトの生成
            setCommandObjOLEDB(l_objSettingDBCMD, l_objSettingDBCN, "")

            '-----------------------------------------------------------------------
            'アプリフォルダDB>>ABLOGC_DB　登録テーブル処理開始
            '-----------------------------------------------------------------------
            For l_shtCnt = 0 To CTBL_SETTING.Length - 1

                ' The UPDATE has no WHERE clause: every row in the ship's file takes the current
                ' company id and this master's SHIP_ID. Example: rows backed up under SHIP_ID 12
                ' become SHIP_ID 5 when the master row here has 5.
                l_strSQL = "UPDATE " & CTBL_SETTING(l_shtCnt) & " SET Company_ID=" & glbCompanyID & ", SHIP_ID="
                l_strSQL &= l_objADMaxDataTable.Rows(intCnt).Item("SHIP_ID") & ";"
                setCommandObjOLEDB(l_objSettingDBCMD, Nothing, l_strSQL)
                l_objSettingDBCMD.ExecuteNonQuery()

            Next l_shtCnt

            ' The command and then the connection are released on each pass, before the next
            ' ship's file is opened.
            subDispose(l_objSettingDBCMD)

            'OPENSHIP情報データ復元用DB切断
            closeDatabaseOLEDB(l_objSettingDBCN)

        Next intCnt

        '-----------------------------------------------------------------------
        'アプリフォルダDBのテーブルの整理
        '-----------------------------------------------------------------------
        deleteM_SHIP(l_objADMaxOLECMD, 0)

        'DB切断
        subDispose(l_objADMaxOLECMD)

        ' The master file's connection is closed only after deleteM_SHIP has used its command.
        closeDatabaseOLEDB(l_objADMaxOLECN)

    End Sub

    ''' <summary>
    '''  mdbからMySQL(ABLOG_DB)にデータを復元する
    ''' </summary>
    ''' <param name="inDB"></param>
    ''' <remarks></remarks>
    Public Function restoreMySQL_ABLOGC_DB_ABLOG(ByVal inDB As String, Optional ByVal p_Flag As Byte = 0) As Boolean

        ' Sixteen tables are copied row by row. The four PFM_Report tables are handled after them,
        ' because their child rows need the new PFM1_ID. EMISSION_REPORT_LOG and
        ' EMISSION_REPORT_LIST are not listed, so this method neither deletes nor restores them.
        Dim CTBL_SETTING_REG() As String = {"Ablog_Entry", "ArDep_Log", "Daily_Log", "DailyLog_Remarks", _
                                                "Master_Data", "Perform_Graph", "Range_Set", "Sea_Trial", _
                                                "Sea_Trial_Disp", "Shop_Trial", "Sp_Log", "SpLog_Remarks", _
                                                "Voyage_List", "Working_Hour", "InputCheckTable", "EMISSION_FACTOR"}

        Dim l_objMasterDBCN As Object = Nothing
        Dim l_objMasterDBCMD As Object = Nothing
        Dim l_objMasterDataTable As Object = Nothing
        Dim l_objMasterDataTableAdapter As Object = Nothing
        Dim l_objOpenshipDBCN As Object = Nothing
        Dim l_objOpenshipDBCMD As Object = Nothing
        Dim l_objOpenshipDBCMD_S As Object = Nothing
        Dim l_objSettingDR As Object = Nothing
        Dim l_objPFMReportDR As Object = Nothing
        Dim l_objSettingDBCN As Object = Nothing
        Dim l_objSettingDBCMD As Object = Nothing
        Dim l_objTransaction As Object = Nothing

        Dim l_strSQL As String = ""
        Dim l_strEscapeString As String = ""
        Dim l_shtFieldIdx As Short
        Dim l_blnRet As Boolean = False

        'シップマスターにアクセス
        l_objMasterDBCN = openDatabase(setStrConn("ADMAX_DB", 1))
        'コマンドオブジェクト設定
        setCommandObj(l_objMasterDBCMD, l_objMasterDBCN, "")

        'ABLOG_DBにアクセス
        l_objSettingDBCN = openDatabase(setStrConn(IIf(p_Flag = 0, "ABLOG_DB", "ABLOGIT_DB"), 1))
        ' The transaction below covers the log database connection only. The SYSTEM_FLAG4 updates
        ' run on the master connection and are not part of it.
        setCommandObj(l_objSettingDBCMD, l_objSettingDBCN, "")

        'トランザクションの開始
        l_objTransaction = setTransaction(l_objSettingDBCN, l_objSettingDBCMD)

        ' This maximum is provisional and is replaced once the ship count is known.
        glbDlg.ProgressBarR.Value = 0
        glbDlg.ProgressBarR.Minimum = 0
        glbDlg.ProgressBarR.Maximum = CTBL_SETTING_REG.Length + 1

        Try
            'ADMAX_DBの船リストを取得する
            l_strSQL = "SELECT * FROM M_SHIP "
            l_strSQL &= "WHERE Company_ID=" & glbCompanyID & " AND SYSTEM_FLAG4=TRUE "
            l_strSQL &= "ORDER BY SHIP_CODE;"
            'コマンドオブジェクト設定
            setCommandObj(l_objMasterDBCMD, Nothing, l_strSQL)
            l_objMasterDataTableAdapter = setDataAdapter(l_objMasterDBCMD, _
                                                        l_objMasterDataTable)
            ' Each ship takes one step per listed table plus one for the PFM block. Example: 16
            ' tables and 3 ships give (16 + 1) × 3 = 51.
            glbDlg.ProgressBarR.Maximum = (CTBL_SETTING_REG.Length + 1) * l_objMasterDataTable.Rows.Count

            '船の数だけ処理
            For intCnt As Short = 0 To l_objMasterDataTable.Rows.Count() - 1

                '-----------------------------------------------------------------------
                '各船のAblog設定DBにデータ挿入
                '-----------------------------------------------------------------------
                '対象船に該当する設定データ削除　PFM_Report_1はデータリーダー作成後、設定データを削除する
                For l_shtCnt As Short = 0 To CTBL_SETTING_REG.Length - 1
                    ' This ship's rows in all 16 tables are deleted before the file check. A
                    ' flagged ship whose file is missing therefore loses its log rows and is also
                    ' unflagged.
                    l_strSQL = "DELETE FROM " & CTBL_SETTING_REG(l_shtCnt) & " "

                    With l_objMasterDataTable
                        l_strSQL &= "WHERE Company_ID=" & glbCompanyID & " AND SHIP_ID="
                        l_strSQL &= .Rows(intCnt).Item("SHIP_ID") & ";"
                    End With

                    'コマンドオブジェクト設定
                    setCommandObj(l_objSettingDBCMD, Nothing, l_strSQL)
                    l_objSettingDBCMD.ExecuteNonQuery()
                Next
                With l_objMasterDataTable
                    'OPENSHIP情報DBのデータ復元コマンドの準備
                    If Not IO.File.Exists(inDB & "ABLOGC_DB_" & .Rows(intCnt).Item("SHIP_CODE") & ".mdb") Then
                        l_strSQL = "UPDATE M_SHIP SET SYSTEM_FLAG4=FALSE "
                        l_strSQL &= "WHERE Company_ID=" & glbCompanyID & " AND SHIP_ID=" & .Rows(intCnt).Item("SHIP_ID") & ";"
                        'コマンドオブジェクト設定
                        setCommandObj(l_objMasterDBCMD, Nothing, l_strSQL)
                        l_objMasterDBCMD.ExecuteNonQuery()
                        Continue For
                    End If
                End With

                'OPENSHIP情報データ復元用DBオープン
                l_objOpenshipDBCN = openDatabaseOLEDB(setStrConn(inDB & "ABLOGC_DB_" & l_objMasterDataTable.Rows(intCnt).Item("SHIP_CODE") & ".mdb", 0))
                'OPENSHIP情報DBのテーブルオブジェクトの生成
                setCommandObjOLEDB(l_objOpenshipDBCMD, l_objOpenshipDBCN, "")
                ' The second command (_S) reads the PFM child tables while the PFM_Report_1 reader
                ' on the first command is still open.
                setCommandObjOLEDB(l_objOpenshipDBCMD_S, l_objOpenshipDBCN, "")

                '-----------------------------------------------------------------------
                'ABLOGC_DBのデータ挿入各テーブル毎
                '-----------------------------------------------------------------------
                For l_shtCnt As Short = 0 To CTBL_SETTING_REG.Length - 1
                    'デフォルトのデータをデータリーダーで取得する
                    glbDlg.lblCountR.Text = "0"
                    ' The counter must hold a number before the += below. The label is cleared to
                    ' "" after each table, so it is reset to "0" at the start of every table.
                    glbDlg.lblCountR.Refresh()
                    ' The file holds only this ship's rows, so every row is read, whatever ids it
                    ' carried when it was backed up; the insert below writes the target's ids.
                    l_strSQL = "SELECT * FROM " & CTBL_SETTING_REG(l_shtCnt) & ";"

                    'コマンドオブジェクト設定
                    setCommandObjOLEDB(l_objOpenshipDBCMD, Nothing, l_strSQL)

                    'データリーダーセット
                    l_objSettingDR = setDataReaderOLEDB(l_objOpenshipDBCMD)
                    'データリーダーでデータ取得
                    While l_objSettingDR.Read

                        ' Counts the values written, so a comma goes before each value but the
                        ' first one after the two fixed ids.
                        l_shtFieldIdx = 0

                        'insert文作成
                        '内容数分更新内容編集
                        l_strSQL = "INSERT INTO " & CTBL_SETTING_REG(l_shtCnt) & " (COMPANY_ID,SHIP_ID"
                        'データが取得できた時
                        For j As Short = 0 To l_objSettingDR.FieldCount - 1
                            Select Case l_objSettingDR.GetName(j).ToString().ToUpper()
                                ' Besides COMPANY_ID and SHIP_ID, which are written from the
                                ' target, the listed id columns are left out, so the target
                                ' assigns new keys. The same names must be skipped in the value
                                ' loop below.
                                Case "COMPANY_ID", "SHIP_ID", "ID", "LOG_ID", "ARDEPLOG_ID", "DAILYLOG_ID", "DAILYLOGR_ID", "MASTER_ID", "RANGE_ID", "SPLOG_ID", "SPLOGR_ID", "VID", "WHR_ID"
                                    Continue For
                                Case Else
                                    l_strSQL &= ","
                                    Dim p_strFieldName As String = l_objSettingDR.GetName(j).ToString()
                                    ' The quote type is fixed at 1 (backticks), because the target
                                    ' here is always the server database.
                                    l_strSQL &= quoteColumnName(p_strFieldName, 1)

                            End Select
                        Next

                        l_strSQL &= ") VALUES ("

                        With l_objMasterDataTable
                            l_strSQL &= glbCompanyID.ToString() & ","
                            ' Each row takes the target master's SHIP_ID, not the id it carried in
                            ' the file.
                            l_strSQL &= .Rows(intCnt).Item("SHIP_ID").ToString() & ","
                        End With

                        '内容数分更新内容編集
                        For idx As Short = 0 To l_objSettingDR.FieldCount - 1
                            Select Case l_objSettingDR.GetName(idx).ToString.ToUpper
                                Case "COMPANY_ID", "SHIP_ID", "ID", "LOG_ID", "ARDEPLOG_ID", "DAILYLOG_ID", "DAILYLOGR_ID", "MASTER_ID", "RANGE_ID", "SPLOG_ID", "SPLOGR_ID", "VID", "WHR_ID"
                                    Continue For
                                Case Else
                                    If l_shtFieldIdx > 0 Then
                                        l_strSQL &= ", "
                                    End If
                                    ' Rendering follows the M_SHIP restore, but the target is
                                    ' always the server: dates are quoted, never wrapped in #, and
                                    ' a null number becomes 0.
                                    Select Case l_objSettingDR.GetFieldType(idx).Name
                                        Case "String"
                                            l_strEscapeString = chkEscapeString(l_objSettingDR.GetValue(idx).ToString(), 1)
                                            l_strSQL &= "'" & l_strEscapeString & "'"
                                        Case "DateTime"
                                            If IsDBNull(l_objSettingDR.GetValue(idx)) Then
                                                l_strSQL &= "NULL"
                                            Else
                                                l_strSQL &= "'" & Format(l_objSettingDR.GetValue(idx), "yyyy/MM/dd HH:mm:ss") & "'"
                                            End If
                                        Case Else
                                            If IsDBNull(l_objSettingDR.GetValue(idx)) Then
                                                l_strSQL &= "0"
                                            Else
                                                l_strSQL &= l_objSettingDR.GetValue(idx)
                                            End If
                                    End Select
                                    l_shtFieldIdx += 1
                            End Select
                        Next

                        l_strSQL &= ");"
                        'コマンドオブジェクト設定
                        setCommandObj(l_objSettingDBCMD, Nothing, l_strSQL)
                        ' One insert per row, inside the transaction. A failure here rolls back
                        ' every delete and insert made for all ships so far.
                        l_objSettingDBCMD.ExecuteNonQuery()
                        ' The label text is a string, and + with a number adds numerically, so "0"
                        ' becomes 1, then 2. This works only while the text holds a number, hence
                        ' the reset to "0" before each loop.
                        glbDlg.lblCountR.Text += 1
                        glbDlg.lblCountR.Refresh()
                    End While

                    'ループ後にデータリーダークローズ
                    closeDataReaderOLEDB(l_objSettingDR)
                    glbDlg.lblCountR.Text = ""
                    glbDlg.lblCountR.Refresh()
                    ' One step per table, taken after its reader is closed.
                    glbDlg.ProgressBarR.Value += 1
                    glbDlg.ProgressBarR.Refresh()
                Next
                'PFM_Report_1のデータ削除
                l_strSQL = "DELETE FROM PFM_Report_1 WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID="
                With l_objMasterDataTable
                    l_strSQL &= .Rows(intCnt).Item("SHIP_ID") & ";"
                End With
                'コマンドオブジェクト設定
                setCommandObj(l_objSettingDBCMD, Nothing, l_strSQL)
                ' The PFM tables are cleared only now, after the other 16 tables, and all four are
                ' cleared for the ship before any of them is refilled.
                l_objSettingDBCMD.ExecuteNonQuery()

                l_strSQL = "DELETE FROM PFM_Report_2 WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID="
                With l_objMasterDataTable
                    l_strSQL &= .Rows(intCnt).Item("SHIP_ID") & ";"
                End With
                'コマンドオブジェクト設定
                setCommandObj(l_objSettingDBCMD, Nothing, l_strSQL)
                l_objSettingDBCMD.ExecuteNonQuery()

                l_strSQL = "DELETE FROM PFM_Report_3 WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID="
                With l_objMasterDataTable
                    l_strSQL &= .Rows(intCnt).Item("SHIP_ID") & ";"
                End With
                'コマンドオブジェクト設定
                setCommandObj(l_objSettingDBCMD, Nothing, l_strSQL)
                l_objSettingDBCMD.ExecuteNonQuery()

                l_strSQL = "DELETE FROM PFM_Report_4 WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID="
                With l_objMasterDataTable
                    l_strSQL &= .Rows(intCnt).Item("SHIP_ID") & ";"
                End With
                'コマンドオブジェクト設定
                setCommandObj(l_objSettingDBCMD, Nothing, l_strSQL)
                l_objSettingDBCMD.ExecuteNonQuery()
                'PFM_Report_1 、PFM_Report_2 、PFM_Report_3 、PFM_Report_4の4つのテーブルのデータを登録する
                'PFM_Report_1
                glbDlg.lblCountR.Text = "0"
                ' Reset before the PFM_Report_1 loop for the same reason as the per-table counter
                ' above.
                glbDlg.lblCountR.Refresh()

                ' Like the tables above, PFM_Report_1 is read in full with no Company_ID or
                ' SHIP_ID filter, so every row in the file is attached to this ship. The rows are
                ' inserted in IP_Date order, so the new keys follow date order.
                l_strSQL = "SELECT * FROM PFM_Report_1 ORDER BY IP_Date;"
                'コマンドオブジェクト設定
                setCommandObjOLEDB(l_objOpenshipDBCMD, Nothing, l_strSQL)
                'データリーダーセット
                l_objSettingDR = setDataReaderOLEDB(l_objOpenshipDBCMD)

                ' l_strHead is built once, from the first row, and reused for every later row.
                ' p_strData only holds column names here.
                Dim l_strHead As String = ""
                Dim l_strFields As String = ""
                Dim p_strData As String = ""

                While l_objSettingDR.Read
                    'ヘッダーの生成
                    If l_strHead = "" Then
                        ' The header skips COMPANY_ID, SHIP_ID and PFM1_ID. The columns of this
                        ' table that it skips must match those makeINSQueryValue skips, or the
                        ' value count stops matching the column list.
                        l_strHead = "INSERT INTO PFM_Report_1 (COMPANY_ID,SHIP_ID"
                        '情報があるとき
                        For j As Short = 0 To l_objSettingDR.FieldCount - 1
                            Select Case l_objSettingDR.GetName(j).ToString().ToUpper()
                                Case "COMPANY_ID", "SHIP_ID", "PFM1_ID"
                                    Continue For
                                Case Else
                                    l_strHead &= ","
                                    p_strData = l_objSettingDR.GetName(j).ToString()
                                    l_strHead &= quoteColumnName(p_strData, 1)

                            End Select
                        Next
                        l_strHead &= ") VALUES ("
                    End If

                    '各レコードの値を生成
                    l_strFields = l_strHead
                    l_strFields &= glbCompanyID.ToString() & ","
                    l_strFields &= l_objMasterDataTable.Rows(intCnt).Item("SHIP_ID").ToString() & ","
                    ' makeINSQueryValue writes no leading comma, so the comma after SHIP_ID is the
                    ' only separator before the first copied value.
                    l_strFields &= makeINSQueryValue(l_objSettingDR, 1)
                    l_strFields &= ");"

                    'コマンドオブジェクト設定
                    setCommandObj(l_objSettingDBCMD, Nothing, l_strFields)
                    l_objSettingDBCMD.ExecuteNonQuery()
                    l_strSQL = "SELECT LAST_INSERT_ID() FROM PFM_Report_1;"
                    'コマンドオブジェクト設定
                    setCommandObj(l_objSettingDBCMD, Nothing, l_strSQL)
                    ' LAST_INSERT_ID() on the same connection returns the PFM1_ID the server just
                    ' gave this row. Example: a file row with PFM1_ID 3, inserted as 120, makes
                    ' each child copied from the file's PFM1_ID 3 be written with PFM1_ID 120.
                    Dim LastIdx As Integer = l_objSettingDBCMD.ExecuteScalar()

                    ' The children are looked up by the file's old PFM1_ID on the second command,
                    ' while the PFM_Report_1 reader stays open on the first.
                    l_strSQL = "SELECT * FROM PFM_Report_2 WHERE PFM1_ID=" & l_objSettingDR.Item("PFM1_ID") & ";"
                    'コマンドオブジェクト設定
                    setCommandObjOLEDB(l_objOpenshipDBCMD_S, Nothing, l_strSQL)
                    l_objPFMReportDR = setDataReaderOLEDB(l_objOpenshipDBCMD_S)

                    ' Only the first matching child is copied. With none, a row holding just the
                    ' company, ship and new PFM1_ID is inserted, so every PFM_Report_1 row gets
                    ' exactly one row in PFM_Report_2.
                    If l_objPFMReportDR.Read Then
                        'PFM_Report_2のレコードが存在する時
                        l_strSQL = "INSERT INTO PFM_Report_2 (COMPANY_ID,SHIP_ID,PFM1_ID"
                        For j As Short = 0 To l_objPFMReportDR.FieldCount - 1
                            Select Case l_objPFMReportDR.GetName(j).ToString().ToUpper()
                                Case "COMPANY_ID", "SHIP_ID", "PFM1_ID", "PFM2_ID"
                                    Continue For
                                Case Else
                                    l_strSQL &= ","
                                    p_strData = l_objPFMReportDR.GetName(j).ToString()
                                    l_strSQL &= quoteColumnName(p_strData, 1)
                            End Select
                        Next
                        l_strSQL &= ") VALUES ("
                        l_strSQL &= glbCompanyID.ToString() & ","
                        l_strSQL &= l_objMasterDataTable.Rows(intCnt).Item("SHIP_ID").ToString() & ","
                        l_strSQL &= LastIdx.ToString() & ","
                        l_strSQL &= makeINSQueryValue(l_objPFMReportDR, 1)
                        l_strSQL &= ");"

                    Else
                        'PFM_Report_2のレコードが存在しない時
                        'PFM_Report_2のSHIP_IDとPFM1_IDのみ挿入
                        l_strSQL = "INSERT INTO PFM_Report_2 (COMPANY_ID,SHIP_ID,PFM1_ID) VALUES ("
                        l_strSQL &= glbCompanyID.ToString() & ","
                        l_strSQL &= l_objMasterDataTable.Rows(intCnt).Item("SHIP_ID").ToString() & ","
                        l_strSQL &= LastIdx.ToString() & ");"
                    End If
                    ' The child reader is closed before the server insert runs, so _S is free for
                    ' the PFM_Report_3 lookup.
                    closeDataReaderOLEDB(l_objPFMReportDR)
                    'コマンドオブジェクト設定
                    setCommandObj(l_objSettingDBCMD, Nothing, l_strSQL)
                    l_objSettingDBCMD.ExecuteNonQuery()

                    l_strSQL = "SELECT * FROM PFM_Report_3 WHERE PFM1_ID=" & l_objSettingDR.Item("PFM1_ID") & ";"
                    'コマンドオブジェクト設定
                    setCommandObjOLEDB(l_objOpenshipDBCMD_S, Nothing, l_strSQL)
                    l_objPFMReportDR = setDataReaderOLEDB(l_objOpenshipDBCMD_S)

                    ' Same as PFM_Report_2: the first matching child is copied, or a row holding
                    ' only the ids is inserted.
                    If l_objPFMReportDR.Read Then
                        'PFM_Report_3のレコードが存在する時
                        l_strSQL = "INSERT INTO PFM_Report_3 (COMPANY_ID,SHIP_ID,PFM1_ID"
                        For j As Short = 0 To l_objPFMReportDR.FieldCount - 1
                            Select Case l_objPFMReportDR.GetName(j).ToString().ToUpper()
                                Case "COMPANY_ID", "SHIP_ID", "PFM1_ID", "PFM3_ID"
                                    Continue For
                                Case Else
                                    l_strSQL &= ","
                                    p_strData = l_objPFMReportDR.GetName(j).ToString()
                                    l_strSQL &= quoteColumnName(p_strData, 1)
                            End Select
                        Next
                        l_strSQL &= ") VALUES ("
                        l_strSQL &= glbCompanyID.ToString() & ","
                        l_strSQL &= l_objMasterDataTable.Rows(intCnt).Item("SHIP_ID").ToString() & ","
                        l_strSQL &= LastIdx.ToString() & ","
                        l_strSQL &= makeINSQueryValue(l_objPFMReportDR, 1)
                        l_strSQL &= ");"

                    Else
                        'PFM_Report_3のレコードが存在しない時
                        'PFM_Report_3のSHIP_IDとPFM1_IDのみ挿入
                        l_strSQL = "INSERT INTO PFM_Report_3 (COMPANY_ID,SHIP_ID,PFM1_ID) VALUES ("
                        l_strSQL &= glbCompanyID.ToString() & ","
                        l_strSQL &= l_objMasterDataTable.Rows(intCnt).Item("SHIP_ID").ToString() & ","
                        l_strSQL &= LastIdx.ToString() & ");"
                    End If

                    closeDataReaderOLEDB(l_objPFMReportDR)
                    'コマンドオブジェクト設定
                    setCommandObj(l_objSettingDBCMD, Nothing, l_strSQL)
                    l_objSettingDBCMD.ExecuteNonQuery()

                    l_strSQL = "SELECT * FROM PFM_Report_4 WHERE PFM1_ID=" & l_objSettingDR.Item("PFM1_ID") & ";"
                    'コマンドオブジェクト設定
                    setCommandObjOLEDB(l_objOpenshipDBCMD_S, Nothing, l_strSQL)
                    l_objPFMReportDR = setDataReaderOLEDB(l_objOpenshipDBCMD_S)

                    ' Same as PFM_Report_2 and 3, completing one row in each child table for every
                    ' PFM_Report_1 row.
                    If l_objPFMReportDR.Read Then
                        'PFM_Report_4のレコードが存在する時
                        l_strSQL = "INSERT INTO PFM_Report_4 (COMPANY_ID,SHIP_ID,PFM1_ID"
                        For j As Short = 0 To l_objPFMReportDR.FieldCount - 1
                            Select Case l_objPFMReportDR.GetName(j).ToString().ToUpper()
                                Case "COMPANY_ID", "SHIP_ID", "PFM1_ID", "PFM4_ID"
                                    Continue For
                                Case Else
                                    l_strSQL &= ","
                                    p_strData = l_objPFMReportDR.GetName(j).ToString()
                                    l_strSQL &= quoteColumnName(p_strData, 1)

                            End Select
                        Next
                        l_strSQL &= ") VALUES ("
                        l_strSQL &= glbCompanyID.ToString() & ","
                        l_strSQL &= l_objMasterDataTable.Rows(intCnt).Item("SHIP_ID").ToString() & ","
                        l_strSQL &= LastIdx.ToString() & ","
                        l_strSQL &= makeINSQueryValue(l_objPFMReportDR, 1)
                        l_strSQL &= ");"

                    Else
                        'PFM_Report_4のレコードが存在しない時
                        'PFM_Report_4のSHIP_IDとPFM1_IDのみ挿入
                        l_strSQL = "INSERT INTO PFM_Report_4 (COMPANY_ID,SHIP_ID,PFM1_ID) VALUES ("
                        l_strSQL &= glbCompanyID.ToString() & ","
                        l_strSQL &= l_objMasterDataTable.Rows(intCnt).Item("SHIP_ID").ToString() & ","
                        l_strSQL &= LastIdx.ToString() & ");"
                    End If

                    closeDataReaderOLEDB(l_objPFMReportDR)
                    'コマンドオブジェクト設定
                    setCommandObj(l_objSettingDBCMD, Nothing, l_strSQL)
                    l_objSettingDBCMD.ExecuteNonQuery()

                    ' Counts PFM_Report_1 rows only; the child rows add nothing to the counter.
                    glbDlg.lblCountR.Text += 1
                    glbDlg.lblCountR.Refresh()
                End While
                'ループ後にデータリーダークローズ
                closeDataReaderOLEDB(l_objSettingDR)
                ' A single step for the whole PFM block of this ship, the "+ 1" in the maximum.
                glbDlg.ProgressBarR.Value += 1
                glbDlg.ProgressBarR.Refresh()
                'データ復元用　ABLOGC_DB切断
                If l_objOpenshipDBCN Is Nothing = False Then
                    subDispose(l_objOpenshipDBCMD)
                    subDispose(l_objOpenshipDBCMD_S)
                    closeDatabaseOLEDB(l_objOpenshipDBCN)
                End If
                glbDlg.lblCountR.Text = ""
                glbDlg.lblCountR.Refresh()
            Next

            'コミット
            l_objTransaction.Commit()

            'オブジェクトの廃棄
            subDispose(l_objSettingDBCMD)
            'データ復元用DB切断	DB_TYPE_MYSQL
            closeDatabase(l_objSettingDBCN)

            '船マスタの整理
            deleteM_SHIP(l_objMasterDBCMD, 1)

            ' The result becomes True only after Commit and deleteM_SHIP have both completed.
            l_blnRet = True
        Catch exp As Exception
            'ロールバック
            l_objTransaction.RollBack()
            ' After the rollback, the deletes and inserts on the log database made in this run are
            ' undone, and the function returns False.
            WriteTraceLog("mdlfuncABLOG -> restore_ABLOGC_DB_ABLOG() " & exp.ToString(), Nothing)
            glbMSG = "SYSTEM Error !! " & vbCrLf & exp.Message
            gclsMessageBox.Show(glbMSG, glbAPPTITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))

        Finally
            'データ復元用DB切断	DB_TYPE_ACCESS
            If l_objOpenshipDBCN Is Nothing = False Then
                ' The OLE DB variable still holds the last ship's file if the loop stopped part
                ' way, so it is released here.
                subDispose(l_objOpenshipDBCMD)
                subDispose(l_objOpenshipDBCMD_S)
                closeDatabaseOLEDB(l_objOpenshipDBCN)
            End If
            'DBCLOSE
            If l_objSettingDBCN Is Nothing = False Then
                subDispose(l_objSettingDBCMD)
                closeDatabase(l_objSettingDBCN)
            End If
            subDispose(l_objMasterDBCMD)
            'DB切断
            closeDatabase(l_objMasterDBCN)
        End Try

        Return l_blnRet
    End Function

    ''' <summary>
    ''' Builds the comma-separated values for the current row in column order, with no leading or
    ''' trailing comma. It skips COMPANY_ID, SHIP_ID, ID and PFM1_ID to PFM4_ID, which callers write
    ''' themselves or leave to the target. p_dbtype 0 uses Access date delimiters. Unlike the inline
    ''' loops, a null number becomes NULL rather than 0.
    ''' </summary>
    Private Function makeINSQueryValue(ByRef p_dr As Object, ByVal p_dbtype As Short) As String
        Dim l_strEscapeString As String = ""
        Dim l_shtFieldIdx As Short = 0
        Dim p_values As String = ""
        For idx As Short = 0 To p_dr.FieldCount - 1
            Select Case p_dr.GetName(idx).ToString().ToUpper()
                Case "COMPANY_ID", "SHIP_ID", "ID", "PFM1_ID", "PFM2_ID", "PFM3_ID", "PFM4_ID"
                    Continue For
                Case Else
                    ' MAIN_ENGINE, GENE_ENGINE, BOILER and EVAPORATER are always written as
                    ' quoted, escaped text whatever type the reader reports. A null value becomes
                    ' NULL.
                    If p_dr.GetName(idx).ToString().ToUpper() = "MAIN_ENGINE" OrElse p_dr.GetName(idx).ToString().ToUpper() = "GENE_ENGINE" OrElse p_dr.GetName(idx).ToString().ToUpper() = "BOILER" OrElse p_dr.GetName(idx).ToString().ToUpper() = "EVAPORATER" Then
                        If l_shtFieldIdx > 0 Then
                            p_values &= ","
                        End If
                        'CHAR(50)を取得する $項目があり日付データが入るとエラーになるため
                        If IsDBNull(p_dr.GetValue(idx)) Then
                            p_values &= "NULL"
                        Else
                            l_strEscapeString = chkEscapeString(p_dr.GetValue(idx).ToString(), p_dbtype)
                            p_values &= "'" & l_strEscapeString & "'"
                        End If
                        l_shtFieldIdx += 1
                    Else
                        If l_shtFieldIdx > 0 Then
                            p_values &= ","
                        End If
                        Select Case p_dr.GetFieldType(idx).Name
                            Case "String"
                                l_strEscapeString = chkEscapeString(p_dr.GetValue(idx).ToString(), p_dbtype)
                                p_values &= "'" & l_strEscapeString & "'"
                            Case "DateTime"
                                If IsDBNull(p_dr.GetValue(idx)) Then
                                    p_values &= "NULL"
                                Else
                                    ' Example: with p_dbtype 0, a date is written between # marks;
                                    ' with 1, the same text is written between quotes.
                                    p_values &= IIf(p_dbtype = 0, "#", "'") & Format(p_dr.GetValue(idx), "yyyy/MM/dd HH:mm:ss") & IIf(p_dbtype = 0, "#", "'")
                                End If
                            Case Else
                                If IsDBNull(p_dr.GetValue(idx)) Then
                                    p_values &= "NULL"
                                Else
                                    ' The value is appended as VB's text form of the object, with
                                    ' no quoting.
                                    p_values &= p_dr.GetValue(idx)
                                End If
                        End Select
                        l_shtFieldIdx += 1
                    End If
            End Select
        Next
        Return p_values
    End Function
    ''' <summary>
    ''' Access names are wrapped in brackets, and a name containing [ or ] is rejected with an
    ''' exception. Any other type uses backticks with inner backticks doubled. Example: MIN becomes
    ''' [MIN] for 0 and `MIN` for 1; a`b becomes `a``b`.
    ''' </summary>
    Private Function quoteColumnName(ByVal p_name As String, ByVal p_dbtype As Short) As String
        If p_dbtype = 0 Then
            If p_name.IndexOfAny(New Char() {"["c, "]"c}) >= 0 Then
                Throw New ArgumentException("Invalid column name: " & p_name)
            End If
            Return "[" & p_name & "]"
        End If
        Return "`" & p_name.Replace("`", "``") & "`"
    End Function
    ''' <summary>
    ''' A null value gives "". Text or a Char is parsed through CDec, so "007" gives "7", and text
    ''' that is not a number throws. Any other value is returned as its text form.
    ''' </summary>
    Private Function toNumberText(ByVal p_value As Object) As String
        If IsDBNull(p_value) Then
            Return ""
        End If
        If TypeOf p_value Is String OrElse TypeOf p_value Is Char Then
            Return CStr(CDec(p_value))
        End If
        Return CStr(p_value)
    End Function
    ''' <summary>
    ''' Copies every row of p_in_dr into p_TblNam in the Access file behind p_out_cmd. The table is
    ''' emptied first, so an empty reader leaves it empty. The column list is taken from the first
    ''' row. A row that fails is written to the console and thrown again, so the copy stops there.
    ''' </summary>
    Private Sub insertDataMDB(ByVal p_TblNam As String, ByRef p_in_dr As Object, ByRef p_out_cmd As Object)
        ' The header grows to "INSERT INTO table (col,…) VALUES (" once. Each row then copies it
        ' and appends its own values.
        Dim l_strHead As String = "INSERT INTO " & p_TblNam & " ("
        Dim l_strqSQL As String = ""
        Dim l_shtCntFields As Short = 0
        Dim l_strFieldName As String = ""
        Dim l_strFieldType As String = ""
        Dim l_shtFieldIdx As Short = 0
        Dim idx As Object
        ' The Integer 0 is stored as the text "0", so the numeric += on each row works. The label
        ' is cleared to "" at the end and reset here on the next call.
        glbDlg.lblCount.Text = 0
        glbDlg.lblCount.Refresh()
        ' The delete runs before the first read, so the table is emptied even when the reader has
        ' no rows.
        l_strqSQL = "DELETE FROM " & p_TblNam & ";"
        'コマンドオブジェクト設定
        setCommandObjOLEDB(p_out_cmd, Nothing, l_strqSQL)
        p_out_cmd.ExecuteNonQuery()
        'data取得
        While (p_in_dr.Read())
            'ヘッダー処理
            If l_shtCntFields = 0 Then
                l_shtFieldIdx = 0
                For idx = 0 To p_in_dr.FieldCount - 1
                    l_strFieldName = p_in_dr.GetName(idx).ToString()
                    ' M_COMPANY drops SYSTEM_FLAG1 to SYSTEM_FLAG15; every other table drops ID
                    ' and RID. The value loop below repeats these rules and must stay matched to
                    ' them.
                    Select Case p_TblNam
                        Case "M_COMPANY"
                            Select Case l_strFieldName.ToUpper
                                Case "SYSTEM_FLAG1", "SYSTEM_FLAG2", "SYSTEM_FLAG3", "SYSTEM_FLAG4", "SYSTEM_FLAG5", _
                                        "SYSTEM_FLAG6", "SYSTEM_FLAG7", "SYSTEM_FLAG8", "SYSTEM_FLAG9", "SYSTEM_FLAG10", _
                                        "SYSTEM_FLAG11", "SYSTEM_FLAG12", "SYSTEM_FLAG13", "SYSTEM_FLAG14", "SYSTEM_FLAG15"
                                    Continue For
                            End Select
                        Case Else
                            Select Case l_strFieldName.ToUpper
                                Case "ID", "RID"
                                    Continue For
                            End Select
                    End Select
                    If l_shtFieldIdx > 0 Then
                        l_strHead &= ","
                    End If
                    ' UNIT, MIN, CURRENCY and any name containing # or - are bracketed for Access;
                    ' all other names are written bare.
                    Select Case l_strFieldName.ToUpper()
                        Case "UNIT", "MIN", "CURRENCY"
                            l_strHead &= "[" & l_strFieldName & "]"
                        Case Else
                            If l_strFieldName.IndexOf("#") >= 0 Then
                                l_strHead &= "[" & l_strFieldName & "]"
                            ElseIf l_strFieldName.IndexOf("-") >= 0 Then
                                l_strHead &= "[" & l_strFieldName & "]"
                            Else
                                l_strHead &= l_strFieldName
                            End If

                    End Select


                    l_shtFieldIdx += 1
                Next idx
                l_strHead &= ") VALUES ("
                l_shtCntFields += 1
            End If
            'データ処理
            'データのクエリ作成準備
            l_strqSQL = l_strHead

            ' Reset on every row so the comma rule restarts with each statement.
            l_shtFieldIdx = 0
            For l_shtIdx As Short = 0 To p_in_dr.FieldCount - 1
                l_strFieldName = p_in_dr.GetName(l_shtIdx).ToString()
                l_strFieldType = p_in_dr.GetFieldType(l_shtIdx).Name
                Select Case p_TblNam
                    Case "M_COMPANY"
                        Select Case l_strFieldName.ToUpper
                            Case "SYSTEM_FLAG1", "SYSTEM_FLAG2", "SYSTEM_FLAG3", "SYSTEM_FLAG4", "SYSTEM_FLAG5", _
                                    "SYSTEM_FLAG6", "SYSTEM_FLAG7", "SYSTEM_FLAG8", "SYSTEM_FLAG9", "SYSTEM_FLAG10", _
                                    "SYSTEM_FLAG11", "SYSTEM_FLAG12", "SYSTEM_FLAG13", "SYSTEM_FLAG14", "SYSTEM_FLAG15"
                                Continue For
                        End Select
                    Case Else
                        Select Case l_strFieldName.ToUpper
                            Case "ID", "RID"
                                Continue For
                        End Select
                End Select

                If l_shtFieldIdx > 0 Then
                    l_strqSQL &= ","
                End If
                ' Text in the four engine columns becomes NULL when it is null or empty. Any other
                ' text is quoted and escaped with the Access rule, so a null there becomes ''.
                Select Case l_strFieldType
                    Case "String"
                        Select Case l_strFieldName.ToUpper()
                            Case "MAIN_ENGINE", "GENE_ENGINE", "BOILER", "EVAPORATER"
                                'CHAR(50)を取得する $項目があり日付データが入るとエラーになるため
                                If Not IsDBNull(p_in_dr.GetValue(l_shtIdx)) Then
                                    If p_in_dr.GetValue(l_shtIdx) <> "" Then
                                        l_strqSQL &= "'" & chkEscapeString(p_in_dr.GetValue(l_shtIdx).ToString(), 0) & "'"
                                    Else
                                        l_strqSQL &= "NULL"
                                    End If
                                Else
                                    l_strqSQL &= "NULL"
                                End If
                            Case Else
                                l_strqSQL &= "'" & chkEscapeString(p_in_dr.GetValue(l_shtIdx).ToString(), 0) & "'"
                        End Select
                    Case "DateTime"
                        If IsDBNull(p_in_dr.GetValue(l_shtIdx)) Then
                            l_strqSQL &= "NULL"
                        Else
                            ' Dates are always written with # delimiters, because the target is
                            ' the Access file.
                            l_strqSQL &= "#" & Format(p_in_dr.GetValue(l_shtIdx), "yyyy/MM/dd HH:mm:ss") & "#"
                        End If
                    Case Else
                        ' Null numbers and flags are written as NULL here, while the restore paths
                        ' write 0 for them.
                        If IsDBNull(p_in_dr.GetValue(l_shtIdx)) Then
                            l_strqSQL &= "NULL"
                        Else
                            l_strqSQL &= p_in_dr.GetValue(l_shtIdx)
                        End If
                End Select
                l_shtFieldIdx += 1
            Next
            l_strqSQL &= ");"
            'コマンドオブジェクト設定
            setCommandObjOLEDB(p_out_cmd, Nothing, l_strqSQL)
            Try
                p_out_cmd.ExecuteNonQuery()
            Catch ex As Exception
                ' The console line includes the full statement, so the failing row can be found
                ' from it.
                Console.WriteLine("insertDataMDB " & ex.Message & " " & l_strqSQL)
                Throw
            End Try
            ' Counts only rows whose insert succeeded, because a failed insert rethrows before
            ' reaching here.
            glbDlg.lblCount.Text += 1
            glbDlg.lblCount.Refresh()
        End While
        glbDlg.lblCount.Text = ""
        glbDlg.lblCount.Refresh()
    End Sub
End Module
