' Applies two versioned schema patches to the common database. Each patch is guarded by a row in
' DBVER_SPICS keyed by ITEM_NO (3 for PO_Master, 4 for M_CATEGORY), whose PATCH_NO is compared
' with DB_VER. Both methods follow the same order: ensure DBVER_SPICS exists, read the stored
' patch number, delete that row, queue DDL into a string buffer, run it one statement at a time
' with per-statement error logging, then insert a fresh row carrying DB_VER. The SQL text branches
' on glbAppInfo.DB_TYPE: 0 selects Access syntax, any other value MySQL-style syntax. Data for
' glbCompanyID is migrated after the schema step.
Partial Module mdlPatch


    '-----------------------------------------------------------------------------
    '   PO_Masterテーブルが存在しない場合、作成する
    '-----------------------------------------------------------------------------

    Public Sub CreatePO_Master()
        ' Creates PO_Master in the common database and copies the company's PO_Master rows from
        ' the ship database. When item 3 already holds DB_VER or higher, it returns right after
        ' the check without touching either table.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim objCNN As Object = Nothing
        Dim objCMD As Object = Nothing
        ' SQLArray(20) has 21 slots. The Access branch queues at most five statements, at indices
        ' 0 to 4, and the other branch queues one.
        Dim SQLArray(20) As String
        Dim KeyIndex As Short = 0                                           'SQL文のキー

        ' The common connection stays open for the whole method and is closed either at the early
        ' return or in the Finally block.
        objCNN = openDatabase(glbCNN_CMNDB)
        'SQL文の設定
        setCommandObj(objCMD, objCNN, "")
        '## テーブルが存在しない場合、作成する。
        If glbAppInfo.DB_TYPE = 0 Then
            '   データベース確認(ADMAXC_DB.mdb)
            '   DBバージョン確認用のテーブル
            If MDBTableExists(glbCNN_CMNDB, "DBVER_SPICS") = False Then
                ' On Access the table is created only when MDBTableExists reports it missing. On
                ' the other database type, IF NOT EXISTS makes the statement a no-op on repeat, so
                ' SQLArray(0) is always non-empty there.
                SQLArray(0) = "CREATE TABLE DBVER_SPICS (ITEM_NO int not null, PATCH_NO VARCHAR(20));"
            End If
        Else
            '   DBVER_SPICS  (バージョンナンバー管理テーブル)
            SQLArray(0) = "CREATE TABLE IF NOT EXISTS DBVER_SPICS (" &
                          "ITEM_NO INT NOT NULL DEFAULT 1, " &
                          "PATCH_NO VARCHAR(20) NOT NULL DEFAULT '') " &
                          "CHARSET=cp932;"
        End If
        ' SQLArray(0) is empty only on Access when DBVER_SPICS already exists, which skips the
        ' create. A failing create is logged and printed to the console, but the patch carries on.
        If SQLArray(0) <> "" Then
            setCommandObj(objCMD, Nothing, SQLArray(0))
            Try
                log.InfoFormat("[DB] SQL Write Command : {0}", SQLArray(0))
                objCMD.ExecuteNonQuery()
            Catch ex As Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                Console.WriteLine("""CREATE TABLE DBVER_SPICS"" : [エラースルー] {0}", ex.Message)
            End Try
        End If

        SQLArray(0) = "SELECT PATCH_NO FROM DBVER_SPICS WHERE ITEM_NO=3;"
        setCommandObj(objCMD, Nothing, SQLArray(0))
        ' The stored PATCH_NO, passed through DECODE_Str, is compared with DB_VER as text rather
        ' than as a number, so ordering goes character by character; e.g. "10" sorts before "9".
        If DECODE_Str(objCMD.ExecuteScalar) >= DB_VER Then
            closeDatabase(objCNN)
            subDispose(objCMD)
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Exit Sub
        End If

        ' The old item-3 row is removed before the patch runs and re-inserted only at the end. If
        ' anything in between throws, no item-3 row remains until a later call completes the
        ' insert.
        SQLArray(0) = "DELETE FROM DBVER_SPICS WHERE ITEM_NO=3;"
        setCommandObj(objCMD, Nothing, SQLArray(0))
        log.InfoFormat("[DB] SQL Write Command : {0}", SQLArray(0))
        objCMD.ExecuteNonQuery()

        SQLArray(0) = ""
        ' KeyIndex starts at -1, so each "KeyIndex += 1" points at the next free slot, and the
        ' increment before the loop turns the last index into a count. Example: five Access
        ' statements leave KeyIndex at 4, then 5, so the loop runs 0 to 4; with nothing queued it
        ' goes from -1 to 0 and the loop body never runs.
        KeyIndex = -1
        If glbAppInfo.DB_TYPE = 0 Then
            '   データベース確認(ADMAXC_DB.mdb)
            If MDBTableExists(glbAppInfo.DB_PATH & "ADMAXC_DB.mdb", "PO_Master") = False Then
                KeyIndex += 1
                SQLArray(KeyIndex) = "CREATE TABLE PO_Master ("
                SQLArray(KeyIndex) &= "COMPANY_ID int not null, "
                ' po_id uses the Access counter type, so it is filled automatically; migrated rows
                ' later copy it into po_master_id.
                SQLArray(KeyIndex) &= "po_id counter primary key, "
                SQLArray(KeyIndex) &= "po_master_id int not null, "
                SQLArray(KeyIndex) &= "po_CODE int not null, "
                SQLArray(KeyIndex) &= "po_name TEXT(50));"

                KeyIndex += 1
                ' The Access CREATE TABLE here declares no defaults, so each default is set by a
                ' separate ALTER, which must run after the create in index order.
                SQLArray(KeyIndex) = "ALTER TABLE PO_Master ALTER COMPANY_ID SET DEFAULT 1 ;"

                KeyIndex += 1
                SQLArray(KeyIndex) = "ALTER TABLE PO_Master ALTER po_master_id SET DEFAULT 0 ;"
                KeyIndex += 1
                SQLArray(KeyIndex) = "ALTER TABLE PO_Master ALTER po_CODE SET DEFAULT 0 ;"
                KeyIndex += 1
                SQLArray(KeyIndex) = "ALTER TABLE PO_Master ALTER po_name SET DEFAULT """" ;"
            End If
        Else
            KeyIndex += 1
            ' A single statement covers the columns, their defaults, the auto-increment key and an
            ' index on COMPANY_ID, and IF NOT EXISTS makes it a no-op when PO_Master already
            ' exists.
            SQLArray(KeyIndex) = "CREATE TABLE IF NOT EXISTS PO_Master ("
            SQLArray(KeyIndex) &= "COMPANY_ID INT NOT NULL DEFAULT 1, "
            SQLArray(KeyIndex) &= "PO_ID INT NOT NULL PRIMARY KEY AUTO_INCREMENT, "
            SQLArray(KeyIndex) &= "PO_Master_ID INT NOT NULL DEFAULT 0, "
            SQLArray(KeyIndex) &= "PO_Code INT NOT NULL DEFAULT 0, "
            SQLArray(KeyIndex) &= "PO_Name VARCHAR(50) NOT NULL DEFAULT '', "
            SQLArray(KeyIndex) &= "INDEX SUB(COMPANY_ID)) "
            SQLArray(KeyIndex) &= "CHARSET=cp932;"
        End If

        '   パッチ更新
        KeyIndex += 1

        ' Each queued statement runs inside its own Try, so a failure is logged and the remaining
        ' statements are still attempted; e.g. if the create at index 0 fails, the four ALTERs
        ' still run.
        For index As Int16 = 0 To KeyIndex - 1
            Try
                setCommandObj(objCMD, Nothing, SQLArray(index))
                log.InfoFormat("[DB] SQL Write Command : {0}", SQLArray(index))
                objCMD.ExecuteNonQuery()
            Catch ex As Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            End Try
        Next

        '   ShipDBからPo_Masterのデータを移行する。
        Dim objSHPCNN As Object = Nothing
        Dim objSHPCMD As Object = Nothing
        Dim objSHPRead As Object = Nothing

        ' The ship database holds the source PO_Master rows. Both connections and both commands
        ' are released in the Finally below, on success and on exception alike.
        objSHPCNN = openDatabase(glbCNN_SHPDB)
        Try
        setCommandObj(objSHPCMD, objSHPCNN, "")
        '   現在登録されているPo_Masterのレコード数をチェックする。
        SQLArray(0) = "SELECT Count(*) FROM PO_Master WHERE Company_ID=" & glbCompanyID & ";"
        setCommandObj(objCMD, Nothing, SQLArray(0))
        ' The same count query runs against both databases, so both counts refer to the same
        ' company.
        Dim PoMasterWCnt As Short = objCMD.ExecuteScalar()
        setCommandObj(objSHPCMD, Nothing, SQLArray(0))
        ' Rows are copied only when the ship database has rows for the company and the common
        ' database has none, so a rerun after a completed copy does not insert them a second time.
        If CShort(objSHPCMD.ExecuteScalar()) > 0 And PoMasterWCnt = 0 Then
            'ShipDBに該当レコードが有る場合かつ査定DBに該当レコードが無い場合、移行する。
            'ShipDBから該当レコードの読み込み 。
            SQLArray(0) = "SELECT * FROM PO_Master WHERE Company_ID=" & glbCompanyID & " ORDER BY PO_ID;"
            setCommandObj(objSHPCMD, Nothing, SQLArray(0))
            objSHPRead = setDataReader(objSHPCMD)
            Do While objSHPRead.Read
                ' PO_ID is left out so the common table assigns new keys, and COMPANY_ID comes
                ' from glbCompanyID rather than from the source row.
                SQLArray(0) = "INSERT INTO PO_Master (COMPANY_ID, PO_Master_ID, PO_Code, PO_Name) VALUES ("
                SQLArray(0) &= glbCompanyID & ","
                ' A null PO_Master_ID becomes 0 through NULLToZERO, which marks the row for the
                ' UPDATE after the loop.
                SQLArray(0) &= NULLToZERO(objSHPRead("PO_Master_ID")) & ","
                SQLArray(0) &= objSHPRead("PO_CODE") & ","
                SQLArray(0) &= "'" & DECODE_Str2(objSHPRead("PO_NAME")) & "');"
                setCommandObj(objCMD, Nothing, SQLArray(0))
                log.InfoFormat("[DB] SQL Write Command : {0}", SQLArray(0))
                objCMD.ExecuteNonQuery()
            Loop
            closeDataReader(objSHPRead)
            '   Po_master_idFの移行
            SQLArray(0) = "UPDATE PO_Master SET PO_Master_ID=PO_ID WHERE COMPANY_ID=" & glbCompanyID & " AND PO_Master_ID=0;"
            setCommandObj(objCMD, Nothing, SQLArray(0))
            log.InfoFormat("[DB] SQL Write Command : {0}", SQLArray(0))
            objCMD.ExecuteNonQuery()
        End If

        '## パッチ成功時の更新処理
        SQLArray(0) = "INSERT INTO DBVER_SPICS (ITEM_NO, PATCH_NO) VALUES (3, '" & DB_VER & "');"
        setCommandObj(objCMD, Nothing, SQLArray(0))
        log.InfoFormat("[DB] SQL Write Command : {0}", SQLArray(0))
        objCMD.ExecuteNonQuery()

        Finally
            ' The reader is still open here only when the copy loop threw before the
            ' closeDataReader call after it.
            If objSHPRead IsNot Nothing AndAlso Not objSHPRead.IsClosed Then closeDataReader(objSHPRead)
            closeDatabase(objSHPCNN)
            closeDatabase(objCNN)
            subDispose(objSHPCMD)
            subDispose(objCMD)
        End Try
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    '-----------------------------------------------------------------------------
    '   M_Categoryテーブルに新規フィールドを追加する
    '-----------------------------------------------------------------------------
    Public Sub Alter_Table_M_CATEGORY()
        ' Adds CATEGORY_NO and COMPANY_ID to M_CATEGORY once per DB_VER (item 4). On every call,
        ' whatever the version check finds, it then fills those fields for the current company.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim objCNN As Object = Nothing
        Dim objCMD As Object = Nothing
        ' The buffer starts with indices 0 to 49, and every category row queued below takes one entry.
        Dim SQLArray() As String = {"", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", "",
            "", "", "", "", "", "", "", "", "", ""}  'SQL文バッファ
        Dim KeyIndex As Short = 0 'SQL文のキー

        objCNN = openDatabase(glbCNN_CMNDB)
        ' Everything after openDatabase sits inside this Try, so the Finally closes the connection
        ' and disposes the command on both success and exception.
        Try
        'SQL文の設定
        setCommandObj(objCMD, objCNN, "")
        '## テーブルが存在しない場合、作成する。
        If glbAppInfo.DB_TYPE = 0 Then
            '   データベース確認(ADMAXC_DB.mdb)
            '   DBバージョン確認用のテーブル
            If MDBTableExists(glbCNN_CMNDB, "DBVER_SPICS") = False Then
                SQLArray(0) = "CREATE TABLE DBVER_SPICS (ITEM_NO int not null, PATCH_NO TEXT(20));"
            End If
        Else
            '   DBVER_SPICS  (バージョンナンバー管理テーブル)
            SQLArray(0) = "CREATE TABLE IF NOT EXISTS DBVER_SPICS (" &
                          "ITEM_NO INT NOT NULL DEFAULT 1, " &
                          "PATCH_NO VARCHAR(20) NOT NULL DEFAULT '') " &
                          "CHARSET=cp932;"
        End If

        If SQLArray(0) <> "" Then
            setCommandObj(objCMD, Nothing, SQLArray(0))
            Try
                log.InfoFormat("[DB] SQL Write Command : {0}", SQLArray(0))
                objCMD.ExecuteNonQuery()
            Catch ex As Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                Console.WriteLine("""CREATE TABLE DBVER_SPICS"" : [エラースルー] {0}", ex.Message)
            End Try
        End If

        SQLArray(0) = "SELECT PATCH_NO FROM DBVER_SPICS WHERE ITEM_NO=4;"
        setCommandObj(objCMD, Nothing, SQLArray(0))
        ' An up-to-date version here skips only the schema block. The category migration after End
        ' If still runs.
        If DECODE_Str(objCMD.ExecuteScalar()) < DB_VER Then

            SQLArray(0) = "DELETE FROM DBVER_SPICS WHERE ITEM_NO=4;"
            setCommandObj(objCMD, Nothing, SQLArray(0))
            log.InfoFormat("[DB] SQL Write Command : {0}", SQLArray(0))
            objCMD.ExecuteNonQuery()

            '   ● テーブルの更新
            SQLArray(0) = ""
            KeyIndex = -1

            'Category_no のColumnが無ければ、更新テーブルに追加する。
            If Not HasField(objCNN, "M_CATEGORY", "CATEGORY_NO") Then
                If glbAppInfo.DB_TYPE = 0 Then
                    '   データベース確認(ADMAXC_DB.mdb)
                    KeyIndex += 1
                    ' Access needs the default set by a second statement. The other type declares
                    ' the default inline, and its ALTER names the admax_db schema explicitly.
                    SQLArray(KeyIndex) = "ALTER TABLE M_CATEGORY ADD COLUMN CATEGORY_NO INT ;"
                    KeyIndex += 1
                    SQLArray(KeyIndex) = "ALTER TABLE M_CATEGORY ALTER CATEGORY_NO SET DEFAULT 1 ;"
                Else
                    KeyIndex += 1
                    SQLArray(KeyIndex) = "ALTER TABLE admax_db.M_CATEGORY ADD COLUMN CATEGORY_NO INT DEFAULT 1 ;"
                End If
            End If
            'COMPANY_ID のColumnが無ければ、更新テーブルに追加する。
            If Not HasField(objCNN, "M_CATEGORY", "COMPANY_ID") Then
                If glbAppInfo.DB_TYPE = 0 Then
                    '   データベース確認(ADMAXC_DB.mdb)
                    KeyIndex += 1
                    SQLArray(KeyIndex) = "ALTER TABLE M_CATEGORY ADD COLUMN COMPANY_ID LONG;"
                    KeyIndex += 1
                    SQLArray(KeyIndex) = "ALTER TABLE M_CATEGORY ALTER COMPANY_ID SET DEFAULT 1 ;"
                Else
                    KeyIndex += 1
                    SQLArray(KeyIndex) = "ALTER TABLE admax_db.M_CATEGORY ADD COLUMN COMPANY_ID INT DEFAULT 1 ;"
                End If
            End If

            '   パッチ更新
            KeyIndex += 1
            ' Empty entries are skipped. Each failing statement is logged and printed with its
            ' index, and the loop moves on to the next one.
            For I As Int16 = 0 To KeyIndex - 1
                If SQLArray(I) <> "" Then       '   何もSQL文の無い場合を考慮
                    setCommandObj(objCMD, Nothing, SQLArray(I))
                    Try
                        log.InfoFormat("[DB] SQL Write Command : {0}", SQLArray(I))
                        objCMD.ExecuteNonQuery()
                    Catch ex As Exception
                        log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                        log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                        Console.WriteLine("Alter_Table_M_CATEGORY-1 {0}: [エラースルー] {1}", I.ToString, ex.Message)
                    End Try
                End If
            Next

            SQLArray(0) = "INSERT INTO DBVER_SPICS (ITEM_NO, PATCH_NO) VALUES (4, '" & DB_VER & "');"
            setCommandObj(objCMD, Nothing, SQLArray(0))
            log.InfoFormat("[DB] SQL Write Command : {0}", SQLArray(0))
            objCMD.ExecuteNonQuery()
        End If

        '   M_categoryからcategory_noへの移行
        '   Category_noの更新
        SQLArray(0) = "SELECT COUNT(*) FROM M_CATEGORY WHERE COMPANY_ID=" & glbCompanyID & ";"
        setCommandObj(objCMD, Nothing, SQLArray(0))
        KeyIndex = -1
        ' A count of zero means no row belongs to the current company yet, so rows are claimed or
        ' copied. Otherwise only the CATEGORY_NO numbering is handled.
        If objCMD.ExecuteScalar() <= 0 Then
            '   Shipでシステム一が0の時はCategory_noは設定されていない。
            If glbAppInfo.SYSMODE = 0 Then
                KeyIndex += 1
                ' With SYSMODE 0, every row in the table is assigned to the current company and
                ' numbered by its own CATEGORY_ID.
                SQLArray(KeyIndex) = "UPDATE M_CATEGORY SET COMPANY_ID=" & glbCompanyID & ", CATEGORY_NO=CATEGORY_ID;"
            Else
                Dim dt_Category As DataTable = Nothing
                ' SQLArray(0) is reused as scratch for this SELECT, and the first queued INSERT
                ' overwrites it. If no row matches, KeyIndex stays at -1 and the SELECT is never
                ' run by the write loop.
                SQLArray(0) = "SELECT * FROM M_CATEGORY WHERE COMPANY_ID Is Null Or COMPANY_ID=0 ORDER BY CATEGORY_CODE;"
                setCommandObj(objCMD, Nothing, SQLArray(0))
                setDataAdapter(objCMD, dt_Category)
                For I As Int16 = 0 To dt_Category.Rows.Count - 1
                    KeyIndex += 1
                    ' Once the 50 initial entries are used, the buffer grows one slot at a time,
                    ' keeping earlier entries, so any number of source rows can be queued.
                    If KeyIndex > SQLArray.GetUpperBound(0) Then ReDim Preserve SQLArray(KeyIndex)
                    SQLArray(KeyIndex) = "INSERT INTO M_CATEGORY (COMPANY_ID, CATEGORY_NO, CATEGORY_CODE, CATEGORY_NAME_E, CATEGORY_NAME_J) "
                    SQLArray(KeyIndex) &= "VALUES ("
                    SQLArray(KeyIndex) &= glbCompanyID & ","
                    ' The copy keeps the old CATEGORY_ID as its CATEGORY_NO, and CATEGORY_CODE has
                    ' its single quotes doubled to fit inside the SQL literal.
                    SQLArray(KeyIndex) &= dt_Category.Rows(I)("CATEGORY_ID") & ","
                    SQLArray(KeyIndex) &= "'" & dt_Category.Rows(I)("CATEGORY_CODE").ToString().Replace("'", "''") & "',"
                    SQLArray(KeyIndex) &= "'" & DECODE_Str2(dt_Category.Rows(I)("CATEGORY_NAME_E")) & "',"
                    SQLArray(KeyIndex) &= "'" & DECODE_Str2(dt_Category.Rows(I)("CATEGORY_NAME_J")) & "');"
                Next
            End If
        Else
            If glbAppInfo.SYSMODE = 0 Then
                '   Category_noに設定されていないレコードがある場合。
                SQLArray(0) = "SELECT Count(*) FROM M_CATEGORY WHERE CATEGORY_NO Is NULL;"
                setCommandObj(objCMD, Nothing, SQLArray(0))
                ' The update is queued only when some row has a null CATEGORY_NO, but once queued
                ' it renumbers every row in the table, not just those rows.
                If objCMD.ExecuteScalar() > 0 Then
                    KeyIndex += 1
                    SQLArray(KeyIndex) = "UPDATE M_CATEGORY SET CATEGORY_NO=CATEGORY_ID;"

                End If
            Else
                SQLArray(0) = "SELECT Count(*) FROM M_CATEGORY WHERE COMPANY_ID=" & glbCompanyID & " AND CATEGORY_NO Is NULL;"
                setCommandObj(objCMD, Nothing, SQLArray(0))
                If objCMD.ExecuteScalar() > 0 Then
                    '   Category_noに設定されていないレコードがある場合。
                    Dim dt_Category As DataTable = Nothing
                    ' Every row of the company is read, including rows that already have a
                    ' CATEGORY_NO, and each one is numbered from 1 in CATEGORY_CODE order.
                    SQLArray(0) = "SELECT * FROM M_CATEGORY WHERE COMPANY_ID=" & glbCompanyID & " ORDER BY CATEGORY_CODE;"
                    setCommandObj(objCMD, Nothing, SQLArray(0))
                    setDataAdapter(objCMD, dt_Category)
                    For I As Int16 = 0 To dt_Category.Rows.Count - 1
                        KeyIndex += 1
                        SQLArray(KeyIndex) = "UPDATE M_CATEGORY "
                        ' Example: sorted codes "A", "B", "C" produce UPDATEs setting CATEGORY_NO
                        ' to 1, 2 and 3. Rows sharing a code are all matched by each of their
                        ' UPDATEs, so they end with the last number given to that code.
                        SQLArray(KeyIndex) &= "SET CATEGORY_NO=" & I + 1 & " "
                        SQLArray(KeyIndex) &= "WHERE CATEGORY_CODE='" & dt_Category.Rows(I)("CATEGORY_CODE").ToString().Replace("'", "''") & "' "
                        SQLArray(KeyIndex) &= "AND COMPANY_ID=" & glbCompanyID & ";"
                    Next
                End If
            End If
        End If
        ' Same conversion as in the schema block: the last used index becomes a count, and -1
        ' becomes 0 so that nothing runs.
        KeyIndex += 1

        ' Statements run in queue order, which is what makes the later renumbering UPDATEs win
        ' where codes repeat.
        For I As Int16 = 0 To KeyIndex - 1
            If SQLArray(I) <> "" Then       '   何もSQL文の無い場合を考慮
                setCommandObj(objCMD, Nothing, SQLArray(I))
                Try
                    log.InfoFormat("[DB] SQL Write Command : {0}", SQLArray(I))
                    objCMD.ExecuteNonQuery()
                Catch ex As Exception
                    log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                    log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                    Console.WriteLine("Alter_Table_M_CATEGORY()-2 {0}: [エラースルー] {1}", I.ToString, ex.Message)
                End Try
            End If
        Next

        Finally
            closeDatabase(objCNN)
            subDispose(objCMD)
        End Try
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub
End Module
