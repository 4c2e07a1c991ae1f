' Merges master data from an older database, opened through OLE DB, into the new database, scoped
' to the company whose name matches the old M_COMPANY row. The company id is resolved first and
' the ship id next. Both are kept in m_COMPANYID and SHIP_ID and stamped onto the rows written for
' most tables, so the lookup steps must run before the copies. The copies then go table by table:
' the ship row, the SYSTEM_NO 2 option row, users, categories, main equipment and equipment. Each
' reads the old table through a data reader and builds INSERT or UPDATE text for the new one.
' Response events report progress, and both databases are closed at the end.
Option Strict Off
Option Explicit On

Imports FarPoint.Excel
Imports FarPoint.Win.Spread
Imports FarPoint.Win
Imports System.Data.OleDb
Imports System.Environment

Partial Public Class clsDBConv

    '-----------------------------------------------------
    '機能:旧ADMAX_CDB,ADMAX-Cのマージ処理
    '    :
    '引数:inDB  : 入力ファイル(ADMAX_CDB)
    '    :outDB : 出力ファイル(SPICS_DB)
    '戻値:なし
    '-----------------------------------------------------
    Public Sub margeADMAXC_DB(ByVal inDB As String, ByVal outDB As String)

        ' strConn is reused for both connection strings. oldDBCmd drives the old-database readers,
        ' while oldDBCmd2 runs single lookups against the same connection.
        Dim strConn As String
        Dim oldDB As Object = Nothing
        Dim oldDBCmd As Object = Nothing
        Dim oldDBCmd2 As Object = Nothing
        Dim oldRS As Object

        Dim newDB As Object = Nothing
        Dim newDBCmd As Object = Nothing
        Dim strSQL As String
        Dim strShip_Code As String
        Dim SHIP_ID As Integer
        Dim strF As String = ""

        Dim strWk As String

        '-----------------------------------------
        '旧DBオープン
        '-----------------------------------------
        strConn = mdlDBCtl.setStrConn(inDB, 0)
        ' The old database always goes through the OLE DB helper set, while the new one is opened
        ' with the other helper set.
        oldDB = mdlDBCtl.openDatabaseOLEDB(strConn)   '旧DBオープン
        mdlDBCtl.setCommandObjOLEDB(oldDBCmd, oldDB, "")
        mdlDBCtl.setCommandObjOLEDB(oldDBCmd2, oldDB, "")

        '-----------------------------------------
        '新DBオープン
        '-----------------------------------------
        If g_DBType = 0 Then
            ' When g_DBType is 0 the new database is the outDB file. Otherwise outDB is not used,
            ' and the fixed name ADMAX_DB is passed with the second setStrConn mode.
            strConn = mdlDBCtl.setStrConn(outDB, 0)
        Else
            strConn = mdlDBCtl.setStrConn("ADMAX_DB", 1)
        End If

        newDB = mdlDBCtl.openDatabase(strConn)       '新DBオープン
        mdlDBCtl.setCommandObj(newDBCmd, newDB, "")

        '-----------------------------------------
        '自社 判定
        '-----------------------------------------
        strSQL = "SELECT COMPANY_NAME FROM M_COMPANY;"
        ' From here on the connection argument is left out, and only new SQL text is supplied to
        ' an existing command.
        mdlDBCtl.setCommandObjOLEDB(oldDBCmd, , strSQL)
        ' ExecuteScalar returns the first column of the first row, so if the old database holds
        ' several companies, only the first name is used.
        Dim strCompany As String = oldDBCmd.ExecuteScalar
        strSQL = "SELECT * FROM M_COMPANY WHERE COMPANY_NAME='" & chkEscapeString(strCompany) & "';"
        mdlDBCtl.setCommandObj(newDBCmd, , strSQL)
        ' The first column of the matching new M_COMPANY row, passed through NULLToZERO, becomes
        ' m_COMPANYID. Every later company filter and company column in this method uses it.
        m_COMPANYID = NULLToZERO(newDBCmd.ExecuteScalar)

        '-----------------------------------------
        '会社コード 取得
        '-----------------------------------------
        strSQL = "SELECT SHIP_CODE FROM M_SHIP;"
        mdlDBCtl.setCommandObjOLEDB(oldDBCmd, , strSQL)
        ' As with the company name, only the first old M_SHIP row's SHIP_CODE is taken.
        strShip_Code = oldDBCmd.ExecuteScalar    '会社コード

        '-----------------------------------------
        '自社船のSHIP_IDを取得
        '-----------------------------------------
        strSQL = "SELECT SHIP_ID FROM M_SHIP WHERE COMPANY_ID=" & m_COMPANYID & " AND SHIP_CODE='" & chkEscapeString(strShip_Code) & "';"
        mdlDBCtl.setCommandObj(newDBCmd, , strSQL)
        ' The new-database lookup is keyed on company and ship code together.
        SHIP_ID = NULLToZERO(newDBCmd.ExecuteScalar)

        ' A result of 0 or less is treated as no ship yet for this company and code.
        If SHIP_ID <= 0 Then
            'SHIP_IDがない場合、新しく作成する
            '-----------------------------------------
            '会社区分マスター  'システムフラグ８５′
            '-----------------------------------------
            strSQL = "SELECT * FROM M_SHIP;"
            mdlDBCtl.setCommandObjOLEDB(oldDBCmd, , strSQL)
            oldRS = mdlDBCtl.setDataReaderOLEDB(oldDBCmd)
            ' Only the first old M_SHIP row is copied. If the old table is empty nothing is
            ' inserted, and the reread below still finds no ship.
            If oldRS.Read() Then

                ' Column names come from the old reader, so the new M_SHIP must have every old
                ' column except COMPANY_ID and SHIP_ID. Those two are excluded here, and
                ' COMPANY_ID is written first from m_COMPANYID.
                strSQL = "INSERT INTO M_SHIP (COMPANY_ID"
                For i As Short = 0 To oldRS.FieldCount - 1
                    '必須項目は処理済み
                    Select Case oldRS.GetName(i).ToString.ToUpper
                        Case "COMPANY_ID", "SHIP_ID"
                        Case Else
                            strSQL &= "," & oldRS.GetName(i)
                    End Select
                Next
                ' Example: old fields SHIP_ID, COMPANY_ID, SHIP_CODE, SHIP_NAME with m_COMPANYID 5
                ' give INSERT INTO M_SHIP (COMPANY_ID,SHIP_CODE,SHIP_NAME) VALUES (5,'A1', 'B');.
                ' The value loop must skip the same two names so values line up with columns.
                strSQL &= ") VALUES ("
                strSQL &= m_COMPANYID.ToString & ","
                ' intCnt counts the copied values so that only the first one goes without a
                ' leading comma. The COMPANY_ID value already ends with its own comma.
                Dim intCnt As Short = 0
                For i As Short = 0 To oldRS.FieldCount - 1
                    Select Case oldRS.GetName(i).ToString.ToUpper
                        Case "COMPANY_ID", "SHIP_ID"
                        Case Else
                            If intCnt > 0 Then strSQL &= ", "
                            ' Values are formatted by the reader's field type. Strings, null ones
                            ' included, are escaped and quoted. Dates are quoted in yyyy/MM/dd
                            ' HH:mm:ss form, or written as NULL. Any other null becomes 0.
                            Select Case oldRS.GetFieldType(i).Name
                                Case "String"
                                    strF = chkEscapeString(oldRS.GetValue(i).ToString)
                                    strSQL &= "'" & strF & "'"
                                Case "DateTime"
                                    If IsDBNull(oldRS.GetValue(i)) Then
                                        strSQL &= "NULL"
                                    Else
                                        strSQL &= "'" & Format(oldRS.GetValue(i), "yyyy/MM/dd HH:mm:ss") & "'"
                                    End If
                                Case Else
                                    If IsDBNull(oldRS.GetValue(i)) Then
                                        strSQL &= "0"
                                    Else
                                        ' With Option Strict Off the raw value is appended through
                                        ' late-bound conversion to its default text.
                                        strSQL &= oldRS.GetValue(i)
                                    End If
                            End Select
                            intCnt += 1
                    End Select
                Next i
                strSQL &= ");"
                mdlDBCtl.setCommandObj(newDBCmd, , strSQL)
                newDBCmd.ExecuteNonQuery()
            End If
            ' The reader is closed on this path whether or not an old row was read.
            mdlDBCtl.closeDataReaderOLEDB(oldRS)
            ' SHIP_ID is read again so the id of the newly inserted row is available to the
            ' M_EQUIPMENT section. It stays at 0 or below if nothing was inserted.
            strSQL = "SELECT SHIP_ID FROM M_SHIP WHERE COMPANY_ID=" & m_COMPANYID & " AND SHIP_CODE='" & chkEscapeString(strShip_Code) & "';"
            mdlDBCtl.setCommandObj(newDBCmd, , strSQL)
            SHIP_ID = NULLToZERO(newDBCmd.ExecuteScalar)
        Else
            'SHIP_IDが作成済みの場合、システムフラグ２をTrueにする。
            strSQL = "UPDATE M_SHIP SET SYSTEM_FLAG2=True WHERE COMPANY_ID=" & m_COMPANYID & " AND SHIP_CODE='" & chkEscapeString(strShip_Code) & "';"
            mdlDBCtl.setCommandObj(newDBCmd, , strSQL)
            newDBCmd.ExecuteNonQuery()
        End If

        '-----------------------------------------
        'オプション変更
        '-----------------------------------------
        strSQL = "DELETE FROM M_OPTION WHERE COMPANY_ID=" & m_COMPANYID & " AND SYSTEM_NO=2;"
        ' The company's SYSTEM_NO 2 row is deleted first, and each branch below inserts exactly
        ' one row. So after this section one such row exists, and a rerun does not duplicate it.
        mdlDBCtl.setCommandObj(newDBCmd, , strSQL)
        newDBCmd.ExecuteNonQuery()

        strSQL = "SELECT * FROM M_OPTION WHERE SYSTEM_NO=2;"
        mdlDBCtl.setCommandObj(oldDBCmd, , strSQL)
        oldRS = mdlDBCtl.setDataReaderOLEDB(oldDBCmd)
        ' If the old database has a SYSTEM_NO 2 row, its first row's values are copied. Otherwise
        ' every value comes from DBConvINST.ini.
        If oldRS.Read() Then
            strSQL = "INSERT INTO M_OPTION (COMPANY_ID, SYSTEM_NO, "
            ' The column list is fixed at 35 columns: 20 flags, then five each of data, string and
            ' control columns. Each name is followed by a bare comma.
            For i As Integer = 1 To 20 '最大20項目
                strSQL &= "OPTION_FLAG" & i & ","
            Next
            For i As Integer = 1 To 5 '最大5項目
                strSQL &= "OPTION_DATA" & i & ","
            Next
            For i As Integer = 1 To 5 '最大5項目
                strSQL &= "OPTION_STR" & i & ","
            Next
            For i As Integer = 1 To 5 '最大5項目
                strSQL &= "CONTROL_VAL" & i & ","
            Next i
            ' Dropping the last character removes the trailing comma, so "...CONTROL_VAL5,"
            ' becomes "...CONTROL_VAL5) VALUES (".
            strSQL = strSQL.Substring(0, strSQL.Length - 1) & ") VALUES ("
            strSQL &= m_COMPANYID & ","
            strSQL &= "2,"
            ' IIf evaluates both arguments before choosing. A null flag or data value is written
            ' as 0.
            For i As Integer = 1 To 20
                strSQL &= IIf(IsDBNull(oldRS.Item("OPTION_FLAG" & i)), "0", oldRS.Item("OPTION_FLAG" & i)) & ","
            Next
            For i As Integer = 1 To 5
                strSQL &= IIf(IsDBNull(oldRS.Item("OPTION_DATA" & i)), "0", oldRS.Item("OPTION_DATA" & i)) & ","
            Next
            For i As Integer = 1 To 5
                ' Null string and control values become '', and others are escaped and quoted, so
                ' these ten columns are always written as text literals.
                strSQL &= IIf(IsDBNull(oldRS.Item("OPTION_STR" & i)), "''", "'" & chkEscapeString(oldRS.Item("OPTION_STR" & i).ToString) & "'") & ","
            Next
            For i As Integer = 1 To 5
                strSQL &= IIf(IsDBNull(oldRS.Item("CONTROL_VAL" & i)), "''", "'" & chkEscapeString(oldRS.Item("CONTROL_VAL" & i).ToString) & "'") & ","
            Next
            ' This trims the comma after the last CONTROL_VAL value and closes the statement.
            strSQL = strSQL.Substring(0, strSQL.Length - 1) & ");"
            mdlDBCtl.setCommandObj(newDBCmd, , strSQL)
            newDBCmd.ExecuteNonQuery()
        Else
            ' Here each column name is followed by a comma and a space, so two characters are
            ' trimmed below instead of one.
            strSQL = "INSERT INTO M_OPTION (COMPANY_ID, SYSTEM_NO, "
            For i As Short = 1 To 20
                strSQL &= "OPTION_FLAG" & i.ToString & ", "
            Next
            For i As Short = 1 To 5
                strSQL &= "OPTION_DATA" & i.ToString & ", "
            Next
            For i As Short = 1 To 5
                strSQL &= "OPTION_STR" & i.ToString & ", "
            Next
            For i As Short = 1 To 5
                strSQL &= "CONTROL_VAL" & i.ToString & ", "
            Next
            ' Example: "...CONTROL_VAL5, " loses its last two characters and becomes
            ' "...CONTROL_VAL5) VALUES (".
            strSQL = strSQL.Substring(0, strSQL.Length - 2) & ") VALUES ("
            strSQL &= m_COMPANYID & ","
            strSQL &= "2,"
            ' Each value is read from the OPTION section of DBConvINST.ini in the startup folder,
            ' keyed by the column name. When GetINIValue returns the text ERROR, 0 is written
            ' instead.
            For i As Short = 1 To 20
                Dim strSection As String = "OPTION"
                Dim strKEY As String = "OPTION_FLAG" & i.ToString
                Dim strPath As String = Application.StartupPath & "\DBConvINST.ini"
                strWk = GetINIValue(strSection, strKEY, strPath)
                strSQL &= IIf(strWk = "ERROR", "0", strWk) & ","
            Next
            For i As Short = 1 To 5
                Dim strSection As String = "OPTION"
                Dim strKEY As String = "OPTION_DATA" & i.ToString
                Dim strPath As String = Application.StartupPath & "\DBConvINST.ini"
                strWk = GetINIValue(strSection, strKEY, strPath)
                strSQL &= IIf(strWk = "ERROR", "0", strWk) & ","
            Next
            For i As Short = 1 To 5
                Dim strSection As String = "OPTION"
                Dim strKEY As String = "OPTION_STR" & i.ToString
                Dim strPath As String = Application.StartupPath & "\DBConvINST.ini"
                strWk = GetINIValue(strSection, strKEY, strPath)
                ' String values from the INI are quoted as read, and ERROR gives ''.
                strSQL &= IIf(strWk = "ERROR", "''", "'" & strWk & "'") & ","
            Next
            For i As Short = 1 To 5
                Dim strSection As String = "OPTION"
                Dim strKEY As String = "CONTROL_VAL" & i.ToString
                Dim strPath As String = Application.StartupPath & "\DBConvINST.ini"
                strWk = GetINIValue(strSection, strKEY, strPath)
                strSQL &= IIf(strWk = "ERROR", "''", "'" & strWk & "'") & ","
            Next
            ' The value parts end in a bare comma, so only one character is trimmed here.
            strSQL = strSQL.Substring(0, strSQL.Length - 1) & ");"
            mdlDBCtl.setCommandObj(newDBCmd, , strSQL)
            newDBCmd.ExecuteNonQuery()

        End If
        ' One close serves both branches, since the old reader was opened before the If.
        mdlDBCtl.closeDataReaderOLEDB(oldRS)

        ' Each progress message is raised before the section it names runs.
        RaiseEvent Response("M_PERSON Created")


        '-----------------------------------------
        'ユーザーマスターを更新
        '-----------------------------------------

        strSQL = "SELECT Count(*) FROM M_PERSON WHERE COMPANY_ID=" + m_COMPANYID.ToString + ";"
        mdlDBCtl.setCommandObj(newDBCmd, , strSQL)
        ' Users are copied only when the company has no M_PERSON rows in the new database. If any
        ' user already exists, the whole section is skipped and no old user is added.
        If newDBCmd.ExecuteScalar <= 0 Then
            strSQL = "SELECT * FROM M_PERSON ORDER BY PERSON_ID"
            mdlDBCtl.setCommandObjOLEDB(oldDBCmd, , strSQL)  '2009.07.06 update to OLDDB
            oldRS = mdlDBCtl.setDataReaderOLEDB(oldDBCmd)     '2009.07.06 update to OLDDB
            Do While oldRS.Read
                ' PERSON_ID and USER_RIGHT are written unquoted as read. Name, password and rank
                ' are escaped and quoted, and every row gets m_COMPANYID.
                strSQL = "INSERT INTO M_PERSON (COMPANY_ID, PERSON_ID, USER_NAME, USER_PASSWORD, USER_RANK, USER_RIGHT) "
                strSQL = strSQL & "VALUES (" & m_COMPANYID.ToString & ", "
                strSQL = strSQL & oldRS.Item("PERSON_ID").ToString & ", "
                strSQL = strSQL & "'" & chkEscapeString(oldRS.Item("USER_NAME").ToString) & "', "
                strSQL = strSQL & "'" & chkEscapeString(oldRS.Item("USER_PASSWORD").ToString) & "', "
                strSQL = strSQL & "'" & chkEscapeString(oldRS.Item("USER_RANK").ToString) & "', "
                strSQL = strSQL & oldRS.Item("USER_RIGHT") & ");"
                mdlDBCtl.setCommandObj(newDBCmd, , strSQL)
                newDBCmd.ExecuteNonQuery()
            Loop
            mdlDBCtl.closeDataReaderOLEDB(oldRS)
        End If

        RaiseEvent Response("M_CATEGORY Created")

        '-----------------------------------------
        'スペア品目名称マスタ
        '-----------------------------------------
        strSQL = "DELETE FROM M_CATEGORY;"
        ' Every M_CATEGORY row is deleted, with no company filter, and the whole old table is then
        ' copied in. Categories are therefore replaced, not merged.
        mdlDBCtl.setCommandObj(newDBCmd, , strSQL)
        newDBCmd.ExecuteNonQuery()

        strSQL = "SELECT * FROM M_CATEGORY ORDER BY CATEGORY_CODE;"
        mdlDBCtl.setCommandObjOLEDB(oldDBCmd, , strSQL)  '2009.07.06 update to OLDDB
        oldRS = mdlDBCtl.setDataReaderOLEDB(oldDBCmd)     '2009.07.06 update to OLDDB
        strWk = ""
        Do While oldRS.Read
            ' The INSERT header is built once, from the first row, and kept in strWk for the rest
            ' of the loop. It lists every old column except CATEGORY_ID, separated by ", ".
            If strWk = "" Then
                strWk = "INSERT INTO M_CATEGORY ("
                Dim intCnt As Short = 0
                For i As Short = 0 To oldRS.FieldCount - 1
                    Select Case oldRS.GetName(i).ToString.ToUpper
                        Case "CATEGORY_ID"
                        Case Else
                            If intCnt > 0 Then strWk &= ", "
                            strWk &= oldRS.GetName(i)
                            intCnt += 1
                    End Select
                Next
                strWk &= ") VALUES ("
            End If
            ' Each row starts from the cached header. For old fields CATEGORY_ID, A and B this
            ' gives INSERT INTO M_CATEGORY (A, B) VALUES ('x', 3);.
            strSQL = strWk
            Dim intCnt2 As Short = 0
            For i As Short = 0 To oldRS.FieldCount - 1
                Select Case oldRS.GetName(i).ToString.ToUpper
                    Case "CATEGORY_ID"
                    Case Else
                        If intCnt2 > 0 Then strSQL &= ", "
                        ' This copy has no DateTime case, so a date column falls to the last
                        ' branch, and a null date becomes 0.
                        Select Case oldRS.GetFieldType(i).Name
                            Case "String"
                                strF = chkEscapeString(oldRS.GetValue(i).ToString)
                                strSQL &= "'" & strF & "'"
                            Case Else
                                If IsDBNull(oldRS.GetValue(i)) Then
                                    strSQL &= "0"
                                Else
                                    strSQL &= oldRS.GetValue(i)
                                End If
                        End Select
                        intCnt2 += 1
                End Select
            Next i
            strSQL &= ");"
            mdlDBCtl.setCommandObj(newDBCmd, , strSQL)
            newDBCmd.ExecuteNonQuery()
        Loop
        mdlDBCtl.closeDataReaderOLEDB(oldRS)

        RaiseEvent Response("MM_EQUIPMENT Created")

        '-----------------------------------------
        '主装置マスター  'システムフラグ10’
        '-----------------------------------------
        If g_DBType = 0 Then
            ' Only when g_DBType is 0, a SEG column with default 0 is added to MM_EQUIPMENT. Each
            ' ALTER runs in its own Try, so any failure is only written to the console and the
            ' merge goes on.
            Try
                strSQL = "ALTER TABLE MM_EQUIPMENT ADD COLUMN SEG SMALLINT;"
                mdlDBCtl.setCommandObj(newDBCmd, , strSQL)
                newDBCmd.ExecuteNonQuery()
            Catch aEx As Exception
                Console.WriteLine("エラースキップ")
            End Try
            Try
                ' The default is set in a separate Try, so it is still attempted when the ADD
                ' COLUMN step fails.
                strSQL = "ALTER TABLE MM_EQUIPMENT ALTER SEG SET DEFAULT 0 ;"
                mdlDBCtl.setCommandObj(newDBCmd, , strSQL)
                newDBCmd.ExecuteNonQuery()
            Catch aEx As Exception
                Console.WriteLine("エラースキップ")
            End Try
        End If

        ' Old main-equipment rows are matched to the new table by company, DEPT_CODE and
        ' EQUIP_CODE. Only unmatched rows are inserted, and existing matches are left as they are.
        strSQL = "SELECT * FROM MM_EQUIPMENT;"
        mdlDBCtl.setCommandObjOLEDB(oldDBCmd, , strSQL)
        oldRS = mdlDBCtl.setDataReaderOLEDB(oldDBCmd)
        strWk = ""
        Do While oldRS.Read
            ' The count query runs on newDBCmd, so it does not disturb oldRS, which stays open on
            ' oldDBCmd.
            strSQL = "SELECT Count(*) FROM MM_EQUIPMENT "
            strSQL &= "WHERE COMPANY_ID=" & m_COMPANYID & " AND DEPT_CODE='"    'COMPANY_CODE
            strSQL &= chkEscapeString(oldRS.Item("DEPT_CODE").ToString) & "' "
            strSQL &= "AND EQUIP_CODE='" & chkEscapeString(oldRS.Item("EQUIP_CODE").ToString) & "';"
            mdlDBCtl.setCommandObj(newDBCmd, , strSQL)

            If newDBCmd.ExecuteScalar <= 0 Then
                ' COMPANY_ID is replaced by m_COMPANYID and EQUIP_ID is left out. The Continue For
                ' in the value loop skips the same names, which keeps columns and values aligned.
                strSQL = "INSERT INTO MM_EQUIPMENT (COMPANY_ID"
                For i As Short = 0 To oldRS.FieldCount - 1
                    Select Case oldRS.GetName(i).ToString.ToUpper
                        Case "COMPANY_ID", "EQUIP_ID"
                        Case Else
                            strSQL &= ","
                            strSQL &= oldRS.GetName(i)
                    End Select
                Next
                strSQL &= ") VALUES ("
                strSQL &= m_COMPANYID.ToString & ","
                ' intCnt2 puts ", " before every value but the first, because the COMPANY_ID value
                ' already ends in its own comma.
                Dim intCnt2 As Short = 0
                For i As Short = 0 To oldRS.FieldCount - 1
                    Select Case oldRS.GetName(i).ToString.ToUpper
                        Case "COMPANY_ID", "EQUIP_ID"
                            Continue For
                        Case Else
                            If intCnt2 > 0 Then strSQL &= ", "
                            Select Case oldRS.GetFieldType(i).Name
                                Case "String"
                                    strF = chkEscapeString(oldRS.GetValue(i).ToString)
                                    strSQL &= "'" & strF & "'"
                                Case Else
                                    If IsDBNull(oldRS.GetValue(i)) Then
                                        strSQL &= "0"
                                    Else
                                        strSQL &= oldRS.GetValue(i)
                                    End If
                            End Select
                            intCnt2 += 1
                    End Select
                Next i
                strSQL &= ");"
                mdlDBCtl.setCommandObj(newDBCmd, , strSQL)
                newDBCmd.ExecuteNonQuery()
            End If
        Loop
        mdlDBCtl.closeDataReaderOLEDB(oldRS)

        RaiseEvent Response("M_EQUIPMENT Created")

        '-----------------------------------------
        '装置マスター  'システムフラグ１０‴
        '-----------------------------------------
        strSQL = "SELECT * FROM M_EQUIPMENT;"
        mdlDBCtl.setCommandObjOLEDB(oldDBCmd, , strSQL)  '2009.07.06 update to OLDDB
        oldRS = mdlDBCtl.setDataReaderOLEDB(oldDBCmd)     '2009.07.06 update to OLDDB
        ' Equipment rows also match on SHIP_ID, the ship resolved at the start. An inserted row
        ' gets the merged company and ship ids in place of the old row's own.
        Do While oldRS.Read
            strSQL = "SELECT Count(*) FROM M_EQUIPMENT "
            strSQL &= "WHERE COMPANY_ID=" & m_COMPANYID & " AND SHIP_ID=" & SHIP_ID & " AND DEPT_CODE='"
            strSQL &= chkEscapeString(oldRS.Item("DEPT_CODE").ToString) & "' "
            strSQL &= "AND EQUIP_CODE='" & chkEscapeString(oldRS.Item("EQUIP_CODE").ToString) & "';"
            mdlDBCtl.setCommandObj(newDBCmd, , strSQL)
            If newDBCmd.ExecuteScalar <= 0 Then
                strSQL = "INSERT INTO M_EQUIPMENT (COMPANY_ID,SHIP_ID"
                For i As Short = 0 To oldRS.FieldCount - 1
                    Select Case oldRS.GetName(i).ToString.ToUpper
                        Case "COMPANY_ID", "EQUIP_ID", "SHIP_ID"
                            Continue For
                        Case Else
                            strSQL &= ","
                            strSQL &= oldRS.GetName(i)
                    End Select
                Next
                strSQL &= ") VALUES ("
                strSQL &= m_COMPANYID.ToString & ","
                ' Example: old fields EQUIP_ID, COMPANY_ID, SHIP_ID, DEPT_CODE, EQUIP_CODE with
                ' ids 5 and 12 give (COMPANY_ID,SHIP_ID,DEPT_CODE,EQUIP_CODE) VALUES (5,12,'D',
                ' 'E').
                strSQL &= SHIP_ID.ToString & ","
                Dim intCnt2 As Short = 0
                For i As Short = 0 To oldRS.FieldCount - 1
                    Select Case oldRS.GetName(i).ToString.ToUpper
                        Case "COMPANY_ID", "EQUIP_ID", "SHIP_ID"
                            Continue For
                        Case Else
                            If intCnt2 > 0 Then strSQL &= ", "
                            Select Case oldRS.GetFieldType(i).Name
                                Case "String"
                                    strF = chkEscapeString(oldRS.GetValue(i).ToString)
                                    strSQL &= "'" & strF & "'"
                                Case "DateTime"
                                    If IsDBNull(oldRS.GetValue(i)) Then
                                        strSQL &= "NULL"
                                    Else
                                        strSQL &= "'" & Format(oldRS.GetValue(i), "yyyy/MM/dd HH:mm:ss") & "'"
                                    End If
                                Case Else
                                    If IsDBNull(oldRS.GetValue(i)) Then
                                        strSQL &= "0"
                                    Else
                                        strSQL &= oldRS.GetValue(i)
                                    End If
                            End Select
                            intCnt2 += 1
                    End Select
                Next i
                strSQL &= ");"
                mdlDBCtl.setCommandObj(newDBCmd, , strSQL)
                newDBCmd.ExecuteNonQuery()
            Else
                ' For an existing match, SPICS_USE is read from the old database, filtered by the
                ' old row's own COMPANY_ID and SHIP_ID rather than the merged ones.
                strSQL = "SELECT SPICS_USE FROM M_EQUIPMENT "
                strSQL &= "WHERE COMPANY_ID=" & oldRS.Item("COMPANY_ID") & " AND SHIP_ID=" & oldRS.Item("SHIP_ID") & " AND DEPT_CODE='"
                strSQL &= chkEscapeString(oldRS.Item("DEPT_CODE").ToString) & "' "
                strSQL &= "AND EQUIP_CODE='" & chkEscapeString(oldRS.Item("EQUIP_CODE").ToString) & "';"
                ' The second old-database command is used here because oldDBCmd still holds the
                ' reader that drives this loop, and a command cannot run another query while its
                ' reader is open.
                mdlDBCtl.setCommandObjOLEDB(oldDBCmd2, , strSQL)  '2009.07.06 update to OLDDB
                ' The scalar is converted to Boolean through late binding. The UPDATE below writes
                ' TRUE or FALSE into the matched row of the new database, and no other column of
                ' that row changes.
                Dim bolFlag As Boolean = oldDBCmd2.ExecuteScalar
                strSQL = "UPDATE M_EQUIPMENT SET SPICS_USE="
                strSQL &= IIf(bolFlag, "TRUE", "FALSE") & " "
                strSQL &= "WHERE COMPANY_ID=" & m_COMPANYID & " AND SHIP_ID=" & SHIP_ID & " AND DEPT_CODE='"
                strSQL &= chkEscapeString(oldRS.Item("DEPT_CODE").ToString) & "' "
                strSQL &= "AND EQUIP_CODE='" & chkEscapeString(oldRS.Item("EQUIP_CODE").ToString) & "';"
                mdlDBCtl.setCommandObj(newDBCmd, , strSQL)
                newDBCmd.ExecuteNonQuery()
            End If
        Loop
        mdlDBCtl.closeDataReaderOLEDB(oldRS)

        ' An empty message marks the end of the merge.
        RaiseEvent Response("")

        ' Commands are disposed before their connections are closed, the old database's first.
        subDispose(oldDBCmd)
        subDispose(oldDBCmd2)
        mdlDBCtl.closeDatabaseOLEDB(oldDB)
        subDispose(newDBCmd)
        mdlDBCtl.closeDatabase(newDB)

    End Sub

End Class
