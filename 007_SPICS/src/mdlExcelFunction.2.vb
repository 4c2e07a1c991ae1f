' Exports the selected order list and the history lines for one supplier into a copy of an Excel
' template, then saves it to a file the user picks. ExportExcelFunction_0 first checks the
' supplier and parts selection and resolves the template path. It then asks for the target file
' and loads the template into an off-screen FpSpread. The sheet is filled as tagged rows: rows 0
' and 1 hold an "E" export header, and from row 3 each list gets an "L" name/value pair, followed
' by an "H" name row and one row per selected history line. The filled sheet goes to
' clsRequisCtrl.Export with company details and a person id. The result is 0 for success or a
' silent early stop, 1 for stops the user is told about or chooses, and 2 for errors after the
' data work started.
Option Strict Off
Option Explicit On

Imports ActiveReports.Viewer
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports FarPoint.Excel
Imports ShipsRequisLib.clsShipsRequis
Imports Newtonsoft.Json
Imports ShipsRequisLib.clsShipsOrder


Partial Module mdlExcelFunction

    ''' <summary>
    ''' FUNCTION    : Export order data into Excel file
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function ExportExcelFunction_0() As Byte
        ' Each exit writes its own number (1 to 8) in its Return trace, which identifies the
        ' branch that ended the export; the function result itself is only 0, 1 or 2.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' Passed to Export at the end; it stays at the Short default of 0 unless SYSMODE is
        ' non-zero and tab 1 or 2 of tabORDER is selected.
        Dim intPERSON_ID As Short
        Dim strSQL As String
        Dim strSRCExcelFile As String
        Dim strTrgExcelFile As String
        ' Next sheet row to write; rows 0 and 1 are kept for the E header, which is filled after
        ' the data.
        Dim lngRowCnt As Long
        Dim lngCnt As Long
        Dim intColCnt As Integer
        Dim intCNT As Integer
        Dim intCNT2 As Integer
        ' Row holding the current H column names; the data rows below read their field names back
        ' from it.
        Dim intHeadRow As Integer
        Dim strSCH As String
        Dim dcCol As DataColumn

        ' Filled by getSuppNoandName: intSUPP_NO picks the cbox_NN check column, and
        ' strEXCEL_CMN_DATA is both the code matched against order_supplier_code and part of the
        ' default file name.
        Dim intSUPP_NO As Integer = 0
        Dim strEXCEL_CMN_DATA As String = ""

        If Not getSuppNoandName(strEXCEL_CMN_DATA, intSUPP_NO) Then
            '対象の履歴データが存在しません。(Data Not Found.)
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
            ' These first two exits return 0 without a message box, the same value as a successful
            ' export.
            Return 0
        End If

        'レコードが1件もない場合は終了
        If Not checkPartsCheckOn(intSUPP_NO) Then
            'エクスポートデータがありません。(There is no export data.)
            log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return 0
        End If

        '出力ディレクトリの存在チェック
        Dim strExportDIR As String = glbINIPATH & "\Export\"
        '出力ディレクトリがなければ作成する
        If System.IO.Directory.Exists(strExportDIR) = False Then
            System.IO.Directory.CreateDirectory(strExportDIR)
        End If
        'データがない場合はメッセージを表示
        If chkRecordEmpty() Then
            'There is no export data in this period.
            glbMSG = setIfLangText("There is no export data in this period.", "選択した期間にはエクスポート対象データがありません。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            '終了
            log.DebugFormat("[TRACE] Return {0} : {1}", 3, System.Reflection.MethodBase.GetCurrentMethod().Name)
            ' 1 covers stops the user sees or causes: no data, no template, a cancelled dialog or
            ' a declined overwrite.
            Return 1
        End If

        'スプレッドシートの作成
        strSRCExcelFile = System.Windows.Forms.Application.StartupPath & "\Template\" & getOptionValue("OPTION_STR1")
        If Not System.IO.File.Exists(strSRCExcelFile) Then
            ' When the configured file is missing, known named templates map to numbered files,
            ' e.g. ExportTemplate_UNIX.xls becomes ExportTemplate2.xls; any other name keeps its
            ' path and fails the next existence check.
            Select Case System.IO.Path.GetFileName(strSRCExcelFile)
                Case "ExportTemplate.xls"
                    strSRCExcelFile = System.Windows.Forms.Application.StartupPath & "\Template\ExportTemplate1.xls"
                Case "ExportTemplate_UNIX.xls"
                    strSRCExcelFile = System.Windows.Forms.Application.StartupPath & "\Template\ExportTemplate2.xls"
                Case "ExportTemplate_EVMELIN.xls"
                    strSRCExcelFile = System.Windows.Forms.Application.StartupPath & "\Template\ExportTemplate3.xls"
                Case "ExportTemplate_MIMERIA.xls"
                    strSRCExcelFile = System.Windows.Forms.Application.StartupPath & "\Template\ExportTemplate4.xls"
                Case "ExportTemplate_QUADAVEX.xls"
                    strSRCExcelFile = System.Windows.Forms.Application.StartupPath & "\Template\ExportTemplate5.xls"
                Case "ExportTemplate_TELDARA.xls"
                    strSRCExcelFile = System.Windows.Forms.Application.StartupPath & "\Template\ExportTemplate6.xls"
                Case "ExportTemplate_PELNEFEN.xls"
                    strSRCExcelFile = System.Windows.Forms.Application.StartupPath & "\Template\ExportTemplate7.xls"
                Case "ExportTemplate_BRADAVIO.xls"
                    strSRCExcelFile = System.Windows.Forms.Application.StartupPath & "\Template\ExportTemplate8.xls"
                Case "ExportTemplate_PELDENOR.xls"
                    strSRCExcelFile = System.Windows.Forms.Application.StartupPath & "\Template\ExportTemplate9.xls"
                Case "ExportTemplate_IDE.xls"
                    strSRCExcelFile = System.Windows.Forms.Application.StartupPath & "\Template\ExportTemplate10.xls"
            End Select
            'Not exists export template Excel.
            'ファイル: 
            If Not System.IO.File.Exists(strSRCExcelFile) Then
                glbMSG = setIfLangText("Not exists export template Excel." + vbCrLf + " File : " + strSRCExcelFile, "エクセルテンプレートが見つかりません。" + vbCrLf + " ファイル : " + strSRCExcelFile)
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                '終了
                log.DebugFormat("[TRACE] Return {0} : {1}", 4, System.Reflection.MethodBase.GetCurrentMethod().Name)
                Return 1
            End If
        End If
        ' Default file name, e.g. requisition number R100 and supplier code S01 give R100-S01.xls.
        strTrgExcelFile = frmMain_HQS.txtREQSNo.Text & "-" & strEXCEL_CMN_DATA & ".xls"

        '
        If glbAppInfo.SYSMODE = 0 Then
            intPERSON_ID = 0
        Else
            ' Any other tab index leaves intPERSON_ID at 0.
            Select Case frmMain_HQS.tabORDER.SelectedIndex
                Case 1
                    intPERSON_ID = 1
                Case 2
                    intPERSON_ID = 2
            End Select
        End If

        Dim dirPath As String
        ' The last export folder is kept in the INI under PATH/EXP; an empty value offers the
        ' user's Documents folder instead.
        dirPath = GetINIValue("PATH", "EXP", "")
        If dirPath = "" Then
            dirPath = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        End If

        With frmMain_HQS.SaveFileDialog
            .Filter = "Excel Files|*.xls"
            .InitialDirectory = dirPath
            .FileName = strTrgExcelFile
            .AddExtension = True
            ' The dialog's own overwrite prompt is off because the code asks below and deletes the
            ' old file itself.
            .OverwritePrompt = False
            'エクスポートファイル選択ダイアログの表示
            If .ShowDialog(frmMain_HQS) = Windows.Forms.DialogResult.Cancel Then
                log.DebugFormat("[TRACE] Return {0} : {1}", 5, System.Reflection.MethodBase.GetCurrentMethod().Name)
                Return 1
            End If
            strTrgExcelFile = .FileName
            dirPath = System.IO.Path.GetDirectoryName(strTrgExcelFile)
            ' The chosen folder is written back so the next export starts there.
            SetINIValue("PATH", "EXP", dirPath, "")
        End With

        'ファイルが存在する場合は上書きするか確認する
        If System.IO.File.Exists(strTrgExcelFile) Then
            'ファイルは既に存在します。上書きしますか? 
            glbMSG = setIfLangText("There is already the file, may overwrite.", "ファイルは既に存在します。上書きしますか?")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            ' On Yes the existing file is deleted before any data is built; on No the export stops
            ' with 1.
            If gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                log.WarnFormat("[UI] Click Yes")
                '上書きの場合は一旦削除する
                System.IO.File.Delete(strTrgExcelFile)
            Else
                log.WarnFormat("[UI] Click No")
                '終了
                log.DebugFormat("[TRACE] Return {0} : {1}", 6, System.Reflection.MethodBase.GetCurrentMethod().Name)
                Return 1
            End If
        End If

        Dim dlgProgress As New clsProgress
        dlgProgress.msgType = 2
        ' The progress dialog started here is ended on the OpenExcel failure, success and cleanup
        ' branches.
        dlgProgress.dlgProgress_Start()

        'フォームの利用可能性を無効にする
        frmMain_HQS.Enabled = False
        'マウスポインタの形状を変える
        frmMain_HQS.Cursor = Cursors.WaitCursor

        'エクスポートのコントロールクラスを生成
        Dim objRequisCtrl As New RequisLib.clsRequisCtrl
        'スプレッドシートインスタンス生成
        Dim sprINPUT_TMP As New FpSpread
        Dim sheet As SheetView = Nothing
        ' The control class gets the configured name from OPTION_STR1, not the fallback path
        ' resolved above.
        objRequisCtrl.setType(getOptionValue("OPTION_STR1"))

        'EXCELファイルのオープン
        Dim fs As New IO.FileStream(strSRCExcelFile, IO.FileMode.Open, IO.FileAccess.Read)
        ' The stream is closed right after OpenExcel on both outcomes; a failed open restores the
        ' form and returns 0.
        If Not sprINPUT_TMP.OpenExcel(fs, ExcelOpenFlags.NoFlagsSet) Then
            fs.Close()
            fs.Dispose()
            dlgProgress.dlgProgress_End()
            'フォームの利用可能性を有効にする
            frmMain_HQS.Enabled = True
            'マウスポインタの形状を変える
            frmMain_HQS.Cursor = Cursors.Default
            '終了
            log.DebugFormat("[TRACE] Return {0} : {1}", 7, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return 0
        Else
            fs.Close()
            fs.Dispose()
        End If
        ' All data is written to the template's first sheet.
        sheet = sprINPUT_TMP.Sheets(0)

        ' These are late-bound Objects (Option Strict Off); objTable is only handed to getPOCode
        ' and disposed afterwards.
        Dim adoCN As Object = Nothing
        Dim cmdDB As Object = Nothing
        Dim adpREQS As Object = Nothing
        Dim dtREQS As Object = Nothing
        Dim dtHIST As Object = Nothing
        Dim objTable As Object = Nothing

        ' Row 2 stays empty between the E header and the first L row.
        lngRowCnt = 3
        adoCN = openDatabase(glbCNN_SHPDB)

        'コマンド設定
        setCommandObj(cmdDB, adoCN)

        '発注のリストの取得
        strSQL = "SELECT ORDER_List_ID, Ship_ID, Requisition_No, Delivered_Date_From, Delivered_Date_To, Port, "
        strSQL = strSQL & "Made_On, Made_By, Status, Asses, Assessed_On, Assessed_By, remarks, po_master_id, dock_use, urgent, "
        strSQL = strSQL & "Supplier_01_Fee, Supplier_02_Fee, Supplier_03_Fee, Supplier_04_Fee, Supplier_05_Fee, "
        strSQL = strSQL & "Supplier_06_Fee, Supplier_07_Fee, Supplier_08_Fee, Supplier_09_Fee, Supplier_10_Fee "
        strSQL = strSQL & "FROM ORDER_list "
        ' The filter values are concatenated into the SQL as numbers; ORDER_List_ID limits the
        ' result to the list in glbORDERListId.
        strSQL = strSQL & "WHERE COMPANY_ID=" + CStr(glbCompanyID) + " AND SHIP_ID=" & CStr(glbAppInfo.SHIP_ID) & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND ORDER_List_ID=" & CStr(glbORDERListId)

        '乗組員除外
        If glbAppInfo.INIT_DEPT = 0 Then
            ' INIT_DEPT 0 turns the department filter into everything except 'E'; Replace changes
            ' every ='E' in the text, and this query has one.
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        'コマンド設定（ユーザーのリスト）
        setCommandObj(cmdDB, Nothing, strSQL)

        'データセットの取得
        adpREQS = setDataAdapter(cmdDB, dtREQS)

        Try
            For lngCnt = 0 To dtREQS.Rows.Count - 1 Step 1
                ' Column 0 holds the record type ("L" list, "H" history, "E" export header).
                ' Column 1 holds "0" for a column-name row and "1" for a data row. Query column i
                ' lands in sheet column i + 2; the ten fee columns at the end of the select list are
                ' left out here and go to columns 49 to 58 below.
                sheet.SetValue(lngRowCnt, 0, "L")
                sheet.SetValue(lngRowCnt, 1, "0")
                ' The query selects 26 columns, and 26 minus 11 is 15, so the loops cover indices
                ' 0 to 15 (ORDER_List_ID to urgent), placed in sheet columns 2 to 17.
                intColCnt = dtREQS.Columns.Count - 11
                For intCNT = 0 To intColCnt
                    dcCol = dtREQS.Columns(intCNT)
                    ' po_master_id is exported under the name po_code, and its value is translated
                    ' by getPOCode in the data row.
                    If UCase$(dcCol.ColumnName) = UCase$("po_master_id") Then
                        sheet.SetValue(lngRowCnt, intCNT + 2, "po_code")
                    Else
                        sheet.SetValue(lngRowCnt, intCNT + 2, dcCol.ColumnName)
                    End If
                Next intCNT
                ' Column 47 is named for the getPO_NAME value written in the data row.
                sheet.SetValue(lngRowCnt, 47, "po_name")
                ' Fee names are written only when OPTION_FLAG8 is 1 or the configured template is
                ' ExportTemplate8.xls; they go to fixed row 3, which is the first list's name row
                ' because lngRowCnt starts at 3.
                If getOptionValue("OPTION_FLAG8") = "1" Or getOptionValue("OPTION_STR1") = "ExportTemplate8.xls" Then
                    For intCNT2 = 0 To 9 Step 1
                        sheet.SetValue(3, 49 + intCNT2, "Supplier_" + Format(intCNT2 + 1, "00") + "_Fee")
                    Next
                End If

                lngRowCnt = lngRowCnt + 1   'データ行
                sheet.SetValue(lngRowCnt, 0, "L")
                sheet.SetValue(lngRowCnt, 1, "1")
                For intCNT = 0 To intColCnt
                    dcCol = dtREQS.Columns(intCNT)
                    If UCase$(dcCol.ColumnName) = UCase$("po_master_id") Then
                        Dim lngPOMstId As Long
                        Dim lngPOCOde As Long

                        ' The stored id is replaced by the code from getPOCode; when that code is
                        ' 0 or below, both the po_code cell and column 47 stay empty.
                        lngPOMstId = dtREQS.Rows(lngCnt).Item("po_master_id")
                        lngPOCOde = getPOCode(lngPOMstId, objTable)
                        If lngPOCOde > 0 Then
                            sheet.SetValue(lngRowCnt, intCNT + 2, lngPOCOde)
                            sheet.SetValue(lngRowCnt, 47, getPO_NAME(CInt(dtREQS.Rows(lngCnt).Item("po_master_id"))))
                        End If
                    Else
                        sheet.SetValue(lngRowCnt, intCNT + 2, dtREQS.Rows(lngCnt).Item(dcCol.ColumnName))
                    End If
                Next intCNT
                If getOptionValue("OPTION_FLAG8") = "1" Or getOptionValue("OPTION_STR1") = "ExportTemplate8.xls" Then
                    For intCNT = 0 To 9 Step 1
                        ' Fee values come from the first result row and go to fixed row 4, the
                        ' first list's data row.
                        sheet.SetValue(4, 49 + intCNT, dtREQS.Rows(0).Item("Supplier_" + Format(intCNT + 1, "00") + "_Fee"))
                    Next
                End If

                ' Moving two rows leaves one empty row between the L pair and the H block.
                lngRowCnt = lngRowCnt + 2
                'SQL文の生成
                strSQL = "SELECT * FROM ORDER_History "
                strSQL = strSQL & "WHERE COMPANY_ID=" + CStr(glbCompanyID) + " AND SHIP_ID=" & CStr(glbAppInfo.SHIP_ID) & " AND DEPT_CODE='E' "
                strSQL &= "AND ORDER_List_ID=" & dtREQS.Rows(lngCnt).Item("ORDER_List_ID") & " "
                ' History lines are sorted by equipment code, then by the parts-code column named
                ' in glbPartsCodeFieldName.
                strSQL = strSQL & "ORDER BY Equip_Code, " & glbPartsCodeFieldName & ";"

                '乗組員除外
                If glbAppInfo.INIT_DEPT = 0 Then
                    ' Same department switch as the list query.
                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                End If

                'コマンド設定（ユーザーのリスト）
                setCommandObj(cmdDB, Nothing, strSQL)

                'データセットの取得
                adpREQS = setDataAdapter(cmdDB, dtHIST)

                ' The H names are written at this row, and the copy loop below looks its field
                ' names up from it.
                intHeadRow = CInt(lngRowCnt)

                '列名の設定
                For lngCnt2 As Integer = 0 To dtHIST.Rows.Count - 1 Step 1
                    ' The name row is written when the first history row is reached, so a list
                    ' with no history gets no H rows and lngRowCnt stays where it is.
                    If lngCnt2 = 0 Then
                        sheet.SetValue(intHeadRow, 0, "H")
                        sheet.SetValue(intHeadRow, 1, "0")
                        sheet.SetValue(intHeadRow, 2, "ORDER_History_ID")
                        sheet.SetValue(intHeadRow, 3, "Ship_ID")
                        sheet.SetValue(intHeadRow, 4, "ORDER_List_ID")
                        sheet.SetValue(intHeadRow, 5, "Budget_Code")
                        sheet.SetValue(intHeadRow, 6, "Equip_Code")
                        sheet.SetValue(intHeadRow, 7, "Equip_Name")
                        sheet.SetValue(intHeadRow, 8, "Maker_Name")
                        sheet.SetValue(intHeadRow, 9, "PARTS_Master_ID")
                        sheet.SetValue(intHeadRow, 10, "Parts_Code")
                        sheet.SetValue(intHeadRow, 11, "Parts_Name")
                        sheet.SetValue(intHeadRow, 12, "Mfg_Code")
                        sheet.SetValue(intHeadRow, 13, "Dwg_No1")
                        sheet.SetValue(intHeadRow, 14, "Dwg_No2")
                        sheet.SetValue(intHeadRow, 15, "Category_Id")
                        sheet.SetValue(intHeadRow, 16, "Category_id2")
                        sheet.SetValue(intHeadRow, 17, "Category_Id3")
                        sheet.SetValue(intHeadRow, 18, "Item_Code")
                        sheet.SetValue(intHeadRow, 19, "Unit")
                        sheet.SetValue(intHeadRow, 20, "STD")
                        sheet.SetValue(intHeadRow, 21, "MIN")
                        sheet.SetValue(intHeadRow, 22, "Working")
                        sheet.SetValue(intHeadRow, 23, "ONHND")
                        sheet.SetValue(intHeadRow, 24, "ONODR")
                        sheet.SetValue(intHeadRow, 25, "REQD")
                        sheet.SetValue(intHeadRow, 26, "ORDR")
                        sheet.SetValue(intHeadRow, 27, "ASSES")
                        sheet.SetValue(intHeadRow, 28, "Remarks")
                        sheet.SetValue(intHeadRow, 29, "Unit_Price")
                        sheet.SetValue(intHeadRow, 30, "PMS_CALL")
                        sheet.SetValue(intHeadRow, 31, "ordr_comment")
                        sheet.SetValue(intHeadRow, 32, "Order_Supplier_No")
                        sheet.SetValue(intHeadRow, 33, "Order_Date")
                        sheet.SetValue(intHeadRow, 34, "Order_Supplier_Code")

                        '最大10社
                        For intCNT = 0 To 9 Step 1
                            ' Ten supplier price/discount pairs fill columns 35 to 54, e.g. intCNT
                            ' 9 puts Unit_Price_10 at 53 and Discount_Rate_10 at 54.
                            sheet.SetValue(intHeadRow, 35 + (intCNT * 2), "Unit_Price_" & (intCNT + 1).ToString("00"))
                            sheet.SetValue(intHeadRow, 36 + (intCNT * 2), "Discount_Rate_" & (intCNT + 1).ToString("00"))
                        Next intCNT

                        ' Columns 55 and 67 to 70 are fixed positions; no names are written to 56
                        ' to 66 here.
                        sheet.SetValue(intHeadRow, 55, "FinishedPlan")
                        sheet.SetValue(intHeadRow, 67, "Equip_Type")           '２２．機種区分
                        sheet.SetValue(intHeadRow, 68, "Equip_Model")          '２３．機種モデル
                        sheet.SetValue(intHeadRow, 69, "Stores_Name")          '２４．品目名
                        sheet.SetValue(intHeadRow, 70, "Attacement")           '２５．Attacement

                        ' After the name row, lngRowCnt points at the first data row.
                        lngRowCnt = lngRowCnt + 1   'データ行
                    End If

                    ' A history row is exported only when it belongs to the chosen supplier. On
                    ' tab 1 this comes from the check column named by the supplier number, e.g.
                    ' intSUPP_NO 3 reads cbox_03.
                    Dim blnChk As Boolean = False
                    'データをスプレッドに出力
                    If frmMain_HQS.tabORDER.SelectedIndex = 1 Then
                        'チェックの状態を取得
                        If dtHIST.Rows(lngCnt2).Item("cbox_" & Format(intSUPP_NO, "00")) Then
                            blnChk = True
                        End If
                    Else
                        ' On other tabs the decoded order_supplier_code must equal the code from
                        ' getSuppNoandName.
                        If strEXCEL_CMN_DATA = DECODE_Str(dtHIST.Rows(lngCnt2).Item("order_supplier_code")) Then ''「ｶﾝﾊﾟﾆｰNO」 が一致
                            blnChk = True
                        End If
                    End If
                    'チェックが入っている場合は、共通情報を取得
                    If blnChk Then
                        ' Copies sheet columns 2 to 30 (ORDER_History_ID to PMS_CALL), taking each
                        ' field name from the H row, so editing that name text changes which
                        ' history column is read.
                        For intCNT = 0 To 28
                            sheet.SetValue(lngRowCnt, 0, "H")
                            sheet.SetValue(lngRowCnt, 1, "1")
                            strSCH = sheet.GetValue(intHeadRow, intCNT + 2)
                            sheet.SetValue(lngRowCnt, intCNT + 2, dtHIST.Rows(lngCnt2).Item(strSCH))
                        Next intCNT

                        'FinishedPlan
                        sheet.SetValue(CInt(lngRowCnt), 55, dtHIST.Rows(lngCnt2).Item("FinishedPlan"))

                        ' Equipment type and model are looked up from Equip_Code rather than read
                        ' from the history row.
                        sheet.SetValue(CInt(lngRowCnt), 67, getEquipType(dtHIST.Rows(lngCnt2).Item("Equip_Code")))     '２２．機種区分
                        sheet.SetValue(CInt(lngRowCnt), 68, getEquipModel(dtHIST.Rows(lngCnt2).Item("Equip_Code")))    '２３．機種モデル
                        Dim strDates As String = ""
                        Dim strItem As String = ""
                        ' Reads the store item from the parts master through the still-open adoCN,
                        ' so it must run before closeDatabase.
                        getStoreItemFromPartsMaster(adoCN, dtHIST.Rows(lngCnt2).Item("PARTS_Master_ID"), strItem, strDates)
                        sheet.SetValue(CInt(lngRowCnt), 69, strItem)        '２４．品目             ※ｱﾌﾟﾘｹｰｼｮﾝｼｽﾃﾑ管理１・２からの引継ぎ(枝番０)
                        sheet.SetValue(CInt(lngRowCnt), 70, dtHIST.Rows(lngCnt2).Item("ATTACHMENT"))          '２５．

                        ' Only exported rows advance lngRowCnt, so unchecked history lines leave
                        ' no gaps.
                        lngRowCnt = lngRowCnt + 1   'データ行
                    End If
                Next lngCnt2
                ' One empty row separates each list's block from the next.
                lngRowCnt = lngRowCnt + 1   'データ行
            Next lngCnt

        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            WriteTraceLog("mdlExcelFunction : ExportExcelFunction_0()", ex)
            ' An exception in the data loop skips the E header and Export and goes to cleanup,
            ' which returns 2.
            GoTo ExportCleanup
        End Try

        ' On the normal path the connection and tables are released once the loop has finished.
        closeDatabase(adoCN)
        dtREQS.Dispose()
        dtHIST.Dispose()
        objTable.Dispose()
        adpREQS.Dispose()
        adoCN.Dispose()

        '発注のリストの取得
        sheet.SetValue(0, 0, "E")
        ' Rows 0 and 1, kept free earlier, now get the E column names and their values.
        sheet.SetValue(0, 1, "0")
        sheet.SetValue(0, 2, "Export_Id")
        sheet.SetValue(0, 3, "Ship_Id")
        sheet.SetValue(0, 4, "SHIP_NAME")
        sheet.SetValue(0, 5, "Export_date")
        sheet.SetValue(0, 6, "Requisition_From")
        sheet.SetValue(0, 7, "Requisition_To")
        sheet.SetValue(0, 8, "Delivery_From")
        sheet.SetValue(0, 9, "Delivery_To")
        sheet.SetValue(0, 10, "Master_Data")
        sheet.SetValue(0, 11, "Deck or Engine")
        sheet.SetValue(0, 12, "USER_NAME(PERSON_ID=0)")
        sheet.SetValue(0, 13, "USER_NAME(PERSON_ID=1)")
        sheet.SetValue(0, 14, "SHIP_CODE")
        ' Column 22's name text comes from getME_ECODE() rather than a fixed string.
        sheet.SetValue(0, 22, getME_ECODE())
        sheet.SetValue(0, 23, "SHIP_CODE2")
        sheet.SetValue(0, 24, "SHIP_NO")
        sheet.SetValue(0, 25, "Supplier_Person")
        'ヘッダー
        sheet.SetValue(1, 0, "E")
        sheet.SetValue(1, 1, "1")
        ' Export_Id is written as 0; the requisition and delivery ranges and Master_Data are empty
        ' strings.
        sheet.SetValue(1, 2, 0)
        sheet.SetValue(1, 3, glbAppInfo.SHIP_ID)
        ' The ship name is read from column 1 of the active row in the main form's ship grid, so
        ' it follows that grid's current selection.
        sheet.SetValue(1, 4, frmMain_HQS.sprSHIP.Sheets(0).GetValue(frmMain_HQS.sprSHIP.Sheets(0).ActiveRowIndex, 1))
        sheet.SetValue(1, 5, DECODE_Date(Now, 7))
        sheet.SetValue(1, 6, "")
        sheet.SetValue(1, 7, "")
        sheet.SetValue(1, 8, "")
        sheet.SetValue(1, 9, "")

        sheet.SetValue(1, 10, "")
        ' INIT_DEPT 0, which selected the non-E rows above, is labelled Deck; any other value is
        ' labelled Engine.
        If glbAppInfo.INIT_DEPT = 0 Then
            sheet.SetValue(1, 11, "Deck")
        Else
            sheet.SetValue(1, 11, "Engine")
        End If
        sheet.SetValue(1, 12, getPersonName(0))
        sheet.SetValue(1, 13, getPersonName(1))
        sheet.SetValue(1, 14, glbAppInfo.SHIP_CODE)
        ' SHIP_CODE2 and SHIP_NO get values only when OPTION_FLAG8 is 1, though their names are
        ' always written.
        If getOptionValue("OPTION_FLAG8") = "1" Then
            sheet.SetValue(1, 23, getShipCode2(glbAppInfo.SHIP_CODE))
            sheet.SetValue(1, 24, getSHIPNO(glbAppInfo.SHIP_CODE))
        End If
        ' clsRequisCtrl receives the system mode, image and attachment paths and the company
        ' details before Export reads the filled sheet.
        objRequisCtrl.p_Systype = glbAppInfo.SYSMODE
        objRequisCtrl.p_ImagehPath = glbImagePATH
        objRequisCtrl.p_AttachPath = glbAttachPATH
        objRequisCtrl.p_Company = getCompanyNames()
        objRequisCtrl.p_Address = getCompanyAddress()
        objRequisCtrl.p_TelFax = getCompanyTelFax()

        'Excelファイルにエクスポート               2010/11/22 ''EXPORT_DATE必須項目'
        If objRequisCtrl.Export(sprINPUT_TMP, strTrgExcelFile, glbAppOpt.strDATE_FMT, intPERSON_ID) = False Then
            'エラーメッセージ(An error occurred while creating Excel file.)を表示する
            frmMain_HQS.Cursor = Cursors.Default
            ' A failed Export shows this message and then takes the cleanup path, returning 2.
            glbMSG = setIfLangText("An error occurred while creating Excel file.", "エクセルファイルの作成中にエラーが発生しました。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            GoTo ExportCleanup
        End If

        ' The import/export history is recorded only after Export succeeds.
        setImpExpHistory()

        'スプレッドシートインスタンス
        subDispose(sprINPUT_TMP)
        '2010/10/04 追加
        'EXCEL出力のインスタンス
        subDispose(objRequisCtrl)

        ' Progress ends and the form is restored before the completion message; 0 is the success
        ' result.
        dlgProgress.dlgProgress_End()
        frmMain_HQS.Cursor = Cursors.Default
        frmMain_HQS.Enabled = True
        frmMain_HQS.Activate()
        'Data export has been completed.
        glbMSG = setIfLangText("Data export has been completed.", "エクスポートは正常に終了しました。")
        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
        gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE)
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return 0

ExportCleanup:
        ' Cleanup is reached from the exception handler and from a failed Export; the connection
        ' is closed only if it is still open.
        If adoCN.State = ConnectionState.Open Then
            closeDatabase(adoCN)
        End If

        subDispose(dtREQS)
        subDispose(dtHIST)
        subDispose(objTable)
        subDispose(adpREQS)

        dlgProgress.dlgProgress_End()
        frmMain_HQS.Cursor = Cursors.Default
        frmMain_HQS.Enabled = True
        frmMain_HQS.Activate()

        'スプレッドシートインスタンス
        subDispose(sprINPUT_TMP)
        'EXCEL出力のインスタンス
        subDispose(objRequisCtrl)


        log.DebugFormat("[TRACE] Return {0} : {1}", 8, System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' 2 marks an error after the progress dialog and the data work had started.
        Return 2


    End Function


End Module
