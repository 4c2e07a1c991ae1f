Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports log4net

Module mdlCSMDTab
    ''' <summary>
    ''' Shared log4net logger for the module; every method writes BEGIN and END trace lines through
    ''' it, and SQL writes and caught exceptions are logged at Info and Error level.
    ''' </summary>
    Private ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ' 消耗部品取得時の並び順種別（0:前回先頭、1:入荷予定在後尾）
    Public glbConsumedHistorySortType As Integer

    'Category Master & CSMD
    Public gCSMDDispMode As Integer
    ''' <summary>
    ''' Cache of the CSMD_History rows for the current glbCSMDListId. findCSMDHistory("OPEN") fills
    ''' it, "GET" searches it and "CLOSE" disposes it, so it is usable only between those calls
    ''' inside setCSMDPartsList.
    ''' </summary>
    Private g_dtCSMDHistory As DataTable

    ''' <summary>
    ''' Column indices of the sprCSMD sheet, numbered upward from 0: TOP is 0, CSMD is 14,
    ''' PARTS_Master_ID is 21, CSMD_History_ID is 23 and Dwg_No2 is 26. setCSMDPartsList fills its
    ''' data array by these indices, so inserting a member shifts every later column.
    ''' </summary>
    Public Enum CSMDClm
        ''' <summary>
        ''' Column 0 becomes a checkbox in list mode 1, checked when the part already has a history
        ''' row in the current list; selectCSMD reads and toggles it.
        ''' </summary>
        TOP = 0
        EquipCode
        PartsCode
        EquipName
        PartsName
        Shortage
        Category
        Mfg_Code
        DWGNo
        UNIT
        WORKING
        STD
        ONHND
        ''' <summary>
        ''' Filled with 0 in every loaded row and hidden at the end of setCSMDPartsList.
        ''' </summary>
        Empty1
        CSMD
        ItemCode
        BudgetCode
        UNIT_PRICE
        StoresShortName
        Stores_Code2
        REMARKS
        PARTS_Master_ID
        ''' <summary>
        ''' Filled with an empty string in every loaded row and hidden like Empty1.
        ''' </summary>
        Empty2
        CSMD_History_ID
        MakerName
        Dwg_No1
        Dwg_No2
    End Enum


    '---------------------------------------------------------------------
    '   【CSMD】処理機能選択時の待機画面を作成する
    '       :
    '   戻 り 値:   void
    '---------------------------------------------------------------------
    Public Sub setCSMDTab()

        ' Prepares the CSMD tab: header texts, date picker format, language labels and column 0.
        ' It then sets glbCSMDListId to -1 and hands over to setCSMDDisp for the list content. All
        ' of this runs only when SYSMODE is 0.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Any other SYSMODE returns at the Else branch before glbCSMDListId is reset or anything
        ' is displayed.
        If (glbAppInfo.SYSMODE = 0) Then
            Call setCSMDInputFrowMode(0)    '入力欄の選択肢を設定する
            Call setCSMDDispMode(0)         '有効ボタンをセットする
            '船名
            frmMain_DALTETEC.lblCSMDSHIP.Text = makeShipTitle(1)
            ' The Category header cell is a button cell, so its caption is set through the cast
            ' ButtonCellType.Text rather than the cell Text; the value comes from getControlValue.
            CType(frmMain_DALTETEC.sprCSMD.Sheets(0).ColumnHeader.Cells(0, CSMDClm.Category).CellType, FarPoint.Win.Spread.CellType.ButtonCellType).Text = getControlValue("CONTROL_VAL1")
            '作成日
            frmMain_DALTETEC.dtpCSMDDate.MinDate = GetMinDate() 'DateTimePickerのカレンダー機能の仕様のため、作成日（Made_on）に合わせる
            ' The picker format and the masked box mask both come from the application options;
            ' updateCSMDList later reads dtptCSMDDate.Text back through convStrDate.
            frmMain_DALTETEC.dtpCSMDDate.CustomFormat = glbAppOpt.strDATE_FMT
            frmMain_DALTETEC.dtptCSMDDate.Mask = glbAppOpt.strDATE_MSK
            '在庫数の種類 
            frmMain_DALTETEC.sprCSMD.Sheets(0).ColumnHeader.Cells(0, CSMDClm.STD).Text = getControlValue("CONTROL_VAL2")

            'オプション設定：消耗部品の場所設定
            If getOptionValue("OPTION_FLAG19") = "1" Then
                ' With OPTION_FLAG19 set to 1, the ItemCode and BudgetCode headers get English
                ' product labels; in Japanese mode they are overwritten again below.
                With frmMain_DALTETEC.sprCSMD.Sheets(0).ColumnHeader
                    .Cells(0, CSMDClm.ItemCode).Text = "Product No."
                    .Cells(0, CSMDClm.BudgetCode).Text = "Product" & vbCrLf & "Code"
                End With
            End If

            '日本語モード
            If (glbAppInfo.LANG = 1) Then
                '消耗品リスト
                Call setJText(frmMain_DALTETEC.lblCSMDTitle, "- 消耗部品リスト - ", True, 0.0F)
                '部品データの詳細
                Call setJText(frmMain_DALTETEC.btnCSMDDetail, "部品データ詳細", True, 0.0F)
                '修正
                Call setJText(frmMain_DALTETEC.btnCSMDModify, "修正", True, 0.0F)
                '追加
                Call setJText(frmMain_DALTETEC.btnCSMDAppend, "追加", True, 0.0F)
                '削除
                Call setJText(frmMain_DALTETEC.btnCSMDDelete, "削除", True, 0.0F)
                'フィルタ
                Call setJText(frmMain_DALTETEC.btnCSMDFilter, "フィルタ", True, 0.0F)
                '印刷
                Call setJText(frmMain_DALTETEC.btnCSMDPrint, "印刷", True, 0.0F)
                'プレビュー
                Call setJText(frmMain_DALTETEC.btnCSMDPreview, "プレビュー", True, 0.0F)
                'メニュー
                Call setJText(frmMain_DALTETEC.btnCSMDMenu, "メニュー", True, 0.0F)
                'コード検索
                Call setJText(frmMain_DALTETEC.btnCSMDSearch, "コード検索", True, 0.0F)
                'コード入力
                Call setJText(frmMain_DALTETEC.btnCSMDCodeInput, "コード入力", True, 0.0F)
                '消費データ(日付/保守)の選択
                Call setJText(frmMain_DALTETEC.btnCSMDSelDateMaint, "消費データ(日付/保守)の選択", True, 0.0F)
                '消耗部品の選択
                Call setJText(frmMain_DALTETEC.btnCSMDSelParts, "消耗部品の選択 ", True, 0.0F)
                '消耗部品数の入力
                Call setJText(frmMain_DALTETEC.btnCSMDInputQty, "消耗部品数の入力", True, 0.0F)
                '完了
                Call setJText(frmMain_DALTETEC.btnCSMDComplete, "完了", True, 0.0F)
                '消費日
                Call setJText(frmMain_DALTETEC.lblCSMDDate, "消費日", True, 0.0F)
                '保守コード
                Call setJText(frmMain_DALTETEC.lblCSMDMainteCode, "保守コード", True, 0.0F)
                '保守作業
                Call setJText(frmMain_DALTETEC.lblCSMDItem, "保守作業", True, 0.0F)
                '作成日
                Call setJText(frmMain_DALTETEC.lblCSMDMadeOn, "作成日", True, 0.0F)
                '作成者
                Call setJText(frmMain_DALTETEC.lblCSMDMadeBy, "作成者", True, 0.0F)
                '[CSMD]
                With frmMain_DALTETEC.sprCSMD.Sheets(0).ColumnHeader
                    .Cells(0, CSMDClm.EquipCode).Text = "コード"
                    .Cells(0, CSMDClm.EquipName).Text = "機器名称"
                    .Cells(0, CSMDClm.PartsName).Text = "部品名称"
                    .Cells(0, CSMDClm.Shortage).Note = "* : 部品在庫不足"
                    .Cells(0, CSMDClm.Mfg_Code).Text = "メーカーコード"
                    .Cells(0, CSMDClm.DWGNo).Text = "図面番号"
                    .Cells(0, CSMDClm.UNIT).Text = "単位"
                    .Cells(0, CSMDClm.WORKING).Text = "稼働数"
                    ' The STD header was set from CONTROL_VAL2 above. Only the exact text "Rule"
                    ' selects the legal-stock label; any other value gets the standard-stock
                    ' label.
                    If .Cells(0, CSMDClm.STD).Text = "Rule" Then
                        .Cells(0, CSMDClm.STD).Text = "法定" & vbCrLf & "在庫数"
                    Else
                        .Cells(0, CSMDClm.STD).Text = "標準" & vbCrLf & "在庫数"
                    End If

                    .Cells(0, CSMDClm.ONHND).Text = "実" & vbCrLf & "在庫数"
                    .Cells(0, CSMDClm.Empty1).Text = "受領数"
                    .Cells(0, CSMDClm.CSMD).Text = "消耗" & vbCrLf & "部品数"
                    'オプションの設定
                    If getOptionValue("OPTION_FLAG19") = "0" Then
                        ' OPTION_FLAG19 decides these two headers again for Japanese, matching the
                        ' choice made for English above.
                        .Cells(0, CSMDClm.ItemCode).Text = "図面情報" & vbCrLf & "(頁、品名番号)"
                        .Cells(0, CSMDClm.BudgetCode).Text = "予算" & vbCrLf & "区分"
                    Else
                        .Cells(0, CSMDClm.ItemCode).Text = "品名番号"
                        .Cells(0, CSMDClm.BudgetCode).Text = "品名" & vbCrLf & "コード"
                    End If
                    .Cells(0, CSMDClm.UNIT_PRICE).Text = "価格"
                    .Cells(0, CSMDClm.StoresShortName).Text = "仕入先業者"
                    .Cells(0, CSMDClm.REMARKS).Text = "備考"
                End With
            End If
            '
            'プロテクト解除
            frmMain_DALTETEC.sprCSMD.Sheets(0).ColumnHeader.Cells(0, 0).Text = ""
            ' Column 0 starts as a general cell with an empty header; setCSMDPartsList turns it
            ' into a checkbox column only for list mode 1.
            frmMain_DALTETEC.sprCSMD.Sheets(0).Columns(0).CellType = New FarPoint.Win.Spread.CellType.GeneralCellType


        Else
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return
        End If

        ' -1 tells setCSMDHeaderData to show the newest CSMD_List row by CSMD_L_ID instead of a
        ' specific list. The glbPmsToSpics path in setCSMDDisp overwrites it with the linked list
        ' ID.
        glbCSMDListId = -1   '新規作成を表す

        ' Loads the header fields and the parts grid for the mode found there; column widths are
        ' applied only after the grid holds its rows.
        Call setCSMDDisp()  'ヘッダ、データ初期表示

        'スプレッドの幅を設定する
        Call setColumnWidth(1, 1, False)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    '---------------------------------------------------------------------
    'ヘッダーデータと消耗部品リストの表示
    '   [引数]
    '       :
    '   [戻り値] 
    '       : 
    '
    Public Function setCSMDDisp() As Boolean

        ' Chooses a display mode from 1 to 4 and applies it. For menu entry, expand and the
        ' glbPmsToSpics path, the mode comes from setCSMDHeaderData; glbCallFromWorkFlow 22, 23
        ' and 24 set it directly. The mode then fixes the step buttons, visible controls, the
        ' parts list variant and whether the sheet can be edited. The function always returns
        ' True.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Outside the glbPmsToSpics path, mode stays 0 when glbCallFromWorkFlow is none of 0, 21,
        ' 22, 23 or 24. In that case no mode branch below runs and only the read-only and focus
        ' steps apply.
        Dim mode As Integer

        ' フォーム内の操作を制御する
        glbSkipEvnt = True

        ' 消耗部品取得時の並び順種別を初期化
        glbConsumedHistorySortType = 0

        ' This path first creates or copies data as glbPmsToSpics asks, then makes sure an open
        ' list exists. It then shows the list whose ID glbPmsToSpics.csmd_list_id holds, which
        ' makeNewConsumedPmsToSpics may just have replaced with the new list.
        If glbPmsToSpics.Mode = 1 Then
            '-----------------------------------------------------------------------
            ' PMSから連携されてきた場合
            '-----------------------------------------------------------------------
            If glbPmsToSpics.initial = 1 Then
                ' 行番組パラメータに「CSMD_List_ID」が無い場合は、初回（初期）と判断
                ' 消耗部品データをPMSから連携されたデータで作成する
                makeNewConsumedPmsToSpics(0)
            ElseIf glbPmsToSpics.csmd_new = 1 Then
                ' 新規CSMD_List作成画面で「作成」が押された場合
                ' 消耗部品データを新規作成する
                makeNewConsumedPmsToSpics(1)
            Else
                ' 再表示依頼の場合は、今やっていることを復元するための表示を行う
                ' 検索するためのデフォルトのソート種別を指定する
                glbConsumedHistorySortType = 2
            End If

            ' ステータスがOFFの消耗品リストが一件も無ければ、消耗品リストのデータを作成する
            If chkCsmdListStatusOff() = False Then
                ' ログインユーザーのアクセス制御がCSMDのものと異なり、
                ' CSMDはリーダー以上で作成できるようになっているため、
                ' ログインユーザーのアクセス制御が許可していなくても作成する
                Call appendCsmdList()
            End If

            ' CSMD_List_IDを設定する
            glbCSMDListId = glbPmsToSpics.csmd_list_id
            glbPMS_CSMDListId = glbCSMDListId

            ' 消耗品リストのデータを表示する
            mode = setCSMDHeaderData()

            ' 画面を表示する
            frmMain_DALTETEC.WindowState = System.Windows.Forms.FormWindowState.Maximized
            ' Maximizes and activates the main form so the linked list is shown in front.
            frmMain_DALTETEC.Activate()

            ' Clearing Mode makes the next call take the glbCallFromWorkFlow path instead of
            ' repeating the creation steps above.
            glbPmsToSpics.Mode = "0"
        Else
            ' Values 0 and 21 read the mode from the stored list, while 22, 23 and 24 force modes
            ' 2, 3 and 4 without reading CSMD_List.
            Select Case glbCallFromWorkFlow
                ' メニューから遷移した場合
                Case 0
                    ' 消耗品リストのデータを表示する
                    mode = setCSMDHeaderData()

                    ' 検索項目指定画面で展開ボタンが押された場合
                Case 21
                    ' CSMD_List画面でstatusが0のレコードがひとつも無かったら追加する
                    If chkCsmdListStatusOff() = False Then
                        ' Expand creates a list only when no list with status off exists, so
                        ' repeated expands reuse the open list instead of adding empty ones.
                        appendCsmdList()
                    End If

                    ' 消耗品リストのデータを表示する
                    mode = setCSMDHeaderData()

                    ' 操作画面で消耗品ボタンが押された場合
                Case 22
                    ' CSMD_List is not read here, so glbCSMDListId must already point at the list
                    ' whose history setCSMDPartsList(1) will check.
                    mode = 2
                    ' 操作画面でバッチ実行ボタンが押された場合
                Case 23
                    mode = 3
                    ' 操作画面で在庫確認ボタンが押された場合
                Case 24
                    mode = 4
            End Select
        End If



        ' データ表示モード専用モード
        Select Case mode
            ' Mode 1 means no list was found and everything is read-only. setCSMDPartsList(0)
            ' fills no rows, because its loop handles only list modes 1 and 2, so the grid ends
            ' empty.
            Case 1
                Call setCSMDInputFrowMode(0)    '入力欄の選択肢を設定する
                Call setCSMDDispMode(0)         '有効ボタンをセットする
                Call setCSMDPartsList(0)        '消耗部品リストを出力する
                Call setOperationMode(frmMain_DALTETEC.sprCSMD.Sheets(0), 2) '編集不可
                ' The selection column cannot take focus here; only mode 2 lets the cursor into
                ' it.
                frmMain_DALTETEC.sprCSMD.Sheets(0).Columns(CSMDClm.TOP).CanFocus = False
                CType(frmMain_DALTETEC.sprCSMD.Sheets(0).Columns(CSMDClm.CSMD).CellType, FarPoint.Win.Spread.CellType.GeneralCellType).ReadOnly = False
                'カーソルの位置（在庫数）へ移動
                frmMain_DALTETEC.sprCSMD.Sheets(0).SetActiveCell(0, CSMDClm.WORKING)
                ' Scrolls the view to the WORKING cell before the active cell is moved on to the
                ' quantity column.
                frmMain_DALTETEC.sprCSMD.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                '消費数の設定へ移動
                frmMain_DALTETEC.sprCSMD.Sheets(0).SetActiveCell(0, CSMDClm.CSMD)
                ' Edit mode is not kept permanent, so cells enter editing only when the user
                ' starts it.
                frmMain_DALTETEC.sprCSMD.EditModePermanent = False
                frmMain_DALTETEC.sprCSMD.EditModeReplace = False

            ' Mode 2 is an open list without history rows, so parts are being selected.
            ' setCSMDPartsList(1) shows all parts with a checkbox in column TOP, which is made
            ' focusable so selectCSMD can toggle it.
            Case 2
                Call setCSMDInputFrowMode(1)    '入力欄の選択肢を設定する
                Call setCSMDDispMode(1)         '有効ボタンをセットする
                Call setCSMDPartsList(1)        '消耗部品リストを出力する
                Call setOperationMode(frmMain_DALTETEC.sprCSMD.Sheets(0), 2) '編集不可
                frmMain_DALTETEC.sprCSMD.Sheets(0).Columns(CSMDClm.TOP).CanFocus = True
                CType(frmMain_DALTETEC.sprCSMD.Sheets(0).Columns(CSMDClm.CSMD).CellType, FarPoint.Win.Spread.CellType.GeneralCellType).ReadOnly = False
                'カーソルの位置（在庫数）へ移動
                frmMain_DALTETEC.sprCSMD.Sheets(0).SetActiveCell(0, CSMDClm.WORKING)
                frmMain_DALTETEC.sprCSMD.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                '消費数の設定へ移動
                frmMain_DALTETEC.sprCSMD.Sheets(0).SetActiveCell(0, CSMDClm.TOP)
                frmMain_DALTETEC.sprCSMD.EditModePermanent = False
                frmMain_DALTETEC.sprCSMD.EditModeReplace = False

            ' Mode 3 is an open list with history rows, so quantities are entered. Only parts
            ' already in the list are shown; the sheet is editable, edit mode stays on, and typing
            ' replaces the cell content.
            Case 3
                Call setCSMDInputFrowMode(2)    '入力欄の選択肢を設定する
                Call setCSMDDispMode(2)         '有効ボタンをセットする
                Call setCSMDPartsList(2)        '消耗部品リストを出力する
                Call setOperationMode(frmMain_DALTETEC.sprCSMD.Sheets(0), FarPoint.Win.Spread.OperationMode.Normal) '編集可
                frmMain_DALTETEC.sprCSMD.Sheets(0).Columns(CSMDClm.TOP).CanFocus = False
                CType(frmMain_DALTETEC.sprCSMD.Sheets(0).Columns(CSMDClm.CSMD).CellType, FarPoint.Win.Spread.CellType.GeneralCellType).ReadOnly = False
                'カーソルの位置を消費数へ移動
                frmMain_DALTETEC.sprCSMD.Sheets(0).SetActiveCell(0, CSMDClm.WORKING)
                frmMain_DALTETEC.sprCSMD.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                frmMain_DALTETEC.sprCSMD.Sheets(0).SetActiveCell(0, CSMDClm.CSMD)
                frmMain_DALTETEC.sprCSMD.EditModePermanent = True
                frmMain_DALTETEC.sprCSMD.EditModeReplace = True
                Dim inptmap As New FarPoint.Win.Spread.InputMap
                ' Maps Enter to no action while the grid or a child of it has focus, so Enter does
                ' not move the cell while quantities are typed. None of the other mode branches
                ' here restores the mapping.
                frmMain_DALTETEC.sprCSMD.GetInputMap(FarPoint.Win.Spread.InputMapMode.WhenAncestorOfFocused).Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Enter, System.Windows.Forms.Keys.None), FarPoint.Win.Spread.SpreadActions.None)

            ' Mode 4 is a confirmed list: the same rows as mode 3 but read-only, with the CSMD
            ' column itself locked.
            Case 4
                '在庫クリックの場合
                Call setCSMDInputFrowMode(0)    '入力欄の選択肢を設定する
                Call setCSMDDispMode(0)         '有効ボタンをセットする
                Call setCSMDPartsList(2)        '消耗部品リストを出力する
                Call setOperationMode(frmMain_DALTETEC.sprCSMD.Sheets(0), 2) '編集不可
                frmMain_DALTETEC.sprCSMD.Sheets(0).Columns(CSMDClm.TOP).CanFocus = False
                CType(frmMain_DALTETEC.sprCSMD.Sheets(0).Columns(CSMDClm.CSMD).CellType, FarPoint.Win.Spread.CellType.GeneralCellType).ReadOnly = True
                'カーソルの位置（在庫数）へ移動
                frmMain_DALTETEC.sprCSMD.Sheets(0).SetActiveCell(0, CSMDClm.WORKING)
                frmMain_DALTETEC.sprCSMD.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                '消費数の設定へ移動
                frmMain_DALTETEC.sprCSMD.Sheets(0).SetActiveCell(0, CSMDClm.CSMD)
                frmMain_DALTETEC.sprCSMD.EditModePermanent = False
                frmMain_DALTETEC.sprCSMD.EditModeReplace = False

        End Select

        ' AUTHOR 5 forces a read-only sheet whatever mode was applied above, including the
        ' editable mode 3.
        Dim isCSMD As Boolean = False

        '閲覧画面設定(isCSMD=True閲覧モード)（読み込み可、編集可）
        If glbAppInfo.AUTHOR = 5 Then
            isCSMD = True
        End If

        If isCSMD Then
            Call setOperationMode(frmMain_DALTETEC.sprCSMD.Sheets(0), 2) '編集不可
            frmMain_DALTETEC.sprCSMD.EditModePermanent = False
            frmMain_DALTETEC.sprCSMD.EditModeReplace = False
        End If
        'CSMDバッチ処理は実行モード=WF_CSMDで設定
        glbCallFromWorkFlow = 0

        ' Selects the first cell and focuses the grid before glbSkipEvnt is cleared.
        frmMain_DALTETEC.sprCSMD.Sheets(0).AddSelection(0, 0, 1, 1)
        frmMain_DALTETEC.sprCSMD.Focus()

        ' フォーム内の操作を有効にする
        glbSkipEvnt = False

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Return True
    End Function

    '**********************************************************************
    '消耗品リストのデータを表示する
    '   [引数]
    '           :
    '   [戻り値]
    '       消耗品リストのModeを返す
    '       1 : 閲覧
    '       2 : 入力
    '       3 : バッチ実行
    '       4 : 在庫確認
    '**********************************************************************
    Private Function setCSMDHeaderData() As Integer

        ' Reads one CSMD_List row, fills the header controls from it and maps its state to a
        ' display mode: 1 when no row matches, 2 when the list is open with no history rows, 3
        ' when open with history rows, 4 when Status is set. It also rewrites glbCSMDListId from
        ' the row, or sets it to 0 when none is found.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim rd As Object = Nothing

        Dim strSQL As String    'SQL 文
        Dim strSave As String   '消費日を一時的に保管
        Dim retMode As Integer

        '入力画面でCSMD_Listの最終行を表示()  
        strSQL = "SELECT * FROM CSMD_List "
        ' The queries here filter on COMPANY_ID, SHIP_ID and DEPT_CODE='E'. When INIT_DEPT is 0,
        ' the text ='E' is replaced by <>'E', so the same statement then selects every other
        ' department.
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        ' With -1 there is no ID filter and rows come newest first by CSMD_L_ID, so the single
        ' Read below takes the latest list. Example: lists keyed 12 and 15 → the row keyed 15 is
        ' shown.
        If glbCSMDListId < 0 Then
            'データ表示モードの場合
            strSQL = strSQL & "ORDER BY CSMD_L_ID DESC;"
        Else
            '作成画面の場合
            strSQL = strSQL & "AND CSMD_List_ID=" & glbCSMDListId & ";"
        End If
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        'openDatabase
        cnn = openDatabase(glbCNN_SHPDB)
        'SQLからデータを取得するSQLコマンドの設定
        Call setCommandObj(cmd, cnn, strSQL)
        'データリーダーの生成
        rd = setDataReader(cmd)


        'データリーダーから１件読み込む
        If Not rd.HasRows Then
            'CSMD_Listにデータが無い場合
            '入力コントロールのクリア
            frmMain_DALTETEC.sprCSMD.Sheets(0).ColumnHeader.Cells(0, 0).Text = ""
            frmMain_DALTETEC.sprCSMD.Sheets(0).Columns(0).CellType = New FarPoint.Win.Spread.CellType.GeneralCellType
            frmMain_DALTETEC.dtpCSMDDate.Text = ""
            frmMain_DALTETEC.dtptCSMDDate.Text = ""
            frmMain_DALTETEC.txtlCSMDMadeOn.Text = ""
            frmMain_DALTETEC.txtlCSMDMadeBy.Text = ""
            frmMain_DALTETEC.txtCSMDMainteCode.Text = ""
            frmMain_DALTETEC.txtCSMDItem.Text = ""
            ' 0 marks that no list exists; findCSMDHistory and appendCSMDHistory then use 0 as the
            ' list ID.
            glbCSMDListId = 0
            retMode = 1
        Else
            'CSMD_Listにデータがある場合
            Call rd.Read()

            ''******消耗日　カレンダの設定 ****************************'
            frmMain_DALTETEC.dtpCSMDDate.Value = DECODE_Date(rd("Consumed_Date"), 4)
            ' The same Consumed_Date is decoded twice with different format codes: once as the
            ' picker value, once as text for the masked box.
            strSave = DECODE_Date(rd("Consumed_Date"), 6)
            frmMain_DALTETEC.dtptCSMDDate.Text = strSave
            '******作成日**************************************************'
            frmMain_DALTETEC.txtlCSMDMadeOn.Text = DECODE_Date(rd("Made_On"), 6)
            '******作成者**************************************************'
            frmMain_DALTETEC.txtlCSMDMadeBy.Text = DECODE_Str(rd("Made_By"))
            '******保守コード**********************************************'
            frmMain_DALTETEC.txtCSMDMainteCode.Text = rd("MAINTENANCE_CODE")
            '******保守作業************************************************'
            frmMain_DALTETEC.txtCSMDItem.Text = rd("maintenance_item")
            '******CSMD_ListID**************************************************'
            glbCSMDListId = rd("CSMD_List_ID")

            ' Status False means the list is still open, and the mode then depends on how many
            ' CSMD_History rows point at it. Example: an open list with 3 history rows → mode 3;
            ' with 0 rows → mode 2.
            If Not CBool(rd("Status")) Then
                '入力画面でCSMD_Listのstatusが未確定の場合
                'CSMD_Historyのデータ数を取得する
                If chkCsmdHistoryCnt(glbCSMDListId) = 0 Then
                    'CSMD_Historyのデータが存在しない場合
                    retMode = 2                                             '消耗部品作成中

                Else
                    'CSMD_Historyのデータが存在する場合
                    retMode = 3                                             '消耗部品作成済(確定前)

                End If
            Else
                'CSMD_Listのstatusが現在進行形の場合（formerが確定した状態）
                retMode = 4                                                 '消耗部品作成済(確定後)

            End If
        End If

        'データリーダのクローズ
        Call closeDataReader(rd)
        'データベースのクローズ
        Call closeDatabase(cnn)
        'オブジェクトの開放
        Call subDispose(rd)
        Call subDispose(cmd)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Return retMode

    End Function


    '---------------------------------------------------------------------
    '消耗部品リストを出力する
    '   [引数]
    '       pMode   入力モード
    '   [戻り値] 
    '       : なし
    '
    Public Sub setCSMDPartsList(ByVal pMode As Integer)

        ' Rebuilds the sprCSMD grid from Parts_Master. pMode 1 shows all parts and marks those
        ' already in the current list; pMode 2 shows only parts in the current list, mostly using
        ' values from their CSMD_History row. Rows are staged in an array, loaded in one SetArray
        ' call, re-sorted and tinted, and the status bar shows the row count. Only SYSMODE 0
        ' proceeds.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim spr As FarPoint.Win.Spread.FpSpread = Nothing
        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim rd As Object = Nothing
        Dim rw As DataRow = Nothing
        ' The text of lblCMark is written into the Shortage column as the shortage marker.
        Dim mark As String = frmMain_DALTETEC.lblCMark.Text  ' 「ドット」で表示できる文字を取得
        Dim equipCode As String
        Dim partsCode As String
        Dim strSQL As String  'sql文
        Dim rowCnt As Integer
        Dim data(,) As Object 'スプレッドへ設定する値を一時的に保管する配列

        '検索文字列
        '初期化
        equipCode = ""
        partsCode = ""

        ' 処理中
        frmMain_DALTETEC.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' Any other SYSMODE returns at the Else branch without touching the grid.
        If glbAppInfo.SYSMODE = 0 Then
            'スプレッド定義
            spr = frmMain_DALTETEC.sprCSMD

            '行見出し文字指定
            'パラメータpModeの値
            '1があるときは「消耗品リスト」のうち「PMSデータ」であることを示しています
            Select Case pMode
                Case 1
                    frmMain_DALTETEC.lblCSMDTitle.Text = setIfLangText("- Parts List -", "- 部品リスト -")
                Case 2
                    frmMain_DALTETEC.lblCSMDTitle.Text = setIfLangText("- Consumed Parts List -", "- 消耗部品リスト -")
                ' pMode 0 keeps whatever title is already shown.
                Case Else

            End Select

        Else
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return
        End If

        '2013/11/07
        gCSMDDispMode = pMode
        ' gCSMDDispMode records this list mode for setCSMDInputFrowMode. The shortage header note
        ' style is 0 for pMode 1 and 1 otherwise, the same rule setCSMDInputFrowMode applies.
        spr.Sheets(0).ColumnHeader.Cells(0, CSMDClm.Shortage).NoteStyle = CType(IIf(pMode = 1, 0, 1), FarPoint.Win.Spread.NoteStyle)

        'スプレッドの表示を停止する
        spr.SuspendLayout()
        'プロテクト解除
        Select Case pMode
            ' Only pMode 1 turns column 0 into checkboxes, with an arrow glyph in the header;
            ' every other mode resets it to a plain cell.
            Case 1
                spr.Sheets(0).ColumnHeader.Cells(0, 0).Text = "⇩"
                spr.Sheets(0).Columns(0).CellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
            Case Else
                spr.Sheets(0).ColumnHeader.Cells(0, 0).Text = ""
                spr.Sheets(0).Columns(CSMDClm.TOP).CellType = New FarPoint.Win.Spread.CellType.GeneralCellType
        End Select

        'カウントして行数をセットする
        'openDatabase
        cnn = openDatabase(glbCNN_SHPDB)
        ' The count uses the same joins and filters as the data query built from it below, so the
        ' sheet and the array are sized for every candidate row. The join to CODE_CONV matches
        ' company, department, ship, equipment code and parts code.
        strSQL = "SELECT Count(*) FROM Parts_Master "
        strSQL = strSQL & "LEFT JOIN CODE_CONV ON ( Parts_Master.COMPANY_ID = CODE_CONV.COMPANY_ID) AND "
        strSQL = strSQL & "(Parts_Master.DEPT_CODE = CODE_CONV.DEPT_CODE) AND (Parts_Master.SHIP_ID = CODE_CONV.SHIP_ID) AND (Parts_Master.Equip_Code = CODE_CONV.Equip_Code) "
        strSQL = strSQL & "AND (Parts_Master." & glbPartsCodeFieldName & " = CODE_CONV." & glbPartsCodeFieldName & ") "
        strSQL = strSQL & "WHERE Parts_Master.COMPANY_ID=" & glbCompanyID & " AND Parts_Master.SHIP_ID=" & glbAppInfo.SHIP_ID & " AND Parts_Master.DEPT_CODE='E' "
        ' Parts under glbTempEquipCode are excluded from both the count and the data query.
        strSQL = strSQL & "AND Parts_Master.EQUIP_CODE<>'" & glbTempEquipCode & "' "
        'フィルタ実行 2013/6/18
        glbFilter.StrWhere = Replace(glbFilter.StrWhere, "?.", "Parts_Master.")
        ' The ?. placeholders were just replaced by Parts_Master. in the global itself, so the
        ' rewritten condition stays in glbFilter for later calls. It is appended only while the
        ' filter is enabled.
        If glbFilter.Enable Then
            strSQL = strSQL & " AND " & glbFilter.StrWhere
        End If
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        'SQLからデータを取得するSQLコマンドの設定
        Call setCommandObj(cmd, cnn, strSQL)

        ' The count sizes the sheet before any row is read. It is an upper bound: pMode 1 skips
        ' rows flagged D and pMode 2 keeps only parts found in CSMD_History, so RowCount is cut to
        ' the real number later.
        spr.Sheets(0).RowCount = cmd.ExecuteScalar()

        'データを読み込む
        '20130606
        strSQL = Replace(strSQL, "Count(*)", "Parts_Master.*")
        ' valSortType 1 orders by equipment code and then parts code; any other value puts
        ' Item_Code first. ReSort re-sorts the grid after loading either way.
        If glbAppOpt.valSortType = 1 Then
            'パーツコード順
            strSQL = strSQL & " ORDER BY Parts_Master.Equip_Code, Parts_Master." & glbPartsCodeFieldName & ";"
        Else
            strSQL = strSQL & " ORDER BY Parts_Master.Item_Code, Parts_Master.Equip_Code, Parts_Master." & glbPartsCodeFieldName & ";"
        End If

        '
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        'SQLからデータを取得するSQLコマンドの設定
        Call setCommandObj(cmd, Nothing, strSQL)
        'データリーダーの生成
        rd = setDataReader(cmd)

        ' VB array bounds are upper indices, so this allocates RowCount+1 by ColumnCount+1 cells.
        ' Example: a count of 120 gives row indices 0 to 120.
        data = New Object(spr.Sheets(0).RowCount, spr.Sheets(0).ColumnCount) {}
        '[Category Master & CSMD]
        '2013/11/07
        Call makeCategoryCode("OPEN", Nothing)
        Call findCSMDHistory("OPEN")
        Call getStoresShortName("OPEN", 0)

        rowCnt = 0

        ' Each reader row fills one array row at index rowCnt, which advances only for rows the
        ' mode keeps. With pMode 0 neither case runs and rowCnt stays 0.
        While rd.Read()
            Select Case pMode
                ' pMode 1 lists every part except those whose APPLICATION_FLAG decodes to D.
                Case 1
                    'バッチ実行画面で呼ばれた場合
                    '[Category Master & CSMD]
                    If DECODE_Str(rd("APPLICATION_FLAG")) <> "D" Then
                        ' Column 0 gets True when the part already has a history row in the
                        ' current list, which shows it checked; rw then holds that row for the
                        ' quantity and history ID below.
                        data(rowCnt, 0) = findCSMDHistory("GET", rd("PARTS_Master_ID"), rw)
                        ' GetCustomCode fills equipCode and partsCode from the raw equipment code
                        ' and the formatted parts code; these are the values written to the two
                        ' code columns.
                        Call GetCustomCode(rd("Equip_Code"), getFormatPartsCode(rd(glbPartsCodeFieldName)), equipCode, partsCode)
                        data(rowCnt, CSMDClm.EquipCode) = equipCode
                        data(rowCnt, CSMDClm.PartsCode) = partsCode
                        data(rowCnt, CSMDClm.EquipName) = DECODE_Str(rd("Equip_Name"))
                        data(rowCnt, CSMDClm.PartsName) = DECODE_Str(rd("Parts_Name"))
                        ' Only a REQD above 0 writes the marker; other rows leave the Shortage
                        ' cell empty.
                        If NULLToZERO(rd("REQD")) > 0 Then
                            data(rowCnt, CSMDClm.Shortage) = mark
                        End If
                        data(rowCnt, CSMDClm.Category) = makeCategoryCode("GET", rd)
                        'メーカーコード
                        data(rowCnt, CSMDClm.Mfg_Code) = DECODE_Str(rd("Mfg_Code"))

                        'DWG No. の連結
                        data(rowCnt, CSMDClm.DWGNo) = strCatDWGNo(rd)
                        data(rowCnt, CSMDClm.UNIT) = DECODE_Str(rd("UNIT"))
                        data(rowCnt, CSMDClm.WORKING) = NULLToZERO(rd("WORKING"))
                        data(rowCnt, CSMDClm.STD) = NULLToZERO(rd("STD"))
                        data(rowCnt, CSMDClm.ONHND) = NULLToZERO(rd("ONHND"))
                        data(rowCnt, CSMDClm.Empty1) = 0   '予備
                        ' Parts without a history row get quantity 0; parts with one show the
                        ' stored csmd.
                        If Not data(rowCnt, 0) Then
                            'CSMD_Historyに存在しない場合
                            data(rowCnt, CSMDClm.CSMD) = 0   '消耗品数
                        Else
                            'CSMD_Historyに存在する場合
                            data(rowCnt, CSMDClm.CSMD) = NULLToZERO(rw("csmd"))
                        End If
                        data(rowCnt, CSMDClm.ItemCode) = DECODE_Str(rd("Item_Code"))
                        data(rowCnt, CSMDClm.BudgetCode) = DECODE_Str(rd("Budget_Code"))
                        data(rowCnt, CSMDClm.UNIT_PRICE) = NULLToZERO(rd("UNIT_PRICE"))
                        data(rowCnt, CSMDClm.StoresShortName) = getStoresShortName("GET", rd("Stores_master_id"))
                        data(rowCnt, CSMDClm.Stores_Code2) = rd("Stores_Code2")
                        data(rowCnt, CSMDClm.REMARKS) = DECODE_Str(rd("REMARKS"))
                        data(rowCnt, CSMDClm.PARTS_Master_ID) = rd("PARTS_Master_ID")
                        data(rowCnt, CSMDClm.Empty2) = ""
                        ' A history ID of 0 marks a part not yet in the list. When the box is
                        ' cleared, selectCSMD deletes the history row by the ID kept here.
                        If Not data(rowCnt, 0) Then
                            'CSMD_Historyに存在しない場合
                            data(rowCnt, CSMDClm.CSMD_History_ID) = 0
                        Else
                            'CSMD_Historyに存在する場合
                            data(rowCnt, CSMDClm.CSMD_History_ID) = rw("CSMD_History_ID")
                        End If
                        '仕入れ先
                        data(rowCnt, CSMDClm.MakerName) = rd("Maker_Name")
                        '追加 2018.5.29------------------------------------------------------
                        'Dwg No.1
                        data(rowCnt, CSMDClm.Dwg_No1) = rd("Dwg_No1")
                        'Dwg No.2
                        data(rowCnt, CSMDClm.Dwg_No2) = rd("Dwg_No2")
                        '--------------------------------------------------------------------

                        rowCnt = rowCnt + 1
                    End If
                ' pMode 2 keeps only parts found in the current list's history. Names, codes,
                ' category, drawing numbers, unit, STD and WORKING come from the history row rw.
                ' ONHND, price, stores, ID and maker still come from Parts_Master, so the stock
                ' shown is the current Parts_Master value.
                Case 2
                    'PMSからのデータの場合
                    If findCSMDHistory("GET", rd("PARTS_Master_ID"), rw) = True Then
                        'CSMD_Historyに存在する場合（まだパーツは消費されていない。オーヴァレイをかけない）
                        data(rowCnt, 0) = ""
                        Call GetCustomCode(rw("Equip_Code"), getFormatPartsCode(rw(glbPartsCodeFieldName)), equipCode, partsCode)
                        data(rowCnt, CSMDClm.EquipCode) = equipCode
                        data(rowCnt, CSMDClm.PartsCode) = partsCode
                        data(rowCnt, CSMDClm.EquipName) = DECODE_Str(rw("Equip_Name"))
                        data(rowCnt, CSMDClm.PartsName) = DECODE_Str(rw("Parts_Name"))
                        ' In this mode the shortage marker is always empty.
                        data(rowCnt, CSMDClm.Shortage) = ""
                        data(rowCnt, CSMDClm.Category) = makeCategoryCode("GET", rw)
                        data(rowCnt, CSMDClm.Mfg_Code) = DECODE_Str(rw("Mfg_Code"))

                        'DWG No. の連結
                        data(rowCnt, CSMDClm.DWGNo) = strCatDWGNo(rw)
                        data(rowCnt, CSMDClm.UNIT) = DECODE_Str(rw("UNIT"))
                        data(rowCnt, CSMDClm.WORKING) = NULLToZERO(rw("WORKING"))
                        data(rowCnt, CSMDClm.STD) = NULLToZERO(rw("STD"))
                        data(rowCnt, CSMDClm.ONHND) = NULLToZERO(rd("ONHND"))
                        data(rowCnt, CSMDClm.Empty1) = 0   '受入予定
                        ' The quantity entered so far comes from the history row; inputCSMD later
                        ' checks new entries against ONHND.
                        data(rowCnt, CSMDClm.CSMD) = NULLToZERO(rw("csmd"))     '消耗品数
                        data(rowCnt, CSMDClm.ItemCode) = DECODE_Str(rw("Item_Code"))
                        data(rowCnt, CSMDClm.BudgetCode) = DECODE_Str(rw("Budget_Code"))
                        data(rowCnt, CSMDClm.UNIT_PRICE) = NULLToZERO(rd("UNIT_PRICE"))
                        data(rowCnt, CSMDClm.StoresShortName) = getStoresShortName("GET", rd("Stores_master_id"))
                        data(rowCnt, CSMDClm.Stores_Code2) = rd("Stores_Code2")
                        data(rowCnt, CSMDClm.REMARKS) = DECODE_Str(rw("REMARKS"))
                        data(rowCnt, CSMDClm.PARTS_Master_ID) = rd("PARTS_Master_ID")
                        data(rowCnt, CSMDClm.Empty2) = "" '取り出し数
                        data(rowCnt, CSMDClm.CSMD_History_ID) = rw("CSMD_History_ID")
                        '仕入れ先
                        data(rowCnt, CSMDClm.MakerName) = rd("Maker_Name")
                        '追加 2018.5.29------------------------------------------------------
                        'Dwg No.1
                        data(rowCnt, CSMDClm.Dwg_No1) = rd("Dwg_No1")
                        'Dwg No.2
                        data(rowCnt, CSMDClm.Dwg_No2) = rd("Dwg_No2")
                        '--------------------------------------------------------------------
                        '読み込み行を更新してカウントアップ   
                        rowCnt = rowCnt + 1
                    End If

            End Select

        End While

        'データリーダのクローズ
        Call closeDataReader(rd)
        '[Category Master & CSMD]
        '2013/11/07
        Call makeCategoryCode("CLOSE", Nothing)
        ' Closing disposes g_dtCSMDHistory, so "GET" works only between the OPEN and CLOSE calls
        ' above.
        Call findCSMDHistory("CLOSE")
        Call getStoresShortName("CLOSE", 0)
        'データベースのクローズ
        Call closeDatabase(cnn)
        'オブジェクトの開放
        Call subDispose(rd)
        Call subDispose(cmd)

        ' Sheetビューの取得
        Dim sheet As FarPoint.Win.Spread.SheetView
        sheet = spr.Sheets(0)

        '行数行数をカウントして設定する
        sheet.RowCount = rowCnt
        'スプレッド定義
        CType(sheet.Models.Data, FarPoint.Win.Spread.Model.DefaultSheetDataModel).SetArray(0, 0, data)
        'キーごとにソート
        Call ReSort(spr, CSMDClm.EquipCode, CSMDClm.PartsCode, CSMDClm.ItemCode)
        'A,Bを表示するかどうか
        For i As Integer = 0 To sheet.RowCount - 1
            ' After ReSort by equipment code, parts code and item code, a row whose column 1
            ' (EquipCode) equals the previous row's is greyed in EquipCode and EquipName. Row 0 is
            ' skipped and keeps its existing colour. Example: rows A, A, B → the second A is grey
            ' and B is black.
            If i > 0 Then
                If sheet.Cells(i - 1, 1).Value = sheet.Cells(i, 1).Value Then
                    sheet.Cells(i, 1).ForeColor = Color.Gray
                    sheet.Cells(i, 3).ForeColor = Color.Gray
                Else
                    sheet.Cells(i, 1).ForeColor = Color.Black
                    sheet.Cells(i, 3).ForeColor = Color.Black
                End If
            End If
        Next i


        'ソート状態を解除
        For i As Integer = 0 To sheet.ColumnCount - 1
            ' Clears sort arrows left from an earlier header sort, since the data was just
            ' reloaded in ReSort order.
            If sheet.Columns(i).ShowSortIndicator = True Then
                sheet.Columns(i).SortIndicator = FarPoint.Win.Spread.Model.SortIndicator.None
            End If
        Next i
        '非表示カラム
        sheet.Columns(CSMDClm.Empty1).Visible = False
        ' These columns stay in the grid but are hidden; selectCSMD and inputCSMD read
        ' PARTS_Master_ID and CSMD_History_ID from these hidden cells.
        sheet.Columns(CSMDClm.UNIT_PRICE).Visible = False
        sheet.Columns(CSMDClm.StoresShortName).Visible = False
        sheet.Columns(CSMDClm.Stores_Code2).Visible = False
        sheet.Columns(CSMDClm.PARTS_Master_ID).Visible = False
        sheet.Columns(CSMDClm.Empty2).Visible = False
        sheet.Columns(CSMDClm.CSMD_History_ID).Visible = False
        sheet.Columns(CSMDClm.MakerName).Visible = False

        sheet.Columns(CSMDClm.Dwg_No1).Visible = False
        sheet.Columns(CSMDClm.Dwg_No2).Visible = False

        'ソート許可
        sheet.Columns(CSMDClm.EquipCode).AllowAutoSort = True
        ' Header-click sorting is enabled for equipment code and name, parts name, maker code,
        ' drawing number and item code.
        sheet.Columns(CSMDClm.EquipName).AllowAutoSort = True
        sheet.Columns(CSMDClm.PartsName).AllowAutoSort = True
        sheet.Columns(CSMDClm.Mfg_Code).AllowAutoSort = True
        sheet.Columns(CSMDClm.DWGNo).AllowAutoSort = True
        sheet.Columns(CSMDClm.ItemCode).AllowAutoSort = True

        ' Sheetビューの解放
        sheet = Nothing

        'スプレッドの表示を有効にする
        spr.ResumeLayout(True)

        '----------------------------------------
        '総件数表示
        '----------------------------------------
        Dim sts As ToolStripStatusLabel
        sts = Nothing
        If glbAppInfo.SYSMODE = 0 Then
            sts = frmMain_DALTETEC.stsDBSIZE
        Else
            sts = frmMain_HQS.stsDBSIZE
        End If
        '空白の場合は「0」を表示させる

        If spr.Sheets(0).RowCount = 0 Then
            ' The counter shows current row over total, starting at "1 / N", or "0 / 0" for an
            ' empty list. Example: 35 rows → "1 / 35".
            sts.Text = "0 / 0"
        Else
            sts.Text = "1 / " & spr.Sheets(0).RowCount.ToString()
        End If

        'A列に戻す
        spr.Sheets(0).ActiveRowIndex = 0
        ' Resets the active cell, selection and scroll position to the top-left, so the counter's
        ' 1 matches the row shown.
        spr.Sheets(0).ActiveColumnIndex = 0
        spr.Sheets(0).AddSelection(0, 0, 1, 1)

        spr.SetViewportTopRow(0, 0)

        'フォーカスを移動する
        spr.Select()

        ' カーソルをもとに戻す
        frmMain_DALTETEC.Cursor = System.Windows.Forms.Cursors.Default

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

    '---------------------------------------------------------------------
    'CSMD_Historyがあるかチェックする。
    '   [引数]
    '       p_Flag      （OPEN/GET/CLOSE)
    '       p_PID       パーツID
    '       p_row       該当レコード
    '   [戻り値]
    '       false：存在しない
    '       true ：存在する
    '
    Private Function findCSMDHistory(ByVal p_Flag As String, _
                                          Optional ByVal p_PID As Long = 0, _
                                          Optional ByRef p_row As DataRow = Nothing) As Boolean

        ' Lookup over g_dtCSMDHistory selected by p_Flag: "OPEN" loads all history rows of
        ' glbCSMDListId, "GET" looks one part up in memory and "CLOSE" disposes the table. Only
        ' "GET" can return True; any other flag does nothing and returns False.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim ret As Boolean = False

        'p_Flag      （OPEN/GET/CLOSE)
        Select Case p_Flag
            Case "OPEN"
                'DB接続処理
                Dim cmd As Object = Nothing
                Dim cnn As Object = Nothing
                Dim adp As Object = Nothing
                Dim strSQL As String

                strSQL = "SELECT * FROM CSMD_History "
                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                ' Rows are limited to the current list, so a part counts as present only when it
                ' is in this list.
                strSQL = strSQL & "AND CSMD_List_ID=" & glbCSMDListId & " ORDER BY PARTS_Master_ID;"
                If glbAppInfo.INIT_DEPT = 0 Then
                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                End If

                'openDatabase
                cnn = openDatabase(glbCNN_SHPDB)
                'SQLからデータを取得するSQLコマンドの設定
                Call setCommandObj(cmd, cnn, strSQL)
                'データアダプタの生成・データテーブルの生成
                adp = setDataAdapter(cmd, g_dtCSMDHistory)
                'データベースのクローズ
                Call closeDatabase(cnn)
                Call subDispose(adp)
                Call subDispose(cmd)

            Case "GET"
                ' DataTable.Select filters in memory by PARTS_Master_ID, and the first match is
                ' returned through p_row. Example: p_PID 42 with a matching row → True and p_row
                ' is that row; no match leaves p_row unchanged and returns False.
                Dim rwses() As DataRow = g_dtCSMDHistory.Select("PARTS_Master_ID=" & p_PID)
                If rwses.GetLength(0) > 0 Then
                    'CSMD_Historyに存在する場合（まだパーツは消費されていない。オーヴァレイをかけない）
                    ret = True
                    p_row = rwses(0)
                End If
            Case "CLOSE"
                Call subDispose(g_dtCSMDHistory)
            Case Else
        End Select

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Return ret

    End Function


    '---------------------------------------------------------------------
    'csmdLISTのステータスofffがあるかチェック
    '   [引数]
    '       なし        
    '   [戻り値]
    '       True：ある
    '       false：ない
    '
    Private Function chkCsmdListStatusOff() As Boolean

        ' Tells whether an open CSMD_List (status False) exists for this ship and department.
        ' ExecuteScalar on this SELECT yields the first matching CSMD_List_ID rather than a count,
        ' passed through NULLToZERO, and the result is True when it is above 0.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim strSQL As String    'SQL 文
        Dim rdCnt As Long       'status off件数
        Dim ret As Boolean = False

        'すべてのstatus=Falseデータ数を取得する
        strSQL = "SELECT CSMD_List_ID FROM CSMD_List "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND status=False;"
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        'openDatabase
        cnn = openDatabase(glbCNN_SHPDB)
        'SQLからデータを取得するSQLコマンドの設定
        Call setCommandObj(cmd, cnn, strSQL)
        '取得したCSMDListデータ数を設定する
        cmd.CommandText = strSQL

        'SQL実行
        rdCnt = NULLToZERO(cmd.ExecuteScalar())

        'データ行数が０行以上の場合は「ステータスofffあり」でtrue戻す
        If rdCnt > 0 Then
            ret = True
        End If

        'データベースのクローズ
        Call closeDatabase(cnn)
        'オブジェクトの開放
        Call subDispose(cmd)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Return ret

    End Function

    '---------------------------------------------------------------------
    'CSMD_Historyがあるかチェックする。
    '   [引数]
    '       p_ID       CSMD_List_ID
    '   [戻り値]
    '       : データ数
    '
    Private Function chkCsmdHistoryCnt(ByVal p_ID As Long) As Long

        ' Counts the CSMD_History rows of list p_ID; setCSMDHeaderData uses zero versus non-zero
        ' to choose between modes 2 and 3.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim strSQL As String    'SQL 文
        Dim rdCnt As Long       'データ数

        'CSMD_Historyのデータ数を取得する
        strSQL = "SELECT Count(*) FROM CSMD_History "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND CSMD_List_ID=" & p_ID & ";"
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        'openDatabase
        cnn = openDatabase(glbCNN_SHPDB)
        'SQLからデータを取得するSQLコマンドの設定
        Call setCommandObj(cmd, cnn, strSQL)
        '取得したCSMDデータ数を設定する
        rdCnt = cmd.ExecuteScalar()

        'データベースのクローズ
        Call closeDatabase(cnn)
        'オブジェクトの開放
        Call subDispose(cmd)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Return rdCnt

    End Function
    '---------------------------------------------------------------------
    '   PMSからデータが連携された時に行番組パラメータにCSMD_List_IDが無かった場合に呼ばれる
    '
    '       CSMD_Listのデータを作る
    '       CSMD_Historyのデータを作る
    '
    '   [引数]
    '       pFlag   0：CSMD_Listのみ
    '               1：CSMD_List/Historyの両方
    '   [戻り値] 
    '       : なし
    '
    Private Sub makeNewConsumedPmsToSpics(ByVal pFlag As Byte)

        ' Creates a new open CSMD_List from the linked work date, maintenance code and item, and
        ' stores its ID in glbPmsToSpics.csmd_list_id. For pFlag 1 it also copies every history
        ' row of the previous list ID into the new list and takes the copied quantities out of
        ' stock. cmd and cmd1 share the one connection opened here.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim cmd1 As Object = Nothing
        Dim rd As Object = Nothing
        Dim strSQL As String
        Dim stWorkCnt As Long
        Dim IntCsmd As Long  '2013/8/12
        Dim itmRemarks As String

        'csmd_List.csmd_list_id
        Dim oldCsmdListId As String = ""

        cnn = openDatabase(glbCNN_SHPDB)
        Call setCommandObj(cmd, cnn, "")
        Call setCommandObj(cmd1, cnn, "")

        ' pFlag 0 and 1 both create the list. Only the history copy below depends on pFlag 1, and
        ' it relies on oldCsmdListId saved in this block.
        If pFlag = 0 Or pFlag = 1 Then
            ' CSMD_List
            '------------------------------------------------------------------------------------------
            strSQL = "INSERT INTO CSMD_List "
            strSQL = strSQL & "(COMPANY_ID,SHIP_ID,DEPT_CODE,Consumed_Date,Maintenance_Code,Maintenance_Item,Made_on,Made_By,Status) "
            strSQL = strSQL & "VALUES ("
            strSQL = strSQL & glbCompanyID.ToString & ","
            strSQL = strSQL & glbAppInfo.SHIP_ID.ToString & ","
            ' The department is written as D when INIT_DEPT is 0, which the later <>'E' filters
            ' then match.
            strSQL = strSQL & IIf(glbAppInfo.INIT_DEPT = 0, "'D'", "'E'") & ","
            strSQL = strSQL & DECODE_Date(convStrDate(glbPmsToSpics.wkdate), 8) & ","
            strSQL = strSQL & "'" & DECODE_Str2(glbPmsToSpics.maintenanceCode) & "',"
            strSQL = strSQL & "'" & DECODE_Str2(glbPmsToSpics.item) & "',"
            ' Made_on stays Null and Made_by empty until updateCSMDList(1) confirms the list;
            ' Status False marks it open.
            strSQL = strSQL & "Null,"
            strSQL = strSQL & "'',"
            strSQL = strSQL & "False);"

            ' パラメータ設定
            Call setCommandObj(cmd1, Nothing, strSQL)

            ' Each write statement is logged at Info level with its full SQL text before it runs.
            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
            ' SQL実行
            cmd1.ExecuteNonQuery()

            '2014/3/20
            strSQL = "UPDATE CSMD_List SET CSMD_LIST_ID=CSMD_L_ID "
            ' The new row still has CSMD_List_ID 0 or Null, so this copies its CSMD_L_ID key into
            ' CSMD_List_ID. Any other row still at 0 or Null is renumbered the same way.
            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            strSQL = strSQL & "AND (CSMD_LIST_ID=0 OR CSMD_LIST_ID IS NULL);"
            If glbAppInfo.INIT_DEPT = 0 Then
                strSQL = Replace(strSQL, "='E'", "<>'E'")

            End If
            'SQLからデータを取得するSQLコマンドの設定
            Call setCommandObj(cmd, Nothing, strSQL)
            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
            'SQL実行
            cmd.ExecuteNonQuery()

            '新規作成レコードの先頭をレコード指示子の初期値とする
            strSQL = "SELECT CSMD_List_ID FROM CSMD_List "
            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            ' Newest CSMD_L_ID first, so ExecuteScalar returns the list ID of the most recently
            ' keyed row, which is the one just inserted. The previous csmd_list_id is saved in
            ' oldCsmdListId before it is replaced.
            strSQL = strSQL & "ORDER BY CSMD_L_ID DESC;"

            If glbAppInfo.INIT_DEPT = 0 Then
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If

            'SQLからデータを取得するSQLコマンドの設定
            Call setCommandObj(cmd, Nothing, strSQL)

            '2014/3/20
            oldCsmdListId = glbPmsToSpics.csmd_list_id
            '
            glbPmsToSpics.csmd_list_id = NULLToZERO(cmd.ExecuteScalar())
        End If

        If pFlag = 1 Then
            ' stWorkCnt holds the new list ID; the copy source is oldCsmdListId, the ID the link
            ' carried before this call.
            stWorkCnt = glbPmsToSpics.csmd_list_id
            ' CSMD_History
            '------------------------------------------------------------------------------------------
            strSQL = "SELECT * FROM CSMD_History "
            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            strSQL = strSQL & "AND CSMD_List_ID=" & oldCsmdListId & ";"
            If glbAppInfo.INIT_DEPT = 0 Then
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If
            'SQLからデータを取得するSQLコマンドの設定
            Call setCommandObj(cmd, Nothing, strSQL)
            'データリーダーの生成
            rd = setDataReader(cmd)

            ' Each source history row becomes a new row under stWorkCnt. Part data are copied as
            ' stored in the old history, not re-read from Parts_Master.
            While rd.Read()
                ' CSMD_History_ID は自動で採番されるもの
                strSQL = "INSERT INTO CSMD_History "
                strSQL = strSQL & "(COMPANY_ID,SHIP_ID,DEPT_CODE,CSMD_List_ID,Budget_Code,Equip_Code,Equip_Name,Maker_Name,"
                strSQL = strSQL & "Parts_Master_ID," & glbPartsCodeFieldName & ",Parts_Name,Mfg_Code,FinishedPlan,Dwg_No1,Dwg_No2,Category_ID,Category_ID2,Category_ID3,"
                ' The MIN column is written as [MIN] when SYSMODE is 0.
                strSQL = strSQL & "Item_Code,Unit,STD," & IIf(glbAppInfo.SYSMODE = 0, "[MIN]", "MIN") & ",csmd,Remarks,Working)"
                strSQL = strSQL & "VALUES ("
                strSQL = strSQL & glbCompanyID.ToString & ","
                strSQL = strSQL & glbAppInfo.SHIP_ID.ToString & ","
                strSQL = strSQL & IIf(glbAppInfo.INIT_DEPT = 0, "'D'", "'E'") & ","
                strSQL = strSQL & stWorkCnt.ToString & ","
                strSQL = strSQL & "'" & rd("Budget_Code") & "',"
                strSQL = strSQL & "'" & rd("Equip_Code") & "',"
                strSQL = strSQL & "'" & DECODE_Str2(rd("Equip_Name")) & "',"
                strSQL = strSQL & "'" & DECODE_Str2(rd("Maker_Name")) & "',"
                strSQL = strSQL & rd("PARTS_Master_ID").ToString & ","
                strSQL = strSQL & getPartsCodeValue(rd(glbPartsCodeFieldName).ToString, True) & ","
                strSQL = strSQL & "'" & DECODE_Str2(rd("Parts_Name")) & "',"
                strSQL = strSQL & "'" & DECODE_Str2(rd("Mfg_Code")) & "',"
                strSQL = strSQL & "'" & DECODE_Str2(rd("FinishedPlan")) & "',"
                strSQL = strSQL & "'" & DECODE_Str2(rd("Dwg_No1")) & "',"
                strSQL = strSQL & "'" & DECODE_Str2(rd("Dwg_No2")) & "',"
                ' Null category IDs are written as the SQL keyword Null; any other value is
                ' written as is.
                strSQL = strSQL & IIf(IsDBNull(rd("Category_ID")), "Null", rd("Category_ID")) & ","
                strSQL = strSQL & IIf(IsDBNull(rd("Category_ID2")), "Null", rd("Category_ID2")) & ","
                strSQL = strSQL & IIf(IsDBNull(rd("Category_ID3")), "Null", rd("Category_ID3")) & ","
                strSQL = strSQL & "'" & DECODE_Str2(rd("Item_Code")) & "',"
                strSQL = strSQL & "'" & DECODE_Str2(rd("Unit")) & "',"
                strSQL = strSQL & rd("STD").ToString & ","
                strSQL = strSQL & rd("MIN").ToString & ","


                '2013/8/12
                IntCsmd = getPartsMasterOnhnd(rd("Equip_Code"), rd(glbPartsCodeFieldName))
                '2013/10/11
                If IntCsmd < NULLToZERO(rd("csmd")) Then
                    ' The copied quantity is capped at the part's current ONHND. Example: history
                    ' csmd 5 with ONHND 3 → 3 is inserted; csmd 2 with ONHND 3 → 2.
                    strSQL = strSQL & IntCsmd.ToString & ","
                Else
                    strSQL = strSQL & NULLToZERO(rd("csmd")).ToString & ","
                End If

                itmRemarks = DECODE_Str(rd("Remarks"))
                ' Remarks longer than LMT_128 characters are cut to that length before quoting.
                If itmRemarks.Length > LMT_128 Then
                    strSQL = strSQL & "'" & DECODE_Str2(itmRemarks.Substring(0, LMT_128)) & "',"
                Else
                    strSQL = strSQL & "'" & DECODE_Str2(itmRemarks) & "',"
                End If
                strSQL = strSQL & rd("WORKING").ToString
                strSQL = strSQL & ");"
                ' A failed insert is logged and the loop moves on. The stock and REQD updates
                ' inside the Try then do not run for that part.
                Try
                    ' パラメータ設定
                    Call setCommandObj(cmd1, Nothing, strSQL)
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                    ' SQL実行
                    cmd1.ExecuteNonQuery()

                    ' Stock is changed by the history row's own csmd, negated, and updateREQD is
                    ' then called for the same part.
                    Call updatePARTSMasterONHND(rd("PARTS_Master_ID"), -1 * NULLToZERO(rd("csmd")), False)
                    Call updateREQD(rd("PARTS_Master_ID"), Nothing)
                Catch ex As Exception
                    log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                    log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                    WriteTraceLog("mdlCSMDTab : makeNewConsumedPmsToSpics()", ex)
                End Try

                ' Copies the CSMD_H_ID key into CSMD_History_ID for the new list's rows of this
                ' part; this runs even when the insert above failed.
                strSQL = "UPDATE CSMD_History SET CSMD_History_ID=CSMD_H_ID "

                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                strSQL = strSQL & "AND CSMD_List_ID=" & stWorkCnt & " AND PARTS_Master_ID=" & rd("PARTS_Master_ID") & ";"
                If glbAppInfo.INIT_DEPT = 0 Then
                    strSQL = Replace(strSQL, "='E'", "<>'E'")

                End If
                'SQLからデータを取得するSQLコマンドの設定
                Call setCommandObj(cmd1, Nothing, strSQL)
                log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                'SQL実行
                cmd1.ExecuteNonQuery()
            End While

            'データリーダのクローズ
            Call closeDataReader(rd)
        End If

        'データベースのクローズ
        Call closeDatabase(cnn)
        'オブジェクトの開放
        Call subDispose(rd)
        Call subDispose(cmd)
        Call subDispose(cmd1)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

    '----------------------------------------------------
    'CSMD_List のステータスを返す
    '   [引数]
    '       p_ID        CSMD_List_ID値
    '   [戻り値]
    '       CSMD_List.Status の値
    '
    Public Function getCSMDListStatus(ByRef p_ID As Long) As Boolean

        ' Returns the Status of list p_ID, or False when no such list exists; p_ID is not changed
        ' despite being ByRef.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim rd As Object = Nothing
        Dim strSQL As String
        Dim ret As Boolean = False

        strSQL = "SELECT * FROM CSMD_List "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND CSMD_List_ID=" & p_ID & ";"
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        'openDatabase
        cnn = openDatabase(glbCNN_SHPDB)
        'SQLからデータを取得するSQLコマンドの設定
        Call setCommandObj(cmd, cnn, strSQL)
        'データリーダーの生成
        rd = setDataReader(cmd)


        If rd.Read() Then
            'データが抽出された場合
            ret = rd("Status")
        End If

        Call closeDataReader(rd)
        'データベースのクローズ
        Call closeDatabase(cnn)
        'オブジェクトの開放
        Call subDispose(rd)
        Call subDispose(cmd)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Return ret

    End Function

    '---------------------------------------------------------------------
    '   PARTS_Masterの該当レコードのONHND数を返す
    '   [引数]
    '       p_ecode     装置コード
    '       p_pcode     部品コード
    '   [戻り値]
    '       : Qty
    '
    Private Function getPartsMasterOnhnd(ByVal p_ecode As String, ByVal p_pcode As Object) As Long

        ' Looks up Parts_Master by equipment code and parts code (formatted by getPartsCodeValue)
        ' and returns the ONHND of the first match, or 0 when nothing matches.
        ' makeNewConsumedPmsToSpics uses it to cap copied quantities.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim rd As Object = Nothing
        Dim strSQL As String    'SQL 文
        Dim ret As Long = 0

        strSQL = "SELECT * FROM Parts_Master "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND Equip_Code='" & p_ecode & "' And " & glbPartsCodeFieldName & "=" & getPartsCodeValue(p_pcode, True) & ";"
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        'openDatabase
        cnn = openDatabase(glbCNN_SHPDB)
        'SQLからデータを取得するSQLコマンドの設定
        Call setCommandObj(cmd, cnn, strSQL)
        'データリーダーの生成
        rd = setDataReader(cmd)
        'データリーダーから１件読み込む
        If rd.Read() Then
            'データが抽出された場合
            ret = rd("ONHND")
        End If

        'データリーダのクローズ
        Call closeDataReader(rd)
        'データベースのクローズ
        Call closeDatabase(cnn)
        'オブジェクトの開放
        Call subDispose(rd)
        Call subDispose(cmd)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Return ret

    End Function

    '---------------------------------------------------------------------
    'CSMD_ListのレコードにHistoryがなくなった場合->削除
    '   [引数]
    '   なし
    '   [戻り値]
    '   削除した場合True
    '
    Public Function chkAndDeleteCSMDList() As Boolean

        ' Deletes the current list glbCSMDListId when it has no CSMD_History rows and returns
        ' True; otherwise it leaves the list and returns False.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim cmd1 As Object = Nothing
        Dim rd As Object = Nothing
        Dim strSQL As String    'SQL 文
        Dim ret As Boolean = False


        strSQL = "SELECT * FROM CSMD_History "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND CSMD_List_ID=" & glbCSMDListId & ";"
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        'openDatabase
        cnn = openDatabase(glbCNN_SHPDB)
        'SQLからデータを取得するSQLコマンドの設定
        Call setCommandObj(cmd, cnn, strSQL)
        'データリーダーの生成
        rd = setDataReader(cmd)

        '2013/6/21 HasRowsに変更
        If Not rd.HasRows Then
            'CSMD_Historyの対象行がない場合
            strSQL = "DELETE FROM CSMD_List "
            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            strSQL = strSQL & "AND CSMD_List_ID=" & glbCSMDListId & ";"
            If glbAppInfo.INIT_DEPT = 0 Then
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If

            'SQLからデータを取得するSQLコマンドの設定
            Call setCommandObj(cmd1, cnn, strSQL)
            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
            'SQL実行
            cmd1.ExecuteNonQuery()

            ret = True

        End If

        'データリーダのクローズ
        Call closeDataReader(rd)
        'データベースのクローズ
        Call closeDatabase(cnn)
        'オブジェクトの開放
        Call subDispose(rd)
        Call subDispose(cmd)
        Call subDispose(cmd1)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Return ret

    End Function

    '---------------------------------------------------------------------
    '【CSMD】入力枠の入力モードを設定する
    '   [引数]
    '           : pMode 入力TABモード
    '   [戻り値] 
    '           : void 
    '
    Public Sub setCSMDInputFrowMode(ByVal pMode As Integer)
        ' Sets the step buttons for input mode 0 (view), 1 (select parts) or 2 (enter quantities):
        ' enabled state, a red highlight on the current step, and Timer1 blinking through
        ' glbBrinkMode and glbTimerCnt. It then applies the shortage note style and the AUTHOR 5
        ' lockout.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)


        ' Both step buttons are reset to the default look first, so only the step chosen below is
        ' shown in red.
        frmMain_DALTETEC.btnCSMDSelParts.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
        frmMain_DALTETEC.btnCSMDInputQty.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
        frmMain_DALTETEC.btnCSMDSelParts.UseVisualStyleBackColor = True
        frmMain_DALTETEC.btnCSMDInputQty.UseVisualStyleBackColor = True

        Dim isConsole As Boolean

        Select Case pMode
            Case 0  '閲覧
                frmMain_DALTETEC.btnCSMDSelParts.ForeColor = Color.FromKnownColor(System.Drawing.KnownColor.ControlText)
                frmMain_DALTETEC.btnCSMDInputQty.ForeColor = Color.FromKnownColor(System.Drawing.KnownColor.ControlText)
                frmMain_DALTETEC.btnCSMDSelParts.Enabled = False
                frmMain_DALTETEC.btnCSMDInputQty.Enabled = False
                frmMain_DALTETEC.btnCSMDComplete.Enabled = False
            Case 1  '入力
                frmMain_DALTETEC.btnCSMDSelParts.ForeColor = Color.Red
                frmMain_DALTETEC.btnCSMDInputQty.ForeColor = Color.FromKnownColor(System.Drawing.KnownColor.ControlText)
                frmMain_DALTETEC.btnCSMDSelParts.Enabled = True
                frmMain_DALTETEC.btnCSMDInputQty.Enabled = True
                frmMain_DALTETEC.btnCSMDComplete.Enabled = False
                ' Blink mode 2 with a counter of 20 starts Timer1 for the parts-selection step.
                glbBrinkMode = 2
                glbTimerCnt = 20
                frmMain_DALTETEC.Timer1.Enabled = True
            Case 2  '消費
                frmMain_DALTETEC.btnCSMDSelParts.ForeColor = Color.FromKnownColor(System.Drawing.KnownColor.ControlText)
                frmMain_DALTETEC.btnCSMDInputQty.ForeColor = Color.Red
                frmMain_DALTETEC.btnCSMDSelParts.Enabled = True
                frmMain_DALTETEC.btnCSMDInputQty.Enabled = True

                '2024/1/10
                isConsole = False
                ' AUTHOR 4 or 5 cannot complete the list: the Complete button stays disabled and
                ' no blinking starts for this step.
                If (glbAppInfo.AUTHOR = 4 Or glbAppInfo.AUTHOR = 5) Then
                    isConsole = True
                End If

                If (isConsole) Then
                    frmMain_DALTETEC.btnCSMDComplete.Enabled = False
                Else
                    frmMain_DALTETEC.btnCSMDComplete.Enabled = True

                    glbBrinkMode = 3
                    glbTimerCnt = 20
                    frmMain_DALTETEC.Timer1.Enabled = True
                End If

        End Select

        '2013/10/3 Start
        If gCSMDDispMode = 1 Then
            ' gCSMDDispMode holds the value left by the last setCSMDPartsList. In setCSMDDisp this
            ' method runs before setCSMDPartsList, which then sets the note style again for the
            ' new mode.
            frmMain_DALTETEC.sprCSMD.Sheets(0).ColumnHeader.Cells(0, CSMDClm.Shortage).NoteStyle = CType(0, FarPoint.Win.Spread.NoteStyle)
        Else
            frmMain_DALTETEC.sprCSMD.Sheets(0).ColumnHeader.Cells(0, CSMDClm.Shortage).NoteStyle = CType(1, FarPoint.Win.Spread.NoteStyle)
        End If
        ' End

        '閲覧画面設定(isCSMD=True閲覧モード)（読み込み可、編集可）

        '2024/1/10
        isConsole = False
        ' AUTHOR 5 then disables all three step buttons whatever the mode, including the ones
        ' enabled above.
        If (glbAppInfo.AUTHOR = 5) Then
            isConsole = True
        End If

        If (isConsole) Then
            frmMain_DALTETEC.btnCSMDSelParts.Enabled = False
            frmMain_DALTETEC.btnCSMDInputQty.Enabled = False
            frmMain_DALTETEC.btnCSMDComplete.Enabled = False
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub


    '---------------------------------------------------------------------
    '【CSMD】ボタン・入力欄の表示モードを設定する
    '   [引数]
    '           : pMode 入力TABモード
    '   [戻り値] 
    '           : void 
    '
    Public Sub setCSMDDispMode(ByVal pMode As Integer)
        ' Shows or hides the edit buttons and locks or unlocks the header fields for mode 0
        ' (view), 1 (parts selection) or 2 (consumption), and sets whether the sheet can be
        ' edited. AUTHOR 5 then hides append, modify and delete and locks the header fields.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        '閲覧画面設定(isCSMD=True閲覧モード)
        Dim isConsole As Boolean

        Select Case pMode
            Case 0  '閲覧
                frmMain_DALTETEC.btnCSMDCodeInput.Visible = False
                frmMain_DALTETEC.txtCSMDCodeInput.Visible = False
                frmMain_DALTETEC.btnCSMDDetail.Visible = False
                frmMain_DALTETEC.btnCSMDAppend.Visible = False
                frmMain_DALTETEC.btnCSMDModify.Visible = False
                frmMain_DALTETEC.btnCSMDDelete.Visible = False
                frmMain_DALTETEC.btnCSMDSearch.Visible = False
                frmMain_DALTETEC.btnCSMDFilter.Visible = False

                ' Print and preview depend on the rows present when this runs; in setCSMDDisp that
                ' is the grid as it was before setCSMDPartsList reloads it.
                If frmMain_DALTETEC.sprCSMD.Sheets(0).Rows.Count = 0 Then
                    frmMain_DALTETEC.btnCSMDPrint.Enabled = False
                    frmMain_DALTETEC.btnCSMDPreview.Enabled = False
                Else
                    frmMain_DALTETEC.btnCSMDPrint.Enabled = True
                    frmMain_DALTETEC.btnCSMDPreview.Enabled = True
                End If
                frmMain_DALTETEC.dtpCSMDDate.Enabled = False
                frmMain_DALTETEC.dtptCSMDDate.ReadOnly = True
                frmMain_DALTETEC.txtCSMDMainteCode.ReadOnly = True
                frmMain_DALTETEC.txtCSMDItem.ReadOnly = True

                Call setOperationMode(frmMain_DALTETEC.sprCSMD.Sheets(0), 2) '編集不可
            Case 1  '入力
                frmMain_DALTETEC.btnCSMDCodeInput.Visible = False
                frmMain_DALTETEC.txtCSMDCodeInput.Visible = False
                frmMain_DALTETEC.btnCSMDDetail.Visible = True
                frmMain_DALTETEC.btnCSMDAppend.Visible = True
                frmMain_DALTETEC.btnCSMDModify.Visible = True
                frmMain_DALTETEC.btnCSMDDelete.Visible = True
                frmMain_DALTETEC.btnCSMDSearch.Visible = True
                frmMain_DALTETEC.btnCSMDFilter.Visible = True
                frmMain_DALTETEC.btnCSMDPrint.Enabled = True
                frmMain_DALTETEC.btnCSMDPreview.Enabled = True
                frmMain_DALTETEC.dtpCSMDDate.Enabled = True
                frmMain_DALTETEC.dtptCSMDDate.ReadOnly = False
                frmMain_DALTETEC.txtCSMDMainteCode.ReadOnly = False
                frmMain_DALTETEC.txtCSMDItem.ReadOnly = False

                ' Mode 1 keeps the sheet read-only; parts are picked through column TOP and
                ' selectCSMD.
                Call setOperationMode(frmMain_DALTETEC.sprCSMD.Sheets(0), 2) '編集不可
            Case 2  '消費
                frmMain_DALTETEC.btnCSMDCodeInput.Visible = True
                frmMain_DALTETEC.txtCSMDCodeInput.Visible = True
                frmMain_DALTETEC.btnCSMDDetail.Visible = False
                frmMain_DALTETEC.btnCSMDAppend.Visible = False
                frmMain_DALTETEC.btnCSMDModify.Visible = False
                frmMain_DALTETEC.btnCSMDDelete.Visible = False
                frmMain_DALTETEC.btnCSMDSearch.Visible = False
                frmMain_DALTETEC.btnCSMDFilter.Visible = False
                If frmMain_DALTETEC.sprCSMD.Sheets(0).Rows.Count = 0 Then
                    frmMain_DALTETEC.btnCSMDPrint.Enabled = False
                    frmMain_DALTETEC.btnCSMDPreview.Enabled = False
                Else
                    frmMain_DALTETEC.btnCSMDPrint.Enabled = True
                    frmMain_DALTETEC.btnCSMDPreview.Enabled = True
                End If

                frmMain_DALTETEC.dtpCSMDDate.Enabled = True
                frmMain_DALTETEC.dtptCSMDDate.ReadOnly = False
                frmMain_DALTETEC.txtCSMDMainteCode.ReadOnly = False
                frmMain_DALTETEC.txtCSMDItem.ReadOnly = False

                ' Only mode 2 makes the sheet editable, so quantities can be typed into the CSMD
                ' column.
                Call setOperationMode(frmMain_DALTETEC.sprCSMD.Sheets(0), FarPoint.Win.Spread.OperationMode.Normal) '編集可

        End Select

        isConsole = False
        'コンソール（isCSMD=True閲覧モード)は追加、更新、削除機能を非表示
        If (glbAppInfo.AUTHOR = 5) Then
            isConsole = True
        End If

        If (isConsole) Then
            frmMain_DALTETEC.btnCSMDAppend.Visible = False
            frmMain_DALTETEC.btnCSMDModify.Visible = False
            frmMain_DALTETEC.btnCSMDDelete.Visible = False
            frmMain_DALTETEC.dtpCSMDDate.Enabled = False
            frmMain_DALTETEC.dtptCSMDDate.ReadOnly = True
            frmMain_DALTETEC.txtCSMDMainteCode.ReadOnly = True
            frmMain_DALTETEC.txtCSMDItem.ReadOnly = True

        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub


    '次の行をクリックした時、CSMD_Historyのレコード作成、表示(展開）
    '---------------------------------------------------------------------
    '【CSMD】行クリック時パーツの選択
    '   [引数]
    '           : p_Row 行番号
    '   [戻り値] 
    '           : void 
    '
    Public Sub selectCSMD(ByVal p_Row As Long)

        ' Toggles a part in the current list from grid row p_Row. An unchecked row with ONHND
        ' above 0 gets a new CSMD_History row and is checked. A checked row is unchecked and its
        ' history row is deleted by the ID kept in the hidden CSMD_History_ID column.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim pid As Long = 0   ' 選択されたパーツのパーツマスターID

        ' CLng of the hidden PARTS_Master_ID cell; the row must have been loaded by
        ' setCSMDPartsList.
        pid = CLng(frmMain_DALTETEC.sprCSMD.Sheets(0).GetValue(p_Row, CSMDClm.PARTS_Master_ID))

        'CSMD_HistoryID
        If Not frmMain_DALTETEC.sprCSMD.Sheets(0).GetValue(p_Row, CSMDClm.TOP) Then
            '選択されていない場合：選択する
            'CSMD_Historyストックのチェック　0なら選択できない
            If frmMain_DALTETEC.sprCSMD.Sheets(0).GetValue(p_Row, CSMDClm.ONHND) <= 0 Then


                ' Parts with stock of 0 or below cannot be selected; the message is shown and
                ' nothing changes. Example: ONHND 0 → refused; ONHND 1 → a history row is added.
                glbMSG = setIfLangText( _
                "The Spare R.O.B. QTY became 0 or less. (Spare R.O.B. =< 0)", _
                "部品在庫数が0以下になっています。")
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton))

                log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
                Return
            Else
                'チェックボックス'
                glbCSMDHistoryId = 0
                ' glbCSMDHistoryId is cleared first, so an append that finds no part leaves 0 and
                ' the row stays unchecked.
                Call appendCSMDHistory(glbCSMDHistoryId, pid)
                If glbCSMDHistoryId <> 0 Then
                    frmMain_DALTETEC.sprCSMD.Sheets(0).SetValue(p_Row, 0, True)
                    frmMain_DALTETEC.sprCSMD.Sheets(0).SetValue(p_Row, CSMDClm.CSMD_History_ID, glbCSMDHistoryId)
                End If
            End If
        Else
            '選択されている場合：選択を解除する
            'チェックボックス'
            frmMain_DALTETEC.sprCSMD.Sheets(0).SetValue(p_Row, 0, False)

            ' The box was cleared before the delete runs, so a failed delete, logged in the Catch,
            ' still leaves the row unchecked in the grid.
            Dim hid As Long
            Dim strSQL As String
            'カレントデータを削除する
            hid = CLng(frmMain_DALTETEC.sprCSMD.Sheets(0).GetValue(p_Row, CSMDClm.CSMD_History_ID)) '23列目が限定したCSMD_Historyのインデックス

            strSQL = "DELETE FROM CSMD_History "
            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            strSQL = strSQL & "AND CSMD_History_ID=" & hid & ";"
            If glbAppInfo.INIT_DEPT = 0 Then
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If

            Dim cnn As Object = Nothing
            Dim cmd As Object = Nothing
            'openDatabase
            cnn = openDatabase(glbCNN_SHPDB)
            'SQLからデータを取得するSQLコマンドの設定
            Call setCommandObj(cmd, cnn, strSQL)

            Try
                log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                cmd.ExecuteNonQuery()

            Catch ex As Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                WriteTraceLog("mdlCSMDTab : selectCSMD()", ex)
            End Try

            'データベースのクローズ
            Call closeDatabase(cnn)
            'オブジェクトの開放
            Call subDispose(cmd)
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

    '---------------------------------------------------------------------
    '【CSMD】消耗部品数の入力
    '   [引数]
    '           : p_Row 行番号
    '   [戻り値] 
    '           : void 
    '
    Public Sub inputCSMD(ByVal p_Row As Long)

        ' Validates the quantity typed into row p_Row and writes it to that row's CSMD_History
        ' record. The stored quantity is read first so that a rejected entry can be put back in
        ' the cell.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim rd As Object = Nothing
        Dim strSQL As String    'sql文
        Dim tcsmd As Long
        Dim tstd As Long
        Dim thid As Long  ' CSMD_History_ID
        Dim tpid As Long     'Parts_Master_ID
        Dim tonhnd As Long  '2009/12/22追加

        ' Stays 0 when no history row matches thid, so a rejected entry then resets the cell to 0.
        tonhnd = 0

        '変更をCSMD_Historyへ反映する
        'DB接続処理
        cnn = openDatabase(glbCNN_SHPDB)
        tcsmd = frmMain_DALTETEC.sprCSMD.Sheets(0).GetValue(p_Row, CSMDClm.CSMD)
        ' tstd starts as the row's ONHND and becomes the stock left after the entry below.
        tstd = frmMain_DALTETEC.sprCSMD.Sheets(0).GetValue(p_Row, CSMDClm.ONHND)
        thid = frmMain_DALTETEC.sprCSMD.Sheets(0).GetValue(p_Row, CSMDClm.CSMD_History_ID)
        strSQL = "SELECT * FROM CSMD_History "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND CSMD_History_ID=" & thid & ";"
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        'SQLからデータを取得するSQLコマンドの設定
        Call setCommandObj(cmd, cnn, strSQL)
        'データリーダーの生成
        rd = setDataReader(cmd)
        If rd.Read() Then
            '2013/8/12
            ' CSMD_Historyにあったcsmdを取得する
            tonhnd = rd("csmd")
            tpid = rd("PARTS_Master_ID")

        End If
        ' The reader is closed before cmd is reused for the update.
        Call closeDataReader(rd)

        ' Negative entries are rejected and the cell is restored to the stored quantity.
        If tcsmd < 0 Then
            '入力データが負の場合
            glbMSG = setIfLangText( _
            "Input integer or 0. (larger than or equal To 0)", _
            "0より大きい数値を入力してください。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
            frmMain_DALTETEC.sprCSMD.Sheets(0).SetValue(p_Row, CSMDClm.CSMD, tonhnd)

        Else

            '２　パーツマスターに対して消費数と在庫数を比較して正常かを判断する

            tstd = tstd - tcsmd

            ' Entries above ONHND are rejected the same way. Example: ONHND 4 with entry 6 → tstd
            ' -2, refused; entry 4 → tstd 0, saved.
            If tstd < 0 Then
                '在庫数の不足が発生している'
                glbMSG = setIfLangText( _
                "The number of the stock (Spare R.O.B. < 0) is short.", _
                "在庫数が不足しています。")
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
                frmMain_DALTETEC.sprCSMD.Sheets(0).SetValue(p_Row, CSMDClm.CSMD, tonhnd)
            Else
                'csmdを書き換える
                strSQL = "UPDATE CSMD_History SET "
                ' Only csmd is written here; Parts_Master stock is reduced later by
                ' updateCSMDList(1).
                strSQL = strSQL & "csmd=" & tcsmd.ToString & " "
                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                strSQL = strSQL & "AND CSMD_History_ID=" & thid & ";"
                If glbAppInfo.INIT_DEPT = 0 Then
                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                End If
                'SQLからデータを取得するSQLコマンドの設定
                Call setCommandObj(cmd, Nothing, strSQL)
                log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                'SQL実行
                cmd.ExecuteNonQuery()
            End If
        End If

        'データベースのクローズ
        Call closeDatabase(cnn)
        'オブジェクトの開放
        Call subDispose(rd)
        Call subDispose(cmd)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

    '**********************************************************************
    '消耗品リスト(CSMD_List)へレコードを追加する
    '   [引数]
    '           : 無し
    '   [戻り値] 
    '           : 無し
    '**********************************************************************
    Private Sub appendCsmdList()

        ' Inserts an open placeholder CSMD_List row dated now, with maintenance code '--------'
        ' and Status False. It then gives the row a CSMD_List_ID: its own CSMD_L_ID key, or
        ' MAX(CSMD_List_ID)+1 when that value is already taken.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim strSQL As String  'SQL 文

        'openDatabase
        strSQL = "INSERT INTO CSMD_List (COMPANY_ID,SHIP_ID,DEPT_CODE,Consumed_Date,Maintenance_Code,Maintenance_Item,Made_on,Made_by, Status) "
        strSQL = strSQL & "VALUES ("
        strSQL = strSQL & glbCompanyID.ToString & ","
        strSQL = strSQL & glbAppInfo.SHIP_ID.ToString & ","
        strSQL = strSQL & IIf(glbAppInfo.INIT_DEPT = 0, "'D'", "'E'") & ","
        strSQL = strSQL & DECODE_Date(Now, 8) & ","
        strSQL = strSQL & "'--------',"
        strSQL = strSQL & "'',"
        strSQL = strSQL & "Null,"
        strSQL = strSQL & "'',"
        strSQL = strSQL & "False);"

        cnn = openDatabase(glbCNN_SHPDB)
        'SQLからデータを取得するSQLコマンドの設定
        Call setCommandObj(cmd, cnn, strSQL)
        log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
        'SQL実行
        cmd.ExecuteNonQuery()

        '新規作成レコードの先頭をレコード指示子の初期値とする
        Dim csmdLId As Long        'レコード数を保持する(一時カウント項目)
        Dim newCSMDListID As Long        '連番用のID(挿入ID)ステータスON

        strSQL = "SELECT CSMD_L_ID FROM CSMD_List "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        ' The new row still has CSMD_List_ID 0, which is how it is found; if several rows are at
        ' 0, ExecuteScalar returns the first one returned.
        strSQL = strSQL & "AND CSMD_List_ID=0;"
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        'SQLからデータを取得するSQLコマンドの設定
        Call setCommandObj(cmd, Nothing, strSQL)

        'SQL実行
        csmdLId = NULLToZERO(cmd.ExecuteScalar())
        newCSMDListID = csmdLId

        strSQL = "SELECT Count(*) FROM CSMD_List "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        ' Checks whether another list already uses the key value as its list ID.
        strSQL = strSQL & "AND CSMD_List_ID=" & csmdLId & ";"
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        'SQLからデータを取得するSQLコマンドの設定
        Call setCommandObj(cmd, Nothing, strSQL)

        '同じIDが既にある場合は最大値+1を採番する
        If NULLToZERO(cmd.ExecuteScalar()) > 0 Then

            ' Example: new key 57 while some list already has ID 57 and the highest ID is 60 → the
            ' new list gets 61; if 57 is free, it gets 57.
            strSQL = "SELECT MAX(CSMD_List_ID) FROM CSMD_List "
            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E';"
            If glbAppInfo.INIT_DEPT = 0 Then
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If
            'SQLからデータを取得するSQLコマンドの設定
            Call setCommandObj(cmd, Nothing, strSQL)

            'SQL実行
            newCSMDListID = NULLToZERO(cmd.ExecuteScalar()) + 1
        End If

        ' Every row still at CSMD_List_ID 0 receives the chosen ID.
        strSQL = "UPDATE CSMD_List SET CSMD_LIST_ID=" & newCSMDListID & " "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND CSMD_LIST_ID=0;"    'デフォルト値は0
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        'SQLからデータを取得するSQLコマンドの設定
        Call setCommandObj(cmd, Nothing, strSQL)
        log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
        'SQL実行
        cmd.ExecuteNonQuery()

        'データベースのクローズ
        Call closeDatabase(cnn)
        'オブジェクトの開放
        Call subDispose(cmd)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

    '---------------------------------------------------------------------
    ' CSMD_Historyの指定されたレコードを追加する
    '   [引数]
    '       p_HID       : CSMD_History_IDを返す(ByRef)
    '       p_PID       : 操作するパーツマスターID
    '   [戻り値] 
    '       : void
    '
    Public Sub appendCSMDHistory(ByRef p_HID As Long, _
                          ByVal p_PID As Long)

        ' Copies Parts_Master row p_PID into a new CSMD_History row of the current list with CSMD
        ' 0, gives it a CSMD_History_ID and returns that ID through p_HID. p_HID is left unchanged
        ' when the part is not found.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim cmd1 As Object = Nothing
        Dim rd As Object = Nothing
        Dim strSQL As String
        Dim itmRemarks As String

        '新しいCSMD_Historyレコードを作成する
        cnn = openDatabase(glbCNN_SHPDB)
        'SQLからデータを取得するSQLコマンドの設定
        Call setCommandObj(cmd, cnn, "")
        Call setCommandObj(cmd1, cnn, "")

        '新しいCSMD_Historyレコードにパーツマスターからのデータをコピーする
        strSQL = "SELECT * FROM PARTS_Master "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND PARTS_Master_ID=" & p_PID & ";"
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        'SQLからデータを取得するSQLコマンドの設定
        Call setCommandObj(cmd, Nothing, strSQL)
        'データリーダーの生成
        rd = setDataReader(cmd)

        'データリーダから一行フェッチする
        If rd.Read() Then
            'データが抽出された場合
            '20080624
            ' CSMD_History_ID は自動で採番されるもの
            strSQL = "INSERT INTO CSMD_History "
            strSQL = strSQL & "(COMPANY_ID,SHIP_ID,DEPT_CODE,CSMD_List_ID,Budget_Code,Equip_Code,Equip_Name,Maker_Name,PARTS_Master_ID,"
            strSQL = strSQL & glbPartsCodeFieldName & ",Parts_Name,Mfg_Code,FinishedPlan,Dwg_No1,Dwg_No2,Category_id,Category_id2,Category_id3,"
            ' The MIN column is bracketed when DB_TYPE is 0.
            strSQL = strSQL & "Item_Code,Unit,STD," & IIf(glbAppInfo.DB_TYPE = 0, "[MIN]", "MIN") & ",CSMD,Remarks,working)"
            strSQL = strSQL & "VALUES ("
            strSQL = strSQL & glbCompanyID.ToString & ","
            strSQL = strSQL & glbAppInfo.SHIP_ID.ToString & ","
            strSQL = strSQL & IIf(glbAppInfo.INIT_DEPT = 0, "'D'", "'E'") & ","
            strSQL = strSQL & glbCSMDListId.ToString & ","
            strSQL = strSQL & "'" & rd("Budget_Code") & "',"
            strSQL = strSQL & "'" & rd("Equip_Code") & "',"
            strSQL = strSQL & "'" & DECODE_Str2(rd("Equip_Name")) & "',"
            strSQL = strSQL & "'" & DECODE_Str2(rd("Maker_Name")) & "',"
            strSQL = strSQL & rd("PARTS_Master_ID") & ","
            strSQL = strSQL & getPartsCodeValue(rd(glbPartsCodeFieldName), True) & ","
            strSQL = strSQL & "'" & DECODE_Str2(rd("Parts_Name")) & "',"
            strSQL = strSQL & "'" & DECODE_Str2(rd("Mfg_Code")) & "',"
            strSQL = strSQL & "'" & DECODE_Str2(rd("FinishedPlan")) & "',"
            strSQL = strSQL & "'" & DECODE_Str2(rd("Dwg_No1")) & "',"
            strSQL = strSQL & "'" & DECODE_Str2(rd("Dwg_No2")) & "',"
            strSQL = strSQL & IIf(IsDBNull(rd("Category_ID")), "Null", rd("Category_ID")) & ","
            strSQL = strSQL & IIf(IsDBNull(rd("Category_ID2")), "Null", rd("Category_ID2")) & ","
            strSQL = strSQL & IIf(IsDBNull(rd("Category_ID3")), "Null", rd("Category_ID3")) & ","
            strSQL = strSQL & "'" & DECODE_Str2(rd("Item_Code")) & "',"
            strSQL = strSQL & "'" & DECODE_Str2(rd("Unit")) & "',"
            strSQL = strSQL & rd("STD") & ","
            strSQL = strSQL & rd("MIN") & ","
            '20090511
            strSQL = strSQL & " 0,"
            ' CSMD was written as 0 just above, and inputCSMD sets it later. Remarks are cut to
            ' LMT_128 characters.
            itmRemarks = DECODE_Str(rd("Remarks"))
            If itmRemarks.Length > LMT_128 Then
                strSQL = strSQL & "'" & DECODE_Str2(itmRemarks.Substring(0, LMT_128)) & "',"
            Else
                strSQL = strSQL & "'" & DECODE_Str2(itmRemarks) & "',"
            End If
            '
            strSQL = strSQL & rd("WORKING")
            strSQL = strSQL & ");"
            ' An insert failure is only logged; the ID steps below still run.
            Try

                ' パラメータ設定
                Call setCommandObj(cmd1, Nothing, strSQL)
                log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                ' SQL実行
                cmd1.ExecuteNonQuery()
            Catch ex As Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                WriteTraceLog("mdlCSMDTab : AppendCSMDHistory()", ex)
            End Try

            'データリーダのクローズ
            Call closeDataReader(rd)

            'アペンドした時点の先頭行のCSMD_History_IDの値を保管しておく
            strSQL = "SELECT CSMD_H_ID FROM CSMD_History "
            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            strSQL = strSQL & "AND CSMD_List_ID=" & glbCSMDListId & " AND PARTS_Master_ID=" & p_PID & ";"
            If glbAppInfo.INIT_DEPT = 0 Then
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If
            'SQLからデータを取得するSQLコマンドの設定
            Call setCommandObj(cmd, Nothing, strSQL)
            'SQL実行
            Dim rtnCH_id As Long
            ' The CSMD_H_ID of the matching row is read here. With no matching row, ExecuteScalar
            ' returns Nothing, which becomes 0 in the Long.
            rtnCH_id = cmd.ExecuteScalar()

            'CSMD_HistoryのレコードがいくつあるかをCSMDHISTORY_IDに格納する
            strSQL = "SELECT Count(*) FROM CSMD_History "
            ' After a successful insert this count is at least 1, so the ID then comes from
            ' MAX(CSMD_History_ID)+1 over the whole ship and department. Example: highest ID 210 →
            ' 211. With a count of 0, rtnCH_id keeps the value read above, 0 when nothing matched,
            ' and selectCSMD then leaves the row unchecked.
            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            '2011/3/14
            strSQL = strSQL & "AND CSMD_List_ID=" & glbCSMDListId & " And Parts_Master_ID=" & p_PID & ";"
            If glbAppInfo.INIT_DEPT = 0 Then
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If
            'SQLからデータを取得するSQLコマンドの設定
            Call setCommandObj(cmd, Nothing, strSQL)
            '対象行がある場合は最大値+1を採番する
            If NULLToZERO(cmd.ExecuteScalar()) > 0 Then
                strSQL = "SELECT MAX(CSMD_History_ID) FROM CSMD_History "
                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E';"
                If glbAppInfo.INIT_DEPT = 0 Then
                    strSQL = Replace(strSQL, "='E'", "<>'E'")

                End If
                'SQLからデータを取得するSQLコマンドの設定
                Call setCommandObj(cmd, Nothing, strSQL)
                'SQL実行
                rtnCH_id = NULLToZERO(cmd.ExecuteScalar()) + 1

            End If

            'CSMD_History の1件目のレコードのCSMD_History_IDを設定する。
            strSQL = "UPDATE CSMD_History SET CSMD_History_ID=" & rtnCH_id & " "
            ' All history rows of this list and part receive the same ID, and p_HID returns it.
            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            strSQL = strSQL & "AND CSMD_List_ID=" & glbCSMDListId & " AND PARTS_Master_ID=" & p_PID & ";"
            If glbAppInfo.INIT_DEPT = 0 Then
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If

            'SQLからデータを取得するSQLコマンドの設定
            Call setCommandObj(cmd1, Nothing, strSQL)
            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
            'SQL実行
            cmd1.ExecuteNonQuery()

            p_HID = rtnCH_id
        End If

        'データリーダのクローズ
        Call closeDataReader(rd)
        'データベースのクローズ
        Call closeDatabase(cnn)
        'オブジェクトの開放
        Call subDispose(rd)
        Call subDispose(cmd)
        Call subDispose(cmd1)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

    '---------------------------------------------------------------------
    ' Save CSMD_LIST
    '   [引数]
    '       pFlag       : 1 -> status    2 -> consumed date / maintenance
    '   [戻り値] 
    '       : True（更新の完了）
    '
    Public Function updateCSMDList(ByVal pFlag As Integer) As Boolean

        ' Saves the current header. pFlag 1 confirms the list (Made_On and Made_by from the text
        ' boxes, Status True) and then subtracts every grid row's CSMD quantity from Parts_Master
        ' stock. pFlag 2 saves the consumed date, maintenance code and item. Returns True once the
        ' statements have run.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim strSQL As String = ""

        Select Case pFlag
            Case 1
                ' Save CSMD_LIST.status
                strSQL = "UPDATE CSMD_List SET "
                ' Dates are taken from the text boxes through convStrDate and formatted with
                ' DECODE_Date code 8 for the SQL text.
                strSQL = strSQL & "Made_On=" & DECODE_Date(convStrDate(frmMain_DALTETEC.txtlCSMDMadeOn.Text), 8) & ","
                strSQL = strSQL & "Made_by='" & DECODE_Str2(frmMain_DALTETEC.txtlCSMDMadeBy.Text) & "',"
                strSQL = strSQL & "Status=True "
                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                strSQL = strSQL & "AND CSMD_List_ID=" & glbCSMDListId & ";"
            Case 2
                ' Save CSMD_LIST.Consumed_Date
                strSQL = "UPDATE CSMD_List SET "
                strSQL = strSQL & "Consumed_Date=" & DECODE_Date(convStrDate(frmMain_DALTETEC.dtptCSMDDate.Text), 8) & ","
                strSQL = strSQL & "MAINTENANCE_CODE='" & DECODE_Str2(frmMain_DALTETEC.txtCSMDMainteCode.Text) & "',"
                strSQL = strSQL & "maintenance_item='" & DECODE_Str2(frmMain_DALTETEC.txtCSMDItem.Text) & "'"
                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                strSQL = strSQL & "AND CSMD_List_ID=" & glbCSMDListId & ";"
        End Select

        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        'openDatabase
        cnn = openDatabase(glbCNN_SHPDB)
        'SQLからデータを取得するSQLコマンドの設定
        Call setCommandObj(cmd, cnn, strSQL)
        log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
        'SQL実行
        cmd.ExecuteNonQuery()
        'databaseのクローズ
        Call closeDatabase(cnn)
        'オブジェクトの開放
        Call subDispose(cmd)

        Select Case pFlag
            Case 1
                ' The loop runs over every grid row, so the grid must hold this list's rows; modes
                ' 3 and 4 show only parts in the list. Example: a row with CSMD 3 lowers that
                ' part's ONHND by 3, and rows with 0 pass 0.
                Dim i As Long
                Dim ld_Onhnd As Long
                Dim ld_PID As Long

                For i = 0 To frmMain_DALTETEC.sprCSMD.Sheets(0).RowCount - 1
                    '消費数の取り出し
                    ld_Onhnd = CLng(frmMain_DALTETEC.sprCSMD.Sheets(0).GetValue(i, CSMDClm.CSMD))
                    'PartsMasterID
                    ld_PID = CLng(frmMain_DALTETEC.sprCSMD.Sheets(0).GetValue(i, CSMDClm.PARTS_Master_ID))
                    '在庫を減算
                    '2013/3/19
                    Call updatePARTSMasterONHND(CInt(ld_PID), CInt(0 - ld_Onhnd), False)


                    ' updateREQD runs for each part right after its stock change.
                    Call updateREQD(ld_PID, Nothing)
                Next
        End Select

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Return True
    End Function

    '---------------------------------------------------------------------
    'CSMD_Historyにパーツデータがあるかチェックする。
    '   [引数]
    '       p_ID       Parts_Master_ID       
    '       p_CSMDID   CSMD_List_ID
    '   [戻り値]
    '       : データ数
    '
    Public Function chkCsmdHistoryParts(ByVal p_ID As Long, ByVal p_CSMDID As Long) As Long

        ' Counts the history rows for part p_ID in list p_CSMDID; 0 means the part is not in that
        ' list.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim strSQL As String    'SQL 文
        Dim rdCnt As Long       'データ数


        'CSMD_Historyのデータ数を取得する
        strSQL = "SELECT Count(*) FROM CSMD_History "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND CSMD_List_ID=" & p_CSMDID & " AND Parts_Master_ID=" & p_ID & ";"
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        'openDatabase
        cnn = openDatabase(glbCNN_SHPDB)
        'SQLからデータを取得するSQLコマンドの設定
        Call setCommandObj(cmd, cnn, strSQL)
        '取得したCSMDデータ数を設定する
        rdCnt = cmd.ExecuteScalar()

        'データベースのクローズ
        Call closeDatabase(cnn)
        'オブジェクトの開放
        Call subDispose(cmd)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Return rdCnt

    End Function

End Module
