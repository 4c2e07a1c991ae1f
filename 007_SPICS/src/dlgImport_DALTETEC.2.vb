' Imports assessed order data from an Access export file into the ship database inside one
' transaction. For each matching order it inserts or updates ORDER_List, copies the order's
' ORDER_History rows, and lets each history row adjust the ONODR count and unit price of its part
' in PARTS_Master. When the export file holds a PARTS_Master table, per-part settings are copied
' next, and category, ship and optional M_SHIP2 data then go to the common database opened from
' glbCNN_CMNDB. All SQL is built as text, with SqlNumber formatting numbers and the DECODE_
' helpers formatting strings and dates. A failed write rolls back and jumps to one shared exit
' that cleans up, records a failure on automatic runs and returns False; success commits,
' refreshes history and marks, and returns True.
Imports ExchangeDataAccessLib

Partial Public Class dlgImport_DALTETEC
    Inherits System.Windows.Forms.Form

#Region "インポート処理"

    ''' <summary>
    ''' インポート処理
    ''' </summary>
    ''' <returns>True:成功 False:失敗</returns>
    ''' <remarks>
    ''' 請求データのインポート処理
    ''' </remarks>
    Private Function ImportFunction() As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' These are declared as Object, so every call on the connection, command, adapter and
        ' table variables is late-bound. The helper functions that receive them by reference are
        ' what give them real objects.
        Dim cnOLEDB As Object = Nothing
        Dim cmOLEDB As Object = Nothing
        Dim daOLEDB As Object = Nothing
        Dim tbData As Object = Nothing
        Dim tbHistory As Object = Nothing
        Dim cnODBC As Object = Nothing
        Dim cmODBC As Object = Nothing
        Dim daODBC As Object = Nothing
        Dim tbData2 As Object = Nothing
        Dim tbHistory2 As Object = Nothing
        Dim tran As Object = Nothing

        Dim col As DataColumn
        Dim strCnn, strSQL, ErrDetail As String

        Dim intr, inti, intc, cnt As Integer
        ErrDetail = ""

        Dim chkCategory As String
        Dim chkSTD As String
        Dim chkWorking As String
        Dim chkBudget As String

        ' Each option value is a string, but the later tests compare it with the number 0, so VB
        ' converts it to a number there and the matching block runs only when the value is zero.
        chkCategory = getOptionValue("OPTION_FLAG1")
        chkSTD = getOptionValue("OPTION_FLAG2")
        chkWorking = getOptionValue("OPTION_FLAG17")

        chkBudget = getOptionValue("OPTION_FLAG13")

        ' PriceTbl decides whether the PARTS_Master settings pass runs later. Together with
        ' intHEAD, it also decides whether ImpExp_History gets a Master_Data date.
        Dim PriceTbl As Boolean = MDBTableExists(g_ImportMDBFileL, "PARTS_Master")

        ' Maps a source ORDER_List_ID to the ID newly assigned in the target when a linked order
        ' is inserted. The history loop uses it to redirect that order's ORDER_History rows to the
        ' new ID, and it lasts for this call only.
        Dim orderListID As New Dictionary(Of Long, Long)

        '初期処理
        Me.Enabled = False
        ' The form stays disabled until one of the return paths enables it again. That also keeps
        ' user input out while Application.DoEvents runs in the parts loop.
        Application.UseWaitCursor = True

        'DBの修正
        Alter_Table_ImportExportDB(g_ImportMDBFileL)

        'データベースオープン
        strCnn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & g_ImportMDBFileL & _
                ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD;"

        ' The version check runs after Alter_Table_ImportExportDB but before any connection or
        ' transaction is opened, so this early return has nothing to close or roll back.
        If checkDBVER(g_ImportMDBFileL, glbCNN_SHPDB) = False Then
            '古いバージョンのエクスポートファイル
            Application.UseWaitCursor = False
            glbMSG = setIfLangText("This export file is made by old version. Please export after updating to the new version of Headquarters System.", _
                                   "このファイルは古いバージョンで作成されています。本社システムをバージョンアップした後、エクスポートして下さい｡ ")
            log.WarnFormat("[MESSAGE] {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, -1)
            log.DebugFormat("[TRACE] Return {0} : {1}", RETURN_FALSE_4, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Return False
        End If

        ' The export file is read through OLEDB and the ship database is written through the
        ' connection from glbCNN_SHPDB. Later calls that pass Nothing as the connection only swap
        ' the SQL text on the same command.
        cnOLEDB = openDatabaseOLEDB(strCnn)
        Call setCommandObjOLEDB(cmOLEDB, cnOLEDB, "")

        cnODBC = openDatabase(glbCNN_SHPDB)
        Call setCommandObj(cmODBC, cnODBC, "")

        ' Every write through cmODBC runs in this transaction. Commit happens only near the end,
        ' after ImpExp_History and any automatic-run result are written, and each failure path
        ' calls Rollback before jumping to Exit_SUB.
        tran = setTransaction(cnODBC, cmODBC)

        '対象データを取得
        strSQL = "SELECT * FROM ORDER_List "
        ' The source rows are the assessed engine-department orders whose Assessed_On lies inside
        ' the range shown in the two labels. The upper bound passes through convDate with
        ' DateFromTo.To and uses a different DECODE_Date format than the lower bound.
        strSQL = strSQL & "WHERE DEPT_CODE='E' AND Asses=True "
        strSQL = strSQL & "AND Assessed_On BETWEEN " & DECODE_Date(convStrDate(lblAssessdFrom.Text), 8) & " AND " & DECODE_Date(convDate(convStrDate(lblAssessdTo.Text), DateFromTo.To), 10) & ";"
        ' With INIT_DEPT = 0, the finished SQL text is rewritten so the filter takes every
        ' department except 'E'. The same rewrite recurs for each statement below, but UPDATE
        ' statements and the PARTS_Master stock statements turn 'E' into 'D' instead of negating
        ' it.
        If glbAppInfo.INIT_DEPT = 0 Then
            'SBSの事務所が母港のデータを参照
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        Call setCommandObjOLEDB(cmOLEDB, Nothing, strSQL)
        daOLEDB = setDataAdapterOLEDB(cmOLEDB, tbData)

        ' The progress bar is touched only on interactive runs and advances once per source order.
        If m_AutoIMP = False Then
            ProgBar.Value = 0
            ProgBar.Minimum = 0
            ' Maximum equals the row count, so one increment per row ends exactly at the maximum.
            ProgBar.Maximum = tbData.Rows.Count
            ProgBar.Visible = True
        End If

        ' Each source order goes through the same steps: build one INSERT or UPDATE for
        ' ORDER_List, execute it, then copy that order's history rows and adjust part stock once
        ' for each history row.
        For intr = 0 To tbData.Rows.Count - 1

            'Import_Order_ListからORDER_Listへ
            If IsDBNull(tbData.Rows(intr).Item("Linking_ID")) OrElse tbData.Rows(intr).Item("Linking_ID") = "" Then
                '臨時部品

                '更新対象データか調査
                strSQL = "SELECT * FROM ORDER_List "
                ' Rows without a Linking_ID are matched to the target by ORDER_List_ID within the
                ' current company and ship. OrElse above makes sure a DBNull Linking_ID is never
                ' compared with an empty string.
                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                strSQL = strSQL & "AND ORDER_List_ID=" & SqlNumber(NULLToZERO(tbData.Rows(intr).Item("ORDER_List_ID"))) & ";"
                If glbAppInfo.INIT_DEPT = 0 Then
                    'SBSの事務所が母港のデータを参照
                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                End If
                Call setCommandObj(cmODBC, Nothing, strSQL)
                ' tbData2 receives the target match. Only its column list is used and, in the
                ' update case, its first row.
                daODBC = setDataAdapter(cmODBC, tbData2)

                ' With no match, the source order is inserted under its own ORDER_List_ID.
                ' Otherwise every column of the target row except the identity is overwritten from
                ' the source.
                If tbData2.Rows.Count = 0 Then
                    'データがない場合
                    'SQL文：Insert
                    strSQL = "INSERT INTO ORDER_List ("
                    'フィールド
                    For intc = 0 To tbData2.Columns.Count - 1
                        ' The column list comes from the target table, not the source. ORDER_L_ID
                        ' is left out because the target assigns it.
                        col = tbData2.Columns(intc)
                        If col.ColumnName.ToUpper <> "ORDER_L_ID" Then
                            col = tbData2.Columns(intc)
                            strSQL = strSQL & col.ColumnName & ","
                        End If
                    Next
                    ' Drops the trailing comma. The column and value lists use the same columns in
                    ' the same order with the same skip, so they stay aligned.
                    strSQL = strSQL.Substring(0, strSQL.Length - 1) & ")" & " VALUES ("
                    '値
                    For intc = 0 To tbData2.Columns.Count - 1
                        ' COMPANY_ID and SHIP_ID take the session's values rather than the
                        ' source's. Every other value is read from the source row under the target
                        ' column's name, so each target column must also exist in the source
                        ' table.
                        col = tbData2.Columns(intc)
                        Select Case col.ColumnName.ToUpper()
                            Case "ORDER_L_ID"
                                'AutoIncrementのため処理なし
                            Case "COMPANY_ID"
                                strSQL = strSQL & glbCompanyID & ","
                            Case "SHIP_ID"
                                strSQL = strSQL & glbAppInfo.SHIP_ID & ","
                            Case Else
                                ' Strings go through DECODE_Str2 inside quotes, dates through
                                ' DECODE_Date format 8, and all other types through SqlNumber,
                                ' with DBNull written as Null.
                                If col.DataType Is GetType(System.String) Then
                                    strSQL = strSQL & "'" & DECODE_Str2(tbData.Rows(intr).Item(col.ColumnName)) & "',"
                                ElseIf col.DataType Is GetType(System.DateTime) Then
                                    strSQL = strSQL & " " & DECODE_Date(tbData.Rows(intr).Item(col.ColumnName), 8) & ","
                                Else
                                    If IsDBNull(tbData.Rows(intr).Item(col.ColumnName)) Then
                                        strSQL = strSQL & " Null,"
                                    Else
                                        strSQL = strSQL & " " & SqlNumber(tbData.Rows(intr).Item(col.ColumnName)) & ","
                                    End If
                                End If
                        End Select
                    Next
                    ' For example, with target columns ORDER_L_ID, COMPANY_ID and ORDER_List_ID,
                    ' company 5 and source ID 42, the result is INSERT INTO ORDER_List
                    ' (COMPANY_ID,ORDER_List_ID) VALUES (5, 42);
                    strSQL = strSQL.Substring(0, strSQL.Length - 1) & ");"
                Else
                    'データがある場合
                    'SQL文：Update
                    strSQL = "UPDATE ORDER_List SET "
                    'フィールド
                    For intc = 0 To tbData2.Columns.Count - 1
                        ' Unlike the INSERT, the UPDATE names COMPANY_ID and SHIP_ID explicitly
                        ' and skips ORDER_L_ID, so the identity column is never assigned.
                        col = tbData2.Columns(intc)
                        Select Case col.ColumnName.ToUpper
                            Case "COMPANY_ID"
                                strSQL = strSQL & "COMPANY_ID=" & glbCompanyID & ","
                            Case "SHIP_ID"
                                strSQL = strSQL & "SHIP_ID=" & glbAppInfo.SHIP_ID & ","
                            Case "ORDER_L_ID"
                                '更新しない
                            Case Else
                                strSQL = strSQL & col.ColumnName & "="
                                If col.DataType Is GetType(System.String) Then
                                    strSQL = strSQL & "'" & DECODE_Str2(tbData.Rows(intr).Item(col.ColumnName)) & "',"
                                ElseIf col.DataType Is GetType(System.DateTime) Then
                                    strSQL = strSQL & DECODE_Date(tbData.Rows(intr).Item(col.ColumnName), 8) & ","
                                Else
                                    If IsDBNull(tbData.Rows(intr).Item(col.ColumnName)) Then
                                        strSQL = strSQL & "Null,"
                                    Else
                                        strSQL = strSQL & SqlNumber(tbData.Rows(intr).Item(col.ColumnName)) & ","
                                    End If
                                End If
                        End Select
                    Next

                    ' TrimEnd removes the comma left by the last assignment before the WHERE
                    ' clause is added.
                    strSQL = strSQL.TrimEnd(","c)

                    ' The WHERE clause uses only department and ORDER_List_ID, without the company
                    ' and ship filter that the lookup used.
                    strSQL &= " WHERE DEPT_CODE='E' AND ORDER_List_ID=" & SqlNumber(NULLToZERO(tbData.Rows(intr).Item("ORDER_List_ID"))) & ";"
                    If glbAppInfo.INIT_DEPT = 0 Then
                        'SBSの事務所が母港のデータを参照
                        strSQL = Replace(strSQL, " WHERE DEPT_CODE='E'", " WHERE DEPT_CODE='D'")
                    End If

                    '先に#を変数に格納
                    Dim dt1 As Object = DECODE_Date(tbData.Rows(intr).Item("Assessed_On"), 0)
                    ' dt2 is the Assessed_On currently stored in the target, read before the
                    ' UPDATE runs, so the test compares the stored value with the incoming one.
                    Dim dt2 As Object = DECODE_Date(tbData2.Rows(0).Item("Assessed_On"), 0)
                    ' stat is the incoming ORDER_STATUS, with NULL read as 0. UpdateDeliveAsses
                    ' runs only when both dates decode, the stored date is not later than the
                    ' incoming one, and stat is at least OrderStatus.ASSESSED_MODIFY.
                    Dim stat As Object = NULLToZERO(tbData.Rows(intr).Item("ORDER_STATUS"))

                    '更新が行われたときにdelivery履歴の更新を行う
                    If Not IsNothing(dt1) And Not IsNothing(dt2) AndAlso _
                        (dt2 <= dt1 And stat >= OrderStatus.ASSESSED_MODIFY) Then

                        '更新が行われた
                        Dim REQNO As String = DECODE_Str(tbData.Rows(intr).Item("Requisition_No"))
                        ' UpdateDeliveAsses gets cmODBC. The statement for this row is kept in
                        ' strSQL and set on the command again just before it runs.
                        Dim Id As Object = NULLToZERO(tbData.Rows(intr).Item("ORDER_List_ID"))

                        'ODRをASSESをもとに計算しなおす必要がある
                        UpdateDeliveAsses(cnOLEDB, cmODBC, REQNO, Id)
                    End If
                End If
            Else
                '更新対象データか調査
                strSQL = "SELECT * FROM ORDER_List "
                ' Linked rows are matched on Linking_ID within the current company and ship.
                ' Quotes in the value are doubled so it stays a valid string literal.
                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                strSQL = strSQL & "AND Linking_ID='" & Replace(CStr(NULLToZERO(tbData.Rows(intr).Item("Linking_ID"))), "'", "''") & "';"
                If glbAppInfo.INIT_DEPT = 0 Then
                    'SBSの事務所が母港のデータを参照
                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                End If
                Call setCommandObj(cmODBC, Nothing, strSQL)
                daODBC = setDataAdapter(cmODBC, tbData2)

                ' With no target row for this Linking_ID, the order is new to the target. It gets
                ' a fresh ORDER_List_ID instead of the source's, and the pair is recorded so its
                ' history rows can follow it.
                If tbData2.Rows.Count = 0 Then
                    'データがない場合
                    '新しいORDER_List_IDを採番して対応を記録
                    Dim newListID As Long = getMaxOrderListID(cmODBC) + 1
                    ' Dictionary.Add throws on a repeated key, so the same source ORDER_LIST_ID
                    ' must not reach this branch twice in one run. A NULL source ID becomes key 0.
                    orderListID.Add(NULLToZERO(tbData.Rows(intr).Item("ORDER_LIST_ID")), newListID)

                    'SQL文：Insert
                    strSQL = "INSERT INTO ORDER_List ("
                    'フィールド
                    For intc = 0 To tbData2.Columns.Count - 1
                        col = tbData2.Columns(intc)
                        If col.ColumnName.ToUpper <> "ORDER_L_ID" Then
                            col = tbData2.Columns(intc)
                            strSQL = strSQL & col.ColumnName & ","
                        End If
                    Next
                    strSQL = strSQL.Substring(0, strSQL.Length - 1) & ")" & " VALUES ("
                    '値
                    For intc = 0 To tbData2.Columns.Count - 1
                        col = tbData2.Columns(intc)
                        Select Case col.ColumnName.ToUpper()
                            Case "ORDER_L_ID"
                                'AutoIncrementのため処理なし
                            Case "COMPANY_ID"
                                strSQL = strSQL & glbCompanyID & ","
                            Case "SHIP_ID"
                                strSQL = strSQL & glbAppInfo.SHIP_ID & ","
                            ' ORDER_LIST_ID takes the newly assigned number here, whereas the
                            ' unlinked insert copies the source value.
                            Case "ORDER_LIST_ID"
                                strSQL = strSQL & newListID & ","
                            Case Else
                                If col.DataType Is GetType(System.String) Then
                                    strSQL = strSQL & "'" & DECODE_Str2(tbData.Rows(intr).Item(col.ColumnName)) & "',"
                                ElseIf col.DataType Is GetType(System.DateTime) Then
                                    strSQL = strSQL & " " & DECODE_Date(tbData.Rows(intr).Item(col.ColumnName), 8) & ","
                                Else
                                    If IsDBNull(tbData.Rows(intr).Item(col.ColumnName)) Then
                                        strSQL = strSQL & " Null,"
                                    Else
                                        strSQL = strSQL & " " & SqlNumber(tbData.Rows(intr).Item(col.ColumnName)) & ","
                                    End If
                                End If
                        End Select
                    Next
                    strSQL = strSQL.Substring(0, strSQL.Length - 1) & ");"
                Else
                    'データがある場合
                    'SQL文：Update
                    strSQL = "UPDATE ORDER_List SET "
                    'フィールド
                    For intc = 0 To tbData2.Columns.Count - 1
                        ' Besides the identity column, this branch keeps the target's
                        ' ORDER_LIST_ID, which can differ from the source ID because the row was
                        ' found by Linking_ID.
                        col = tbData2.Columns(intc)
                        Select Case col.ColumnName.ToUpper
                            Case "COMPANY_ID"
                                strSQL = strSQL & "COMPANY_ID=" & glbCompanyID & ","
                            Case "SHIP_ID"
                                strSQL = strSQL & "SHIP_ID=" & glbAppInfo.SHIP_ID & ","
                            Case "ORDER_L_ID", "ORDER_LIST_ID", "Linking_ID"
                                '更新しない
                            Case Else
                                strSQL = strSQL & col.ColumnName & "="
                                If col.DataType Is GetType(System.String) Then
                                    strSQL = strSQL & "'" & DECODE_Str2(tbData.Rows(intr).Item(col.ColumnName)) & "',"
                                ElseIf col.DataType Is GetType(System.DateTime) Then
                                    strSQL = strSQL & DECODE_Date(tbData.Rows(intr).Item(col.ColumnName), 8) & ","
                                Else
                                    If IsDBNull(tbData.Rows(intr).Item(col.ColumnName)) Then
                                        strSQL = strSQL & "Null,"
                                    Else
                                        strSQL = strSQL & SqlNumber(tbData.Rows(intr).Item(col.ColumnName)) & ","
                                    End If
                                End If
                        End Select
                    Next

                    strSQL = strSQL.TrimEnd(","c)

                    ' The UPDATE is keyed on department and Linking_ID, the same as the lookup
                    ' apart from its company and ship filter.
                    strSQL &= " WHERE DEPT_CODE='E' AND Linking_ID='" & Replace(CStr(NULLToZERO(tbData.Rows(intr).Item("Linking_ID"))), "'", "''") & "';"
                    If glbAppInfo.INIT_DEPT = 0 Then
                        'SBSの事務所が母港のデータを参照
                        strSQL = Replace(strSQL, " WHERE DEPT_CODE='E'", " WHERE DEPT_CODE='D'")
                    End If

                    '先に#を変数に格納
                    Dim dt1 As Object = DECODE_Date(tbData.Rows(intr).Item("Assessed_On"), 0)
                    Dim dt2 As Object = DECODE_Date(tbData2.Rows(0).Item("Assessed_On"), 0)
                    Dim stat As Object = NULLToZERO(tbData.Rows(intr).Item("ORDER_STATUS"))

                    '更新が行われたときにdelivery履歴の更新を行う
                    If Not IsNothing(dt1) And Not IsNothing(dt2) AndAlso _
                        (dt2 <= dt1 And stat >= OrderStatus.ASSESSED_MODIFY) Then

                        '更新が行われた
                        Dim REQNO As String = DECODE_Str(tbData.Rows(intr).Item("Requisition_No"))
                        ' Id is taken from the source row, so for a linked order it can differ
                        ' from the ORDER_List_ID stored in the target.
                        Dim Id As Object = NULLToZERO(tbData.Rows(intr).Item("ORDER_List_ID"))

                        'ODRをASSESをもとに計算しなおす必要がある
                        UpdateDeliveAsses(cnOLEDB, cmODBC, REQNO, Id)
                    End If
                End If
            End If

            'SQL実行
            Call setCommandObj(cmODBC, Nothing, strSQL)
            ' A failure here rolls back everything written so far in this run, including earlier
            ' orders, and skips the history rows of this order.
            Try
                log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                cmODBC.ExecuteNonQuery()
            Catch ex As Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                tran.Rollback()
                ErrDetail = ex.Message
                Call WriteTraceLog(Me.Name & " : ImportFunction()-1", ex)
                GoTo Exit_SUB
            End Try

            'Import_Order_HistoryからORDER_Historyへ
            strSQL = "SELECT * FROM ORDER_History "
            strSQL = strSQL & "WHERE DEPT_CODE='E' "
            ' History rows come from the export file for the current source order. A NULL source
            ' ORDER_List_ID gives ORDER_List_ID=Null, which matches no rows, so such an order
            ' brings no history.
            strSQL = strSQL & "AND ORDER_List_ID=" & SqlNumber(tbData.Rows(intr).Item("ORDER_List_ID")) & ";"
            If glbAppInfo.INIT_DEPT = 0 Then
                'SBSの事務所が母港のデータを参照
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If
            Call setCommandObjOLEDB(cmOLEDB, Nothing, strSQL)
            daOLEDB = setDataAdapterOLEDB(cmOLEDB, tbHistory)

            ' Every row here carries the same source ORDER_List_ID, so all rows take the same
            ' branch. They are upserted by ORDER_History_ID when the order kept its ID, or
            ' inserted under the new ID when one was assigned above.
            For inti = 0 To tbHistory.Rows.Count - 1
                If orderListID.ContainsKey(NULLToZERO(tbHistory.Rows(inti).Item("ORDER_List_ID"))) = False Then
                    '更新対象データか調査
                    strSQL = "SELECT * FROM ORDER_History "
                    strSQL = strSQL & "WHERE DEPT_CODE='E' "
                    ' The history lookup filters only by department and ORDER_History_ID, not by
                    ' company or ship.
                    strSQL = strSQL & "AND ORDER_History_ID=" & SqlNumber(NULLToZERO(tbHistory.Rows(inti).Item("ORDER_History_ID"))) & ";"
                    If glbAppInfo.INIT_DEPT = 0 Then
                        'SBSの事務所が母港のデータを参照
                        strSQL = Replace(strSQL, "='E'", "<>'E'")
                    End If
                    Call setCommandObj(cmODBC, Nothing, strSQL)
                    daODBC = setDataAdapter(cmODBC, tbHistory2)

                    ' A missing target row is inserted with a new ORDER_History_ID. An existing
                    ' row is overwritten in place and keeps its ID.
                    If tbHistory2.Rows.Count = 0 Then
                        'データがない場合
                        'SQL文：Insert
                        strSQL = "INSERT INTO ORDER_History ("
                        'フィールド
                        For intc = 0 To tbHistory2.Columns.Count - 1
                            col = tbHistory2.Columns(intc)
                            Select Case col.ColumnName.ToUpper
                                ' MIN is bracketed only when DB_TYPE is 0. ORDER_H_ID is left out
                                ' of both lists so the target assigns it.
                                Case "MIN"
                                    'Accessの予約語のため[]を付けてフィールド名とする
                                    If glbAppInfo.DB_TYPE = 0 Then
                                        strSQL = strSQL & "[" & col.ColumnName & "],"
                                    Else
                                        strSQL = strSQL & col.ColumnName & ","
                                    End If
                                Case "ORDER_H_ID"
                                    'AutoIncrementのため処理なし
                                Case Else
                                    strSQL = strSQL & col.ColumnName & ","
                            End Select
                        Next
                        strSQL = strSQL.Substring(0, strSQL.Length - 1) & ")" & " VALUES ("
                        'VALUES
                        For intc = 0 To tbHistory2.Columns.Count - 1
                            col = tbHistory2.Columns(intc)
                            Select Case col.ColumnName.ToUpper()
                                Case "COMPANY_ID"
                                    strSQL = strSQL & glbCompanyID & ","
                                Case "SHIP_ID"
                                    strSQL = strSQL & glbAppInfo.SHIP_ID & ","
                                ' The source ORDER_History_ID is not copied. The value is
                                ' getMaxOrderHistoryID plus one, with NULL counting as 0, so an
                                ' empty result gives 1.
                                Case "ORDER_H_ID"
                                    'AutoIncrementのため処理なし
                                Case "ORDER_HISTORY_ID"
                                    'INSERT先のORDER_History_IDの最大値を取得してセット
                                    strSQL = strSQL & NULLToZERO(getMaxOrderHistoryID(cmODBC)) + 1 & ","
                                ' Parts with the temporary equipment code glbTempEquipCode get the
                                ' ID returned by getPartsMasterID. All other parts keep the source
                                ' PARTS_Master_ID.
                                Case "PARTS_MASTER_ID"
                                    '取込データの部品コード
                                    If DECODE_Str(tbHistory.Rows(inti).Item("Equip_Code")) = glbTempEquipCode Then
                                        'PARTS_MASTERは臨時部品
                                        strSQL = strSQL & " " & NULLToZERO(getPartsMasterID(cmODBC)) & ","
                                    Else
                                        strSQL = strSQL & " " & SqlNumber(tbHistory.Rows(inti).Item(col.ColumnName)) & ","
                                    End If
                                Case Else
                                    If col.DataType Is GetType(System.String) Then
                                        strSQL = strSQL & "'" & DECODE_Str2(tbHistory.Rows(inti).Item(col.ColumnName)) & "',"
                                    ElseIf col.DataType Is GetType(System.DateTime) Then
                                        strSQL = strSQL & " " & DECODE_Date(tbHistory.Rows(inti).Item(col.ColumnName), 8) & ","
                                    Else
                                        If IsDBNull(tbHistory.Rows(inti).Item(col.ColumnName)) Then
                                            strSQL = strSQL & " Null,"
                                        Else
                                            strSQL = strSQL & " " & SqlNumber(tbHistory.Rows(inti).Item(col.ColumnName)) & ","
                                        End If
                                    End If
                            End Select
                        Next
                        strSQL = strSQL.Substring(0, strSQL.Length - 1) & ");"
                    Else
                        'データがある場合
                        'SQL文：Update
                        strSQL = "UPDATE ORDER_History SET "
                        'フィールド
                        For intc = 0 To tbHistory2.Columns.Count - 1
                            col = tbHistory2.Columns(intc)
                            ' Every column except ORDER_H_ID is written, including
                            ' ORDER_History_ID, which receives its own source value, the same one
                            ' the WHERE clause uses as the key.
                            Select Case col.ColumnName.ToUpper
                                Case "COMPANY_ID"
                                    strSQL = strSQL & "COMPANY_ID=" & glbCompanyID & ","
                                Case "SHIP_ID"
                                    strSQL = strSQL & "SHIP_ID=" & glbAppInfo.SHIP_ID & ","
                                Case "ORDER_H_ID"
                                    'その他はUPDATEしない
                                Case "PARTS_MASTER_ID"
                                    '取込データの部品コード
                                    If DECODE_Str(tbHistory.Rows(inti).Item("Equip_Code")) = glbTempEquipCode Then
                                        'PARTS_MASTERは臨時部品
                                        strSQL = strSQL & "PARTS_Master_ID=" & NULLToZERO(getPartsMasterID(cmODBC)) & ","
                                    Else
                                        strSQL = strSQL & "PARTS_Master_ID=" & SqlNumber(tbHistory.Rows(inti).Item(col.ColumnName)) & ","
                                    End If
                                Case Else
                                    If col.ColumnName = "MIN" Then
                                        'Accessの予約語のため[]を付けてフィールド名とする
                                        strSQL = strSQL & "[" & col.ColumnName & "]="
                                    Else
                                        strSQL = strSQL & col.ColumnName & "="
                                    End If
                                    If col.DataType Is GetType(System.String) Then
                                        strSQL = strSQL & "'" & DECODE_Str2(tbHistory.Rows(inti).Item(col.ColumnName)) & "',"
                                    ElseIf col.DataType Is GetType(System.DateTime) Then
                                        strSQL = strSQL & DECODE_Date(tbHistory.Rows(inti).Item(col.ColumnName), 8) & ","
                                    Else
                                        If IsDBNull(tbHistory.Rows(inti).Item(col.ColumnName)) Then
                                            strSQL = strSQL & "Null,"
                                        Else
                                            strSQL = strSQL & SqlNumber(tbHistory.Rows(inti).Item(col.ColumnName)) & ","
                                        End If
                                    End If
                            End Select
                        Next
                        '文字列の再作成
                        strSQL = strSQL.TrimEnd(","c)
                        ' Only the department and ORDER_History_ID identify the row to update.
                        strSQL = strSQL & " WHERE DEPT_CODE='E' AND ORDER_History_ID=" & SqlNumber(NULLToZERO(tbHistory.Rows(inti).Item("ORDER_History_ID"))) & ";"
                        If glbAppInfo.INIT_DEPT = 0 Then
                            'SBSの事務所が母港のデータを参照（ShipChangeの場合にここに入れる）
                            strSQL = Replace(strSQL, " WHERE DEPT_CODE='E'", " WHERE DEPT_CODE='D'")
                        End If
                    End If
                Else
                    '登録先の列構成を取得
                    Call setCommandObj(cmODBC, Nothing, "SELECT * FROM ORDER_History WHERE 1=0;")
                    ' WHERE 1=0 returns no rows but still yields the target's column list, which
                    ' is all this branch needs from tbHistory2.
                    daODBC = setDataAdapter(cmODBC, tbHistory2)

                    'SQL文：Insert
                    strSQL = "INSERT INTO ORDER_History ("
                    'フィールド
                    For intc = 0 To tbHistory2.Columns.Count - 1
                        col = tbHistory2.Columns(intc)
                        Select Case col.ColumnName.ToUpper
                            Case "MIN"
                                'Accessの予約語のため[]を付けてフィールド名とする
                                If glbAppInfo.DB_TYPE = 0 Then
                                    strSQL = strSQL & "[" & col.ColumnName & "],"
                                Else
                                    strSQL = strSQL & col.ColumnName & ","
                                End If
                            Case "ORDER_H_ID"
                                'AutoIncrementのため処理なし
                            Case Else
                                strSQL = strSQL & col.ColumnName & ","
                        End Select
                    Next
                    strSQL = strSQL.Substring(0, strSQL.Length - 1) & ")" & " VALUES ("
                    'VALUES
                    For intc = 0 To tbHistory2.Columns.Count - 1
                        col = tbHistory2.Columns(intc)
                        Select Case col.ColumnName.ToUpper()
                            Case "COMPANY_ID"
                                strSQL = strSQL & glbCompanyID & ","
                            Case "SHIP_ID"
                                strSQL = strSQL & glbAppInfo.SHIP_ID & ","
                            Case "ORDER_H_ID"
                                'AutoIncrementのため処理なし
                            Case "ORDER_HISTORY_ID"
                                'INSERT先のORDER_History_IDの最大値を取得してセット
                                strSQL = strSQL & NULLToZERO(getMaxOrderHistoryID(cmODBC)) + 1 & ","
                            ' The lookup in orderListID cannot miss here, because this branch is
                            ' entered only when ContainsKey found the same key.
                            Case "ORDER_LIST_ID"
                                '新規登録したORDER_List_IDをセット
                                strSQL = strSQL & orderListID(NULLToZERO(tbHistory.Rows(inti).Item("ORDER_LIST_ID"))) & ","
                            Case "PARTS_MASTER_ID"
                                '取込データの部品コード
                                If DECODE_Str(tbHistory.Rows(inti).Item("Equip_Code")) = glbTempEquipCode Then
                                    'PARTS_MASTERは臨時部品
                                    strSQL = strSQL & " " & NULLToZERO(getPartsMasterID(cmODBC)) & ","
                                Else
                                    strSQL = strSQL & " " & SqlNumber(tbHistory.Rows(inti).Item(col.ColumnName)) & ","
                                End If
                            Case Else
                                If col.DataType Is GetType(System.String) Then
                                    strSQL = strSQL & "'" & DECODE_Str2(tbHistory.Rows(inti).Item(col.ColumnName)) & "',"
                                ElseIf col.DataType Is GetType(System.DateTime) Then
                                    strSQL = strSQL & " " & DECODE_Date(tbHistory.Rows(inti).Item(col.ColumnName), 8) & ","
                                Else
                                    If IsDBNull(tbHistory.Rows(inti).Item(col.ColumnName)) Then
                                        strSQL = strSQL & " Null,"
                                    Else
                                        strSQL = strSQL & " " & SqlNumber(tbHistory.Rows(inti).Item(col.ColumnName)) & ","
                                    End If
                                End If
                        End Select
                    Next
                    strSQL = strSQL.Substring(0, strSQL.Length - 1) & ");"

                End If

                'SQL実行
                Call setCommandObj(cmODBC, Nothing, strSQL)
                Try
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                    cmODBC.ExecuteNonQuery()
                Catch ex As Exception
                    log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                    log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                    tran.Rollback()
                    ErrDetail = ex.Message
                    Call WriteTraceLog(Me.Name & " : ImportFunction()-2", ex)
                    GoTo Exit_SUB
                End Try

                '在庫数の更新
                strSQL = "SELECT ONODR FROM PARTS_Master "
                ' The part's current ONODR is read inside the transaction, just before this
                ' history row adjusts it.
                strSQL = strSQL & "WHERE DEPT_CODE='E' AND PARTS_Master_ID=" & SqlNumber(tbHistory.Rows(inti).Item("PARTS_Master_ID")) & ";"
                If glbAppInfo.INIT_DEPT = 0 Then
                    'SBSの事務所が母港のデータを参照
                    strSQL = Replace(strSQL, "='E'", "='D'")
                End If
                Call setCommandObj(cmODBC, Nothing, strSQL)

                ' Assigning Nothing to an Integer gives 0 when no part matches. A NULL ONODR
                ' is read as 0.
                Dim onodr As Object = cmODBC.ExecuteScalar()
                cnt = If(IsDBNull(onodr), 0, onodr)
                ' ORDR is subtracted from ONODR and ASSES added, with the result floored at 0. For
                ' example, ONODR 5, ORDR 3 and ASSES 2 give 4, while ONODR 1, ORDR 4 and ASSES 0
                ' give -3, stored as 0. ORDR and ASSES are used without a null check.
                cnt = cnt - tbHistory.Rows(inti).Item("ORDR") + tbHistory.Rows(inti).Item("ASSES")
                If cnt < 0 Then
                    cnt = 0
                End If

                'SQL文：Update
                strSQL = "UPDATE PARTS_Master SET "
                'フィールド
                strSQL = strSQL & "UNIT_PRICE=" & SqlNumber(tbHistory.Rows(inti).Item("UNIT_PRICE")) & ","
                ' UNIT_PRICE is overwritten from the history row as well. An unknown
                ' PARTS_Master_ID makes the UPDATE change no rows.
                strSQL = strSQL & "ONODR=" & cnt & " "
                'WHERE
                strSQL = strSQL & "WHERE DEPT_CODE='E' AND PARTS_Master_ID=" & SqlNumber(tbHistory.Rows(inti).Item("PARTS_Master_ID")) & ";"
                If glbAppInfo.INIT_DEPT = 0 Then
                    'SBSの事務所が母港のデータを参照
                    strSQL = Replace(strSQL, "='E'", "='D'")
                End If

                'SQL実行
                Call setCommandObj(cmODBC, Nothing, strSQL)
                Try
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                    cmODBC.ExecuteNonQuery()
                Catch ex As Exception
                    log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                    log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                    tran.Rollback()
                    ErrDetail = ex.Message
                    Call WriteTraceLog(Me.Name & " : ImportFunction()-3", ex)
                    GoTo Exit_SUB
                End Try
            Next

            If m_AutoIMP = False Then
                ProgBar.Value += 1
            End If

        Next

        ' Counts the source PARTS_Master rows processed. Only whether it is above zero matters,
        ' for the Master_Data column of ImpExp_History.
        Dim intHEAD As Long = 0

        ' The parts pass only updates existing target rows. No INSERT is built, so a source part
        ' with no target match changes nothing.
        If PriceTbl = True Then
            'PARTS_Masterテーブルのインポート

            '対象データを取得
            strSQL = "SELECT * FROM Parts_Master WHERE DEPT_CODE='E';"
            If glbAppInfo.INIT_DEPT = 0 Then
                'SBSの事務所が母港のデータを参照
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If
            Call setCommandObjOLEDB(cmOLEDB, Nothing, strSQL)
            daOLEDB = setDataAdapterOLEDB(cmOLEDB, tbData)

            If m_AutoIMP = False Then
                ProgBar.Value = 0
                ProgBar.Minimum = 0
                ' The same progress bar is reset and reused for the parts pass.
                ProgBar.Maximum = tbData.Rows.Count
                ProgBar.Visible = True
            End If

            intHEAD += tbData.Rows.Count

            For intr = 0 To tbData.Rows.Count - 1
                '更新対象データか調査
                strSQL = "SELECT * FROM PARTS_Master "
                ' tbData2 supplies the target's current APPLICATION_FLAG, ONHND and ONODR. The
                ' UPDATE below is keyed differently, on Equip_Code and the parts-code column.
                strSQL = strSQL & "WHERE DEPT_CODE='E' AND PARTS_Master_ID=" & SqlNumber(tbData.Rows(intr).Item("PARTS_Master_ID")) & ";"
                If glbAppInfo.INIT_DEPT = 0 Then
                    'SBSの事務所が母港のデータを参照
                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                End If
                Call setCommandObj(cmODBC, Nothing, strSQL)
                daODBC = setDataAdapter(cmODBC, tbData2)
                Dim ass, app As String
                ' ass holds the target's flag and app the source's. With no target row, ass stays
                ' a single space, which passes the A/D/M test below.
                ass = " "
                app = " "

                If tbData2.Rows.Count > 0 Then
                    ass = IIf(IsDBNull(tbData2.Rows(0).Item("APPLICATION_FLAG")), "", tbData2.Rows(0).Item("APPLICATION_FLAG"))
                End If

                app = IIf(IsDBNull(tbData.Rows(intr).Item("APPLICATION_FLAG")), "", tbData.Rows(intr).Item("APPLICATION_FLAG"))

                'SQL文：Update
                strSQL = "UPDATE PARTS_Master SET "
                ' STD is written and REQD recomputed only when OPTION_FLAG2 is 0. REQD needs a
                ' target row for ONHND and ONODR and is skipped without one.
                If chkSTD = 0 Then
                    'フィールド
                    strSQL = strSQL & " STD=" & SqlNumber(NULLToZERO(tbData.Rows(intr).Item("STD"))) & ","

                    '仕入数（REQD)の計算
                    If tbData2.Rows.Count > 0 Then
                        Dim wSTD As Integer = NULLToZERO(tbData.Rows(intr).Item("STD"))
                        Dim wONHND As Integer = NULLToZERO(tbData2.Rows(0).Item("ONHND"))
                        Dim wONODR As Integer = NULLToZERO(tbData2.Rows(0).Item("ONODR"))

                        ' REQD is STD minus ONHND plus ONODR, floored at 0. For example, STD 10,
                        ' ONHND 3 and ONODR 4 give 3, while STD 5, ONHND 4 and ONODR 2 give -1,
                        ' written as 0.
                        Dim WREQD As Integer = wSTD - (wONHND + wONODR)

                        If WREQD < 0 Then
                            WREQD = 0
                        End If

                        strSQL = strSQL & " REQD=" & WREQD.ToString & ","
                    End If
                End If

                ' MIN is always written, so the SET list is never empty even when every optional
                ' block is off. It is bracketed for DB_TYPE 0.
                strSQL = strSQL & IIf(glbAppInfo.DB_TYPE = 0, " [MIN]=", " MIN=") & SqlNumber(NULLToZERO(tbData.Rows(intr).Item("MIN"))) & ","
                ' Budget_Code is copied only when OPTION_FLAG13 is 0, as a quoted string with
                ' doubled quotes, or as Null.
                If chkBudget = 0 Then
                    '予算コードがある場合は処理
                    strSQL = strSQL & " Budget_Code=" & IIf(IsDBNull(tbData.Rows(intr).Item("Budget_Code")), "Null", "'" & Replace(tbData.Rows(intr).Item("Budget_Code").ToString(), "'", "''") & "'") & ","
                End If

                ' The three category IDs are copied together, and only when OPTION_FLAG1 is 0.
                If chkCategory = 0 Then
                    'カテゴリーコードがある場合は処理
                    strSQL = strSQL & " Category_ID=" & If(IsDBNull(tbData.Rows(intr).Item("Category_ID")), "Null", SqlNumber(tbData.Rows(intr).Item("Category_ID"))) & ","
                    '予備2
                    strSQL = strSQL & " Category_ID2=" & If(IsDBNull(tbData.Rows(intr).Item("Category_ID2")), "Null", SqlNumber(tbData.Rows(intr).Item("Category_ID2"))) & ","
                    '予備3
                    strSQL = strSQL & " Category_ID3=" & If(IsDBNull(tbData.Rows(intr).Item("Category_ID3")), "Null", SqlNumber(tbData.Rows(intr).Item("Category_ID3"))) & ","
                End If

                ' WORKING is copied only when OPTION_FLAG17 is 0, quoted or Null like Budget_Code.
                If chkWorking = 0 Then
                    'Working
                    strSQL = strSQL & " WORKING=" & IIf(IsDBNull(tbData.Rows(intr).Item("WORKING")), "Null", "'" & Replace(tbData.Rows(intr).Item("WORKING").ToString(), "'", "''") & "'") & ","

                End If

                ' The source APPLICATION_FLAG replaces the target's only when the source value is
                ' H and the target's is none of A, D or M. Otherwise the target's flag is left as
                ' it is.
                If app = "H" AndAlso (ass <> "A" And ass <> "D" And ass <> "M") Then
                    strSQL = strSQL & " APPLICATION_FLAG=" & _
                        IIf(IsDBNull(tbData.Rows(intr).Item("APPLICATION_FLAG")), _
                        "Null", "'" & Replace(tbData.Rows(intr).Item("APPLICATION_FLAG").ToString(), "'", "''") & "'")
                End If

                'WHERE
                strSQL = strSQL.TrimEnd(","c)

                ' The key column is whatever glbPartsCodeFieldName holds, and getPartsCodeValue
                ' formats the source value for it.
                strSQL = strSQL & " WHERE DEPT_CODE='E' AND Equip_Code='" & _
                    Replace(tbData.Rows(intr).Item("Equip_Code").ToString(), "'", "''") & "' AND " & _
                    glbPartsCodeFieldName & "=" & getPartsCodeValue(tbData.Rows(intr).Item(glbPartsCodeFieldName), True) & ";"

                If glbAppInfo.INIT_DEPT = 0 Then
                    'SBSの事務所が母港のデータを参照
                    strSQL = Replace(strSQL, " WHERE DEPT_CODE='E'", " WHERE DEPT_CODE='D'")
                End If

                'SQL実行
                Call setCommandObj(cmODBC, Nothing, strSQL)
                Try
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                    cmODBC.ExecuteNonQuery()
                Catch ex As Exception
                    log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                    log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                    tran.Rollback()
                    ErrDetail = ex.Message
                    Call WriteTraceLog(Me.Name & " : ImportFunction()-4", ex)
                    GoTo Exit_SUB
                End Try

                If m_AutoIMP = False Then
                    ProgBar.Value += 1
                    ProgBar.Refresh()
                End If

                ' DoEvents lets the form repaint during a long pass while the disabled form keeps
                ' input out.
                Application.DoEvents()
            Next

        End If

        ' The common database has its own connection and command, separate from the cnODBC
        ' connection that tran was created on.
        Dim cnCMN As Object = Nothing
        Dim cmCMN As Object = Nothing

        '－－ ShipCode テーブルの更新 --'
        cnCMN = openDatabase(glbCNN_CMNDB)

        ' Categories are copied only when the export file contains M_CATEGORY. Each is matched on
        ' company and CATEGORY_CODE, inserted when the count is 0, and otherwise has its two names
        ' updated.
        If isExistsTable(cnOLEDB, "M_CATEGORY") Then

            '対象データを取得
            strSQL = "SELECT * FROM M_CATEGORY ORDER BY CATEGORY_CODE;"
            Call setCommandObjOLEDB(cmOLEDB, Nothing, strSQL)
            daOLEDB = setDataAdapterOLEDB(cmOLEDB, tbData)
            ' Binds cmCMN to cnCMN; the statements in the loop then pass Nothing to reuse that
            ' connection.
            Call setCommandObj(cmCMN, cnCMN, "")
            For intr = 0 To tbData.Rows.Count - 1
                strSQL = "SELECT COUNT(*) FROM M_CATEGORY "
                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND CATEGORY_CODE='" & Replace(tbData.Rows(intr).Item("CATEGORY_CODE").ToString(), "'", "''") & "';"
                Call setCommandObj(cmCMN, Nothing, strSQL)
                ' NULLToZERO turns a missing count into 0, which takes the insert path.
                If NULLToZERO(cmCMN.ExecuteScalar()) <= 0 Then
                    'データ数=0 でINSERT
                    strSQL = "INSERT INTO M_CATEGORY (COMPANY_ID, CATEGORY_NO, CATEGORY_CODE, CATEGORY_NAME_E, CATEGORY_NAME_J) "
                    strSQL = strSQL & "VALUES (" & glbCompanyID & ","
                    strSQL = strSQL & SqlNumber(tbData.Rows(intr).Item("CATEGORY_NO")) & ","
                    strSQL = strSQL & "'" & Replace(tbData.Rows(intr).Item("CATEGORY_CODE").ToString(), "'", "''") & "',"
                    ' Category names go through DECODE_Str2OLEDB rather than the DECODE_Str2 used
                    ' for order data.
                    strSQL = strSQL & "'" & DECODE_Str2OLEDB(tbData.Rows(intr).Item("CATEGORY_NAME_E")) & "',"
                    strSQL = strSQL & "'" & DECODE_Str2OLEDB(tbData.Rows(intr).Item("CATEGORY_NAME_J")) & "');"
                Else
                    'データがある場合
                    'SQL文：Update
                    strSQL = "UPDATE M_CATEGORY SET "
                    'フィールド
                    strSQL = strSQL & "CATEGORY_NAME_E='" & DECODE_Str2OLEDB(tbData.Rows(intr).Item("CATEGORY_NAME_E")) & "',"
                    strSQL = strSQL & "CATEGORY_NAME_J='" & DECODE_Str2OLEDB(tbData.Rows(intr).Item("CATEGORY_NAME_J")) & "' "
                    'WHERE
                    strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND CATEGORY_CODE='" & Replace(tbData.Rows(intr).Item("CATEGORY_CODE").ToString(), "'", "''") & "';"
                End If

                Call setCommandObj(cmCMN, Nothing, strSQL)
                Try
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                    cmCMN.ExecuteNonQuery()
                Catch ex As Exception
                    log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                    log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)

                    ' Exit_SUB closes only cnODBC and cnOLEDB, so each failure after cnCMN is
                    ' opened closes it before jumping there.
                    tran.Rollback()
                    Call closeDatabase(cnCMN)
                    ErrDetail = ex.Message
                    Call WriteTraceLog(Me.Name & " : ImportFunction()-5", ex)
                    GoTo Exit_SUB
                End Try

            Next
        End If

        '対象データを取得
        strSQL = "SELECT * FROM M_SHIP;"
        Call setCommandObjOLEDB(cmOLEDB, Nothing, strSQL)
        daOLEDB = setDataAdapterOLEDB(cmOLEDB, tbData)

        ' Only the first M_SHIP row of the export is used, and it updates the current company's
        ' ship. Nothing is inserted when the target has no such ship.
        If tbData.Rows.Count > 0 Then
            'データが取得できた場合
            'SQL文：Update
            strSQL = "UPDATE M_SHIP SET "
            'フィールド
            strSQL = strSQL & "SHIP_NAME='" & Replace(tbData.Rows(0).Item("SHIP_NAME").ToString(), "'", "''") & "',"
            strSQL = strSQL & "SHIP_DELIV=" & DECODE_Date(tbData.Rows(0).Item("SHIP_DELIV"), 8) & " "
            'WHERE
            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & ";"
            ' Passing cnCMN here binds cmCMN to the common connection, since it was never set when
            ' M_CATEGORY was absent.
            Call setCommandObj(cmCMN, cnCMN, strSQL)
            Try
                log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                cmCMN.ExecuteNonQuery()
            Catch ex As Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)

                tran.Rollback()
                Call closeDatabase(cnCMN)
                ErrDetail = ex.Message
                Call WriteTraceLog(Me.Name & " : ImportFunction()-6", ex)
                GoTo Exit_SUB
            End Try
        End If

        Try
            ' importCustomEquipConvertTable reads through cmOLEDB and writes through cmCMN. Any
            ' exception it raises is handled like a failed write.
            importCustomEquipConvertTable(cmOLEDB, cmCMN)
        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)

            tran.Rollback()
            Call closeDatabase(cnCMN)
            ErrDetail = ex.Message
            Call WriteTraceLog(Me.Name & " : ImportFunction()-6_2", ex)
            GoTo Exit_SUB
        End Try

        '2016.08.17 ENV対応 @ ここから
        If getOptionValue("OPTION_FLAG8") <> "0" Then
            'M_SHIP2の取り込み
            '対象データを取得
            strSQL = "SELECT * FROM M_SHIP2;"
            ' M_SHIP2 is handled only when OPTION_FLAG8 is not "0". SHIP_CODE2 from the first
            ' export row is updated or inserted for the current company and SHIP_CODE.
            Call setCommandObjOLEDB(cmOLEDB, Nothing, strSQL)
            daOLEDB = setDataAdapterOLEDB(cmOLEDB, tbData)

            If tbData.Rows.Count > 0 Then
                'データが取得できた場合

                strSQL = "SELECT COUNT(*) FROM M_SHIP2 "
                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_CODE='" & glbAppInfo.SHIP_CODE & "';"
                Call setCommandObj(cmCMN, cnCMN, strSQL)
                If NULLToZERO(cmCMN.ExecuteScalar()) > 0 Then
                    'データがある場合
                    'SQL文：Update
                    strSQL = "UPDATE M_SHIP2 SET "
                    'フィールド
                    strSQL = strSQL & "SHIP_CODE2='" & Replace(tbData.Rows(0).Item("SHIP_CODE2").ToString(), "'", "''") & "' "
                    'WHERE
                    strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_CODE='" & glbAppInfo.SHIP_CODE & "';"
                Else
                    'データ数=0 でINSERT
                    strSQL = "INSERT INTO M_SHIP2 (COMPANY_ID, SHIP_CODE, SHIP_CODE2) VALUES ("
                    strSQL = strSQL & glbCompanyID & ","
                    strSQL = strSQL & "'" & glbAppInfo.SHIP_CODE & "',"
                    strSQL = strSQL & "'" & Replace(tbData.Rows(0).Item("SHIP_CODE2").ToString(), "'", "''") & "');"
                End If

                Call setCommandObj(cmCMN, cnCMN, strSQL)
                Try
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                    cmCMN.ExecuteNonQuery()
                Catch ex As Exception
                    log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                    log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)

                    tran.Rollback()
                    Call closeDatabase(cnCMN)
                    ErrDetail = ex.Message
                    Call WriteTraceLog(Me.Name & " : ImportFunction()-6_2", ex)
                    GoTo Exit_SUB
                End Try
            End If
        End If
        '2016.08.17 ENV対応 @ ここまで

        'Close
        Call closeDatabase(cnCMN)

        'Insert
        strSQL = "INSERT INTO ImpExp_History (COMPANY_ID, SHIP_ID, DEPT_CODE, Import, ImpExp_Date, Assess_From, Assess_To, Master_Data) "
        ' One ImpExp_History row records the run: department D or E by INIT_DEPT, Import True, the
        ' current time, and the assessed range from the labels. It goes through cmODBC, so it is
        ' committed or rolled back with the imported orders.
        strSQL = strSQL & "VALUES (" & glbCompanyID & ","
        strSQL = strSQL & glbAppInfo.SHIP_ID & ","
        strSQL = strSQL & IIf(glbAppInfo.INIT_DEPT = 0, "'D'", "'E'") & ","
        strSQL = strSQL & "True,"
        strSQL = strSQL & DECODE_Date(Now, 8) & ","
        strSQL = strSQL & DECODE_Date(convStrDate(lblAssessdFrom.Text), 8) & ","
        strSQL = strSQL & DECODE_Date(convStrDate(lblAssessdTo.Text), 8) & ","

        ' Master_Data gets the current time only when the export had a PARTS_Master table with at
        ' least one row; otherwise it is NULL.
        strSQL = strSQL & IIf(PriceTbl = True And intHEAD > 0, DECODE_Date(Now, 8), "NULL") & ");"

        Call setCommandObj(cmODBC, Nothing, strSQL)
        Try
            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
            cmODBC.ExecuteNonQuery()
        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            tran.Rollback()
            ErrDetail = ex.Message
            Call WriteTraceLog(Me.Name & " : ImportFunction()-7", ex)
            GoTo Exit_SUB
        End Try

        ' Registered before Commit, so a failed registration rolls back before anything is committed.
        If glbAutoImpFlg = True Then
            ' When this fails, the jump to Exit_SUB records DataStatus.FAIL for the same target
            ' after the rollback.
            If RegistImportResult(g_ImportTargetID, DataStatus.COMPLETE) = False Then
                tran.Rollback()
                ErrDetail = "Failed to register the import result."
                GoTo Exit_SUB
            End If
        End If

        'コミット
        Call tran.Commit()

        'closeDB
        Call closeDatabase(cnODBC)
        ' The connections close before tables and adapters are disposed; the failure path disposes
        ' the same list.
        Call closeDatabaseOLEDB(cnOLEDB)

        '解放
        Call subDispose(tbData2)
        Call subDispose(tbHistory2)
        Call subDispose(daODBC)
        Call subDispose(tbData)
        Call subDispose(tbHistory)
        Call subDispose(daOLEDB)

        '履歴の設定
        Call setImpExpHistory()

        Application.UseWaitCursor = False
        ' setImpExpHistory, SetImportDataMark and LoadCustomData run only after Commit and only on
        ' the success path.
        Call SetImportDataMark()
        LoadCustomData()

        ' Interactive runs show a completion message; automatic runs finish silently.
        If m_AutoIMP = False Then
            'インポート処理完了
            glbMSG = setIfLangText("Data import has been completed.", "インポート処理は正常に終了しました。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.None, -1)
        End If

        Me.Enabled = True
        Me.Cursor = Cursors.Default

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return True

Exit_SUB:
        ' Exit_SUB is reached only by GoTo after tran.Rollback, with both connections opened
        ' earlier. Their states are checked before closing them.
        If cnODBC.State = ConnectionState.Open Then
            Call closeDatabase(cnODBC)
        End If

        If cnOLEDB.State = ConnectionState.Open Then
            Call closeDatabaseOLEDB(cnOLEDB)
        End If

        '解放
        Call subDispose(tbData2)
        Call subDispose(tbHistory2)
        Call subDispose(daODBC)
        Call subDispose(tbData)
        Call subDispose(tbHistory)
        Call subDispose(daOLEDB)

        If glbAutoImpFlg = True Then
            ' If even the FAIL result cannot be registered, a bare Exception propagates to the
            ' caller instead of a False return. The message and the form reset below are then
            ' skipped.
            If RegistImportResult(g_ImportTargetID, DataStatus.FAIL) = False Then
                Throw New Exception
            End If
        End If

        'インポートエラー
        Application.UseWaitCursor = False

        ' ErrDetail holds the caught exception's message, or the fixed text set when registering
        ' the result failed.
        If m_AutoIMP = False Then
            glbMSG = setIfLangText("System error on Importfunction : " & ErrDetail, _
                                   "システムエラー：インポート処理でエラーが発生しました。： " & ErrDetail)
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, -1)
        End If

        log.DebugFormat("[TRACE] Return {0} : {1}", RETURN_FALSE_1, System.Reflection.MethodBase.GetCurrentMethod().Name)

        Me.Enabled = True
        Me.Cursor = Cursors.Default

        Return False
    End Function

    ''' <summary>
    ''' 数値をSQL文に埋め込む文字列にする
    ''' </summary>
    Private Function SqlNumber(ByVal value As Object) As String
        ' Nothing and DBNull both become the SQL keyword Null, so callers can pass raw column
        ' values.
        If value Is Nothing OrElse IsDBNull(value) Then
            Return "Null"
        End If
        ' Booleans are written as their ToString text, True or False.
        If TypeOf value Is Boolean Then
            Return value.ToString()
        End If
        ' Other values go through Convert.ToDecimal and print with the invariant culture, so the
        ' decimal separator is a period with no grouping: 1234.5 gives 1234.5 even where the
        ' system writes 1234,5. A value Convert.ToDecimal rejects, such as non-numeric text or a
        ' Double outside the Decimal range, throws.
        Return Convert.ToDecimal(value).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

#End Region

End Class
