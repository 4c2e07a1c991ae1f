' Runs the button, text-box and grid events of the main form's consumed-history tab, plus a
' master-data export and the first buttons of the REQS tab. Most buttons set the shared
' glbCallFromWorkFlow value and then call setCSMDDisp or setREQSParts. The code-entry box checks a
' scanned code, looks it up in PARTS_Master, appends it to the history and lowers stock by one. It
' then rebuilds the list with setCSMDPartsList(2). The date picker and the masked date text box
' copy values to each other under the glbSkipEvnt guard, and the spread events keep quantity entry
' in the CSMD column.
Option Strict Off
Option Explicit On

Imports log4net
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType

Partial Public Class frmMain_DALTETEC
    Inherits System.Windows.Forms.Form

    ' ログ出力用宣言

#Region "履歴出力(Excel Spreadsheet)"
    '---------------------------------------------------------------------------------
    '   履歴の出力開始
    '
    '   戻り値
    '   　なし
    '---------------------------------------------------------------------------------
    Private Sub exportPMT(sender As Object, e As EventArgs) Handles btnPMT.Click
        ' prv_Ret starts at 0, and any exception from the transfer is turned into 2, so a thrown
        ' error shows the same warning as a failed transfer.
        Dim prv_Ret As Short = 0
        Try
            prv_Ret = mdlExcelFunction.CSVDataTransfer_Master()
        Catch ex As Exception
            'ユーザーによるキャンセル
            prv_Ret = 2
        End Try
        ' Only codes 0 and 2 produce a message, so any other value returned by
        ' CSVDataTransfer_Master ends the handler with no message.
        If prv_Ret = 0 Then
            ' *****Information
            glbMSG = setIfLangText("Data export has been completed.", "エクスポートは正常に終了しました。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
        ElseIf prv_Ret = 2 Then
            ' *****Information Cancelled
            glbMSG = setIfLangText("Data export was abnormal.", "エクスポートは失敗しました。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
        End If
    End Sub
#End Region

#Region "消費履歴一覧画面コマンドボタン処理"
    '---------------------------------------------------------------------------------
    '   [日付・明細記号]ボタンクリック時処理
    '   消費履歴一覧処理起動　具体処理は消費履歴一覧フォームにて記述
    '
    '   【引数】
    '   Argument    : sender          (I)
    '               : e               (I)
    '   【戻り値】
    '　なし
    '---------------------------------------------------------------------------------
    Private Sub btnCSMDSelDateMaint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCSMDSelDateMaint.Click
        ' The sort type is stored in the shared global before the modal list opens, so code that
        ' reads glbConsumedHistorySortType while the dialog is shown sees 1.
        sprCSMD.Focus()
        glbConsumedHistorySortType = 1
        ' ShowDialog blocks until the list form closes, so the wait cursor stays for the whole
        ' time the dialog is open and is reset afterwards.
        Me.Cursor = Cursors.WaitCursor
        frmCSMDList.ShowDialog(Me)
        Me.Cursor = Cursors.Default

    End Sub

    '---------------------------------------------------------------------------------
    '   [部品選定]ボタンクリック時処理
    '   部品表参照　具体処理はmdlCSMDがフォームにて記述
    '
    '   【引数】
    '   Argument    : sender          (I)
    '               : e               (I)
    '   【戻り値】
    '　なし
    '---------------------------------------------------------------------------------
    Private Sub btnCSMDSelParts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCSMDSelParts.Click
        Dim prv_Ret As Boolean
        ' A red caption marks the button as unavailable, so the click is ignored and the display
        ' is left unchanged.
        If btnCSMDSelParts.ForeColor = Color.Red Then
            Exit Sub
        Else
            ' IIf returns Object, so the result is cast back to Color: green while
            ' glbFilter.Enable is set, the normal control-text colour otherwise.
            btnCSMDFilter.ForeColor = CType(IIf(glbFilter.Enable, Color.Green, Color.FromKnownColor(KnownColor.ControlText)), Color)
            glbCallFromWorkFlow = UiCntrl.RelUICall.START  ' SGSDRW用に画面遷移元を示す定数をセットする
            ' glbCallFromWorkFlow is assigned before setCSMDDisp runs, so the shared value is in
            ' place when the display routine is called; this button uses START, quantity entry
            ' uses COMMIT and completion uses COMPLETE.
            prv_Ret = setCSMDDisp()
        End If
    End Sub

    '---------------------------------------------------------------------------------
    '   [数量入力]ボタンクリック時処理
    '   消費履歴テーブル数量更新処理　具体処理はmdlCSMDがフォームにて記述
    '
    '   【引数】
    '   Argument    : sender          (I)
    '               : e               (I)
    '   【戻り値】
    '　なし
    '---------------------------------------------------------------------------------
    Private Sub btnCSMDInputQty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCSMDInputQty.Click
        Dim prv_Ret As Boolean
        If btnCSMDInputQty.ForeColor = Color.Red Then
            Exit Sub
        Else
            ' With no rows there is nothing to enter a quantity for, so COMMIT mode is never set
            ' on an empty list.
            If sprCSMD.Sheets(0).RowCount = 0 Then
                Exit Sub
            End If
            glbCallFromWorkFlow = UiCntrl.RelUICall.COMMIT
            prv_Ret = setCSMDDisp()
            ' Cell editing starts only after setCSMDDisp has switched the display, so the editor
            ' opens on the grid in its quantity-entry state.
            sprCSMD.StartCellEditing(e, False)
        End If
    End Sub


    '---------------------------------------------------------------------------------
    '   [完了]ボタンクリック時処理
    '       完了フラグをONにし消費履歴一覧No2においても再修正不可とする
    '
    '   【引数】
    '   Argument    : sender          (I)
    '               : e               (I)
    '   【戻り値】
    '　なし
    '---------------------------------------------------------------------------------
    Private Sub btnCSMDComplete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCSMDComplete.Click

        Dim prv_Ret As Boolean
        '表記件数0であれば以降の処理は行わない
        If sprCSMD.Sheets(0).RowCount = 0 Then
            Exit Sub
        End If

        ' *****Confirm Complete ?
        glbMSG = setIfLangText("After selecting [Complete] button, data can not be corrected.",
                               "「完了」ボタンを押すとデータは修正できなくなります。")
        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
        ' Only No stops the completion; every other result of the dialog is logged as Yes and goes
        ' on.
        Select Case gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.YesNo,
                                        MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton))
            ' * YES   : 完了実行
            Case DialogResult.No
                log.WarnFormat("[UI] Click No")
                Exit Sub
            Case Else
                log.WarnFormat("[UI] Click Yes")
        End Select


        ' The made-by and made-on fields are filled before the optional CSV export and before
        ' updateCSMDList(1), so both run after the stamp is on the form.
        txtlCSMDMadeBy.Text = glbAppInfo.USER
        txtlCSMDMadeOn.Text = Format(Now, glbAppOpt.strDATE_FMT)

        'CSVデータ出力を行う場合
        If (getOptionValue("OPTION_FLAG19") = "1") Then
            ' The export result is converted to Short. 1 ends quietly and 2 warns and ends, and in
            ' both cases the list is not completed. 0 reports success and goes on. Any other value
            ' matches no case and also goes on to completion.
            Select Case CShort(CSVDataTransfer_CSMD())
                Case 1
                    Exit Sub
                Case 0
                    ' *****Data export has been completed.
                    glbMSG = setIfLangText("The consumed data has been exported.",
                                           "出荷伝票データをエクスポートしました。")
                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                    gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE,
                                        MessageBoxButtons.OK, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                Case 2
                    ' *****Failed to export the consumed data.
                    glbMSG = setIfLangText("Failed to export the consumed data.",
                                           "出荷伝票データのエクスポートに失敗しました。")
                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                    gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE,
                                        MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
                    Exit Sub
            End Select

        End If
        ' Completion is reached only when the option flag is not "1" or the export did not return
        ' 1 or 2. The list update runs before the display is switched to COMPLETE.
        updateCSMDList(1)
        glbCallFromWorkFlow = UiCntrl.RelUICall.COMPLETE
        prv_Ret = setCSMDDisp()
        ' The blink mode and the counter are both set before Timer1 is enabled, so the first tick
        ' sees both values.
        glbBrinkMode = UiCntrl.BlinkMode.BK_DELAY
        glbTimerCnt = 20            ' *****秒間表示（1秒間隔）
        Timer1.Enabled = True

    End Sub

    '----------------------------------------------------------------------
    '   [　印刷/プレビュー　]クリック時処理
    '
    '   【引数】
    '           Argument    : sender        (I)       
    '                       : e             (I)　
    '　　【戻り値】　
    '             なし
    '----------------------------------------------------------------------
    Private Sub btnCSMDPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCSMDPrint.Click, btnCSMDPreview.Click
        ' One handler serves both Print and Preview, and the preview flag is true only when the
        ' sender is btnCSMDPreview.
        Dim c As Button = CType(sender, Button)
        Dim dlg As dlgReportViewer = New dlgReportViewer
        ' The dialog is created before the empty-grid check, so it is disposed on the early exit
        ' as well as after ShowDialog.
        If sprCSMD.Sheets(0).Rows.Count = 0 Then
            dlg.Dispose()
            Exit Sub
        End If
        ' Each click assigns a new arCSMDPartsList instance, so no report object is shared between
        ' runs.
        dlg.p_targetReport = New arCSMDPartsList
        dlg.p_preview = c.Equals(btnCSMDPreview)
        dlg.ShowDialog(Me)
        dlg.Dispose()
    End Sub

    '---------------------------------------------------------------------------------
    '   [出荷部品]コード入力ボタンクリック時処理
    '   コード入力　具体処理はmdlCSMDがフォームにて記述
    '
    '   【引数】
    '   Argument    : sender          (I)
    '               : e               (I)
    '   【戻り値】
    '　なし
    '---------------------------------------------------------------------------------
    Private Sub btnCSMDCodeInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCSMDCodeInput.Click

        ' The button's caption holds the toggle state. In the "Code Input" state a click switches
        ' the caption to Quit, enables the entry box and focuses it. Otherwise the box is disabled
        ' and emptied. The comparison uses the same setIfLangText pair that set the caption.
        If btnCSMDCodeInput.Text = setIfLangText("Code Input", "コード入力") Then
            btnCSMDCodeInput.Text = setIfLangText("Quit", "取り消し")
            txtCSMDCodeInput.Enabled = True
            txtCSMDCodeInput.Select()
        Else
            btnCSMDCodeInput.Text = setIfLangText("Code Input", "コード入力")
            txtCSMDCodeInput.Enabled = False
            ' Clearing the text means the next time entry is enabled, the box starts empty.
            txtCSMDCodeInput.Text = ""

        End If

    End Sub




    '---------------------------------------------------------------------------------
    '   [出荷部品]コード欄 KeyPress時処理
    '       [ENTER] KEY入力 ： コード欄入力内容をチェックし, 正しい場合消費履歴に追加
    '
    '   【引数】
    '   Argument    : sender          (I)
    '               : e               (I)
    '   【戻り値】
    '　なし
    '---------------------------------------------------------------------------------
    Private Sub txtCSMDCodeInput_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCSMDCodeInput.KeyPress
        Dim txtThis As TextBox = CType(sender, TextBox)
        ' KeyChar codes are compared with Keys values. Keys.D0–D9 are 48–57 (digits) and Keys.A–Z
        ' are 65–90 (upper-case letters only), so lower-case letters fall to Case Else and are
        ' discarded.
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        Dim lngNewLogId As Integer ' 追加 19/07/08
        Select Case KeyAscii
            Case Keys.D0 To Keys.D9, Keys.A To Keys.Z, Keys.Escape, Keys.Space, Keys.Back
            Case Keys.Return
                e.Handled = True
                ' *****入力値チェック
                If txtThis.Text.Length = 0 Then Exit Sub
                ' The code must be exactly glbEquipLen + cnstItemLen characters long. For example,
                ' with lengths 3 and 5, "ABC12345" passes and a 7-character entry is rejected with
                ' a message naming 8.
                If txtThis.Text.Length <> (glbEquipLen + cnstItemLen) Then
                    '***** XXXXX Input xx characters !!
                    glbMSG = setIfLangText("Input " & CType((glbEquipLen + cnstItemLen), String) & " characters.",
                                           CType((glbEquipLen + cnstItemLen), String) & "文字の入力が必要です。")
                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                    gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
                    Exit Sub
                Else
                    ' Mid$ is 1-based, so position glbEquipLen + 1 is the first character after
                    ' the equipment part. The parts portion is checked as numeric or alphanumeric
                    ' according to glbPartsCodeType.
                    If glbPartsCodeType = CInt(PARTS_CODE_TYPE.NUMERIC) Then
                        '---　部品コードは数値であり, コードタイプは[数字]と想定
                        If Not IsNumeric(Mid$(txtThis.Text, glbEquipLen + 1, cnstItemLen)) Then
                            '* Error *
                            glbMSG = setIfLangText("Input the numeric parts code data.",
                                                   "部品コードは数字以外は入力出来ません。")
                            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
                            Exit Sub
                        End If
                    Else
                        '---　部品コードは英数字であり, コードタイプは[英数字]と想定
                        If Not chkAlphanumeric(Mid$(txtThis.Text, glbEquipLen + 1, cnstItemLen)) Then
                            '* Error *
                            glbMSG = setIfLangText("Input the alphanumeric parts code data.",
                                                   "部品コードは英数字以外は入力出来ません。")
                            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
                            Exit Sub
                        End If

                    End If
                End If
                '--------- データチェック　

                Dim cmd As Object = Nothing
                Dim rd As Object = Nothing
                Dim strSQL As String = ""

                Dim cnn As Object
                Dim prv_Ret As Boolean = True
                Dim strOrgCode As String = ""
                Dim strPartsCode As String = ""
                ' The entry is split at glbEquipLen with 0-based Substring, which matches the Mid$
                ' split above. The query below uses strOrgCode and strPartsCode after this call.
                GetOrgCode(txtThis.Text.Substring(0, CType(glbEquipLen, Integer)),
                           txtThis.Text.Substring(CType(glbEquipLen, Integer), CType(cnstItemLen, Integer)),
                           strOrgCode, strPartsCode)


                '---　入力コードに一致する部品を部品表から抽出する
                strSQL = "SELECT * FROM PARTS_Master "
                ' The lookup is limited to the current company and ship and to department 'E'.
                ' Single quotes in the equipment code are doubled, and the parts-code literal
                ' comes from getPartsCodeValue.
                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID &
                         " AND DEPT_CODE='E' "
                strSQL = strSQL & "AND Equip_Code='" & Replace(strOrgCode, "'", "''") & "'"
                strSQL = strSQL & "AND " & glbPartsCodeFieldName & "=" & getPartsCodeValue(strPartsCode, True) &
                         ";"
                ' When INIT_DEPT is 0, the department test is turned into <>'E', so the lookup
                ' searches every department other than E.
                If glbAppInfo.INIT_DEPT = 0 Then
                    strSQL = Replace(strSQL, "='E'", "<>'E'")

                End If
                ' The connection, command and reader are opened in that order. The reader and
                ' connection are closed after the checks whatever their result.
                cnn = openDatabase(glbCNN_SHPDB)
                setCommandObj(cmd, cnn, strSQL)
                rd = setDataReader(cmd)
                ' rd is a late-bound Object under Option Strict Off. HasRows = 0 compares a
                ' Boolean with zero, which is true when the query returned no rows.
                If rd.HasRows = 0 Then
                    '****    The entered code doesn't exist.
                    '        Please confirm and input again.
                    '        入力したコードは存在しません。
                    '        確認のうえ再度入力してください。
                    glbMSG = setIfLangText("The entered code doesn't exist." & vbCrLf &
                                           "Please confirm and input again.",
                                           "入力したコードは存在しません。" & vbCrLf &
                                           "確認のうえ再度入力してください。")
                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                    gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
                    prv_Ret = False
                Else
                    ' Only the first row is read, so if several parts match, the first one
                    ' returned is used.
                    rd.Read()
                    ' * 前回入力部品がリストに存在するかチェック
                    If chkCsmdHistoryParts(CLng(rd.item("PARTS_Master_ID")), glbCSMDListId) = 0 Then
                        If rd.Item("ONHND") > 0 Then
                            ' *　まだリスト上に存在しなければ追加　在庫数を１減じる
                            appendCSMDHistory(lngNewLogId, CLng(rd.item("PARTS_Master_ID")))
                            ' The -1 argument matches the comment above about reducing stock by
                            ' one, so an on-hand count of 3 would become 2.
                            updatePARTSMasterONHND(CType(rd.item("PARTS_Master_ID"), Integer), -1, False)
                        Else
                            '　標準在庫<=0のためリストに追加しない
                            '****    The Spare R.O.B. QTY became 0 or less. (Spare R.O.B. =< 0)
                            glbMSG = setIfLangText("The Spare R.O.B. QTY became 0 or less. (Spare R.O.B. =< 0).",
                                                   "標準在庫数が０以下になっています。")
                            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK,
                                                MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
                            prv_Ret = False
                        End If
                    Else
                        '　すでにリスト上に存在するため追加せず
                        '*** The entered code is already shown on the list.
                        '        入力したコードはリスト上に存在します。
                        glbMSG = setIfLangText("The entered code is already shown on the list.",
                                               "入力したコードはリスト上に存在します。")
                        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                        gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK,
                                            MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
                        prv_Ret = False
                    End If
                End If
                ' The cleanup sits outside the If so it runs on every branch. Only after it does a
                ' False prv_Ret skip the list refresh.
                closeDataReader(rd)
                closeDatabase(cnn)
                subDispose(rd)
                subDispose(cmd)
                ' setCSMDPartsList(2) after this line is reached only when a new part was appended
                ' and its stock reduced.
                If prv_Ret = False Then Exit Sub
                '-------------

                ' 在庫数１以上, 消費履歴未掲載のため以下の処理を実施
                setCSMDPartsList(2)


            Case Else
                ' Setting KeyChar to ChrW(0) discards any character not listed above, so it never
                ' reaches the text box.
                e.KeyChar = ChrW(0)
        End Select
    End Sub

    '-----------------------------------------------------------------------
    '   [DATETIMEPICKER]日付選択時処理
    '       消費処理日付を更新
    '
    '   【引数】
    '       dtpCSMDDate.Value(I)
    '   【戻り値】
    '             なし
    '-----------------------------------------------------------------------
    Private Sub dtpCSMDDate_CloseUp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpCSMDDate.CloseUp

        ' glbSkipEvnt is set by dtptCSMDDate_Validating while it writes dtpCSMDDate.Value, so this
        ' handler does nothing during that write.
        If glbSkipEvnt = True Then Exit Sub

        ' The picker's date is copied to the text box, and the validating routine is called
        ' directly with Nothing as e, which it does not read.
        dtptCSMDDate.Text = convDateStr(dtpCSMDDate.Value)
        dtptCSMDDate_Validating(sender, Nothing)
    End Sub

    '----------------------------------------------------------------------
    '   [処理日付]GOTフォーカス時処理
    '
    '   【引数】
    '           Argument    : sender        (I) 発生源
    '                       : e             (I)
    '　　【戻り値】　
    '             なし
    '----------------------------------------------------------------------
    Private Sub dtptCSMDDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtptCSMDDate.Click
        ' Selecting ten characters from position 0 covers the whole field when the date text is
        ' ten characters long, so typing replaces it.
        dtptCSMDDate.SelectionStart = 0
        dtptCSMDDate.SelectionLength = 10
    End Sub


    '----------------------------------------------------------------------
    '   [処理日付]KEYPRESS時処理
    '           [ENTER] ： maskedTextBox入力内容をチェックしdatetimepickerに転記
    '
    '   【引数】
    '           Argument    : sender        (I) 発生源ｵﾌﾞｼﾞｪｸﾄ
    '                       : e             (I)
    '　　【戻り値】　
    '             なし
    '----------------------------------------------------------------------
    Private Sub dtptCSMDDate_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtptCSMDDate.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        Select Case KeyAscii
            ' Only digits (48–57), the listed control keys and "/" are allowed. Enter moves to the
            ' maintenance-code box instead of inserting a character.
            Case 48 To 57, Keys.Escape, Keys.Space, Keys.Back, Keys.Delete, Asc("/"c)

            Case Keys.Return
                txtCSMDMainteCode.SelectAll()
            Case Else
                e.KeyChar = ChrW(0)
        End Select
    End Sub

    '----------------------------------------------------------------------
    '   [処理日付]VALIDATING時処理
    '
    '   【引数】
    '           Argument    : sender        (I) 発生源
    '　　【戻り値】　
    '             なし
    '----------------------------------------------------------------------
    Private Sub dtptCSMDDate_Validating(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtptCSMDDate.Validating
        If glbSkipEvnt = True Then Exit Sub
        Dim prv_Ret As Boolean
        ' Text that IsDate rejects is replaced with the picker's current value in format 6. Focus
        ' returns to the field and the list is not updated.
        If IsDate(dtptCSMDDate.Text) = False Then
            ' *****Please input the date correctly.
            glbMSG = setIfLangText("Please input the date correctly.", "日付を正しく入力してください。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
            dtptCSMDDate.Text = DECODE_Date(dtpCSMDDate.Value, 6) '* 月 日 年 フォーマット
            dtptCSMDDate.Focus()
            Exit Sub
        End If

        ' The flag stays raised only while the picker value is assigned, so the picker's own
        ' handlers skip. It is lowered before updateCSMDList(2), so later events run normally.
        glbSkipEvnt = True
        dtpCSMDDate.Value = convStrDate(dtptCSMDDate.Text)
        glbSkipEvnt = False
        prv_Ret = updateCSMDList(2)

    End Sub
    '---------------------------------------------------------------------------------
    '　[MaintenanceCode・Item]テキストボックス処理
    '   【引数】
    '   　Argument    : sender          (I)
    '   　　　　　　　: e               (I)
    '   【戻り値】
    '   　　なし
    '---------------------------------------------------------------------------------
    Private Sub txtCSMD_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCSMDMainteCode.KeyPress, txtCSMDItem.KeyPress
        Dim txtThis As TextBox = CType(sender, TextBox)
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        Select Case KeyAscii
            Case Keys.Return
                e.Handled = True
                ' Enter moves from the maintenance code to the item and then to the date. Enter in
                ' the date box moves back to the maintenance code, so the three fields form a
                ' loop.
                If txtThis.Equals(txtCSMDMainteCode) Then
                    txtCSMDItem.SelectAll()
                Else
                    dtptCSMDDate.Select()
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Leaving either text box refreshes the list with mode 2, the same call the date validation
    ''' makes, unless glbSkipEvnt is raised.
    ''' </summary>
    Private Sub txtCSMD_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCSMDMainteCode.Validating, txtCSMDItem.Validating
        If glbSkipEvnt = False Then
            updateCSMDList(2)

        End If

    End Sub
#End Region

#Region "消費履歴表示(FarPoint)"
    '------------------------------------------------------------------------------------------
    '   [消費履歴リスト]各行選択時処理
    '   【引数】
    '               : sender          (I)
    '               : e               (I)
    '   【戻り値】
    '   　なし
    '------------------------------------------------------------------------------------------

    Private Sub sprCSMD_CellClick(sender As Object, e As CellClickEventArgs) Handles sprCSMD.CellClick

        With sprCSMD.Sheets(0)

            ' Column 0 acts on body cells only when it holds a checkbox and AUTHOR is not 5. A
            ' row-header click calls setColumnWidth(1, 1, True). A header click on the Category
            ' column opens dlgTMSA.
            Select Case e.Column
                Case 0
                    ' ColumnHeader and RowHeader are Booleans, so Not/And here is a logical test
                    ' that is true only for data cells.
                    If (Not e.ColumnHeader And Not e.RowHeader) Then  '[チェックボックス]
                        If TypeOf .Columns(e.Column).CellType Is CheckBoxCellType AndAlso
                            glbAppInfo.AUTHOR <> 5 Then
                            selectCSMD(e.Row)
                        End If
                    ElseIf (e.RowHeader) Then  '[Row]
                        setColumnWidth(1, 1, True)
                    End If
                Case CSMDClm.Category
                    If (e.ColumnHeader) Then
                        dlgTMSA.ShowDialog(Me)
                    End If

            End Select
        End With
    End Sub


    '----------------------------------------------------------------------
    '　数量入力行選択時処理
    '　　編集中にキーイベントをカスタマイズ
    '　　（Enterによるフォーカス変更を除外）
    '
    '----------------------------------------------------------------------
    Private Sub sprCSMD_EditModeOn(sender As Object, e As EventArgs) Handles sprCSMD.EditModeOn
        ' The extra key handler matters only in permanent edit mode. prv_KeyEventMapping makes
        ' sure the handler is added once per edit session on the editing control.
        If sprCSMD.EditModePermanent = False Then Exit Sub
        If prv_KeyEventMapping = False Then
            Dim eh As New KeyPressEventHandler(AddressOf sprCSMD_KeyPress)
            AddHandler sprCSMD.EditingControl.KeyPress, eh
            prv_KeyEventMapping = True
        End If
    End Sub
    Private Sub sprCSMD_EditModeOff(sender As Object, e As EventArgs) Handles sprCSMD.EditModeOff
        If sprCSMD.EditModePermanent = False Then Exit Sub
        If prv_KeyEventMapping = True Then
            ' VB delegates compare by target and method, so a new delegate for sprCSMD_KeyPress
            ' removes the one added in EditModeOn.
            Dim eh As New KeyPressEventHandler(AddressOf sprCSMD_KeyPress)
            RemoveHandler sprCSMD.EditingControl.KeyPress, eh
            prv_KeyEventMapping = False
        End If
    End Sub
    Private Sub sprCSMD_KeyPress(sender As Object, e As KeyPressEventArgs) Handles sprCSMD.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        Select Case KeyAscii
            ' Only digits and the listed control keys are kept, so a quantity cell accepts no
            ' letters or signs.
            Case 48 To 57, Keys.Escape, Keys.Space, Keys.Back
            Case Keys.Return
                e.Handled = True
                ' Enter moves down one row in the same column and stops at the last row. With 5
                ' rows and active index 4, 5 < 5 is false and the active cell stays.
                If (sprCSMD.Sheets(0).ActiveRowIndex + 1) < sprCSMD.Sheets(0).RowCount Then
                    '* 下の行を選択
                    sprCSMD.Sheets(0).SetActiveCell(sprCSMD.Sheets(0).ActiveRowIndex + 1,
                                                    sprCSMD.Sheets(0).ActiveColumnIndex)
                End If
                Exit Sub
            Case Else
                e.KeyChar = ChrW(0)
        End Select
    End Sub

    '----------------------------------------------------------------------
    '　行移動時処理
    '　　消費数量入力列を除く行確定時に処理を実行
    '
    '----------------------------------------------------------------------
    Private Sub sprCSMD_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles sprCSMD.LeaveCell
        Dim thisSpr As FpSpread = CType(sender, FpSpread)


        ' 数量入力中の列選択変更処理
        If sprCSMD.EditModePermanent Then
            ' While permanent edit mode is on, any move to another column is redirected to the
            ' CSMD column. Row moves still happen.
            If (e.NewColumn <> CSMDClm.CSMD) Then
                e.NewColumn = CSMDClm.CSMD      'FOCUS移動を封じ込め
            End If
        End If

        ' 範囲外指定の時処理しない
        If (e.NewRow < 0) Or (e.NewRow >= thisSpr.Sheets(0).RowCount) Then Exit Sub

        ' The status shows a 1-based position: NewRow 0 on a 12-row sheet gives "1 / 12".
        stsDBSIZE.Text = (e.NewRow + 1).ToString & " / " & thisSpr.Sheets(0).RowCount.ToString
        StatusStrip1.Refresh()

    End Sub
    '----------------------------------------------------------------------
    '　入力値変更時処理
    '　　入力の確定処理
    '----------------------------------------------------------------------
    Private Sub sprCSMD_Change(sender As Object, e As ChangeEventArgs) Handles sprCSMD.Change
        Dim thisSheet As SheetView = sprCSMD.Sheets(0)

        ' * 列の正当性チェック
        If glbSkipEvnt Then Exit Sub
        ' Only edits in the CSMD column are handled, and only when no programmatic update has
        ' raised glbSkipEvnt.
        If e.Column <> CSMDClm.CSMD Then Exit Sub

        ' * 読取専用列の場合処理終了
        If CType(thisSheet.Columns(e.Column).CellType, GeneralCellType).ReadOnly Then Exit Sub

        With sprCSMD
            ' * 数値以外の入力は不可
            If Not IsNumeric(thisSheet.ActiveCell.Value) Then
                thisSheet.ActiveCell.Value = 0
            End If
            inputCSMD(e.Row)
        End With
    End Sub

#End Region



#Region "ページ１出荷部品リスト"
    '----------------------------------------------------------------------
    '　[Reqs No.]ボタンクリック時処理
    '　　REQSリスト表示フォーム起動
    '
    '----------------------------------------------------------------------

    Private Sub btnREQSSelNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnREQSSelNo.Click
        ' NOS_DESC is stored before the modal REQS list opens, and the wait cursor lasts until the
        ' dialog closes.
        glbREQSHistorySortType = SORT_TYPE.NOS_DESC
        Cursor = Cursors.WaitCursor
        frmREQSList.ShowDialog(Me)
        Cursor = Cursors.Default
    End Sub

    '---------------------------------------------------------------------------------
    '   [出荷部品]選定ボタンクリック時処理
    '   REQS選択　具体処理はmdlREQSTabがフォームにて記述
    '
    '   【引数】
    '   Argument    : sender          (I)
    '               : e               (I)
    '   【戻り値】
    '　なし
    '---------------------------------------------------------------------------------
    Private Sub btnREQSSelREQD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnREQSSelREQD.Click
        ' A red caption marks the button as unavailable, as on the consumed-history tab.
        ' glbCallFromWorkFlow is assigned before setREQSParts runs.
        If btnREQSSelREQD.ForeColor = Color.Red Then
            Exit Sub
        Else
            btnREQSFilter.ForeColor = CType(IIf(glbFilter.Enable, Color.Green, Color.FromKnownColor(KnownColor.ControlText)), Color)
            glbCallFromWorkFlow = 34  ' SGSDRW用に画面遷移元を示す定数をセットする
            setREQSParts()
        End If
    End Sub

    '---------------------------------------------------------------------------------
    '   [入荷指示]ボタンクリック時処理
    '   REQSリスト表示処理　具体処理はmdlREQSTabがフォームにて記述
    '
    '   【引数】
    '   Argument    : sender          (I)
    '               : e               (I)
    '   【戻り値】
    '　なし
    '---------------------------------------------------------------------------------
    Private Sub btnREQSInputOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnREQSInputOrder.Click
        If btnREQSInputOrder.ForeColor = Color.Red Then
            Exit Sub
        Else
            ' An empty REQS grid has nothing to order, so REORDER is set and editing starts only
            ' when rows exist.
            If sprREQS.Sheets(0).RowCount = 0 Then
                Exit Sub
            End If
            glbCallFromWorkFlow = UiCntrl.RelUICall.REORDER
            setREQSParts()
            sprREQS.StartCellEditing(e, False)
        End If
    End Sub


#End Region

End Class
