' Handles the main form's user events for the delivery, history, annual report and master list
' tabs, the shared toolbar buttons, and the grids. Most handlers check input or ask for
' confirmation, then pass the work to form routines such as updateDelivList, inputDELIV,
' setHistoryTab and setAnnualRepList. Several globals are shared across handlers: glbSkipEvnt
' stops the validating, change and tab handlers while controls are filled by code, and glbMSG
' holds the message box text. Mode globals such as glbCommentMode, glbMasterEditMode and
' glbPartsOpenMode are set just before a dialog is shown. The delivery grid's KeyPress handler is
' attached to the grid's editing control while edit mode is permanent, so Enter and key filtering
' behave the same inside and outside a cell.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class frmMain_DALTETEC
    Inherits System.Windows.Forms.Form

#Region "variable"
    ''' <summary>
    ''' Created on the first tooltip fetch from any of the four grids and then reused by all of
    ''' them, so a new Font is not built for each tooltip.
    ''' </summary>
    Private m_TextTipFont As Font
#End Region

#Region "button function"
    ''' <summary>
    ''' An empty grid does nothing. The confirmation text warns when the date or port is blank, but
    ''' the user can still confirm. Only after Yes are the made-on and made-by fields stamped and
    ''' updateDelivList called. The grid is then reloaded in a read-only layout and the command
    ''' button blinking timer is started.
    ''' </summary>
    Private Sub btnDELIVComplete_Click(sender As System.Object, e As System.EventArgs) Handles btnDELIVComplete.Click
        With sprDELIV.Sheets(0)
            If .RowCount = 0 Then Exit Sub

            ' The date is checked before the port, so if both are blank only the date warning is
            ' shown.
            If dtptDELIVDate.Text = "" Then        'Validating Date from - to('04.06.23)'
                glbMSG = setIfLangText("Delivered date is remaining blank.
Are you sure To complete this data?
After selecting [Complete] button, data can not be corrected.",
                                        "受領日が入力されていません。
データを完了してもよろしいですか？
「完了」ボタンを押すとデータは修正できなくなります。")
            ElseIf txtDELIVPort.Text = "" Then
                glbMSG = setIfLangText("Delivered port is remaining blank.
Are you sure To complete this data?
After selecting [Complete] button, data can not be corrected.",
                                        "受領港が入力されていません。
データを完了してもよろしいですか？
「完了」ボタンを押すとデータは修正できなくなります。")
            Else
                glbMSG = setIfLangText("After selecting [Complete] button, data can not be corrected.",
                                        "「完了」ボタンを押すとデータは修正できなくなります。")
            End If

            ' The message is logged before the box is shown, and the user's answer is logged after
            ' it, so the log records both the question and the reply.
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            If gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                log.WarnFormat("[UI] Click No")
                Exit Sub
            End If
            log.WarnFormat("[UI] Click Yes")

            ' Format 6 of DECODE_Date is also used to restore the date text box after invalid
            ' input, so the stamp and the box share one text layout.
            txtlDELIVMadeOn.Text = DECODE_Date(Now, 6)
            txtlDELIVMadeBy.Text = glbAppInfo.USER

            updateDelivList()

            ' The completed list is reloaded in mode 2 and input mode 0, and operation mode 2 is
            ' applied to the sheet. Column 0 then stops taking focus and column 16 is made
            ' read-only, so completed rows can no longer be edited from the grid.
            SetDELIVPartsList(2)
            setDELIVInputFrowMode(0)
            setOperationMode(sprDELIV.Sheets(0), 2)
            sprDELIV.Sheets(0).Columns(0).CanFocus = False
            CType(.Columns(16).CellType, GeneralCellType).ReadOnly = True
            ' Showing column 10 at the top-left first scrolls the view to that point. The next
            ' call moves the active cell to column 15 without scrolling back.
            .SetActiveCell(0, 10)
            sprDELIV.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            .SetActiveCell(0, 15)

            sprDELIV.Focus()
            ' The mode and the counter are set before Timer1 is enabled, so both are in place when
            ' the timer starts ticking.
            glbBrinkMode = 1                                                            ' Start brinking command button('03.03.10)'
            glbTimerCnt = 20                                                            ' Brinking time default value(from mdlGridCell.bas)'
            Timer1.Enabled = True
        End With
    End Sub

    ''' <summary>
    ''' Serves both Print and Preview. p_preview is True only when the sender is the preview button.
    ''' An empty grid disposes the viewer without opening it.
    ''' </summary>
    Private Sub btnDELIVPrint_Click(sender As Object, e As EventArgs) Handles btnDELIVPrint.Click, btnDELIVPreview.Click
        Dim Button As Button = DirectCast(sender, Button)
        Dim dlgViewer As New dlgReportViewer

        If sprDELIV.Sheets(0).Rows.Count = 0 Then
            dlgViewer.Dispose()
            Exit Sub
        End If

        dlgViewer.p_targetReport = New arDELIVPartsList
        dlgViewer.p_preview = Button.Equals(btnDELIVPreview)
        dlgViewer.ShowDialog(Me)
        dlgViewer.Dispose()
    End Sub

    ''' <summary>
    ''' Enter in the port box is swallowed and focus moves to the date text box. The whole
    ''' 10-character date is selected there, so typing replaces it.
    ''' </summary>
    Private Sub txt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDELIVPort.KeyPress
        If Asc(e.KeyChar) = System.Windows.Forms.Keys.Enter Then
            e.Handled = 1

            dtptDELIVDate.SelectionStart = 0
            dtptDELIVDate.SelectionLength = 10

            dtptDELIVDate.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Leaving the port box passes its value to updateDelivListInput, unless glbSkipEvnt is set
    ''' while controls are filled by code.
    ''' </summary>
    Private Sub txt_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDELIVPort.Validating
        If glbSkipEvnt Then Exit Sub
        updateDelivListInput()
    End Sub

    Private Sub dtptDELIVDate_Click(sender As Object, e As System.EventArgs) Handles dtptDELIVDate.Click
        dtptDELIVDate.SelectionStart = 0
        dtptDELIVDate.SelectionLength = 10
    End Sub

    ''' <summary>
    ''' Keys.D0 to Keys.D9 equal the character codes 48 to 57, so comparing them with Asc admits
    ''' only half-width digits. Esc, space, Backspace and '/' also pass. Enter becomes a Tab, and
    ''' any other key is nulled so it is not inserted.
    ''' </summary>
    Private Sub dtptDELIVDate_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles dtptDELIVDate.KeyPress
        ' MaskedTextBox allows half-size char('04.08.19)'
        Select Case Asc(e.KeyChar)
            Case System.Windows.Forms.Keys.D0 To System.Windows.Forms.Keys.D9,
                    System.Windows.Forms.Keys.Escape,
                    System.Windows.Forms.Keys.Space,
                    System.Windows.Forms.Keys.Back         ' Not allow full-size number('04.07.06)'
            Case Asc("/"c)     ' Allow character search('04.01.30)'
            Case System.Windows.Forms.Keys.Enter
                e.Handled = 1
                ' SendKeys sends Tab to the focused box, which moves focus on and so raises the
                ' Validating handler below.
                SendKeys.Send("{TAB}")
            Case Else
                e.KeyChar = ControlChars.NullChar
        End Select
    End Sub

    ''' <summary>
    ''' When the text is not a valid date, a message is shown. The text is then restored from the
    ''' picker's Value, selected and refocused, and updateDelivListInput is skipped. Only a valid
    ''' date reaches updateDelivListInput.
    ''' </summary>
    Private Sub dtptDELIVDate_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles dtptDELIVDate.Validating
        If glbSkipEvnt Then Exit Sub
        If Not IsDate(dtptDELIVDate.Text) Then
            glbMSG = setIfLangText("Please input the date correctly.", "日付を正しく入力してください。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            dtptDELIVDate.Text = DECODE_Date(dtpDELIVDate.Value, 6)
            dtptDELIVDate.SelectionStart = 0
            dtptDELIVDate.SelectionLength = 10
            dtptDELIVDate.Focus()

            Exit Sub
        End If
        updateDelivListInput()
    End Sub

    ''' <summary>
    ''' dtpDELIVDate is the drop-down picker and dtptDELIVDate is the text box. Closing the
    ''' drop-down copies the picked date into the text, then moves on to the port box with its text
    ''' selected.
    ''' </summary>
    Private Sub dtpDELIVDate_CloseUp(sender As System.Object, e As System.EventArgs) Handles dtpDELIVDate.CloseUp
        dtptDELIVDate.Text = convDateStr(dtpDELIVDate.Value)

        txtDELIVPort.Focus()
        txtDELIVPort.SelectAll()
    End Sub
#End Region

#Region "DELIV grid event"
    ''' <summary>
    ''' For data cells in column 0, a checkbox column toggles selection and any other cell type
    ''' opens the comment dialog. The header's second row in column 0 selects all rows. Column 6 and
    ''' column 14 headers open the TMSA dialog and the assessment input.
    ''' </summary>
    Private Sub sprDELIV_CellClick(sender As Object, e As CellClickEventArgs) Handles sprDELIV.CellClick
        Select Case e.Column
            Case 0
                ' ColumnHeader and RowHeader are Booleans, so Not and And act logically here, and
                ' this branch runs for data cells only.
                If (Not e.ColumnHeader And Not e.RowHeader) Then
                    With sprDELIV.Sheets(0)
                        If TypeOf .Columns(e.Column).CellType Is CheckBoxCellType Then
                            ' Select SKIP or COMMENT('05.06.17)'
                            If glbAppInfo.AUTHOR = 5 OrElse
                                .Cells(e.Row, 0).Tag = 1 Then Exit Sub
                            selectDELIV(e.Row, 0)
                            Exit Sub
                        End If

                        ' Display COMMENT within grid('00.09.09)'
                        glbCommentMode = 2
                        ' Column 22 holds the row's comment id. Both globals are set before
                        ' ShowDialog. A Yes writes lblCMark's text into column 0, and any other
                        ' result clears it.
                        glbCommentID = CLng(.GetValue(e.Row, 22))
                        If dlgREQSComment.ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then
                            .SetValue(e.Row, 0, lblCMark.Text)
                        Else
                            .SetValue(e.Row, 0, "")
                        End If
                    End With
                Else
                    If e.RowHeader Then                                             ' Enable to change column width('03.11.05)'
                        setColumnWidth(4, 1, True)
                    Else
                        ' Only the second header row of column 0 acts as select-all, and it does
                        ' nothing when AUTHOR is 5.
                        If e.Row = 1 And e.Column = 0 AndAlso
                            glbAppInfo.AUTHOR <> 5 Then selectDELIV(-1, 1)  ' Select all and pickup('05.06.17)'
                    End If
                End If
            Case 6
                If e.ColumnHeader Then Call dlgTMSA.ShowDialog(Me)
            Case 14
                If e.ColumnHeader Then
                    ' Assessment input mode changes only when the clicked header cell is a button
                    ' and the sheet has data rows. It is passed the current m_bUpdateDA and
                    ' m_bEditDA flags.
                    If TypeOf sprDELIV.Sheets(0).ColumnHeader.Cells(e.Row, e.Column).CellType Is ButtonCellType AndAlso sprDELIV.Sheets(0).RowCount > 0 Then
                        SetDELIV_ASSESSInputMode(m_bUpdateDA, m_bEditDA)
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' prv_KeyEventMapping ensures the handler is attached to the editing control only once.
    ''' EditModeOff removes it and clears the flag, so the two handlers must stay paired.
    ''' </summary>
    Private Sub sprDELIV_EditModeOn(sender As Object, e As EventArgs) Handles sprDELIV.EditModeOn
        If sprDELIV.EditModePermanent AndAlso Not prv_KeyEventMapping Then
            AddHandler sprDELIV.EditingControl.KeyPress, AddressOf sprDELIV_KeyPress
            prv_KeyEventMapping = 1

        End If
    End Sub

    Private Sub sprDELIV_EditModeOff(sender As Object, e As EventArgs) Handles sprDELIV.EditModeOff
        If sprDELIV.EditModePermanent AndAlso prv_KeyEventMapping Then
            RemoveHandler sprDELIV.EditingControl.KeyPress, AddressOf sprDELIV_KeyPress
            prv_KeyEventMapping = 0
        End If
    End Sub

    Private Sub sprDELIV_KeyPress(sender As Object, e As KeyPressEventArgs) Handles sprDELIV.KeyPress
        ' Add following code, if 'EditModePermanent=True'
        If sprDELIV.EditModePermanent Then
            Select Case Asc(e.KeyChar)
                ' The same handler serves the grid and, in permanent edit mode, its editing
                ' control. The empty case lets digits (48-57), Esc (27), space (32) and
                ' Backspace (8) through unchanged.
                Case 48 To 57, 27, 32, 8 ' Add key buffer value as much in case
                ' Enter is swallowed. With a single row, a non-numeric value in an editable active
                ' column becomes 0, and column 15 then runs inputDELIV. With more rows the active
                ' cell moves down in the same column and wraps after the last row. For example,
                ' with 5 rows, row 4 gives 4+1 < 5 false, so row 0.
                Case 13   ' 並びの順番が13ASC = 65(A）の順番にならないと２回正規表現の値が呼ばれる
                    e.Handled = 1
                    If sprDELIV.Sheets(0).RowCount = 1 Then        ' Refrect when only one line object display('03.03.07)'
                        With sprDELIV
                            ' The active column's cell type must be a GeneralCellType. Any other
                            ' type makes CType throw.
                            If Not CType(.ActiveSheet.Columns(.ActiveSheet.ActiveColumn.Index).CellType, GeneralCellType).ReadOnly Then
                                If Not IsNumeric(.ActiveSheet.ActiveCell.Value) Then .ActiveSheet.ActiveCell.Value = 0
                                Select Case .ActiveSheet.ActiveColumn.Index
                                    Case 15 ' Input received quantity('04.05.08)'
                                        inputDELIV(.ActiveSheet.ActiveRow.Index)
                                    Case 11
                                End Select
                            End If
                        End With
                    Else                                                            ' Enable method
                        If sprDELIV.Sheets(0).ActiveRowIndex + 1 < sprDELIV.Sheets(0).RowCount Then
                            sprDELIV.Sheets(0).SetActiveCell(sprDELIV.Sheets(0).ActiveRowIndex + 1, sprDELIV.Sheets(0).ActiveColumnIndex)
                        Else
                            sprDELIV.Sheets(0).SetActiveCell(0, sprDELIV.Sheets(0).ActiveColumnIndex)
                        End If
                    End If
                Case Else
                    ' Every other key is nulled, so letters cannot be typed into cells while edit
                    ' mode is permanent.
                    e.KeyChar = ControlChars.NullChar
            End Select
        End If
    End Sub

    Private Sub sprDELIV_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles sprDELIV.LeaveCell
        Dim spr As FpSpread = CType(sender, FpSpread)

        If sprDELIV.EditModePermanent Then
            ' In permanent edit mode every move lands on column 15, whichever column the user
            ' aimed at.
            If e.NewColumn <> 15 Then e.NewColumn = 15  ' Set cursor position during validation check('04.12.13)'
        End If
        ' Only in-range target rows update the status bar. For example, moving to row index 2 of
        ' 10 rows shows "3 / 10", while -1 leaves the status unchanged.
        If e.NewRow >= 0 And Not e.NewRow >= spr.Sheets(0).RowCount Then
            stsDBSIZE.Text = (e.NewRow + 1).ToString() & " / " & spr.Sheets(0).RowCount.ToString()
            StatusStrip1.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Only column 15 acts. Events raised while glbSkipEvnt is set, or while the column is
    ''' read-only after completion, are ignored.
    ''' </summary>
    Private Sub sprDELIV_Change(sender As Object, e As ChangeEventArgs) Handles sprDELIV.Change
        With sprDELIV.Sheets(0)

            If glbSkipEvnt Then Exit Sub

            Select Case e.Column
                Case 14
                Case 15                       ' Set real quantity value('04.05.08)'
                    ' change because of frequent error('04.06.11)'

                    ' In case of spread moving('04.05.08)'
                    If CType(sprDELIV.Sheets(0).Columns(e.Column).CellType, GeneralCellType).ReadOnly Then Exit Sub

                    ' A blank or non-numeric entry is replaced with 0, so inputDELIV always sees a
                    ' number. The value is read from the active cell, which is taken to be the
                    ' changed one.
                    If Not IsNumeric(.ActiveCell.Value) Then .ActiveCell.Value = 0

                    inputDELIV(e.Row)
            End Select
        End With
    End Sub

#End Region

#Region "History tab event"
    Private Sub btnHISTORYPeriod_Click(sender As Object, e As EventArgs) Handles btnHISTORYPeriod.Click
        dlgPeriod.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both the button being unchecked and the one being checked. Reloading
    ''' only for the checked one makes the history tab refresh once per switch. Excel export is
    ''' enabled only for the REQS and DELIV views.
    ''' </summary>
    Private Sub opt_CheckedChanged(sender As Object, e As EventArgs) Handles optHISTORYCsmd.CheckedChanged, optHISTORYReqs.CheckedChanged, optHISTORYDeliv.CheckedChanged
        Dim Opt As RadioButton = DirectCast(sender, RadioButton)

        If glbSkipEvnt Then Exit Sub

        If optHISTORYReqs.Checked Or optHISTORYDeliv.Checked Then     ' REQS or DELIV
            btnHISTORYExcel.Enabled = True
        Else
            btnHISTORYExcel.Enabled = False
        End If
        If Opt.Checked Then setHistoryTab()

    End Sub

    Private Sub btnHISTORYPrint_Click(sender As Object, e As EventArgs) Handles btnHISTORYPrint.Click, btnHISTORYPreview.Click
        Dim Button As Button = DirectCast(sender, Button)
        Dim dlgViewer As New dlgReportViewer

        If sprHISTORY.Sheets(0).Rows.Count = 0 Then
            dlgViewer.Dispose()
            Exit Sub
        End If

        ' The report follows the checked option. If no option is checked, the viewer is disposed
        ' and nothing opens.
        If optHISTORYCsmd.Checked Then                                  ' CSMD
            dlgViewer.p_targetReport = New arHistoryCSMD
        ElseIf optHISTORYReqs.Checked Then                              ' REQS
            dlgViewer.p_targetReport = New arHistoryREQS
        ElseIf optHISTORYDeliv.Checked Then                             ' DELIV
            dlgViewer.p_targetReport = New arHistoryDELIV
        Else
            dlgViewer.Dispose()
            Exit Sub
        End If

        dlgViewer.p_preview = Button.Equals(btnHISTORYPreview)
        dlgViewer.ShowDialog(Me)
        dlgViewer.Dispose()
    End Sub

    Private Sub sprHISTORY_CellClick(sender As Object, e As CellClickEventArgs) Handles sprHISTORY.CellClick
        Select Case e.Column
            Case 0
                ' Column widths can be changed only when both the column-header and row-header
                ' flags are set. Area 6 is passed to setColumnWidth.
                If e.ColumnHeader And e.RowHeader Then setColumnWidth(6, 1, True)   ' Enable to change column width('03.11.05)'
            Case 4
                If e.ColumnHeader Then Call dlgTMSA.ShowDialog(Me)
        End Select
    End Sub

#End Region

#Region "Annual Report tab event"
    ''' <summary>
    ''' When OPTION_FLAG19 is "1", a CSV export runs first. A result of 0 shows success and
    ''' continues, 1 stops silently, 2 shows a failure and stops, and any other value continues
    ''' without a message. The annual report is then created under a wait cursor, its id is stored
    ''' in cmnAnnualListID, glbCallFromWorkFlow is reset and the tab is rebuilt.
    ''' </summary>
    Private Sub btnARPTComplete_Click(sender As Object, e As EventArgs) Handles btnARPTComplete.Click
        Dim result As Short

        If getOptionValue("OPTION_FLAG19") = "1" Then
            result = CSVDataTransfer_AnnualRep()
            Select Case result
                Case 0                  ' 正常終了
                    glbMSG = setIfLangText("The annual data has been exported.",
                                            "在庫データをエクスポートしました。")
                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                    Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE)
                Case 1                  ' 何もしない
                    Exit Sub
                Case 2                  ' 異常終了
                    glbMSG = setIfLangText("Failed to export the annual data.",
                                            "在庫データのエクスポートに失敗しました。")
                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                    Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
            End Select
        End If

        Cursor = Cursors.WaitCursor

        ' CInt throws if the value returned by CreateAnnualReport cannot be converted to an
        ' Integer.
        cmnAnnualListID = CInt(CreateAnnualReport())

        Cursor = Cursors.Default

        glbCallFromWorkFlow = 0

        Call setAnnualRepTab()
    End Sub

    Private Sub btnARPTPeriod_Click(sender As Object, e As EventArgs) Handles btnARPTPeriod.Click
        ' The list reloads only when the period dialog returns OK, so Cancel keeps the current
        ' rows.
        If dlgAnnualPeriod.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then setAnnualRepList(0)
    End Sub

    Private Sub btnARPTPrint_Click(sender As Object, e As EventArgs) Handles btnARPTPrint.Click, btnARPTPreview.Click
        Dim Button As Button = DirectCast(sender, Button)
        Dim dlgViewer As New dlgReportViewer

        If sprAnnualRep.Sheets(0).Rows.Count = 0 Then
            dlgViewer.Dispose()
            Exit Sub
        End If

        ' Which report is printed depends on the Complete button's visibility, not on a stored
        ' flag. It must therefore stay in step with the code that shows or hides that button.
        If btnARPTComplete.Visible Then         ' if object is visible, complete not completed function
            dlgViewer.p_targetReport = New arAnnualReport2
        Else
            dlgViewer.p_targetReport = New arAnnualReport1
        End If

        dlgViewer.p_preview = Button.Equals(btnARPTPreview)
        dlgViewer.ShowDialog(Me)
        dlgViewer.Dispose()

    End Sub

    Private Sub sprAnnualRep_CellClick(sender As Object, e As CellClickEventArgs) Handles sprAnnualRep.CellClick
        Select Case e.Column
            Case 0
                If e.ColumnHeader And e.RowHeader Then setColumnWidth(7, 1, True)   ' Enable to change column width('03.11.05)'
            Case 4
                If e.ColumnHeader Then Call dlgTMSA.ShowDialog(Me)
        End Select
    End Sub

#End Region

#Region "Master list event"
    Private Sub tabMasterList_Selected(sender As Object, e As TabControlEventArgs) Handles tabMasterList.Selected
        If glbSkipEvnt Then Exit Sub
        ' The list for the selected tab is reloaded each time that tab is selected. Tab indices
        ' other than 0 and 1 do nothing.
        Select Case e.TabPageIndex
            Case 0
                setEquipList()
            Case 1
                setStoresList()
        End Select
    End Sub

    Private Sub btnDetail_Click(sender As Object, e As EventArgs) Handles btnDetail.Click
        ' glbMasterEditMode 0, 1 and 2 tell the shared frmMasterDetail whether it was opened for
        ' detail, modify or append. The mode is set before the dialog is shown.
        glbMasterEditMode = 0
        frmMasterDetail.ShowDialog(Me)
    End Sub

    Private Sub btnMasterModify_Click(sender As Object, e As EventArgs) Handles btnMasterModify.Click
        glbMasterEditMode = 1
        frmMasterDetail.ShowDialog(Me)
    End Sub

    Private Sub btnMasterAppend_Click(sender As Object, e As EventArgs) Handles btnMasterAppend.Click
        glbMasterEditMode = 2
        frmMasterDetail.ShowDialog(Me)
    End Sub

    Private Sub btnMasterDelete_Click(sender As Object, e As EventArgs) Handles btnMasterDelete.Click
        Dim iTab As Integer
        Dim sprObj As FpSpread = Nothing

        ' deleteMaster runs in every system mode. Only in SYSMODE 0 is a grid chosen for the
        ' refresh. In any other mode sprObj stays Nothing and the handler exits before the reload.
        deleteMaster()

        If glbAppInfo.SYSMODE = 0 Then                             ' System operation mode is general

            iTab = tabMasterList.SelectedIndex
            Select Case iTab
                Case 0
                    sprObj = sprMasterEquip
                Case 1
                    sprObj = sprMasterStore
            End Select

        End If
        If sprObj Is Nothing Then Exit Sub
        ' The selection is cleared before the reload, then the active row is reset to 0 and the
        ' grid focused, so the cursor does not point past the shortened list.
        sprObj.Sheets(0).ClearSelection()
        Select Case iTab
            Case 0
                setEquipList()
            Case 1
                setStoresList()
        End Select
        sprObj.Sheets(0).ActiveRowIndex = 0
        sprObj.Select()
    End Sub

    Private Sub btnMasterPrint_Click(sender As Object, e As EventArgs) Handles btnMasterPrint.Click, btnMasterPreview.Click
        Dim Button As Button = DirectCast(sender, Button)
        Dim dlgViewer As New dlgReportViewer

        ' Each master tab checks its own grid for rows before choosing its report. Any other tab
        ' index disposes the viewer unopened.
        Select Case tabMasterList.SelectedIndex
            Case 0
                If sprMasterEquip.Sheets(0).Rows.Count = 0 Then
                    dlgViewer.Dispose()
                    Exit Sub
                End If
                dlgViewer.p_targetReport = New arMasterEquipment
            Case 1
                If sprMasterStore.Sheets(0).Rows.Count = 0 Then
                    dlgViewer.Dispose()
                    Exit Sub
                End If
                dlgViewer.p_targetReport = New arMasterStore
            Case Else
                dlgViewer.Dispose()
                Exit Sub
        End Select

        dlgViewer.p_preview = Button.Equals(btnMasterPreview)
        dlgViewer.ShowDialog(Me)
        dlgViewer.Dispose()
    End Sub

    Private Sub sprMaster_CellClick(sender As Object, e As CellClickEventArgs) Handles sprMasterEquip.CellClick, sprMasterStore.CellClick
        ' Only a click with both header flags set opens column widths. Area 8 is used, with item 1
        ' for the equipment grid and item 2 for the stores grid.
        If e.ColumnHeader And e.RowHeader Then      ' Enable to change column width('03.11.05)'
            If sender.Equals(sprMasterEquip) Then
                setColumnWidth(8, 1, True)
            ElseIf sender.Equals(sprMasterStore) Then
                setColumnWidth(8, 2, True)
            End If
        End If
    End Sub
#End Region

#Region "Toolbar event"
    Private Sub btnMenu_Click(sender As Object, e As EventArgs) Handles btnMasterMenu.Click, btnARPTMenu.Click, btnHISTORYMenu.Click, btnDELIVMenu.Click, btnREQSMenu.Click, btnCSMDMenu.Click, btnPartsMenu.Click
        ' Every menu button returns to the menu tab, except the parts menu button while m_bEditP
        ' is set, which shows a message and stays put.
        If sender.Equals(btnPartsMenu) And m_bEditP Then
            ' You are now in editing mode. Please exit editing mode.('04.05.28)'
            glbMSG = setIfLangText("You are now in editing mode. Please exit editing mode.",
                                    "編集中です。　編集モードを終了してください。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            Call gclsMessageBox.Show(glbMSG, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            tabMain.SelectedTab = tabMenu
        End If
    End Sub

    Private Sub btnPartsDetail_Click(sender As Object, e As EventArgs) Handles btnPartsDetail.Click, btnARPTDetail.Click, btnREQSDetail.Click, btnCSMDDetail.Click
        ' glbPartsOpenMode 0, 1 and 2 select detail, modify and append. The same frmPartsDetail is
        ' opened from the Parts, ARPT, REQS and CSMD tabs, with the mode set before it is shown.
        glbPartsOpenMode = 0
        frmPartsDetail.ShowDialog(Me)
    End Sub

    Private Sub btnPartsModify_Click(sender As Object, e As EventArgs) Handles btnPartsModify.Click, btnARPTModify.Click, btnREQSModify.Click, btnCSMDModify.Click
        glbPartsOpenMode = 1
        frmPartsDetail.ShowDialog(Me)
    End Sub

    Private Sub btnPartsAppend_Click(sender As Object, e As EventArgs) Handles btnPartsAppend.Click, btnARPTAppend.Click, btnREQSAppend.Click, btnCSMDAppend.Click
        glbPartsOpenMode = 2
        frmPartsDetail.ShowDialog(Me)
    End Sub

    Private Sub btnPartsDelete_Click(sender As Object, e As EventArgs) Handles btnPartsDelete.Click, btnARPTDelete.Click, btnREQSDelete.Click, btnCSMDDelete.Click
        ' The row check looks only at sprParts, even when the handler is raised by the ARPT, REQS
        ' or CSMD delete buttons.
        If sprParts.Sheets(0).Rows.Count = 0 Then Exit Sub
        deleteParts()
    End Sub

    Private Sub btnSerch_Click(sender As Object, e As EventArgs) Handles btnPartsSerch.Click, btnARPTSearch.Click, btnREQSSearch.Click, btnCSMDSearch.Click, btnHISTORYSearch.Click
        dlgCodeSearch.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Cancel changes nothing. On OK, only the current tab's filter button is recolored, green when
    ''' the filter is enabled or IHMStatus is 0, and the default text color otherwise. That tab's
    ''' list is then reloaded. The dialog is disposed on both paths.
    ''' </summary>
    Private Sub btnFilter_Click(sender As Object, e As EventArgs) Handles btnPartsFilter.Click, btnARPTFilter.Click, btnREQSFilter.Click, btnCSMDFilter.Click, btnHISTORYFilter.Click, btnIHMFilter.Click
        Dim dlgFilter As New dlgFilter
        If dlgFilter.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            If glbFilter.Enable Or glbFilter.IHMStatus = 0 Then
                Select Case tabMain.SelectedTab.Name
                    Case S_Tab.Parts
                        btnPartsFilter.ForeColor = Color.Green
                    Case S_Tab.CSMD
                        btnCSMDFilter.ForeColor = Color.Green
                    Case S_Tab.REQS
                        btnREQSFilter.ForeColor = Color.Green
                    Case S_Tab.History
                        btnHISTORYFilter.ForeColor = Color.Green
                    Case S_Tab.ARPT
                        btnARPTFilter.ForeColor = Color.Green
                    Case S_Tab.IHM
                        btnIHMFilter.ForeColor = Color.Green
                End Select
            Else
                Select Case tabMain.SelectedTab.Name
                    Case S_Tab.Parts
                        btnPartsFilter.ForeColor = Color.FromKnownColor(System.Drawing.KnownColor.ControlText)
                    Case S_Tab.CSMD
                        btnCSMDFilter.ForeColor = Color.FromKnownColor(System.Drawing.KnownColor.ControlText)
                    Case S_Tab.REQS
                        btnREQSFilter.ForeColor = Color.FromKnownColor(System.Drawing.KnownColor.ControlText)
                    Case S_Tab.History
                        btnHISTORYFilter.ForeColor = Color.FromKnownColor(System.Drawing.KnownColor.ControlText)
                    Case S_Tab.ARPT
                        btnARPTFilter.ForeColor = Color.FromKnownColor(System.Drawing.KnownColor.ControlText)
                    Case S_Tab.IHM
                        btnIHMFilter.ForeColor = Color.FromKnownColor(System.Drawing.KnownColor.ControlText)
                End Select
            End If

            Select Case tabMain.SelectedTab.Name
                Case S_Tab.Parts
                    setPartsList()
                Case S_Tab.CSMD
                    setCSMDPartsList(1)
                Case S_Tab.REQS
                    setREQSPartsList(1)
                Case S_Tab.History
                    setHistoryList()
                Case S_Tab.ARPT
                    setAnnualRepList(0)
                Case S_Tab.IHM
                    setIHMList()
            End Select
        End If
        dlgFilter.Dispose()
    End Sub
#End Region

#Region "Spread event"
    ' Event to be fired when render tooltip('05.03.29)'
    Private Sub spr_TextTipFetch(sender As Object, e As TextTipFetchEventArgs) Handles sprParts.TextTipFetch, sprREQS.TextTipFetch, sprCSMD.TextTipFetch, sprDELIV.TextTipFetch
        ' Each tooltip is 200 pixels wide and navy, in a bold 10-point font of the form's font
        ' family.
        e.TipWidth = 200
        e.View.TextTipAppearance.ForeColor = Color.Navy
        If m_TextTipFont Is Nothing Then m_TextTipFont = New Font(Font.Name, 10, FontStyle.Bold)
        e.View.TextTipAppearance.Font = m_TextTipFont
    End Sub

    Private Sub spr_MouseEnter(sender As Object, e As EventArgs) Handles sprParts.MouseEnter, sprREQS.MouseEnter, sprCSMD.MouseEnter, sprDELIV.MouseEnter, sprHISTORY.MouseEnter, sprMasterEquip.MouseEnter, sprMasterStore.MouseEnter, sprIHM.MouseEnter, sprIMPEXPH.MouseEnter, sprAnnualRep.MouseEnter
        ' Hovering over any grid gives it focus, so keyboard and mouse wheel input go to that grid
        ' without a click first.
        DirectCast(sender, FpSpread).Focus()
    End Sub
#End Region

End Class
