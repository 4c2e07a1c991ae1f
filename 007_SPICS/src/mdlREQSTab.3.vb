Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports ActiveReports.Document
Imports EmailLib.clsEmail.AttachFile
Imports Newtonsoft

Partial Module mdlREQSTab
#Region "Global variables"
    '########################################################################################
    '###  Global variables
    '########################################################################################

    Public poComboDT As DataTable
    ''' <summary>
    ''' Three measured sizes, one per column of the PO dropdown list. setPoComboData fills them only
    ''' when SYSMODE is 0.
    ''' </summary>
    Public poCombohaba(2) As SizeF

#End Region

#Region "処理・関数"
    '########################################################################################
    '###  処理・関数
    '########################################################################################
#Region "リストの内容を設定する"
    ''' <summary>
    ''' Reloads the PO code combobox on whichever main form SYSMODE selects. It reads PO_Master rows
    ''' for glbCompanyID into the shared poComboDT and puts a blank row first. In SYSMODE 0 it also
    ''' switches the list to owner drawing and sizes the dropdown from poCombohaba.
    ''' </summary>
    Public Sub setPoComboData()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim fm As Form
        Dim cmbreqs As ComboBox
        Dim cnn_db As Object = Nothing
        Dim cmd_db As Object = Nothing
        Dim dtr_work As Object = Nothing
        Dim sqlstr As String
        Dim dr As DataRow = Nothing

        If glbAppInfo.SYSMODE = 0 Then
            fm = frmMain_DALTETEC
            cmbreqs = frmMain_DALTETEC.cmbREQSCodeNo
        Else
            fm = frmMain_HQS
            cmbreqs = frmMain_HQS.cmbREQSCodeNo
        End If


        'リストクリア
        cmbreqs.DataSource = Nothing

        'データベースオープン
        cnn_db = openDatabase(glbCNN_CMNDB)

        sqlstr = "SELECT PO_Master_ID, "
        ' The two DB_TYPE dialects turn PO_Code into text in different ways, but both alias it
        ' POCode_str, which is the name DisplayMember binds to below.
        sqlstr = sqlstr & IIf(glbAppInfo.DB_TYPE = 0, "CStr(PO_Code)", "cast(PO_Code As char)") & " As POCode_str, "
        sqlstr = sqlstr & "PO_Name FROM PO_Master "
        sqlstr = sqlstr & "WHERE COMPANY_ID=" & glbCompanyID & " "
        sqlstr = sqlstr & "ORDER BY PO_Master_ID;"

        'コマンドオブジェクトの生成
        setCommandObj(cmd_db, cnn_db, sqlstr)

        'データアダプタの生成
        dtr_work = setDataAdapter(cmd_db, poComboDT)

        'コンボボックスに設定
        dr = poComboDT.NewRow
        ' The placeholder row gets ID 0 and empty text and goes in at index 0. If PO_Master
        ' returns 3 rows, the list shows 4 entries, and selecting the first gives SelectedValue 0.
        dr("PO_Master_ID") = 0
        dr("POCode_str") = ""
        dr("PO_Name") = ""
        poComboDT.Rows.InsertAt(dr, 0) '行の挿入
        cmbreqs.DisplayMember = "POCode_str"
        cmbreqs.ValueMember = "PO_Master_ID"
        ' The data source was cleared before reloading, and the display and value members are set
        ' before rebinding, so the combobox binds straight to the named columns.
        cmbreqs.DataSource = poComboDT

        If glbAppInfo.SYSMODE = 0 Then

            'ドロップダウンリストの各列幅を設定
            cmbreqs.DrawMode = DrawMode.OwnerDrawFixed

            ' Widths come from strings of "#" measured in the combobox font. One character is
            ' zeroed, so that column gets no width. Five and fifty characters each get 4 pixels of
            ' padding. The three sizes then go to upGetHabaTotal with count 3 to set
            ' DropDownWidth.
            Using g As System.Drawing.Graphics = fm.CreateGraphics()
                poCombohaba(0) = g.MeasureString(StrDup(1, "#"), cmbreqs.Font)
                poCombohaba(0).Width = 0
                poCombohaba(1) = g.MeasureString(StrDup(5, "#"), cmbreqs.Font)
                poCombohaba(1).Width += 4
                poCombohaba(2) = g.MeasureString(StrDup(50, "#"), cmbreqs.Font)
                poCombohaba(2).Width += 4
            End Using

            'ドロップダウンリスト全体幅を設定
            cmbreqs.DropDownWidth = upGetHabaTotal(3, poCombohaba)

        End If

        'データベースクローズ
        closeDatabase(cnn_db)

        'ADO オブジェクト破棄
        subDispose(dtr_work)

        'ADO オブジェクト破棄
        subDispose(cmd_db)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub
#End Region

#Region "PMSで発注した機関部・甲板部の発注を作成する（PMS連携）"
    ''' <summary>
    ''' Brings ORDER_List up to date with appendORDERList, then takes the newest ORDER_List_ID for
    ''' this company, ship and department. Each CSMD_History row for glbPmsToSpics.csmd_list_id is
    ''' then copied into ORDER_History under that ID with PMS_CALL set to 1.
    ''' glbPmsToSpics.csmd_list_id must be set before calling.
    ''' </summary>
    Public Sub makeNewREQSPmsToSpics()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnn_db As Object = Nothing
        Dim cmd_db As Object = Nothing
        Dim cmd1_db As Object = Nothing
        Dim dtr_work As Object = Nothing
        Dim sqlstr As String
        Dim lngReqsOId As Long

        '「ORDER_List」テーブルに、現在のデータ更新
        appendORDERList()

        'データベースオープン
        cnn_db = openDatabase(glbCNN_SHPDB)

        'コマンドオブジェクトの生成
        setCommandObj(cmd_db, cnn_db, "")
        ' A second command on the same connection lets the loop below run inserts and updates
        ' while the reader opened through cmd_db is still in use.
        setCommandObj(cmd1_db, cnn_db, "")


        '処理されていない「ORDER_List」レコードの検索
        sqlstr = "SELECT * FROM ORDER_List "
        sqlstr = sqlstr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        sqlstr = sqlstr & "ORDER BY ORDER_L_ID DESC;"
        ' With INIT_DEPT 0, the only "='E'" in the text is the department test, so it becomes
        ' DEPT_CODE<>'E'. The query then picks every non-engine department instead of the engine
        ' one.
        If glbAppInfo.INIT_DEPT = 0 Then sqlstr = Replace(sqlstr, "='E'", "<>'E'")

        'コマンドオブジェクトの生成
        setCommandObj(cmd_db, Nothing, sqlstr)

        'データリーダーオブジェクトの取得
        dtr_work = setDataReader(cmd_db)
        ' The descending order makes the first row the highest ORDER_L_ID. If no row is found,
        ' lngReqsOId stays 0, and the history rows below are still inserted with ORDER_List_ID 0.
        lngReqsOId = 0

        If dtr_work.Read Then
            lngReqsOId = CType(dtr_work.Item("ORDER_List_ID"), Long)
        End If

        '取得したレコードセットを閉じる
        closeDataReader(dtr_work)


        '処理されていてエラーが発生している「CSMD_History」レコードの検索
        sqlstr = "SELECT * FROM CSMD_History "
        sqlstr = sqlstr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        sqlstr = sqlstr & "AND CSMD_List_ID=" & glbPmsToSpics.csmd_list_id & ";"
        ' Same department switch as above, applied to the CSMD_History search.
        If glbAppInfo.INIT_DEPT = 0 Then sqlstr = Replace(sqlstr, "='E'", "<>'E'")

        'コマンドオブジェクトの生成
        setCommandObj(cmd_db, Nothing, sqlstr)

        'データリーダーオブジェクトの取得
        dtr_work = setDataReader(cmd_db)

        ' Finally closes the reader and the connection and disposes all three ADO objects even if
        ' an insert fails. There is no Catch, so the error still reaches the caller after this
        ' cleanup.
        Try
        Do While dtr_work.Read
            '"ORDER_History"記録の追加
            sqlstr = "INSERT INTO ORDER_History "
            sqlstr = sqlstr & "(COMPANY_ID, SHIP_ID, DEPT_CODE, ORDER_List_ID, Budget_Code, Equip_Code, equip_name, equip_model, Maker_Name, "
            sqlstr = sqlstr & "PARTS_Master_ID, " & glbPartsCodeFieldName & ", parts_name, mfg_code, FinishedPlan, Dwg_No1, Dwg_No2, category_id, category_id2, category_id3, "
            ' In SYSMODE 0 the MIN column is written in brackets, and in the other mode it is
            ' written bare.
            sqlstr = sqlstr & "Item_Code, UNIT, STD, " & (IIf(glbAppInfo.SYSMODE = 0, "[MIN]", "MIN")) & ", ONHND, ONODR, REQD, ordr, asses, REMARKS, "
            sqlstr = sqlstr & "UNIT_PRICE, working, PMS_CALL) "
            sqlstr = sqlstr & "VALUES ("
            sqlstr = sqlstr & glbCompanyID.ToString & ","
            sqlstr = sqlstr & glbAppInfo.SHIP_ID.ToString & ","
            ' The stored DEPT_CODE is 'D' when INIT_DEPT is 0, otherwise 'E'. A stored 'D' still
            ' matches the <>'E' filter used in the update below.
            sqlstr = sqlstr & IIf(glbAppInfo.INIT_DEPT = 0, "'D'", "'E'") & ","
            sqlstr = sqlstr & lngReqsOId.ToString & ","
            sqlstr = sqlstr & "'" & DECODE_Str2(dtr_work.Item("Budget_Code")) & "',"
            sqlstr = sqlstr & "'" & Replace(dtr_work.Item("Equip_Code") & "", "'", "''") & "',"
            sqlstr = sqlstr & "'" & DECODE_Str2(dtr_work.Item("equip_name")) & "',"
            sqlstr = sqlstr & "'" & DECODE_Str2(getEquipModel(dtr_work.Item("Equip_Code"))) & "',"
            sqlstr = sqlstr & "'" & DECODE_Str2(dtr_work.Item("Maker_Name")) & "',"
            sqlstr = sqlstr & dtr_work.Item("PARTS_Master_ID") & ","
            ' The parts code column name comes from glbPartsCodeFieldName. It is used both in the
            ' column list above and to read the value here.
            sqlstr = sqlstr & getPartsCodeValue(dtr_work.Item(glbPartsCodeFieldName), True) & ","
            sqlstr = sqlstr & "'" & DECODE_Str2(dtr_work.Item("parts_name")) & "',"
            sqlstr = sqlstr & "'" & DECODE_Str2(dtr_work.Item("mfg_code")) & "',"
            sqlstr = sqlstr & "'" & DECODE_Str2(dtr_work.Item("FinishedPlan")) & "',"
            sqlstr = sqlstr & "'" & DECODE_Str2(dtr_work.Item("Dwg_No1")) & "',"
            sqlstr = sqlstr & "'" & DECODE_Str2(dtr_work.Item("Dwg_No2")) & "',"
            ' A DBNull category is written as the SQL literal Null. Otherwise the value is
            ' concatenated without quotes, as a number.
            sqlstr = sqlstr & IIf(IsDBNull(dtr_work.Item("category_id")), "Null", dtr_work.Item("category_id")) & ","
            sqlstr = sqlstr & IIf(IsDBNull(dtr_work.Item("category_id2")), "Null", dtr_work.Item("category_id2")) & ","
            sqlstr = sqlstr & IIf(IsDBNull(dtr_work.Item("category_id3")), "Null", dtr_work.Item("category_id3")) & ","
            sqlstr = sqlstr & "'" & DECODE_Str2(dtr_work.Item("Item_Code")) & "',"
            sqlstr = sqlstr & "'" & DECODE_Str2(dtr_work.Item("UNIT")) & "',"
            sqlstr = sqlstr & dtr_work.Item("STD") & ","
            sqlstr = sqlstr & dtr_work.Item("MIN") & ","
            ' The selector passed to getPartsMasterRecord picks the value by position: 0, 1 and 2
            ' fill ONHND, ONODR and REQD, and 3 fills UNIT_PRICE further down.
            sqlstr = sqlstr & getPartsMasterRecord(0, CStr(dtr_work.Item("Equip_Code")), CStr(dtr_work.Item(glbPartsCodeFieldName))) & ","
            sqlstr = sqlstr & getPartsMasterRecord(1, CStr(dtr_work.Item("Equip_Code")), CStr(dtr_work.Item(glbPartsCodeFieldName))) & ","
            sqlstr = sqlstr & getPartsMasterRecord(2, CStr(dtr_work.Item("Equip_Code")), CStr(dtr_work.Item(glbPartsCodeFieldName))) & ","
            ' The CSMD_History csmd value becomes ordr, and asses is always written as 0.
            sqlstr = sqlstr & dtr_work.Item("csmd") & ","
            sqlstr = sqlstr & "0,"
            sqlstr = sqlstr & "'" & DECODE_Str2(dtr_work.Item("REMARKS")) & "',"
            sqlstr = sqlstr & getPartsMasterRecord(3, CStr(dtr_work.Item("Equip_Code")), CStr(dtr_work.Item(glbPartsCodeFieldName))) & ","
            sqlstr = sqlstr & dtr_work.Item("working") & ","
            sqlstr = sqlstr & "1);"

            'コマンドオブジェクトの生成
            setCommandObj(cmd1_db, Nothing, sqlstr)
            log.InfoFormat("[DB] SQL Write Command : {0}", sqlstr)

            cmd1_db.ExecuteNonQuery()


            '"ORDER_History_ID"に"ORDER_H_ID"の値を設定
            sqlstr = "UPDATE ORDER_History SET ORDER_History_ID=ORDER_H_ID "
            ' This copies the generated ORDER_H_ID into ORDER_History_ID. It matches by company,
            ' ship, department, ORDER_List_ID and PARTS_Master_ID, so it reaches every row with
            ' that key, not just the one just inserted.
            sqlstr = sqlstr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            sqlstr = sqlstr & "AND ORDER_List_ID=" & lngReqsOId & " AND PARTS_Master_ID=" & dtr_work.Item("PARTS_Master_ID") & ";"
            If glbAppInfo.INIT_DEPT = 0 Then sqlstr = Replace(sqlstr, "='E'", "<>'E'")

            'コマンドオブジェクトの生成
            setCommandObj(cmd1_db, Nothing, sqlstr)
            log.InfoFormat("[DB] SQL Write Command : {0}", sqlstr)

            cmd1_db.ExecuteNonQuery()
        Loop

        Finally
        '取得したレコードセットを閉じる
        closeDataReader(dtr_work)


        'データベースクローズ
        closeDatabase(cnn_db)

        'ADO オブジェクト破棄
        subDispose(dtr_work)

        'ADO オブジェクト破棄
        subDispose(cmd_db)

        'ADO オブジェクト破棄
        subDispose(cmd1_db)
        End Try


        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub
#End Region

#Region "ORDER_ListのStatus=Falseのレコードがあるかどうかチェック "
    ''' <summary>
    ''' Looks for an ORDER_List row of this ship and department whose Status is False. ExecuteScalar
    ''' returns the first matching ID, and NULLToZERO turns an empty result into 0. That ID goes
    ''' back through p_OID, and the function returns True only when it is greater than 0.
    ''' </summary>
    Public Function checkOrderListStatusOff(Optional ByRef p_OID As Long = 0) As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnn_db As Object = Nothing
        Dim cmd_db As Object = Nothing
        Dim sqlstr As String
        Dim blnresult As Boolean = False

        '処理されていない「ORDER_List」レコードの検索
        sqlstr = "SELECT ORDER_List_ID FROM ORDER_List "
        sqlstr = sqlstr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        sqlstr = sqlstr & "AND Status=False;"
        ' With INIT_DEPT 0 the department test becomes <>'E', the same switch the other queries
        ' use.
        If glbAppInfo.INIT_DEPT = 0 Then sqlstr = Replace(sqlstr, "='E'", "<>'E'")

        'データベースオープン
        cnn_db = openDatabase(glbCNN_SHPDB)

        'コマンドオブジェクトの生成
        setCommandObj(cmd_db, cnn_db, sqlstr)

        p_OID = CType(NULLToZERO(cmd_db.ExecuteScalar), Long)
        ' An ID of 0, which is what the no-row case becomes, leaves the result False.
        If p_OID > 0 Then blnresult = True

        'データベースクローズ
        closeDatabase(cnn_db)

        'ADO オブジェクト破棄
        subDispose(cmd_db)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Return blnresult
    End Function
#End Region
#Region "ORDER_ListのStatus=statusのレコードがあるかどうかチェック "
    ''' <summary>
    ''' Returns the Status of the ORDER_List row named by p_OID, within this company, ship and
    ''' department. p_OID is only read, never changed.
    ''' </summary>
    Public Function getOrderListStatus(ByRef p_OID As Long) As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnn_db As Object = Nothing
        Dim cmd_db As Object = Nothing
        Dim sqlstr As String

        '「ORDER_List」レコードの検索
        sqlstr = "SELECT Status FROM ORDER_List "
        sqlstr = sqlstr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        sqlstr = sqlstr & "AND ORDER_List_ID=" & p_OID & ";"
        If glbAppInfo.INIT_DEPT = 0 Then sqlstr = Replace(sqlstr, "='E'", "<>'E'")

        'データベースオープン
        cnn_db = openDatabase(glbCNN_SHPDB)

        'コマンドオブジェクトの生成
        setCommandObj(cmd_db, cnn_db, sqlstr)

        ' If no row matches, ExecuteScalar gives Nothing, and CType turns Nothing into False.
        getOrderListStatus = CType(cmd_db.ExecuteScalar, Boolean)

        'データベースクローズ
        closeDatabase(cnn_db)

        'ADO オブジェクト破棄
        subDispose(cmd_db)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return getOrderListStatus
    End Function
#End Region
#End Region

End Module
