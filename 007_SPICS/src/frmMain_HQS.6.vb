Imports System.IO
Imports FarPoint.Win.Spread

''' <summary>
''' 本社メイン画面：起動・終了、タブ切替、メニューの各ボタン、船舶の選択、発注（要求）情報の入力。
''' The start (New, Load), the end (FormClosing), the tab switch and the menu buttons of the head
''' office window, the ship list (a selected row switches SHIP_ID and the ship connection) and the
''' requisition header fields of the order tab, each saved to ORDER_List through updateORDERListInfo.
''' </summary>
Partial Public Class frmMain_HQS
    Inherits System.Windows.Forms.Form

    Public Sub New()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' Load clears glbSkipEvnt after the menu tab is built, so setting controls here raises no
        ' list reloads or INI writes.
        glbSkipEvnt = True
        ' The name starts empty until Load sets it to the menu tab. tabMain_Selected compares
        ' against it to ignore re-selecting the open tab.
        cmnOldTabName = ""

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.Text = glbAppInfo.TITLE_L

        ' コンボボックスの列幅（setDELIVREQSComboData, setPoComboData が設定する）
        ReDim REQSNoCombohaba(1)
        ' REQSNoCombohaba gets indexes 0 to 1 and poCombohaba gets 0 to 2. cmbREQSCodeNo_DrawItem
        ' draws with poCombohaba and a column count of 3.
        ReDim poCombohaba(2)

        ' The tab and menu captions are replaced only when LANG is 1; otherwise the designer texts
        ' stay.
        If glbAppInfo.LANG = 1 Then
            'メインメニュー
            Me.tabMain.TabPages.Item(S_Tab.Menu).Text = "メニュー"
            Me.tabMain.TabPages.Item(S_Tab.ORDR).Text = "発注管理"
            Me.tabMain.TabPages.Item(S_Tab.DELIV).Text = "受領管理"
            Me.tabMain.TabPages.Item(S_Tab.Parts).Text = "部品マスター"
            Me.tabMain.TabPages.Item(S_Tab.History).Text = "履歴情報"
            Me.tabMain.TabPages.Item(S_Tab.ARPT).Text = "年次報告書一覧表"
            Me.tabMain.TabPages.Item(S_Tab.Master).Text = "マスター管理"
            Me.tabMain.TabPages.Item(S_Tab.IHM).Text = "IHM"
            setJpLangMenuTabHQS()
        End If
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    Private Sub frmMain_HQS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' 操作中マウスポインタの変更
        Me.Cursor = Cursors.WaitCursor
        ' Load sets the flag again itself, so that the radio buttons checked below raise no
        ' handler work.
        glbSkipEvnt = True

        ' The department is read from the INI at every start, so the choice saved by
        ' optDept_CheckedChanged comes back next time.
        glbAppInfo.INIT_DEPT = NULLToZERO(GetINIValue("SYSTEM", "INIT_DEPT", ""))
        ' 0 selects Deck; any other value selects Engine.
        If glbAppInfo.INIT_DEPT = 0 Then
            ' Checking a button raises CheckedChanged, but with glbSkipEvnt set,
            ' optDept_CheckedChanged neither rewrites the INI nor reloads the lists.
            Me.optDeptDECK.Checked = True
        Else
            Me.optDeptENG.Checked = True
        End If
        ' The ship list is not built by this radio button's handler, which is suppressed;
        ' setMenuTabHQS builds it below.
        Me.rbtnSHIPdisp1.Checked = True
        Me.optPartsAll.Checked = True
        Me.optHISTORYReqs.Checked = True
        Me.optIHMPartⅠ_1.Checked = True
        Me.optREQSRoutine.Checked = True

        '●米国対応
        If GetINIValue("CONTROL", "PARTSTYPE", "") = "1" Then
            ' Only PARTSTYPE "1" switches the parts codes to the text field with an item length of
            ' 6; any other value keeps the default settings.
            glbPartsCodeType = 1
            cnstItemLen = 6
            glbPartsCodeFormat = ""
            glbPartsCodeFieldName = "Parts_Code_Txt"
        End If

        ' Unless OPTION_FLAG15 is "1", both auto flags are forced off.
        If getOptionValue("OPTION_FLAG15") = "1" Then
            ' An IMPORT_TYPE or EXPORT_TYPE other than "0" or "1" leaves the existing flag
            ' unchanged.
            Select Case GetINIValue("CONTROL", "IMPORT_TYPE", "")
                Case "0" : glbAutoImpFlg = False
                Case "1" : glbAutoImpFlg = True
            End Select
            Select Case GetINIValue("CONTROL", "EXPORT_TYPE", "")
                Case "0" : glbAutoExpFlg = False
                Case "1" : glbAutoExpFlg = True
            End Select
        Else
            glbAutoImpFlg = False
            glbAutoExpFlg = False
        End If

        '一時登録用
        glbTempEquipCode = GetINIValue("TEMPORARY", "EQUIPCODE", "")
        glbTempPartsCode = GetINIValue("TEMPORARY", "PARTSCODE", "")

        'フィルタ解除
        glbFilter.Enable = False
        ' The filter starts off and empty, with IHMStatus -1.
        glbFilter.StrWhere = ""
        glbFilter.IHMStatus = -1

        ' The first tab raises no Selected event, so the menu tab is built here.
        Call setMenuTabHQS()
        ' Recording the menu tab makes a later click on it return early in tabMain_Selected, and
        ' lets endHQS save the right widths if the program ends on this tab.
        cmnOldTabName = S_Tab.Menu

        'イベント発生
        glbSkipEvnt = False

        ' The start is logged only after setup has finished and events are enabled again.
        WriteTraceLog("Start HQS : USER=" & System.Environment.UserName, Nothing)

        ' マウスポインタ通常
        Me.Cursor = Cursors.Default

        ' 未発注部品の通知（OPTION の日数が 0 以下なら何もしない）
        Call CheckUndeliveredOrders()

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    Private Sub frmMain_HQS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'Xボタン・終了ボタンによる終了
        If e.CloseReason = CloseReason.UserClosing Then
            ' Only closing by the user (the X button or btnEnd) asks for confirmation. Other close
            ' reasons, including the ApplicationExitCall that follows, close without asking and
            ' without endHQS.
            Beep()
            glbMSG = setIfLangText("Are you sure to end the system?",
                                   "システムを終了してもよろしいですか？")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            If gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OKCancel,
                                    MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
                log.WarnFormat("[UI] Click OK")
                ' endHQS runs before Exit, while cmnOldTabName still names the open tab, so the
                ' widths of that tab are saved.
                Call endHQS()
                ' Application.Exit raises FormClosing again with ApplicationExitCall, which skips
                ' this block.
                System.Windows.Forms.Application.Exit()
            Else
                log.WarnFormat("[UI] Click Cancel")
                ' Cancelling keeps the form and every tab as they were.
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>終了処理：列幅の保存とトレースログ</summary>
    Private Sub endHQS()
        Me.Cursor = Cursors.WaitCursor
        'スプレッドの列幅を保存する
        saveSprClmSize(cmnOldTabName)
        Me.Cursor = Cursors.Default
        ' The end is logged with the Windows user name, matching the start entry.
        WriteTraceLog("End HQS : USER=" & System.Environment.UserName, Nothing)
    End Sub

    '======================================================================================================
    'システム終了ボタン
    '======================================================================================================
    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        ' Goes through FormClosing with UserClosing, so the same confirmation as the X button.
        Me.Close()
    End Sub

#Region "タブ"
    ''' <summary>
    ''' Setting NONE on a user click means a tab change by hand is not handled as one started from a
    ''' workflow button. showORDERPage sets CHECK_ACCSESS before it switches tabs in code.
    ''' </summary>
    Private Sub tabMain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabMain.Click
        'タブの移動をタブを押したときに限定させる
        glbCallFromWorkFlow = UiCntrl.RelUICall.NONE
    End Sub

    Private Sub tabMain_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles tabMain.Selected
        ' A Selected event that carries no page is ignored.
        If e.TabPage Is Nothing Then Return
        'TAb変更無し時、何もしない
        If e.TabPage.Name = cmnOldTabName Then Return

        Me.Cursor = Cursors.WaitCursor
        ' The flag blocks handlers while the set routines fill controls, so that no save or reload
        ' runs from them. It is cleared again at the end.
        glbSkipEvnt = True

        'フィルタリング解除
        If glbFilter.Critical = False Then
            ' A Critical filter survives tab changes; any other filter is dropped.
            glbFilter.Enable = False
            glbFilter.StrWhere = ""
        End If

        'スプレッドの列幅を保存する
        saveSprClmSize(cmnOldTabName)

        '次のタブのセットアップ
        Select Case e.TabPage.Name
            Case S_Tab.Menu
                Call setMenuTabHQS()

            Case S_Tab.ORDR
                ' The order tab reopens the requisition in glbORDERListId, which is 0 after a ship
                ' or department change.
                Call setOrderTab(glbORDERListId)

            Case S_Tab.DELIV
                Call setDELIVTabHQS()

            Case S_Tab.Parts
                Call setPartsTab()

            Case S_Tab.History
                Call setHistoryTab()

            Case S_Tab.ARPT
                Call setAnnualRepTab()

            Case S_Tab.Master
                ' The master tab always opens on its first page.
                tabMasterList.SelectedIndex = 0
                Call setMasterTab()

            Case S_Tab.IHM
                Call setIHMTab()
        End Select

        ' The old name is replaced only after that tab's widths have been saved and the new tab
        ' has been built.
        cmnOldTabName = e.TabPage.Name

        glbSkipEvnt = False
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>査定・見積・注文のページ切替：選んだページの部品リストを作り直す</summary>
    Private Sub tabORDER_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles tabORDER.Selected
        ' This returns while showORDERPage changes the page in code; showORDERPage then rebuilds
        ' the parts itself, or through the tab switch.
        If glbSkipEvnt = True Then Return
        ' The widths of the page being left are saved before the parts list is rebuilt.
        saveSprClmSize(S_Tab.ORDR)
        Call setORDERParts()
    End Sub

    ''' <summary>メニュータブ：船舶一覧と入出力履歴</summary>
    Private Sub setMenuTabHQS()
        ' The ship list comes first so that the history is shown for the ship now selected.
        Call setShipList()
        Call setImpExpHistory()
    End Sub

    ''' <summary>受領タブ（本社）：要求番号の一覧を作り、選ばれた受領リストのヘッダーと部品を表示する</summary>
    Private Sub setDELIVTabHQS()
        lblDELIVSHIP.Text = makeShipTitle(1)
        dtpDELIVDate.CustomFormat = glbAppOpt.strDATE_FMT
        dtptDELIVDate.Mask = glbAppOpt.strDATE_MSK
        Call setDELIVREQSComboData()
        ' The receipt list shown is the one selected in the combo, or 0 when none is selected.
        glbDELIVListId = CLng(NULLToZERO(cmbDELIVREQSNo.SelectedValue))
        Call setDELIVList(1)
        Call SetDELIVPartsList(2)
        Call setDELIVInputFrowMode(0)
        Call setColumnWidth(DispNo.DELIV, 1, False)
    End Sub
#End Region

#Region "メニュータブ：船舶"
    ''' <summary>
    ''' 船舶一覧で行が替わったら、その船に切り替える（SHIP_ID, SHIP_CODE, 船DB, INI の SHIPNO）
    ''' </summary>
    Private Sub sprSHIP_LeaveCell(ByVal sender As Object, ByVal e As LeaveCellEventArgs) Handles sprSHIP.LeaveCell
        If glbSkipEvnt = True Then Return
        ' Moves outside the sheet and moves between cells of the same row are ignored, so the ship
        ' changes only when the row changes.
        If e.NewRow < 0 Or e.NewRow >= sprSHIP.Sheets(0).RowCount Or e.NewRow = e.Row Then Return
        Call changeShip(e.NewRow)
    End Sub

    ''' <summary>
    ''' 不足マーク（4列）は不足部品リスト、受信通知（5列）は要求データのインポートへ
    ''' </summary>
    Private Sub sprSHIP_CellClick(ByVal sender As Object, ByVal e As CellClickEventArgs) Handles sprSHIP.CellClick
        If e.ColumnHeader OrElse e.Row < 0 OrElse e.Row >= sprSHIP.Sheets(0).RowCount Then Return
        Dim strMark As String = lblCMark.Text
        ' A shortage mark in column 4 switches to this ship and opens the parts tab with the
        ' shortage option. The option is set with events skipped, so only the tab switch builds
        ' the list.
        If e.Column = 4 AndAlso DECODE_Str(sprSHIP.Sheets(0).GetValue(e.Row, e.Column)) = strMark Then
            Call changeShip(e.Row)
            glbSkipEvnt = True
            optPartsST.Checked = True
            glbSkipEvnt = False
            Me.tabMain.SelectedTab = Me.tabParts
        ElseIf e.Column = 5 AndAlso DECODE_Str(sprSHIP.Sheets(0).GetValue(e.Row, e.Column)) = strMark Then
            Call changeShip(e.Row)
            ' Calling the import handler with btnImportREQS as sender opens the dialog with
            ' requisitions ticked.
            Call btnImportREQS_Click(btnImportREQS, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>選んだ行の船に切り替える</summary>
    Friend Sub changeShip(ByVal p_Row As Integer)
        ' Column 8 holds the ship ID. An empty cell (0) or the ship already open returns at once,
        ' so the open lists are not reset.
        Dim lngID As Long = CLng(NULLToZERO(sprSHIP.Sheets(0).GetValue(p_Row, 8)))
        If lngID = 0 OrElse lngID = glbAppInfo.SHIP_ID Then Return

        glbAppInfo.SHIP_ID = lngID
        glbAppInfo.SHIP_CODE = DECODE_Str(sprSHIP.Sheets(0).GetValue(p_Row, 2))
        ' Only the first "xxx" in glbDEF_DB is replaced by the ship code; for example, code AB1
        ' turns that "xxx" into "AB1".
        glbAppInfo.SHIP_DB = glbAppInfo.DB_PATH & Replace(glbDEF_DB, "xxx", glbAppInfo.SHIP_CODE, 1, 1)
        ' Only DB_TYPE 0 builds a new connection string here. For any other type, glbCNN_SHPDB
        ' keeps its value.
        If glbAppInfo.DB_TYPE = 0 Then
            glbCNN_SHPDB = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & glbAppInfo.SHIP_DB & ";Jet OLEDB:Database Password=<DB_PASSWORD>;"
        End If
        ' 次回起動時もこの船で開く
        SetINIValue("SYSTEM", "SHIPNO", lngID.ToString, "")
        ' Both list IDs are reset so that the order and receipt tabs do not open a list of the
        ' previous ship.
        glbORDERListId = 0
        glbDELIVListId = 0
        ' The active row is set here for the CellClick path, where changeShip runs without the row
        ' having moved.
        sprSHIP.Sheets(0).ActiveRowIndex = p_Row
        Call setImpExpHistory()
    End Sub

    Private Sub rbtnSHIPdisp_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnSHIPdisp1.CheckedChanged, rbtnSHIPdisp2.CheckedChanged
        ' Both buttons raise CheckedChanged; only the one now checked reloads the list.
        If glbSkipEvnt = True OrElse CType(sender, RadioButton).Checked = False Then Return
        Call setShipList()
    End Sub

    Private Sub btnShipAppend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShipAppend.Click
        ' Mode 1 opens frmShipEdit to add a ship, and mode 2 to modify one. The list is reloaded
        ' only on OK.
        glbShipOpenMode = 1
        If frmShipEdit.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then Call setShipList()
    End Sub

    Private Sub btnShipModify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShipModify.Click
        ' With no ships there is nothing to modify.
        If sprSHIP.Sheets(0).RowCount = 0 Then Return
        glbShipOpenMode = 2
        If frmShipEdit.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then Call setShipList()
    End Sub

    Private Sub btnShipDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShipDelete.Click
        If sprSHIP.Sheets(0).RowCount = 0 Then Return
        If frmShipDelete.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then Call setShipList()
    End Sub

    Private Sub optDept_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDeptDECK.CheckedChanged, optDeptENG.CheckedChanged
        Dim oObj As RadioButton = CType(sender, RadioButton)
        ' Both buttons raise CheckedChanged; only the newly checked one continues.
        If glbSkipEvnt = True Or oObj.Checked = False Then Return

        ' Deck stores 0 and Engine stores 1, the same rule Load uses when it reads the INI back.
        glbAppInfo.INIT_DEPT = IIf(oObj.Equals(optDeptDECK), 0, 1)
        SetINIValue("SYSTEM", "INIT_DEPT", glbAppInfo.INIT_DEPT.ToString, "")
        glbORDERListId = 0
        glbDELIVListId = 0

        ' Changing the department refreshes the shortage marks and the history without rebuilding
        ' the ship rows.
        Call setShipList_ShortagePartsAlive()
        Call setImpExpHistory()
    End Sub

    Private Sub sprIMPEXPH_LeaveCell(ByVal sender As Object, ByVal e As LeaveCellEventArgs) Handles sprIMPEXPH.LeaveCell
        '行が有効な時のみ更新
        If (e.NewRow < 0 Or e.NewRow >= sprIMPEXPH.Sheets(0).RowCount) = False Then
            ' The label is 1-based, so index 2 of 7 shows "3 / 7". Refresh repaints it straight
            ' away.
            lblIEHReccnt.Text = (e.NewRow + 1).ToString & " / " & sprIMPEXPH.Sheets(0).RowCount.ToString
            lblIEHReccnt.Refresh()
        End If
    End Sub

    Private Sub btnMenuPRT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenuPrv.Click, btnMenuPRT.Click
        Dim viewer As dlgReportViewer = New dlgReportViewer()
        viewer.p_targetReport = New arImpExpHistory()
        ' Only the preview button opens the report in preview mode.
        viewer.p_preview = sender.Equals(Me.btnMenuPrv)
        viewer.ShowDialog(Me)
        viewer.Dispose()
    End Sub
#End Region

#Region "メニュータブ：業務ボタン"
    ''' <summary>要求データ・受領データ・年次報告書の取込（本船からの書出ファイル）</summary>
    Private Sub btnImportREQS_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImportREQS.Click, btnImportDELIV.Click, btnImportARPT.Click
        '取込可？
        If glbAutoImpFlg = True AndAlso
           (chkServerInfo(glbAutoImpFlg, 0) = False OrElse checkImportData() = False) Then Return
        '取込別の初期選択（年次報告はマスタデータと共に取り込む）
        dlgImport_HQS.chkREQS.Checked = sender Is btnImportREQS
        ' When auto import is off, the server and data checks are skipped and the dialog always
        ' opens. The sender decides the ticks: the annual report button ticks only master data,
        ' while chkCSMD and chkIHMData keep their last state.
        dlgImport_HQS.chkDELIV.Checked = sender Is btnImportDELIV
        dlgImport_HQS.chkMaster.Checked = sender Is btnImportARPT
        dlgImport_HQS.ShowDialog(Me)
        ' The ship marks and the history are refreshed whatever the dialog returned.
        Call setShipList_ShortagePartsAlive()
        Call setImpExpHistory()
    End Sub

    ''' <summary>本船へのデータ書出</summary>
    Private Sub btnExportREQS_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExportREQS.Click
        '書出可？
        If chkServerInfo(glbAutoExpFlg, 1) = False Then Return
        '査定済みの発注データとマスターを本船向けの書出ファイルにする
        If ExportFunctionHQS(Me) Then Call setImpExpHistory()
    End Sub

    Private Sub btnInpuAssessQty_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnInpuAssessQty.Click
        ' Pages 0, 1 and 2 of tabORDER are assess, quotation and order.
        Call showORDERPage(0)
    End Sub

    Private Sub btnRqstQuot_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRqstQuot.Click
        Call showORDERPage(1)
    End Sub

    Private Sub btnMakeOrderSheet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMakeOrderSheet.Click
        Call showORDERPage(2)
    End Sub

    ''' <summary>発注管理タブの査定(0)・見積(1)・注文(2)ページを開く</summary>
    Private Sub showORDERPage(ByVal p_Page As Integer)
        ' CHECK_ACCSESS marks the switch as coming from a workflow button rather than from a click
        ' on the tab.
        glbCallFromWorkFlow = UiCntrl.RelUICall.CHECK_ACCSESS
        ' Events are skipped so that tabORDER_Selected does not rebuild the parts list for the
        ' page change.
        glbSkipEvnt = True
        tabORDER.SelectedIndex = p_Page
        glbSkipEvnt = False
        ' If the order tab is already open, selecting it raises no tab change, so the parts list
        ' is rebuilt here. Otherwise, tabMain_Selected runs setOrderTab.
        If tabMain.SelectedTab Is tabORDR Then
            Call setORDERParts()
        Else
            tabMain.SelectedTab = tabORDR
        End If
    End Sub

    Private Sub btnReviewDELIV_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReviewDELIV.Click
        ' NONE is set before each switch, so these buttons count as plain tab changes.
        glbCallFromWorkFlow = UiCntrl.RelUICall.NONE
        tabMain.SelectedTab = tabDELIV
    End Sub

    Private Sub btnReviewARPT_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReviewARPT.Click
        glbCallFromWorkFlow = UiCntrl.RelUICall.NONE
        tabMain.SelectedTab = tabARPT
    End Sub

    Private Sub btnReviewParts_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReviewParts.Click
        glbCallFromWorkFlow = UiCntrl.RelUICall.NONE
        tabMain.SelectedTab = tabParts
    End Sub

    Private Sub btnReviewHistory_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReviewHistory.Click
        glbCallFromWorkFlow = UiCntrl.RelUICall.NONE
        tabMain.SelectedTab = tabHistory
    End Sub

    Private Sub btnUpdateMaster_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUpdateMaster.Click
        glbCallFromWorkFlow = UiCntrl.RelUICall.NONE
        tabMain.SelectedTab = tabMaster
    End Sub

    Private Sub btnPASSWD_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPASSWD.Click
        ' Password and option settings open as modal dialogs owned by this form.
        dlgPassword.ShowDialog(Me)
    End Sub

    Private Sub btnCTRL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCTRL.Click
        dlgOption.ShowDialog(Me)
    End Sub

    Private Sub btnUpload_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUpload.Click
        dlgFtpSend.ShowDialog(Me)
    End Sub

    ''' <summary>選んでいる船のマスターデータを CSV に出力</summary>
    Private Sub btnCSVOut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCSVOut.Click
        Dim prv_Ret As Short = 0
        Try
            ' 0 means done and 2 means failed. An exception is also treated as 2, and any other
            ' result shows no message.
            prv_Ret = mdlExcelFunction.CSVDataTransfer_Master()
        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            prv_Ret = 2
        End Try
        If prv_Ret = 0 Then
            glbMSG = setIfLangText("Data export has been completed.", "エクスポートは正常に終了しました。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
        ElseIf prv_Ret = 2 Then
            glbMSG = setIfLangText("Data export was abnormal.", "エクスポートは失敗しました。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
        End If
    End Sub

    Private Sub btnBackupRestore_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBackupRestore.Click
        Dim objBackup As New BackupLib.clsBackupLib()
        ' The library gets the application, INI and database paths, the company and the current
        ' ship code before RunBackup.
        objBackup.pSysType = "2"
        objBackup.pLANG = glbAppInfo.LANG
        objBackup.pAppPath = Application.StartupPath
        objBackup.pApptitle = glbAppInfo.TITLE
        objBackup.pINIPath = glbINIPATH
        objBackup.pDBPath = glbAppInfo.DB_PATH
        objBackup.pCompanyID = glbCompanyID
        objBackup.pCompanyCODE = glbCompanyCODE
        objBackup.pShipCode = glbAppInfo.SHIP_CODE

        ' Backup errors are only logged, as on the ship.
        Try
            objBackup.RunBackup(Me)
        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
        End Try
        ' The backup object is released whether the run succeeded or failed.
        objBackup = Nothing
    End Sub
#End Region

#Region "発注管理タブ"
    ''' <summary>要求番号の選択（発注リスト一覧）</summary>
    Private Sub btnREQSSelNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnREQSSelNo.Click
        ' The list opens sorted by number, descending. Afterwards the order tab is rebuilt for
        ' whatever glbORDERListId then holds, whether or not a row was chosen.
        glbREQSHistorySortType = SORT_TYPE.NOS_DESC
        Cursor = Cursors.WaitCursor
        frmREQSList.ShowDialog(Me)
        Call setOrderTab(glbORDERListId)
        Cursor = Cursors.Default
    End Sub

    ''' <summary>査定の完了：査定数を発注履歴・部品マスターへ反映して完了にする</summary>
    Private Sub btnORDERComplete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnORDERComplete.Click
        ' An empty assess sheet has nothing to complete.
        If sprORDERAssess.Sheets(0).RowCount = 0 Then Return
        glbMSG = setIfLangText("After selecting [Complete] button, data can not be corrected.",
                               "「完了」ボタンを押すとデータは修正できなくなります。")
        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
        ' Any answer other than OK leaves the assessment open.
        If gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OKCancel,
                               MessageBoxIcon.Question) <> Windows.Forms.DialogResult.OK Then
            log.WarnFormat("[UI] Click Cancel")
            Return
        End If
        log.WarnFormat("[UI] Click OK")
        Call completeORDERAssess()
    End Sub

    ''' <summary>査定の完了（確認の後）</summary>
    Friend Sub completeORDERAssess()
        Me.Cursor = Cursors.WaitCursor
        ' The assessed state is written first, and then the parts list is rebuilt to show it.
        Call setORDERAssessed()
        Call setORDERParts()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnREQSPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnREQSPrint.Click, btnREQSPreview.Click
        Dim dlg As New dlgReportViewer
        ' Page 0 prints the assess list; pages 1 and 2 share the quotation and order report.
        Select Case tabORDER.SelectedIndex
            Case 0
                If sprORDERAssess.Sheets(0).RowCount = 0 Then
                    dlg.Dispose()
                    Return
                End If
                dlg.p_targetReport = New arREQSPartsList
            Case Else
                ' 見積・注文は最終行が合計行
                Dim spr As FpSpread = IIf(tabORDER.SelectedIndex = 1, sprORDERQuotation, sprORDEROrder)
                ' A sheet with one row or fewer holds only the total row, so there is nothing to
                ' print.
                If spr.Sheets(0).RowCount <= 1 Then
                    dlg.Dispose()
                    Return
                End If
                ' When OPTION_FLAG5 equals ModuleID.RS, the _IDE layout is chosen.
                If getOptionValue("OPTION_FLAG5") = ModuleID.RS Then
                    dlg.p_targetReport = New arREQSQuotOrdrList_IDE
                Else
                    dlg.p_targetReport = New arREQSQuotOrdrList
                End If
        End Select
        ' Only the preview button opens the viewer in preview mode.
        dlg.p_preview = sender.Equals(btnREQSPreview)
        dlg.ShowDialog(Me)
        dlg.Dispose()
    End Sub

    ''' <summary>仕入先への書出：自動（交換ストアからメール）か手動（ファイル）かを選ぶ</summary>
    Private Sub btnExportXls_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExportXls.Click
        Dim dlg As New dlgImportExportOrder
        ' Page 1 sends "Quotation"; pages 0 and 2 both send "Order".
        dlg.OrderType = IIf(tabORDER.SelectedIndex = 1, "Quotation", "Order")
        dlg.ExportImportType = True
        dlg.txtReqNo.Text = txtREQSNo.Text
        dlg.txtOrderNo.Text = txtOrderNo.Text
        ' The status text and dlg.DataStatus come from the same call. The export asks about the
        ' ToSupplier direction, while the import asks about a different DataDirection.
        dlg.txtStatus.Text = GetOrderImportExportStatus(txtREQSNo.Text, IIf(tabORDER.SelectedIndex = 1, ExchangeDataAccessLib.OrderType.kind_sales, ExchangeDataAccessLib.OrderType.kind_order), ExchangeDataAccessLib.DataDirection.ToSupplier, dlg.DataStatus)
        If dlg.ShowDialog(Me) = DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor
            ' The auto path is used when the user picked the Auto method; the export's result is
            ' not checked.
            Call ExpImpOrderExcel(CNS_MODE.FTP, dlg.SelectOrderMethod = dlgImportExportOrder.OrderMethod.Auto)
            Me.Cursor = Cursors.Default
        End If
        dlg.Dispose()
    End Sub

    ''' <summary>仕入先からの取込：自動は受信した返信を取り込む（返信の状態 DataStatus を渡して選ぶ）</summary>
    Private Sub btnImportXls_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImportXls.Click
        Dim dlg As New dlgImportExportOrder
        dlg.OrderType = IIf(tabORDER.SelectedIndex = 1, "Quotation", "Order")
        dlg.ExportImportType = False
        dlg.txtReqNo.Text = txtREQSNo.Text
        dlg.txtOrderNo.Text = txtOrderNo.Text
        dlg.txtStatus.Text = GetOrderImportExportStatus(txtREQSNo.Text, IIf(tabORDER.SelectedIndex = 1, ExchangeDataAccessLib.OrderType.kind_sales, ExchangeDataAccessLib.OrderType.kind_order), ExchangeDataAccessLib.DataDirection.DALTETEC_To_Supplier, dlg.DataStatus)
        If dlg.ShowDialog(Me) = DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor
            ' The parts are reloaded only when the import returns a non-zero result.
            If ExpImpOrderExcel(CNS_MODE.READFILE, dlg.SelectOrderMethod = dlgImportExportOrder.OrderMethod.Auto) <> 0 Then Call setORDERParts()
            Me.Cursor = Cursors.Default
        End If
        dlg.Dispose()
    End Sub

    Private Sub cmbREQSCodeNo_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbREQSCodeNo.DrawItem
        ' The code combo is drawn with three columns, using the widths in poCombohaba.
        Call cmb_DrawItemSub(sender, e, 3, poCombohaba)
    End Sub

    ''' <summary>PO コードを ORDER_List へ保存</summary>
    Private Sub cmbREQSCodeNo_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbREQSCodeNo.DropDownClosed
        ' Nothing is saved while the combo has no selected PO.
        If glbSkipEvnt = True OrElse cmbREQSCodeNo.SelectedValue Is Nothing Then Return
        Call updateORDERListInfo(glbORDERListId, "po_Master_ID", CLng(NULLToZERO(cmbREQSCodeNo.SelectedValue)))
    End Sub

    Private Sub txtREQSNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtREQSNo.KeyPress, txtOrderNo.KeyPress
        ' " * . / : < > ? \ | are dropped: the number becomes part of export file names.
        Select Case e.KeyChar
            Case Chr(34), Chr(42), Chr(46), Chr(47), Chr(58), Chr(60), Chr(62), Chr(63), Chr(92), Chr(124)
                ' Chr(0) cancels the key, so the character never reaches the box.
                e.KeyChar = Chr(0)
        End Select
    End Sub

    ''' <summary>要求番号・発注番号・受領港・備考を ORDER_List へ保存</summary>
    Private Sub txtREQS_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtREQSNo.Validating, txtOrderNo.Validating, txtREQSDelivPort.Validating, txtREQSRemark.Validating
        ' 0 means no requisition is open, so there is no row to save to.
        If glbSkipEvnt = True OrElse glbORDERListId = 0 Then Return
        Dim txt As TextBox = CType(sender, TextBox)
        ' Read-only boxes never save.
        If txt.ReadOnly Then Return
        Dim strColumn As String
        If txt.Equals(txtREQSNo) Then
            strColumn = "Requisition_No"
        ElseIf txt.Equals(txtOrderNo) Then
            strColumn = "ORDER_NO"
        ElseIf txt.Equals(txtREQSDelivPort) Then
            strColumn = "Port"
        Else
            ' The remarks box is the only remaining sender.
            strColumn = "Remarks"
        End If
        ' This saves on every Validating, even when the text did not change.
        Call updateORDERListInfo(glbORDERListId, strColumn, txt.Text)
    End Sub

    Private Sub txtREQSRemark_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtREQSRemark.Leave
        ' 長い備考は先頭から見せる
        txtREQSRemark.Select(0, 0)
        txtREQSRemark.ScrollToCaret()
    End Sub

    Private Sub dtpREQSDelvDate_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpREQSDelvDateFrom.CloseUp, dtpREQSDelvDateTo.CloseUp
        If glbSkipEvnt = True Then Return
        Dim dtp As DateTimePicker = CType(sender, DateTimePicker)
        If sender.Equals(dtpREQSDelvDateFrom) Then
            ' The picker's value is written into the masked box and saved the same way as a typed
            ' date, so both paths store the masked text.
            dtptREQSDelvDateFrom.Text = convDateStr(DECODE_Date(dtp.Value, 2))
            Call saveREQSDelvDate(dtptREQSDelvDateFrom)
        Else
            dtptREQSDelvDateTo.Text = convDateStr(DECODE_Date(dtp.Value, 2))
            Call saveREQSDelvDate(dtptREQSDelvDateTo)
        End If
    End Sub

    Private Sub dtptREQSDelvDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtptREQSDelvDateFrom.Click, dtptREQSDelvDateTo.Click
        Dim dtpt As MaskedTextBox = CType(sender, MaskedTextBox)
        ' Selecting the first 10 characters lets typing overwrite the date.
        dtpt.SelectionStart = 0
        dtpt.SelectionLength = 10
    End Sub

    Private Sub dtptREQSDelvDate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtptREQSDelvDateFrom.KeyPress, dtptREQSDelvDateTo.KeyPress
        Dim dtpt As MaskedTextBox = CType(sender, MaskedTextBox)
        Select Case Asc(e.KeyChar)
            ' Digits, ESC, space, backspace and "/" pass through unchanged.
            Case 48 To 57, 27, 32, 8, 47 '0~9, ESC, SPACE, BackSpace, "/"
            Case 13 '「Enter」押下
                ' Enter is consumed. A valid date updates the picker, and the TAB moves focus on,
                ' which runs Validating and saves. Invalid text leaves the picker unchanged.
                e.Handled = True
                If IsDate(dtpt.Text) Then
                    If sender.Equals(dtptREQSDelvDateFrom) Then
                        dtpREQSDelvDateFrom.Value = convStrDate(dtpt.Text)
                    Else
                        dtpREQSDelvDateTo.Value = convStrDate(dtpt.Text)
                    End If
                End If
                SendKeys.Send("{TAB}")
            Case Else '上記以外の入力文字は無効
                ' Chr(0) drops every other key.
                e.KeyChar = Chr(0)
        End Select
    End Sub

    Private Sub dtptREQSDelvDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dtptREQSDelvDateFrom.Validating, dtptREQSDelvDateTo.Validating
        ' 表示中の要求が無ければ保存先も無い（起動直後のフォーカス移動など）
        If glbSkipEvnt = True OrElse glbORDERListId = 0 Then Return
        Dim dtpt As MaskedTextBox = CType(sender, MaskedTextBox)
        If dtpt.ReadOnly Then Return
        ' On an invalid date the text goes back to the picker's value and nothing is written.
        If Not IsDate(dtpt.Text) Then
            glbMSG = setIfLangText("Please input the date correctly.", "日付を正しく入力してください。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
            If sender.Equals(dtptREQSDelvDateFrom) Then
                ' Invalid text is replaced by the picker's date in the display format, and nothing
                ' is saved.
                dtpt.Text = DECODE_Date(dtpREQSDelvDateFrom.Value, 6)
            Else
                dtpt.Text = DECODE_Date(dtpREQSDelvDateTo.Value, 6)
            End If
            dtpt.SelectionStart = 0
            dtpt.SelectionLength = 10
            dtpt.Focus()
            Return
        End If
        Call saveREQSDelvDate(dtpt)
    End Sub

    ''' <summary>受領予定日（From/To）を ORDER_List へ保存</summary>
    Private Sub saveREQSDelvDate(ByVal dtpt As MaskedTextBox)
        ' This repeats the check because the CloseUp handler calls here without testing
        ' glbORDERListId.
        If glbORDERListId = 0 Then Return
        If dtpt.Equals(dtptREQSDelvDateFrom) Then
            ' The masked text is stored as typed, not as a Date.
            Call updateORDERListInfo(glbORDERListId, "Delivered_Date_From", dtpt.Text)
        Else
            Call updateORDERListInfo(glbORDERListId, "Delivered_Date_To", dtpt.Text)
        End If
    End Sub

    ''' <summary>緊急・常時とドック使用を ORDER_List へ保存</summary>
    Private Sub optREQSUrgent_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optREQSUrgent.CheckedChanged, optREQSRoutine.CheckedChanged
        If glbSkipEvnt = True OrElse glbORDERListId = 0 OrElse CType(sender, RadioButton).Checked = False Then Return
        ' Only the button now checked saves. Boolean.ToString stores "True" for urgent and "False"
        ' for routine.
        Call updateORDERListInfo(glbORDERListId, "urgent", optREQSUrgent.Checked.ToString)
    End Sub

    Private Sub chkREQSDockUse_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkREQSDockUse.CheckedChanged
        If glbSkipEvnt = True OrElse glbORDERListId = 0 Then Return
        ' The dock flag is stored as the text "True" or "False".
        Call updateORDERListInfo(glbORDERListId, "dock_use", chkREQSDockUse.Checked.ToString)
    End Sub

    ''' <summary>
    ''' 見積の見出し：1行目（仕入先）は仕入先選択、2行目はレート、3行目は送料。値を入れたら
    ''' inputORDERPartsListHeader で ORDER_List に保存して合計を出し直す。明細は仕入先チェックの切替。
    ''' </summary>
    Private Sub sprORDERQuotation_CellClick(ByVal sender As Object, ByVal e As CellClickEventArgs) Handles sprORDERQuotation.CellClick, sprORDEROrder.CellClick
        ' One handler serves both the quotation and the order sheets.
        Dim spr As FpSpread = CType(sender, FpSpread)
        If e.ColumnHeader = False AndAlso e.RowHeader = False Then
            ' 仕入先チェック（Cbox、偶数列）はフォーカスを受けないのでここで切り替えて保存（注文ページは発注先・単価・発注日）。最終行は合計行
            If e.Column < ORDER2Clm.Cbox1 OrElse e.Column > ORDER2Clm.Cbox10 OrElse (e.Column - ORDER2Clm.Cbox1) Mod 2 <> 0 Then Return
            If e.Row >= spr.Sheets(0).RowCount - 1 Then Return
            ' The check flips: NULL or 0 becomes True, and True becomes False. For example, Cbox1
            ' and Cbox1+2 toggle, while Cbox1+1 returned above.
            spr.Sheets(0).SetValue(e.Row, e.Column, Not CBool(NULLToZERO(spr.Sheets(0).GetValue(e.Row, e.Column))))
            ' Mode 0 saves a check toggle; the price edits in the Change handler use mode 1.
            Call inputORDERPartsList(e.Row, e.Column, 0, Nothing)
            Return
        End If
        ' From here on, only clicks on the column header continue.
        If e.ColumnHeader = False OrElse e.RowHeader Then Return
        ' 仕入先の列は 11,13,...,29
        If e.Column < ORDER2Clm.Price1 OrElse e.Column > ORDER2Clm.Price10 OrElse (e.Column - ORDER2Clm.Price1) Mod 2 <> 0 Then Return

        Dim hdr As FarPoint.Win.Spread.ColumnHeader = spr.Sheets(0).ColumnHeader
        glbPoint = Control.MousePosition
        Select Case e.Row
            Case 0
                ' glbselId carries the current supplier ID into dlgSupplier and the chosen one
                ' back out on OK.
                glbselId = CLng(NULLToZERO(hdr.Cells(0, e.Column).Value))
                Dim dlg As New dlgSupplier
                If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    hdr.Cells(0, e.Column).Value = glbselId
                    Call inputORDERPartsListHeader(e.Column, 0)
                    ' Only a supplier change reloads the parts; rate and fee changes are saved
                    ' without a reload.
                    Call setORDERParts()
                End If
            Case 1
                ' A locked rate cell opens no dialog.
                If hdr.Cells(1, e.Column).Locked Then Return
                Dim dlg As New dlgRateInput
                dlg.Rate = NULLToZERO(hdr.Cells(1, e.Column).Value)
                If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    hdr.Cells(1, e.Column).Value = dlg.Rate
                    Call inputORDERPartsListHeader(e.Column, 1)
                End If
            Case 2
                ' The fee row needs OPTION_FLAG8 "1" and follows the lock of the rate row; it is
                ' saved through header mode 1, the same mode as the rate.
                If getOptionValue("OPTION_FLAG8") <> "1" OrElse hdr.Cells(1, e.Column).Locked Then Return
                Dim dlg As New dlgFeeInput
                dlg.Fee = NULLToZERO(hdr.Cells(2, e.Column).Value)
                If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    hdr.Cells(2, e.Column).Value = dlg.Fee
                    Call inputORDERPartsListHeader(e.Column, 1)
                End If
        End Select
    End Sub

    ''' <summary>見積の単価の入力を発注履歴へ保存（仕入先チェックは CellClick が保存する）</summary>
    Private Sub sprORDERQuotation_Change(ByVal sender As Object, ByVal e As ChangeEventArgs) Handles sprORDERQuotation.Change
        ' Events are skipped during loads, so values filled in by code are not saved back.
        If glbSkipEvnt = True Then Return
        If e.Column < ORDER2Clm.Price1 OrElse e.Column > ORDER2Clm.Price10 OrElse (e.Column - ORDER2Clm.Price1) Mod 2 <> 0 Then Return
        ' 最終行は合計行
        If e.Row >= sprORDERQuotation.Sheets(0).RowCount - 1 Then Return
        ' Mode 1 saves the price edit for that row and supplier column.
        Call inputORDERPartsList(e.Row, e.Column, 1, Nothing)
    End Sub
#End Region

End Class
