' Event handlers on the main form for its list grids and three timers. A double-click opens a
' detail dialog, chosen by the grid and by whether its detail button is showing. A click on a
' grid's key column header replaces the built-in sort with a two-key sort, then calls the
' sorted-column handler directly to gray repeated key values and move focus. Timer1 blinks a
' guidance button using the shared globals glbBrinkMode and glbTimerCnt and the field
' prv_BlinkObj. Timer2 polls for a pms2spics.ini handoff file, and Timer3 polls the auto-import
' folder. saveSprClmSize writes each grid's column widths to INI settings.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.UI
Imports log4net

Partial Public Class frmMain_DALTETEC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sprクリック時の処理を行う
    ''' </summary>
    ''' <param name="sender">イベントハンドラ</param>
    ''' <param name="e">イベントソース</param>
    ''' <remarks></remarks>
    Private Sub spr_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) _
                                              Handles sprParts.CellDoubleClick, sprCSMD.CellDoubleClick, sprREQS.CellDoubleClick,
                                                      sprIHM.CellDoubleClick, sprMasterEquip.CellDoubleClick, sprMasterStore.CellDoubleClick,
                                                      sprAnnualRep.CellDoubleClick, sprDELIV.CellDoubleClick, sprHISTORY.CellDoubleClick

        ' One handler serves every listed grid, and the grid is told apart only by its Name
        ' string, so a renamed control falls through every Case and its double-click does nothing.
        Dim spr As FpSpread = CType(sender, FarPoint.Win.Spread.FpSpread)
        ' Dialog selector: 0 opens nothing, 1 opens the parts detail, 2 the master detail and 3
        ' the IHM detail; sprDELIV and sprHISTORY have no Case, so for them it stays 0.
        Dim button As Short = 0


        '列ヘッダ以外の時
        If e.ColumnHeader = False Then

            'タブに対応したSPR名と比較
            Select Case spr.Name
                Case "sprParts"      '部品管理
                    ' For the parts, consumables, order and IHM grids, a double-click in column 0
                    ' is ignored; the annual report and master grids have no such check.
                    If e.Column = 0 Then Exit Sub
                    '「詳細」ボタンが表示中か？
                    If btnPartsDetail.Visible = True Then button = 1
                Case "sprCSMD"       '消耗部品管理
                    If e.Column = 0 Then Exit Sub
                    '「詳細」ボタンが表示中か？
                    If btnCSMDDetail.Visible = True Then button = 1
                Case "sprREQS"       '注文管理
                    If e.Column = 0 Then Exit Sub
                    '「詳細」ボタンが表示中か？
                    If btnREQSDetail.Visible = True Then button = 1
                Case "sprIHM"       'IHM管理
                    If e.Column = 0 Then Exit Sub
                    '「詳細」ボタンが表示中か？
                    If btnIHMDPD.Visible = True Then button = 3
                Case "sprAnnualRep" '年報
                    '「詳細」ボタンが表示中か？
                    If btnARPTDetail.Visible = True Then button = 1
                ' Both master grids always open the master detail, whatever button is visible or
                ' column is clicked.
                Case "sprMasterEquip", "sprMasterStore"
                    button = 2
            End Select
        Else
            ' A double-click on a column header never opens a dialog, on any of the grids.
            Exit Sub
        End If

        Select Case button
            Case 1 '部品管理、消耗部品、注文品（詳細）
                ' Each open-mode global is set to 0 right before its modal ShowDialog, so whatever
                ' value an earlier caller left there is overwritten.
                glbPartsOpenMode = 0
                frmPartsDetail.ShowDialog(Me)
            Case 2 '倉庫品マスタ
                glbMasterEditMode = 0
                frmMasterDetail.ShowDialog(Me)
            Case 3 'IHM部品管理
                glbIHMOpenMode = 0
                frmIHMPartsDetail.ShowDialog(Me)
        End Select

    End Sub

    ''' <summary>
    ''' 列幅変更時に列が消える問題の対処
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub spr_ColumnWidthChanging(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangingEventArgs) _
        Handles sprParts.ColumnWidthChanging, sprCSMD.ColumnWidthChanging, sprREQS.ColumnWidthChanging,
         sprIHM.ColumnWidthChanging, sprMasterEquip.ColumnWidthChanging, sprMasterStore.ColumnWidthChanging,
         sprAnnualRep.ColumnWidthChanging,
         sprDELIV.ColumnWidthChanging, sprHISTORY.ColumnWidthChanging

        ' A column dragged narrower than 5 is forced back to width 5, so it can still be seen and
        ' grabbed; only the first entry of ColumnList is handled, e.g. dragging column 4 down to
        ' width 2 leaves it at 5.
        If e.Width < 5 Then
            Dim changeColumn As Integer = CType(e.ColumnList(0), ColumnWidthChangeExtents).FirstColumn
            CType(sender, FpSpread).Sheets(0).Columns(changeColumn).Width = 5
        End If

    End Sub

    ''' <summary>
    ''' 履歴、単価マスタのスプレッド座標変更時の処理を行う
    ''' </summary>
    ''' <param name="sender">イベントハンドラ</param>
    ''' <param name="e">イベントソース</param>
    ''' <remarks></remarks>
    Private Sub spr_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) _
                                            Handles sprHISTORY.LeaveCell, sprMasterStore.LeaveCell, sprMasterEquip.LeaveCell,
                                                    sprAnnualRep.LeaveCell

        Dim spr As FpSpread = CType(sender, FarPoint.Win.Spread.FpSpread)

        ' NewRow can fall outside the sheet, for example when focus leaves the grid, so only valid
        ' rows update the status text; it is 1-based, e.g. row index 9 of 40 rows shows "10 / 40".
        If (e.NewRow >= 0) And (e.NewRow < spr.Sheets(0).RowCount) Then
            stsDBSIZE.Text = (e.NewRow + 1).ToString & " / " & spr.Sheets(0).RowCount.ToString

            '即時表示
            StatusStrip1.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' ソート欄クリック時の処理を行う（一覧共通）
    ''' </summary>
    ''' <param name="sender">イベントハンドラ</param>
    ''' <param name="e">イベントソース</param>
    ''' <remarks></remarks>
    Private Sub spr_AutoSortingColumn(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.AutoSortingColumnEventArgs) _
                                            Handles sprParts.AutoSortingColumn, sprCSMD.AutoSortingColumn, sprREQS.AutoSortingColumn, sprDELIV.AutoSortingColumn,
                                                    sprHISTORY.AutoSortingColumn, sprAnnualRep.AutoSortingColumn, sprIHM.AutoSortingColumn

        Dim spr As FpSpread = CType(sender, FarPoint.Win.Spread.FpSpread)
        ' The header's indicator is read before anything is changed; the toggle below decides the
        ' new direction from it.
        Dim intNowSort As SortIndicator = spr.ActiveSheet.Columns(e.Column).SortIndicator
        Dim sort(1) As SortInfo
        Dim SortNo(1) As Short
        Dim autoSorted As AutoSortedColumnEventArgs

        'タブに対応したSPR名と比較
        Select Case spr.Name
            Case "sprParts"      '部品管理
                SortNo(0) = 1   '品目コード
                SortNo(1) = 2   '品名

            Case "sprCSMD"       '消耗部品管理
                SortNo(0) = 1   '品目コード
                SortNo(1) = 2   '品名

            Case "sprREQS"       '注文管理
                SortNo(0) = 1   '受払番号
                SortNo(1) = 2   '品目コード

            Case "sprDELIV"       '納品管理
                SortNo(0) = 1   '発注番号
                SortNo(1) = 2   '品目コード

            Case "sprIHM"       'IHM管理
                SortNo(0) = 1   '品目コード
                SortNo(1) = 2   '品名

            Case "sprHISTORY"       '履歴
                SortNo(0) = 0   '受払番号
                SortNo(1) = 1   '受払日付

            Case "sprAnnualRep"       '年報
                SortNo(0) = 0   '消費数量
                SortNo(1) = 1   '調整数量

            Case Else
                Exit Sub
        End Select

        With e
            If .Column = SortNo(0) Then
                ' Cancelling the built-in sort lets the two-key SortRows call below be the only
                ' sort applied.
                .Cancel = True

                Dim i As Integer
                ' Every other column that shows a sort indicator is cleared, so a single arrow
                ' remains, on the key column.
                For i = 0 To spr.Sheets(0).ColumnCount - 1

                    ' 他列がソートマークが表示されるべき列ならば、
                    ' カレントプログラムでソートを行わなかったものと判断し、
                    ' 戻す
                    If Not (i = SortNo(0)) Then
                        ' Sort する必要がある列と比較
                        If spr.Sheets(0).Columns(i).ShowSortIndicator = True Then
                            spr.Sheets(0).Columns(i).SortIndicator = SortIndicator.None
                        End If
                    End If
                Next

                ' None or Descending becomes Ascending, and Ascending becomes Descending; both
                ' keys always share one direction, e.g. a first click on sprParts column 1 sorts
                ' by column 1, then column 2, ascending.
                If intNowSort = SortIndicator.None Or intNowSort = SortIndicator.Descending Then
                    ' 昇順の場合
                    spr.ActiveSheet.Columns(e.Column).SortIndicator = SortIndicator.Ascending
                    sort(0) = New SortInfo(SortNo(0), True)
                    sort(1) = New SortInfo(SortNo(1), True)

                Else
                    ' 降順の場合
                    spr.ActiveSheet.Columns(e.Column).SortIndicator = SortIndicator.Descending
                    sort(0) = New SortInfo(SortNo(0), False)
                    sort(1) = New SortInfo(SortNo(1), False)
                End If

                ' 選択された列で Sort する
                spr.ActiveSheet.SortRows(0, spr.ActiveSheet.RowCount, sort)

                ' AutoSortedColumn イベントを発生させて、ソートマークの表示などの後処理も行う
                autoSorted = New AutoSortedColumnEventArgs(spr.ActiveSheet, SortNo(0), sort(0).Ascending, True)
                ' The event args carry SortNo(0) as the column, so the handler's compare with the
                ' focus column uses the key column, and the direction comes from sort(0).
                spr_AutoSortedColumn(sender, autoSorted)

            Else
                ' A click on any other sortable column isn't cancelled, so the grid's own sort
                ' runs for it; the key column's arrow is cleared so it doesn't show a stale
                ' direction.
                spr.Sheets(0).ColumnHeader.Columns(SortNo(0)).SortIndicator = SortIndicator.None
            End If
        End With
    End Sub

    ''' <summary>
    ''' ソート完了時の処理を行う（一覧共通）
    ''' </summary>
    ''' <param name="sender">イベントハンドラ</param>
    ''' <param name="e">イベントソース</param>
    ''' <remarks></remarks>
    Private Sub spr_AutoSortedColumn(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.AutoSortedColumnEventArgs) _
                                            Handles sprParts.AutoSortedColumn, sprCSMD.AutoSortedColumn, sprREQS.AutoSortedColumn, sprDELIV.AutoSortedColumn,
                                                    sprHISTORY.AutoSortedColumn, sprAnnualRep.AutoSortedColumn, sprIHM.AutoSortedColumn

        Dim spr As FpSpread = CType(sender, FarPoint.Win.Spread.FpSpread)
        ' This SortNo differs from the sorting handler's: (0) is the column checked for repeats,
        ' (1) a second column grayed with it, and (2) the column to focus after sorting, with -1
        ' meaning no move.
        Dim SortNo(2) As Short
        Dim sIniPrdCode As String

        'タブに対応したSPR名と比較
        Select Case spr.Name
            Case "sprParts"      '部品管理
                SortNo(0) = 1   '品目コード
                SortNo(1) = 3   '仕入先
                SortNo(2) = -1  'ｵｰﾄﾌｫｰｶｽ

            Case "sprCSMD"       '消耗部品管理
                SortNo(0) = 1   '品目コード
                SortNo(1) = 3   '仕入先
                SortNo(2) = 14  '注文数量

            Case "sprREQS"       '注文管理
                SortNo(0) = 1   '品目コード
                SortNo(1) = 3   '仕入先
                SortNo(2) = 16  '注文日付

            Case "sprDELIV"       '発注管理
                SortNo(0) = 1   '品目コード
                SortNo(1) = 3   '仕入先
                SortNo(2) = 15  '納品数量

            Case "sprIHM"       'IHM管理
                SortNo(0) = 1   '品目コード
                SortNo(1) = 3   '仕入先
                SortNo(2) = -1  'ｵｰﾄﾌｫｰｶｽ

            Case "sprHISTORY"       '履歴
                SortNo(0) = 0   '受払番号
                SortNo(1) = 2   '品名
                SortNo(2) = -1  'ｵｰﾄﾌｫｰｶｽ

            Case "sprAnnualRep"       '年報
                SortNo(0) = 0   '消費数量
                SortNo(1) = 2   '品名
                SortNo(2) = -1  'ｵｰﾄﾌｫｰｶｽ

            Case Else
                Exit Sub
        End Select

        ' sIniPrdCode holds the key of the current run of equal values, so only rows that repeat
        ' the value above them are grayed.
        sIniPrdCode = ""
        With spr
            '画面をちらつかせない
            spr.SuspendLayout()
            ' ソート後再描画
            Dim i As Integer                                'ループカウンタ
            For i = 0 To spr.Sheets(0).RowCount - 1
                ' With Option Strict Off, the cell's Object value is compared with the string by
                ' late binding; for keys A, A, B, row 0 stays normal, row 1 turns gray and row 2
                ' normal, so the result is only meaningful after sorting by that column.
                If sIniPrdCode = spr.Sheets(0).Cells(i, SortNo(0)).Value Then
                    'SPREAD 文字色変更
                    spr.Sheets(0).Cells(i, SortNo(0)).ForeColor = Color.Gray
                    spr.Sheets(0).Cells(i, SortNo(1)).ForeColor = Color.Gray
                Else
                    'SPREAD 文字色変更
                    spr.Sheets(0).Cells(i, SortNo(0)).ForeColor = SystemColors.ControlText
                    spr.Sheets(0).Cells(i, SortNo(1)).ForeColor = SystemColors.ControlText
                    sIniPrdCode = spr.Sheets(0).Cells(i, SortNo(0)).Value
                End If
            Next i

            '一覧がセルモードの場合はフォーカス列を移動する
            If spr.EditModePermanent AndAlso SortNo(2) <> -1 Then
                If e.Column <> SortNo(2) Then spr.Sheets(0).ActiveColumnIndex = SortNo(2)
            End If
            '画面をちらつかせないの解除
            spr.ResumeLayout(True)
        End With

    End Sub

    ''' <summary>
    ''' ユーザーの列幅設定を保存する
    ''' </summary>
    ''' <param name="p_TabName">I:TAB NAMAE</param>
    ''' <remarks></remarks>
    Private Sub saveSprClmSize(ByVal p_TabName As String)
        ' Widths are joined with a trailing comma and saved under key SPRSIZE in a section per
        ' tab, e.g. widths 40, 120 and 80 become "40,120,80,".
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim strSections As String = ""
        Dim sprTarget As FarPoint.Win.Spread.FpSpread = Nothing
        Dim strSize As String = ""
        Dim strKey As String
        Dim strPath As String
        Dim i As Short
        Dim j As Short

        ' p_TabName is matched against the S_Tab values; Timer1 compares tabMain.SelectedTab.Name
        ' with the same values.
        Select Case p_TabName
            Case S_Tab.Parts    '部品
                sprTarget = sprParts
                strSections = "PARTS"
            Case S_Tab.CSMD    '消耗部品
                sprTarget = sprCSMD
                strSections = "CSMD"
            Case S_Tab.REQS   '注文品
                sprTarget = sprREQS
                strSections = "REQS"
            Case S_Tab.DELIV  '納品
                sprTarget = sprDELIV
                strSections = "DELIV"
            Case S_Tab.History  '履歴
                sprTarget = sprHISTORY
                strSections = "HIST"
            Case S_Tab.IHM  'IHM
                sprTarget = sprIHM
                strSections = "IHM"
            Case S_Tab.ARPT  '年報
                sprTarget = sprAnnualRep
                strSections = "ANNUAL"
            Case S_Tab.Master    'マスタ
                'SPR初期化
                strSize = ""
                ' The master tab holds two grids, so each grid is saved under its own section,
                ' EQUIP or STORE, and the method returns early, skipping the shared save below.
                For i = 0 To CType(sprMasterEquip.Sheets(0).ColumnCount - 1, Short)
                    strSize = strSize & CType(sprMasterEquip.Sheets(0).Columns(i).Width(), String) & ","
                Next i
                strKey = "SPRSIZE"
                strPath = "EQUIP"
                SetINIValue(strKey, strPath, strSize, "")

                'SPR初期化
                strSize = ""
                For j = 0 To CType(sprMasterStore.Sheets(0).ColumnCount - 1, Short)
                    strSize = strSize & CType(sprMasterStore.Sheets(0).Columns(j).Width(), String) & ","
                Next j
                strKey = "SPRSIZE"
                strPath = "STORE"
                SetINIValue(strKey, strPath, strSize, "")

                log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
                Exit Sub

            ' An unknown tab name is logged and nothing is written.
            Case Else
                log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
                Exit Sub
        End Select

        'SPR初期化
        strSize = ""
        ' Every path that reaches here has set sprTarget and strSections in the Select above.
        For i = 0 To CType(sprTarget.Sheets(0).ColumnCount - 1, Short)
            strSize = strSize & CType(sprTarget.Sheets(0).Columns(i).Width(), String) & ","
        Next i
        strKey = "SPRSIZE"
        strPath = ""
        SetINIValue(strKey, strSections, strSize, strPath)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' ボタンの点滅処理を行う
    ''' </summary>
    ''' <param name="sender">イベントハンドラ</param>
    ''' <param name="e">イベントソース</param>
    ''' <remarks></remarks>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        '処理モード( 1:メニュー移動後1行入力 2:1行目に移動 3:1行目に移動後1行入力 4:修正へ移動)
        Select Case glbBrinkMode
            ' On each tick the mode and the current tab choose the button to blink; if the tab has
            ' no button for the mode, prv_BlinkObj keeps whatever it held before.
            Case 1 'メニュー移動後、1行動入力
                Select Case tabMain.SelectedTab.Name
                    Case S_Tab.Parts
                        prv_BlinkObj = btnPartsMenu
                    Case S_Tab.CSMD
                        prv_BlinkObj = btnCSMDMenu
                    Case S_Tab.REQS
                        prv_BlinkObj = btnREQSMenu
                    Case S_Tab.DELIV
                        prv_BlinkObj = btnDELIVMenu
                End Select

            Case 2 '1行目に移動
                Select Case tabMain.SelectedTab.Name
                    Case S_Tab.CSMD
                        prv_BlinkObj = btnCSMDSelParts
                    Case S_Tab.REQS
                        prv_BlinkObj = btnREQSSelREQD
                    Case S_Tab.DELIV
                        prv_BlinkObj = btnDELIVSelParts
                End Select

            Case 3 '1行目に移動後、1行動入力
                Select Case tabMain.SelectedTab.Name
                    Case S_Tab.CSMD
                        prv_BlinkObj = btnCSMDInputQty
                    Case S_Tab.REQS
                        prv_BlinkObj = btnREQSInputOrder
                    Case S_Tab.DELIV
                        prv_BlinkObj = btnDELIVInputQty
                End Select

            Case 4 '修正へ移動
                Select Case tabMain.SelectedTab.Name
                    Case S_Tab.Parts
                        prv_BlinkObj = btnPartsModify
                    Case S_Tab.Master
                        prv_BlinkObj = btnMasterModify
                End Select

            Case Else
                Exit Sub
        End Select

        ' When no button applies, the mode is reset and the timer is stopped, ending the blink.
        If prv_BlinkObj Is Nothing Then
            glbBrinkMode = 0
            Timer1.Enabled = False
            Exit Sub
        End If

        '色変更
        If CType(prv_BlinkObj.BackColor, Color) = Color.FromKnownColor(KnownColor.Control) Then
            ' The color toggles between Control and LightYellow on every tick, so one full blink
            ' takes two ticks.
            prv_BlinkObj.BackColor = System.Drawing.Color.LightYellow
        Else
            prv_BlinkObj.BackColor = Color.FromKnownColor(KnownColor.Control)
            prv_BlinkObj.UseVisualStyleBackcolor = True
        End If

        ' glbTimerCnt counts down once per tick; e.g. a count of 6 shows yellow on ticks 1, 3 and
        ' 5, and the blink ends on tick 6.
        glbTimerCnt -= 1
        If glbTimerCnt <= 0 Then
            Select Case glbBrinkMode
                ' Modes 2 and 3 leave the button text red after blinking, as a lasting cue, while
                ' other modes restore ControlText.
                Case 2, 3
                    prv_BlinkObj.ForeColor = Color.Red
                Case Else
                    prv_BlinkObj.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
            End Select

            Timer1.Enabled = False

            '色を戻す
            prv_BlinkObj.BackColor = Color.FromKnownColor(KnownColor.Control)
            prv_BlinkObj.UseVisualStyleBackcolor = True
            glbBrinkMode = 0
            ' The mode and the button field are both cleared, so the next tick does nothing until
            ' a new mode is set.
            prv_BlinkObj = Nothing
        End If
    End Sub

    ''' <summary>
    ''' PMSCからPMSﾌｧｲﾙの取込を行う
    ''' </summary>
    ''' <param name="sender">イベントハンドラ</param>
    ''' <param name="e">イベントソース</param>
    ''' <remarks></remarks>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        ' Mode is held as a string and converted with CDbl, so a non-numeric value throws; while
        ' Mode is nonzero, ticks return here without checking for the file.
        If CDbl(glbPmsToSpics.Mode) <> 0 Then Exit Sub

        ' The timer is stopped while this tick runs, so message boxes and DoEvents can't start
        ' another tick; it is started again at the end on every path past this point.
        Timer2.Enabled = False

        '処理モードの設定がある場合
        If System.IO.File.Exists(glbINIPATH & "\pms2spics.ini") Then

            ' The form is maximized and brought to the front before any message is shown.
            Me.WindowState = FormWindowState.Maximized
            Call SetForegroundWindow(Me.Handle)
            Me.Activate()
            Application.DoEvents()

            'pms2spics.iniファイルより処理モード、パスワード、各設定を読み込む
            readPmsToSpicsIni(False, glbINIPATH & "\pms2spics.ini")

            'パスワードチェック
            '読込パスワードがログインパスワードと異なる場合 →処理モードをOFFにする
            '         〃          パスワードと同じ場合 →
            'によって処理を切り分けること。
            If glbPmsToSpics.password <> glbAppInfo.PASS Then
                '他のログインユーザ－によりSPICSは起動中です。
                glbMSG = setIfLangText("SPICS is already running by other login user." & vbCrLf & "So, please finish SPICS or wait until finish SPICS.",
                                       "他のログインユーザ－によりSPICSは起動中です。" & vbCrLf & "SPICSを終了するか他のユーザがSPICSを終了するまでお待ちください。")
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, CType(-1, MessageBoxDefaultButton))
                'ファイルを削除する
                System.IO.File.Delete(glbINIPATH & "\pms2spics.ini")

                'SPICSを監視処理を止める
                glbPmsToSpics.Mode = CStr(0)

                '動作おかしいが一応PMSCを制御
                Dim myprocess() As Process
                Dim wHWD As Integer
                ' Only the first process named PMSC is used, and its window is found by its main
                ' window title; a minimized window is restored before being brought forward.
                myprocess = Process.GetProcessesByName("PMSC")
                If myprocess.Length > 0 Then
                    wHWD = FindWindow(Nothing, myprocess(0).MainWindowTitle)
                    If wHWD > 0 Then
                        If IsIconic(CType(wHWD, IntPtr)) Then
                            ShowWindowAsync(CType(wHWD, IntPtr), CType(SW_RESTORE, IntPtr))
                        End If
                        SetForegroundWindow(CType(wHWD, IntPtr))
                    End If
                End If
                glbPMSCheck = False

            '画面が一覧以外の場合（ﾁｪｯｸがついているPMSファイルを選択中に起動した場合）
            ElseIf tabMain.SelectedIndex <> 0 Then
                '画面メニュー
                If glbPMSCheck = False Then
                    'SPICSは既に起動中です。
                    '[OK]ボタンを押すと自動で切り替わります。
                    glbMSG = setIfLangText("SPICS is already running." & vbCrLf & "If you select [OK], screen is changed automatically.",
                                           "SPICSは既に起動中です。" & vbCrLf & "[OK]ボタンを押すと自動で切り替わります。")
                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                    gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, CType(-1, MessageBoxDefaultButton))
                    'メニュー画面に移動します。

                    glbPmsToSpics.Mode = CStr(0)
                    tabMain.SelectedTab = tabMenu
                    glbPMSCheck = True
                End If
            Else
                '一覧画面の場合

                readPmsToSpicsIni(True, glbINIPATH & "\pms2spics.ini")

                'SPICS起動時は、パラメータで受け取った［部署区分］に応じたでフィルタリング処理を行って起動。
                If CDbl(glbPmsToSpics.department) = 0 Then
                    optDeptENG.Checked = False
                    optDeptDECK.Checked = True
                Else
                    optDeptENG.Checked = True
                    optDeptDECK.Checked = False
                End If

                'ＰＭＳの日付表示形式（y/m/d）をＳＰＩＣＳの日付表示形式（YYYY/MM/dd）に変換
                Call changePMSToSpicsDateFmt()

                '処理モードの設定がある場合
                Select Case glbPmsToSpics.Mode
                    ' Mode 1 opens the consumables tab and Mode 2 the order tab; any other value
                    ' leaves the current tab selected.
                    Case 1
                        tabMain.SelectedTab = tabCSMD
                    Case 2
                        tabMain.SelectedTab = tabREQS
                End Select

            End If
        Else
            '処理モードの設定がない場合
            glbPMSCheck = False
        End If

        Timer2.Enabled = True
    End Sub

    ''' <summary>
    ''' IMP_AUTO=1の場合、取込ファイルがあればPOPを呼び出す
    ''' </summary>
    ''' <param name="sender">イベントハンドラ</param>
    ''' <param name="e">イベントソース</param>
    ''' <remarks></remarks>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Dim strSections As String = "IMP"
        Dim strKey As String = "AUTO"
        Dim strDefault As String = ""
        Dim strReturnValue As String
        Dim strPath As String

        ' Auto import runs only when setting AUTO in section IMP is exactly "1"; the folder to
        ' watch comes from AUTOIMP in section PATH.
        strReturnValue = GetINIValue(strSections, strKey, strDefault)
        If strReturnValue = "1" Then
            strSections = "PATH"
            strKey = "AUTOIMP"
            strDefault = ""
            strPath = GetINIValue(strSections, strKey, strDefault)
            'ディレクトリがあればプレビューダイアログの表示
            If System.IO.Directory.Exists(strPath) Then
                If System.IO.Directory.GetFiles(strPath, "*.cmx").Length > 0 Then
                    ' 自動インポート(m_AutoIMP)：受信ファイルを展開してから開く（ファイル選択なし）
                    If dlgImport_DALTETEC.Visible = False Then m_AutoIMP = unpackImpFile(System.IO.Directory.GetFiles(strPath, "*.cmx")(0))
                    dlgImport_DALTETEC.Show()
                End If
            End If
        End If
    End Sub

End Class
