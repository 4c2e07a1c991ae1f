Imports log4net

''' <summary>
''' 本社からのインポート画面（本船）：ファイル選択、査定日範囲の表示、インポート実行
''' Picks the import file when it opens (selectImpFile; an automatic import brings its own file),
''' shows the assessed date range of an archive (chkImportMDBTable) and imports on [Import]:
''' ImportExcelFunction for the Excel method (OPTION_FLAG14 = 1), else ImportFunction.
''' </summary>
Partial Public Class dlgImport_DALTETEC

    Public Sub New()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        If glbAppInfo.LANG = 1 Then
            setJText(Me, "インポート", True, 0.0F)
            setJText(lblGuide, "本社システムから査定済みの発注データを取り込みます。", True, 0.0F)
            setJText(lblAssessd, "査定日", True, 0.0F)
            setJText(btnOK, "インポート", True, 0.0F)
            setJText(btnCancel, "閉じる", True, 0.0F)
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    Private Sub dlgImport_DALTETEC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ProgBar.Visible = False
        ' The assessed date labels start empty and stay empty unless the archive check fills them.
        lblAssessdFrom.Text = ""
        lblAssessdTo.Text = ""

        ' インポートファイルの選択（自動インポート時は選択済み）
        If m_AutoIMP = False Then
            ' 自動取込(glbAutoImpFlg)は受信済みの最新ファイル、それ以外はファイルを選択する
            If If(glbAutoImpFlg, selectEmailImpFile(glbAppInfo.INIT_DEPT), selectImpFile(Me, glbAppInfo.INIT_DEPT)) = False Then
                ' Closing from Load with Cancel ends the dialog before it is shown, and no import
                ' happens.
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
                Exit Sub
            End If
        End If

        ' 圧縮ファイル(.mdb)の場合は内容の確認と査定日範囲の表示。Excel の場合は取込み時に確認する
        If glbAppOpt.valExcelImpExp = 1 Then
            ' The Excel method reads no archive here, so the whole assessed date row is hidden
            ' rather than left blank.
            lblAssessd.Visible = False
            lblAssessdFrom.Visible = False
            lblSepa.Visible = False
            lblAssessdTo.Visible = False
        ElseIf chkImportMDBTable(g_ImportMDBFileL) = False Then
            ' If the archive fails the content check, the dialog closes with Cancel, the same as a
            ' cancelled file choice.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
            Exit Sub
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim ret As Boolean

        ' The same option decides both the check in Load and the import routine, so a file checked
        ' as an archive is always imported as an archive.
        If glbAppOpt.valExcelImpExp = 1 Then
            ret = ImportExcelFunction()
        Else
            ret = ImportFunction()
        End If
        ' The bar is hidden after either import, whether it succeeded or failed.
        ProgBar.Visible = False

        ' 失敗時はメッセージ表示済み。画面は開いたままにする
        If ret Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            ' OK is reported only after a successful import.
            Me.Close()
        End If
    End Sub

    Private Sub dlgImport_DALTETEC_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' 自動インポート(Timer3)は画面を閉じて終わる。次の取込はファイル選択から
        m_AutoIMP = False
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel imports nothing and leaves the chosen file untouched.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
