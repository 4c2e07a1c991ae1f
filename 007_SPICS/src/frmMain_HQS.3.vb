' Code-behind handlers for the main form's spreadsheet grids, buttons, option buttons and tabs.
' They mostly show dialogs, load or refresh grid data and open report previews. The
' order-quotation and order-assess grids, in permanent edit mode, attach a key filter to the cell
' editor while editing and remove it afterwards. Both grids share one prv_KeyEventMapping flag for
' that attachment, so the filter is added once and removed once. Many handlers start with a
' glbSkipEvnt check so that programmatic changes do not reload lists. Detail, comment and master
' dialogs read shared globals such as glbPartsOpenMode, glbCommentMode and glbMasterEditMode,
' which are set just before each ShowDialog call.
Option Strict Off
Option Explicit On
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class frmMain_HQS
    Inherits System.Windows.Forms.Form

    Private Sub sprORDERQuotation_EditModeStarting(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditModeStartingEventArgs) Handles sprORDERQuotation.EditModeStarting

        Dim vwSheet As FpSpread = sender
        ' The active column is read from the sheet instead of from the event args, so the check
        ' below applies to the cell that is about to be edited.
        Dim iNowColumn As Integer = vwSheet.Sheets(0).ActiveColumnIndex

        'ユーザーが選択した列が「チェックボックスタイプ」の列で
        If TypeOf vwSheet.Sheets(0).Columns(iNowColumn).CellType Is CheckBoxCellType Then

            '左列のヘッダーが空やmy_mark　の場合　編集モードを中止する
            If vwSheet.Sheets(0).ColumnHeader.Cells(0, iNowColumn + 1).Value = 0 _
            Or Strings.Left(vwSheet.Sheets(0).ColumnHeader.Cells(0, iNowColumn + 1).Text, 2) = "--" Then
                ' Cancelling here stops edit mode from starting, so the checkbox value cannot be
                ' changed for that column.
                e.Cancel = True
            End If
        End If


    End Sub

    Private Sub sprORDERQuotation_EditModeOn(ByVal sender As Object, ByVal e As System.EventArgs) Handles sprORDERQuotation.EditModeOn
        Dim vwSheet As FarPoint.Win.Spread.FpSpread = sender
        Dim f As KeyPressEventHandler

        If vwSheet.EditModePermanent Then
            ' prv_KeyEventMapping is shared with the assess grid's handlers. It stops the same
            ' KeyPress handler from being attached twice to the editing control when edit mode
            ' switches on more than once.
            If prv_KeyEventMapping = False Then
                f = AddressOf sprORDERQuotation_KeyPress
                ' Keys typed inside a cell go to the editing control, not to the grid. Attaching
                ' sprORDERQuotation_KeyPress here lets the same filter run while a cell is being
                ' edited.
                AddHandler vwSheet.EditingControl.KeyPress, f

                prv_KeyEventMapping = True

            End If
        End If

    End Sub

    Private Sub sprORDERQuotation_EditModeOff(ByVal sender As Object, ByVal e As System.EventArgs) Handles sprORDERQuotation.EditModeOff
        Dim vwSheet As FarPoint.Win.Spread.FpSpread = sender
        Dim f As KeyPressEventHandler

        If vwSheet.EditModePermanent Then
            ' This detaches only what EditModeOn attached, and it resets the shared flag so the
            ' next edit session can attach the handler again.
            If prv_KeyEventMapping Then
                f = AddressOf sprORDERQuotation_KeyPress
                RemoveHandler vwSheet.EditingControl.KeyPress, f

                prv_KeyEventMapping = False

            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs both for the grid's own KeyPress and for the editing control's KeyPress attached in
    ''' EditModeOn. It lets digits and a few listed keys through, turns Enter into a
    ''' commit-and-move-down, and discards every other key.
    ''' </summary>
    Private Sub sprORDERQuotation_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles sprORDERQuotation.KeyPress
        Dim vwSheet As FpSpread = New FpSpread
        Dim iKeyNo As Integer

        If TypeOf sender Is FpSpread Then
            vwSheet = sender
        Else
            ' When the sender is the editing control, its parent is used as the grid so that the
            ' sheet's active cell can be reached.
            vwSheet = sender.parent
        End If

        ' Outside permanent edit mode, keys are left to the grid's default behaviour.
        If vwSheet.EditModePermanent = False Then
            Exit Sub
        End If

        iKeyNo = Asc(e.KeyChar)

        'Enter押下(セルでの改行を防ぐため、処理後KeyChar=Nothing)で、直接セル入力で値が入らない時の処理を行う
        If (iKeyNo < 48 Or iKeyNo > 57) Then

            ' Codes 46, 27, 32, 37, 39, 8 and 190 also pass through unchanged. Any other non-digit
            ' falls into the Enter check below.
            If iKeyNo <> 46 _
            And iKeyNo <> 27 _
            And iKeyNo <> 32 _
            And iKeyNo <> 37 _
            And iKeyNo <> 39 _
            And iKeyNo <> 8 _
            And iKeyNo <> 190 Then

                If iKeyNo = 13 Then
                    ' Marking the key as handled stops Enter from inserting a line break in the
                    ' cell.
                    e.Handled = True

                    ' The active cell's value is stored through inputORDERPartsList with 1 as the
                    ' third argument. The assess grid passes 0 at the same point.
                    inputORDERPartsList(vwSheet.Sheets(0).ActiveRowIndex, vwSheet.Sheets(0).ActiveColumnIndex, 1, Nothing)

                    '次の行に移動する
                    Dim iRow As Integer
                    iRow = vwSheet.Sheets(0).ActiveRowIndex + 1
                    ' The move wraps to row 0 when the next row would be the last row. For
                    ' example, with RowCount 11 and active row 9, iRow becomes 10, which is at
                    ' least 10, so the cursor goes to row 0. The last row, which the status text
                    ' also leaves out of its count, is never reached by Enter.
                    If iRow >= vwSheet.Sheets(0).RowCount - 1 Then
                        iRow = 0
                    End If
                    vwSheet.Sheets(0).SetActiveCell(iRow, vwSheet.Sheets(0).ActiveColumnIndex)

                Else
                    ' Replacing the character with Chr(0) discards the keystroke. For example,
                    ' pressing "a" (97) is neither a digit, a listed key nor Enter, so nothing is
                    ' typed.
                    e.KeyChar = Chr(0)
                End If

            End If

        End If
    End Sub

    Private Sub sprORDERQuotation_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles sprORDERQuotation.LeaveCell
        Dim vwSheet As FpSpread = sender

        '編集モードのときCheckBoxのアクティブセルをFrom-Toのみ移動(must_Qty以降にはアクティブセルを置かない)
        If vwSheet.EditModePermanent Then
            ' In permanent edit mode, a move to any column below 10 is cancelled by keeping the
            ' current column. A move from column 12 to column 9 stays in column 12, while moves
            ' between columns 10 and above proceed.
            If e.NewColumn < 10 Then
                e.NewColumn = e.Column
            End If
        End If

        ' The status text is updated only for a real target row within the sheet.
        If e.NewRow >= 0 And e.NewRow < vwSheet.Sheets(0).RowCount Then
            ' The quotation and order sheets count one row fewer. For example, with NewRow 4 and
            ' RowCount 21 the text is "5 / 20"; any other grid shows "5 / 21".
            If (vwSheet.Equals(Me.sprORDERQuotation)) Or
                (vwSheet.Equals(Me.sprORDEROrder)) Then
                '見積・発注情報
                stsDBSIZE.Text = (e.NewRow + 1).ToString & " / " & (vwSheet.Sheets(0).RowCount - 1).ToString
            Else
                stsDBSIZE.Text = (e.NewRow + 1).ToString & " / " & vwSheet.Sheets(0).RowCount.ToString
            End If
            ' Refreshing forces the status strip to repaint right away instead of waiting for the
            ' next idle paint.
            StatusStrip1.Refresh()
        End If
    End Sub

    Private Sub sprORDERAssess_CellClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles sprORDERAssess.CellClick
        Select Case e.Column
            Case 0 'commentマーク(first column)
                'セルが選ばれたらコメント画面を開く
                '列Headerと行Headerが選ばれたら列幅を揃える
                If e.ColumnHeader = False Then
                    If e.RowHeader = False Then
                        'SPREADセルが選ばれた
                        glbCommentMode = 1
                        ' Column 22 of the clicked row holds the ID that the comment dialog reads
                        ' from glbCommentID. glbCommentMode 1 tells the dialog the comment belongs
                        ' to the assess grid.
                        glbCommentID = sprORDERAssess.Sheets(0).GetValue(e.Row, 22)

                        '触ったところにスクロールして欲し
                        sprORDERAssess.Sheets(0).ActiveRowIndex = e.Row
                        ' The clicked row is made active and selected before the modal dialog
                        ' opens, so it stays highlighted while the comment is edited.
                        sprORDERAssess.Sheets(0).AddSelection(e.Row, 0, 1, 1)

                        Dim dlg As New dlgREQSComment
                        ' A Yes result puts the mark text from lblCMark into column 0. Any other
                        ' result clears the mark, so the column 0 mark follows each dialog result.
                        If dlg.ShowDialog(Me) = System.Windows.Forms.DialogResult.Yes Then
                            sprORDERAssess.Sheets(0).SetValue(e.Row, 0, lblCMark.Text)

                        Else
                            sprORDERAssess.Sheets(0).SetValue(e.Row, 0, "")
                        End If
                    End If

                Else

                    ' A click on the top-left corner, where the column header and row header meet,
                    ' resets the column widths for this grid through setColumnWidth with 5.
                    If e.RowHeader = True Then
                        'SPREAD行Headerが選ばれた
                        setColumnWidth(5, 1, True) 'format V1.25 Change

                    End If

                End If

            Case 6 'T.M.S.Aマーク
                ' Column 6 opens the T.M.S.A dialog only when its header is clicked; data cells in
                ' that column do nothing here.
                If e.ColumnHeader = True Then
                    dlgTMSA.ShowDialog(Me)
                End If
        End Select
    End Sub

    Private Sub sprORDERAssess_EditModeOn(ByVal sender As Object, ByVal e As System.EventArgs) Handles sprORDERAssess.EditModeOn
        Dim f As KeyPressEventHandler

        ' This uses the same shared prv_KeyEventMapping flag as the quotation grid, so only one
        ' grid's editor filter is marked as attached at a time.
        If sprORDERAssess.EditModePermanent Then
            If prv_KeyEventMapping = False Then
                f = AddressOf sprORDERAssess_KeyPress
                AddHandler sprORDERAssess.EditingControl.KeyPress, f

                prv_KeyEventMapping = True

            End If
        End If
    End Sub

    Private Sub sprORDERAssess_EditModeOff(ByVal sender As Object, ByVal e As System.EventArgs) Handles sprORDERAssess.EditModeOff
        Dim f As KeyPressEventHandler

        If sprORDERAssess.EditModePermanent Then
            If prv_KeyEventMapping Then
                f = AddressOf sprORDERAssess_KeyPress
                RemoveHandler sprORDERAssess.EditingControl.KeyPress, f

                prv_KeyEventMapping = False

            End If
        End If
    End Sub

    ''' <summary>
    ''' Works like the quotation filter, but 46 and 190 are not among the allowed keys, so they are
    ''' discarded too. Enter stores the value with 0 as the third argument and moves down without
    ''' wrapping.
    ''' </summary>
    Private Sub sprORDERAssess_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles sprORDERAssess.KeyPress
        Dim vwSheet As FpSpread = sprORDERAssess

        Dim iKeyNo As Integer

        ' The filter only acts in permanent edit mode. Otherwise every key goes through untouched.
        If sprORDERAssess.EditModePermanent Then
            iKeyNo = Asc(e.KeyChar)

            'Enter押下(セルでの改行を防ぐため、処理後KeyChar=Nothing)で、直接セル入力で値が入らない時の処理を行う
            If (iKeyNo < 48 Or iKeyNo > 57) Then

                If iKeyNo <> 27 _
                        And iKeyNo <> 32 _
                        And iKeyNo <> 37 _
                        And iKeyNo <> 39 _
                        And iKeyNo <> 8 Then

                    If iKeyNo = 13 Then
                        ' Handling Enter here keeps it from adding a line break before the value
                        ' is stored and the cursor moves.
                        e.Handled = True

                        inputORDERPartsList(vwSheet.Sheets(0).ActiveRowIndex, vwSheet.Sheets(0).ActiveColumnIndex, 0, Nothing)

                        '次の行に移動する
                        vwSheet.Sheets(0).SetActiveCell(vwSheet.Sheets(0).ActiveRowIndex + 1, vwSheet.Sheets(0).ActiveColumnIndex)

                    Else
                        ' A discarded key is replaced with Chr(0), so for example a "." typed here
                        ' never reaches the cell.
                        e.KeyChar = Chr(0)
                    End If

                End If

            End If

        End If
    End Sub

    Private Sub sprORDERAssess_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles sprORDERAssess.LeaveCell
        Dim vwSheet As FpSpread = sender

        '編集モードのときCheckBoxのアクティブセルをユニットコード必須欄へ移動
        If sprORDERAssess.EditModePermanent Then
            ' In permanent edit mode, every cell move is forced to column 16, so editing stays in
            ' that one column whichever direction the user moves.
            If e.NewColumn <> 16 Then
                e.NewColumn = 16
            End If
        End If

        If e.NewRow >= 0 And e.NewRow < vwSheet.Sheets(0).RowCount Then
            If (vwSheet.Equals(Me.sprORDERQuotation)) Or
               (vwSheet.Equals(Me.sprORDEROrder)) Then
                '見積・発注情報
                stsDBSIZE.Text = (e.NewRow + 1).ToString & " / " & (vwSheet.Sheets(0).RowCount - 1).ToString
            Else
                ' For this grid the status text shows the full RowCount. For example, moving to
                ' row 2 of 8 rows gives "3 / 8".
                stsDBSIZE.Text = (e.NewRow + 1).ToString & " / " & vwSheet.Sheets(0).RowCount.ToString
            End If
            StatusStrip1.Refresh()
        End If
    End Sub
    Private Sub sprORDERAssess_Change(sender As Object, e As ChangeEventArgs) Handles sprORDERAssess.Change
        ' glbSkipEvnt suppresses this while grid values are being set by code, so only user edits
        ' get stored.
        If glbSkipEvnt = True Then Exit Sub

        ' Only edits in column 16, the column LeaveCell pins in edit mode, are passed to
        ' inputORDERPartsList, with the same 0 mode as the Enter key path.
        If e.Column = 16 Then
            inputORDERPartsList(e.Row, e.Column, 0, Nothing)
        End If

    End Sub

    '------------------------------------------------------------------------------------------
    '　機能：Partsを選択される
    '　引数：なし
    '　戻値：なし
    '　備考：
    '------------------------------------------------------------------------------------------
    Private Sub btnMasterSelect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnMasterSelect.Click

        ' The selection dialog is modal, so setORDERParts runs only after it closes and picks up
        ' whatever was chosen.
        frmPartsSelect.ShowDialog(Me)

        setORDERParts()     'V2.14

    End Sub

    Private Sub btnAddTemp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAddTemp.Click

        ' The current order list ID has to be passed before ShowDialog so the temporary-parts
        ' dialog works on the right list.
        frmTempPartsDetail.setOrderListID(glbORDERListId)
        frmTempPartsDetail.ShowDialog(Me)
    End Sub

    '------------------------------------------------------------------------------------------
    '　機能：期間指定するボタン押下
    '　引数：なし
    '　戻値：なし
    '　備考：
    '------------------------------------------------------------------------------------------
    Private Sub btnDELIVSelDate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDELIVSelDate.Click
        ' The delivery list is reloaded with setDELIVList(0) only when chkAndDeleteDELIVList
        ' returns True. After that the history sort type is set to 1 before the list dialog opens.
        If chkAndDeleteDELIVList() Then
            setDELIVList(0)
        End If

        glbDELIVHistorySortType = 1

        frmDELIVList.ShowDialog(Me)
    End Sub
    ''' <summary>
    ''' Print and preview share this handler, and the clicked button decides preview mode. An empty
    ''' delivery grid gives no report, and the viewer is disposed on both exit paths.
    ''' </summary>
    Private Sub btnDELIVPrint_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles btnDELIVPrint.Click, btnDELIVPreview.Click
        Dim dlg As New dlgReportViewer
        Dim bPreivew As Boolean

        Dim btn As Button = eventSender
        If btn.Equals(btnDELIVPreview) Then
            bPreivew = True
        Else
            bPreivew = False
        End If

        If sprDELIV.Sheets(0).Rows.Count = 0 Then
            dlg.Dispose()
            Exit Sub
        End If

        dlg.p_targetReport = New arDELIVPartsList
        dlg.p_preview = bPreivew

        dlg.ShowDialog(Me)
        dlg.Dispose()
    End Sub

    Private Sub cmbDELIVREQSNo_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbDELIVREQSNo.DrawItem
        ' Drawing of each combo item is handed to cmb_DrawItemSub with 2 and REQSNoCombohaba.
        cmb_DrawItemSub(sender, e, 2, REQSNoCombohaba)
    End Sub

    '------------------------------------------------------------------------------------------
    '　機能：REQS_NO.コンボ初期化呼び出し
    '　引数：なし
    '　戻値：なし
    '　備考：
    '------------------------------------------------------------------------------------------
    Private Sub cmbDELIVREQSNo_DropDownClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbDELIVREQSNo.DropDownClosed

        ' The selected value becomes the delivery list ID used by the calls below. With no
        ' selection, CLng of Nothing gives 0.
        glbDELIVListId = CLng(cmbDELIVREQSNo.SelectedValue)

        '対応OrderNo設定
        updateOrderNoCombo()

        SetDELIVPartsList(2)

        'DELIVの入力系初期化
        setDELIVInputFrowMode(0)

    End Sub

    ''' <summary>
    ''' Selects the first order-number item whose Requisition_No equals the requisition combo's
    ''' text. If none matches, SelectedIndex -1 clears the selection so a stale order number is not
    ''' left showing. Each item must be an OrderNoList, otherwise the CType cast fails.
    ''' </summary>
    Public Sub updateOrderNoCombo()
        Dim itm As Object
        Dim itmList As OrderNoList
        Dim bFind = False

        For Each itm In cmbDELIVOrderNo.Items
            itmList = CType(itm, OrderNoList)
            If itmList.Requisition_No = cmbDELIVREQSNo.Text Then
                cmbDELIVOrderNo.SelectedIndex = cmbDELIVOrderNo.Items.IndexOf(itm)
                bFind = True

                Exit For
            End If
        Next itm

        If bFind = False Then
            cmbDELIVOrderNo.SelectedIndex = -1
        End If
    End Sub

    Private Sub sprDELIV_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles sprDELIV.CellClick
        Select Case e.Column
            Case 0 'commentマーク(first column)
                'セルが選ばれたらコメント画面を開く
                '列Headerと行Headerが選ばれたら列幅を揃える
                If e.ColumnHeader = False Then
                    'SPREADセルが選ばれた
                    glbCommentMode = 2
                    ' glbCommentMode 2 marks the comment as a delivery one, and the comment ID
                    ' again comes from column 22 of the clicked row.
                    glbCommentID = sprDELIV.Sheets(0).GetValue(e.Row, 22)

                    ' The comment dialog's default form instance is used here. Yes writes the mark
                    ' from lblCMark into column 0, and any other result clears it.
                    If dlgREQSComment.ShowDialog(Me) = System.Windows.Forms.DialogResult.Yes Then
                        sprDELIV.Sheets(0).SetValue(e.Row, 0, lblCMark.Text)

                    Else
                        sprDELIV.Sheets(0).SetValue(e.Row, 0, "")

                    End If
                Else

                    ' The corner click resets this grid's column widths with setColumnWidth 4.
                    If e.RowHeader = True Then
                        'SPREAD行Headerが選ばれた
                        setColumnWidth(4, 1, True) 'format V1.25 Change

                    End If
                End If

            Case 6 'T.M.S.Aマーク
                If e.ColumnHeader = True Then
                    dlgTMSA.ShowDialog(Me)
                End If
        End Select
    End Sub

    '------------------------------------------------------------------------------------------
    '　機能：Partsを変更
    '　引数：なし
    '　戻値：なし
    '　備考：
    '------------------------------------------------------------------------------------------
    Private Sub btnPartsModify_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnPartsModify.Click
        ' glbPartsOpenMode 1 opens the parts detail form for changing the part. The detail button
        ' on this form sets 0 instead.
        glbPartsOpenMode = 1

        frmPartsDetail.ShowDialog(Me)

    End Sub

    Private Sub btnPartsPrint_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles btnPartsPrint.Click, btnPartsPreview.Click
        Dim bPreivew As Boolean

        ' An empty parts grid returns before any viewer is created.
        If sprParts.Sheets(0).Rows.Count = 0 Then
            Exit Sub
        End If

        Dim btn As Button = eventSender
        If btn.Equals(btnPartsPreview) Then
            bPreivew = True
        Else
            bPreivew = False
        End If

        Dim dlg As New dlgReportViewer

        dlg.p_targetReport = New arPartsList
        dlg.p_preview = bPreivew

        dlg.ShowDialog(Me)
        dlg.Dispose()
    End Sub

    Private Sub opt_ViewCheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optPartsAll.CheckedChanged, optPartsUndlv.CheckedChanged, optPartsST.CheckedChanged
        If glbSkipEvnt = True Then Exit Sub
        ' Excel export is disabled while the ST view is chosen and enabled for the other two
        ' views.
        If optPartsST.Checked = True Then
            btnExcel.Enabled = False
        Else
            btnExcel.Enabled = True
        End If

        ' CheckedChanged fires for both the button being cleared and the one being set. Reloading
        ' only for the checked one loads the list once per switch.
        If CType(eventSender, RadioButton).Checked Then
            '一覧取り込み
            setPartsList()

        End If


    End Sub

    Private Sub sprParts_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles sprParts.CellClick
        'ColumnHeaderが選ばれた場合、列幅を変える

        Select Case e.ColumnHeader
            ' Only header clicks matter. The corner opens column-width reset 3, and the column 6
            ' header opens the T.M.S.A dialog.
            Case True 'ColumnHeaderが選ばれた

                Select Case e.RowHeader
                    Case True 'RowHeader（一番左）が選ばれた
                        setColumnWidth(3, 1, True) 'format V1.25 Change

                    Case False
                        Select Case e.Column

                            Case 6 '(seventh column)
                                dlgTMSA.ShowDialog(Me)
                        End Select
                End Select
        End Select
    End Sub

    Private Sub btnPartsConfirm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnPartsConfirm.Click

        '質問("SBSにて修正済マークのある資材は本社確認によりクリアされます。よろしいですか?") 
        glbMSG = setIfLangText("If you select [OK], revised marks put at DALTETEC are cleared as confirmed at HQS.",
                               "[OK]ボタンを押すと、SBSで付与された修正マークが本社確認によりクリアされます。")
        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
        ' Cancel leaves the revision marks untouched. OK clears them with
        ' clearPartsMasterApplicationFlag and then reloads the parts list so the cleared marks
        ' disappear from the grid.
        If gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE,
                         MessageBoxButtons.OKCancel,
                         MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.Cancel Then
            log.WarnFormat("[UI] Click Cancel")
            Exit Sub
        End If
        log.WarnFormat("[UI] Click OK")
        clearPartsMasterApplicationFlag()

        setPartsList()

    End Sub
    Private Sub btnHISTORYPeriod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnHISTORYPeriod.Click

        dlgPeriod.ShowDialog(Me)

    End Sub

    Private Sub opt_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optHISTORYReqs.CheckedChanged, optHISTORYDeliv.CheckedChanged, optHISTORYCsmd.CheckedChanged
        If glbSkipEvnt = True Then Exit Sub
        ' History Excel export is available for the requisition and delivery views and disabled
        ' for the consumed view.
        If optHISTORYReqs.Checked = True OrElse optHISTORYDeliv.Checked = True Then
            btnHISTORYExcel.Enabled = True
        Else
            btnHISTORYExcel.Enabled = False
        End If

        ' As with the parts options, only the newly checked button reloads the history tab.
        If CType(eventSender, RadioButton).Checked Then
            setHistoryTab()
        End If
    End Sub

    Private Sub btnHISTORYPrint_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles btnHISTORYPreview.Click, btnHISTORYPrint.Click
        Dim bPreivew As Boolean

        Dim btn As Button = eventSender
        If btn.Equals(btnHISTORYPreview) Then
            bPreivew = True
        Else
            bPreivew = False
        End If

        If sprHISTORY.Sheets(0).Rows.Count = 0 Then
            Exit Sub
        End If

        Dim dlg As New dlgReportViewer

        ' The report type follows the checked history option. If none is checked, the viewer is
        ' disposed and nothing is shown.
        If optHISTORYCsmd.Checked = True Then
            dlg.p_targetReport = New arHistoryCSMD

        ElseIf optHISTORYReqs.Checked = True Then
            dlg.p_targetReport = New arHistoryORDR

        ElseIf optHISTORYDeliv.Checked = True Then
            dlg.p_targetReport = New arHistoryDELIV

        Else
            dlg.Dispose()
            Exit Sub

        End If

        dlg.p_preview = bPreivew

        dlg.ShowDialog(Me)
        dlg.Dispose()

    End Sub

    Private Sub sprHISTORY_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles sprHISTORY.CellClick
        ' A corner click resets widths with setColumnWidth 6 and returns before the column check.
        If e.ColumnHeader = True And e.RowHeader = True Then
            setColumnWidth(6, 1, True) 'format V1.25 Change
            Exit Sub
        End If

        Select Case e.Column
            ' Column 4's header opens the T.M.S.A dialog; clicks on data cells in that column do
            ' nothing.
            Case 4   'Assess 以上後ろの列(fifth column)
                If e.ColumnHeader = True Then
                    dlgTMSA.ShowDialog(Me)
                End If
        End Select
    End Sub

    Private Sub btnIHMPDD_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnIHMDPD.Click
        ' glbIHMOpenMode 0 is set before the IHM detail form opens so the form knows which mode to
        ' use.
        glbIHMOpenMode = 0

        frmIHMPartsDetail.ShowDialog(Me)
    End Sub

    Private Sub btnIHMPrint_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles btnIHMPreview.Click, btnIHMPrint.Click
        Dim dlg As New dlgReportViewer
        Dim bPreivew As Boolean

        Dim btn As Button = eventSender
        If btn.Equals(btnIHMPreview) Then
            bPreivew = True
        Else
            bPreivew = False
        End If

        ' An empty IHM grid disposes the viewer unused and returns.
        If sprIHM.Sheets(0).Rows.Count = 0 Then
            dlg.Dispose()
            Exit Sub
        End If

        dlg.p_targetReport = New arIHMPartsList
        dlg.p_preview = bPreivew

        dlg.ShowDialog(Me)
        dlg.Dispose()

    End Sub

    'V1.14
    Private Sub opt_PartCheckedChanged(sender As Object, e As EventArgs) Handles optIHMPartⅠ_1.CheckedChanged, optIHMPartⅠ_2.CheckedChanged,
                                                                                optIHMPartⅠ_3.CheckedChanged,
                                                                                optIHMPartⅡ_1.CheckedChanged,
                                                                                optIHMPartⅢ_1.CheckedChanged, optIHMPartⅢ_2.CheckedChanged,
                                                                                optIHMPartⅢ_3.CheckedChanged, optIHMPartⅢ_4.CheckedChanged
        Dim currRadBtn As RadioButton = sender

        ' IHM list reloads are skipped during programmatic changes and run only for the option
        ' that becomes checked.
        If glbSkipEvnt = False Then
            If currRadBtn.Checked Then
                setIHMList()
            End If
        End If

    End Sub

    Private Sub sprIHM_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles sprIHM.CellClick
        'ColumnHeaderが選ばれた場合、列幅を変える
        If e.ColumnHeader = True Then
            Select Case e.Column
                Case 0 'firstcolumn
                    If e.RowHeader = True Then
                        'SPREAD行Headerが選ばれた
                        setColumnWidth(9, 1, True) 'format V1.25 Change

                    End If
                Case 9
                    dlgTMSA.ShowDialog(Me)

            End Select

        End If
    End Sub

    'V1.16 Save XLS
    Private Sub btnIHMExcel_Click(sender As Object, e As EventArgs) Handles btnIHMExcel.Click
        Dim fileSurfix As String
        ' The file suffix follows the checked IHM option, taken as written. With no option
        ' checked, the suffix is "IHM_AllPart".
        If optIHMPartⅠ_1.Checked = True Then
            fileSurfix = "IHM_PartI-1"
        ElseIf optIHMPartⅠ_2.Checked = True Then
            fileSurfix = "IHM_PartI-2"
        ElseIf optIHMPartⅠ_3.Checked = True Then
            fileSurfix = "IHM_PartI-3"
        ElseIf optIHMPartⅡ_1.Checked = True Then
            fileSurfix = "IHM_PartⅡ_1"
        ElseIf optIHMPartⅢ_1.Checked = True Then
            fileSurfix = "IHM_PartⅢ_1"
        ElseIf optIHMPartⅢ_2.Checked = True Then
            fileSurfix = "IHM_PartⅢ_2"
        ElseIf optIHMPartⅢ_3.Checked = True Then
            fileSurfix = "IHM_PartⅢ_3"
        ElseIf optIHMPartⅢ_4.Checked = True Then
            fileSurfix = "IHM_PartⅢ_4"
        Else
            fileSurfix = "IHM_AllPart"
        End If

        ExportIHMParts(sprIHM, fileSurfix)

    End Sub


    ''' <summary>
    ''' 「ドラフト/本採用」ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>20190719追加</remarks>
    Private Sub btnARPTPeriod_Click(sender As Object, e As EventArgs) Handles btnARPTPeriod.Click

        ' Opens the annual-report period dialog modally; any reload after the period is chosen is
        ' left to that dialog.
        dlgAnnualPeriod.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' プレビュー・印刷ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>20190719追加</remarks>
    Private Sub btnARPTPrint_Click(sender As Object, e As EventArgs) Handles btnARPTPrint.Click, btnARPTPreview.Click
        Dim bPreivew As Boolean

        Dim btn As Button = sender
        If btn.Equals(btnARPTPreview) Then
            bPreivew = True
        Else
            bPreivew = False
        End If

        ' An empty annual-report grid returns before a viewer is created, so only a populated grid
        ' is printed with arAnnualReport1.
        If sprAnnualRep.Sheets(0).Rows.Count = 0 Then
            Exit Sub
        End If

        Dim dlg As New dlgReportViewer

        dlg.p_targetReport = New arAnnualReport1

        dlg.p_preview = bPreivew

        dlg.ShowDialog(Me)
        dlg.Dispose()
    End Sub

    ''' <summary>
    ''' セルクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>20190719追加</remarks>
    Private Sub sprAnnualRep_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles sprAnnualRep.CellClick
        ' The corner resets widths with 7. Otherwise the column 4 header opens the T.M.S.A dialog,
        ' as on the history grid.
        If e.ColumnHeader = True And e.RowHeader = True Then
            setColumnWidth(7, 1, True) 'format V1.25 Change
            Exit Sub
        End If

        Select Case e.Column
            Case 4   'Assess 以上後ろの列(fifth column)
                If e.ColumnHeader = True Then
                    dlgTMSA.ShowDialog(Me)
                End If
        End Select
    End Sub


    Private Sub tabMasterList_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles tabMasterList.Selected
        ' Switching master tabs reloads the matching list. The Excel button is enabled only on tab
        ' 2, the one tab btnMasterExcel_Click exports.
        If glbSkipEvnt = True Then Exit Sub

        Select Case e.TabPageIndex
            Case 0
                btnMasterExcel.Enabled = False

                setEquipList()

            Case 1
                btnMasterExcel.Enabled = False

                setStoresList()

            Case 2
                btnMasterExcel.Enabled = True

                setSupplierList()

        End Select
    End Sub

    Private Sub btnDetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDetail.Click
        ' glbMasterEditMode picks what the shared frmMasterDetail form does: 0 here, 1 for modify
        ' and 2 for append.
        glbMasterEditMode = 0

        frmMasterDetail.ShowDialog(Me)
    End Sub

    '------------------------------------------------------------------------------------------
    '　機能：マスター情報修正
    '　引数：なし
    '　戻値：なし
    '　備考：
    '------------------------------------------------------------------------------------------
    Private Sub btnMasterModify_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnMasterModify.Click
        glbMasterEditMode = 1

        frmMasterDetail.ShowDialog(Me)

    End Sub

    '------------------------------------------------------------------------------------------
    '　機能：マスター情報追加
    '　引数：なし
    '　戻値：なし
    '　備考：
    '------------------------------------------------------------------------------------------
    Private Sub btnMasterAppend_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnMasterAppend.Click
        glbMasterEditMode = 2

        frmMasterDetail.ShowDialog(Me)
    End Sub

    '------------------------------------------------------------------------------------------
    '　機能：マスター情報削除
    '　引数：なし
    '　戻値：なし
    '　備考：
    '------------------------------------------------------------------------------------------
    Private Sub btnMasterDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnMasterDelete.Click
        Dim spdMaster As FpSpread = Nothing

        ' The record is deleted first, then the grid for the current tab loses its selection, is
        ' reloaded, and is set back to row 0 with focus. This keeps the cursor from pointing at a
        ' removed row.
        Call deleteMaster()

        ' spdMaster is picked from the tab index. The selection clearing and row reset below use
        ' this grid.
        Select Case tabMasterList.SelectedIndex
            Case 0
                spdMaster = sprMasterEquip

            Case 1
                spdMaster = sprMasterStore

            Case 2
                spdMaster = sprMasterSupplier

        End Select

        '選択してたカーソルを消す
        spdMaster.Sheets(0).ClearSelection()

        'Listを設定
        Select Case tabMasterList.SelectedIndex
            Case 0
                Call setEquipList()

            Case 1
                Call setStoresList()

            Case 2
                Call setSupplierList()
        End Select

        '先頭行を指定
        spdMaster.Sheets(0).ActiveRowIndex = 0
        ' Focus goes back to the grid so keyboard navigation resumes from the first row.
        spdMaster.Select()
    End Sub

    '------------------------------------------------------------------------------------------
    '　機能：マスター情報プレビュー
    '　引数：なし
    '　戻値：なし
    '　備考：プレビューを表示させる
    '------------------------------------------------------------------------------------------
    Private Sub btnMasterPrint_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles btnMasterPreview.Click, btnMasterPrint.Click
        Dim dlg As New dlgReportViewer
        Dim bPreivew As Boolean

        Dim btn As Button = eventSender
        If btn.Equals(btnMasterPreview) Then
            bPreivew = True
        Else
            bPreivew = False
        End If

        ' Each tab has its own report type. An empty grid or an unknown tab disposes the viewer
        ' and returns without showing anything.
        Select Case tabMasterList.SelectedIndex
            Case 0
                If sprMasterEquip.Sheets(0).Rows.Count = 0 Then
                    dlg.Dispose()
                    Exit Sub
                End If

                dlg.p_targetReport = New arMasterEquipment

            Case 1
                If sprMasterStore.Sheets(0).Rows.Count = 0 Then
                    dlg.Dispose()
                    Exit Sub
                End If

                dlg.p_targetReport = New arMasterStore

            Case 2
                If sprMasterSupplier.Sheets(0).Rows.Count = 0 Then
                    dlg.Dispose()
                    Exit Sub
                End If

                dlg.p_targetReport = New arMasterSupplier

            Case Else
                dlg.Dispose()
                Exit Sub

        End Select

        dlg.p_preview = bPreivew

        dlg.ShowDialog(Me)
        dlg.Dispose()

    End Sub


    '------------------------------------------------------------------------------------------
    '　機能：マスター情報エクセルファイル出力
    '　引数：なし
    '　戻値：なし
    '　備考：エクセルを生成
    '------------------------------------------------------------------------------------------
    Private Sub btnMasterExcel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnMasterExcel.Click

        ' Only the supplier tab (index 2) exports; every other tab returns at once.
        Select Case tabMasterList.SelectedIndex
            Case 2 'サプライヤーカタログの場合
            Case Else
                Exit Sub
        End Select

        '動作モードに応じてファイル名を変える
        With Me.SaveFileDialog
            .Filter = "Excel Files|*.xls"
            .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            .AddExtension = True

            ' The file name depends on INIT_DEPT and today's date. For example, INIT_DEPT 0 gives
            ' "SuppliersList_", then the ship code, then "_Deck_" and a yyyy-MM-dd date with
            ' ".xls". Any other INIT_DEPT uses "_Engine_".
            If glbAppInfo.INIT_DEPT = 0 Then
                .FileName = "SuppliersList_" & glbAppInfo.SHIP_CODE & "_Deck_" & Format(Now, "yyyy-MM-dd") & ".xls"
            Else
                .FileName = "SuppliersList_" & glbAppInfo.SHIP_CODE & "_Engine_" & Format(Now, "yyyy-MM-dd") & ".xls"
            End If

            'Show the dialog and get result.
            If .ShowDialog(Me) <> Windows.Forms.DialogResult.Cancel Then
                Cursor = Cursors.WaitCursor

                Dim cls As New clsExportSuppliersList
                Dim blnRet As Boolean = cls.ExportExcel(SaveFileDialog.FileName)
                ' The wait cursor is restored before either message box, so the dialog does not
                ' show a busy cursor.
                Cursor = Cursors.Default

                ' A False result from ExportExcel shows the error and returns, so the success
                ' message appears only after a successful export.
                If blnRet = False Then
                    'エラーメッセージ
                    glbMSG = setIfLangText("Export failed.", "エクスポートに失敗しました。")
                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                    gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK,
                                        MessageBoxIcon.Error)

                    Exit Sub

                End If

                '正常終了したとき メッセージ
                glbMSG = setIfLangText("Data export has been completed.", "エクスポートは正常に終了しました。")
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK,
                                    MessageBoxIcon.None)

            End If
        End With
    End Sub

    Private Sub sprMasterEquip_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles sprMasterStore.CellClick, sprMasterEquip.CellClick, sprMasterSupplier.CellClick
        'ColumnHeaderが選ばれた場合、列幅を変える
        If e.ColumnHeader = True And e.RowHeader = True Then
            If sender.Equals(sprMasterEquip) Then
                setColumnWidth(8, 1, True)

            ElseIf sender.Equals(sprMasterStore) Then
                setColumnWidth(8, 2, True) 'V1.18

            ElseIf sender.Equals(sprMasterSupplier) Then
                setColumnWidth(8, 3, True)

            End If

        End If
    End Sub

    '------------------------------------------------------------------------------------------
    '　機能：メニュータブに移る
    '　引数：なし
    '　戻値：なし
    '　備考：
    '------------------------------------------------------------------------------------------
    Private Sub btnMenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnREQSMenu.Click, btnPartsMenu.Click, btnMasterMenu.Click, btnIHMMenu.Click, btnHISTORYMenu.Click, btnDELIVMenu.Click, btnARPTMenu.Click
        ' Every menu button on the feature tabs takes the user back to the menu tab.
        tabMain.SelectedTab = tabMenu

    End Sub

    '----------------------------------------------------------------------------------------------
    '　機能：より対象詳細情報に移行する。該当の資材(Parts)が一時パーツの場合は移行しない.
    '　引数：なし
    '　戻値：なし
    '   備考: frmPartsDetail.vb 
    '        の移行先処理仕様(btnClose_Click参照)
    '        ORDER:OFFICEに戻る(ParentがNothing)
    '        DELIV.,PARTS,HIST.,AnnualRep。:前画面に戻る
    '----------------------------------------------------------------------------------------------
    Private Sub btnPartsDetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnREQSDetail.Click, btnPartsDetail.Click, btnDELIVDetail.Click, btnHistoryDetail.Click, btnARPTDetail.Click
        Dim sheet As SheetView = Nothing
        Dim iColIdx As Short = -1

        '処理種別判断
        Select Case tabMain.SelectedTab.Name
            Case S_Tab.ORDR 'ORDERの場合
                '表示データ取得
                Select Case tabORDER.SelectedIndex
                    Case 0 'Assess Tab
                        sheet = sprORDERAssess.Sheets(0)
                        iColIdx = 1

                    Case 1 'Quotation
                        sheet = sprORDERQuotation.Sheets(0)
                        iColIdx = 1

                    Case 2 'Order
                        sheet = sprORDEROrder.Sheets(0)
                        iColIdx = 1

                End Select

            Case S_Tab.DELIV
                sheet = sprDELIV.Sheets(0)
                iColIdx = 1
            Case S_Tab.Parts
                sheet = sprParts.Sheets(0)

            Case S_Tab.History
                sheet = sprHISTORY.Sheets(0)
                iColIdx = 0

            Case S_Tab.ARPT
                sheet = sprAnnualRep.Sheets(0)

        End Select

        '表示件数取得
        If sheet.RowCount > 0 Then
            '処理判断
            If iColIdx <> -1 Then
                ' The active row's code is compared with glbTempEquipCode. A match means a
                ' temporary part, which has no detail screen, so a message is shown instead.
                If sheet.Cells(sheet.ActiveRowIndex, iColIdx).Value = glbTempEquipCode Then
                    glbMSG = setIfLangText("Detailed screen is not available because it is a temporary part.",
                                           "一時パーツのため詳細画面は表示できません。")
                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                    gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK,
                                        MessageBoxIcon.Information)
                    Exit Sub

                End If
            End If

            '該当データが一時パーツでない場合
            glbPartsOpenMode = 0

            ' glbPartsOpenMode 0 opens the detail form for viewing, which differs from mode 1 used
            ' by the modify button.
            frmPartsDetail.ShowDialog(Me)

        End If
    End Sub

End Class
