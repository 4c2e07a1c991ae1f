Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports log4net

' ******************************************************************
' * 部品マスタータブ（sprParts）                                   *
' *   列: 0:選択 1:機器コード 2:部品コード 3:機器名称 4:部品名称   *
' *       5:在庫不足 6:カテゴリー 7:メーカーコード 8:完成図        *
' *       9:図面番号 10:単位 11:稼働数 12:標準在庫数 13:実在庫数   *
' *       14:発注数 15:必要数 16:図面情報 17:予算区分 18:価格     *
' *       19:仕入先業者 20:保管場所 28:備考 29:PARTS_Master_ID     *
' *       30:コメント（arPartsList・frmPartsDetail が読む列）      *
' ******************************************************************
Module mdlPartsTab
    ''' <summary>
    ''' Logger named after this module's type, used for trace, dialog and SQL-write messages.
    ''' </summary>
    Private ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' Each member is a sprParts column index and also the second index of blkData in setPartsList.
    ''' Empty1–Empty4 fill columns 24–27, which puts REMARKS at 28, PARTS_Master_ID at 29 and
    ''' Comment at 30; other modules index these columns through this enum.
    ''' </summary>
    Public Enum PARTSClm
        TOP = 0
        EquipCode
        PartsCode
        EquipName
        PartsName
        Shortage
        Category
        Mfg_Code
        FinishedPlan
        DWGNo
        UNIT
        WORKING
        STD
        ONHND
        ONODR
        REQD
        ItemCode
        BudgetCode
        UNIT_PRICE
        StoresShortName
        Stores_Code2
        Dwg_No1
        Dwg_No2
        MakerName
        Empty1
        Empty2
        Empty3
        Empty4
        REMARKS
        PARTS_Master_ID
        Comment
    End Enum

    '---------------------------------------------------------------------
    '   【Parts】部品マスタータブの待機画面を作成する
    '---------------------------------------------------------------------
    Public Sub setPartsTab()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)


        ' Controls are fetched by name through getMainCtl rather than through a fixed form, so
        ' these names must exist on the form getMainForm returns.
        getMainCtl("lblPartsSHIP").Text = makeShipTitle(1)
        '在庫数の種類・カテゴリー
        getMainCtl("sprParts").Sheets(0).ColumnHeader.Cells(0, PARTSClm.STD).Text = getControlValue("CONTROL_VAL2")
        CType(getMainCtl("sprParts").Sheets(0).ColumnHeader.Cells(0, PARTSClm.Category).CellType, ButtonCellType).Text = getControlValue("CONTROL_VAL1")

        '重要機器フィルタ中はタイトルで示す
        If glbFilter.Critical Then
            getMainCtl("lblPartsTitle").Text = setIfLangText("- Parts List (Critical) -", "- 部品リスト (重要) -")
            glbFilter.Critical = False
        Else
            getMainCtl("lblPartsTitle").Text = setIfLangText("- Parts List -", "- 部品リスト -")
        End If

        If glbAppInfo.LANG = eLANG.JP Then
            Call setJText(getMainCtl("btnPartsMenu"), "メニュー", True, 0.0F)
            Call setJText(getMainCtl("btnPartsPreview"), "プレビュー", True, 0.0F)
            Call setJText(getMainCtl("btnPartsPrint"), "印刷", True, 0.0F)
            Call setJText(getMainCtl("btnPartsFilter"), "フィルタ", True, 0.0F)
            Call setJText(getMainCtl("btnPartsModify"), "修正", True, 0.0F)
            Call setJText(getMainCtl("btnPartsAppend"), "追加", True, 0.0F)
            Call setJText(getMainCtl("btnPartsDelete"), "削除", True, 0.0F)
            Call setJText(getMainCtl("btnPartsSerch"), "コード検索", True, 0.0F)
            Call setJText(getMainCtl("btnPartsDetail"), "部品データ詳細", True, 0.0F)
            Call setJText(getMainCtl("optPartsAll"), "全て", True, 0.0F)
            Call setJText(getMainCtl("optPartsST"), "在庫不足", True, 0.0F)
            Call setJText(getMainCtl("optPartsUndlv"), "未受領", True, 0.0F)
        End If

        '権限 = 情報照会の時は、追加・修正・削除を無効にする
        getMainCtl("btnPartsAppend").Enabled = (glbAppInfo.AUTHOR <> MODE_USER.READ_ONLY)
        getMainCtl("btnPartsModify").Enabled = (glbAppInfo.AUTHOR <> MODE_USER.READ_ONLY)
        getMainCtl("btnPartsDelete").Enabled = (glbAppInfo.AUTHOR <> MODE_USER.READ_ONLY)

        '表示区分（未選択なら全て）
        If Not (getMainCtl("optPartsAll").Checked Or getMainCtl("optPartsST").Checked Or getMainCtl("optPartsUndlv").Checked) Then
            glbSkipEvnt = True
            getMainCtl("optPartsAll").Checked = True
            glbSkipEvnt = False
        End If

        ' The list is filled before column widths are applied.
        Call setPartsList()

        Call setColumnWidth(DispNo.PARTS, 1, False)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    '---------------------------------------------------------------------
    '   部品リストを表示する（全て／在庫不足／未受領、フィルタ）
    '---------------------------------------------------------------------
    Public Sub setPartsList()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim frm As Form = getMainForm()
        Dim spr As FpSpread = getMainCtl("sprParts")
        ' The shortage column shows whatever text lblCMark currently holds.
        Dim strCMark As String = getMainCtl("lblCMark").Text
        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim rs As Object = Nothing
        Dim strSQL As String
        Dim blkData(,) As Object
        Dim rowCnt As Integer = 0
        Dim strEquipCode As String = ""
        Dim strPartsCode As String = ""
        Dim strStores1 As String = ""
        Dim strStores2 As String = ""

        frm.Cursor = Cursors.WaitCursor
        ' Layout stays suspended until ResumeLayout after the sheet is loaded, so the rows are not
        ' redrawn one by one.
        spr.SuspendLayout()

        strSQL = "SELECT * FROM PARTS_Master "
        ' DEPT_CODE='E' is written literally and rewritten below to <>'E' when INIT_DEPT is 0.
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        ' Parts marked 'D' are hidden. The NULL test is needed because NULL<>'D' alone would also
        ' drop unflagged rows.
        strSQL = strSQL & "AND (APPLICATION_FLAG IS NULL OR APPLICATION_FLAG<>'D') "
        ' The shortage option uses the same test as the per-row mark below. For example, STD 10,
        ' ONHND 4, ONODR 3 gives 10 > 7, so the row is listed and marked.
        If getMainCtl("optPartsST").Checked Then
            '在庫不足：標準在庫数 > 実在庫数 + 発注数
            strSQL = strSQL & "AND STD>(ONHND+ONODR) "
        ElseIf getMainCtl("optPartsUndlv").Checked Then
            '未受領：発注中
            strSQL = strSQL & "AND ONODR>0 "
        End If
        ' The saved filter writes the table prefix as "?."; it is turned into PARTS_Master. before
        ' dlgFilter.ReplacePlaceholder processes it.
        If glbFilter.Enable AndAlso glbFilter.StrWhere <> "" Then
            strSQL = strSQL & " AND " & dlgFilter.ReplacePlaceholder(Replace(glbFilter.StrWhere, "?.", "PARTS_Master."), "PARTS_Master.") & " "
        End If
        ' For department 0, every "='E'" in the assembled SQL becomes "<>'E'", so all departments
        ' except E are listed.
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        ' Format1 sorts by equipment code and then parts code; any other sort type puts Item_Code
        ' first. glbPartsCodeFieldName names the parts-code column, which is also read for each
        ' row below.
        If glbAppOpt.valSortType = PartsCodeFieldName.Format1 Then
            strSQL = strSQL & "ORDER BY Equip_Code, " & glbPartsCodeFieldName & ";"
        Else
            strSQL = strSQL & "ORDER BY Item_Code, Equip_Code, " & glbPartsCodeFieldName & ";"
        End If

        cnn = openDatabase(glbCNN_SHPDB)
        Call setCommandObj(cmd, cnn, strSQL)

        Dim dt As New DataTable
        ' Only the filled DataTable is kept; the value setDataAdapter returns is disposed at once.
        Call subDispose(setDataAdapter(cmd, dt))
        ' VB upper bounds are inclusive, so blkData has Rows.Count+1 rows and columns 0–30. TOP,
        ' Empty1–Empty4 and Comment are never assigned and stay Nothing.
        ReDim blkData(dt.Rows.Count, PARTSClm.Comment)

        ' makeCategoryCode is opened once before the loop, asked with "GET" for each row, and
        ' closed after the loop.
        Call makeCategoryCode("OPEN", Nothing)
        For Each dr As DataRow In dt.Rows
            ' GetCustomCode receives the raw equipment code and the formatted parts code, and
            ' returns the displayed pair through strEquipCode and strPartsCode.
            Call GetCustomCode(DECODE_Str(dr("Equip_Code")), getFormatPartsCode(dr(glbPartsCodeFieldName)), strEquipCode, strPartsCode)
            blkData(rowCnt, PARTSClm.EquipCode) = strEquipCode
            blkData(rowCnt, PARTSClm.PartsCode) = strPartsCode
            blkData(rowCnt, PARTSClm.EquipName) = DECODE_Str(dr("Equip_Name"))
            blkData(rowCnt, PARTSClm.PartsName) = DECODE_Str(dr("Parts_Name"))
            ' Null stock figures count as zero, so a row with only STD 5 set shows the mark.
            If NULLToZERO(dr("STD")) - (NULLToZERO(dr("ONHND")) + NULLToZERO(dr("ONODR"))) > 0 Then
                blkData(rowCnt, PARTSClm.Shortage) = strCMark
            End If
            blkData(rowCnt, PARTSClm.Category) = makeCategoryCode("GET", dr)
            blkData(rowCnt, PARTSClm.Mfg_Code) = DECODE_Str(dr("Mfg_Code"))
            blkData(rowCnt, PARTSClm.FinishedPlan) = DECODE_Str(dr("FinishedPlan"))
            blkData(rowCnt, PARTSClm.DWGNo) = strCatDWGNo(dr)
            blkData(rowCnt, PARTSClm.UNIT) = DECODE_Str(dr("Unit"))
            blkData(rowCnt, PARTSClm.WORKING) = NULLToZERO(dr("WORKING"))
            blkData(rowCnt, PARTSClm.STD) = NULLToZERO(dr("STD"))
            blkData(rowCnt, PARTSClm.ONHND) = NULLToZERO(dr("ONHND"))
            blkData(rowCnt, PARTSClm.ONODR) = NULLToZERO(dr("ONODR"))
            blkData(rowCnt, PARTSClm.REQD) = NULLToZERO(dr("REQD"))
            blkData(rowCnt, PARTSClm.ItemCode) = DECODE_Str(dr("Item_Code"))
            blkData(rowCnt, PARTSClm.BudgetCode) = DECODE_Str(dr("Budget_Code"))
            blkData(rowCnt, PARTSClm.UNIT_PRICE) = NULLToZERO(dr("Unit_Price"))
            ' This per-row stores lookup uses the same open connection, which is why cnn is closed
            ' only after the loop; the two stores values come back by reference.
            Call getStoreItemFromPartsMaster(cnn, dr("PARTS_Master_ID"), strStores1, strStores2)
            blkData(rowCnt, PARTSClm.StoresShortName) = strStores1
            blkData(rowCnt, PARTSClm.Stores_Code2) = strStores2
            blkData(rowCnt, PARTSClm.Dwg_No1) = DECODE_Str(dr("Dwg_No1"))
            blkData(rowCnt, PARTSClm.Dwg_No2) = DECODE_Str(dr("Dwg_No2"))
            blkData(rowCnt, PARTSClm.MakerName) = DECODE_Str(dr("Maker_Name"))
            blkData(rowCnt, PARTSClm.REMARKS) = DECODE_Str(dr("Remarks"))
            blkData(rowCnt, PARTSClm.PARTS_Master_ID) = dr("PARTS_Master_ID")
            rowCnt += 1
        Next
        Call makeCategoryCode("CLOSE", Nothing)

        Call closeDatabase(cnn)
        Call subDispose(cmd)

        With spr.Sheets(0)
            ' Clearing RowCount before resizing drops the previous rows' values.
            .RowCount = 0
            .RowCount = rowCnt
            If rowCnt > 0 Then
                ' The whole block is written into the data model in one call from cell 0,0; it is
                ' skipped when there are no rows.
                CType(.Models.Data, Model.DefaultSheetDataModel).SetArray(0, 0, blkData)
            End If
            '実在庫数は入力モード（SetPartsInputMode）の時のみ入力可
            .Columns(PARTSClm.ONHND).Locked = True
        End With
        ' Single selection with edit mode off restores the browse state, including after
        ' SetPartsInputMode ends editing.
        Call setOperationMode(spr.Sheets(0), OperationMode.SingleSelect)
        spr.EditModePermanent = False
        spr.ResumeLayout(True)

        ' The status reads "1 / n", or "0 / 0" when empty; print and preview are enabled only when
        ' rows exist.
        Call setMainStatus(IIf(rowCnt = 0, "0 / 0", "1 / " & rowCnt.ToString))
        getMainCtl("btnPartsPrint").Enabled = (rowCnt > 0)
        getMainCtl("btnPartsPreview").Enabled = (rowCnt > 0)

        frm.Cursor = Cursors.Default

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    '---------------------------------------------------------------------
    '   実在庫数（13列）の入力モードを切り替える
    '   p_edit False→True: 入力開始  True→False: 入力終了（変更があれば保存を確認）
    '---------------------------------------------------------------------
    Public Sub SetPartsInputMode(ByRef p_update As Boolean, ByRef p_edit As Boolean)

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Stock input works only on the ship window's sheet.
        Dim spr As FpSpread = frmMain_DALTETEC.sprParts
        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim strSQL As String

        ' p_edit and p_update are caller-held state passed by reference. This routine flips p_edit
        ' and only ever sets p_update to False; a save is offered only if p_update is True when
        ' editing ends.
        If Not p_edit Then
            '入力開始
            p_edit = True
            p_update = False
            ' ONHND is unlocked, and with EditModePermanent and EditModeReplace typed input
            ' replaces the cell value; the cursor starts on the first row's ONHND.
            spr.Sheets(0).Columns(PARTSClm.ONHND).Locked = False
            Call setOperationMode(spr.Sheets(0), OperationMode.Normal)
            spr.EditModePermanent = True
            spr.EditModeReplace = True
            spr.Sheets(0).SetActiveCell(0, PARTSClm.ONHND)
        Else
            '入力終了
            p_edit = False
            spr.EditModePermanent = False
            spr.EditModeReplace = False
            spr.Sheets(0).Columns(PARTSClm.ONHND).Locked = True
            ' On Yes, every row is written, not only changed ones: a 50-row list issues 50 UPDATEs
            ' of ONHND and REQD taken from the sheet.
            If p_update Then
                glbMSG = setIfLangText("Are you sure to save the change?", "変更したデータを保存しますか?")
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                If gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    log.WarnFormat("[UI] Click Yes")
                    cnn = openDatabase(glbCNN_SHPDB)
                    ' The command is created once on cnn with empty text, and each row's statement
                    ' is then set on it before execution.
                    Call setCommandObj(cmd, cnn, "")
                    For row As Integer = 0 To spr.Sheets(0).RowCount - 1
                        strSQL = "UPDATE PARTS_Master SET "
                        strSQL = strSQL & "ONHND=" & NULLToZERO(spr.Sheets(0).GetValue(row, PARTSClm.ONHND)) & ","
                        strSQL = strSQL & "REQD=" & NULLToZERO(spr.Sheets(0).GetValue(row, PARTSClm.REQD)) & " "
                        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                        strSQL = strSQL & "AND PARTS_Master_ID=" & NULLToZERO(spr.Sheets(0).GetValue(row, PARTSClm.PARTS_Master_ID)) & ";"
                        ' Applies the same department rewrite as setPartsList, so the updates
                        ' reach the rows that were listed.
                        If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")
                        Call setCommandObj(cmd, Nothing, strSQL)
                        log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                        cmd.ExecuteNonQuery()
                    Next
                    Call closeDatabase(cnn)
                    Call subDispose(cmd)
                Else
                    log.WarnFormat("[UI] Click No")
                End If
                ' p_update is cleared after either answer, so the same edits are not offered for
                ' saving again.
                p_update = False
            End If
            ' The list is always reloaded. After No, this replaces the typed values with database
            ' values, and it locks ONHND again.
            Call setPartsList()
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    '---------------------------------------------------------------------
    '   選択中の部品を削除する（APPLICATION_FLAG='D'：本社へ送る削除の印）
    '   部品・消耗・発注・年次報告の各タブの削除ボタンから呼ばれる
    '---------------------------------------------------------------------
    Public Sub deleteParts()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim spr As FpSpread = Nothing
        Dim idx As Integer
        Dim lngPID As Long

        ' The selected main tab decides which sheet and which column enum give the
        ' PARTS_Master_ID; any other tab returns without action.
        Select Case frmMain_DALTETEC.tabMain.SelectedTab.Name
            Case S_Tab.Parts : spr = frmMain_DALTETEC.sprParts : idx = PARTSClm.PARTS_Master_ID
            Case S_Tab.CSMD : spr = frmMain_DALTETEC.sprCSMD : idx = CSMDClm.PARTS_Master_ID
            Case S_Tab.REQS : spr = frmMain_DALTETEC.sprREQS : idx = REQSClm.PARTS_Master_ID
            Case S_Tab.ARPT : spr = frmMain_DALTETEC.sprAnnualRep : idx = ARPTClm.PARTS_Master_ID
            Case Else : Return
        End Select
        ' With no active row or an empty sheet, the method returns without asking.
        If spr.Sheets(0).ActiveRowIndex < 0 OrElse spr.Sheets(0).RowCount = 0 Then Return

        ' An empty ID cell yields 0, and the update then matches PARTS_Master_ID=0.
        lngPID = NULLToZERO(spr.Sheets(0).GetValue(spr.Sheets(0).ActiveRowIndex, idx))

        glbMSG = setIfLangText("Are you sure to delete the selected parts?", "選択した部品を削除してもよろしいですか？")
        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
        If gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK Then
            log.WarnFormat("[UI] Click Cancel")
            Return
        End If
        log.WarnFormat("[UI] Click OK")

        ' This is a soft delete: the row stays in PARTS_Master flagged 'D', which setPartsList
        ' hides and clearPartsMasterApplicationFlag leaves untouched.
        Call markPartsDeleted(lngPID)

        '一覧の再表示
        Select Case frmMain_DALTETEC.tabMain.SelectedTab.Name
            ' Each tab reloads its own list with the arguments it uses for a normal display.
            Case S_Tab.Parts : Call setPartsList()
            Case S_Tab.CSMD : Call setCSMDPartsList(1)
            Case S_Tab.REQS : Call setREQSPartsList(gREQSDispMode)
            Case S_Tab.ARPT : Call setAnnualRepList(0)
        End Select

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    '---------------------------------------------------------------------
    '   部品データ詳細画面（frmPartsDetail）に表示中の部品を削除する
    '---------------------------------------------------------------------
    Public Sub deleteParts_Detail()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' cmnSerial is used as the PARTS_Master_ID; zero or a negative value means no part is
        ' shown, and nothing happens.
        If frmPartsDetail.cmnSerial <= 0 Then Return

        glbMSG = setIfLangText("Are you sure to delete the selected parts?", "選択した部品を削除してもよろしいですか？")
        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
        If gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK Then
            log.WarnFormat("[UI] Click Cancel")
            Return
        End If
        log.WarnFormat("[UI] Click OK")

        Call markPartsDeleted(frmPartsDetail.cmnSerial)

        '一覧の再表示
        Select Case frmMain_DALTETEC.tabMain.SelectedTab.Name
            Case S_Tab.Parts : Call setPartsList()
            Case S_Tab.CSMD : Call setCSMDPartsList(1)
            Case S_Tab.REQS : Call setREQSPartsList(gREQSDispMode)
            Case S_Tab.ARPT : Call setAnnualRepList(0)
        End Select

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ' 部品に削除の印（APPLICATION_FLAG='D'）を付ける
    Private Sub markPartsDeleted(ByVal p_PID As Long)
        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim strSQL As String

        ' Sets only the flag; the part's stock and other fields are kept.
        strSQL = "UPDATE PARTS_Master SET APPLICATION_FLAG='D' "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND PARTS_Master_ID=" & p_PID & ";"
        ' The same department rewrite as setPartsList applies, so department 0 marks the ID in any
        ' department except E.
        If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")

        cnn = openDatabase(glbCNN_SHPDB)
        Call setCommandObj(cmd, cnn, strSQL)
        log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
        cmd.ExecuteNonQuery()
        Call closeDatabase(cnn)
        Call subDispose(cmd)
    End Sub

    '---------------------------------------------------------------------
    '   重要機器（M_CRITICAL の先頭ランク）の CRITICAL_ID
    '   PARTS_Master.Category_ID がこの値の部品が重要機器の部品
    '---------------------------------------------------------------------
    Public Function getCriticalID() As Integer

        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim ret As Integer

        cnn = openDatabase(glbCNN_CMNDB)
        ' ExecuteScalar returns the first column of the first row, so with ORDER BY CRITICAL_CODE
        ' this is the ID of the rank with the lowest code.
        Call setCommandObj(cmd, cnn, "SELECT CRITICAL_ID FROM M_CRITICAL ORDER BY CRITICAL_CODE;")
        ret = CInt(NULLToZERO(cmd.ExecuteScalar))
        Call closeDatabase(cnn)
        Call subDispose(cmd)

        Return ret
    End Function

End Module
