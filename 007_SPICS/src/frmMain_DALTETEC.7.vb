' Partial main-menu form code that declares the buttons of the sixth menu group, puts Japanese
' captions on the menu screen, and handles the parts, history and IHM tabs.
' setJpLangMenuTabDALTETEC rewrites the spreadsheet headers and the captions of every menu group.
' Each Excel button turns the checked radio option into a fixed label and passes it, with the
' matching spreadsheet, to an export routine. The IHM append, modify and view buttons open the
' same modal frmIHMPartsDetail and differ only in the value they first write to the shared
' glbIHMOpenMode. Print and preview share one handler and are told apart by the sender.
Partial Public Class frmMain_DALTETEC
    Inherits System.Windows.Forms.Form

#Region " 自動生成数値型の宣言 "
#End Region

#Region " コントロール "
    ''' <summary>
    ''' Group box and buttons of the auxiliary-functions menu group; they are declared WithEvents so
    ''' Handles clauses can attach to them, and they get their captions in setJpLangMenuTabDALTETEC.
    ''' </summary>
    Public WithEvents grpMenu6 As System.Windows.Forms.GroupBox
    Public WithEvents btnBackupRestore As System.Windows.Forms.Button
    Public WithEvents btnReviewHistory As System.Windows.Forms.Button
    Public WithEvents btnCTRL As System.Windows.Forms.Button
    Public WithEvents btnUpdateMaster As System.Windows.Forms.Button
    Public WithEvents btnPASSWD As System.Windows.Forms.Button
    Public WithEvents btnUpdateParts As System.Windows.Forms.Button
#End Region


#Region " 言語対応 "
#Region " メニュー画面(日本語) "
    ''' <summary>
    ''' メニュー画面に使用されてる英文を日本語に変更
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setJpLangMenuTabDALTETEC()

        ' Trace entry log that takes the method name through reflection; it pairs with the END
        ' line at the bottom so the log shows where this method starts and ends.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        '船データスプレッド
        With sprSHIP.Sheets(0).ColumnHeader
            ' Only header columns 1 to 3 get visible text; column 4 keeps its caption, and column
            ' 5 gets a cell note rather than header text.
            .Cells(0, 1).Text = "船名"
            .Cells(0, 2).Text = "コード"
            .Cells(0, 3).Text = "就航日"
            .Cells(0, 5).Note = "インポートデータ受信通知"
        End With

        '入出力履歴スプレッド
        setJText(grpIMPEXPH, "インポートとエクポートの履歴", True, 0.0F)
        ' The header has two rows: row 0 holds group titles and row 1 holds sub-captions. For
        ' example, column 2 carries the order-data-period title in row 0, with start in (1,2) and
        ' end in (1,3) below it.
        With sprIMPEXPH.Sheets(0).ColumnHeader
            .Cells(0, 0).Text = "データ入出力日"
            .Cells(1, 0).Text = "インポート"
            .Cells(1, 1).Text = "エクスポート"
            .Cells(0, 2).Text = "発注データ期間"
            .Cells(1, 2).Text = "開始日"
            .Cells(1, 3).Text = "終了日"
            .Cells(0, 4).Text = "受領データ期間"
            .Cells(1, 4).Text = "開始日"
            .Cells(1, 5).Text = "終了日"
            ' vbCrLf splits each caption into two lines inside the same header cell; columns 6 and
            ' 7 get only a row-0 caption.
            .Cells(0, 6).Text = "ﾏｽﾀｰ" & vbCrLf & "ﾃﾞｰﾀ"
            .Cells(0, 7).Text = "送信" & vbCrLf & "ｽﾃｰﾀｽ"
        End With

        '不足している重要機器の部品リスト表示の案内
        lblMenuNote.Text = "　　　" & "が、この欄にある場合は、ここをクリックして" &
                        "不足している重要機器の部品リストを表示してください。"

        ' Every remaining caption uses the same setJText call with the same trailing arguments and
        ' changes only the control and the text.
        setJText(grpDEPT, "所掌区分", True, 0.0F)
        setJText(optDeptDECK, "甲板部", True, 0.0F)
        setJText(optDeptENG, "機関部", True, 0.0F)
        setJText(btnMenuPRT, "印刷", True, 0.0F)
        setJText(btnMenuPrv, "プレビュー", True, 0.0F)
        setJText(btnEnd, "終了", True, 0.0F)
        setJText(grpMenu1, "部品消費時", True, 0.0F)
        setJText(btnInputCSMDPartsQTY, "消費部品名および数量の入力", True, 0.0F)
        setJText(grpMenu2, "部品発注処理", True, 0.0F)
        setJText(btnMakeRequisition, "部品発注シートの作成", True, 0.0F)
        setJText(btnExportRQS, "データのエクスポート", True, 0.0F)
        setJText(grpMenu3, "本社データ受信時", True, 0.0F)
        setJText(btnImportRQS, "データのインポート", True, 0.0F)
        setJText(btnChkAssess, "査定結果の確認", True, 0.0F)
        setJText(grpMenu4, "部品受領時", True, 0.0F)
        setJText(btnInputDLV, "受領部品の数量の入力", True, 0.0F)
        setJText(btnExportDLV, "データのエクスポート", True, 0.0F)
        setJText(grpMenu5, "毎年度末作業", True, 0.0F)
        setJText(btnPrINTOutParts, "部品リストの印刷", True, 0.0F)
        setJText(lblMenuONHND, "部品在庫数の確認", True, 0.0F)
        setJText(btnMakeARPR, "年次報告書の作成", True, 0.0F)
        setJText(btnExportARPT, "データのエクスポート", True, 0.0F)
        setJText(grpMenu6, "補助機能", True, 0.0F)
        setJText(btnUpdateParts, "部品リストの更新", True, 0.0F)
        setJText(btnUpdateMaster, "マスターデータの更新", True, 0.0F)
        setJText(btnReviewHistory, "履歴参照", True, 0.0F)
        setJText(btnPASSWD, "パスワードの変更", True, 0.0F)
        setJText(btnCTRL, "画面設定の変更", True, 0.0F)
        setJText(btnBackupRestore, "データベースのバックアップと復元", True, 0.0F)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub
#End Region

#End Region

#Region " Part Tab "

    ''' <summary>
    ''' 部品リストのエクセル出力(機関士用)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnExcel.Click

        ' チェックボタンが選択された情報の取得
        Dim selectedButtonName As String
        ' Only these two options lead to an export. With neither checked, the GoTo skips
        ' ExportParts and the click does nothing.
        If optPartsAll.Checked Then                                 '全機器部品選択
            selectedButtonName = "AllPartsList"
        ElseIf optPartsUndlv.Checked Then                           '未受領部品選択時
            selectedButtonName = "UndeliveredPartsList"
        Else
            GoTo BTN_PARTS_EXCEL_CLICK_EXIT
        End If

        ' エクセル出力
        Call ExportParts(sprParts, selectedButtonName)

' Common exit label for the skip path; no statement follows it.
BTN_PARTS_EXCEL_CLICK_EXIT:
    End Sub

#End Region

#Region " History Tab "

    ''' <summary>
    ''' リストのエクセル出力
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnHISTORYExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnHISTORYExcel.Click

        Dim selectedButtonName As String

        ' Same pattern as the parts export: requisition history or delivered history. If neither
        ' is checked, ExportHistory is never called.
        If optHISTORYReqs.Checked Then          '発注履歴表ボタンがチェックされている場合
            selectedButtonName = "RequisitionHistory"
        ElseIf optHISTORYDeliv.Checked Then     '受領履歴表ボタンがチェックされている場合
            selectedButtonName = "DeliveredHistory"
        Else
            GoTo BTN_HISTORY_EXCEL_CLICK_EXIT
        End If

        Call ExportHistory(sprHISTORY, selectedButtonName)

BTN_HISTORY_EXCEL_CLICK_EXIT:
    End Sub


#End Region

#Region " Confirm IHM Tab "

#Region "　メニュー画面へ戻るメソッド "
    ''' <summary>
    ''' メニュー画面へ戻るメソッド
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnIHMMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnIHMMenu.Click

        ' Returns to the menu by selecting tabMenu; this handler saves and clears nothing on the
        ' IHM tab.
        tabMain.SelectedTab = tabMenu

    End Sub
#End Region

#Region "　PreviewPrint画面を表示するメソッド "
    ''' <summary>
    ''' Preview画面を表示する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnIHMPDD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnIHMDPD.Click

        ' The view, modify and append buttons open the same modal detail form and differ only in
        ' the mode stored here first, so any new way to open that form should set glbIHMOpenMode
        ' before ShowDialog.
        glbIHMOpenMode = EIHMOpenmode.VIEW
        frmIHMPartsDetail.ShowDialog(Me)

    End Sub
#End Region

#Region "　修正メソッド(1行)"
    ''' <summary>
    ''' 修正
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnIHMModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnIHMModify.Click

        ' Same form as the view button, opened after the mode is set to MODIFY.
        glbIHMOpenMode = EIHMOpenmode.MODIFY
        frmIHMPartsDetail.ShowDialog(Me)

    End Sub
#End Region

#Region "　追加メソッド"
    ''' <summary>
    ''' 追加メソッド
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnIHMAppend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnIHMAppend.Click

        ' Same form again, opened after the mode is set to APPEND.
        glbIHMOpenMode = EIHMOpenmode.APPEND
        frmIHMPartsDetail.ShowDialog(Me)

    End Sub
#End Region

#Region "　削除メソッド(複数行)"
    ''' <summary>
    ''' 削除メソッド
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnIHMDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnIHMDelete.Click

        'データがない場合, 処理を終了する
        If (sprIHM.Sheets(0).Rows.Count = 0) Then
            ' With no rows on the sheet, the handler returns before deleteIHMParts runs.
            Exit Sub
        End If

        '選択されている行を削除する
        Call deleteIHMParts()

    End Sub
#End Region

#Region "　印刷・プレビュー "
    ''' <summary>
    ''' 印刷・プレビュー
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnIHMPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnIHMPreview.Click, btnIHMPrint.Click

        'クリックされたボタンを取得する
        Dim btn As Button = CType(sender, Button)

        '[印刷]ダイアログを定義
        Dim reportViewer As dlgReportViewer = New dlgReportViewer

        'データがない場合, 処理を終了する
        If (sprIHM.Sheets(0).Rows.Count = 0) Then

            ' The viewer was created before the row check, so this early-exit path must dispose it
            ' itself.
            Call reportViewer.Dispose()

            Exit Sub
        End If

        ' A new report object is made on each click and is disposed right after the dialog closes.
        reportViewer.p_targetReport = New arIHMPartsList()

        'プレビューモードかどうかを判別する
        reportViewer.p_preview = btn.Equals(btnIHMPreview)

        ' ShowDialog blocks until the viewer closes, so both Dispose calls below run only after
        ' the user is done. p_preview was set true for the preview button and false for the print
        ' button.
        reportViewer.ShowDialog(Me)
        ' The report is disposed before the viewer that holds it.
        Call reportViewer.p_targetReport.Dispose()
        Call reportViewer.Dispose()

    End Sub
#End Region

#Region "　ラジオボタン"
    ''' <summary>
    ''' ラジオボタンがクリックされた時の表示動作
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub opt_PartCheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles _
        optIHMPartⅢ_4.CheckedChanged,
        optIHMPartⅠ_3.CheckedChanged,
        optIHMPartⅡ_1.CheckedChanged,
        optIHMPartⅢ_1.CheckedChanged,
        optIHMPartⅢ_3.CheckedChanged,
        optIHMPartⅢ_2.CheckedChanged,
        optIHMPartⅠ_2.CheckedChanged,
        optIHMPartⅠ_1.CheckedChanged

        'クリックされたラジオボタンオブジェクトを定義
        Dim radioButton As RadioButton = CType(sender, RadioButton)

        'イベントをスキップし, ボタンがクリックされているか確認する
        If (Not (glbSkipEvnt) AndAlso radioButton.Checked) Then

            '画面にデータを表示させる
            Call setIHMList()
        End If

    End Sub
#End Region

#Region "　スプレッドシート "
    ''' <summary>
    ''' スプレッドシートがクリックされた時に行われる動作
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub sprIHM_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) _
        Handles sprIHM.CellClick

        '列ヘッダーがクリックされた場合
        If (e.ColumnHeader) Then

            Select e.Column
                ' A header click on column 0 changes column widths only when RowHeader is also
                ' reported; otherwise nothing happens for column 0.
                Case 0

                    '行のヘッダーがクリックされた場合
                    If (e.RowHeader) Then

                        '列幅を変更する
                        Call setColumnWidth(9, 1, True)

                        ' Ends the handler once the widths are set.
                        Exit Sub

                    End If
                ' A header click on column 9 opens dlgTMSA as a modal dialog owned by this form.
                Case 9

                    'メモ画面を表示
                    dlgTMSA.ShowDialog(Me)
            End Select

        End If

    End Sub
#End Region

#Region "　Excel出力"
    ''' <summary>
    ''' IHM部品リストをExcel形式で出力する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnIHMExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnIHMExcel.Click

        ' チェックボタンが選択された情報の取得
        Dim selectedButtonName As String
        ' The options are tested in this fixed order and the first checked one sets the label.
        ' Unlike the parts and history exports, having no option checked still exports, with
        ' "IHM_AllPart" as the label.
        If optIHMPartⅠ_1.Checked Then           'IHM Part I (1)ボタン選択時
            selectedButtonName = "IHM_PartI-1"
        ElseIf optIHMPartⅠ_2.Checked Then       'IHM Part I (2)ボタン選択時
            selectedButtonName = "IHM_PartI-2"
        ElseIf optIHMPartⅠ_3.Checked Then       'IHM Part I (3)ボタン選択時
            selectedButtonName = "IHM_PartI-3"
        ElseIf optIHMPartⅡ_1.Checked Then       'IHM Part Ⅱ(1)ボタン選択時
            selectedButtonName = "IHM_PartⅡ_1"
        ElseIf optIHMPartⅢ_1.Checked Then       'IHM Part Ⅲ(1)ボタン選択時
            selectedButtonName = "IHM_PartⅢ_1"
        ElseIf optIHMPartⅢ_2.Checked Then       'IHM Part Ⅲ(2)ボタン選択時
            selectedButtonName = "IHM_PartⅢ_2"
        ElseIf optIHMPartⅢ_3.Checked Then       'IHM Part Ⅲ(3)ボタン選択時
            selectedButtonName = "IHM_PartⅢ_3"
        ElseIf optIHMPartⅢ_4.Checked Then       'IHM Part Ⅲ(4)ボタン選択時
            selectedButtonName = "IHM_PartⅢ_4"
        Else                                    'ボタン未選択時
            selectedButtonName = "IHM_AllPart"
        End If

        'エクセル出力
        Call ExportIHMParts(sprIHM, selectedButtonName)

    End Sub
#End Region


#End Region

#Region "メンバー変数"


#End Region

    ''' <summary>
    ''' フォームの消滅時に行われる処理
    ''' </summary>
    ''' <param name="disposing"></param>
    ''' <remarks></remarks>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)

        ' Try/Finally makes sure MyBase.Dispose runs even if disposing the components throws.
        Try

            ' The component container is released only on an explicit Dispose call (disposing is
            ' True) and only if it was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If

        Finally
            MyBase.Dispose(disposing)
        End Try

    End Sub

End Class
