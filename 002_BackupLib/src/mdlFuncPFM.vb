Option Strict Off
Option Explicit On

''' <summary>
''' Groups the backup and restore routines for per-company data. One side is a server database
''' opened through setStrConn(…, 1) with openDatabase. The other side is Access .mdb files opened
''' through setStrConn(…, 0) with the OLEDB helpers. Every query is restricted by glbCompanyID.
''' </summary>
Module mdlfuncPFM

    '---------------------------------------------------------------------------
    '   機能     : MySQL用 ADMAXC_DB,PFMC_DB 作成(FIN_DBは不要なため作成しない)
    '   返り値   : 無し
    '---------------------------------------------------------------------------
    Public Sub backupMySQL_PFM(ByVal p_DEST_PATH As String)
        ' Builds the backup in glbINIPATH\Temp. It first writes ADMAXC_DB.mdb from five admax_db
        ' tables. It then writes one PFMC_DB_<SHIP_CODE>.mdb per ship whose SYSTEM_FLAG3 is TRUE,
        ' filled from fifteen pfm_db tables. Errors in a table copy are written to the console and
        ' rethrown, so the backup stops at the first failing table.
        Dim SqlStr As String
        ' Tables copied into ADMAXC_DB.mdb. Each one is read with a COMPANY_ID filter, and some
        ' get an extra condition in the Select Case below.
        Dim tblNames() As String
        ' Per-ship tables copied into each ship's PFMC_DB file. restore_PFMC_DB_PFM uses the same
        ' fifteen names.
        Dim dbNames() As String
        Dim strCo As String

        ' objCn and objCmd serve the admax_db side. They run the ship count, the five table reads
        ' and the ship reader that drives the per-ship loop.
        Dim objCn As Object = Nothing
        Dim objCmd As Object = Nothing
        Dim objDR As Object = Nothing

        Dim objCnADM As Object = Nothing
        Dim objCmdADM As Object = Nothing

        Dim objCnPFM As Object = Nothing
        Dim objCmdPFM As Object = Nothing

        Dim objCnCDB As Object = Nothing
        Dim objCmdCDB As Object = Nothing

        Dim stPFM As String
        'AdmaxC_DB
        tblNames = New String() {"M_COMPANY" _
                                , "M_SHIP" _
                                , "M_OPTION" _
                                , "M_PERSON" _
                                , "M_PFMIMPEXP"}

        'PfmC_DB
        dbNames = New String() {"BASEG" _
                                , "BASEO" _
                                , "BASEP" _
                                , "BASES" _
                                , "GraphItem" _
                                , "REPORT1" _
                                , "REPORT2" _
                                , "REPORT3" _
                                , "REPORTALW" _
                                , "TrendItem" _
                                , "FL_LOG" _
                                , "FL_DATA" _
                                , "FL_DEFRECTION" _
                                , "FL_PRESS" _
                                , "FL_TrendItem"}

        '-- DB Connection
        strCo = setStrConn("admax_db", 1)
        ' The pfm_db connection string is prepared here but only opened after ADMAXC_DB.mdb has
        ' been written and closed.
        stPFM = setStrConn("pfm_db", 1)

        'ProgressBar
        glbDlg.ProgressBarB.Value = 0
        glbDlg.ProgressBarB.Minimum = 0
        ' Starts with one step per ADMAXC_DB table; the maximum is extended below once the number
        ' of ships is known.
        glbDlg.ProgressBarB.Maximum = tblNames.Length
        glbDlg.ProgressBarB.Visible = True
        glbDlg.ProgressBarB.Refresh()

        Dim objDrPFM As Object = Nothing

        ' ADMAX_DB 処理

        '--- Connect DB
        objCn = openDatabase(strCo)
        ' The command is bound to the admax_db connection once. Later setCommandObj calls pass
        ' Nothing to reuse it with new SQL text.
        Call setCommandObj(objCmd, objCn, "")

        '--- PFM使用船の取得
        SqlStr = "SELECT Count(*) FROM M_SHIP WHERE COMPANY_ID=" & glbCompanyID & " AND SYSTEM_FLAG3=TRUE;"
        ' This count uses the same ship filter as the per-ship reader below, so the progress total
        ' matches the number of loop passes.
        Call setCommandObj(objCmd, Nothing, SqlStr)

        Dim intRecCnt As Short = objCmd.ExecuteScalar
        If intRecCnt > 0 Then
            ' Adds one step per table per ship. For example, 3 flagged ships give 5 + 15 × 3 = 50
            ' steps in all.
            glbDlg.ProgressBarB.Maximum += dbNames.Length * intRecCnt
        End If

        ' ADMAXC_DB.mdbを 作成
        System.IO.File.Copy(glbAPPPATH & "\Template\ADMAXC_DB.mdb", glbINIPATH & "\Temp\ADMAXC_DB.mdb", True)
        ' The Temp copy is passed to AlterTableADMAXCDB before any connection to it is opened.
        AlterTableADMAXCDB(glbINIPATH & "\Temp\ADMAXC_DB.mdb")
        ' Second argument 0 builds an .mdb connection string from a file path, while 1 is used
        ' with server database names throughout this module.
        objCnADM = openDatabaseOLEDB(setStrConn(glbINIPATH & "\Temp\ADMAXC_DB.mdb", 0))
        Call setCommandObjOLEDB(objCmdADM, objCnADM, "")

        '--- DataReaderの呼び出し
        For i As Short = 0 To tblNames.Length - 1

            ' For example, with company 5 and M_OPTION this produces "SELECT * FROM M_OPTION WHERE
            ' COMPANY_ID=5 AND SYSTEM_NO=3;".
            SqlStr = "SELECT * FROM " & tblNames(i) & " "
            SqlStr &= "WHERE COMPANY_ID=" & glbCompanyID

            Select Case tblNames(i)
                ' Only PFM-flagged ships are copied, matching the ships that get their own PFMC_DB
                ' file.
                Case "M_SHIP"
                    SqlStr &= " AND SYSTEM_FLAG3=TRUE;"
                ' Only option rows with SYSTEM_NO=3 are backed up; restore_ADMAXC_DB_PFM restores
                ' the same subset.
                Case "M_OPTION"
                    SqlStr &= " AND SYSTEM_NO=3;"
                Case Else
                    SqlStr &= ";"
            End Select

            ' Passing Nothing keeps the command on the admax_db connection and swaps in the new
            ' SELECT.
            Call setCommandObj(objCmd, Nothing, SqlStr)
            Try
                ' The reader is opened inside Try so that the Finally below closes it even when
                ' the copy fails.
                objDR = setDataReader(objCmd)

                ' insertDataMDB_PFM empties the target table in the .mdb first, then inserts every
                ' row read here.
                Call insertDataMDB_PFM(tblNames(i), objDR, objCmdADM)
            Catch ex As Exception
                Console.WriteLine(ex.Message)
                ' Rethrows after logging, so the whole backup aborts rather than leaving a partly
                ' filled table unnoticed.
                Throw
            Finally
                Call closeDataReader(objDR)
            End Try
            ' One progress step per copied table.
            glbDlg.ProgressBarB.Value += 1
        Next i

        'ADMAXC_DB.mdb 保存
        Call closeDatabaseOLEDB(objCnADM)

        ' PFM_DBデータベースへの変換
        objCnPFM = openDatabase(stPFM)
        ' pfm_db gets its own command. objCmd's reader over M_SHIP stays open for the whole ship
        ' loop, so the per-ship table reads cannot run on that command.
        Call setCommandObj(objCmdPFM, objCnPFM, "")

        ' Same filter as the count query above; each row read here produces one PFMC_DB file.
        SqlStr = "SELECT * FROM M_SHIP WHERE COMPANY_ID=" & glbCompanyID & " AND SYSTEM_FLAG3=TRUE;"
        Call setCommandObj(objCmd, Nothing, SqlStr)

        ' objDR stays open until after the loop, because each pass reads SHIP_CODE and SHIP_ID
        ' from the current row.
        objDR = setDataReader(objCmd)

        ' When no ship is flagged, no PFMC_DB file is created and only ADMAXC_DB.mdb is written.
        While objDR.Read

            ' PFMC_DB_Temp.mdbを 作成
            System.IO.File.Copy(glbAPPPATH & "\Template\PFMC_DB_xxx.mdb", glbINIPATH & "\Temp\PFMC_DB_" & objDR.Item("SHIP_CODE") & ".mdb", True)
            ' The file name comes from SHIP_CODE, so two ships with the same code would map to the
            ' same file and the later copy replaces the earlier one.
            AlterTablePFMCDB(glbINIPATH & "\Temp\PFMC_DB_" & objDR.Item("SHIP_CODE") & ".mdb")
            ' Each ship gets a fresh OLEDB connection, which is closed at the end of its pass
            ' before the next ship's file is opened.
            objCnCDB = openDatabaseOLEDB(setStrConn(glbINIPATH & "\Temp\PFMC_DB_" & objDR.Item("SHIP_CODE") & ".mdb", 0))
            Call setCommandObjOLEDB(objCmdCDB, objCnCDB, "")

            ' The inner loop reuses the name i; it is scoped to this For and does not clash with
            ' the earlier table loop.
            For i As Short = 0 To dbNames.Length - 1
                SqlStr = "SELECT * FROM " & dbNames(i) & " "
                SqlStr &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID="
                ' For example, company 5 and ship 12 give "SELECT * FROM BASEG WHERE COMPANY_ID=5
                ' AND SHIP_ID=12;".
                SqlStr &= objDR.Item("SHIP_ID") & ";"
                Call setCommandObj(objCmdPFM, Nothing, SqlStr)

                Try
                    objDrPFM = setDataReader(objCmdPFM)

                    ' Rows go into the current ship's own .mdb through objCmdCDB, not into
                    ' ADMAXC_DB.mdb.
                    Call insertDataMDB_PFM(dbNames(i), objDrPFM, objCmdCDB)
                Catch ex As Exception
                    Console.WriteLine(ex.Message)
                    Throw
                Finally
                    Call closeDataReader(objDrPFM)
                End Try

                ' One step per table per ship, matching the amount added to Maximum earlier.
                glbDlg.ProgressBarB.Value += 1

            Next i

            'PFMC_Temp.mdb 保存
            Call closeDatabaseOLEDB(objCnCDB)

        End While

        ' The ship reader is closed before the connections are closed.
        Call closeDataReader(objDR)

        ' The pfm_db connection is closed here; the admax_db connection follows, since it carried
        ' the ship reader.
        Call closeDatabase(objCnPFM)

        Call closeDatabase(objCn)

    End Sub

    '---------------------------------------------------------------------------
    '   機能     : PFM用のADMAXC_DB(Temp)からM_PFMIMPEXPテーブルに復元
    '   返り値   : TRUE(成功)/FALSE(失敗)
    '---------------------------------------------------------------------------
    Public Function restore_ADMAXC_DB_PFM(ByVal inDB As String) As Boolean
        ' Restores the PFM part of the administration data from inDB's ADMAXC_DB.mdb into the live
        ' database, inside one transaction on the live connection. The restore runs in three
        ' parts: ships with their M_PFMIMPEXP row, SYSTEM_NO=3 options, and (conditionally)
        ' persons. Returns True only after the commit. Any exception is logged and shown, and
        ' False is returned.
        Dim objCnADM As Object = Nothing
        Dim objCmdADM As Object = Nothing
        ' A second command on the same backup connection. It queries M_PFMIMPEXP while objDR_MSHIP
        ' is still open on objCmdADM.
        Dim objCmdADM_MID As Object = Nothing
        Dim objDR_MSHIP As Object
        Dim objDR_MPID As Object

        Dim objCn As Object = Nothing
        Dim objCmd As Object = Nothing
        Dim objTrans As Object = Nothing

        Dim SQLStr As String = ""
        Dim strWork As String
        Dim stDBNAME As String

        Dim intRec As Integer
        ' Set to False first, so any exception path leaves the function returning False.
        Restore_ADMAXC_DB_PFM = False

        ' inDB is joined directly to the file name, so it must already end with a path separator.
        stDBNAME = setStrConn(inDB & "ADMAXC_DB.mdb", 0)
        objCnADM = openDatabaseOLEDB(stDBNAME)
        setCommandObjOLEDB(objCmdADM, objCnADM, "")
        setCommandObjOLEDB(objCmdADM_MID, objCnADM, "")

        '--- ADMAXC_DBと接続
        If glbDBTYPE = 0 Then stDBNAME = setStrConn(glbDBPATH & "ADMAXC_DB.mdb", 0) _
        Else stDBNAME = setStrConn("ADMAX_DB", 1)
        ' stDBNAME now points at the live target. With glbDBTYPE = 0 that is ADMAXC_DB.mdb under
        ' glbDBPATH; otherwise it is the server ADMAX_DB. The SQL below switches date and escape
        ' syntax on the same flag.
        objCn = openDatabase(stDBNAME)

        Call setCommandObj(objCmd, objCn, "")
        ' All writes through objCmd run under this transaction and are committed only after all
        ' three parts succeed.
        objTrans = setTransaction(objCn, objCmd)

        With glbDlg.ProgressBarR
            .Value = 0
            .Minimum = 0
            ' Progress is counted per restore part rather than per row.
            .Maximum = 4
        End With

        Try

            '--- M_SHIPからレコードを選択する
            SQLStr = "SELECT * FROM M_SHIP ORDER BY SHIP_NAME;"
            ' The backup M_SHIP is read without a company filter; the backup step wrote only
            ' flagged ships of one company into it.
            Call setCommandObjOLEDB(objCmdADM, Nothing, SQLStr)
            objDR_MSHIP = setDataReaderOLEDB(objCmdADM)

            '--- データが無くなるまでループ：船名の件数分
            Do Until objDR_MSHIP.Read = False

                ' Ships are matched by SHIP_CODE rather than SHIP_ID, because IDs in the backup
                ' need not match those in the live database.
                SQLStr = "SELECT Count(*) FROM M_SHIP WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_CODE='" & chkEscapeString(objDR_MSHIP.Item("SHIP_CODE").ToString, glbDBTYPE) & "';"
                Call setCommandObj(objCmd, Nothing, SQLStr)

                ' A count of zero means the ship is new to this company, so a full row is
                ' inserted; otherwise only its flag is set.
                If objCmd.ExecuteScalar <= 0 Then
                    Dim intCnt As Short = 0

                    'INSERT文の作成「M_SHIP」
                    SQLStr = "INSERT INTO M_SHIP (COMPANY_ID"

                    ' COMPANY_ID is written explicitly first, and SHIP_ID is left out so the
                    ' target assigns its own key.
                    For i As Short = 0 To objDR_MSHIP.FieldCount - 1
                        Select Case objDR_MSHIP.GetName(i).ToString.ToUpper
                            Case "COMPANY_ID", "SHIP_ID"
                            Case Else
                                SQLStr &= ","
                                SQLStr &= objDR_MSHIP.GetName(i)
                        End Select
                    Next

                    SQLStr &= ") VALUES ("

                    SQLStr &= glbCompanyID.ToString & ","

                    ' The value loop walks the fields in the same order and skips the same two
                    ' names, so values line up with the column list. intCnt only controls the
                    ' comma, because the company value already ends with one.
                    For i As Short = 0 To objDR_MSHIP.FieldCount - 1
                        Select Case objDR_MSHIP.GetName(i).ToString.ToUpper
                            Case "COMPANY_ID", "SHIP_ID"
                                '何もしない

                            Case "SYSTEM_FLAG3"
                                '--- PFM用のカラムを行を追加する際に、Trueに設定する
                                If intCnt > 0 Then SQLStr &= ", "

                                ' SYSTEM_FLAG3 is always inserted as TRUE, whatever the backup row
                                ' holds. The restored ship is thereby marked as using this
                                ' feature.
                                SQLStr &= "TRUE"

                            Case Else
                                If intCnt > 0 Then SQLStr &= ", "

                                ' Chooses the literal form from the reader's field type. Strings
                                ' are escaped for the target type, dates are delimited, and
                                ' everything else is written raw.
                                Select Case objDR_MSHIP.GetFieldType(i).Name
                                    Case "String"
                                        strWork = chkEscapeString(objDR_MSHIP.GetValue(i).ToString, glbDBTYPE)
                                        SQLStr &= "'" & strWork & "'"
                                    Case "DateTime"
                                        If IsDBNull(objDR_MSHIP.GetValue(i)) = True Then
                                            SQLStr &= "NULL"

                                        Else
                                            If glbDBTYPE = 0 Then
                                                ' Type 0 targets use #...# date literals, while the
                                                ' other branch quotes the same yyyy/MM/dd HH:mm:ss
                                                ' text.
                                                SQLStr &= "#" & Format(objDR_MSHIP.GetValue(i), "yyyy/MM/dd HH:mm:ss") & "#"
                                            Else
                                                SQLStr &= "'" & Format(objDR_MSHIP.GetValue(i), "yyyy/MM/dd HH:mm:ss") & "'"
                                            End If
                                        End If

                                    Case Else
                                        If IsDBNull(objDR_MSHIP.GetValue(i)) = True Then
                                            ' A NULL non-string, non-date field is written as 0
                                            ' rather than NULL in this path.
                                            SQLStr &= "0"
                                        Else
                                            ' Option Strict Off lets the value concatenate onto
                                            ' the string in its default string form.
                                            SQLStr &= objDR_MSHIP.GetValue(i)
                                        End If
                                End Select

                                intCnt = intCnt + 1
                        End Select
                    Next

                    SQLStr &= ");"

                    Call setCommandObj(objCmd, Nothing, SQLStr)
                    objCmd.ExecuteNonQuery()

                    'シーケンス番号の取得（オートナンバー）
                    If glbDBTYPE = 0 Then SQLStr = "SELECT @@IDENTITY;" _
                    Else SQLStr = "SELECT LAST_INSERT_ID() FROM M_SHIP;"

                    Call setCommandObj(objCmd, Nothing, SQLStr)
                    ' intRec receives the key just generated for the inserted ship. Type 0 uses
                    ' @@IDENTITY and the server uses LAST_INSERT_ID().
                    intRec = objCmd.ExecuteScalar

                Else
                    ' For an existing ship, intRec takes the backup's SHIP_ID, and the live row
                    ' only has its flag set.
                    intRec = objDR_MSHIP.Item("SHIP_ID")

                    SQLStr = "UPDATE M_SHIP SET SYSTEM_FLAG3=TRUE "
                    SQLStr &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_CODE='" & chkEscapeString(objDR_MSHIP.Item("SHIP_CODE").ToString, glbDBTYPE) & "';"
                    Call setCommandObj(objCmd, Nothing, SQLStr)
                    objCmd.ExecuteNonQuery()

                End If

                '----------------------------------------------------------------------
                '   ADMAXC_DBから M_PFMIMPEXPへ insert/update  Start
                '----------------------------------------------------------------------
                SQLStr = "DELETE FROM M_PFMIMPEXP "
                ' The live row for this ship code is removed first. If the backup has no matching
                ' row, the ship ends up with none.
                SQLStr &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_CODE='" & chkEscapeString(objDR_MSHIP.Item("SHIP_CODE").ToString, glbDBTYPE) & "';"
                Call setCommandObj(objCmd, Nothing, SQLStr)
                objCmd.ExecuteNonQuery()

                SQLStr = "SELECT * FROM M_PFMIMPEXP "
                ' Escape mode is fixed at 0 here because this query runs against the backup .mdb,
                ' not the live database.
                SQLStr &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_CODE='" & chkEscapeString(objDR_MSHIP.Item("SHIP_CODE").ToString, 0) & "';"
                Call setCommandObjOLEDB(objCmdADM_MID, Nothing, SQLStr)

                objDR_MPID = setDataReaderOLEDB(objCmdADM_MID)

                ' Only the first matching backup row is restored.
                If objDR_MPID.Read Then
                    ' For example, a row with all six dates NULL becomes "... VALUES (5, 'A1',
                    ' Null, Null, Null, Null, Null, Null);".
                    SQLStr = "INSERT INTO M_PFMIMPEXP (COMPANY_ID, SHIP_CODE, IMP_DATE, IMP_FROM, IMP_TO, EXP_DATE, EXP_FROM, EXP_TO"
                    SQLStr &= ") VALUES ("

                    SQLStr &= glbCompanyID & ", "
                    SQLStr &= "'" & chkEscapeString(objDR_MSHIP.Item("SHIP_CODE").ToString, glbDBTYPE) & "', "

                    If IsDBNull(objDR_MPID.Item("IMP_DATE")) Then
                        SQLStr &= "Null, "
                    Else
                        ' Dates keep only yyyy/MM/dd, so any time of day is dropped. They are
                        ' wrapped in # for type 0 and in quotes otherwise.
                        SQLStr &= IIf(glbDBTYPE = 0, "#", "'") & CType(objDR_MPID.Item("IMP_DATE"), Date).ToString("yyyy/MM/dd") & IIf(glbDBTYPE = 0, "#", "'") & ", "
                    End If
                    If IsDBNull(objDR_MPID.Item("IMP_FROM")) Then
                        SQLStr &= "Null, "
                    Else
                        SQLStr &= IIf(glbDBTYPE = 0, "#", "'") & CType(objDR_MPID.Item("IMP_FROM"), Date).ToString("yyyy/MM/dd") & IIf(glbDBTYPE = 0, "#", "'") & ", "
                    End If
                    If IsDBNull(objDR_MPID.Item("IMP_TO")) Then
                        SQLStr &= "Null, "
                    Else
                        SQLStr &= IIf(glbDBTYPE = 0, "#", "'") & CType(objDR_MPID.Item("IMP_TO"), Date).ToString("yyyy/MM/dd") & IIf(glbDBTYPE = 0, "#", "'") & ", "
                    End If

                    If IsDBNull(objDR_MPID.Item("EXP_DATE")) Then
                        SQLStr &= "Null, "
                    Else
                        SQLStr &= IIf(glbDBTYPE = 0, "#", "'") & CType(objDR_MPID.Item("EXP_DATE"), Date).ToString("yyyy/MM/dd") & IIf(glbDBTYPE = 0, "#", "'") & ", "
                    End If
                    If IsDBNull(objDR_MPID.Item("EXP_FROM")) Then
                        SQLStr &= "Null, "
                    Else
                        SQLStr &= IIf(glbDBTYPE = 0, "#", "'") & CType(objDR_MPID.Item("EXP_FROM"), Date).ToString("yyyy/MM/dd") & IIf(glbDBTYPE = 0, "#", "'") & ", "
                    End If
                    If IsDBNull(objDR_MPID.Item("EXP_TO")) Then
                        ' The last column closes the statement, so its two branches end with ");"
                        ' instead of ", ".
                        SQLStr &= "Null);"
                    Else
                        SQLStr &= IIf(glbDBTYPE = 0, "#", "'") & CType(objDR_MPID.Item("EXP_TO"), Date).ToString("yyyy/MM/dd") & IIf(glbDBTYPE = 0, "#", "'") & ");"
                    End If

                    Call setCommandObj(objCmd, Nothing, SQLStr)
                    objCmd.ExecuteNonQuery()

                End If
                ' Closed every pass, before objDR_MSHIP advances, so objCmdADM_MID can open a new
                ' reader for the next ship.
                Call closeDataReaderOLEDB(objDR_MPID)

            Loop

            '--- DataReaderの破棄
            Call closeDataReaderOLEDB(objDR_MSHIP)

            ' One step covers the whole ship and M_PFMIMPEXP part.
            glbDlg.ProgressBarR.Value += 1

            '----------------------------------------------------------------------
            '   ADMAXC_DBから M_PFMIMPEXPへ insert/update  End
            '----------------------------------------------------------------------

            '----------------------------------------------------------------------
            '   ADMAXC_DBから M_OPTIONへ insert/update  Start
            '----------------------------------------------------------------------
            SQLStr = "DELETE FROM M_OPTION WHERE COMPANY_ID=" & glbCompanyID & " AND SYSTEM_NO=3;"
            ' All SYSTEM_NO=3 options for the company are removed before the backup's row is
            ' inserted. If the backup has none, the live options are simply cleared.
            Call setCommandObj(objCmd, Nothing, SQLStr)
            objCmd.ExecuteNonQuery()

            '--- M_Optionからレコードを選択する
            SQLStr = "SELECT * FROM M_OPTION WHERE SYSTEM_NO=3;"
            Call setCommandObjOLEDB(objCmdADM, Nothing, SQLStr)
            ' objDR_MSHIP is reused for a different reader; the ship reader was closed just above.
            objDR_MSHIP = setDataReaderOLEDB(objCmdADM)

            ' Only the first SYSTEM_NO=3 row in the backup is restored.
            If objDR_MSHIP.Read Then

                'INSERT文の作成
                SQLStr = "INSERT INTO M_OPTION (COMPANY_ID, SYSTEM_NO, "
                ' The column list is fixed: COMPANY_ID, SYSTEM_NO, 20 flags, 5 data, 5 string and
                ' 5 control columns, 37 in all. Each name is followed by a comma.
                For i As Integer = 1 To 20
                    SQLStr &= "OPTION_FLAG" & i & ","
                Next

                For i As Integer = 1 To 5
                    SQLStr &= "OPTION_DATA" & i & ","
                Next

                For i As Integer = 1 To 5
                    SQLStr &= "OPTION_STR" & i & ","
                Next

                For i As Integer = 1 To 5
                    SQLStr &= "CONTROL_VAL" & i & ","
                Next
                ' Cuts the trailing comma. For example, "...CONTROL_VAL5," becomes
                ' "...CONTROL_VAL5) VALUES (".
                SQLStr = SQLStr.Substring(0, SQLStr.Length - 1) & ") VALUES ("
                SQLStr &= glbCompanyID & ","
                SQLStr &= "3,"

                For i As Integer = 1 To 20
                    ' A NULL flag becomes 0. IIf evaluates both branches, but reading a NULL field
                    ' through the indexer does not fail, so this is harmless.
                    SQLStr &= IIf(IsDBNull(objDR_MSHIP("OPTION_FLAG" & i)), "0", objDR_MSHIP("OPTION_FLAG" & i)) & ","
                Next

                For i As Integer = 1 To 5
                    SQLStr &= IIf(IsDBNull(objDR_MSHIP("OPTION_DATA" & i)), "0", objDR_MSHIP("OPTION_DATA" & i)) & ","
                Next

                For i As Integer = 1 To 5
                    ' NULL strings become an empty quoted string, and other strings are escaped
                    ' for the live database type.
                    SQLStr &= IIf(IsDBNull(objDR_MSHIP("OPTION_STR" & i)), "''", "'" & chkEscapeString(objDR_MSHIP("OPTION_STR" & i).ToString, glbDBTYPE) & "'") & ","
                Next

                For i As Integer = 1 To 5
                    SQLStr &= IIf(IsDBNull(objDR_MSHIP("CONTROL_VAL" & i)), "''", "'" & chkEscapeString(objDR_MSHIP("CONTROL_VAL" & i).ToString, glbDBTYPE) & "'") & ","
                Next

                ' Cuts the trailing comma after the last CONTROL_VAL value and closes the
                ' statement.
                SQLStr = SQLStr.Substring(0, SQLStr.Length - 1) & ");"

                Call setCommandObj(objCmd, Nothing, SQLStr)
                objCmd.ExecuteNonQuery()

            End If

            '--- DataReaderの破棄
            Call closeDataReaderOLEDB(objDR_MSHIP)

            ' One step for the option part.
            glbDlg.ProgressBarR.Value += 1

            '----------------------------------------------------------------------
            '   ADMAXC_DBから M_Optionへ insert/update  End
            '----------------------------------------------------------------------

            '----------------------------------------------------------------------
            '   ADMAXC_DBからM_PERSONへ insert(delete) Start
            '----------------------------------------------------------------------
            '--- PFM以外のみ使用している場合の追加Start 2015/03/13 Start
            If checkSYSTEM_USE(objCmd, glbDBTYPE, 3) = False Then
                '--- PFM以外のみ使用している場合の追加Start 2015/03/13 End


                SQLStr = "DELETE FROM M_PERSON WHERE COMPANY_ID=" & glbCompanyID & ";"
                ' This part runs only when checkSYSTEM_USE(objCmd, glbDBTYPE, 3) returns False;
                ' otherwise the live persons stay untouched. When it runs, it deletes every person
                ' of the company, then inserts each backup person with its original PERSON_ID.
                Call setCommandObj(objCmd, Nothing, SQLStr)
                objCmd.ExecuteNonQuery()
                '--- M_PERSONからレコードを選択する
                SQLStr = "SELECT * FROM M_PERSON ORDER BY PERSON_ID"
                Call setCommandObjOLEDB(objCmdADM, Nothing, SQLStr)
                ' The backup M_PERSON is read in full, ordered by PERSON_ID, with no company
                ' filter.
                objDR_MSHIP = setDataReaderOLEDB(objCmdADM)

                '--- データが無くなるまでループ
                Do Until objDR_MSHIP.Read = False
                    'INSERT文の作成
                    SQLStr = "INSERT INTO M_PERSON (COMPANY_ID, PERSON_ID, USER_NAME, USER_PASSWORD, USER_RANK, USER_RIGHT) "

                    SQLStr &= "VALUES (" & glbCompanyID.ToString & ", "
                    ' PERSON_ID is kept from the backup instead of being regenerated, because the
                    ' company's rows were deleted just above.
                    SQLStr &= objDR_MSHIP.Item("PERSON_ID").ToString & ", "
                    SQLStr &= "'" & chkEscapeString(objDR_MSHIP.Item("USER_NAME").ToString, glbDBTYPE) & "', "
                    SQLStr &= "'" & chkEscapeString(objDR_MSHIP.Item("USER_PASSWORD").ToString, glbDBTYPE) & "', "
                    SQLStr &= "'" & chkEscapeString(objDR_MSHIP.Item("USER_RANK").ToString, glbDBTYPE) & "', "
                    ' USER_RIGHT is appended unquoted, so it is written as a numeric literal.
                    SQLStr &= objDR_MSHIP.Item("USER_RIGHT") & ");"
                    Call setCommandObj(objCmd, Nothing, SQLStr)

                    objCmd.ExecuteNonQuery()

                Loop
                '--- DataReaderの破棄
                Call closeDataReaderOLEDB(objDR_MSHIP)
            End If

            ' This step counts even when the person part was skipped.
            glbDlg.ProgressBarR.Value += 1

            '----------------------------------------------------------------------
            '   ADMAXC_DBからM_PERSONへ insert(delete) End
            '----------------------------------------------------------------------

            objTrans.Commit()
            ' True is set only after Commit returns.
            Restore_ADMAXC_DB_PFM = True

        Catch ex As Exception
            WriteTraceLog("mdlfuncPFM -> restore_ADMAXC_DB_PFM() " & ex.ToString, Nothing)
            ' A failing statement is logged only when it does not contain USER_PASSWORD, which
            ' keeps person inserts with passwords out of the trace log.
            If SQLStr.IndexOf("USER_PASSWORD") < 0 Then WriteTraceLog("ERROR SQL:" & SQLStr, Nothing)

            glbMSG = "SYSTEM Error !! " & vbCrLf & ex.Message
            ' The user sees the exception message, and the function then returns False.
            gclsMessageBox.Show(glbMSG, glbAPPTITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))

        Finally
            ' Both connections are closed on success and on failure alike.
            Call subDispose(objCmdADM)
            Call closeDatabaseOLEDB(objCnADM)

            Call subDispose(objCmd)
            Call closeDatabase(objCn)

        End Try

        ' Returns the flag set above: True after a commit, False otherwise.
        Return Restore_ADMAXC_DB_PFM

    End Function

    '---------------------------------------------------------------------------
    '   機能     : PFM用のPFMC_DB(Temp)を移動し、会社ID・船IDを更新
    '   返り値   : 無し
    '---------------------------------------------------------------------------
    Public Sub restore_PFMC_DB_PFM(ByVal inDB As String)
        ' Restores per-ship .mdb files for the Access setup. It clears glbDBPATH of old PFMC_DB
        ' files and moves the backup's files in. It then rebinds each file's rows to the current
        ' company and SHIP_ID as recorded in the live ADMAXC_DB.mdb. Ships whose file is missing
        ' have SYSTEM_FLAG3 cleared. No transaction is used, and each UPDATE takes effect at once.
        Dim strWorkFiles As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(inDB)
        ' Old PFMC_DB files are removed first; File.Move throws if the destination name already
        ' exists.
        Call subDeleteFile(glbDBPATH, "PFMC_DB*.mdb")

        With glbDlg.ProgressBarR
            .Value = 0
            .Minimum = 0
            ' The total counts every .mdb in inDB, including ADMAXC_DB.mdb. That file is not moved
            ' but still advances the bar, so Value reaches Maximum.
            .Maximum = strWorkFiles.GetFiles("*.mdb").Count
        End With

        'PFMC_DB_Temp.mdbを移動
        For Each File As System.IO.FileInfo In strWorkFiles.GetFiles("*.mdb")
            ' ADMAXC_DB.mdb stays in inDB; every other .mdb moves to glbDBPATH under the same
            ' name.
            If File.Name <> "ADMAXC_DB.mdb" Then System.IO.File.Move(File.FullName, glbDBPATH & File.Name)
            glbDlg.ProgressBarR.Value += 1
        Next

        'PfmC_DB
        Dim dbNames() As String = New String() {"BASEG" _
                                                , "BASEO" _
                                                , "BASEP" _
                                                , "BASES" _
                                                , "GraphItem" _
                                                , "REPORT1" _
                                                , "REPORT2" _
                                                , "REPORT3" _
                                                , "REPORTALW" _
                                                , "TrendItem" _
                                                , "FL_LOG" _
                                                , "FL_DATA" _
                                                , "FL_DEFRECTION" _
                                                , "FL_PRESS" _
                                                , "FL_TrendItem"}

        Dim objCn As Object = Nothing
        Dim objCmd As Object = Nothing
        Dim objDT As Object = Nothing

        Dim objCnPFMC As Object = Nothing
        Dim objCmdPFMC As Object = Nothing

        Dim SqlStr As String = ""

        '--- データベース接続
        objCn = openDatabaseOLEDB(setStrConn(glbDBPATH & "ADMAXC_DB.mdb", 0))
        ' This routine works on the live ADMAXC_DB.mdb in glbDBPATH, so it only fits the .mdb
        ' setup.
        Call setCommandObjOLEDB(objCmd, objCn, "")

        '--- PFM使用船の取得
        SqlStr = "SELECT * FROM M_SHIP "
        SqlStr &= "WHERE Company_ID=" & glbCompanyID & " AND SYSTEM_FLAG3=TRUE "
        SqlStr &= "ORDER BY SHIP_CODE;"

        Call setCommandObjOLEDB(objCmd, Nothing, SqlStr)
        ' Filling objDT loads all ship rows up front, which leaves objCmd free for the UPDATE
        ' statements issued in the loop.
        Call setDataAdapterOLEDB(objCmd, objDT)


        '--- PFM使用船毎の処理 ---
        For i As Short = 0 To objDT.Rows.Count - 1

            ' A ship without a restored file has its flag cleared, so it is no longer treated as
            ' having this data.
            If System.IO.File.Exists(glbDBPATH & "PFMC_DB_" & objDT.Rows(i).Item("SHIP_CODE") & ".mdb") = False Then
                '--- PFMC_DB_xxx.mdbが存在しない場合、M_SHIPのSYSTEM_FLAG3をFALSEに変更する
                SqlStr = "UPDATE M_SHIP SET SYSTEM_FLAG3=FALSE "
                SqlStr &= "WHERE Company_ID=" & glbCompanyID & " AND SHIP_ID="
                SqlStr &= objDT.Rows(i).Item("SHIP_ID") & ";"

                Call setCommandObjOLEDB(objCmd, Nothing, SqlStr)
                objCmd.ExecuteNonQuery()

            Else
                ' Each ship's file is opened, updated and closed within its own pass.
                objCnPFMC = openDatabaseOLEDB(setStrConn(glbDBPATH & "PFMC_DB_" & objDT.Rows(i).Item("SHIP_CODE") & ".mdb", 0))
                Call setCommandObjOLEDB(objCmdPFMC, objCnPFMC, "")

                '-- 対象のPFMC_DB_xxx.mdbの会社ID・船IDを更新する

                For j As Short = 0 To dbNames.Count - 1
                    ' No WHERE clause is used, because each file holds one ship's rows and all of
                    ' them are rebound. For example, "UPDATE BASEG SET Company_ID=5, SHIP_ID=12;".
                    SqlStr = "UPDATE " & dbNames(j) & " SET "
                    SqlStr &= "Company_ID=" & glbCompanyID & ", "
                    SqlStr &= "SHIP_ID=" & objDT.Rows(i).Item("SHIP_ID") & ";"
                    Call setCommandObjOLEDB(objCmdPFMC, Nothing, SqlStr)
                    objCmdPFMC.ExecuteNonQuery()
                Next j

                ' The per-ship command and connection are released before the next ship's file is
                ' opened.
                Call subDispose(objCmdPFMC)
                Call closeDatabaseOLEDB(objCnPFMC)
            End If
        Next i

        ' deleteM_SHIP is given the .mdb command and 0 after every ship has been processed.
        Call deleteM_SHIP(objCmd, 0)

        '--- Commandの破棄
        Call subDispose(objCmd)
        ' Closes the live ADMAXC_DB.mdb after the last update.
        Call closeDatabaseOLEDB(objCn)

    End Sub

    '---------------------------------------------------------------------------
    '   機能     : PFM用のPFMC_DB(Temp)からテーブルに復元
    '   返り値   : TRUE(成功)/FALSE(失敗)
    '---------------------------------------------------------------------------
    Public Function restoreMySQL_PFMC_DB_PFM(ByVal inDB As String) As Boolean
        ' Restores per-ship data from inDB's PFMC_DB_<SHIP_CODE>.mdb files into the server PFM_DB,
        ' under one transaction on the PFM_DB connection. For each flagged ship it deletes the
        ' ship's rows and then re-inserts them from the file. dbNames leaves out REPORT1 to
        ' REPORT3, which are copied separately so that child rows follow new parent keys. Returns
        ' True after the commit and deleteM_SHIP; on error it rolls back, logs, shows a message
        ' and returns False.
        Dim SqlStr As String = ""
        Dim strWork As String = ""

        ' Comma counter for the value list, reset for each source row.
        Dim intCnt As Short

        'PfmC_DB
        Dim dbNames() As String = New String() {"BASEG" _
                                                , "BASEO" _
                                                , "BASEP" _
                                                , "BASES" _
                                                , "GraphItem" _
                                                , "REPORTALW" _
                                                , "TrendItem" _
                                                , "FL_LOG" _
                                                , "FL_DATA" _
                                                , "FL_DEFRECTION" _
                                                , "FL_PRESS" _
                                                , "FL_TrendItem"}

        Dim objCn As Object = Nothing
        Dim objCmd As Object = Nothing
        Dim objDT As Object = Nothing

        Dim objCnTemp As Object = Nothing
        Dim objCmdTemp As Object = Nothing
        Dim objCmdREPTmp As Object = Nothing
        Dim objDRTemp As Object = Nothing
        Dim objDRREPTmp As Object = Nothing

        Dim objCnPFMC As Object = Nothing
        Dim objCmdPFMC As Object = Nothing

        ' Holds the server-generated key of the REPORT1 row just inserted, used as Rep_ID for its
        ' REPORT2 and REPORT3 rows.
        Dim intKey As Integer
        ' The transaction covers only statements on objCmdPFMC. Statements run through objCmd on
        ' ADMAX_DB are not part of it.
        Dim objTrans As Object = Nothing

        restoreMySQL_PFMC_DB_PFM = False

        '--- ADMAX_DBと接続
        objCn = openDatabase(setStrConn("ADMAX_DB", 1))
        ' The ADMAX_DB connection supplies the ship list and receives the flag updates.
        Call setCommandObj(objCmd, objCn, "")

        '--- PFM_DBと接続
        objCnPFMC = openDatabase(setStrConn("PFM_DB", 1))
        ' All deletes and inserts of restored data run on this PFM_DB connection.
        Call setCommandObj(objCmdPFMC, objCnPFMC, "")

        'Transaction 開始
        objTrans = setTransaction(objCnPFMC, objCmdPFMC)

        With glbDlg.ProgressBarR
            .Value = 0
            .Minimum = 0
            ' A provisional value, replaced once the number of ships is known.
            .Maximum = dbNames.Length + 1
        End With


        Try

            '--- PFM使用船の取得
            SqlStr = "SELECT * FROM M_SHIP "
            SqlStr &= "WHERE Company_ID=" & glbCompanyID & " AND SYSTEM_FLAG3=TRUE "
            SqlStr &= "ORDER BY SHIP_CODE;"

            Call setCommandObj(objCmd, Nothing, SqlStr)
            ' The ship list is loaded into a table, which leaves objCmd free for the flag UPDATE
            ' inside the loop.
            Call setDataAdapter(objCmd, objDT)

            ' Counts 12 table steps plus one REPORT step per ship. For example, 3 ships give 13 ×
            ' 3 = 39. Ships without a file add no steps.
            glbDlg.ProgressBarR.Maximum = ((dbNames.Length + 1) * objDT.Rows.Count)

            '--- PFM使用船毎の処理 ---
            For i As Short = 0 To objDT.Rows.Count - 1

                ' These deletes run for every flagged ship, even one whose file turns out to be
                ' missing, so that ship loses its rows in these twelve tables.
                For j As Short = 0 To dbNames.Length - 1 '12回

                    '--- 該当データをdeleteする
                    SqlStr = "DELETE FROM " & dbNames(j) & " "
                    SqlStr &= "WHERE Company_ID=" & glbCompanyID & " AND SHIP_ID="
                    SqlStr &= objDT.Rows(i).Item("SHIP_ID") & ";"

                    Call setCommandObj(objCmdPFMC, Nothing, SqlStr)
                    objCmdPFMC.ExecuteNonQuery()
                Next j

                ' inDB is joined directly to the file name, so it must end with a path separator.
                If System.IO.File.Exists(inDB & "PFMC_DB_" & objDT.Rows(i).Item("SHIP_CODE") & ".mdb") = False Then
                    '--- PFMC_DB_xxx.mdbが存在しない場合、M_SHIPのSYSTEM_FLAG3をFALSEに変更する
                    SqlStr = "UPDATE M_SHIP SET SYSTEM_FLAG3=FALSE "
                    SqlStr &= "WHERE Company_ID=" & glbCompanyID & " AND SHIP_ID="
                    SqlStr &= objDT.Rows(i).Item("SHIP_ID") & ";"

                    Call setCommandObj(objCmd, Nothing, SqlStr)
                    ' This update runs on the ADMAX_DB connection, outside the PFM_DB transaction,
                    ' so a later rollback does not undo it.
                    objCmd.ExecuteNonQuery()

                Else

                    '--- PFMC_DB_xxx.mdbと接続
                    objCnTemp = openDatabaseOLEDB(setStrConn(inDB & "PFMC_DB_" & objDT.Rows(i).Item("SHIP_CODE") & ".mdb", 0))

                    ' Two commands share the file's connection. objCmdTemp keeps the REPORT1
                    ' reader open while objCmdREPTmp looks up the matching REPORT2 and REPORT3
                    ' rows.
                    Call setCommandObjOLEDB(objCmdTemp, objCnTemp, "")
                    Call setCommandObjOLEDB(objCmdREPTmp, objCnTemp, "")

                    For j As Short = 0 To dbNames.Length - 1 '12回
                        'READ DATA
                        glbDlg.lblCountR.Text = "0"
                        ' lblCountR shows how many rows of the current table have been inserted.
                        glbDlg.lblCountR.Refresh()

                        '---PFMC_DB_Temp.mdb ---

                        SqlStr = "SELECT * FROM " & dbNames(j) & ";"

                        Call setCommandObjOLEDB(objCmdTemp, Nothing, SqlStr)
                        ' Each table is read in full, with no filter, since the file holds a
                        ' single ship's rows.
                        objDRTemp = setDataReaderOLEDB(objCmdTemp)

                        While objDRTemp.Read

                            'データを読み込み INSERT文の作成
                            intCnt = 0
                            ' The key columns are rebuilt from the current company and ship, and
                            ' the source ID column is left out so the server assigns new keys.
                            SqlStr = "INSERT INTO " & dbNames(j) & " (COMPANY_ID,SHIP_ID"

                            For k As Short = 0 To objDRTemp.FieldCount - 1
                                Select Case objDRTemp.GetName(k).ToString.ToUpper
                                    Case "COMPANY_ID", "SHIP_ID", "ID"
                                        '何もしない

                                    Case "UTC_DATE"
                                        SqlStr &= ","
                                        ' UTC_DATE is wrapped in backticks; all other names are
                                        ' written as they are.
                                        SqlStr &= "`" & objDRTemp.GetName(k) & "`"

                                    Case Else
                                        SqlStr &= ","
                                        SqlStr &= objDRTemp.GetName(k)
                                End Select
                            Next k

                            SqlStr &= ") VALUES ("

                            SqlStr &= glbCompanyID.ToString & ","
                            ' The SHIP_ID written comes from the live M_SHIP row, not from the
                            ' file, so rows follow the ship's current key.
                            SqlStr &= objDT.Rows(i).Item("SHIP_ID").ToString & ","


                            For k As Short = 0 To objDRTemp.FieldCount - 1
                                Select Case objDRTemp.GetName(k).ToString.ToUpper
                                    Case "COMPANY_ID", "SHIP_ID", "ID"
                                        '何もしない

                                    Case Else
                                        ' The company and ship values already end with a comma, so
                                        ' intCnt adds separators only between the remaining
                                        ' values.
                                        If intCnt > 0 Then SqlStr &= ", "

                                        Select Case objDRTemp.GetFieldType(k).Name
                                            Case "String"
                                                ' Escape mode is fixed at 1 because the target is
                                                ' always the server database here.
                                                strWork = chkEscapeString(objDRTemp.GetValue(k).ToString, 1)
                                                SqlStr &= "'" & strWork & "'"

                                            Case "DateTime"
                                                If IsDBNull(objDRTemp.GetValue(k)) = True Then
                                                    SqlStr &= "NULL"

                                                Else
                                                    ' Dates are quoted rather than #-delimited, since
                                                    ' the statement runs on the server.
                                                    SqlStr &= "'" & Format(objDRTemp.GetValue(k), "yyyy/MM/dd HH:mm:ss") & "'"
                                                End If

                                            Case Else
                                                If IsDBNull(objDRTemp.GetValue(k)) = True Then
                                                    ' A NULL numeric or other non-string, non-date field
                                                    ' is written as 0.
                                                    SqlStr &= "0"
                                                Else
                                                    SqlStr &= objDRTemp.GetValue(k)
                                                End If
                                        End Select
                                        intCnt = intCnt + 1
                                End Select
                            Next k
                            SqlStr &= ");"

                            Call setCommandObj(objCmdPFMC, Nothing, SqlStr)
                            objCmdPFMC.ExecuteNonQuery()

                            ' Under Option Strict Off the text "0" plus 1 is added as a number and
                            ' stored back as "1", so the label counts inserted rows.
                            glbDlg.lblCountR.Text += 1
                            glbDlg.lblCountR.Refresh()

                        End While
                        ' Each table's reader is closed before the next table's SELECT reuses
                        ' objCmdTemp.
                        Call closeDataReaderOLEDB(objDRTemp)

                        glbDlg.lblCountR.Text = ""
                        glbDlg.lblCountR.Refresh()
                        ' One step per copied table.
                        glbDlg.ProgressBarR.Value += 1
                        glbDlg.ProgressBarR.Refresh()

                    Next j


                    '---- REPORTシリーズの整備 Start ----
                    SqlStr = "DELETE FROM REPORT1 WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID="
                    ' REPORT1 to REPORT3 are cleared only here, when the ship's file exists. A
                    ' ship without a file keeps its report rows on the server.
                    SqlStr &= objDT.Rows(i).Item("SHIP_ID") & ";"

                    Call setCommandObj(objCmdPFMC, Nothing, SqlStr)
                    objCmdPFMC.ExecuteNonQuery()

                    SqlStr = "DELETE FROM REPORT2 WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID="
                    SqlStr &= objDT.Rows(i).Item("SHIP_ID") & ";"

                    Call setCommandObj(objCmdPFMC, Nothing, SqlStr)
                    objCmdPFMC.ExecuteNonQuery()

                    SqlStr = "DELETE FROM REPORT3 WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID="
                    SqlStr &= objDT.Rows(i).Item("SHIP_ID") & ";"

                    Call setCommandObj(objCmdPFMC, Nothing, SqlStr)
                    objCmdPFMC.ExecuteNonQuery()

                    '---REPORT1

                    glbDlg.lblCountR.Text = "0"
                    glbDlg.lblCountR.Refresh()

                    SqlStr = "SELECT * FROM REPORT1 ORDER BY Rep_Date;"

                    ' Rows are read in Rep_Date order, so the server assigns new keys in date
                    ' order.
                    Call setCommandObjOLEDB(objCmdTemp, Nothing, SqlStr)
                    objDRTemp = setDataReaderOLEDB(objCmdTemp)

                    ' The column list is built once from the first row's schema and reused as the
                    ' prefix for every later row.
                    Dim insQuery As String = ""

                    While objDRTemp.Read

                        'データを読み込み INSERT文の作成
                        If insQuery = "" Then
                            insQuery = "INSERT INTO REPORT1 (COMPANY_ID,SHIP_ID"

                            For k As Short = 0 To objDRTemp.FieldCount - 1
                                Dim strCol As String = CType(objDRTemp.GetName(k), String)
                                Select Case strCol.ToUpper
                                    ' REP_ID is left out of the column list; the server generates
                                    ' it, and it is read back after each insert.
                                    Case "COMPANY_ID", "SHIP_ID", "REP_ID"
                                        '何もしない

                                    Case "1st_Engineer"
                                        insQuery &= ","
                                        insQuery &= strCol
                                    Case Else
                                        insQuery &= ","
                                        ' Column names containing a hyphen are written with
                                        ' underscores, and names containing # are wrapped in
                                        ' backticks. For example, "ME-RPM" becomes "ME_RPM".
                                        If strCol.IndexOf("-") >= 0 Then
                                            insQuery &= Replace(strCol, "-", "_")
                                        ElseIf strCol.IndexOf("#") >= 0 Then
                                            insQuery &= "`" & strCol & "`"
                                        Else
                                            insQuery &= strCol
                                        End If
                                End Select
                            Next k
                            insQuery &= ") VALUES ("

                        End If

                        SqlStr = insQuery
                        SqlStr &= glbCompanyID.ToString & ","
                        SqlStr &= objDT.Rows(i).Item("SHIP_ID").ToString & ","
                        ' makeINSQueryValue with mode 1 appends the row's values in field order,
                        ' quoted for the server.
                        SqlStr &= makeINSQueryValue(objDRTemp, 1)
                        SqlStr &= ");"

                        Call setCommandObj(objCmdPFMC, Nothing, SqlStr)
                        objCmdPFMC.ExecuteNonQuery()

                        'SQLLast_Insert_ID
                        SqlStr = "SELECT LAST_INSERT_ID() FROM REPORT1;"
                        Call setCommandObj(objCmdPFMC, Nothing, SqlStr)
                        ' LAST_INSERT_ID() on the same connection returns the key just assigned to
                        ' the inserted REPORT1 row.
                        intKey = objCmdPFMC.ExecuteScalar

                        '--- REPORT2
                        SqlStr = "SELECT * FROM REPORT2 WHERE Rep_ID=" & objDRTemp.Item("Rep_ID") & ";"

                        ' The child row is found by the source Rep_ID, but it is inserted with
                        ' intKey, which re-links it to the new parent.
                        Call setCommandObjOLEDB(objCmdREPTmp, Nothing, SqlStr)
                        objDRREPTmp = setDataReaderOLEDB(objCmdREPTmp)

                        ' Only the first matching child row is copied. With none, a row holding
                        ' only COMPANY_ID, SHIP_ID and Rep_ID is inserted, so every REPORT1 row
                        ' gets one REPORT2 row.
                        If objDRREPTmp.Read = True Then

                            'insert文の作成
                            SqlStr = "INSERT INTO REPORT2 (COMPANY_ID,SHIP_ID,Rep_ID"
                            ' Like the REPORT1 list, except that ID is also skipped and hyphens
                            ' are replaced but # names are not quoted.
                            For m As Short = 0 To objDRREPTmp.FieldCount - 1
                                Dim strCol As String = CType(objDRREPTmp.GetName(m), String)
                                Select Case strCol.ToUpper
                                    Case "COMPANY_ID", "SHIP_ID", "ID", "REP_ID"
                                        '何もしない
                                    Case Else
                                        SqlStr &= ","
                                        If strCol.IndexOf("-") >= 0 Then
                                            SqlStr &= Replace(strCol, "-", "_")
                                        Else
                                            SqlStr &= strCol
                                        End If
                                End Select
                            Next m
                            SqlStr &= ") VALUES ("
                            SqlStr &= glbCompanyID.ToString & ","
                            SqlStr &= objDT.Rows(i).Item("SHIP_ID").ToString & ","
                            ' Rep_ID carries the new parent key, not the source value.
                            SqlStr &= intKey.ToString & ","
                            SqlStr &= makeINSQueryValue(objDRREPTmp, 1)
                            SqlStr &= ");"
                        Else
                            SqlStr = "INSERT INTO REPORT2 (COMPANY_ID,SHIP_ID,Rep_ID) VALUES ("
                            SqlStr &= glbCompanyID.ToString & ","
                            SqlStr &= objDT.Rows(i).Item("SHIP_ID").ToString & ","
                            SqlStr &= intKey.ToString & ");"
                        End If
                        ' The child reader is closed before the insert runs and before the REPORT3
                        ' lookup reuses objCmdREPTmp.
                        Call closeDataReaderOLEDB(objDRREPTmp)

                        Call setCommandObj(objCmdPFMC, Nothing, SqlStr)
                        objCmdPFMC.ExecuteNonQuery()


                        '--- REPORT3
                        '--- REPORT3 Insert
                        SqlStr = "SELECT * FROM REPORT3 WHERE Rep_ID=" & objDRTemp.Item("Rep_ID") & ";"
                        Call setCommandObjOLEDB(objCmdREPTmp, Nothing, SqlStr)
                        ' The same lookup pattern as REPORT2, by source Rep_ID.
                        objDRREPTmp = setDataReaderOLEDB(objCmdREPTmp)

                        ' As with REPORT2, a missing REPORT3 row is replaced by a keys-only row,
                        ' so each REPORT1 row has exactly one REPORT3 row.
                        If objDRREPTmp.Read = True Then

                            'insert文の作成
                            SqlStr = "INSERT INTO REPORT3 (COMPANY_ID,SHIP_ID,Rep_ID"
                            For m As Short = 0 To objDRREPTmp.FieldCount - 1
                                Dim strCol As String = CType(objDRREPTmp.GetName(m), String)
                                Select Case strCol.ToUpper
                                    Case "COMPANY_ID", "SHIP_ID", "ID", "REP_ID"
                                        '何もしない
                                    Case Else
                                        SqlStr &= ","
                                        If strCol.IndexOf("-") >= 0 Then
                                            SqlStr &= Replace(strCol, "-", "_")
                                        Else
                                            SqlStr &= strCol
                                        End If
                                End Select
                            Next m

                            SqlStr &= ") VALUES ("
                            SqlStr &= glbCompanyID.ToString & ","
                            SqlStr &= objDT.Rows(i).Item("SHIP_ID").ToString & ","
                            SqlStr &= intKey.ToString & ","
                            SqlStr &= makeINSQueryValue(objDRREPTmp, 1)
                            SqlStr &= ");"
                        Else
                            SqlStr = "INSERT INTO REPORT3 (COMPANY_ID,SHIP_ID,Rep_ID) VALUES ("
                            SqlStr &= glbCompanyID.ToString & ","
                            SqlStr &= objDT.Rows(i).Item("SHIP_ID").ToString & ","
                            SqlStr &= intKey.ToString & ");"
                        End If
                        Call closeDataReaderOLEDB(objDRREPTmp)

                        ' The REPORT3 insert runs after the child reader is closed.
                        Call setCommandObj(objCmdPFMC, Nothing, SqlStr)
                        objCmdPFMC.ExecuteNonQuery()


                        ' Counts REPORT1 rows processed, each with its two child rows.
                        glbDlg.lblCountR.Text += 1
                        glbDlg.lblCountR.Refresh()

                    End While
                    ' Closes the REPORT1 reader before the file's commands and connection are
                    ' released.
                    Call closeDataReaderOLEDB(objDRTemp)

                    ' One step for the whole report series, giving the 13th step per ship.
                    glbDlg.ProgressBarR.Value += 1
                    glbDlg.ProgressBarR.Refresh()

                    Call subDispose(objCmdTemp)
                    Call subDispose(objCmdREPTmp)

                    ' The file is closed before the next ship's file is opened. The Finally below
                    ' closes it again only if an error leaves it open.
                    Call closeDatabaseOLEDB(objCnTemp)
                End If
            Next i

            ' Commits every ship's deletes and inserts at once; an error for any ship undoes them
            ' all.
            objTrans.Commit()

            '--- Commandの破棄
            Call subDispose(objCmdPFMC)
            Call closeDatabase(objCnPFMC)

            ' deleteM_SHIP runs on the ADMAX_DB command with 1, after the PFM_DB work is
            ' committed.
            Call deleteM_SHIP(objCmd, 1)
            ' True is set only after the commit and deleteM_SHIP have both completed.
            restoreMySQL_PFMC_DB_PFM = True

        Catch ex As Exception
            ' objTrans is created before Try, so it is set here. The rollback covers only PFM_DB
            ' statements.
            objTrans.RollBack()

            WriteTraceLog("mdlfuncPFM -> restoreMySQL_PFMC_DB_PFM() " & ex.ToString, Nothing)
            ' The last statement built is logged, which helps locate the failing table or row.
            WriteTraceLog("Error SQL:" & SqlStr, Nothing)

            glbMSG = "SYSTEM Error !! " & vbCrLf & ex.Message
            gclsMessageBox.Show(glbMSG, glbAPPTITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))

        Finally
            ' objCnTemp stays Nothing when no ship had a file. The check avoids closing a
            ' connection that was never opened.
            If objCnTemp IsNot Nothing Then
                Call subDispose(objCmdTemp)
                Call subDispose(objCmdREPTmp)

                Call closeDatabaseOLEDB(objCnTemp)
            End If
            If objCnPFMC IsNot Nothing Then
                Call subDispose(objCmdPFMC)
                Call closeDatabase(objCnPFMC)
            End If

            Call subDispose(objCmd)
            Call closeDatabase(objCn)

        End Try

    End Function

    '---------------------------------------------------------------------------
    '   機能     : MDBテーブルへのデータ挿入
    '   引数     : p_TblNam    i   : テーブル名
    '              p_in_dr     i   : DataReader
    '              p_out_cmd   i   : Command(MDB)
    '   返り値   : 無し
    '---------------------------------------------------------------------------
    Private Sub insertDataMDB_PFM(ByVal p_TblNam As String,
                                  ByRef p_in_dr As Object,
                                  ByRef p_out_cmd As Object)
        ' Copies every row from p_in_dr into table p_TblNam of the .mdb behind p_out_cmd, after
        ' emptying that table. The column list is built from the first row's schema, leaving out
        ' ID and RID so the .mdb assigns its own keys. Values are written in Access form: escape
        ' mode 0, #-delimited dates and NULL for empty fields. A failed insert is logged with its
        ' SQL and rethrown.
        Dim i As Object
        Dim strIns As String = "INSERT INTO " & p_TblNam & " ("
        Dim SqlStr As String = ""
        ' Zero until the column list has been built from the first row; afterwards the list is
        ' reused.
        Dim intRow As Short = 0
        Dim strName As String = ""
        Dim strType As String = ""
        Dim intCnt As Short = 0

        ' Resets the row counter shown while this table is copied.
        glbDlg.lblCount.Text = 0
        glbDlg.lblCount.Refresh()

        ' The target table is emptied even when the reader returns no rows, which leaves it empty.
        SqlStr = "DELETE FROM " & p_TblNam & ";"
        Call setCommandObjOLEDB(p_out_cmd, Nothing, SqlStr)
        p_out_cmd.ExecuteNonQuery()

        While p_in_dr.Read
            ' Building the column list only when a row exists keeps an empty reader from producing
            ' any INSERT text.
            If intRow = 0 Then
                intCnt = 0
                For i = 0 To p_in_dr.FieldCount - 1
                    strName = p_in_dr.GetName(i).ToString
                    Select Case strName.ToUpper
                        Case "ID", "RID"
                            '何もしない

                        Case Else
                            If intCnt > 0 Then strIns &= ","
                            Select Case strName.ToUpper
                                ' UNIT, MIN, CURRENCY and any name containing # or - are wrapped
                                ' in brackets, Access's identifier quoting; other names stay as
                                ' they are.
                                Case "UNIT", "MIN", "CURRENCY"
                                    strIns &= "[" & strName & "]"
                                Case Else
                                    If strName.IndexOf("#") >= 0 Then
                                        strIns &= "[" & strName & "]"
                                    ElseIf strName.IndexOf("-") >= 0 Then
                                        strIns &= "[" & strName & "]"
                                    Else
                                        strIns &= strName
                                    End If
                            End Select
                            intCnt = intCnt + 1
                    End Select
                Next
                strIns &= ") VALUES ("
                intRow = intRow + 1
            End If

            ' Each row starts again from the shared prefix, and intCnt is reset so the first value
            ' gets no leading comma.
            SqlStr = strIns
            intCnt = 0
            For k As Short = 0 To p_in_dr.FieldCount - 1
                strName = p_in_dr.GetName(k).ToString
                strType = p_in_dr.GetFieldType(k).Name
                Select Case strName.ToUpper
                    Case "ID", "RID"
                        '何もしない

                    Case Else
                        If intCnt > 0 Then SqlStr &= ","
                        Select Case strType
                            Case "String"
                                ' Strings are always escaped with mode 0, since the target is
                                ' always an .mdb here.
                                SqlStr &= "'" & chkEscapeString(p_in_dr.GetValue(k).ToString, 0) & "'"

                            Case "DateTime"
                                If IsDBNull(p_in_dr.GetValue(k)) = True Then
                                    SqlStr &= "NULL"
                                Else
                                    ' Dates become #yyyy/MM/dd HH:mm:ss# literals.
                                    SqlStr &= "#" & Format(p_in_dr.GetValue(k), "yyyy/MM/dd HH:mm:ss") & "#"
                                End If

                            Case Else
                                If IsDBNull(p_in_dr.GetValue(k)) = True Then
                                    ' Unlike the restore paths, a NULL numeric or other field is
                                    ' written as NULL rather than 0.
                                    SqlStr &= "NULL"
                                Else
                                    SqlStr &= p_in_dr.GetValue(k)
                                End If
                        End Select
                        intCnt = intCnt + 1
                End Select
            Next k
            SqlStr &= ");"

            Call setCommandObjOLEDB(p_out_cmd, Nothing, SqlStr)
            Try
                ' Each row is inserted as soon as it is read, so a failure leaves the rows before
                ' it in the table.
                p_out_cmd.ExecuteNonQuery()
            Catch ex As Exception
                Console.WriteLine("insertDataMDB_PFM " & ex.Message & " " & SqlStr)
                Throw
            End Try

            ' Under Option Strict Off the label text is added to numerically, so it counts
            ' inserted rows.
            glbDlg.lblCount.Text += 1
            glbDlg.lblCount.Refresh()
        End While

        ' The counter is cleared once the table is finished.
        glbDlg.lblCount.Text = ""
        glbDlg.lblCount.Refresh()

    End Sub

    '---------------------------------------------------------------------------
    '   機能     : INSERT文の作成
    '   引数     : p_dr      i   : DataRecord
    '   返り値   : String
    '---------------------------------------------------------------------------
    Private Function makeINSQueryValue(ByRef p_dr As Object,
                                       ByVal p_dbtype As Short) As String
        ' Returns the comma-separated value list for the current row of p_dr, without surrounding
        ' parentheses. COMPANY_ID, SHIP_ID, ID, REP_ID and RID are skipped, so callers supply
        ' those values themselves. p_dbtype 0 gives #-delimited dates; any other value gives
        ' quoted dates. NULL numeric fields become NULL. For example, fields REP_ID=7, SPEED=12.5
        ' and RPM=90 yield "12.5,90".
        Dim strWork As String
        Dim intCnt As Short
        Dim i As Short

        '"COMPANY_ID", "SHIP_ID", REPORT_ID
        intCnt = 0
        ' Starts empty, so a row made only of skipped fields returns an empty string.
        makeINSQueryValue = ""
        With p_dr
            For i = 0 To .FieldCount - 1
                Select Case .GetName(i).ToUpper
                    Case "COMPANY_ID", "SHIP_ID", "ID", "REP_ID", "RID"

                    Case Else
                        ' intCnt counts written values, so the comma goes between values and never
                        ' before the first one.
                        If intCnt > 0 Then makeINSQueryValue &= ","
                        Select Case .GetFieldType(i).Name
                            Case "String"
                                ' Strings are escaped with the caller's database type before being
                                ' quoted.
                                strWork = chkEscapeString(.GetValue(i).ToString, p_dbtype)
                                makeINSQueryValue &= "'" & strWork & "'"

                            Case "DateTime"
                                If IsDBNull(.GetValue(i)) = True Then
                                    makeINSQueryValue &= "NULL"

                                Else
                                    ' The delimiter follows p_dbtype: # for 0 and a single quote
                                    ' otherwise.
                                    makeINSQueryValue &= IIf(p_dbtype = 0, "#", "'") & Format(.GetValue(i), "yyyy/MM/dd HH:mm:ss") & IIf(p_dbtype = 0, "#", "'")
                                End If

                            Case Else
                                If IsDBNull(.GetValue(i)) = True Then
                                    makeINSQueryValue &= "NULL"
                                Else
                                    ' Other values are concatenated in their default string form,
                                    ' relying on Option Strict Off.
                                    makeINSQueryValue &= .GetValue(i)
                                End If
                        End Select
                        intCnt = intCnt + 1
                End Select
            Next
        End With

        ' The result is appended directly after the caller's key values, which already end with a
        ' comma.
        Return makeINSQueryValue
    End Function

End Module
