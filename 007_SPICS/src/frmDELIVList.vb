' Lists the delivery records of the current company, ship and department in a spreadsheet grid,
' and lets the user create, edit, delete, print and pick one for the main screen. Each reload runs
' setDELIVHistory, which fills the grid from DELIV_List and builds each row's "ticked / total"
' history count. Those counts come from getHistorySelNum2 and getHistoryRecNum2, called as OPEN,
' then GET once per row, then CLOSE, over shared DataTable fields. prvEditMode and prvEditChange
' track browse, new and modify states, and the buttons switch between a browse set and a
' Save/Cancel set. Picking a record goes through reDispDELIV, which stores its id in
' glbDELIVListId and sets the main screen's modes.
Imports log4net

Public Class frmDELIVList

    ''' <summary>
    ''' One logger for the class, named after the declaring type, shared by every instance of the
    ''' form.
    ''' </summary>
    Private Shared ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' Grid column indexes counted from 0, so Deliv_List_ID is column 6; it holds the record key
    ''' and setDELIVHistory hides it.
    ''' </summary>
    Private Enum DELIVLClm As Integer
        DelivDate = 0
        Port
        ReqsNo
        MadeOn
        Status
        HistCnt
        Deliv_List_ID
    End Enum
    ''' <summary>
    ''' 0 while browsing, 1 after New, 2 after Modify. CellDoubleClick acts only at 0, and Cancel
    ''' deletes the new record only at 1.
    ''' </summary>
    Private prvEditMode As Integer
    ''' <summary>
    ''' Set True by any grid edit and by New. Cancel asks before discarding only while it is True.
    ''' </summary>
    Private prvEditChange As Boolean
    ''' <summary>
    ''' Per-list counts of ticked history rows, filled by getHistorySelNum2("OPEN"), read by "GET"
    ''' and disposed by "CLOSE".
    ''' </summary>
    Public w_dtHistorySelNum As DataTable
    ''' <summary>
    ''' Per-list counts of all history rows, kept by getHistoryRecNum2 with the same OPEN, GET,
    ''' CLOSE sequence.
    ''' </summary>
    Public w_dtHistoryRecNum As DataTable

    Public Sub New()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        InitializeComponent()

        ' SYSMODE 1 hides New, Modify and the check box; Delete stays visible through this check.
        If glbAppInfo.SYSMODE = 1 Then
            btnNew.Visible = False
            btnModify.Visible = False
            CheckBox1.Visible = False
        End If

        ' AUTHOR 5 hides Delete as well as New and Modify; it is applied after the captions so it
        ' holds in either language.
        Dim vOnlyAuthor As Boolean = False
        If glbAppInfo.AUTHOR = 5 Then
            vOnlyAuthor = True
        End If

        If glbAppInfo.LANG = 1 Then
            setJText(btnNew, "新規作成", True, 0.0F)
            setJText(btnModify, "修正", True, 0.0F)
            setJText(btnDelete, "削除", True, 0.0F)
            setJText(btnSave, "保存", True, 0.0F)
            setJText(btnCancel, "キャンセル", True, 0.0F)
            setJText(btnPrint, "印刷", True, 0.0F)
            setJText(btnPreview, "プレビュー", True, 0.0F)
            setJText(btnClose, "閉じる", True, 0.0F)
            setJText(CheckBox1, "完了", True, 0.0F)

            ' The header has two rows; row 1 carries captions under MadeOn and Status, and
            ' setDELIVHistory reshapes the MadeOn header in SYSMODE 1.
            With Me.sprDELIVList.Sheets(0).ColumnHeader
                .Cells(0, DELIVLClm.DelivDate).Text = "受領日"
                .Cells(0, DELIVLClm.Port).Text = "受領港"
                .Cells(0, DELIVLClm.ReqsNo).Text = "要求番号"
                .Cells(0, DELIVLClm.MadeOn).Text = "作成日"
                .Cells(1, DELIVLClm.MadeOn).Text = "日付"
                .Cells(1, DELIVLClm.Status).Text = "ｽﾃｰﾀｽ"
                .Cells(0, DELIVLClm.HistCnt).Text = "合計" & vbCrLf & "受領数"
            End With
        End If
        If vOnlyAuthor Then
            btnNew.Visible = False
            btnModify.Visible = False
            btnDelete.Visible = False
        End If
        ' Save and Cancel appear only in edit mode, and every path back to browsing hides them
        ' again.
        btnSave.Visible = False
        btnCancel.Visible = False

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    Private Sub frmDELIVList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Starts in browse mode with no pending edits, before the first load.
        prvEditMode = 0 : prvEditChange = False

        Me.Text = setIfLangText("Delivered List", "受領リスト")
        setDELIVHistory()
        ' With no records, every button that needs a selected row is disabled.
        If Me.sprDELIVList.Sheets(0).RowCount = 0 Then
            btnOK.Enabled = False
            btnModify.Enabled = False
            btnDelete.Enabled = False
            btnPrint.Enabled = False
            btnPreview.Enabled = False
        End If
        ' Mode 2 is the browse setting that Save and Cancel restore; New and Modify switch to mode
        ' 0 for editing.
        setOperationMode(Me.sprDELIVList.Sheets(0), 2)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    Private Sub frmDELIVList_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The form is disposed as it closes, so each Close ends this instance.
        MyBase.Dispose()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Passes the active row to the main screen before the form closes.
        Call reDispDELIV()

        Me.Close()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNew.Click
        ' The request-number dialog reads this mode; if the user cancels it, the list and edit
        ' state stay unchanged.
        glbDELIVReqsMode = EditMode.DELIV_Change
        If (frmDELIVReqNo.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel) Then Exit Sub
        ' New counts as a change at once, so Cancel always asks and then removes the record.
        prvEditMode = 1 : prvEditChange = True

        Call setDELIVHistory()
        Dim icnt As Integer, vNewRow As Integer = 0

        ' Only the new record's row is unlocked. frmDELIVReqNo leaves its id in glbDELIVListId;
        ' the record need not sort first in the reloaded list.
        For icnt = 0 To Me.sprDELIVList.Sheets(0).RowCount - 1
            If Me.sprDELIVList.Sheets(0).GetValue(icnt, DELIVLClm.Deliv_List_ID) <> glbDELIVListId Then
                Me.sprDELIVList.Sheets(0).Cells(icnt, DELIVLClm.DelivDate).Locked = True
                Me.sprDELIVList.Sheets(0).Cells(icnt, DELIVLClm.Port).Locked = True
            Else
                Me.sprDELIVList.Sheets(0).Cells(icnt, DELIVLClm.DelivDate).Locked = False
                Me.sprDELIVList.Sheets(0).Cells(icnt, DELIVLClm.Port).Locked = False
                vNewRow = icnt
            End If
        Next

        ' Same edit-mode button set as Modify; only Save or Cancel can leave it.
        btnNew.Enabled = False : btnModify.Enabled = False : btnDelete.Enabled = False
        btnOK.Enabled = False : btnClose.Enabled = False
        btnSave.Visible = True : btnCancel.Visible = True
        btnPrint.Enabled = False : btnPreview.Enabled = False
        setOperationMode(Me.sprDELIVList.Sheets(0), 0)
        ' vNewRow stays 0 when no row has the new id. Selecting column 0 of that row makes
        ' StartCellEditing open its date cell.
        Me.sprDELIVList.Sheets(0).ActiveRowIndex = vNewRow
        Me.sprDELIVList.Sheets(0).AddSelection(vNewRow, 0, 1, 1)
        Me.sprDELIVList.Focus()
        Me.sprDELIVList.StartCellEditing(e, False)
    End Sub

    Private Sub btnModify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnModify.Click
        ' An empty grid has nothing to modify and stays in browse mode.
        If Me.sprDELIVList.Sheets(0).RowCount = 0 Then Exit Sub

        ' Unlike New, Modify starts with no change, so Cancel with no typing skips the question.
        prvEditMode = 2 : prvEditChange = False
        Dim icnt As Integer
        For icnt = 0 To Me.sprDELIVList.Sheets(0).RowCount - 1
            ' Rows whose Status is on stay locked; any other row gets its date and port opened for
            ' editing.
            If CBool(Me.sprDELIVList.Sheets(0).GetValue(icnt, DELIVLClm.Status)) = True Then
                Me.sprDELIVList.Sheets(0).Cells(icnt, DELIVLClm.DelivDate).Locked = True
                Me.sprDELIVList.Sheets(0).Cells(icnt, DELIVLClm.Port).Locked = True
            Else
                Me.sprDELIVList.Sheets(0).Cells(icnt, DELIVLClm.DelivDate).Locked = False
                Me.sprDELIVList.Sheets(0).Cells(icnt, DELIVLClm.Port).Locked = False
            End If
        Next
        btnNew.Enabled = False : btnModify.Enabled = False : btnDelete.Enabled = False
        btnOK.Enabled = False : btnClose.Enabled = False
        btnSave.Visible = True : btnCancel.Visible = True
        btnPrint.Enabled = False : btnPreview.Enabled = False
        setOperationMode(Me.sprDELIVList.Sheets(0), 0)
        Me.sprDELIVList.StartCellEditing(e, False)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' The active row is read before the reload, because setDELIVHistory moves the selection to
        ' row 0.
        Dim vActRow As Integer = Me.sprDELIVList.Sheets(0).ActiveRowIndex
        If Me.sprDELIVList.Sheets(0).RowCount = 0 Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        Call deleteDELIVList()
        Call setDELIVHistory()
        If Me.sprDELIVList.Sheets(0).RowCount = 0 Then
            btnOK.Enabled = False
            btnModify.Enabled = False
            btnDelete.Enabled = False
            btnPrint.Enabled = False
            btnPreview.Enabled = False
        End If
        ' Picks the row to show after the reload. With 5 rows, active 2 and one deleted, 4 rows
        ' remain: 2 < 3, so row 1. Active 4 of 5 becomes 3, the new last row. An empty grid gives
        ' -1, which reDispDELIV turns into id -1.
        If vActRow < Me.sprDELIVList.Sheets(0).RowCount - 1 Then
            vActRow = vActRow - 1
            If vActRow < 0 Then vActRow = 0
        Else
            vActRow = Me.sprDELIVList.Sheets(0).RowCount - 1
        End If
        Me.sprDELIVList.Sheets(0).ActiveRowIndex = vActRow
        Me.sprDELIVList.Sheets(0).AddSelection(vActRow, 0, 1, 1)
        ' Refreshes the main screen for whichever row is now active, including the deleted-record
        ' case.
        Call reDispDELIV()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' All dates are checked before any database write.
        If (Not chkDELIVList()) Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        ' A failed update keeps the form in edit mode with the edits still in the grid.
        If Not updateDELIVList() Then Me.Cursor = Cursors.Default : Exit Sub

        btnNew.Enabled = True : btnModify.Enabled = True : btnDelete.Enabled = True
        btnOK.Enabled = True : btnClose.Enabled = True
        btnSave.Visible = False : btnCancel.Visible = False
        btnPrint.Enabled = True : btnPreview.Enabled = True
        setOperationMode(Me.sprDELIVList.Sheets(0), 2)

        ' The selection covers the active row across every column but the last, starting at column
        ' 0.
        Me.sprDELIVList.Sheets(0).AddSelection(Me.sprDELIVList.Sheets(0).ActiveRowIndex, 0, 1, Me.sprDELIVList.Sheets(0).Columns.Count - 1)

        Dim icnt As Integer
        ' The grid is not reloaded after a save, so it keeps the typed values; only the edit locks
        ' are put back.
        For icnt = 0 To Me.sprDELIVList.Sheets(0).RowCount - 1
            Me.sprDELIVList.Sheets(0).Cells(icnt, DELIVLClm.DelivDate).Locked = True
            Me.sprDELIVList.Sheets(0).Cells(icnt, DELIVLClm.Port).Locked = True
        Next

        prvEditMode = 0 : prvEditChange = False
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' The question is asked only if something changed; No leaves the form in edit mode
        ' untouched.
        If prvEditChange Then
            glbMSG = setIfLangText("Are you sure to cancel data modification ?", "編集したデータは破棄されますがよろしいですか？")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            If (gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton)) = Windows.Forms.DialogResult.No) Then
                log.WarnFormat("[UI] Click No")
                Exit Sub
            Else
                log.WarnFormat("[UI] Click Yes")
            End If
        End If
        Me.Cursor = Cursors.WaitCursor

        ' Browse mode and a full-row selection are set before the new-record branch, which may
        ' replace the selection.
        setOperationMode(Me.sprDELIVList.Sheets(0), 2)
        Me.sprDELIVList.Sheets(0).AddSelection(Me.sprDELIVList.Sheets(0).ActiveRowIndex, 0, 1, Me.sprDELIVList.Sheets(0).Columns.Count - 1)

        ' For a new record, Cancel selects only its row, whichever row is active, and goes through
        ' deleteDELIVList, which asks for confirmation again. Answering No there keeps the record.
        If prvEditMode = 1 Then
            Me.sprDELIVList.Sheets(0).ClearSelection()
            For vRow As Integer = 0 To Me.sprDELIVList.Sheets(0).RowCount - 1
                If Me.sprDELIVList.Sheets(0).GetValue(vRow, DELIVLClm.Deliv_List_ID) = glbDELIVListId Then Me.sprDELIVList.Sheets(0).AddSelection(vRow, 0, 1, Me.sprDELIVList.Sheets(0).Columns.Count - 1)
            Next
            Call deleteDELIVList()
        End If
        ' Reset before the reload; the reload then discards any values typed during a Modify.
        prvEditMode = 0
        Call setDELIVHistory()

        ' Back to the browse button set. The table has been reloaded, so every row is locked
        ' again.
        btnNew.Enabled = True : btnModify.Enabled = True : btnDelete.Enabled = True
        btnOK.Enabled = True : btnClose.Enabled = True
        btnSave.Visible = False : btnCancel.Visible = False
        btnPrint.Enabled = True : btnPreview.Enabled = True

        Dim icnt As Integer
        For icnt = 0 To Me.sprDELIVList.Sheets(0).RowCount - 1
            Me.sprDELIVList.Sheets(0).Cells(icnt, DELIVLClm.DelivDate).Locked = True
            Me.sprDELIVList.Sheets(0).Cells(icnt, DELIVLClm.Port).Locked = True
        Next

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click, btnPreview.Click
        ' One handler serves Print and Preview; the sender decides whether the viewer previews.
        Dim frm As Button = CType(sender, Button)
        Dim dlgRep As New dlgReportViewer
        ' The viewer is created before this check, so an empty grid still builds one but never
        ' shows it.
        If Me.sprDELIVList.Sheets(0).RowCount = 0 Then Exit Sub
        dlgRep.p_targetReport = New arDELIVList
        dlgRep.p_preview = frm.Equals(btnPreview)
        dlgRep.ShowDialog(Me)
        dlgRep.Dispose()
    End Sub


    Private Sub sprDELIVList_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles sprDELIVList.CellDoubleClick
        ' In edit mode a double-click only edits the cell and never picks a record.
        If prvEditMode = 0 Then
            btnOK.PerformClick()
        End If
    End Sub

    Private Sub sprDELIVList_EditChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles sprDELIVList.EditChange
        ' Any keystroke in a grid editor marks the form as changed for Cancel.
        prvEditChange = True
    End Sub

    Private Sub sprDELIVList_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles sprDELIVList.LeaveCell
        ' Only a target inside the grid updates the counter; -1 or a row past the end leaves it
        ' unchanged.
        If (e.NewRow < 0 Or e.NewRow >= Me.sprDELIVList.Sheets(0).RowCount) Then
        Else
            ' The counter is 1-based: moving to row 0 of 12 shows " 1 / 12".
            Me.lblReccnt.Text = " " & (e.NewRow + 1).ToString & " / " & Me.sprDELIVList.Sheets(0).RowCount.ToString
            Me.lblReccnt.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the whole grid from DELIV_List for this company, ship and department, then
    ''' reapplies column formats, the SYSMODE layout and the counter label.
    ''' </summary>
    Private Sub setDELIVHistory()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim pConnection As Object
        Dim pCommand As Object = Nothing
        Dim pDataAdapter As Object
        Dim SQLtxt As String, vQty As String
        Dim dt As New DataTable

        SQLtxt = "SELECT * FROM DELIV_List "
        SQLtxt &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        ' Sort type 0 orders by creation date and 1 by delivery date, newest first. Any other
        ' value adds no ORDER BY.
        Select Case glbDELIVHistorySortType
            Case 0
                SQLtxt &= " ORDER BY Made_On DESC, DELIV_L_ID DESC;"
            Case 1
                SQLtxt &= " ORDER BY Delivered_Date DESC, DELIV_L_ID DESC;"
        End Select

        ' INIT_DEPT 0 turns the department filter into "every department except E".
        If glbAppInfo.INIT_DEPT = 0 Then SQLtxt = Replace(SQLtxt, "='E'", "<>'E'")

        pConnection = openDatabase(glbCNN_SHPDB)
        Call setCommandObj(pCommand, pConnection, SQLtxt)

        pDataAdapter = setDataAdapter(pCommand, dt)
        Me.sprDELIVList.SuspendLayout()
        ' Old rows are cleared first, and each pass of the loop grows the grid by one row.
        Me.sprDELIVList.Sheets(0).RowCount = 0

        ' Both count tables load once per reload, so each row is a lookup in memory rather than a
        ' query.
        Call getHistorySelNum2("OPEN")   '選択数読み込み
        Call getHistoryRecNum2("OPEN")   '総数読み込み

        Dim icnt As Int16
        For icnt = 0 To dt.Rows.Count - 1
            Me.sprDELIVList.Sheets(0).RowCount = icnt + 1
            Call Me.sprDELIVList.Sheets(0).SetValue(icnt, DELIVLClm.DelivDate, DECODE_Date(dt.Rows(icnt)("Delivered_Date"), 1))
            Call Me.sprDELIVList.Sheets(0).SetValue(icnt, DELIVLClm.Port, DECODE_Str(dt.Rows(icnt)("Port")))
            Call Me.sprDELIVList.Sheets(0).SetValue(icnt, DELIVLClm.ReqsNo, DECODE_Str(dt.Rows(icnt)("Requisition_No")))
            Call Me.sprDELIVList.Sheets(0).SetValue(icnt, DELIVLClm.MadeOn, DECODE_Date(dt.Rows(icnt)("Made_On"), 1))
            Call Me.sprDELIVList.Sheets(0).SetValue(icnt, DELIVLClm.Status, dt.Rows(icnt)("Status"))
            ' Builds "ticked / total". For example, 3 ticked of 10 gives "3 / 10", and a list with
            ' no history gives "0 / 0". reDispDELIV reads back the number before the slash.
            vQty = getHistorySelNum2("GET", dt.Rows(icnt)("DELIV_List_ID")) & " / " & getHistoryRecNum2("GET", dt.Rows(icnt)("DELIV_List_ID"))
            Call Me.sprDELIVList.Sheets(0).SetValue(icnt, DELIVLClm.HistCnt, vQty)
            Call Me.sprDELIVList.Sheets(0).SetValue(icnt, DELIVLClm.Deliv_List_ID, dt.Rows(icnt)("DELIV_List_ID"))

        Next
        ' CLOSE comes after the last GET, since it disposes the tables the lookups read.
        Call getHistorySelNum2("CLOSE")   '選択数クローズ
        Call getHistoryRecNum2("CLOSE")   '総数クローズ
        closeDatabase(pConnection)
        Call subDispose(pCommand)
        Call subDispose(dt)
        Call subDispose(pDataAdapter)

        ' The date column gets a calendar drop-down, the app's date format and a minimum date from
        ' getShipDelivery on every reload.
        Dim objCellType As FarPoint.Win.Spread.CellType.DateTimeCellType = _
            CType(Me.sprDELIVList.Sheets(0).Columns(DELIVLClm.DelivDate).CellType, FarPoint.Win.Spread.CellType.DateTimeCellType)

        objCellType.SubEditor = New FarPoint.Win.Spread.CellType.SpreadDropDownMonthCalendar
        objCellType.DropDownButton = True
        objCellType.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.UserDefined
        objCellType.MinimumDate = getShipDelivery()
        objCellType.UserDefinedFormat = glbAppOpt.strDATE_FMT

        ' In SYSMODE 1 the date cells are read-only and show neither spin nor drop-down buttons.
        If glbAppInfo.SYSMODE = 1 Then
            objCellType.ReadOnly = True
            objCellType.SpinButton = False
            objCellType.DropDownButton = False
        End If
        CType(Me.sprDELIVList.Sheets(0).Columns(DELIVLClm.MadeOn).CellType, FarPoint.Win.Spread.CellType.GeneralCellType).FormatString = glbAppOpt.strDATE_FMT
        CType(Me.sprDELIVList.Sheets(0).Columns(DELIVLClm.HistCnt).CellType, FarPoint.Win.Spread.CellType.GeneralCellType).FormatString = "#,##0"

        ' SYSMODE 1 hides Status and gives its width to Port. Port is reset to 275 first, so
        ' repeated reloads do not keep widening it. MadeOn's header spans both rows because the
        ' row-1 Status caption is no longer shown.
        If glbAppInfo.SYSMODE = 1 Then
            Me.sprDELIVList.Sheets(0).Columns(DELIVLClm.Port).Width = 275.0F
            Me.sprDELIVList.Sheets(0).ColumnHeader.Cells(0, DELIVLClm.MadeOn).ColumnSpan = 1
            Me.sprDELIVList.Sheets(0).ColumnHeader.Cells(0, DELIVLClm.MadeOn).RowSpan = 2
            If glbAppInfo.LANG = 1 Then
                Me.sprDELIVList.Sheets(0).ColumnHeader.Cells(0, DELIVLClm.MadeOn).Text = "作成日"
            Else
                Me.sprDELIVList.Sheets(0).ColumnHeader.Cells(0, DELIVLClm.MadeOn).Text = "Made on" & vbCrLf & "Date"
            End If
            Me.sprDELIVList.Sheets(0).Columns(DELIVLClm.Port).Width += Me.sprDELIVList.Sheets(0).Columns(DELIVLClm.Status).Width
            Me.sprDELIVList.Sheets(0).Columns(DELIVLClm.Status).Visible = False
        End If
        ' MadeOn, Status and HistCnt cannot take focus, so edit navigation skips these
        ' display-only columns.
        Me.sprDELIVList.Sheets(0).Columns(DELIVLClm.MadeOn).CanFocus = False
        Me.sprDELIVList.Sheets(0).Columns(DELIVLClm.Status).CanFocus = False
        Me.sprDELIVList.Sheets(0).Columns(DELIVLClm.HistCnt).CanFocus = False
        Me.sprDELIVList.Sheets(0).Columns(DELIVLClm.Deliv_List_ID).Visible = False

        Me.sprDELIVList.ResumeLayout(True)

        ' The counter starts at the first row to match the selection below; an empty grid shows "
        ' 0 / 0".
        If Me.sprDELIVList.Sheets(0).RowCount = 0 Then
            Me.lblReccnt.Text = " 0 / 0"
        Else
            Me.lblReccnt.Text = " 1 / " & Me.sprDELIVList.Sheets(0).RowCount
        End If
        Me.sprDELIVList.Sheets(0).AddSelection(0, 0, 1, 1)
        Me.sprDELIVList.Focus()

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Counts the ticked history rows of one list on a connection the caller keeps open. NULLToZERO
    ''' turns a null result into 0.
    ''' </summary>
    Private Function getHistorySelNum(ByVal pID As Long, ByRef pConnection As Object) As Long
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim pCommand As Object = Nothing
        Dim SQLtxt As String
        Dim ct As Long

        SQLtxt = "SELECT Count(DELIV_List_ID) As CT FROM DELIV_History "
        SQLtxt &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        SQLtxt &= "AND DELIV_List_ID=" & pID & " And cbox=True"
        If glbAppInfo.INIT_DEPT = 0 Then SQLtxt = Replace(SQLtxt, "='E'", "<>'E'")
        Call setCommandObj(pCommand, pConnection, SQLtxt)
        ct = NULLToZERO(pCommand.ExecuteScalar)
        Call subDispose(pCommand)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return ct
    End Function

    ''' <summary>
    ''' Counts all history rows of one list, with no cbox filter, on the caller's connection.
    ''' </summary>
    Private Function getHistoryRecNum(ByVal pID As Long, ByRef pConnection As Object) As Long
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim pCommand As Object = Nothing
        Dim SQLtxt As String
        Dim ct As Long

        SQLtxt = "SELECT Count(DELIV_List_ID) As CT FROM DELIV_History "
        SQLtxt &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        SQLtxt &= "AND DELIV_List_ID=" & pID & ";"
        If glbAppInfo.INIT_DEPT = 0 Then SQLtxt = Replace(SQLtxt, "='E'", "<>'E'")
        Call setCommandObj(pCommand, pConnection, SQLtxt)
        ct = pCommand.ExecuteScalar
        Call subDispose(pCommand)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return ct
    End Function

    ''' <summary>
    ''' Uses p_Flag to pick a phase: OPEN loads all ticked-row counts grouped by list id into
    ''' w_dtHistorySelNum, GET returns one id's count from it, and CLOSE disposes it. OPEN, CLOSE
    ''' and unknown flags return 0.
    ''' </summary>
    Public Function getHistorySelNum2( _
            ByVal p_Flag As String, _
            Optional ByVal pID As Long = 0 _
        ) As Integer

        getHistorySelNum2 = 0
        Select Case p_Flag
            Case "OPEN"
                Dim pConnection As Object = Nothing
                Dim pCommand As Object = Nothing
                Dim Retsql As Object = Nothing
                Dim SQL As String

                pConnection = openDatabase(glbCNN_SHPDB)
                setCommandObj(pCommand, pConnection, "")

                SQL = "SELECT DELIV_List_ID, Count(DELIV_List_ID) As CT FROM DELIV_History "
                SQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                SQL &= "AND cbox=True GROUP BY DELIV_List_ID;"

                If glbAppInfo.INIT_DEPT = 0 Then SQL = Replace(SQL, "='E'", "<>'E'")
                setCommandObj(pCommand, Nothing, SQL)
                ' The connection closes right after the fill, and the table stays in memory for
                ' the GET calls.
                Retsql = setDataAdapter(pCommand, w_dtHistorySelNum)
                closeDatabase(pConnection)
                Call subDispose(Retsql)
                Call subDispose(pCommand)
            Case "GET"
                Dim RowList() As DataRow
                ' pID is Long, so the filter compares numbers. Only the first match is used, and
                ' an id with no ticked rows returns 0.
                RowList = w_dtHistorySelNum.Select("DELIV_List_ID=" & pID)
                If RowList.GetLength(0) > 0 Then
                    getHistorySelNum2 = NULLToZERO(RowList(0)("CT"))
                End If
            Case "CLOSE"
                Call subDispose(w_dtHistorySelNum)
        End Select

    End Function

    ''' <summary>
    ''' Same OPEN, GET, CLOSE sequence as getHistorySelNum2, but it counts every history row, so its
    ''' totals are never below the ticked counts.
    ''' </summary>
    Public Function getHistoryRecNum2( _
            ByVal p_Flag As String, _
            Optional ByVal pID As Long = 0 _
        ) As Integer

        getHistoryRecNum2 = 0

        Select Case p_Flag
            Case "OPEN"
                Dim pConnection As Object = Nothing
                Dim pCommand As Object = Nothing
                Dim Retsql As Object = Nothing
                Dim SQL As String

                pConnection = openDatabase(glbCNN_SHPDB)
                setCommandObj(pCommand, pConnection, "")

                SQL = "SELECT DELIV_List_ID, Count(DELIV_List_ID) As CT FROM DELIV_History "
                SQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                SQL &= "GROUP BY DELIV_List_ID;"

                If glbAppInfo.INIT_DEPT = 0 Then SQL = Replace(SQL, "='E'", "<>'E'")
                setCommandObj(pCommand, Nothing, SQL)
                Retsql = setDataAdapter(pCommand, w_dtHistoryRecNum)
                closeDatabase(pConnection)
                Call subDispose(Retsql)
                Call subDispose(pCommand)
            Case "GET"
                Dim RowList() As DataRow
                RowList = w_dtHistoryRecNum.Select("DELIV_List_ID=" & pID)
                If RowList.GetLength(0) > 0 Then
                    getHistoryRecNum2 = NULLToZERO(RowList(0)("CT"))
                End If
            Case "CLOSE"
                Call subDispose(w_dtHistoryRecNum)
        End Select
    End Function

    ''' <summary>
    ''' Inserts a blank record (empty port, no Made_on, Status off) without setting DELIV_List_ID.
    ''' It then takes the row's DELIV_L_ID as the list id unless another row already uses it. For
    ''' example, a new DELIV_L_ID of 57 gives id 57, but if 57 is taken and the highest id is 80, it
    ''' gives 81.
    ''' </summary>
    Private Sub appendDELIVList()
        Const Method As String = "appendDELIVList()"
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim pConnection As Object
        Dim pCommand As Object = Nothing
        Dim pTransaction As Object = Nothing
        Dim SQLtxt As String

        Dim wID As Long, root_id As Long

        SQLtxt = "INSERT INTO DELIV_List (COMPANY_ID, SHIP_ID, DEPT_CODE, Delivered_Date, Port, Made_on, Made_by, Status) "
        SQLtxt &= "VALUES ("
        SQLtxt &= glbCompanyID.ToString & ","
        SQLtxt &= glbAppInfo.SHIP_ID.ToString & ","
        ' INIT_DEPT 0 stores 'D', which the "<>'E'" filters used in that mode still match.
        SQLtxt &= IIf(glbAppInfo.INIT_DEPT = 0, "'D'", "'E'") & ","
        SQLtxt &= DECODE_Date(Now, 8) & ","
        SQLtxt &= "'',"
        SQLtxt &= "Null,"
        SQLtxt &= "' ',"
        SQLtxt &= "False);"

        pConnection = openDatabase(glbCNN_SHPDB)
        Call setCommandObj(pCommand, pConnection, SQLtxt)
        pTransaction = setTransaction(pConnection, pCommand)

        ' If the insert fails, it is rolled back and control jumps straight to cleanup, skipping
        ' the id assignment.
        Try
            log.InfoFormat("[DB] SQL Write Command : {0}", SQLtxt)
            pCommand.ExecuteNonQuery()
            pTransaction.Commit()
        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            Call WriteTraceLog(Me.Name & " : " & Method & "-1", ex)
            pTransaction.Rollback()
            GoTo CloseDB
        End Try

        ' Finds the new row as the one whose DELIV_List_ID is still 0. NULLToZERO yields 0 when
        ' there is none.
        SQLtxt = "SELECT DELIV_L_ID FROM DELIV_List "
        SQLtxt &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        SQLtxt &= "AND DELIV_List_ID=0"
        If glbAppInfo.INIT_DEPT = 0 Then SQLtxt = Replace(SQLtxt, "='E'", "<>'E'")

        Call setCommandObj(pCommand, Nothing, SQLtxt)
        wID = NULLToZERO(pCommand.ExecuteScalar)
        root_id = wID

        SQLtxt = "SELECT Count(*) FROM DELIV_List "
        SQLtxt &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        SQLtxt &= "AND DELIV_List_ID=" & wID
        If glbAppInfo.INIT_DEPT = 0 Then SQLtxt = Replace(SQLtxt, "='E'", "<>'E'")
        Call setCommandObj(pCommand, Nothing, SQLtxt)
        If NULLToZERO(pCommand.ExecuteScalar) > 0 Then

            SQLtxt = "SELECT MAX(DELIV_List_ID) FROM DELIV_List "
            SQLtxt &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            If glbAppInfo.INIT_DEPT = 0 Then SQLtxt = Replace(SQLtxt, "='E'", "<>'E'")
            Call setCommandObj(pCommand, Nothing, SQLtxt)
            root_id = NULLToZERO(pCommand.ExecuteScalar) + 1
        End If
        ' Writes the chosen id into every row of this scope whose DELIV_LIST_ID is still 0, in a
        ' second transaction of its own.
        SQLtxt = "UPDATE DELIV_List SET DELIV_LIST_ID=" & root_id & " "
        SQLtxt &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        SQLtxt &= "AND DELIV_LIST_ID=0"
        If glbAppInfo.INIT_DEPT = 0 Then SQLtxt = Replace(SQLtxt, "='E'", "<>'E'")
        Call setCommandObj(pCommand, Nothing, SQLtxt)
        pTransaction = setTransaction(pConnection, pCommand)
        Try
            log.InfoFormat("[DB] SQL Write Command : {0}", SQLtxt)
            pCommand.ExecuteNonQuery()
            pTransaction.Commit()
        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            Call WriteTraceLog(Me.Name & " : " & Method & "-2", ex)
            pTransaction.Rollback()
        End Try

' Both the success path and the early jump end here, closing the connection and disposing the
' command.
CloseDB:
        closeDatabase(pConnection)
        Call subDispose(pCommand)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Writes the date and port of every row whose Status is off, in one transaction. Any failure
    ''' rolls back all rows, is reported, puts the stored values back on the main screen and
    ''' returns False, so the caller stays in edit mode.
    ''' </summary>
    Private Function updateDELIVList() As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim pConnection As Object
        Dim pCommand As Object = Nothing
        Dim pTransaction As Object = Nothing
        Dim SQLtxt As String = ""

        pConnection = openDatabase(glbCNN_SHPDB)
        Call setCommandObj(pCommand, pConnection, "")
        pTransaction = setTransaction(pConnection, pCommand)

        Try
            Dim icnt As Integer
            For icnt = 0 To Me.sprDELIVList.Sheets(0).RowCount - 1
                ' Only rows with Status off are written; locked rows with Status on are skipped
                ' whatever the grid shows.
                If Not sprDELIVList.Sheets(0).GetValue(icnt, DELIVLClm.Status) Then
                    SQLtxt = "UPDATE DELIV_List SET "
                    SQLtxt &= "Delivered_Date=" & DECODE_Date(sprDELIVList.Sheets(0).GetValue(icnt, DELIVLClm.DelivDate), 8) & ","
                    ' Single quotes in the port are doubled so they fit inside the SQL string
                    ' literal; the date uses DECODE_Date form 8, as the insert does.
                    SQLtxt &= "Port='" & Replace(DECODE_Str(sprDELIVList.Sheets(0).GetValue(icnt, DELIVLClm.Port)), "'", "''") & "' "
                    SQLtxt &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                    SQLtxt &= "AND DELIV_List_ID=" & sprDELIVList.Sheets(0).GetValue(icnt, DELIVLClm.Deliv_List_ID) & ";"
                    If glbAppInfo.INIT_DEPT = 0 Then SQLtxt = Replace(SQLtxt, "='E'", "<>'E'")
                    Call setCommandObj(pCommand, Nothing, SQLtxt)
                    log.InfoFormat("[DB] SQL Write Command : {0}", SQLtxt)
                    pCommand.ExecuteNonQuery()

                    ' The record open on the main screen gets its date and port copied there at
                    ' once, before the commit. If a later row then fails and rolls back, the
                    ' stored values are put back there. glbSkipEvnt is True only during these
                    ' assignments.
                    If sprDELIVList.Sheets(0).GetValue(icnt, DELIVLClm.Deliv_List_ID) = glbDELIVListId Then
                        glbSkipEvnt = True
                        frmMain_DALTETEC.dtpDELIVDate.Value = DECODE_Date(sprDELIVList.Sheets(0).GetValue(icnt, DELIVLClm.DelivDate), 4)
                        frmMain_DALTETEC.dtptDELIVDate.Text = DECODE_Date(sprDELIVList.Sheets(0).GetValue(icnt, DELIVLClm.DelivDate), 6)
                        frmMain_DALTETEC.txtDELIVPort.Text = DECODE_Str(sprDELIVList.Sheets(0).GetValue(icnt, DELIVLClm.Port))
                        glbSkipEvnt = False
                    End If
                End If
            Next
            pTransaction.Commit()
            ' Set only after the commit. On the failure path the function returns its default,
            ' False.
            updateDELIVList = True
        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            Call WriteTraceLog(Me.Name & " : updateCSMDList()", ex)
            pTransaction.Rollback()
            setDELIVList(1)
            glbMSG = setIfLangText("Save failed.", "保存に失敗しました。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error, CType(-1, MessageBoxDefaultButton))
        End Try

        ' Runs after both commit and rollback.
        closeDatabase(pConnection)
        Call subDispose(pCommand)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Function
    ''' <summary>
    ''' Checks every row in every selected range first: any row with Status on stops the whole
    ''' delete before the question. Otherwise a single Yes deletes all selected rows, and a
    ''' selection with no ranges asks but deletes nothing.
    ''' </summary>
    Private Sub deleteDELIVList()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim pRng() As FarPoint.Win.Spread.Model.CellRange = Nothing
        Dim actRow As Integer, rgec As Integer, ctrow As Integer
        pRng = Me.sprDELIVList.Sheets(0).GetSelections()
        For rgec = 0 To pRng.Count - 1
            actRow = pRng(rgec).Row
            For ctrow = 0 To pRng(rgec).RowCount - 1
                If CBool(Me.sprDELIVList.Sheets(0).GetValue(actRow + ctrow, DELIVLClm.Status)) Then
                    glbMSG = setIfLangText("The item of 'Status ON' cannot be deleted.", "ステータスが" & Chr(34) & "ON" & Chr(34) & "の項目は削除できません。")
                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                    Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
                    log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
                    Exit Sub
                End If
            Next
        Next

        glbMSG = setIfLangText("Are you sure to delete this item?", "この項目を削除してもよろしいですか？")
        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)

        If (gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton)) = Windows.Forms.DialogResult.Yes) Then
            Dim vRCnt As Long
            log.WarnFormat("[UI] Click Yes")
            For rgec = 0 To pRng.Count - 1
                actRow = pRng(rgec).Row
                For ctrow = 0 To pRng(rgec).RowCount - 1
                    ' The hidden id column gives the key passed to deleteDELIVListSub.
                    vRCnt = Me.sprDELIVList.Sheets(0).GetValue(actRow + ctrow, DELIVLClm.Deliv_List_ID)
                    Call deleteDELIVListSub(vRCnt)
                    ' If the deleted record is the one open on the main screen, that screen is
                    ' cleared and its input mode is set to 0.
                    If vRCnt = glbDELIVListId Then
                        setDELIVList(0)
                        setDELIVInputFrowMode(0)
                    End If
                Next
            Next
        Else
            log.WarnFormat("[UI] Click No")
        End If


        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub
    ''' <summary>
    ''' Checks the date of every row, locked or not, and stops at the first value IsDate rejects. It
    ''' puts the cursor on that cell and returns False; an empty grid returns True.
    ''' </summary>
    Private Function chkDELIVList() As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim icnt As Integer
        For icnt = 0 To Me.sprDELIVList.Sheets(0).RowCount - 1
            If Not IsDate(Me.sprDELIVList.Sheets(0).GetValue(icnt, DELIVLClm.DelivDate)) Then
                glbMSG = setIfLangText("Formats of a Derivered Date are different.", "受領日付の書式が間違っています。")
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
                Me.sprDELIVList.Sheets(0).SetActiveCell(icnt, DELIVLClm.DelivDate)
                Me.sprDELIVList.Select()
                log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
                Return False
            End If
        Next
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return True
    End Function

    ''' <summary>
    ''' Counts ORDER_List rows with Status on whose order-history total differs from the
    ''' delivery-history total for their requisition number. For example, 3 such orders with one
    ''' mismatch return 1.
    ''' </summary>
    Private Function chkDELIVREQSListCnt() As Integer
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim pConnection As Object
        Dim pCommand As Object = Nothing
        Dim pDataReader As Object = Nothing
        Dim SQLtxt As String
        Dim rval As Integer = 0

        SQLtxt = "SELECT * FROM ORDER_List "
        SQLtxt &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        SQLtxt &= "AND Status=True "
        SQLtxt &= "ORDER BY ORDER_L_ID DESC, Delivered_Date_From;"

        If glbAppInfo.INIT_DEPT = 0 Then SQLtxt = Replace(SQLtxt, "='E'", "<>'E'")
        pConnection = openDatabase(glbCNN_SHPDB)
        Call setCommandObj(pCommand, pConnection, SQLtxt)

        pDataReader = setDataReader(pCommand)

        While pDataReader.Read
            If getOrderHistoryRecNum(pDataReader.Item("ORDER_List_ID")) <> getDelivHistoryRecNum(DECODE_Str2(pDataReader.Item("Requisition_No"))) Then
                rval += 1
            End If
        End While

        closeDataReader(pDataReader)
        closeDatabase(pConnection)
        Call subDispose(pDataReader)
        Call subDispose(pCommand)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return rval
    End Function

    ''' <summary>
    ''' Passes the active row's id to the main screen through glbDELIVListId; with no active row it
    ''' passes -1. It then picks the display modes: in SYSMODE 0, no row or a Status-off row with
    ''' zero ticked gives 1/1, Status off with some ticked gives 2/2, and Status on gives 2/3. Any
    ''' other SYSMODE gives 2/0.
    ''' </summary>
    Private Sub reDispDELIV()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim vRCnt As Integer
        vRCnt = Me.sprDELIVList.Sheets(0).ActiveRowIndex
        If vRCnt < 0 Then
            glbDELIVListId = -1
        Else
            glbDELIVListId = Me.sprDELIVList.Sheets(0).GetValue(vRCnt, DELIVLClm.Deliv_List_ID)
        End If
        setDELIVList(1)
        If glbAppInfo.SYSMODE = 0 Then
            If vRCnt < 0 Then
                SetDELIVPartsList(1)
                setDELIVInputFrowMode(1)
            Else
                If Not Me.sprDELIVList.Sheets(0).GetValue(vRCnt, DELIVLClm.Status) Then
                    Dim strval As String
                    strval = CStr(Me.sprDELIVList.Sheets(0).GetValue(vRCnt, DELIVLClm.HistCnt))
                    ' Reads the ticked count before the slash: "0 / 12" gives 0, so mode 1 is
                    ' used, and "5 / 12" gives 5, so mode 2.
                    If CInt(strval.Substring(0, strval.IndexOf("/"))) = 0 Then
                        SetDELIVPartsList(1)
                        setDELIVInputFrowMode(1)
                    Else
                        SetDELIVPartsList(2)
                        setDELIVInputFrowMode(2)
                    End If
                Else
                    SetDELIVPartsList(2)
                    setDELIVInputFrowMode(3)
                End If
            End If
        Else
            SetDELIVPartsList(2)
            setDELIVInputFrowMode(0)
        End If
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub
     End Class
