' Fills the parts detail form's combo boxes from master tables and switches the form between a
' view-only state and an edit state. setComboData reads equipment, critical, category and IHM
' lists from the common database and stores from the ship database. It binds each result table to
' its combo and sizes each drop-down from measured text widths. setEditOff and setEditOn change
' ReadOnly, Enabled, TabStop and button visibility, set glbSkipEvnt while they do so, and choose
' fields from glbAppInfo modes and option flags read through getOptionValue. setEditOn also
' records the current parts code in OldPartsCode.
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread

Imports System.Management
Imports BackupLib
Imports BackupLib.BackupUtil
Imports log4net

Partial Public Class frmPartsDetail
    Inherits System.Windows.Forms.Form

#Region "宣言部"

#End Region

#Region "部品明細(コンボセット)"

    Private Sub setComboData()

        ' Entry and exit are traced at debug level with the method name taken by reflection, so
        ' the log shows each combo load as one BEGIN/END pair.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)


        Dim cnCMN As Object
        Dim cmdCMN As Object = Nothing
        Dim adpCMN As Object = Nothing
        Dim Sql As String
        Dim newRow As DataRow = Nothing
        ' One Graphics object from the form measures every text width below and is disposed only
        ' after the last combo is sized.
        Dim grp As Graphics = CreateGraphics()


        '=========================================
        'コンボデータセット（機器コード）
        '=========================================
        'データベースオープン
        cnCMN = openDatabase(glbCNN_CMNDB)
        ' The command object is first tied to the common-database connection with empty SQL; later
        ' calls pass Nothing as the connection and only swap in new SQL text.
        setCommandObj(cmdCMN, cnCMN, "")
        '機器コードのデータをＳＥＴ
        Sql = "SELECT Equip_Code, Equip_Name, Maker_Name FROM M_EQUIPMENT "
        ' Only equipment for the current company and ship is listed, and glbTempEquipCode is left
        ' out of the list; its single quotes are doubled so the string literal stays closed.
        Sql = Sql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        Sql = Sql & "AND (APPLICATION_FLAG<>'SD' OR APPLICATION_FLAG IS NULL) AND SPICS_USE=True "
        Sql = Sql & "AND EQUIP_CODE<>'" & Replace(glbTempEquipCode, "'", "''") & "' "
        Sql = Sql & "ORDER BY Equip_Code;"

        ' When INIT_DEPT is 0, the department filter is inverted: the text DEPT_CODE='E' becomes
        ' DEPT_CODE<>'E', so every department except E is listed.
        If glbAppInfo.INIT_DEPT = 0 Then '2014.02.14
            Sql = Replace(Sql, "='E'", "<>'E'")
        End If

        setCommandObj(cmdCMN, Nothing, Sql)
        'アダプター設定
        adpCMN = setDataAdapter(cmdCMN, cmbDT1)
        cmbEquipCode.DisplayMember = "Equip_Name"
        cmbEquipCode.ValueMember = "Equip_Code"
        cmbEquipCode.DataSource = cmbDT1
        ' With OwnerDrawFixed the control paints no item text itself; items are drawn through the
        ' DrawItem event.
        cmbEquipCode.DrawMode = DrawMode.OwnerDrawFixed
        'ComboBoxサイズセット
        haba1(0) = grp.MeasureString(StrDup(8, "W"), cmbEquipCode.Font)
        haba1(0).Width += 4
        haba1(1) = grp.MeasureString(StrDup(50, "#"), cmbEquipCode.Font)
        haba1(1).Width += 4
        cmbEquipCode.DropDownWidth = upGetHabaTotal(2, haba1)

        '=========================================
        'コンボデータセット（部品分類１(クリティカル)）
        '=========================================
        Sql = "SELECT CRITICAL_ID,CRITICAL_CODE,CRITICAL_NAME_E FROM M_CRITICAL "
        Sql = Sql & "ORDER BY CRITICAL_CODE;"
        setCommandObj(cmdCMN, Nothing, Sql)
        adpCMN = setDataAdapter(cmdCMN, cmbDT2)
        cmbTMSA1.DisplayMember = "CRITICAL_CODE"
        cmbTMSA1.ValueMember = "CRITICAL_ID"
        cmbTMSA1.DataSource = cmbDT2
        '空行追加 2007/02/04
        newRow = cmbDT2.NewRow
        newRow("CRITICAL_ID") = 0
        newRow("CRITICAL_CODE") = ""
        newRow("CRITICAL_NAME_E") = ""
        cmbDT2.Rows.InsertAt(newRow, 0)
        cmbTMSA1.DrawMode = DrawMode.OwnerDrawFixed
        'ComboBoxサイズセット
        haba4(0) = grp.MeasureString(StrDup(1, "#"), cmbTMSA1.Font)
        ' The first column (the ID) is measured and then forced to width 0; only the code and name
        ' columns get the 4-pixel padding.
        haba4(0).Width = 0
        haba4(1) = grp.MeasureString(StrDup(2, "#"), cmbTMSA1.Font)
        haba4(1).Width += 4
        haba4(2) = grp.MeasureString(StrDup(50, "#"), cmbTMSA1.Font)
        haba4(2).Width += 4
        cmbTMSA1.DropDownWidth = upGetHabaTotal(3, haba4)

        '=========================================
        'コンボデータセット（部品分類２(カテゴリー)）
        '=========================================
        Sql = "SELECT CATEGORY_NO,CATEGORY_CODE,CATEGORY_NAME_E FROM M_CATEGORY "
        Sql = Sql & "WHERE COMPANY_ID=" & glbCompanyID & " "
        Sql = Sql & "ORDER BY CATEGORY_CODE;"
        setCommandObj(cmdCMN, Nothing, Sql)
        ' The same category query fills two separate tables, cmbDT3 and cmbDT4, so cmbTMSA2 and
        ' cmbTMSA3 each get their own list and their own blank row.
        adpCMN = setDataAdapter(cmdCMN, cmbDT3)
        adpCMN = setDataAdapter(cmdCMN, cmbDT4)
        cmbTMSA2.DisplayMember = "CATEGORY_CODE"
        cmbTMSA2.ValueMember = "CATEGORY_NO"
        cmbTMSA2.DataSource = cmbDT3
        '空行追加 2007/02/04
        newRow = cmbDT3.NewRow
        newRow("CATEGORY_NO") = 0
        newRow("CATEGORY_CODE") = ""
        newRow("CATEGORY_NAME_E") = ""
        cmbDT3.Rows.InsertAt(newRow, 0)

        '部品分類３をセット
        cmbTMSA3.DisplayMember = "CATEGORY_CODE"
        cmbTMSA3.ValueMember = "CATEGORY_NO"
        cmbTMSA3.DataSource = cmbDT4
        '空行追加 2007/02/04
        newRow = cmbDT4.NewRow
        newRow("CATEGORY_NO") = 0
        newRow("CATEGORY_CODE") = ""
        newRow("CATEGORY_NAME_E") = ""
        cmbDT4.Rows.InsertAt(newRow, 0)
        'ComboBoxに描画モードを設定
        cmbTMSA2.DrawMode = DrawMode.OwnerDrawFixed
        cmbTMSA3.DrawMode = DrawMode.OwnerDrawFixed
        'ComboBoxサイズセット
        haba2(0) = grp.MeasureString(StrDup(1, "#"), cmbTMSA2.Font)
        haba2(0).Width = 0
        haba2(1) = grp.MeasureString(StrDup(1, "#"), cmbTMSA2.Font)
        haba2(1).Width += 4
        haba2(2) = grp.MeasureString(StrDup(50, "#"), cmbTMSA2.Font)
        haba2(2).Width += 4
        ' cmbTMSA2 and cmbTMSA3 show the same columns, so both take their drop-down width from the
        ' haba2 measurements.
        cmbTMSA2.DropDownWidth = upGetHabaTotal(3, haba2)
        cmbTMSA3.DropDownWidth = upGetHabaTotal(3, haba2)

        '=========================================
        'コンボデータセット（IHM Part/IHM Table)
        '=========================================
        Dim wkLangColumn As String = CStr(IIf(glbAppInfo.LANG = 0, "DESCRIPTION", "DESCRIPTION_J"))
        Sql = "SELECT IHM_PART_ID, PART_TYPE, " & wkLangColumn & " FROM M_IHM_Part "
        Sql = Sql & "ORDER BY IHM_PART_ID;"
        setCommandObj(cmdCMN, Nothing, Sql)
        adpCMN = setDataAdapter(cmdCMN, cmbDT5)
        cmbIHMPart.DisplayMember = "PART_TYPE"
        cmbIHMPart.ValueMember = "IHM_PART_ID"
        cmbIHMPart.DataSource = cmbDT5
        '空行追加 2007/02/04
        newRow = cmbDT5.NewRow
        newRow("IHM_PART_ID") = 0
        newRow("PART_TYPE") = ""
        ' The description column name varies with the language, so the blank row sets it through
        ' wkLangColumn rather than a fixed name.
        newRow(wkLangColumn) = ""
        cmbDT5.Rows.InsertAt(newRow, 0)
        cmbIHMPart.DrawMode = DrawMode.OwnerDrawFixed
        'ComboBoxサイズセット
        haba5(0) = grp.MeasureString(StrDup(1, "W"), cmbIHMPart.Font)
        haba5(0).Width = 0
        haba5(1) = grp.MeasureString(StrDup(3, "W"), cmbIHMPart.Font)
        haba5(1).Width += 4
        haba5(2) = grp.MeasureString(StrDup(35, "W"), cmbIHMPart.Font)
        haba5(2).Width += 4
        cmbIHMPart.DropDownWidth = upGetHabaTotal(3, haba5)

        Sql = "SELECT IHM_TABLE_ID, TABLE_TYPE, " & wkLangColumn & " FROM M_IHM_Table "
        Sql = Sql & "ORDER BY IHM_TABLE_ID;"
        setCommandObj(cmdCMN, Nothing, Sql)
        adpCMN = setDataAdapter(cmdCMN, cmbDT6)
        cmbIHMTable.DisplayMember = "TABLE_TYPE"
        cmbIHMTable.ValueMember = "IHM_TABLE_ID"
        cmbIHMTable.DataSource = cmbDT6
        '空行追加 2007/02/04
        newRow = cmbDT6.NewRow
        newRow("IHM_TABLE_ID") = 0
        newRow("TABLE_TYPE") = ""
        newRow(wkLangColumn) = ""
        cmbDT6.Rows.InsertAt(newRow, 0)
        cmbIHMTable.DrawMode = DrawMode.OwnerDrawFixed
        'ComboBoxサイズセット
        haba6(0) = grp.MeasureString(StrDup(1, "#"), cmbIHMTable.Font)
        haba6(0).Width = 0
        haba6(1) = grp.MeasureString(StrDup(3, "#"), cmbIHMTable.Font)
        haba6(1).Width += 4
        haba6(2) = grp.MeasureString(StrDup(35, "W"), cmbIHMTable.Font)
        haba6(2).Width += 4
        cmbIHMTable.DropDownWidth = upGetHabaTotal(3, haba6)


        '切断
        Call closeDatabase(cnCMN)
        ' The common-database work ends here; the stores list comes from a different connection,
        ' glbCNN_SHPDB.
        subDispose(cmdCMN)


        '=========================================
        'コンボデータセット（在庫保管場所）
        '=========================================
        cnCMN = openDatabase(glbCNN_SHPDB)
        ' The command is re-attached to the ship-database connection before the stores SQL is set.
        setCommandObj(cmdCMN, cnCMN, "")
        '在庫保管場所のデータをＳＥＴ
        Sql = "SELECT STORES_Master_ID,Stores_Code,Stores_Name FROM STORES_Master "
        Sql = Sql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        Sql = Sql & "ORDER BY Stores_Code;"

        ' The department filter is inverted here by the same INIT_DEPT rule used for the equipment
        ' query.
        If glbAppInfo.INIT_DEPT = 0 Then '2014.02.14
            Sql = Replace(Sql, "='E'", "<>'E'")
        End If

        setCommandObj(cmdCMN, Nothing, Sql)
        'アダプター設定
        adpCMN = setDataAdapter(cmdCMN, cmbDT5)

        cmbStore.DisplayMember = "Stores_Code"
        cmbStore.ValueMember = "STORES_Master_ID"
        cmbStore.DataSource = cmbDT5
        cmbStore.DrawMode = DrawMode.OwnerDrawFixed
        'ComboBoxサイズセット
        haba3(0) = grp.MeasureString(StrDup(1, "#"), cmbStore.Font)
        haba3(0).Width = 0
        haba3(1) = grp.MeasureString(StrDup(6, "#"), cmbStore.Font)
        haba3(1).Width += 4
        haba3(2) = grp.MeasureString(StrDup(50, "#"), cmbStore.Font)
        haba3(2).Width += 4
        cmbStore.DropDownWidth = upGetHabaTotal(3, haba3)
        '切断
        Call closeDatabase(cnCMN)
        subDispose(adpCMN)
        subDispose(cmdCMN)
        grp.Dispose()

        '2025.01.14 Upd
        ' 単位コンボに値をセット
        Dim options As String() = Split("," & getOptionValue("OPTION_STR5"), ",")
        For i As Int16 = 0 To options.Length - 1
            cmbUNIT.Items.Add(options(i))
        Next

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

#End Region

#Region "編集等モード制御"

    '編集禁止
    Private Sub setEditOff()

        ' Switches every editable field to read-only or disabled, removes the fields from the tab
        ' order, and then decides which action buttons to show.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' glbSkipEvnt stays True while controls are changed here and is set back to False at the
        ' end of the method.
        glbSkipEvnt = True

        pnlDetail.BackColor = SystemColors.Control

        cmbEquipCode.Enabled = False

        txtPartsCode.ReadOnly = True
        txtCost.ReadOnly = True
        txtMaker.ReadOnly = True
        txtPartsName.ReadOnly = True
        txtMFGCode.ReadOnly = True
        txtDrawingNo1.ReadOnly = True
        txtDrawingNo2.ReadOnly = True
        cmbUNIT.Enabled = False
        cmbTMSA1.Enabled = False
        cmbTMSA2.Enabled = False
        cmbTMSA3.Enabled = False
        txtItemCode.ReadOnly = True
        txtWork.ReadOnly = True
        txtSTD.ReadOnly = True
        txtONHND.ReadOnly = True
        txtONODR.ReadOnly = True
        txtREQD.ReadOnly = True
        cmbStore.Enabled = False
        txtStoreCode2.ReadOnly = True
        txtUnitPrice.ReadOnly = True
        txtMaterials.ReadOnly = True
        txtPWU.ReadOnly = True
        cmbIHMPart.Enabled = False
        cmbIHMTable.Enabled = False
        chkSMD.Enabled = False
        chkMD.Enabled = False
        chkSDoc.Enabled = False
        txtRemarks.ReadOnly = True
        txtFinishedPlan.ReadOnly = True
        btnAttachAdd.Enabled = False
        btnAttachDel.Enabled = False

        txtPartsCode.TabStop = False
        txtCost.TabStop = False
        txtMaker.TabStop = False
        txtPartsName.TabStop = False
        txtMFGCode.TabStop = False
        txtDrawingNo1.TabStop = False
        txtDrawingNo2.TabStop = False
        cmbUNIT.TabStop = False
        txtItemCode.TabStop = False
        txtWork.TabStop = False
        txtSTD.TabStop = False
        txtONHND.TabStop = False
        txtONODR.TabStop = False
        txtREQD.TabStop = False
        txtStoreCode2.TabStop = False
        txtUnitPrice.TabStop = False
        txtRemarks.TabStop = False
        txtFinishedPlan.TabStop = False
        txtMaterials.TabStop = False
        txtPWU.TabStop = False
        cmbIHMPart.TabStop = False
        cmbIHMTable.TabStop = False
        chkSMD.TabStop = False
        chkMD.TabStop = False
        chkSDoc.TabStop = False

        Dim fxAUTH As Boolean = False
        fxAUTH = False

        ' When AUTHOR is 5, fxAUTH hides append, modify and delete whatever the system mode is.
        If glbAppInfo.AUTHOR = 5 Then '2024.11.15
            fxAUTH = True
        End If

        '権限が閲覧者の場合、ボタンを非表示
        btnPrevious.Visible = True '編集不可の時は常に表示
        btnNext.Visible = True '編集不可の時は常に表示
        If fxAUTH Then
            btnAppend.Visible = False
            btnModify.Visible = False
            btnDelete.Visible = False
        Else
            ' In SYSMODE 0, all three action buttons are shown. In any other mode they start
            ' hidden, and only btnModify can be shown again by the option flags.
            If glbAppInfo.SYSMODE = 0 Then
                btnAppend.Visible = True
                btnModify.Visible = True
                btnDelete.Visible = True
            Else
                '2016.09.09
                btnAppend.Visible = False
                btnDelete.Visible = False
                btnModify.Visible = False
                Dim changeFlg1 As String = getOptionValue("OPTION_FLAG1")
                Dim changeFlg2 As String = getOptionValue("OPTION_FLAG2")
                Dim changeFlg13 As String = getOptionValue("OPTION_FLAG13")
                Dim changeFlg17 As String = getOptionValue("OPTION_FLAG17")
                '================================
                '改造修理可能
                If changeFlg1 = 1 Or
                changeFlg2 = 1 Or
                changeFlg13 = True Or
                changeFlg17 = True Then
                    If frmMain_HQS.tabMain.SelectedTab.Name = S_Tab.Parts Then
                        btnModify.Visible = True
                    End If
                    ' This check runs after the tab check, so txtAppFlag alone decides btnModify's
                    ' final visibility: "D" hides it and any other text shows it.
                    If txtAppFlag.Text = "D" Then
                        btnModify.Visible = False
                    Else
                        btnModify.Visible = True
                    End If
                End If
            End If
        End If
        ' In the view state, save and cancel are always hidden, while print, preview and close are
        ' always shown.
        btnSave.Visible = False
        btnCancel.Visible = False
        btnPrint.Visible = True
        btnPreview.Visible = True
        btnClose.Visible = True

        glbSkipEvnt = False

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub
    '編集許可
    Private Sub setEditOn()

        ' Opens fields for editing according to the system mode and option flags, and swaps the
        ' navigation and action buttons for save and cancel. Controls not set here keep their
        ' previous state.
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
        btnPrint.Visible = False
        btnPreview.Visible = False
        btnClose.Visible = False
        If glbAppInfo.SYSMODE = 0 Then
            '一般部署の修正
            Select Case cmnPartsEditMode
                ' When cmnPartsEditMode is 1, the equipment combo stays locked; any other mode
                ' lets the user pick the equipment.
                Case 1
                    cmbEquipCode.Enabled = False '2005/11/15
                Case Else
                    cmbEquipCode.Enabled = True
            End Select
            txtPartsCode.ReadOnly = False
            txtPartsName.ReadOnly = False
            txtMFGCode.ReadOnly = False
            txtDrawingNo1.ReadOnly = False
            txtDrawingNo2.ReadOnly = False
            cmbUNIT.Enabled = True

            txtPartsCode.TabStop = True
            '2008.09.30 [条件設定]-から専用戻り、一般部品詳細の単価移動がおかしい事
            txtMaker.TabStop = True
            txtPartsName.TabStop = True
            txtMFGCode.TabStop = True
            txtDrawingNo1.TabStop = True
            txtDrawingNo2.TabStop = True
            cmbUNIT.TabStop = True
            btnAttachAdd.Enabled = True
            ' The delete-attachment button starts disabled at the start of an edit, even though
            ' adding attachments is allowed.
            btnAttachDel.Enabled = False
            txtFinishedPlan.ReadOnly = False
            txtFinishedPlan.TabStop = True
            txtMaterials.ReadOnly = False
            txtPWU.ReadOnly = False
            cmbIHMPart.Enabled = True
            cmbIHMTable.Enabled = True
            chkSMD.Enabled = True
            chkMD.Enabled = True
            chkSDoc.Enabled = True


            txtMaterials.TabStop = True
            txtPWU.TabStop = True
            cmbIHMPart.TabStop = True
            cmbIHMTable.TabStop = True
            chkSMD.TabStop = True
            chkMD.TabStop = True
            chkSDoc.TabStop = True
        End If

        ' When OPTION_FLAG13 is 1, the cost field becomes editable in any mode.
        If getOptionValue("OPTION_FLAG13") = 1 Then

            txtCost.ReadOnly = False '2006.12.18
            txtCost.TabStop = True

        End If

        '2013.09.19
        If getOptionValue("OPTION_FLAG1") = 1 Then
            ' When OPTION_FLAG1 is 1, all three classification combos are enabled, whatever
            ' SYSMODE is.
            cmbTMSA1.Enabled = True
            cmbTMSA2.Enabled = True
            cmbTMSA3.Enabled = True
        End If

        If glbAppInfo.SYSMODE = 0 Then
            txtItemCode.ReadOnly = False '2008.10.01
            txtItemCode.TabStop = True

            '2009.08.19 自動計算した時は変更不可
            If getOptionValue("OPTION_FLAG19") = "1" Then
                txtCost.ReadOnly = True
                txtCost.TabStop = False
            End If

        End If
        ' STD is opened by OPTION_FLAG2 and Work by OPTION_FLAG17, independently of SYSMODE.
        If getOptionValue("OPTION_FLAG2") = 1 Then
            txtSTD.ReadOnly = False '2008.10.01
            txtSTD.TabStop = True
        End If

        If getOptionValue("OPTION_FLAG17") = 1 Then
            txtWork.ReadOnly = False '2008.10.01
            txtWork.TabStop = True
        End If
        If glbAppInfo.SYSMODE = 0 Then

            txtONHND.ReadOnly = False '2008.10.01
            txtONODR.ReadOnly = False '2008.10.01
            ' REQD is set read-only even while the other stock fields become editable.
            txtREQD.ReadOnly = True
            cmbStore.Enabled = True '2008.10.01
            txtStoreCode2.ReadOnly = False '2008.10.01
            txtUnitPrice.ReadOnly = False '2025.04.04 UNIT Price 自動計算できないため、編集可に変更
            txtRemarks.ReadOnly = False '2008.10.01

            '其々のTabStopTrue
            txtONHND.TabStop = True
            txtONODR.TabStop = True
            cmbStore.TabStop = True
            txtStoreCode2.TabStop = True
            txtUnitPrice.TabStop = True '2025.04.04 UNIT Price 自動計算できないため、編集可に変更
            txtRemarks.TabStop = True

        End If

        ' The parts code is captured as it stands at the moment editing starts, before the user
        ' can change txtPartsCode.
        OldPartsCode = txtPartsCode.Text

        glbSkipEvnt = False

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

#End Region

End Class
