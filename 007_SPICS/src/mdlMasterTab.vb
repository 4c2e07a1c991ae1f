Imports log4net

''' <summary>
''' マスター管理タブ：機器（M_EQUIPMENT）、倉庫品（STORES_Master）、仕入業者（SUPPLIER_Master、本社のみ）
''' The master tab of both windows: the equipment, stores and (head office) supplier lists of the
''' current ship and department, the delete of the active row, and the HQS confirmation that clears
''' the revised marks the ship put on its parts. List columns follow what frmMasterDetail (code in
''' column 0) and arMaster* read.
''' </summary>
Module mdlMasterTab

    ''' <summary>
    ''' Logger named after this module's type; each routine logs BEGIN/END traces at Debug level,
    ''' and the dialog and database-write steps log at Warn and Info.
    ''' </summary>
    Private ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' Every mode other than SystemMode.SP counts as the head office window, and the routines below
    ''' use this to pick between the frmMain_HQS and frmMain_DALTETEC controls.
    ''' </summary>
    Private Function isHQS() As Boolean
        Return glbAppInfo.SYSMODE <> SystemMode.SP
    End Function

    ''' <summary>
    ''' INIT_DEPT 0 maps to "D" and any other value to "E". The result is passed as parameter {2} to
    ''' every DEPT_CODE filter in this module, so the lists, the deletes and the flag clear all
    ''' target the same department.
    ''' </summary>
    Private Function getDeptCode() As String
        Return IIf(glbAppInfo.INIT_DEPT = 0, "D", "E")
    End Function

    ''' <summary>一覧を読み、シートに列順に入れる（列数は SQL の項目数）</summary>
    Private Sub fillMasterSheet(ByVal p_Spr As FarPoint.Win.Spread.FpSpread, ByVal p_Conn As String, ByVal p_SQL As String, ByVal ParamArray p_Values() As Object)
        ' setParamCommand fills the {0}, {1}… placeholders in p_SQL from p_Values in order, so
        ' each caller's values must follow its placeholder numbers.
        Dim cnn As Object = Nothing, cmd As Object = Nothing, dt As DataTable = Nothing
        cnn = openDatabase(p_Conn)
        ' The connection is closed and the command disposed in Finally even when the query throws;
        ' the exception then propagates before the sheet is touched.
        Try
            Call setParamCommand(cmd, cnn, p_SQL, p_Values)
            Call setDataAdapter(cmd, dt)
        Finally
            Call closeDatabase(cnn)
            Call subDispose(cmd)
        End Try

        Dim sheet As FarPoint.Win.Spread.SheetView = p_Spr.Sheets(0)
        ' Setting RowCount to 0 first drops the previous list's cells before the sheet is resized
        ' to the new result.
        sheet.RowCount = 0
        sheet.RowCount = dt.Rows.Count
        For i As Integer = 0 To dt.Rows.Count - 1
            ' Only columns present in both the result and the sheet are copied. For example, an
            ' 8-column SELECT into a 6-column sheet leaves the last two SQL columns unshown, and
            ' surplus sheet columns stay empty.
            For c As Integer = 0 To Math.Min(dt.Columns.Count, sheet.ColumnCount) - 1
                ' DBNull becomes an empty string, so readers of the sheet never see DBNull.
                sheet.SetValue(i, c, IIf(IsDBNull(dt.Rows(i)(c)), "", dt.Rows(i)(c)))
            Next
        Next
        Call subDispose(dt)

        ' The first row is activated and selected so that deleteMaster and the detail form have a
        ' row to read straight after loading.
        If sheet.RowCount > 0 Then
            sheet.ActiveRowIndex = 0
            sheet.AddSelection(0, 0, 1, 1)
        End If
        ' The status shows position / count, e.g. "1 / 12" for 12 rows and "0 / 0" for an empty
        ' list.
        Call setMainStatus(IIf(sheet.RowCount = 0, "0", "1") & " / " & sheet.RowCount.ToString)
    End Sub

    '******************************************************************************
    '　機能：マスター管理タブを作成する（先頭の機器一覧を表示）
    '******************************************************************************
    Public Sub setMasterTab()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Captions, the Excel button and the edit-button permissions are set only on frmMain_HQS;
        ' the ship window gets none of these changes here.
        If isHQS() Then
            frmMain_HQS.lblMasterSHIP.Text = makeShipTitle(1)
            ' Excel export is enabled only while the supplier tab (index 2) is selected.
            frmMain_HQS.btnMasterExcel.Enabled = (frmMain_HQS.tabMasterList.SelectedIndex = 2)
            ' Japanese captions are applied only when LANG is 1; otherwise the designer texts
            ' stay.
            If glbAppInfo.LANG = 1 Then
                With frmMain_HQS
                    Call setJText(.lblMASTERTitle, "- マスター管理 -", True, 0)
                    Call setJText(.btnMasterMenu, "メニュー", True, 0)
                    Call setJText(.btnMasterPreview, "プレビュー", True, 0)
                    Call setJText(.btnMasterPrint, "印刷", True, 0)
                    Call setJText(.btnDetail, "詳細", True, 0)
                    Call setJText(.btnMasterModify, "修正", True, 0)
                    Call setJText(.btnMasterAppend, "追加", True, 0)
                    Call setJText(.btnMasterDelete, "削除", True, 0)
                    .tabEquip.Text = "機器"
                    .tabStore.Text = "倉庫品"
                    .TabSupplier.Text = "仕入業者"
                End With
            End If
            ' 閲覧のみの利用者は変更できない
            frmMain_HQS.btnMasterModify.Enabled = (glbAppInfo.AUTHOR <> 5)
            frmMain_HQS.btnMasterAppend.Enabled = (glbAppInfo.AUTHOR <> 5)
            frmMain_HQS.btnMasterDelete.Enabled = (glbAppInfo.AUTHOR <> 5)
        End If

        ' Reloads the list of the selected master tab: index 1 is stores, 2 is suppliers, and
        ' anything else (including no selection) is equipment.
        Select Case If(isHQS(), frmMain_HQS.tabMasterList.SelectedIndex, frmMain_DALTETEC.tabMasterList.SelectedIndex)
            Case 1 : Call setStoresList()
            Case 2 : Call setSupplierList()
            Case Else : Call setEquipList()
        End Select

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    '******************************************************************************
    '　機能：機器一覧（コード、名称、型式、モデル、メーカー、EQUIP_ID）
    '******************************************************************************
    Public Sub setEquipList()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim spr As FarPoint.Win.Spread.FpSpread = If(isHQS(), frmMain_HQS.sprMasterEquip, frmMain_DALTETEC.sprMasterEquip)
        ' Equipment comes from the common database, limited to rows with SPICS_USE set. EQUIP_CODE
        ' comes first so that column 0 holds the code deleteMaster reads.
        Call fillMasterSheet(spr, glbCNN_CMNDB,
            "SELECT EQUIP_CODE, EQUIP_NAME, EQUIP_TYPE, EQUIP_MODEL, MAKER_NAME, EQUIP_ID FROM M_EQUIPMENT " &
            "WHERE COMPANY_ID={0} AND SHIP_ID={1} AND DEPT_CODE={2} AND SPICS_USE=TRUE ORDER BY EQUIP_CODE;",
            glbCompanyID, glbAppInfo.SHIP_ID, getDeptCode())
        ' Applies the saved widths for master list 1; the stores and supplier lists use 2 and 3.
        Call setColumnWidth(DispNo.MASTER, 1, False)
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    '******************************************************************************
    '　機能：倉庫品一覧（コード、名称、STORES_Master_ID）
    '******************************************************************************
    Public Sub setStoresList()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim spr As FarPoint.Win.Spread.FpSpread = If(isHQS(), frmMain_HQS.sprMasterStore, frmMain_DALTETEC.sprMasterStore)
        ' Unlike equipment and suppliers, stores are read from the ship database, with the same
        ' company, ship and department filter.
        Call fillMasterSheet(spr, glbCNN_SHPDB,
            "SELECT STORES_Code, STORES_Name, STORES_Master_ID FROM STORES_Master " &
            "WHERE COMPANY_ID={0} AND SHIP_ID={1} AND DEPT_CODE={2} ORDER BY STORES_Code;",
            glbCompanyID, glbAppInfo.SHIP_ID, getDeptCode())
        Call setColumnWidth(DispNo.MASTER, 2, False)
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    '******************************************************************************
    '　機能：仕入業者一覧（本社のみ。削除済みは除く）
    '******************************************************************************
    Public Sub setSupplierList()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' Suppliers are filtered by company only, not by ship or department, and always go to
        ' frmMain_HQS's spread. Rows soft-deleted by deleteMasterRecord (DEL=TRUE) are excluded.
        Call fillMasterSheet(frmMain_HQS.sprMasterSupplier, glbCNN_CMNDB,
            "SELECT SUPPLIER_CODE, SUPPLIER_NAME, PERSON, EMAIL, TEL, FAX, ADDRESS, SUPPLIER_ID FROM SUPPLIER_Master " &
            "WHERE COMPANY_ID={0} AND DEL=FALSE ORDER BY SUPPLIER_CODE;",
            glbCompanyID)
        Call setColumnWidth(DispNo.MASTER, 3, False)
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    '******************************************************************************
    '　機能：マスター一覧の選択行を削除する（確認あり）。仕入業者は削除フラグを立てる
    '　戻値：削除した時 True
    '******************************************************************************
    Public Function deleteMaster() As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' The tab index is passed unchanged to deleteMasterRecord as p_Kind, so the tab order 0
        ' equipment, 1 stores, 2 suppliers must match that method's Select.
        Dim iKind As Integer = If(isHQS(), frmMain_HQS.tabMasterList.SelectedIndex, frmMain_DALTETEC.tabMasterList.SelectedIndex)
        Dim spr As FarPoint.Win.Spread.FpSpread
        Select Case iKind
            Case 1 : spr = If(isHQS(), frmMain_HQS.sprMasterStore, frmMain_DALTETEC.sprMasterStore)
            Case 2 : spr = frmMain_HQS.sprMasterSupplier
            Case Else : spr = If(isHQS(), frmMain_HQS.sprMasterEquip, frmMain_DALTETEC.sprMasterEquip)
        End Select
        Dim sheet As FarPoint.Win.Spread.SheetView = spr.Sheets(0)
        ' With an empty list or no active row, the method returns False without asking.
        If sheet.RowCount = 0 OrElse sheet.ActiveRowIndex < 0 Then Return False
        ' The record is identified by the code in column 0, where fillMasterSheet puts the first
        ' SELECT column.
        Dim strCode As String = DECODE_Str(sheet.GetValue(sheet.ActiveRowIndex, 0))

        glbMSG = setIfLangText("Are you sure to delete """ & strCode & """?", "「" & strCode & "」を削除してもよろしいですか？")
        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
        ' Any answer but OK returns False. This method does not reload the list on either path.
        If gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK Then
            log.WarnFormat("[UI] Click Cancel")
            Return False
        End If
        log.WarnFormat("[UI] Click OK")
        ' An exception from the database write propagates, so True is returned only after the
        ' statement ran.
        Call deleteMasterRecord(iKind, strCode)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return True
    End Function

    ''' <summary>マスターを1件削除する（p_Kind 0:機器 1:倉庫品 2:仕入業者）</summary>
    Public Sub deleteMasterRecord(ByVal p_Kind As Integer, ByVal p_Code As String)
        ' Each kind picks its database and statement. All three use the same {0}–{3} numbering, so
        ' one setParamCommand call with the same four values serves every case.
        Dim cnnStr As String, sql As String
        Select Case p_Kind
            Case 1
                cnnStr = glbCNN_SHPDB
                sql = "DELETE FROM STORES_Master WHERE COMPANY_ID={0} AND SHIP_ID={1} AND DEPT_CODE={2} AND STORES_Code={3};"
            Case 2
                cnnStr = glbCNN_CMNDB
                ' Suppliers are only flagged DEL, which setSupplierList filters out. {1} and {2}
                ' are not referenced, so the ship and department values passed are unused for this
                ' kind.
                sql = "UPDATE SUPPLIER_Master SET DEL=TRUE WHERE COMPANY_ID={0} AND SUPPLIER_CODE={3};"
            Case Else
                cnnStr = glbCNN_CMNDB
                ' Equipment rows are removed outright within the current company, ship and
                ' department; any p_Kind other than 1 or 2 lands here.
                sql = "DELETE FROM M_EQUIPMENT WHERE COMPANY_ID={0} AND SHIP_ID={1} AND DEPT_CODE={2} AND EQUIP_CODE={3};"
        End Select
        Dim cnn As Object = openDatabase(cnnStr)
        Dim cmd As Object = Nothing
        Try
            Call setParamCommand(cmd, cnn, sql, glbCompanyID, glbAppInfo.SHIP_ID, getDeptCode(), p_Code)
            log.InfoFormat("[DB] SQL Write Command : {0}", sql)
            ' The affected-row count is not checked, so a code that no longer matches any row
            ' changes nothing and raises no error.
            cmd.ExecuteNonQuery()
        Finally
            Call closeDatabase(cnn)
            Call subDispose(cmd)
        End Try
    End Sub

    '******************************************************************************
    '　機能：本船で修正された部品の修正マーク（APPLICATION_FLAG）を本社確認によりクリアする
    '******************************************************************************
    Public Sub clearPartsMasterApplicationFlag()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cnn As Object = openDatabase(glbCNN_SHPDB)
        Dim cmd As Object = Nothing
        Try
            ' Overwrites APPLICATION_FLAG for this ship's and department's parts, except rows
            ' flagged 'D' by markPartsDeleted, so delete marks survive the confirmation. Rows
            ' whose flag is NULL are not matched either, since NULL<>'D' is not true in SQL.
            Call setParamCommand(cmd, cnn, "UPDATE PARTS_Master SET APPLICATION_FLAG={3} WHERE COMPANY_ID={0} AND SHIP_ID={1} AND DEPT_CODE={2} AND APPLICATION_FLAG<>'D';",
                                 glbCompanyID, glbAppInfo.SHIP_ID, getDeptCode(), "")
            cmd.ExecuteNonQuery()
        Finally
            Call closeDatabase(cnn)
            Call subDispose(cmd)
        End Try
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

End Module
