' Upgrades the supplier master table in the common database to patch level DB_VER and records that
' level so the upgrade is skipped once applied. In HQ mode, CreateSupplierMaster makes sure a
' version table exists, reads the patch string stored under item 2 and returns early if it is
' already at or past DB_VER. Otherwise it deletes that marker, fills a string array with DDL for
' the Access (.mdb) or MySQL backend chosen by DB_TYPE, appends an insert of the new marker, and
' runs the statements in order. The connection and command are late-bound Objects, which Option
' Strict Off allows.
Option Strict Off
Option Explicit On

Imports log4net

Partial Module mdlPatch
    '************************************************************************************************
    ' Ver.1.3.0 データベース管理テーブル項目追加
    '************************************************************************************************
    Private Const DB_VER As String = "1300g"

    Private ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

#Region " 発注先マスタテーブル "

    '===============================================================================
    '　機能： テーブル項目を追加する
    '　機能説明：アップデートクエリーを実行する
    '===============================================================================
    Public Sub CreateSupplierMaster()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Both are typed Object, so calls such as ExecuteNonQuery and ExecuteScalar are resolved
        ' at run time.
        Dim objCmnCon As Object = Nothing
        Dim objCmnCmd As Object = Nothing

        ' Holds indexes 0 to 20. The longest path, creating a new Access table, uses 0 to 18 for
        ' DDL and 19 for the marker insert, so any added statement needs a larger array.
        Dim strSQL(20) As String    'SQL文
        ' Holds the index of the last filled slot until just before the execution loop, where it
        ' becomes a count.
        Dim intCnt As Short         'SQL文配列指標

        intCnt = 0
        ' The connection is opened before the HQ test, so the close at the end is also reached in
        ' other modes.
        objCmnCon = mdlDBCtl.openDatabase(glbCNN_CMNDB)
        ' Later calls pass Nothing as the connection and change only the SQL text.
        Call mdlDBCtl.setCommandObj(objCmnCmd, objCmnCon, "")
        '管理データベースに対しては行なわない

        If glbAppInfo.SYSMODE = SystemMode.HQ Then
            ' DB_TYPE 0 takes the Access path (TEXT, counter, file-based table check); any other
            ' value takes the MySQL path.
            If glbAppInfo.DB_TYPE = 0 Then
                ' This Access branch has no IF NOT EXISTS, so the table is checked first. If it
                ' exists, strSQL(0) is left as Nothing.
                If mdlDBCtl.MDBTableExists(glbCNN_CMNDB, "DBVER_SPICS") = False Then
                    strSQL(0) = "CREATE TABLE DBVER_SPICS (ITEM_NO int not null, PATCH_NO TEXT(20));"
                End If
            Else
                ' IF NOT EXISTS lets this statement run on every call without failing on an
                ' existing table.
                strSQL(0) = "CREATE TABLE IF NOT EXISTS DBVER_SPICS (" & _
                                "ITEM_NO INT NOT NULL DEFAULT 1, " & _
                                "PATCH_NO VARCHAR(20) NOT NULL DEFAULT ''" & _
                            ") CHARSET=cp932;"
            End If
            ' In VB, Nothing compares equal to "", so the Access case with an existing table skips
            ' execution here.
            If strSQL(0) <> "" Then
                Call mdlDBCtl.setCommandObj(objCmnCmd, Nothing, strSQL(0))
                ' A failure to create the version table is only logged. If the table really is
                ' missing, the SELECT below fails and is rethrown.
                Try
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSQL(0))
                    objCmnCmd.ExecuteNonQuery()
                Catch e As Exception
                    log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", e.Message)
                    log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", e.StackTrace)
                    'エラースルー
                    Console.WriteLine("""CREATE TABLE DBVER_SPICS"" : [エラースルー] {0}", e.Message)
                End Try
            End If

            Try
            strSQL(0) = "SELECT PATCH_NO FROM DBVER_SPICS WHERE ITEM_NO=2;"
            Call mdlDBCtl.setCommandObj(objCmnCmd, Nothing, strSQL(0))
            ' Example: stored "1300g" equals DB_VER, so the method closes and returns without
            ' touching SUPPLIER_Master.
            If mdlCommon.DECODE_Str(objCmnCmd.ExecuteScalar()) >= DB_VER Then
                ' Cleanup comes before Exit Sub because the final close at the end of the method
                ' is skipped on this path.
                Call mdlDBCtl.closeDatabase(objCmnCon)
                Call mdlCommon.subDispose(objCmnCmd)

                log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
                Exit Sub
            End If

            ' The old marker is removed so the insert at the end of the batch leaves a single
            ' item-2 row.
            strSQL(0) = "DELETE FROM DBVER_SPICS WHERE ITEM_NO=2;"
            Call mdlDBCtl.setCommandObj(objCmnCmd, Nothing, strSQL(0))
            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL(0))
            objCmnCmd.ExecuteNonQuery()
            Catch
                Call mdlDBCtl.closeDatabase(objCmnCon)
                Call mdlCommon.subDispose(objCmnCmd)
                Throw
            End Try

            strSQL(0) = ""

            ' Starting at -1 means the first increment fills slot 0. If no Access column change is
            ' needed, the marker insert itself lands in slot 0.
            intCnt = -1
            If glbAppInfo.DB_TYPE = 0 Then

                ' Existence is tested against a file path built from DB_PATH, not against the
                ' glbCNN_CMNDB connection used for everything else.
                If mdlDBCtl.MDBTableExists(glbAppInfo.DB_PATH & "ADMAXC_DB.mdb", "SUPPLIER_Master") = False Then

                    intCnt = intCnt + 1
                    strSQL(intCnt) = "CREATE TABLE SUPPLIER_Master ("
                    strSQL(intCnt) = strSQL(intCnt) & "COMPANY_ID int not null, "
                    ' counter makes SUPP_ID an Access autonumber key.
                    strSQL(intCnt) = strSQL(intCnt) & "SUPP_ID counter primary key, "
                    strSQL(intCnt) = strSQL(intCnt) & "SUPPLIER_ID int not null, "
                    strSQL(intCnt) = strSQL(intCnt) & "SUPPLIER_CODE TEXT(15), "
                    strSQL(intCnt) = strSQL(intCnt) & "SUPPLIER_NAME TEXT(50), "
                    ' CURRENCY is bracketed because it is also a Jet data type name.
                    strSQL(intCnt) = strSQL(intCnt) & "[CURRENCY] TEXT(50), "
                    strSQL(intCnt) = strSQL(intCnt) & "CURRENCY_RATE TEXT(50), "
                    strSQL(intCnt) = strSQL(intCnt) & "ZIP TEXT(20), "
                    strSQL(intCnt) = strSQL(intCnt) & "COUNTRY TEXT(50), "
                    strSQL(intCnt) = strSQL(intCnt) & "LOCATION TEXT(50), "
                    strSQL(intCnt) = strSQL(intCnt) & "ADDRESS TEXT(255), "
                    strSQL(intCnt) = strSQL(intCnt) & "TEL TEXT(50), "
                    strSQL(intCnt) = strSQL(intCnt) & "FAX TEXT(50), "
                    strSQL(intCnt) = strSQL(intCnt) & "Email TEXT(50), "
                    strSQL(intCnt) = strSQL(intCnt) & "PERSON TEXT(50), "
                    strSQL(intCnt) = strSQL(intCnt) & "TNID TEXT(20), "
                    strSQL(intCnt) = strSQL(intCnt) & "MAIL_TEMPLATE_ID int not null,"
                    strSQL(intCnt) = strSQL(intCnt) & "DISP BIT not null, "
                    strSQL(intCnt) = strSQL(intCnt) & "DEL BIT not null);"

                    intCnt = intCnt + 1
                    ' Column defaults are set by separate ALTER statements, one per column and one
                    ' array slot each, after the CREATE in slot 0.
                    strSQL(intCnt) = "ALTER TABLE SUPPLIER_Master ALTER COMPANY_ID SET DEFAULT 1 ;"

                    intCnt = intCnt + 1
                    strSQL(intCnt) = "ALTER TABLE SUPPLIER_Master ALTER SUPPLIER_ID SET DEFAULT 0 ;"

                    intCnt = intCnt + 1
                    ' The doubled quotes in VB yield SET DEFAULT "" in the SQL, an empty-text
                    ' default.
                    strSQL(intCnt) = "ALTER TABLE SUPPLIER_Master ALTER SUPPLIER_CODE SET DEFAULT """" ;"

                    intCnt = intCnt + 1
                    strSQL(intCnt) = "ALTER TABLE SUPPLIER_Master ALTER SUPPLIER_NAME SET DEFAULT """" ;"

                    intCnt = intCnt + 1
                    strSQL(intCnt) = "ALTER TABLE SUPPLIER_Master ALTER [CURRENCY] SET DEFAULT """" ;"

                    intCnt = intCnt + 1
                    strSQL(intCnt) = "ALTER TABLE SUPPLIER_Master ALTER CURRENCY_RATE SET DEFAULT """" ;"

                    intCnt = intCnt + 1
                    strSQL(intCnt) = "ALTER TABLE SUPPLIER_Master ALTER ZIP SET DEFAULT """" ;"

                    intCnt = intCnt + 1
                    strSQL(intCnt) = "ALTER TABLE SUPPLIER_Master ALTER COUNTRY SET DEFAULT """" ;"

                    intCnt = intCnt + 1
                    strSQL(intCnt) = "ALTER TABLE SUPPLIER_Master ALTER LOCATION SET DEFAULT """" ;"

                    intCnt = intCnt + 1
                    strSQL(intCnt) = "ALTER TABLE SUPPLIER_Master ALTER ADDRESS SET DEFAULT """" ;"

                    intCnt = intCnt + 1
                    strSQL(intCnt) = "ALTER TABLE SUPPLIER_Master ALTER TEL SET DEFAULT """" ;"

                    intCnt = intCnt + 1
                    strSQL(intCnt) = "ALTER TABLE SUPPLIER_Master ALTER FAX SET DEFAULT """" ;"

                    intCnt = intCnt + 1
                    strSQL(intCnt) = "ALTER TABLE SUPPLIER_Master ALTER Email SET DEFAULT """" ;"

                    intCnt = intCnt + 1
                    strSQL(intCnt) = "ALTER TABLE SUPPLIER_Master ALTER PERSON SET DEFAULT """" ;"

                    intCnt = intCnt + 1
                    strSQL(intCnt) = "ALTER TABLE SUPPLIER_Master ALTER TNID SET DEFAULT """" ;"

                    intCnt = intCnt + 1
                    strSQL(intCnt) = "ALTER TABLE SUPPLIER_Master ALTER MAIL_TEMPLATE_ID SET DEFAULT 0 ;"

                    intCnt = intCnt + 1
                    strSQL(intCnt) = "ALTER TABLE SUPPLIER_Master ALTER DISP SET DEFAULT False ;"

                    intCnt = intCnt + 1
                    strSQL(intCnt) = "ALTER TABLE SUPPLIER_Master ALTER DEL SET DEFAULT False ;"

                Else
                    '/* 機能追加 20030117 */
                    '項目が不足している場合は追加
                    If HasField(objCmnCon, "SUPPLIER_Master", "ZIP") = False Then
                        ' Each missing column gets an ADD and then a SET DEFAULT. This order
                        ' matters because the default can only be set once the column exists.
                        intCnt = intCnt + 1
                        strSQL(intCnt) = "ALTER TABLE SUPPLIER_Master ADD COLUMN ZIP TEXT(20) ;"

                        intCnt = intCnt + 1
                        strSQL(intCnt) = "ALTER TABLE SUPPLIER_Master ALTER ZIP SET DEFAULT """" ;"
                    End If

                    If HasField(objCmnCon, "SUPPLIER_Master", "LOCATION") = False Then
                        intCnt = intCnt + 1
                        strSQL(intCnt) = "ALTER TABLE SUPPLIER_Master ADD COLUMN LOCATION TEXT(50) ;"

                        intCnt = intCnt + 1
                        strSQL(intCnt) = "ALTER TABLE SUPPLIER_Master ALTER LOCATION SET DEFAULT """" ;"
                    End If

                    If HasField(objCmnCon, "SUPPLIER_Master", "TNID") = False Then
                        intCnt = intCnt + 1
                        strSQL(intCnt) = "ALTER TABLE SUPPLIER_Master ADD COLUMN TNID TEXT(20) ;"

                        intCnt = intCnt + 1
                        strSQL(intCnt) = "ALTER TABLE SUPPLIER_Master ALTER TNID SET DEFAULT """" ;"
                    End If

                    ' Runs whenever ADDRESS exists, so the column is re-declared as TEXT(255) on
                    ' each run of the patch, not only when it is narrower.
                    If HasField(objCmnCon, "SUPPLIER_Master", "ADDRESS") = True Then 'DB設計書と矛盾しているが設計書の誤りとしフィールド長は数千文字のため255文字に変更
                        intCnt = intCnt + 1
                        strSQL(intCnt) = "ALTER TABLE SUPPLIER_Master ALTER COLUMN ADDRESS TEXT(255);"
                    End If

                    If HasField(objCmnCon, "SUPPLIER_Master", "MAIL_TEMPLATE_ID") = False Then
                        intCnt = intCnt + 1
                        strSQL(intCnt) = "ALTER TABLE SUPPLIER_Master ADD COLUMN MAIL_TEMPLATE_ID int not null;"

                        intCnt = intCnt + 1
                        strSQL(intCnt) = "ALTER TABLE SUPPLIER_Master ALTER MAIL_TEMPLATE_ID SET DEFAULT 0 ;"
                    End If
                End If

            Else    ' MySQLの場合
                ' This CREATE sets defaults inline, and the column checks below still run because
                ' an older table makes IF NOT EXISTS a no-op.
                intCnt = intCnt + 1
                strSQL(intCnt) = "CREATE TABLE IF NOT EXISTS SUPPLIER_Master ("
                strSQL(intCnt) = strSQL(intCnt) & "COMPANY_ID INT NOT NULL DEFAULT 1, "
                strSQL(intCnt) = strSQL(intCnt) & "SUPP_ID INT NOT NULL PRIMARY KEY AUTO_INCREMENT, "
                strSQL(intCnt) = strSQL(intCnt) & "SUPPLIER_ID INT NOT NULL DEFAULT 0, "
                strSQL(intCnt) = strSQL(intCnt) & "SUPPLIER_CODE VARCHAR(6) NOT NULL DEFAULT '', "
                strSQL(intCnt) = strSQL(intCnt) & "SUPPLIER_NAME VARCHAR(50) NOT NULL DEFAULT '', "
                strSQL(intCnt) = strSQL(intCnt) & "CURRENCY VARCHAR(50) NOT NULL DEFAULT '', "
                strSQL(intCnt) = strSQL(intCnt) & "CURRENCY_RATE VARCHAR(50) NOT NULL DEFAULT '', "
                strSQL(intCnt) = strSQL(intCnt) & "ZIP VARCHAR(20) NOT NULL DEFAULT '', "
                strSQL(intCnt) = strSQL(intCnt) & "COUNTRY VARCHAR(50) NOT NULL DEFAULT '', "
                strSQL(intCnt) = strSQL(intCnt) & "LOCATION VARCHAR(50) NOT NULL DEFAULT '', "
                strSQL(intCnt) = strSQL(intCnt) & "ADDRESS VARCHAR(255) NOT NULL DEFAULT '', "
                strSQL(intCnt) = strSQL(intCnt) & "TEL VARCHAR(50) NOT NULL DEFAULT '', "
                strSQL(intCnt) = strSQL(intCnt) & "FAX VARCHAR(50) NOT NULL DEFAULT '', "
                strSQL(intCnt) = strSQL(intCnt) & "EMAIL VARCHAR(50) NOT NULL DEFAULT '', "
                strSQL(intCnt) = strSQL(intCnt) & "PERSON VARCHAR(50) NOT NULL DEFAULT '', "
                strSQL(intCnt) = strSQL(intCnt) & "TNID VARCHAR(20) NOT NULL DEFAULT '', "
                strSQL(intCnt) = strSQL(intCnt) & "DISP BIT NOT NULL DEFAULT FALSE, "
                strSQL(intCnt) = strSQL(intCnt) & "DEL BIT NOT NULL DEFAULT FALSE, "
                ' Adds a secondary index named SUB on COMPANY_ID.
                strSQL(intCnt) = strSQL(intCnt) & "INDEX SUB(COMPANY_ID)) "
                strSQL(intCnt) = strSQL(intCnt) & "CHARSET=cp932;"

                '項目が不足している場合は追加
                If HasField(objCmnCon, "SUPPLIER_Master", "ZIP") = False Then
                    intCnt = intCnt + 1
                    ' These ALTERs name the table with the admax_db schema, while the CREATE uses
                    ' the connection's current database.
                    strSQL(intCnt) = "ALTER TABLE admax_db.SUPPLIER_Master ADD COLUMN ZIP VARCHAR(20) NOT NULL DEFAULT '' ;"
                End If
                If HasField(objCmnCon, "SUPPLIER_Master", "LOCATION") = False Then
                    intCnt = intCnt + 1
                    strSQL(intCnt) = "ALTER TABLE admax_db.SUPPLIER_Master ADD COLUMN LOCATION VARCHAR(50) NOT NULL DEFAULT '' ;"
                End If
                If HasField(objCmnCon, "SUPPLIER_Master", "TNID") = False Then
                    intCnt = intCnt + 1
                    strSQL(intCnt) = "ALTER TABLE admax_db.SUPPLIER_Master ADD COLUMN TNID VARCHAR(20) NOT NULL DEFAULT '' ;"
                End If
                If HasField(objCmnCon, "SUPPLIER_Master", "ADDRESS") = True Then 'DB設計書と矛盾しているが設計書の誤りとしフィールド長は数千文字のため255文字に変更
                    intCnt = intCnt + 1
                    ' MODIFY COLUMN re-declares the whole definition, so NOT NULL and the default
                    ' are repeated with the new length.
                    strSQL(intCnt) = "ALTER TABLE admax_db.SUPPLIER_Master MODIFY COLUMN ADDRESS VARCHAR(255) not null DEFAULT '' ;"
                End If
                If HasField(objCmnCon, "SUPPLIER_Master", "MAIL_TEMPLATE_ID") = False Then
                    intCnt = intCnt + 1
                    strSQL(intCnt) = "ALTER TABLE admax_db.SUPPLIER_Master ADD COLUMN MAIL_TEMPLATE_ID INT not null DEFAULT 0 ;"
                End If
            End If

            intCnt = intCnt + 1
            ' The marker insert is always the last statement. Because the loop skips failures, it
            ' is written even if earlier DDL failed.
            strSQL(intCnt) = "INSERT INTO DBVER_SPICS (ITEM_NO, PATCH_NO) VALUES (2, '" & DB_VER & "');"

            ' Turns the last index into a count. Example: on the new-Access-table path the last
            ' index is 19, so intCnt becomes 20 and the loop runs 0 to 19.
            intCnt = intCnt + 1
            Dim i As Short
            For i = 0 To (intCnt - 1)
                ' Each statement has its own Try, so one failing ALTER is logged and the rest
                ' still run in order.
                Try
                    Call mdlDBCtl.setCommandObj(objCmnCmd, Nothing, strSQL(i))
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSQL(i))
                    objCmnCmd.ExecuteNonQuery()
                Catch ex As Exception
                    log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                    log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                End Try
            Next
        End If

        ' Reached after a completed patch and in non-HQ modes, which skip all database work.
        Call mdlDBCtl.closeDatabase(objCmnCon)
        Call mdlCommon.subDispose(objCmnCmd)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

#End Region

End Module
