Imports log4net
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

''' <summary>
''' Dialog that lists the company's user rows from M_PERSON in a spread grid and lets them be edited
''' and written back. It works in two modes: read-only browsing, and an edit mode entered by Modify
''' and left by Save or Cancel.
''' </summary>
Public Class dlgPassword

    ' ロガー
    Private Shared ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.DeclaringType)

    ''' <summary>
    ''' True while sprPasswd_KeyPress is attached to the spread's current editing control.
    ''' EditModeOn checks it so the handler is added at most once, and EditModeOff checks it so the
    ''' handler is only removed when it was added.
    ''' </summary>
    Private prv_KeyEventMapping As Boolean = False

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Captions are only replaced when glbAppInfo.LANG is 1. For any other value, the text set
        ' by InitializeComponent stays as it is.
        If (glbAppInfo.LANG = 1) Then
            setJText(Me, "パスワード変更", True, 0)                                         'パスワード変更
            setJText(Me.lblAuthor, "使用権限  [A]:システム管理 [B]:承認 [C]:データ入力 [D]:データ参照", True, 0)
            With Me.sprPasswd.Sheets(0).ColumnHeader
                setJText(.Cells(0, 0), "パスワード", True, 0)                               'パスワード
                setJText(.Cells(0, 1), "名前", True, 0)                                       '名前
                setJText(.Cells(0, 2), "権限", True, 0)                                       '権限
            End With
            setJText(Me.btnModify, "修正", True, 0)                                          '修正
            setJText(Me.btnSave, "保存", True, 0)                                          '保存
            setJText(Me.btnCancel, "キャンセル", True, 0)                                      'キャンセル
            setJText(Me.btnClose, "閉じる", True, 0)                                          '閉じる
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)
    End Sub

    ''' <summary>
    ''' ロードイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmPassword_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)

        ' パスワードリストの表示
        SetPasswdList()

        ' The position label reads "current row / row count" and starts at row 1. With 8 users it
        ' shows "1 / 8". With no rows it still shows "1 / 0".
        Me.lblDBSize.Text = "1" & " / " & Me.sprPasswd.Sheets(0).RowCount.ToString

        ' The form opens in browse mode. Save and Cancel stay hidden until Modify is pressed, and
        ' btnSave_Click and btnCancel_Click hide them again afterwards.
        Me.btnSave.Visible = False
        Me.btnCancel.Visible = False
        With Me.sprPasswd
            setOperationMode(.Sheets(0), 2)
            ' Selects the single top-left cell so that a cell is highlighted when the dialog
            ' opens.
            .Sheets(0).AddSelection(0, 0, 1, 1)
        End With

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)

    End Sub

#Region "ツールボタンイベント処理"
    ''' <summary>
    ''' 「閉じる」ボタンクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Disposes the form directly instead of calling Close. btnModify_Click disables this
        ' button, so it cannot be used while edits are pending.
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' 画面「修正」クリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModify.Click
        ' DirectCast assumes the designer gave columns 0 and 1 a TextCellType. If it did not, this
        ' cast throws. The same assumption holds in SetPasswdList, btnSave_Click and
        ' btnCancel_Click.
        Dim CT1 As TextCellType = DirectCast(Me.sprPasswd.Sheets(0).Columns(0).CellType, TextCellType)
        Dim CT2 As TextCellType = DirectCast(Me.sprPasswd.Sheets(0).Columns(1).CellType, TextCellType)
        CT1.ReadOnly = False
        CT2.ReadOnly = False
        ' Column 2 (the rights value) is only focusable during edit mode. SetPasswdList and
        ' btnSave_Click set CanFocus back to False.
        Me.sprPasswd.Sheets(0).Columns(2).CanFocus = True
        Me.btnModify.Enabled = False
        Me.btnSave.Visible = True
        Me.btnCancel.Visible = True
        ' Close is disabled so the dialog cannot be dismissed while edits are uncommitted. Only a
        ' successful Save or a Cancel enables it again.
        Me.btnClose.Enabled = False
        ' 複数セル選択可->編集動作可
        With Me.sprPasswd
            setOperationMode(.Sheets(0), 0)
            ' EditModePermanent is what EditModeOn, EditModeOff and KeyPress test. Turning it on
            ' here makes Enter move through the cells instead of using the spread's default
            ' behaviour.
            .EditModePermanent = True
            .EditModeReplace = True
            .Focus()
            ' Editing starts straight away in the active cell, so the user can type without
            ' clicking first.
            .StartCellEditing(e, False)
        End With

    End Sub

    ''' <summary>
    ''' 「保存」クリック処理（ツールボタン，スプレッドコンテキストボタン）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' The connection, command and transaction are late-bound Objects. They are created and
        ' released through the project's openDatabase, setCommandObj, setTransaction,
        ' closeDatabase and subDispose helpers.
        Dim cnn As Object
        Dim cmd As Object = Nothing
        Dim tran As Object = Nothing

        ' セル内容のコミット
        Me.sprPasswd.StopCellEditing()

        Dim ssql As String
        Dim cnt As Integer = 0
        Dim i As Long

        '管理者が必要であることをチェック
        For i = 0 To Me.sprPasswd.Sheets(0).RowCount - 1
            ' Counts the rows whose rights column equals 2. The message below treats that value as
            ' the administrator level, so saving is refused when no row has it.
            If sprPasswd.Sheets(0).Cells(CInt(i), 2).Value = 2 Then
                cnt = cnt + 1
            End If
        Next
        If cnt = 0 Then
            glbMSG = setIfLangText("The user who has the Administerator authority is necessary by one person or more.", _
                        "管理者ユーザーは最低一人必要ですので削除できません。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
            ' Returns before any database connection is opened. The grid stays in edit mode so the
            ' rights can be corrected.
            Exit Sub
        End If

        cnn = openDatabase(glbCNN_CMNDB)
        setCommandObj(cmd, cnn, "")
        ' All row updates share this one transaction. Either every row is written or none is.
        tran = setTransaction(cnn, cmd)

        Try
            ' Every grid row is written back, whether or not it was changed.
            For i = 0 To (Me.sprPasswd.Sheets(0).RowCount - 1)
                ssql = "UPDATE M_PERSON SET "
                ssql = ssql & "USER_PASSWORD='" & DECODE_Str2(Me.sprPasswd.Sheets(0).GetValue(CInt(i), 0)) & "',"
                ssql = ssql & "USER_NAME='" & DECODE_Str2(Me.sprPasswd.Sheets(0).GetValue(CInt(i), 1)) & "',"
                ssql = ssql & "USER_RIGHT=" & CInt(Me.sprPasswd.Sheets(0).GetValue(CInt(i), 2)).ToString & " "
                ' Column 3 is the hidden USER_ID loaded by SetPasswdList. It is the only link
                ' between a grid row and its database record.
                ssql &= "WHERE USER_ID=" & Me.sprPasswd.Sheets(0).GetValue(CInt(i), 3) & ";"

                setCommandObj(cmd, Nothing, ssql)
                log.InfoFormat("[DB] SQL Write Command : {0}", ssql)
                cmd.ExecuteNonQuery()
            Next
            ' コミット
            tran.Commit()
        Catch ex As Exception

            ' ロールバック
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)

            WriteTraceLog(Me.Name & " : btnSave_Click()", ex)
            ' The transaction is rolled back before the connection is closed. The method then
            ' exits with the grid and buttons still in edit mode, so the user can retry or cancel.
            tran.Rollback()

            closeDatabase(cnn)
            subDispose(cmd)

            glbMSG = setIfLangText("Failed to save the password list.", _
                        "パスワードリストの保存に失敗しました。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error, CType(-1, MessageBoxDefaultButton))
            Exit Sub

        End Try

        ' This is only reached after a successful commit.
        closeDatabase(cnn)

        subDispose(cmd)

        ' After saving, the grid goes back to the read-only browse state. Unlike Cancel, it keeps
        ' the edited values on screen without reloading them from the database.
        Dim CT1 As TextCellType = DirectCast(Me.sprPasswd.Sheets(0).Columns(0).CellType, TextCellType)
        Dim CT2 As TextCellType = DirectCast(Me.sprPasswd.Sheets(0).Columns(1).CellType, TextCellType)
        CT1.ReadOnly = True
        CT2.ReadOnly = True
        Me.sprPasswd.Sheets(0).Columns(2).CanFocus = False
        With Me.sprPasswd
            setOperationMode(.Sheets(0), 2)
            ' Reselects the cell that was active, so the highlight stays where the user was
            ' working.
            .Sheets(0).AddSelection(.Sheets(0).ActiveRowIndex, .Sheets(0).ActiveColumnIndex, 1, 1)
            .EditModePermanent = False
            .EditModeReplace = False
        End With
        Me.btnModify.Enabled = True
        Me.btnSave.Visible = False
        Me.btnCancel.Visible = False
        Me.btnClose.Enabled = True

    End Sub

    ''' <summary>
    ''' 「キャンセル」ボタンクリックイベント処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' The active cell is captured before SetPasswdList clears and refills the grid, because
        ' the refill resets it.
        Dim r As Integer = Me.sprPasswd.Sheets(0).ActiveRowIndex
        Dim c As Integer = Me.sprPasswd.Sheets(0).ActiveColumnIndex

        Me.sprPasswd.StopCellEditing()
        ' Reloading from the database throws away every unsaved edit in the grid.
        SetPasswdList()
        Dim CT1 As TextCellType = DirectCast(Me.sprPasswd.Sheets(0).Columns(0).CellType, TextCellType)
        Dim CT2 As TextCellType = DirectCast(Me.sprPasswd.Sheets(0).Columns(1).CellType, TextCellType)
        CT1.ReadOnly = True
        CT2.ReadOnly = True
        With Me.sprPasswd
            setOperationMode(.Sheets(0), 2)
            ' Restores the previous row. This assumes the reload returned at least r + 1 rows.
            .Sheets(0).ActiveRowIndex = r
            .Sheets(0).AddSelection(r, c, 1, 1)
            .EditModePermanent = False
            .EditModeReplace = False
        End With
        Me.btnModify.Enabled = True
        Me.btnSave.Visible = False
        Me.btnCancel.Visible = False
        Me.btnClose.Enabled = True
    End Sub

#End Region

    ''' <summary>
    ''' スプレッド，セル編集開始時イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub sprPasswd_EditModeOn(ByVal sender As Object, ByVal e As System.EventArgs) Handles sprPasswd.EditModeOn
        ' Only in permanent edit mode is the KeyPress handler attached to the editing control. The
        ' control owns the keystrokes while a cell is being edited, so the spread's own KeyPress
        ' would not see Enter.
        If Me.sprPasswd.EditModePermanent Then
            If Me.prv_KeyEventMapping = True Then
            Else
                ' Without the flag check above, every EditModeOn would add another copy of the
                ' handler. Each Enter would then advance the cell several times.
                AddHandler Me.sprPasswd.EditingControl.KeyPress, AddressOf sprPasswd_KeyPress
                Me.prv_KeyEventMapping = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' スプレッド，セル編集終了時イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub sprPasswd_EditModeOff(ByVal sender As Object, ByVal e As System.EventArgs) Handles sprPasswd.EditModeOff
        ' Detaches the handler that EditModeOn attached, so the editing control does not keep a
        ' reference to this form's handler.
        If Me.sprPasswd.EditModePermanent Then
            If Me.prv_KeyEventMapping = True Then
                RemoveHandler Me.sprPasswd.EditingControl.KeyPress, AddressOf sprPasswd_KeyPress
                Me.prv_KeyEventMapping = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' スプレッドEnterキー押下イベント処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub sprPasswd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles sprPasswd.KeyPress
        ' Runs both from the spread's own KeyPress event and from the editing control while
        ' editing. Outside permanent edit mode it does nothing.
        If Me.sprPasswd.EditModePermanent Then
            Select Case Asc(e.KeyChar)
                Case System.Windows.Forms.Keys.Enter
                    ' Marking the key as handled keeps the Enter character out of the cell text.
                    e.Handled = True
                    ' Enter moves from column 0 to 1 to 2, then to column 0 of the next row. On
                    ' the last row it wraps to the top. With 3 rows, Enter in row 2, column 2 goes
                    ' to cell (0, 0).
                    Select Case Me.sprPasswd.Sheets(0).ActiveColumnIndex
                        Case 0 : Me.sprPasswd.Sheets(0).ActiveColumnIndex = 1
                        Case 1 : Me.sprPasswd.Sheets(0).ActiveColumnIndex = 2
                        Case 2
                            If Me.sprPasswd.Sheets(0).ActiveRowIndex = Me.sprPasswd.Sheets(0).RowCount - 1 Then
                                Me.sprPasswd.Sheets(0).SetActiveCell(0, 0)
                            Else
                                Me.sprPasswd.Sheets(0).SetActiveCell(Me.sprPasswd.Sheets(0).ActiveRowIndex + 1, 0)
                            End If
                    End Select
            End Select
        End If
    End Sub

    ''' <summary>
    ''' スプレッドセル移動イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub sprPasswd_LeaveCell(ByVal sender As Object, ByVal e As LeaveCellEventArgs) Handles sprPasswd.LeaveCell
        ' NewRow can be -1 or past the end when the focus leaves the grid. In that case the label
        ' keeps its last value.
        If e.NewRow < 0 Or e.NewRow >= Me.sprPasswd.Sheets(0).RowCount Then
        Else
            ' The label shows the new row 1-based. Moving to row index 4 of 10 rows shows "5 /
            ' 10".
            Me.lblDBSize.Text = (e.NewRow + 1).ToString & " / " & Me.sprPasswd.Sheets(0).RowCount.ToString
        End If
    End Sub

    ''' <summary>
    ''' マウス ポインターがスプレッド上に移動したイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub sprPasswd_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles sprPasswd.MouseEnter
        'EnterイベントだとMouseEnterイベントに上書きされてしまう為、MouseEnterイベントに移動
        sprPasswd.Focus()
    End Sub


#Region "内部関数（DB用）"
    ''' <summary>
    ''' パスワードリストの読み込み及び設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetPasswdList()

        ' Rebuilds the grid from scratch. It is called on load and on Cancel, and it also puts the
        ' grid back into its read-only browse configuration.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)

        Dim cnn As Object
        Dim cmd As Object = Nothing
        Dim dtr As Object = Nothing

        With Me.sprPasswd
            .SuspendLayout()
            ' Clearing the rows first means repeated calls never leave rows from an earlier load
            ' behind.
            .Sheets(0).RowCount = 0
            .Sheets(0).AlternatingRows(1).BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 255, 192))

            cnn = openDatabase(glbCNN_CMNDB)
            setCommandObj(cmd, cnn, "")
            Dim ssql As String = "SELECT * FROM M_PERSON "
            ssql = ssql & "WHERE COMPANY_ID=" & glbCompanyID & " "
            ' Rows appear in PERSON_ID order, and only for the company in glbCompanyID.
            ssql = ssql & "ORDER BY PERSON_ID;"
            setCommandObj(cmd, Nothing, ssql)
            dtr = setDataReader(cmd)

            Dim xrow As Integer = 0
            While dtr.Read
                ' RowCount grows by one for each record read, so the final row count equals the
                ' number of records.
                .Sheets(0).RowCount = xrow + 1
                With .Sheets(0)
                    .Rows(xrow).Resizable = False
                    .SetValue(xrow, 0, dtr.Item("USER_PASSWORD"))
                    .SetValue(xrow, 1, dtr.Item("USER_NAME"))
                    ' Any rights value that NULLToZERO maps below 2 or above 5 is shown as "5".
                    ' Saving writes that "5" back, so values outside 2..5 do not survive a save.
                    If (NULLToZERO(dtr.Item("USER_RIGHT")) < 2 Or _
                        NULLToZERO(dtr.Item("USER_RIGHT")) > 5) Then
                        .SetValue(xrow, 2, "5")
                    Else
                        .SetValue(xrow, 2, CStr(dtr.Item("USER_RIGHT")))
                    End If
                    ' USER_ID is stored as text in column 3. Column 3 is hidden below but is still
                    ' read by btnSave_Click.
                    .SetValue(xrow, 3, CStr(dtr.Item("USER_ID")))
                End With
                xrow = xrow + 1
            End While
            ' The reader is closed before its connection, and only then are the objects released.
            closeDataReader(dtr)
            closeDatabase(cnn)

            ' オブジェクトの解放
            subDispose(dtr)
            subDispose(cmd)

            ' データのロック部分
            With Me.sprPasswd.Sheets(0)
                Dim CT1 As TextCellType = DirectCast(.Columns(0).CellType, TextCellType)
                CT1.ReadOnly = True
                ' Passwords and names are limited to 50 characters while being typed.
                CT1.MaxLength = 50
                Dim CT2 As TextCellType = DirectCast(.Columns(1).CellType, TextCellType)
                CT2.ReadOnly = True
                CT2.MaxLength = 50
                .Columns(3).Visible = False
            End With

            ' セル選択時の動作を初期化
            .EditModePermanent = False
            .EditModeReplace = False

            Dim myInputMap As New InputMap
            ' Maps Enter to no action while focus is inside the spread, so the spread does not
            ' move the active cell itself. That job belongs to sprPasswd_KeyPress.
            .GetInputMap(InputMapMode.WhenAncestorOfFocused).Put( _
            New Keystroke(Keys.Enter, Keys.None), SpreadActions.None)

            'コンボボックスはフォーカス不要
            Me.sprPasswd.Sheets(0).Columns(2).CanFocus = False

            ' Pairs with the SuspendLayout at the start, so the grid is laid out once after all
            ' rows are filled.
            .ResumeLayout(True)

        End With

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)

    End Sub

#End Region

End Class
