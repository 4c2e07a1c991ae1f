Option Explicit On

Imports System.Data.OleDb
Imports FarPoint.Win.Spread
Imports Microsoft.Win32
Imports FarPoint.Excel


Partial Public Class frmPartsDetail
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' パーツマスタデータの更新
    ''' </summary>
    ''' <returns>成否</returns>
    Private Function SaveParts() As Boolean
        ' SaveParts writes the form's fields to PARTS_Master: an UPDATE when cmnPartsEditMode is
        ' 1, an INSERT when it is 2. For an insert it then assigns the new row its
        ' PARTS_Master_ID. It reads that ID back into cmnSerial and sets SPICS_USE on the matching
        ' M_EQUIPMENT row in the common database. Last, it reloads the list on the main form's
        ' active tab, selects the saved part's row and updates the status bar. It returns False
        ' only for an edit mode other than 1 or 2, before any database work.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        '***************************************************************
        'SQL生成用文字列配列の宣言
        '***************************************************************
        Dim strSQL As String
        ' tmpAppFlg holds the one-letter application_flag value. Edit mode gives "M" or "H"
        ' depending on SYSMODE, and any other mode gives "A". The same letter is shown in
        ' txtAppFlag once the save has finished.
        Dim tmpAppFlg As Object

        'アプリケーションフラグ取得
        tmpAppFlg = IIf(cmnPartsEditMode = 1, IIf(glbAppInfo.SYSMODE = 0, "M", "H"), "A")

        '***************************************************************
        '発生品コードが変更されたら台帳のコードも書換え
        '***************************************************************
        If cmnPartsEditMode = 2 Then
            ' In insert mode, orgEquipCode and orgPartsCode are taken from the current selections
            ' here. In edit mode they keep whatever values they already hold. The read-back query
            ' after the write and the M_EQUIPMENT update both filter on these two variables.
            GetOrgEquipCode(cmbEquipCode.SelectedValue, orgEquipCode)
            orgPartsCode = txtPartsCode.Text
        End If

        '***************************************************************
        'データセットのオープン
        '***************************************************************
        Select Case cmnPartsEditMode
            ' Edit mode rewrites every editable column of the row whose PARTS_Master_ID equals
            ' cmnSerial. Equip_Code and the parts-code column are not in the SET list, so the
            ' row's key codes stay as they were.
            Case 1
                '修正
                '***************************************************************
                'SQL生成
                '***************************************************************
                strSQL = "UPDATE PARTS_Master SET "
                strSQL = strSQL & "Equip_Name='" & DECODE_Str2(lbltEquipment.Text) & "',"
                strSQL = strSQL & "Budget_Code='" & DECODE_Str2(txtCost.Text) & "',"
                strSQL = strSQL & "Maker_Name='" & DECODE_Str2(txtMaker.Text) & "',"
                strSQL = strSQL & "Parts_Name='" & DECODE_Str2(txtPartsName.Text) & "',"
                strSQL = strSQL & "Mfg_Code='" & DECODE_Str2(txtMFGCode.Text) & "',"
                strSQL = strSQL & "Dwg_No1='" & DECODE_Str2(txtDrawingNo1.Text) & "',"
                strSQL = strSQL & "Dwg_No2='" & DECODE_Str2(txtDrawingNo2.Text) & "',"
                strSQL = strSQL & "FinishedPlan='" & DECODE_Str2(txtFinishedPlan.Text) & "',"
                strSQL = strSQL & "[Unit]='" & DECODE_Str2(cmbUNIT.SelectedItem) & "',"
                strSQL = strSQL & "Category_ID=" & NULLToZERO(cmbTMSA1.SelectedValue) & ","
                strSQL = strSQL & "Category_ID2=" & NULLToZERO(cmbTMSA2.SelectedValue) & ","
                strSQL = strSQL & "Category_ID3=" & NULLToZERO(cmbTMSA3.SelectedValue) & ","
                strSQL = strSQL & "Item_Code='" & DECODE_Str2(txtItemCode.Text) & "',"
                ' The five quantity columns pass through CLng, so an entry that cannot be
                ' converted raises an exception before any database call. A fractional entry is
                ' rounded to even: 2.5 becomes 2 and 3.5 becomes 4.
                strSQL = strSQL & "WORKING=" & CStr(CLng(NULLToZERO(txtWork.Text))) & ","
                strSQL = strSQL & "STD=" & CStr(CLng(NULLToZERO(txtSTD.Text))) & ","
                strSQL = strSQL & "ONHND=" & CStr(CLng(NULLToZERO(txtONHND.Text))) & ","
                strSQL = strSQL & "ONODR=" & CStr(CLng(NULLToZERO(txtONODR.Text))) & ","
                strSQL = strSQL & "REQD=" & CStr(CLng(NULLToZERO(txtREQD.Text))) & ","
                strSQL = strSQL & "Stores_master_id=" & NULLToZERO(cmbStore.SelectedValue) & ","
                strSQL = strSQL & "Stores_Code2='" & DECODE_Str2(txtStoreCode2.Text) & "',"
                ' Unit_Price goes through CDbl instead of CLng, so fractions are kept, e.g. 12.75
                ' stays 12.75.
                strSQL = strSQL & "Unit_Price=" & CDbl(NULLToZERO(txtUnitPrice.Text)) & ","
                strSQL = strSQL & "MATERIALS='" & DECODE_Str2(txtMaterials.Text) & "',"
                strSQL = strSQL & "PARTS_WHERE_USED='" & DECODE_Str2(txtPWU.Text) & "',"
                strSQL = strSQL & "IHM_PART_ID=" & NULLToZERO(cmbIHMPart.SelectedValue) & ","
                strSQL = strSQL & "IHM_TABLE_ID=" & NULLToZERO(cmbIHMTable.SelectedValue) & ","
                ' CStr of a Boolean puts the literal True or False into the SQL text for these
                ' three flag columns.
                strSQL = strSQL & "SMD=" & CStr(chkSMD.Checked) & ","
                strSQL = strSQL & "MD=" & CStr(chkMD.Checked) & ","
                strSQL = strSQL & "SDoc=" & CStr(chkSDoc.Checked) & ","
                strSQL = strSQL & "Remarks='" & DECODE_Str2(txtRemarks.Text) & "',"
                strSQL = strSQL & "application_flag='" & tmpAppFlg & "' "
                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                strSQL = strSQL & "AND PARTS_Master_ID=" & cmnSerial & ";"

                ' When INIT_DEPT is 0, Replace rewrites the department test from ='E' to <>'E'.
                ' The statement then matches rows of every department except E. The same rewrite
                ' follows every query below, so all of them address the same set of rows.
                If glbAppInfo.INIT_DEPT = 0 Then
                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                End If

            ' Insert mode stores DEPT_CODE 'D' when INIT_DEPT is 0 and 'E' otherwise, so the new
            ' row matches the department filters of the follow-up queries. PARTS_Master_ID is not
            ' in the column list; the steps after the insert find the new row by PARTS_MASTER_ID=0
            ' and give it a number.
            Case 2
                '新規作成
                strSQL = "INSERT INTO PARTS_Master (COMPANY_ID,Ship_ID,DEPT_CODE,Equip_Code," & _
                          glbPartsCodeFieldName & ",Equip_Name,Budget_Code,Maker_Name,Parts_Name,"
                ' The parts-code column name comes from glbPartsCodeFieldName and its value from
                ' getPartsCodeValue(orgPartsCode, True). The read-back query after the write uses
                ' the same pair, so it finds the row written here.
                strSQL = strSQL & "Mfg_Code,Dwg_No1,Dwg_No2,FinishedPlan,[Unit],Category_ID,Category_ID2,Category_ID3,Item_Code,WORKING,STD,"
                strSQL = strSQL & "ONHND,ONODR,REQD,Stores_master_id,Stores_Code2,Unit_Price,MATERIALS,Parts_Where_Used,IHM_PART_ID,IHM_TABLE_ID,SMD,MD,SDoc,Remarks,application_flag) "
                strSQL = strSQL & "VALUES ("
                strSQL = strSQL & glbCompanyID.ToString & ","
                strSQL = strSQL & glbAppInfo.SHIP_ID.ToString & ","
                strSQL = strSQL & IIf(glbAppInfo.INIT_DEPT = 0, "'D'", "'E'") & ","
                strSQL = strSQL & "'" & orgEquipCode & "',"
                strSQL = strSQL & getPartsCodeValue(orgPartsCode, True) & ","
                strSQL = strSQL & "'" & DECODE_Str2(lbltEquipment.Text) & "',"
                strSQL = strSQL & "'" & DECODE_Str2(txtCost.Text) & "',"
                strSQL = strSQL & "'" & DECODE_Str2(txtMaker.Text) & "',"
                strSQL = strSQL & "'" & DECODE_Str2(txtPartsName.Text) & "',"
                strSQL = strSQL & "'" & DECODE_Str2(txtMFGCode.Text) & "',"
                strSQL = strSQL & "'" & DECODE_Str2(txtDrawingNo1.Text) & "',"
                strSQL = strSQL & "'" & DECODE_Str2(txtDrawingNo2.Text) & "',"
                strSQL = strSQL & "'" & DECODE_Str2(txtFinishedPlan.Text) & "',"
                strSQL = strSQL & "'" & DECODE_Str2(cmbUNIT.SelectedItem) & "',"
                strSQL = strSQL & NULLToZERO(cmbTMSA1.SelectedValue) & ","
                strSQL = strSQL & NULLToZERO(cmbTMSA2.SelectedValue) & ","
                strSQL = strSQL & NULLToZERO(cmbTMSA3.SelectedValue) & ","
                strSQL = strSQL & "'" & DECODE_Str2(txtItemCode.Text) & "',"
                strSQL = strSQL & CStr(CLng(NULLToZERO(txtWork.Text))) & ","
                strSQL = strSQL & CStr(CLng(NULLToZERO(txtSTD.Text))) & ","
                strSQL = strSQL & CStr(CLng(NULLToZERO(txtONHND.Text))) & ","
                strSQL = strSQL & CStr(CLng(NULLToZERO(txtONODR.Text))) & ","
                strSQL = strSQL & CStr(CLng(NULLToZERO(txtREQD.Text))) & ","
                strSQL = strSQL & NULLToZERO(cmbStore.SelectedValue) & ","
                strSQL = strSQL & "'" & DECODE_Str2(txtStoreCode2.Text) & "',"
                strSQL = strSQL & CDbl(NULLToZERO(txtUnitPrice.Text)) & ","
                strSQL = strSQL & "'" & DECODE_Str2(txtMaterials.Text) & "',"
                strSQL = strSQL & "'" & DECODE_Str2(txtPWU.Text) & "',"
                strSQL = strSQL & NULLToZERO(cmbIHMPart.SelectedValue) & ","
                strSQL = strSQL & NULLToZERO(cmbIHMTable.SelectedValue) & ","
                strSQL = strSQL & CStr(chkSMD.Checked) & ","
                strSQL = strSQL & CStr(chkMD.Checked) & ","
                strSQL = strSQL & CStr(chkSDoc.Checked) & ","
                strSQL = strSQL & "'" & DECODE_Str2(txtRemarks.Text) & "',"
                strSQL = strSQL & "'" & tmpAppFlg & "'"
                strSQL = strSQL & ");"
            Case Else
                ' 実行はされない
                log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
                ' No SQL has been built in this branch, so the method leaves before opening a
                ' connection.
                Return False
        End Select

        ' When DB_TYPE is 1, each square bracket in the statement becomes a backtick, so a
        ' bracket-quoted identifier such as [Unit] is quoted with backticks instead.
        If glbAppInfo.DB_TYPE = 1 Then
            strSQL = Replace(strSQL, "[", "`")
            strSQL = Replace(strSQL, "]", "`")
        End If

        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim drs As Object = Nothing

        ' The write opens the ship database connection and binds cmd to it. The later
        ' setCommandObj calls pass Nothing for the connection and reuse cmd. All of them run
        ' before closeDatabase(cnn) is called.
        cnn = openDatabase(glbCNN_SHPDB)
        setCommandObj(cmd, cnn, strSQL)

        log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
        cmd.ExecuteNonQuery()

        '***************************************************************
        '新規の場合はシリアル№を取得
        '////////////////////////////////////////////////////////////////
        If cmnPartsEditMode = 1 Then
            ' After an edit, AddPartsCode is called only when the parts code text differs from
            ' OldPartsCode. It receives the prior equipment and parts codes together with the
            ' current selections.
            If OldPartsCode <> txtPartsCode.Text Then
                AddPartsCode(orgEquipCode, orgPartsCode, cmbEquipCode.SelectedValue, txtPartsCode.Text)
            End If
        ElseIf cmnPartsEditMode = 2 Then

            ' For a new row, the PARTS_ID of the row still holding PARTS_MASTER_ID 0 is taken as
            ' the first candidate for its PARTS_Master_ID.
            strSQL = "SELECT PARTS_ID FROM PARTS_Master "
            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            strSQL = strSQL & "AND PARTS_MASTER_ID=0;"

            If glbAppInfo.INIT_DEPT = 0 Then
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If
            setCommandObj(cmd, Nothing, strSQL)
            Dim rcnt As Long
            rcnt = NULLToZERO(cmd.ExecuteScalar)

            Dim MAXVAL As Long
            MAXVAL = rcnt

            ' This count checks whether some row in the same company, ship and department set
            ' already uses the candidate as its PARTS_Master_ID.
            strSQL = "SELECT Count(*) FROM PARTS_Master "
            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            strSQL = strSQL & "AND PARTS_MASTER_ID=" & rcnt & ";"

            If glbAppInfo.INIT_DEPT = 0 Then
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If
            setCommandObj(cmd, Nothing, strSQL)
            ' If the candidate is taken, the highest existing PARTS_Master_ID plus one is used
            ' instead. Example: the new row's PARTS_ID is 57. If no row uses 57, MAXVAL stays 57.
            ' If one does and the maximum is 120, MAXVAL becomes 121.
            If NULLToZERO(cmd.ExecuteScalar) > 0 Then
                strSQL = "SELECT MAX(PARTS_Master_ID) FROM PARTS_Master "
                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E';"

                If glbAppInfo.INIT_DEPT = 0 Then
                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                End If

                setCommandObj(cmd, Nothing, strSQL)
                MAXVAL = NULLToZERO(cmd.ExecuteScalar) + 1

            End If
            ' MAXVAL is written to the row that still has PARTS_MASTER_ID 0, which finishes the ID
            ' assignment for the inserted part.
            strSQL = "UPDATE PARTS_Master SET PARTS_Master_ID=" & MAXVAL & " "
            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            strSQL = strSQL & "AND PARTS_MASTER_ID=0;"

            If glbAppInfo.INIT_DEPT = 0 Then
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If

            setCommandObj(cmd, Nothing, strSQL)

            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
            cmd.ExecuteNonQuery()

        End If

        ' The saved row is looked up by equipment code and parts code, and its PARTS_Master_ID is
        ' copied into cmnSerial. If no row matches, cmnSerial keeps its previous value. The row
        ' search further down depends on cmnSerial.
        strSQL = "SELECT * FROM PARTS_Master "

        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND Equip_Code='" & orgEquipCode & "' AND " & glbPartsCodeFieldName & "=" & getPartsCodeValue(orgPartsCode, True) & ";"

        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        setCommandObj(cmd, Nothing, strSQL)
        drs = setDataReader(cmd)

        If drs.Read() Then

            cmnSerial = CLng(drs.Item("PARTS_Master_ID"))
        End If

        closeDataReader(drs)
        closeDatabase(cnn)

        ' The M_EQUIPMENT update runs on a separate connection to the common database. It sets
        ' SPICS_USE to TRUE on the equipment record whose code is orgEquipCode, within the same
        ' company, ship and department filter.
        cnn = openDatabase(glbCNN_CMNDB)

        strSQL = "UPDATE M_EQUIPMENT SET SPICS_USE=TRUE "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND Equip_Code='" & orgEquipCode & "';"

        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        setCommandObj(cmd, cnn, strSQL)

        log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
        cmd.ExecuteNonQuery()

        closeDatabase(cnn)

        ' The reader and command objects are released only after both connections have been
        ' closed.
        subDispose(drs)
        subDispose(cmd)
        '****************************************************************
        'パーツフォーム設定処理
        Dim spr As FarPoint.Win.Spread.FpSpread = Nothing
        ' fxEnable starts True and becomes False when the reloaded parts list has no rows. The
        ' tab's detail, modify, print, preview, filter and search buttons are then disabled.
        Dim fxEnable As Boolean = True
        Dim SetSerialCol As Long
        ' SYSMODE 0 refreshes one main form and any other value refreshes the other. In each tab
        ' case, SetSerialCol is the spread column whose value is compared with cmnSerial to find
        ' the saved part's row.
        If glbAppInfo.SYSMODE = 0 Then
            Select Case frmMain_DALTETEC.tabMain.SelectedTab.Name
                Case S_Tab.Parts
                    setPartsList()
                    If frmMain_DALTETEC.sprParts.Sheets(0).RowCount <= 0 Then fxEnable = False
                    frmMain_DALTETEC.btnPartsDetail.Enabled = fxEnable
                    frmMain_DALTETEC.btnPartsModify.Enabled = fxEnable
                    frmMain_DALTETEC.btnPartsDelete.Enabled = fxEnable
                    frmMain_DALTETEC.btnPartsPrint.Enabled = fxEnable
                    frmMain_DALTETEC.btnPartsPreview.Enabled = fxEnable
                    frmMain_DALTETEC.btnPartsFilter.Enabled = fxEnable
                    frmMain_DALTETEC.btnPartsSerch.Enabled = fxEnable
                    spr = frmMain_DALTETEC.sprParts
                    SetSerialCol = 29

                Case S_Tab.CSMD
                    setCSMDPartsList(1)
                    spr = frmMain_DALTETEC.sprCSMD
                    SetSerialCol = 21

                Case S_Tab.REQS
                    setREQSPartsList(1)
                    spr = frmMain_DALTETEC.sprREQS
                    SetSerialCol = 22

                Case S_Tab.ARPT
                    setAnnualRepList(gARPDispMode)
                    spr = frmMain_DALTETEC.sprAnnualRep
                    SetSerialCol = 27

            End Select
        Else
            '****************************************************************
            'パーツフォーム設定処理
            Select Case frmMain_HQS.tabMain.SelectedTab.Name
                ' The order tab reloads its parts list by sub-tab. Index 0 uses the assessment
                ' list, and indices 1 and 2 share the quotation list. The spread chosen for the
                ' row search differs for each of the three indices.
                Case S_Tab.ORDR

                    'オーダータブ上のパーツデータ設定
                    Select Case frmMain_HQS.tabORDER.SelectedIndex
                        Case 0 '要件タブ
                            setOrderAssessPartsList()
                        Case 1, 2 '見積、発注タブ
                            setOrderQuotationPartsList()
                    End Select

                    'オーダータブ上のSSID設定
                    Select Case frmMain_HQS.tabORDER.SelectedIndex
                        Case 0 '要件タブ
                            spr = frmMain_HQS.sprORDERAssess
                            SetSerialCol = 21
                        Case 1 '見積タブ
                            spr = frmMain_HQS.sprORDERQuotation
                            SetSerialCol = 32
                        Case 2 '発注タブ
                            spr = frmMain_HQS.sprORDEROrder
                            SetSerialCol = 32
                    End Select

                ' The delivery list is reloaded with argument 1, and its serial is read from
                ' column 21.
                Case S_Tab.DELIV
                    setDELIVList(1)
                    spr = frmMain_HQS.sprDELIV
                    SetSerialCol = 21

                Case S_Tab.Parts
                    setPartsList()
                    If frmMain_HQS.sprParts.Sheets(0).RowCount <= 0 Then fxEnable = False
                    frmMain_HQS.btnPartsDetail.Enabled = fxEnable
                    frmMain_HQS.btnPartsModify.Enabled = fxEnable
                    frmMain_HQS.btnPartsPrint.Enabled = fxEnable
                    frmMain_HQS.btnPartsPreview.Enabled = fxEnable
                    frmMain_HQS.btnPartsFilter.Enabled = fxEnable
                    frmMain_HQS.btnPartsSerch.Enabled = fxEnable
                    frmMain_HQS.btnPartsConfirm.Enabled = fxEnable

                    spr = frmMain_HQS.sprParts
                    SetSerialCol = 29

                ' The history list is reloaded and searched on column 31.
                Case S_Tab.History
                    setHistoryList()
                    spr = frmMain_HQS.sprHISTORY
                    SetSerialCol = 31

                ' The annual report list is reloaded with the current gARPDispMode, and its serial
                ' is read from column 27.
                Case S_Tab.ARPT
                    setAnnualRepList(gARPDispMode)
                    spr = frmMain_HQS.sprAnnualRep
                    SetSerialCol = 27

            End Select
        End If


        Console.WriteLine("SaveParts() serial={0}", cmnSerial)
        Dim i As Integer
        ' The loop stops at the first row whose serial column equals cmnSerial. With no match, i
        ' ends at RowCount, one past the last row. Example: with 10 rows and no match, i is 10.
        For i = 0 To spr.Sheets(0).RowCount - 1
            If cmnSerial = spr.Sheets(0).Cells(i, SetSerialCol).Value Then Exit For
        Next i
        Console.WriteLine("SaveParts() Sarch row={0}", i)
        ' The found row becomes active at column 1. ShowActiveCell then scrolls the sheet so that
        ' this cell sits at the top left of the view.
        spr.Sheets(0).ActiveRowIndex = i
        spr.Sheets(0).ActiveColumnIndex = 1
        spr.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)

        Dim RC As Integer
        ' RC is the 1-based position of the active row, or 0 for an empty sheet. The status bar
        ' then reads, for example, "4 / 10" when the fourth of ten rows is selected.
        If spr.Sheets(0).RowCount = 0 Then
            RC = 0
        Else
            RC = spr.Sheets(0).ActiveRowIndex + 1
        End If
        If glbAppInfo.SYSMODE = 0 Then
            frmMain_DALTETEC.stsDBSIZE.Text = RC.ToString & " / " & spr.Sheets(0).RowCount.ToString
            frmMain_DALTETEC.StatusStrip1.Refresh()
        Else
            frmMain_HQS.stsDBSIZE.Text = RC.ToString & " / " & spr.Sheets(0).RowCount.ToString
            frmMain_HQS.StatusStrip1.Refresh()
        End If

        ' txtAppFlag shows the flag letter that was written in the application_flag column.
        txtAppFlag.Text = tmpAppFlg

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return True
    End Function


End Class
