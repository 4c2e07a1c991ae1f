' Main window of the parts-management program, which reads INI and option settings at load, shows
' one tab page per work area and sets up each page as it is selected. The shared flag glbSkipEvnt
' is raised while controls are changed in code so that CheckedChanged and Change handlers return
' early, and it is lowered once setup ends. tabMain_Selected tears down the page being left, saves
' its column widths, runs the new page's setup routine and records the page name in cmnOldTabName.
' Menu buttons store a workflow code in glbCallFromWorkFlow before changing the tab, so the code
' is in place when setup runs. On the parts sheet, column 13 takes order quantities and
' recalculates columns 15 and 5 of the same row.
Imports System.io
Imports log4net
Imports FarPoint.Win.Spread

Partial Public Class frmMain_DALTETEC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One logger for the whole class, named after the declaring type; the BEGIN/END trace lines
    ''' and the message-box warnings all go through it.
    ''' </summary>
    Private Shared ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    Private prv_clearFilterSkip As Boolean = False
    ''' <summary>
    ''' True while sprParts_KeyPress is attached to the spread's editing control, so EditModeOn
    ''' attaches it only once and EditModeOff detaches it only when attached.
    ''' </summary>
    Private prv_KeyEventMapping As Boolean = False
    ''' <summary>
    ''' Set to True by sprPrts_Change whenever an order quantity is recalculated; passed with
    ''' m_bEditP to SetPartsInputMode when the column 13 header is clicked.
    ''' </summary>
    Private m_bUpdateP As Boolean = False
    ''' <summary>
    ''' While True, tabMain_Selecting cancels every tab change, including changes made in code by
    ''' the menu buttons.
    ''' </summary>
    Private m_bEditP As Boolean = False
    Private m_bUpdateDA As Boolean = False
    Private m_bEditDA As Boolean = False
    ''' <summary>
    ''' Name of the page shown last; it starts empty, so the first Selected event never matches it
    ''' and always runs a page setup.
    ''' </summary>
    Private cmnOldTabName As String = ""

    Public Sub New()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' Raised before InitializeComponent so that handlers which check it return early while the
        ' designer sets initial control states; frmMain_Load lowers it again after the menu tab is
        ' built.
        glbSkipEvnt = True

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.Text = glbAppInfo.TITLE_L

        Me.Text = glbAppInfo.TITLE_L

        ' With LANG = 1 the page captions are replaced by Japanese text; pages are looked up with
        ' the same S_Tab values that tabMain_Selected compares against TabPage.Name.
        If glbAppInfo.LANG = 1 Then
            'メインメニュー
            Me.tabMain.TabPages.Item(S_Tab.Menu).Text = "メニュー"
            Me.tabMain.TabPages.Item(S_Tab.Parts).Text = "部品マスター"
            Me.tabMain.TabPages.Item(S_Tab.CSMD).Text = "消耗部品情報"
            Me.tabMain.TabPages.Item(S_Tab.REQS).Text = "発注管理"
            Me.tabMain.TabPages.Item(S_Tab.DELIV).Text = "受領管理"
            Me.tabMain.TabPages.Item(S_Tab.History).Text = "履歴情報"
            Me.tabMain.TabPages.Item(S_Tab.ARPT).Text = "年次報告書一覧表"
            Me.tabMain.TabPages.Item(S_Tab.Master).Text = "マスター管理"
            setJpLangMenuTabDALTETEC()
        End If
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' 操作中マウスポインタの変更
        Me.Cursor = Cursors.WaitCursor
        ' Kept True through the settings below, so setting the department radio buttons does not
        ' reach their CheckedChanged handlers and does not write back to the INI file.
        glbSkipEvnt = True

        ' Mode 0 is a normal start and takes the saved department from the INI file. Any other
        ' mode minimizes the window, keeps the INIT_DEPT already in glbAppInfo and, for modes 1
        ' and 2, opens a specific tab at the end of load.
        If glbPmsToSpics.Mode = 0 Then
            Dim strInitDept As String = GetINIValue("SYSTEM", "INIT_DEPT", "")
            ' An empty INI value leaves the existing department unchanged.
            If strInitDept <> "" Then glbAppInfo.INIT_DEPT = strInitDept
        Else
            Me.WindowState = FormWindowState.Minimized
        End If

        ' 0 selects the DECK department; any other value selects ENG.
        If glbAppInfo.INIT_DEPT = 0 Then
            Me.optDeptDECK.Checked = True
            Me.optDeptENG.Checked = False
        Else
            Me.optDeptDECK.Checked = False
            Me.optDeptENG.Checked = True
        End If

        'NO Access control
        Me.btnExcel.Enabled = True      '2009/08/06
        Me.btnHISTORYExcel.Enabled = False

        '●米国対応
        Select Case GetINIValue("CONTROL", "PARTSTYPE", "")
            '< Canada and China >
            Case "1"
                ' Only PARTSTYPE "1" switches to text parts codes (length 6, no format string, the
                ' Parts_Code_Txt field, code input of up to 14 characters); any other value leaves
                ' the defaults in place.
                glbPartsCodeType = 1
                cnstItemLen = 6
                glbPartsCodeFormat = ""
                glbPartsCodeFieldName = "Parts_Code_Txt"
                txtCSMDCodeInput.MaxLength = 14
        End Select

        ' The automatic import and export flags are read only when OPTION_FLAG15 is "1". An INI
        ' value other than "0" or "1" leaves the flag as it was, while the option being off forces
        ' both flags to False.
        If getOptionValue("OPTION_FLAG15") = "1" Then
            '取込／書出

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

        '一時登録用（1回目）2009/05/22
        glbTempEquipCode = GetINIValue("TEMPORARY", "EQUIPCODE", "")
        ' Codes used when registering temporary equipment and parts; both default to empty when
        ' the INI keys are missing.
        glbTempPartsCode = GetINIValue("TEMPORARY", "PARTSCODE", "")

        ' Lets pending window messages run so the form paints before the slower menu tab build.
        Application.DoEvents()
        '各タブを作成 20120409
        Call setMainMenuTab()

        'フィルタ解除 20150527
        glbFilter.Enable = False
        ' Any filter from earlier use is cleared before events are enabled, so the first page
        ' setup starts unfiltered; IHMStatus -1 is the cleared value used here.
        glbFilter.StrWhere = ""
        glbFilter.IHMStatus = -1

        'イベント発生
        glbSkipEvnt = False

        'Load custom code
        Call LoadCustomData()

        ' パッチプログランを発動する 
        If getOptionValue("OPTION_FLAG19") = "0" Then ' 0=Off 1=On
            ' OPTION_FLAG19 "0" runs AddTemporaryEquipAndParts, "1" runs CreateProductCode, and
            ' any other value runs neither.
            AddTemporaryEquipAndParts()
        End If

        If getOptionValue("OPTION_FLAG19") = "1" Then ' 0=Off 1=On
            CreateProductCode()
        End If

        ' Setting SelectedTab here raises tabMain_Selected, which runs that page's setup because
        ' cmnOldTabName still holds the menu page or is empty.
        Select Case glbPmsToSpics.Mode
            Case "1"
                ' 消耗部品情報・機器(地図を開く)
                Me.tabMain.SelectedTab = Me.tabCSMD

            Case "2"
                ' 発注管理・機器(地図を開く)
                Me.tabMain.SelectedTab = Me.tabREQS

            Case Else
        End Select

        'OPエラーを監視するタイマー New 2016/12/20
        Timer2.Enabled = True

        ' マウスポインタ通常
        Me.Cursor = Cursors.Default
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Only a close by the user is confirmed and cleaned up. Application.Exit below closes the form
    ''' again with a different CloseReason, so the prompt is not shown twice, and closes for other
    ''' reasons skip this block entirely.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'Xボタンによる終了
        If e.CloseReason = CloseReason.UserClosing Then
            Beep()
            glbMSG = setIfLangText("Are you sure to end the system?", _
                                   "システムを終了してもよろしいですか？")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            If gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OKCancel, _
                                    MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
                ' Column widths are saved for the page currently shown, then any list passed in
                ' from the other program is deleted, with the order list taking priority over the
                ' consumable list.
                log.WarnFormat("[UI] Click OK")

                'マウスポインターを砂時計にする
                Me.Cursor = Cursors.WaitCursor

                'スプレッドの列幅を保存する
                saveSprClmSize(cmnOldTabName)


                If glbPMS_ORDERListId > 0 Then
                    glbORDERListId = glbPMS_ORDERListId
                    chkAndDeleteORDERList()
                ElseIf glbPMS_CSMDListId > 0 Then
                    glbCSMDListId = glbPMS_CSMDListId
                    chkAndDeleteCSMDList()
                End If

                'DBの最適化（2008/11/21追加）
                MDBOptimize(glbAppInfo.SHIP_DB, True)
                ' The hand-off INI file is removed so the next start does not reuse it.
                If File.Exists(glbINIPATH & "\pms2Spics.ini") Then
                    File.Delete(glbINIPATH & "\pms2Spics.ini")
                End If

                'マウスポインターを元に戻す
                Me.Cursor = Cursors.Default

                WriteTraceLog("End DALTETEC : USER=" & System.Environment.UserName, Nothing) ' 221019

                System.Windows.Forms.Application.Exit()
                Return
            Else
                log.WarnFormat("[UI] Click Cancel")
                ' Cancelling keeps the form open and skips all of the cleanup above.
                e.Cancel = True
                Return
            End If
        End If
    End Sub

    '======================================================================================================
    'システム終了ボタン
    '======================================================================================================
    Private Sub BtnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Tab clicks by the user clear the workflow code. Button handlers set SelectedTab in code,
    ''' which does not raise Click, so their codes survive into the page setup.
    ''' </summary>
    Private Sub tabMain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabMain.Click

        'タブの移動をタブを押したときに限定させる(20130723)
        glbCallFromWorkFlow = UiCntrl.RelUICall.NONE
    End Sub

    Private Sub tabMain_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles tabMain.Selecting
        If m_bEditP Then
            glbMSG = setIfLangText("You are now in editing mode. Please exit editing mode.", _
                                   "編集中です。　編集モードを終了してください。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Reselecting the page already shown returns before any work. Otherwise the blinking button is
    ''' stopped, the filter is cleared unless it is a critical filter, the old page is torn down,
    ''' the new page is set up and the page name is stored.
    ''' </summary>
    Private Sub tabMain_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles tabMain.Selected

        'TAb変更無し時、何もしない
        If e.TabPage.Name = cmnOldTabName Then Return

        'マウスポインターを砂時計にする
        Me.Cursor = Cursors.WaitCursor

        'イベントスキップ
        glbSkipEvnt = True

        'ブリンク中のオブジェクトを停止する
        If prv_BlinkObj Is Nothing = False Then
            ' Stops the blink started by btnUpdateParts_Click or btnUpdateMaster_Click and
            ' restores the button's normal colour; those handlers re-enable Timer1 after the tab
            ' change so their own blink is not stopped here.
            Timer1.Enabled = False
            prv_BlinkObj.BackColor = Color.FromKnownColor(KnownColor.Control)
            prv_BlinkObj.UseVisualStyleBackcolor = True
            glbBrinkMode = 0
            prv_BlinkObj = Nothing
        End If

        'フィルタリング解除 20150930
        If glbFilter.Critical = False Then
            ' A critical filter set by sprSHIP_CellClick is kept across the switch, so the parts
            ' page opens already filtered.
            glbFilter.Enable = False
            glbFilter.StrWhere = ""
        End If

        ' Leaving the consumable or order page deletes the list handed in by the other program and
        ' resets its id to 0, so FormClosing does not try to delete it again; the old page's
        ' column widths are saved right after this step.
        Select Case cmnOldTabName
            Case S_Tab.CSMD
                If glbPMS_CSMDListId > 0 Then
                    glbCSMDListId = glbPMS_CSMDListId
                    chkAndDeleteCSMDList()
                    glbPMS_CSMDListId = 0
                End If

            Case S_Tab.REQS
                If glbPMS_ORDERListId > 0 Then
                    glbORDERListId = glbPMS_ORDERListId
                    chkAndDeleteORDERList()
                    glbPMS_ORDERListId = 0
                End If

            Case S_Tab.DELIV


        End Select

        'スプレッドの列幅を保存する
        saveSprClmSize(cmnOldTabName)

        '次のタブのセットアップ
        Select Case e.TabPage.Name

            Case S_Tab.Menu
                Call setMainMenuTab()

            Case S_Tab.Parts
                Call setPartsTab()

            Case S_Tab.CSMD
                ' The list ids are zeroed before setup, so each page starts with no list selected.
                glbCSMDListId = 0
                Call setCSMDTab()

            Case S_Tab.REQS
                glbORDERListId = 0
                Call setREQSTab()

            Case S_Tab.DELIV
                glbDELIVListId = 0
                Call SetDELIVTab()

            Case S_Tab.History
                Call setHistoryTab()

            Case S_Tab.ARPT
                Call setAnnualRepTab()

            Case S_Tab.Master
                tabMasterList.SelectedIndex = 0
                Call setMasterTab()

            Case S_Tab.IHM
                Call setIHMTab()

        End Select

        ' Recorded only after setup, so a setup that triggers another Selected event still
        ' compares against the previous page.
        cmnOldTabName = e.TabPage.Name

        'イベント実行
        glbSkipEvnt = False

        'マウスポインターを通常に戻す
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' クリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub sprSHIP_CellClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles sprSHIP.CellClick
        ' The marker text in lblCMark is what the ship sheet shows in columns 4 and 5. A marker in
        ' column 4 switches the parts view to the ST radio button with events suppressed and adds
        ' a category filter. With an empty StrWhere and a critical id of 7, StrWhere becomes "
        ' Category_ID=7 ", while an existing clause is joined with " AND ". A marker in column 5
        ' runs the import button handler instead.
        Dim strCriticalCode As String = lblCMark.Text

        '★重要機器をクリック時
        If e.Column = 4 AndAlso sprSHIP.Sheets(0).GetValue(e.Row, e.Column) = strCriticalCode Then
            'イベント・スキップ
            glbSkipEvnt = True
            optPartsAll.Checked = False
            optPartsST.Checked = True
            optPartsUndlv.Checked = False

            'イベント実行
            glbSkipEvnt = False

            '重要機器フィルタ
            Dim cid As Integer = getCriticalID()
            glbFilter.Enable = True
            glbFilter.Critical = True
            If glbFilter.StrWhere.Trim() <> "" Then glbFilter.StrWhere += " AND "
            glbFilter.StrWhere += " Category_ID=" & cid & " "

            ' Critical is True at this point, so tabMain_Selected keeps the filter when it sets up
            ' the parts page.
            Me.tabMain.SelectedTab = Me.tabParts
        End If

        '★未受領部品数をクリック時
        If e.Column = 5 AndAlso sprSHIP.Sheets(0).GetValue(e.Row, e.Column) = strCriticalCode Then
            '発注一覧を選択状態にする

            '部品リストへ移動
            Call btnImportRQS_Click(Me, New System.EventArgs())
        End If
    End Sub

    Private Sub optDeptDECK_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDeptDECK.CheckedChanged
        Dim oObj As RadioButton = CType(sender, RadioButton)

        ' Clearing the other radio button also raises CheckedChanged, so only the button that
        ' becomes checked continues; the choice is saved to the INI file and the ship list, marks,
        ' history and custom data are reloaded.
        If glbSkipEvnt = True Or oObj.Checked = False Then Return

        '画面表示項目・設定変更
        '機器一覧表示(VESSEL) 2010/06/17

        glbAppInfo.INIT_DEPT = 0
        SetINIValue("SYSTEM", "INIT_DEPT", "0", "")

        setShipList_ShortagePartsAlive()    '2009/09/18

        SetImportDataMark()


        setImpExpHistory()  ' 20161115

        'Load custom code
        Call LoadCustomData()

        ' パッチプログランを発動する 
        If getOptionValue("OPTION_FLAG19") = "0" Then ' 0=Off 1=On
            AddTemporaryEquipAndParts()
        End If
    End Sub

    Private Sub optDeptENG_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDeptENG.CheckedChanged
        Dim oObj As RadioButton = CType(sender, RadioButton)

        ' Same as the DECK handler, storing department 1 instead of 0.
        If glbSkipEvnt = True Or oObj.Checked = False Then Return

        '画面表示項目・設定変更
        '機器一覧表示(VESSEL) 2010/06/17

        glbAppInfo.INIT_DEPT = 1
        SetINIValue("SYSTEM", "INIT_DEPT", "1", "")

        setShipList_ShortagePartsAlive()    '2009/09/18

        SetImportDataMark()
        setImpExpHistory()  ' 20161115

        'Load custom code
        Call LoadCustomData()

        ' パッチプログランを発動する 
        If getOptionValue("OPTION_FLAG19") = "0" Then ' 0=Off 1=On
            AddTemporaryEquipAndParts()
        End If
    End Sub

    Private Sub btnMenuPRT_Click _
            (ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenuPrv.Click, btnMenuPRT.Click

        Dim clickedButton As Button = CType(sender, Button)

        ' Both buttons open the same report; p_preview decides between an on-screen preview and
        ' direct output.
        If clickedButton.Equals(Me.btnMenuPrv) Then
            ' プレビュー

            Dim viewer As dlgReportViewer = New dlgReportViewer()
            viewer.p_targetReport = New arImpExpHistory()
            viewer.p_preview = True
            viewer.ShowDialog(Me)
            viewer.Dispose()
        Else
            ' 直接出力

            Dim viewer As dlgReportViewer = New dlgReportViewer()
            viewer.p_targetReport = New arImpExpHistory()
            viewer.p_preview = False
            viewer.ShowDialog(Me)
            viewer.Dispose()
        End If
    End Sub

    Private Sub sprIMPEXPH_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles sprIMPEXPH.LeaveCell

        '行が有効な時のみ更新
        If (e.NewRow < 0 Or e.NewRow >= sprIMPEXPH.Sheets(0).RowCount) = False Then
            ' Shows the new row as a 1-based counter; moving to row index 4 of 10 rows shows "5 /
            ' 10". Negative or out-of-range rows leave the label unchanged.
            lblIEHReccnt.Text = (e.NewRow + 1).ToString & " / " & sprIMPEXPH.Sheets(0).RowCount.ToString
            lblIEHReccnt.Refresh()
        End If
    End Sub

    Private Sub btnInputCSMDPartsQTY_Click(sender As Object, e As EventArgs) Handles btnInputCSMDPartsQTY.Click
        ' The workflow code is set before the tab change because the SelectedTab assignment runs
        ' the page setup straight away.
        glbCallFromWorkFlow = UiCntrl.RelUICall.CSMD_INPUT

        '消耗部品情報タブへ移る
        Me.tabMain.SelectedTab = Me.tabCSMD


    End Sub

    Private Sub btnMakeRequisition_Click(sender As Object, e As EventArgs) Handles btnMakeRequisition.Click
        'UiControler作成
        glbCallFromWorkFlow = UiCntrl.RelUICall.REQS_ODER


        '発注管理タブへ移る
        Me.tabMain.SelectedTab = Me.tabREQS

    End Sub

    ''' <summary>
    ''' Export mode 1 tells the shared export dialog which data to write; delivery uses 2 and the
    ''' annual report uses 3. The server check is always made and returns early on failure.
    ''' </summary>
    Private Sub btnExportRQS_Click(sender As Object, e As EventArgs) Handles btnExportRQS.Click
        '書出可or取込可？
        If chkServerInfo(glbAutoExpFlg, 1) = False Then Return 'SERVER Info check

        '書出別
        glbExportMode = 1

        '発注書書出画面を開く(ExcelまたはPDFファイルの作成)
        Call dlgExport_DALTETEC.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' The server check and the import-data check run only when automatic import is on; OrElse
    ''' skips checkImportData once the server check fails. With automatic import off, the dialog
    ''' opens directly.
    ''' </summary>
    Private Sub btnImportRQS_Click(sender As Object, e As EventArgs) Handles btnImportRQS.Click
        '取込可？
        If glbAutoImpFlg = True AndAlso _
           (chkServerInfo(glbAutoImpFlg, 0) = False OrElse _
            checkImportData() = False) Then Return 'SERVER Info check
        '発注データ登録フォームを開く
        Call dlgImport_DALTETEC.ShowDialog(Me)


    End Sub

    Private Sub btnChkAssess_Click(sender As Object, e As EventArgs) Handles btnChkAssess.Click
        'UiControler作成
        glbCallFromWorkFlow = UiCntrl.RelUICall.CHECK_ACCSESS


        '発注管理タブへ移る
        Me.tabMain.SelectedTab = Me.tabREQS
    End Sub

    Private Sub btnInputDLV_Click(sender As Object, e As EventArgs) Handles btnInputDLV.Click
        'UiControler作成
        glbCallFromWorkFlow = UiCntrl.RelUICall.DELIV_INPUT


        '受領管理タブへ移る
        Me.tabMain.SelectedTab = Me.tabDELIV
    End Sub

    Private Sub btnExportDLV_Click(sender As Object, e As EventArgs) Handles btnExportDLV.Click
        '書出可or取込可？
        If chkServerInfo(glbAutoExpFlg, 1) = False Then Return 'SERVER Info check
        '書出別
        glbExportMode = 2

        '発注書書出画面を開く(ExcelまたはPDFファイルの作成)
        Call dlgExport_DALTETEC.ShowDialog(Me)

    End Sub


    Private Sub btnPrINTOutParts_Click(sender As Object, e As EventArgs) Handles btnPrINTOutParts.Click
        'UiControler作成
        glbCallFromWorkFlow = UiCntrl.RelUICall.NONE


        '部品マスタータブへ移る
        Me.tabMain.SelectedTab = Me.tabParts
    End Sub

    Private Sub btnMakeARPR_Click(sender As Object, e As EventArgs) Handles btnMakeARPR.Click
        'UiControler作成
        glbCallFromWorkFlow = UiCntrl.RelUICall.ARPT_INPUT


        '発注受領書データ作成
        Me.tabMain.SelectedTab = Me.tabARPT
    End Sub

    Private Sub btnExportARPT_Click(sender As Object, e As EventArgs) Handles btnExportARPT.Click
        '書出可or取込可？
        If chkServerInfo(glbAutoExpFlg, 1) = False Then Return 'SERVER Info check

        '書出別
        glbExportMode = 3

        '発注書書出画面を開く(ExcelまたはPDFファイルの作成)
        Call dlgExport_DALTETEC.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' The tab is changed first, because tabMain_Selected stops any running blink; Timer1 is then
    ''' started with blink mode PARST_MASTER and a count of 20.
    ''' </summary>
    Private Sub btnUpdateParts_Click(sender As Object, e As EventArgs) Handles btnUpdateParts.Click
        'UiControler作成
        glbCallFromWorkFlow = 0

        Me.tabMain.SelectedTab = Me.tabParts


        glbBrinkMode = UiCntrl.BlinkMode.PARST_MASTER
        glbTimerCnt = 20
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Same blink sequence as btnUpdateParts_Click, but it opens the master page.
    ''' </summary>
    Private Sub btnUpdateMaster_Click(sender As Object, e As EventArgs) Handles btnUpdateMaster.Click
        'UiControler作成
        glbCallFromWorkFlow = 0

        Me.tabMain.SelectedTab = Me.tabMaster

        glbBrinkMode = UiCntrl.BlinkMode.PARST_MASTER
        glbTimerCnt = 20
        Timer1.Enabled = True
    End Sub

    Private Sub btnReviewHistory_Click(sender As Object, e As EventArgs) Handles btnReviewHistory.Click
        'UiControler作成
        glbCallFromWorkFlow = 0
        Me.tabMain.SelectedTab = Me.tabHistory

    End Sub

    Private Sub btnPASSWD_Click(sender As Object, e As EventArgs) Handles btnPASSWD.Click
        dlgPassword.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' OP.ヘルプボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCTRL_Click(sender As Object, e As EventArgs) Handles btnCTRL.Click

        ' OPエラー無効
        Timer3.Enabled = False

        ' Timer3 is turned off before the option dialog and is not turned back on here.
        dlgOption.ShowDialog(Me)
    End Sub

    Private Sub btnBackupRestore_Click(sender As Object, e As EventArgs) Handles btnBackupRestore.Click
        Dim objBackup As New BackupLib.clsBackupLib()
        ' Backup settings are copied from the current application state before the run.
        objBackup.pSysType = "2"
        objBackup.pLANG = glbAppInfo.LANG
        objBackup.pAppPath = Application.StartupPath
        objBackup.pApptitle = glbAppInfo.TITLE
        objBackup.pINIPath = glbINIPATH
        objBackup.pDBPath = glbAppInfo.DB_PATH
        objBackup.pCompanyID = glbCompanyID
        objBackup.pCompanyCODE = glbCompanyCODE
        objBackup.pShipCode = glbAppInfo.SHIP_CODE

        Try
            objBackup.RunBackup(Me)
        Catch ex As Exception
            ' A failed backup is only logged; the user sees no message from this handler.
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
        End Try

        objBackup = Nothing
    End Sub

    Private Sub btnPartsPrint_Click(sender As Object, e As EventArgs) _
                                    Handles btnPartsPreview.Click, btnPartsPrint.Click
        Dim clickedButton As Button = CType(sender, Button)

        Dim viewer As dlgReportViewer = New dlgReportViewer()

        ' With an empty parts sheet, the viewer is disposed and no report is created.
        If sprParts.Sheets(0).Rows.Count = 0 Then
            viewer.Dispose()
            Return
        End If

        viewer.p_targetReport = New arPartsList()

        If clickedButton.Equals(Me.btnPartsPreview) Then
            ' プレビュー
            viewer.p_preview = True
            viewer.ShowDialog(Me)
        Else
            ' 直接出力
            viewer.p_preview = False
            viewer.ShowDialog(Me)
        End If
        viewer.Dispose()
    End Sub

    Private Sub opt_ViewCheckedChanged(sender As Object, e As EventArgs) _
                                        Handles optPartsAll.CheckedChanged, optPartsST.CheckedChanged, optPartsUndlv.CheckedChanged

        Dim rd As RadioButton = CType(sender, RadioButton)

        ' While events are suppressed, as when sprSHIP_CellClick sets these buttons, nothing
        ' happens, not even the Excel button update.
        If glbSkipEvnt = True Then Return

        ' The ST view turns the Excel button off; the other two views turn it on.
        If optPartsST.Checked Then
            btnExcel.Enabled = False
        Else
            btnExcel.Enabled = True
        End If

        ' Only the button that becomes checked acts. If the critical list is shown, the filter is
        ' cleared and the whole parts page is rebuilt instead of only reloading the list.
        If rd.Checked Then
            '========================================
            '部品リスト重要を解除するとタブが踏み直されてしまい、
            '売上部品ボタンが凹んだままになってしまう。
            '回避策として遷移でタブボタンを制御する
            '========================================
            If lblPartsTitle.Text = setIfLangText("- Parts List (Critical) -", "- 部品リスト (重要) -") Then
                glbFilter.Enable = False
                glbFilter.Critical = False
                glbFilter.StrWhere = ""
                setPartsTab()
            Else
                setPartsList()
            End If
        End If

    End Sub

    Private Sub sprParts_CellClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles sprParts.CellClick
        ' Only header clicks are handled. Column 0 with RowHeader also set (the corner cell)
        ' resets column widths, column 6 opens the TMSA dialog, and column 13 enters order input
        ' mode and starts editing unless AUTHOR is 5.
        If e.ColumnHeader Then
            Select Case e.Column
                Case 0  'ソート
                    If e.RowHeader Then
                        Call setColumnWidth(3, 1, True)
                    End If


                Case 6  'ＴＭＳＡ部品
                    dlgTMSA.ShowDialog(Me)

                Case 13
                    If glbAppInfo.AUTHOR <> 5 Then
                        Call SetPartsInputMode(m_bUpdateP, m_bEditP)
                        sprParts.StartCellEditing(e, False)
                    End If
            End Select
        End If

    End Sub

    Private Sub sprParts_EditModeOn(ByVal sender As Object, ByVal e As System.EventArgs) Handles sprParts.EditModeOn
        ' In permanent edit mode, key presses go to the editing control rather than the spread, so
        ' the same filter is attached there once per edit session.
        If sprParts.EditModePermanent Then
            If prv_KeyEventMapping = False Then
                Dim psCallback As New System.Windows.Forms.KeyPressEventHandler(AddressOf sprParts_KeyPress)
                AddHandler sprParts.EditingControl.KeyPress, psCallback
                prv_KeyEventMapping = True
            End If
        End If
    End Sub

    Private Sub sprParts_EditModeOff(ByVal sender As Object, ByVal e As System.EventArgs) Handles sprParts.EditModeOff
        If sprParts.EditModePermanent Then
            If prv_KeyEventMapping = True Then
                ' A new delegate for the same method and instance compares equal to the one added,
                ' so RemoveHandler detaches the handler attached in EditModeOn.
                Dim psCallback As New System.Windows.Forms.KeyPressEventHandler(AddressOf sprParts_KeyPress)
                RemoveHandler sprParts.EditingControl.KeyPress, psCallback
                prv_KeyEventMapping = False
            End If
        End If
    End Sub

    Private Sub sprParts_KeyPress(sender As Object, e As KeyPressEventArgs) Handles sprParts.KeyPress
        If sprParts.EditModePermanent Then
            ' Digits 0 to 9 (codes 48 to 57) pass through, and Escape, Space and Backspace pass
            ' unchanged. Enter is consumed and moves to the same column one row down, staying put
            ' on the last row. Any other key, such as "a" (97), is replaced with a null character
            ' and is not typed.
            Dim keyValue As Integer = Asc(e.KeyChar)
            If (keyValue < 48 OrElse keyValue > 57) Then
                Select Case keyValue
                    Case Keys.Escape, Keys.Space
                    Case Keys.Back
                    Case Keys.Enter
                        e.Handled = True
                        If (sprParts.Sheets(0).ActiveRowIndex + 1 < sprParts.Sheets(0).RowCount) Then
                            sprParts.Sheets(0).SetActiveCell(sprParts.Sheets(0).ActiveRowIndex + 1, sprParts.Sheets(0).ActiveColumnIndex)
                        End If
                    Case Else
                        e.KeyChar = vbNullChar
                End Select
            End If
        End If
    End Sub

    Private Sub sprParts_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles sprParts.LeaveCell
        Dim sprObj As FpSpread = CType(sender, FpSpread)

        ' During permanent editing, every move to another column is sent back to column 13, so
        ' only the order quantity column can be edited.
        If sprParts.EditModePermanent AndAlso e.NewColumn <> 13 Then
            e.NewColumn = 13
        End If

        '行番号や列位置を外れている時は無視！
        If (e.NewRow < 0 Or e.NewRow >= sprObj.Sheets(0).RowCount) = False Then
            ' Same 1-based "row / total" counter as the import/export history sheet, shown in the
            ' status strip.
            stsDBSIZE.Text = (e.NewRow + 1).ToString & " / " & sprObj.Sheets(0).RowCount.ToString
            StatusStrip1.Refresh()
        End If


    End Sub


    ''' <summary>
    ''' 発注数変更時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub sprPrts_Change(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.ChangeEventArgs) Handles sprParts.Change
        ' Recalculates one row after an order quantity change: remaining = column 12 − (column 13
        ' + column 14). For example, 10 − (4 + 3) = 3 stores "3" in column 15 and puts the marker
        ' in column 5; 10 − (8 + 3) = −1 stores "0", clears the marker and turns the row white.
        Dim sheetView1 As FarPoint.Win.Spread.SheetView = Me.sprParts.Sheets(0)

        Dim RemQty, RcvQty, orderQty, ordSetQty As Short

        '発注数入力時
        If glbSkipEvnt = True Then Return
        ' Only edits to an unlocked column 13 made outside code-driven updates are handled.
        If e.Column <> 13 Then Return
        If sheetView1.Columns(e.Column).Locked = True Then Return

        'Nodata時、0とする
        If IsNumeric(sheetView1.Cells(e.Row, e.Column).Value) = False Then
            ' A blank or non-numeric entry is stored as 0, so the quantity conversion below always
            ' has a number.
            sheetView1.Cells(e.Row, e.Column).Value = 0
        End If

        '発注数取得()
        RemQty = CShort(Convert.ToInt32(sheetView1.Cells(e.Row, 12).Value))

        '発注数入力(+保留数)
        RcvQty = CShort(Convert.ToInt32(sheetView1.Cells(e.Row, e.Column).Value))
        ' Convert.ToInt32 turns an empty cell into 0. Values outside the Short range make CShort
        ' throw an OverflowException.
        orderQty = CShort(Convert.ToInt32(sheetView1.Cells(e.Row, 14).Value))

        '残数計算
        ' 必要数-（発注数+保留数）
        ordSetQty = CShort(RemQty - (RcvQty + orderQty))

        '残数セット
        sheetView1.Cells(e.Row, 15).Value = IIf(ordSetQty >= 0, ordSetQty, 0).ToString

        '不足状態
        If ordSetQty > 0 Then
            ' A positive remainder marks the row as short with the same marker text used on the
            ' ship sheet.
            sheetView1.Cells(e.Row, 5).Value = lblCMark.Text
        Else
            sheetView1.Cells(e.Row, 5).Value = ""
            sheetView1.Rows(e.Row).BackColor = Color.White
        End If

        '更新フラグON
        m_bUpdateP = True

    End Sub


End Class
