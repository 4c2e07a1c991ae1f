' Exports the selected requisition to an Excel workbook built from a template, with a helper that
' looks up the requisition number, which serves both as an emptiness check and as the default file
' name. ExportExcelFunction_SelectREQS validates the input, asks for the save location and copies
' the template there. It then loads the template into an in-memory FarPoint spread and fills it
' with tagged rows: an "E" export header at the top, an "L" block for the ORDER_list record and
' "H" rows for its ORDER_History lines. The filled spread goes to clsRequisCtrl.Export, after
' which a "-1" sibling file, when present, is moved onto the chosen name. Both methods build their
' queries from the same global company, ship, order and department settings.
Option Strict Off
Option Explicit On

Imports log4net
Imports System.IO
Imports System.Reflection
Imports FarPoint.Excel
Imports FarPoint.Win.Spread
Imports RequisLib

Partial Module mdlExcelFunction

#Region "EXPORT EXCEL PROCESS"

    '******************************************************************************
    '　処理概要：書出し機能の本処理
    '　関数名　：Public Function ExportExcelFunction_SelectREQS()
    '　返り値　：0 - 正常
    '　　　　　：1 - キャンセル
    '　　　　　：2 - 異常
    '　引き数　：なし
    '******************************************************************************
    Public Function ExportExcelFunction_SelectREQS() As Byte
        ' Returns 0 when the workbook is written, 1 when the user cancels the save dialog or
        ' declines an overwrite, and 2 on any validation, copy, load, query or export failure.
        ' Failures after the template is loaded go through ErrorHandler, which also deletes the
        ' prepared file at the chosen path.
        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod().Name)
        Dim sqlCmn As String
        Dim tmpExpTemplate As String
        Dim tmpExportData As String
        Dim fsRead As FileStream = Nothing
        Dim cnnDB As Object = Nothing
        Dim cmdDB As Object = Nothing
        Dim daDB As Object = Nothing
        Dim drREQ As DataTable = Nothing
        Dim drORDER As DataTable = Nothing
        Dim drPO As DataTable = Nothing

        ' chkREQSEmpty returns Nothing when no matching ORDER_list row exists. In VB a Nothing
        ' string compares equal to "", so that case is caught here too. On success the value
        ' becomes the default file name.
        Dim tmpReqsList As String = chkREQSEmpty()
        If tmpReqsList = "" Then
            glbMSG = setIfLangText("There is no export data in this Requisition.", _
                                   "選択したRequisitionにはエクスポート対象データがありません。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation, _
                                CType(-1, MessageBoxDefaultButton))
            log.DebugFormat("[TRACE] Return {0} : {1}", 3, MethodBase.GetCurrentMethod().Name)
            Return 2
        End If

        '***** エクセルの有無ﾁｪｯｸ *****
        If chkExcelObject(1) = False Then
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, MethodBase.GetCurrentMethod().Name)
            Return 2
        End If

        '***** エクセルテンプレートの有無チェック *****
        tmpExpTemplate = Application.StartupPath & "\Template\" & getOptionValue("OPTION_STR1")
        ' The template name comes from option OPTION_STR1 in the Template folder beside the
        ' executable. The same option later selects the requisition control type, so the two stay
        ' paired.
        If Not File.Exists(tmpExpTemplate) Then

            glbMSG = setIfLangText("Not exists export template Excel." & vbCrLf & _
                                   "File : " & tmpExpTemplate, _
                                   "エクセルテンプレートが見つかりません。" & vbCrLf & _
                                   "ファイル : " & tmpExpTemplate)
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation, _
                                CType(-1, MessageBoxDefaultButton))
            log.DebugFormat("[TRACE] Return {0} : {1}", 2, MethodBase.GetCurrentMethod().Name)
            Return 2
        End If

        '***** 保存先をユーザに確認 *****
        tmpExportData = tmpReqsList & ".xls"
        Dim tmpPath As String
        ' The last used export folder is kept in the INI PATH/EXP key; when it is empty the dialog
        ' starts in My Documents.
        tmpPath = GetINIValue("PATH", "EXP", "")
        If tmpPath = "" Then tmpPath = My.Computer.FileSystem.SpecialDirectories.MyDocuments

        Dim sfd As New SaveFileDialog
        sfd.Filter = "Excel Files|*.xls"
        sfd.InitialDirectory = tmpPath
        sfd.FileName = tmpExportData
        ' Overwriting is handled instead by the explicit Yes/No prompts below, which delete the
        ' existing files before the template copy.
        sfd.OverwritePrompt = False 'Excelクラスでの保存の場合、OverWriteをチェックするとワーニングダイアログを手動で
        ' = We do not use model for saving data, so, disable this option that will lead to warning dialog "The file already exists..."
        If sfd.ShowDialog() = DialogResult.Cancel Then
            log.DebugFormat("[TRACE] Return {0} : {1}", 3, MethodBase.GetCurrentMethod().Name)
            Return 1
        End If

        tmpExportData = sfd.FileName
        ' Only the folder is stored back, so the next export opens in the same place while the
        ' file name again defaults to the requisition number.
        tmpPath = System.IO.Path.GetDirectoryName(tmpExportData)
        Call SetINIValue("PATH", "EXP", tmpPath, "")
        sfd = Nothing

        ' Builds the sibling name by inserting "-1" before the first ".xls", e.g.
        ' "D:\Exp\R-100.xls" becomes "D:\Exp\R-100-1.xls". This is the file renamed onto the
        ' chosen name after a successful export.
        Dim tmp_ExportData As String = tmpExportData.Substring(0, tmpExportData.IndexOf(".xls")) & "-1.xls"

        ' A leftover "-1" file would be moved into place as the result at the end. It is therefore
        ' either deleted with the user's consent or the export is cancelled with return 1.
        If File.Exists(tmp_ExportData) Then
            glbMSG = setIfLangText("There is already the file, may overwrite.", "ファイルは既に存在します。上書きしますか？")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            If gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton)) = DialogResult.Yes Then
                log.WarnFormat("[UI] Click Yes")
                File.Delete(tmp_ExportData)
            Else
                log.WarnFormat("[UI] Click No")
                log.DebugFormat("[TRACE] Return {0} : {1}", 4, MethodBase.GetCurrentMethod().Name)
                Return 1
            End If
        End If

        ' The chosen file itself is about to be replaced by the template copy; declining keeps it
        ' and cancels.
        If File.Exists(tmpExportData) Then
            glbMSG = setIfLangText("There is already a file for exporting data, may overwritte.", "エクスポートデータ書き出し用ファイルは既に存在します。上書きしますか？")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            If gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton)) = DialogResult.Yes Then
                log.WarnFormat("[UI] Click Yes")
                File.Delete(tmpExportData)
            Else
                log.WarnFormat("[UI] Click No")
                log.DebugFormat("[TRACE] Return {0} : {1}", 4, MethodBase.GetCurrentMethod().Name)
                Return 1
            End If
        End If

        '***** テンプレートを書出しフォルダにコピーする *****
        Try
            ' The copy occupies the target name. The spread below reads from the template, not
            ' from this copy, and the copy is deleted on every later failure path.
            File.Copy(tmpExpTemplate, tmpExportData, True)
        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)

            'システムエラー：Excel書出し用データの作成が出来ませんでした。
            glbMSG = setIfLangText("System error on copying of the Template Excel file. " & vbCrLf & _
                                   "File : " & tmpExpTemplate, _
                                   "システムエラー：エクセルテンプレートが複製できません。" & vbCrLf & _
                                   "ファイル : " & tmpExpTemplate)
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation, _
                                CType(-1, MessageBoxDefaultButton))
            log.DebugFormat("[TRACE] Return {0} : {1}", 5, MethodBase.GetCurrentMethod().Name)
            Return 2
        End Try

        ' From here on, each exit must end the progress dialog and reset the wait cursor; the
        ' OpenExcel failure branch and ErrorHandler both do this.
        Dim dlgProgress As New clsProgress
        dlgProgress.msgType = 2
        dlgProgress.dlgProgress_Start()
        Cursor.Current = Cursors.WaitCursor

        Dim clsREQ As New clsRequisCtrl
        Dim sprREQ As New FpSpread
        Dim sheet1 As FarPoint.Win.Spread.SheetView = Nothing
        clsREQ.setType(getOptionValue("OPTION_STR1"))

        Try
            ' The template is opened read-only and loaded into an off-screen spread. The stream is
            ' closed straight after loading, either in the failure branch or after the Try.
            fsRead = New FileStream(tmpExpTemplate, FileMode.Open, FileAccess.Read)
            If sprREQ.OpenExcel(fsRead, ExcelOpenFlags.NoFlagsSet) = False Then
                fsRead.Close()
                fsRead.Dispose()
                dlgProgress.dlgProgress_End()
                Cursor.Current = Cursors.Default
                If File.Exists(tmpExportData) Then File.Delete(tmpExportData)
                log.DebugFormat("[TRACE] Return {0} : {1}", 6, MethodBase.GetCurrentMethod().Name)
                Return 2
            End If
        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            If fsRead IsNot Nothing Then fsRead.Dispose()
            GoTo ErrorHandler
        End Try
        fsRead.Close()
        fsRead.Dispose()
        ' Only the first sheet is filled. Rows 0 and 1 hold the "E" header written after the
        ' queries, row 2 stays empty, and requisition blocks begin at row 3.
        sheet1 = sprREQ.Sheets(0)

        Dim iR As Long = 3

        Try
            cnnDB = openDatabase(glbCNN_SHPDB)

            setCommandObj(cmdDB, cnnDB, "")
            ' Fetches the selected ORDER_list record. The department filter is DEPT_CODE='E'
            ' unless INIT_DEPT is 0, in which case Replace turns it into <>'E'. The same swap is
            ' applied to every query in this file.
            sqlCmn = "SELECT ORDER_List_ID, Ship_ID, Requisition_No, Delivered_Date_From, Delivered_Date_To, Port, "
            sqlCmn = sqlCmn & "Made_On, Made_By, Status, Asses, Assessed_On, Assessed_By, remarks, po_master_id, dock_use, urgent "
            sqlCmn = sqlCmn & "FROM ORDER_list "
            sqlCmn = sqlCmn & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            sqlCmn = sqlCmn & "AND Status=True "
            sqlCmn = sqlCmn & "AND ORDER_List_ID =" & glbORDERListId
            If glbAppInfo.INIT_DEPT = 0 Then
                sqlCmn = Replace(sqlCmn, "='E'", "<>'E'")
            End If
            setCommandObj(cmdDB, Nothing, sqlCmn)
            daDB = setDataAdapter(cmdDB, drREQ)

            Dim item As String

            '*****　ORDER_listのExport *****
            For iREQ As Long = 0 To drREQ.Rows.Count - 1
                '1行目 - Column name
                sheet1.SetValue(iR, 0, "L")
                ' Each block row carries a record tag in column 0 ("L" for the list record) and,
                ' in column 1, 0 for a column-name row or 1 for a data row. Fields start at column
                ' 2, so field C lands in column C+2.
                sheet1.SetValue(iR, 1, "0")
                For C As Integer = 0 To drREQ.Columns.Count - 1
                    With drREQ.Columns.Item(C)
                        ' po_master_id is exported as the PO code rather than the internal id. The
                        ' PO name goes in the fixed column 48, past the 16 queried fields in cells
                        ' 2 to 17.
                        If UCase(.ColumnName) = UCase("po_master_id") Then
                            sheet1.SetValue(iR, C + 2, "po_code")
                        Else
                            sheet1.SetValue(iR, C + 2, .ColumnName)
                        End If
                    End With
                Next
                sheet1.SetValue(iR, 48, "po_name")
                iR = iR + 1
                '2行目 - DataRows
                sheet1.SetValue(iR, 0, "L")
                sheet1.SetValue(iR, 1, "1")
                For C As Integer = 0 To drREQ.Columns.Count - 1
                    With drREQ.Columns.Item(C)
                        If UCase(.ColumnName) = UCase("po_master_id") Then
                            Dim poCode As Long = getPOCode(drREQ.Rows(iREQ).Item("po_master_id"), drPO)
                            ' When getPOCode gives 0 or less, both the code cell and column 48 are
                            ' left empty.
                            If poCode > 0 Then
                                sheet1.SetValue(iR, C + 2, poCode)
                                sheet1.SetValue(iR, 48, getPO_NAME(drREQ.Rows(iREQ).Item("po_master_id")))
                            End If
                        Else
                            sheet1.SetValue(iR, C + 2, drREQ.Rows(iREQ).Item(C))
                        End If
                    End With
                Next
                ' Skips one row so a blank line separates the list block from its history rows.
                iR = iR + 2

                sqlCmn = "SELECT * FROM ORDER_History "
                sqlCmn = sqlCmn & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                sqlCmn &= "AND ORDER_List_ID=" & drREQ.Rows(iREQ).Item("ORDER_List_ID") & " "

                ' Sorted by equipment and then by the configured parts code column, so history
                ' lines are grouped per equipment in the sheet.
                sqlCmn = sqlCmn & "ORDER BY Equip_Code, " & glbPartsCodeFieldName & ";"

                If glbAppInfo.INIT_DEPT = 0 Then
                    sqlCmn = Replace(sqlCmn, "='E'", "<>'E'")
                End If

                setCommandObj(cmdDB, Nothing, sqlCmn)
                daDB = setDataAdapter(cmdDB, drORDER)

                ' ii stays on the history header row, which the data rows read back as their
                ' column-to-field map, while iR moves down one row at a time.
                Dim ii As Integer = iR
                For iORDER As Integer = 0 To drORDER.Rows.Count - 1
                    ' The header is written only when at least one history row exists, so an order
                    ' without history produces no "H" rows.
                    If iORDER = 0 Then
                        '1行目 - Column name
                        sheet1.SetValue(ii, 0, "H")
                        sheet1.SetValue(ii, 1, "0")
                        sheet1.SetValue(ii, 2, "ORDER_History_ID")
                        sheet1.SetValue(ii, 3, "Ship_ID")
                        sheet1.SetValue(ii, 4, "ORDER_List_ID")
                        sheet1.SetValue(ii, 5, "Budget_Code")
                        sheet1.SetValue(ii, 6, "Equip_Code")
                        sheet1.SetValue(ii, 7, "Equip_Name")
                        sheet1.SetValue(ii, 8, "Maker_Name")
                        sheet1.SetValue(ii, 9, "PARTS_Master_ID")
                        sheet1.SetValue(ii, 10, "Parts_Code")
                        sheet1.SetValue(ii, 11, "Parts_Name")
                        sheet1.SetValue(ii, 12, "Mfg_Code")
                        sheet1.SetValue(ii, 13, "Dwg_No1")
                        sheet1.SetValue(ii, 14, "Dwg_No2")
                        sheet1.SetValue(ii, 15, "Category_Id")
                        sheet1.SetValue(ii, 16, "Category_id2")
                        sheet1.SetValue(ii, 17, "Category_Id3")
                        sheet1.SetValue(ii, 18, "Item_Code")
                        sheet1.SetValue(ii, 19, "Unit")
                        sheet1.SetValue(ii, 20, "STD")
                        sheet1.SetValue(ii, 21, "MIN")
                        sheet1.SetValue(ii, 22, "Working")
                        sheet1.SetValue(ii, 23, "ONHND")
                        sheet1.SetValue(ii, 24, "ONODR")
                        sheet1.SetValue(ii, 25, "REQD")
                        sheet1.SetValue(ii, 26, "ORDR")
                        sheet1.SetValue(ii, 27, "ASSES")
                        sheet1.SetValue(ii, 28, "Remarks")
                        sheet1.SetValue(ii, 29, "Unit_Price")
                        sheet1.SetValue(ii, 30, "ordr_comment")
                        sheet1.SetValue(ii, 31, "Equip_Model")
                        ' Columns 32 to 66 are cleared so the data loop finds empty names there
                        ' and skips them; column 55 is then labelled FinishedPlan again.
                        For C As Integer = 32 To 66
                            sheet1.SetValue(ii, C, "")
                        Next

                        sheet1.SetValue(ii, 55, "FinishedPlan")
                        sheet1.SetValue(ii, 67, "Equip_Type")
                        sheet1.SetValue(ii, 68, "Equip_Model")

                        sheet1.SetValue(ii, 69, "Store_name")
                        sheet1.SetValue(ii, 70, "Attachment")

                        iR = iR + 1

                    End If

                    '2行目 - DataRows
                    sheet1.SetValue(iR, 0, "H")
                    sheet1.SetValue(iR, 1, "1")
                    For C As Integer = 0 To drORDER.Columns.Count - 1
                        ' The header text in each cell is used as the DataTable field name, so a
                        ' header that matches no ORDER_History column throws and ends at
                        ' ErrorHandler. The loop reads only cells 2 to column count plus 1; e.g.
                        ' with 40 columns it reads cells 2 to 41, and all cells past 31 are empty.
                        item = CStr(sheet1.GetValue(ii, C + 2))
                        ' Columns from Equip_Type (67) onward hold computed values rather than
                        ' fields, so the mapping stops there.
                        If item = "Equip_Type" Then
                            Exit For
                        End If
                        If item <> "" Then
                            sheet1.SetValue(iR, C + 2, drORDER.Rows(iORDER).Item(item))
                        End If
                    Next
                    ' FinishedPlan is written explicitly because column 55 may lie beyond the
                    ' cells the loop reaches.
                    sheet1.SetValue(iR, 55, drORDER.Rows(iORDER).Item("FinishedPlan"))

                    ' With parts code type 1, the text form of the parts code replaces the value
                    ' mapped from Parts_Code into column 10.
                    If glbPartsCodeType = 1 Then
                        sheet1.SetValue(iR, 10, drORDER.Rows(iORDER).Item("Parts_Code_Txt"))
                    End If

                    ' Equipment type and model are looked up by Equip_Code. Column 68 is separate
                    ' from the Equip_Model field mapped into column 31.
                    sheet1.SetValue(iR, 67, getEquipType(drORDER.Rows(iORDER).Item("Equip_Code")))
                    sheet1.SetValue(iR, 68, getEquipModel(drORDER.Rows(iORDER).Item("Equip_Code")))

                    ' Reset for every history row, so the store cell is empty unless the parts
                    ' master lookup fills storeName for this row.
                    Dim storeLocationCode As String = ""
                    Dim storeName As String = ""
                    getStoreItemFromPartsMaster(cnnDB, drORDER.Rows(iORDER).Item("PARTS_Master_ID"), storeName, storeLocationCode)
                    sheet1.SetValue(iR, 69, storeName)

                    sheet1.SetValue(iR, 70, drORDER.Rows(iORDER).Item("ATTACHMENT"))
                    iR = iR + 1
                Next
                ' Another blank row ends each requisition block after its history rows.
                iR = iR + 1
            Next

        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            WriteTraceLog("dlgExport_DALTETEC : ExportExcelFunction()", ex)
            GoTo ErrorHandler
        End Try

        ' The header rows below do not use the database, so the connection and tables are released
        ' first; ErrorHandler repeats these calls on the failure path.
        closeDatabase(cnnDB)
        subDispose(drREQ)
        subDispose(drORDER)
        subDispose(drPO)
        subDispose(daDB)

        'Order_DETAILSラベル
        '1行目 - Column name
        sheet1.SetValue(0, 0, "E")
        ' Row 0 holds the "E" column names and row 1 the export's values, following the same tag
        ' and 0/1 convention as the blocks.
        sheet1.SetValue(0, 1, "0")
        sheet1.SetValue(0, 2, "Export_Id")
        sheet1.SetValue(0, 3, "Ship_Id")
        sheet1.SetValue(0, 4, "SHIP_NAME")
        sheet1.SetValue(0, 5, "Export_date")
        sheet1.SetValue(0, 6, "Requisition_From")
        sheet1.SetValue(0, 7, "Requisition_To")
        sheet1.SetValue(0, 8, "Delivery_From")
        sheet1.SetValue(0, 9, "Delivery_To")
        sheet1.SetValue(0, 10, "Master_Data")
        sheet1.SetValue(0, 11, "Deck or Engine")
        sheet1.SetValue(0, 12, "USER_NAME(PERSON_ID=0)")
        sheet1.SetValue(0, 13, "USER_NAME(PERSON_ID=1)")
        sheet1.SetValue(0, 14, "SHIP_CODE")
        ' Column 22 of the name row receives a value from getME_ECODE rather than a fixed label.
        sheet1.SetValue(0, 22, getME_ECODE())
        '2014.07.22　経由コードの取得逆
        sheet1.SetValue(0, 23, "SHIP_CODE2")
        sheet1.SetValue(0, 24, "SHIP_NO")

        '2行目 - DataRows
        sheet1.SetValue(1, 0, "E")
        sheet1.SetValue(1, 1, "1")
        sheet1.SetValue(1, 2, "")
        sheet1.SetValue(1, 3, glbAppInfo.SHIP_ID)
        ' The ship name comes from column 1 of the active row in the main form's ship grid, so
        ' that selection must match the ship being exported.
        sheet1.SetValue(1, 4, frmMain_DALTETEC.sprSHIP.Sheets(0).GetValue(frmMain_DALTETEC.sprSHIP.Sheets(0).ActiveRowIndex, 1))
        sheet1.SetValue(1, 5, DECODE_Date(Now, 7))
        sheet1.SetValue(1, 6, "")
        sheet1.SetValue(1, 7, "")
        sheet1.SetValue(1, 8, "")
        sheet1.SetValue(1, 9, "")
        sheet1.SetValue(1, 10, "")
        ' Same INIT_DEPT rule as the queries: 0 means Deck and any other value means Engine.
        If glbAppInfo.INIT_DEPT = 0 Then
            sheet1.SetValue(1, 11, "Deck")
        Else
            sheet1.SetValue(1, 11, "Engine")
        End If
        sheet1.SetValue(1, 12, getPersonName(0))
        sheet1.SetValue(1, 13, getPersonName(1))
        sheet1.SetValue(1, 14, glbAppInfo.SHIP_CODE)

        ' The second ship code and ship number are written only when option flag 8 is "1";
        ' otherwise row 1 leaves those cells as they are in the template.
        If getOptionValue("OPTION_FLAG8") = "1" Then
            sheet1.SetValue(1, 23, getShipCode2(glbAppInfo.SHIP_CODE))
            sheet1.SetValue(1, 24, getSHIPNO(glbAppInfo.SHIP_CODE))
        End If

        ' Export receives the filled spread, the chosen path and the date format, together with
        ' the image and attachment paths and company data set here.
        clsREQ.p_Systype = CShort(glbAppInfo.SYSMODE)
        clsREQ.p_ImagehPath = glbImagePATH
        clsREQ.p_AttachPath = glbAttachPATH
        clsREQ.p_Company = getCompanyNames()
        clsREQ.p_Address = getCompanyAddress()
        ' On failure the message is shown and control falls through to ErrorHandler, which ends
        ' the progress dialog, deletes the file and returns 2.
        If clsREQ.Export(sprREQ, tmpExportData, glbAppOpt.strDATE_FMT, 0) = False Then
            frmMain_HQS.Cursor = Cursors.Default
            glbMSG = setIfLangText("An error occurred while creating Excel file.", "エクセルファイルの作成中にエラーが発生しました。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation, _
                                CType(-1, MessageBoxDefaultButton))
        Else

            ' The chosen path still holds the template copy. It is deleted, and the "-1" file,
            ' when present, is renamed onto it as the final workbook.
            subDispose(sprREQ)
            subDispose(clsREQ)

            'Export 中の状態のファイルを保存
            File.Delete(tmpExportData)
            If File.Exists(tmp_ExportData) Then
                File.Move(tmp_ExportData, tmpExportData)
            End If
            ' The import/export history is recorded only on this success path.
            setImpExpHistory()

            dlgProgress.dlgProgress_End()
            Cursor.Current = Cursors.Default

            log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod().Name)
            Return 0
        End If

' Reached by GoTo from the load and query handlers and by falling through after a failed Export.
' Depending on where the failure occurred, some of the objects released here may still be Nothing.
ErrorHandler:
        '***************************  Entry point for error handling  *************************
        dlgProgress.dlgProgress_End()
        Cursor.Current = Cursors.Default
        closeDatabase(cnnDB)
        subDispose(drREQ)
        subDispose(drORDER)
        subDispose(drPO)
        subDispose(daDB)
        subDispose(sprREQ)
        subDispose(clsREQ)

        If File.Exists(tmpExportData) Then File.Delete(tmpExportData)

        log.DebugFormat("[TRACE] Return {0} : {1}", 7, MethodBase.GetCurrentMethod().Name)
        Return 2
    End Function

#End Region

#Region "EXCEL CHECK DATA"
    ''' <summary>
    ''' Returns the Requisition_No of the selected ORDER_list record, or Nothing when no record
    ''' matches. It uses the same company, ship, order id and department filter as the export query.
    ''' </summary>
    Private Function chkREQSEmpty() As String
        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod().Name)
        Dim sqlCmn As String
        Dim cnnDB As Object = Nothing
        Dim cmdDB As Object = Nothing
        Dim drDB As Object = Nothing
        Dim txt As String = Nothing

        cnnDB = openDatabase(glbCNN_SHPDB)

        setCommandObj(cmdDB, cnnDB, "")
        sqlCmn = "SELECT Requisition_No FROM ORDER_list "
        sqlCmn = sqlCmn & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        sqlCmn = sqlCmn & "AND ORDER_List_ID=" & glbORDERListId

        If glbAppInfo.INIT_DEPT = 0 Then
            sqlCmn = Replace(sqlCmn, "='E'", "<>'E'")
        End If

        setCommandObj(cmdDB, Nothing, sqlCmn)
        ' ExecuteScalar returns Nothing when the query yields no rows. In that case the connection
        ' is closed and Nothing is returned without opening a reader.
        If cmdDB.ExecuteScalar() = Nothing Then
            closeDatabase(cnnDB)
            subDispose(cmdDB)
            Return txt
        End If

        ' The same command is run again as a reader; if several rows matched, the last row's
        ' number is kept.
        drDB = setDataReader(cmdDB)
        Do While drDB.Read()
            txt = DECODE_Str(drDB.Item("Requisition_No"))
        Loop
        drDB.Close()

        closeDatabase(cnnDB)

        subDispose(cmdDB)

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod().Name)

        ' The caller treats Nothing and "" alike as no export data.
        Return txt

    End Function
#End Region

End Module
