' Writes two CSV exports from the ship database, each to a path the user picks in a save dialog: a
' parts master list and a consumption list for the current consumption list ID. Both build SQL
' filtered by company, ship and department code 'E' (flipped to "<>'E'" when INIT_DEPT is 0), read
' rows through a data reader, and write one comma-joined line per row with the VB
' FreeFile/FileOpen/PrintLine file calls. The consumption export names its file with a sequence
' from countConsumed_Date, requires the DB row count to equal the row count of the main form's
' sprCSMD sheet, and takes each quantity from that sheet through getOutputNum. Both return 0 when
' the file is written, 1 when the dialog is cancelled and 2 when a warning stops the export; the
' early-exit paths release whatever reader, command, connection or file is open at that point, and
' the consumption export deletes its partly written file.
Option Strict Off
Option Explicit On

Imports RequisLib
Imports FarPoint.Win.Spread
Imports ActiveReports
Imports ActiveReports.Document
Imports FarPoint.Win.Spread.Model
Imports System.IO

Partial Module mdlExcelFunction

    '----------------------------------------------------------------------------
    '   概要 : 船マスタデータのCSVファイル出力処理(グループ長区分対応)
    ' 　 引数 :
    '   説明 :
    '   機能 : 
    '   備考 : 
    '----------------------------------------------------------------------------
    Public Function CSVDataTransfer_Master() As Integer
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim lngFileNum As Long
        Dim cnShip As Object
        Dim cmdShip As Object
        Dim rcdReadShip As Object
        Dim strSql As String
        Dim strExcelData As String
        Dim strPartsName As String
        Dim strDwg_No As String

        'オブジェクトを初期化
        cmdShip = Nothing
        rcdReadShip = Nothing

        'DB接続
        cnShip = openDatabase(glbCNN_SHPDB)

        ' The query selects the six columns the loop reads; parts whose APPLICATION_FLAG is 'D'
        ' are dropped, and the explicit Is NULL test keeps rows with no flag, which a bare "<>'D'"
        ' comparison would exclude under SQL null rules.
        strSql = "SELECT Budget_Code, Parts_Name, Dwg_No1, Dwg_No2, Equip_Name, Unit "
        strSql = strSql & "FROM PARTS_Master "
        strSql = strSql & "WHERE COMPANY_ID=" & glbCompanyID & " And SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSql = strSql & "AND (Parts_Master.APPLICATION_FLAG<>'D' Or Parts_Master.APPLICATION_FLAG Is NULL);"
        ' The inversion is a plain text Replace, and "='E'" occurs only in the DEPT_CODE
        ' condition, so any new "='E'" literal added to this query would be flipped as well.
        If glbAppInfo.INIT_DEPT = 0 Then
            strSql = Replace(strSql, "='E'", "<>'E'")
        End If
        'パーツマスタのレコードを取得
        setCommandObj(cmdShip, cnShip, strSql)
        rcdReadShip = setDataReader(cmdShip)

        ' The empty check comes before the dialog, so no file is created when there are no parts;
        ' the reader, command and connection are released before returning 2.
        If Not rcdReadShip.HasRows Then
            'データリーダー,DB切断
            closeDataReader(rcdReadShip)
            closeDatabase(cnShip)

            subDispose(rcdReadShip)
            subDispose(cmdShip)

            '該当データなしの場合、メッセージを表示
            glbMSG = setIfLangText("There is no parts data.", "パーツデータがありません。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
            CSVDataTransfer_Master = 2
            Exit Function
        End If

        'csvファイルを開く
        lngFileNum = FreeFile()
        ' The ship name is taken from column 1 of the active row on the ship list of the main window
        ' (ship or office) and is used only in the default file name.
        Dim sprShip As FpSpread = CType(getMainCtl("sprSHIP"), FpSpread)
        Dim ship_name As String = sprShip.Sheets(0).Cells(sprShip.Sheets(0).ActiveRowIndex, 1).Value
        Dim fyear As String = getFiscalYear(DateTime.Now)
        Dim today As Date = Date.Now

        Dim sfd As New SaveFileDialog
        sfd.Filter = "CSV Files|*.csv"
        sfd.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        sfd.AddExtension = True
        ' The default name ends in a 14-digit timestamp to the second, and AddExtension appends
        ' .csv when the user types a name without one.
        sfd.FileName = "SPICS Master " & filterFileName(ship_name) & "_" & today.ToString("yyyyMMddHHmmss")
        ' Only Cancel is tested; any other dialog result proceeds to open the chosen path.
        If sfd.ShowDialog() = DialogResult.Cancel Then
            closeDataReader(rcdReadShip)
            closeDatabase(cnShip)
            subDispose(rcdReadShip)
            subDispose(cmdShip)
            CSVDataTransfer_Master = 1
            Exit Function
        End If

        Try
            ' OpenMode.Output creates the file or truncates an existing one; a lock or permission
            ' failure goes to the Catch, which reports it and returns 2 after releasing the
            ' database objects.
            FileOpen(lngFileNum, sfd.FileName, OpenMode.Output, OpenAccess.Write)
        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            glbMSG = setIfLangText("The file is opened or exists in the state that cannot be used.", "ファイルは既に開かれているか使用不可となっています。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
            closeDataReader(rcdReadShip)
            closeDatabase(cnShip)
            subDispose(rcdReadShip)
            subDispose(cmdShip)
            CSVDataTransfer_Master = 2
            '開かれる船がある場合、処理を終了する
            Exit Function
        End Try

        strPartsName = ""
        strDwg_No = ""

        'Excelファイルタイトル
        strExcelData = "商品コード,"

        ' The header has three columns, matching the three fields written per row: code, name and
        ' unit.
        strExcelData = strExcelData & "商品名,"

        strExcelData = strExcelData & "単位"
        PrintLine(lngFileNum, strExcelData)

        '内容を書き込む
        Do While rcdReadShip.Read
            strExcelData = replaceComma(DECODE_Str(rcdReadShip.Item("Budget_Code"))) & ","

            '商品名は、商品名/図面番号 (図面番号*2)/シリアルNo
            strDwg_No = DECODE_Str(rcdReadShip.Item("Dwg_No2"))
            strPartsName = DECODE_Str(rcdReadShip.Item("Parts_Name")) & "/"
            strPartsName = strPartsName & DECODE_Str(rcdReadShip.Item("Dwg_No1"))
            ' Worked example: Parts_Name "Valve", Dwg_No1 "A1", Dwg_No2 "", Equip_Name "Pump"
            ' gives "Valve/A1/Pump"; with Dwg_No2 "B2" it gives "Valve/A1 B2/Pump".
            If strDwg_No <> "" Then
                strPartsName = strPartsName & " " & DECODE_Str(rcdReadShip.Item("Dwg_No2"))
            End If
            strPartsName = strPartsName & "/" & DECODE_Str(rcdReadShip.Item("Equip_Name"))
            ' The 60-character cut is applied to the joined name before replaceComma and chkEscape
            ' run on it.
            strExcelData = strExcelData & chkEscape(replaceComma(truncateStr(strPartsName, 60))) & ","

            ' The unit, cut to 6, is the last field, so it gets no trailing comma.
            strExcelData = strExcelData & replaceComma(truncateStr(DECODE_Str(rcdReadShip.Item("Unit")), 6))

            PrintLine(lngFileNum, strExcelData)
        Loop

        'データリーダー,DB切断
        closeDataReader(rcdReadShip)

        'ファイルクローズ
        FileClose(lngFileNum)

        '船別DBクローズ
        closeDatabase(cnShip)
        subDispose(rcdReadShip)
        subDispose(cmdShip)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        CSVDataTransfer_Master = 0
    End Function

    '----------------------------------------------------------------------------
    '   概要 : 消費データのCSVデータ出力処理
    ' 　 引数 :
    '   説明 :
    '   機能 : 
    '   備考 : 
    '----------------------------------------------------------------------------
    Public Function CSVDataTransfer_CSMD() As Integer
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim lngFileNum As Long
        Dim cnShip As Object
        Dim cmdShip As Object
        Dim rcdReadShip As Object
        Dim strSql As String
        Dim strExcelData As String
        Dim strPartsName As String
        Dim strDwg_No As String
        Dim dteSEQ As Date

        'オブジェクトを初期化
        cmdShip = Nothing
        rcdReadShip = Nothing

        lngFileNum = FreeFile()

        ' Ship name (column 1) and ship code (column 2) are read from the active row of sprSHIP on
        ' frmMain_DALTETEC.
        Dim ship_name As String = frmMain_DALTETEC.sprSHIP.Sheets(0).Cells(frmMain_DALTETEC.sprSHIP.Sheets(0).ActiveRowIndex, 1).Value
        Dim ship_code As String = frmMain_DALTETEC.sprSHIP.Sheets(0).Cells(frmMain_DALTETEC.sprSHIP.Sheets(0).ActiveRowIndex, 2).Value

        ' The date is taken from the picker's Text by implicit conversion; countConsumed_Date
        ' yields -1 both when its reader has no rows and when no CSMD_List row has this date, and
        ' either case stops here with 2 before any dialog.
        Dim consumed_date As Date = frmMain_DALTETEC.dtptCSMDDate.Text
        Dim no As Integer = countConsumed_Date(consumed_date)

        If no = -1 Then
            glbMSG = setIfLangText("ConsumedDate is not set.", "消費データ報告日が設定されていません。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
            CSVDataTransfer_CSMD = 2
            Exit Function
        End If

        Dim sfd As New SaveFileDialog
        With sfd
            .Filter = "CSV Files|*.csv"
            .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            .AddExtension = True
            ' The sequence is written with four digits: no = 0 gives "-0000" after the date, no =
            ' 12 gives "-0012".
            .FileName = "SPICS Consumed " & filterFileName(ship_name) & "_" & consumed_date.ToString("yyyyMMdd") & "-" & no.ToString("0000")
        End With

        ' Nothing has been opened yet, so Cancel returns 1 with no cleanup.
        If sfd.ShowDialog() = DialogResult.Cancel Then
            CSVDataTransfer_CSMD = 1
            Exit Function
        End If

        Try
            ' The file is opened, and so created empty, before the database checks, which is why
            ' the later failure paths close it and delete it.
            FileOpen(lngFileNum, sfd.FileName, OpenMode.Output, OpenAccess.Write)
        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            glbMSG = setIfLangText("The file is opened or exists in the state that cannot be used.", "ファイルは既に開かれているか使用不可となっています。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
            CSVDataTransfer_CSMD = 2

            '開かれる船がある場合、処理を終了する
            Exit Function
        End Try

        'DB接続
        cnShip = openDatabase(glbCNN_SHPDB)

        setCommandObj(cmdShip, cnShip, "")
        strSql = "SELECT COUNT(*) FROM CSMD_History "
        strSql = strSql & "WHERE COMPANY_ID=" & glbCompanyID & " And SHIP_ID=" & glbAppInfo.SHIP_ID & " And DEPT_CODE='E' "
        strSql = strSql & "AND CSMD_List_ID=" & glbCSMDListId & ";"
        If glbAppInfo.INIT_DEPT = 0 Then
            strSql = Replace(strSql, "='E'", "<>'E'")
        End If
        setCommandObj(cmdShip, Nothing, strSql)

        ' The quantities are later looked up in sprCSMD, so the DB row count for glbCSMDListId
        ' must equal that sheet's row count; on a mismatch the empty file is deleted and 2
        ' returned.
        If cmdShip.ExecuteScalar <> frmMain_DALTETEC.sprCSMD.Sheets(0).RowCount Then
            subDispose(cmdShip)
            closeDatabase(cnShip)
            FileClose(lngFileNum)
            File.Delete(sfd.FileName)
            glbMSG = setIfLangText("Displayed data count does not match DB.", "表示データとDBデータの件数が異なります。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
            CSVDataTransfer_CSMD = 2
            Exit Function
        End If

        'パーツマスタのレコードを取得
        strSql = "SELECT Budget_Code, Parts_Name, Dwg_No1, Dwg_No2, Maker_Name, Equip_Name, Unit, PARTS_Master_ID "
        ' The filter repeats the count query so the rows read are the ones just counted;
        ' PARTS_Master_ID is added for the quantity lookup.
        strSql = strSql & "FROM CSMD_History "
        strSql = strSql & "WHERE COMPANY_ID=" & glbCompanyID & " And SHIP_ID=" & glbAppInfo.SHIP_ID & " And DEPT_CODE='E' "
        strSql = strSql & "AND CSMD_List_ID=" & glbCSMDListId & ";"
        If glbAppInfo.INIT_DEPT = 0 Then
            strSql = Replace(strSql, "='E'", "<>'E'")
        End If
        setCommandObj(cmdShip, cnShip, strSql)
        rcdReadShip = setDataReader(cmdShip)

        ' Because the count already matched the sheet, reaching this branch means both the table
        ' and sprCSMD have zero rows for this list.
        If Not rcdReadShip.HasRows Then
            'データリーダー,DB切断
            closeDataReader(rcdReadShip)
            closeDatabase(cnShip)

            subDispose(rcdReadShip)
            subDispose(cmdShip)

            FileClose(lngFileNum)
            File.Delete(sfd.FileName)

            '該当データなしの場合、メッセージを表示
            glbMSG = setIfLangText("There is no Consumed data.", "消耗データがありません。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
            CSVDataTransfer_CSMD = 2
            Exit Function
        End If

        strPartsName = ""

        dteSEQ = Date.Now().Date
        ' Only the first data row carries "*" in the first column; later rows leave it empty.
        Dim isFirst As Boolean = True
        ' The ship code from the selected ship row, reduced by filterToANK, fills both the
        ' department code (cut to 15) and the warehouse code (cut to 10).
        Dim valShipCode As String = filterToANK(ship_code)

        strDwg_No = ""

        Dim cntSeq As Integer = 0
        Dim outputNum As Integer = 0

        'Excelファイルタイトル
        strExcelData = "区切,"

        ' The header has twelve columns, and each data row writes the same twelve fields in the
        ' same order.
        strExcelData = strExcelData & "出荷日付,"

        strExcelData = strExcelData & "得意先コード,"

        strExcelData = strExcelData & "部門コード,"

        strExcelData = strExcelData & "リレー元伝票種類,"
        strExcelData = strExcelData & "リレー元No.,"
        strExcelData = strExcelData & "リレー元出荷内訳行番号,"

        strExcelData = strExcelData & "商品コード,"

        strExcelData = strExcelData & "商品名,"

        strExcelData = strExcelData & "倉庫コード,"

        strExcelData = strExcelData & "数量,"

        strExcelData = strExcelData & "単位"
        PrintLine(lngFileNum, strExcelData)

        '内容を書き込む
        Do While rcdReadShip.Read
            ' 区切
            If isFirst Then
                strExcelData = "*,"
                isFirst = False
            Else
                ' The shipping date written next uses CStr, which formats by the current culture,
                ' unlike the invariant MM/dd/yyyy used in countConsumed_Date.
                strExcelData = ","
            End If

            ' 出荷日付
            strExcelData = strExcelData & CStr(consumed_date) & ","

            ' 得意先コード
            strExcelData = strExcelData & truncateStr(filterToANK(glbCompanyCODE), 20) & ","

            ' 部門コード
            strExcelData = strExcelData & truncateStr(valShipCode, 15) & ","

            ' リレー元伝票種類,リレー元No.,リレー元出荷内訳行番号
            strExcelData = strExcelData & ","
            ' The customer code is glbCompanyCODE through filterToANK cut to 20 and the department
            ' code is valShipCode cut to 15; these three single commas then leave the three
            ' relay-source columns empty.
            strExcelData = strExcelData & ","
            strExcelData = strExcelData & ","

            '商品コード
            strExcelData = strExcelData & (replaceComma(DECODE_Str(rcdReadShip.Item("Budget_Code")))) & ","

            '商品名
            strDwg_No = DECODE_Str(rcdReadShip.Item("Dwg_No2"))
            strPartsName = DECODE_Str(rcdReadShip.Item("Parts_Name")) & "/"
            strPartsName = strPartsName & DECODE_Str(rcdReadShip.Item("Dwg_No1"))
            ' Same name rule as the master export: "Parts_Name/Dwg_No1/Equip_Name", with "
            ' Dwg_No2" added after Dwg_No1 only when it is non-empty.
            If strDwg_No <> "" Then
                strPartsName = strPartsName & " " & DECODE_Str(rcdReadShip.Item("Dwg_No2"))
            End If
            strPartsName = strPartsName & "/" & DECODE_Str(rcdReadShip.Item("Equip_Name"))
            ' As in the master export, the 60-character cut is applied before replaceComma and
            ' chkEscape.
            strExcelData = strExcelData & chkEscape(replaceComma(truncateStr(strPartsName, 60))) & ","

            ' 倉庫コード
            strExcelData = strExcelData & truncateStr(valShipCode, 10) & ","

            '消費数
            outputNum = getOutputNum(frmMain_DALTETEC.sprCSMD, CInt(rcdReadShip.Item("PARTS_Master_ID")), 21, 14)
            ' A -1 from getOutputNum for any row stops the whole export: rows already printed are
            ' discarded when the file is deleted, and 2 is returned.
            If outputNum = -1 Then
                closeDataReader(rcdReadShip)
                FileClose(lngFileNum)
                closeDatabase(cnShip)
                subDispose(rcdReadShip)
                subDispose(cmdShip)
                File.Delete(sfd.FileName)
                glbMSG = setIfLangText("Parts cannot be found.", "パーツが見つかりません。")
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
                CSVDataTransfer_CSMD = 2
                Exit Function
            End If
            ' The integer quantity is joined as text by implicit conversion under Option Strict
            ' Off.
            strExcelData = strExcelData & outputNum & ","

            cntSeq += 1

            ' 単位
            strExcelData = strExcelData & replaceComma(truncateStr(DECODE_Str(rcdReadShip.Item("Unit")), 6))

            ' Each row ends with the unit and a line break from PrintLine.
            PrintLine(lngFileNum, strExcelData)
        Loop

        'データリーダー,DB切断
        closeDataReader(rcdReadShip)

        'ファイルクローズ
        FileClose(lngFileNum)

        '船別DBクローズ
        closeDatabase(cnShip)
        subDispose(rcdReadShip)
        subDispose(cmdShip)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' 0 is returned only after every reader row has been written and the file is closed.
        CSVDataTransfer_CSMD = 0
    End Function


    ''' <summary>
    ''' Counts the CSMD_List rows that fall on the given date for this company, ship and department
    ''' filter and returns that count minus one, giving 0 for one existing row, 1 for two, and so
    ''' on.
    ''' </summary>
    Private Function countConsumed_Date(ByVal consumed_date As Date) As Integer
        Dim cnShip As Object
        Dim cmdShip As Object
        Dim rcdReadShip As Object
        Dim strSql As String

        'オブジェクトを初期化
        cmdShip = Nothing
        rcdReadShip = Nothing

        'DB接続
        cnShip = openDatabase(glbCNN_SHPDB)

        strSql = "SELECT COUNT (Consumed_Date) AS COUNT_CD FROM CSMD_List "
        strSql = strSql & "WHERE COMPANY_ID=" & glbCompanyID & " And SHIP_ID=" & glbAppInfo.SHIP_ID & " And DEPT_CODE='E' "
        ' The date is written as a #...# literal in invariant MM/dd/yyyy, so the query text does
        ' not depend on the user's culture settings.
        strSql = strSql & "AND Consumed_Date =#" & consumed_date.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#;"
        If glbAppInfo.INIT_DEPT = 0 Then
            strSql = Replace(strSql, "='E'", "<>'E'")
        End If

        setCommandObj(cmdShip, cnShip, strSql)
        rcdReadShip = setDataReader(cmdShip)

        ' The -1 on an empty reader matches the -1 from the final subtraction when the count is
        ' zero, so the caller treats both cases the same way.
        If Not rcdReadShip.HasRows Then
            'データリーダー,DB切断
            closeDataReader(rcdReadShip)
            closeDatabase(cnShip)

            subDispose(rcdReadShip)
            subDispose(cmdShip)

            Return -1
        End If
        rcdReadShip.Read()
        Dim no As Object = rcdReadShip.Item("COUNT_CD")

        'データリーダー,DB切断
        closeDataReader(rcdReadShip)

        '船別DBクローズ
        closeDatabase(cnShip)
        subDispose(rcdReadShip)
        subDispose(cmdShip)

        ' The count is held as Object, so the subtraction is late-bound under Option Strict Off; a
        ' count of 3 returns 2.
        Return no - 1
    End Function


End Module
