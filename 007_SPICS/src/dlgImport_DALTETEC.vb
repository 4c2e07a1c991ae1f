' Checks an Access import file before import and shows the range of assessment dates it holds.
' chkImportMDBTable opens the file over Jet OLEDB, then runs three queries in turn on ORDER_List
' and ORDER_History, each filtered to department code 'E' or, when glbAppInfo.INIT_DEPT is 0, to
' every other code. The first query that finds nothing ends the check with a warning message box.
' Only when all three find rows are the earliest and latest Assessed_On values written to
' lblAssessdFrom and lblAssessdTo.
Partial Public Class dlgImport_DALTETEC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by chkImportMDBTable from the first row of the ascending Assessed_On query, so it shows
    ''' the earliest assessment date.
    ''' </summary>
    Friend WithEvents lblAssessdFrom As System.Windows.Forms.Label
    ''' <summary>
    ''' Set from the last row of the same query, so it shows the latest assessment date.
    ''' </summary>
    Friend WithEvents lblAssessdTo As System.Windows.Forms.Label

    ''' <summary>
    ''' log4net Logger
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared ReadOnly log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' Returns True only when the file has matching order list rows, matching order history rows
    ''' and at least one assessed order list row; otherwise it shows one message and returns False.
    ''' </summary>
    Private Function chkImportMDBTable(ByVal p_ImportMdbFile As String) As Boolean
        '***********************************************************************
        ' System  : SPICS
        ' Inputs  : p_ImportMdbFile    :インポートするファイル
        ' Outputs : Boolean        :処理結果(True→正常,False→異常)
        '***********************************************************************
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        '作文系
        Dim w_ConnObj As Object
        Dim w_ComObj As Object
        Dim w_DtTable As Object
        Dim w_DaObj As Object

        Dim w_Sql As String
        ' Set first so every early exit path returns False.
        chkImportMDBTable = False

        '***　テーブルオープン（インポートファイルを）　***
        w_ConnObj = mdlDBCtl.openDatabaseOLEDB("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & p_ImportMdbFile & ";Jet OLEDB:Database Password=<DB_PASSWORD>;")

        '****　発注リストの件数をチェックする　****
        w_Sql = "SELECT Count(*) FROM ORDER_List WHERE DEPT_CODE='E';"

        ' When INIT_DEPT is 0, the filter "='E'" becomes "<>'E'", so the count covers every
        ' department except E; each later query repeats the same swap.
        If glbAppInfo.INIT_DEPT = 0 Then
            w_Sql = Replace(w_Sql, "='E'", "<>'E'")
        End If

        '****　SQL文を実行（インポートファイルに）　****
        Try
        ' Runs inside the Try so the Finally block closes the connection and disposes the objects
        ' even if a query throws; the exception still propagates, and the END trace is then
        ' skipped.
        Call mdlDBCtl.setCommandObjOLEDB(w_ComObj, w_ConnObj, w_Sql)

        ' NULLToZERO turns a null scalar into 0 before the comparison.
        If (NULLToZERO(w_ComObj.ExecuteScalar) = 0) Then
            '****　インポートファイルに<部品構成データ>が存在しない場合　****
            glbMSG = setIfLangText("There is no Requisition data in the import file.", "インポートファイルには発注データがありません。")

            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
        Else
            '****　発注履歴の件数をチェックする　****
            w_Sql = "SELECT Count(*) FROM ORDER_History WHERE DEPT_CODE='E';"
            If glbAppInfo.INIT_DEPT = 0 Then
                w_Sql = Replace(w_Sql, "='E'", "<>'E'")
            End If

            '****　SQL文を実行（インポートファイルに）　****
            Call mdlDBCtl.setCommandObjOLEDB(w_ComObj, Nothing, w_Sql)

            If (w_ComObj.ExecuteScalar = 0) Then
                '****　インポートファイルに<部品ﾏｽﾀ>が存在しない場合　****
                glbMSG = setIfLangText("No Parts data is included in the Requisition data in import file.", "部品データがインポートファイルの発注データに含まれていません。")

                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
            Else
                '***　Assessdｶﾗﾑから査定日付範囲を取得して表示する　***
                w_Sql = "SELECT Assessed_On FROM ORDER_List WHERE DEPT_CODE='E' AND Asses=True ORDER BY Assessed_On;"

                If glbAppInfo.INIT_DEPT = 0 Then
                    w_Sql = Replace(w_Sql, "='E'", "<>'E'")
                End If

                '****　SQL文を実行（インポートファイルに）　****
                Call mdlDBCtl.setCommandObjOLEDB(w_ComObj, Nothing, w_Sql)
                ' The adapter fills w_DtTable in Assessed_On order, so with three rows, row 0
                ' feeds the From label and row 2 feeds the To label.
                w_DaObj = mdlDBCtl.setDataAdapterOLEDB(w_ComObj, w_DtTable)

                If (w_DtTable.Rows.Count = 0) Then
                    '****　インポートファイルに<部品ﾏｽﾀ>が存在しない場合　****
                    glbMSG = setIfLangText("No assessed parts data is included in the Requisition data in import file.", "査定された部品データがインポートファイルの発注データに含まれていません。")

                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                    Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
                Else
                    lblAssessdFrom.Text = DECODE_Date(w_DtTable.Rows(0).Item("Assessed_On"), 6)
                    lblAssessdTo.Text = DECODE_Date(w_DtTable.Rows(w_DtTable.Rows.Count - 1).Item("Assessed_On"), 6)
                    chkImportMDBTable = True
                End If
            End If
        End If

        Finally
        ' Closes the import file's connection before disposing the table, adapter and command.
        mdlDBCtl.closeDatabase(w_ConnObj)
        Call mdlCommon.subDispose(w_DtTable)
        Call mdlCommon.subDispose(w_DaObj)
        Call mdlCommon.subDispose(w_ComObj)
        End Try

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Function

End Class
