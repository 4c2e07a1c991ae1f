' Holds two routines of the filter dialog: one puts every filter control back to its unchecked
' default, and one fills the equipment, critical, category, IHM part, IHM table and store combo
' boxes from the database. setComboData loads rows from the common database first, closes that
' connection, then opens the ship database for the store list. Each combo gets a blank row at
' index 0, which is what the SelectedIndex = 0 resets in reSetFilterData land on. Both routines
' write shared globals such as glbFilter and glbSkipEvnt, and both log begin and end traces.
Imports log4net

Partial Public Class dlgFilter
    Inherits System.Windows.Forms.Form

    '--------------------------------------------------------------------------------
    '　機能：フィルターデータを初期化する
    '　引数：
    '　戻値：
    '--------------------------------------------------------------------------------
    Private Sub reSetFilterData()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' glbSkipEvnt is set True here and set back to False only at the end of the routine, so it
        ' stays raised while every control below is changed.
        glbSkipEvnt = True
        ' The stored WHERE text is emptied along with the controls, so the saved filter and the
        ' form stay in step.
        glbFilter.StrWhere = ""

        'フィルターの初期化
        chkEquipCode.Checked = False
        txtEquipCode.Text = ""

        chkEquipment.Checked = False
        txtEquipment.Text = ""

        chkMaker.Checked = False
        txtMaker.Text = ""

        chkCost.Checked = False
        txtCostCode.Text = ""

        chkParts.Checked = False
        txtParts.Text = ""

        chkPartsCode.Checked = False
        txtPartsCode.Text = ""

        chkDrawingNo.Checked = False
        txtDrawingNo1.Text = ""
        txtDrawingNo2.Text = ""

        chkTMSA.Checked = False
        cmbTMSA.SelectedIndex = 0

        ' cmbCRITICAL has no checkbox of its own beside it, so only its combo is reset, to the
        ' blank row at index 0.
        cmbCRITICAL.SelectedIndex = 0

        chkItemCode.Checked = False
        txtItemCode.Text = ""

        chkUnit.Checked = False
        txtUnit.Text = ""

        chkSpare.Checked = False
        ' Numeric ranges reset to a low bound of "0" and a high bound written with thousands
        ' separators; the price range has a larger high bound than the quantity ranges.
        txtSpareF.Text = "0"
        txtSpareT.Text = "999,999"

        chkWork.Checked = False
        txtWorkF.Text = "0"
        txtWorkT.Text = "999,999"

        chkONHND.Checked = False
        txtONHNDF.Text = "0"
        txtONHNDT.Text = "999,999"

        chkONORD.Checked = False
        txtONORDF.Text = "0"
        txtONORDT.Text = "999,999"

        chkREQD.Checked = False
        txtREQDF.Text = "0"
        txtREQDT.Text = "999,999"

        chkStore.Checked = False
        cmbStore.SelectedIndex = 0
        txtStore.Text = ""

        chkPrice.Checked = False
        txtPriceF.Text = "0"
        txtPriceT.Text = "999,999,999"

        chkRemarks.Checked = False
        txtRemarks.Text = ""

        chkPeriod.Checked = False
        ' The period start is the later of the date one year ago and getShipDelivery(). If
        ' delivery was six months ago, the start is the delivery date; if it was three years ago,
        ' the start is one year back.
        If DateAdd(DateInterval.Year, -1, Now) < getShipDelivery() Then
            dtpPeriodF.Value = getShipDelivery()
        Else
            dtpPeriodF.Value = DateAdd(DateInterval.Year, -1, Now)
        End If
        dtpPeriodT.Value = Now

        chkMaintenanceCode.Checked = False
        txtMaintenanceCode.Text = ""

        chkItem.Checked = False
        txtItem.Text = ""

        chkDockUse.Checked = False

        chkFinishedPlan.Checked = False
        txtFinishedPlan.Text = ""

        ' Unlike the other combos, cmbGeneric is set to -1, which leaves it with no item selected.
        cmbGeneric.SelectedIndex = -1

        chkGeneric.Checked = False
        ' glbFilter.GenuineType is cleared together with chkGeneric.
        glbFilter.GenuineType = 0

        chkIHMPart.Checked = False
        cmbIHMPart.SelectedIndex = 0

        chkIHMTable.Checked = False
        cmbIHMTable.SelectedIndex = 0

        chkSMD.Checked = False

        chkMD.Checked = False

        chkSDoc.Checked = False

        chkMaterials.Checked = False
        txtMaterials.Text = ""

        chkPWU.Checked = False
        txtPWU.Text = ""

        ' Lowered only after every control has been reset.
        glbSkipEvnt = False

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    '------------------------------------------------------------------------------
    '　機能：コンボボックスに表示する中身を設定する
    '  引数：
    '  戻値：
    '------------------------------------------------------------------------------
    Private Sub setComboData()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim KeyConnect As Object 'データベースオブジェクト
        Dim KeyCmd As Object = Nothing
        Dim KeyAdapter As Object
        Dim DB_STR As String
        Dim habaGraphics As System.Drawing.Graphics = Me.CreateGraphics

        '商船DBに接続する
        KeyConnect = openDatabase(glbCNN_CMNDB)
        '接続したコネクションをコマンドオブジェクトにセットする
        setCommandObj(KeyCmd, KeyConnect, "")

        '製造No用のコンボボックスの設定
        '対象船の部門の設備を取得
        DB_STR = "SELECT Equip_Code, Equip_Name FROM M_EQUIPMENT "
        ' Values are joined straight into the SQL text. The query keeps only the current company
        ' and ship, DEPT_CODE 'E', and rows with SPICS_USE true.
        DB_STR = DB_STR & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' AND SPICS_USE=TRUE "
        DB_STR = DB_STR & "ORDER BY Equip_Code;"
        ' When INIT_DEPT is 0, "='E'" becomes "<>'E'". The string contains that text once, so the
        ' query then selects every department except E.
        If glbAppInfo.INIT_DEPT = 0 Then
            DB_STR = Replace(DB_STR, "='E'", "<>'E'")
        End If

        setCommandObj(KeyCmd, Nothing, DB_STR)
        'データアダプタの生成
        KeyAdapter = setDataAdapter(KeyCmd, cmbDT1)
        '作成したデータアダプタの内容をコンボボックスに表示する
        cmbEquipCode.DisplayMember = "Equip_Code"
        cmbEquipCode.ValueMember = "Equip_Code"
        ' DataSource is bound to cmbDT1 before the blank row is added. The row is inserted into
        ' that same table, so the combo lists it first.
        cmbEquipCode.DataSource = cmbDT1
        'ブランクを設定
        Dim DT_NEWROW_0 As DataRow = Nothing
        DT_NEWROW_0 = cmbDT1.NewRow
        DT_NEWROW_0("Equip_Code") = ""
        DT_NEWROW_0("Equip_Name") = ""
        ' The blank row goes to index 0. That gives reSetFilterData a "no selection" item to
        ' return to with SelectedIndex = 0.
        cmbDT1.Rows.InsertAt(DT_NEWROW_0, 0)

        'コンボ幅の設定
        cmbEquipCode.DrawMode = DrawMode.OwnerDrawFixed
        ' Each haba entry is the measured size of a sample string in the combo's font, plus 4
        ' pixels. Here that is glbEquipLen copies of "W" for the code and 50 "#" for the name.
        ' upGetHabaTotal receives the count and the array to set the drop-down width.
        haba1(0) = habaGraphics.MeasureString(StrDup(glbEquipLen, "W"), cmbEquipCode.Font)
        haba1(0).Width += 4
        haba1(1) = habaGraphics.MeasureString(StrDup(50, "#"), cmbEquipCode.Font)
        haba1(1).Width += 4
        cmbEquipCode.DropDownWidth = upGetHabaTotal(2, haba1)   'コンボボックスの幅

        '---------------------------------------------------------------------------------
        DB_STR = "SELECT CRITICAL_ID, CRITICAL_CODE, CRITICAL_NAME_E FROM M_CRITICAL "
        DB_STR = DB_STR & "ORDER BY CRITICAL_CODE;"
        setCommandObj(KeyCmd, Nothing, DB_STR)
        'データアダプタの生成
        subDispose(KeyAdapter)
        KeyAdapter = setDataAdapter(KeyCmd, cmbDT2)
        '作成したデータアダプタの内容をコンボボックスに表示する
        cmbCRITICAL.DisplayMember = "CRITICAL_CODE"
        cmbCRITICAL.ValueMember = "CRITICAL_ID"
        cmbCRITICAL.DataSource = cmbDT2
        'ブランクを設定
        DT_NEWROW_0 = cmbDT2.NewRow
        ' The blank row's ID is 0, so selecting it gives a SelectedValue of 0.
        DT_NEWROW_0("CRITICAL_ID") = 0
        DT_NEWROW_0("CRITICAL_CODE") = ""
        DT_NEWROW_0("CRITICAL_NAME_E") = ""
        cmbDT2.Rows.InsertAt(DT_NEWROW_0, 0)

        'コンボ幅の設定
        cmbCRITICAL.DrawMode = DrawMode.OwnerDrawFixed
        haba2(0) = habaGraphics.MeasureString(StrDup(1, "#"), cmbCRITICAL.Font)
        ' The first measured entry, which matches the ID column in the query, has its width set to
        ' 0. The pattern repeats for the later combos.
        haba2(0).Width = 0
        haba2(1) = habaGraphics.MeasureString(StrDup(2, "#"), cmbCRITICAL.Font)
        haba2(1).Width += 4
        haba2(2) = habaGraphics.MeasureString(StrDup(50, "#"), cmbCRITICAL.Font)
        haba2(2).Width += 4
        cmbCRITICAL.DropDownWidth = upGetHabaTotal(3, haba2)   'コンボボックスの幅

        '------------------------------------------------------------------------
        'TMSA
        'カテゴリマスターの内容をコンボボックスに設定
        DB_STR = "SELECT CATEGORY_NO, CATEGORY_CODE, CATEGORY_NAME_E FROM M_CATEGORY "
        DB_STR = DB_STR & "WHERE COMPANY_ID=" & glbCompanyID & " "
        DB_STR = DB_STR & "ORDER BY CATEGORY_CODE;"
        setCommandObj(KeyCmd, Nothing, DB_STR)
        'データアダプタの生成
        subDispose(KeyAdapter)
        KeyAdapter = setDataAdapter(KeyCmd, cmbDT4)
        '作成したデータアダプタの内容をコンボボックスに表示する
        cmbTMSA.DisplayMember = "CATEGORY_CODE"
        cmbTMSA.ValueMember = "CATEGORY_NO"
        cmbTMSA.DataSource = cmbDT4
        'ブランクを設定
        DT_NEWROW_0 = cmbDT4.NewRow
        DT_NEWROW_0("CATEGORY_NO") = 0
        DT_NEWROW_0("CATEGORY_CODE") = ""
        DT_NEWROW_0("CATEGORY_NAME_E") = ""
        cmbDT4.Rows.InsertAt(DT_NEWROW_0, 0)

        'コンボ幅の設定
        cmbTMSA.DrawMode = DrawMode.OwnerDrawFixed
        haba4(0) = habaGraphics.MeasureString(StrDup(1, "#"), cmbCRITICAL.Font)
        haba4(0).Width = 0
        haba4(1) = habaGraphics.MeasureString(StrDup(1, "#"), cmbCRITICAL.Font)
        haba4(1).Width += 4
        haba4(2) = habaGraphics.MeasureString(StrDup(50, "#"), cmbCRITICAL.Font)
        haba4(2).Width += 4
        cmbTMSA.DropDownWidth = upGetHabaTotal(3, haba4)   'コンボボックスの幅

        '-----------------------------------------------------------------------
        'IHM部品種別
        Dim cdesc As String = IIf(glbAppInfo.LANG = 0, "DESCRIPTION", "DESCRIPTION_J")
        DB_STR = "SELECT IHM_PART_ID, PART_TYPE, " & cdesc & " FROM M_IHM_Part "
        DB_STR = DB_STR & "ORDER BY IHM_PART_ID;"
        setCommandObj(KeyCmd, Nothing, DB_STR)
        'データアダプタの生成
        subDispose(KeyAdapter)
        KeyAdapter = setDataAdapter(KeyCmd, cmbDT5)
        '作成したデータアダプタの内容をコンボボックスに表示する
        cmbIHMPart.DisplayMember = "PART_TYPE"
        cmbIHMPart.ValueMember = "IHM_PART_ID"
        cmbIHMPart.DataSource = cmbDT5
        'ブランクを設定
        DT_NEWROW_0 = cmbDT5.NewRow
        DT_NEWROW_0("IHM_PART_ID") = 0
        DT_NEWROW_0("PART_TYPE") = ""
        ' The column is indexed through cdesc because its name depends on the language chosen
        ' above.
        DT_NEWROW_0(cdesc) = ""
        cmbDT5.Rows.InsertAt(DT_NEWROW_0, 0)

        'コンボ幅の設定
        cmbIHMPart.DrawMode = DrawMode.OwnerDrawFixed
        ' This combo measures "W" rather than "#" for the code column, with 3 characters for the
        ' type and 35 for the description.
        haba5(0) = habaGraphics.MeasureString(StrDup(1, "W"), cmbIHMPart.Font)
        haba5(0).Width = 0
        haba5(1) = habaGraphics.MeasureString(StrDup(3, "W"), cmbIHMPart.Font)
        haba5(1).Width += 4
        haba5(2) = habaGraphics.MeasureString(StrDup(35, "W"), cmbIHMPart.Font)
        haba5(2).Width += 4
        cmbIHMPart.DropDownWidth = upGetHabaTotal(3, haba5)   'コンボボックスの幅

        'IHM品目種目
        DB_STR = "SELECT IHM_TABLE_ID, TABLE_TYPE, " & cdesc & " FROM M_IHM_Table "
        DB_STR = DB_STR & "ORDER BY IHM_TABLE_ID;"
        setCommandObj(KeyCmd, Nothing, DB_STR)
        'データアダプタの生成
        subDispose(KeyAdapter)
        KeyAdapter = setDataAdapter(KeyCmd, cmbDT6)
        '作成したデータアダプタの内容をコンボボックスに表示する
        cmbIHMTable.DisplayMember = "TABLE_TYPE"
        cmbIHMTable.ValueMember = "IHM_TABLE_ID"
        cmbIHMTable.DataSource = cmbDT6
        'ブランクを設定
        DT_NEWROW_0 = cmbDT6.NewRow
        DT_NEWROW_0("IHM_TABLE_ID") = 0
        DT_NEWROW_0("TABLE_TYPE") = ""
        DT_NEWROW_0(cdesc) = ""
        cmbDT6.Rows.InsertAt(DT_NEWROW_0, 0)

        'コンボ幅の設定
        cmbIHMTable.DrawMode = DrawMode.OwnerDrawFixed
        haba6(0) = habaGraphics.MeasureString(StrDup(1, "#"), cmbIHMTable.Font)
        haba6(0).Width = 0
        haba6(1) = habaGraphics.MeasureString(StrDup(3, "#"), cmbIHMTable.Font)
        haba6(1).Width += 4
        ' The description column is measured with 35 "W", while the type column uses "#".
        haba6(2) = habaGraphics.MeasureString(StrDup(35, "W"), cmbIHMTable.Font)
        haba6(2).Width += 4
        cmbIHMTable.DropDownWidth = upGetHabaTotal(3, haba6)   'コンボボックスの幅


        'データベースの切断
        closeDatabase(KeyConnect)

        '船舶DBに接続する
        KeyConnect = openDatabase(glbCNN_SHPDB)
        ' The common database connection is closed just above, before this one opens. KeyCmd is
        ' then given the new ship database connection with empty SQL.
        setCommandObj(KeyCmd, KeyConnect, "")

        '保管場所コードのコンボの設定（保管場所マスタより取得）
        '対象船の部門の保管場所を取得
        DB_STR = "SELECT STORES_Master_ID, Stores_Code, Stores_Name FROM STORES_Master "
        ' The store query has the same company, ship and department-E condition as the equipment
        ' query, but no SPICS_USE condition.
        DB_STR = DB_STR & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        DB_STR = DB_STR & "ORDER BY Stores_Code;"
        ' The same INIT_DEPT swap applies here, so stores and equipment follow the same department
        ' choice.
        If glbAppInfo.INIT_DEPT = 0 Then
            DB_STR = Replace(DB_STR, "='E'", "<>'E'")
        End If

        setCommandObj(KeyCmd, Nothing, DB_STR)
        'データアダプタの生成
        subDispose(KeyAdapter)
        KeyAdapter = setDataAdapter(KeyCmd, cmbDT3)
        '作成したデータアダプタの内容をコンボボックスに表示する
        cmbStore.DisplayMember = "Stores_Code"
        cmbStore.ValueMember = "STORES_Master_ID"
        cmbStore.DataSource = cmbDT3
        'ブランクを設定
        DT_NEWROW_0 = cmbDT3.NewRow
        ' The query names the column STORES_Master_ID while this line writes Stores_Master_ID.
        ' DataRow column lookup by name ignores case when there is no exact match, so both refer
        ' to the same column.
        DT_NEWROW_0("Stores_Master_ID") = 0
        DT_NEWROW_0("Stores_Code") = ""
        DT_NEWROW_0("Stores_Name") = ""
        cmbDT3.Rows.InsertAt(DT_NEWROW_0, 0)

        'コンボ幅の設定
        cmbStore.DrawMode = DrawMode.OwnerDrawFixed
        haba3(0) = habaGraphics.MeasureString(StrDup(1, "#"), cmbStore.Font)
        haba3(0).Width = 0
        haba3(1) = habaGraphics.MeasureString(StrDup(5, "#"), cmbStore.Font)
        haba3(1).Width += 4
        haba3(2) = habaGraphics.MeasureString(StrDup(50, "#"), cmbStore.Font)
        haba3(2).Width += 4
        cmbStore.DropDownWidth = upGetHabaTotal(3, haba3)   'コンボボックスの幅

        'データベースの切断
        closeDatabase(KeyConnect)

        ' The last adapter, the shared command and the Graphics object made by CreateGraphics are
        ' disposed only here, after both connections are closed.
        subDispose(KeyAdapter)
        subDispose(KeyCmd)
        habaGraphics.Dispose()

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub
End Class
