Option Strict Off
Option Explicit On

Imports System.IO
Imports log4net
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Excel

Partial Module mdlExcelFunction
    '''******************************************************************************
    '''<summary>
    '''処理                   :エクセル出力
    '''機能                   :エクセル出力処理を行う(客先用)
    '''備考                   :
    '''</summary>
    '''<param name="aAutoMode"></param>
    '''<returns></returns>
    '''******************************************************************************
    Public Function ExportExcelFunction_1(ByVal aAutoMode As Boolean) As Byte

        ' Each exit logs a trace number that points to the exit taken, and that number is separate
        ' from the returned value: trace 3 returns 1 and trace 8 returns 2.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim sXLSMasterFileName As String = ""
        Dim sXLSOutputFileName As String = ""
        Dim lngLoopCtrl As Long
        Dim intLoopCtrl As Integer
        ' intSupplierNo is formatted with two digits into names such as supplier_NN and cbox_NN,
        ' so a value of 3 gives supplier_03 and cbox_03.
        Dim intSupplierNo As Integer = 0
        Dim strSupplierCode As String = ""
        ' intExportKind stays 0 unless the order tab index is 1 (kind 1) or 2 (kind 2), and it is
        ' passed on to Export.
        Dim intExportKind As Short = 0
        Dim intLoopCtrl2 As Long
        Dim strTempName As String
        Dim bTarget As Boolean

        ' The supplier code and number used throughout come from this call; on False the export
        ' ends with 0 and this method shows no message.
        If getSuppNoandName(strSupplierCode, intSupplierNo) = False Then
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
            ExportExcelFunction_1 = 0
            Exit Function
        End If

        '客先設定のパーツチェック状況を確認
        If checkPartsCheckOn(intSupplierNo) = False Then
            log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
            ExportExcelFunction_1 = 0
            Exit Function
        End If

        '注文メールテンプレートID初期設定
        Dim intSupplierMailTemplateID As Integer = 0
        ' In auto mode the mail template ID is fetched before any file work, so a zero ID stops
        ' the export with a message and return 0 before the Auto folder is touched.
        If (aAutoMode) Then
            intSupplierMailTemplateID = getSupplierMailTemplateID(strSupplierCode)
            If intSupplierMailTemplateID = 0 Then
                glbMSG = setIfLangText("Failed to retrieve email template.", "メールテンプレートの取得に失敗しました。")
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
                ExportExcelFunction_1 = 0
                Exit Function
            End If
        End If

        ' The template path is the Template folder under the program's start folder plus the name
        ' in option OPTION_STR1; the same option value is later passed to Control.setType and
        ' compared with ExportTemplate8.xls.
        sXLSMasterFileName = System.Windows.Forms.Application.StartupPath & "\Template\" & getOptionValue("OPTION_STR1")

        If System.IO.File.Exists(sXLSMasterFileName) = False Then
            ' When the configured template is missing, each of ten known file names maps to a
            ' numbered ExportTemplateN.xls in the same folder, and any other name keeps its path
            ' and fails the second existence check.
            Select Case System.IO.Path.GetFileName(sXLSMasterFileName)
                Case "ExportTemplate.xls"
                    sXLSMasterFileName = System.Windows.Forms.Application.StartupPath & "\Template\ExportTemplate1.xls"
                Case "ExportTemplate_UNIX.xls"
                    sXLSMasterFileName = System.Windows.Forms.Application.StartupPath & "\Template\ExportTemplate2.xls"
                Case "ExportTemplate_EVMELIN.xls"
                    sXLSMasterFileName = System.Windows.Forms.Application.StartupPath & "\Template\ExportTemplate3.xls"
                Case "ExportTemplate_MIMERIA.xls"
                    sXLSMasterFileName = System.Windows.Forms.Application.StartupPath & "\Template\ExportTemplate4.xls"
                Case "ExportTemplate_QUADAVEX.xls"
                    sXLSMasterFileName = System.Windows.Forms.Application.StartupPath & "\Template\ExportTemplate5.xls"
                Case "ExportTemplate_TELDARA.xls"
                    sXLSMasterFileName = System.Windows.Forms.Application.StartupPath & "\Template\ExportTemplate6.xls"
                Case "ExportTemplate_PELNEFEN.xls"
                    sXLSMasterFileName = System.Windows.Forms.Application.StartupPath & "\Template\ExportTemplate7.xls"
                Case "ExportTemplate_BRADAVIO.xls"
                    sXLSMasterFileName = System.Windows.Forms.Application.StartupPath & "\Template\ExportTemplate8.xls"
                Case "ExportTemplate_PELDENOR.xls"
                    sXLSMasterFileName = System.Windows.Forms.Application.StartupPath & "\Template\ExportTemplate9.xls"
                Case "ExportTemplate_IDE.xls"
                    sXLSMasterFileName = System.Windows.Forms.Application.StartupPath & "\Template\ExportTemplate10.xls"
            End Select

            ' Returns 1 here after a message that names the path that was finally tried.
            If System.IO.File.Exists(sXLSMasterFileName) = False Then
                glbMSG = setIfLangText("Not exists export template Excel." & vbCrLf & " File : " & sXLSMasterFileName, "エクセルテンプレートが見つかりません。" & vbCrLf & " ファイル : " & sXLSMasterFileName)
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                log.DebugFormat("[TRACE] Return {0} : {1}", 3, System.Reflection.MethodBase.GetCurrentMethod().Name)
                ExportExcelFunction_1 = 1
                Exit Function
            End If
        End If

        ' SYSMODE 0 names the file as requisition number, hyphen, supplier code, then -Quotation
        ' or -Order; any other mode joins ship code, requisition number and supplier name with
        ' underscores. For example, requisition R12 with supplier S01 on tab 1 gives
        ' R12-S01-Quotation before the date is added.
        If (glbAppInfo.SYSMODE = 0) Then
            sXLSOutputFileName = frmMain_HQS.txtREQSNo.Text & "-" & strSupplierCode
            ' Only tab indexes 1 and 2 add a suffix and set the export kind; any other index
            ' leaves the name without a suffix and intExportKind at 0.
            Select Case frmMain_HQS.tabORDER.SelectedIndex
                Case 1
                    sXLSOutputFileName = sXLSOutputFileName & "-Quotation"
                    intExportKind = 1
                Case 2
                    sXLSOutputFileName = sXLSOutputFileName & "-Order"
                    intExportKind = 2
            End Select
        Else
            sXLSOutputFileName = glbAppInfo.SHIP_CODE + "_" + frmMain_HQS.txtREQSNo.Text + "_" + getSupplierName(strSupplierCode)
            Select Case frmMain_HQS.tabORDER.SelectedIndex
                Case 1
                    sXLSOutputFileName = sXLSOutputFileName & "_Quotation"
                    intExportKind = 1
                Case 2
                    sXLSOutputFileName = sXLSOutputFileName & "_Order"
                    intExportKind = 2
            End Select
        End If

        ' The date is appended as eight digits (year, month, day) with no separator, directly
        ' after the Quotation or Order suffix.
        sXLSOutputFileName = sXLSOutputFileName & Format(Now, "yyyyMMdd")

        '自動メール発信か?
        If (aAutoMode) Then
            ' Auto mode writes into the Auto folder under glbINIPATH without asking the user, and
            ' creates the folder if it is absent.
            Dim strAutoPath As String = glbINIPATH & "\Auto\"

            If System.IO.Directory.Exists(strAutoPath) = False Then
                System.IO.Directory.CreateDirectory(strAutoPath)
            End If

            ' Files matching *.* in the Auto folder are deleted first so that earlier files do not
            ' sit beside this export's file when ExportOrderData receives the path.
            mdlCommon.subDeleteFile(strAutoPath, "*.*")
            ' The auto branch builds the full path here with the .xls extension; the manual branch
            ' relies on the dialog to add it.
            sXLSOutputFileName = strAutoPath & sXLSOutputFileName & ".xls"
        Else

            Dim strINI_ITEM1 As String
            Dim strINI_ITEM2 As String
            Dim strINI_ITEM3 As String
            Dim strINI_ITEM4 As String

            strINI_ITEM1 = "PATH"
            strINI_ITEM2 = "EXP"
            strINI_ITEM3 = ""

            ' The last export folder is kept in the INI under PATH/EXP; an empty value falls back
            ' to the user's Documents folder.
            strINI_ITEM4 = GetINIValue(strINI_ITEM1, strINI_ITEM2, strINI_ITEM3)
            If strINI_ITEM4 = "" Then
                strINI_ITEM4 = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            End If

            With frmMain_HQS.SaveFileDialog
                .Filter = "Excel Files|*.xls"
                .InitialDirectory = strINI_ITEM4
                .AddExtension = True
                .FileName = sXLSOutputFileName
                ' OverwritePrompt is off because the code asks its own question below, where a Yes
                ' also deletes the old file before the new one is written.
                .OverwritePrompt = False
                ' Cancel returns 0, the same value as success, with nothing written and the INI
                ' left unchanged.
                If (.ShowDialog(frmMain_HQS) = System.Windows.Forms.DialogResult.Cancel) Then
                    log.DebugFormat("[TRACE] Return {0} : {1}", 4, System.Reflection.MethodBase.GetCurrentMethod().Name)
                    ExportExcelFunction_1 = 0
                    Exit Function
                End If
                sXLSOutputFileName = .FileName
                strINI_ITEM4 = Path.GetDirectoryName(sXLSOutputFileName)
            End With
            strINI_ITEM1 = "PATH"
            strINI_ITEM2 = "EXP"
            strINI_ITEM3 = ""
            ' The chosen folder is saved back to PATH/EXP before the overwrite question, so it is
            ' kept even if the user then answers No.
            SetINIValue(strINI_ITEM1, strINI_ITEM2, strINI_ITEM4, strINI_ITEM3)

            ' An empty file name from the dialog returns 0.
            If sXLSOutputFileName = "" Then
                log.DebugFormat("[TRACE] Return {0} : {1}", 5, System.Reflection.MethodBase.GetCurrentMethod().Name)
                ExportExcelFunction_1 = 0
                Exit Function
            End If

            '存在する場合は上書きするか確認する。
            If (System.IO.File.Exists(sXLSOutputFileName)) Then
                glbMSG = setIfLangText("There is already the file, may overwrite.", "ファイルは既に存在します。上書きしますか?")
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                If (gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then
                    log.WarnFormat("[UI] Click Yes")
                    Try
                        System.IO.File.Delete(sXLSOutputFileName)
                    Catch Exp As Exception
                        glbMSG = setIfLangText("Failed to overwrite the file." & vbCrLf & Exp.Message, "ファイルを上書きできませんでした。" & vbCrLf & Exp.Message)
                        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                        gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                        log.DebugFormat("[TRACE] Return {0} : {1}", 6, System.Reflection.MethodBase.GetCurrentMethod().Name)
                        ExportExcelFunction_1 = 2
                        Exit Function
                    End Try
                Else
                    log.WarnFormat("[UI] Click No")
                    log.DebugFormat("[TRACE] Return {0} : {1}", 6, System.Reflection.MethodBase.GetCurrentMethod().Name)
                    ExportExcelFunction_1 = 1
                    Exit Function
                End If
            End If
        End If


        ' From here the form is disabled under a progress dialog with a wait cursor, and every
        ' later exit must end the dialog and restore the form, as the OpenExcel failure branch
        ' does.
        Dim dlgProg As New clsProgress

        dlgProg.msgType = 2
        dlgProg.dlgProgress_Start()
        frmMain_HQS.Enabled = False
        frmMain_HQS.Cursor = Cursors.WaitCursor

        ' Control performs the actual file writing in Export, and setType receives the same
        ' OPTION_STR1 value that picked the template.
        Dim Control As New RequisLib.clsRequisCtrl

        Dim spdData As New FpSpread
        Dim shtData As SheetView = Nothing

        Control.setType(getOptionValue("OPTION_STR1"))
        ' The template is opened read-only into an in-memory FpSpread, and the stream is closed in
        ' both branches right after OpenExcel; on success the workbook lives in spdData, so the
        ' file is no longer needed.
        Dim fsExcelFileStream1 As New FileStream(sXLSMasterFileName, FileMode.Open, FileAccess.Read)
        ' A template that OpenExcel rejects returns 2 after restoring the form, and no message is
        ' shown.
        If spdData.OpenExcel(fsExcelFileStream1, ExcelOpenFlags.NoFlagsSet) = False Then
            fsExcelFileStream1.Close()
            fsExcelFileStream1.Dispose()
            dlgProg.dlgProgress_End()
            frmMain_HQS.Enabled = True
            frmMain_HQS.Cursor = Cursors.Default

            log.DebugFormat("[TRACE] Return {0} : {1}", 7, System.Reflection.MethodBase.GetCurrentMethod().Name)
            ExportExcelFunction_1 = 2
            Exit Function
        Else

            fsExcelFileStream1.Close()
            fsExcelFileStream1.Dispose()
            ' Only the first sheet is filled. Rows 0 and 1 form the E record: row 0 holds labels
            ' and row 1 holds the matching values in the same columns.
            shtData = spdData.Sheets(0)
            shtData.SetValue(0, 0, "E")
            shtData.SetValue(0, 1, "0")

            shtData.SetValue(0, 4, "SHIP_NAME")                         '日本語船名で確保！！ HQ_SHIP_NAME は使わない！！
            shtData.SetValue(0, 11, "Deck or Engine")

            shtData.SetValue(0, 14, "ship_code")
            shtData.SetValue(0, 15, "supplier no.(1-10)")
            shtData.SetValue(0, 16, "supplier name") '名鑑などで使用
            shtData.SetValue(0, 17, "supplier code")
            ' Column 22 of the label row takes whatever getME_ECODE returns, and no value is
            ' written under it in row 1.
            shtData.SetValue(0, 22, getME_ECODE())
            shtData.SetValue(0, 23, "ship_code2")
            shtData.SetValue(0, 24, "ship_no")
            shtData.SetValue(0, 25, "supplier person")

            shtData.SetValue(1, 0, "E")
            shtData.SetValue(1, 1, "1")
            shtData.SetValue(1, 3, glbAppInfo.SHIP_ID)
            ' The ship name is read from column 1 of the active row in the main form's ship grid,
            ' so it depends on which ship row is selected there.
            shtData.SetValue(1, 4, frmMain_HQS.sprSHIP.Sheets(0).GetValue(frmMain_HQS.sprSHIP.Sheets(0).ActiveRowIndex, 1)) '日本語船名で確保！！ HQ_SHIP_NAME は使わない！！
            ' INIT_DEPT 0 labels the export Deck and any other value labels it Engine; the same
            ' flag switches the department filter in every SQL statement below.
            If glbAppInfo.INIT_DEPT = 0 Then
                shtData.SetValue(1, 11, "Deck")
            Else
                shtData.SetValue(1, 11, "Engine")
            End If

            shtData.SetValue(1, 14, glbAppInfo.SHIP_CODE)
            shtData.SetValue(1, 15, "supplier_" & Format(intSupplierNo, "00"))
            shtData.SetValue(1, 16, getSupplierName(strSupplierCode)) '名鑑などで使用
            shtData.SetValue(1, 17, strSupplierCode)
            ' Ship code 2 and ship number are written only when OPTION_FLAG8 is "1"; otherwise
            ' those cells keep whatever the template had.
            If getOptionValue("OPTION_FLAG8") = "1" Then
                shtData.SetValue(1, 23, getShipCode2(glbAppInfo.SHIP_CODE))
                shtData.SetValue(1, 24, getSHIPNO(glbAppInfo.SHIP_CODE))
            End If
            shtData.SetValue(1, 25, getSupplierPerson(strSupplierCode))

            Dim Conn1 As Object = Nothing
            Dim Comm1 As Object = Nothing
            Dim Da1 As Object = Nothing
            Dim Dt1 As DataTable = Nothing
            Dim Dt2 As DataTable = Nothing
            Dim Dt3 As DataTable = Nothing
            Dim strSQL As String

            ' One connection serves both SELECTs and is closed before Export runs; the later
            ' status update opens a new one.
            Conn1 = openDatabase(glbCNN_SHPDB)
            setCommandObj(Comm1, Conn1, "")

            strSQL = "SELECT * FROM ORDER_List "
            ' DEPT_CODE='E' picks engine rows. When INIT_DEPT is 0, Replace turns it into <>'E',
            ' so a deck export takes every department except E, and the same swap is applied to
            ' each query below.
            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            strSQL = strSQL & "AND ORDER_List_ID=" & glbORDERListId
            If glbAppInfo.INIT_DEPT = 0 Then
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If
            setCommandObj(Comm1, Nothing, strSQL)
            ' Dt1 receives the matching ORDER_List rows, and only its first row is used.
            Da1 = setDataAdapter(Comm1, Dt1)

            Dim lngPOCode As Long
            Dim strColName As String

            ' With no ORDER_List row, the L and H records stay empty and the export still
            ' continues with only the E record.
            If (Dt1.Rows.Count > 0) Then

                ' Row 3 holds ORDER_List column names for the L record. Each name must match a
                ' column in Dt1 exactly, because row 4 is filled by looking these names up.
                shtData.SetValue(3, 0, "L")
                shtData.SetValue(3, 1, "0")
                shtData.SetValue(3, 2, "ORDER_List_ID")
                shtData.SetValue(3, 3, "Ship_ID")
                shtData.SetValue(3, 4, "Requisition_No")
                shtData.SetValue(3, 5, "Delivered_Date_From")
                shtData.SetValue(3, 6, "Delivered_Date_To")
                shtData.SetValue(3, 7, "Port")
                shtData.SetValue(3, 8, "Made_On")
                shtData.SetValue(3, 9, "Made_By")
                shtData.SetValue(3, 10, "Status")
                shtData.SetValue(3, 11, "Asses")
                shtData.SetValue(3, 12, "Assessed_On")
                shtData.SetValue(3, 13, "Assessed_By")
                shtData.SetValue(3, 14, "remarks")
                shtData.SetValue(3, 15, "po_code")
                shtData.SetValue(3, 16, "dock_use")
                shtData.SetValue(3, 17, "urgent")

                ' Ten suppliers take three columns each, starting at column 18, so supplier n (1
                ' to 10) uses columns 15+3n to 17+3n, and supplier 10 ends at column 47.
                For lngLoopCtrl = 0 To 9 Step 1
                    shtData.SetValue(3, 18 + (lngLoopCtrl * 3), "Supplier_" & Format(lngLoopCtrl + 1, "00") & "_id")
                    shtData.SetValue(3, 19 + (lngLoopCtrl * 3), "Supplier_" & Format(lngLoopCtrl + 1, "00") & "_Rate")
                    shtData.SetValue(3, 20 + (lngLoopCtrl * 3), "Supplier_" & Format(lngLoopCtrl + 1, "00") & "_Currency")
                Next
                shtData.SetValue(3, 48, "po_name")

                ' Fee columns 49 to 58 are labelled only when OPTION_FLAG8 is "1" or the template
                ' option is ExportTemplate8.xls; the value loop below uses the same condition, so
                ' labels and values stay aligned.
                If getOptionValue("OPTION_FLAG8") = "1" Or getOptionValue("OPTION_STR1") = "ExportTemplate8.xls" Then
                    For lngLoopCtrl = 0 To 9 Step 1
                        shtData.SetValue(3, 49 + lngLoopCtrl, "Supplier_" & Format(lngLoopCtrl + 1, "00") & "_Fee")
                    Next
                End If
                shtData.SetValue(3, 59, "OrderNo")

                shtData.SetValue(4, 0, "L")
                shtData.SetValue(4, 1, "1")
                ' Walks columns 2 to 47 of the label row, which is exactly the span of the fixed
                ' names and the thirty supplier columns, and copies the field of each name from
                ' the first ORDER_List row into row 4. Column 48 (po_name) lies outside this span
                ' and is set only through the po_code case.
                For lngLoopCtrl = 0 To 45 Step 1
                    ' po_code is not read from the table but comes from getPOCode on po_master_id.
                    ' At index 13 the loop reaches column 15, the po_code label, and it writes the
                    ' code and, in column 48, the PO name only when the code is above 0.
                    If shtData.GetValue(3, lngLoopCtrl + 2) = "po_code" Then
                        lngPOCode = getPOCode(Dt1.Rows(0)("po_master_id"), Dt3)
                        If lngPOCode > 0 Then
                            shtData.SetValue(4, lngLoopCtrl + 2, lngPOCode)
                            shtData.SetValue(4, 48, getPO_NAME(Dt1.Rows(0)("po_master_id")))
                        End If
                    Else
                        strColName = shtData.GetValue(3, lngLoopCtrl + 2)
                        ' Date-like values are reformatted through DECODE_Date and convStrDate,
                        ' and every other value is copied as it is.
                        If IsDate(Dt1.Rows(0)(strColName)) Then
                            shtData.SetValue(4, lngLoopCtrl + 2, convStrDate(DECODE_Date(Dt1.Rows(0)(strColName), DTFORMAT.YYYY_MM_DD3)))
                        Else
                            shtData.SetValue(4, lngLoopCtrl + 2, Dt1.Rows(0)(strColName))
                        End If
                    End If
                Next

                If getOptionValue("OPTION_FLAG8") = "1" Or getOptionValue("OPTION_STR1") = "ExportTemplate8.xls" Then
                    For lngLoopCtrl = 0 To 9 Step 1
                        shtData.SetValue(4, 49 + lngLoopCtrl, Dt1.Rows(0)("Supplier_" & Format(lngLoopCtrl + 1, "00") & "_Fee"))
                    Next
                End If

                ' Column 59 receives ORDER_NO whether or not the fee option is on.
                shtData.SetValue(4, 59, Dt1.Rows(0)("ORDER_NO"))

                strSQL = "SELECT * FROM ORDER_History "
                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                strSQL = strSQL & "AND ORDER_List_ID=" & glbORDERListId & " "
                ' History rows come sorted by equipment code and then by the parts code column
                ' named in glbPartsCodeFieldName, so the sheet lists them in that order.
                strSQL = strSQL & "ORDER BY equip_code, " & glbPartsCodeFieldName & ";"
                If glbAppInfo.INIT_DEPT = 0 Then
                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                End If
                setCommandObj(Comm1, Nothing, strSQL)
                Da1 = setDataAdapter(Comm1, Dt2)
                If (Dt2.Rows.Count > 0) Then

                    ' Row 6 holds ORDER_History column names for the H record, and rows from 7
                    ' down each receive one selected history row.
                    shtData.SetValue(6, 0, "H")
                    shtData.SetValue(6, 1, "0")
                    shtData.SetValue(6, 2, "ORDER_History_ID")
                    shtData.SetValue(6, 3, "Ship_ID")
                    shtData.SetValue(6, 4, "ORDER_List_ID")
                    shtData.SetValue(6, 5, "Budget_Code")
                    shtData.SetValue(6, 6, "Equip_Code")
                    shtData.SetValue(6, 7, "Equip_Name")
                    shtData.SetValue(6, 8, "Maker_Name")
                    shtData.SetValue(6, 9, "PARTS_Master_ID")
                    shtData.SetValue(6, 10, "Parts_Code")
                    shtData.SetValue(6, 11, "Parts_Name")
                    shtData.SetValue(6, 12, "Mfg_Code")
                    shtData.SetValue(6, 13, "Dwg_No1")
                    shtData.SetValue(6, 14, "Dwg_No2")
                    shtData.SetValue(6, 15, "Category_Id")
                    shtData.SetValue(6, 16, "Category_id2")
                    shtData.SetValue(6, 17, "Category_Id3")
                    shtData.SetValue(6, 18, "Item_Code")
                    shtData.SetValue(6, 19, "Unit")
                    shtData.SetValue(6, 20, "STD")
                    shtData.SetValue(6, 21, "MIN")
                    shtData.SetValue(6, 22, "Working")
                    shtData.SetValue(6, 23, "ONHND")
                    shtData.SetValue(6, 24, "ONODR")
                    shtData.SetValue(6, 25, "REQD")
                    shtData.SetValue(6, 26, "ORDR")
                    shtData.SetValue(6, 27, "ASSES")
                    shtData.SetValue(6, 28, "Remarks")
                    shtData.SetValue(6, 29, "Unit_Price")
                    shtData.SetValue(6, 30, "PMS_CALL")
                    shtData.SetValue(6, 31, "ordr_comment")
                    shtData.SetValue(6, 32, "Order_Supplier_No")
                    shtData.SetValue(6, 33, "Order_Date")
                    shtData.SetValue(6, 34, "Order_Supplier_Code")
                    ' Ten suppliers take a price column and a discount column each, starting at
                    ' column 35, so supplier n uses columns 33+2n and 34+2n; for example, n=4
                    ' gives Unit_Price_04 at column 41 and Discount_Rate_04 at column 42.
                    For lngLoopCtrl = 0 To 9 Step 1
                        shtData.SetValue(6, 35 + (lngLoopCtrl * 2), "Unit_Price_" & Format(lngLoopCtrl + 1, "00"))
                        shtData.SetValue(6, 36 + (lngLoopCtrl * 2), "Discount_Rate_" & Format(lngLoopCtrl + 1, "00"))
                    Next
                    shtData.SetValue(6, 55, "FinishedPlan")
                    shtData.SetValue(6, 56, "GENUINE_TYPE")
                    ' Columns 57 to 66 get no label, and columns 67 to 70 are filled by separate
                    ' lookups rather than by name, which is why the value loop stops at column 56.
                    shtData.SetValue(6, 67, "Equip_Type")
                    shtData.SetValue(6, 68, "Equip_Model")
                    shtData.SetValue(6, 69, "Store_name")
                    shtData.SetValue(6, 70, "Attachment")
                    ' intLoopCtrl2 counts only the rows written, so selected history rows sit on
                    ' consecutive sheet rows; if table rows 0 and 2 match, they land on sheet rows
                    ' 7 and 8.
                    intLoopCtrl2 = 0
                    bTarget = False
                    For lngLoopCtrl = 0 To Dt2.Rows.Count - 1 Step 1
                        bTarget = False
                        ' On tab index 1 a row is taken when its cbox_NN flag for this supplier
                        ' number is true; on any other tab it is taken when its trimmed
                        ' Order_Supplier_Code equals this supplier's code.
                        If frmMain_HQS.tabORDER.SelectedIndex = 1 Then
                            If Dt2.Rows(lngLoopCtrl)("cbox_" & Format(intSupplierNo, "00")) Then
                                bTarget = True
                            End If
                        Else
                            If strSupplierCode = DECODE_Str(Trim(Dt2.Rows(lngLoopCtrl)("Order_Supplier_Code"))) Then
                                bTarget = True
                            End If
                        End If
                        If bTarget Then
                            shtData.SetValue(7 + intLoopCtrl2, 0, "H")
                            shtData.SetValue(7 + intLoopCtrl2, 1, "1")
                            ' Covers label columns 2 to 56, which are the fixed fields, the twenty
                            ' price and discount columns, FinishedPlan and GENUINE_TYPE.
                            For intLoopCtrl = 0 To 54 Step 1
                                strTempName = shtData.GetValue(6, 2 + intLoopCtrl)
                                ' Date values are written through DECODE_Date and plain fields are
                                ' copied, while price and discount fields pass through a Decimal
                                ' so that the cell receives a Decimal value.
                                If (IsDate(Dt2.Rows(lngLoopCtrl)(strTempName))) Then
                                    shtData.SetValue(7 + intLoopCtrl2, 2 + intLoopCtrl, DECODE_Date(Dt2.Rows(lngLoopCtrl)(strTempName), DTFORMAT.YYYY_MM_DD3))
                                ElseIf (strTempName.IndexOf("Unit_Price_") = -1) And (strTempName.IndexOf("Discount_Rate_") = -1) Then
                                    shtData.SetValue(7 + intLoopCtrl2, 2 + intLoopCtrl, Dt2.Rows(lngLoopCtrl)(strTempName))
                                Else
                                    'Unit_Price_, Discount_Rate_ items setting
                                    Dim decUnitPrice As Decimal = Dt2.Rows(lngLoopCtrl)(strTempName)
                                    shtData.SetValue(7 + intLoopCtrl2, 2 + intLoopCtrl, decUnitPrice)
                                End If
                            Next

                            ' When glbPartsCodeType is 1, the Parts_Code cell written by the loop
                            ' is replaced with Parts_Code_Txt.
                            If glbPartsCodeType = 1 Then '1:code 2:code_txt
                                shtData.SetValue(7 + intLoopCtrl2, 10, Dt2.Rows(lngLoopCtrl)("Parts_Code_Txt"))
                            End If
                            shtData.SetValue(7 + intLoopCtrl2, 67, getEquipType(Dt2.Rows(lngLoopCtrl)("Equip_Code")))
                            shtData.SetValue(7 + intLoopCtrl2, 68, getEquipModel(Dt2.Rows(lngLoopCtrl)("Equip_Code")))

                            Dim sStoreCode As String = ""
                            Dim sStoreItem As String = ""

                            ' This call uses the still-open connection, and only sStoreItem is
                            ' written to the sheet; sStoreCode is not.
                            getStoreItemFromPartsMaster(Conn1, Dt2.Rows(lngLoopCtrl)("PARTS_Master_ID"), sStoreItem, sStoreCode)
                            shtData.SetValue(7 + intLoopCtrl2, 69, sStoreItem)
                            shtData.SetValue(7 + intLoopCtrl2, 70, Dt2.Rows(lngLoopCtrl)("ATTACHMENT"))

                            intLoopCtrl2 = intLoopCtrl2 + 1
                        End If
                    Next
                End If

            End If

            ' The connection and tables are released before Export, so Export works only from the
            ' filled sheet.
            closeDatabase(Conn1)

            subDispose(Dt1)
            subDispose(Dt2)
            subDispose(Dt3)
            subDispose(Da1)

            ' These properties are set before Export, which then receives the sheet, the target
            ' path, the date format and the export kind.
            Control.p_Systype = glbAppInfo.SYSMODE
            Control.p_ImagehPath = glbImagePATH
            Control.p_AttachPath = glbAttachPATH
            Control.p_Company = getCompanyNames()
            Control.p_Address = getCompanyAddress()
            Control.p_TelFax = getCompanyTelFax()

            ' An Export failure shows a message and then falls to the shared cleanup below, which
            ' ends with return 2.
            If Control.Export(spdData, sXLSOutputFileName, glbAppOpt.strDATE_FMT, intExportKind) = False Then
                frmMain_HQS.Cursor = Cursors.Default

                glbMSG = setIfLangText("An error occurred while creating Excel file.", "エクセルファイルの作成中にエラーが発生しました。")
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            Else

                subDispose(spdData)
                subDispose(Control)

                ' Because of AndAlso, ExportOrderData runs only in auto mode, and a manual export
                ' goes straight to the success branch. The order type is kind_sales for tab 1 and
                ' kind_order for any other tab, and it is sent with the mail template ID fetched
                ' at the start.
                If aAutoMode AndAlso mdlAutoImpExp.ExportOrderData(sXLSOutputFileName, IIf(frmMain_HQS.tabORDER.SelectedIndex = 1, ExchangeDataAccessLib.OrderType.kind_sales, ExchangeDataAccessLib.OrderType.kind_order), intSupplierMailTemplateID) = False Then
                    frmMain_HQS.Cursor = Cursors.Default

                    glbMSG = setIfLangText("Export failed.", "エクスポートに失敗しました。")
                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                    gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)

                Else
                    ' The ORDER_List status is updated only when SYSMODE is not 0: tab 1 sets
                    ' QUOTATION_EXPORTED and any other tab sets ORDER_EXPORTED, using the same
                    ' department filter as the SELECTs.
                    If (glbAppInfo.SYSMODE <> 0) Then
                        strSQL = "UPDATE ORDER_List SET "
                        If frmMain_HQS.tabORDER.SelectedIndex = 1 Then
                            strSQL = strSQL & "ORDER_STATUS=" & OrderStatus.QUOTATION_EXPORTED & " "
                        Else
                            strSQL = strSQL & "ORDER_STATUS=" & OrderStatus.ORDER_EXPORTED & " "
                        End If
                        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                        strSQL = strSQL & "AND ORDER_List_ID=" & glbORDERListId & ";"
                        If glbAppInfo.INIT_DEPT = 0 Then
                            strSQL = Replace(strSQL, "='E'", "<>'E'")
                        End If

                        Conn1 = openDatabase(glbCNN_SHPDB)
                        setCommandObj(Comm1, Conn1, strSQL)
                        Comm1.ExecuteNonQuery()
                        closeDatabase(Conn1)
                        subDispose(Comm1)

                    End If

                    ' The import/export history is recorded only after the file has been written
                    ' and, in auto mode, handed off.
                    Call setImpExpHistory()

                    dlgProg.dlgProgress_End()

                    frmMain_HQS.Cursor = Cursors.Default
                    frmMain_HQS.Enabled = True
                    frmMain_HQS.Activate()

                    glbMSG = setIfLangText("Data export has been completed.", "エクスポートは正常に終了しました。")
                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                    gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.None)
                    log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
                    ' The success path returns 0 here and skips the cleanup below, since it has
                    ' already disposed spdData and Control.
                    ExportExcelFunction_1 = 0
                    Exit Function
                End If

            End If

            ' Reached after a failed Export or a failed ExportOrderData; it ends the progress
            ' dialog and gives the form back to the user.
            dlgProg.dlgProgress_End()

            frmMain_HQS.Cursor = Cursors.Default
            frmMain_HQS.Enabled = True
            frmMain_HQS.Activate()
        End If

        subDispose(spdData)
        subDispose(Control)

        log.DebugFormat("[TRACE] Return {0} : {1}", 8, System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' Both failure cases reaching this point return 2.
        ExportExcelFunction_1 = 2
    End Function

End Module
