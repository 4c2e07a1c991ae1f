Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Partial Module mdlREQSTab

    '**********************************************************************
    '*  Name        : setREQSPartsList
    '*  Contents    : 要求画面部品リストの表示を行う
    '*  Date        : 2010/02/15 First coding
    '*  Parameter   : p_Mode(1:Parts List,2,3:Parts Requisition)
    '**********************************************************************
    Public Sub setREQSPartsList(ByVal p_Mode As Integer)

        ' Trace entry; the matching END line is written only if the method reaches its last line,
        ' since nothing here catches an exception.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim lngCount As Long
        Dim sprPL As FarPoint.Win.Spread.FpSpread               '2023/01/30 LANMERIX INSERT
        Dim objCNN As Object
        Dim objCMD As Object
        Dim objDR As Object
        Dim objChkDR As DataRow
        Dim strSQL As String

        Dim objValue(,) As Object
        Dim lngRow As Long

        Dim strCMark As String                                              '2010/04/19 LANMERIX ADD

        '一旦現在選択されているCMARKの文字を取っておく
        strCMark = frmMain_DALTETEC.lblCMark.Text                                '2010/04/19 LANMERIX ADD

        Dim strCustomCode As String = ""
        Dim strCustomNo As String = ""
        Dim strCustomWhere As String = ""                                   '2009/10/16 LANMERIX ADD

        'マウスカーソルの形状を砂時計にする
        frmMain_DALTETEC.Cursor = Cursors.WaitCursor

        'sprREQの表示インスタンスの取得
        sprPL = frmMain_DALTETEC.sprREQS
        ' Layout stays suspended while the row count, cell values, colours and column visibility
        ' change, and is resumed once after the With block, so the grid redraws a single time.
        sprPL.SuspendLayout()

        '表示列の設定
        Select Case p_Mode
            Case 1
                '要求フラグを表示
                sprPL.Sheets(0).ColumnHeader.Cells(0, 0).Text = "⇩"
                ' In mode 1, column 0 is a check box bound to the Boolean that findORDERHistory
                ' returns for each row. In modes 2 and 3 it is a general cell that shows the
                ' comment mark text instead.
                sprPL.Sheets(0).Columns(0).CellType = New CheckBoxCellType

            Case Else
                '要求フラグを非表示
                sprPL.Sheets(0).ColumnHeader.Cells(0, 0).Text = ""
                sprPL.Sheets(0).Columns(0).CellType = New GeneralCellType

        End Select

        ' The mode is kept in gREQSDispMode after the grid header has been set up for it.
        gREQSDispMode = p_Mode

        'データベースオープン
        objCNN = openDatabase(glbCNN_SHPDB)

        '件数取得(検索キー代入)
        Call setCommandObj(objCMD, objCNN, "")
        If p_Mode = 1 Then
            'Parts List表示はCSMD ListオプションONの時はCSMD表示
            If frmMain_DALTETEC.optREQSCSMD.Checked Then
                ' CSMD count: each CSMD_History row is joined to its CSMD_List and PARTS_Master
                ' rows within the same DEPT_CODE. It is limited to lists whose Consumed_Date lies
                ' between g_csmdDT(0) and g_csmdDT(1), formatted by DECODE_Date with 8, and it
                ' leaves out glbTempEquipCode. A part with several history rows can be counted
                ' more than once.
                strSQL = "SELECT Count(*) FROM ((CSMD_History "
                strSQL = strSQL & "INNER JOIN CSMD_List ON CSMD_History.CSMD_List_ID=CSMD_List.CSMD_List_ID "
                strSQL = strSQL & "AND CSMD_History.DEPT_CODE=CSMD_list.DEPT_CODE)"
                strSQL = strSQL & "INNER JOIN PARTS_Master ON CSMD_History.PARTS_Master_ID=PARTS_Master.PARTS_Master_ID "
                strSQL = strSQL & "AND CSMD_History.DEPT_CODE=PARTS_Master.DEPT_CODE) "
                strSQL = strSQL & "LEFT JOIN CODE_CONV ON ( Parts_Master.COMPANY_ID = CODE_CONV.COMPANY_ID) AND (Parts_Master.DEPT_CODE = CODE_CONV.DEPT_CODE) AND "
                strSQL = strSQL & "(Parts_Master.SHIP_ID = CODE_CONV.SHIP_ID) AND (Parts_Master.Equip_Code = CODE_CONV.Equip_Code) "
                strSQL = strSQL & "AND (Parts_Master." & glbPartsCodeFieldName & " = CODE_CONV." & glbPartsCodeFieldName & ") "   '2023/02/01 LANMERIX UPDATE
                strSQL = strSQL & "WHERE PARTS_Master.COMPANY_ID=" & glbCompanyID & " "
                strSQL = strSQL & "AND PARTS_Master.SHIP_ID=" & glbAppInfo.SHIP_ID & " "
                strSQL = strSQL & "AND PARTS_Master.DEPT_CODE='E' "
                strSQL = strSQL & "AND CSMD_History.DEPT_CODE='E' "
                strSQL = strSQL & "AND CSMD_List.DEPT_CODE='E' "
                strSQL = strSQL & "AND (CSMD_List.Consumed_Date BETWEEN " & mdlCommon.DECODE_Date(g_csmdDT(0), 8) & " AND " & mdlCommon.DECODE_Date(g_csmdDT(1), 8) & ") "
                strSQL = strSQL & "AND Parts_Master.EQUIP_CODE<>'" & glbTempEquipCode & "' "

                ' Replace changes every "='E'" in the string built so far, here the three
                ' DEPT_CODE tests. The query then selects every department except 'E' instead of
                ' only 'E'.
                If glbAppInfo.INIT_DEPT = 0 Then
                    'Filter Dept
                    strSQL = Replace(strSQL, "='E'", "<>'E'") '2024/02/20 LANMERIX INSERT
                End If

                '2021/02/08 LANMERIX INSERT START
                ' Filter条件設定あれば、それでも絞り込む
                If glbFilter.Enable Then
                    ' The filter text marks its table with "?." and, on the next line, "%.". Both
                    ' are rewritten to CSMD_History. For example, "?.Equip_Code='X'" becomes "AND
                    ' CSMD_History.Equip_Code='X' ". The filter is appended after the date and
                    ' equipment tests.
                    strCustomWhere = "AND " + Replace(glbFilter.StrWhere, "?.", "CSMD_History.") + " "
                    strSQL = strSQL + Replace(strCustomWhere, "%.", "CSMD_History.") + " "
                End If
                '2021/02/08 LANMERIX INSERT END

                Call setCommandObj(objCMD, Nothing, strSQL)
                ' When no CSMD row matches, the option buttons are forced back to "All" and
                ' g_REQSselectopt is set to 1. strSQL is rebuilt as the plain Parts_Master count,
                ' so the count and the data query below both use the whole parts list.
                If objCMD.ExecuteScalar <= 0 Then
                    '2023/04/03 PELSARA ADD START CSMD対応
                    Dim blnTmpSkip As Boolean
                    ' glbSkipEvnt is saved, set True around the three Checked changes, and then
                    ' restored to the saved value rather than to False. A caller that had already
                    ' set it keeps its setting.
                    blnTmpSkip = glbSkipEvnt

                    glbSkipEvnt = True
                    frmMain_DALTETEC.optREQSAll.Checked = True
                    frmMain_DALTETEC.optREQSST.Checked = False
                    frmMain_DALTETEC.optREQSCSMD.Checked = False
                    g_REQSselectopt = 1
                    glbSkipEvnt = blnTmpSkip
                    '2023/04/03 PELSARA ADD END

                    strSQL = "SELECT Count(*) FROM Parts_Master "                                       '2023/02/09 LANMERIX UPDATE START
                    strSQL = strSQL & "LEFT JOIN CODE_CONV ON ( Parts_Master.COMPANY_ID = CODE_CONV.COMPANY_ID) AND (Parts_Master.DEPT_CODE = CODE_CONV.DEPT_CODE) AND "
                    strSQL = strSQL & "(Parts_Master.SHIP_ID = CODE_CONV.SHIP_ID) AND (Parts_Master.Equip_Code = CODE_CONV.Equip_Code) "
                    strSQL = strSQL & "AND (Parts_Master." & glbPartsCodeFieldName & " = CODE_CONV." & glbPartsCodeFieldName & ") "   '2023/02/01 LANMERIX UPDATE
                    strSQL = strSQL & "WHERE Parts_Master.COMPANY_ID=" & glbCompanyID & " AND Parts_Master.SHIP_ID=" & glbAppInfo.SHIP_ID & " AND Parts_Master.DEPT_CODE='E' "
                    If glbAppInfo.INIT_DEPT = 0 Then
                        'Filter Dept
                        strSQL = Replace(strSQL, "='E'", "<>'E'") '2024/02/20 LANMERIX INSERT
                    End If
                    If glbFilter.Enable = True Then
                        strSQL = strSQL & "AND " + Replace(glbFilter.StrWhere, "?.", "Parts_Master.") + " " 'Filterを適用       '2022/09/30 LANMERIX UPDATE
                    End If                                                                                                          '2023/02/09 LANMERIX UPDATE END
                End If

            Else
                ' Non-CSMD Parts List count: all parts of this company, ship and department,
                ' joined to CODE_CONV on company, dept, ship, equipment and the configured
                ' parts-code column. The LEFT JOIN keeps parts that have no conversion row.
                strSQL = "SELECT Count(*) FROM Parts_Master "                                       '2023/02/09 LANMERIX UPDATE START
                strSQL = strSQL & "LEFT JOIN CODE_CONV ON ( Parts_Master.COMPANY_ID = CODE_CONV.COMPANY_ID) AND (Parts_Master.DEPT_CODE = CODE_CONV.DEPT_CODE) AND "
                strSQL = strSQL & "(Parts_Master.SHIP_ID = CODE_CONV.SHIP_ID) AND (Parts_Master.Equip_Code = CODE_CONV.Equip_Code) "
                strSQL = strSQL & "AND (Parts_Master." & glbPartsCodeFieldName & " = CODE_CONV." & glbPartsCodeFieldName & ") "   '2023/02/01 LANMERIX UPDATE
                strSQL = strSQL & "WHERE Parts_Master.COMPANY_ID=" & glbCompanyID & " AND Parts_Master.SHIP_ID=" & glbAppInfo.SHIP_ID & " AND Parts_Master.DEPT_CODE='E' "
                If glbAppInfo.INIT_DEPT = 0 Then
                    'Filter Dept
                    strSQL = Replace(strSQL, "='E'", "<>'E'") '2024/02/20 LANMERIX INSERT
                End If
                ' For the outstanding-items option, the count is tried first with REQD>0. If that
                ' gives zero, the options fall back to "All" and no REQD test is added. Otherwise
                ' "AND REQD>0 " becomes part of strSQL and, through it, of the data query.
                If frmMain_DALTETEC.optREQSST.Checked Then
                    '未取得品の場合、要求数量>0の条件を加える
                    Call setCommandObj(objCMD, Nothing, strSQL & "AND REQD>0;")
                    If objCMD.ExecuteScalar <= 0 Then
                        '2023/04/03 PELSARA ADD START CSMD対応
                        Dim blnTmpSkip As Boolean
                        blnTmpSkip = glbSkipEvnt

                        glbSkipEvnt = True
                        frmMain_DALTETEC.optREQSAll.Checked = True
                        frmMain_DALTETEC.optREQSST.Checked = False
                        frmMain_DALTETEC.optREQSCSMD.Checked = False
                        g_REQSselectopt = 1
                        glbSkipEvnt = blnTmpSkip
                        '2023/04/03 PELSARA ADD END
                    Else
                        strSQL = strSQL & "AND REQD>0 "
                    End If
                End If
                ' The filter is appended after any REQD test, with "?." pointing at Parts_Master.
                If glbFilter.Enable = True Then
                    strSQL = strSQL & "AND " + Replace(glbFilter.StrWhere, "?.", "Parts_Master.") + " " 'Filterを適用       '2022/09/30 LANMERIX UPDATE
                End If                                                                                                          '2023/02/09 LANMERIX UPDATE END
            End If
        Else
            ' Modes 2 and 3 count the full Parts_Master list. Rows are narrowed later in the read
            ' loop to parts that have order history, so this count can exceed the rows finally
            ' shown.
            strSQL = "SELECT Count(*) FROM Parts_Master "
            strSQL = strSQL & "LEFT JOIN CODE_CONV ON ( Parts_Master.COMPANY_ID = CODE_CONV.COMPANY_ID) AND (Parts_Master.DEPT_CODE = CODE_CONV.DEPT_CODE) AND "
            strSQL = strSQL & "(Parts_Master.SHIP_ID = CODE_CONV.SHIP_ID) AND (Parts_Master.Equip_Code = CODE_CONV.Equip_Code) "
            strSQL = strSQL & "AND (Parts_Master." & glbPartsCodeFieldName & " = CODE_CONV." & glbPartsCodeFieldName & ") "   '2023/02/01 LANMERIX UPDATE
            strSQL = strSQL & "WHERE Parts_Master.COMPANY_ID=" & glbCompanyID & " AND Parts_Master.SHIP_ID=" & glbAppInfo.SHIP_ID & " AND Parts_Master.DEPT_CODE='E' "
            If glbAppInfo.INIT_DEPT = 0 Then
                'Filter Dept
                strSQL = Replace(strSQL, "='E'", "<>'E'") '2024/02/20 LANMERIX INSERT
            End If
            If glbFilter.Enable = True Then
                strSQL = strSQL & "AND " + Replace(glbFilter.StrWhere, "?.", "Parts_Master.") + " " 'Filterを適用           '2022/09/30 LANMERIX UPDATE
            End If
        End If

        ' Whichever count query was built above is run here. Its result sizes the grid and the
        ' value array before any data is read.
        Call setCommandObj(objCMD, Nothing, strSQL & ";")
        sprPL.Sheets(0).RowCount = objCMD.ExecuteScalar

        ' 31 columns give indices 0 to 30. Column 30 holds the comment mark.
        sprPL.Sheets(0).ColumnCount = 31 'コメント列の追加                                 '2010/04/19 LANMERIX MOD

        '件数取得後データ検索用SQL文の組み立て
        If frmMain_DALTETEC.optREQSCSMD.Checked Then
            ' Only the select list changes, so the data query keeps exactly the FROM, JOIN and
            ' WHERE text that was counted. Both branches produce the same text.
            strSQL = Replace(strSQL, "Count(*)", "Parts_Master.*")
        Else
            strSQL = Replace(strSQL, "Count(*)", "Parts_Master.*")
        End If

        '<< UPD START >>
        If glbAppOpt.valSortType = 1 Then
            'Mfg No 順
            If frmMain_DALTETEC.optREQSCSMD.Checked Then
                ' valSortType 1 orders by equipment, then parts code. Any other value puts
                ' Item_Code first.
                strSQL = strSQL & "ORDER BY Parts_Master.Equip_Code, Parts_Master." & glbPartsCodeFieldName & ";"
            Else
                strSQL = strSQL & "ORDER BY Parts_Master.Equip_Code, Parts_Master." & glbPartsCodeFieldName & ";"
            End If
        Else
            'Maker順
            If frmMain_DALTETEC.optREQSCSMD.Checked Then
                strSQL = strSQL & "ORDER BY Parts_Master.Item_Code, Parts_Master.Equip_Code, Parts_Master." & glbPartsCodeFieldName & ";"
            Else
                strSQL = strSQL & "ORDER BY Parts_Master.Item_Code, Parts_Master.Equip_Code, Parts_Master." & glbPartsCodeFieldName & ";"
            End If
        End If
        '<< UPD END >>

        '検索グリッドへデータ表示(検索キー代入)
        Call setCommandObj(objCMD, Nothing, strSQL)
        ' The reader is consumed once by the loop below and closed before the CLOSE calls.
        objDR = setDataReader(objCMD)

        ' cmnORDERHistoryGet is cleared before the order-history buffer is opened below.
        cmnORDERHistoryGet = False

        '配列へPARTS_LISTのデータをセット
        ReDim objValue(sprPL.Sheets(0).RowCount, sprPL.Sheets(0).ColumnCount)

        ' Category Code は setREQSPartsList 実行中に不変、開始時に取得して保存しておく
        makeCategoryCode("OPEN", Nothing)
        ' makeCategoryCode, getStoresShortName and findORDERHistory follow the same sequence:
        ' "OPEN" before the loop, "GET" once per row, and "CLOSE" after the reader is closed. Each
        ' GET depends on its OPEN having run first.
        getStoresShortName("OPEN", 0)
        ' ORDERの履歴も事前にロードし、不要になるまでバッファリングしておく
        findORDERHistory("OPEN", 0, Nothing)

        lngRow = 0
        ' lngRow counts only the rows written to objValue, while the reader may return more rows.
        ' The sheet row count is later cut down to lngRow.
        Do While objDR.Read

            Select Case p_Mode
                Case 1
                    ' Parts whose APPLICATION_FLAG is "D" are read but not shown in the Parts
                    ' List. They leave no gap, because lngRow does not advance for them.
                    If DECODE_Str(objDR.Item("APPLICATION_FLAG")) <> "D" Then
                        ' findORDERHistory returns True when the part has order history and fills
                        ' objChkDR with that history row. The Boolean becomes the check box value.
                        objValue(lngRow, 0) = findORDERHistory("GET", objDR.Item("PARTS_Master_ID"), objChkDR)
                        If objValue(lngRow, 0) Then
                            ' Column 30 gets the current CMARK text only when the history row has
                            ' a comment or an attachment. If there is no history, column 30 stays
                            ' empty.
                            If DECODE_Str(objChkDR.Item("ordr_comment")) <> "" Or DECODE_Str(objChkDR.Item("Attachment")) <> "" Then                   '2010/04/19 LANMERIX MOD START
                                objValue(lngRow, 30) = strCMark
                            Else
                                objValue(lngRow, 30) = ""
                            End If                                                      '2010/04/19 LANMERIX MOD END
                        End If

                        '2023/01/31 LANMERIX UPDATE START
                        GetCustomCode(objDR.Item("Equip_Code"), _
                                      getFormatPartsCode(objDR.Item(glbPartsCodeFieldName)), _
                                      strCustomCode, _
                                      strCustomNo)
                        ' GetCustomCode returns the display code and number through its ByRef
                        ' arguments, built from the equipment code and the formatted parts code.
                        objValue(lngRow, 1) = strCustomCode
                        objValue(lngRow, 2) = strCustomNo
                        '2023/01/31 LANMERIX UPDATE END
                        objValue(lngRow, 3) = DECODE_Str(objDR.Item("Equip_Name"))
                        objValue(lngRow, 4) = DECODE_Str(objDR.Item("Parts_Name"))
                        ' Column 5 shows the mark only for a positive REQD. Null REQD counts as
                        ' zero, so the cell is left unset.
                        If NULLToZERO(objDR.Item("REQD")) > 0 Then
                            objValue(lngRow, 5) = strCMark
                        End If
                        objValue(lngRow, 6) = makeCategoryCode("GET", objDR)
                        objValue(lngRow, 7) = DECODE_Str(objDR.Item("Mfg_Code"))
                        objValue(lngRow, 8) = objDR.Item("FinishedPlan")
                        objValue(lngRow, 9) = strCatDWGNo(objDR)
                        objValue(lngRow, 10) = DECODE_Str(objDR.Item("UNIT"))
                        objValue(lngRow, 11) = NULLToZERO(objDR.Item("WORKING"))
                        objValue(lngRow, 12) = NULLToZERO(objDR.Item("STD"))
                        objValue(lngRow, 13) = NULLToZERO(objDR.Item("ONHND"))
                        objValue(lngRow, 14) = NULLToZERO(objDR.Item("ONODR"))
                        objValue(lngRow, 15) = NULLToZERO(objDR.Item("REQD"))
                        ' The Parts List has no order or assessed quantities, so columns 16 and 17
                        ' are fixed at 0. This keeps the mode 2 and 3 comparisons well defined.
                        objValue(lngRow, 16) = 0
                        objValue(lngRow, 17) = 0
                        objValue(lngRow, 18) = DECODE_Str(objDR.Item("Item_Code"))
                        objValue(lngRow, 19) = DECODE_Str(objDR.Item("Budget_Code"))
                        objValue(lngRow, 20) = DECODE_Str(objDR.Item("REMARKS"))   '2023/04/04 PELSARA CHG
                        objValue(lngRow, 21) = "" 'Void
                        ' Columns 21 to 30 carry keys and support values and are hidden later.
                        ' Column 22 is the part key and column 23 is the history key.
                        objValue(lngRow, 22) = objDR.Item("PARTS_Master_ID")

                        ' Column 23 is 0 when the part has no order history, because objChkDR is
                        ' only valid after a True result.
                        If Not objValue(lngRow, 0) Then
                            objValue(lngRow, 23) = 0
                        Else
                            objValue(lngRow, 23) = objChkDR.Item("ORDER_History_ID")
                        End If
                        objValue(lngRow, 24) = objDR.Item("Dwg_No1")
                        objValue(lngRow, 25) = objDR.Item("Dwg_No2")                 '2023/04/04 PELSARA CHG

                        objValue(lngRow, 26) = objDR.Item("Maker_Name")
                        objValue(lngRow, 27) = NULLToZERO(objDR.Item("UNIT_PRICE"))

                        objValue(lngRow, 28) = getStoresShortName("GET", objDR.Item("Stores_master_id"))
                        objValue(lngRow, 29) = DECODE_Str(objDR.Item("Stores_Code2"))

                        lngRow = lngRow + 1
                    End If

                ' Modes 2 and 3 show only parts that findORDERHistory finds. Most values come from
                ' the history row objChkDR. FinishedPlan, the DWG text, the stores name and
                ' Stores_Code2 still come from the Parts_Master reader row.
                Case 2, 3                                       '2023/04/03 PELSARA ADD START CSMD対応

                    If findORDERHistory("GET", objDR.Item("PARTS_Master_ID"), objChkDR) = True Then

                        If DECODE_Str(objChkDR.Item("ordr_comment")) <> "" Or DECODE_Str(objChkDR.Item("Attachment")) <> "" Then   '2010/04/19 LANMERIX MOD START
                            ' Here column 0 is a general cell, so it repeats the comment mark that
                            ' column 30 holds.
                            objValue(lngRow, 0) = strCMark
                            objValue(lngRow, 30) = strCMark
                        Else
                            objValue(lngRow, 0) = ""
                            objValue(lngRow, 30) = ""
                        End If                                            '2010/04/19 LANMERIX MOD END

                        GetCustomCode(objChkDR.Item("Equip_Code"), _
                                      getFormatPartsCode(objChkDR.Item(glbPartsCodeFieldName)), _
                                      strCustomCode, _
                                      strCustomNo)
                        objValue(lngRow, 1) = strCustomCode
                        objValue(lngRow, 2) = strCustomNo

                        objValue(lngRow, 3) = DECODE_Str(objChkDR.Item("Equip_Name"))
                        objValue(lngRow, 4) = DECODE_Str(objChkDR.Item("Parts_Name"))

                        ' The column 5 mark tests REQD on the Parts_Master row, while column 15
                        ' shows REQD from the history row. The two values can differ.
                        If NULLToZERO(objDR.Item("REQD")) > 0 Then
                            objValue(lngRow, 5) = strCMark
                        End If

                        objValue(lngRow, 6) = makeCategoryCode("GET", objChkDR)
                        objValue(lngRow, 7) = DECODE_Str(objChkDR.Item("Mfg_Code"))
                        objValue(lngRow, 8) = objDR.Item("FinishedPlan")
                        objValue(lngRow, 9) = strCatDWGNo(objDR)
                        objValue(lngRow, 10) = DECODE_Str(objChkDR.Item("UNIT"))
                        objValue(lngRow, 11) = NULLToZERO(objChkDR.Item("WORKING"))
                        objValue(lngRow, 12) = NULLToZERO(objChkDR.Item("STD"))
                        objValue(lngRow, 13) = NULLToZERO(objChkDR.Item("ONHND"))
                        objValue(lngRow, 14) = NULLToZERO(objChkDR.Item("ONODR"))
                        objValue(lngRow, 15) = NULLToZERO(objChkDR.Item("REQD"))
                        ' Columns 16 and 17 hold the ordered and assessed quantities, which are
                        ' compared below to pick red or black text.
                        objValue(lngRow, 16) = NULLToZERO(objChkDR.Item("ordr"))
                        objValue(lngRow, 17) = NULLToZERO(objChkDR.Item("asses"))
                        objValue(lngRow, 18) = DECODE_Str(objChkDR.Item("Item_Code"))
                        objValue(lngRow, 19) = DECODE_Str(objChkDR.Item("Budget_Code"))
                        objValue(lngRow, 20) = DECODE_Str(objChkDR.Item("REMARKS"))   '2023/04/04 PELSARA CHG
                        objValue(lngRow, 21) = "" 'Void
                        objValue(lngRow, 22) = objDR.Item("PARTS_Master_ID")
                        objValue(lngRow, 23) = objChkDR.Item("ORDER_History_ID")

                        objValue(lngRow, 24) = objChkDR.Item("Dwg_No1")
                        objValue(lngRow, 25) = objChkDR.Item("Dwg_No2")                '2023/04/04 PELSARA CHG

                        objValue(lngRow, 26) = objChkDR.Item("Maker_Name")
                        objValue(lngRow, 27) = NULLToZERO(objChkDR.Item("UNIT_PRICE"))

                        objValue(lngRow, 28) = getStoresShortName("GET", objDR.Item("Stores_master_id"))
                        objValue(lngRow, 29) = DECODE_Str(objDR.Item("Stores_Code2"))

                        lngRow = lngRow + 1

                    End If                                               '2023/04/03 PELSARA ADD END

            End Select

            ' lngCount counts every reader row, including the ones that were skipped.
            lngCount = lngCount + 1
        Loop

        'DataReaderのクローズ
        closeDataReader(objDR)

        'PARTS/ORDERの履歴はDataReader終了時に削除してよい
        makeCategoryCode("CLOSE", Nothing)
        ' The order-history and stores buffers are released only after the reader is closed, since
        ' the GET calls were needed until the last row.
        getStoresShortName("CLOSE", 0)
        findORDERHistory("CLOSE", 0, Nothing)

        'DBクローズ
        closeDatabase(objCNN)

        'オブジェクト破棄
        subDispose(objDR)
        ' The command is disposed after the database is closed and is not reused below.
        subDispose(objCMD)

        'データ表示
        With sprPL.Sheets(0)

            '表示行数セット
            .RowCount = lngRow

            ' The array is copied into the sheet starting at row 0, column 0, after RowCount has
            ' been set to the number of rows actually filled.
            CType(.Models.Data, DefaultSheetDataModel).SetArray(0, 0, objValue)

            'EquipCodeによるソート。
            ReSort(sprPL, 1, 2, 18)  '2023/05/13 PELSARA INS

            '同じパーツが複数行出てくるものがあれば文字色を設定。
            Dim intLine1 As Integer

            ' Only neighbouring rows are compared on column 1. If rows 4 and 5 share code X, row
            ' 5's columns 1 and 3 turn gray and row 4 keeps its colour. Equal codes that are not
            ' next to each other stay uncoloured.
            For intLine1 = 0 To .RowCount - 1
                If intLine1 > 0 Then
                    If .Cells(intLine1 - 1, 1).Value = .Cells(intLine1, 1).Value Then
                        .Cells(intLine1, 1).ForeColor = Color.Gray
                        .Cells(intLine1, 3).ForeColor = Color.Gray
                    End If
                End If
            Next intLine1

            'Sort Indicator Clear
            Dim intLine As Integer
            ' The grid has just been reloaded, so any sort arrow left from an earlier
            ' column-header sort is cleared.
            For intLine = 0 To .ColumnCount - 1
                If .Columns(intLine).ShowSortIndicator Then
                    .Columns(intLine).SortIndicator = Model.SortIndicator.None
                End If
            Next intLine

            '項目名と列の読み込みマークの調節
            Select Case p_Mode
                ' Mode 1 shows the requestable column 15 and FinishedPlan column 8, and hides the
                ' order and assess columns. It also clears the header note.
                Case 1
                    'p_Modeが1ならPartsList
                    frmMain_DALTETEC.lblREQSTitle.Text = setIfLangText("- Parts List -", "- 部品リスト -")
                    frmMain_DALTETEC.sprREQS_Sheet1.ColumnHeader.Cells(0, 0).Note = ""   '2010/04/19 LANMERIX ADD

                    .Columns(15).Visible = True                    '要求可能数の列表示
                    .Columns(16).Visible = False                   'onodrの列非表示
                    .Columns(17).Visible = False                   'assesの列非表示
                    .Columns(8).Visible = True                     '2024/01/19 LANMERIX INSERT

                ' Mode 2 shows ordered quantities but hides assessed ones. It still compares the
                ' two to colour column 16.
                Case 2
                    'p_Modeが2ならPartsRequisition
                    frmMain_DALTETEC.lblREQSTitle.Text = setIfLangText("- Parts Requisition -", "- 部品要求 -")
                    frmMain_DALTETEC.sprREQS_Sheet1.ColumnHeader.Cells(0, 0).Note = setIfLangText("* shows there is comments of Shipboard and/or Headquarters.", "*が付いている場合、本船または本社からのコメントがあります。")
                    .Columns(15).Visible = True                    '要求可能数の列表示
                    .Columns(16).Visible = True                    'onodrの列表示
                    .Columns(17).Visible = False                   'assesの列非表示
                    .Columns(8).Visible = False                    '2024/01/19 LANMERIX INSERT

                    'assesとonodrが一致していない場合、onodrの文字色を黒から赤へ
                    For intRow As Integer = 0 To .RowCount - 1
                        ' Column 16 is coloured only when the assess-on text box is not empty.
                        ' Otherwise its colours stay as they were.
                        If frmMain_DALTETEC.txtlREQSAssessOn.Text <> "" Then
                            '2020/10/01 LANMERIX UPDATE START
                            If .Cells(intRow, 16).Value <> .Cells(intRow, 17).Value Then
                                .Cells(intRow, 16).ForeColor = System.Drawing.Color.Red
                            Else
                                .Cells(intRow, 16).ForeColor = System.Drawing.Color.Black
                            End If
                            '2020/10/01 LANMERIX UPDATE END
                        End If
                    Next

                ' Mode 3 hides column 15 and shows both quantity columns. Unlike mode 2, it
                ' colours the assessed column 17 and does so regardless of the text box. For
                ' example, 5 ordered and 3 assessed gives a red 3.
                Case 3
                    'p_Modeが3ならPartsRequisitionをプラン用パーツ要求として表示
                    frmMain_DALTETEC.lblREQSTitle.Text = setIfLangText("- Parts Requisition -", "- 部品要求 -")
                    frmMain_DALTETEC.sprREQS_Sheet1.ColumnHeader.Cells(0, 0).Note = setIfLangText("* shows there is comments of Shipboard and/or Headquarters.", "*が付いている場合、本船または本社からのコメントがあります。")
                    .Columns(15).Visible = False
                    .Columns(16).Visible = True                    'onodrの列表示
                    .Columns(17).Visible = True                    'assesの列表示

                    'onodrとassesが一致していない場合、assesの文字色を赤
                    For intRow As Integer = 0 To .RowCount - 1
                        If .Cells(intRow, 16).Value <> .Cells(intRow, 17).Value Then
                            .Cells(intRow, 17).ForeColor = System.Drawing.Color.Red
                        Else
                            .Cells(intRow, 17).ForeColor = System.Drawing.Color.Black
                        End If
                    Next
            End Select

            '検索の為に保持している列を非表示にする
            Dim intColumn As Short
            ' Columns 21 to 30 keep keys, comment marks and stores data for other code to read, so
            ' they stay in the sheet but hidden.
            For intColumn = 21 To 30
                .Columns(intColumn).Visible = False
            Next

            '特定列のソートの許可
            .Columns(1).AllowAutoSort = True
            .Columns(3).AllowAutoSort = True
            .Columns(4).AllowAutoSort = True
            .Columns(7).AllowAutoSort = True
            .Columns(8).AllowAutoSort = True
            .Columns(9).AllowAutoSort = True

            .Columns(18).AllowAutoSort = True  '2024/01/19 LANMERIX INSERT

        End With

        '再描画
        sprPL.ResumeLayout(True)

        '総件数表示
        Dim lblDBSize As System.Windows.Forms.ToolStripStatusLabel
        lblDBSize = frmMain_DALTETEC.stsDBSIZE
        ' The status text reads "current / total", starting at row 1. An empty list shows "0 / 0".
        If sprPL.Sheets(0).RowCount = 0 Then
            lblDBSize.Text = "0 / 0"
        Else
            lblDBSize.Text = "1 / " & sprPL.Sheets(0).RowCount.ToString
        End If

        ' The first cell is made active and selected, the view is scrolled to the top, and the
        ' grid takes focus.
        sprPL.Sheets(0).ActiveRowIndex = 0
        sprPL.Sheets(0).ActiveColumnIndex = 0
        sprPL.Sheets(0).AddSelection(0, 0, 1, 1)
        sprPL.SetViewportTopRow(0, 0)
        sprPL.Select()

        'マウスカーソルの形状を元に戻す
        frmMain_DALTETEC.Cursor = Cursors.Default

        ' Trace exit, written only on normal completion.
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

End Module
