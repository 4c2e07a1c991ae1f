Imports log4net

''' <summary>
''' 消費履歴一覧（本船 消費タブの[日付・明細記号]ボタン）
''' Lists the consumption lists (CSMD_List) of the ship and department: consumed date, maintenance
''' code and item, made-on date, status and the number of consumed parts. OK (or a double click)
''' opens the chosen list on the consumption tab; Print/Preview print the list (arCSMDList reads
''' sprCSMDList). glbConsumedHistorySortType 1 sorts by consumed date, else by made-on date.
''' </summary>
Public Class frmCSMDList

    Private Shared ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' 列番号。0 から 5 は arCSMDList が読む順（日付、保守コード、保守作業、作成日、状態、件数）
    ''' </summary>
    Private Enum CSMDLClm As Integer
        CSMDDate = 0
        MaintCode
        MaintItem
        MadeOn
        Status
        HistCnt
        ''' <summary>
        ''' This hidden last column (6) holds the list key that reDispCSMD reads. It sits outside
        ''' the six columns the report prints.
        ''' </summary>
        CSMD_List_ID
    End Enum

    Public Sub New()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        InitializeComponent()

        If glbAppInfo.LANG = 1 Then
            setJText(btnOK, "OK", True, 0.0F)
            setJText(btnPrint, "印刷", True, 0.0F)
            setJText(btnPreview, "プレビュー", True, 0.0F)
            setJText(btnClose, "閉じる", True, 0.0F)
            With Me.sprCSMDList.Sheets(0).ColumnHeader
                .Cells(0, CSMDLClm.CSMDDate).Text = "消費日"
                .Cells(0, CSMDLClm.MaintCode).Text = "保守コード"
                .Cells(0, CSMDLClm.MaintItem).Text = "保守作業"
                .Cells(0, CSMDLClm.MadeOn).Text = "作成日"
                .Cells(0, CSMDLClm.Status).Text = "ｽﾃｰﾀｽ"
                .Cells(0, CSMDLClm.HistCnt).Text = "合計" & vbCrLf & "消費数"
            End With
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    Private Sub frmCSMDList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' The caption is set in Load rather than in New, so it does not depend on the LANG branch.
        Me.Text = setIfLangText("Consumed List", "消費リスト")
        setCSMDHistory()
        ' 行が無ければ行を対象とするボタンは使えない
        If Me.sprCSMDList.Sheets(0).RowCount = 0 Then
            ' With no lists there is no row for OK or the report to use. A double click still
            ' reaches btnOK.PerformClick, but PerformClick does nothing on a disabled button.
            btnOK.Enabled = False
            btnPrint.Enabled = False
            btnPreview.Enabled = False
        End If
        setOperationMode(Me.sprCSMDList.Sheets(0), 2)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    Private Sub frmCSMDList_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MyBase.Dispose()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' 選択行を消費タブに表示してから閉じる
        Call reDispCSMD()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' 印刷・プレビュー（押されたボタンでプレビューかを決める）
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click, btnPreview.Click
        ' This repeats the Load check in case the buttons are reached while the sheet is empty.
        If Me.sprCSMDList.Sheets(0).RowCount = 0 Then Exit Sub
        Dim dlgRep As New dlgReportViewer
        dlgRep.p_targetReport = New arCSMDList
        ' The one handler serves both buttons, and only the Preview button turns preview on.
        dlgRep.p_preview = CType(sender, Button).Equals(btnPreview)
        dlgRep.ShowDialog(Me)
        dlgRep.Dispose()
    End Sub

    Private Sub sprCSMDList_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles sprCSMDList.CellDoubleClick
        ' A double click on a header is ignored; a double click on a row acts as OK for that row.
        If e.ColumnHeader Then Exit Sub
        btnOK.PerformClick()
    End Sub

    Private Sub sprCSMDList_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles sprCSMDList.LeaveCell
        If e.NewRow >= 0 And e.NewRow < Me.sprCSMDList.Sheets(0).RowCount Then
            ' The label is 1-based, so moving to row index 4 of 9 shows " 5 / 9". Moves outside
            ' the sheet leave the label as it was.
            Me.lblReccnt.Text = " " & (e.NewRow + 1).ToString & " / " & Me.sprCSMDList.Sheets(0).RowCount.ToString
        End If
    End Sub

    ''' <summary>
    ''' 消費リストの読み込み（会社・船・部門の全件、消費部品数つき）
    ''' </summary>
    Friend Sub setCSMDHistory()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim da As Object = Nothing
        Dim dt As New DataTable
        Dim dtCnt As New DataTable
        Dim strSQL As String

        ' setParamCommand fills {0} and {1} with the company and ship IDs. The second sort key
        ' orders lists that share the same date.
        strSQL = "SELECT * FROM CSMD_List WHERE COMPANY_ID={0} AND SHIP_ID={1} AND DEPT_CODE='E' "
        If glbConsumedHistorySortType = 1 Then
            strSQL &= "ORDER BY Consumed_Date DESC, CSMD_L_ID DESC;"
        Else
            strSQL &= "ORDER BY Made_On DESC, CSMD_L_ID DESC;"
        End If
        ' Deck (INIT_DEPT 0) switches both queries to <>'E', the same department split that the
        ' export uses.
        If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")

        cnn = openDatabase(glbCNN_SHPDB)
        Call setParamCommand(cmd, cnn, strSQL, glbCompanyID, glbAppInfo.SHIP_ID)
        da = setDataAdapter(cmd, dt)

        ' 消費部品数（リストごと）
        strSQL = "SELECT CSMD_List_ID, Count(*) AS CT FROM CSMD_History WHERE COMPANY_ID={0} AND SHIP_ID={1} AND DEPT_CODE='E' GROUP BY CSMD_List_ID;"
        If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")
        ' The same command object is reused for the count query, and the first adapter is disposed
        ' before a new one fills dtCnt.
        Call setParamCommand(cmd, Nothing, strSQL, glbCompanyID, glbAppInfo.SHIP_ID)
        Call subDispose(da)
        da = setDataAdapter(cmd, dtCnt)
        ' The key is the list ID, with a NULL ID counted under 0. A list with no history rows has
        ' no entry and shows 0.
        Dim cnt As New Dictionary(Of Long, Long)
        For Each r As DataRow In dtCnt.Rows
            cnt(CLng(NULLToZERO(r("CSMD_List_ID")))) = CLng(NULLToZERO(r("CT")))
        Next

        With Me.sprCSMDList.Sheets(0)
            ' RowCount is set first so that every SetValue row exists; this also drops any rows
            ' from an earlier load.
            .RowCount = dt.Rows.Count
            For iRow As Integer = 0 To dt.Rows.Count - 1
                Dim r As DataRow = dt.Rows(iRow)
                Dim id As Long = CLng(NULLToZERO(r("CSMD_List_ID")))
                .SetValue(iRow, CSMDLClm.CSMDDate, DECODE_Date(r("Consumed_Date"), 6))
                .SetValue(iRow, CSMDLClm.MaintCode, DECODE_Str(r("Maintenance_Code")))
                .SetValue(iRow, CSMDLClm.MaintItem, DECODE_Str(r("Maintenance_Item")))
                .SetValue(iRow, CSMDLClm.MadeOn, DECODE_Date(r("Made_On"), 6))
                ' Status is shown as a Boolean: NULL or 0 gives False, and any other number gives
                ' True.
                .SetValue(iRow, CSMDLClm.Status, CBool(NULLToZERO(r("Status"))))
                ' For example, list 12 with three history rows shows 3, and list 13 with none
                ' shows 0.
                .SetValue(iRow, CSMDLClm.HistCnt, If(cnt.ContainsKey(id), cnt(id), 0))
                .SetValue(iRow, CSMDLClm.CSMD_List_ID, id)
            Next
            .Columns(CSMDLClm.CSMD_List_ID).Visible = False
            ' The count column shows thousands separators, so 1234 appears as 1,234. This assumes
            ' the column's cell type is GeneralCellType.
            CType(.Columns(CSMDLClm.HistCnt).CellType, FarPoint.Win.Spread.CellType.GeneralCellType).FormatString = "#,##0"
            If .RowCount = 0 Then
                Me.lblReccnt.Text = " 0 / 0"
            Else
                Me.lblReccnt.Text = " 1 / " & .RowCount
                ' The first cell is selected so that the selection agrees with the " 1 / n" label.
                .AddSelection(0, 0, 1, 1)
            End If
        End With

        ' The connection closes only after both fills. The tables are disposed once their values
        ' have been copied into the sheet.
        Call closeDatabase(cnn)
        Call subDispose(da)
        Call subDispose(cmd)
        Call subDispose(dt)
        Call subDispose(dtCnt)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' 選択行の消費リストを消費タブに表示する（選択が無ければ最新のリスト）
    ''' </summary>
    Private Sub reDispCSMD()
        ' ActiveRowIndex can lie outside the rows, for example on an empty sheet, so it is
        ' range-checked before use.
        Dim iRow As Integer = Me.sprCSMDList.Sheets(0).ActiveRowIndex
        If iRow < 0 Or iRow >= Me.sprCSMDList.Sheets(0).RowCount Then
            ' -1 stands for no chosen list when setCSMDDisp runs.
            glbCSMDListId = -1
        Else
            glbCSMDListId = CLng(Me.sprCSMDList.Sheets(0).GetValue(iRow, CSMDLClm.CSMD_List_ID))
        End If
        ' 0 is set before the display routine so that it does not treat the call as coming from a
        ' workflow button.
        glbCallFromWorkFlow = 0
        Call setCSMDDisp()
    End Sub

End Class
