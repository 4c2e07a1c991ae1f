' Shows a two-column grid of codes and names, filled first from every M_CRITICAL row and then from
' the current company's M_CATEGORY rows, and lets a user with the right mode and authority rename
' the category entries. Set_TMSA is the single loader and runs on load, after a failed save and on
' cancel, so those paths show stored data again. btnModify_Click switches the grid into permanent
' edit mode on column 1, and btnSave_Click or btnCancel_Click end that mode and restore the
' read-only, single-select view. While editing, a KeyPress handler attached to the editing control
' moves Enter down column 1, wrapping back to row 2.
Option Strict Off
Option Explicit On

Imports log4net
Imports FarPoint.Win.Spread

Partial Public Class dlgTMSA
    Inherits System.Windows.Forms.Form

    Private Shared ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' True while sprTMSA_KeyPress is attached to the current editing control, so EditModeOn adds
    ''' it once and EditModeOff removes it only if it was added.
    ''' </summary>
    Private prv_KeyEventMapping As Boolean = False

    Public Sub New()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        Me.Text = glbAppOpt.valCATEGORY_NAME

        ' LANG 1 replaces the designer captions and headers with Japanese text, and any other
        ' value keeps the designer's text.
        If (glbAppInfo.LANG = 1) Then
            setJText(btnModify, "修正")
            setJText(btnSave, "保存")
            setJText(btnCancel, "キャンセル")
            setJText(btnClose, "閉じる")
            With sprTMSA.Sheets(0).ColumnHeader
                .Cells(0, 0).Text = "コード"
                .Cells(0, 1).Text = "カテゴリ"
            End With
        End If
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

    Private Sub dlgTMSA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        btnModify.Visible = False

        ' Modify is offered only when SYSMODE is 1 and AUTHOR is 2 or 3, and every other
        ' combination leaves the grid view-only.
        Select Case glbAppInfo.SYSMODE
            Case 1
                If glbAppInfo.AUTHOR = 2 Or glbAppInfo.AUTHOR = 3 Then
                    btnModify.Visible = True
                End If
        End Select

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Call Set_TMSA()

        Me.Cursor = System.Windows.Forms.Cursors.Default

        ' This is the single-select view with the first cell selected, the same state that
        ' btnSave_Click and btnCancel_Click return to.
        setOperationMode(sprTMSA.Sheets(0), OperationMode.SingleSelect)
        sprTMSA.Sheets(0).AddSelection(0, 0, 1, 1)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Dispose()
    End Sub

    Private Sub btnModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModify.Click
        ' Save and Cancel become the only ways out of edit mode, and the Close button is disabled
        ' until one of them runs.
        btnModify.Enabled = False
        btnSave.Visible = True
        btnCancel.Visible = True

        btnClose.Enabled = False

        ' Only column 1 is editable, and rows 0 and 1 stay locked, which matches the save loop
        ' that starts at row 2.
        sprTMSA.Sheets(0).Columns(0).Locked = True
        CType(sprTMSA.Sheets(0).Columns(1).CellType, FarPoint.Win.Spread.CellType.GeneralCellType).ReadOnly = False

        sprTMSA.Sheets(0).Rows(0).Locked = True
        sprTMSA.Sheets(0).Rows(1).Locked = True
        setOperationMode(sprTMSA.Sheets(0), OperationMode.Normal)

        ' Permanent edit mode is also the flag that EditModeOn, EditModeOff and KeyPress check
        ' before they act.
        sprTMSA.EditModePermanent = True
        sprTMSA.EditModeReplace = True

        ' Editing begins at row 2, column 1, the first name that is saved.
        sprTMSA.Sheets(0).ActiveRowIndex = 2
        sprTMSA.Sheets(0).ActiveColumnIndex = 1

        sprTMSA.Focus()
        sprTMSA.StartCellEditing(e, False)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim cn As Object = Nothing
        Dim cm As Object = Nothing
        Dim tr As Object = Nothing

        Dim strSQL As String
        Dim i As Integer

        ' Ending editing first pushes the open editor's text into the sheet, so GetValue below
        ' reads it.
        sprTMSA.StopCellEditing()
        cn = openDatabase(glbCNN_CMNDB)
        setCommandObj(cm, cn)
        ' Every UPDATE runs on the same command object inside one transaction.
        tr = setTransaction(cn, cm)
        Try
            ' One UPDATE is built per row from index 2, keyed by COMPANY_ID and the code in column
            ' 0, and single quotes are doubled, so a name such as Men's becomes the literal
            ' 'Men''s'. LANG 0 writes the E column and any other value writes the J column,
            ' mirroring the column Set_TMSA reads.
            For i = 2 To sprTMSA.Sheets(0).RowCount - 1
                strSQL = "UPDATE M_CATEGORY SET "

                If glbAppInfo.LANG = 0 Then
                    strSQL = strSQL & "CATEGORY_NAME_E='" & Replace(DECODE_Str(sprTMSA.Sheets(0).GetValue(i, 1)), "'", "''") & "' "
                Else
                    strSQL = strSQL & "CATEGORY_NAME_J='" & Replace(DECODE_Str(sprTMSA.Sheets(0).GetValue(i, 1)), "'", "''") & "' "
                End If
                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " "
                strSQL = strSQL & "AND CATEGORY_CODE='" & Replace(Convert.ToString(sprTMSA.Sheets(0).GetValue(i, 0)), "'", "''") & "';"

                Call setCommandObj(cm, , strSQL)
                log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)

                cm.ExecuteNonQuery()
            Next i

            ' The commit is reached only after every row's UPDATE has succeeded.
            tr.Commit()

        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)

            ' cm still holds the failing statement, so its text goes into the trace log.
            WriteTraceLog(Me.Name & " : btnSave_Click()" + vbCrLf + cm.CommandText, ex)
            ' All updates are undone together, and the grid is reloaded so it shows the stored names.
            tr.Rollback()
            glbMSG = setIfLangText("Save failed.", "保存に失敗しました。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error, CType(-1, MessageBoxDefaultButton))
            Call Set_TMSA()
        End Try
        ' The connection and command are released, and the grid returns to view mode, after both a
        ' successful save and a caught failure.
        Call closeDatabase(cn)
        Call subDispose(cm)

        btnModify.Enabled = True
        btnSave.Visible = False
        btnCancel.Visible = False

        btnClose.Enabled = True

        sprTMSA.Sheets(0).Columns(0).Locked = False
        CType(sprTMSA.Sheets(0).Columns(1).CellType, FarPoint.Win.Spread.CellType.GeneralCellType).ReadOnly = True

        sprTMSA.Sheets(0).Rows(0).Locked = True
        sprTMSA.Sheets(0).Rows(1).Locked = True
        setOperationMode(sprTMSA.Sheets(0), OperationMode.SingleSelect)
        ' Column 0 of the row that was active when editing ended is selected again.
        sprTMSA.Sheets(0).AddSelection(sprTMSA.Sheets(0).ActiveRowIndex, 0, 1, 1)


        sprTMSA.EditModePermanent = False
        sprTMSA.EditModeReplace = False
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' The active cell is remembered because Set_TMSA rebuilds every row.
        Dim rowno As Integer = sprTMSA.Sheets(0).ActiveRowIndex
        Dim colno As Integer = sprTMSA.Sheets(0).ActiveColumnIndex

        sprTMSA.StopCellEditing()
        ' Reloading discards unsaved edits, since names only reach the database in btnSave_Click.
        Call Set_TMSA()

        btnModify.Enabled = True
        btnSave.Visible = False
        btnCancel.Visible = False

        btnClose.Enabled = True

        sprTMSA.Sheets(0).Columns(0).Locked = False
        CType(sprTMSA.Sheets(0).Columns(1).CellType, FarPoint.Win.Spread.CellType.GeneralCellType).ReadOnly = True

        sprTMSA.Sheets(0).Rows(0).Locked = True
        sprTMSA.Sheets(0).Rows(1).Locked = True
        setOperationMode(sprTMSA.Sheets(0), OperationMode.SingleSelect)

        ' The position is restored on the reloaded rows.
        sprTMSA.Sheets(0).ActiveRowIndex = rowno
        sprTMSA.Sheets(0).AddSelection(rowno, colno, 1, 1)


        sprTMSA.EditModePermanent = False
        sprTMSA.EditModeReplace = False

    End Sub

    Private Sub sprTMSA_EditModeOn(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sprTMSA.EditModeOn
        If sprTMSA.EditModePermanent = True Then
            If prv_KeyEventMapping = False Then
                ' The editing control receives keystrokes while a cell is open, so the handler is
                ' hooked there as well as on the grid itself through Handles.
                AddHandler sprTMSA.EditingControl.KeyPress, AddressOf sprTMSA_KeyPress
                prv_KeyEventMapping = True
            End If
        End If
    End Sub

    Private Sub sprTMSA_EditModeOff(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sprTMSA.EditModeOff
        If sprTMSA.EditModePermanent = True Then
            If prv_KeyEventMapping = True Then
                RemoveHandler sprTMSA.EditingControl.KeyPress, AddressOf sprTMSA_KeyPress
                prv_KeyEventMapping = False
            End If
        End If
    End Sub

    Private Sub sprTMSA_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles sprTMSA.KeyPress
        If sprTMSA.EditModePermanent = True Then
            ' Enter in column 1 moves down one row, and the last row wraps to row 2, skipping
            ' locked rows 0 and 1. For example, with RowCount 5, row 3 goes to row 4 and row 4
            ' goes to row 2. Setting e.Handled keeps the editor from processing the key itself.
            Select Case Asc(e.KeyChar)
                Case System.Windows.Forms.Keys.Enter
                    e.Handled = True
                    Select Case sprTMSA.Sheets(0).ActiveColumnIndex
                        Case 1
                            If sprTMSA.Sheets(0).ActiveRowIndex = sprTMSA.Sheets(0).RowCount - 1 Then
                                sprTMSA.Sheets(0).ActiveRowIndex = 2
                            Else
                                sprTMSA.Sheets(0).ActiveRowIndex += 1
                            End If
                            sprTMSA.Sheets(0).ActiveColumnIndex = 1
                    End Select
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the whole grid from the database and leaves it read-only, not in edit mode.
    ''' </summary>
    Private Sub Set_TMSA()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cn As Object
        Dim cm As Object = Nothing
        Dim dr As Object = Nothing

        Dim strSQL As String = ""
        Dim rowno As Integer

        cn = openDatabase(glbCNN_CMNDB)

        sprTMSA.SuspendLayout()

        With sprTMSA.Sheets(0)
            ' Rows are added one per record, and rowno carries across both queries, so with 2
            ' critical rows and 3 categories, rows 0–1 hold critical ranks and rows 2–4 hold
            ' categories.
            .RowCount = 0
            rowno = 0

            ' Critical Rank
            strSQL = "SELECT * FROM M_CRITICAL ORDER BY CRITICAL_CODE;"

            setCommandObj(cm, cn, strSQL)
            dr = setDataReader(cm)

            Do Until dr.Read = False
                .RowCount = rowno + 1
                .SetValue(rowno, 0, dr.Item("CRITICAL_CODE"))

                If glbAppInfo.LANG = 0 Then
                    .SetValue(rowno, 1, DECODE_Str(dr.Item("CRITICAL_NAME_E")))
                Else
                    .SetValue(rowno, 1, DECODE_Str(dr.Item("CRITICAL_NAME_J")))
                End If
                rowno = rowno + 1
            Loop
            Call closeDataReader(dr)

            ' Category
            strSQL = "SELECT * FROM M_CATEGORY WHERE COMPANY_ID=" & glbCompanyID & " ORDER BY CATEGORY_CODE;"

            setCommandObj(cm, cn, strSQL)
            dr = setDataReader(cm)

            Do Until dr.Read = False
                .RowCount = rowno + 1
                .SetValue(rowno, 0, dr.Item("CATEGORY_CODE"))

                If glbAppInfo.LANG = 0 Then
                    .SetValue(rowno, 1, DECODE_Str(dr.Item("CATEGORY_NAME_E")))
                Else
                    .SetValue(rowno, 1, DECODE_Str(dr.Item("CATEGORY_NAME_J")))
                End If
                rowno = rowno + 1
            Loop
            Call closeDataReader(dr)

            ' The code column cannot take focus, so the cursor lands only on names.
            .Columns(0).CanFocus = False

            ' Names stay read-only until btnModify_Click unlocks them.
            CType(.Columns(1).CellType, FarPoint.Win.Spread.CellType.GeneralCellType).ReadOnly = True
            If glbAppInfo.LANG = 1 Then
                ' A Font cannot be changed in place, so a copy is built with the same family,
                ' size, style and unit and a character set of 128.
                .Columns(1).Font = New Font(.Columns(1).Font.FontFamily, .Columns(1).Font.Size, .Columns(1).Font.Style, .Columns(1).Font.Unit, 128)
            End If
        End With

        Call closeDatabase(cn)
        Call subDispose(dr)
        Call subDispose(cm)

        ' The edit flags are reset so that a reload after a cancel or a failed save always ends in
        ' view mode.
        sprTMSA.EditModePermanent = False
        sprTMSA.EditModeReplace = False

        Dim m As New FarPoint.Win.Spread.InputMap()
        ' Enter is mapped to no Spread action while focus is inside the grid, leaving Enter
        ' movement to sprTMSA_KeyPress.
        sprTMSA.GetInputMap(InputMapMode.WhenAncestorOfFocused).Put(New Keystroke(Windows.Forms.Keys.Enter, Windows.Forms.Keys.None), FarPoint.Win.Spread.SpreadActions.None)
        sprTMSA.ResumeLayout(True)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

End Class
