Imports log4net

''' <summary>
''' 本船からのインポート画面（本社）：ファイル選択、取り込むデータの選択、インポート実行
''' Picks the ship's export archive when it opens (selectImpFile; an automatic import brings its
''' own file). The boxes choose the parts ImportFunction takes in: requisitions, deliveries,
''' consumption, master data and IHM data.
''' </summary>
Partial Public Class dlgImport_HQS

    Public Sub New()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        If glbAppInfo.LANG = 1 Then
            setJText(Me, "インポート", True, 0.0F)
            setJText(lblGuide, "本船システムから取り込むデータを選択してください。", True, 0.0F)
            setJText(chkREQS, "発注", True, 0.0F)
            setJText(chkDELIV, "受領", True, 0.0F)
            setJText(chkCSMD, "消費", True, 0.0F)
            setJText(chkMaster, "マスタデータ（部品・倉庫品・機器）", True, 0.0F)
            setJText(chkIHMData, "IHMデータ", True, 0.0F)
            setJText(btnOK, "インポート", True, 0.0F)
            setJText(btnCancel, "閉じる", True, 0.0F)
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    Private Sub dlgImport_HQS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ProgBar.Visible = False
        ' Label1 is cleared on every opening.
        Label1.Text = ""

        ' インポートファイルの選択（自動インポート時は選択済み）
        If m_AutoIMP = False Then
            ' 自動取込(glbAutoImpFlg)は受信済みの最新ファイル、それ以外はファイルを選択する
            If If(glbAutoImpFlg, selectEmailImpFile(glbAppInfo.INIT_DEPT), selectImpFile(Me, glbAppInfo.INIT_DEPT)) = False Then
                ' If no file is chosen, or no received file is found, the dialog closes from Load
                ' with Cancel before it is shown.
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
                Exit Sub
            End If
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' ImportFunction reads the check boxes. frmMain_HQS ticks them on this dialog's default
    ''' instance before ShowDialog, and Load leaves them as set.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' 失敗時はメッセージ表示済み。画面は開いたままにする
        If ImportFunction() Then
            ' OK is set only when ImportFunction returns True, so the caller can tell an import
            ' from a cancel.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel leaves the database as it was.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
