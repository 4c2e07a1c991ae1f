' Event handlers for the requisition tab of the main form. They cover completing a requisition,
' Excel preview and export of the ship's requisition, report printing, list-filter switching, and
' grid editing. Header inputs such as the number, remark, delivery port, dates, urgency, dock and
' code number are written back through updateORDERList(2) or updatePoUrgentDock as each control is
' validated or changed. Completion runs a fixed sequence: checks, two confirmations, stamping who
' made it and when, an optional CSV transfer, then updateORDERList(1) and locking the grid. The
' shared flag glbSkipEvnt makes most handlers return early while values are being set in code.
' glbMSG holds the bilingual message text that each handler logs and then shows.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.IO
Imports System.Runtime.InteropServices
Imports EmailLib
Imports ExchangeDataAccessLib
Imports RequisLib
Imports ShipsRequisLib
Imports Message
Imports log4net
Imports Newtonsoft.Json

Partial Public Class frmMain_DALTETEC
    Inherits System.Windows.Forms.Form

#Region " REQSAgent "
    Private Sub btnREQSComplete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnREQSComplete.Click

        ' An empty requisition grid makes the whole Complete click a no-op; nothing is checked,
        ' stamped or saved.
        If (sprREQS.Sheets(0).RowCount <> 0) Then

            ' chkREQSNo returns True when the number is still the initial value or already exists.
            ' In that case the number is replaced and completion stops before any confirmation.
            If chkREQSNo(txtREQSNo.Text, 0, 0) Then
                glbMSG = setIfLangText("Requisition No. is ""New Requisition"" or already exists." & vbCrLf & _
                             "Please change ""Requisition No."".",
                             "要求番号は初期値(""New Requisition"")のままか重複しています。" & vbCrLf & _
                             "要求番号を変更してください。")
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                gclsMessageBox.Show(glbMSG, _
                                    glbAppInfo.TITLE, _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation, _
                                    CType(-1, MessageBoxDefaultButton))
                ' A freshly generated number from getREQSNo(0) is put in and selected, so the user
                ' can accept it or type over it at once.
                txtREQSNo.Text = getREQSNo(0)
                txtREQSNo.SelectAll()
                Exit Sub
            End If
            ' AndAlso keeps Substring(0, 3) from running on texts shorter than three characters.
            ' For example, "HQ" fails the length test and is never cut, while "HQS-01" is
            ' rejected.
            If txtREQSNo.Text.Length > 2 AndAlso txtREQSNo.Text.Substring(0, 3) = "HQS" Then
                glbMSG = setIfLangText("""HQS"" character is not available as the first letter of requisition No.",
                             "要求番号の先頭に(""HQS"")の文字は使用できません。")
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                gclsMessageBox.Show(glbMSG, _
                                    glbAppInfo.TITLE, _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation, _
                                    CType(-1, MessageBoxDefaultButton))
                txtREQSNo.Text = getREQSNo(0)
                txtREQSNo.SelectAll()
                Exit Sub
            End If
            'CodeNo, DeliveredDate, DeliveredPortの未入力チェック
            If (cmbREQSCodeNo.Text = "") Or IsDBNull(dtpREQSDelvDateFrom.Value) Or IsDBNull(dtpREQSDelvDateTo.Value) Or (txtREQSDelivPort.Text = "") Then
                ' Missing code number, dates or port do not block completion. The user only has to
                ' confirm, and No ends the click with nothing changed.
                glbMSG = setIfLangText("Code No. or Delivered date or Delivered port are remaining blank. " & vbCrLf & "Are you sure to complete this data?" & vbCrLf & "After selecting [Complete] button, data can not be corrected.",
                             "コード番号、受領日、受領港が入力されていません。" & vbCrLf & "データを完了してもよろしいですか？" & vbCrLf & "「完了」ボタンを押すとデータは修正できなくなります。")
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                If gclsMessageBox.Show(glbMSG,
                                       glbAppInfo.TITLE,
                                       MessageBoxButtons.YesNo,
                                       MessageBoxIcon.Question,
                                       CType(-1, MessageBoxDefaultButton)) = Windows.Forms.DialogResult.No Then
                    log.WarnFormat("[UI] Click No")
                    Exit Sub
                End If
                log.WarnFormat("[UI] Click Yes")
            End If
            ' This final confirmation is always shown, even right after the blank-field question
            ' above, because completion cannot be undone.
            glbMSG = setIfLangText("After selecting [Complete] button, data can not be corrected.",
                         "「完了」ボタンを押すとデータは修正できなくなります。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            If gclsMessageBox.Show(glbMSG, _
                                  glbAppInfo.TITLE, _
                                  MessageBoxButtons.YesNo, _
                                  MessageBoxIcon.Question, _
                                  CType(-1, MessageBoxDefaultButton)) = Windows.Forms.DialogResult.No Then
                log.WarnFormat("[UI] Click No")
                Exit Sub
            End If
            log.WarnFormat("[UI] Click Yes")

            '作成日、作成者の表示
            txtlREQSMadeOn.Text = Format(Now, glbAppOpt.strDATE_FMT)
            ' Refresh repaints the stamped date and user at once, before the slower export and
            ' update work below holds the UI thread.
            txtlREQSMadeOn.Refresh()
            txtlREQSMadeBy.Text = glbAppInfo.USER
            txtlREQSMadeBy.Refresh()

            ' CSV transfer runs only when option flag 19 is "1". A result of 1 aborts silently, 0
            ' reports success and continues, and 2 reports failure and aborts. Any other value
            ' continues without a message.
            If getOptionValue("OPTION_FLAG19") = "1" Then
                Select Case CShort(CSVDataTransfer_REQS())
                    Case 1
                        Exit Sub
                    Case 0
                        glbMSG = setIfLangText("The requisition data has been exported.", "発注伝票データをエクスポートしました。")
                        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                        gclsMessageBox.Show(glbMSG, _
                                            glbAppInfo.TITLE, _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.None, _
                                            CType(-1, MessageBoxDefaultButton))
                    Case 2
                        glbMSG = setIfLangText("Failed to export the requisition data.", "発注伝票データのエクスポートに失敗しました。")
                        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                        gclsMessageBox.Show(glbMSG, _
                                            glbAppInfo.TITLE, _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Exclamation, _
                                            CType(-1, MessageBoxDefaultButton))
                        Exit Sub
                End Select
            End If

            'ORDRListテーブルの更新（Verに+1）
            updateORDERList(1)

            '編集不可にする
            glbCallFromWorkFlow = 36
            ' setREQSParts runs with glbCallFromWorkFlow already set, and glbBrinkMode is set only
            ' after it returns. Keep this order when changing the lock step.
            setREQSParts()
            glbBrinkMode = 1
            'フリーズ処理廃止のためタイマーコントロールを追加
            glbTimerCnt = 20
            ' The timer takes over from here with glbTimerCnt starting at 20, so the click handler
            ' returns right away.
            Timer1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Builds a clsShipsRequisCtrl from the current header and grid and opens its preview. Nothing
    ''' is written to disk here, unlike the export handler below, which uses the same setup.
    ''' </summary>
    Private Sub btnREQSExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnREQSShipsR_P.Click
        Dim strTemplatePath As String
        Dim strExportTemplate As String
        Dim shipsRequisCtrl As clsShipsRequisCtrl
        Dim strShipSheet() As String

        strExportTemplate = getOptionValue("OPTION_STR2")
        ' OPTION_STR2 holds two template file names separated by "/". The first is used for a
        ' normal requisition and the second when dock use is checked.
        strShipSheet = Split(strExportTemplate, "/")
        If (chkREQSDockUse.Checked) Then
            strTemplatePath = Application.StartupPath & "\Template\" & strShipSheet(1)
        Else
            strTemplatePath = Application.StartupPath & "\Template\" & strShipSheet(0)
        End If
        ' A missing template stops the preview before any control object is built, and the message
        ' shows the full path that was looked for.
        If Not (File.Exists(strTemplatePath)) Then
            glbMSG = setIfLangText("Not exists export template Excel." & vbCrLf & _
                         "File : " & strTemplatePath, _
                         "エクセルテンプレートが見つかりません。" & vbCrLf & _
                         "ファイル : " & strTemplatePath)
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, _
                                glbAppInfo.TITLE, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation, _
                                CType(-1, MessageBoxDefaultButton))
            Exit Sub
        End If

        shipsRequisCtrl = New clsShipsRequisCtrl()
        shipsRequisCtrl.p_DBTYPE = glbAppInfo.DB_TYPE
        shipsRequisCtrl.p_ReqsN = txtREQSNo.Text
        ' The ship value is read from column 1 of the row currently active in the ship grid.
        shipsRequisCtrl.p_Ship = sprSHIP.Sheets(0).Cells(sprSHIP.Sheets(0).ActiveRowIndex, 1).Value
        ' Before completion the made-on box is empty, so the current time is passed. After
        ' completion the stamped date from the Complete handler is parsed back.
        shipsRequisCtrl.p_MadeOn = IIf(txtlREQSMadeOn.Text = "", Now, convStrDate(txtlREQSMadeOn.Text))
        shipsRequisCtrl.p_CAPNAME = getPersonName(98)
        shipsRequisCtrl.p_CENAME = getPersonName(99)
        shipsRequisCtrl.p_LOGINNAME = glbAppInfo.USER
        shipsRequisCtrl.p_REMARKSFLD = "ordr_comment"
        ' The control is told which order field holds remarks and that up to 100 characters of it
        ' are used.
        shipsRequisCtrl.p_REMARKSLEN = 100
        ' Equipment data must be loaded from the common database before Preview or Export reads
        ' the sheet data.
        Call shipsRequisCtrl.setEquipToSheetData(glbCNN_CMNDB, glbAppInfo.SHIP_ID)
        Call shipsRequisCtrl.Preview(Me, sprREQS, strTemplatePath, glbCNN_SHPDB,
                                     glbCompanyID, glbAppInfo.SHIP_ID, glbAppInfo.INIT_DEPT)
    End Sub

    ''' <summary>
    ''' Same template choice and control setup as the preview handler, but the result is written to
    ''' a file the user picks, and the chosen folder is remembered.
    ''' </summary>
    Private Sub btnREQSShipsR_E_Click(sender As Object, e As EventArgs) Handles btnREQSShipsR_E.Click

        Dim strTemplatePath As String
        Dim strExportTemplate As String
        Dim strExportPath As String
        Dim strREQSFilename As String
        Dim shipsRequisCtrl As clsShipsRequisCtrl
        Dim strShipSheet() As String

        strExportTemplate = getOptionValue("OPTION_STR2")
        strShipSheet = Split(strExportTemplate, "/")
        If (chkREQSDockUse.Checked) Then
            strTemplatePath = Application.StartupPath & "\Template\" & strShipSheet(1)
        Else
            strTemplatePath = Application.StartupPath & "\Template\" & strShipSheet(0)
        End If
        If Not (File.Exists(strTemplatePath)) Then
            glbMSG = setIfLangText("Not exists export template Excel." & vbCrLf & _
                         "File : " & strTemplatePath, _
                         "エクセルテンプレートが見つかりません。" & vbCrLf & _
                         "ファイル : " & strTemplatePath)
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, _
                                glbAppInfo.TITLE, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation, _
                                CType(-1, MessageBoxDefaultButton))
            Exit Sub
        End If

        'Export保存先フォルダの初期値を取得する
        strExportPath = mdlCommon.GetINIValue("PATH", "MARS", "")
        If Not (System.IO.Directory.Exists(strExportPath)) Then
            strExportPath = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        End If
        'ファイル名の初期値を設定する
        strREQSFilename = txtREQSNo.Text & ".xls"
        'ダイアログボックスの設定
        With Me.SaveFileDialog
            .Filter = "Ship's requisition Files (*.xls)|*.xls"
            .InitialDirectory = strExportPath
            .AddExtension = True
            .FileName = strREQSFilename
        End With

        'ダイアログを表示してキャンセルで戻る
        If (SaveFileDialog.ShowDialog(Me)) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        'ダイアログで指定されたファイルパスを取得
        With SaveFileDialog
            strREQSFilename = .FileName
            strExportPath = System.IO.Path.GetDirectoryName(strREQSFilename)
        End With
        'エクスポート先フォルダを保存する
        Call mdlCommon.SetINIValue("PATH", "MARS", strExportPath, "")

        shipsRequisCtrl = New clsShipsRequisCtrl()
        shipsRequisCtrl.p_DBTYPE = glbAppInfo.DB_TYPE
        shipsRequisCtrl.p_ReqsN = txtREQSNo.Text
        shipsRequisCtrl.p_Ship = sprSHIP.Sheets(0).Cells(sprSHIP.Sheets(0).ActiveRowIndex, 1).Value
        shipsRequisCtrl.p_MadeOn = IIf(txtlREQSMadeOn.Text = "", Now, convStrDate(txtlREQSMadeOn.Text))
        shipsRequisCtrl.p_CAPNAME = getPersonName(98)
        shipsRequisCtrl.p_CENAME = getPersonName(99)
        shipsRequisCtrl.p_LOGINNAME = glbAppInfo.USER
        shipsRequisCtrl.p_REMARKSFLD = "ordr_comment"
        shipsRequisCtrl.p_REMARKSLEN = 100
        Call shipsRequisCtrl.setEquipToSheetData(glbCNN_CMNDB, glbAppInfo.SHIP_ID)

        Cursor = Cursors.WaitCursor
        ' Export returns True or False, and the message is chosen from that result. The wait
        ' cursor is restored before the message box opens.
        If shipsRequisCtrl.Export(glbCNN_SHPDB, glbCompanyID, glbAppInfo.SHIP_ID, glbAppInfo.INIT_DEPT,
                                  glbORDERListId, strREQSFilename, strTemplatePath) Then
            glbMSG = setIfLangText("Data export has been completed.",
                         "エクスポートは正常に終了しました。")
        Else
            glbMSG = setIfLangText("Data export was abnormal.",
                         "エクスポートは失敗しました。")
        End If
        Cursor = Cursors.Default
        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
        gclsMessageBox.Show(glbMSG, _
                            glbAppInfo.TITLE, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None, _
                            CType(-1, MessageBoxDefaultButton))
    End Sub

    Private Sub btnREQSSheet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnREQSSheet.Click

        Dim lRet As Short = 0

        ' Only results 1 and 2 are kept. Any other return value counts as success. A result of 2
        ' shows the failure message, and a result of 1 ends quietly with no message.
        Select Case ExportExcelFunction_SelectREQS()
            Case 2
                lRet = 2
            Case 1
                lRet = 1
        End Select
        If (lRet = 0) Then
            glbMSG = setIfLangText("Data export has been completed.",
                         "エクスポートは正常に終了しました。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, _
                                glbAppInfo.TITLE, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.None, _
                                CType(-1, MessageBoxDefaultButton))
        ElseIf (lRet = 2) Then
            glbMSG = setIfLangText("Data export was abnormal.",
                         "エクスポートは失敗しました。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, _
                                glbAppInfo.TITLE, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation, _
                                CType(-1, MessageBoxDefaultButton))
        End If

    End Sub

    ''' <summary>
    ''' One handler serves both Print and Preview. The clicked button decides p_preview, and
    ''' everything else about the report is the same.
    ''' </summary>
    Private Sub btnREQSPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnREQSPrint.Click, btnREQSPreview.Click

        Dim button As Button = CType(sender, Button)
        Dim dlgViewer As New dlgReportViewer()

        ' The viewer is created before the row check, so it is disposed on the empty-grid path
        ' too.
        If (sprREQS.Sheets(0).Rows.Count = 0) Then
            Call dlgViewer.Dispose()
            Exit Sub
        End If

        dlgViewer.p_targetReport = New arREQSPartsList()
        dlgViewer.p_preview = button.Equals(btnREQSPreview)

        ' ダイアログボックス表示
        Call dlgViewer.ShowDialog(Me)
        Call dlgViewer.Dispose()

    End Sub

    ''' <summary>
    ''' CheckedChanged fires for both the radio button losing the check and the one gaining it. Only
    ''' the newly checked one passes the rd.Checked test, so the list reloads once per switch.
    ''' </summary>
    Private Sub optView_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optREQSAll.CheckedChanged, optREQSST.CheckedChanged, optREQSCSMD.CheckedChanged

        Dim rd As RadioButton = CType(sender, RadioButton)

        If (glbSkipEvnt = True) Then Exit Sub

        If (rd.Checked = True) Then
            If rd.Equals(optREQSCSMD) Then
                ' Choosing CSMD first asks for a period. If that dialog is cancelled, the choice
                ' is reverted and the list is not reloaded.
                Dim result = dlgCSMDPeriod.ShowDialog(Me)
                If result = DialogResult.Cancel Then
                    ' glbSkipEvnt is held True while the buttons are set in code, so these changes
                    ' do not re-enter this handler. A stored choice of 2 restores ST; any other
                    ' value, including 3, falls back to All.
                    glbSkipEvnt = True
                    If (g_REQSselectopt = 2) Then
                        optREQSAll.Checked = False
                        optREQSST.Checked = True
                        optREQSCSMD.Checked = False
                    Else
                        optREQSAll.Checked = True
                        optREQSST.Checked = False
                        optREQSCSMD.Checked = False
                    End If
                    glbSkipEvnt = False
                    Exit Sub
                End If
            End If

            ' The list reloads before g_REQSselectopt is updated, so during the reload it still
            ' holds the previous choice.
            Call setREQSPartsList(1)

            If (rd.Equals(optREQSST)) Then
                g_REQSselectopt = 2
            ElseIf (rd.Equals(optREQSCSMD)) Then
                g_REQSselectopt = 3
            Else
                g_REQSselectopt = 1
            End If
        End If

    End Sub
#End Region

#Region " cmbCtrl "

    Private Sub cmbREQSCodeNo_DrawItem(sender As Object,
                                       e As System.Windows.Forms.DrawItemEventArgs) Handles cmbREQSCodeNo.DrawItem

        ' Drawing of combo entries is handed to the shared cmb_DrawItemSub helper with this
        ' combo's settings.
        Call cmb_DrawItemSub(sender, e, 3, poCombohaba)

    End Sub

    Private Sub cmbREQSCodeNo_DropDownClosed(sender As Object, e As System.EventArgs) Handles cmbREQSCodeNo.DropDownClosed

        ' A code number picked from the list is saved, and the dependent display is refreshed, as
        ' soon as the drop-down closes.
        Call updatePoUrgentDock()

    End Sub
#End Region

#Region " txtCtrl "
    Private Sub txtREQSNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtREQSNo.KeyPress

        Select Case e.KeyChar

            ' The filtered keys are the characters " * . / : < > ? \ and |. Swapping in Chr(0)
            ' drops the keystroke, which keeps the number usable as the export file name.
            Case Chr(34), Chr(42), Chr(46), Chr(47), Chr(58), Chr(60), Chr(62), Chr(63), Chr(92), Chr(124)
                e.KeyChar = Chr(0)

        End Select

    End Sub

    ''' <summary>
    ''' e.Cancel is never set, so focus always moves on. A rejected number is replaced by a
    ''' generated one and is not saved; only an accepted number reaches updateORDERList(2).
    ''' </summary>
    Private Sub txtREQSNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtREQSNo.Validating

        'OrderNoの重複確認
        If chkREQSNo(txtREQSNo.Text, 0, 0) Then
            glbMSG = setIfLangText("Requisition No. is ""New Requisition"" or already exists." & vbCrLf & _
                         "Please change ""Requisition No."".",
                                   "要求番号は初期値(""New Requisition"")のままか重複しています。" & vbCrLf & _
                                   "要求番号を変更してください。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, _
                                glbAppInfo.TITLE, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation, _
                                CType(-1, MessageBoxDefaultButton))
            txtREQSNo.Text = getREQSNo(0)
            txtREQSNo.SelectAll()
            Exit Sub
        End If

        'ORDRList 更新
        Call updateORDERList(2)
    End Sub

    Private Sub txtREQSRemark_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtREQSRemark.Leave

        ' Leaving the remark box puts the caret at the start and scrolls there, so a long remark
        ' is shown from its first line.
        txtREQSRemark.Select(0, 0)
        txtREQSRemark.ScrollToCaret()

    End Sub

    ''' <summary>
    ''' Remark and delivery port share this handler; each is saved whenever it is validated, whether
    ''' or not its text changed.
    ''' </summary>
    Private Sub txtREQS_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtREQSRemark.Validating, txtREQSDelivPort.Validating

        'ORDRList 更新
        Call updateORDERList(2)

    End Sub
#End Region

#Region " dtpCtrl "

    ''' <summary>
    ''' After a date is picked from the calendar, it is copied into the matching masked text box,
    ''' and the order list is saved.
    ''' </summary>
    Private Sub dtpREQSDelivFTDate_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpREQSDelvDateFrom.CloseUp, dtpREQSDelvDateTo.CloseUp

        Dim dtp As DateTimePicker = CType(sender, DateTimePicker)

        If (glbSkipEvnt = True) Then Exit Sub

        ' sender decides the target, so the From picker fills only the From text box and the To
        ' picker only the To box.
        If (sender.Equals(dtpREQSDelvDateFrom)) Then
            dtptREQSDelvDateFrom.Text = convDateStr(DECODE_Date(dtp.Value, 2))
        Else
            dtptREQSDelvDateTo.Text = convDateStr(DECODE_Date(dtp.Value, 2))
        End If
        'ORDRList 更新
        Call updateORDERList(2)

    End Sub

    Private Sub dtptREQSDelvDateFT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtptREQSDelvDateTo.Click, dtptREQSDelvDateFrom.Click

        Dim dtpt As MaskedTextBox = CType(sender, MaskedTextBox)

        ' Selecting the first ten characters on click means typed digits overwrite the whole date
        ' rather than being inserted into it.
        dtpt.SelectionStart = 0
        dtpt.SelectionLength = 10

    End Sub

    Private Sub dtptREQSDelivFTDate_Validating(ByVal sender As Object, _
                                                  ByVal e As System.ComponentModel.CancelEventArgs) Handles dtptREQSDelvDateTo.Validating, dtptREQSDelvDateFrom.Validating

        Dim dtpt As MaskedTextBox = CType(sender, MaskedTextBox)

        If (glbSkipEvnt = True) Then Exit Sub

        ' Text that IsDATE rejects is restored from the paired picker's value and reselected, and
        ' focus is returned. The order list is not updated for bad input.
        If Not (IsDate(dtpt.Text)) Then
            glbMSG = setIfLangText("Please input the date correctly.", "日付を正しく入力してください。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, _
                                glbAppInfo.TITLE, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation, _
                                CType(-1, MessageBoxDefaultButton))
            If (sender.equals(dtptREQSDelvDateFrom)) Then
                dtpt.Text = DECODE_Date(dtpREQSDelvDateFrom.Value, 6)
            Else
                dtpt.Text = DECODE_Date(dtpREQSDelvDateTo.Value, 6)
            End If
            dtpt.SelectionStart = 0
            dtpt.SelectionLength = 10
            dtpt.Focus()
            Exit Sub
        End If
        ' テーブル更新
        Call updateORDERList(2)

    End Sub

    Private Sub dtptREQSDelivFT_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtptREQSDelvDateTo.KeyPress, dtptREQSDelvDateFrom.KeyPress

        Dim dtpt As MaskedTextBox = CType(sender, MaskedTextBox)

        Dim KeyAscii As Integer = Asc(e.KeyChar)

        Select Case KeyAscii
            ' Only digits, Esc, space, backspace and "/" pass through to the masked box; Enter is
            ' handled separately and everything else is dropped.
            Case 48 To 57, 27, 32, 8, 47 '0~9, ESC, SPACE, BackSpace, "/"
                '入力した文字をそのまま渡す

            Case 13 '「Enter」押下
                ' Enter is swallowed, the typed text is pushed into the paired picker, and TAB
                ' then moves focus on. Moving focus also raises this box's Validating.
                e.Handled = True
                '日付入力欄なのでEnter押下時はカレンダー表示
                If (sender.equals(dtptREQSDelvDateFrom)) Then
                    dtpREQSDelvDateFrom.Value = convStrDate(dtpt.Text)
                Else
                    dtpREQSDelvDateTo.Value = convStrDate(dtpt.Text)
                End If
                SendKeys.Send("{TAB}")

            Case Else '上記以外の入力文字は無効として扱う
                e.KeyChar = Chr(0)
        End Select

    End Sub

#End Region

#Region " optCtrl "
    Private Sub optREQSRoutineUgent_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optREQSUrgent.CheckedChanged, optREQSRoutine.CheckedChanged

        ' Both Urgent and Routine raise this event on a switch, so updatePoUrgentDock runs twice
        ' per change unless glbSkipEvnt is set.
        If (glbSkipEvnt = True) Then Exit Sub

        ' ORDRListテーブル更新 ＆ 画面表示制御
        Call updatePoUrgentDock()

    End Sub

    Private Sub chkREQSDockUse_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkREQSDockUse.CheckedChanged

        If (glbSkipEvnt = True) Then Exit Sub

        ' ORDRListテーブル更新 ＆ 画面表示制御
        Call updatePoUrgentDock()

    End Sub
#End Region

#Region " sprREQS "
    Private Sub sprREQS_CellClick(ByVal sender As Object, _
                                  ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles sprREQS.CellClick

        ' Column 0 does two jobs. If its cell type is a check box, a click toggles row selection;
        ' otherwise a click opens the comment dialog for that row.
        Select Case e.Column
            Case 0
                If (e.ColumnHeader = False And e.RowHeader = False) Then
                    If TypeOf sprREQS.Sheets(0).Columns(e.Column).CellType Is CheckBoxCellType Then
                        'Select-Checkクリック
                        If glbAppInfo.AUTHOR = 5 Then
                            'その他の人はクリックできない
                            Exit Sub
                        End If
                        Call selectREQS(e.Row)
                    Else
                        'Commentクリック時
                        glbCommentMode = 1
                        ' Column 23 holds the comment ID that the comment dialog reads through
                        ' glbCommentID.
                        glbCommentID = CType(sprREQS.Sheets(0).GetValue(e.Row, 23), Long)
                        sprREQS.Sheets(0).ActiveRowIndex = e.Row
                        sprREQS.Sheets(0).AddSelection(e.Row, 0, 1, 1)
                        ' A Yes result marks the row with "∗" in column 0 and in column 30. Any
                        ' other result clears both, so the two columns always match after the
                        ' dialog.
                        If (dlgREQSComment.ShowDialog(Me) = Windows.Forms.DialogResult.Yes) Then
                            sprREQS.Sheets(0).SetValue(e.Row, 0, "∗")
                            sprREQS.Sheets(0).SetValue(e.Row, 30, "∗")
                        Else
                            sprREQS.Sheets(0).SetValue(e.Row, 0, "")
                            sprREQS.Sheets(0).SetValue(e.Row, 30, "")
                        End If
                    End If
                Else
                    If e.RowHeader Then
                        ' Clicking the row header in column 0 resets column widths through
                        ' setColumnWidth.
                        Call setColumnWidth(2, 1, True)
                    End If
                End If

            Case 6
                If e.ColumnHeader Then
                    ' Clicking the header of column 6 opens the TMSA dialog; clicks on its cells
                    ' do nothing here.
                    dlgTMSA.ShowDialog(Me)
                End If

        End Select

    End Sub

    Private Sub sprREQS_EditModeOn(ByVal sender As Object, ByVal e As System.EventArgs) Handles sprREQS.EditModeOn

        Dim pHandler As KeyPressEventHandler

        ' In permanent edit mode, keystrokes go to the editing control and not the grid. The
        ' filter is therefore hooked onto that control, and prv_KeyEventMapping stops it from
        ' being added twice.
        If (sprREQS.EditModePermanent = True) Then
            If (prv_KeyEventMapping = False) Then
                pHandler = New KeyPressEventHandler(AddressOf sprREQS_KeyPress)
                AddHandler sprREQS.EditingControl.KeyPress, pHandler
                prv_KeyEventMapping = True
            End If
        End If

    End Sub

    Private Sub sprREQS_EditModeOff(ByVal sender As Object, ByVal e As System.EventArgs) Handles sprREQS.EditModeOff

        Dim pHandler As KeyPressEventHandler

        If (sprREQS.EditModePermanent = True) Then
            If (prv_KeyEventMapping = True) Then
                pHandler = New KeyPressEventHandler(AddressOf sprREQS_KeyPress)
                ' RemoveHandler works with a new delegate because delegates to the same method on
                ' the same object compare equal. The flag is then cleared so the next EditModeOn
                ' can hook it again.
                RemoveHandler sprREQS.EditingControl.KeyPress, pHandler
                prv_KeyEventMapping = False
            End If
        End If

    End Sub

    Private Sub sprREQS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles sprREQS.KeyPress

        If (sprREQS.EditModePermanent = True) Then
            Dim KeyAscii As Integer = Asc(e.KeyChar)

            Select Case KeyAscii
                Case 48 To 57, 27, 32, 8 '0~9, ESC, SPACE, BackSpace
                    '入力した文字をそのまま渡す

                Case 13 '「Enter」押下
                    e.Handled = True
                    ' Enter moves down one row in the same column. On the last row it does
                    ' nothing, so focus never goes past the sheet.
                    If (sprREQS.Sheets(0).ActiveRowIndex + 1 < sprREQS.Sheets(0).RowCount) Then
                        sprREQS.Sheets(0).SetActiveCell(sprREQS.Sheets(0).ActiveRowIndex + 1, sprREQS.Sheets(0).ActiveColumnIndex)
                    End If

                Case Else '上記以外の入力文字は無効として扱う
                    e.KeyChar = Chr(0)
            End Select
        End If

    End Sub

    Private Sub sprREQS_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles sprREQS.LeaveCell

        Dim spr As FpSpread = CType(sender, FpSpread)

        If (sprREQS.EditModePermanent = True) Then
            ' In permanent edit mode, any cell move is redirected to column 16, so the cursor
            ' stays in the only editable column.
            If (e.NewColumn <> 16) Then
                e.NewColumn = 16
            End If
        End If

        ' The status bar shows the one-based row over the row count; for example, moving to row
        ' index 4 of 10 rows shows "5 / 10". Moves that would land off the sheet, such as to index
        ' -1, leave it unchanged.
        If Not (e.NewRow < 0 Or e.NewRow >= spr.Sheets(0).RowCount) Then
            stsDBSIZE.Text = (e.NewRow + 1).ToString + " / " + spr.Sheets(0).RowCount.ToString
            StatusStrip1.Refresh()
        End If

    End Sub

    Private Sub sprREQS_Change(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.ChangeEventArgs) Handles sprREQS.Change

        Dim spr As SheetView = sprREQS.Sheets(0)

        If (glbSkipEvnt = True) Then Exit Sub

        ' Only edits to column 16 are processed, and not while that column's cell type is
        ' read-only.
        If (e.Column = 16) Then
            If (CType(spr.Columns(e.Column).CellType, GeneralCellType).ReadOnly) Then
                '読み取り専用の場合
                Exit Sub
            End If

            ' Non-numeric input is replaced by 0 before inputORDR runs for the row, so it always
            ' receives a number.
            If Not IsNumeric(spr.ActiveCell.Value) Then
                spr.ActiveCell.Value = 0
            End If
            inputORDR(e.Row)
        End If

    End Sub

    Private Sub btnDELIVREQSNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDELIVREQSNo.Click

        ' The delivery-number dialog reads glbDELIVReqsMode, so the mode has to be set to
        ' DELIV_New before the dialog opens.
        glbDELIVReqsMode = EditMode.DELIV_New

        Cursor = Cursors.WaitCursor

        frmDELIVReqNo.ShowDialog(Me)

        Cursor = Cursors.Default

    End Sub

    'リストを表示
    Private Sub btnDELIVSelDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDELIVSelDate.Click
        ' Sets the history sort type to 1 before the delivery list dialog opens.
        glbDELIVHistorySortType = 1

        Cursor = Cursors.WaitCursor

        frmDELIVList.ShowDialog(Me)

        Cursor = Cursors.Default

    End Sub

    Private Sub btnDELIVSelParts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDELIVSelParts.Click

        ' When the button text is red, the click does nothing. Otherwise the parts list is loaded
        ' in mode 1 and the input flow is switched to match.
        If Not (btnDELIVSelParts.ForeColor = Color.Red) Then
            Call SetDELIVPartsList(1)
            Call setDELIVInputFrowMode(1)
        End If

    End Sub

    Private Sub btnDELIVInputQty_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDELIVInputQty.Click

        Dim lRecCnt As Long

        If (btnDELIVInputQty.ForeColor <> Color.Red) Then
            ' Quantity input starts only when getDelivHistoryckNum finds at least one history
            ' record for the current delivery list. Then the list and input flow switch to mode 2
            ' and cell editing begins in the delivery grid.
            lRecCnt = getDelivHistoryckNum(glbDELIVListId)
            If lRecCnt > 0 Then
                Call SetDELIVPartsList(2)
                Call setDELIVInputFrowMode(2)
                sprDELIV.StartCellEditing(e, False)
            End If
        End If

    End Sub

#End Region

End Class
