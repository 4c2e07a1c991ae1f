Imports log4net
Imports System.Reflection
Imports System.Globalization

Partial Public Class dlgImport_DALTETEC
    Inherits System.Windows.Forms.Form

    '********************************************************************************
    '　機能：エクセルファイルからのデータ取込み
    '　戻値：取込み結果（ True = 成功, False = 失敗 ）
    '********************************************************************************
    Private Function ImportExcelFunction() As Boolean

        log.DebugFormat("[TRACE] BEGIN : {0}", _
                        MethodBase.GetCurrentMethod().Name)

        ' intRowE is the zero-based sheet row being scanned. intPtID and intRGNo hold the column
        ' indexes of the ID column and the Ship_Id column, as found on the most recent header row.
        ' intColumn is the column cursor for the header and detail scans.
        Dim intRowE As Long
        Dim intPtID As Long
        Dim intRGNo As Long
        Dim intColumn As Long
        ' intStartRow1 remembers the row of the most recent "L" or "H" header. Detail rows look up
        ' their column names in that row, so a detail row is read against whichever header came
        ' last.
        Dim intStartRow1 As Long

        ' intAsses holds the asses value read from an "H" detail row. intOnodr and intReqd are the
        ' recomputed PARTS_Master quantities. intBLNK counts consecutive blank rows and ends the
        ' scan.
        Dim intAsses As Long
        Dim intOnodr As Long
        Dim intReqd As Long
        Dim intBLNK As Long

        ' vRtn is True only while the last "L" detail row matched this ship and was written. "H"
        ' rows are processed only while it is True, which ties them to the preceding "L" row.
        Dim vRtn As Boolean

        Dim vAssessed_On As String
        Dim vAssessed_By As String

        Dim strWrkPath As String
        Dim strFrFile As String
        Dim strToFile As String

        ' vSendMessage is appended to the final error message. It stays empty when the import
        ' stops on a department mismatch, so that message ends with ": ".
        Dim vSendMessage As String
        Dim strRowID As String = ""

        vSendMessage = ""

        'エクセルファイルパス
        strFrFile = Application.StartupPath & "\Template\" & getOptionValue("OPTION_STR1")
        ' The template must exist in the Template folder under the startup path. The file name
        ' comes from option OPTION_STR1, and the same name is used for the working copy and for
        ' xls.setType.
        If System.IO.File.Exists(strFrFile) = False Then
            glbMSG = setIfLangText("Not exists import template Excel." & vbCrLf & _
                                        "File : " & strFrFile, _
                                    "エクセルテンプレートが見つかりません。" & vbCrLf & _
                                        "ファイル : " & strFrFile)
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", _
                                    glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))

            log.DebugFormat("[TRACE] Return {0} : {1}", _
                                    "1", MethodBase.GetCurrentMethod().Name)

            ImportExcelFunction = False
            Exit Function
        End If

        'エクセルパス
        strWrkPath = glbINIPATH & "\Export\"
        ' The Export folder under glbINIPATH is created on demand so that the copy below has a
        ' target directory.
        If System.IO.Directory.Exists(strWrkPath) = False Then
            System.IO.Directory.CreateDirectory(strWrkPath)
        End If

        'エクセルファイル
        strToFile = strWrkPath & getOptionValue("OPTION_STR1")

        ' The copy overwrites any earlier file of the same name. If the copy fails, the user is
        ' told and the function returns False before any database work.
        Try
            'エクセルファイル実体のコピー生成
            System.IO.File.Copy(strFrFile, strToFile, True)

        Catch ex As Exception

            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", _
                                        ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", _
                                        ex.StackTrace)


            glbMSG = setIfLangText("System error on copying of the Template Excel file. " & vbCrLf & _
                                        "File : " & strFrFile, _
                                    "システムエラー：エクセルテンプレートが複製できません。 " & vbCrLf & _
                                        "ファイル : " & strFrFile)
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", _
                                        glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, _
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))

            log.DebugFormat("[TRACE] Return {0} : {1}", _
                                        "2", MethodBase.GetCurrentMethod().Name)

            ImportExcelFunction = False
            Exit Function
        End Try

        ' The wait cursor is set here and is reset to the default on every exit path below.
        Me.Cursor = Cursors.WaitCursor

        Dim xls As New RequisLib.clsRequisCtrl
        Dim spd As New FarPoint.Win.Spread.FpSpread

        ' xls is told the template name before Import is called with the opened spreadsheet and
        ' the working copy path.
        xls.setType(getOptionValue("OPTION_STR1"))

        '読み込むエクセルファイル
        Dim strm As New System.IO.FileStream(strFrFile, IO.FileMode.Open, IO.FileAccess.Read)

        ' The read-only stream is on the template in the startup folder, not on the working copy.
        ' It is closed straight after OpenExcel in both branches. If OpenExcel fails, the function
        ' returns False without showing a message.
        If spd.OpenExcel(strm, FarPoint.Excel.ExcelOpenFlags.NoFlagsSet) = False Then
            strm.Close()
            strm.Dispose()
            subDispose(spd)
            subDispose(xls)
            Me.Cursor = Cursors.Default

            log.DebugFormat("[TRACE] Return {0} : {1}", _
                                        "3", MethodBase.GetCurrentMethod().Name)

            ImportExcelFunction = False
        Else
            strm.Close()
            strm.Dispose()

            ' If Import reports failure, a message is shown and the function returns False before
            ' a database connection is opened.
            If xls.Import(spd, strToFile, glbAppOpt.strDATE_FMT) = False Then
                glbMSG = setIfLangText("An error occurred while retrieving data from Excel file.", _
                                                "エクセルファイルの作成中にエラーが発生しました。")
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", _
                                                glbMSG)
                gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, _
                                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
                subDispose(spd)
                subDispose(xls)
                Me.Cursor = Cursors.Default

                log.DebugFormat("[TRACE] Return {0} : {1}", _
                                                "4", MethodBase.GetCurrentMethod().Name)

                ImportExcelFunction = False
                Exit Function
            End If

            Dim MySheet As FarPoint.Win.Spread.SheetView
            ' Only the first sheet of the workbook is scanned.
            MySheet = spd.Sheets(0)

            intRowE = 0
            intBLNK = 0
            vRtn = False

            ' The database objects are late-bound Object variables, so their members are resolved
            ' at run time.
            Dim objSHPDB As Object = Nothing
            Dim objSQLCmnd As Object = Nothing
            Dim objDataAdapter As Object = Nothing
            Dim objDataSet As Object = Nothing
            Dim objTrans As Object = Nothing

            ' One connection, one command object and one transaction are set up here. Every later
            ' setCommandObj call passes Nothing for the connection and only replaces the SQL text.
            ' All writes therefore go through this command until the commit at the end.
            objSHPDB = openDatabase(glbCNN_SHPDB)
            Call setCommandObj( _
                               objSQLCmnd, _
                               objSHPDB, _
                               "")
            objTrans = setTransaction(objSHPDB, objSQLCmnd)

            Dim strSQL As String

            ' Each pass handles one row. Column 0 holds "E" (department header), "L" (ORDER_List
            ' rows) or is empty. Column 1 holds "H" for ORDER_History rows, which are reached only
            ' when column 0 is neither "E" nor "L".
            Do
                ' An empty or zero cell in column 0 counts as a blank row, and the jump skips the
                ' reset below. For example, if rows 3 and 4 are both empty, intBLNK reaches 2 at
                ' row 4 and the loop ends. A single blank row between data rows does not end it.
                If MySheet.Cells(intRowE, 0).Value = "" Or _
                        MySheet.Cells(intRowE, 0).Value = 0 Then
                    intBLNK = intBLNK + 1
                    GoTo NextRowE
                End If
                intBLNK = 0

                ' An "E" row is a header only when its column 1 is empty. Its value cells sit on
                ' the next row, in the same columns.
                If MySheet.Cells(intRowE, 0).Value = "E" Then

                    '項目名列のチェック
                    If MySheet.Cells(intRowE, 1).Value = 0 Then

                        intColumn = 2
                        Do

                            ' Headers are matched case-insensitively. A "DECK" value is accepted
                            ' only when INIT_DEPT is 0, and an "ENGINE" value only when INIT_DEPT
                            ' is not 0. Any other value passes without a check.
                            If UCase(MySheet.GetValue(intRowE, intColumn)) = "DECK OR ENGINE" Then

                                If UCase(MySheet.GetValue(intRowE + 1, intColumn)) = "DECK" Then
                                    If glbAppInfo.INIT_DEPT <> 0 Then
                                        glbMSG = setIfLangText("The import starts doing the file that Department is different.", _
                                                                    "所掌区分が間違っているためインポートできません。")
                                        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", _
                                                                    glbMSG)
                                        gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, _
                                                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
                                        ' A department mismatch jumps to the error exit, which
                                        ' does not commit, so nothing from this workbook is kept.
                                        GoTo ImportExit
                                    End If

                                ElseIf UCase(MySheet.GetValue(intRowE + 1, intColumn)) = "ENGINE" Then
                                    If glbAppInfo.INIT_DEPT = 0 Then
                                        glbMSG = setIfLangText("The import starts doing the file that Department is different", _
                                                                    "所掌区分が間違っているためインポートできません。")
                                        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", _
                                                                    glbMSG)
                                        gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, _
                                                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
                                        GoTo ImportExit
                                    End If

                                End If

                            End If

                            ' The header scan stops at the first empty or zero header cell to the
                            ' right.
                            intColumn = intColumn + 1

                        Loop While (MySheet.Cells(intRowE, intColumn).Value <> "" And _
                                    MySheet.Cells(intRowE, intColumn).Value <> 0)

                    End If

                ElseIf MySheet.Cells(intRowE, 0).Value = "L" Then

                    '項目名列のチェック
                    If MySheet.Cells(intRowE, 1).Value = 0 Then
                        ' An "L" header row (column 1 empty) supplies the column positions used by
                        ' the "L" detail rows that follow. The Asses and Assessed_On cases match
                        ' but record nothing.
                        intColumn = 2
                        Do

                            Select Case (UCase(MySheet.GetValue(intRowE, intColumn)))

                                Case UCase("Asses")
                                Case UCase("Assessed_On")

                                Case UCase("Ship_Id")
                                    intRGNo = intColumn

                                Case UCase("Order_List_ID")
                                    intPtID = intColumn

                            End Select

                            intColumn = intColumn + 1
                        Loop While (MySheet.Cells(intRowE, intColumn).Value <> "" And _
                                    MySheet.Cells(intRowE, intColumn).Value <> 0)
                        ' The header row is remembered so that detail rows can map their cells to
                        ' column names.
                        intStartRow1 = intRowE

                    ElseIf MySheet.Cells(intRowE, intRGNo).Value = glbAppInfo.SHIP_ID Then

                        '明細項目の取込み
                        vAssessed_On = "Null"
                        ' vAssessed_On starts as the literal text Null. It is placed in the SQL
                        ' without quotes, so a row with no Assessed_On column stores a database
                        ' NULL.
                        vAssessed_By = ""

                        ' The detail scan starts at column 3 and compares each header name in the
                        ' remembered header row. A column that is missing leaves the default value
                        ' in place.
                        intColumn = 3
                        Do

                            Select Case (UCase(MySheet.Cells(intStartRow1, intColumn).Value))

                                Case UCase("Assessed_On")
                                    ' The DECODE_Date result is spliced into the SQL without added
                                    ' quotes, while Assessed_By is wrapped in quotes below.
                                    vAssessed_On = DECODE_Date(convStrDate(MySheet.Cells(intRowE, intColumn).Value), 8)

                                Case UCase("Assessed_By")
                                    vAssessed_By = DECODE_Str(MySheet.Cells(intRowE, intColumn).Value)

                            End Select

                            intColumn = intColumn + 1
                        Loop While (MySheet.Cells(intStartRow1, intColumn).Value <> "" And _
                                    MySheet.Cells(intStartRow1, intColumn).Value <> 0)

                        ' The ID cell must parse as a number, or the transaction is rolled back
                        ' and the error names the column and its raw value. A successful parse
                        ' puts the normalized number in strRowID.
                        If tryGetSqlNumber(MySheet.Cells(intRowE, intPtID).Value, strRowID) = False Then
                            objTrans.Rollback()
                            vSendMessage = "ORDER_List_ID : " & Convert.ToString(MySheet.Cells(intRowE, intPtID).Value)
                            GoTo ImportExit
                        End If

                        ' The SELECT decides between INSERT and UPDATE. The query is limited to
                        ' the current company, ship and department.
                        strSQL = "SELECT * FROM ORDER_List "
                        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                        strSQL = strSQL & "AND ORDER_List_ID=" & strRowID & ";"

                        '初期所掌の設定
                        If glbAppInfo.INIT_DEPT = 0 Then
                            ' Replace swaps the department filter. For example, DEPT_CODE='E'
                            ' becomes DEPT_CODE<>'E' when INIT_DEPT is 0, so deck-side imports see
                            ' every non-E row.
                            strSQL = Replace(strSQL, "='E'", "<>'E'")
                        End If

                        Call setCommandObj( _
                                        objSQLCmnd, _
                                        Nothing, _
                                        strSQL)
                        objDataAdapter = setDataAdapter(objSQLCmnd, objDataSet)

                        ' No matching row means a new ORDER_List row is inserted.
                        If objDataSet.Rows.Count <= 0 Then

                            strSQL = "INSERT INTO ORDER_List (COMPANY_ID, SHIP_ID, DEPT_CODE, ORDER_List_ID, Assessed_On, Assessed_By) "
                            strSQL = strSQL & "VALUES ("
                            strSQL = strSQL & glbCompanyID & ","
                            strSQL = strSQL & glbAppInfo.SHIP_ID & ","
                            ' A new row is given department 'D' when INIT_DEPT is 0, and 'E'
                            ' otherwise. This matches the filter used to find rows.
                            strSQL = strSQL & IIf(glbAppInfo.INIT_DEPT = 0, "'D'", "'E'") & ","
                            strSQL = strSQL & strRowID & ","
                            strSQL = strSQL & vAssessed_On & ","
                            strSQL = strSQL & "'" & vAssessed_By & "');"

                        Else

                            strSQL = "UPDATE ORDER_List SET "
                            strSQL = strSQL & "Assessed_On=" & vAssessed_On & ","
                            strSQL = strSQL & "Assessed_By='" & vAssessed_By & "' "
                            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                            strSQL = strSQL & "AND ORDER_List_ID=" & strRowID & ";"

                            '初期所掌の設定
                            If glbAppInfo.INIT_DEPT = 0 Then
                                strSQL = Replace(strSQL, "='E'", "<>'E'")
                            End If

                        End If

                        Call setCommandObj( _
                                        objSQLCmnd, _
                                        Nothing, _
                                        strSQL)

                        ' If any write fails, the whole transaction is rolled back and the
                        ' exception message is carried to the final error dialog.
                        Try
                            log.InfoFormat("[DB] SQL Write Command : {0}", _
                                            strSQL)
                            objSQLCmnd.ExecuteNonQuery()

                        Catch ex As Exception
                            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", _
                                            ex.Message)
                            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", _
                                            ex.StackTrace)

                            objTrans.Rollback()
                            vSendMessage = ex.Message

                            Call WriteTraceLog(Me.Name & " : ImportExcelFunction()-1", _
                                                ex)
                            GoTo ImportExit
                        End Try

                        vRtn = True
                    Else
                        ' If the Ship_Id column holds another ship, the row is skipped. The
                        ' following "H" rows are skipped too, until a matching "L" row appears.
                        vRtn = False
                    End If

                ElseIf MySheet.Cells(intRowE, 1).Value = "H" And _
                            vRtn = True Then

                    '項目名列のチェック
                    If MySheet.Cells(intRowE, 2).Value = 0 Then

                        ' An "H" header row (column 2 empty) only locates the ORDER_History_ID
                        ' column. It overwrites intPtID and intStartRow1, which the "L" branch
                        ' also reads.
                        intColumn = 3
                        Do

                            If UCase(MySheet.Cells(intRowE, intColumn).Value) = UCase("ORDER_History_ID") Then
                                intPtID = intColumn

                                Exit Do
                            End If

                            intColumn = intColumn + 1
                        Loop While (MySheet.Cells(intRowE, intColumn).Value <> "" And _
                                    MySheet.Cells(intRowE, intColumn).Value <> 0)
                        intStartRow1 = intRowE

                    Else

                        ' The asses value is reset for each history row, so a row without an asses
                        ' column writes 0.
                        intAsses = 0

                        intColumn = 3
                        Do

                            Select Case (UCase(MySheet.Cells(intStartRow1, intColumn).Value))

                                Case UCase("asses")
                                    intAsses = NULLToZERO(MySheet.Cells(intRowE, intColumn).Value)

                                    Exit Do
                            End Select

                            intColumn = intColumn + 1
                        Loop While (MySheet.Cells(intStartRow1, intColumn).Value <> "" And _
                                    MySheet.Cells(intStartRow1, intColumn).Value <> 0)

                        ' The same numeric check applies to the history ID. A failure rolls back
                        ' the transaction and names the offending value.
                        If tryGetSqlNumber(MySheet.Cells(intRowE, intPtID).Value, strRowID) = False Then
                            objTrans.Rollback()
                            vSendMessage = "ORDER_History_ID : " & Convert.ToString(MySheet.Cells(intRowE, intPtID).Value)
                            GoTo ImportExit
                        End If

                        strSQL = "SELECT * FROM ORDER_History "
                        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                        strSQL = strSQL & "AND ORDER_History_ID=" & strRowID & ";"

                        '初期所掌の設定
                        If glbAppInfo.INIT_DEPT = 0 Then
                            strSQL = Replace(strSQL, "='E'", "<>'E'")
                        End If

                        Call setCommandObj( _
                                        objSQLCmnd, _
                                        Nothing, _
                                        strSQL)
                        objDataAdapter = setDataAdapter(objSQLCmnd, objDataSet)

                        ' The history row is inserted when the SELECT found nothing and updated
                        ' otherwise. Only the asses column is written.
                        If objDataSet.Rows.Count <= 0 Then
                            strSQL = "INSERT INTO ORDER_History (COMPANY_ID, SHIP_ID, DEPT_CODE, ORDER_History_ID, asses) "
                            strSQL = strSQL & "VALUES ("
                            strSQL = strSQL & glbCompanyID & ","
                            strSQL = strSQL & glbAppInfo.SHIP_ID & ","
                            strSQL = strSQL & IIf(glbAppInfo.INIT_DEPT = 0, "'D'", "'E'") & ","
                            strSQL = strSQL & strRowID & ","
                            strSQL = strSQL & intAsses & ");"
                        Else
                            strSQL = "UPDATE ORDER_History SET "
                            strSQL = strSQL & "asses=" & intAsses & " "
                            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                            strSQL = strSQL & "AND ORDER_History_ID=" & strRowID & ";"

                            '初期所掌の設定
                            If glbAppInfo.INIT_DEPT = 0 Then
                                strSQL = Replace(strSQL, "='E'", "<>'E'")
                            End If
                        End If

                        Call setCommandObj( _
                                        objSQLCmnd, _
                                        Nothing, _
                                        strSQL)

                        Try
                            log.InfoFormat("[DB] SQL Write Command : {0}", _
                                            strSQL)
                            objSQLCmnd.ExecuteNonQuery()

                        Catch ex As Exception
                            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", _
                                            ex.Message)
                            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", _
                                            ex.StackTrace)

                            objTrans.Rollback()
                            vSendMessage = ex.Message

                            Call WriteTraceLog(Me.Name & " : ImportExcelFunction()-2", _
                                                ex)
                            GoTo ImportExit
                        End Try

                        ' objDataSet still holds the ORDER_History SELECT result here, because
                        ' ExecuteNonQuery does not change it. PARTS_Master is therefore
                        ' recalculated only for history rows that already existed, using their
                        ' PARTS_Master_ID.
                        If objDataSet.Rows.Count > 0 Then
                            strSQL = "SELECT * FROM PARTS_Master "
                            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                            strSQL = strSQL & "AND PARTS_Master_ID=" & objDataSet.Rows(0).Item("PARTS_Master_ID")

                            '初期所掌の設定
                            If glbAppInfo.INIT_DEPT = 0 Then
                                strSQL = Replace(strSQL, "='E'", "<>'E'")
                            End If

                            Call setCommandObj( _
                                            objSQLCmnd, _
                                            Nothing, _
                                            strSQL)
                            ' From here on, objDataSet holds the PARTS_Master row, so the asses,
                            ' ORDR, ONODR, ONHND and STD values below are read from that part
                            ' record.
                            objDataAdapter = setDataAdapter(objSQLCmnd, objDataSet)

                            If objDataSet.Rows.Count > 0 Then

                                ' The new on-order count is ONODR + (asses - ORDR), with NULLs
                                ' read as 0. For example, ONODR 3, asses 2 and ORDR 1 give
                                ' intOnodr = 4. The result can be negative, for example ONODR 5,
                                ' asses 3 and ORDR 10 give -2.
                                intOnodr = NULLToZERO(objDataSet.Rows(0).Item("ONODR")) + (NULLToZERO(objDataSet.Rows(0).Item("asses")) - NULLToZERO(objDataSet.Rows(0).Item("ORDR")))

                                ' The shortage test uses the stored ONODR, but the amount uses the
                                ' new intOnodr. For example, STD 10, ONHND 4 and stored ONODR 3
                                ' give 7 < 10. With intOnodr 4, REQD is then 10 - (4 + 4) = 2.
                                If (NULLToZERO(objDataSet.Rows(0).Item("ONHND")) + _
                                        NULLToZERO(objDataSet.Rows(0).Item("ONODR"))) < _
                                            NULLToZERO(objDataSet.Rows(0).Item("STD")) Then

                                    intReqd = (NULLToZERO(objDataSet.Rows(0).Item("STD")) - _
                                            (NULLToZERO(objDataSet.Rows(0).Item("ONHND")) + _
                                                intOnodr))

                                    ' REQD is clamped to 0, so a large new on-order count never
                                    ' gives a negative requirement.
                                    If intReqd < 0 Then
                                        intReqd = 0
                                    End If

                                Else
                                    intReqd = 0
                                End If

                                ' ONODR and REQD are written back to the same part, filtered by
                                ' the same company, ship and department.
                                strSQL = "UPDATE PARTS_Master SET "
                                strSQL = strSQL & "ONODR=" & intOnodr & ","
                                strSQL = strSQL & "REQD=" & intReqd & " "
                                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                                strSQL = strSQL & "AND PARTS_Master_ID=" & objDataSet.Rows(0).Item("PARTS_Master_ID")

                                '初期所掌の設定
                                If glbAppInfo.INIT_DEPT = 0 Then
                                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                                End If

                                Call setCommandObj( _
                                                objSQLCmnd, _
                                                Nothing, _
                                                strSQL)

                                Try
                                    log.InfoFormat("[DB] SQL Write Command : {0}", _
                                                    strSQL)
                                    objSQLCmnd.ExecuteNonQuery()

                                Catch ex As Exception
                                    log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", _
                                                    ex.Message)
                                    log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", _
                                                    ex.StackTrace)

                                    objTrans.Rollback()
                                    vSendMessage = ex.Message

                                    Call WriteTraceLog(Me.Name & " : ImportExcelFunction()-3", _
                                                        ex)
                                    GoTo ImportExit
                                End Try

                            End If
                        End If

                    End If

                End If

NextRowE:
                ' The row index advances before the blank check, so the loop always moves forward
                ' one row per pass.
                intRowE = intRowE + 1

                If intBLNK >= 2 Then
                    Exit Do
                End If
            Loop

            subDispose(spd)
            subDispose(xls)
            ' The commit happens only after every row has been written without error. Every
            ' failure path leaves through ImportExit instead and never reaches this line.
            objTrans.Commit()

            '操作履歴の設定
            setImpExpHistory()

            Me.Cursor = Cursors.Default

            glbMSG = setIfLangText("Data import has been completed.", _
                                        "インポート処理は正常に終了しました。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", _
                                        glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, _
                                        MessageBoxButtons.OK, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))

            ' The connection is closed after the commit, then the data objects and the shared
            ' command are disposed.
            closeDatabase(objSHPDB)

            If Not objDataSet Is Nothing Then objDataSet.Dispose()
            If Not objDataAdapter Is Nothing Then objDataAdapter.Dispose()
            objSQLCmnd.Dispose()

            log.DebugFormat("[TRACE] END : {0}", _
                                        MethodBase.GetCurrentMethod().Name)

            ImportExcelFunction = True
            Exit Function

' ImportExit is the common error exit. It frees the spreadsheet objects, closes the connection
' without committing, and reports vSendMessage.
ImportExit:
            subDispose(spd)
            subDispose(xls)

            Call closeDatabase(objSHPDB)

            If Not objDataSet Is Nothing Then objDataSet.Dispose()
            If Not objDataAdapter Is Nothing Then objDataAdapter.Dispose()
            objSQLCmnd.Dispose()

            Me.Cursor = Cursors.Default

            glbMSG = setIfLangText("System error on Importfunction : " & vSendMessage, _
                                        "システムエラー：インポート処理でエラーが発生しました。 : " & vSendMessage)

            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", _
                                        glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, _
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))

            log.DebugFormat("[TRACE] Return {0} : {1}", _
                                        "5", MethodBase.GetCurrentMethod().Name)

            ImportExcelFunction = False
            Exit Function
        End If

    End Function

    '********************************************************************************
    '　機能：セル値を数値リテラル文字列に変換
    '　戻値：変換結果（ True = 成功, False = 失敗 ）
    '********************************************************************************
    Private Function tryGetSqlNumber(ByVal value As Object, ByRef result As String) As Boolean
        ' Converts a cell value into a number text that can be placed in SQL. The result is left
        ' unchanged on failure, and callers stop at once in that case.
        Dim decValue As Decimal
        ' Nothing and DBNull are rejected at once, so an empty ID cell fails here rather than in
        ' the parse.
        If value Is Nothing OrElse IsDBNull(value) Then Return False
        ' Invariant culture with NumberStyles.Float accepts surrounding spaces, a sign, a decimal
        ' point and an exponent, but not thousands separators. For example, " 42 " parses to 42,
        ' while "abc" or "1,000" fails.
        If Not Decimal.TryParse(Convert.ToString(value, CultureInfo.InvariantCulture), _
                                NumberStyles.Float, CultureInfo.InvariantCulture, decValue) Then Return False
        ' The Decimal is formatted back with the invariant culture, so the text always uses a
        ' period as the decimal separator, whatever the machine's locale.
        result = decValue.ToString(CultureInfo.InvariantCulture)
        Return True
    End Function

End Class
