Imports FarPoint.Win.Spread

''' <summary>
''' Detail dialog for one IHM_Master record, the one under the active row of the main form's sprIHM
''' spread. On load it fills the lookup combos and then shows that record read-only. The buttons
''' switch it into modify or append mode, and Save writes the record with an UPDATE or INSERT. The
''' dialog then moves the spread's active row to the saved record and updates the main form's "n /
''' total" status text. Previous and Next step the spread's active row and reload the detail from
''' it.
''' </summary>
Public Class frmIHMPartsDetail
    ''' <summary>
    ''' Logger shared by all instances; every method writes TRACE lines on entry and exit.
    ''' </summary>
    Private Shared ReadOnly log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' Backing tables for the combos: cmbDT1 equipment, cmbDT2 M_CRITICAL for cmbTMSA1, cmbDT3
    ''' stores, cmbDT4 M_CATEGORY for cmbTMSA2, cmbDT5 IHM part, cmbDT6 IHM table. All are filled in
    ''' setComboData and disposed in FormClosed.
    ''' </summary>
    Private cmbDT1 As DataTable
    Private cmbDT2 As DataTable
    Private cmbDT3 As DataTable
    Private cmbDT4 As DataTable
    Private cmbDT5 As DataTable
    Private cmbDT6 As DataTable
    ''' <summary>
    ''' Per-column sizes for each owner-drawn combo. setComboData measures them and passes them to
    ''' upGetHabaTotal for DropDownWidth. cmb_DrawItem passes them to cmb_DrawItemSub with a column
    ''' count of 2 for equipment and 3 for the rest.
    ''' </summary>
    Private haba1(1) As SizeF
    Private haba2(2) As SizeF
    Private haba3(2) As SizeF
    Private haba4(4) As SizeF
    Private haba5(2) As SizeF
    Private haba6(2) As SizeF

    ''' <summary>
    ''' 0 = view, 1 = modify, 2 = append. SaveIHM chooses UPDATE or INSERT by this value, setEditOn
    ''' chooses whether the key fields unlock, and Previous/Next check it to decide whether to save
    ''' first.
    ''' </summary>
    Private cmnIHMEditMode As Integer = 0
    ''' <summary>
    ''' IHM_PARTS_Master_ID of the shown record. setIHMDetail reads it from column 23 of the
    ''' spread's active row, and the UPDATE WHERE clause uses it. Append replaces it with a newly
    ''' generated key so the saved row can be found in the spread afterwards.
    ''' </summary>
    Private cmnSerial As String = ""
    ''' <summary>
    ''' Raised while setIHMDetail pushes database values into the controls, and lowered again
    ''' afterwards.
    ''' </summary>
    Private m_SkipEvent As Boolean = False
    ''' <summary>
    ''' Holds txtPartsName's text as it was when editing began.
    ''' </summary>
    Private OldPartsCode As String

    ''' <summary>
    ''' InitializeComponent must run first, since every caption below writes to controls it creates.
    ''' </summary>
    Public Sub New()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        '===== デザイナサポート
        InitializeComponent()

        '===== translate into Japanese
        lblTMSA.Text = getControlValue("CONTROL_VAL1")
        ' With LANG 1 every label and button caption is swapped for Japanese text. Any other value
        ' keeps the designer captions.
        If glbAppInfo.LANG = 1 Then
            setJText(Me, "部品データ詳細", True, 0)
            setJText(lblCode, "コード", True, 0)
            setJText(lblEquipment, "機器名称", True, 0)
            setJText(lblParts, "部品名称", True, 0)
            setJText(lblPartCode, "メーカーコード", True, 0)
            setJText(lblFinishedPlan, "完成図書", True, 0)
            setJText(lblDrawingNo, "図面番号", True, 0)
            setJText(lblMaterials, "物質", True, 0)
            setJText(lblUnit, "単位", True, 0)
            setJText(lblWork, "稼働数", True, 0)
            setJText(lblSTD, "標準在庫数", True, 0)
            setJText(lblONHND, "実在庫数", True, 0)
            setJText(lblStore, "保管場所", True, 0)
            setJText(lblPWU, "使用場所", True, 0)
            setJText(lblIHMPart, "IHMパート", True, 0)
            setJText(lblIHMTable, "IHMテーブル", True, 0)
            setJText(lblRemarks, "備考", True, 0)

            setJText(btnPrevious, "<<前へ", True, 0)
            setJText(btnNext, "次へ>>", True, 0)
            setJText(btnModify, "修正", True, 0)
            setJText(btnAppend, "追加", True, 0)
            setJText(btnSave, "保存", True, 0)
            setJText(btnCancel, "キャンセル", True, 0)
            setJText(btnDelete, "削除", True, 0)
            setJText(btnClose, "閉じる", True, 0)
        End If
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Combos are filled before the record is shown because setIHMDetail sets SelectedValue against
    ''' the bound tables. setIHMDetail_Append also reads Items(0) of the equipment and store combos.
    ''' </summary>
    Private Sub frmIHMPartsDetail_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        '=== max length of equip code
        cmbEquipCode.MaxLength = glbEquipLen
        ' Matches the exact-length check in checkIHMEdit, so the box cannot accept more characters
        ' than a valid code has.
        txtIHMPartsCode.MaxLength = cnstIHMItemLen

        '=== コンボ設定
        setComboData()

        '===== 部品表示
        m_SkipEvent = True
        ' False means the spread has no active row and the dialog was not opened for append, so
        ' there is nothing to show and the dialog closes.
        If setIHMDetail() Then
            '
        Else
            ' This early path leaves m_SkipEvent raised because the form is closing anyway.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Me.Close()
            Exit Sub
        End If
        m_SkipEvent = False

        '===== モード設定
        setEditOff()

    End Sub

    ''' <summary>
    ''' Runs after Load has displayed the active record. Clicking Modify or Append here makes the
    ''' dialog open directly in that mode; any other glbIHMOpenMode leaves it in view mode.
    ''' </summary>
    Private Sub frmIHMDetail_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        '====== 追加なら追加
        Select Case glbIHMOpenMode
            Case 1 '=== modify
                btnModify.PerformClick()
            Case 2 '=== append
                btnAppend.PerformClick()
        End Select
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Releases the six combo tables before disposing the form itself.
    ''' </summary>
    Private Sub frmIHMDetail_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        '===== DT の破棄
        subDispose(cmbDT1)
        subDispose(cmbDT2)
        subDispose(cmbDT3)
        subDispose(cmbDT4)
        subDispose(cmbDT5)
        subDispose(cmbDT6)

        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' The mode must be 2 before setEditOn, which unlocks the equipment and parts code only outside
    ''' mode 1. The defaults replace whatever record was on screen.
    ''' </summary>
    Private Sub btnAppend_Click(sender As System.Object, e As System.EventArgs) Handles btnAppend.Click
        cmnIHMEditMode = 2
        setIHMDetail_Append()
        setEditOn()
    End Sub

    ''' <summary>
    ''' Keeps the loaded values. Mode 1 makes setEditOn lock the equipment and parts code, because
    ''' those identify the row being updated.
    ''' </summary>
    Private Sub btnModify_Click(sender As System.Object, e As System.EventArgs) Handles btnModify.Click
        cmnIHMEditMode = 1
        setEditOn()
    End Sub

    ''' <summary>
    ''' After deletion the detail is reloaded from whatever row the spread's active row now points
    ''' to. If setIHMDetail returns False here (no active row), the result is ignored.
    ''' </summary>
    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
        deleteIHMParts_Detail()
        setIHMDetail()
    End Sub

    ''' <summary>
    ''' Validation runs before any write. On success the dialog returns to view mode and the
    ''' spread's active row is moved to the saved record.
    ''' </summary>
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        If checkIHMEdit() Then
            If SaveIHM() Then
                cmnIHMEditMode = 0
                setEditOff()
                Dim iBackcolumn As Integer
                Dim spIHM As FpSpread = Nothing
                Dim sheet0 As SheetView
                Dim maxrows As Integer

                ' SYSMODE 0 uses one main form's spread and presets iBackcolumn to 1; any other
                ' mode uses the other main form and leaves it 0.
                If glbAppInfo.SYSMODE = 0 Then              'DALTETEC Mode
                    spIHM = frmMain_DALTETEC.sprIHM
                    iBackcolumn = 1
                Else                                        'HQS Mode
                    spIHM = frmMain_HQS.sprIHM
                End If
                sheet0 = spIHM.Sheets(0)
                maxrows = spIHM.Sheets(0).RowCount

                Dim activerow As Integer = spIHM.Sheets(0).ActiveRowIndex

                Dim iFindRow As Integer
                ' First finds the equipment code in column 1 from row 0. The second search looks
                ' for the parts code in column 2, starting at that found row. The result is the
                ' first row at or after the equipment match whose parts code matches.
                spIHM.Search(0, cmbEquipCode.SelectedValue, True, True, False, False, False, False, 0, 1, maxrows - 1, 1, iFindRow, iBackcolumn)
                spIHM.Search(0, Me.txtIHMPartsCode.Text, True, True, False, False, False, False, iFindRow, 2, maxrows - 1, 2, iFindRow, iBackcolumn)

                spIHM.Sheets(0).ActiveRowIndex = iFindRow
                spIHM.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Left)

                If glbAppInfo.SYSMODE = 0 Then
                    ' Status shows one-based position over total; for example, active index 4 in
                    ' 20 rows reads "5 / 20".
                    frmMain_DALTETEC.stsDBSIZE.Text = (spIHM.Sheets(0).ActiveRowIndex + 1).ToString() & " / " & spIHM.Sheets(0).RowCount.ToString()
                    frmMain_DALTETEC.StatusStrip1.Refresh()
                Else
                    frmMain_HQS.stsDBSIZE.Text = (spIHM.Sheets(0).ActiveRowIndex + 1).ToString() & " / " & spIHM.Sheets(0).RowCount.ToString()
                    frmMain_HQS.StatusStrip1.Refresh()
                End If

                ' The detail is reloaded only when the located row differs from the one active
                ' before the search, so the form matches the newly selected row.
                If activerow <> iFindRow Then
                    setIHMDetail()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' An empty spread means the dialog was opened only to append, so cancelling closes it instead
    ''' of returning to a view of nothing.
    ''' </summary>
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Dim spIHM As FarPoint.Win.Spread.FpSpread = Nothing

        If glbAppInfo.SYSMODE = 0 Then              'DALTETEC Mode
            spIHM = frmMain_DALTETEC.sprIHM
        Else                                        'HQS Mode
            spIHM = frmMain_HQS.sprIHM
        End If
        If spIHM.Sheets(0).Rows.Count <= 0 Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
            Exit Sub
        End If
        ' Editing or append defaults are discarded by re-reading the active row's record from the
        ' database.
        If cmnIHMEditMode <> 0 Then
            setIHMDetail()
        End If
        cmnIHMEditMode = 0
        setEditOff()
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns False only when the spread has no active row and the open mode is not append.
    ''' Otherwise it fills the controls and returns True. If the query matches no row, True is still
    ''' returned and the controls keep their previous values.
    ''' </summary>
    Private Function setIHMDetail() As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim rs As Object = Nothing
        Dim cn1 As Object
        Dim cm1 As Object = Nothing
        Dim readBuff As String = ""
        Dim spIHM As FarPoint.Win.Spread.FpSpread = Nothing
        Dim iBackcolumn As Integer

        If glbAppInfo.SYSMODE = 0 Then              'DALTETEC Mode
            spIHM = frmMain_DALTETEC.sprIHM
            iBackcolumn = 23
        Else                                        'HQS Mode
            spIHM = frmMain_HQS.sprIHM
            iBackcolumn = 23
        End If

        ' An empty spread in append open mode still succeeds, because blank defaults are shown
        ' instead of a record.
        If spIHM.Sheets(0).ActiveRowIndex < 0 Then          'if no item in spread (DALTETEC mode)
            If glbIHMOpenMode = 2 Then
                setIHMDetail_Append()
                log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
                Return True
            Else
                log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
                Return False
            End If
        End If

        ' Column 23 holds the master ID in both SYSMODEs; the save and relocate logic in SaveIHM
        ' scans the same column.
        cmnSerial = spIHM.Sheets(0).GetValue(spIHM.Sheets(0).ActiveRowIndex, iBackcolumn)
        Console.WriteLine("setIHMDetail() serial={0}", cmnSerial)

        ' The DEPT_CODE filter is 'E', or its negation when INIT_DEPT is 0. Replace swaps every
        ' "='E'" in the text, and there is exactly one here.
        readBuff = "SELECT * FROM IHM_Master "
        readBuff &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        readBuff &= "AND IHM_PARTS_Master_ID='" & cmnSerial & "';"

        If glbAppInfo.INIT_DEPT = 0 Then                'if ship_dock mode
            readBuff = Replace(readBuff, "='E'", "<>'E'")
        End If

        cn1 = openDatabase(glbCNN_SHPDB)
        setCommandObj(cm1, cn1, readBuff)
        rs = setDataReader(cm1)

        ' Only the first matching row is read.
        If rs.Read Then

            ' The OPEN and CLOSE calls bracket the GET lookup used for lbltStore below, so keep
            ' GET between them.
            getStoresShortName("OPEN", 0)        'OP

            ' If the stored code is not among the combo's Equip_Code values, SelectedValue ends up
            ' Nothing. GetOrgEquipCode then supplies an alternative code to select; the code's own
            ' comment marks this case as old data.
            cmbEquipCode.SelectedValue = NULLToZERO(rs.Item("Equip_Code"))
            Dim OrgEquipCode As String = ""
            If cmbEquipCode.SelectedValue Is Nothing Then           '旧データ
                GetOrgEquipCode(DECODE_Str(rs.Item("Equip_Code")), OrgEquipCode)
                cmbEquipCode.SelectedValue = OrgEquipCode
            End If

            Me.txtIHMPartsCode.Text = DECODE_Str(rs.Item("IHM_PARTS_CODE"))
            lbltEquipment.Text = DECODE_Str(rs.Item("Equip_Name"))
            txtPartsName.Text = DECODE_Str(rs.Item("PARTS_NAME"))

            txtMFGCode.Text = DECODE_Str(rs.Item("Mfg_Code"))
            txtFinishedPlan.Text = DECODE_Str(rs.Item("Finished_Plan"))
            txtDrawingNo1.Text = DECODE_Str(rs.Item("Dwg_No1"))
            txtDrawingNo2.Text = DECODE_Str(rs.Item("Dwg_No2"))
            txtMaterials.Text = DECODE_Str(rs.Item("MATERIALS"))

            cmbTMSA1.SelectedValue = NULLToZERO(rs.Item("Category_ID"))
            cmbTMSA2.SelectedValue = NULLToZERO(rs.Item("Category_ID2"))
            cmbTMSA3.SelectedValue = NULLToZERO(rs.Item("Category_ID3"))

            txtUnit.Text = DECODE_Str(rs.Item("UNIT"))
            ' Counts are shown with thousands separators, for example 1234 becomes "1,234".
            ' txt_MouseDown strips the commas again when an editable box is clicked.
            txtWork.Text = Format(NULLToZERO(rs.Item("WORKING")), "#,##0")
            txtSTD.Text = Format(NULLToZERO(rs.Item("STD")), "#,##0")
            txtONHND.Text = Format(NULLToZERO(rs.Item("ONHND")), "#,##0")

            cmbStore.SelectedValue = NULLToZERO(rs.Item("Stores_master_id"))
            txtStoreCode2.Text = DECODE_Str(rs.Item("Stores_Code2"))
            lbltStore.Text = getStoresShortName("GET", rs.Item("Stores_master_id"))

            txtPWU.Text = DECODE_Str(rs.Item("PARTS_WHERE_USED"))
            cmbIHMPart.SelectedValue = NULLToZERO(rs.Item("IHM_PART_ID"))
            cmbIHMTable.SelectedValue = NULLToZERO(rs.Item("IHM_TABLE_ID"))
            ' The flags are assigned straight from the row, with no null conversion. Assigning
            ' them fires chkSMD_CheckedChanged: if both SMD and MD are stored True, setting MD
            ' afterwards clears SMD on screen.
            chkSMD.Checked = rs.Item("SMD")
            chkMD.Checked = rs.Item("MD")
            chkSDoc.Checked = rs.Item("SDoc")

            txtRemarks.Text = DECODE_Str(rs.Item("Remarks"))
            getStoresShortName("CLOSE", 0)
        End If

        ' The reader, connection and command are released even when no row was found.
        closeDataReader(rs)
        closeDatabase(cn1)
        subDispose(rs)
        subDispose(cm1)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return True
    End Function

    ''' <summary>
    ''' Fills the controls with blank values for a new record. This requires the equipment and store
    ''' combos to hold at least one row, since Items(0) is read from each.
    ''' </summary>
    Private Sub setIHMDetail_Append()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim rowdata As DataRowView
        Dim orgEquipCode As String = ""
        Dim orgEquipName As String = ""

        ' orgEquipCode was just set to "", so the first equipment row always supplies the default
        ' code and its name for the label.
        If (orgEquipCode = "") Then
            rowdata = cmbEquipCode.Items.Item(0)        '--- get base code from first rec. of combobox
            orgEquipCode = rowdata.Item("Equip_Code")
            orgEquipName = rowdata.Item("Equip_Name")
        End If

        cmbEquipCode.SelectedValue = orgEquipCode
        txtIHMPartsCode.Text = ""
        lbltEquipment.Text = orgEquipName
        txtPartsName.Text = ""
        txtMFGCode.Text = ""
        txtFinishedPlan.Text = ""
        txtDrawingNo1.Text = ""
        txtDrawingNo2.Text = ""
        txtMaterials.Text = ""
        ' 0 selects the blank row that setComboData inserts at the top of cmbDT2 and cmbDT4.
        cmbTMSA1.SelectedValue = 2
        cmbTMSA2.SelectedValue = 0                             '--- default code = ALL
        cmbTMSA3.SelectedValue = 0                             '--- default code = ALL
        txtUnit.Text = ""
        txtWork.Text = Format(0, "#,##0")
        txtSTD.Text = Format(0, "#,##0")
        txtONHND.Text = Format(0, "#,##0")

        ' The first store row becomes the default. Its name goes to lbltStore directly because the
        ' DropDownClosed handler does not fire here.
        rowdata = cmbStore.Items.Item(0)
        cmbStore.SelectedValue = NULLToZERO(rowdata.Item("STORES_Master_ID"))
        txtStoreCode2.Text = ""
        lbltStore.Text = DECODE_Str(rowdata.Item("Stores_Name"))

        txtPWU.Text = ""
        ' 0 in the IHM table combo selects its inserted blank row. The IHM part combo has no such
        ' row, so its default is the row with ID 1.
        cmbIHMPart.SelectedValue = 1
        cmbIHMTable.SelectedValue = 0
        chkSMD.Checked = False
        chkMD.Checked = False
        chkSDoc.Checked = False
        txtRemarks.Text = ""

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Fills the equipment, critical, category, IHM part and IHM table combos from the common
    ''' database, then the stores combo from the ship database. Each step disposes the previous
    ''' adapter before creating the next, and the command is reused with only its SQL changed. Each
    ''' owner-drawn combo gets a drop-down width from measured sample strings.
    ''' </summary>
    Private Sub setComboData()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cn1 As Object
        Dim cm1 As Object = Nothing
        Dim da1 As Object = Nothing
        Dim readBuff As String
        Dim newrow As DataRow = Nothing
        ' Used only for MeasureString and disposed at the end.
        Dim habaGraphics As System.Drawing.Graphics = Me.CreateGraphics

        cn1 = openDatabase(glbCNN_CMNDB)
        setCommandObj(cm1, cn1, "")

        ' Only equipment flagged SPICS_USE appears. SaveIHM sets that flag on the equipment of
        ' every saved record.
        readBuff = "SELECT Equip_Code, Equip_Name FROM M_EQUIPMENT "
        readBuff &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' AND SPICS_USE=TRUE "
        readBuff &= "ORDER BY Equip_Code;"

        If glbAppInfo.INIT_DEPT = 0 Then                'if ship_dock mode
            readBuff = Replace(readBuff, "='E'", "<>'E'")
        End If

        setCommandObj(cm1, Nothing, readBuff)
        da1 = setDataAdapter(cm1, cmbDT1)

        cmbEquipCode.DisplayMember = "Equip_Name"
        cmbEquipCode.ValueMember = "Equip_Code"
        cmbEquipCode.DataSource = cmbDT1
        cmbEquipCode.DrawMode = DrawMode.OwnerDrawFixed
        ' Each column width is the width of a sample string plus 4. The code column uses
        ' glbEquipLen 'W' characters and the name column uses 50 '#' characters. upGetHabaTotal is
        ' given the column count and the array to total.
        haba1(0) = habaGraphics.MeasureString(StrDup(glbEquipLen, "W"), cmbEquipCode.Font)
        haba1(0).Width += 4
        haba1(1) = habaGraphics.MeasureString(StrDup(50, "#"), cmbEquipCode.Font)
        haba1(1).Width += 4
        cmbEquipCode.DropDownWidth = upGetHabaTotal(2, haba1)

        readBuff = "SELECT CRITICAL_ID, CRITICAL_CODE, CRITICAL_NAME_E FROM M_CRITICAL "
        readBuff &= "ORDER BY CRITICAL_CODE;"

        setCommandObj(cm1, Nothing, readBuff)
        subDispose(da1)
        da1 = setDataAdapter(cm1, cmbDT2)

        cmbTMSA1.DisplayMember = "CRITICAL_CODE"
        cmbTMSA1.ValueMember = "CRITICAL_ID"
        cmbTMSA1.DataSource = cmbDT2

        ' A blank row with ID 0 is put at index 0, so a stored 0 selects an empty entry. Append
        ' mode relies on this for its defaults.
        newrow = cmbDT2.NewRow
        newrow.Item("CRITICAL_ID") = 0
        newrow.Item("CRITICAL_CODE") = ""
        newrow.Item("CRITICAL_NAME_E") = ""
        cmbDT2.Rows.InsertAt(newrow, 0)

        cmbTMSA1.DrawMode = DrawMode.OwnerDrawFixed
        haba2(0) = habaGraphics.MeasureString(StrDup(1, "#"), cmbTMSA1.Font)
        ' The ID column is given zero width, leaving only the code and name columns to take space.
        haba2(0).Width = 0
        haba2(1) = habaGraphics.MeasureString(StrDup(2, "#"), cmbTMSA1.Font)
        haba2(1).Width += 4
        haba2(2) = habaGraphics.MeasureString(StrDup(50, "#"), cmbTMSA1.Font)
        haba2(2).Width += 4
        cmbTMSA1.DropDownWidth = upGetHabaTotal(3, haba2)

        readBuff = "SELECT CATEGORY_NO, CATEGORY_CODE, CATEGORY_NAME_E FROM M_CATEGORY "
        readBuff &= "WHERE COMPANY_ID=" & glbCompanyID & " "
        readBuff &= "ORDER BY CATEGORY_CODE;"

        setCommandObj(cm1, Nothing, readBuff)
        subDispose(da1)
        da1 = setDataAdapter(cm1, cmbDT4)

        cmbTMSA2.DisplayMember = "CATEGORY_CODE"
        cmbTMSA2.ValueMember = "CATEGORY_NO"
        cmbTMSA2.DataSource = cmbDT4

        newrow = cmbDT4.NewRow
        newrow.Item("CATEGORY_NO") = 0
        newrow.Item("CATEGORY_CODE") = ""
        newrow.Item("CATEGORY_NAME_E") = ""
        cmbDT4.Rows.InsertAt(newrow, 0)

        cmbTMSA2.DrawMode = DrawMode.OwnerDrawFixed
        haba4(0) = habaGraphics.MeasureString(StrDup(1, "#"), cmbTMSA2.Font)
        haba4(0).Width = 0
        haba4(1) = habaGraphics.MeasureString(StrDup(1, "#"), cmbTMSA2.Font)
        haba4(1).Width += 4
        haba4(2) = habaGraphics.MeasureString(StrDup(50, "#"), cmbTMSA2.Font)
        haba4(2).Width += 4
        cmbTMSA2.DropDownWidth = upGetHabaTotal(3, haba4)

        ' Chooses the description column name by language: LANG 0 gives DESCRIPTION, any other
        ' value gives DESCRIPTION_J. The name is spliced into both SELECTs below and used as the
        ' column key of cmbDT6's blank row.
        Dim Lang As String = IIf(glbAppInfo.LANG = 0, "DESCRIPTION", "DESCRIPTION_J")

        readBuff = "SELECT IHM_PART_ID, PART_TYPE, " & Lang & " FROM M_IHM_Part "
        readBuff &= "ORDER BY IHM_PART_ID;"

        setCommandObj(cm1, Nothing, readBuff)
        subDispose(da1)
        da1 = setDataAdapter(cm1, cmbDT5)

        cmbIHMPart.DisplayMember = "PART_TYPE"
        cmbIHMPart.ValueMember = "IHM_PART_ID"
        cmbIHMPart.DataSource = cmbDT5

        cmbIHMPart.DrawMode = DrawMode.OwnerDrawFixed
        haba5(0) = habaGraphics.MeasureString(StrDup(1, "W"), cmbIHMPart.Font)
        haba5(0).Width = 0
        haba5(1) = habaGraphics.MeasureString(StrDup(3, "W"), cmbIHMPart.Font)
        haba5(1).Width += 4
        haba5(2) = habaGraphics.MeasureString(StrDup(35, "W"), cmbIHMPart.Font)
        haba5(2).Width += 4
        cmbIHMPart.DropDownWidth = upGetHabaTotal(3, haba5)

        readBuff = "SELECT IHM_TABLE_ID, TABLE_TYPE, " & Lang & " FROM M_IHM_Table "
        readBuff &= "ORDER BY IHM_TABLE_ID;"

        setCommandObj(cm1, Nothing, readBuff)
        subDispose(da1)
        da1 = setDataAdapter(cm1, cmbDT6)

        cmbIHMTable.DisplayMember = "TABLE_TYPE"
        cmbIHMTable.ValueMember = "IHM_TABLE_ID"
        cmbIHMTable.DataSource = cmbDT6

        newrow = cmbDT6.NewRow
        newrow.Item("IHM_TABLE_ID") = 0
        newrow.Item("TABLE_TYPE") = ""
        ' Uses the same language-dependent column name that the SELECT returned, so the blank row
        ' fills an existing column.
        newrow.Item(Lang) = ""
        cmbDT6.Rows.InsertAt(newrow, 0)

        cmbIHMTable.DrawMode = DrawMode.OwnerDrawFixed
        haba6(0) = habaGraphics.MeasureString(StrDup(1, "#"), cmbIHMTable.Font)
        haba6(0).Width = 0
        haba6(1) = habaGraphics.MeasureString(StrDup(3, "#"), cmbIHMTable.Font)
        haba6(1).Width += 4
        haba6(2) = habaGraphics.MeasureString(StrDup(35, "W"), cmbIHMTable.Font)
        haba6(2).Width += 4
        cmbIHMTable.DropDownWidth = upGetHabaTotal(3, haba6)

        ' The common-database connection is finished; stores live in the ship database, opened
        ' next.
        closeDatabase(cn1)
        subDispose(cm1)

        cn1 = openDatabase(glbCNN_SHPDB)
        setCommandObj(cm1, cn1, "")

        ' The same DEPT_CODE rule as the record query applies, so the store list matches the
        ' department scope of the records.
        readBuff = "SELECT STORES_Master_ID, Stores_Code, Stores_Name FROM STORES_Master "
        readBuff &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        readBuff &= "ORDER BY Stores_Code;"

        If glbAppInfo.INIT_DEPT = 0 Then                'if ship_dock mode
            readBuff = Replace(readBuff, "='E'", "<>'E'")
        End If

        setCommandObj(cm1, Nothing, readBuff)
        subDispose(da1)
        da1 = setDataAdapter(cm1, cmbDT3)

        cmbStore.DisplayMember = "Stores_Code"
        cmbStore.ValueMember = "STORES_Master_ID"
        cmbStore.DataSource = cmbDT3

        cmbStore.DrawMode = DrawMode.OwnerDrawFixed
        haba3(0) = habaGraphics.MeasureString(StrDup(1, "#"), cmbStore.Font)
        haba3(0).Width = 0
        haba3(1) = habaGraphics.MeasureString(StrDup(5, "#"), cmbStore.Font)
        haba3(1).Width += 4
        haba3(2) = habaGraphics.MeasureString(StrDup(50, "#"), cmbStore.Font)
        haba3(2).Width += 4
        cmbStore.DropDownWidth = upGetHabaTotal(3, haba3)

        closeDatabase(cn1)
        subDispose(da1)
        subDispose(cm1)
        habaGraphics.Dispose()
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Puts the form in view mode. Navigation is shown, Save and Cancel are hidden, and every input
    ''' is locked and taken out of the tab order. Append, Modify and Delete show only when the user
    ''' is not AUTHOR 5 and SYSMODE is 0.
    ''' </summary>
    Private Sub setEditOff()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim fxAUTH As Boolean = False
        fxAUTH = False
        If glbAppInfo.AUTHOR = 5 Then                    ' if Auth_demo
            fxAUTH = True
        End If

        ' glbSkipEvnt stays raised while control states change and is lowered at the end.
        glbSkipEvnt = True
        pnlDetail.BackColor = SystemColors.Control

        btnPrevious.Visible = True
        btnNext.Visible = True

        ' AUTHOR 5 hides the edit buttons whatever the SYSMODE; otherwise SYSMODE 0 shows them and
        ' other modes hide them.
        If fxAUTH Then                              '2013/09/05
            btnAppend.Visible = False
            btnModify.Visible = False
            btnDelete.Visible = False
        ElseIf glbAppInfo.SYSMODE = 0 Then        'DALTETEC Host
            btnAppend.Visible = True
            btnModify.Visible = True
            btnDelete.Visible = True
        Else                                        'HQS Host
            btnAppend.Visible = False
            btnDelete.Visible = False
            btnModify.Visible = False
        End If
        btnSave.Visible = False
        btnCancel.Visible = False
        btnClose.Visible = True

        ' Combos are disabled while text boxes are only made ReadOnly. This lets txt_MouseDown
        ' still catch clicks on the text boxes in view mode.
        cmbEquipCode.Enabled = False
        txtIHMPartsCode.ReadOnly = True
        txtIHMPartsCode.TabStop = False

        txtPartsName.ReadOnly = True
        txtPartsName.TabStop = False

        txtMFGCode.ReadOnly = True
        txtMFGCode.TabStop = False

        txtFinishedPlan.ReadOnly = True
        txtFinishedPlan.TabStop = False

        txtDrawingNo1.ReadOnly = True
        txtDrawingNo2.ReadOnly = True
        txtDrawingNo1.TabStop = False
        txtDrawingNo2.TabStop = False

        txtMaterials.ReadOnly = True
        txtMaterials.TabStop = False

        cmbTMSA1.Enabled = False
        cmbTMSA2.Enabled = False
        cmbTMSA3.Enabled = False
        cmbTMSA1.TabStop = False
        cmbTMSA2.TabStop = False
        cmbTMSA3.TabStop = False

        txtUnit.ReadOnly = True
        txtUnit.TabStop = False

        txtWork.ReadOnly = True
        txtSTD.ReadOnly = True
        txtONHND.ReadOnly = True
        txtWork.TabStop = False
        txtSTD.TabStop = False
        txtONHND.TabStop = False

        cmbStore.Enabled = False
        txtStoreCode2.ReadOnly = True
        cmbStore.TabStop = False
        txtStoreCode2.TabStop = False

        txtPWU.ReadOnly = True
        txtPWU.TabStop = False
        cmbIHMTable.Enabled = False
        cmbIHMPart.Enabled = False
        cmbIHMTable.TabStop = False
        cmbIHMPart.TabStop = False

        chkSMD.Enabled = False
        chkMD.Enabled = False
        chkSDoc.Enabled = False
        chkSMD.TabStop = False
        chkMD.TabStop = False
        chkSDoc.TabStop = False

        txtRemarks.ReadOnly = True
        txtRemarks.TabStop = False

        glbSkipEvnt = False
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Puts the form in edit mode with a pale green panel. Navigation and the edit buttons are
    ''' hidden, and Save and Cancel are shown. All fields unlock except the equipment and parts
    ''' code, which unlock only when the mode is not 1. cmnIHMEditMode must already be set before
    ''' this is called.
    ''' </summary>
    Private Sub setEditOn()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        glbSkipEvnt = True
        pnlDetail.BackColor = Color.PaleGreen

        btnPrevious.Visible = False
        btnNext.Visible = False
        btnModify.Visible = False
        btnAppend.Visible = False
        btnDelete.Visible = False
        btnSave.Visible = True
        btnCancel.Visible = True
        btnClose.Visible = True

        ' Mode 1 keeps the equipment and parts code locked because the UPDATE keeps those columns.
        ' Any other mode, in practice 2, lets the user choose them for the INSERT.
        Select Case cmnIHMEditMode
            Case 1                              '=== modify mode
                cmbEquipCode.Enabled = False
                txtIHMPartsCode.ReadOnly = True
                txtIHMPartsCode.TabStop = False
            Case Else                           '=== append mode
                cmbEquipCode.Enabled = True
                txtIHMPartsCode.ReadOnly = False
                txtIHMPartsCode.TabStop = True
        End Select

        txtPartsName.ReadOnly = False
        txtPartsName.TabStop = True

        txtMFGCode.ReadOnly = False
        txtMFGCode.TabStop = True

        txtFinishedPlan.ReadOnly = False
        txtFinishedPlan.TabStop = True

        txtDrawingNo1.ReadOnly = False
        txtDrawingNo2.ReadOnly = False
        txtDrawingNo1.TabStop = True
        txtDrawingNo2.TabStop = True

        txtMaterials.ReadOnly = False
        txtMaterials.TabStop = True

        cmbTMSA1.Enabled = True
        cmbTMSA2.Enabled = True
        cmbTMSA3.Enabled = True
        cmbTMSA1.TabStop = True
        cmbTMSA2.TabStop = True
        cmbTMSA3.TabStop = True

        txtUnit.ReadOnly = False
        txtUnit.TabStop = True

        txtWork.ReadOnly = False
        txtSTD.ReadOnly = False
        txtONHND.ReadOnly = False
        txtWork.TabStop = True
        txtSTD.TabStop = True
        txtONHND.TabStop = True

        cmbStore.Enabled = True
        txtStoreCode2.ReadOnly = False
        cmbStore.TabStop = True
        txtStoreCode2.TabStop = True

        txtPWU.ReadOnly = False
        txtPWU.TabStop = True
        cmbIHMTable.Enabled = True
        cmbIHMPart.Enabled = True
        cmbIHMTable.TabStop = True
        cmbIHMPart.TabStop = True

        chkSMD.Enabled = True
        chkMD.Enabled = True
        chkSDoc.Enabled = True
        chkSMD.TabStop = True
        chkMD.TabStop = True
        chkSDoc.TabStop = True

        txtRemarks.ReadOnly = False
        txtRemarks.TabStop = True

        ' Captured after the fields unlock, so it holds the value loaded before any edit.
        OldPartsCode = txtPartsName.Text

        glbSkipEvnt = False
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Returns True only when the equipment, parts code and parts name are filled and an IHM part
    ''' is chosen. The code must also have exactly cnstIHMItemLen characters, pass chkAlphanumeric,
    ''' and, in append mode, not already exist. A blank field falls through to the generic warning;
    ''' a format or duplicate failure jumps to InputErr.
    ''' </summary>
    Private Function checkIHMEdit() As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cntrl As System.Windows.Forms.TextBox = Nothing
        Dim cn1 As Object
        Dim cm1 As Object = Nothing
        Dim rs As Object = Nothing
        Dim readBuff As String

        ' This generic "blank" message is the default. Paths that reach the first warning block
        ' without replacing it show this text.
        glbMSG = setIfLangText("Some of the input items are remaining as blank.", "いくつかのデータが入力されてません。")

        ' A Nothing SelectedValue compares equal to "" in VB, so no selection also falls through
        ' to the warning.
        If cmbEquipCode.SelectedValue <> "" Then                '=== Equip_Codeが入力されている
            If DECODE_Str(txtIHMPartsCode.Text) = "" Then       '=== IHM_Parts_Codeが入力されている
                ' cntrl records which blank box should get focus after the warning.
                cntrl = txtIHMPartsCode
            ElseIf DECODE_Str(txtPartsName.Text) = "" Then      '=== Parts_Nameが入力されている
                cntrl = txtPartsName
            ElseIf cmbIHMPart.SelectedValue <> 0 Then           '=== IHMの入力有
                ' The length must match exactly; a code one character shorter or longer is
                ' rejected.
                If (DECODE_Str(txtIHMPartsCode.Text).Length <> cnstIHMItemLen) Then
                    glbMSG = setIfLangText("Please enter " & CStr(cnstIHMItemLen) & " digits for the Parts Number.",
                                           "パーツナンバーは" & CStr(cnstIHMItemLen) & "桁入力してください。")
                    GoTo InputErr
                End If
                If Not chkAlphanumeric(DECODE_Str(txtIHMPartsCode.Text)) Then
                    glbMSG = setIfLangText("Enter only alphanumerical Parts Number.",
                                           "パーツナンバーは大文字英数字のみを入力してください。")
                    GoTo InputErr
                End If
                ' Cleared so that a non-empty glbMSG after the duplicate query means a duplicate
                ' was found.
                glbMSG = ""

                '=== if same Parts Code exists
                SortCategory()

                cn1 = openDatabase(glbCNN_SHPDB)
                setCommandObj(cm1, cn1, "")

                '=== Add mode
                If cmnIHMEditMode = 2 Then
                    glbMSG = ""
                    readBuff = "SELECT * FROM IHM_Master "
                    readBuff &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                    readBuff &= "AND Equip_Code='" & cmbEquipCode.SelectedValue & "' "
                    readBuff &= "AND IHM_PARTS_Code='" & DECODE_Str(txtIHMPartsCode.Text) & "' "
                    readBuff &= "AND (APPLICATION_FLAG<>'D' OR APPLICATION_FLAG IS NULL);"
                    If glbAppInfo.INIT_DEPT = 0 Then                'if ship_dock mode
                        readBuff = Replace(readBuff, "='E'", "<>'E'")
                    End If

                    setCommandObj(cm1, Nothing, readBuff)
                    rs = setDataReader(cm1)
                    If rs.Read Then
                        glbMSG = setIfLangText("The entered code is already existing in master data." & vbCrLf & "Please confirm and input again",
                                               "コードはすでにマスターデータに存在します。" & vbCrLf & "確認のうえ再度入力してください。")
                    End If
                    closeDataReader(rs)
                End If

                closeDatabase(cn1)
                subDispose(rs)
                subDispose(cm1)

                If glbMSG <> "" Then
                    GoTo InputErr
                End If

                log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
                Return True
            End If
        End If

        '=== display a warning message
        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
        gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK,
                            MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))

        If Not IsNothing(cntrl) Then                '=== if some of input items are remaining as blank 
            cntrl.SelectAll()
            cntrl.Focus()
        End If

        log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return False

' Reached for length, character or duplicate failures. Focus returns to the equipment combo.
InputErr:
        '=== display a warning message
        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
        gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK,
                            MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
        cmbEquipCode.Select()
        cmbEquipCode.Focus()

        log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return False
    End Function

    ''' <summary>
    ''' Orders the two category selections so cmbTMSA2 holds the larger ID. For example, 3 and 5
    ''' become 5 and 3. Equal values, including 0 and 0, leave cmbTMSA2 as it is and set cmbTMSA3 to
    ''' -1. When cmbTMSA2 is already larger, the same values are written back.
    ''' </summary>
    Sub SortCategory()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim category2 As Long = cmbTMSA2.SelectedValue
        Dim category3 As Long = cmbTMSA3.SelectedValue
        If category2 = category3 Then                   'category2 = category3 の場合は category3 = 空白
            cmbTMSA3.SelectedValue = -1
        ElseIf category2 > category3 Then
            cmbTMSA2.SelectedValue = category2
            cmbTMSA3.SelectedValue = category3
        Else
            cmbTMSA3.SelectedValue = category2
            cmbTMSA2.SelectedValue = category3
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Writes the record with an UPDATE in mode 1 or an INSERT in mode 2. Any other mode returns
    ''' False without a message. It then sets SPICS_USE on the record's equipment in the common
    ''' database. In SYSMODE 0 it reloads the main list and moves the spread's active row to the
    ''' saved key. A database error shows the failing SQL, closes the dialog with Cancel, and
    ''' returns False.
    ''' </summary>
    Private Function SaveIHM() As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim strSQL As String
        Dim cn1 As Object
        Dim cm1 As Object = Nothing
        Dim da1 As Object = Nothing
        Dim tmpAppFlg As Object
        Dim fxUPD As Boolean
        Dim spIHM As FpSpread = Nothing
        Dim iBackcolumn As Long
        Dim currentrow As Integer
        Dim DispRec As Integer

        '========================================================================================
        '=== Main->Database Update Start
        tmpAppFlg = IIf(cmnIHMEditMode = 1, "M", "A")
        fxUPD = True

        Select Case cmnIHMEditMode
            Case 1
                ' The equipment and parts code are not in the SET list; the row is found by
                ' cmnSerial.
                strSQL = "UPDATE IHM_Master SET "
                strSQL &= "PARTS_NAME='" & DECODE_Str2(txtPartsName.Text) & "',"
                strSQL &= "Mfg_Code='" & DECODE_Str2(txtMFGCode.Text) & "',"
                strSQL &= "Finished_Plan='" & DECODE_Str2(txtFinishedPlan.Text) & "',"
                strSQL &= "Dwg_No1='" & DECODE_Str2(txtDrawingNo1.Text) & "',"
                strSQL &= "Dwg_No2='" & DECODE_Str2(txtDrawingNo2.Text) & "',"
                strSQL &= "MATERIALS='" & DECODE_Str2(txtMaterials.Text) & "',"
                strSQL &= "Category_ID=" & NULLToZERO(cmbTMSA1.SelectedValue) & ","
                strSQL &= "Category_ID2=" & NULLToZERO(cmbTMSA2.SelectedValue) & ","
                strSQL &= "Category_ID3=" & NULLToZERO(cmbTMSA3.SelectedValue) & ","
                strSQL &= "UNIT='" & DECODE_Str2(txtUnit.Text) & "',"
                strSQL &= "WORKING=" & CLng(NULLToZERO(txtWork.Text)) & ","
                strSQL &= "STD=" & CLng(NULLToZERO(txtSTD.Text)) & ","
                strSQL &= "ONHND=" & CLng(NULLToZERO(txtONHND.Text)) & ","
                strSQL &= "Stores_master_id=" & NULLToZERO(cmbStore.SelectedValue) & ","
                strSQL &= "Stores_Code2='" & DECODE_Str2(txtStoreCode2.Text) & "',"
                strSQL &= "PARTS_WHERE_USED='" & DECODE_Str2(txtPWU.Text) & "',"
                strSQL &= "IHM_PART_ID=" & NULLToZERO(cmbIHMPart.SelectedValue) & ","
                strSQL &= "IHM_TABLE_ID=" & NULLToZERO(cmbIHMTable.SelectedValue) & ","
                strSQL &= "SMD=" & chkSMD.Checked & ","
                strSQL &= "MD=" & chkMD.Checked & ","
                strSQL &= "SDoc=" & chkSDoc.Checked & ","
                strSQL &= "Remarks='" & DECODE_Str2(txtRemarks.Text) & "',"
                strSQL &= "application_flag='" & tmpAppFlg & "',"
                strSQL &= "UPDATE_DATE=" & DECODE_Date(Now, 10) & ","
                strSQL &= "UPDATE_USER='" & glbAppInfo.USER & "' "

                ' cmnSerial is the key that setIHMDetail read from the spread for the displayed
                ' record.
                strSQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND Ship_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                strSQL &= "AND IHM_PARTS_Master_ID='" & cmnSerial & "';"

                If glbAppInfo.INIT_DEPT = 0 Then                'if ship_dock mode
                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                End If

            Case 2
                ' The new key is "S_", the company code, "_", the ship code, "_" and a new GUID.
                ' Company code 3 and ship code 12 would give "S_3_12_" followed by the GUID text.
                ' It is stored in cmnSerial so the post-save search finds the new row.
                cmnSerial = "S_" & glbCompanyCODE.ToString & "_" & glbAppInfo.SHIP_CODE.ToString & "_" & System.Guid.NewGuid().ToString()

                strSQL = "INSERT INTO IHM_Master (COMPANY_ID,Ship_ID,DEPT_CODE,IHM_PARTS_Master_ID,IHM_PARTS_Code,PARTS_NAME"
                strSQL &= ",Equip_Code,Equip_Name,Mfg_Code,Finished_Plan,Dwg_No1,Dwg_No2,Materials,Category_ID,Category_ID2,Category_ID3,UNIT"
                strSQL &= ",Working,STD,ONHND,STORES_Master_ID,Stores_Code2,Parts_Where_Used,IHM_PART_ID,IHM_TABLE_ID,SMD,MD,SDoc,REMARKS,APPLICATION_FLAG,APPEND_DATE,APPEND_USER) "
                strSQL &= "VALUES ("
                strSQL &= glbCompanyID.ToString & ","
                strSQL &= glbAppInfo.SHIP_ID.ToString & ","
                ' INIT_DEPT 0 stores 'D', which satisfies the <>'E' filter used by every read in
                ' that mode. Other modes store 'E'.
                strSQL &= IIf(glbAppInfo.INIT_DEPT = 0, "'D'", "'E'") & ","
                strSQL &= "'" & cmnSerial & "',"
                strSQL &= "'" & DECODE_Str2(txtIHMPartsCode.Text) & "',"
                strSQL &= "'" & DECODE_Str2(txtPartsName.Text) & "',"
                strSQL &= "'" & DECODE_Str2(cmbEquipCode.SelectedValue) & "',"
                strSQL &= "'" & DECODE_Str2(lbltEquipment.Text) & "',"
                strSQL &= "'" & DECODE_Str2(txtMFGCode.Text) & "',"
                strSQL &= "'" & DECODE_Str2(txtFinishedPlan.Text) & "',"
                strSQL &= "'" & DECODE_Str2(txtDrawingNo1.Text) & "',"
                strSQL &= "'" & DECODE_Str2(txtDrawingNo2.Text) & "',"
                strSQL &= "'" & DECODE_Str2(txtMaterials.Text) & "',"
                strSQL &= NULLToZERO(cmbTMSA1.SelectedValue) & ","
                strSQL &= NULLToZERO(cmbTMSA2.SelectedValue) & ","
                strSQL &= NULLToZERO(cmbTMSA3.SelectedValue) & ","
                strSQL &= "'" & DECODE_Str2(txtUnit.Text) & "',"
                strSQL &= CLng(NULLToZERO(txtWork.Text)) & ","
                strSQL &= CLng(NULLToZERO(txtSTD.Text)) & ","
                strSQL &= CLng(NULLToZERO(txtONHND.Text)) & ","
                strSQL &= NULLToZERO(cmbStore.SelectedValue) & ","
                strSQL &= "'" & DECODE_Str2(txtStoreCode2.Text) & "',"
                strSQL &= "'" & DECODE_Str2(txtPWU.Text) & "',"
                strSQL &= NULLToZERO(cmbIHMPart.SelectedValue) & ","
                strSQL &= NULLToZERO(cmbIHMTable.SelectedValue) & ","
                ' Concatenating a Boolean writes its text form, True or False, into the SQL.
                strSQL &= chkSMD.Checked & ","
                strSQL &= chkMD.Checked & ","
                strSQL &= chkSDoc.Checked & ","
                strSQL &= "'" & DECODE_Str2(txtRemarks.Text) & "',"
                strSQL &= "'" & tmpAppFlg & "',"
                strSQL &= DECODE_Date(Now, 10) & ","
                strSQL &= "'" & glbAppInfo.USER & "'"
                strSQL &= ");"

            Case Else
                log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
                Return False
        End Select

        ' For DB_TYPE 1 every square bracket in the statement is turned into a backtick.
        If glbAppInfo.DB_TYPE = 1 Then      'if Accessdb
            strSQL = Replace(strSQL, "[", "`")
            strSQL = Replace(strSQL, "]", "`")
        End If

        ' The connection is closed in Finally whether or not the command throws. fxUPD records the
        ' failure for the check below.
        cn1 = openDatabase(glbCNN_SHPDB)
        Try
            setCommandObj(cm1, cn1, strSQL)
            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
            cm1.ExecuteNonQuery()
        Catch ex As Exception
            fxUPD = False
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
        Finally
            closeDatabase(cn1)
        End Try

        If fxUPD = False Then
            glbMSG = "DB ERROR:" & strSQL
            GoTo UpdateErr
        End If

        '========================================================================================
        Dim OrgEquipCode As String = ""
        ' Looks up the equipment code to flag, so the equipment combo's SPICS_USE filter keeps
        ' listing it.
        GetOrgEquipCode(cmbEquipCode.SelectedValue, OrgEquipCode)           '現在のEquip_Codeに切り替え
        cn1 = openDatabase(glbCNN_CMNDB)
        strSQL = "UPDATE M_EQUIPMENT SET SPICS_USE=TRUE "
        strSQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL &= "AND Equip_Code='" & OrgEquipCode & "';"

        If glbAppInfo.INIT_DEPT = 0 Then                'if ship_dock mode
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        Try
            setCommandObj(cm1, cn1, strSQL)
            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
            cm1.ExecuteNonQuery()
        Catch ex As Exception
            fxUPD = False
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
        Finally
            closeDatabase(cn1)
        End Try
        subDispose(da1)
        subDispose(cm1)

        If fxUPD = False Then
            glbMSG = "DB ERROR:" & strSQL
            GoTo UpdateErr
        End If

        '=== display updated data
        If glbAppInfo.SYSMODE = 0 Then
            checkIHMPartCheck(cmbIHMPart.SelectedValue)
            setIHMList()
            If frmMain_DALTETEC.sprIHM.Sheets(0).RowCount <= 0 Then
                fxUPD = False
            Else
                fxUPD = True
            End If
            frmMain_DALTETEC.btnIHMDPD.Enabled = fxUPD
            frmMain_DALTETEC.btnIHMModify.Enabled = fxUPD
            frmMain_DALTETEC.btnIHMDelete.Enabled = fxUPD
            frmMain_DALTETEC.btnPartsFilter.Enabled = fxUPD

            spIHM = frmMain_DALTETEC.sprIHM
            iBackcolumn = 23
        End If

        ' Scans column 23 for the saved key and stops at the first match, which becomes the active
        ' row.
        For currentrow = 0 To spIHM.Sheets(0).RowCount - 1
            If cmnSerial = spIHM.Sheets(0).Cells(currentrow, iBackcolumn).Value Then
                Exit For
            End If
        Next

        spIHM.Sheets(0).ActiveRowIndex = currentrow
        spIHM.Sheets(0).ActiveColumnIndex = 1

        spIHM.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

        ' An empty list shows "0 / 0" instead of a one-based position.
        If spIHM.Sheets(0).RowCount = 0 Then
            DispRec = 0
        Else
            DispRec = spIHM.Sheets(0).ActiveRowIndex + 1
        End If
        If glbAppInfo.SYSMODE = 0 Then
            frmMain_DALTETEC.stsDBSIZE.Text = DispRec.ToString() & " / " & spIHM.Sheets(0).RowCount.ToString()
            frmMain_DALTETEC.StatusStrip1.Refresh()
        Else
            frmMain_HQS.stsDBSIZE.Text = DispRec.ToString() & " / " & spIHM.Sheets(0).RowCount.ToString()
            frmMain_HQS.StatusStrip1.Refresh()
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return True
' The failure message includes the whole SQL text. The dialog then closes with Cancel, so callers
' such as Previous/Next must stop when False comes back.
UpdateErr:
        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
        gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK,
                            MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
        log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return False
    End Function

    ''' <summary>
    ''' Sends each owner-drawn combo's draw request to cmb_DrawItemSub by control name, with that
    ''' combo's column count and size array. Renaming a combo without changing the matching Case
    ''' sends it to Case Else, where nothing is drawn.
    ''' </summary>
    Private Sub cmb_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles _
        cmbEquipCode.DrawItem, cmbStore.DrawItem, _
        cmbTMSA1.DrawItem, cmbTMSA2.DrawItem, cmbIHMPart.DrawItem, _
        cmbIHMTable.DrawItem

        Select Case CType(sender, ComboBox).Name
            Case "cmbEquipCode"
                cmb_DrawItemSub(sender, e, 2, haba1)
            Case "cmbStore"
                cmb_DrawItemSub(sender, e, 3, haba3)
            Case "cmbTMSA1"
                cmb_DrawItemSub(sender, e, 3, haba4)
            Case "cmbTMSA2"
                cmb_DrawItemSub(sender, e, 3, haba2)
            Case "cmbIHMPart"
                cmb_DrawItemSub(sender, e, 3, haba5)
            Case "cmbIHMTable"
                cmb_DrawItemSub(sender, e, 3, haba6)
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Updates the equipment name label only when the drop-down closes on a selection. SaveIHM
    ''' inserts that label text as Equip_Name, so the label must follow the chosen code. Focus then
    ''' moves on to the parts code.
    ''' </summary>
    Private Sub cmbEquipCode_DropDownClosed(sender As Object, e As System.EventArgs) Handles cmbEquipCode.DropDownClosed
        If cmbEquipCode.SelectedIndex >= 0 Then
            Dim rowdata As DataRowView = cmbEquipCode.Items(cmbEquipCode.SelectedIndex)
            lbltEquipment.Text = rowdata.Item("Equip_Name")
            txtIHMPartsCode.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Shows the chosen store's name and moves on to the second store code; the name is read from
    ''' the selected row of cmbDT3.
    ''' </summary>
    Private Sub cmbStore_DropDownClosed(sender As Object, e As System.EventArgs) Handles cmbStore.DropDownClosed
        If cmbStore.SelectedIndex >= 0 Then
            Dim rowdata As DataRowView = cmbStore.Items(cmbStore.SelectedIndex)
            lbltStore.Text = rowdata.Item("Stores_Name")
            txtStoreCode2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Filters typing in the three count boxes: digits pass, and Escape, Space, Enter and Backspace
    ''' reach the inner check. Only Enter is acted on, as a move to the next field. Anything else is
    ''' replaced with Chr(0), which the box discards, so letters and commas cannot be typed.
    ''' </summary>
    Private Sub txtNumber_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtONHND.KeyPress, txtSTD.KeyPress, txtWork.KeyPress
        Dim keyAsc As Integer = Asc(e.KeyChar)

        Select Case keyAsc
            Case 48 To 57                       '=== 0～9
            Case Keys.Escape, Keys.Space, Keys.Enter, Keys.Back
                ' Enter is swallowed and turned into a Tab. The exception is txtSTD outside
                ' SYSMODE 0, where focus jumps to cmbTMSA1 only if that combo is enabled.
                If keyAsc = 13 Then
                    e.Handled = True
                    If sender.Equals(txtSTD) Then
                        If glbAppInfo.SYSMODE = 0 Then
                            SendKeys.Send("{TAB}")
                        Else
                            If cmbTMSA1.Enabled Then
                                cmbTMSA1.Focus()
                            End If
                        End If
                    Else
                        SendKeys.Send("{TAB}")
                    End If
                End If
            Case Else
                e.KeyChar = Chr(0)              '=== ignore other keys
        End Select
    End Sub

    ''' <summary>
    ''' Enter in these boxes is swallowed and turned into a Tab. Boxes not listed, such as
    ''' txtRemarks, txtUnit and txtIHMPartsCode, keep their default Enter behaviour.
    ''' </summary>
    Private Sub txtOther_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles _
        txtMaterials.KeyPress, txtPWU.KeyPress, txtDrawingNo1.KeyPress, txtDrawingNo2.KeyPress, txtFinishedPlan.KeyPress, _
        txtMFGCode.KeyPress, txtPartsName.KeyPress, txtStoreCode2.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                e.Handled = True
                SendKeys.Send("{TAB}")
            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' A click on a read-only box hides the caret, and in modify mode also tabs away, so the locked
    ''' parts code cannot look editable. A click on an editable count box strips its thousands
    ''' separators; for example, "1,234" becomes "1234".
    ''' </summary>
    Private Sub txt_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles _
    txtMaterials.MouseDown, txtPWU.MouseDown, txtRemarks.MouseDown, txtDrawingNo1.MouseDown, txtDrawingNo2.MouseDown, txtFinishedPlan.MouseDown, _
    txtMFGCode.MouseDown, txtPartsName.MouseDown, txtStoreCode2.MouseDown, _
    txtIHMPartsCode.MouseDown, txtUnit.MouseDown, _
    txtONHND.MouseDown, txtSTD.MouseDown, txtWork.MouseDown

        With CType(sender, TextBox)
            If .ReadOnly Then                       '=== if Read only...
                HideCaret(.Handle)
                If (cmnIHMEditMode = 1) Then        '=== if modify ... next to TabIndex
                    SendKeys.Send("{TAB}")
                End If
            Else                                    '=== if editable area
                If (sender.Equals(txtWork)) _
                Or (sender.Equals(txtSTD)) Or (sender.Equals(txtONHND)) Then        '=== numeric
                    .Text = .Text.Replace(",", "")      '=== remove commma seperator
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Steps to the previous spread row and reloads the detail. In SYSMODE 0 a modify in progress
    ''' is saved first, and the current edit mode is reapplied after the move. In other SYSMODEs the
    ''' dialog always returns to view mode, even when already on the first row.
    ''' </summary>
    Private Sub btnPrevious_Click(sender As System.Object, e As System.EventArgs) Handles btnPrevious.Click
        Dim spIHM As FpSpread = Nothing
        Dim Sheet As SheetView

        If glbAppInfo.SYSMODE = 0 Then
            spIHM = frmMain_DALTETEC.sprIHM
            If cmnIHMEditMode = 1 Then          '=== Modify
                ' A failed save has already closed the dialog, so nothing more may run.
                If SaveIHM() = False Then       '=== Save error
                    Exit Sub
                End If
            End If
            ' Row 0, or no active row, is the first record, so there is nowhere to move back to.
            If spIHM.Sheets(0).ActiveRowIndex <= 0 Then
                Exit Sub
            End If

            Sheet = spIHM.Sheets(0)
            With Sheet
                .ActiveRowIndex -= 1
            End With

            spIHM.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Left)

            frmMain_DALTETEC.stsDBSIZE.Text = (spIHM.Sheets(0).ActiveRowIndex + 1).ToString() & " / " & spIHM.Sheets(0).RowCount.ToString()
            frmMain_DALTETEC.StatusStrip1.Refresh()

            m_SkipEvent = True
            setIHMDetail()
            m_SkipEvent = False

            ' Layout is suspended while the many control states change, then resumed in one pass.
            Me.SuspendLayout()
            If cmnIHMEditMode = 0 Then
                setEditOff()
            Else
                setEditOn()
            End If
            Me.ResumeLayout(True)
        Else
            spIHM = frmMain_HQS.sprIHM

            If spIHM.Sheets(0).ActiveRowIndex > 0 Then
                Sheet = spIHM.Sheets(0)
                With Sheet
                    .ActiveRowIndex -= 1
                End With

                spIHM.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Left)

                frmMain_HQS.stsDBSIZE.Text = (spIHM.Sheets(0).ActiveRowIndex + 1).ToString() & " / " & spIHM.Sheets(0).RowCount.ToString()
                frmMain_HQS.StatusStrip1.Refresh()

                m_SkipEvent = True
                setIHMDetail()
                m_SkipEvent = False
            End If
            cmnIHMEditMode = 0

            setEditOff()
        End If

    End Sub

    ''' <summary>
    ''' Mirror of btnPrevious_Click, moving one row down. It stops when the active row is the last
    ''' one; for example, with RowCount 10 and active index 9, nothing moves.
    ''' </summary>
    Private Sub btnNext_Click(sender As System.Object, e As System.EventArgs) Handles btnNext.Click
        Dim spIHM As FpSpread = Nothing
        Dim Sheet As SheetView

        If glbAppInfo.SYSMODE = 0 Then
            spIHM = frmMain_DALTETEC.sprIHM
            If cmnIHMEditMode = 1 Then          '=== Modify
                If SaveIHM() = False Then       '=== Save error
                    Exit Sub
                End If
            End If
            ' The last row index is RowCount - 1, so nothing moves from there.
            If spIHM.Sheets(0).ActiveRowIndex >= spIHM.Sheets(0).RowCount - 1 Then
                Exit Sub
            End If

            Sheet = spIHM.Sheets(0)
            With Sheet
                .ActiveRowIndex += 1
            End With

            spIHM.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Left)

            frmMain_DALTETEC.stsDBSIZE.Text = (spIHM.Sheets(0).ActiveRowIndex + 1).ToString() & " / " & spIHM.Sheets(0).RowCount.ToString()
            frmMain_DALTETEC.StatusStrip1.Refresh()

            m_SkipEvent = True
            setIHMDetail()
            m_SkipEvent = False

            Me.SuspendLayout()
            If cmnIHMEditMode = 0 Then
                setEditOff()
            Else
                setEditOn()
            End If
            Me.ResumeLayout(True)
        Else
            spIHM = frmMain_HQS.sprIHM
            Dim maxrow As Long = spIHM.Sheets(0).RowCount
            If spIHM.Sheets(0).ActiveRowIndex < maxrow - 1 Then
                Sheet = spIHM.Sheets(0)
                With Sheet
                    .ActiveRowIndex += 1
                End With

                spIHM.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Left)

                frmMain_HQS.stsDBSIZE.Text = (spIHM.Sheets(0).ActiveRowIndex + 1).ToString() & " / " & spIHM.Sheets(0).RowCount.ToString()
                frmMain_HQS.StatusStrip1.Refresh()

                m_SkipEvent = True
                setIHMDetail()
                m_SkipEvent = False
            End If
            cmnIHMEditMode = 0

            setEditOff()
        End If
    End Sub

    ''' <summary>
    ''' Keeps SMD exclusive of both MD and SDoc: checking SMD clears the other two, and checking MD
    ''' or SDoc clears SMD. MD and SDoc may both be checked. Unchecking changes nothing, so the
    ''' clears fired from here do not cascade further.
    ''' </summary>
    Private Sub chkSMD_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkSMD.CheckedChanged, chkSDoc.CheckedChanged, chkMD.CheckedChanged
        Dim chk As CheckBox = CType(sender, System.Windows.Forms.CheckBox)
        If chk.Checked = True Then
            Select Case chk.Name
                Case "chkSMD"
                    chkMD.Checked = False
                    chkSDoc.Checked = False
                Case "chkMD", "chkSDoc"
                    chkSMD.Checked = False
            End Select
        End If
    End Sub

End Class
