' Drives the requisition tab's screen state and a cached order-history lookup. findORDERHistory
' takes a flag: OPEN queries ORDER_History for the current company, ship and order list into the
' module-level table g_dtORDERHistory, GET picks one row from that table by parts master ID, and
' CLOSE hands the table to subDispose, so OPEN must come before any GET. setREQSInputFrowMode and
' setREQSDispMode switch buttons, fields and the blink timer on frmMain_DALTETEC by a mode number,
' and setREQSPatsListMode decides which sheet columns are editable and where the cursor lands. In
' those three mode routines an AUTHOR value of 5 is checked last, so it overrides the edit rights
' a mode grants. setREQSTabORDERDetailDefault clears the entry fields on whichever form SYSMODE
' selects.
Option Strict Off
Option Explicit On

Imports log4net
Imports System.Reflection

Partial Module mdlREQSTab

    '''@<summary>
    ''' ORDER History
    '''</summary>
    Private g_dtORDERHistory As DataTable

    '20150817 
    Private ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    '''@<summary>
    ''' ORDER Detailボタンのクリックイベント処理
    '''</summary>
    '''@<param name="p_Flag">"OPEN":開く &NewLine; 
    ''','GET':取得　 &NewLine; 
    ''','CLOSE':閉じる </param>
    '''@<param name="p_PID">マスターID</param>
    Public Function findORDERHistory(p_Flag As String, Optional p_PID As Long = 0, Optional ByRef p_row As DataRow = Nothing) As Boolean

        ' Each routine here writes a BEGIN and an END trace line with its own method name through
        ' the module's log4net logger; the END line is skipped if an exception escapes.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name) '20150817

        Dim blnFound As Boolean
        ' Stays False unless the GET branch finds a row, so OPEN, CLOSE and any unrecognised flag
        ' all return False.
        blnFound = False

        Select Case p_Flag
            ' OPEN rebuilds the history query on every call; its filter values come from the
            ' global company, ship and order-list IDs, not from p_PID.
            Case "OPEN"
                '-----------------------------------------------------------------------
                '履歴データの抽出
                '-----------------------------------------------------------------------
                Dim objCmd As Object = Nothing
                Dim objDa As Object = Nothing
                Dim objCon As Object = Nothing


                Dim g_SQL As String
                g_SQL = "SELECT * FROM ORDER_History "

                ' The numeric IDs are appended without quotes and only the department code is
                ' quoted, which is the exact literal the replacement below searches for.
                g_SQL = g_SQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                g_SQL = g_SQL & "AND ORDER_List_ID=" & glbORDERListId & ";"

                '20120528
                If glbAppInfo.INIT_DEPT = 0 Then
                    ' With INIT_DEPT 0 the department test is inverted: "... AND DEPT_CODE='E' AND
                    ' ..." becomes "... AND DEPT_CODE<>'E' AND ...", selecting every department
                    ' except E instead of only E.
                    g_SQL = Replace(g_SQL, "='E'", "<>'E'")
                End If

                'データベースのオープン
                objCon = openDatabase(glbCNN_SHPDB)

                'コマンドoracleオブジェクトの設定
                setCommandObj(objCmd, objCon, g_SQL)

                'アダプターオブジェクトの設定
                objDa = setDataAdapter(objCmd, g_dtORDERHistory)

                'SHPDBのクローズ
                closeDatabase(objCon)

                'オブジェクト変数の解放
                subDispose(objDa)
                ' Only the adapter and the command are released here; the connection was closed
                ' just above, and g_dtORDERHistory is kept for later GET calls until CLOSE.
                subDispose(objCmd)
            ' GET searches the table left by OPEN; calling it before OPEN or after CLOSE depends
            ' on whatever g_dtORDERHistory then holds.
            Case "GET"
                Dim r() As DataRow
                ' DataTable.Select takes a filter expression: with p_PID 1234 it evaluates
                ' PARTS_Master_ID=1234, and the default p_PID of 0 looks for rows whose ID is 0.
                r = g_dtORDERHistory.Select("PARTS_Master_ID=" & p_PID)
                If r.GetLength(0) > 0 Then
                    blnFound = True
                    ' Only the first match is returned through the ByRef p_row; when nothing
                    ' matches, p_row keeps whatever the caller passed in.
                    p_row = r(0)
                End If

            ' CLOSE releases the cached history table, so a later GET needs a fresh OPEN first.
            Case "CLOSE"
                '''@ADD START 20131020 障害対応
                ' オブジェクト変数にNothingセット
                subDispose(g_dtORDERHistory)
                '''@ADD END 20131020 障害対応
        End Select

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name) '20150817

        ' The result is assigned through the function name after the END trace line has been
        ' written.
        findORDERHistory = blnFound

    End Function

    '''@<summary>
    ''' 入力モードの処理
    '''</summary>
    '''@<param name="pMode">0:モードなし　 &NewLine; 
    '''1:REQ NO. 選択モード　 &NewLine; 
    '''2:追加・修正・削除モード　 &NewLine; 
    '''3:完了モード </param>
    Public Sub setREQSInputFrowMode(pMode As Integer)

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name) '20150817

        ' DisOpe is used twice: first for the AUTHOR >= 4 test that controls the Complete button
        ' in mode 2, then reset and reused for the AUTHOR = 5 lockout at the end.
        Dim DisOpe As Boolean

        'モード選択区分クリア
        frmMain_DALTETEC.btnREQSSelREQD.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        frmMain_DALTETEC.btnREQSInputOrder.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        ' Both mode buttons go back to the standard control colour before the Select, so a
        ' highlight from an earlier mode does not survive; each mode then sets only ForeColor.
        frmMain_DALTETEC.btnREQSSelREQD.UseVisualStyleBackColor = True
        frmMain_DALTETEC.btnREQSInputOrder.UseVisualStyleBackColor = True

        ' A pMode other than 0, 1 or 2 changes no enabled state or timer value, but the colour
        ' reset above and the AUTHOR check below still run.
        Select Case pMode
            ' Mode 0 disables all three buttons, hides the view group and zeroes the timer count,
            ' but it does not set Timer1.Enabled.
            Case 0
                '取消
                frmMain_DALTETEC.btnREQSSelREQD.ForeColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.ControlText)
                frmMain_DALTETEC.btnREQSInputOrder.ForeColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.ControlText)

                frmMain_DALTETEC.btnREQSSelREQD.Enabled = False
                frmMain_DALTETEC.btnREQSInputOrder.Enabled = False
                '20131022 障害対応
                frmMain_DALTETEC.btnREQSComplete.Enabled = False

                frmMain_DALTETEC.grpREQSView.Visible = False

                'タイマーカウントクリア
                glbTimerCnt = 0

            ' Modes 1 and 2 differ in glbBrinkMode (2 here, 3 in mode 2) and in which button is
            ' drawn red; both load glbTimerCnt with 20 before enabling Timer1.
            Case 1
                'REQS NO. 選択
                frmMain_DALTETEC.btnREQSSelREQD.ForeColor = System.Drawing.Color.Red
                frmMain_DALTETEC.btnREQSInputOrder.ForeColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.ControlText)

                ' In mode 1 both selection buttons are enabled while Complete stays disabled, and
                ' the view group is shown.
                frmMain_DALTETEC.btnREQSSelREQD.Enabled = True
                '20131022 障害対応
                frmMain_DALTETEC.btnREQSInputOrder.Enabled = True
                frmMain_DALTETEC.btnREQSComplete.Enabled = False

                frmMain_DALTETEC.grpREQSView.Visible = True

                glbBrinkMode = 2
                glbTimerCnt = 20

                '点滅タイマースタート
                frmMain_DALTETEC.Timer1.Enabled = True

            Case 2
                '追加・修正・削除
                frmMain_DALTETEC.btnREQSSelREQD.ForeColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.ControlText)
                frmMain_DALTETEC.btnREQSInputOrder.ForeColor = System.Drawing.Color.Red

                frmMain_DALTETEC.btnREQSSelREQD.Enabled = True
                frmMain_DALTETEC.btnREQSInputOrder.Enabled = True
                DisOpe = False
                ' Complete is enabled in mode 2 only for AUTHOR below 4. For example, AUTHOR 3
                ' enables it, while 4 or 5 disables it.
                If glbAppInfo.AUTHOR >= 4 Then
                    DisOpe = True
                End If
                If DisOpe = True Then       '権限 = システム管理者、情報管理者の時のみ
                    '20131022 障害対応
                    frmMain_DALTETEC.btnREQSComplete.Enabled = False
                Else
                    frmMain_DALTETEC.btnREQSComplete.Enabled = True
                End If
                ' Unlike mode 1, mode 2 hides the view group.
                frmMain_DALTETEC.grpREQSView.Visible = False

                glbBrinkMode = 3
                glbTimerCnt = 20

                '点滅タイマースタート
                frmMain_DALTETEC.Timer1.Enabled = True

        End Select

        ' This check runs after the Select, so AUTHOR 5 disables all three buttons whatever pMode
        ' enabled. For example, mode 2 with AUTHOR 5 ends with every button disabled.
        DisOpe = False
        '権限 = 情報照会の時は、処理を無効にする
        If glbAppInfo.AUTHOR = 5 Then
            DisOpe = True
        End If
        If DisOpe = True Then
            frmMain_DALTETEC.btnREQSSelREQD.Enabled = False
            frmMain_DALTETEC.btnREQSInputOrder.Enabled = False
            frmMain_DALTETEC.btnREQSComplete.Enabled = False
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name) '20150817

    End Sub

    '''@<summary>
    ''' 抽出データ表示モードの処理
    '''</summary>
    '''@<param name="p_Mode">0:通常表示（追加・修正・削除ボタン無効）    &NewLine; 
    '''1:新規入力（追加・修正・削除ボタン有効） &NewLine; 
    '''2:追加修正削除ボタン有効</param>
    Public Sub setREQSDispMode(p_Mode As Integer)

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' A value outside 0 to 2 skips the Select; a negative value also skips the rights block at
        ' the end, while 3 or more still runs it.
        Select Case p_Mode
            Case 0
                '通常表示（追加・修正・削除ボタン無効）
                frmMain_DALTETEC.btnREQSDetail.Visible = False
                frmMain_DALTETEC.btnREQSAppend.Visible = False
                frmMain_DALTETEC.btnREQSModify.Visible = False
                frmMain_DALTETEC.btnREQSDelete.Visible = False
                '20130830 障害改修
                frmMain_DALTETEC.btnREQSSearch.Visible = False
                frmMain_DALTETEC.btnREQSFilter.Visible = False
                '20130201 障害改修
                frmMain_DALTETEC.btnREQSShipsR_P.Visible = False
                ' All three modes hide the ShipsR_P and ShipsR_E buttons and the arrow label; the
                ' modes differ only in whether those buttons are enabled.
                frmMain_DALTETEC.lblSREQSARW.Visible = False
                frmMain_DALTETEC.btnREQSShipsR_E.Visible = False

                ' With an empty sheet, printing, previewing and ShipsR_E are disabled; with at
                ' least one row they are enabled, while ShipsR_P stays disabled in this mode
                ' either way.
                If frmMain_DALTETEC.sprREQS.Sheets(0).Rows.Count = 0 Then
                    frmMain_DALTETEC.btnREQSPrint.Enabled = False
                    frmMain_DALTETEC.btnREQSPreview.Enabled = False

                    '20130207
                    frmMain_DALTETEC.btnREQSShipsR_P.Enabled = False
                    frmMain_DALTETEC.btnREQSShipsR_E.Enabled = False
                Else
                    frmMain_DALTETEC.btnREQSPrint.Enabled = True
                    frmMain_DALTETEC.btnREQSPreview.Enabled = True

                    '20130207
                    frmMain_DALTETEC.btnREQSShipsR_P.Enabled = False
                    frmMain_DALTETEC.btnREQSShipsR_E.Enabled = True
                End If

                frmMain_DALTETEC.cmbREQSCodeNo.Enabled = False

                ' Mode 0 makes every entry field read-only, including txtOrderNo on frmMain_HQS,
                ' which the other modes do not touch.
                frmMain_DALTETEC.txtREQSNo.ReadOnly = True
                '20130206
                frmMain_HQS.txtOrderNo.ReadOnly = True

                frmMain_DALTETEC.txtREQSRemark.ReadOnly = True

                frmMain_DALTETEC.optREQSUrgent.AutoCheck = False
                frmMain_DALTETEC.optREQSRoutine.AutoCheck = False

                ' AutoCheck False stops the options and the check box from toggling when clicked,
                ' while they still show their current state.
                frmMain_DALTETEC.chkREQSDockUse.AutoCheck = False
                '20121207 障害
                frmMain_DALTETEC.dtpREQSDelvDateFrom.Enabled = False
                frmMain_DALTETEC.dtpREQSDelvDateTo.Enabled = False
                frmMain_DALTETEC.dtptREQSDelvDateFrom.ReadOnly = True
                frmMain_DALTETEC.dtptREQSDelvDateTo.ReadOnly = True


                frmMain_DALTETEC.txtREQSDelivPort.ReadOnly = True

                '20131118
                If getOptionValue("OPTION_FLAG19") = "1" Then
                    ' In mode 0 btnREQSSheet is enabled only when OPTION_FLAG19 is "1"; with any
                    ' other value its state is left as it was. Modes 1 and 2 disable it under the
                    ' same flag.
                    frmMain_DALTETEC.btnREQSSheet.Enabled = True
                End If

            Case 1
                '新規入力（追加・修正・削除ボタン有効）
                frmMain_DALTETEC.btnREQSDetail.Visible = True
                ' Mode 1 shows the detail, append, modify, delete, search and filter buttons that
                ' modes 0 and 2 hide.
                frmMain_DALTETEC.btnREQSAppend.Visible = True
                frmMain_DALTETEC.btnREQSModify.Visible = True
                frmMain_DALTETEC.btnREQSDelete.Visible = True
                '20130830 障害改修
                frmMain_DALTETEC.btnREQSSearch.Visible = True
                frmMain_DALTETEC.btnREQSFilter.Visible = True

                '20130201 障害改修
                frmMain_DALTETEC.btnREQSShipsR_P.Visible = False
                frmMain_DALTETEC.lblSREQSARW.Visible = False
                frmMain_DALTETEC.btnREQSShipsR_E.Visible = False

                If frmMain_DALTETEC.sprREQS.Sheets(0).Rows.Count = 0 Then
                    frmMain_DALTETEC.btnREQSPrint.Enabled = False
                    frmMain_DALTETEC.btnREQSPreview.Enabled = False
                Else
                    frmMain_DALTETEC.btnREQSPrint.Enabled = True
                    frmMain_DALTETEC.btnREQSPreview.Enabled = True
                End If

                ' The code combo, the two options' AutoCheck and the dock check box are turned off
                ' here, but the block after the Select turns them back on for any AUTHOR other
                ' than 5.
                frmMain_DALTETEC.cmbREQSCodeNo.Enabled = False

                '20131118
                If getOptionValue("OPTION_FLAG19") = "0" Then  '''@B20130201
                    ' txtREQSNo becomes editable only when OPTION_FLAG19 is "0"; otherwise it
                    ' keeps whatever ReadOnly state an earlier call left, such as True after mode
                    ' 0.
                    frmMain_DALTETEC.txtREQSNo.ReadOnly = False
                End If
                frmMain_DALTETEC.txtREQSRemark.ReadOnly = False

                frmMain_DALTETEC.optREQSUrgent.AutoCheck = False
                frmMain_DALTETEC.optREQSRoutine.AutoCheck = False

                frmMain_DALTETEC.chkREQSDockUse.AutoCheck = False
                '20121207 障害
                frmMain_DALTETEC.dtpREQSDelvDateFrom.Enabled = True
                frmMain_DALTETEC.dtpREQSDelvDateTo.Enabled = True
                frmMain_DALTETEC.dtptREQSDelvDateFrom.ReadOnly = False
                frmMain_DALTETEC.dtptREQSDelvDateTo.ReadOnly = False


                '20130205
                frmMain_DALTETEC.txtREQSDelivPort.ReadOnly = False

                '20131118
                If getOptionValue("OPTION_FLAG19") = "1" Then
                    '''@2013020 START
                    'MODIFY START 20130920 障害対応
                    frmMain_DALTETEC.btnREQSSheet.Enabled = False
                    '''@2013020 END
                    'MODIFY START 20130920 障害対応
                End If

            Case 2
                '追加修正削除ボタン有効
                frmMain_DALTETEC.btnREQSDetail.Visible = False
                frmMain_DALTETEC.btnREQSAppend.Visible = False
                frmMain_DALTETEC.btnREQSModify.Visible = False
                frmMain_DALTETEC.btnREQSDelete.Visible = False
                '20130830 障害改修
                frmMain_DALTETEC.btnREQSSearch.Visible = False
                frmMain_DALTETEC.btnREQSFilter.Visible = False
                '20130201 障害改修
                frmMain_DALTETEC.btnREQSShipsR_P.Visible = False
                frmMain_DALTETEC.lblSREQSARW.Visible = False
                frmMain_DALTETEC.btnREQSShipsR_E.Visible = False

                ' Mode 2 reverses mode 0's ShipsR states, with ShipsR_P on and ShipsR_E off, and
                ' it enables printing without checking the row count.
                frmMain_DALTETEC.btnREQSShipsR_P.Enabled = True
                frmMain_DALTETEC.btnREQSShipsR_E.Enabled = False

                frmMain_DALTETEC.btnREQSPrint.Enabled = True
                frmMain_DALTETEC.btnREQSPreview.Enabled = True

                frmMain_DALTETEC.cmbREQSCodeNo.Enabled = True

                '20131118
                If getOptionValue("OPTION_FLAG19") = "0" Then  '''@B20130201
                    frmMain_DALTETEC.txtREQSNo.ReadOnly = False
                End If
                frmMain_DALTETEC.txtREQSRemark.ReadOnly = False

                frmMain_DALTETEC.optREQSUrgent.AutoCheck = True
                frmMain_DALTETEC.optREQSRoutine.AutoCheck = True

                frmMain_DALTETEC.chkREQSDockUse.AutoCheck = True
                '20121207 障害
                frmMain_DALTETEC.dtpREQSDelvDateFrom.Enabled = True
                frmMain_DALTETEC.dtpREQSDelvDateTo.Enabled = True
                frmMain_DALTETEC.dtptREQSDelvDateFrom.ReadOnly = False
                frmMain_DALTETEC.dtptREQSDelvDateTo.ReadOnly = False


                '20130205
                frmMain_DALTETEC.txtREQSDelivPort.ReadOnly = False

                '20131118
                If getOptionValue("OPTION_FLAG19") = "1" Then
                    '''@2013020 START
                    frmMain_DALTETEC.btnREQSSheet.Enabled = False
                    '''@2013020 END
                End If

        End Select


        ' Rights are applied only for modes above 0, after the Select, so they override the mode
        ' settings; mode 0 is already read-only.
        If p_Mode > 0 Then
            '権限 = 情報照会の時は、処理を無効にする
            Dim DisOpe As Boolean
            DisOpe = False
            If glbAppInfo.AUTHOR = 5 Then
                DisOpe = True
            End If
            ' Any AUTHOR other than 5 gets the code combo and the urgency and dock controls
            ' active, whatever the mode set above.
            If DisOpe = False Then
                frmMain_DALTETEC.cmbREQSCodeNo.Enabled = True

                frmMain_DALTETEC.optREQSUrgent.AutoCheck = True
                frmMain_DALTETEC.optREQSRoutine.AutoCheck = True

                frmMain_DALTETEC.chkREQSDockUse.AutoCheck = True
            Else
                ' AUTHOR 5 loses the append, modify and delete buttons and all date, port, code
                ' and urgency inputs. Detail, search and filter visibility, txtREQSNo and
                ' txtREQSRemark stay as the mode set them.
                frmMain_DALTETEC.btnREQSAppend.Visible = False
                frmMain_DALTETEC.btnREQSModify.Visible = False
                frmMain_DALTETEC.btnREQSDelete.Visible = False
                '20130201 障害改修
                frmMain_DALTETEC.btnREQSShipsR_P.Visible = False
                frmMain_DALTETEC.lblSREQSARW.Visible = False
                frmMain_DALTETEC.btnREQSShipsR_E.Visible = False

                frmMain_DALTETEC.dtpREQSDelvDateFrom.Enabled = False
                frmMain_DALTETEC.dtpREQSDelvDateTo.Enabled = False
                '20121207 障害
                frmMain_DALTETEC.dtptREQSDelvDateFrom.ReadOnly = True
                frmMain_DALTETEC.dtptREQSDelvDateTo.ReadOnly = True


                frmMain_DALTETEC.txtREQSDelivPort.ReadOnly = True

                frmMain_DALTETEC.cmbREQSCodeNo.Enabled = False

                frmMain_DALTETEC.optREQSUrgent.AutoCheck = False
                frmMain_DALTETEC.optREQSRoutine.AutoCheck = False

                frmMain_DALTETEC.chkREQSDockUse.AutoCheck = False
            End If
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name) '20150817

    End Sub

    '''@<summary>
    ''' 抽出部品データの表示の処理
    '''</summary>
    '''@<param name="p_Flag">1:入手日表示 2:必要日表示</param>
    Public Sub setREQSPatsListMode(p_Flag As Integer)

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name) '20150817

        ''''@Add Start 20150123
        ' シートの参照操作モード、編集モードの設定（UPDATE系のデータベース更新用の画面であってもSHIPS-EPの優先度更新モードでなければ参照のみにしておく）
        Call setOperationMode(frmMain_DALTETEC.sprREQS.Sheets(0), 2)
        ''''@Add End

        frmMain_DALTETEC.sprREQS.Sheets(0).Columns(0).CanFocus = False

        ' Columns 15 to 17 are cast to GeneralCellType before their ReadOnly flag is set, so each
        ' must hold that cell type or the cast throws InvalidCastException. All three start
        ' read-only, and only case 1 may reopen column 16.
        CType(frmMain_DALTETEC.sprREQS.Sheets(0).Columns(15).CellType, FarPoint.Win.Spread.CellType.GeneralCellType).ReadOnly = True
        CType(frmMain_DALTETEC.sprREQS.Sheets(0).Columns(16).CellType, FarPoint.Win.Spread.CellType.GeneralCellType).ReadOnly = True
        CType(frmMain_DALTETEC.sprREQS.Sheets(0).Columns(17).CellType, FarPoint.Win.Spread.CellType.GeneralCellType).ReadOnly = True

        ' Flags 1 and 2 steer the cursor to columns 16 and 17; any other value puts it on column
        ' 0.
        Select Case p_Flag
            Case 1        '元入手日　'''@2015/03/03 AddLn
                ' Column 16 becomes editable, and the sheet switches to mode 0, only when both the
                ' made-on and made-by fields are empty; if either has text the sheet keeps mode 2
                ' and the column stays read-only.
                If frmMain_DALTETEC.txtlREQSMadeOn.Text = "" And frmMain_DALTETEC.txtlREQSMadeBy.Text = "" Then
                    Call setOperationMode(frmMain_DALTETEC.sprREQS.Sheets(0), 0) ''''@Add 20150123

                    CType(frmMain_DALTETEC.sprREQS.Sheets(0).Columns(16).CellType, FarPoint.Win.Spread.CellType.GeneralCellType).ReadOnly = False
                End If
                ' The sheet is scrolled to show column 11 of row 0 before the active cell moves to
                ' column 16; the second SetActiveCell has no scroll call after it.
                frmMain_DALTETEC.sprREQS.Sheets(0).SetActiveCell(0, 11)
                frmMain_DALTETEC.sprREQS.ShowActiveCell(0, 0)
                frmMain_DALTETEC.sprREQS.Sheets(0).SetActiveCell(0, 16)
            Case 2        '必要日
                frmMain_DALTETEC.sprREQS.Sheets(0).SetActiveCell(0, 11)
                frmMain_DALTETEC.sprREQS.ShowActiveCell(0, 0)
                frmMain_DALTETEC.sprREQS.Sheets(0).SetActiveCell(0, 17)
            ' The same pattern anchors the scroll at column 5 and leaves the cursor on column 0.
            Case Else

                frmMain_DALTETEC.sprREQS.Sheets(0).SetActiveCell(0, 5)
                frmMain_DALTETEC.sprREQS.ShowActiveCell(0, 0)
                frmMain_DALTETEC.sprREQS.Sheets(0).SetActiveCell(0, 0)

        End Select

        Dim DisOpe As Boolean
        DisOpe = False
        ' 権限 = 情報照会の時は、処理を無効にする
        If glbAppInfo.AUTHOR = 5 Then
            DisOpe = True
        End If
        ' For AUTHOR 5 this reapplies mode 2 after the Select, undoing the switch to mode 0 that
        ' case 1 may have made.
        If DisOpe = True Then
            Call setOperationMode(frmMain_DALTETEC.sprREQS.Sheets(0), 2) ''''@Add 20150123
        End If


        ' A single-cell selection at row 0, column 0 is added and the sheet gets focus, wherever
        ' the active cell was put above.
        frmMain_DALTETEC.sprREQS.Sheets(0).AddSelection(0, 0, 1, 1)
        frmMain_DALTETEC.sprREQS.Focus()

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name) '20150817

    End Sub

    '''@<summary>
    ''' ORDER Detailメニューの初期表示の処理
    '''</summary>
    Public Sub setREQSTabORDERDetailDefault()

        ' glbSkipEvnt is set True before the resets and False only after both branches, so the
        ' flag covers every control change below.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name) '20150817

        'イベントスキップのONセット
        glbSkipEvnt = True

        ' SYSMODE 0 resets the fields on frmMain_DALTETEC, and any other value resets frmMain_HQS. The
        ' HQS branch also clears txtOrderNo but leaves the assess fields untouched.
        If glbAppInfo.SYSMODE = 0 Then
            'REQ no.
            frmMain_DALTETEC.txtREQSNo.Text = ""
            '入手期限
            frmMain_DALTETEC.dtpREQSDelvDateFrom.MinDate = GetMinDate()
            ' MinDate is assigned before Value because a DateTimePicker rejects a Value below its
            ' MinDate; GetMinDate supplies that floor.
            frmMain_DALTETEC.dtpREQSDelvDateFrom.Value = convDate(Now, 1)
            ' dtptREQSDelvDateFrom is emptied even though the picker above now holds a value, so
            ' the two controls differ after a reset.
            frmMain_DALTETEC.dtptREQSDelvDateFrom.Text = ""

            frmMain_DALTETEC.dtpREQSDelvDateTo.MinDate = GetMinDate()
            frmMain_DALTETEC.dtpREQSDelvDateTo.Value = convDate(Now, 1)
            frmMain_DALTETEC.dtptREQSDelvDateTo.Text = ""

            '緊急区分
            frmMain_DALTETEC.optREQSRoutine.Checked = False
            ' Both urgency options are unchecked, leaving neither urgent nor routine selected,
            ' while the dock check box below defaults to checked.
            frmMain_DALTETEC.optREQSUrgent.Checked = False
            '点検区分
            frmMain_DALTETEC.chkREQSDockUse.Checked = True
            '納品港
            frmMain_DALTETEC.txtREQSDelivPort.Text = ""
            '特記
            frmMain_DALTETEC.txtREQSRemark.Text = ""
            '登録日
            frmMain_DALTETEC.txtlREQSMadeOn.Text = ""
            '登録者
            frmMain_DALTETEC.txtlREQSMadeBy.Text = ""
            '承認日
            frmMain_DALTETEC.txtlREQSAssessOn.Text = ""
            '承認者
            frmMain_DALTETEC.txtlREQSAssessBy.Text = ""
        Else
            'REQ no.
            frmMain_HQS.txtREQSNo.Text = ""
            frmMain_HQS.txtOrderNo.Text = ""
            '入手期限
            frmMain_HQS.dtpREQSDelvDateFrom.MinDate = GetMinDate()
            ' The HQS branch keeps the same order for each date picker: MinDate first, then Value,
            ' then the text control cleared.
            frmMain_HQS.dtpREQSDelvDateFrom.Value = convDate(Now, 1)
            frmMain_HQS.dtptREQSDelvDateFrom.Text = ""

            frmMain_HQS.dtpREQSDelvDateTo.MinDate = GetMinDate()
            frmMain_HQS.dtpREQSDelvDateTo.Value = convDate(Now, 1)
            frmMain_HQS.dtptREQSDelvDateTo.Text = ""

            '緊急区分
            frmMain_HQS.optREQSRoutine.Checked = False
            frmMain_HQS.optREQSUrgent.Checked = False
            '点検区分
            frmMain_HQS.chkREQSDockUse.Checked = True
            '納品港
            frmMain_HQS.txtREQSDelivPort.Text = ""
            '特記
            frmMain_HQS.txtREQSRemark.Text = ""
            '登録日
            frmMain_HQS.txtlREQSMadeOn.Text = ""
            '登録者
            frmMain_HQS.txtlREQSMadeBy.Text = ""

        End If

        'イベントスキップのOFFセット
        glbSkipEvnt = False

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name) '20150817

    End Sub

End Module
