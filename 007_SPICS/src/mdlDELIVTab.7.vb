Option Strict Off
Option Explicit On

Imports log4net

Partial Module mdlDELIVTab

#Region "受領タブの列番号（sprDELIV）"
    ''' <summary>
    ''' Each constant is a column index in sheet 0 of sprDELIV; SetDELIVTab uses TAB_DELIV_C_STD to
    ''' retitle that column's header, so changing a value moves which cell a name addresses.
    ''' </summary>
    Public Const TAB_DELIV_C_SEL As Integer = 0                 '選択チェック／コメント
    Public Const TAB_DELIV_C_EQUIP_CODE As Integer = 1         '機器コード
    Public Const TAB_DELIV_C_PARTS_CODE As Integer = 2          '部品コード
    Public Const TAB_DELIV_C_EQUIP_NAME As Integer = 3           '機器名称
    Public Const TAB_DELIV_C_PARTS_NAME As Integer = 4          '部品名称
    Public Const TAB_DELIV_C_KOKI As Integer = 6                'カテゴリー
    Public Const TAB_DELIV_C_MAKER_CODE As Integer = 7          'メーカーコード
    ''' <summary>
    ''' This shares index 7 with TAB_DELIV_C_MAKER_CODE, so both names address the same column.
    ''' </summary>
    Public Const TAB_DELIV_C_MFG_CODE As Integer = 7            'メーカーコード（ソート）
    Public Const TAB_DELIV_C_DWG_NO As Integer = 8              '図面番号
    Public Const TAB_DELIV_C_UNIT As Integer = 9                '単位
    Public Const TAB_DELIV_C_WORKING_PARTS As Integer = 10      '稼働数
    Public Const TAB_DELIV_C_STD As Integer = 11        '標準在庫数
    Public Const TAB_DELIV_C_CHANGE_ONHND As Integer = 12       '実在庫数
    Public Const TAB_DELIV_C_CHANGE_ONODR As Integer = 13       '発注数
    Public Const TAB_DELIV_C_IMPORT_ASSES As Integer = 14       '査定数
    Public Const TAB_DELIV_C_PROVIDE_DELIV As Integer = 15      '受領数
    Public Const TAB_DELIV_C_PROVIDED As Integer = 16           '支給済フラグ(非表示列)
    Public Const TAB_DELIV_C_ITEM_CODE As Integer = 17          '図面情報／品名番号
    Public Const TAB_DELIV_C_BUDGET_CODE As Integer = 18        '予算区分
    Public Const TAB_DELIV_C_REMARKS As Integer = 19            '備考
    Public Const TAB_DELIV_C_COMMENT As Integer = 20            'コメント
    Public Const TAB_DELIV_C_PARTS_MASTER_ID As Integer = 21
    Public Const TAB_DELIV_C_DELIV_HISTORY_ID As Integer = 22
    Public Const TAB_DELIV_C_UNITPRICE As Integer = 23
    Public Const TAB_DELIV_C_ITEM_LOCATION1 As Integer = 24     '仕入先業者
    Public Const TAB_DELIV_C_ITEM_LOCATION2 As Integer = 25     '保管場所
    Public Const TAB_DELIV_C_DWG_NO1 As Integer = 26
    Public Const TAB_DELIV_C_DWG_NO2 As Integer = 27
    Public Const TAB_DELIV_C_MAKER_NAME As Integer = 28
#End Region

    '******************************************************************************
    '　機能：受領タブの待機画面を作成する（setCSMDTab の受領版）
    '　引数：無し
    '　戻値：無し
    '******************************************************************************
    Public Sub SetDELIVTab()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Starts at 0 and is passed to checkDELIVListStatusOff; its value is copied to
        ' glbDELIVListId only when that call returns True.
        Dim lngLID As Long = 0

        With frmMain_DALTETEC
            '船名
            .lblDELIVSHIP.Text = makeShipTitle(1)
            '受領日
            .dtpDELIVDate.CustomFormat = glbAppOpt.strDATE_FMT
            ' The date picker takes its display format from strDATE_FMT, while the masked text box
            ' beside it takes its input mask from strDATE_MSK.
            .dtptDELIVDate.Mask = glbAppOpt.strDATE_MSK
            '在庫数の種類
            .sprDELIV.Sheets(0).ColumnHeader.Cells(0, TAB_DELIV_C_STD).Text = getControlValue("CONTROL_VAL2")

            '日本語モード
            If glbAppInfo.LANG = eLANG.JP Then
                ' Captions are replaced only in Japanese mode; in English mode the controls keep
                ' the text they already have.
                Call setJText(.btnDELIVMenu, "メニュー", True, 0.0F)
                Call setJText(.btnDELIVPreview, "プレビュー", True, 0.0F)
                Call setJText(.btnDELIVPrint, "印刷", True, 0.0F)
                Call setJText(.btnDELIVSelDate, "受領データの選択", True, 0.0F)
                Call setJText(.btnDELIVSelParts, "受領部品の選択", True, 0.0F)
                Call setJText(.btnDELIVInputQty, "受領数の入力", True, 0.0F)
                Call setJText(.btnDELIVComplete, "完了", True, 0.0F)
                Call setJText(.lblDELIVREQS, "要求番号", True, 0.0F)
                Call setJText(.lblDELIVDate, "受領日", True, 0.0F)
                Call setJText(.lblDELIVPort, "受領港", True, 0.0F)
                Call setJText(.lblDELIVMadeOn, "作成日", True, 0.0F)
                Call setJText(.lblDELIVMadeBy, "作成者", True, 0.0F)
            End If
        End With

        ' 作成中（Status=False）の受領リストがあれば表示、無ければ空の待機画面
        If checkDELIVListStatusOff(lngLID) Then
            ' This must be set before setDELIVList(1), because that method builds its WHERE clause
            ' from glbDELIVListId.
            glbDELIVListId = lngLID
            Call setDELIVList(1)
            ' When getDelivHistoryckNum returns 0 for the list, the undelivered view and input
            ' mode 1 are used; any other count selects the delivered view and mode 2.
            If getDelivHistoryckNum(glbDELIVListId) = 0 Then
                Call SetDELIVPartsList(DispMODE.UNDELIV)
                Call setDELIVInputFrowMode(1)
            Else
                Call SetDELIVPartsList(DispMODE.DELIVED)
                Call setDELIVInputFrowMode(2)
            End If
        Else
            ' Without an in-progress list, the ID is reset to 0 so no stale list is used,
            ' setDELIVList(0) only clears the header fields, and input mode 0 is set.
            glbDELIVListId = 0
            Call setDELIVList(0)
            Call SetDELIVPartsList(DispMODE.DELIVED)
            Call setDELIVInputFrowMode(0)
        End If

        ' The workflow caller is reset to 0 (RelUICall.NONE) once the tab is built.
        glbCallFromWorkFlow = 0

        'スプレッドの幅を設定する
        Call setColumnWidth(DispNo.DELIV, 1, False)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    '******************************************************************************
    '　機能：受領リスト（DELIV_List）のヘッダーを表示する
    '　引数：p_Mode - 0:クリア 1:glbDELIVListId のデータを表示
    '　戻値：無し
    '******************************************************************************
    Public Sub setDELIVList(ByVal p_Mode As Integer)
        ' In both modes the header fields are cleared first, so mode 0 and an ID that finds no row
        ' both leave the header empty.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim rs As Object = Nothing
        Dim strSQL As String
        '入力欄のクリア
        getMainCtl("dtptDELIVDate").Text = ""
        getMainCtl("txtDELIVPort").Text = ""
        getMainCtl("txtlDELIVMadeOn").Text = ""
        getMainCtl("txtlDELIVMadeBy").Text = ""
        ' The requisition number box is cleared here and filled at the end only in ship mode.
        If glbAppInfo.SYSMODE = SystemMode.SP Then
            frmMain_DALTETEC.txtDELIVREQSNo.Text = ""
        End If

        ' Only 0 stops after clearing; any other value goes on to query glbDELIVListId.
        If p_Mode = 0 Then
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return
        End If

        strSQL = "SELECT * FROM DELIV_List "
        ' The department test is written as ='E' and, when INIT_DEPT is 0, is rewritten to <>'E',
        ' so the ship's other departments match instead of only 'E'.
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND DELIV_List_ID=" & glbDELIVListId & ";"
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        cnn = openDatabase(glbCNN_SHPDB)
        Call setCommandObj(cmd, cnn, strSQL)
        rs = setDataReader(cmd)

        ' Only the first row is read; the query filters on one DELIV_List_ID.
        If rs.Read() Then
            If Not IsDBNull(rs("Delivered_Date")) Then
                ' The same Delivered_Date feeds both the picker's Value and the masked text box,
                ' with different DECODE_Date formats.
                getMainCtl("dtpDELIVDate").Value = DECODE_Date(rs("Delivered_Date"), 4)
                getMainCtl("dtptDELIVDate").Text = DECODE_Date(rs("Delivered_Date"), 6)
            End If
            getMainCtl("txtDELIVPort").Text = DECODE_Str(rs("Port"))
            ' 完了済みのみ作成日・作成者を表示する
            If CBool(rs("Status")) Then
                getMainCtl("txtlDELIVMadeOn").Text = DECODE_Date(rs("Made_On"), 6)
                getMainCtl("txtlDELIVMadeBy").Text = DECODE_Str(rs("Made_By"))
            End If
            If glbAppInfo.SYSMODE = SystemMode.SP Then
                frmMain_DALTETEC.txtDELIVREQSNo.Text = DECODE_Str(rs("Requisition_No"))
            End If
        End If

        ' The reader is closed before its connection, and then the reader and command are
        ' disposed.
        Call closeDataReader(rs)
        Call closeDatabase(cnn)
        Call subDispose(rs)
        Call subDispose(cmd)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

End Module
