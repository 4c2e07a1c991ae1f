Imports log4net

''' <summary>
''' メニュータブの船舶一覧（sprSHIP）と入出力履歴（sprIMPEXPH）
''' The ship list of the menu tab: the ships of the company in M_SHIP (head office: all of them,
''' or with "Selected" only those with a mark; ship: the one ship) with the shortage mark and the
''' import notice, and the import/export history (ImpExp_History) of the current ship and
''' department. SYSMODE picks the window (0: frmMain_DALTETEC, else frmMain_HQS).
''' </summary>
Module mdlShipList

    ''' <summary>
    ''' One logger for the module, named after its declaring type, carries the TRACE lines of every
    ''' method here.
    ''' </summary>
    Private ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>sprSHIP の列</summary>
    Public Enum SHIP_COL As Integer
        TOP = 0
        SHIP_NAME = 1
        SHIP_CODE = 2
        SHIP_DELIV = 3
        SHORTAGE = 4        '不足部品あり
        IMPORT_DATA = 5     'インポートデータ受信通知
        SUPPLIER_DATA = 6   'サプライヤインポートデータ受信通知
        SEL = 7
        ''' <summary>
        ''' SHIP_ID holds the key that setShipList and setShipList_ShortagePartsAlive compare with
        ''' glbAppInfo.SHIP_ID; in the shortage pass a Null or 0 here is read as the current ship.
        ''' </summary>
        SHIP_ID = 8
        SHIP_CODE2 = 9
    End Enum

    ''' <summary>sprIMPEXPH の列（arImpExpHistory が読む）</summary>
    Public Enum IMEXPH_COL As Integer
        ''' <summary>
        ''' setImpExpHistory fills IMP_DATE or EXP_DATE for a row, never both, depending on the
        ''' row's Import flag.
        ''' </summary>
        IMP_DATE = 0
        EXP_DATE = 1
        REQS_FROM = 2
        REQS_TO = 3
        DELIV_FROM = 4
        DELIV_TO = 5
        MASTER_DATA = 6
        SEND_STATUS = 7
    End Enum

    '******************************************************************************
    '　機能：船舶一覧を作成する（本社：船すべて、本船：自船）。現在の船の行を選ぶ
    '******************************************************************************
    Public Sub setShipList()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim sheet As FarPoint.Win.Spread.SheetView = CType(getMainCtl("sprSHIP"), FarPoint.Win.Spread.FpSpread).Sheets(0)
        ' fillShipRows clears and refills the sheet and returns the row of the current ship, or 0
        ' when that ship is not in the list.
        Dim iActive As Integer = fillShipRows(sheet)

        ' Both marks are set before the filter below, since the filter keeps only rows whose
        ' SHORTAGE or IMPORT_DATA cell is not empty, plus the current ship.
        Call setShipList_ShortagePartsAlive()
        Call SetImportDataMark()

        ' 本社の「選択」表示：マークのある船だけ残す（現在の船は残す）
        If glbAppInfo.SYSMODE <> SystemMode.SP AndAlso frmMain_HQS.rbtnSHIPdisp2.Checked Then
            ' Walking from the last row down keeps the indexes of rows not yet visited valid while
            ' rows are removed.
            For i As Integer = sheet.RowCount - 1 To 0 Step -1
                If DECODE_Str(sheet.GetValue(i, SHIP_COL.SHORTAGE)) = "" AndAlso
                   DECODE_Str(sheet.GetValue(i, SHIP_COL.IMPORT_DATA)) = "" AndAlso
                   CLng(sheet.GetValue(i, SHIP_COL.SHIP_ID)) <> glbAppInfo.SHIP_ID Then
                    sheet.RemoveRows(i, 1)
                End If
            Next
            ' Removal shifts rows, so the current ship's row is searched again; if it was never
            ' listed, the first row is used.
            iActive = 0
            For i As Integer = 0 To sheet.RowCount - 1
                If CLng(sheet.GetValue(i, SHIP_COL.SHIP_ID)) = glbAppInfo.SHIP_ID Then iActive = i
            Next
        End If

        ' On an empty sheet nothing is selected, so no active row index is set on a sheet with no
        ' rows.
        If sheet.RowCount > 0 Then
            sheet.ActiveRowIndex = iActive
            sheet.ClearSelection()
            ' Selects the whole active row: one row starting at column 0 across every column.
            sheet.AddSelection(iActive, 0, 1, sheet.ColumnCount)
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>船舶の行を作る（本社：船すべて、本船：自船）。戻値は現在の船の行</summary>
    Private Function fillShipRows(ByVal sheet As FarPoint.Win.Spread.SheetView) As Integer
        Dim cnn As Object = Nothing, cmd As Object = Nothing, dt As DataTable = Nothing

        Dim sql As String = "SELECT SHIP_ID, SHIP_CODE, SHIP_NAME, SHIP_DELIV FROM M_SHIP WHERE COMPANY_ID={0}"
        ' In ship mode the extra SHIP_ID condition narrows the list to the current ship; the
        ' placeholders are filled by setParamCommand in the order the values are passed.
        If glbAppInfo.SYSMODE = SystemMode.SP Then sql &= " AND SHIP_ID={1}"
        sql &= " ORDER BY SHIP_NAME;"
        cnn = openDatabase(glbCNN_CMNDB)
        Try
            If glbAppInfo.SYSMODE = SystemMode.SP Then
                Call setParamCommand(cmd, cnn, sql, glbCompanyID, glbAppInfo.SHIP_ID)
            Else
                Call setParamCommand(cmd, cnn, sql, glbCompanyID)
            End If
            Call setDataAdapter(cmd, dt)
        Finally
            Call closeDatabase(cnn)
            Call subDispose(cmd)
        End Try

        ' Setting RowCount to 0 first drops every old row, so marks and values from an earlier
        ' fill do not stay in the resized sheet.
        sheet.RowCount = 0
        sheet.RowCount = dt.Rows.Count
        Dim iActive As Integer = 0
        For i As Integer = 0 To dt.Rows.Count - 1
            Dim r As DataRow = dt.Rows(i)
            sheet.SetValue(i, SHIP_COL.SHIP_NAME, DECODE_Str(r("SHIP_NAME")))
            sheet.SetValue(i, SHIP_COL.SHIP_CODE, DECODE_Str(r("SHIP_CODE")))
            sheet.SetValue(i, SHIP_COL.SHIP_DELIV, DECODE_Date(r("SHIP_DELIV"), 6))
            sheet.SetValue(i, SHIP_COL.SHIP_ID, CLng(r("SHIP_ID")))
            ' getShipCode2 opens its own connection and runs one query for each ship row.
            sheet.SetValue(i, SHIP_COL.SHIP_CODE2, getShipCode2(DECODE_Str(r("SHIP_CODE"))))
            ' If the current ship is not among the rows, iActive stays 0 and the first row becomes
            ' active.
            If CLng(r("SHIP_ID")) = glbAppInfo.SHIP_ID Then iActive = i
        Next
        Call subDispose(dt)

        Return iActive
    End Function

    '******************************************************************************
    '　機能：船舶一覧の各船に、不足部品（REQD>0）の有無のマークを付ける（受信通知は SetImportDataMark）
    '******************************************************************************
    Public Sub setShipList_ShortagePartsAlive()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim sheet As FarPoint.Win.Spread.SheetView = CType(getMainCtl("sprSHIP"), FarPoint.Win.Spread.FpSpread).Sheets(0)
        Dim strMark As String = getMainCtl("lblCMark").Text
        ' Department code D when INIT_DEPT is 0, otherwise E; the same rule picks the department
        ' for the import/export history.
        Dim strDept As String = IIf(glbAppInfo.INIT_DEPT = 0, "D", "E")
        ' 本船のメニュータブはこの処理だけを呼ぶので、行が無ければ作る
        If sheet.RowCount = 0 Then Call fillShipRows(sheet)
        ' 本船は重要機器（M_CRITICAL の先頭の区分）の部品だけを見る
        Dim strSQL As String = "SELECT Count(*) FROM PARTS_Master WHERE COMPANY_ID={0} AND SHIP_ID={1} AND DEPT_CODE={2} AND REQD>0"
        Dim lngCritical As Long = 0
        If glbAppInfo.SYSMODE = SystemMode.SP Then
            lngCritical = getCriticalID()
            ' The {3} placeholder exists only in ship mode, which is why only the ship-mode call
            ' passes the extra critical category value.
            strSQL &= " AND Category_ID={3}"
        End If

        Dim cnn As Object = openDatabase(glbCNN_SHPDB)
        Dim cmd As Object = Nothing
        Try
            For i As Integer = 0 To sheet.RowCount - 1
                ' A row with no ship id counts as the current ship.
                Dim lngShip As Long = CLng(NULLToZERO(sheet.GetValue(i, SHIP_COL.SHIP_ID)))
                If lngShip = 0 Then lngShip = glbAppInfo.SHIP_ID
                If glbAppInfo.SYSMODE = SystemMode.SP Then
                    Call setParamCommand(cmd, cnn, strSQL & ";", glbCompanyID, lngShip, strDept, lngCritical)
                Else
                    Call setParamCommand(cmd, cnn, strSQL & ";", glbCompanyID, lngShip, strDept)
                End If
                ' Example: a count of 3 writes the lblCMark text into SHORTAGE; a count of 0 or
                ' Null writes an empty string, which the head-office filter treats as no mark.
                sheet.SetValue(i, SHIP_COL.SHORTAGE, IIf(CLng(NULLToZERO(cmd.ExecuteScalar())) > 0, strMark, ""))
            Next
        Finally
            Call closeDatabase(cnn)
            Call subDispose(cmd)
        End Try

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    '******************************************************************************
    '　機能：入出力履歴（ImpExp_History）を新しい順に表示する
    '******************************************************************************
    Public Sub setImpExpHistory()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim sheet As FarPoint.Win.Spread.SheetView = CType(getMainCtl("sprIMPEXPH"), FarPoint.Win.Spread.FpSpread).Sheets(0)
        Dim cnn As Object = Nothing, cmd As Object = Nothing, dt As DataTable = Nothing

        cnn = openDatabase(glbCNN_SHPDB)
        Try
            ' Newest first; rows with the same date are ordered by ImpExp_ID, higher first.
            Call setParamCommand(cmd, cnn, "SELECT * FROM ImpExp_History WHERE COMPANY_ID={0} AND SHIP_ID={1} AND DEPT_CODE={2} ORDER BY ImpExp_Date DESC, ImpExp_ID DESC;",
                                 glbCompanyID, glbAppInfo.SHIP_ID, IIf(glbAppInfo.INIT_DEPT = 0, "D", "E"))
            Call setDataAdapter(cmd, dt)
        Finally
            Call closeDatabase(cnn)
            Call subDispose(cmd)
        End Try

        sheet.RowCount = 0
        sheet.RowCount = dt.Rows.Count
        For i As Integer = 0 To dt.Rows.Count - 1
            Dim r As DataRow = dt.Rows(i)
            ' A Null Import flag reads as 0, so such a row shows its date in the export column.
            If CBool(NULLToZERO(r("Import"))) Then
                sheet.SetValue(i, IMEXPH_COL.IMP_DATE, DECODE_Date(r("ImpExp_Date"), 6))
            Else
                sheet.SetValue(i, IMEXPH_COL.EXP_DATE, DECODE_Date(r("ImpExp_Date"), 6))
            End If
            sheet.SetValue(i, IMEXPH_COL.REQS_FROM, DECODE_Date(r("Requisition_From"), 6))
            sheet.SetValue(i, IMEXPH_COL.REQS_TO, DECODE_Date(r("Requisition_To"), 6))
            sheet.SetValue(i, IMEXPH_COL.DELIV_FROM, DECODE_Date(r("Delivery_From"), 6))
            sheet.SetValue(i, IMEXPH_COL.DELIV_TO, DECODE_Date(r("Delivery_To"), 6))
            ' Master_Data only matters as present or Null: the cell gets True when the column
            ' holds anything.
            sheet.SetValue(i, IMEXPH_COL.MASTER_DATA, Not IsDBNull(r("Master_Data")))
            sheet.SetValue(i, IMEXPH_COL.SEND_STATUS, DECODE_Str(r("SendID")))
        Next
        Call subDispose(dt)

        ' 件数表示
        getMainCtl("lblIEHReccnt").Text = IIf(sheet.RowCount = 0, "0", "1") & " / " & sheet.RowCount.ToString

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>船コード2（M_SHIP2。Alter_Table_CMNDB が作る表）</summary>
    Private Function getShipCode2(ByVal p_ShipCode As String) As String
        Dim cnn As Object = openDatabase(glbCNN_CMNDB)
        Dim cmd As Object = Nothing
        Try
            Call setParamCommand(cmd, cnn, "SELECT SHIP_CODE2 FROM M_SHIP2 WHERE COMPANY_ID={0} AND SHIP_CODE={1};", glbCompanyID, p_ShipCode)
            ' The Return inside Try still runs Finally, so the common database connection is
            ' closed after the scalar is read.
            Return DECODE_Str(cmd.ExecuteScalar())
        Finally
            Call closeDatabase(cnn)
            Call subDispose(cmd)
        End Try
    End Function

End Module
