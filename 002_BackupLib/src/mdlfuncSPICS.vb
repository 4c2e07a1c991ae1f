Imports System.IO
Imports System.Windows.Forms
Imports BackupLib.mdlSub

''' <summary>
''' Copies one company's ADMAX and SPICS data between the server databases (admax_db/spics_db) and
''' Access .mdb files, in both directions. backupMySQL_SPICS builds ADMAXC_DB.mdb from a template
''' and fills it with company master tables. It also builds one SPICSC_DB_&lt;SHIP_CODE&gt;.mdb for
''' each ship whose SYSTEM_FLAG2 is TRUE, reading ships from admax_db and per-ship tables from
''' spics_db. restore_ADMAXC_DB_SPICS merges the backed-up master data, in one transaction, into
''' either glbDBPATH's ADMAXC_DB.mdb or ADMAX_DB, depending on glbDBTYPE, and maps ship IDs across
''' by SHIP_CODE. restore_SPICSC_DB_SPICS works only on .mdb files in glbDBPATH, while
''' restoreMySQL_SPICSC_DB_SPICS reloads SPICS_DB from the backup files; both walk the SYSTEM_FLAG2
''' ship list and clear the flag for ships with no file. Progress goes to glbDlg's ProgressBarB
''' during backup and to ProgressBarR/lblCountR during restore.
''' </summary>
Module mdlfuncSPICS

    '******************************************************************************
    '　機能：MySQL(admax_db, spics_db)をバックアップする関数(SPICS)
    '　引数：p_DEST_PATH(String)  　：書き出し先フォルダパス
    '　戻値：なし
    '******************************************************************************

    Public Sub backupMySQL_SPICS(ByVal p_DEST_PATH As String)
        ' Nine admax_db tables go into the single ADMAXC_DB.mdb. Every query filters on
        ' glbCompanyID, and the Select Case in the loop adds an extra filter for three of them.
        Dim DBINFO_NAME() As String = {"M_COMPANY", "M_SHIP", "MM_EQUIPMENT" _
                                       , "M_EQUIPMENT", "M_OPTION", "M_PERSON", "SUPPLIER_Master", "PO_Master", "M_EQUIP_CONV"}
        ' Twelve spics_db tables are copied once per ship. The restore routines repeat this exact
        ' list, and restoreMySQL_SPICSC_DB_SPICS also lists their key columns, so any table added
        ' here must be added in all of those places.
        Dim DBINFO_NAME_SPICS() As String = {"Annual_List", "CSMD_History", "CSMD_List" _
                                       , "DELIV_History", "DELIV_List", "ImpExp_History", "ORDER_History", "ORDER_List", "PARTS_Master" _
                                       , "STORES_Master", "CODE_CONV", "IHM_Master"}

        Dim iADMAXDBConStr As String        '全てのデータベース接続
        Dim iSPICSDBConStr As String        '全てのデータベース接続

        ' Throughout this module the second argument is 1 when a database name is given and 0 when
        ' an .mdb file path is given.
        iADMAXDBConStr = setStrConn("admax_db", 1)
        iSPICSDBConStr = setStrConn("spics_db", 1)

        ' The bar starts with one step per ADMAX table. The per-ship steps are only added once the
        ' ship count is known from the Count(*) query.
        glbDlg.ProgressBarB.Value = 0
        glbDlg.ProgressBarB.Minimum = 0
        glbDlg.ProgressBarB.Maximum = DBINFO_NAME.Length
        glbDlg.ProgressBarB.Visible = True
        glbDlg.ProgressBarB.Refresh()

        Dim iCn1 As Object = Nothing
        Dim iCmd1 As Object = Nothing
        Dim iDr1 As Object = Nothing
        Dim iCn2 As Object = Nothing
        Dim iCmd2 As Object = Nothing
        Dim iDr2 As Object = Nothing
        Dim iCnO As Object = Nothing        'Connection object (OLE)
        Dim iCmdO As Object = Nothing       'Command object (OLE)

        '** ADMAX_DB(MySQL)への接続 **
        iCn1 = openDatabase(iADMAXDBConStr)  'DBをオープン
        ' The command is first bound to iCn1 with empty SQL. Later calls pass Nothing for the
        ' connection, which reuses the same command with new SQL text.
        setCommandObj(iCmd1, iCn1, "")          'コマンドオブジェクトを取得

        Dim iSqlupd As String
        ''*** ADMAXC_DB *********************************
        ''** MySQLを出力(M_COMPANY以外Copy) **
        iSqlupd = "SELECT Count(*) FROM M_SHIP WHERE COMPANY_ID=" & glbCompanyID & " AND SYSTEM_FLAG2=TRUE;"
        setCommandObj(iCmd1, Nothing, iSqlupd)

        Dim iMaxSYSCNT As Short
        ' ExecuteScalar returns the number of this company's ships flagged with SYSTEM_FLAG2,
        ' which is the number of SPICSC_DB files the second half will write.
        iMaxSYSCNT = iCmd1.ExecuteScalar()
        If iMaxSYSCNT > 0 Then
            ' Example: 9 ADMAX tables and 3 flagged ships give Maximum = 9 + 12 × 3 = 45, which
            ' matches the one increment per ADMAX table and per ship table below.
            glbDlg.ProgressBarB.Maximum = glbDlg.ProgressBarB.Maximum + (DBINFO_NAME_SPICS.Length * iMaxSYSCNT)
        End If

        '雛型からコピー
        File.Copy(glbAPPPATH & "\Template\ADMAXC_DB.mdb", glbINIPATH & "\Temp\ADMAXC_DB.mdb", True)
        'ALTER TABLE
        AlterTableADMAXCDB(glbINIPATH & "\Temp\ADMAXC_DB.mdb")

        ''** ACCESSを出力(M_COMPANY以外Copy) **
        iCnO = openDatabaseOLEDB(setStrConn(glbINIPATH & "\Temp\ADMAXC_DB.mdb", 0)) 'DBをオープン
        ' The temp ADMAXC_DB.mdb has just been overwritten with a fresh template copy and altered
        ' by AlterTableADMAXCDB, so each run starts from the template. iCmdO is the insert target
        ' for every table in the loop.
        setCommandObjOLEDB(iCmdO, iCnO, "")          'コマンドオブジェクトを取得

        Dim i As Short
        ' Each pass reads one table from admax_db and writes it into the same-named table of the
        ' temp .mdb.
        For i = 0 To DBINFO_NAME.Length - 1
            iSqlupd = "SELECT * FROM " & DBINFO_NAME(i) & " "
            iSqlupd = iSqlupd & "WHERE COMPANY_ID=" & glbCompanyID

            ' M_SHIP keeps only SPICS-flagged ships, M_EQUIPMENT only rows with SPICS_USE, and
            ' M_OPTION only SYSTEM_NO=2. All other tables copy every row of the company.
            Select Case DBINFO_NAME(i)
                Case "M_SHIP"
                    iSqlupd = iSqlupd & " AND SYSTEM_FLAG2=TRUE;"
                Case "M_EQUIPMENT"
                    iSqlupd = iSqlupd & " AND SPICS_USE=TRUE;"
                Case "M_OPTION"
                    iSqlupd = iSqlupd & " AND SYSTEM_NO=2;"
                Case Else
                    iSqlupd = iSqlupd & ";" '全データ
            End Select

            setCommandObj(iCmd1, Nothing, iSqlupd)

            Try
                ' insertDataMDB receives the open reader and the Access command, and writes the
                ' rows into the table named by its first argument.
                iDr1 = setDataReader(iCmd1)    'データReaderオブジェクトを取得
                insertDataMDB(DBINFO_NAME(i), iDr1, iCmdO)    'バックアップデータを出力

            Catch ex As Exception
                WriteTraceLog("mdlfuncSPICS -> backupMySQL_SPICS() " & ex.ToString, Nothing)
                ' The error is logged and rethrown, so the backup stops at the first failing
                ' table. Finally still closes the reader before the exception leaves the method.
                Throw
            Finally
                closeDataReader(iDr1)

            End Try
            glbDlg.ProgressBarB.Value = glbDlg.ProgressBarB.Value + 1

        Next

        ' The ADMAXC file is closed before the per-ship files are opened, because iCnO and iCmdO
        ' are reused for each ship's file.
        closeDatabaseOLEDB(iCnO)      '参照しているDBをクローズ

        ''*** SPICSC_DB_xxx***********************************

        iCn2 = openDatabase(iSPICSDBConStr)  'DBをオープン
        ' A second server connection, to spics_db, carries the per-table readers. The ship reader
        ' opened next on iCmd1 stays open for the whole loop.
        setCommandObj(iCmd2, iCn2, "")          'コマンドオブジェクトを取得

        '** MySQLを出力(M_COMPANY以外Copy) **
        iSqlupd = "SELECT * FROM M_SHIP WHERE COMPANY_ID=" & glbCompanyID & " AND SYSTEM_FLAG2=TRUE;"
        setCommandObj(iCmd1, Nothing, iSqlupd)
        ' This reader drives the ship loop and stays open until after the loop. Its SHIP_CODE
        ' names each file, and its SHIP_ID filters each SPICS table.
        iDr1 = setDataReader(iCmd1)

        Do While iDr1.Read()

            '雛型からコピー
            File.Copy(glbAPPPATH & "\Template\SPICSC_DB_xxx.mdb", glbINIPATH & "\Temp\SPICSC_DB_" & iDr1.Item("SHIP_CODE") & ".mdb", True)
            'ALTER TABLE
            AlterTableSPICSCDB(glbINIPATH & "\Temp\SPICSC_DB_" & iDr1.Item("SHIP_CODE") & ".mdb")

            ''** ACCESSを出力(M_COMPANY以外Copy) **
            iCnO = openDatabaseOLEDB(setStrConn(glbINIPATH & "\Temp\SPICSC_DB_" & iDr1.Item("SHIP_CODE") & ".mdb", 0)) 'DBをオープン
            ' For each ship, SPICSC_DB_xxx.mdb from the template is copied to
            ' SPICSC_DB_<SHIP_CODE>.mdb with overwrite, altered, and opened. A ship code that
            ' repeats would overwrite the earlier ship's file.
            setCommandObjOLEDB(iCmdO, iCnO, "")          'コマンドオブジェクトを取得

            Dim k As Short
            For k = 0 To DBINFO_NAME_SPICS.Length - 1
                iSqlupd = "SELECT * FROM " & DBINFO_NAME_SPICS(k) & " "
                ' Rows are selected by company and by the admax_db SHIP_ID of the current ship.
                ' The restore routines later replace both IDs, because IDs can differ on the
                ' target.
                iSqlupd = iSqlupd & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & iDr1.Item("SHIP_ID") & ";"

                setCommandObj(iCmd2, Nothing, iSqlupd)

                Try
                    iDr2 = setDataReader(iCmd2)    'データReaderオブジェクトを取得
                    insertDataMDB(DBINFO_NAME_SPICS(k), iDr2, iCmdO)    'バックアップデータを出力
                    Console.WriteLine("backupMySQL_SPICS-2 " & DBINFO_NAME_SPICS(k))
                Catch ex As Exception
                    Console.WriteLine("backupMySQL_SPICS-2 " & ex.Message)
                    ' Unlike the ADMAX loop, only the message goes to the console, not to the
                    ' trace log. The exception still propagates after Finally closes iDr2.
                    Throw
                Finally
                    closeDataReader(iDr2)

                End Try
                ' One step per ship table, matching the 12 × ship count added to Maximum.
                glbDlg.ProgressBarB.Value = glbDlg.ProgressBarB.Value + 1

            Next
            closeDatabaseOLEDB(iCnO)      '参照しているDBをクローズ
        Loop

        ' The ship reader is closed before iCn2 and iCn1. The readers and connections are only
        ' closed when every table succeeds, because the rethrown exceptions skip these lines.
        closeDataReader(iDr1)
        closeDatabase(iCn2)             '参照しているDBをクローズ
        closeDatabase(iCn1)             '参照しているDBをクローズ

    End Sub

    '******************************************************************************
    '　機能：MySQL(admax_db)をリストアする関数(SPICS)
    '　引数：inDB(String)  　：リストア元フォルダパス
    '******************************************************************************

    Public Function restore_ADMAXC_DB_SPICS(ByVal inDB As String) As Boolean

        ' Returns True only after all stages commit. On any exception it rolls back, logs, shows a
        ' message box, and returns False instead of throwing. iCn1 and its commands read the
        ' backup .mdb, and iCn2 and iCmd2 write the target.
        Dim iCn1 As Object = Nothing
        Dim iCmd1 As Object = Nothing
        Dim iCmdO As Object = Nothing       'Command object (OLE)
        Dim iDr1 As Object = Nothing
        Dim iDrO As Object = Nothing
        Dim iCn2 As Object = Nothing
        Dim iCmd2 As Object = Nothing
        Dim iTrans As Object = Nothing      'Transaction object

        Dim iSqlupd As String    'SQL保持
        Dim iSqlInsertUpdate As String    'SQL保持
        Dim iOptData As String
        Dim k As Short      'カウンタ
        Dim l As Integer      'ループ用
        Dim str As String
        Dim iConnStr As String

        '追加（同じデータが存在する場合はエラーになる）
        Dim iSQL As String

        ''--------------------------------------
        'OLE接続の設定
        '--------------------------------------
        iConnStr = setStrConn(inDB & "ADMAXC_DB.mdb", 0)

        '** MDB(OLE)への接続 **
        iCn1 = openDatabaseOLEDB(iConnStr)  'DBをオープン
        ' Two commands share the backup connection. iCmd1 drives the outer readers, and iCmdO runs
        ' lookups and the inner equipment reader while an iCmd1 reader is still open.
        setCommandObjOLEDB(iCmd1, iCn1, "")          'コマンドオブジェクトを取得

        '' ACCESSから読込(全レコード) **
        setCommandObjOLEDB(iCmdO, iCn1, "")          'コマンドオブジェクトを取得

        '--------------------------------------
        'OLE接続の設定
        '--------------------------------------
        If glbDBTYPE = 0 Then   'Access
            ' glbDBTYPE 0 restores into the local ADMAXC_DB.mdb. Any other value restores into the
            ' ADMAX_DB server database. Date literals and escaping below follow the same switch.
            iConnStr = setStrConn(glbDBPATH & "ADMAXC_DB.mdb", 0)
        Else
            iConnStr = setStrConn("ADMAX_DB", 1)
        End If

        'DB入れ替え（切断）
        iCn2 = openDatabase(iConnStr)    'DBをオープン
        setCommandObj(iCmd2, iCn2, "")        'コマンドオブジェクトを取得
        ' Every write below goes through iCmd2, the command handed to setTransaction together with
        ' iCn2, so the Commit or RollBack at the end covers the whole restore.
        iTrans = setTransaction(iCn2, iCmd2) 'トランザクション開始

        glbDlg.ProgressBarR.Value = 0
        glbDlg.ProgressBarR.Minimum = 0
        ' Eight steps: ships, options, equipment conversion, suppliers, persons (counted even when
        ' skipped), two for MM_EQUIPMENT (one before and one after), and M_EQUIPMENT.
        glbDlg.ProgressBarR.Maximum = 8

        Dim iCNT As Short

        Try
            ''*******************************************************************
            ''船データを追加更新
            ''*******************************************************************
            iSqlupd = "SELECT * FROM M_SHIP ORDER BY SHIP_NAME;"

            ' Ships are read in SHIP_NAME order. They are merged into the target by SHIP_CODE,
            ' because backup SHIP_ID values need not match the target.
            setCommandObjOLEDB(iCmd1, Nothing, iSqlupd)
            iDr1 = setDataReaderOLEDB(iCmd1)

            Do While iDr1.Read

                ''-- 差異がないかチェック ---------------------
                iSqlupd = "SELECT Count(*) FROM M_SHIP WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_CODE='" & chkEscapeString(iDr1.Item("SHIP_CODE").ToString, CShort(glbDBTYPE)) & "';"
                ' Counts target ships of this company with the same code. A missing ship is
                ' inserted; an existing one only gets its SPICS flag switched on, and its other
                ' columns are left unchanged.
                setCommandObj(iCmd2, Nothing, iSqlupd)
                If iCmd2.ExecuteScalar <= 0 Then
                    ''*******************************************************************
                    '' 追加（新規レコード）
                    ''*******************************************************************
                    iSQLInsertUpdate = "INSERT INTO M_SHIP (COMPANY_ID"
                    ' Builds the column list from the backup reader's own fields. COMPANY_ID is
                    ' already written first, and SHIP_ID is left out so the target assigns its
                    ' own.
                    For iCNT = 0 To iDr1.FieldCount - 1
                        Select Case iDr1.GetName(iCNT).ToString.ToUpper
                            Case "COMPANY_ID", "SHIP_ID"
                            Case Else
                                iSQLInsertUpdate = iSQLInsertUpdate & ","
                                iSQLInsertUpdate = iSQLInsertUpdate & iDr1.GetName(iCNT)
                        End Select
                    Next
                    iSQLInsertUpdate = iSQLInsertUpdate & ") VALUES ("
                    iSQLInsertUpdate = iSQLInsertUpdate & glbCompanyID.ToString & ","
                    ' k counts the values written after COMPANY_ID, so a comma is put before every
                    ' value except the first.
                    k = 0
                    For iCNT = 0 To iDr1.FieldCount - 1
                        Select Case iDr1.GetName(iCNT).ToString.ToUpper
                            Case "COMPANY_ID", "SHIP_ID"
                            Case Else
                                If k > 0 Then
                                    iSQLInsertUpdate = iSQLInsertUpdate & ", "
                                End If
                                ' The value format comes from the column's .NET type. Strings are
                                ' escaped and quoted, and DateTime is NULL or formatted text. Any
                                ' other type writes 0 for NULL, or else the value as is.
                                Select Case iDr1.GetFieldType(iCNT).Name
                                    Case "String"
                                        str = chkEscapeString(iDr1.GetValue(iCNT).ToString, glbDBTYPE)
                                        iSQLInsertUpdate = iSQLInsertUpdate & "'" & str & "'"
                                    Case "DateTime"
                                        If IsDBNull(iDr1.GetValue(iCNT)) Then
                                            iSQLInsertUpdate = iSQLInsertUpdate & "NULL"
                                        Else
                                            If glbDBTYPE = 0 Then
                                                ' Access (glbDBTYPE 0) needs #...# around date
                                                ' literals; the server gets a quoted string in the
                                                ' same yyyy/MM/dd HH:mm:ss format.
                                                iSQLInsertUpdate = iSQLInsertUpdate & "#" & Format(iDr1.GetValue(iCNT), "yyyy/MM/dd HH:mm:ss") & "#"
                                            Else
                                                iSQLInsertUpdate = iSQLInsertUpdate & "'" & Format(iDr1.GetValue(iCNT), "yyyy/MM/dd HH:mm:ss") & "'"
                                            End If
                                        End If
                                    Case Else
                                        If IsDBNull(iDr1.GetValue(iCNT)) Then
                                            iSQLInsertUpdate = iSQLInsertUpdate & "0"
                                        Else
                                            iSQLInsertUpdate = iSQLInsertUpdate & iDr1.GetValue(iCNT)
                                        End If
                                End Select
                                k = k + 1
                        End Select
                    Next
                    ' Example with fields COMPANY_ID, SHIP_ID, SHIP_CODE, SHIP_NAME and
                    ' glbCompanyID 5: INSERT INTO M_SHIP (COMPANY_ID,SHIP_CODE,SHIP_NAME) VALUES
                    ' (5,'A1', 'Name');
                    iSQLInsertUpdate = iSQLInsertUpdate & ");"
                Else
                    ''*******************************************************************
                    '' 更新（既にレコードが存在する場合）
                    ''*******************************************************************
                    iSQLInsertUpdate = "UPDATE M_SHIP SET SYSTEM_FLAG2=True WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_CODE='" & _
                                    chkEscapeString(iDr1.Item("SHIP_CODE").ToString, CShort(glbDBTYPE)) & "';"
                End If
                ' Runs either the INSERT or the flag UPDATE built above, one statement per backup
                ' ship.
                setCommandObj(iCmd2, Nothing, iSQLInsertUpdate)
                iCmd2.ExecuteNonQuery()
            Loop
            closeDataReaderOLEDB(iDr1)

            glbDlg.ProgressBarR.Value = glbDlg.ProgressBarR.Value + 1

            ''*******************************************************************
            ''M_OPTION削除
            ''*******************************************************************

            iSqlupd = "DELETE FROM M_OPTION WHERE COMPANY_ID=" & glbCompanyID & " AND SYSTEM_NO=2;"
            ' All of the company's SYSTEM_NO=2 options are removed first, so the insert below
            ' cannot collide with an existing row.
            setCommandObj(iCmd2, Nothing, iSqlupd)
            iCmd2.ExecuteNonQuery()

            iSqlupd = "SELECT * FROM M_OPTION WHERE SYSTEM_NO=2;"
            setCommandObjOLEDB(iCmd1, Nothing, iSqlupd)

            iDr1 = setDataReaderOLEDB(iCmd1)

            ' Only the first SYSTEM_NO=2 row of the backup is used. If there is none, the company
            ' ends with no SPICS option row.
            If iDr1.Read() Then
                ' The column list is 20 OPTION_FLAG, 5 OPTION_DATA, 5 OPTION_STR and 5 CONTROL_VAL
                ' columns, which with COMPANY_ID and SYSTEM_NO gives 37 columns.
                iOptData = "INSERT INTO M_OPTION (COMPANY_ID, SYSTEM_NO, "
                For l = 1 To 20
                    iOptData = iOptData & "OPTION_FLAG" & l & ","
                Next
                For l = 1 To 5
                    iOptData = iOptData & "OPTION_DATA" & l & ","
                Next
                For l = 1 To 5
                    iOptData = iOptData & "OPTION_STR" & l & ","
                Next
                For l = 1 To 5
                    iOptData = iOptData & "CONTROL_VAL" & l & ","
                Next

                ' Each loop adds a trailing comma, so the last character is cut off before the
                ' list is closed. The same is done again after the values.
                iOptData = iOptData.Substring(0, iOptData.Length - 1) & ") VALUES ("
                iOptData = iOptData & glbCompanyID & ","
                iOptData = iOptData & "2,"
                For l = 1 To 20
                    ' A NULL flag or data value is written as 0; anything else is appended as it
                    ' stands.
                    iOptData = iOptData & IIf(IsDBNull(iDr1.Item("OPTION_FLAG" & l)) = True, "0", iDr1.Item("OPTION_FLAG" & l)) & ","
                Next
                For l = 1 To 5
                    iOptData = iOptData & IIf(IsDBNull(iDr1.Item("OPTION_DATA" & l)) = True, "0", iDr1.Item("OPTION_DATA" & l)) & ","
                Next
                For l = 1 To 5
                    ' A NULL text value becomes an empty quoted string ''; anything else is
                    ' escaped and quoted.
                    iOptData = iOptData & IIf(IsDBNull(iDr1.Item("OPTION_STR" & l)) = True, "''", "'" & chkEscapeString(iDr1.Item("OPTION_STR" & l).ToString, CShort(glbDBTYPE)) & "'") & ","
                Next
                For l = 1 To 5
                    iOptData = iOptData & IIf(IsDBNull(iDr1.Item("CONTROL_VAL" & l)) = True, "''", "'" & chkEscapeString(iDr1.Item("CONTROL_VAL" & l).ToString, CShort(glbDBTYPE)) & "'") & ","
                Next
                iOptData = iOptData.Substring(0, iOptData.Length - 1) & ");"
                setCommandObj(iCmd2, Nothing, iOptData)
                iCmd2.ExecuteNonQuery()

            End If
            closeDataReaderOLEDB(iDr1)

            glbDlg.ProgressBarR.Value = glbDlg.ProgressBarR.Value + 1

            ''*******************************************************************
            ''M_EQUIP_CONV
            ''*******************************************************************

            iSqlupd = "DELETE FROM M_EQUIP_CONV WHERE COMPANY_ID=" & glbCompanyID & ";"
            ' The company's conversion rows are replaced completely by the backup rows, not
            ' merged.
            setCommandObj(iCmd2, Nothing, iSqlupd)
            iCmd2.ExecuteNonQuery()

            iSqlupd = "SELECT * FROM M_EQUIP_CONV ORDER BY CONV_ID"

            setCommandObjOLEDB(iCmd1, Nothing, iSqlupd)
            iDr1 = setDataReaderOLEDB(iCmd1)

            Do While iDr1.Read()
                iSql = "INSERT INTO M_EQUIP_CONV(COMPANY_ID, SHIP_ID, DEPT_CODE, EQUIP_CODE, CUSTOM_EQUIP_CODE, " & _
                               "PMS_USE, SPICS_USE, APPLICATION_FLAG) VALUES("
                iSql = iSql & glbCompanyID & ", "
                ' The backup SHIP_ID is the default, kept when the backup has no ship with that ID
                ' or the ship has no code.
                Dim iConvShipID As Object = iDr1.Item("SHIP_ID")
                ' Looks up the ship's code in the backup. The code is the link to the target's own
                ' SHIP_ID.
                setCommandObjOLEDB(iCmdO, Nothing, "SELECT SHIP_CODE FROM M_SHIP WHERE SHIP_ID=@SHIP_ID;")
                iCmdO.Parameters.AddWithValue("@SHIP_ID", iConvShipID)
                Dim iConvShipCode As Object = iCmdO.ExecuteScalar()
                ' Parameters are cleared right after each lookup, because iCmdO and iCmd2 are
                ' reused with concatenated SQL that has no parameters.
                iCmdO.Parameters.Clear()
                If iConvShipCode IsNot Nothing AndAlso Not IsDBNull(iConvShipCode) Then
                    setCommandObj(iCmd2, Nothing, "SELECT SHIP_ID FROM M_SHIP WHERE COMPANY_ID=@COMPANY_ID AND SHIP_CODE=@SHIP_CODE;")
                    iCmd2.Parameters.AddWithValue("@COMPANY_ID", glbCompanyID)
                    iCmd2.Parameters.AddWithValue("@SHIP_CODE", iConvShipCode.ToString())
                    ' Replaces the backup ID with the target SHIP_ID of the same company and ship
                    ' code. Those ships were created or flagged in the M_SHIP stage.
                    iConvShipID = iCmd2.ExecuteScalar()
                    iCmd2.Parameters.Clear()
                End If
                iSql = iSql & iConvShipID & ", "
                iSql = iSql & "'" & DECODE_Str(iDr1.Item("DEPT_CODE")) & "', "
                iSql = iSql & "'" & DECODE_Str(iDr1.Item("EQUIP_CODE")) & "', "
                iSql = iSql & "'" & DECODE_Str(iDr1.Item("CUSTOM_EQUIP_CODE")) & "', "
                ' PMS_USE and SPICS_USE are appended unquoted, as the reader returns them.
                iSql = iSql & iDr1.Item("PMS_USE") & ", "
                iSql = iSql & iDr1.Item("SPICS_USE") & ", "
                iSql = iSql & "'" & DECODE_Str(iDr1.Item("APPLICATION_FLAG")) & "');"
                setCommandObj(iCmd2, Nothing, iSql)
                iCmd2.ExecuteNonQuery()

            Loop
            closeDataReaderOLEDB(iDr1)

            glbDlg.ProgressBarR.Value = glbDlg.ProgressBarR.Value + 1

            ''*******************************************************************
            ''SUPPLIER_Master
            ''*******************************************************************
            iSql = "DELETE FROM SUPPLIER_Master WHERE COMPANY_ID=" & glbCompanyID & ";"
            ' Suppliers are also replaced wholesale for the company.
            setCommandObj(iCmd2, Nothing, iSql)
            iCmd2.ExecuteNonQuery()

            iSql = "SELECT * FROM SUPPLIER_Master ORDER BY SUPP_ID"
            setCommandObjOLEDB(iCmd1, Nothing, iSql)
            iDr1 = setDataReaderOLEDB(iCmd1)

            Do While iDr1.Read()
                iSql = "INSERT INTO SUPPLIER_Master(COMPANY_ID, SUPPLIER_ID, SUPPLIER_CODE, SUPPLIER_NAME, CURRENCY, CURRENCY_RATE, COUNTRY, ADDRESS, TEL, "
                iSql = iSql & "FAX, Email, PERSON, MAIL_TEMPLATE_ID, DEL, DISP, ZIP, LOCATION, TNID) VALUES("
                iSql = iSql & glbCompanyID & ", "
                ' Unlike ships, SUPPLIER_ID is carried over from the backup, so existing
                ' references to supplier IDs stay valid.
                iSql = iSql & iDr1.Item("SUPPLIER_ID") & ", "
                iSql = iSql & "'" & DECODE_Str(iDr1.Item("SUPPLIER_CODE")) & "', "
                iSql = iSql & "'" & DECODE_Str(iDr1.Item("SUPPLIER_NAME")) & "', "
                iSql = iSql & "'" & DECODE_Str(iDr1.Item("CURRENCY")) & "', "
                iSql = iSql & "'" & DECODE_Str(iDr1.Item("CURRENCY_RATE")) & "', "
                iSql = iSql & "'" & DECODE_Str(iDr1.Item("COUNTRY")) & "', "
                iSql = iSql & "'" & DECODE_Str(iDr1.Item("ADDRESS")) & "', "
                iSql = iSql & "'" & DECODE_Str(iDr1.Item("TEL")) & "', "
                iSql = iSql & "'" & DECODE_Str(iDr1.Item("FAX")) & "', "
                iSql = iSql & "'" & DECODE_Str(iDr1.Item("Email")) & "', "
                iSql = iSql & "'" & DECODE_Str(iDr1.Item("PERSON")) & "', "
                ' MAIL_TEMPLATE_ID goes through NULLToZERO and DEL and DISP are appended unquoted;
                ' the text columns go through DECODE_Str and are quoted.
                iSql = iSql & NULLToZERO(iDr1.Item("MAIL_TEMPLATE_ID")) & ", "
                iSql = iSql & iDr1.Item("DEL") & ", "
                iSql = iSql & iDr1.Item("DISP") & ", "
                iSql = iSql & "'" & DECODE_Str(iDr1.Item("ZIP")) & "', "
                iSql = iSql & "'" & DECODE_Str(iDr1.Item("LOCATION")) & "', "
                iSql = iSql & "'" & DECODE_Str(iDr1.Item("TNID")) & "');"
                setCommandObj(iCmd2, Nothing, iSql)
                iCmd2.ExecuteNonQuery()

            Loop
            closeDataReaderOLEDB(iDr1)

            glbDlg.ProgressBarR.Value = glbDlg.ProgressBarR.Value + 1

            'SPICS単独の場合はPERSON 初期化をしない
            If checkSYSTEM_USE(iCmd2, glbDBTYPE, 2) = False Then
                ''*******************************************************************
                ''M_PERSON削除
                ''*******************************************************************
                iSql = "DELETE FROM M_PERSON WHERE COMPANY_ID=" & glbCompanyID & ";"
                ' Persons are deleted and reloaded only when checkSYSTEM_USE(iCmd2, glbDBTYPE, 2)
                ' returns False; otherwise the target's M_PERSON rows stay unchanged.
                setCommandObj(iCmd2, Nothing, iSql)
                iCmd2.ExecuteNonQuery()

                ''*******************************************************************
                ''M_PERSON
                ''*******************************************************************
                iSql = "SELECT * FROM M_PERSON ORDER BY PERSON_ID"

                setCommandObjOLEDB(iCmd1, Nothing, iSql)
                iDr1 = setDataReaderOLEDB(iCmd1)

                Do While iDr1.Read()
                    iSql = "INSERT INTO M_PERSON (COMPANY_ID, PERSON_ID, USER_NAME, USER_PASSWORD, USER_RANK, USER_RIGHT) "
                    iSql = iSql & "VALUES (" & glbCompanyID.ToString & ", "
                    ' PERSON_ID is kept from the backup, and the text fields are escaped for the
                    ' target type.
                    iSql = iSql & iDr1.Item("PERSON_ID").ToString & ", "
                    iSql = iSql & "'" & chkEscapeString(iDr1.Item("USER_NAME").ToString, CShort(glbDBTYPE)) & "', "
                    iSql = iSql & "'" & chkEscapeString(iDr1.Item("USER_PASSWORD").ToString, CShort(glbDBTYPE)) & "', "
                    iSql = iSql & "'" & chkEscapeString(iDr1.Item("USER_RANK").ToString, CShort(glbDBTYPE)) & "', "
                    iSql = iSql & iDr1.Item("USER_RIGHT") & ");"
                    setCommandObj(iCmd2, Nothing, iSql)
                    iCmd2.ExecuteNonQuery()
                Loop
                closeDataReaderOLEDB(iDr1)
            End If
            glbDlg.ProgressBarR.Value = glbDlg.ProgressBarR.Value + 1

            ''*******************************************************************
            ''MM_EQUIPMENT復元（M_EQUIPMENTはSHIP単位なので先に処理）
            ''*******************************************************************
            glbDlg.ProgressBarR.Value = glbDlg.ProgressBarR.Value + 1
            ''最初に全て消す
            iSqlupd = "DELETE FROM MM_EQUIPMENT WHERE COMPANY_ID=" & glbCompanyID & ";"
            ' All of the company's MM_EQUIPMENT rows are deleted first. M_EQUIPMENT is handled
            ' afterwards, per ship.
            setCommandObj(iCmd2, Nothing, iSqlupd)
            iCmd2.ExecuteNonQuery()

            'カウンター初期化
            glbDlg.lblCountR.Text = "0"
            ' lblCountR is a running row count. It is parsed back with CDbl and incremented for
            ' each inserted row.
            glbDlg.lblCountR.Refresh()

            iSQL = "SELECT * FROM MM_EQUIPMENT;"

            setCommandObjOLEDB(iCmd1, Nothing, iSQL)
            iDr1 = setDataReaderOLEDB(iCmd1)

            Do While iDr1.Read
                ''*******************************************************************
                '' 追加（新規データ）
                ''*******************************************************************
                iSQLInsertUpdate = "INSERT INTO MM_EQUIPMENT (COMPANY_ID"
                ' EQUIP_ID is left out of the column list so the target assigns its own.
                ' COMPANY_ID is replaced by glbCompanyID.
                For iCNT = 0 To iDr1.FieldCount - 1
                    Select Case iDr1.GetName(iCNT).ToString.ToUpper
                        Case "COMPANY_ID", "EQUIP_ID"
                        Case Else
                            iSQLInsertUpdate = iSQLInsertUpdate & ","
                            iSQLInsertUpdate = iSQLInsertUpdate & iDr1.GetName(iCNT)
                    End Select
                Next
                iSQLInsertUpdate = iSQLInsertUpdate & ") VALUES ("
                iSQLInsertUpdate = iSQLInsertUpdate & glbCompanyID.ToString & ","
                k = 0
                For iCNT = 0 To iDr1.FieldCount - 1
                    Select Case iDr1.GetName(iCNT).ToString.ToUpper
                        Case "COMPANY_ID", "EQUIP_ID"
                        Case Else
                            If k > 0 Then
                                iSQLInsertUpdate = iSQLInsertUpdate & ", "
                            End If
                            ' Only String columns are quoted here, and there is no DateTime
                            ' branch. Every other type gets 0 for NULL, or else the value as is.
                            If iDr1.GetFieldType(iCNT).Name = "String" Then
                                str = chkEscapeString(iDr1.GetValue(iCNT).ToString, CShort(glbDBTYPE))
                                iSQLInsertUpdate = iSQLInsertUpdate & "'" & str & "'"
                            Else
                                If IsDBNull(iDr1.GetValue(iCNT)) Then
                                    iSQLInsertUpdate = iSQLInsertUpdate & "0"
                                Else
                                    iSQLInsertUpdate = iSQLInsertUpdate & iDr1.GetValue(iCNT)
                                End If
                            End If
                            k = k + 1
                    End Select
                Next
                iSQLInsertUpdate = iSQLInsertUpdate & ");"

                setCommandObj(iCmd2, Nothing, iSQLInsertUpdate)
                iCmd2.ExecuteNonQuery()

                'カウンタアップ
                glbDlg.lblCountR.Text = CStr(CDbl(glbDlg.lblCountR.Text) + 1)
                glbDlg.lblCountR.Refresh()
            Loop
            closeDataReaderOLEDB(iDr1)
            glbDlg.ProgressBarR.Value = glbDlg.ProgressBarR.Value + 1

            ''*******************************************************************
            ''M_EQUIPMENT復元（MM_EQUIPMENTに含まれないレコードを追加する）
            ''*******************************************************************

            iSqlupd = "SELECT * FROM M_SHIP ORDER BY SHIP_NAME;"

            setCommandObjOLEDB(iCmd1, Nothing, iSqlupd)
            ' A second pass over the backup ships. The ships now exist in the target, so each
            ' one's target SHIP_ID can be found.
            iDr1 = setDataReaderOLEDB(iCmd1)

            Do While iDr1.Read

                'カウンター初期化
                glbDlg.lblCountR.Text = "0"
                ' The counter restarts for each ship and counts that ship's equipment rows.
                glbDlg.lblCountR.Refresh()

                ''-- 差異がないかチェック ---------------------

                iSqlupd = "SELECT SHIP_ID FROM M_SHIP "
                ' Finds the target SHIP_ID by company and SHIP_CODE, the same key the M_SHIP stage
                ' used.
                iSqlupd = iSqlupd & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_CODE='" & chkEscapeString(iDr1.Item("SHIP_CODE").ToString, CShort(glbDBTYPE)) & "';"

                setCommandObj(iCmd2, Nothing, iSqlupd)
                iCmd2.ExecuteNonQuery()
                Dim iShipID As Integer
                ' The scalar is read into an Integer and used as the target ship in every
                ' statement for this ship.
                iShipID = iCmd2.ExecuteScalar

                iSqlupd = "DELETE FROM M_EQUIPMENT "
                iSqlupd = iSqlupd & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & iShipID & " "
                ' Only equipment that is SPICS-only (PMS_USE FALSE, SPICS_USE TRUE) is removed.
                ' Rows that PMS also uses stay, and are matched and updated below.
                iSqlupd = iSqlupd & "AND PMS_USE=FALSE AND SPICS_USE=TRUE;"

                setCommandObj(iCmd2, Nothing, iSqlupd)
                iCmd2.ExecuteNonQuery()

                iSqlupd = "SELECT * FROM M_EQUIPMENT "
                ' This reads the backup, so the filter uses the backup's own SHIP_ID from iDr1,
                ' not iShipID.
                iSqlupd = iSqlupd & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & iDr1.Item("SHIP_ID") & ";"

                setCommandObjOLEDB(iCmdO, Nothing, iSqlupd)
                ' The inner reader runs on iCmdO so that iDr1, on iCmd1 over the same backup
                ' connection, can stay open.
                iDrO = setDataReaderOLEDB(iCmdO)
                Do While iDrO.Read
                    '〇レコード存在チェック
                    iSqlupd = "SELECT Count(*) FROM M_EQUIPMENT "
                    ' Equipment is matched by DEPT_CODE plus EQUIP_CODE within the target ship,
                    ' not by EQUIP_ID.
                    iSqlupd = iSqlupd & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & iShipID & " "
                    iSqlupd = iSqlupd & "AND DEPT_CODE='" & chkEscapeString(iDrO.Item("DEPT_CODE").ToString, CShort(glbDBTYPE)) & "' AND EQUIP_CODE='" & chkEscapeString(iDrO.Item("EQUIP_CODE").ToString, CShort(glbDBTYPE)) & "';"
                    setCommandObj(iCmd2, Nothing, iSqlupd)

                    If iCmd2.ExecuteScalar <= 0 Then
                        ''*******************************************************************
                        '' 追加（新規レコード）
                        ''*******************************************************************
                        iSqlupd = "INSERT INTO M_EQUIPMENT (COMPANY_ID,SHIP_ID"
                        ' SHIP_ID is left out as well, because iShipID is written in its place
                        ' right after COMPANY_ID.
                        For iCNT = 0 To iDrO.FieldCount - 1
                            Select Case iDrO.GetName(iCNT).ToString.ToUpper
                                Case "COMPANY_ID", "EQUIP_ID", "SHIP_ID"

                                Case Else
                                    iSqlupd = iSqlupd & ","
                                    iSqlupd = iSqlupd & iDrO.GetName(iCNT)
                            End Select
                        Next
                        iSqlupd = iSqlupd & ") VALUES ("
                        iSqlupd = iSqlupd & glbCompanyID.ToString & ","
                        iSqlupd = iSqlupd & iShipID.ToString & ","
                        k = 0
                        For iCNT = 0 To iDrO.FieldCount - 1
                            Select Case iDrO.GetName(iCNT).ToString.ToUpper
                                Case "COMPANY_ID", "EQUIP_ID", "SHIP_ID"
                                Case Else
                                    If k > 0 Then
                                        iSqlupd = iSqlupd & ", "
                                    End If
                                    Select Case iDrO.GetFieldType(iCNT).Name
                                        Case "String"
                                            str = chkEscapeString(iDrO.GetValue(iCNT).ToString, glbDBTYPE)
                                            iSqlupd = iSqlupd & "'" & str & "'"
                                        Case "DateTime"
                                            If IsDBNull(iDrO.GetValue(iCNT)) Then
                                                iSqlupd = iSqlupd & "NULL"
                                            Else
                                                If glbDBTYPE = 0 Then
                                                    iSqlupd = iSqlupd & "#" & Format(iDrO.GetValue(iCNT), "yyyy/MM/dd HH:mm:ss") & "#"
                                                Else
                                                    iSqlupd = iSqlupd & "'" & Format(iDrO.GetValue(iCNT), "yyyy/MM/dd HH:mm:ss") & "'"
                                                End If
                                            End If
                                        Case Else
                                            If IsDBNull(iDrO.GetValue(iCNT)) Then
                                                iSqlupd = iSqlupd & "0"
                                            Else
                                                iSqlupd = iSqlupd & iDrO.GetValue(iCNT)
                                            End If
                                    End Select
                                    k = k + 1
                            End Select
                        Next
                        iSqlupd = iSqlupd & ");"
                    Else
                        ''*******************************************************************
                        '' 更新（既にレコードが存在する場合）（SPICS使用にする）
                        ''*******************************************************************
                        iSqlupd = "UPDATE M_EQUIPMENT SET SPICS_USE=TRUE "
                        ' For an existing row, SPICS use is switched on and the name, type, model
                        ' and maker are refreshed from the backup. All other columns are left as
                        ' they are.
                        iSqlupd = iSqlupd & ", Equip_Name='" & chkEscapeString(iDrO.Item("Equip_Name").ToString(), CShort(glbDBTYPE)) & _
                                    "' , Equip_Type='" & chkEscapeString(iDrO.Item("Equip_Type").ToString(), CShort(glbDBTYPE)) & "' "
                        iSqlupd = iSqlupd & ", Equip_Model='" & chkEscapeString(iDrO.Item("Equip_Model").ToString(), CShort(glbDBTYPE)) & _
                                    "' , Maker_Name='" & chkEscapeString(iDrO.Item("Maker_Name").ToString(), CShort(glbDBTYPE)) & "' "
                        iSqlupd = iSqlupd & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & iShipID & " "
                        iSqlupd = iSqlupd & "AND DEPT_CODE='" & chkEscapeString(iDrO.Item("DEPT_CODE").ToString, CShort(glbDBTYPE)) & "' AND EQUIP_CODE='" & chkEscapeString(iDrO.Item("EQUIP_CODE").ToString, CShort(glbDBTYPE)) & "';"
                    End If

                    setCommandObj(iCmd2, Nothing, iSqlupd)
                    iCmd2.ExecuteNonQuery()

                    'カウンタアップ
                    glbDlg.lblCountR.Text = CStr(CDbl(glbDlg.lblCountR.Text) + 1)
                    glbDlg.lblCountR.Refresh()
                Loop
                closeDataReaderOLEDB(iDrO)
            Loop
            closeDataReaderOLEDB(iDr1)

            glbDlg.ProgressBarR.Value = glbDlg.ProgressBarR.Value + 1
            ' The commit happens only after all stages have run. The True result is set only after
            ' Commit returns.
            iTrans.Commit() 'コミット
            restore_ADMAXC_DB_SPICS = True
        Catch ex As Exception
            ' Every write through iCmd2 is undone. The backup .mdb was only read, so it is
            ' unchanged.
            iTrans.RollBack() '取り消し
            restore_ADMAXC_DB_SPICS = False
            WriteTraceLog("mdlfuncSPICS -> restore_ADMAXC_DB_SPICS() " & ex.ToString, Nothing)
            glbMSG = "SYSTEM Error !! " & vbCrLf & ex.Message
            gclsMessageBox.Show(glbMSG, glbAPPTITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
        Finally
            ' Runs on success and on failure. It clears the counter label and releases both
            ' readers, all three commands and both connections.
            glbDlg.lblCountR.Text = ""
            glbDlg.lblCountR.Refresh()
            If Not IsNothing(iDr1) Then closeDataReaderOLEDB(iDr1)      'データReaderオブジェクト開放
            If Not IsNothing(iDrO) Then closeDataReaderOLEDB(iDrO)      'データReaderオブジェクト開放
            subDispose(iCmdO)         'コマンドオブジェクト開放
            subDispose(iCmd1)         'コマンドオブジェクト開放
            closeDatabaseOLEDB(iCn1)      '参照しているDBをクローズ
            subDispose(iCmd2)         'コマンドオブジェクト開放
            closeDatabase(iCn2)       '参照している接続中のDBをクローズ
        End Try
    End Function

    '******************************************************************************
    '　機能：MySQL(SPICSC_DB_xxx.mdb)をリストアする関数(SPICS)
    '　引数：inDB(String)  　：リストア元フォルダパス
    '******************************************************************************

    Public Sub restore_SPICSC_DB_SPICS(ByVal inDB As String)

        ' Replaces glbDBPATH's SPICSC_DB files with the backup's files, then uses glbDBPATH's
        ' ADMAXC_DB.mdb to fix ship flags and stamp current IDs into each file. It has no
        ' transaction and no error handling, so exceptions propagate to the caller.
        Dim iCn1 As Object = Nothing
        Dim iCmd1 As Object = Nothing
        Dim iDr1 As Object = Nothing
        Dim iCn2 As Object = Nothing
        Dim iCmd2 As Object = Nothing

        Dim i As Short      'ループ用
        Dim j As Short      'ループ用
        Dim iDirInfo As DirectoryInfo

        iDirInfo = New DirectoryInfo(inDB)

        ''*******************************************************************
        ''SPICSC_DB_**.mdb削除
        ''*******************************************************************
        subDeleteFile(glbDBPATH, "SPICSC_DB*.mdb")

        ''*******************************************************************
        ''SPICSC_DB_**.mdb移動
        ''*******************************************************************

        'ProgressBar設定
        glbDlg.ProgressBarR.Value = 0
        glbDlg.ProgressBarR.Minimum = 0
        ' The maximum counts every .mdb in the folder, including ADMAXC_DB.mdb, and the loop steps
        ' once for each file, so the bar still reaches its end.
        glbDlg.ProgressBarR.Maximum = iDirInfo.GetFiles("*.mdb").Count

        For Each inFile As FileInfo In iDirInfo.GetFiles("*.mdb")
            ' ADMAXC_DB.mdb is left in the backup folder. Every other .mdb is moved, not copied,
            ' so the backup folder loses them.
            If inFile.Name <> "ADMAXC_DB.mdb" Then
                '一つのデータベースの内容を移動
                File.Move(inFile.FullName, glbDBPATH & inFile.Name)
            End If
            glbDlg.ProgressBarR.Value = glbDlg.ProgressBarR.Value + 1
        Next

        ''*******************************************************************
        ''情報設定
        ''*******************************************************************
        Dim DBINFO_NAME_SPICS() As String = {"Annual_List", "CSMD_History", "CSMD_List" _
                                       , "DELIV_History", "DELIV_List", "ImpExp_History", "ORDER_History", "ORDER_List", "PARTS_Master" _
                                       , "STORES_Master", "CODE_CONV", "IHM_Master"}

        ''*******************************************************************
        ''ADMAXC_DBに登録してある船にMATCHするMDBが存在しない場合船DELETE
        ''*******************************************************************

        'DB換装（接続）
        iCn1 = openDatabaseOLEDB(setStrConn(glbDBPATH & "ADMAXC_DB.mdb", 0))    'DBをオープン
        ' This is the ADMAXC_DB.mdb in glbDBPATH, the same file restore_ADMAXC_DB_SPICS writes
        ' when glbDBTYPE is 0.
        setCommandObjOLEDB(iCmd1, iCn1, "")     'コマンドオブジェクトを取得
        Dim strSQL As String = ""

        strSQL = "SELECT * FROM M_SHIP "
        strSQL = strSQL & "WHERE Company_ID=" & glbCompanyID & " AND SYSTEM_FLAG2=TRUE "
        strSQL = strSQL & "ORDER BY SHIP_CODE;"

        setCommandObjOLEDB(iCmd1, Nothing, strSQL)    'コマンドオブジェクトを取得
        ' The ship rows are loaded up front into iDr1, which is indexed by row below. This frees
        ' iCmd1 for the UPDATE statements inside the loop.
        setDataAdapterOLEDB(iCmd1, iDr1)

        For i = 0 To iDr1.Rows.Count - 1
            '登録した船のSPICSが存在しなければ削除
            If File.Exists(glbDBPATH & "SPICSC_DB_" & iDr1.Rows(i).Item("SHIP_CODE") & ".mdb") = False Then
                ' A flagged ship with no SPICSC_DB_<SHIP_CODE>.mdb loses its SPICS flag.
                strSQL = "UPDATE M_SHIP SET SYSTEM_FLAG2=FALSE "
                strSQL = strSQL & "WHERE Company_ID=" & glbCompanyID & " AND SHIP_ID=" & iDr1.Rows(i).Item("SHIP_ID") & ";"

                setCommandObjOLEDB(iCmd1, Nothing, strSQL)    'コマンドオブジェクトを取得
                iCmd1.ExecuteNonQuery()
            Else
                'DB換装（接続）
                iCn2 = openDatabaseOLEDB(setStrConn(glbDBPATH & "SPICSC_DB_" & iDr1.Rows(i).Item("SHIP_CODE") & ".mdb", 0))    'DBをオープン
                ' Each ship's file is opened in turn on iCn2 and closed before the next ship.
                setCommandObjOLEDB(iCmd2, iCn2, "")     'コマンドオブジェクトを取得

                For j = 0 To DBINFO_NAME_SPICS.Count - 1
                    ' Every row in each of the 12 tables is stamped with the current company and
                    ' this ship's SHIP_ID, with no WHERE clause. This replaces the IDs the file
                    ' held at backup time.
                    strSQL = "UPDATE " & DBINFO_NAME_SPICS(j) & " " & "SET Company_ID=" & CStr(glbCompanyID) & ", SHIP_ID=" & iDr1.Rows(i).Item("SHIP_ID") & ";"

                    setCommandObjOLEDB(iCmd2, Nothing, strSQL)    'コマンドオブジェクトを取得
                    iCmd2.ExecuteNonQuery()
                Next
                subDispose(iCmd2)
                closeDatabaseOLEDB(iCn2)
            End If

        Next
        ' deleteM_SHIP runs once after all ships are handled, with the Access command and 0; the
        ' server restore calls it with 1.
        deleteM_SHIP(iCmd1, 0)
        subDispose(iCmd1)
        closeDatabaseOLEDB(iCn1)

    End Sub

    '******************************************************************************
    '　機能：MySQL(SPICSC_DB_**.mdb)をリストアする関数(SPICS)
    '　引数：inDB(String)  　：リストア元フォルダパス
    '******************************************************************************

    Public Function restoreMySQL_SPICSC_DB_SPICS(ByVal inDB As String) As Boolean

        Dim DBINFO_NAME_SPICS() As String = {"Annual_List", "CSMD_History", "CSMD_List" _
                                       , "DELIV_History", "DELIV_List", "ImpExp_History", "ORDER_History", "ORDER_List", "PARTS_Master" _
                                       , "STORES_Master", "CODE_CONV", "IHM_Master"}

        ' Reloads SPICS_DB, ship by ship, from the SPICSC_DB_<SHIP_CODE>.mdb files in inDB. The
        ' ship list comes from ADMAX_DB. Returns True only after commit; on error it rolls back,
        ' shows a message and returns False, the default value of the Boolean result.
        Dim iCn1 As Object = Nothing
        Dim iCmd1 As Object = Nothing
        Dim iDr1 As Object = Nothing
        Dim iCnO As Object = Nothing        'Connection object (OLE)
        Dim iCmdO As Object = Nothing       'Command object (OLE)
        Dim iDrO As Object = Nothing
        Dim iCn2 As Object = Nothing
        Dim iCmd2 As Object = Nothing
        Dim iTrans As Object = Nothing      'Transaction object

        Dim iSqlupd As String    'SQL保持
        Dim i As Short      'ループ用
        Dim j As Short      'ループ用
        Dim k As Short      'ループ用
        Dim n As Short
        ''*******************************************************************
        ''MySQL復元
        ''*******************************************************************
        Dim strSQL As String = ""
        Dim str As String = ""

        '** ADMAX_DB(MySQL)への接続 **
        iCn1 = openDatabase(setStrConn("ADMAX_DB", 1))  'DBをオープン
        ' iCn1 (ADMAX_DB) supplies the ship list and takes the flag updates. It is not part of the
        ' transaction opened on SPICS_DB below.
        setCommandObj(iCmd1, iCn1, "")          'コマンドオブジェクトを取得

        'DB換装（接続）
        iCn2 = openDatabase(setStrConn("SPICS_DB", 1))    'DBをオープン
        setCommandObj(iCmd2, iCn2, "")          'コマンドオブジェクトを取得
        ' Only the deletes and inserts through iCmd2 on SPICS_DB are transactional. A SYSTEM_FLAG2
        ' change made through iCmd1 stays even if this transaction rolls back.
        iTrans = setTransaction(iCn2, iCmd2) 'トランザクション開始

        'ProgressBar設定
        glbDlg.ProgressBarR.Value = 0
        glbDlg.ProgressBarR.Minimum = 0
        glbDlg.ProgressBarR.Maximum = DBINFO_NAME_SPICS.Length

        Try

            ''*******************************************************************
            ''船なしのデータを一時削除
            ''*******************************************************************

            strSQL = "SELECT * FROM M_SHIP "
            strSQL = strSQL & "WHERE Company_ID=" & glbCompanyID & " AND SYSTEM_FLAG2=TRUE "
            strSQL = strSQL & "ORDER BY SHIP_CODE;"

            setCommandObj(iCmd1, Nothing, strSQL)    'コマンドオブジェクトを取得
            setDataAdapter(iCmd1, iDr1)

            ' One progress step per table per ship. For example, 4 ships give 12 × 4 = 48 steps.
            ' Ships without a backup file add no steps, so the bar may stop short.
            glbDlg.ProgressBarR.Maximum = DBINFO_NAME_SPICS.Length * iDr1.Rows.Count
            For i = 0 To iDr1.Rows.Count - 1
                'SHIP_ID DELETE（DATABASEのFOREIGN KEYにするべき）
                For j = 0 To DBINFO_NAME_SPICS.Length - 1
                    ' The ship's existing rows are deleted from all 12 tables first, even when no
                    ' backup file exists for it.
                    strSQL = "DELETE FROM " & DBINFO_NAME_SPICS(j) & " "
                    strSQL = strSQL & "WHERE Company_ID=" & glbCompanyID & " AND SHIP_ID=" & iDr1.Rows(i).Item("SHIP_ID") & ";"
                    setCommandObj(iCmd2, Nothing, strSQL)    'コマンドオブジェクトを取得
                    iCmd2.ExecuteNonQuery()
                Next

                '登録した船のADMAX、SPICSが存在しなければ削除
                If File.Exists(inDB & "SPICSC_DB_" & iDr1.Rows(i).Item("SHIP_CODE") & ".mdb") = False Then
                    ' A ship with no backup file loses its SPICS flag in ADMAX_DB, and its SPICS
                    ' data, just deleted, is not restored.
                    strSQL = "UPDATE M_SHIP SET SYSTEM_FLAG2=FALSE "
                    strSQL = strSQL & "WHERE Company_ID=" & glbCompanyID & " AND SHIP_ID=" & iDr1.Rows(i).Item("SHIP_ID") & ";"

                    setCommandObj(iCmd1, Nothing, strSQL)    'コマンドオブジェクトを取得
                    iCmd1.ExecuteNonQuery()
                Else
                    'DB換装（接続）
                    iCnO = openDatabaseOLEDB(setStrConn(inDB & "SPICSC_DB_" & iDr1.Rows(i).Item("SHIP_CODE") & ".mdb", 0))    'DBをオープン
                    ' The ship's backup file is opened on iCnO. Its command is disposed and the
                    ' file closed after all 12 tables.
                    setCommandObjOLEDB(iCmdO, iCnO, "")     'コマンドオブジェクトを取得

                    For j = 0 To DBINFO_NAME_SPICS.Length - 1
                        glbDlg.lblCountR.Text = "0"
                        glbDlg.lblCountR.Refresh()

                        'バックアップのデータを読込
                        iSqlupd = "SELECT * FROM " & DBINFO_NAME_SPICS(j) & ";"

                        setCommandObjOLEDB(iCmdO, Nothing, iSqlupd)
                        iDrO = setDataReaderOLEDB(iCmdO)
                        Do While iDrO.Read

                            ' n counts the values written after the fixed COMPANY_ID and SHIP_ID,
                            ' so a comma goes before every value but the first.
                            n = 0

                            iSqlupd = "INSERT INTO " & DBINFO_NAME_SPICS(j) & " (COMPANY_ID,SHIP_ID"
                            For k = 0 To iDrO.FieldCount - 1
                                Select Case iDrO.GetName(k).ToString.ToUpper

                                    ' COMPANY_ID and SHIP_ID are written from current values, and
                                    ' the listed *_ID key columns are left out so SPICS_DB assigns
                                    ' new ones. The same list must appear in both loops so that
                                    ' the columns and values line up.
                                    Case "COMPANY_ID", "SHIP_ID", "ANNUAL_L_ID", "CSMD_H_ID", "CSMD_L_ID", "DELIV_H_ID", _
                                                    "DELIV_L_ID", "IMPEXP_ID", "ORDER_H_ID", "ORDER_L_ID", "PARTS_ID", "STORES_ID"

                                    Case Else
                                        iSqlupd = iSqlupd & ","
                                        iSqlupd = iSqlupd & iDrO.GetName(k)
                                End Select
                            Next
                            iSqlupd = iSqlupd & ") VALUES ("
                            iSqlupd = iSqlupd & glbCompanyID.ToString & ","
                            ' The SHIP_ID comes from ADMAX_DB's ship row, not from the backup
                            ' file, so the rows attach to the current ship.
                            iSqlupd = iSqlupd & iDr1.Rows(i).Item("SHIP_ID").ToString & ","

                            For k = 0 To iDrO.FieldCount - 1
                                Select Case iDrO.GetName(k).ToString.ToUpper
                                    Case "COMPANY_ID", "SHIP_ID", "ANNUAL_L_ID", "CSMD_H_ID", "CSMD_L_ID", "DELIV_H_ID", _
                                            "DELIV_L_ID", "IMPEXP_ID", "ORDER_H_ID", "ORDER_L_ID", "PARTS_ID", "STORES_ID"

                                    Case Else
                                        If n > 0 Then
                                            iSqlupd = iSqlupd & ", "
                                        End If
                                        Select Case iDrO.GetFieldType(k).Name
                                            Case "String"
                                                ' Escaping always uses type 1 and dates are always
                                                ' quoted, because the target here is always the
                                                ' server database.
                                                str = chkEscapeString(iDrO.GetValue(k).ToString, 1)
                                                iSqlupd = iSqlupd & "'" & str & "'"
                                            Case "DateTime"
                                                If IsDBNull(iDrO.GetValue(k)) Then
                                                    iSqlupd = iSqlupd & "NULL"
                                                Else
                                                    iSqlupd = iSqlupd & "'" & Format(iDrO.GetValue(k), "yyyy/MM/dd HH:mm:ss") & "'"
                                                End If
                                            Case Else
                                                If IsDBNull(iDrO.GetValue(k)) Then
                                                    iSqlupd = iSqlupd & "0"
                                                Else
                                                    iSqlupd = iSqlupd & iDrO.GetValue(k)
                                                End If
                                        End Select
                                        n = n + 1
                                End Select
                            Next
                            iSqlupd = iSqlupd & ");"

                            ' One INSERT is run per backup row, and lblCountR counts the rows for
                            ' the current table.
                            setCommandObj(iCmd2, Nothing, iSqlupd)
                            iCmd2.ExecuteNonQuery()

                            'カウンタアップ
                            glbDlg.lblCountR.Text = CStr(CDbl(glbDlg.lblCountR.Text) + 1)
                            glbDlg.lblCountR.Refresh()
                        Loop
                        closeDataReaderOLEDB(iDrO)
                        glbDlg.lblCountR.Text = ""
                        glbDlg.lblCountR.Refresh()

                        ' One step per restored table.
                        glbDlg.ProgressBarR.Value = glbDlg.ProgressBarR.Value + 1
                        glbDlg.ProgressBarR.Refresh()
                    Next
                    subDispose(iCmdO)         'コマンドオブジェクト開放
                    closeDatabaseOLEDB(iCnO)      '参照しているDBをクローズ

                End If
            Next

            ' After the commit, iCmd2 and iCn2 are released at once. The Finally block releases
            ' them again, because iCn2 still holds a value.
            iTrans.Commit() 'コミット
            subDispose(iCmd2)         'コマンドオブジェクト開放

            closeDatabase(iCn2)       '参照しているDBをクローズ

            ' deleteM_SHIP runs on the ADMAX_DB command with 1 after the SPICS_DB changes are
            ' committed, so a failure here cannot roll them back.
            deleteM_SHIP(iCmd1, 1)

            restoreMySQL_SPICSC_DB_SPICS = True
        Catch ex As Exception
            ' Rolls back the SPICS_DB deletes and inserts. Flag changes already made on iCn1 are
            ' not affected.
            iTrans.RollBack() '取り消し
            WriteTraceLog("mdlfuncSPICS -> restore_SPICSC_DB_SPICS() " & ex.ToString, Nothing)
            glbMSG = "SYSTEM Error !! " & vbCrLf & ex.Message
            gclsMessageBox.Show(glbMSG, glbAPPTITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
        Finally
            ' Cleanup runs whether or not an error occurred. The last ship's backup file and the
            ' SPICS_DB connection are closed only if they were opened.
            If Not IsNothing(iCnO) Then
                subDispose(iCmdO)         'コマンドオブジェクト開放
                closeDatabaseOLEDB(iCnO)      '参照している接続中のDBをクローズ
            End If
            If Not IsNothing(iCn2) Then
                subDispose(iCmd2)         'コマンドオブジェクト開放
                closeDatabase(iCn2)       '参照している接続中のDBをクローズ
            End If

            subDispose(iCmd1)         'コマンドオブジェクト開放
            closeDatabase(iCn1)       '参照している接続中のDBをクローズ
        End Try
    End Function
End Module
