' Handles the delivery grid on the main form in two ways. It saves one row's delivered quantity to
' DELIV_History, and it switches the grid between entering assessed quantities in column 14 and
' delivered quantities in column 15. Both methods read row values from sheet 0 by fixed column
' index. They build SQL by concatenation, filtered by company, ship and department, and log every
' write. The department filter is written as DEPT_CODE='E' and becomes <>'E' when INIT_DEPT is 0.
' The assess-mode state lives in the column 14 header button, so the toggle must be called once to
' enter the mode and again to leave it and save.
Imports System.Reflection
Imports log4net
Imports FarPoint.Win.Spread.CellType
Partial Module mdlDELIVTab
    ''' <summary>
    ''' Validates the delivered quantity typed into column 15 of row p_Row and writes it to that
    ''' row's DELIV_History record. The stored DELIV is loaded first so a rejected entry can be put
    ''' back into the cell. If no record matches, DELIV stays 0 and 0 is what gets restored.
    ''' </summary>
    Public Sub inputDELIV(ByVal p_Row As Long)
        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod.Name)
        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim cmd2 As Object = Nothing
        Dim rd As Object = Nothing
        Dim strSQL As String
        Dim DELIV As Long
        Dim INPUT_DELIV As Long
        Dim ASSES As Long
        Dim DELIV_History_ID As Long
        ' Opened before any check, because every path, including both rejections, ends at
        ' Proc_End, which closes it.
        cnn = openDatabase(glbCNN_SHPDB)
        INPUT_DELIV = frmMain_DALTETEC.sprDELIV.Sheets(0).GetValue(p_Row, 15)
        ' Column 13 is only used here for the over-delivery check; it is not written back by this
        ' method.
        ASSES = frmMain_DALTETEC.sprDELIV.Sheets(0).GetValue(p_Row, 13)
        DELIV_History_ID = frmMain_DALTETEC.sprDELIV.Sheets(0).GetValue(p_Row, 22)
        ' Delivery Historyから既存データ読み込み
        strSQL = "SELECT * FROM DELIV_History "
        strSQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL &= "AND DELIV_History_ID=" & DELIV_History_ID & ";"
        ' Replace changes every ='E' in the statement, so with INIT_DEPT 0 the query matches every
        ' department except E.
        If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")
        Call setCommandObj(cmd, cnn, strSQL)
        rd = setDataReader(cmd)
        ' The history ID filter selects one record, so at most one row is read.
        If rd.Read = True Then
            DELIV = rd.Item("DELIV")
        End If
        Call closeDataReader(rd)
        ' 納品数データチェック
        If INPUT_DELIV < 0 Then
            ' 0より大きい整数を入力してください。
            glbMSG = setIfLangText("Input integer or 0. (larger than or equal to 0)", "0より大きい数値を入力してください。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            ' Puts the stored value back in the cell and skips the update.
            frmMain_DALTETEC.sprDELIV.Sheets(0).SetValue(p_Row, 15, DELIV)
            GoTo Proc_End
        Else
            ' Example: 5 expected and 7 entered gives -2, so the user must confirm the excess; 5
            ' and 5 gives 0 and saves without asking.
            ASSES = ASSES - INPUT_DELIV
            If ASSES < 0 Then
                ' 注文数より納品数が多く入力されています。
                glbMSG = setIfLangText("Delivered Qty. is larger than Order Qty.!" & vbCrLf & _
                                       "Are you sure to inputs ""Delivered Qty.""?", "注文数より受領数が多く入力されています。" & vbCrLf & _
                                       "入力してもよろしいですか?")
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                ' On No the cell is restored and nothing is written; on Yes control falls through
                ' to the UPDATE.
                If gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    log.WarnFormat("[UI] Click No")
                    frmMain_DALTETEC.sprDELIV.Sheets(0).SetValue(p_Row, 15, DELIV)
                    GoTo Proc_End
                Else
                    log.WarnFormat("[UI] Click Yes")
                End If
            End If
        End If
        ' Delivery Historyの更新 "Delivered"
        strSQL = "UPDATE DELIV_History SET "
        ' Only DELIV changes here; ASSES and ONODR in DELIV_History and PARTS_Master are left as
        ' they are.
        strSQL &= "DELIV=" & INPUT_DELIV & " "
        strSQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL &= "AND DELIV_History_ID=" & DELIV_History_ID & ";"
        If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")
        Call setCommandObj(cmd2, cnn, strSQL)
        log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
        cmd2.ExecuteNonQuery()
' Cleanup runs on every path; cmd2 is still Nothing when the method jumped here before the update.
Proc_End:
        Call closeDatabase(cnn)
        Call subDispose(rd)
        Call subDispose(cmd)
        Call subDispose(cmd2)
        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod.Name)
    End Sub
    ''' <summary>
    ''' Switches the delivery grid into or out of assess mode and sets p_edit to match the new mode.
    ''' p_update says whether assessed values were changed, and it is cleared on entering the mode.
    ''' Leaving the mode with p_update True asks to save. On Yes, each row's quantities are
    ''' recalculated and written to DELIV_History, ORDER_History and PARTS_Master.
    ''' </summary>
    Public Sub SetDELIV_ASSESSInputMode(ByRef p_update As Boolean, ByRef p_edit As Boolean)
        Dim PREV_ASSES As Integer
        Dim ASSES As Integer
        Dim STD As Integer
        Dim ORDR As Integer
        Dim ONOD As Integer
        Dim REQD As Integer
        Dim INPUT_ASSES As Integer
        Dim DELIV As Integer
        Dim OnOrder As Integer
        Dim DELIV_History_ID As Long
        Dim PARTS_Master_ID As Long
        Dim ORDER_List_ID As Long
        Dim cnn As Object = Nothing
        Dim cmd2 As Object = Nothing
        Dim rd As Object = Nothing
        Dim cmd As Object = Nothing
        Dim strSQL As String
        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod.Name)
        With frmMain_DALTETEC.sprDELIV.Sheets(0)
            ' Deliv Tab SPREAD列:アサスモードボタン取得
            Dim spcol14 As ButtonCellType = CType(.ColumnHeader.Cells(0, 14).CellType, ButtonCellType)
            If spcol14.UseVisualStyleBackColor = False Then
                p_edit = False
                If p_update = True Then
                    glbMSG = setIfLangText("Are you sure to save the change?", "変更したデータを保存しますか?")
                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                    If gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        log.WarnFormat("[UI] Click Yes")
                        cnn = openDatabase(glbCNN_SHPDB)
                        ' Both commands are set up on cnn once. The loop's calls pass Nothing in
                        ' place of a connection. cmd2 serves lookups and the list reader, and cmd
                        ' serves per-row reads and writes.
                        Call setCommandObj(cmd2, cnn, "")
                        Call setCommandObj(cmd, cnn, "")
                        ' Every row is processed, not only edited ones. Each statement runs on its
                        ' own, with no transaction in this code.
                        For sprDELIV_Sheet1AsscRowIndex As Integer = 0 To .RowCount - 1
                            ' アサス数
                            ASSES = .GetValue(sprDELIV_Sheet1AsscRowIndex, 14)
                            ' DELIV_History_ID
                            DELIV_History_ID = .GetValue(sprDELIV_Sheet1AsscRowIndex, 22)
                            ' PARTS_Master_ID
                            PARTS_Master_ID = .GetValue(sprDELIV_Sheet1AsscRowIndex, 21)
                            ' ORDER_ListからOrder_List_IDを取得
                            strSQL = "SELECT ORDER_List_ID FROM ORDER_List "
                            strSQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                            ' The requisition number comes from the form's text box, with single
                            ' quotes doubled so the value stays inside the SQL literal.
                            strSQL &= "AND Requisition_No='" & Replace(frmMain_DALTETEC.txtDELIVREQSNo.Text, "'", "''") & "';"
                            If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")
                            Call setCommandObj(cmd2, Nothing, strSQL)
                            ORDER_List_ID = cmd2.ExecuteScalar
                            ' 標準保有数
                            STD = getORDERSTD(ORDER_List_ID, PARTS_Master_ID)
                            ' 発注数
                            ORDR = getORDERODR(ORDER_List_ID, PARTS_Master_ID)
                            ' 発注済数
                            ONOD = getORDERONORD(ORDER_List_ID, PARTS_Master_ID)
                            ' 所要数再計算
                            REQD = STD - (ONOD + ASSES)
                            ' Example: STD 10, on order 3, assessed 4 gives 3; STD 5 with the same
                            ' figures gives -2, clamped to 0.
                            If REQD < 0 Then REQD = 0
                            ' すでに納品されていた、納品数
                            strSQL = "SELECT Sum(DELIV) FROM DELIV_List "
                            strSQL &= "INNER JOIN DELIV_History ON DELIV_List.DELIV_List_ID=DELIV_History.DELIV_List_ID "
                            strSQL &= "WHERE DELIV_List.COMPANY_ID=" & glbCompanyID & " AND DELIV_List.SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DELIV_List.DEPT_CODE='E' "
                            strSQL &= "AND DELIV_List.Requisition_No='" & Replace(frmMain_DALTETEC.txtDELIVREQSNo.Text, "'", "''") & "' "
                            strSQL &= "AND DELIV_List.Status=True "
                            strSQL &= "AND DELIV_History.PARTS_Master_ID=" & PARTS_Master_ID & ";"
                            If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")
                            Call setCommandObj(cmd2, Nothing, strSQL)
                            ' Sum over no matching rows yields NULL, so NULLToZERO turns "nothing
                            ' delivered yet" into 0.
                            DELIV = NULLToZERO(cmd2.ExecuteScalar)
                            ' 所要数-既に納品された数=今回の所要数
                            INPUT_ASSES = ASSES - DELIV
                            ' Example: assessed 8 with 5 already delivered leaves 3, shown in
                            ' columns 13 and 15; 9 delivered would give -1, clamped to 0.
                            If INPUT_ASSES < 0 Then INPUT_ASSES = 0
                            .SetValue(sprDELIV_Sheet1AsscRowIndex, 13, INPUT_ASSES)
                            ' 61.Deliv Tab
                            .SetValue(sprDELIV_Sheet1AsscRowIndex, 15, INPUT_ASSES)
                            ' Delivery Historyからアサス済数を読み込み
                            strSQL = "SELECT ASSES FROM DELIV_History "
                            strSQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                            strSQL &= "AND DELIV_History_ID=" & DELIV_History_ID & ";"
                            If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")
                            Call setCommandObj(cmd, Nothing, strSQL)
                            ' Must be read before the UPDATE below overwrites ASSES. Read
                            ' afterwards, the OnOrder difference would always be 0.
                            PREV_ASSES = NULLToZERO(cmd.ExecuteScalar)
                            ' Delivery Historyの更新 "ASSES,Delivered"
                            strSQL = "UPDATE DELIV_History SET "
                            ' The history's on-order and delivered figures are both set to the
                            ' outstanding quantity computed above.
                            strSQL &= "ONODR=" & INPUT_ASSES & ","
                            strSQL &= "ASSES=" & ASSES & ","
                            strSQL &= "DELIV=" & INPUT_ASSES & " "
                            strSQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                            strSQL &= "AND DELIV_History_ID=" & DELIV_History_ID & ";"
                            If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")
                            Call setCommandObj(cmd, Nothing, strSQL)
                            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                            cmd.ExecuteNonQuery()
                            ' Order Historyの更新 "ASSES,REQD" 
                            strSQL = "UPDATE ORDER_History SET "
                            strSQL &= "ONODR=" & INPUT_ASSES & ","
                            strSQL &= "ASSES=" & ASSES & ","
                            ' REQD is the clamped value calculated in code from the helper
                            ' lookups, not from this table's columns.
                            strSQL &= "REQD=" & REQD & " "
                            strSQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                            strSQL &= "AND ORDER_List_ID=" & ORDER_List_ID & " AND Parts_Master_ID=" & PARTS_Master_ID & ";"
                            If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")
                            Call setCommandObj(cmd, Nothing, strSQL)
                            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                            cmd.ExecuteNonQuery()
                            ' 38.Parts Master "オンオーダー加算" (今回のアサス-更新前のアサス)
                            OnOrder = ASSES - PREV_ASSES
                            strSQL = "UPDATE PARTS_Master SET "
                            strSQL &= "ONODR=ONODR+" & OnOrder & " "
                            strSQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                            strSQL &= "AND PARTS_Master_ID=" & PARTS_Master_ID & ";"
                            If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")
                            Call setCommandObj(cmd, Nothing, strSQL)
                            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                            cmd.ExecuteNonQuery()
                            strSQL = "UPDATE PARTS_Master SET "
                            ' Runs after the ONODR increment, so it uses the new on-order figure.
                            ' Example: STD 10, ONHND 6, ONODR 7 gives -3, stored as 0.
                            strSQL &= "REQD=IIf(STD-(ONHND+ONODR)<0,0,STD-(ONHND+ONODR)) "
                            strSQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                            strSQL &= "AND PARTS_Master_ID=" & PARTS_Master_ID & ";"
                            If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")
                            Call setCommandObj(cmd, Nothing, strSQL)
                            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                            cmd.ExecuteNonQuery()
                            ' Delivery ListよりDeliv_List_IDを取得
                            strSQL = "SELECT * FROM DELIV_List "
                            strSQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                            strSQL &= "AND Requisition_No='" & Replace(frmMain_DALTETEC.txtDELIVREQSNo.Text, "'", "''") & "' "
                            strSQL &= "AND Status=True "
                            strSQL &= "ORDER BY DELIV_L_ID;"
                            If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")
                            Call setCommandObj(cmd2, Nothing, strSQL)
                            ' Walks the active delivery lists for this requisition, oldest
                            ' DELIV_L_ID first, while cmd runs the queries inside the loop.
                            rd = setDataReader(cmd2)
                            Do While rd.Read = True
                                ' すでに納品されていた、納品数
                                strSQL = "SELECT DELIV FROM DELIV_History "
                                strSQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                                strSQL &= "AND DELIV_List_ID=" & rd.Item("DELIV_List_ID") & " AND Parts_Master_ID=" & PARTS_Master_ID & ";"
                                If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")
                                Call setCommandObj(cmd, Nothing, strSQL)
                                ' INPUT_ASSES is reused here for the quantity delivered on this
                                ' one list; its earlier value has already been written above.
                                INPUT_ASSES = NULLToZERO(cmd.ExecuteScalar)
                                ' DELIV_History_ID
                                strSQL = "SELECT DELIV_History_ID FROM DELIV_History "
                                strSQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                                strSQL &= "AND DELIV_List_ID=" & rd.Item("DELIV_List_ID") & " AND Parts_Master_ID=" & PARTS_Master_ID & ";"
                                Call setCommandObj(cmd, Nothing, strSQL)
                                ' This overwrites the row's ID from column 22; the next row reads
                                ' it again from the grid at the top of the loop.
                                DELIV_History_ID = NULLToZERO(cmd.ExecuteScalar)
                                strSQL = "UPDATE DELIV_History SET "
                                ' Each list's on-order value is the assessed quantity minus what
                                ' that list delivered, floored at 0. Example: 8 assessed and 3
                                ' delivered gives 5.
                                strSQL &= "ONODR=" & IIf(ASSES - INPUT_ASSES < 0, 0, ASSES - INPUT_ASSES) & ","
                                strSQL &= "ASSES=" & ASSES & " "
                                strSQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                                strSQL &= "AND DELIV_List_ID=" & rd.Item("DELIV_List_ID") & " AND Parts_Master_ID=" & PARTS_Master_ID & ";"
                                If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")
                                Call setCommandObj(cmd, Nothing, strSQL)
                                log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                                cmd.ExecuteNonQuery()
                            Loop
                            ' Closed for each row, because the next row opens a new reader on
                            ' cmd2.
                            Call closeDataReader(rd)
                        Next
                        ' データベースを閉じる
                        Call closeDatabase(cnn)
                        ' Cleanup is inside the Yes branch because the connection is only opened
                        ' there.
                        Call subDispose(rd)
                        Call subDispose(cmd2)
                        Call subDispose(cmd)
                    Else
                        log.WarnFormat("[UI] Click No")
                        ' Nothing is written; SetDELIVPartsList(2) is called instead, and the grid
                        ' still leaves assess mode below.
                        Call SetDELIVPartsList(2)
                    End If
                End If
                ' Assessボタン　ロック 
                spcol14.UseVisualStyleBackColor = True
                ' Column 14 cells go back to the column's own background.
                .Cells(0, 14, .RowCount - 1, 14).BackColor = .Columns(14).BackColor
                .Columns(14).Locked = True
                .Cells(0, 15, .RowCount - 1, 15).BackColor = Color.PaleGreen
                .Columns(15).Locked = False
                ' Focus moves to the first delivered-quantity cell.
                .SetActiveCell(0, 15)
            Else
                p_edit = True
                ' Clears the pending-change flag so the new assess session starts with nothing to
                ' save.
                p_update = False
                ' Assessボタン　アンロック
                spcol14.UseVisualStyleBackColor = False
                ' PaleGreen marks the editable column in both modes, and here also the header
                ' button.
                spcol14.ButtonColor = Color.PaleGreen
                .Cells(0, 14, .RowCount - 1, 14).BackColor = Color.PaleGreen
                .Columns(14).Locked = False
                ' Column 15 returns to its default color and is locked, so delivered quantities
                ' cannot be typed while assessing.
                .Cells(0, 15, .RowCount - 1, 15).BackColor = .Columns(15).BackColor
                .Columns(15).Locked = True
                ' Focus moves to the first assessed-quantity cell.
                .SetActiveCell(0, 14)
            End If
        End With
        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod.Name)
    End Sub
End Module
