Option Strict Off
Option Explicit On

Imports log4net

Partial Friend Module mdlDELIVTab
    'UPGRADE_NOTE: DefInt A-Z ステートメントは削除されました。型を明示的に指定します。

    Private Function toSqlText(ByVal p_Value As Object) As String
        ' Prefixing "" coerces the value to a String before each single quote is doubled, so
        ' O'Ring becomes O''Ring and can sit inside a quoted SQL literal.
        Return Replace("" & p_Value, "'", "''")
    End Function

    ''' <summary>
    ''' Takes the newest active ORDER_List row for the ship and department and copies its
    ''' Requisition_No onto the current DELIV_List row (glbDELIVListId). It then copies each of that
    ''' order's ORDER_History lines into DELIV_History and returns the requisition number, or ""
    ''' when no active order exists.
    ''' </summary>
    Private Function makeREQSNo() As String
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Declared as Object, so every call on these connection, command and reader objects is
        ' late-bound.
        Dim cnSHPDB, Cmd1, Cmd2, RS1 As Object
        Dim SelectSQL, strREQSNo As String
        Dim lngOrderLId As Long

        strREQSNo = ""

        ' The connection is opened before the Try block, so the Finally block below can close it
        ' whatever happens inside.
        cnSHPDB = openDatabase(glbCNN_SHPDB)
        Try
        ' Cmd1 serves the reads and Cmd2 the writes on the same connection, so the history reader
        ' on Cmd1 stays open while Cmd2 executes each INSERT and UPDATE.
        Call setCommandObj(Cmd1, cnSHPDB, "")
        Call setCommandObj(Cmd2, cnSHPDB, "")

        '*** 発注履歴最新のものから処理する ***
        SelectSQL = "SELECT * FROM ORDER_List "
        ' DEPT_CODE='E' picks the department, and sorting by ORDER_L_ID descending makes the first
        ' Read return the latest order.
        SelectSQL = SelectSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        SelectSQL = SelectSQL & "AND Status=True ORDER BY ORDER_L_ID DESC;"

        '*** 登録部署でSQL文を条件設定 ***
        If glbAppInfo.INIT_DEPT = 0 Then
            ' With INIT_DEPT 0, the filter becomes every department other than E; the same swap
            ' follows each statement below, so all queries target the same department set.
            SelectSQL = Replace(SelectSQL, "='E'", "<>'E'")
        End If

        Call setCommandObj(Cmd1, , SelectSQL)
        RS1 = setDataReader(Cmd1)

        ' Only the first row is used; with no active order, strREQSNo stays "" and nothing is
        ' written.
        If RS1.Read Then
            ' ORDER_List_ID, not the sort key ORDER_L_ID, links the order to its ORDER_History
            ' lines in the later query.
            lngOrderLId = RS1.Item("ORDER_List_ID")
            strREQSNo = RS1.Item("Requisition_No")

            ' The reader is closed before the UPDATE runs on Cmd2.
            Call closeDataReader(RS1)

            '*** 受領リストに加える ***
            SelectSQL = "UPDATE DELIV_List SET "
            ' The requisition number is quoted as text, with toSqlText doubling any apostrophes.
            SelectSQL = SelectSQL & "Requisition_No='" & toSqlText(strREQSNo) & "' "
            SelectSQL = SelectSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            SelectSQL = SelectSQL & "AND DELIV_List_ID=" & glbDELIVListId & ";"

            '*** 登録部署でSQL文を条件設定 ***
            If glbAppInfo.INIT_DEPT = 0 Then
                SelectSQL = Replace(SelectSQL, "='E'", "<>'E'")
            End If

            Call setCommandObj(Cmd2, , SelectSQL)
            log.InfoFormat("[DB] SQL Write Command : {0}", SelectSQL)
            Cmd2.ExecuteNonQuery()

            '*** 受領履歴に加える ***
            SelectSQL = "SELECT * FROM ORDER_History "
            ' Sorting by ORDER_H_ID copies the lines in their original order, so the new
            ' DELIV_History rows are created in that same order.
            SelectSQL = SelectSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            SelectSQL = SelectSQL & "AND ORDER_List_ID=" & lngOrderLId & " ORDER BY ORDER_H_ID;"

            '*** 登録部署でSQL文を条件設定 ***
            If glbAppInfo.INIT_DEPT = 0 Then
                SelectSQL = Replace(SelectSQL, "='E'", "<>'E'")
            End If

            ' setCommandObj on the next line assigns the same text again.
            Cmd1.CommandText = SelectSQL
            Call setCommandObj(Cmd1, , SelectSQL)
            RS1 = setDataReader(Cmd1)

            ' Each order line takes two writes: an INSERT of a delivery line, then an UPDATE that
            ' fills in its id.
            Do While RS1.Read
                SelectSQL = "INSERT INTO DELIV_History "
                SelectSQL = SelectSQL & "(COMPANY_ID, SHIP_ID, DEPT_CODE, DELIV_List_ID, Budget_Code, Equip_Code, equip_name, Maker_Name, PARTS_Master_ID, "
                SelectSQL = SelectSQL & glbPartsCodeFieldName & ", parts_name, Mfg_Code, FinishedPlan, Dwg_No1, Dwg_No2, Category_id, Category_id2, Category_id3, "
                ' The MIN column is written as [MIN] when SYSMODE is 0 and unbracketed otherwise.
                SelectSQL = SelectSQL & "Item_Code, UNIT, STD, " & IIf(glbAppInfo.SYSMODE = 0, "[MIN]", "MIN") & ", ONHND, ONODR, asses, deliv, REMARKS, UNIT_PRICE, working, cbox) "
                SelectSQL = SelectSQL & "VALUES ("
                SelectSQL = SelectSQL & glbCompanyID.ToString + ","
                SelectSQL = SelectSQL & glbAppInfo.SHIP_ID.ToString + ","
                ' The inserted DEPT_CODE is 'D' when INIT_DEPT is 0 and 'E' otherwise, which
                ' agrees with the <>'E' and ='E' filters used around it.
                SelectSQL = SelectSQL & IIf(glbAppInfo.INIT_DEPT = 0, "'D'", "'E'") & ","
                SelectSQL = SelectSQL & glbDELIVListId.ToString + ","
                ' Most text columns go through DECODE_Str2, while Equip_Code uses toSqlText; each
                ' result is wrapped in single quotes here.
                SelectSQL = SelectSQL & "'" & DECODE_Str2(RS1.Item("Budget_Code")) & "',"
                SelectSQL = SelectSQL & "'" & toSqlText(RS1.Item("Equip_Code")) & "',"
                SelectSQL = SelectSQL & "'" & DECODE_Str2(RS1.Item("equip_name")) & "',"
                SelectSQL = SelectSQL & "'" & DECODE_Str2(RS1.Item("Maker_Name")) & "',"
                ' PARTS_Master_ID is placed unquoted as a number and is reused in the UPDATE's
                ' WHERE clause below.
                SelectSQL = SelectSQL & RS1.Item("PARTS_Master_ID") & ","
                ' The parts code column is named by glbPartsCodeFieldName, and
                ' getPartsCodeValue(..., True) supplies its value literal at the matching position
                ' in the column list.
                SelectSQL = SelectSQL & getPartsCodeValue(RS1.Item(glbPartsCodeFieldName), True) & ","
                SelectSQL = SelectSQL & "'" & DECODE_Str2(RS1.Item("parts_name")) & "',"
                SelectSQL = SelectSQL & "'" & DECODE_Str2(RS1.Item("mfg_code")) & "',"
                SelectSQL = SelectSQL & "'" & DECODE_Str2(RS1.Item("FinishedPlan")) & "',"
                SelectSQL = SelectSQL & "'" & DECODE_Str2(RS1.Item("Dwg_No1")) & "',"
                SelectSQL = SelectSQL & "'" & DECODE_Str2(RS1.Item("Dwg_No2")) & "',"
                ' A category id passes through as its value, or as the SQL keyword Null when the
                ' column is DBNull.
                SelectSQL = SelectSQL & IIf(IsDBNull(RS1.Item("Category_id")), "Null", RS1.Item("Category_id")) & ","
                SelectSQL = SelectSQL & IIf(IsDBNull(RS1.Item("Category_id2")), "Null", RS1.Item("Category_id2")) & ","
                SelectSQL = SelectSQL & IIf(IsDBNull(RS1.Item("Category_id3")), "Null", RS1.Item("Category_id3")) & ","
                SelectSQL = SelectSQL & "'" & DECODE_Str2(RS1.Item("Item_Code")) & "',"
                SelectSQL = SelectSQL & "'" & DECODE_Str2(RS1.Item("UNIT")) & "',"
                ' Quantities and prices are written as numbers, with NULLToZERO applied to each.
                SelectSQL = SelectSQL & NULLToZERO(RS1.Item("STD")) & ","
                SelectSQL = SelectSQL & NULLToZERO(RS1.Item("MIN")) & ","
                SelectSQL = SelectSQL & NULLToZERO(RS1.Item("ONHND")) & ","
                SelectSQL = SelectSQL & NULLToZERO(RS1.Item("ONODR")) & ","
                SelectSQL = SelectSQL & NULLToZERO(RS1.Item("asses")) & ","
                ' deliv starts at 0 and cbox at False (last value), so each copied line begins
                ' unreceived and unchecked.
                SelectSQL = SelectSQL & "0,"
                SelectSQL = SelectSQL & "'" & DECODE_Str2(RS1.Item("REMARKS")) & "',"
                SelectSQL = SelectSQL & NULLToZERO(RS1.Item("UNIT_PRICE")) & ","
                SelectSQL = SelectSQL & NULLToZERO(RS1.Item("working")) & ","
                SelectSQL = SelectSQL & "False);"

                Call setCommandObj(Cmd2, , SelectSQL)
                log.InfoFormat("[DB] SQL Write Command : {0}", SelectSQL)
                Cmd2.ExecuteNonQuery()

                ' Copies the generated DELIV_H_ID into DELIV_History_ID; the WHERE matches on list
                ' and part, not on the single new row.
                SelectSQL = "UPDATE DELIV_History SET DELIV_History_ID=DELIV_H_ID "
                SelectSQL = SelectSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                SelectSQL = SelectSQL & "AND DELIV_List_ID=" & glbDELIVListId & " AND PARTS_Master_ID=" & RS1.Item("PARTS_Master_ID") & ";"

                '*** 登録部署でSQL文を条件設定 ***
                If glbAppInfo.INIT_DEPT = 0 Then
                    SelectSQL = Replace(SelectSQL, "='E'", "<>'E'")
                End If

                Call setCommandObj(Cmd2, , SelectSQL)
                log.InfoFormat("[DB] SQL Write Command : {0}", SelectSQL)
                Cmd2.ExecuteNonQuery()
            Loop
        End If
        Finally
        ' Finally runs after success or an exception, and the reader is closed only if one was
        ' created.
        If RS1 IsNot Nothing Then Call closeDataReader(RS1)

        Call closeDatabase(cnSHPDB)
        Call subDispose(RS1)
        Call subDispose(Cmd1)
        Call subDispose(Cmd2)
        End Try

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Returns "" when no active order was found.
        makeREQSNo = strREQSNo
    End Function

    ''' <summary>
    ''' Flips the check box in column 0 of the sprDELIV grid and saves the new state to
    ''' DELIV_History.cbox. With p_Flg 0 it flips row p_Row alone; otherwise it flips the header
    ''' cell and applies that value to every checkable row.
    ''' </summary>
    Public Sub selectDELIV(ByVal p_Row As Integer, Optional ByVal p_Flg As Byte = 0)
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnSHPDB, Cmd1 As Object
        Dim strSelect As String
        Dim newSelect As Boolean
        Dim tmpDH_ID As Long

        cnSHPDB = openDatabase(glbCNN_SHPDB)

        ' The new value is the opposite of the cell's current value, so a checked row becomes
        ' unchecked.
        If p_Flg = 0 Then
            If Not frmMain_DALTETEC.sprDELIV.Sheets(0).GetValue(p_Row, 0) Then
                newSelect = True
            Else
                newSelect = False
            End If
            frmMain_DALTETEC.sprDELIV.Sheets(0).SetValue(p_Row, 0, newSelect)

            ' Column 22 of the grid holds the row's DELIV_History_ID, which keys the UPDATE.
            tmpDH_ID = frmMain_DALTETEC.sprDELIV.Sheets(0).GetValue(p_Row, 22)

            strSelect = "UPDATE DELIV_History SET "
            ' The Boolean is concatenated as its text form True or False.
            strSelect = strSelect & "cbox=" & newSelect & " "
            strSelect = strSelect & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            strSelect = strSelect & "AND DELIV_History_ID=" & tmpDH_ID & ";"

            '*** 登録部署でSQL文を条件設定 ***
            If glbAppInfo.INIT_DEPT = 0 Then
                strSelect = Replace(strSelect, "='E'", "<>'E'")
            End If

            Call setCommandObj(Cmd1, cnSHPDB, strSelect)
            log.InfoFormat("[DB] SQL Write Command : {0}", strSelect)
            Cmd1.ExecuteNonQuery()
        Else
            ' Header cell (1, 0) holds the select-all state; it is flipped and then written to
            ' each row.
            If frmMain_DALTETEC.sprDELIV.Sheets(0).ColumnHeader.Cells(1, 0).Value Then
                newSelect = False
            Else
                newSelect = True
            End If
            frmMain_DALTETEC.sprDELIV.Sheets(0).ColumnHeader.Cells(1, 0).Value = newSelect

            ' Rows whose column-0 cell is a GeneralCellType are skipped, so they are neither
            ' changed on screen nor updated in the table.
            For ii As Integer = 0 To frmMain_DALTETEC.sprDELIV.Sheets(0).RowCount - 1
                '2018.04.02 英表示の切り替え処理のため一部変更 START
                If Not TypeOf frmMain_DALTETEC.sprDELIV.Sheets(0).Cells(ii, 0).CellType Is FarPoint.Win.Spread.CellType.GeneralCellType Then
                    '2018.04.02 英表示の切り替え処理のため一部変更 END
                    frmMain_DALTETEC.sprDELIV.Sheets(0).SetValue(ii, 0, newSelect)

                    ' Each qualifying row issues its own UPDATE keyed by its column-22 id.
                    tmpDH_ID = frmMain_DALTETEC.sprDELIV.Sheets(0).GetValue(ii, 22)

                    strSelect = "UPDATE DELIV_History SET "
                    strSelect = strSelect & "cbox=" & newSelect & " "
                    strSelect = strSelect & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                    strSelect = strSelect & "AND DELIV_History_ID=" & tmpDH_ID & ";"

                    '*** 登録部署でSQL文を条件設定 ***
                    If glbAppInfo.INIT_DEPT = 0 Then
                        strSelect = Replace(strSelect, "='E'", "<>'E'")
                    End If

                    ' setCommandObj reuses Cmd1 on the same connection for every row in the loop.
                    Call setCommandObj(Cmd1, cnSHPDB, strSelect)
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSelect)
                    Cmd1.ExecuteNonQuery()
                End If
            Next
        End If

        ' The connection is closed first, and then the command object is disposed.
        Call closeDatabase(cnSHPDB)
        Call subDispose(Cmd1)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub
End Module
