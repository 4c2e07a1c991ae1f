Imports log4net

''' <summary>
''' 発注リスト一覧（本船 発注タブの[Reqs No.]ボタン）
''' Lists the requisitions (ORDER_List) of the ship and department: number, delivery period and
''' port, made-on date, status, added by HQS and the number of requisitioned parts. OK (or a double
''' click) opens the chosen requisition on the requisition tab (setREQSParts with glbORDERListId);
''' Print/Preview print the list (arREQSList reads sprREQSList). glbREQSHistorySortType
''' SORT_TYPE.NOS_DESC sorts by number descending, else by made-on date.
''' </summary>
Public Class frmREQSList

    ''' <summary>
    ''' One logger for the class, named after the declaring type, used for the BEGIN/END trace
    ''' lines.
    ''' </summary>
    Private Shared ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' 列番号。arREQSList が読む列（0:番号 1,2:受領期間 3:受領港 4:作成日 5:状態 6:本社追加 10:件数）
    ''' </summary>
    Private Enum REQSLClm As Integer
        ''' <summary>
        ''' Values run from 0 to 10 in declaration order, so ORDER_List_ID is 7, Urgent 8, DockUse 9
        ''' and HistCnt 10; inserting or moving a member shifts the columns arREQSList and
        ''' reDispREQS read.
        ''' </summary>
        ReqsNo = 0
        DelivFrom
        DelivTo
        Port
        MadeOn
        Status
        ByHQS
        ORDER_List_ID
        Urgent
        DockUse
        HistCnt
    End Enum

    Public Sub New()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        InitializeComponent()

        ' Only LANG 1 replaces the captions and header texts; any other value keeps the designer's
        ' English texts.
        If glbAppInfo.LANG = 1 Then
            setJText(btnOK, "OK", True, 0.0F)
            setJText(btnPrint, "印刷", True, 0.0F)
            setJText(btnPreview, "プレビュー", True, 0.0F)
            setJText(btnClose, "閉じる", True, 0.0F)
            With Me.sprREQSList.Sheets(0).ColumnHeader
                .Cells(0, REQSLClm.ReqsNo).Text = "要求番号"
                .Cells(0, REQSLClm.DelivFrom).Text = "受領予定日(自)"
                .Cells(0, REQSLClm.DelivTo).Text = "受領予定日(至)"
                .Cells(0, REQSLClm.Port).Text = "受領港"
                .Cells(0, REQSLClm.MadeOn).Text = "作成日"
                .Cells(0, REQSLClm.Status).Text = "ｽﾃｰﾀｽ"
                .Cells(0, REQSLClm.ByHQS).Text = "本社"
                .Cells(0, REQSLClm.HistCnt).Text = "合計" & vbCrLf & "要求数"
            End With
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    Private Sub frmREQSList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Me.Text = setIfLangText("Requisition List", "要求リスト")
        ' The list must be loaded before the row count check below, which decides whether OK,
        ' Print and Preview stay enabled.
        setREQSHistory()
        ' 行が無ければ行を対象とするボタンは使えない
        If Me.sprREQSList.Sheets(0).RowCount = 0 Then
            btnOK.Enabled = False
            btnPrint.Enabled = False
            btnPreview.Enabled = False
        End If
        setOperationMode(Me.sprREQSList.Sheets(0), 2)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    Private Sub frmREQSList_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MyBase.Dispose()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' 選択行を発注タブに表示してから閉じる
        Call reDispREQS()
        ' reDispREQS reads the active row of the sheet, so it runs before Close.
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
        ' Print and Preview are also disabled on load when the list is empty; the check here
        ' covers the handler itself.
        If Me.sprREQSList.Sheets(0).RowCount = 0 Then Exit Sub
        Dim dlgRep As New dlgReportViewer
        dlgRep.p_targetReport = New arREQSList
        ' Both buttons share this handler; comparing the sender with btnPreview chooses preview,
        ' any other sender prints.
        dlgRep.p_preview = CType(sender, Button).Equals(btnPreview)
        dlgRep.ShowDialog(Me)
        dlgRep.Dispose()
    End Sub

    Private Sub sprREQSList_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles sprREQSList.CellDoubleClick
        ' A double click on a header cell is ignored so it does not open a requisition.
        If e.ColumnHeader Then Exit Sub
        btnOK.PerformClick()
    End Sub

    Private Sub sprREQSList_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles sprREQSList.LeaveCell
        ' The counter is 1-based: moving to row index 4 of 12 rows shows " 5 / 12"; a NewRow of -1
        ' or past the end leaves the label unchanged.
        If e.NewRow >= 0 And e.NewRow < Me.sprREQSList.Sheets(0).RowCount Then
            Me.lblReccnt.Text = " " & (e.NewRow + 1).ToString & " / " & Me.sprREQSList.Sheets(0).RowCount.ToString
        End If
    End Sub

    ''' <summary>
    ''' 発注リストの読み込み（会社・船・部門の全件、要求部品数つき）
    ''' </summary>
    Friend Sub setREQSHistory()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim da As Object = Nothing
        Dim dt As New DataTable
        Dim dtCnt As New DataTable
        Dim strSQL As String

        ' {0} and {1} are filled by setParamCommand with the company and ship ids; ORDER_L_ID DESC
        ' orders rows that share a number or a made-on date, newest first.
        strSQL = "SELECT * FROM ORDER_List WHERE COMPANY_ID={0} AND SHIP_ID={1} AND DEPT_CODE='E' "
        If glbREQSHistorySortType = SORT_TYPE.NOS_DESC Then
            strSQL &= "ORDER BY Requisition_No DESC, ORDER_L_ID DESC;"
        Else
            strSQL &= "ORDER BY Made_On DESC, ORDER_L_ID DESC;"
        End If
        ' When INIT_DEPT is 0 the department filter becomes DEPT_CODE<>'E'; the same replacement
        ' is applied to the count query below so both queries select the same lists.
        If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")

        cnn = openDatabase(glbCNN_SHPDB)
        Call setParamCommand(cmd, cnn, strSQL, glbCompanyID, glbAppInfo.SHIP_ID)
        da = setDataAdapter(cmd, dt)

        ' 要求部品数（リストごと）
        strSQL = "SELECT ORDER_List_ID, Count(*) AS CT FROM ORDER_History WHERE COMPANY_ID={0} AND SHIP_ID={1} AND DEPT_CODE='E' GROUP BY ORDER_List_ID;"
        ' Counting with GROUP BY gives one row per list, e.g. a list with three ORDER_History rows
        ' yields CT 3.
        If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")
        Call setParamCommand(cmd, Nothing, strSQL, glbCompanyID, glbAppInfo.SHIP_ID)
        ' The first adapter is disposed before setDataAdapter builds the second one on the same
        ' cmd variable.
        Call subDispose(da)
        da = setDataAdapter(cmd, dtCnt)
        ' Lists with no ORDER_History rows get no key here and are shown with a count of 0 in the
        ' loop below; a NULL list id is stored under key 0.
        Dim cnt As New Dictionary(Of Long, Long)
        For Each r As DataRow In dtCnt.Rows
            cnt(CLng(NULLToZERO(r("ORDER_List_ID")))) = CLng(NULLToZERO(r("CT")))
        Next

        With Me.sprREQSList.Sheets(0)
            ' The row count is set from the query result first so each SetValue writes into an
            ' existing row; with no rows the sheet is emptied.
            .RowCount = dt.Rows.Count
            For iRow As Integer = 0 To dt.Rows.Count - 1
                Dim r As DataRow = dt.Rows(iRow)
                Dim id As Long = CLng(NULLToZERO(r("ORDER_List_ID")))
                .SetValue(iRow, REQSLClm.ReqsNo, DECODE_Str(r("Requisition_No")))
                .SetValue(iRow, REQSLClm.DelivFrom, DECODE_Date(r("Delivered_Date_From"), 6))
                .SetValue(iRow, REQSLClm.DelivTo, DECODE_Date(r("Delivered_Date_To"), 6))
                .SetValue(iRow, REQSLClm.Port, DECODE_Str(r("Port")))
                .SetValue(iRow, REQSLClm.MadeOn, DECODE_Date(r("Made_On"), 6))
                ' Flag columns go in as Boolean: NULL becomes 0 and then False, any non-zero value
                ' True.
                .SetValue(iRow, REQSLClm.Status, CBool(NULLToZERO(r("Status"))))
                .SetValue(iRow, REQSLClm.ByHQS, CBool(NULLToZERO(r("HQS_ADD"))))
                .SetValue(iRow, REQSLClm.ORDER_List_ID, id)
                .SetValue(iRow, REQSLClm.Urgent, CBool(NULLToZERO(r("Urgent"))))
                .SetValue(iRow, REQSLClm.DockUse, CBool(NULLToZERO(r("Dock_Use"))))
                .SetValue(iRow, REQSLClm.HistCnt, If(cnt.ContainsKey(id), cnt(id), 0))
            Next
            ' Hidden columns keep their values; reDispREQS reads the list id from the hidden
            ' ORDER_List_ID column.
            .Columns(REQSLClm.ORDER_List_ID).Visible = False
            .Columns(REQSLClm.Urgent).Visible = False
            .Columns(REQSLClm.DockUse).Visible = False
            ' The count column groups thousands, e.g. 1234 shows as "1,234".
            CType(.Columns(REQSLClm.HistCnt).CellType, FarPoint.Win.Spread.CellType.GeneralCellType).FormatString = "#,##0"
            If .RowCount = 0 Then
                Me.lblReccnt.Text = " 0 / 0"
            Else
                Me.lblReccnt.Text = " 1 / " & .RowCount
                ' Selecting the first cell makes the counter and the selection agree when the form
                ' opens with rows.
                .AddSelection(0, 0, 1, 1)
            End If
        End With

        ' The connection, adapter, command and both tables are released only after the sheet has
        ' been filled from them.
        Call closeDatabase(cnn)
        Call subDispose(da)
        Call subDispose(cmd)
        Call subDispose(dt)
        Call subDispose(dtCnt)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' 選択行の発注リストを発注タブに表示する（選択が無ければ最新のリスト）
    ''' </summary>
    Private Sub reDispREQS()
        Dim iRow As Integer = Me.sprREQSList.Sheets(0).ActiveRowIndex
        ' ActiveRowIndex can be -1 or outside the rows when nothing is active; then glbORDERListId
        ' is set to 0.
        If iRow < 0 Or iRow >= Me.sprREQSList.Sheets(0).RowCount Then
            glbORDERListId = 0
        Else
            glbORDERListId = CLng(Me.sprREQSList.Sheets(0).GetValue(iRow, REQSLClm.ORDER_List_ID))
        End If
        ' setREQSParts takes no arguments, so the chosen list and the call source reach it only
        ' through these two globals, which are set first.
        glbCallFromWorkFlow = 0
        Call setREQSParts()
    End Sub

End Class
