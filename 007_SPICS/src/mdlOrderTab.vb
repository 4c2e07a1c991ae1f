''' <summary>
''' Fills and edits the three pages of the order tab (assessment, quotation and order) for the order
''' list whose ID setOrderTab stores in glbORDERListId. setOrderTab sets captions and calls
''' setORDERParts, which prepares the list and then runs the loader and mode setters for the
''' selected page. The loaders size a sheet from a Count(*) query, fill an object array from the
''' matching SELECT, push it in with one SetArray call and re-sort. Cell and header edits go back
''' through inputORDERPartsList and inputORDERPartsListHeader, which update ORDER_History or
''' ORDER_List and then rebuild the frozen total row with dispORDERTotal.
''' </summary>
Module mdlOrderTab

    ''' <summary>
    ''' Every routine below logs a BEGIN and an END trace line at debug level through this logger,
    ''' and each SQL write is logged at info level just before it runs, so the log shows the exact
    ''' statement text that was sent.
    ''' </summary>
    Private ReadOnly log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' PARTS_Master_ID values of the rows loaded into the assessment sheet whose HQS_ADD field is
    ''' true. setOrderAssessPartsList clears and refills it on every load, so it always reflects the
    ''' list that was loaded last.
    ''' </summary>
    Public Property listHQSAddParts As New List(Of Long)

    ''' <summary>
    ''' Column indexes of the assessment sheet. The values run from 0 to 28 in declaration order:
    ''' ORDR is 15 and ASSESS is 16, Empty1 is 20 and StorsCode is 28. That is why the loader sets
    ''' 29 columns and hides 20 to 28. Because ASSESS sits directly after ORDR, inputORDERPartsList
    ''' can compare column pCol - 1 with pCol. setOrderPartsSelectList reuses these indexes shifted
    ''' by one from DWGNo onward.
    ''' </summary>
    Public Enum ORDER1Clm
        TOP = 0
        EquipCode
        PartsCode
        EquipName
        PartsName
        Shortage
        Category
        MfgCode
        DWGNo
        UNIT
        WORKING
        STD
        ONHND
        ONODR
        REQD
        ORDR
        ASSESS
        ItemCode
        BudgetCode
        REMARKS
        Empty1
        PARTS_Master_ID
        ORDER_History_ID
        DwgNo1
        DwgNo2
        MakerName
        UNIT_PRICE
        StoresName
        StorsCode
    End Enum

    ''' <summary>
    ''' Column indexes shared by the quotation and order sheets. Supplier slot n (1 to 10) has its
    ''' checkbox at Cbox1 + 2(n-1) and its price at Price1 + 2(n-1), so slot 1 uses columns 10 and
    ''' 11 and slot 10 uses 28 and 29. The literal 11 + k*2 used elsewhere is the price column of
    ''' slot k+1. STD (30) through UNIT_PRICE (42) are the hidden data columns.
    ''' </summary>
    Public Enum ORDER2Clm
        TOP = 0
        EquipCode
        PartsCode
        EquipName
        PartsName
        ASSESS
        GenuineType
        Mfg_Code
        DWGNo
        OrderHistory
        Cbox1
        Price1
        Cbox2
        Price2
        Cbox3
        Price3
        Cbox4
        Price4
        Cbox5
        Price5
        Cbox6
        Price6
        Cbox7
        Price7
        Cbox8
        Price8
        Cbox9
        Price9
        Cbox10
        Price10
        STD
        Unit
        PARTS_Master_ID
        ORDER_History_ID
        Category
        MfgCode
        StoresName
        StorsCode
        DwgNo1
        DwgNo2
        MakerName
        ItemCode
        UNIT_PRICE
    End Enum

    ''' <summary>
    ''' Must run before setORDERParts, because the list ID stored here is read by every query in
    ''' this module. Captions are written first and the data is loaded last.
    ''' </summary>
    Sub setOrderTab(ByVal aOrderListID As Integer)

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' These indexes match tabORDER.SelectedIndex, which the rest of the module tests as 0 for
        ' assessment, 1 for quotation and 2 for order.
        Const Assessed = 0
        Const Quoted = 1
        Const Ordered = 2

        glbORDERListId = aOrderListID
        frmMain_HQS.lblOrderSHIP.Text = makeShipTitle(1)

        ' The Category header cell is a button cell, so its caption is set through the cell type
        ' rather than the cell text. The value comes from the CONTROL_VAL1 control setting.
        CType(frmMain_HQS.sprORDERAssess.Sheets(0).ColumnHeader.Cells(0, ORDER1Clm.Category).CellType, FarPoint.Win.Spread.CellType.ButtonCellType).Text = getControlValue("CONTROL_VAL1")

        frmMain_HQS.dtpREQSDelvDateFrom.CustomFormat = glbAppOpt.strDATE_FMT
        frmMain_HQS.dtpREQSDelvDateTo.CustomFormat = glbAppOpt.strDATE_FMT

        frmMain_HQS.dtptREQSDelvDateFrom.Mask = glbAppOpt.strDATE_MSK
        frmMain_HQS.dtptREQSDelvDateTo.Mask = glbAppOpt.strDATE_MSK
        ' The STD header caption comes from the CONTROL_VAL2 control setting. The Japanese branch
        ' below reads it back and chooses one of two captions depending on whether it is exactly
        ' "Rule".
        frmMain_HQS.sprORDERAssess.Sheets(0).ColumnHeader.Cells(0, ORDER1Clm.STD).Text = getControlValue("CONTROL_VAL2")

        ' LANG = 1 replaces the headers, tab titles and button captions with Japanese text. In any
        ' other language only the header notes for the rate and fee rows are written, and the
        ' captions stay as designed.
        If glbAppInfo.LANG = 1 Then
            '========== Order List Tab Page ==========
            frmMain_HQS.tabORDER.TabPages.Item(Assessed).Text = "査定"
            frmMain_HQS.tabORDER.TabPages.Item(Quoted).Text = "見積"
            frmMain_HQS.tabORDER.TabPages.Item(Ordered).Text = "注文"
            With frmMain_HQS.sprORDERAssess.Sheets(0).ColumnHeader
                .Cells(0, ORDER1Clm.TOP).Note = "*が付いている場合、本船または本社からのコメントがあります。"
                .Cells(0, ORDER1Clm.EquipCode).Text = "コード"
                .Cells(0, ORDER1Clm.EquipName).Text = "機器名称"
                .Cells(0, ORDER1Clm.PartsName).Text = "部品名称"
                .Cells(0, ORDER1Clm.Shortage).Note = "* : 部品在庫不足"
                .Cells(0, ORDER1Clm.MfgCode).Text = "メーカーコード"
                .Cells(0, ORDER1Clm.DWGNo).Text = "図面番号"
                .Cells(0, ORDER1Clm.UNIT).Text = "単位"
                .Cells(0, ORDER1Clm.WORKING).Text = "稼働数"
                If .Cells(0, ORDER1Clm.STD).Text = "Rule" Then
                    .Cells(0, ORDER1Clm.STD).Text = "法定" & vbCrLf & "在庫数"
                Else
                    .Cells(0, ORDER1Clm.STD).Text = "標準" & vbCrLf & "在庫数"
                End If
                .Cells(0, ORDER1Clm.ONHND).Text = "実" & vbCrLf & "在庫数"
                .Cells(0, ORDER1Clm.ONODR).Text = "未" & vbCrLf & "受領数"
                .Cells(0, ORDER1Clm.REQD).Text = "不足" & vbCrLf & "部品数"
                .Cells(0, ORDER1Clm.ORDR).Text = "発注数"
                .Cells(0, ORDER1Clm.ASSESS).Text = "査定数"
                .Cells(0, ORDER1Clm.ItemCode).Text = "図面情報" & vbCrLf & "(頁、品名番号)"
                .Cells(0, ORDER1Clm.BudgetCode).Text = "予算" & vbCrLf & "区分"
                .Cells(0, ORDER1Clm.REMARKS).Text = "備考"
            End With
            With frmMain_HQS.sprORDERQuotation.Sheets(0).ColumnHeader
                .Cells(0, ORDER2Clm.TOP).Note = "*が付いている場合、本船または本社からのコメントがあります。"
                .Cells(0, ORDER2Clm.EquipCode).Text = "コード"
                .Cells(0, ORDER2Clm.EquipName).Text = "機器名称"
                .Cells(0, ORDER2Clm.PartsName).Text = "部品名称"
                .Cells(0, ORDER2Clm.ASSESS).Text = "査定数"
                .Cells(0, ORDER2Clm.GenuineType).Text = "○純正品" & vbCrLf & "●汎用品"
                .Cells(0, ORDER2Clm.Mfg_Code).Text = "メーカーコード"
                .Cells(0, ORDER2Clm.DWGNo).Text = "図面番号"
                .Cells(0, ORDER2Clm.OrderHistory).Text = "発注" & vbCrLf & "履歴"
                ' Columns 11, 13 … 29 are the ten price columns. Header row 1 of each one shows
                ' the supplier rate, which setOrderQuotationPartsList writes there.
                For lngCount = 0 To 9
                    .Cells(1, 11 + lngCount * 2).Note = "レート"
                Next lngCount
                ' Header row 2 of each price column carries a shipping fee only when OPTION_FLAG8
                ' is "1"; dispORDERTotal adds that fee only under the same flag, so the note
                ' follows the same switch.
                If getOptionValue("OPTION_FLAG8") = "1" Then
                    For lngCount = 0 To 9
                        .Cells(2, 11 + lngCount * 2).Note = "送料"
                    Next lngCount
                End If
            End With
            With frmMain_HQS.sprORDEROrder.Sheets(0).ColumnHeader
                .Cells(0, ORDER2Clm.TOP).Note = "*が付いている場合、本船または本社からのコメントがあります。"
                .Cells(0, ORDER2Clm.EquipCode).Text = "コード"
                .Cells(0, ORDER2Clm.EquipName).Text = "機器名称"
                .Cells(0, ORDER2Clm.PartsName).Text = "部品名称"
                .Cells(0, ORDER2Clm.ASSESS).Text = "査定数"
                .Cells(0, ORDER2Clm.GenuineType).Text = "○純正品" & vbCrLf & "●汎用品"
                .Cells(0, ORDER2Clm.Mfg_Code).Text = "メーカーコード"
                .Cells(0, ORDER2Clm.DWGNo).Text = "図面番号"
                .Cells(0, ORDER2Clm.OrderHistory).Text = "発注" & vbCrLf & "履歴"
                For lngCount = 0 To 9
                    .Cells(1, 11 + lngCount * 2).Note = "レート"
                Next lngCount
                If getOptionValue("OPTION_FLAG8") = "1" Then
                    For lngCount = 0 To 9
                        .Cells(2, 11 + lngCount * 2).Note = "送料"
                    Next lngCount
                End If
            End With

            '========== REQS Parts ==========
            With frmMain_HQS
                Call setJText(.lblREQSTitle, "- 要求部品リスト -", True, 0)
                Call setJText(.btnREQSDetail, "部品詳細データ", True, 0)
                Call setJText(.btnREQSPrint, "印刷", True, 0)
                Call setJText(.btnREQSPreview, "プレビュー", True, 0)
                Call setJText(.btnREQSMenu, "メニュー", True, 0)
                Call setJText(.lblREQSCodeNo, "コード番号", True, 0)
                Call setJText(.lblREQSNo, "要求番号", True, 0)
                Call setJText(.lblOrderNo, "発注番号", True, 0)
                Call setJText(.lblREQSRemark, "備考", True, 0)
                Call setJText(.optREQSUrgent, "緊急", True, 0)
                Call setJText(.optREQSRoutine, "常時", True, 0)
                Call setJText(.chkREQSDockUse, "ドック使用", True, 0)
                Call setJText(.lblPartsDelvDate, "受領日", True, 0)
                Call setJText(.lblREQSDelivPort, "受領港", True, 0)
                Call setJText(.lblREQSMadeOn, "作成日", True, 0)
                Call setJText(.lblREQSMadeBy, "作成者", True, 0)
                Call setJText(.lblREQSAssessOn, "査定日", True, 0)
                Call setJText(.lblREQSAssessBy, "査定者", True, 0)
                Call setJText(.btnREQSSelNo, "要求番号選択", True, 0)
                Call setJText(.btnORDERComplete, "完了", True, 0)
                Call setJText(.lblXlsREQS, "エクセルファイル", True, 0)
                Call setJText(.btnExportXls, "エクスポート", True, 0)
                Call setJText(.btnImportXls, "インポート", True, 0)
            End With

        Else
            ' The English branch only sets the rate and fee notes on header rows 1 and 2, using
            ' the same price columns 11 to 29 as the Japanese branch.
            With frmMain_HQS.sprORDERQuotation.Sheets(0).ColumnHeader
                For lngCount = 0 To 9
                    .Cells(1, 11 + lngCount * 2).Note = "Rate"
                Next lngCount
            End With
            With frmMain_HQS.sprORDEROrder.Sheets(0).ColumnHeader
                For lngCount = 0 To 9
                    .Cells(1, 11 + lngCount * 2).Note = "Rate"
                Next lngCount
            End With

            If getOptionValue("OPTION_FLAG8") = "1" Then
                With frmMain_HQS.sprORDERQuotation.Sheets(0).ColumnHeader
                    For lngCount = 0 To 9
                        .Cells(2, 11 + lngCount * 2).Note = "Shipping Fee"
                    Next lngCount
                End With
                With frmMain_HQS.sprORDEROrder.Sheets(0).ColumnHeader
                    For lngCount = 0 To 9
                        .Cells(2, 11 + lngCount * 2).Note = "Shipping Fee"
                    Next lngCount
                End With
            End If
        End If

        setPoComboData()
        ' Loads the data for whichever page is currently selected, using the captions and header
        ' cell types prepared above.
        setORDERParts()

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Works in two stages. It first prepares the order list header data, either from the Mode 2
    ''' path or from the existing list. It then loads the selected page and sets its display and
    ''' edit modes. glbSkipEvnt stays True for the whole run; inputORDERPartsList raises the same
    ''' flag around its own programmatic SetValue calls.
    ''' </summary>
    Sub setORDERParts()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        glbSkipEvnt = True
        ' Mode 2 builds a new requisition and fills the assessment list straight away. Mode is
        ' then reset to 0, so this path runs once per request and later calls take the Else
        ' branch.
        If glbPmsToSpics.Mode = 2 Then
            Call makeNewREQSPmsToSpics()
            glbREQSHistorySortType = 3
            ' If checkOrderListStatusOff is true for the list, appendORDERList runs. Otherwise the
            ' list's stored made-on date and made-by user are read into the two read-only text
            ' boxes.
            If checkOrderListStatusOff(glbORDERListId) Then
                Call appendORDERList()
            Else
                Dim aryWork(2) As String
                getOrderMadeOnBy(glbORDERListId, aryWork(0), aryWork(1))
                frmMain_HQS.txtlREQSMadeOn.Text = aryWork(0)
                frmMain_HQS.txtlREQSMadeBy.Text = aryWork(1)
            End If
            Call setOrderAssessPartsList()
            glbPmsToSpics.Mode = 0
        Else
            ' chkORDERListExist counts every ORDER_List row for the company, ship and department,
            ' not only the current list. When there are none, the detail area falls back to its
            ' defaults.
            If chkORDERListExist() Then
                glbREQSHistorySortType = 3
                getAndMakeORDERDetail()
            Else
                Call setREQSTabORDERDetailDefault()
            End If
        End If

        ' On the assessment and quotation pages Enter is mapped to no action while the sheet has
        ' focus, so pressing Enter does not move the active cell. The order page keeps its default
        ' mapping.
        Dim ifnpt As New FarPoint.Win.Spread.InputMap
        ' Each page pairs a display mode with a list mode: page 0 uses 0 and 1, page 1 uses 1 and
        ' 2, page 2 uses 2 and 3. Pages 1 and 2 share one loader, which picks its target sheet
        ' from SelectedIndex itself.
        Select Case frmMain_HQS.tabORDER.SelectedIndex
            Case 0
                Call setOrderAssessPartsList()
                Call setORDERDispMode(0)
                Call setORDERPatsListMode(1)
                ifnpt = frmMain_HQS.sprORDERAssess.GetInputMap(FarPoint.Win.Spread.InputMapMode.WhenFocused)
                ifnpt.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Enter, System.Windows.Forms.Keys.None), FarPoint.Win.Spread.SpreadActions.None)
            Case 1
                Call setOrderQuotationPartsList()
                Call setORDERDispMode(1)
                Call setORDERPatsListMode(2)
                ifnpt = frmMain_HQS.sprORDERQuotation.GetInputMap(FarPoint.Win.Spread.InputMapMode.WhenFocused)
                ifnpt.Put(New FarPoint.Win.Spread.Keystroke(System.Windows.Forms.Keys.Enter, System.Windows.Forms.Keys.None), FarPoint.Win.Spread.SpreadActions.None)
                With frmMain_HQS.sprORDERQuotation
                    ' Column 5 is ORDER2Clm.ASSESS. It is unlocked here so the assessed quantity
                    ' can be typed on the quotation page, where inputORDERPartsList handles pCol =
                    ' ASSESS. The two SetActiveCell calls leave the cursor on row 0 of the first
                    ' price column.
                    .Sheets(0).Columns(5).Locked = False
                    .Sheets(0).Columns(5).CanFocus = True
                    .Sheets(0).SetActiveCell(1, 5)
                    .Sheets(0).SetActiveCell(0, 11)
                End With
            Case 2
                Call setOrderQuotationPartsList()
                Call setORDERDispMode(2)
                Call setORDERPatsListMode(3)
        End Select
        ' The column widths of the REQSDetail spread are reapplied for views 1, 2 and 3 after the
        ' page has been loaded, before the event guard is lowered.
        Call setColumnWidth(REQSTabREQSDetailSpread.REQSDetail, 1, False)
        Call setColumnWidth(REQSTabREQSDetailSpread.REQSDetail, 2, False)
        Call setColumnWidth(REQSTabREQSDetailSpread.REQSDetail, 3, False)
        glbSkipEvnt = False

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Rebuilds the assessment sheet from the ORDER_History rows of glbORDERListId. The row count
    ''' comes from a Count(*) query, and the same WHERE clause then feeds a SELECT * whose rows fill
    ''' a 2-D array that is pushed into the sheet in one call. After that the sheet is re-sorted,
    ''' repeated equipment codes are greyed, and changed assessments are coloured red.
    ''' </summary>
    Sub setOrderAssessPartsList()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim fpSheet As FarPoint.Win.Spread.FpSpread = Nothing
        Dim sp As FarPoint.Win.Spread.SheetView
        Dim cn As Object = Nothing
        Dim objCommand As Object = Nothing
        Dim objRdr As Object = Nothing

        Dim lngLoop As Long
        Dim strMain As String
        ' The marker text shown in the TOP column when a row has a comment or attachment, and in
        ' the Shortage column when parts are required.
        Dim strMark As String = frmMain_HQS.lblCMark.Text
        Dim strStoresName As String = ""
        Dim strStoresCode As String = ""
        Dim strEquipCode As String = ""
        Dim strPartsCode As String = ""

        ' Cleared before loading, so only rows of this list flagged HQS_ADD are held afterwards.
        listHQSAddParts.Clear()
        frmMain_HQS.Cursor = Cursors.WaitCursor

        fpSheet = frmMain_HQS.sprORDERAssess
        sp = fpSheet.Sheets(0)

        ' Layout stays suspended until ResumeLayout(True) near the end, so the sheet repaints once
        ' instead of on every cell change.
        fpSheet.SuspendLayout()

        ' The TOP column is forced to a general cell type so that the marker string can be shown
        ' as plain text.
        sp.Columns(ORDER1Clm.TOP).CellType = New FarPoint.Win.Spread.CellType.GeneralCellType

        cn = openDatabase(glbCNN_SHPDB)

        ' The count and the later SELECT share this WHERE clause: the Replace of "Count(*)" with
        ' "*" below turns this same string into the data query, so both always filter the same
        ' rows.
        strMain = "SELECT Count(*) FROM ORDER_History "
        strMain = strMain & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strMain = strMain & "AND ORDER_List_ID=" & glbORDERListId
        ' "='E'" occurs only in the DEPT_CODE test, so this Replace turns that test alone into
        ' DEPT_CODE<>'E'. The same switch is applied to every query in this module.
        If glbAppInfo.INIT_DEPT = 0 Then
            strMain = Replace(strMain, "='E'", "<>'E'")
        End If
        Call setCommandObj(objCommand, cn, strMain)
        ' The sheet's row count is set from the count query before any row is read. The array
        ' below and the status bar text are both sized from this number.
        sp.RowCount = objCommand.ExecuteScalar
        ' 29 is StorsCode + 1, enough to hold every ORDER1Clm column.
        sp.ColumnCount = 29

        strMain = Replace(strMain, "Count(*)", "*")
        ' With valSortType = 1 rows come ordered by equipment code and then parts code. Otherwise
        ' Item_Code is sorted first. glbPartsCodeFieldName supplies the name of the parts code
        ' column in both cases.
        If glbAppOpt.valSortType = 1 Then
            strMain = strMain & " ORDER BY Equip_Code, " & glbPartsCodeFieldName & ";"
        Else
            strMain = strMain & " ORDER BY Item_Code, Equip_Code, " & glbPartsCodeFieldName & ";"
        End If

        Call setCommandObj(objCommand, Nothing, strMain)
        objRdr = setDataReader(objCommand)
        ' VB array bounds are inclusive, so the array has RowCount + 1 rows and ColumnCount + 1
        ' columns. SetArray writes from cell (0, 0), and only the first RowCount rows are filled
        ' by the loop.
        Dim tmpData(sp.RowCount, sp.ColumnCount) As Object

        ' makeCategoryCode follows an OPEN, GET, CLOSE protocol: opened once before the loop,
        ' called with GET for each row, and closed after the reader is closed.
        Call makeCategoryCode("OPEN", Nothing)

        lngLoop = 0
        Do While objRdr.Read

            ' A row is marked when either its order comment or its attachment field decodes to a
            ' non-empty string, which matches the note set on the TOP header.
            If DECODE_Str(objRdr.Item("ordr_comment")) <> "" OrElse
                DECODE_Str(objRdr.Item("ATTACHMENT")) <> "" Then
                tmpData(lngLoop, ORDER1Clm.TOP) = strMark
            Else
                tmpData(lngLoop, ORDER1Clm.TOP) = ""
            End If

            ' GetCustomCode receives the raw equipment code and the formatted parts code and
            ' returns the display codes through its two ByRef string arguments, which are reused
            ' for every row.
            Call GetCustomCode(objRdr.Item("Equip_Code"), getFormatPartsCode(objRdr.Item(glbPartsCodeFieldName)), strEquipCode, strPartsCode)

            tmpData(lngLoop, ORDER1Clm.EquipCode) = strEquipCode
            tmpData(lngLoop, ORDER1Clm.PartsCode) = strPartsCode

            tmpData(lngLoop, ORDER1Clm.EquipName) = DECODE_Str(objRdr.Item("Equip_Name"))
            tmpData(lngLoop, ORDER1Clm.PartsName) = DECODE_Str(objRdr.Item("Parts_Name"))
            ' Shortage is only filled when REQD is above 0; otherwise the cell stays Nothing. Both
            ' Shortage and REQD are hidden further down on this page.
            If NULLToZERO(objRdr.Item("REQD")) > 0 Then
                tmpData(lngLoop, ORDER1Clm.Shortage) = strMark
            End If

            tmpData(lngLoop, ORDER1Clm.Category) = makeCategoryCode("GET", objRdr)
            tmpData(lngLoop, ORDER1Clm.MfgCode) = DECODE_Str(objRdr.Item("Mfg_Code"))
            tmpData(lngLoop, ORDER1Clm.DWGNo) = strCatDWGNo(objRdr)

            tmpData(lngLoop, ORDER1Clm.UNIT) = DECODE_Str(objRdr.Item("UNIT"))
            tmpData(lngLoop, ORDER1Clm.WORKING) = NULLToZERO(objRdr.Item("WORKING"))
            tmpData(lngLoop, ORDER1Clm.STD) = NULLToZERO(objRdr.Item("STD"))
            tmpData(lngLoop, ORDER1Clm.ONHND) = NULLToZERO(objRdr.Item("ONHND"))
            tmpData(lngLoop, ORDER1Clm.ONODR) = NULLToZERO(objRdr.Item("ONODR"))
            tmpData(lngLoop, ORDER1Clm.REQD) = NULLToZERO(objRdr.Item("REQD"))
            tmpData(lngLoop, ORDER1Clm.ORDR) = NULLToZERO(objRdr.Item("ORDR"))
            ' The database column is named ASSES. ASSESS starts equal to ORDR only if the stored
            ' values match, and the red colouring below shows where they differ.
            tmpData(lngLoop, ORDER1Clm.ASSESS) = NULLToZERO(objRdr.Item("ASSES"))
            tmpData(lngLoop, ORDER1Clm.ItemCode) = DECODE_Str(objRdr.Item("Item_Code"))

            tmpData(lngLoop, ORDER1Clm.BudgetCode) = DECODE_Str(objRdr.Item("Budget_Code"))
            tmpData(lngLoop, ORDER1Clm.REMARKS) = DECODE_Str(objRdr.Item("REMARKS"))
            ' Empty1 (column 20) is the first of the hidden columns 20 to 28.
            tmpData(lngLoop, ORDER1Clm.Empty1) = ""
            ' These hidden columns carry the record keys. setORDERAssessed and inputORDERPartsList
            ' read PARTS_Master_ID and ORDER_History_ID back from the sheet by column index to
            ' build their UPDATE and DELETE statements.
            tmpData(lngLoop, ORDER1Clm.PARTS_Master_ID) = objRdr.Item("PARTS_Master_ID")
            tmpData(lngLoop, ORDER1Clm.ORDER_History_ID) = objRdr.Item("ORDER_History_ID")
            tmpData(lngLoop, ORDER1Clm.DwgNo1) = objRdr.Item("Dwg_No1")
            tmpData(lngLoop, ORDER1Clm.DwgNo2) = objRdr.Item("Dwg_No2")
            tmpData(lngLoop, ORDER1Clm.MakerName) = objRdr.Item("Maker_Name")
            tmpData(lngLoop, ORDER1Clm.UNIT_PRICE) = NULLToZERO(objRdr.Item("UNIT_PRICE"))
            ' In this routine the stores name and code are never looked up, so both columns are
            ' filled with empty strings.
            tmpData(lngLoop, ORDER1Clm.StoresName) = strStoresName
            tmpData(lngLoop, ORDER1Clm.StorsCode) = strStoresCode
            ' HQS_ADD is treated as a Boolean. Each flagged row adds its PARTS_Master_ID, so a
            ' part that appears in several rows is added several times.
            If objRdr.Item("HQS_ADD") Then listHQSAddParts.Add(CType(objRdr.Item("PARTS_Master_ID"), Long))
            lngLoop += 1
        Loop
        ' Shutdown order: close the reader first, then the category helper, then the connection,
        ' and dispose the reader and command last.
        Call closeDataReader(objRdr)
        Call makeCategoryCode("CLOSE", Nothing)
        Call closeDatabase(cn)

        Call subDispose(objRdr)
        Call subDispose(objCommand)
        ' setIfLangText returns the English or Japanese text depending on the language setting.
        frmMain_HQS.lblREQSTitle.Text = setIfLangText("- Parts Order -", "- 要求部品 -")

        '========== Set Data ==========
        sp.Columns(ORDER1Clm.Shortage).Visible = False
        sp.Columns(ORDER1Clm.REQD).Visible = False
        sp.Columns(ORDER1Clm.ORDR).Visible = True
        sp.Columns(ORDER1Clm.ASSESS).Visible = True

        With sp
            CType(.Models.Data, FarPoint.Win.Spread.Model.DefaultSheetDataModel).SetArray(0, 0, tmpData)
            ' ReSort runs after SetArray, and the grey pass below depends on it: it compares
            ' neighbouring rows, so it only works on the final order.
            Call ReSort(fpSheet, ORDER1Clm.EquipCode, ORDER1Clm.PartsCode, ORDER1Clm.ItemCode)

            '----- Remove redundant data -----
            For lngLoop = 1 To .RowCount - 1
                ' Each row is compared with the row above it. With equipment codes E1, E1, E2,
                ' only the second row's code and name turn grey, so each group shows its equipment
                ' once in normal colour.
                If .Cells(lngLoop - 1, ORDER1Clm.EquipCode).Value = .Cells(lngLoop, ORDER1Clm.EquipCode).Value Then
                    .Cells(lngLoop, ORDER1Clm.EquipCode).ForeColor = Color.Gray
                    .Cells(lngLoop, ORDER1Clm.EquipName).ForeColor = Color.Gray
                End If
            Next lngLoop

            For lngLoop = 0 To .RowCount - 1
                ' An assessed quantity that differs from the ordered one is shown in red, for
                ' example ORDR 5 and ASSESS 3. inputORDERPartsList applies the same rule after
                ' each edit.
                If .Cells(lngLoop, ORDER1Clm.ORDR).Value <> .Cells(lngLoop, ORDER1Clm.ASSESS).Value Then
                    .Cells(lngLoop, ORDER1Clm.ASSESS).ForeColor = Color.Red
                Else
                    .Cells(lngLoop, ORDER1Clm.ASSESS).ForeColor = Color.Black
                End If
            Next lngLoop

            ' Hides Empty1 through StorsCode. The values stay in the data model, so GetValue still
            ' reads them.
            For i As Short = 20 To 28
                .Columns(i).Visible = False
            Next

            ' Any sort arrow left from an earlier user sort is cleared, since ReSort has just
            ' imposed the default order.
            For lngColID As Short = 0 To CShort(.ColumnCount - 1)
                If .ColumnHeader.Columns(lngColID).ShowSortIndicator Then
                    .ColumnHeader.Columns(lngColID).SortIndicator = FarPoint.Win.Spread.Model.SortIndicator.None
                End If
            Next
            '--------------------
            .Columns(ORDER1Clm.EquipCode).AllowAutoSort = True            '機器コード
            .Columns(ORDER1Clm.EquipName).AllowAutoSort = True            '機器名称
            .Columns(ORDER1Clm.PartsName).AllowAutoSort = True            '機器部品名称
            .Columns(ORDER1Clm.MfgCode).AllowAutoSort = True              'メーカーコード
            .Columns(ORDER1Clm.DWGNo).AllowAutoSort = True                '図面番号
            .Columns(ORDER1Clm.ItemCode).AllowAutoSort = True             '図面情報

        End With

        fpSheet.ResumeLayout(True)
        ' The status bar shows the current row position over the row count, with "0 / 0" for an
        ' empty list and "1 / n" otherwise, because the first cell is selected next.
        With frmMain_HQS.stsDBSIZE
            If sp.RowCount = 0 Then
                .Text = "0 / 0"
            Else
                .Text = "1 / " & sp.RowCount.ToString
            End If
        End With
        With fpSheet
            .Sheets(0).ActiveRowIndex = 0
            .Sheets(0).ActiveColumnIndex = 0
            .Sheets(0).AddSelection(0, 0, 1, 1)
            .SetViewportTopRow(0, 0)
            .Select()
        End With

        frmMain_HQS.Cursor = Cursors.Default

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Loads the quotation sheet (page 1) or the order sheet (page 2) from ORDER_History. It must
    ''' only be called while one of those pages is selected, because fpSheet stays Nothing
    ''' otherwise. Each row gets ten supplier checkbox and price pairs priced with the rates stored
    ''' on ORDER_List. The header rows are filled with each supplier's choice, currency, rate and
    ''' fee, and a frozen grand-total row is appended last.
    ''' </summary>
    Sub setOrderQuotationPartsList()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim fpSheet As FarPoint.Win.Spread.FpSpread = Nothing
        Dim sp As FarPoint.Win.Spread.SheetView
        Dim cn As Object = Nothing
        Dim objCommand As Object = Nothing
        Dim objRdr As Object = Nothing
        Dim lngLoop1 As Integer
        Dim lngLoop2 As Long

        Dim strMark As String = frmMain_DALTETEC.lblCMark.Text

        Dim strStoresCode As String = ""
        Dim strStoresName As String = ""
        ' Slots 0 to 9 of these 11-element arrays hold suppliers 1 to 10. tmpTotal receives the
        ' supplier rates, not totals.
        Dim tmpTotal(10) As Double
        Dim tmpFee(10) As Double
        Dim suppliers(10) As String
        Dim supId(10) As Long
        Dim fmtCurrency As String = mdlCommon.GetCurrencyFmt
        Dim strShippingFeeFlg As String = getOptionValue("OPTION_FLAG8")
        Dim strEquipCode As String = ""
        Dim strPartsCode As String = ""

        frmMain_HQS.Cursor = Cursors.WaitCursor

        ' Reads the ten suppliers' rate, currency and ID (and fee, if enabled) from the current
        ' ORDER_List row. When the fee flag is off, Nothing is passed so getSupplierInfo skips the
        ' fee columns.
        getSupplierInfo(tmpTotal, suppliers, supId, IIf(strShippingFeeFlg = "1", tmpFee, Nothing))

        Select Case frmMain_HQS.tabORDER.SelectedIndex
            Case 1
                fpSheet = frmMain_HQS.sprORDERQuotation
            Case 2
                fpSheet = frmMain_HQS.sprORDEROrder
        End Select

        fpSheet.SuspendLayout()
        sp = fpSheet.Sheets(0)
        ' Setting RowCount to 0 drops all old rows, including any total row or hidden placeholder
        ' row from the previous load.
        sp.RowCount = 0

        cn = openDatabase(glbCNN_SHPDB)
        Dim strSQL As String = "SELECT Count(*) FROM ORDER_History "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND ORDER_List_ID=" & glbORDERListId
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        Call setCommandObj(objCommand, cn, strSQL)
        sp.RowCount = objCommand.ExecuteScalar
        ' 44 columns cover every ORDER2Clm index up to UNIT_PRICE (42) with one to spare.
        sp.ColumnCount = 44

        strSQL = Replace(strSQL, "Count(*)", "*")
        If glbAppOpt.valSortType = 1 Then
            strSQL = strSQL & " ORDER BY Equip_Code, " & glbPartsCodeFieldName & ";"
        Else
            strSQL = strSQL & " ORDER BY Item_Code, Equip_Code, " & glbPartsCodeFieldName & ";"
        End If
        Call setCommandObj(objCommand, Nothing, strSQL)
        objRdr = objCommand.ExecuteReader

        ' Frozen rows are cleared before loading and set again when the total row is appended, so
        ' the old total row is never frozen over the data.
        sp.FrozenRowCount = 0
        sp.FrozenTrailingRowCount = 0
        Dim tmpData(sp.RowCount,
                    sp.ColumnCount) As Object

        Call makeCategoryCode("OPEN", Nothing)

        lngLoop2 = 0
        Dim dTTL As Double
        Do While objRdr.Read

            If DECODE_Str(objRdr.Item("ordr_comment")) <> "" OrElse
                DECODE_Str(objRdr.Item("ATTACHMENT")) <> "" Then
                tmpData(lngLoop2, ORDER2Clm.TOP) = strMark
            Else
                tmpData(lngLoop2, ORDER2Clm.TOP) = ""
            End If

            Call GetCustomCode(objRdr.Item("Equip_Code"), getFormatPartsCode(objRdr.Item(glbPartsCodeFieldName)), strEquipCode, strPartsCode)

            tmpData(lngLoop2, ORDER2Clm.EquipCode) = strEquipCode
            tmpData(lngLoop2, ORDER2Clm.PartsCode) = strPartsCode

            tmpData(lngLoop2, ORDER2Clm.EquipName) = DECODE_Str(objRdr.Item("Equip_Name"))
            tmpData(lngLoop2, ORDER2Clm.PartsName) = DECODE_Str(objRdr.Item("Parts_Name"))
            tmpData(lngLoop2, ORDER2Clm.ASSESS) = NULLToZERO(objRdr.Item("ASSES"))
            tmpData(lngLoop2, ORDER2Clm.Mfg_Code) = DECODE_Str(objRdr.Item("Mfg_Code"))
            tmpData(lngLoop2, ORDER2Clm.DWGNo) = strCatDWGNo(objRdr)

            tmpData(lngLoop2, ORDER2Clm.GenuineType) = strGenuineType(objRdr)

            ' On the quotation page the checkbox comes from the stored cbox_01 to cbox_10 fields.
            ' On the order page it is derived instead: slot n is ticked only when its supplier ID
            ' is above 0 and equals the row's Order_Supplier_No. For example, with supId(1) = 17
            ' and Order_Supplier_No = 17, only Cbox2 (column 12) is True.
            For lngLoop1 = 0 To 9
                If frmMain_HQS.tabORDER.SelectedIndex = 1 Then
                    tmpData(lngLoop2, ORDER2Clm.Cbox1 + lngLoop1 * 2) = objRdr.Item("cbox_" & Format(lngLoop1 + 1, "00"))
                Else
                    If supId(lngLoop1) > 0 And
                        objRdr.Item("Order_Supplier_No") = supId(lngLoop1) Then
                        tmpData(lngLoop2, ORDER2Clm.Cbox1 + lngLoop1 * 2) = True
                    Else
                        tmpData(lngLoop2, ORDER2Clm.Cbox1 + lngLoop1 * 2) = False
                    End If
                End If
                ' getTotalPrice returns a formatted string for slot lngLoop1 + 1, priced with that
                ' slot's stored rate and discount. dispORDERTotal later reads these cells back to
                ' sum them.
                dTTL = getTotalPrice(lngLoop1 + 1, objRdr, tmpTotal, fmtCurrency)
                tmpData(lngLoop2, ORDER2Clm.Price1 + lngLoop1 * 2) = dTTL
            Next lngLoop1

            tmpData(lngLoop2, ORDER2Clm.STD) = NULLToZERO(objRdr.Item("STD"))
            tmpData(lngLoop2, ORDER2Clm.Unit) = DECODE_Str(objRdr.Item("Unit"))
            tmpData(lngLoop2, ORDER2Clm.PARTS_Master_ID) = objRdr.Item("PARTS_Master_ID")
            tmpData(lngLoop2, ORDER2Clm.ORDER_History_ID) = objRdr.Item("ORDER_History_ID")
            tmpData(lngLoop2, ORDER2Clm.Category) = makeCategoryCode("GET", objRdr)
            tmpData(lngLoop2, ORDER2Clm.MfgCode) = DECODE_Str(objRdr.Item("Mfg_Code"))

            ' The stores name and code are looked up per row on the connection that is already
            ' open, and passed back through the ByRef strings.
            getStoreItemFromPartsMaster(cn, objRdr.Item("PARTS_Master_ID"), strStoresName, strStoresCode)
            tmpData(lngLoop2, ORDER2Clm.StoresName) = strStoresName
            tmpData(lngLoop2, ORDER2Clm.StorsCode) = strStoresCode

            tmpData(lngLoop2, ORDER2Clm.DwgNo1) = DECODE_Str(objRdr.Item("Dwg_No1"))
            tmpData(lngLoop2, ORDER2Clm.DwgNo2) = DECODE_Str(objRdr.Item("Dwg_No2"))
            tmpData(lngLoop2, ORDER2Clm.MakerName) = DECODE_Str(objRdr.Item("Maker_Name"))
            tmpData(lngLoop2, ORDER2Clm.ItemCode) = DECODE_Str(objRdr.Item("Item_Code"))
            tmpData(lngLoop2, ORDER2Clm.UNIT_PRICE) = NULLToZERO(objRdr.Item("UNIT_PRICE"))

            lngLoop2 += 1
        Loop

        Call closeDataReader(objRdr)
        Call makeCategoryCode("CLOSE", Nothing)
        Call closeDatabase(cn)
        Call subDispose(objRdr)
        Call subDispose(objCommand)

        ' Converts the currency format for use as a spread FormatString. It is applied to the
        ' price columns, the fee header row and the total row.
        Dim strCurrencyFmt As String = chgCurrencyFmtStr(fmtCurrency)
        Dim spv As FarPoint.Win.Spread.SheetView = sp
        With spv
            CType(.Models.Data, FarPoint.Win.Spread.Model.DefaultSheetDataModel).SetArray(0, 0, tmpData, False)
        End With
        Call ReSort(fpSheet, ORDER2Clm.EquipCode, ORDER2Clm.PartsCode, ORDER2Clm.ItemCode)


        '----- Remove redundant data -----
        For lngLoop2 = 1 To spv.RowCount - 1
            If spv.Cells(lngLoop2 - 1, ORDER2Clm.EquipCode).Value = spv.Cells(lngLoop2, ORDER2Clm.EquipCode).Value Then
                spv.Cells(lngLoop2, ORDER2Clm.EquipCode).ForeColor = Color.Gray
                spv.Cells(lngLoop2, ORDER2Clm.EquipName).ForeColor = Color.Gray
            End If
        Next lngLoop2

        '----- Change Cell Attribute -----
        For lngLoop1 = 0 To 9
            Select Case frmMain_HQS.tabORDER.SelectedIndex
                Case 1
                    spv.Columns(ORDER2Clm.Price1 + lngLoop1 * 2).CanFocus = False
                    spv.Columns(ORDER2Clm.Price1 + lngLoop1 * 2).Locked = True
                Case 2
                    spv.Columns(ORDER2Clm.Cbox1 + lngLoop1 * 2).CanFocus = False
            End Select
            CType(sp.Columns(ORDER2Clm.Price1 + lngLoop1 * 2).CellType, FarPoint.Win.Spread.CellType.GeneralCellType).FormatString = strCurrencyFmt

        Next lngLoop1

        '========== Set Data ==========
        For i As Short = 30 To 42
            spv.Columns(i).Visible = False
        Next i
        For lngColID As Short = 0 To CShort(spv.ColumnCount - 1)
            If spv.ColumnHeader.Columns(lngColID).ShowSortIndicator Then
                spv.ColumnHeader.Columns(lngColID).SortIndicator = FarPoint.Win.Spread.Model.SortIndicator.None
            End If
        Next lngColID

        spv.Columns(ORDER2Clm.EquipCode).AllowAutoSort = True
        spv.Columns(ORDER2Clm.EquipName).AllowAutoSort = True
        spv.Columns(ORDER2Clm.PartsName).AllowAutoSort = True

        '=== Set Item_Code ===
        Dim lngIdx As Integer
        ' Finds the slot whose checkbox header in row 0 currently reads 1. All slots are reset to
        ' "2" below and this one is set back to "1", so the first-supplier marker survives a
        ' reload. It defaults to slot 0.
        Dim intPosition As Integer = 0
        For lngIdx = 0 To 9
            If NULLToZERO(sp.ColumnHeader.Cells(0, ORDER2Clm.Cbox1 + lngIdx * 2).Text) = 1 Then
                intPosition = lngIdx
                Exit For
            End If
        Next
        ' dt starts as Nothing. setSupplierCombo fills it ByRef on the first pass, so
        ' SUPPLIER_Master is queried once and the ten combos share the same table.
        Dim dt As DataTable = Nothing
        For lngLoop As Integer = 0 To 9
            Call setSupplierCombo(CType(sp.ColumnHeader.Cells(0, ORDER2Clm.Price1 + lngLoop * 2).CellType, FarPoint.Win.Spread.CellType.ComboBoxCellType), dt)
            ' Header row 1 of each price column holds the rate, with two decimals, and row 2 holds
            ' the fee, in currency format.
            CType(sp.ColumnHeader.Cells(1, ORDER2Clm.Price1 + lngLoop * 2).CellType, FarPoint.Win.Spread.CellType.GeneralCellType).FormatString = "#,##0.00"
            CType(sp.ColumnHeader.Cells(2, ORDER2Clm.Price1 + lngLoop * 2).CellType, FarPoint.Win.Spread.CellType.GeneralCellType).FormatString = strCurrencyFmt

            '----- 値段が「??,???' に自動設定 -----
            If Left(sp.ColumnHeader.Cells(0, ORDER2Clm.Price1 + lngLoop * 2).Text, 2) = "--" _
                    OrElse Trim(sp.ColumnHeader.Cells(0, ORDER2Clm.Price1 + lngLoop * 2).Text) = "" Then
                ' When the slot's supplier combo text starts with "--" or is blank, no supplier is
                ' chosen and the rate cell is locked. Otherwise it can be edited.
                ' setORDERPatsListMode applies the same test to the price columns.
                sp.ColumnHeader.Cells(1, ORDER2Clm.Price1 + lngLoop * 2).CanFocus = False
                sp.ColumnHeader.Cells(1, ORDER2Clm.Price1 + lngLoop * 2).Locked = True
            Else
                sp.ColumnHeader.Cells(1, ORDER2Clm.Price1 + lngLoop * 2).CanFocus = True
                sp.ColumnHeader.Cells(1, ORDER2Clm.Price1 + lngLoop * 2).Locked = False
            End If
            sp.ColumnHeader.Cells(0, ORDER2Clm.Cbox1 + lngLoop * 2).Text = "2"
            ' The combo uses ItemData as its editor value, so storing the supplier ID here makes
            ' the combo show that supplier's name. inputORDERPartsList reads this ID back through
            ' header row 0 of column pCol + 1.
            sp.ColumnHeader.Cells(0, ORDER2Clm.Price1 + lngLoop * 2).Value = supId(lngLoop)
            ' Row 1 of the checkbox column shows the slot's currency, which getSupplierInfo
            ' returned in the suppliers array.
            sp.ColumnHeader.Cells(1, ORDER2Clm.Cbox1 + lngLoop * 2).Value = suppliers(lngLoop)
            sp.ColumnHeader.Cells(1, ORDER2Clm.Price1 + lngLoop * 2).Value = tmpTotal(lngLoop)
            If strShippingFeeFlg = "1" Then
                sp.ColumnHeader.Cells(2, ORDER2Clm.Price1 + lngLoop * 2).Value = tmpFee(lngLoop)
            End If
        Next lngLoop

        '----- Set First Supplier -----
        sp.ColumnHeader.Cells(0, ORDER2Clm.Cbox1 + intPosition * 2).Text = "1"
        With sp
            ' One extra row is appended for the grand total.
            .RowCount += 1
        End With

        '----- Add Grand Total Row -----
        sp.FrozenTrailingRowCount = 1
        ' lngLoop2 is reused here as the index of the new total row.
        lngLoop2 = sp.RowCount - 1
        ' The "Total Price" label spans columns 0 to 9, ending just before the first checkbox
        ' column.
        spv.Cells(lngLoop2, 0).ColumnSpan = 10
        spv.Cells(lngLoop2, 0).BackColor = Color.FromKnownColor(KnownColor.Control)
        spv.Cells(lngLoop2, 0).ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        spv.Cells(lngLoop2, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        spv.Cells(lngLoop2, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Dim fnt As Font = spv.Columns(ORDER2Clm.EquipCode).Font
        spv.Cells(lngLoop2, 0).Font = New Font(fnt.FontFamily.Name, fnt.Size)
        spv.SetValue(lngLoop2, 0, "Total Price (" & mdlCommon.GetCurrencyCode & ")")

        fnt = spv.Columns(ORDER2Clm.Price1).Font
        ' Each slot's total goes in its checkbox column, turned into a general cell with currency
        ' format and spanning two columns so it covers the checkbox and price pair.
        For lngLoop1 = 0 To 9
            sp.Cells(lngLoop2, ORDER2Clm.Cbox1 + lngLoop1 * 2).CellType = New FarPoint.Win.Spread.CellType.GeneralCellType
            CType(sp.Cells(lngLoop2, ORDER2Clm.Cbox1 + lngLoop1 * 2).CellType, FarPoint.Win.Spread.CellType.GeneralCellType).FormatString = strCurrencyFmt
            sp.Cells(lngLoop2, ORDER2Clm.Cbox1 + lngLoop1 * 2).Font = New Font(fnt.FontFamily.Name, fnt.Size)
            sp.Cells(lngLoop2, ORDER2Clm.Cbox1 + lngLoop1 * 2).ColumnSpan = 2
            sp.Cells(lngLoop2, ORDER2Clm.Cbox1 + lngLoop1 * 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            sp.Cells(lngLoop2, ORDER2Clm.Cbox1 + lngLoop1 * 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Next lngLoop1

        ' Must run after the total row exists, because dispORDERTotal writes the sums to the
        ' sheet's last row.
        Call dispORDERTotal()
        ' The total row is locked and cannot take focus, so the user can never edit it.
        sp.Rows(lngLoop2).Locked = True
        sp.Rows(lngLoop2).CanFocus = False

        '----- Set Cell Controll Mode -----
        Select Case frmMain_HQS.tabORDER.SelectedIndex
            Case 1
                ' On the quotation page cells stay in edit mode, and typing replaces the cell
                ' content instead of appending to it.
                fpSheet.EditModePermanent = True
                fpSheet.EditModeReplace = True
            Case 2
        End Select

        With fpSheet
            .ResumeLayout(True)
        End With

        With frmMain_HQS.stsDBSIZE
            ' A row count of 1 means only the total row exists. A hidden row is then inserted at
            ' index 0 and the sheet disabled. setORDERDispMode recognises this state by a row
            ' count of 1 or an invisible row 0, and disables detail, print and preview.
            If sp.RowCount = 1 Then
                .Text = "0 / 0"
                sp.AddRows(0, 1)
                sp.Rows(0).Visible = False
                fpSheet.Enabled = False
            Else
                ' The total row is left out of the row count shown in the status bar.
                .Text = "1 / " & (sp.RowCount - 1).ToString
                fpSheet.Enabled = True
                With fpSheet
                    .Sheets(0).ActiveRowIndex = 1
                    .Sheets(0).ActiveColumnIndex = 11
                    .Sheets(0).AddSelection(1, 0, 1, 1)
                    .Select()
                End With
            End If
        End With

        frmMain_HQS.Cursor = Cursors.Default

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' For each supplier slot n from 1 to 10, sums the price cells of every row whose slot-n
    ''' checkbox is ticked. When OPTION_FLAG8 is "1" it adds the fee from header row 2, then writes
    ''' the sum into the slot's checkbox column on the last row. For example, ticked prices 100 and
    ''' 50, an unticked 30 and a fee of 20 give 170.
    ''' </summary>
    Private Sub dispORDERTotal()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim fpSheet As FarPoint.Win.Spread.SheetView = Nothing
        Dim lngLoop As Long
        Dim lngLoop2 As Integer
        Dim tmpTotal As Double
        Dim strShippingFeeFlg As String = getOptionValue("OPTION_FLAG8")

        ' Only pages 1 and 2 have a total row. The sheet is chosen from the selected page, which
        ' must be one of those two.
        Select Case frmMain_HQS.tabORDER.SelectedIndex
            Case 1
                fpSheet = frmMain_HQS.sprORDERQuotation.Sheets(0)
            Case 2
                fpSheet = frmMain_HQS.sprORDEROrder.Sheets(0)
        End Select

        For lngLoop2 = 1 To 10
            tmpTotal = 0
            ' Stops at RowCount - 2, so the total row itself is never added into the sums.
            For lngLoop = 0 To fpSheet.RowCount - 2
                If fpSheet.GetValue(lngLoop, ORDER2Clm.Cbox1 + (lngLoop2 - 1) * 2) Then
                    tmpTotal = tmpTotal + fpSheet.GetValue(lngLoop, ORDER2Clm.Price1 + (lngLoop2 - 1) * 2)
                End If
            Next lngLoop
            If strShippingFeeFlg = "1" Then
                tmpTotal = tmpTotal + fpSheet.ColumnHeader.Cells(2, ORDER2Clm.Price1 + (lngLoop2 - 1) * 2).Value
            End If
            fpSheet.SetValue(fpSheet.RowCount - 1, ORDER2Clm.Cbox1 + (lngLoop2 - 1) * 2, tmpTotal)
        Next lngLoop2

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Prices one row for supplier slot p_no. The unit price and discount come from the row's
    ''' Unit_Price_0n and Discount_Rate_0n fields, and the rate from p_SupRate(p_no - 1). For
    ''' example, ASSES 3, unit 10, rate 1.5 and discount 20 give 3 × 10 × 1.5 × 0.8 = 36. The
    ''' absolute value is returned as a formatted string.
    ''' </summary>
    Function getTotalPrice(ByVal p_no As Integer, ByVal p_DataRow As Object, ByVal p_SupRate() As Double, ByVal p_CurrencyFmt As String) As String

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim DBL_UNIT_PRICE As Double = NULLToZERO(p_DataRow.Item("Unit_Price_" & Format(p_no, "00")))
        Dim DBL_DISCOUNT_RATE As Double = NULLToZERO(p_DataRow.Item("Discount_Rate_" & Format(p_no, "00")))
        Dim strCurrencyFmt As String = chgCurrencyFmtStr(p_CurrencyFmt)
        Dim dblTtlPrice As Double = 0

        ' With an assessed quantity of 0, the price of a single unit is shown instead of zero, so
        ' a row without a quantity still displays what one unit costs. getUnitPrice mirrors this
        ' when it divides.
        If p_DataRow.Item("ASSES") = 0 Then
            dblTtlPrice = DBL_UNIT_PRICE * p_SupRate(p_no - 1) * (1 - DBL_DISCOUNT_RATE / 100)
        Else
            dblTtlPrice = p_DataRow.Item("ASSES") * DBL_UNIT_PRICE * p_SupRate(p_no - 1) * (1 - DBL_DISCOUNT_RATE / 100)
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return Format(Math.Abs(dblTtlPrice), strCurrencyFmt)
    End Function

    ''' <summary>
    ''' Computes the unit price for slot p_no of one ORDER_History record, without multiplying by
    ''' the quantity. It re-reads the supplier rates and the record itself, so it does not depend on
    ''' what the sheet shows. For example, unit 10, rate 1.5 and discount 20 give 12. It returns 0
    ''' when no record matches.
    ''' </summary>
    Private Function getTotalPrice2(ByVal p_no As Integer, ByVal p_HID As Long) As Double

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim objCommand As Object = Nothing
        Dim objRdr As Object = Nothing
        Dim cn As Object = Nothing
        Dim strSQL As String
        Dim dblTtlPrice As Double = 0
        Dim tmpTotal(10) As Double
        Dim suppliers(10) As String
        Dim supId(10) As Long

        Call getSupplierInfo(tmpTotal, suppliers, supId)

        strSQL = "SELECT * FROM ORDER_History "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND ORDER_History_ID=" & p_HID & ";"
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        cn = openDatabase(glbCNN_SHPDB)
        Call setCommandObj(objCommand, cn, strSQL)
        objRdr = setDataReader(objCommand)
        If objRdr.Read Then
            Dim DBL_UNIT_PRICE As Double = NULLToZERO(objRdr.Item("Unit_Price_" & Format(p_no, "00")))
            Dim DBL_DISCOUNT_RATE As Double = NULLToZERO(objRdr.Item("Discount_Rate_" & Format(p_no, "00")))
            dblTtlPrice = DBL_UNIT_PRICE * tmpTotal(p_no - 1) * (1 - DBL_DISCOUNT_RATE / 100)
        End If
        Call closeDataReader(objRdr)
        Call closeDatabase(cn)
        Call subDispose(objRdr)
        Call subDispose(objCommand)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return dblTtlPrice
    End Function

    ''' <summary>
    ''' Loads the ten supplier_0n fields of the current ORDER_List row into the caller's arrays at
    ''' indexes 0 to 9. A rate that is null or 0 becomes 1, so the rate can always be multiplied and
    ''' divided by safely. The fee array is filled only when one is passed. If no row matches, the
    ''' arrays are left as the caller gave them.
    ''' </summary>
    Private Sub getSupplierInfo(ByRef p_Suprate() As Double, ByRef p_SupCur() As String, ByRef p_SupId() As Long, Optional ByRef p_Supfee() As Double = Nothing)

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim objCommand As Object = Nothing
        Dim objRdr As Object = Nothing
        Dim cn As Object = Nothing
        Dim strSQL As String

        strSQL = "SELECT * FROM ORDER_List "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND ORDER_List_ID=" & glbORDERListId & ";"
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        cn = openDatabase(glbCNN_SHPDB)
        Call setCommandObj(objCommand, cn, strSQL)
        objRdr = setDataReader(objCommand)
        If objRdr.Read Then
            For i As Integer = 1 To 10
                p_Suprate(i - 1) = NULLToZERO(objRdr.Item("supplier_" & Format(i, "00") & "_Rate"))
                If p_Suprate(i - 1) = 0 Then p_Suprate(i - 1) = 1
                If Not p_Supfee Is Nothing Then
                    p_Supfee(i - 1) = NULLToZERO(objRdr.Item("supplier_" & Format(i, "00") & "_Fee"))
                End If
                p_SupCur(i - 1) = DECODE_Str(objRdr.Item("supplier_" & Format(i, "00") & "_Currency"))
                p_SupId(i - 1) = NULLToZERO(objRdr.Item("supplier_" & Format(i, "00") & "_id"))
            Next
        End If
        Call closeDataReader(objRdr)
        Call closeDatabase(cn)
        Call subDispose(objRdr)
        Call subDispose(objCommand)
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Maps supplier ID to supplier code. It is filled by setSupplierCombo and kept for the life of
    ''' the module; an ID already present keeps its first code. inputORDERPartsList uses it on the
    ''' order page to find the code for a ticked supplier.
    ''' </summary>
    Private Property dicSupp As New Dictionary(Of Long, String)
    ''' <summary>
    ''' Fills a combo cell type with every supplier of the company, ordered by SUPPLIER_ID. Names
    ''' are shown and IDs are stored as the value. The table is only queried when p_dt is Nothing or
    ''' empty; because p_dt is ByRef, the caller can reuse it for the next combo.
    ''' </summary>
    Private Sub setSupplierCombo(ByRef p_celltypeC As FarPoint.Win.Spread.CellType.ComboBoxCellType, ByRef p_dt As DataTable)

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim dRowCount As Integer
        Dim Cn As Object = Nothing
        Dim objDA As Object = Nothing
        Dim objCmd As Object = Nothing
        Dim strSQL As String = ""
        Dim suppliers() As String
        Dim suppliercodes() As String
        Dim suppliernames() As String

        If p_dt Is Nothing OrElse p_dt.Rows.Count <= 0 Then
            strSQL = "SELECT SUPPLIER_ID, SUPPLIER_Code, SUPPLIER_NAME FROM SUPPLIER_Master "
            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " "
            strSQL = strSQL & "ORDER BY SUPPLIER_ID;"
            Cn = openDatabase(glbCNN_CMNDB)
            Call setCommandObj(objCmd, Cn, strSQL)
            objDA = setDataAdapter(objCmd, p_dt)
            Call closeDatabase(Cn)
            Call subDispose(objDA)
            Call subDispose(objCmd)
        End If
        ' The three arrays run parallel to the table rows. An empty table gives an upper bound of
        ' -1, so the arrays are zero-length and the combo ends up empty.
        ReDim suppliers(p_dt.Rows.Count - 1)
        ReDim suppliercodes(p_dt.Rows.Count - 1)
        ReDim suppliernames(p_dt.Rows.Count - 1)
        For dRowCount = 0 To p_dt.Rows.Count - 1
            suppliers(dRowCount) = p_dt.Rows(dRowCount).Item("SUPPLIER_ID")
            suppliernames(dRowCount) = p_dt.Rows(dRowCount).Item("SUPPLIER_Name")
            suppliercodes(dRowCount) = p_dt.Rows(dRowCount).Item("SUPPLIER_Code")
            If Not dicSupp.ContainsKey(CLng(suppliers(dRowCount))) Then
                dicSupp.Add(CLng(suppliers(dRowCount)), suppliercodes(dRowCount))
            End If
        Next
        ' With ItemData as the editor value, the cell's value is the supplier ID, not the
        ' displayed name. setOrderQuotationPartsList and inputORDERPartsListHeader read it this
        ' way.
        p_celltypeC.EditorValue = FarPoint.Win.Spread.CellType.EditorValue.ItemData
        p_celltypeC.ItemData = suppliers
        p_celltypeC.Items = suppliernames
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Sets which header fields and buttons are editable and visible for page p_Mode (0 assessment,
    ''' 1 quotation, 2 order). fmRet is reused: first it holds whether the list is still incomplete,
    ''' and then whether the page has data. Detail, print and preview follow the second meaning.
    ''' </summary>
    Sub setORDERDispMode(ByVal p_Mode As Integer)

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        frmMain_HQS.btnREQSDetail.Visible = True
        frmMain_HQS.btnREQSPrint.Enabled = True
        frmMain_HQS.btnREQSPreview.Enabled = True
        Dim isHQSAdding As Boolean = frmMain_HQS.chkHQSAdding.Checked
        ' The requisition header fields are editable only when AUTHOR is not 5, the list is not
        ' yet assessed, and chkHQSAdding is ticked. If any of these fails, every field listed is
        ' made read-only.
        If glbAppInfo.AUTHOR <> 5 AndAlso
                Not chkORDERComplete(glbORDERListId) AndAlso isHQSAdding Then
            frmMain_HQS.cmbREQSCodeNo.Enabled = True
            frmMain_HQS.cmbREQSCodeNo.BackColor = Color.FromKnownColor(KnownColor.Control)
            frmMain_HQS.cmbREQSCodeNo.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
            frmMain_HQS.txtREQSNo.ReadOnly = False
            frmMain_HQS.txtOrderNo.ReadOnly = False
            frmMain_HQS.txtREQSRemark.ReadOnly = False
            frmMain_HQS.optREQSUrgent.AutoCheck = True
            frmMain_HQS.optREQSRoutine.AutoCheck = True
            frmMain_HQS.chkREQSDockUse.AutoCheck = True
            frmMain_HQS.dtpREQSDelvDateFrom.Enabled = True
            frmMain_HQS.dtpREQSDelvDateTo.Enabled = True
            frmMain_HQS.dtptREQSDelvDateFrom.ReadOnly = False
            frmMain_HQS.dtptREQSDelvDateTo.ReadOnly = False
            frmMain_HQS.txtREQSDelivPort.ReadOnly = False
        Else
            frmMain_HQS.cmbREQSCodeNo.Enabled = False
            frmMain_HQS.cmbREQSCodeNo.BackColor = Color.FromKnownColor(KnownColor.Window)
            frmMain_HQS.cmbREQSCodeNo.ForeColor = Color.FromKnownColor(KnownColor.WindowText)
            frmMain_HQS.txtOrderNo.ReadOnly = True
            frmMain_HQS.txtREQSNo.ReadOnly = True
            frmMain_HQS.txtREQSRemark.ReadOnly = True
            frmMain_HQS.optREQSUrgent.AutoCheck = False
            frmMain_HQS.optREQSRoutine.AutoCheck = False
            frmMain_HQS.chkREQSDockUse.AutoCheck = False
            frmMain_HQS.dtpREQSDelvDateFrom.Enabled = False
            frmMain_HQS.dtpREQSDelvDateTo.Enabled = False
            frmMain_HQS.dtptREQSDelvDateFrom.ReadOnly = True
            frmMain_HQS.dtptREQSDelvDateTo.ReadOnly = True
            frmMain_HQS.txtREQSDelivPort.ReadOnly = True
        End If

        Dim fpSheet As FarPoint.Win.Spread.FpSpread = Nothing
        Dim fmRet As Boolean

        Select Case p_Mode
            Case 0
                fpSheet = frmMain_HQS.sprORDERAssess
            Case 1
                fpSheet = frmMain_HQS.sprORDERQuotation
            Case 2
                fpSheet = frmMain_HQS.sprORDEROrder
        End Select
        fmRet = True
        Select Case p_Mode
            Case 0
                If glbAppOpt.valAutoSupplierIE = 1 Then
                    frmMain_HQS.btnORDERComplete.Visible = False
                Else
                    frmMain_HQS.btnORDERComplete.Visible = True
                End If
                frmMain_HQS.lblXlsREQS.Visible = False
                frmMain_HQS.btnExportXls.Visible = False
                frmMain_HQS.btnImportXls.Visible = False
                frmMain_HQS.lblAddOParts.Visible = True
                frmMain_HQS.btnAddTemp.Visible = True
                frmMain_HQS.btnMasterSelect.Visible = True

                ' Once the list is assessed, the complete and add buttons are disabled and the
                ' order number becomes read-only. AUTHOR 5 keeps it read-only in every case.
                If chkORDERComplete(glbORDERListId) Then fmRet = False
                frmMain_HQS.btnORDERComplete.Enabled = fmRet
                frmMain_HQS.btnAddTemp.Enabled = fmRet
                frmMain_HQS.btnMasterSelect.Enabled = fmRet
                If glbAppInfo.AUTHOR = 5 Then
                    frmMain_HQS.txtOrderNo.ReadOnly = True
                Else
                    frmMain_HQS.txtOrderNo.ReadOnly = Not fmRet
                End If
                fmRet = True
                ' An empty assessment sheet disables detail, print and preview.
                If fpSheet.Sheets(0).Rows.Count = 0 Then fmRet = False
            Case 1, 2
                ' When valAutoSupplierIE is 1, the order number on the price pages is editable
                ' only while the list is incomplete. With any other value the read-only state set
                ' above is kept.
                If glbAppOpt.valAutoSupplierIE = 1 Then
                    If chkORDERComplete(glbORDERListId) Then fmRet = False
                    frmMain_HQS.txtOrderNo.ReadOnly = Not fmRet
                End If

                frmMain_HQS.btnORDERComplete.Visible = False
                frmMain_HQS.lblXlsREQS.Visible = True
                frmMain_HQS.btnExportXls.Visible = True
                frmMain_HQS.lblAddOParts.Visible = False
                frmMain_HQS.btnAddTemp.Visible = False
                frmMain_HQS.btnMasterSelect.Visible = False

                If p_Mode = 1 Then
                    ' Import is offered only on the quotation page, and only when OPTION_FLAG5
                    ' equals 1.
                    If getOptionValue("OPTION_FLAG5") = 1 Then
                        frmMain_HQS.btnImportXls.Visible = True
                    Else
                        frmMain_HQS.btnImportXls.Visible = False
                    End If
                Else
                    frmMain_HQS.btnImportXls.Visible = False
                End If
                ' A count of 1 (the total row alone) or a hidden row 0 (the placeholder) both mean
                ' the page has no data.
                If fpSheet.Sheets(0).Rows.Count = 1 Or
                        Not fpSheet.Sheets(0).Rows(0).Visible Then fmRet = False
        End Select
        frmMain_HQS.btnREQSDetail.Enabled = fmRet
        frmMain_HQS.btnREQSPrint.Enabled = fmRet
        frmMain_HQS.btnREQSPreview.Enabled = fmRet
        ' AUTHOR 5 always disables the two add buttons, whatever the page and completion state.
        If glbAppInfo.AUTHOR = 5 Then
            fmRet = False
            frmMain_HQS.btnAddTemp.Enabled = fmRet
            frmMain_HQS.btnMasterSelect.Enabled = fmRet
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Locks columns and places the cursor for list mode p_Flag: 1 assessment, 2 quotation, 3
    ''' order, anything else assessment with the cursor on Shortage. The operation mode of the sheet
    ''' then depends on whether the list is already assessed.
    ''' </summary>
    Sub setORDERPatsListMode(ByVal p_Flag As Integer)

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim lngLoop As Integer
        Dim fpSheet As FarPoint.Win.Spread.FpSpread = Nothing

        Select Case p_Flag
            Case 1
                fpSheet = frmMain_HQS.sprORDERAssess
                ' The assessed quantity can be edited only while AUTHOR is not 5 and the list has
                ' not been marked assessed.
                If glbAppInfo.AUTHOR = 5 Then
                    fpSheet.Sheets(0).Columns(ORDER1Clm.ASSESS).Locked = True
                ElseIf chkORDERComplete(glbORDERListId) Then
                    fpSheet.Sheets(0).Columns(ORDER1Clm.ASSESS).Locked = True
                Else
                    fpSheet.Sheets(0).Columns(ORDER1Clm.ASSESS).Locked = False
                End If
                ' The cell is first set to UNIT and scrolled to the top left, then moved to
                ' ASSESS. This leaves the left-hand columns in view with the cursor on the
                ' editable quantity.
                fpSheet.Sheets(0).SetActiveCell(0, ORDER1Clm.UNIT)
                fpSheet.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                fpSheet.Sheets(0).SetActiveCell(0, ORDER1Clm.ASSESS)
            Case 2
                fpSheet = frmMain_HQS.sprORDERQuotation
                ' Checkboxes cannot take focus on the quotation page. A price column is editable
                ' only when its slot has a supplier chosen (header text not blank and not starting
                ' with "--"), which is the same test used for the header rate cell.
                For lngLoop = 0 To 9
                    fpSheet.Sheets(0).Columns(ORDER2Clm.Cbox1 + lngLoop * 2).CanFocus = False
                    If Left(fpSheet.Sheets(0).ColumnHeader.Cells(0, ORDER2Clm.Price1 + lngLoop * 2).Text, 2) = "--" _
                        OrElse Trim(fpSheet.Sheets(0).ColumnHeader.Cells(0, ORDER2Clm.Price1 + lngLoop * 2).Text) = "" Then
                        fpSheet.Sheets(0).Columns(ORDER2Clm.Price1 + lngLoop * 2).CanFocus = False
                        fpSheet.Sheets(0).Columns(ORDER2Clm.Price1 + lngLoop * 2).Locked = True
                    Else
                        fpSheet.Sheets(0).Columns(ORDER2Clm.Price1 + lngLoop * 2).CanFocus = True
                        fpSheet.Sheets(0).Columns(ORDER2Clm.Price1 + lngLoop * 2).Locked = False
                    End If
                Next lngLoop
                fpSheet.Sheets(0).SetActiveCell(0, ORDER2Clm.Cbox1)
            Case 3
                fpSheet = frmMain_HQS.sprORDEROrder
                ' On the order page the genuine-type, maker code and drawing number columns are
                ' locked.
                fpSheet.Sheets(0).Columns(ORDER2Clm.GenuineType).Locked = True
                fpSheet.Sheets(0).Columns(ORDER2Clm.Mfg_Code).Locked = True
                fpSheet.Sheets(0).Columns(ORDER2Clm.DWGNo).Locked = True
                fpSheet.Sheets(0).SetActiveCell(0, ORDER2Clm.Cbox1)
            Case Else
                fpSheet = frmMain_HQS.sprORDERAssess
                fpSheet.Sheets(0).SetActiveCell(0, ORDER1Clm.Shortage)
                fpSheet.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                fpSheet.Sheets(0).SetActiveCell(0, ORDER1Clm.TOP)
        End Select

        ' An assessed list puts the assessment and order sheets into operation mode 2 with the
        ' first cell selected. The quotation sheet stays in mode 0 even when the list is assessed,
        ' and so does every sheet while the list is still incomplete.
        If chkORDERComplete(glbORDERListId) Then
            Select Case p_Flag
                Case 1
                    Call setOperationMode(fpSheet.Sheets(0), 2)
                    fpSheet.Sheets(0).ActiveRowIndex = 0
                    fpSheet.Sheets(0).ActiveColumnIndex = 0
                    fpSheet.Sheets(0).AddSelection(0, 0, 1, 1)
                    fpSheet.SetViewportTopRow(0, 0)
                    fpSheet.Select()
                Case 2
                    fpSheet.Sheets(0).ActiveRowIndex = 0
                    Call setOperationMode(fpSheet.Sheets(0), 0)
                    fpSheet.Focus()
                Case 3
                    Call setOperationMode(fpSheet.Sheets(0), 2)
                    fpSheet.Sheets(0).ActiveRowIndex = 0
                    fpSheet.Sheets(0).ActiveColumnIndex = 0
                    fpSheet.Sheets(0).AddSelection(0, 0, 1, 1)
                    fpSheet.SetViewportTopRow(0, 0)
                    fpSheet.Select()
            End Select
        Else
            fpSheet.Sheets(0).ActiveRowIndex = 0
            Call setOperationMode(fpSheet.Sheets(0), 0)
            fpSheet.Focus()
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Returns the Asses flag of the given ORDER_List row. setORDERAssessed sets it to True, and
    ''' the rest of the module treats it as the list being complete.
    ''' </summary>
    Function chkORDERComplete(ByVal p_ID As Long) As Boolean

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim objCommand As Object = Nothing
        Dim cn As Object = Nothing
        Dim strSQL As String

        strSQL = "SELECT Asses FROM ORDER_List "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND ORDER_List_ID=" & p_ID & ";"
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        cn = openDatabase(glbCNN_SHPDB)
        Call setCommandObj(objCommand, cn, strSQL)
        Dim retVal As Boolean = CType(objCommand.ExecuteScalar, Boolean)
        Call closeDatabase(cn)
        Call subDispose(objCommand)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return retVal
    End Function

    ''' <summary>
    ''' Returns ORDER_STATUS of the given list, cast to the OrderStatus enum.
    ''' </summary>
    Function getOrderStatus(ByVal p_ID As Long) As OrderStatus

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim objCommand As Object = Nothing
        Dim cn As Object = Nothing
        Dim strSQL As String

        strSQL = "SELECT ORDER_STATUS FROM ORDER_List "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND ORDER_List_ID=" & p_ID & ";"
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        cn = openDatabase(glbCNN_SHPDB)
        Call setCommandObj(objCommand, cn, strSQL)
        Dim retVal As OrderStatus = CType(objCommand.ExecuteScalar, OrderStatus)
        Call closeDatabase(cn)
        Call subDispose(objCommand)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return retVal
    End Function

    ''' <summary>
    ''' True when at least one ORDER_List row exists for this company, ship and department filter.
    ''' The current list ID plays no part in the test.
    ''' </summary>
    Private Function chkORDERListExist() As Boolean

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim objCommand As Object = Nothing
        Dim cn As Object = Nothing
        Dim retVal As Boolean = False
        Dim strSQL As String

        strSQL = "SELECT Count(*) FROM ORDER_List "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E';"
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        cn = openDatabase(glbCNN_SHPDB)
        Call setCommandObj(objCommand, cn, strSQL)
        If objCommand.ExecuteScalar > 0 Then retVal = True
        Call closeDatabase(cn)
        Call subDispose(objCommand)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return retVal
    End Function

    ''' <summary>
    ''' Marks the current list as assessed and then writes every row of the assessment sheet back.
    ''' Temporary-equipment rows with zero assessed are deleted. Other rows get ONODR and REQD
    ''' recomputed, and non-temporary parts also adjust PARTS_Master.ONODR and call updateREQD.
    ''' Everything runs on one connection, opened at the start.
    ''' </summary>
    Sub setORDERAssessed()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim objCommand As Object = Nothing
        Dim cn As Object = Nothing
        Dim strSQL As String
        Dim lngPmsID As Long
        Dim lngOrderId As Long
        Dim dblAsses As Integer
        Dim dblOrder As Integer
        Dim dblRequired As Integer
        Dim dblREqdMap As Integer
        Dim dblOnHandMap As Integer
        Dim IsInListHQS_ADD As Boolean = False
        Dim IsTEMP As Boolean = False
        cn = openDatabase(glbCNN_SHPDB)

        strSQL = "UPDATE ORDER_List SET "
        strSQL = strSQL & "Asses=True,"
        ' ORDER_STATUS is moved to SpicsAsses only when valAutoSupplierIE is 0. Otherwise the
        ' status is left alone and only the Asses flag and assessed-by fields change.
        If glbAppOpt.valAutoSupplierIE = 0 Then
            strSQL = strSQL & "ORDER_STATUS=" & OrderStatus.SpicsAsses & ","
        End If
        ' When the list is being added through chkHQSAdding, Status is also set and Made_On and
        ' Made_By are stamped with the current time and user.
        If frmMain_HQS.chkHQSAdding.Checked Then
            strSQL = strSQL & "Status=True, "
            strSQL = strSQL & "Made_On=" & DECODE_Date(Now, 8) & ","
            ' Single quotes in the user name are doubled so the name stays inside the SQL string
            ' literal.
            strSQL = strSQL & "Made_By='" & Replace(glbAppInfo.USER, "'", "''") & "',"
        End If
        strSQL = strSQL & "Assessed_On=" & DECODE_Date(Now, 8) & ","
        strSQL = strSQL & "Assessed_By='" & Replace(glbAppInfo.USER, "'", "''") & "' "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND ORDER_List_ID=" & glbORDERListId & ";"
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        Call setCommandObj(objCommand, cn, strSQL)
        log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
        objCommand.ExecuteNonQuery()

        ' The assessed-on and assessed-by boxes are updated to match the values just written.
        frmMain_HQS.txtlREQSAssessOn.Text = DECODE_Date(Now, 6)
        frmMain_HQS.txtlREQSAssessBy.Text = glbAppInfo.USER

        For lngLoop As Integer = 0 To frmMain_HQS.sprORDERAssess.Sheets(0).RowCount - 1

            ' The hidden ID, quantity and stock columns are read back by index. They are present
            ' because setOrderAssessPartsList loaded them even though they are not visible.
            lngPmsID = CType(frmMain_HQS.sprORDERAssess.Sheets(0).GetValue(lngLoop, ORDER1Clm.PARTS_Master_ID), Long)
            lngOrderId = CType(frmMain_HQS.sprORDERAssess.Sheets(0).GetValue(lngLoop, ORDER1Clm.ORDER_History_ID), Long)
            dblAsses = frmMain_HQS.sprORDERAssess.Sheets(0).GetValue(lngLoop, ORDER1Clm.ASSESS)
            dblOrder = frmMain_HQS.sprORDERAssess.Sheets(0).GetValue(lngLoop, ORDER1Clm.ORDR)
            dblREqdMap = frmMain_HQS.sprORDERAssess.Sheets(0).GetValue(lngLoop, ORDER1Clm.STD)
            dblOnHandMap = frmMain_HQS.sprORDERAssess.Sheets(0).GetValue(lngLoop, ORDER1Clm.ONHND)
            IsInListHQS_ADD = listHQSAddParts.Contains(lngPmsID)
            ' A row counts as temporary when its displayed equipment code equals glbTempEquipCode.
            IsTEMP = IIf(frmMain_HQS.sprORDERAssess.Sheets(0).GetValue(lngLoop, ORDER1Clm.EquipCode) = glbTempEquipCode, True, False)
            ' A temporary row assessed at 0 is deleted from ORDER_History. It stays on the sheet
            ' until the next reload.
            If IsTEMP And dblAsses = 0 Then
                'Delete
                strSQL = "DELETE FROM ORDER_History "
                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                strSQL = strSQL & "AND ORDER_History_ID=" & lngOrderId & ";"
                If glbAppInfo.INIT_DEPT = 0 Then
                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                End If
                Call setCommandObj(objCommand, Nothing, strSQL)
                log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                objCommand.ExecuteNonQuery()
            Else
                ' REQD is STD minus on-hand plus assessed, with a floor of 0. For example, STD 10,
                ' on hand 4 and assessed 3 give 3; assessed 8 gives -2, which is stored as 0.
                dblRequired = dblREqdMap - (dblOnHandMap + dblAsses)
                If dblRequired < 0 Then
                    dblRequired = 0
                End If

                strSQL = "UPDATE ORDER_History SET "
                ' ONODR on the history row is set to the assessed quantity, and the sheet cells
                ' are updated to match.
                strSQL = strSQL & "ONODR=" & dblAsses & ","
                strSQL = strSQL & "REQD=" & dblRequired & " "
                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                strSQL = strSQL & "AND ORDER_History_ID=" & lngOrderId & ";"
                If glbAppInfo.INIT_DEPT = 0 Then
                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                End If
                Call setCommandObj(objCommand, Nothing, strSQL)
                log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                objCommand.ExecuteNonQuery()
                frmMain_HQS.sprORDERAssess.Sheets(0).SetValue(lngLoop, ORDER1Clm.ONODR, dblAsses)
                frmMain_HQS.sprORDERAssess.Sheets(0).SetValue(lngLoop, ORDER1Clm.REQD, dblRequired)

                ' 追加要求と同一品の場合、修正なし
                If IsTEMP = False Then
                    ' The part's ONODR is shifted by the difference between assessed and ordered
                    ' quantities. For example, ordered 5 and assessed 3 lower it by 2. updateREQD
                    ' then runs on the same connection. Temporary rows skip this step.
                    strSQL = "UPDATE PARTS_Master SET "
                    strSQL = strSQL & "ONODR=ONODR-" & _
                        dblOrder & "+" & dblAsses & " "
                    strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                    strSQL = strSQL & "AND PARTS_Master_ID=" & lngPmsID & ";"
                    If glbAppInfo.INIT_DEPT = 0 Then
                        strSQL = Replace(strSQL, "='E'", "<>'E'")
                    End If
                    Call setCommandObj(objCommand, Nothing, strSQL)
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                    objCommand.ExecuteNonQuery()
                    Call updateREQD(lngPmsID, cn)
                End If
            End If
        Next lngLoop
        Call closeDatabase(cn)
        Call subDispose(objCommand)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Writes a single edited cell back to ORDER_History, depending on the selected page. When
    ''' pConn is given it is used and left open for the caller; otherwise a connection is opened and
    ''' closed here. pFlag = 1 on the quotation page means a price cell was edited; any other value
    ''' means a checkbox.
    ''' </summary>
    Sub inputORDERPartsList(ByVal pRow As Integer, ByVal pCol As Integer, Optional ByVal pFlag As Short = 0, Optional ByVal pConn As Object = Nothing)

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim objCommand As Object = Nothing
        Dim cn As Object = Nothing
        Dim strSQL As String
        Dim i As Long
        Dim iCol As Integer
        Dim strSupplierCode As String
        Dim lngAsses As Long = 0

        Select Case frmMain_HQS.tabORDER.SelectedIndex
            Case 0
                If pConn Is Nothing Then
                    cn = openDatabase(glbCNN_SHPDB)
                Else
                    cn = pConn
                End If
                ' The stored assessed quantity is fetched first, so an invalid entry can be
                ' replaced with it.
                strSQL = "SELECT Asses FROM ORDER_History "
                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                strSQL = strSQL & "AND ORDER_History_ID=" & frmMain_HQS.sprORDERAssess.Sheets(0).GetValue(pRow, ORDER1Clm.ORDER_History_ID) & ";"
                If glbAppInfo.INIT_DEPT = 0 Then
                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                End If
                Call setCommandObj(objCommand, cn, strSQL)
                lngAsses = CType(NULLToZERO(objCommand.ExecuteScalar), Long)

                ' A non-numeric entry shows a warning and puts the stored value back while
                ' glbSkipEvnt is raised, so restoring the value does not count as a new edit.
                If Not IsNumeric(frmMain_HQS.sprORDERAssess.Sheets(0).GetValue(pRow, pCol)) Then
                    glbMSG = setIfLangText("Input integer or 0. (larger than or equal to 0)",
                        "0以上の整数を入力してください。")
                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                    Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
                    glbSkipEvnt = True
                    frmMain_HQS.sprORDERAssess.Sheets(0).SetValue(pRow, pCol, lngAsses)
                    glbSkipEvnt = False
                    If pConn Is Nothing Then
                        Call closeDatabase(cn)
                    Else
                        'do nothing
                    End If
                Else
                    strSQL = "UPDATE ORDER_History SET "
                    ' The cell value is written straight into the SQL text.
                    strSQL = strSQL & "Asses=" & frmMain_HQS.sprORDERAssess.Sheets(0).GetValue(pRow, pCol) & " "
                    strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                    strSQL = strSQL & "AND ORDER_History_ID=" & frmMain_HQS.sprORDERAssess.Sheets(0).GetValue(pRow, ORDER1Clm.ORDER_History_ID) & ";"
                    If glbAppInfo.INIT_DEPT = 0 Then
                        strSQL = Replace(strSQL, "='E'", "<>'E'")
                    End If
                    Call setCommandObj(objCommand, Nothing, strSQL)
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                    objCommand.ExecuteNonQuery()
                    If pConn Is Nothing Then
                        Call closeDatabase(cn)
                    Else
                        'do nothing
                    End If
                    ' pCol - 1 is the ordered quantity when pCol is ASSESS (15 and 16), so this
                    ' reapplies the loader's red/black rule to the edited cell.
                    With frmMain_HQS.sprORDERAssess.Sheets(0)
                        '----- Remove redundant data -----
                        If .Cells(pRow, pCol - 1).Value <> .Cells(pRow, pCol).Value Then
                            .Cells(pRow, pCol).ForeColor = Color.Red
                        Else
                            .Cells(pRow, pCol).ForeColor = Color.Black
                        End If
                    End With
                End If
            ' On the quotation page, the assessed column is checked and written the same way as on
            ' page 0. Any other column is treated as a supplier slot edit.
            Case 1
                If pCol = ORDER2Clm.ASSESS Then
                    If pConn Is Nothing Then
                        cn = openDatabase(glbCNN_SHPDB)
                    Else
                        cn = pConn
                    End If
                    strSQL = "SELECT Asses FROM ORDER_History "
                    strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                    strSQL = strSQL & "AND ORDER_History_ID=" & frmMain_HQS.sprORDERQuotation.Sheets(0).GetValue(pRow, ORDER2Clm.ORDER_History_ID) & ";"
                    If glbAppInfo.INIT_DEPT = 0 Then
                        strSQL = Replace(strSQL, "='E'", "<>'E'")
                    End If
                    Call setCommandObj(objCommand, cn, strSQL)
                    lngAsses = CType(NULLToZERO(objCommand.ExecuteScalar), Long)
                    If Not IsNumeric(frmMain_HQS.sprORDERQuotation.Sheets(0).GetValue(pRow, pCol)) Then
                        glbMSG = setIfLangText("Input integer or 0. (larger than or equal to 0)",
                            "0以上の整数を入力してください。")
                        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                        Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
                        glbSkipEvnt = True
                        frmMain_HQS.sprORDERQuotation.Sheets(0).SetValue(pRow, pCol, lngAsses)
                        glbSkipEvnt = False
                        If pConn Is Nothing Then
                            Call closeDatabase(cn)
                        End If
                        ' Exit Select leaves the outer page Select, so an invalid entry also skips
                        ' the dispORDERTotal call below.
                        Exit Select
                    Else
                        strSQL = "UPDATE ORDER_History SET "
                        strSQL = strSQL & "Asses=" & frmMain_HQS.sprORDERQuotation.Sheets(0).GetValue(pRow, pCol) & " "
                        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                        strSQL = strSQL & "AND ORDER_History_ID=" & frmMain_HQS.sprORDERQuotation.Sheets(0).GetValue(pRow, ORDER2Clm.ORDER_History_ID) & ";"
                        If glbAppInfo.INIT_DEPT = 0 Then
                            strSQL = Replace(strSQL, "='E'", "<>'E'")
                        End If
                        Call setCommandObj(objCommand, Nothing, strSQL)
                        log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                        objCommand.ExecuteNonQuery()
                        If pConn Is Nothing Then
                            Call closeDatabase(cn)
                        Else
                            'do nothing
                        End If
                    End If
                Else

                    ' Reads header row 0 of column pCol + 1. The edit is dropped, again skipping
                    ' the total refresh, when that value is 0 or its text starts with "--".
                    i = frmMain_HQS.sprORDERQuotation.Sheets(0).ColumnHeader.Cells(0, pCol + 1).Value
                    strSupplierCode = frmMain_HQS.sprORDERQuotation.Sheets(0).ColumnHeader.Cells(0, pCol + 1).Text
                    If i = 0 Or Left(strSupplierCode, 2) = "--" Then
                        Exit Select
                    End If
                    strSQL = "UPDATE ORDER_History SET "
                    Select Case pFlag
                        Case 1
                            ' For a price column, the slot number is (pCol - 11) / 2 + 1; pCol 13
                            ' gives slot 2. The typed total is turned back into a unit price by
                            ' getUnitPrice, and the discount for that slot is reset to 0.
                            iCol = (pCol - 11) / 2 + 1
                            strSQL = strSQL & "Unit_Price_" & Format(iCol, "00") & "=" & getUnitPrice(frmMain_HQS.sprORDERQuotation.Sheets(0), iCol, pRow, pCol) & ", "
                            strSQL = strSQL & "Discount_Rate_" & Format(iCol, "00") & "=0 "
                        Case Else
                            ' For a checkbox column, the slot number is (pCol - 10) / 2 + 1; pCol
                            ' 12 gives slot 2. Its cbox_0n field stores the tick state.
                            iCol = (pCol - 10) / 2 + 1
                            strSQL = strSQL & "cbox_" & Format(iCol, "00") & IIf(CType(frmMain_HQS.sprORDERQuotation.Sheets(0).GetValue(pRow, pCol), Boolean), "=True", "=False") & " "
                    End Select
                    strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                    strSQL = strSQL & "AND ORDER_History_ID=" & frmMain_HQS.sprORDERQuotation.Sheets(0).GetValue(pRow, ORDER2Clm.ORDER_History_ID) & ";"
                    If glbAppInfo.INIT_DEPT = 0 Then
                        strSQL = Replace(strSQL, "='E'", "<>'E'")
                    End If
                    If pConn Is Nothing Then
                        cn = openDatabase(glbCNN_SHPDB)
                    Else
                        cn = pConn
                    End If
                    Call setCommandObj(objCommand, cn, strSQL)
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                    objCommand.ExecuteNonQuery()
                    If pConn Is Nothing Then
                        Call closeDatabase(cn)
                    Else
                        'do nothing
                    End If
                End If
                ' Totals are rebuilt after every successful quotation-page edit, because a changed
                ' tick or price changes the sums.
                Call dispORDERTotal()
            Case 2
                ' Slot from the checkbox column, as on the quotation page. The supplier ID comes
                ' from header row 0 of the neighbouring price column, where
                ' setOrderQuotationPartsList stored it.
                iCol = (pCol - 10) / 2 + 1

                i = frmMain_HQS.sprORDEROrder.Sheets(0).ColumnHeader.Cells(0, pCol + 1).Value
                ' The write is skipped when the slot has no supplier, when the ID is missing from
                ' dicSupp, or when the code starts with "--". ENDLINE also skips the total
                ' refresh.
                If i = 0 OrElse Not dicSupp.TryGetValue(i, strSupplierCode) OrElse Left(strSupplierCode, 2) = "--" Then GoTo ENDLINE
                strSQL = "UPDATE ORDER_History SET "
                ' Ticking a slot makes its supplier the row's order supplier: it stores the ID,
                ' the code, today's date and the per-unit price from getTotalPrice2. Unticking
                ' clears all three and leaves Unit_Price unchanged.
                If frmMain_HQS.sprORDEROrder.Sheets(0).GetValue(pRow, pCol) Then
                    strSQL = strSQL & "ORDER_Supplier_No=" & i & ","
                    strSQL = strSQL &
                "ORDER_Supplier_Code='" & Replace(strSupplierCode, "'", "''") & "',"
                    strSQL = strSQL & "ORDER_Date=" & DECODE_Date(Now, 8) & ","
                    strSQL = strSQL & "Unit_Price=" & getTotalPrice2(iCol, frmMain_HQS.sprORDEROrder.Sheets(0).GetValue(pRow, ORDER2Clm.ORDER_History_ID)) & " "
                Else
                    strSQL = strSQL & "ORDER_Supplier_No=0,"
                    strSQL = strSQL &
                "ORDER_Supplier_Code='',"
                    strSQL = strSQL & "ORDER_Date=Null "
                End If

                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                strSQL = strSQL & "AND ORDER_History_ID=" & frmMain_HQS.sprORDEROrder.Sheets(0).GetValue(pRow, ORDER2Clm.ORDER_History_ID) & ";"
                If glbAppInfo.INIT_DEPT = 0 Then
                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                End If
                If pConn Is Nothing Then
                    cn = openDatabase(glbCNN_SHPDB)
                Else
                    cn = pConn
                End If
                Call setCommandObj(objCommand, cn, strSQL)
                log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                objCommand.ExecuteNonQuery()

                If pConn Is Nothing Then
                    Call closeDatabase(cn)
                Else
                    'do nothing
                End If
                ' Every other slot in the row is unticked on the sheet, with events suppressed, so
                ' at most one supplier per row is shown as ticked.
                glbSkipEvnt = True
                With frmMain_HQS.sprORDEROrder.Sheets(0)
                    For lngCount As Integer = 0 To 9
                        If iCol <> lngCount + 1 Then
                            .SetValue(pRow, ORDER2Clm.Cbox1 + lngCount * 2, False)
                        End If
                    Next
                End With
                glbSkipEvnt = False
                Call dispORDERTotal()
ENDLINE:
        End Select
        Call subDispose(objCommand)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Handles a supplier change or a rate/fee edit in the header of price column pCol, which is
    ''' slot (pCol - 11) / 2 + 1; pCol 15 gives slot 3. It stores the slot's supplier, currency,
    ''' rate and fee on ORDER_List. On the order page it also repoints every row ticked for that
    ''' slot, then refreshes the header and the totals.
    ''' </summary>
    Sub inputORDERPartsListHeader(ByVal pCol As Integer, Optional ByVal pFlag As Short = 0)

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim objCommand As Object = Nothing
        Dim objRdr As Object = Nothing
        Dim cn As Object = Nothing
        Dim strSQL As String
        Dim lngLoop1 As Integer = (pCol - 11) / 2 + 1
        Dim strShippingFeeFlg As String = getOptionValue("OPTION_FLAG8")
        Dim tmpTotal(10) As Double
        Dim tmpFee(10) As Double
        Dim suppliers(10) As String
        Dim suppliercodes(10) As String
        Dim supId(10) As Long

        ' The ORDER_List values are loaded first, so the other nine slots keep their stored data
        ' in the arrays.
        Call getSupplierInfo(tmpTotal, suppliers, supId, IIf(strShippingFeeFlg = "1", tmpFee, Nothing))
        Dim fpSheet As FarPoint.Win.Spread.SheetView = Nothing

        Select Case frmMain_HQS.tabORDER.SelectedIndex
            Case 1
                fpSheet = frmMain_HQS.sprORDERQuotation.Sheets(0)
            Case 2
                fpSheet = frmMain_HQS.sprORDEROrder.Sheets(0)
        End Select
        ' The new supplier ID is taken from the combo's value, because the combo uses ItemData as
        ' its value.
        supId(lngLoop1 - 1) = fpSheet.ColumnHeader.Cells(0, pCol).Value
        strSQL = "SELECT * FROM SUPPLIER_Master "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SUPPLIER_ID=" & supId(lngLoop1 - 1) & ";"
        cn = openDatabase(glbCNN_CMNDB)
        Call setCommandObj(objCommand, cn, strSQL)
        objRdr = setDataReader(objCommand)
        ' A supplier found in SUPPLIER_Master supplies the code, the currency and the rate, with a
        ' rate of 0 becoming 1. If no supplier is found, the currency and rate stored on
        ' ORDER_List are kept and the code stays empty.
        If objRdr.HasRows Then
            objRdr.Read()
            suppliercodes(lngLoop1 - 1) = DECODE_Str(objRdr.Item("SUPPLIER_CODE"))
            suppliers(lngLoop1 - 1) = DECODE_Str(objRdr.Item("CURRENCY"))
            tmpTotal(lngLoop1 - 1) = NULLToZERO(objRdr.Item("CURRENCY_RATE"))
            If tmpTotal(lngLoop1 - 1) = 0 Then tmpTotal(lngLoop1 - 1) = 1
        End If
        Call closeDataReader(objRdr)
        Call closeDatabase(cn)
        Call subDispose(objCommand)

        ' pFlag = 1 means the rate or fee was typed in the header. The typed values then replace
        ' the master rate, and the fee is taken from the header.
        If pFlag = 1 Then
            tmpTotal(lngLoop1 - 1) = NULLToZERO(fpSheet.ColumnHeader.Cells(1, pCol).Text)
            tmpFee(lngLoop1 - 1) = NULLToZERO(fpSheet.ColumnHeader.Cells(2, pCol).Text)
        End If
        strSQL = "UPDATE ORDER_List SET "
        strSQL = strSQL & "Supplier_" & Format(lngLoop1, "00") & "_id" &
            "=" & supId(lngLoop1 - 1) & ","
        strSQL = strSQL & "Supplier_" & Format(lngLoop1, "00") & "_currency" &
            "='" & Replace(suppliers(lngLoop1 - 1), "'", "''") & "',"
        ' A rate that is not positive is stored as 1, so later multiplying and dividing by the
        ' rate never uses 0.
        strSQL = strSQL & "Supplier_" & Format(lngLoop1, "00") & "_rate" &
            "=" & IIf(tmpTotal(lngLoop1 - 1) > 0, tmpTotal(lngLoop1 - 1), 1) & " "
        If strShippingFeeFlg = "1" Then
            strSQL = strSQL & ", Supplier_" & Format(lngLoop1, "00") & "_Fee" &
                "=" & tmpFee(lngLoop1 - 1) & " "
        End If
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND ORDER_List_ID=" & glbORDERListId & ";"
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        cn = openDatabase(glbCNN_SHPDB)
        Call setCommandObj(objCommand, cn, strSQL)
        log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
        objCommand.ExecuteNonQuery()

        ' The ORDER_List update has already run on this connection, so getUnitPrice, which
        ' re-reads the rates through getSupplierInfo, uses the rate just stored.
        If frmMain_HQS.tabORDER.SelectedIndex = 2 Then
            For lngLoop As Integer = 0 To fpSheet.RowCount - 2
                ' pCol - 1 is the slot's checkbox column. Each ticked row gets the new supplier,
                ' today's date and a unit price worked back from its displayed total, with the
                ' discount reset to 0.
                If fpSheet.GetValue(lngLoop, pCol - 1) Then
                    strSQL = "UPDATE ORDER_History SET "
                    strSQL = strSQL & "ORDER_Supplier_No=" & supId(lngLoop1 - 1) & ","
                    strSQL = strSQL &
                "ORDER_Supplier_Code='" & Replace(suppliercodes(lngLoop1 - 1), "'", "''") & "',"
                    strSQL = strSQL & "ORDER_Date=" & DECODE_Date(Now, 8) & ","
                    strSQL = strSQL & "Unit_Price_" & Format(lngLoop1, "00") & "=" & getUnitPrice(fpSheet, lngLoop1, lngLoop, pCol, 0) & ","
                    strSQL = strSQL & "Discount_Rate_" & Format(lngLoop1, "00") & "=0 "
                    strSQL = strSQL & "WHERE ORDER_History_ID=" & fpSheet.GetValue(lngLoop, ORDER2Clm.ORDER_History_ID)
                    If glbAppInfo.INIT_DEPT = 0 Then
                        strSQL = Replace(strSQL, "='E'", "<>'E'")
                    End If
                    ' The command is reused by changing only its text, so every row update runs on
                    ' the connection opened for the ORDER_List update.
                    objCommand.CommandText = strSQL
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                    objCommand.ExecuteNonQuery()
                End If
            Next lngLoop
        End If
        Call closeDatabase(cn)
        Call subDispose(objCommand)
        ' The currency goes to row 1 of the checkbox column. The rate is written back to row 1 of
        ' the price column only when it came from the master (pFlag 0).
        fpSheet.ColumnHeader.Cells(1, pCol - 1).Text = suppliers(lngLoop1 - 1)
        If pFlag = 0 Then
            fpSheet.ColumnHeader.Cells(1, pCol).Text = tmpTotal(lngLoop1 - 1)
        End If

        Call dispORDERTotal()

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Inverse of getTotalPrice: the displayed total in (p_row, p_col) is divided by the slot's
    ''' rate, by (1 - discount/100) and, when non-zero, by the assessed quantity in column 5. For
    ''' example, 36 with rate 1.5, discount 0 and quantity 3 gives 8. Only the absolute value is
    ''' returned.
    ''' </summary>
    Private Function getUnitPrice(ByRef p_Sheet As FarPoint.Win.Spread.SheetView, ByVal p_no As Integer, ByVal p_row As Integer, ByVal p_col As Integer, Optional ByVal p_discountRate As Double = 0) As Double

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim tmpTotal(10) As Double
        Dim suppliers(10) As String
        Dim supId(10) As Long
        Call getSupplierInfo(tmpTotal, suppliers, supId)
        Dim unitprice As Double = p_Sheet.GetValue(p_row, p_col)
        ' Column 5 is ORDER2Clm.ASSESS on both price sheets.
        Dim ASSES As Double = p_Sheet.GetValue(p_row, 5)
        If ASSES = 0 Then
            getUnitPrice = unitprice / tmpTotal(p_no - 1) / (1 - p_discountRate / 100)
        Else
            getUnitPrice = unitprice / tmpTotal(p_no - 1) / (1 - p_discountRate / 100) / ASSES
        End If
        System.Console.WriteLine("{0} {1} {2}", unitprice, ASSES, getUnitPrice)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return Math.Abs(getUnitPrice)

    End Function

    ''' <summary>
    ''' True when SS_TRADENET_INFO in the common database has at least one row with SS_USE set for
    ''' this company and ship. A null count counts as 0.
    ''' </summary>
    Function chkSHIPSERVUSE() As Boolean

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim objCommand As Object = Nothing
        Dim cn As Object = Nothing
        Dim strSQL As String
        Dim retVal As Boolean = False

        strSQL = "SELECT Count(*) FROM SS_TRADENET_INFO "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND SS_USE=True;"
        cn = openDatabase(glbCNN_CMNDB)
        Call setCommandObj(objCommand, cn, strSQL)
        If NULLToZERO(objCommand.ExecuteScalar) > 0 Then retVal = True
        Call closeDatabase(cn)
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Return retVal
    End Function

    ''' <summary>
    ''' Fills p_Spr with the Parts_Master parts of this ship, leaving out the temporary equipment
    ''' code and rows flagged "D". Column 0 is a checkbox that is ticked when findORDERHistory finds
    ''' the part in the order history. The ORDER1Clm layout is reused, but DWGNo holds FinishedPlan,
    ''' so every later field sits one column to the right of its ORDER1Clm index.
    ''' </summary>
    Sub setOrderPartsSelectList(ByVal p_Spr As FarPoint.Win.Spread.FpSpread)

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim fpSheet As FarPoint.Win.Spread.FpSpread = p_Spr

        Dim cn As Object = Nothing
        Dim objCommand As Object = Nothing
        Dim objRdr As Object = Nothing
        Dim datrow As DataRow = Nothing
        Dim lngLoop As Long
        Dim strSQL As String
        Dim strMark As String = frmMain_DALTETEC.lblCMark.Text
        Dim strEquipCode As String = ""
        Dim strPartsCode As String = ""

        frmMain_HQS.Cursor = Cursors.WaitCursor
        fpSheet.SuspendLayout()

        ' Column 0 is turned into a checkbox column with an arrow in its header.
        fpSheet.Sheets(0).ColumnHeader.Cells(0, 0).Text = "⇩"
        fpSheet.Sheets(0).Columns(0).CellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType

        cn = openDatabase(glbCNN_SHPDB)

        Call setCommandObj(objCommand, cn, "")
        strSQL = "SELECT Count(*) FROM Parts_Master "
        ' The LEFT JOIN on CODE_CONV matches company, department, ship, equipment code and parts
        ' code. The count and the data query share it, because the data query is built from the
        ' same string.
        strSQL = strSQL & "LEFT JOIN CODE_CONV ON ( Parts_Master.COMPANY_ID = CODE_CONV.COMPANY_ID) AND (Parts_Master.DEPT_CODE = CODE_CONV.DEPT_CODE) AND "
        strSQL = strSQL & "(Parts_Master.SHIP_ID = CODE_CONV.SHIP_ID) AND (Parts_Master.Equip_Code = CODE_CONV.Equip_Code) "
        strSQL = strSQL & "AND (Parts_Master." & glbPartsCodeFieldName & " = CODE_CONV." & glbPartsCodeFieldName & ") "
        strSQL = strSQL & "WHERE Parts_Master.COMPANY_ID=" & glbCompanyID & " AND Parts_Master.SHIP_ID=" & glbAppInfo.SHIP_ID & " AND Parts_Master.DEPT_CODE='E' "
        strSQL = strSQL & "AND Parts_Master.EQUIP_CODE<>'" & glbTempEquipCode & "' "
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        ' ";" is added only to the count query. The data query below swaps Count(*) for
        ' Parts_Master.* in the version without ";", so that ORDER BY can be appended.
        Call setCommandObj(objCommand, Nothing, strSQL & ";")
        fpSheet.Sheets(0).RowCount = objCommand.ExecuteScalar
        ' 31 columns: the ORDER1Clm layout shifted by one (up to index 29) plus column 30 for the
        ' comment marker.
        fpSheet.Sheets(0).ColumnCount = 31

        strSQL = Replace(strSQL, "Count(*)", "Parts_Master.*")
        If glbAppOpt.valSortType = 1 Then
            strSQL = strSQL & "ORDER BY Parts_Master.Equip_Code, Parts_Master." & glbPartsCodeFieldName & ";"
        Else
            strSQL = strSQL & "ORDER BY Parts_Master.Item_Code, Parts_Master.Equip_Code, Parts_Master." & glbPartsCodeFieldName & ";"
        End If
        Call setCommandObj(objCommand, Nothing, strSQL)
        objRdr = setDataReader(objCommand)

        Dim tmpData(fpSheet.Sheets(0).RowCount,
                    fpSheet.Sheets(0).ColumnCount) As Object

        Call makeCategoryCode("OPEN", Nothing)
        Call getStoresShortName("OPEN", 0)
        ' All three lookup helpers follow OPEN, then GET for each row, then CLOSE around the
        ' reader loop.
        Call findORDERHistory("OPEN", 0, Nothing)

        lngLoop = 0
        Do While objRdr.Read
            ' Rows flagged "D" are skipped without advancing lngLoop, so the array rows stay
            ' packed and lngLoop ends as the number of rows kept.
            If DECODE_Str(objRdr.Item("APPLICATION_FLAG")) <> "D" Then
                ' findORDERHistory returns whether the part is in the order history and, through
                ' the ByRef datrow, the matching history row. That row supplies the comment marker
                ' and ORDER_History_ID.
                tmpData(lngLoop, 0) = findORDERHistory("GET", CType(objRdr.Item("PARTS_Master_ID"), Long), datrow)
                If CType(tmpData(lngLoop, 0), Boolean) Then
                    If DECODE_Str(datrow.Item("ordr_comment")) <> "" Or
                        DECODE_Str(datrow.Item("Attachment")) <> "" Then
                        tmpData(lngLoop, 30) = strMark
                    Else
                        tmpData(lngLoop, 30) = ""
                    End If
                End If

                Call GetCustomCode(objRdr.Item("Equip_Code"), getFormatPartsCode(objRdr.Item(glbPartsCodeFieldName)), strEquipCode, strPartsCode)

                tmpData(lngLoop, ORDER1Clm.EquipCode) = strEquipCode
                tmpData(lngLoop, ORDER1Clm.PartsCode) = strPartsCode

                tmpData(lngLoop, ORDER1Clm.EquipName) = DECODE_Str(objRdr.Item("Equip_Name"))
                tmpData(lngLoop, ORDER1Clm.PartsName) = DECODE_Str(objRdr.Item("Parts_Name"))
                If NULLToZERO(objRdr.Item("REQD")) > 0 Then tmpData(lngLoop, ORDER1Clm.Shortage) = strMark
                tmpData(lngLoop, ORDER1Clm.Category) = makeCategoryCode("GET", objRdr)
                tmpData(lngLoop, ORDER1Clm.MfgCode) = DECODE_Str(objRdr.Item("Mfg_Code"))
                ' DWGNo holds FinishedPlan here, and from this point on every field is written at
                ' its ORDER1Clm index + 1.
                tmpData(lngLoop, ORDER1Clm.DWGNo) = objRdr.Item("FinishedPlan")
                tmpData(lngLoop, ORDER1Clm.DWGNo + 1) = strCatDWGNo(objRdr)
                tmpData(lngLoop, ORDER1Clm.UNIT + 1) = DECODE_Str(objRdr.Item("UNIT"))
                tmpData(lngLoop, ORDER1Clm.WORKING + 1) = NULLToZERO(objRdr.Item("WORKING"))
                tmpData(lngLoop, ORDER1Clm.STD + 1) = NULLToZERO(objRdr.Item("STD"))
                tmpData(lngLoop, ORDER1Clm.ONHND + 1) = NULLToZERO(objRdr.Item("ONHND"))
                tmpData(lngLoop, ORDER1Clm.ONODR + 1) = NULLToZERO(objRdr.Item("ONODR"))
                tmpData(lngLoop, ORDER1Clm.REQD + 1) = NULLToZERO(objRdr.Item("REQD"))
                ' Ordered and assessed quantities start at 0 on this list.
                tmpData(lngLoop, ORDER1Clm.ORDR + 1) = 0
                tmpData(lngLoop, ORDER1Clm.ASSESS + 1) = 0
                tmpData(lngLoop, ORDER1Clm.ItemCode + 1) = DECODE_Str(objRdr.Item("Item_Code"))
                tmpData(lngLoop, ORDER1Clm.BudgetCode + 1) = DECODE_Str(objRdr.Item("Budget_Code"))
                tmpData(lngLoop, ORDER1Clm.REMARKS + 1) = DECODE_Str(objRdr.Item("REMARKS"))
                tmpData(lngLoop, ORDER1Clm.Empty1 + 1) = ""
                tmpData(lngLoop, ORDER1Clm.PARTS_Master_ID + 1) = objRdr.Item("PARTS_Master_ID")

                ' Parts that are not in the history get ORDER_History_ID 0.
                If Not tmpData(lngLoop, 0) Then
                    tmpData(lngLoop, ORDER1Clm.ORDER_History_ID + 1) = 0
                Else
                    tmpData(lngLoop, ORDER1Clm.ORDER_History_ID + 1) = datrow.Item("ORDER_History_ID")
                End If
                tmpData(lngLoop, ORDER1Clm.DwgNo1 + 1) = objRdr.Item("Dwg_No1")
                tmpData(lngLoop, ORDER1Clm.DwgNo2 + 1) = objRdr.Item("Dwg_No2")
                tmpData(lngLoop, ORDER1Clm.MakerName + 1) = objRdr.Item("Maker_Name")
                tmpData(lngLoop, ORDER1Clm.UNIT_PRICE + 1) = NULLToZERO(objRdr.Item("UNIT_PRICE"))
                tmpData(lngLoop, ORDER1Clm.StoresName + 1) = getStoresShortName("GET", CType(objRdr.Item("Stores_master_id"), Long))
                tmpData(lngLoop, ORDER1Clm.StorsCode + 1) = DECODE_Str(objRdr.Item("Stores_Code2"))

                lngLoop += 1
            End If
        Loop

        Call closeDataReader(objRdr)
        Call makeCategoryCode("CLOSE", Nothing)
        Call getStoresShortName("CLOSE", 0)
        Call findORDERHistory("CLOSE", 0, Nothing)

        Call closeDatabase(cn)
        Call subDispose(objRdr)
        Call subDispose(objCommand)
        With fpSheet.Sheets(0)
            ' The row count is cut to the rows actually kept, so rows flagged "D" leave no blank
            ' lines at the end.
            .RowCount = CType(lngLoop, Integer)
            CType(.Models.Data, FarPoint.Win.Spread.Model.DefaultSheetDataModel).SetArray(0, 0, tmpData)
        End With
        ' ItemCode + 1 is passed because the item code column is shifted by one on this sheet.
        Call ReSort(fpSheet, ORDER1Clm.EquipCode, ORDER1Clm.PartsCode, ORDER1Clm.ItemCode + 1)


        '----- Remove redundant data -----
        With fpSheet.Sheets(0)
            For lngLoop = 1 To .RowCount - 1
                If lngLoop > 0 AndAlso .Cells(lngLoop - 1, ORDER1Clm.EquipCode).Value = .Cells(lngLoop, ORDER1Clm.EquipCode).Value Then
                    .Cells(lngLoop, ORDER1Clm.EquipCode).ForeColor = Color.Gray
                    .Cells(lngLoop, ORDER1Clm.EquipName).ForeColor = Color.Gray
                End If
            Next lngLoop
            '========== Set Data ==========
            For lngColID As Short = 0 To CShort(.ColumnCount - 1)
                If .Columns(lngColID).ShowSortIndicator Then
                    .Columns(lngColID).SortIndicator = FarPoint.Win.Spread.Model.SortIndicator.None
                End If
            Next lngColID
            ' The title and the header note on the other main form's REQS sheet are changed from
            ' here as well.
            frmMain_DALTETEC.lblREQSTitle.Text = setIfLangText("- Parts List -", "- 部品リスト -")
            frmMain_DALTETEC.sprREQS_Sheet1.ColumnHeader.Cells(0, 0).Note = ""
            ' Here the required quantity is shown and the ordered and assessed quantities are
            ' hidden, the reverse of the assessment page.
            .Columns(ORDER1Clm.REQD + 1).Visible = True
            .Columns(ORDER1Clm.ORDR + 1).Visible = False
            .Columns(ORDER1Clm.ASSESS + 1).Visible = False
            .Columns(ORDER1Clm.DWGNo).Visible = True

            ' Hides columns 21 to 30, from the shifted Empty1 through the comment marker column.
            For i As Short = 21 To 30
                .Columns(i).Visible = False
            Next
            '========== Enfoce AutoSort Choice ==========
            .Columns(ORDER1Clm.EquipCode).AllowAutoSort = True            '機器コード
            .Columns(ORDER1Clm.EquipName).AllowAutoSort = True            '機器名称
            .Columns(ORDER1Clm.PartsName).AllowAutoSort = True            '機器部品名称
            .Columns(ORDER1Clm.MfgCode).AllowAutoSort = True              'メーカーコード
            .Columns(ORDER1Clm.DWGNo).AllowAutoSort = True
            .Columns(ORDER1Clm.DWGNo + 1).AllowAutoSort = True
            .Columns(ORDER1Clm.ItemCode + 1).AllowAutoSort = True

        End With

        fpSheet.ResumeLayout(True)

        With fpSheet
            .Sheets(0).ActiveRowIndex = 0
            .Sheets(0).ActiveColumnIndex = 0
            .Sheets(0).AddSelection(0, 0, 1, 1)
            .SetViewportTopRow(0, 0)
            .Select()
        End With

        frmMain_HQS.Cursor = Cursors.Default

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Updates one ORDER_List column for p_OrderListID, and the column name decides how the value
    ''' is written. Requisition and order numbers, port and remarks are written as quoted strings
    ''' through DECODE_Str2. Delivery dates are converted with convStrDate2 and DECODE_Date. The ID,
    ''' urgent and dock-use values are written as they are. p_column must be one of the listed names
    ''' for the SET clause to get a value.
    ''' </summary>
    Sub updateORDERListInfo(ByVal p_OrderListID As Long, ByVal p_column As String, ByVal p_Value As Object)

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim Cn As Object = Nothing
        Dim Cmd As Object = Nothing
        Dim Sql As String = "UPDATE ORDER_List SET "

        Select Case p_column
            Case "Requisition_No", "ORDER_NO"
                Sql = Sql & p_column & "='" & DECODE_Str2(p_Value) & "' "
            Case "Port", "Remarks"
                Sql = Sql & p_column & "='" & DECODE_Str2(p_Value) & "' "
            Case "Delivered_Date_From", "Delivered_Date_To"
                Sql = Sql & p_column & "=" & DECODE_Date(convStrDate2(CType(p_Value, String)), 8) & " "
            Case "po_Master_ID"
                Sql = Sql & p_column & "=" & p_Value & " "
            Case "urgent", "dock_use"
                Sql = Sql & p_column & "=" & p_Value & " "
        End Select

        Sql = Sql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        Sql = Sql & "AND ORDER_List_ID=" & p_OrderListID & ";"
        If glbAppInfo.INIT_DEPT = 0 Then
            Sql = Replace(Sql, "='E'", "<>'E'")
        End If
        Cn = openDatabase(glbCNN_SHPDB)
        Call setCommandObj(Cmd, Cn, Sql)
        log.InfoFormat("[DB] SQL Write Command : {0}", Sql)
        Cmd.ExecuteNonQuery()
        Call closeDatabase(Cn)
        Call subDispose(Cmd)
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Returns the lists whose Status is true and whose ORDER_STATUS is order, assessment,
    ''' quotation or invoice, that were made at least aDays ago, and whose assessed quantities sum
    ''' to more than 0. For example, with aDays 7 a list made on day D qualifies from D + 7 onward.
    ''' </summary>
    Function getUnorders(ByVal aDays As Integer) As List(Of commonClassLibrary.HistoryObject)

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim objCommand As Object = Nothing
        Dim dataTable As Object = Nothing

        Dim cn As Object = openDatabase(glbCNN_SHPDB)

        Dim retVal As New List(Of commonClassLibrary.HistoryObject)

        Dim chkDate As DateTime = Now
        chkDate.AddDays(aDays)

        Dim strSQL As String = "SELECT Requisition_No, Made_On, ORDER_List_ID FROM ORDER_List "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' AND Status=True AND "
        strSQL = strSQL & "(ORDER_STATUS=" & OrderStatus.SpicsOrder & " OR "
        strSQL = strSQL & "ORDER_STATUS=" & OrderStatus.SpicsAsses & " OR "
        strSQL = strSQL & "ORDER_STATUS=" & OrderStatus.SpicsQotation & " OR "
        strSQL = strSQL & "ORDER_STATUS=" & OrderStatus.SpicsInvoice & "); "

        ' Unlike the rest of the module, department 0 here switches to DEPT_CODE='D' rather than
        ' <>'E'. The per-list sum below does the same.
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "='D'")
        End If
        Call setCommandObj(objCommand, cn, strSQL)
        objCommand.ExecuteNonQuery()
        Call setDataAdapter(objCommand, dataTable)

        If Not IsNothing(dataTable) Then

            For lngLoop As Integer = 0 To dataTable.Rows.Count - 1
                Dim madeOn As DateTime = DECODE_Date(dataTable.Rows(lngLoop).Item("Made_On"), 0)
                ' The age test is done here in code on each row's Made_On, not in the SQL.
                If madeOn.AddDays(aDays) <= Now Then
                    Dim listId As Object = NULLToZERO(dataTable.Rows(lngLoop).Item("ORDER_List_ID"))
                    Dim reqsNo As String = DECODE_Str(dataTable.Rows(lngLoop).Item("Requisition_No"))

                    Dim obj As Object = Nothing
                    ' A separate connection is opened for each qualifying list to sum its ASSES
                    ' values, and closed again right after.
                    Dim cns As Object = openDatabase(glbCNN_SHPDB)
                    Dim strSumSQL As String = "SELECT SUM(ASSES) FROM ORDER_History "
                    strSumSQL = strSumSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' AND ORDER_List_ID=" & listId & ";"
                    If glbAppInfo.INIT_DEPT = 0 Then
                        strSumSQL = Replace(strSumSQL, "='E'", "='D'")
                    End If
                    Call setCommandObj(obj, cns, strSumSQL)
                    If obj.ExecuteScalar > 0 Then retVal.Add(New commonClassLibrary.HistoryObject(reqsNo, madeOn, listId))
                    Call closeDatabase(cns)
                    Call subDispose(obj)
                End If
            Next

        End If

        Call closeDatabase(cn)
        Call subDispose(objCommand)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Return retVal
    End Function

End Module
