' Builds and fills the history tab on whichever main form SYSMODE selects. setHistoryTab sets the
' ship title, a default period and, for LANG 1, Japanese captions, then calls setHistoryList.
' setHistoryList runs one SQL query for the history kind chosen by the radio buttons (consumption,
' order or delivery) and writes each row into sheet 0 of the FpSpread. The enums give column
' indexes: 0–11 are shared, 12–21 change meaning per kind, and 22–31 hold extra values that are
' mostly hidden. setHistoryList parses its period from the label text, so those labels must hold
' dates before it runs. getSuppRate is a per-row lookup that setHistoryList uses to price order
' rows on the non-zero SYSMODE form.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports log4net

Module mdlHistoryTab
    ''' <summary>
    ''' Used only for BEGIN and END trace messages at debug level in each method.
    ''' </summary>
    Private ReadOnly log As ILog =
        LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

#Region "HISTORY 一覧Index名 enum定義"
    ''' <summary>
    ''' Columns 0 to 11 are written the same way for every history kind, except GenuineType, which
    ''' is left unwritten for consumption rows and hidden then.
    ''' </summary>
    Enum HIST1Clm As Integer
        EquipCode = 0               '機器コード
        PartsCode = 1              '部品コード
        EquipName = 2               '機器名
        PartsName = 3                '部品名称
        Category = 4              ''部品Category
        Mfg_Code = 5              ''メーカーコード
        FinishedPlan = 6            '完成図書
        DWGNo = 7              ''図面番号
        GenuineType = 8         '純正・汎用区分
        UNIT = 9              ''単位
        WORKING = 10             '稼動数
        STD = 11            '標準在庫数 (法定在庫数)
    End Enum

    ''' <summary>
    ''' Consumption layout of columns 12 to 21. The Empty members are columns that other kinds use;
    ''' for consumption rows they get 0 or an empty string and are hidden afterwards.
    ''' </summary>
    Enum HCSMDClm As Integer
        CSMDDate = 12                '消費日
        CSMD = 13                      '消費数
        Empty1 = 14                '発注数・消費数
        Empty2 = 15                '受領数
        '-------------------------保守情報----------------------
        MAINTENANCECODE = 16        '保守コード
        MaintenanceItem = 17        '保守作業
        '-------------------------保守情報----------------------
        Empty3 = 18                 '消費日・発注日・受領日
        Empty4 = 19                 '機器区分・仕入業者・受領港
        Empty5 = 20                  '業者コード・価格
        Empty6 = 21                 '単価・総額
    End Enum

    ''' <summary>
    ''' Order layout of the same columns 12 to 21. The numbers overlap HCSMDClm and HDELIVClm, so
    ''' column 14 is Empty1 for consumption, ORDR for orders and Empty2 for deliveries. Column 19 is
    ''' OrderSuppCode here and Port in HDELIVClm, so that one column is retitled and resized per
    ''' kind.
    ''' </summary>
    Enum HORDERClm As Integer
        MadeOn = 12                  '発注日
        Empty1 = 13                '消費日
        ORDR = 14              '発注数
        Empty2 = 15                '受領数
        '-------------------------保守情報----------------------
        Empty3 = 16        '保守コード
        Empty4 = 17        '保守作業
        RequisitionNo = 18      '要求番号
        OrderSuppCode = 19        '仕入業者
        '-------------------------価格情報----------------------
        UnitPrice = 20         '単価
        ASSESS = 21            '額
        '-------------------------価格情報----------------------
    End Enum

    ''' <summary>
    ''' Delivery layout. UnitPrice (20) and DELIVPrice (21) share their numbers with
    ''' HORDERClm.UnitPrice and ASSESS, so the currency format set through these names also applies
    ''' to order prices.
    ''' </summary>
    Enum HDELIVClm As Integer
        DelivDate = 12          '受領日
        Empty1 = 13         '消費日
        Empty2 = 14      '発注数
        DELIV = 15            '受領数
        '-------------------------保守情報----------------------
        Empty3 = 16        '保守コード
        Empty4 = 17        '保守作業
        RequisitionNo = 18      '要求番号
        Port = 19           '受領港
        '-------------------------価格情報----------------------
        UnitPrice = 20       '単価
        DELIVPrice = 21            '額
        '-------------------------価格情報----------------------
    End Enum
    ''' <summary>
    ''' Trailing columns 22 to 31, written for every kind. setHistoryList sets ColumnCount to
    ''' Parts_Master_ID + 1 = 32 and hides UnitPrice through Parts_Master_ID (24–31); it does not
    ''' hide ItemCode or BudgetCode.
    ''' </summary>
    Enum HIST2Clm As Integer
        ItemCode = 22          '機器品目
        BudgetCode = 23        '品名
        UnitPrice = 24
        StoresName = 25
        StoresCode = 26
        Remarks = 27
        DwgNo1 = 28
        DwgNo2 = 29
        MakerName = 30
        Parts_Master_ID = 31
    End Enum


#End Region

    ''' <summary>
    ''' Sets the tab's captions and default period, then reloads the list. Callers rely on it to
    ''' fill empty period labels, because setHistoryList converts those labels to dates.
    ''' </summary>
    Public Sub setHistoryTab()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim LabelTitle As Label = Nothing
        Dim LabelFrom As Label = Nothing
        Dim LabelTo As Label = Nothing
        Dim spr As FpSpread = Nothing
        ' SYSMODE 0 selects one main form and any other value selects the other. Only the other
        ' form has a grand-total label, captioned here with the currency code.
        If glbAppInfo.SYSMODE = 0 Then
            LabelTitle = frmMain_DALTETEC.lblHISTORYSHIP
            LabelFrom = frmMain_DALTETEC.lblHISTORYPeriodFrom
            LabelTo = frmMain_DALTETEC.lblHISTORYPeriodTo
            spr = frmMain_DALTETEC.sprHISTORY
        Else
            LabelTitle = frmMain_HQS.lblHISTORYSHIP
            LabelFrom = frmMain_HQS.lblHISTORYPeriodFrom
            LabelTo = frmMain_HQS.lblHISTORYPeriodTo
            spr = frmMain_HQS.sprHISTORY
            frmMain_HQS.lblHISTORYGTotal.Text = setIfLangText("Grand Total", "総計") + " (" + GetCurrencyCode() + ")"
        End If
        LabelTitle.Text = makeShipTitle(1)
        ' A default is applied only when either label is blank, so a period chosen earlier
        ' survives repeated calls.
        If LabelFrom.Text = "" Or LabelTo.Text = "" Then
            LabelTo.Text = mdlCommon.DECODE_Date(Now, 6)
            ' The default runs from one year before now up to now, both formatted with DECODE_Date
            ' mode 6.
            LabelFrom.Text = mdlCommon.DECODE_Date(DateAdd(DateInterval.Year, -1, Now), 6)
            ' Clamps the start so it is never earlier than getShipDelivery. For example, if that
            ' date is three months ago, From becomes that date instead of one year ago.
            If convStrDate(LabelFrom.Text) < getShipDelivery() Then
                LabelFrom.Text = DECODE_Date(getShipDelivery(), 6)
            End If
        End If
        ' The Category header cell must already have a ButtonCellType for this cast; its caption
        ' comes from CONTROL_VAL1.
        CType(spr.Sheets(0).ColumnHeader.Cells(0, HIST1Clm.Category).CellType, ButtonCellType).Text = getControlValue("CONTROL_VAL1")
        ' This must run before the LANG 1 block, which tests whether this text is "Rule" to pick
        ' its Japanese caption.
        spr.Sheets(0).ColumnHeader.Cells(0, HIST1Clm.STD).Text = getControlValue("CONTROL_VAL2")

        'Add Start 2013/04/22021 V1.3.0.3
        If getOptionValue("OPTION_FLAG19") = "1" Then
            ' When option flag 19 is "1", the two trailing headers get English product captions.
            ' In LANG 1 they are overwritten below by Japanese captions chosen by the same flag.
            With spr.Sheets(0).ColumnHeader
                .Cells(0, HIST2Clm.ItemCode).Text = "Product No."
                .Cells(0, HIST2Clm.BudgetCode).Text = "Product" + vbCrLf + "Cost"
            End With
        End If
        'Add End 2013/04/22021 V1.3.0.3

        If glbAppInfo.LANG = 1 Then
            If glbAppInfo.SYSMODE = 0 Then
                spr = frmMain_DALTETEC.sprHISTORY
            Else
                spr = frmMain_HQS.sprHISTORY
                spr = frmMain_HQS.sprHISTORY
                ' Only the non-zero SYSMODE form has the detail button, so only that branch
                ' captions it.
                setJText(frmMain_HQS.btnHistoryDetail, "部品詳細データ", True, 0.0F)
            End If
            '--- Label
            setJText(IIf(glbAppInfo.SYSMODE = 1, frmMain_HQS.lblHISTORYTitle, frmMain_DALTETEC.lblHISTORYTitle), "- 履歴 -", True, 0.0F)
            '--- Button
            setJText(IIf(glbAppInfo.SYSMODE = 1, frmMain_HQS.btnHISTORYFilter, frmMain_DALTETEC.btnHISTORYFilter), "フィルタ", True, 0.0F)
            ' IIf evaluates both form references whatever the mode, then passes the chosen control
            ' to setJText as Object.
            setJText(IIf(glbAppInfo.SYSMODE = 1, frmMain_HQS.btnHISTORYPrint, frmMain_DALTETEC.btnHISTORYPrint), "印刷", True, 0.0F)
            setJText(IIf(glbAppInfo.SYSMODE = 1, frmMain_HQS.btnHISTORYPreview, frmMain_DALTETEC.btnHISTORYPreview), "プレビュー", True, 0.0F)
            setJText(IIf(glbAppInfo.SYSMODE = 1, frmMain_HQS.btnHISTORYMenu, frmMain_DALTETEC.btnHISTORYMenu), "メニュー", True, 0.0F)
            setJText(IIf(glbAppInfo.SYSMODE = 1, frmMain_HQS.btnHISTORYSearch, frmMain_DALTETEC.btnHISTORYSearch), "コード検索", True, 0.0F)
            '--- ComboBox
            setJText(IIf(glbAppInfo.SYSMODE = 1, frmMain_HQS.glpHISTORYView, frmMain_DALTETEC.glpHISTORYView), "ビュー", True, 0.0F)
            '--- RadioButton
            setJText(IIf(glbAppInfo.SYSMODE = 1, frmMain_HQS.optHISTORYCsmd, frmMain_DALTETEC.optHISTORYCsmd), "消費履歴", True, 0.0F)
            setJText(IIf(glbAppInfo.SYSMODE = 1, frmMain_HQS.optHISTORYReqs, frmMain_DALTETEC.optHISTORYReqs), "要求履歴", True, 0.0F)
            setJText(IIf(glbAppInfo.SYSMODE = 1, frmMain_HQS.optHISTORYDeliv, frmMain_DALTETEC.optHISTORYDeliv), "受領履歴", True, 0.0F)
            setJText(IIf(glbAppInfo.SYSMODE = 1, frmMain_HQS.btnHISTORYPeriod, frmMain_DALTETEC.btnHISTORYPeriod), "期間", True, 0.0F)
            '--- C List
            With spr.Sheets(0).ColumnHeader
                .Cells(0, HIST1Clm.EquipCode).Text = "コード"
                .Cells(0, HIST1Clm.EquipName).Text = "機器名称"
                .Cells(0, HIST1Clm.PartsName).Text = "部品名称"
                .Cells(0, HIST1Clm.Mfg_Code).Text = "メーカーコード"
                .Cells(0, HIST1Clm.FinishedPlan).Text = "完成図書"
                .Cells(0, HIST1Clm.DWGNo).Text = "図面番号"
                ' The two marks match the values strGenuineType returns, which the genuine filter
                ' in setHistoryList compares against: ○ for genuine parts and ● for
                ' general-purpose parts.
                .Cells(0, HIST1Clm.GenuineType).Text = "○純正品" & vbCrLf & "●汎用品"
                .Cells(0, HIST1Clm.UNIT).Text = "単位"
                .Cells(0, HIST1Clm.WORKING).Text = "稼働数"
                'Stock Type
                If .Cells(0, HIST1Clm.STD).Text = "Rule" Then
                    ' "Rule" in the CONTROL_VAL2 caption selects the statutory stock caption; any
                    ' other text selects the standard stock caption.
                    .Cells(0, HIST1Clm.STD).Text = "法定" & vbCrLf & "在庫数"
                Else
                    .Cells(0, HIST1Clm.STD).Text = "標準" & vbCrLf & "在庫数"
                End If

                .Cells(0, HCSMDClm.CSMD).Text = "消耗" & vbCrLf & "部品数"

                '-------------------------保守情報----------------------
                .Cells(0, HCSMDClm.MAINTENANCECODE).Text = "保守情報"
                ' Header row 0 carries the group caption at column 16 and row 1 carries the
                ' per-column captions, so the column header needs at least two rows.
                .Cells(1, HCSMDClm.MAINTENANCECODE).Text = "保守コード"
                .Cells(1, HCSMDClm.MaintenanceItem).Text = "保守作業"
                '-------------------------保守情報----------------------

                .Cells(0, HORDERClm.ORDR).Text = "発注数"
                ' The same header cells are retitled later in setHistoryList per kind; column 19
                ' in particular gets the supplier or port caption there.
                .Cells(0, HORDERClm.RequisitionNo).Text = "要求番号"
                .Cells(0, HDELIVClm.DELIV).Text = "受領数"
                .Cells(0, HDELIVClm.Port).Text = "受領港"

                '-------------------------価格情報----------------------
                .Cells(0, HORDERClm.UnitPrice).Text = "価格情報"
                ' The price group uses the same two-row pattern over columns 20 and 21. HORDERClm
                ' and HDELIVClm names are mixed freely because their numbers are equal.
                .Cells(1, HORDERClm.UnitPrice).Text = "通貨単位"
                .Cells(1, HDELIVClm.DELIVPrice).Text = "価格"
                'Change Start 2013/04/22021 V1.3.0.3
                If getOptionValue("OPTION_FLAG19") = "0" Then
                    ' This tests for "0", while the English block above tests for "1". Any flag
                    ' value other than "0" therefore takes the second set of captions here.
                    .Cells(0, HIST2Clm.ItemCode).Text = "図面情報" + vbCrLf + "(頁、品名番号)"
                    .Cells(0, HIST2Clm.BudgetCode).Text = "予算" + vbCrLf + "区分"
                Else
                    .Cells(0, HIST2Clm.ItemCode).Text = "品名番号"
                    .Cells(0, HIST2Clm.BudgetCode).Text = "品名" + vbCrLf + "コード"
                End If
                'Change End 2013/04/22021 V1.3.0.3

            End With
        End If

        ' Called after all captions are set. setHistoryList retitles the date and supplier/port
        ' headers afterwards, so those captions end up set per kind there.
        setHistoryList()

        setColumnWidth(6, 1, False)


        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    '-----------------------------------------------------------------------------
    '   処 理 名:   履歴表示処理
    '   関 数 名:   setHistoryList
    '   機    能:   消費履歴、要求履歴および受領履歴の一覧表示を行う
    '
    '   引    数:   なし
    '   戻 り 値:   なし
    '
    '   補    足:   なし
    '-----------------------------------------------------------------------------
    Public Sub setHistoryList()
        ' Reads the mode, period and history kind from the current form, then runs one query and
        ' fills the sheet row by row, applying the genuine filter. Afterwards it formats and hides
        ' columns, updates the status text, buttons and grand total, and finally re-sorts the rows
        ' with SortObect.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnHist As Object = Nothing
        Dim cmHist As Object = Nothing
        Dim rdsHist As Object = Nothing
        Dim strSQL As String = ""
        Dim rowCnt As Integer
        Dim frmCrnt As Form = Nothing
        Dim sprCrnt As FpSpread = Nothing
        Dim SheetView As FarPoint.Win.Spread.SheetView = Nothing
        Dim DBPeriodFrom As Date
        Dim DBPeriodTo As Date
        Dim blCSMD As Boolean
        Dim blORDER As Boolean
        Dim blDELIV As Boolean
        ' Running sum of the price column. Only order rows on the non-zero SYSMODE form and
        ' delivery rows add to it, and only that form displays it.
        Dim TotalAsses As Double = 0

        ' Set per order row by getSuppRate: the supplier's rate, and through tmpSuppNo the slot
        ' number 1–10 (0 when none).
        Dim OdrSupRate As Double = 0
        Dim tmpSuppNo As Integer = 0
        ' Copied into HIST2Clm.UnitPrice for every row. For order rows on the SYSMODE 0 form
        ' nothing assigns it, so it keeps its last value, which is 0 in an order-only load.
        Dim UnitPrice As Double = 0

        'Consume List
        Dim strStoresName As String = ""
        Dim strStoresCode As String = ""
        Dim strRemarks As String = ""

        Dim strEquipCode As String = ""
        Dim strPartsCode As String = ""

        ' Six slots (0 to 5). Slots 0 and 1 hold the kind's date and secondary key, and slots 2 to
        ' 4 hold the sort-type keys, mirroring the SQL ORDER BY. Slot 5 is never filled, and slot
        ' 4 only when valSortType is not 0.
        Dim SortObect As SortInfo() = New SortInfo(5) {}
        Dim where_filter As String = ""

        ' All form-dependent state is captured here once, so the rest of the method works on
        ' locals, apart from a few form-specific controls near the end.
        If glbAppInfo.SYSMODE = 0 Then
            frmCrnt = frmMain_DALTETEC
            sprCrnt = frmMain_DALTETEC.sprHISTORY
            DBPeriodFrom = convStrDate(frmMain_DALTETEC.lblHISTORYPeriodFrom.Text)
            DBPeriodTo = convStrDate(frmMain_DALTETEC.lblHISTORYPeriodTo.Text)
            ' The If chain below tests these in this order, so only the first checked option takes
            ' effect.
            blCSMD = frmMain_DALTETEC.optHISTORYCsmd.Checked
            blORDER = frmMain_DALTETEC.optHISTORYReqs.Checked
            blDELIV = frmMain_DALTETEC.optHISTORYDeliv.Checked
        Else
            frmCrnt = frmMain_HQS
            sprCrnt = frmMain_HQS.sprHISTORY
            DBPeriodFrom = convStrDate(frmMain_HQS.lblHISTORYPeriodFrom.Text)
            DBPeriodTo = convStrDate(frmMain_HQS.lblHISTORYPeriodTo.Text)
            blCSMD = frmMain_HQS.optHISTORYCsmd.Checked
            blORDER = frmMain_HQS.optHISTORYReqs.Checked
            blDELIV = frmMain_HQS.optHISTORYDeliv.Checked
        End If

        ' Restored to Default at the end of the method.
        frmCrnt.Cursor = Cursors.WaitCursor

        SheetView = sprCrnt.Sheets(0)

        ' Stays open through the row loop, because getStoreItemFromPartsMaster reuses it for each
        ' row; it is closed after the reader.
        cnHist = openDatabase(glbCNN_SHPDB)

        If blCSMD = True Then
            ' The inner query left-joins CODE_CONV to add the CUSTOM_ column for the parts-code
            ' field. History rows with no CODE_CONV match are kept, with that column null. The
            ' outer query joins the list table on list ID, company, ship and department, and
            ' limits rows to the period by date.
            strSQL = "SELECT CSMD_History.*, CSMD_List.* FROM ( SELECT CSMD_History.*, CODE_CONV.CUSTOM_" & glbPartsCodeFieldName & " FROM CSMD_History "
            strSQL += "LEFT JOIN CODE_CONV ON ( CSMD_History.COMPANY_ID = CODE_CONV.COMPANY_ID) AND (CSMD_History.SHIP_ID = CODE_CONV.SHIP_ID) "
            strSQL += "AND (CSMD_History.DEPT_CODE = CODE_CONV.DEPT_CODE) AND (CSMD_History.Equip_Code = CODE_CONV.Equip_Code) "
            strSQL += "AND (CSMD_History." & glbPartsCodeFieldName & " = CODE_CONV." & glbPartsCodeFieldName & ") "
            ' The department literal ='E' appears in both the inner and the outer WHERE. The
            ' Replace after the sort block flips every occurrence when INIT_DEPT is 0.
            strSQL += "WHERE CSMD_History.COMPANY_ID=" & glbCompanyID & " AND CSMD_History.SHIP_ID=" & glbAppInfo.SHIP_ID & " AND CSMD_History.DEPT_CODE='E' "
            strSQL += ") AS CSMD_History"
            strSQL += ", CSMD_List "
            strSQL += "WHERE CSMD_History.COMPANY_ID=" & glbCompanyID & " AND CSMD_History.SHIP_ID=" & glbAppInfo.SHIP_ID & " AND CSMD_History.DEPT_CODE='E' "
            strSQL += "AND CSMD_History.CSMD_List_ID=CSMD_List.CSMD_List_ID "
            strSQL += "AND CSMD_History.COMPANY_ID=CSMD_List.COMPANY_ID "
            strSQL += "AND CSMD_History.SHIP_ID=CSMD_List.SHIP_ID "
            strSQL += "AND CSMD_History.DEPT_CODE=CSMD_List.DEPT_CODE "
            ' Both bounds are inserted as literals built by DECODE_Date from the label dates. The
            ' upper bound first goes through convDate mode 3, then format 10, while the lower
            ' bound uses format 8.
            strSQL &= "AND CSMD_List.Consumed_Date BETWEEN " & DECODE_Date(DBPeriodFrom, 8) & " AND " & DECODE_Date(convDate(DBPeriodTo, 3), 10) & " "

            If glbFilter.Enable = True Then
                ' The filter text uses "?." as a table placeholder, which is replaced by the
                ' subquery alias. For example, "?.Equip_Code = 'X'" becomes
                ' "CSMD_History.Equip_Code = 'X'". " CODE_CONV", with its leading space, is also
                ' redirected to the alias, which exposes the joined CUSTOM_ column.
                where_filter = Replace(glbFilter.StrWhere, "?.", "CSMD_History.")
                where_filter = Replace(where_filter, " CODE_CONV", "CSMD_History")
                strSQL += "AND " + where_filter + " "
            End If

            '1.2.0.2 Change Start
            strSQL += "ORDER BY CSMD_List.Consumed_Date DESC, CSMD_List.Maintenance_Code ASC"
            '1.2.0.2 Change End

            SortObect(0) = New SortInfo(HCSMDClm.CSMDDate, False)
            ' Slots 0 and 1 mirror the ORDER BY: date descending (False) and maintenance code
            ' ascending (True).
            SortObect(1) = New SortInfo(HCSMDClm.MAINTENANCECODE, True)

        ElseIf blORDER = True Then
            ' Same query shape as the consumption branch, over the order tables, filtered on
            ' Made_On.
            strSQL = "SELECT ORDER_History.*, ORDER_List.* FROM ( SELECT ORDER_History.*, CODE_CONV.CUSTOM_" & glbPartsCodeFieldName & " FROM ORDER_History "
            strSQL += "LEFT JOIN CODE_CONV ON ( ORDER_History.COMPANY_ID = CODE_CONV.COMPANY_ID) AND (ORDER_History.SHIP_ID = CODE_CONV.SHIP_ID) "
            strSQL += "AND (ORDER_History.DEPT_CODE = CODE_CONV.DEPT_CODE) AND (ORDER_History.Equip_Code = CODE_CONV.Equip_Code) "
            strSQL += "AND (ORDER_History." & glbPartsCodeFieldName & " = CODE_CONV." & glbPartsCodeFieldName & ")"
            strSQL += "WHERE ORDER_History.COMPANY_ID=" & glbCompanyID & " AND ORDER_History.SHIP_ID=" & glbAppInfo.SHIP_ID & " AND ORDER_History.DEPT_CODE='E' "
            strSQL += ") AS ORDER_History"
            strSQL += ", ORDER_List "
            strSQL += "WHERE ORDER_History.COMPANY_ID=" & glbCompanyID & " AND ORDER_History.SHIP_ID=" & glbAppInfo.SHIP_ID & " AND ORDER_History.DEPT_CODE='E' "
            strSQL += "AND ORDER_History.ORDER_List_ID=ORDER_List.ORDER_List_ID "
            strSQL += "AND ORDER_History.COMPANY_ID=ORDER_List.COMPANY_ID "
            strSQL += "AND ORDER_History.SHIP_ID=ORDER_List.SHIP_ID "
            strSQL += "AND ORDER_History.DEPT_CODE=ORDER_List.DEPT_CODE "
            strSQL &= "AND ORDER_List.Made_On BETWEEN " & DECODE_Date(DBPeriodFrom, 8) & " AND " & DECODE_Date(convDate(DBPeriodTo, 3), 10) & " "

            If glbFilter.Enable = True Then
                where_filter = Replace(glbFilter.StrWhere, "?.", "ORDER_History.")
                where_filter = Replace(where_filter, " CODE_CONV", "ORDER_History")
                strSQL += "AND " + where_filter + " "
            End If

            '1.2.0.2 Change Start
            strSQL += "ORDER BY ORDER_List.Made_On DESC, ORDER_List.Requisition_No ASC"
            '1.2.0.2 Change End

            SortObect(0) = New SortInfo(HORDERClm.MadeOn, False)
            ' Order rows are keyed by order date descending, then requisition number ascending.
            SortObect(1) = New SortInfo(HORDERClm.RequisitionNo, True)

        ElseIf blDELIV = True Then
            strSQL = "SELECT DELIV_History.*, DELIV_List.* FROM ( SELECT DELIV_History.*, CODE_CONV.CUSTOM_" & glbPartsCodeFieldName & " FROM DELIV_History "
            strSQL += "LEFT JOIN CODE_CONV ON ( DELIV_History.COMPANY_ID = CODE_CONV.COMPANY_ID) AND (DELIV_History.SHIP_ID = CODE_CONV.SHIP_ID) "
            strSQL += "AND (DELIV_History.DEPT_CODE = CODE_CONV.DEPT_CODE) AND (DELIV_History.Equip_Code = CODE_CONV.Equip_Code) "
            strSQL += "AND (DELIV_History." & glbPartsCodeFieldName & " = CODE_CONV." & glbPartsCodeFieldName & ")"
            strSQL += "WHERE DELIV_History.COMPANY_ID=" & glbCompanyID & " AND DELIV_History.SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DELIV_History.DEPT_CODE='E' "
            strSQL += ") AS DELIV_History"
            strSQL += ", DELIV_List "
            strSQL += "WHERE DELIV_History.COMPANY_ID=" & glbCompanyID & " AND DELIV_History.SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DELIV_History.DEPT_CODE='E' "
            strSQL += "AND DELIV_History.DELIV_List_ID=DELIV_List.DELIV_List_ID "
            strSQL += "AND DELIV_History.COMPANY_ID=DELIV_List.COMPANY_ID "
            strSQL += "AND DELIV_History.SHIP_ID=DELIV_List.SHIP_ID "
            strSQL += "AND DELIV_History.DEPT_CODE=DELIV_List.DEPT_CODE "
            ' Delivery rows are kept only when the delivered quantity is non-zero and cbox is
            ' TRUE.
            strSQL += "AND DELIV_History.DELIV <> 0 "           '3.8.0 Add
            strSQL += "AND DELIV_History.cbox = TRUE "          '3.4.0 Add
            strSQL &= "AND DELIV_List.Delivered_Date BETWEEN " & DECODE_Date(DBPeriodFrom, 8) & " AND " & DECODE_Date(convDate(DBPeriodTo, 3), 10) & " "

            If glbFilter.Enable = True Then
                where_filter = Replace(glbFilter.StrWhere, "?.", "DELIV_History.")
                where_filter = Replace(where_filter, " CODE_CONV", "DELIV_History")
                strSQL += "AND " + where_filter + " "
            End If

            '1.2.0.2 Change Start
            strSQL += "ORDER BY DELIV_List.Delivered_Date DESC, DELIV_List.Port ASC"
            '1.2.0.2 Change End

            SortObect(0) = New SortInfo(HDELIVClm.DelivDate, False)
            ' Delivery rows are keyed by delivered date descending, then port ascending.
            SortObect(1) = New SortInfo(HDELIVClm.Port, True)
        End If

        '1.2.1.3 Chnege Start
        If glbAppOpt.valSortType = 0 Then
            ' The kind's ORDER BY already ends with its secondary key, so these keys are appended
            ' after a comma, and the ";" completes the statement. With valSortType 0 the
            ' consumption query ends "... Maintenance_Code ASC, Equip_Code ASC, <parts field>
            ' ASC;".
            strSQL += ", Equip_Code ASC, " & glbPartsCodeFieldName & " ASC;"
            SortObect(2) = New SortInfo(HIST1Clm.EquipCode, True)
            SortObect(3) = New SortInfo(HIST1Clm.PartsCode, True)
        Else
            strSQL += ", Item_Code ASC, Equip_Code ASC, " & glbPartsCodeFieldName & " ASC;"
            ' Any other sort type puts Item_Code ahead of equipment and parts code, in both the
            ' SQL and slots 2 to 4.
            SortObect(2) = New SortInfo(HIST2Clm.ItemCode, True)
            SortObect(3) = New SortInfo(HIST1Clm.EquipCode, True)
            SortObect(4) = New SortInfo(HIST1Clm.PartsCode, True)
        End If
        '1.2.1.3 Chnege End

        If glbAppInfo.INIT_DEPT = 0 Then                    '2015/03/19 履歴は全ての部室を表示する為有効
            ' This runs after the filter text has been appended, so any ='E' inside the filter is
            ' flipped as well.
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If


        '発注/消費/受領データの取得
        setCommandObj(cmHist, cnHist, strSQL)
        rdsHist = setDataReader(cmHist)

        'DataCombo設定ように読み込み
        getEquipNeme("OPEN", "", Nothing)
        ' makeCategoryCode is called with OPEN here, with GET for each row and with CLOSE after
        ' the loop, in that order.
        makeCategoryCode("OPEN", Nothing) '複数選択形式-------------

        ' Equipment code of the previous written row, used to gray repeated codes.
        Dim PreEquip As String = ""
        Dim strGenType As String
        '
        sprCrnt.SuspendLayout()

        '----------------------------+
        ' 一覧の列数、行数の初期化
        '----------------------------+
        SheetView.ColumnCount = HIST2Clm.Parts_Master_ID + 1
        ' Clears earlier rows; the sheet then grows by exactly one row for each record that passes
        ' the filter.
        SheetView.RowCount = 0

        rowCnt = 0

        '------------------------------+
        '表示データ設定
        '------------------------------+
        Do While rdsHist.Read()

            ' The genuine filter applies to order and delivery rows only. GenuineType 1 keeps "○"
            ' rows, 2 keeps "●" rows, and any other value keeps all rows. Continue Do runs before
            ' RowCount grows, so skipped records leave no blank rows.
            If blCSMD = False Then '消費履歴以外の時のGenuine Filter
                strGenType = strGenuineType(rdsHist)                '純正・汎用区分設定

                Select Case glbFilter.GenuineType
                    Case 1
                        If strGenType <> "○" Then Continue Do
                    Case 2
                        If strGenType <> "●" Then Continue Do
                End Select
            End If

            ' The row must exist before any of the cell writes at rowCnt below.
            SheetView.RowCount = rowCnt + 1

            ' Repeated equipment codes are grayed. For example, codes A, A, B give black, gray,
            ' black. This relies on the query returning rows grouped by code.
            If PreEquip = rdsHist.Item("Equip_Code") Then
                SheetView.Cells(rowCnt, HIST1Clm.EquipCode).ForeColor = Color.Gray
                SheetView.Cells(rowCnt, HIST1Clm.EquipName).ForeColor = Color.Gray
            Else
                PreEquip = rdsHist.Item("Equip_Code")
                SheetView.Cells(rowCnt, HIST1Clm.EquipCode).ForeColor = Color.Black
                SheetView.Cells(rowCnt, HIST1Clm.EquipName).ForeColor = Color.Black
            End If

            ' Converts the raw equipment code and the formatted parts code into the displayed
            ' codes through the two ByRef strings.
            GetCustomCode(rdsHist.Item("Equip_Code"), getFormatPartsCode(rdsHist.Item(glbPartsCodeFieldName)), strEquipCode, strPartsCode)
            SheetView.SetValue(rowCnt, HIST1Clm.EquipCode, strEquipCode)           '機器コード
            SheetView.SetValue(rowCnt, HIST1Clm.PartsCode, strPartsCode)           '部品コード

            SheetView.SetValue(rowCnt, HIST1Clm.EquipName, DECODE_Str(rdsHist.Item("Equip_Name")))      '機器名称
            SheetView.SetValue(rowCnt, HIST1Clm.PartsName, DECODE_Str(rdsHist.Item("Parts_Name")))      '部品名称
            SheetView.SetValue(rowCnt, HIST1Clm.Category, makeCategoryCode("GET", rdsHist))         '部品Category
            SheetView.SetValue(rowCnt, HIST1Clm.Mfg_Code, DECODE_Str(rdsHist.Item("Mfg_Code")))     ''メーカーコード
            SheetView.SetValue(rowCnt, HIST1Clm.FinishedPlan, DECODE_Str(rdsHist.Item("FinishedPlan")))          '完成図書
            SheetView.SetValue(rowCnt, HIST1Clm.DWGNo, strCatDWGNo(rdsHist))          '図面番号

            ' Consumption rows leave this cell unwritten, and the column is hidden for them below.
            If blCSMD = False Then '消費履歴以外 GenuineTypeの表示
                SheetView.SetValue(rowCnt, HIST1Clm.GenuineType, strGenuineType(rdsHist))              '純正・汎用区分
            End If
            SheetView.SetValue(rowCnt, HIST1Clm.UNIT, DECODE_Str(rdsHist.Item("Unit")))            ''単位
            ' NULLToZERO makes null quantities show as 0 rather than blank.
            SheetView.SetValue(rowCnt, HIST1Clm.WORKING, NULLToZERO(rdsHist.Item("Working")))         '稼動数
            SheetView.SetValue(rowCnt, HIST1Clm.STD, NULLToZERO(rdsHist.Item("STD")))               '標準在庫数 (法定在庫数)

            ' Each branch writes columns 12 to 21 under its own enum and sets strRemarks, which is
            ' written to the shared Remarks column after the branch.
            If blCSMD = True Then '消費履歴が選択されていた場合
                '項目開始位置のずれ分は全てのセルを1つずらす(EquNameの次行はCSMD)
                SheetView.SetValue(rowCnt, HCSMDClm.CSMDDate, DECODE_Date(rdsHist.Item("Consumed_Date"), 1))           '消費日
                SheetView.SetValue(rowCnt, HCSMDClm.CSMD, NULLToZERO(rdsHist.Item("CSMD")))   '消費数(消耗部品数)

                SheetView.SetValue(rowCnt, HCSMDClm.Empty1, 0)     '発注数
                SheetView.SetValue(rowCnt, HCSMDClm.Empty2, 0)           '受領数

                'Add Start 2012/11/28 V1.1.0.8
                SheetView.SetValue(rowCnt, HCSMDClm.MAINTENANCECODE, DECODE_Str(rdsHist.Item("MAINTENANCE_CODE")))     '保守コード
                SheetView.SetValue(rowCnt, HCSMDClm.MaintenanceItem, DECODE_Str(rdsHist.Item("Maintenance_Item")))     '保守作業内容
                'Add End 2012/11/28 V1.1.0.8

                SheetView.SetValue(rowCnt, HCSMDClm.Empty3, "")        '要求番号
                SheetView.SetValue(rowCnt, HCSMDClm.Empty4, "")      '仕入業者/受領港
                SheetView.SetValue(rowCnt, HCSMDClm.Empty5, 0)           '単位
                SheetView.SetValue(rowCnt, HCSMDClm.Empty6, 0)       '額

                ' Reset so the shared UnitPrice column gets 0 for consumption rows.
                UnitPrice = 0

                '--------------------------------------------+
                ' 消費履歴のとき備考を表示
                strRemarks = DECODE_Str(rdsHist.Item("Remarks"))


            ElseIf blORDER = True Then                          '発注履歴選択時
                '項目開始位置のずれ分は全てのセルを1つずらす(EquNameの次行はCSMD)
                SheetView.SetValue(rowCnt, HORDERClm.MadeOn, DECODE_Date(rdsHist.Item("Made_On"), 1))         '発注日

                'Cahnge Start 2012/08/30 1.2.0.0
                SheetView.SetValue(rowCnt, HORDERClm.Empty1, 0)  'consumeは必要なし
                'Change End


                SheetView.SetValue(rowCnt, HORDERClm.ORDR, NULLToZERO(rdsHist.Item("ordr")))      '発注数
                SheetView.SetValue(rowCnt, HORDERClm.Empty2, 0)                             '受領数
                SheetView.SetValue(rowCnt, HORDERClm.Empty3, "")        '保守コード
                SheetView.SetValue(rowCnt, HORDERClm.Empty4, "")      '保守作業

                SheetView.SetValue(rowCnt, HORDERClm.RequisitionNo, DECODE_Str(rdsHist.Item("Requisition_No")))        '要求番号

                ' On the SYSMODE 0 form, supplier and price cells are blanked, getSuppRate is not
                ' called and nothing is added to TotalAsses. These columns are hidden for that
                ' mode below.
                If glbAppInfo.SYSMODE = 0 Then
                    'Cahnge Start 2012/08/30 1.2.0.0
                    SheetView.SetValue(rowCnt, HORDERClm.OrderSuppCode, "")           '仕入業者
                    SheetView.SetValue(rowCnt, HORDERClm.UnitPrice, 0)             '単位
                    SheetView.SetValue(rowCnt, HORDERClm.ASSESS, 0)                 '額
                    'Change End 2012/08/30 1.2.0.0
                Else
                    ' DB_TYPE 0 reads table-qualified field names from the reader and other values
                    ' read plain names; the same split recurs for Asses and Remarks.
                    If glbAppInfo.DB_TYPE = 0 Then
                        OdrSupRate = getSuppRate(rdsHist.Item("ORDER_List.ORDER_List_ID"), rdsHist.Item("Order_Supplier_No"), tmpSuppNo)
                    Else
                        OdrSupRate = getSuppRate(rdsHist.Item("ORDER_List_ID"), rdsHist.Item("Order_Supplier_No"), tmpSuppNo)
                    End If
                    ' tmpSuppNo is 0 when the supplier number is not positive, the order row is
                    ' not found or no supplier slot matches; the price is then 0.
                    If tmpSuppNo = 0 Then
                        UnitPrice = 0
                    Else
                        ' Price = slot unit price × (100 − discount) / 100 × rate. ToString("00")
                        ' builds the two-digit suffix, so slot 3 reads Unit_Price_03. For example,
                        ' 200 with a 10% discount and rate 1.5 gives 200 × 90 / 100 × 1.5 = 270.
                        UnitPrice = ((rdsHist.Item("Unit_Price_" & tmpSuppNo.ToString("00")) * (100.0 - rdsHist.Item("Discount_Rate_" & tmpSuppNo.ToString("00")))) / 100.0) * OdrSupRate
                    End If
                    SheetView.SetValue(rowCnt, HORDERClm.OrderSuppCode, DECODE_Str(rdsHist.Item("Order_Supplier_Code")))              '仕入業者
                    SheetView.SetValue(rowCnt, HORDERClm.UnitPrice, UnitPrice) '単位
                    If glbAppInfo.DB_TYPE = 0 Then
                        ' Amount = quantity × unit price. For example, Asses 4 at a price of 270
                        ' gives 1080.
                        SheetView.SetValue(rowCnt, HORDERClm.ASSESS, NULLToZERO(rdsHist.Item("Order_History.Asses")) * UnitPrice)                            '額
                    Else
                        SheetView.SetValue(rowCnt, HORDERClm.ASSESS, NULLToZERO(rdsHist.Item("Asses")) * UnitPrice)                            '額
                    End If
                    ' The cell's Text is converted to Double implicitly under Option Strict Off
                    ' and added to the running total.
                    TotalAsses += SheetView.Cells(rowCnt, HORDERClm.ASSESS).Text
                End If
                '--------------------------------------------+
                ' 発注履歴のとき備考を表示
                If glbAppInfo.DB_TYPE = 0 Then
                    strRemarks = DECODE_Str(rdsHist.Item("Order_History.Remarks"))
                Else
                    strRemarks = DECODE_Str(rdsHist.Item("Remarks"))
                End If


            ElseIf blDELIV = True Then                          '受領履歴選択時

                ' Delivery rows blank the consumption and order quantity columns, then fill
                ' quantity, requisition number, port and price.
                SheetView.SetValue(rowCnt, HDELIVClm.DelivDate, DECODE_Date(rdsHist.Item("Delivered_Date"), 1))         '受領日
                SheetView.SetValue(rowCnt, HDELIVClm.Empty1, 0)       '消費数
                SheetView.SetValue(rowCnt, HDELIVClm.Empty2, 0)             '発注数
                SheetView.SetValue(rowCnt, HDELIVClm.DELIV, NULLToZERO(rdsHist.Item("deliv")))           '受領数

                '--------------------------------------------+

                SheetView.SetValue(rowCnt, HDELIVClm.Empty3, "")        '保守コード
                SheetView.SetValue(rowCnt, HDELIVClm.Empty4, "")        '保守作業内容

                SheetView.SetValue(rowCnt, HDELIVClm.RequisitionNo, DECODE_Str(rdsHist.Item("Requisition_No")))        '要求番号

                '--------------------------------------------+

                SheetView.SetValue(rowCnt, HDELIVClm.Port, DECODE_Str(rdsHist.Item("Port")))       '受領港
                ' Delivery prices come straight from Unit_Price, with no supplier rate or
                ' discount. For example, 5 received at 12.5 gives 62.5.
                UnitPrice = NULLToZERO(rdsHist.Item("Unit_Price"))
                SheetView.SetValue(rowCnt, HDELIVClm.UnitPrice, UnitPrice)     '単位
                SheetView.SetValue(rowCnt, HDELIVClm.DELIVPrice, NULLToZERO(rdsHist.Item("deliv")) * UnitPrice)           '額

                ' Same implicit text-to-number addition as for order amounts.
                TotalAsses += SheetView.Cells(rowCnt, HDELIVClm.DELIVPrice).Text

                strRemarks = DECODE_Str(rdsHist.Item("Remarks"))

            End If

            ' The trailing columns are written for every kind, whatever branch ran above.
            SheetView.SetValue(rowCnt, HIST2Clm.ItemCode, DECODE_Str(rdsHist.Item("Item_Code")))         '機器品目

            'Add Start 2013/04/22 V1.3.0.3
            SheetView.SetValue(rowCnt, HIST2Clm.BudgetCode, DECODE_Str(rdsHist.Item("Budget_Code")))    '予算区分
            ' Receives the UnitPrice set in the branch above: 0 for consumption, the computed
            ' price for orders and the list price for deliveries.
            SheetView.SetValue(rowCnt, HIST2Clm.UnitPrice, UnitPrice)    '単価

            'Add End 2013/04/22 V1.3.0.3

            'Add Start 4.0.0.5 
            getStoreItemFromPartsMaster(cnHist, rdsHist.Item("PARTS_Master_ID"), strStoresName, strStoresCode)
            ' One parts-master lookup per row on the still-open connection, returning the stores
            ' name and code through the ByRef strings.
            SheetView.SetValue(rowCnt, HIST2Clm.StoresCode, strStoresCode)
            SheetView.SetValue(rowCnt, HIST2Clm.StoresName, strStoresName)
            'Add End 4.0.0.5 

            SheetView.SetValue(rowCnt, HIST2Clm.Remarks, strRemarks)
            SheetView.SetValue(rowCnt, HIST2Clm.DwgNo1, DECODE_Str(rdsHist.Item("Dwg_No1")))         ''図面番号1
            SheetView.SetValue(rowCnt, HIST2Clm.DwgNo2, DECODE_Str(rdsHist.Item("Dwg_No2")))         ''図面番号2
            SheetView.SetValue(rowCnt, HIST2Clm.MakerName, DECODE_Str(rdsHist.Item("Maker_Name")))         ''メーカー名
            SheetView.SetValue(rowCnt, HIST2Clm.Parts_Master_ID, DECODE_Str(rdsHist.Item("Parts_Master_ID")))         ''部品マスタID
            ' Advanced only after a row is fully written, so it always equals RowCount at the top
            ' of the loop.
            rowCnt += 1
        Loop

        '-------------------------------------------------+
        ' 一覧クローズ
        '-------------------------------------------------+
        closeDataReader(rdsHist)
        ' Pairs with the OPEN call made before the loop.
        makeCategoryCode("CLOSE", Nothing) '複数選択形式-------------

        ' The reader is closed first, then the connection opened at the start of the method.
        closeDatabase(cnHist)           '2015/03/19 DatabaseOpen後に閉じる処理追加漏れのため追加


        Call subDispose(rdsHist)
        Call subDispose(cmHist)


        With sprCrnt
            ' Formats are set after filling. Columns 20 and 21 are shared by number, so the
            ' currency format also covers the order price and amount columns.
            CType(SheetView.Columns(HCSMDClm.CSMDDate).CellType, GeneralCellType).FormatString = glbAppOpt.strDATE_FMT
            CType(SheetView.Columns(HDELIVClm.UnitPrice).CellType, GeneralCellType).FormatString = chgCurrencyFmtStr(GetCurrencyFmt())
            CType(SheetView.Columns(HDELIVClm.DELIVPrice).CellType, GeneralCellType).FormatString = chgCurrencyFmtStr(GetCurrencyFmt())
        End With

        ' Column visibility is set per kind, hiding the placeholder columns that the branch above
        ' filled with 0 or blanks.
        If blCSMD = True Then
            '--- 消費データの場合
            sprCrnt.Sheets(0).ColumnHeader.Cells(0, HCSMDClm.CSMDDate).Text = IIf(glbAppInfo.LANG = 1, "消費日", "Date")

            sprCrnt.Sheets(0).Columns(HCSMDClm.CSMDDate).Visible = True
            sprCrnt.Sheets(0).Columns(HCSMDClm.CSMD).Visible = True
            sprCrnt.Sheets(0).Columns(HCSMDClm.Empty1).Visible = False
            sprCrnt.Sheets(0).Columns(HCSMDClm.Empty2).Visible = False

            sprCrnt.Sheets(0).Columns(HCSMDClm.MAINTENANCECODE).Visible = True
            sprCrnt.Sheets(0).Columns(HCSMDClm.MaintenanceItem).Visible = True

            sprCrnt.Sheets(0).Columns(HCSMDClm.Empty3).Visible = False
            sprCrnt.Sheets(0).Columns(HCSMDClm.Empty4).Visible = False
            sprCrnt.Sheets(0).Columns(HCSMDClm.Empty5).Visible = False
            sprCrnt.Sheets(0).Columns(HCSMDClm.Empty6).Visible = False

            ' Hidden for consumption because those rows leave GenuineType unwritten.
            sprCrnt.Sheets(0).Columns(HIST1Clm.GenuineType).Visible = False

        ElseIf blORDER = True Then

            '--- 発注データの場合
            sprCrnt.Sheets(0).ColumnHeader.Cells(0, HORDERClm.MadeOn).Text = IIf(glbAppInfo.LANG = 1, "発注日", "Date")
            ' Column 19 is shared: it is titled supplier, 120 wide and fixed for orders, and port,
            ' 150 wide and resizable for deliveries.
            sprCrnt.Sheets(0).ColumnHeader.Cells(0, HDELIVClm.Port).Text = IIf(glbAppInfo.LANG = 1, "仕入業者", "Supp.")

            'HISTORYタブには、Supplier No.（仕入業者）欄が表示されていないので追加していただけないでしょうか。（特定メーカー様のみ）
            sprCrnt.Sheets(0).Columns(HDELIVClm.Port).Width = 120   'Add
            sprCrnt.Sheets(0).Columns(HDELIVClm.Port).Resizable = False '2014/03/11

            sprCrnt.Sheets(0).Columns(HORDERClm.MadeOn).Visible = True
            sprCrnt.Sheets(0).Columns(HORDERClm.Empty1).Visible = False
            sprCrnt.Sheets(0).Columns(HORDERClm.ORDR).Visible = True
            sprCrnt.Sheets(0).Columns(HORDERClm.Empty2).Visible = False
            sprCrnt.Sheets(0).Columns(HORDERClm.Empty3).Visible = False
            sprCrnt.Sheets(0).Columns(HORDERClm.Empty4).Visible = False
            sprCrnt.Sheets(0).Columns(HORDERClm.RequisitionNo).Visible = True
            ' On the SYSMODE 0 form the supplier, price and amount cells were filled blank or 0,
            ' so these columns are hidden there.
            If glbAppInfo.SYSMODE = 0 Then
                'Debug Start 2012/08/30 1.2.0.0
                sprCrnt.Sheets(0).Columns(HORDERClm.OrderSuppCode).Visible = False       '20130801
                sprCrnt.Sheets(0).Columns(HORDERClm.UnitPrice).Visible = False         '20130801
                sprCrnt.Sheets(0).Columns(HORDERClm.ASSESS).Visible = False     '20130801
                'Debug End 2012/08/30 1.2.0.0
            Else
                'Debug Start 2012/08/30 1.2.0.0
                sprCrnt.Sheets(0).Columns(HORDERClm.OrderSuppCode).Visible = True       '20130801
                sprCrnt.Sheets(0).Columns(HORDERClm.UnitPrice).Visible = True         '20130801
                sprCrnt.Sheets(0).Columns(HORDERClm.ASSESS).Visible = True     '20130801
                'Debug End 2012/08/30 1.2.0.0
            End If

            sprCrnt.Sheets(0).Columns(HIST1Clm.GenuineType).Visible = True

        ElseIf blDELIV = True Then

            '--- 受領データの場合
            sprCrnt.Sheets(0).ColumnHeader.Cells(0, HDELIVClm.DelivDate).Text = IIf(glbAppInfo.LANG = 1, "受領日", "Date")
            sprCrnt.Sheets(0).ColumnHeader.Cells(0, HDELIVClm.Port).Text = IIf(glbAppInfo.LANG = 1, "受領港", "Port")
            sprCrnt.Sheets(0).Columns(HDELIVClm.Port).Width = 150   '2013/08/30 Change Start
            sprCrnt.Sheets(0).Columns(HDELIVClm.Port).Resizable = True '2014/03/11
            ' These use HORDERClm names, but by number they are the delivery columns: 12 (date)
            ' shown, 13 and 14 hidden, 15 (DELIV) shown, 16 to 18 hidden, including the
            ' requisition number.
            sprCrnt.Sheets(0).Columns(HORDERClm.MadeOn).Visible = True
            sprCrnt.Sheets(0).Columns(HORDERClm.Empty1).Visible = False
            sprCrnt.Sheets(0).Columns(HORDERClm.ORDR).Visible = False
            sprCrnt.Sheets(0).Columns(HORDERClm.Empty2).Visible = True
            sprCrnt.Sheets(0).Columns(HORDERClm.Empty3).Visible = False
            sprCrnt.Sheets(0).Columns(HORDERClm.Empty4).Visible = False
            sprCrnt.Sheets(0).Columns(HDELIVClm.RequisitionNo).Visible = False

            sprCrnt.Sheets(0).Columns(HDELIVClm.Port).Visible = True
            sprCrnt.Sheets(0).Columns(HDELIVClm.UnitPrice).Visible = True
            sprCrnt.Sheets(0).Columns(HDELIVClm.DELIVPrice).Visible = True

            sprCrnt.Sheets(0).Columns(HIST1Clm.GenuineType).Visible = True

        End If

        ' Hides columns 24 to 31 for every kind; their values stay in the sheet for other code to
        ' read.
        For ii = HIST2Clm.UnitPrice To HIST2Clm.Parts_Master_ID
            sprCrnt.Sheets(0).Columns(ii).Visible = False
        Next

        ' Clears sort arrows left by any earlier header sort, since the rows were just reloaded.
        Dim lngColmCnt As Integer = sprCrnt.Sheets(0).ColumnCount - 1
        For ii = 0 To lngColmCnt
            With sprCrnt.Sheets(0).ColumnHeader.Columns(ii)
                If .ShowSortIndicator = True Then .SortIndicator = SortIndicator.None
            End With
        Next

        With sprCrnt.Sheets(0)
            ' Only these six columns allow sorting from the header.
            .Columns(HIST1Clm.EquipCode).AllowAutoSort = True
            .Columns(HIST1Clm.EquipName).AllowAutoSort = True
            .Columns(HIST1Clm.PartsName).AllowAutoSort = True
            .Columns(HIST1Clm.Mfg_Code).AllowAutoSort = True
            .Columns(HIST1Clm.DWGNo).AllowAutoSort = True
            .Columns(HIST2Clm.ItemCode).AllowAutoSort = True
        End With

        ' Ends the SuspendLayout started before the loop.
        sprCrnt.ResumeLayout(True)

        Dim tsResult As ToolStripStatusLabel = Nothing

        If glbAppInfo.SYSMODE = 0 Then
            tsResult = frmMain_DALTETEC.stsDBSIZE
        Else
            tsResult = frmMain_HQS.stsDBSIZE
        End If

        ' Shows the current row against the total, for example "1 / 25"; an empty list shows "0 /
        ' 0".
        If SheetView.RowCount = 0 Then
            tsResult.Text = "0 / 0"
        Else
            tsResult.Text = "1 / " + SheetView.RowCount.ToString
        End If

        '---------------------------------------------------+ 
        ' データが０件の時はメニューのボタンを使用不可にする 
        '---------------------------------------------------+ 
        If glbAppInfo.SYSMODE = 0 Then
            ' Search, print and preview are disabled when the list is empty and re-enabled
            ' otherwise.
            If SheetView.RowCount = 0 Then
                frmMain_DALTETEC.btnHISTORYSearch.Enabled = False
                frmMain_DALTETEC.btnHISTORYPrint.Enabled = False
                frmMain_DALTETEC.btnHISTORYPreview.Enabled = False
            Else
                frmMain_DALTETEC.btnHISTORYSearch.Enabled = True
                frmMain_DALTETEC.btnHISTORYPrint.Enabled = True
                frmMain_DALTETEC.btnHISTORYPreview.Enabled = True
            End If
        Else
            If SheetView.RowCount = 0 Then
                frmMain_HQS.btnHistoryDetail.Enabled = False
                frmMain_HQS.btnHISTORYSearch.Enabled = False
                frmMain_HQS.btnHISTORYPrint.Enabled = False
                frmMain_HQS.btnHISTORYPreview.Enabled = False
            Else
                frmMain_HQS.btnHistoryDetail.Enabled = True
                frmMain_HQS.btnHISTORYSearch.Enabled = True
                frmMain_HQS.btnHISTORYPrint.Enabled = True
                frmMain_HQS.btnHISTORYPreview.Enabled = True
            End If

            ' Row mode is set only on the non-zero SYSMODE form.
            Call setOperationMode(SheetView, OperationMode.RowMode)

            ' The grand total is hidden for consumption and shown for orders and deliveries, both
            ' formatted with the currency format.
            If blCSMD = True Then
                frmMain_HQS.lblHISTORYGTotal.Visible = False
                frmMain_HQS.lbltHISTORYGTotal.Visible = False
            Else
                If blORDER = True Then
                    frmMain_HQS.lblHISTORYGTotal.Visible = True
                    frmMain_HQS.lbltHISTORYGTotal.Visible = True
                    frmMain_HQS.lbltHISTORYGTotal.Text = Format(TotalAsses, chgCurrencyFmtStr(GetCurrencyFmt()))
                Else
                    frmMain_HQS.lblHISTORYGTotal.Visible = True
                    frmMain_HQS.lbltHISTORYGTotal.Visible = True
                    frmMain_HQS.lbltHISTORYGTotal.Text = Format(TotalAsses, chgCurrencyFmtStr(GetCurrencyFmt()))
                End If
            End If
            ' ShowActiveCell scrolls to row 0 with the date column at the left edge, then the
            ' active cell moves back to column 0.
            SheetView.SetActiveCell(0, HCSMDClm.CSMDDate)
            sprCrnt.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            SheetView.SetActiveCell(0, HIST1Clm.EquipCode)
        End If

        ' Sorts every row with the keys in SortObect, which mirror the query's ORDER BY.
        sprCrnt.ActiveSheet.SortRows(
                             startRow:=0,
                             numRows:=sprCrnt.ActiveSheet.RowCount,
                             sortInfos:=SortObect)

        'タブ切り替えの際にFocusがページジャンプの右矢印ボタンのままだったので、Activeカラムを 1, 0 から 0, 0 へ変更
        sprCrnt.Sheets(0).ActiveRowIndex = 0
        ' The active cell is set to 0,0 and a single-cell selection is added there.
        sprCrnt.Sheets(0).ActiveColumnIndex = 0
        sprCrnt.Sheets(0).AddSelection(0, 0, 1, 1)

        ' Scrolls the first viewport back to row 0 before focus moves to the spread.
        sprCrnt.SetViewportTopRow(0, 0)
        sprCrnt.Select()

        frmCrnt.Cursor = Cursors.Default

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

    ''' <summary>
    ''' Reads order row p_ID from ORDER_list and scans Supplier_01_id through Supplier_10_id for
    ''' p_SupN. On a match it returns that slot's rate and sets p_Idx to the slot number. For
    ''' example, a match in slot 3 gives p_Idx 3, and the caller then reads Unit_Price_03. It
    ''' returns 0 with p_Idx 0 when p_SupN is not positive, the row is missing or no slot matches.
    ''' </summary>
    Private Function getSuppRate(ByVal p_ID As Long, ByVal p_SupN As Long, ByRef p_Idx As Integer) As Double
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnHist As Object = Nothing
        Dim cmHist As Object = Nothing
        Dim rdsHist As Object = Nothing
        Dim strSQL As String = ""
        Dim tmpRate As Double = 0
        Dim cnt As Integer

        ' Reset first so the caller sees 0 on every path that finds no match.
        p_Idx = 0

        ' No query is run for a supplier number of zero or below.
        If p_SupN > 0 Then
            ' Opens its own connection on every call, which means once per order row in
            ' setHistoryList.
            cnHist = openDatabase(glbCNN_SHPDB)

            strSQL = "SELECT * FROM ORDER_list "
            strSQL += "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            strSQL += "AND ORDER_List_ID=" & p_ID

            '1.2.1.3 Chnege Start
            If glbAppInfo.INIT_DEPT = 0 Then
                ' Same department flip as the main query, so lookups follow the same department
                ' scope.
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If
            '1.2.1.3 Chnege End

            setCommandObj(cmHist, cnHist, strSQL)

            rdsHist = setDataReader(cmHist)

            ' Only the first returned row is examined.
            If rdsHist.Read() Then

                ' The first matching slot wins; later slots with the same id are not checked.
                For cnt = 1 To 10
                    If rdsHist.Item("Supplier_" & cnt.ToString("00") & "_id") = p_SupN Then
                        tmpRate = rdsHist.Item("Supplier_" & cnt.ToString("00") & "_Rate")

                        p_Idx = cnt

                        Exit For
                    End If
                Next
            End If

            closeDataReader(rdsHist)
            closeDatabase(cnHist)
        End If

        Call subDispose(rdsHist)
        Call subDispose(cmHist)

        ' Returns 0 unless a slot matched.
        getSuppRate = tmpRate
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Function

End Module
