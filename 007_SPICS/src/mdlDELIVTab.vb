' Fills the receiving-tab spreadsheet on the main form that the system mode selects, using the
' DELIV_History rows for the current company, ship, department group and receiving list. A count
' query sizes the sheet. The same WHERE clause is then reused to read the rows in sorted order
' into a two-dimensional array. That array is written to the sheet in one block, then re-sorted
' and formatted. makeCategoryCode must be called with OPEN before the read loop, with GET once per
' row and with CLOSE afterwards. The status-bar position label and the active cell are reset at
' the end.
Imports log4net
Imports FarPoint.Win.Spread
Imports System.Reflection

Partial Module mdlDELIVTab
    ' ロガー
    Private ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

#Region "Deliv Sheet"
    ''' <summary>
    ''' Module-level flag that SetDELIVPartsList resets to False on every rebuild of the list.
    ''' </summary>
    Private cmnDELIVHistoryGet As Boolean
    '******************************************************************************
    '　機能：受領タブ画面制御データの設定
    '　引数：ByVal p_Mode - 取得モード
    '　戻値：無し
    '******************************************************************************
    Public Sub SetDELIVPartsList(ByVal p_Mode As Integer)
        ' Rebuilds the receiving list for the given mode. UNDELIV loads every matching row with a
        ' selectable check column. DELIVED keeps only rows whose cbox field is true.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        '★作業用
        Dim frm As Form = Nothing
        Dim tmpSheet As SheetView
        Dim cnn As Object
        Dim sqlSTR As String
        Dim cmd As Object
        Dim rs As Object
        Dim blkData(,) As Object
        Dim strEquipCode As String
        Dim strPartsCode As String

        Dim strStoreItem1 As String
        Dim strStoreItem2 As String

        Dim lblCir As String
        Dim rowCnt As Integer
        Dim spr As FpSpread
        Dim lblTitle As System.Windows.Forms.Label

        '   マウスカーソルを砂時計へ
        lblCir = frmMain_DALTETEC.lblCMark.Text
        strStoreItem1 = ""
        strStoreItem2 = ""
        strEquipCode = ""
        strPartsCode = ""

        ' SP mode works on the DALTETEC form and any other mode on the HQS form. frm and lblTitle
        ' keep this choice for the cursor and title handling below.
        If glbAppInfo.SYSMODE = SystemMode.SP Then
            frm = frmMain_DALTETEC
            lblTitle = frmMain_DALTETEC.lblDELIVTitle
        Else
            frm = frmMain_HQS
            lblTitle = frmMain_HQS.lblDELIVTitle
        End If
        frm.Cursor = Cursors.WaitCursor

        ' Mode 0 gets the same title as UNDELIV. Any mode other than 0, UNDELIV or DELIVED leaves
        ' the title text as it was.
        Select Case p_Mode
            Case 0, DispMODE.UNDELIV
                lblTitle.Text = setIfLangText("- Parts List  -", "- 部品リスト -")                        '-- 20150810 保守対応(HQS-SBS対応) --

            Case DispMODE.DELIVED
                lblTitle.Text = setIfLangText("- Delivred Parts -", "- 受領部品 -")                       '-- 20150810 保守対応(HQS-SBS対応) --

        End Select

        ' Only SP mode switches the select column by mode. In UNDELIV the header shows the arrow
        ' in a one-row span, the second header cell is set to False and the column becomes check
        ' boxes. In the other modes the header spans both rows and the column uses general cells.
        ' HQS mode always gets general cells.
        If glbAppInfo.SYSMODE = SystemMode.SP Then
            spr = frmMain_DALTETEC.sprDELIV
            spr.SuspendLayout()
            tmpSheet = spr.Sheets(0)
            '-- 20150802 未受領モード時に選択チェックボックスを表示
            Select Case p_Mode
                Case DispMODE.UNDELIV
                    tmpSheet.ColumnHeader.Cells(0, TAB_DELIV_C_SEL).Text = "⇩"                  '全選択＆解除をチェックボックスの代りに「▼」を表示                      '-- 20150810 保守対応(HQS-SBS対応) --
                    tmpSheet.ColumnHeader.Cells(0, TAB_DELIV_C_SEL).RowSpan = 1
                    tmpSheet.ColumnHeader.Cells(1, TAB_DELIV_C_SEL).Value = False
                    tmpSheet.Columns(TAB_DELIV_C_SEL).CellType = New CellType.CheckBoxCellType   '-- for スリムチェックボックス

                Case Else
                    tmpSheet.ColumnHeader.Cells(0, TAB_DELIV_C_SEL).Text = ""                 '全選択＆解除はチェックボックス表示時のみ表示                          '-- 20150810 保守対応(HQS-SBS対応) --
                    tmpSheet.ColumnHeader.Cells(0, TAB_DELIV_C_SEL).RowSpan = 2
                    tmpSheet.Columns(TAB_DELIV_C_SEL).CellType = New CellType.GeneralCellType    ' スリムではないチェックボックス
            End Select
        Else
            spr = frmMain_HQS.sprDELIV
            spr.SuspendLayout()
            tmpSheet = spr.Sheets(0)
            tmpSheet.ColumnHeader.Cells(0, TAB_DELIV_C_SEL).Text = ""                                '-- 20150810 保守対応(HQS-SBS対応) --
            tmpSheet.Columns(TAB_DELIV_C_SEL).CellType = New CellType.GeneralCellType    ' スリムではないチェックボックス
        End If

        '-- '★一覧表示
        '-----------------------------------------------------------------------------------------------------------
        '-- 20150611 一覧件数取得方法変更
        cnn = openDatabase(glbCNN_SHPDB)                                                        '-- 20150810 保守対応(HQS-SBS対応) --
        ' The SQL is built by string concatenation from the global company, ship and list IDs. The
        ' department filter defaults to engineering ('E').
        sqlSTR = "SELECT Count(*) FROM DELIV_History "											'-- 20150810 保守対応(HQS-SBS対応) --
        sqlSTR = sqlSTR & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "      '-- 20150810 保守対応(HQS-SBS対応) --
        sqlSTR = sqlSTR & "AND DELIV_List_ID=" & glbDELIVListId                              '-- 20150513 Deliv_Status_Where 廃止 --

        ' Replace works on the whole SQL text, so this turns DEPT_CODE='E' into <>'E'. This relies
        ' on "='E'" appearing exactly once in the string.
        If glbAppInfo.INIT_DEPT = 0 Then                                                        '-- 20150810 保守対応(HQS-SBS対応) --
            ' 工務以外
            sqlSTR = Replace(sqlSTR, "='E'", "<>'E'")                                           '-- 20150810 保守対応(HQS-SBS対応) --
        End If

        Call setCommandObj(cmd, cnn, sqlSTR)

        ' The row count sizes the sheet and the array below. The column count is fixed at 29, so
        ' the column constants used in the loop must stay below 29.
        tmpSheet.RowCount = NULLToZERO(cmd.ExecuteScalar())
        tmpSheet.ColumnCount = 29                                                               '-- 20150810 保守対応(HQS-SBS対応) --

        ' The row query reuses the count query's exact WHERE clause, so it can never return more
        ' rows than were counted.
        sqlSTR = Replace(sqlSTR, "Count(*)", "*")

        ' Format1 sorts by equipment code and then parts code. Every other setting puts Item_Code
        ' first.
        If glbAppOpt.valSortType = PartsCodeFieldName.Format1 Then
            '' 行番号順
            sqlSTR = sqlSTR & " ORDER BY Equip_Code, " & glbPartsCodeFieldName & ";"
        Else
            ' 項目コード順
            sqlSTR = sqlSTR & " ORDER BY Item_Code, Equip_Code, " & glbPartsCodeFieldName & ";"
        End If

        Call setCommandObj(cmd, Nothing, sqlSTR)
        rs = setDataReader(cmd)
        '-----------------------------------------------------------------------------------------------------------

        cmnDELIVHistoryGet = False

        ' ReDim takes upper bounds, so the array has RowCount+1 rows and ColumnCount+1 columns. In
        ' DELIVED mode unchecked rows are skipped. For example, 10 counted rows with 4 checked
        ' gives an 11 x 30 array, but only 4 rows are filled.
        ReDim blkData(spr.Sheets(0).RowCount, spr.Sheets(0).ColumnCount)

        ''-- カテゴリー別に一覧化
        Call makeCategoryCode("OPEN", Nothing)
        rowCnt = 0

        ' rowCnt advances only when a row is stored, so it ends as the number of filled array rows
        ' and becomes the final sheet row count.
        While rs.Read()
            Select Case p_Mode
                Case DispMODE.UNDELIV
                    ' In UNDELIV mode every row is listed, and the stored cbox value becomes the
                    ' initial check state.
                    blkData(rowCnt, TAB_DELIV_C_SEL) = rs.Item("cbox")                           'チェックボックス
                    Call GetCustomCode(rs.Item("Equip_Code"), getFormatPartsCode(rs.Item(glbPartsCodeFieldName)), strEquipCode, strPartsCode)
                    blkData(rowCnt, 1) = strEquipCode                                           '機器コード
                    blkData(rowCnt, 2) = strPartsCode                                         '部品コード
                    blkData(rowCnt, TAB_DELIV_C_EQUIP_NAME) = DECODE_Str(rs.Item("Equip_Name"))
                    blkData(rowCnt, TAB_DELIV_C_PARTS_NAME) = DECODE_Str(rs.Item("Parts_Name"))
                    ' Shortage mark: nulls count as zero, and column 5 gets the mark when STD
                    ' exceeds ONHND plus ONODR. For example, STD 5, ONHND 2 and ONODR 1 give 2, so
                    ' the row is marked. STD 3 with the same stock gives 0, so it is not.
                    If CLng(NULLToZERO(rs.Item("STD")) - (NULLToZERO(rs.Item("ONHND")) + NULLToZERO(rs.Item("ONODR")))) > 0 Then              '-- 20150519 泥縄①
                        blkData(rowCnt, 5) = lblCir
                    End If

                    ' Must run between the OPEN and CLOSE calls to makeCategoryCode, since it
                    ' reads the current reader row.
                    blkData(rowCnt, TAB_DELIV_C_KOKI) = makeCategoryCode("GET", rs)            'KOKI
                    blkData(rowCnt, TAB_DELIV_C_MAKER_CODE) = DECODE_Str(rs.Item("Mfg_Code"))
                    blkData(rowCnt, TAB_DELIV_C_DWG_NO) = strCatDWGNo(rs)   '図面番号
                    blkData(rowCnt, TAB_DELIV_C_UNIT) = DECODE_Str(rs.Item("UNIT"))
                    blkData(rowCnt, TAB_DELIV_C_WORKING_PARTS) = NULLToZERO(rs.Item("WORKING"))
                    blkData(rowCnt, TAB_DELIV_C_STD) = NULLToZERO(rs.Item("STD"))
                    blkData(rowCnt, TAB_DELIV_C_CHANGE_ONHND) = NULLToZERO(rs.Item("ONHND"))
                    blkData(rowCnt, TAB_DELIV_C_CHANGE_ONODR) = NULLToZERO(rs.Item("ONODR"))      '発注数
                    blkData(rowCnt, TAB_DELIV_C_IMPORT_ASSES) = NULLToZERO(rs.Item("asses"))
                    blkData(rowCnt, TAB_DELIV_C_PROVIDE_DELIV) = NULLToZERO(rs.Item("deliv"))
                    ' The provided flag starts at 0 for every row, and the comment column starts
                    ' empty.
                    blkData(rowCnt, TAB_DELIV_C_PROVIDED) = 0                               '支給済フラグ(非表示列)

                    blkData(rowCnt, TAB_DELIV_C_ITEM_CODE) = DECODE_Str(rs.Item("Item_Code"))
                    blkData(rowCnt, TAB_DELIV_C_BUDGET_CODE) = DECODE_Str(rs.Item("Budget_Code"))
                    blkData(rowCnt, TAB_DELIV_C_REMARKS) = DECODE_Str(rs.Item("REMARKS"))
                    blkData(rowCnt, TAB_DELIV_C_COMMENT) = ""
                    blkData(rowCnt, TAB_DELIV_C_PARTS_MASTER_ID) = rs.Item("PARTS_Master_ID")
                    blkData(rowCnt, TAB_DELIV_C_DELIV_HISTORY_ID) = rs.Item("DELIV_History_ID")
                    blkData(rowCnt, TAB_DELIV_C_UNITPRICE) = NULLToZERO(rs.Item("UNIT_PRICE"))

                    ' Runs a per-row lookup on the same connection while the reader is still open,
                    ' so each listed row costs one extra call.
                    Call getStoreItemFromPartsMaster(cnn, rs.Item("PARTS_Master_ID"), strStoreItem1, strStoreItem2)
                    blkData(rowCnt, TAB_DELIV_C_ITEM_LOCATION1) = strStoreItem1
                    blkData(rowCnt, TAB_DELIV_C_ITEM_LOCATION2) = strStoreItem2

                    blkData(rowCnt, TAB_DELIV_C_DWG_NO1) = DECODE_Str(rs.Item("Dwg_No1"))
                    blkData(rowCnt, TAB_DELIV_C_DWG_NO2) = DECODE_Str(rs.Item("Dwg_No2"))
                    blkData(rowCnt, TAB_DELIV_C_MAKER_NAME) = DECODE_Str(rs.Item("Maker_Name"))
                    rowCnt += 1

                Case DispMODE.DELIVED
                    '※受領済はチェックがONの場合のみ表示                                '-- 20150810 保守対応(HQS-SBS対応) --
                    If rs.Item("cbox") Then                                                  '-- 20150713 NO チェック・受領済チェック対応 --
                        If DECODE_Str(rs.Item("Deliv_comment")) <> "" Then                      '-- 20150810 保守対応(HQS-SBS対応) --
                            blkData(rowCnt, TAB_DELIV_C_SEL) = lblCir                      'チェックボックス
                        Else
                            blkData(rowCnt, TAB_DELIV_C_SEL) = ""                          'チェックボックス
                        End If
                        Call GetCustomCode(rs.Item("Equip_Code"), getFormatPartsCode(rs.Item(glbPartsCodeFieldName)), strEquipCode, strPartsCode)
                        blkData(rowCnt, 1) = strEquipCode                                       '機器コード
                        blkData(rowCnt, 2) = strPartsCode                                     '部品コード

                        blkData(rowCnt, TAB_DELIV_C_EQUIP_NAME) = DECODE_Str(rs.Item("Equip_Name"))

                        blkData(rowCnt, TAB_DELIV_C_PARTS_NAME) = DECODE_Str(rs.Item("Parts_Name"))
                        ' Same shortage test as in UNDELIV mode: a positive STD - (ONHND + ONODR)
                        ' puts the mark in column 5.
                        If CLng(NULLToZERO(rs.Item("STD")) - (NULLToZERO(rs.Item("ONHND")) + NULLToZERO(rs.Item("ONODR")))) > 0 Then              '-- 20150519 泥縄①
                            blkData(rowCnt, 5) = lblCir
                        End If

                        blkData(rowCnt, TAB_DELIV_C_KOKI) = makeCategoryCode("GET", rs)    'KOKI
                        blkData(rowCnt, TAB_DELIV_C_MAKER_CODE) = DECODE_Str(rs.Item("Mfg_Code"))
                        blkData(rowCnt, TAB_DELIV_C_DWG_NO) = strCatDWGNo(rs)   '図面番号
                        blkData(rowCnt, TAB_DELIV_C_UNIT) = DECODE_Str(rs.Item("UNIT"))
                        blkData(rowCnt, TAB_DELIV_C_WORKING_PARTS) = NULLToZERO(rs.Item("WORKING"))
                        blkData(rowCnt, TAB_DELIV_C_STD) = NULLToZERO(rs.Item("STD"))
                        blkData(rowCnt, TAB_DELIV_C_CHANGE_ONHND) = NULLToZERO(rs.Item("ONHND"))
                        blkData(rowCnt, TAB_DELIV_C_CHANGE_ONODR) = NULLToZERO(rs.Item("ONODR"))      '発注数
                        blkData(rowCnt, TAB_DELIV_C_IMPORT_ASSES) = NULLToZERO(rs.Item("asses"))     '判定数
                        blkData(rowCnt, TAB_DELIV_C_PROVIDE_DELIV) = NULLToZERO(rs.Item("deliv"))

                        blkData(rowCnt, TAB_DELIV_C_PROVIDED) = 0                               '支給済フラグ(非表示列)
                        blkData(rowCnt, TAB_DELIV_C_ITEM_CODE) = DECODE_Str(rs.Item("Item_Code"))
                        blkData(rowCnt, TAB_DELIV_C_BUDGET_CODE) = DECODE_Str(rs.Item("Budget_Code"))
                        blkData(rowCnt, TAB_DELIV_C_REMARKS) = DECODE_Str(rs.Item("REMARKS"))
                        blkData(rowCnt, TAB_DELIV_C_COMMENT) = ""
                        blkData(rowCnt, TAB_DELIV_C_PARTS_MASTER_ID) = rs.Item("PARTS_Master_ID")
                        blkData(rowCnt, TAB_DELIV_C_DELIV_HISTORY_ID) = rs.Item("DELIV_History_ID")
                        blkData(rowCnt, TAB_DELIV_C_UNITPRICE) = NULLToZERO(rs.Item("UNIT_PRICE"))

                        Call getStoreItemFromPartsMaster(cnn, rs.Item("PARTS_Master_ID"), strStoreItem1, strStoreItem2)

                        blkData(rowCnt, TAB_DELIV_C_ITEM_LOCATION1) = strStoreItem1
                        blkData(rowCnt, TAB_DELIV_C_ITEM_LOCATION2) = strStoreItem2

                        blkData(rowCnt, TAB_DELIV_C_DWG_NO1) = DECODE_Str(rs.Item("Dwg_No1"))
                        blkData(rowCnt, TAB_DELIV_C_DWG_NO2) = DECODE_Str(rs.Item("Dwg_No2"))
                        blkData(rowCnt, TAB_DELIV_C_MAKER_NAME) = DECODE_Str(rs.Item("Maker_Name"))
                        rowCnt += 1
                    End If

            End Select
        End While
        ' The reader is closed before the category lookup is closed and before the connection is
        ' closed. The command and reader are disposed last.
        Call closeDataReader(rs)
        Call makeCategoryCode("CLOSE", Nothing)
        Call closeDatabase(cnn)
        Call subDispose(rs)
        Call subDispose(cmd)
        With tmpSheet
            ' Setting RowCount to 0 before rowCnt clears the rows from any previous load before
            ' the new block is written.
            .RowCount = 0
            .RowCount = rowCnt
            CType(.Models.Data, Model.DefaultSheetDataModel).SetArray(0, 0, blkData)                          '-- ReSortがあるので上にあげる
            Call ReSort(spr, 1, 2, TAB_DELIV_C_ITEM_CODE)
            Dim row As Integer
            For row = 0 To .RowCount - 1
                ' Each row's column-0 tag is reset to 0 on every load.
                .Cells(row, 0).Tag = 0
                If row > 0 Then
                    ' After sorting, rows with the same equipment code are adjacent. Each repeat
                    ' of the previous row's code greys the code and name columns, so only the
                    ' first row of each group stands out.
                    If .Cells(row - 1, 1).Value = .Cells(row, 1).Value Then
                        .Cells(row, 1).ForeColor = Color.Gray
                        .Cells(row, 3).ForeColor = Color.Gray
                    End If
                End If
            Next
            ' Column 16 and every column from 20 through TAB_DELIV_C_MAKER_NAME are hidden. They
            ' still hold the values filled above for later use.
            .Columns(16).Visible = False                       '-- 20150810 保守対応(HQS-SBS対応) --
            For j As Short = 20 To TAB_DELIV_C_MAKER_NAME
                .Columns(j).Visible = False
            Next
            ' Clears any sort arrow left from an earlier user sort, because the rows now follow
            ' the order set by ReSort.
            For j As Short = 0 To .ColumnCount - 1
                If .ColumnHeader.Columns(j).ShowSortIndicator = True Then
                    .ColumnHeader.Columns(j).SortIndicator = Model.SortIndicator.None
                End If
            Next
            ' Only these six columns allow header-click sorting.
            .Columns(TAB_DELIV_C_EQUIP_CODE).AllowAutoSort = True
            .Columns(3).AllowAutoSort = True
            .Columns(TAB_DELIV_C_PARTS_CODE).AllowAutoSort = True
            .Columns(TAB_DELIV_C_MFG_CODE).AllowAutoSort = True
            .Columns(TAB_DELIV_C_DWG_NO).AllowAutoSort = True
            .Columns(17).AllowAutoSort = True
        End With

        ' Pairs with the SuspendLayout call above, so the sheet repaints once after all the
        ' changes.
        spr.ResumeLayout(True)

        Dim lblDBSIZE As System.Windows.Forms.ToolStripStatusLabel
        lblDBSIZE = Nothing

        If glbAppInfo.SYSMODE = SystemMode.SP Then
            lblDBSIZE = frmMain_DALTETEC.stsDBSIZE
        Else
            lblDBSIZE = frmMain_HQS.stsDBSIZE
        End If

        ' The status label shows the active row position over the total. It starts at "1 / N", or
        ' "0 / 0" for an empty list.
        If tmpSheet.RowCount = 0 Then
            lblDBSIZE.Text = "0 / 0"
        Else
            lblDBSIZE.Text = "1 / " & tmpSheet.RowCount.ToString
        End If
        '# ActiveCell の指定方法
        spr.Sheets(0).ActiveRowIndex = 0
        ' Puts the active cell and a one-cell selection at the top-left, scrolls to the first row
        ' and gives the spreadsheet focus.
        spr.Sheets(0).ActiveColumnIndex = 0
        spr.Sheets(0).AddSelection(0, 0, 1, 1)
        spr.SetViewportTopRow(0, 0)
        spr.Select()

        '   マウスカーソルを元に戻す
        frm.Cursor = System.Windows.Forms.Cursors.Default
        ' The cursor is restored only when the method finishes normally. An exception earlier
        ' would leave the wait cursor showing.
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub
#End Region


End Module
