Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports log4net

' ******************************************************************
' * IHM 部品タブ（sprIHM）                                         *
' *   列: 1:機器コード 2:部品コード 3:機器名称 4:部品名称          *
' *       5:メーカーコード 6:完成図 7:図面番号 8:材質 9:TMSA      *
' *       10:単位 11:稼働数 12:標準在庫数 13:実在庫数 14:仕入先業者*
' *       15:保管場所 16:使用箇所 17:IHM Part 18:IHM Table        *
' *       19:SMD 20:MD 21:SDoc 22:備考 23:IHM_PARTS_Master_ID      *
' *   IHM_PART_ID 1..8 = Part I(1)(2)(3), II(1), III(1)(2)(3)(4)   *
' ******************************************************************
Module mdlIHMTab
    ''' <summary>
    ''' A logger for this module's type; each method writes BEGIN and END trace lines through it.
    ''' </summary>
    Private ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    '---------------------------------------------------------------------
    '   【IHM】IHM 部品タブの待機画面を作成する
    '---------------------------------------------------------------------
    Public Sub setIHMTab()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim frm As Form = getMainForm()

        getMainCtl("lblIHMSHIP").Text = makeShipTitle(1)
        ' Column 9 of the IHM sheet takes its header text from CONTROL_VAL1.
        getMainCtl("sprIHM").Sheets(0).ColumnHeader.Cells(0, 9).Text = getControlValue("CONTROL_VAL1")

        '部位が未選択なら Part I (1)
        glbSkipEvnt = True
        ' When none of the eight part buttons is checked, Part I (1) is checked, so setIHMList
        ' below always finds a selected part.
        If Not (getMainCtl("optIHMPartⅠ_1").Checked Or getMainCtl("optIHMPartⅠ_2").Checked Or getMainCtl("optIHMPartⅠ_3").Checked Or getMainCtl("optIHMPartⅡ_1").Checked Or
                getMainCtl("optIHMPartⅢ_1").Checked Or getMainCtl("optIHMPartⅢ_2").Checked Or getMainCtl("optIHMPartⅢ_3").Checked Or getMainCtl("optIHMPartⅢ_4").Checked) Then
            getMainCtl("optIHMPartⅠ_1").Checked = True
        End If
        ' The flag is set back to False here rather than to its earlier value, unlike
        ' checkIHMPartCheck, which restores it.
        glbSkipEvnt = False

        Call setIHMList()

        Call setColumnWidth(DispNo.IHM, 1, False)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    '---------------------------------------------------------------------
    '   選択中の部位（IHM_PART_ID）の IHM 部品を表示する
    '---------------------------------------------------------------------
    Public Sub setIHMList()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim frm As Form = getMainForm()
        Dim spr As FpSpread = getMainCtl("sprIHM")
        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim strSQL As String
        Dim blkData(,) As Object
        Dim rowCnt As Integer = 0
        Dim partID As Integer = 0
        Dim strStores1 As String = ""
        Dim strStores2 As String = ""

        ' The array order matches IHM_PART_ID 1..8, so partID is the index plus 1; for example
        ' optIHMPartⅡ_1 at index 3 gives 4. With none checked, partID stays 0 and no part filter
        ' is added; if several were checked, the last one wins.
        Dim opts() As RadioButton = {getMainCtl("optIHMPartⅠ_1"), getMainCtl("optIHMPartⅠ_2"), getMainCtl("optIHMPartⅠ_3"), getMainCtl("optIHMPartⅡ_1"),
                                     getMainCtl("optIHMPartⅢ_1"), getMainCtl("optIHMPartⅢ_2"), getMainCtl("optIHMPartⅢ_3"), getMainCtl("optIHMPartⅢ_4")}
        For i As Integer = 0 To opts.Length - 1
            If opts(i).Checked Then partID = i + 1
        Next

        ' The wait cursor is set back to the default only at the end of this method.
        frm.Cursor = Cursors.WaitCursor

        strSQL = "SELECT * FROM IHM_Master "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        ' Rows marked 'D' by markIHMDeleted are left out, so a deleted part disappears from the
        ' list while its row stays in the table.
        strSQL = strSQL & "AND (APPLICATION_FLAG IS NULL OR APPLICATION_FLAG<>'D') "
        If partID > 0 Then
            strSQL = strSQL & "AND IHM_PART_ID=" & partID & " "
        End If
        ' The stored filter text uses "?." as the table prefix; it becomes "IHM_Master." before
        ' ReplacePlaceholder runs, and the clause is added only when the filter is enabled and not
        ' empty.
        If glbFilter.Enable AndAlso glbFilter.StrWhere <> "" Then
            strSQL = strSQL & " AND " & dlgFilter.ReplacePlaceholder(Replace(glbFilter.StrWhere, "?.", "IHM_Master."), "IHM_Master.") & " "
        End If
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        ' ORDER BY goes last, after the department rewrite, so the clause order stays valid.
        strSQL = strSQL & "ORDER BY Equip_Code, IHM_PARTS_CODE;"

        cnn = openDatabase(glbCNN_SHPDB)
        Call setCommandObj(cmd, cnn, strSQL)
        Dim dt As New DataTable
        Call subDispose(setDataAdapter(cmd, dt))
        ' The bounds give Count+1 rows and columns 0..23; column 0 is never filled, so values land
        ' in sheet columns 1..23, and the spare last row is dropped because RowCount is set to
        ' rowCnt.
        ReDim blkData(dt.Rows.Count, 23)

        ' makeCategoryCode is called with OPEN before the loop, with GET for each row and with
        ' CLOSE after it; getStoresShortName is used with GET in the loop and CLOSE after it in
        ' the same way.
        Call makeCategoryCode("OPEN", Nothing)
        For Each dr As DataRow In dt.Rows
            blkData(rowCnt, 1) = DECODE_Str(dr("Equip_Code"))
            blkData(rowCnt, 2) = DECODE_Str(dr("IHM_PARTS_CODE"))
            blkData(rowCnt, 3) = DECODE_Str(dr("Equip_Name"))
            blkData(rowCnt, 4) = DECODE_Str(dr("PARTS_NAME"))
            blkData(rowCnt, 5) = DECODE_Str(dr("Mfg_Code"))
            blkData(rowCnt, 6) = DECODE_Str(dr("Finished_Plan"))
            blkData(rowCnt, 7) = strCatDWGNo(dr)
            blkData(rowCnt, 8) = DECODE_Str(dr("MATERIALS"))
            blkData(rowCnt, 9) = makeCategoryCode("GET", dr)
            blkData(rowCnt, 10) = DECODE_Str(dr("UNIT"))
            ' NULLToZERO shows missing counts as 0 instead of blank cells.
            blkData(rowCnt, 11) = NULLToZERO(dr("Working"))
            blkData(rowCnt, 12) = NULLToZERO(dr("STD"))
            blkData(rowCnt, 13) = NULLToZERO(dr("ONHND"))
            strStores1 = getStoresShortName("GET", dr("STORES_Master_ID"))
            blkData(rowCnt, 14) = strStores1
            blkData(rowCnt, 15) = DECODE_Str(dr("Stores_Code2"))
            blkData(rowCnt, 16) = DECODE_Str(dr("PARTS_WHERE_USED"))
            blkData(rowCnt, 17) = NULLToZERO(dr("IHM_PART_ID"))
            blkData(rowCnt, 18) = NULLToZERO(dr("IHM_TABLE_ID"))
            ' The flags become Booleans, so null or 0 shows as unchecked and any other number as
            ' checked.
            blkData(rowCnt, 19) = CBool(NULLToZERO(dr("SMD")))
            blkData(rowCnt, 20) = CBool(NULLToZERO(dr("MD")))
            blkData(rowCnt, 21) = CBool(NULLToZERO(dr("SDoc")))
            blkData(rowCnt, 22) = DECODE_Str(dr("REMARKS"))
            ' The record ID is kept in column 23; both delete methods read it back from there.
            blkData(rowCnt, 23) = DECODE_Str(dr("IHM_PARTS_Master_ID"))
            rowCnt += 1
        Next
        Call makeCategoryCode("CLOSE", Nothing)
        Call getStoresShortName("CLOSE", 0)
        Call closeDatabase(cnn)
        Call subDispose(cmd)

        With spr.Sheets(0)
            ' RowCount is set to 0 first to drop the old rows, and SetArray runs only when there
            ' is data, since an empty result still has one array row.
            .RowCount = 0
            .RowCount = rowCnt
            If rowCnt > 0 Then
                CType(.Models.Data, Model.DefaultSheetDataModel).SetArray(0, 0, blkData)
            End If
        End With

        ' The status shows "1 / n" for n rows, or "0 / 0" when the list is empty.
        Call setMainStatus(IIf(rowCnt = 0, "0 / 0", "1 / " & rowCnt.ToString))
        ' Print and Preview are enabled only when the list has rows.
        getMainCtl("btnIHMPrint").Enabled = (rowCnt > 0)
        getMainCtl("btnIHMPreview").Enabled = (rowCnt > 0)

        frm.Cursor = Cursors.Default

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    '---------------------------------------------------------------------
    '   選択中の IHM 部品を削除する（APPLICATION_FLAG='D'）
    '---------------------------------------------------------------------
    Public Sub deleteIHMParts()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim spr As FpSpread = frmMain_DALTETEC.sprIHM

        ' With no active row the method returns at once; it also returns when the user cancels,
        ' and in both cases no END trace is written.
        If spr.Sheets(0).ActiveRowIndex < 0 Then Return
        If Not confirmIHMDelete() Then Return

        ' The ID comes from column 23 of the active row, and the list is reloaded so the marked
        ' row drops out.
        Call markIHMDeleted(DECODE_Str(spr.Sheets(0).GetValue(spr.Sheets(0).ActiveRowIndex, 23)))
        Call setIHMList()

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    '---------------------------------------------------------------------
    '   IHM 部品詳細画面（frmIHMPartsDetail）に表示中の部品を削除する
    '---------------------------------------------------------------------
    Public Sub deleteIHMParts_Detail()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim spr As FpSpread = frmMain_DALTETEC.sprIHM
        ' The row index is kept before the reload, because setIHMList rebuilds the sheet.
        Dim row As Integer = spr.Sheets(0).ActiveRowIndex

        If row < 0 OrElse spr.Sheets(0).RowCount = 0 Then Return
        If Not confirmIHMDelete() Then Return

        Call markIHMDeleted(DECODE_Str(spr.Sheets(0).GetValue(row, 23)))
        Call setIHMList()
        '詳細画面は削除した行の位置（最終行を超えない）を表示する
        If spr.Sheets(0).RowCount > 0 Then
            ' The cursor stays at the same position, held to the last row; for example, deleting
            ' index 4 of 5 rows leaves 4 rows, and Min(4, 3) selects index 3.
            spr.Sheets(0).ActiveRowIndex = Math.Min(row, spr.Sheets(0).RowCount - 1)
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    '---------------------------------------------------------------------
    '   保存した IHM 部品の部位（IHM_PART_ID 1..8）の表示ボタンを選択する
    '---------------------------------------------------------------------
    Public Sub checkIHMPartCheck(ByVal p_PartID As Object)
        Dim opts() As RadioButton = {frmMain_DALTETEC.optIHMPartⅠ_1, frmMain_DALTETEC.optIHMPartⅠ_2, frmMain_DALTETEC.optIHMPartⅠ_3,
                                     frmMain_DALTETEC.optIHMPartⅡ_1, frmMain_DALTETEC.optIHMPartⅢ_1, frmMain_DALTETEC.optIHMPartⅢ_2,
                                     frmMain_DALTETEC.optIHMPartⅢ_3, frmMain_DALTETEC.optIHMPartⅢ_4}
        ' IDs 1..8 map to indexes 0..7; null becomes 0 and gives -1, and 9 gives 8, so both return
        ' without changing any button.
        Dim idx As Integer = CInt(NULLToZERO(p_PartID)) - 1
        If idx < 0 OrElse idx >= opts.Length Then Return

        ' The caller's glbSkipEvnt value is saved and put back, so calling this inside another
        ' guarded block leaves that block's flag unchanged.
        Dim blnSkip As Boolean = glbSkipEvnt
        glbSkipEvnt = True
        opts(idx).Checked = True
        glbSkipEvnt = blnSkip
    End Sub

    ''' <summary>
    ''' Returns True only when the user clicks OK; the prompt is in the current language, and both
    ''' the message and the choice are logged.
    ''' </summary>
    Private Function confirmIHMDelete() As Boolean
        glbMSG = setIfLangText("Are you sure to delete the selected parts?", "選択した部品を削除してもよろしいですか？")
        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
        If gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK Then
            log.WarnFormat("[UI] Click Cancel")
            Return False
        End If
        log.WarnFormat("[UI] Click OK")
        Return True
    End Function

    ' IHM 部品に削除の印（APPLICATION_FLAG='D'）を付ける
    Private Sub markIHMDeleted(ByVal p_ID As String)
        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim strSQL As String

        ' This is a soft delete: the row stays in IHM_Master with APPLICATION_FLAG 'D', which
        ' setIHMList leaves out.
        strSQL = "UPDATE IHM_Master SET APPLICATION_FLAG='D' "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        ' The ID goes in as the single positional ? parameter, added below; the department test is
        ' rewritten the same way as in setIHMList.
        strSQL = strSQL & "AND IHM_PARTS_Master_ID=?;"
        If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")

        cnn = openDatabase(glbCNN_SHPDB)
        Call setCommandObj(cmd, cnn, strSQL)
        Dim prm As Object = cmd.CreateParameter()
        prm.Value = p_ID
        cmd.Parameters.Add(prm)
        log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
        cmd.ExecuteNonQuery()
        Call closeDatabase(cnn)
        Call subDispose(cmd)
    End Sub

End Module
