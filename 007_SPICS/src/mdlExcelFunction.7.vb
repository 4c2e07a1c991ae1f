' Exports the selected requisition as a CSV purchase-order file and first copies its attachments
' next to the chosen save path. CSVDataTransfer_REQS checks the requisition number and asks for a
' path. It then calls exportAttachFile, which calls copyAttach once per attachment name, and only
' after that opens the CSV. It checks that the ORDER_History row count matches the sprREQS grid,
' reads ORDER_List remarks, and writes a header plus one line per ORDER_History row, taking each
' quantity from the grid through getOutputNum. Each of the four queries filters on DEPT_CODE='E',
' or on DEPT_CODE<>'E' when INIT_DEPT is 0.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports System.IO
Partial Module mdlExcelFunction

    ''' <returns>0:Success, 1:Cannel, 2:Failure</returns>
    Public Function CSVDataTransfer_REQS() As Integer
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim DatabaseObj As Object = Nothing
        Dim cmd As Object = Nothing
        Dim reader As Object = Nothing
        Dim sqlStr As String

        ' The file number is reserved here but the file is opened only further down, so the
        ' returns before that point have no file to close.
        Dim writer As Long = FreeFile()
        Dim aryStr As String

        Dim requisNo As String = frmMain_DALTETEC.txtREQSNo.Text

        ' Exactly 12 characters are required, which also guarantees the Substring below has the 9
        ' characters it takes.
        If (frmMain_DALTETEC.txtREQSNo.Text.Length <> 12) Then
            glbMSG = setIfLangText("The Requisition Number is incorrect.", "RequisitionNoが正しくありません")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
            Return 2  'Failure
        End If

        ' Keeps the last 9 characters, e.g. "ABC123456789" gives "POa123456789", used both as the
        ' default CSV name and as the prefix of the copied attachments.
        Dim filename As String = "POa" + requisNo.Substring(requisNo.Length - 9)

        Dim dlg As New SaveFileDialog
        dlg.Filter = "CSV Files|*.csv"
        dlg.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        dlg.AddExtension = True
        dlg.FileName = filename + ".csv"

        ' Only Cancel counts as abandoning (return 1); any other dialog result carries on with
        ' dlg.FileName.
        If dlg.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
            Return 1    'Cannel
        End If

        'ORDER_HistoryテーブルよりAttachmentの添付数を取得し、ピックアップフォルダにコピーする
        If Not exportAttachFile(glbORDERListId, filename, dlg.FileName) Then
            Return 2  'Failure
        End If

        'CSV出力
        Try
            ' Output mode creates or truncates the file. On failure the database has not been
            ' opened yet, so only the message and return are needed.
            FileOpen(writer, dlg.FileName, OpenMode.Output, OpenAccess.Write)
        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            glbMSG = setIfLangText("The file is opened or exists in the state that cannot be used.", "ファイルは既に開かれているか使用不可となっています。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return 2  'Failure
        End Try

        '2008/12/30
        Dim shipCode As String = frmMain_DALTETEC.sprSHIP.Sheets(0).Cells(frmMain_DALTETEC.sprSHIP.Sheets(0).ActiveRowIndex, 2).Value

        ' The command is created once here with empty SQL; each later setCommandObj call passes
        ' Nothing as the connection and reuses this same cmd.
        DatabaseObj = openDatabase(glbCNN_SHPDB)
        setCommandObj(cmd, DatabaseObj, "")

        'テーブル検索
        sqlStr = "SELECT COUNT(*) FROM ORDER_History "
        ' Filter values are concatenated straight into the SQL text; the literal "='E'" must stay
        ' exactly like this for the Replace below to find it.
        sqlStr = sqlStr & "WHERE COMPANY_ID=" & (glbCompanyID) & " And SHIP_ID=" & (glbAppInfo.SHIP_ID) & " And DEPT_CODE='E' "
        sqlStr = sqlStr & "AND ORDER_List_ID=" & (glbORDERListId) & ";"

        '初期化部門による分岐
        If glbAppInfo.INIT_DEPT = 0 Then
            ' Turns "DEPT_CODE='E'" into "DEPT_CODE<>'E'", so INIT_DEPT 0 selects every department
            ' except E.
            sqlStr = Replace(sqlStr, "='E'", "<>'E'")
        End If
        setCommandObj(cmd, Nothing, sqlStr)

        '検索データの有無確認
        If cmd.ExecuteScalar <> frmMain_DALTETEC.sprREQS.Sheets(0).RowCount Then
            ' Reached when the DB count differs from the grid, e.g. 5 rows in ORDER_History but 4
            ' shown; the output file is closed with nothing written to it.
            FileClose(writer)
            closeDatabase(DatabaseObj)
            subDispose(cmd)
            glbMSG = setIfLangText("Displayed data count does not match DB.", "表示データとDBデータの件数が異なります。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
            Return 2  'Failure
        End If

        '倉庫コードの取得
        sqlStr = "SELECT remarks FROM ORDER_List "
        ' ORDER_List keys on ORDER_L_ID, while ORDER_History uses ORDER_List_ID for the same
        ' glbORDERListId.
        sqlStr = sqlStr & "WHERE COMPANY_ID=" & (glbCompanyID) & " And SHIP_ID=" & (glbAppInfo.SHIP_ID) & " And DEPT_CODE='E' "
        sqlStr = sqlStr & "AND ORDER_L_ID=" & (glbORDERListId) & ";"
        '初期化部門による分岐
        If glbAppInfo.INIT_DEPT = 0 Then
            sqlStr = Replace(sqlStr, "='E'", "<>'E'")
        End If
        setCommandObj(cmd, Nothing, sqlStr)
        reader = setDataReader(cmd)
        If Not reader.HasRows Then
            closeDataReader(reader)
            FileClose(writer)
            closeDatabase(DatabaseObj)
            subDispose(reader)
            subDispose(cmd)
            glbMSG = setIfLangText("There is no requisition data.", "発注データがありません。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
            Return 2  'Failure
        End If
        ' Only the first matching row is read; its remarks become the 摘要2 value written on the
        ' first detail line.
        reader.Read()

        Dim souko As String = DECODE_Str(reader("remarks"))

        ' The reader must be closed before cmd is reused for the next query.
        closeDataReader(reader)

        'データの読込
        'テーブル検索
        sqlStr = "SELECT Budget_Code, Parts_Name, Dwg_No1, Dwg_No2, Equip_Name, Unit, Mfg_Code, PARTS_Master_ID "
        sqlStr += "FROM ORDER_History "
        sqlStr = sqlStr & "WHERE COMPANY_ID=" & (glbCompanyID) & " And SHIP_ID=" & (glbAppInfo.SHIP_ID) & " And DEPT_CODE='E' "
        sqlStr = sqlStr & "AND ORDER_List_ID=" & (glbORDERListId) & ";"
        '初期化部門による分岐
        If glbAppInfo.INIT_DEPT = 0 Then
            sqlStr = Replace(sqlStr, "='E'", "<>'E'")
        End If
        setCommandObj(cmd, Nothing, sqlStr)
        reader = setDataReader(cmd)

        If Not reader.HasRows Then
            closeDataReader(reader)
            FileClose(writer)
            closeDatabase(DatabaseObj)
            subDispose(reader)
            subDispose(cmd)
            glbMSG = setIfLangText("There is no requisition data.", "発注データがありません。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
            Return 2  'Failure
        End If

        Dim wKanji As String = ""

        Dim firstRowFlg As Boolean = True
        ' Converted once and reused: cut to 15 characters for 部門コード and to 10 for 倉庫コード.
        Dim shipCodeANK As String = filterToANK(shipCode)
        Dim dwgNo As String = ""

        Dim lineCount As Integer = 0
        Dim numVal As Integer = 0

        'Build CSV Header 
        aryStr = "区切,"
        ' The header has 15 columns, and every detail line below writes the same 15 fields in the
        ' same order.
        aryStr += "発注日付,"
        aryStr += "仕入先コード,"
        aryStr += "部門コード,"
        aryStr += "摘要,"
        aryStr += "摘要2,"
        aryStr += "明細種別,"
        aryStr += "仕入区分,"
        aryStr += "商品コード,"
        aryStr += "商品名,"
        aryStr += "仕入取引コード,"
        aryStr += "倉庫コード,"
        aryStr += "数量,"
        aryStr += "単位,"
        aryStr += "備考"
        PrintLine(writer, aryStr)

        Do While reader.Read()
            'Build CSV Detail
            If firstRowFlg Then
                ' The first detail line is marked with "*" in 区切; every later line leaves that
                ' field empty.
                aryStr = "*,"
            Else
                aryStr = ","
            End If

            'Insert 発注日付
            aryStr = aryStr & frmMain_DALTETEC.txtlREQSMadeOn.Text & ","

            '仕入先コード
            aryStr = aryStr & "999999,"

            '部門コード
            aryStr = aryStr & truncateStr(shipCodeANK, 15) & ","

            '摘要
            aryStr = aryStr & requisNo & ","

            '摘要2
            If firstRowFlg Then
                ' Each text field is truncated first, then has its commas replaced, then is
                ' escaped, so the limit applies to the raw text. Here the remarks are limited to
                ' 200 characters.
                aryStr = aryStr & chkEscape(replaceComma(truncateStr(souko, 200))) & ","
                firstRowFlg = False
            Else
                aryStr = aryStr & ","
            End If

            '明細種別
            aryStr += ","

            '仕入区分
            aryStr += "0,"

            '商品コード
            aryStr = aryStr & (NULLToZERO(reader("Budget_Code")) & ",")

            'Dwg.No2があれば商品名にスペース区切りでDwg.No2設定
            dwgNo = DECODE_Str(reader("Dwg_No2"))

            '商品名 Build
            wKanji = DECODE_Str(reader("Parts_Name")) & "/"
            ' Builds Parts_Name/Dwg_No1[ Dwg_No2]/Equip_Name, e.g. "PUMP", "A1", "B2", "ME" gives
            ' "PUMP/A1 B2/ME", or "PUMP/A1/ME" when Dwg_No2 is empty. The result is cut to 60
            ' characters.
            wKanji += DECODE_Str(reader("Dwg_No1"))
            If dwgNo <> "" Then
                wKanji = wKanji & " " & DECODE_Str(reader("Dwg_No2"))
            End If
            wKanji += "/" & DECODE_Str(reader("Equip_Name"))
            aryStr = aryStr & chkEscape(replaceComma(truncateStr(wKanji, 60))) & ","

            '仕入取引コード
            aryStr += "0,"

            '倉庫コード
            aryStr = aryStr & truncateStr(shipCodeANK, 10) & ","

            '数量
            numVal = getOutputNum(frmMain_DALTETEC.sprREQS, reader("PARTS_Master_ID"), 22, 16)
            ' -1 means no grid row holds this PARTS_Master_ID. Everything is closed before the
            ' partly written CSV is deleted, because the delete needs the file released.
            If numVal = -1 Then
                closeDataReader(reader)
                FileClose(writer)
                closeDatabase(DatabaseObj)
                subDispose(reader)
                subDispose(cmd)

                IO.File.Delete(dlg.FileName)

                glbMSG = setIfLangText("Parts cannot be found.", "パーツが見つかりません。")
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
                Return 2  'Failure
            End If
            aryStr = aryStr & numVal & ","
            lineCount += 1

            '単位
            aryStr = aryStr & chkEscape(replaceComma(truncateStr(DECODE_Str(reader("Unit")), 6))) & ","

            'メーカー
            aryStr += chkEscape(replaceComma(truncateStr(DECODE_Str(reader("Mfg_Code")), 40)))

            ' The last field (Mfg_Code, under the 備考 header) has no trailing comma, matching the
            ' header's 15 columns.
            PrintLine(writer, aryStr)

        Loop

        ' Normal end: the reader, file, connection and command are all released before returning
        ' 0.
        closeDataReader(reader)
        FileClose(writer)
        closeDatabase(DatabaseObj)
        subDispose(reader)
        subDispose(cmd)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return 0    'Success

    End Function

    ''' <summary>
    ''' Scans sheet 0 from the top and returns the p_NumClm value of the first row whose
    ''' p_PartsMasterIDClm cell equals the ID. It returns -1 when no row matches or the sheet is
    ''' empty. With Option Strict Off, the cell values are compared and converted late-bound.
    ''' </summary>
    Private Function getOutputNum(ByVal p_spr As FpSpread, ByVal p_PartsMasterID As Integer, ByVal p_PartsMasterIDClm As Integer, ByVal p_NumClm As Integer) As Integer
        Dim r As Integer = 0
        For r = 0 To p_spr.Sheets(0).RowCount - 1
            If p_PartsMasterID = p_spr.Sheets(0).GetValue(r, p_PartsMasterIDClm) Then
                Return p_spr.Sheets(0).GetValue(r, p_NumClm)
            End If
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Copies every attachment named in the ORDER_History rows of order_id. exportPath loses its
    ''' extension, e.g. "C:\Docs\POa123456789.csv" becomes "C:\Docs\POa123456789", and copyAttach
    ''' adds "_name" to it. Returning False stops the whole CSV export.
    ''' </summary>
    Private Function exportAttachFile(ByVal order_id As String, ByVal fileName As String, ByVal exportPath As String) As Boolean
        Dim DatabaseObj As Object = Nothing
        Dim cmd As Object = Nothing
        Dim reader As Object = Nothing
        Dim sqlStr As String
        Dim p As Integer

        p = exportPath.LastIndexOf(".")
        ' No dot means there is no extension to strip, so the export is refused before the
        ' database is touched.
        If p = -1 Then
            glbMSG = setIfLangText("Cannot read the attached file name.", "添付されているファイル名を読み取れません。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
            log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return False
        End If
        exportPath = exportPath.Substring(0, p)

        DatabaseObj = openDatabase(glbCNN_SHPDB)

        'テーブル検索
        sqlStr = "SELECT Attachment FROM ORDER_History "
        sqlStr = sqlStr & "WHERE COMPANY_ID=" & (glbCompanyID) & " AND SHIP_ID=" & (glbAppInfo.SHIP_ID) & " AND DEPT_CODE='E' "
        sqlStr = sqlStr & "AND ORDER_List_ID=" & order_id & ";"

        '初期化部門による分岐
        If glbAppInfo.INIT_DEPT = 0 Then
            sqlStr = Replace(sqlStr, "='E'", "<>'E'")
        End If
        setCommandObj(cmd, DatabaseObj, sqlStr)
        reader = setDataReader(cmd)

        '検索データの有無確認
        If Not reader.HasRows Then
            ' No ORDER_History rows returns False without a message, so the caller fails silently.
            closeDataReader(reader)
            closeDatabase(DatabaseObj)
            subDispose(reader)
            subDispose(cmd)
            Return False
        End If

        Do While reader.Read()
            ' An empty Attachment field is skipped. A field with commas holds several names, e.g.
            ' "a.pdf,,b.xls" copies a.pdf and b.xls and ignores the empty entry.
            If DECODE_Str(reader("Attachment")) <> "" Then
                If DECODE_Str(reader("Attachment")).Contains(",") Then
                    Dim arrAttachment() As String = DECODE_Str(reader("Attachment")).Split(","c)
                    For Each value As String In arrAttachment
                        If value <> "" Then
                            ' The first failed copy ends the export at once; files copied before
                            ' it stay in the target folder.
                            If copyAttach(value, exportPath) = False Then
                                closeDataReader(reader)
                                closeDatabase(DatabaseObj)
                                subDispose(reader)
                                subDispose(cmd)
                                Return False
                            End If
                        End If
                    Next
                Else
                    If copyAttach(DECODE_Str(reader("Attachment")), exportPath) = False Then
                        closeDataReader(reader)
                        closeDatabase(DatabaseObj)
                        subDispose(reader)
                        subDispose(cmd)
                        Return False
                    End If
                End If
            End If
        Loop

        ' Reached after all rows are done, including rows that had no attachments, so an order
        ' with none still returns True.
        closeDataReader(reader)
        closeDatabase(DatabaseObj)
        subDispose(reader)
        subDispose(cmd)

        Return True
    End Function

    ''' <summary>
    ''' Copies glbAttachPATH\value to exportPath_value, e.g. "C:\Docs\POa123456789_a.pdf". A missing
    ''' source fails with a message. An existing destination is left untouched and still counts as
    ''' success, so a repeated export does not copy again.
    ''' </summary>
    Private Function copyAttach(ByVal value As String, ByVal exportPath As String) As Boolean
        Dim FileName As String = glbAttachPATH & "\" & value
        If Not IO.File.Exists(FileName) Then
            glbMSG = setIfLangText("This attached file is not found.", "この添付ファイルは見つかりません。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
            log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return False
        End If

        Dim exportFile As String = exportPath & "_" & value
        If Not IO.File.Exists(exportFile) Then
            Try
                ' Any copy exception is caught, reported in a message and turned into False, which
                ' stops exportAttachFile.
                IO.File.Copy(FileName, exportFile, True)
            Catch
                glbMSG = setIfLangText("The file copy failed.", "ファイルのコピーに失敗しました。")
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
                log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
                Return False
            End Try
        End If

        Return True
    End Function
End Module
