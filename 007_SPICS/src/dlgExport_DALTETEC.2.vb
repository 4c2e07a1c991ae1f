Option Strict Off
Option Explicit On

Partial Public Class dlgExport_DALTETEC

    '********************************************************************************
    '　機能：本社向けエクスポートファイルの作成
    '　　　　交換用DB(makeExportMDB)に選択されたデータ(本船・部門の行)と DBVER_SPICS を写し、
    '　　　　export.info と共に SPICSC_DALTETEC_<船コード>_<Deck|Engine>_<日時>.cmx に圧縮する(finishExport)。
    '　　　　自動エクスポート(glbAutoExpFlg)はメール連携DB(SENDRECV)に登録、手動は保存先を選ぶ。
    '　　　　(履歴一覧の再表示は呼び出し側。例外は WriteTraceLog に記録)
    '　戻値：True = 成功, False = 失敗・キャンセル
    '********************************************************************************
    Private Function ExportFunction() As Boolean
        ' An empty path means the file choice was cancelled. The method returns before the form is
        ' disabled, so nothing has to be restored.
        Dim zipFile As String = selectExportFile(Me, "SPICSC_DALTETEC_")
        If zipFile = "" Then Return False

        ' The form stays disabled while tables are copied. Finally re-enables it and resets the
        ' cursor on success, on failure and on the early return paths inside Try.
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        ProgBar.Value = 0
        ProgBar.Visible = True

        Dim expDir As String = glbINIPATH & "\Export\"
        Dim cnEXP As Object = Nothing
        Dim cnSHP As Object = Nothing
        Dim cnCMN As Object = Nothing
        ' Deck (Dept_D) exports every row whose DEPT_CODE is not 'E', and Engine exports only the
        ' 'E' rows. In each copy call, the two ? markers take glbCompanyID and then SHIP_ID.
        Dim where As String = "WHERE COMPANY_ID=? AND SHIP_ID=? AND DEPT_CODE" & IIf(glbAppInfo.INIT_DEPT = DepartCode.Dept_D, "<>", "=") & "'E'"
        Try
            ' The path of the new exchange database serves twice: it opens cnEXP, and every copy
            ' call receives it.
            Dim expMdb As String = makeExportMDB(expDir)
            cnEXP = openDatabaseOLEDB("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & expMdb & ";")
            cnSHP = openDatabase(glbCNN_SHPDB)
            cnCMN = openDatabase(glbCNN_CMNDB)

            '本社側のバージョンチェック(checkDBVER)用
            copyExportTable(cnCMN, expMdb, cnEXP, "DBVER_SPICS", "")
            ' The tables follow the order of the boxes. The parts and stores masters are added
            ' once when either the master box or the annual report box is ticked.
            Dim tables As New List(Of String)
            If chkREQS.Checked Then tables.AddRange(New String() {"ORDER_List", "ORDER_History"})
            If chkDELIV.Checked Then tables.AddRange(New String() {"DELIV_List", "DELIV_History"})
            If chkARPT.Checked Then tables.Add("Annual_List")
            If chkCSMD.Checked Then tables.AddRange(New String() {"CSMD_List", "CSMD_History"})
            '年次報告（部品の ONHND1..12）は本社でマスタデータと共に取り込むため、マスタも写す
            If chkMaster.Checked OrElse chkARPT.Checked Then tables.AddRange(New String() {"PARTS_Master", "STORES_Master"})
            If chkIHMData.Checked Then tables.Add("IHM_Master")
            For Each tbl As String In tables
                copyExportTable(cnSHP, expMdb, cnEXP, tbl, where, glbCompanyID, glbAppInfo.SHIP_ID)
                ' Each table adds 10 to the bar, capped at 80. With every box ticked there are 10
                ' tables, so the bar reaches 80 at the eighth table and stays there until
                ' finishExport.
                ProgBar.Value = Math.Min(80, ProgBar.Value + 10)
            Next
            '本社の取込が更新する部品（PARTS_Master2：発注、PARTS_Master3：受領の部品）。表は選択に関わらず作る
            copyExportTableAs(cnSHP, expMdb, cnEXP, "PARTS_Master", "PARTS_Master2", where & IIf(chkREQS.Checked, "", " AND 1=0"), glbCompanyID, glbAppInfo.SHIP_ID)
            copyExportTableAs(cnSHP, expMdb, cnEXP, "PARTS_Master", "PARTS_Master3", where & IIf(chkDELIV.Checked, "", " AND 1=0"), glbCompanyID, glbAppInfo.SHIP_ID)
            ' This uses the same condition as the parts masters, so M_EQUIPMENT and the conversion
            ' tables go out whenever PARTS_Master does.
            If chkMaster.Checked OrElse chkARPT.Checked Then
                copyExportTable(cnCMN, expMdb, cnEXP, "M_EQUIPMENT", where, glbCompanyID, glbAppInfo.SHIP_ID)
                'コード変換(M_EQUIP_CONV, CODE_CONV)は Jet の IN 句で写す
                Dim cmCMN As Object = Nothing
                Dim cmSHP As Object = Nothing
                ' Both commands start with empty SQL. exportCustomConvertTable receives them
                ' together with the exchange file path rather than cnEXP, and they are disposed
                ' straight after.
                setCommandObj(cmCMN, cnCMN, "")
                setCommandObj(cmSHP, cnSHP, "")
                exportCustomConvertTable(cmCMN, cmSHP, expMdb)
                subDispose(cmCMN)
                subDispose(cmSHP)
            End If
            ' The exchange and common connections close before finishExport compresses the files.
            ' Setting them to Nothing keeps the Catch from closing them a second time; cnSHP stays
            ' open because finishExport takes it.
            closeDatabaseOLEDB(cnEXP)
            cnEXP = Nothing
            closeDatabase(cnCMN)
            cnCMN = Nothing

            finishExport(cnSHP, expDir, zipFile, SystemMode.SP)
            closeDatabase(cnSHP)
            cnSHP = Nothing
            ' The bar shows 100 only after the archive is finished.
            ProgBar.Value = 100

            glbMSG = setIfLangText("Data export has been completed.", "エクスポート処理は正常に終了しました。")
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            Return True

        Catch ex As Exception
            Call WriteTraceLog(Me.Name & " : ExportFunction()", ex)
            ' Only connections not yet closed and set to Nothing are closed here.
            If cnEXP IsNot Nothing Then closeDatabaseOLEDB(cnEXP)
            If cnSHP IsNot Nothing Then closeDatabase(cnSHP)
            If cnCMN IsNot Nothing Then closeDatabase(cnCMN)
            glbMSG = setIfLangText("System error on Exportfunction : " & ex.Message, "システムエラー：エクスポート処理でエラーが発生しました。 : " & ex.Message)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error, CType(-1, MessageBoxDefaultButton))
            ' False tells btnOK_Click to keep the dialog open, with the message already shown.
            Return False
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Function

End Class
