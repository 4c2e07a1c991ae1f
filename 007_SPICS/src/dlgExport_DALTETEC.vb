Imports log4net

''' <summary>
''' 本社へのエクスポート画面（本船 メニューの発注・受領・年報の書出ボタン）
''' glbExportMode (1: requisitions, 2: deliveries, 3: annual report) ticks the data to export.
''' [Export] writes the requisition sheet in the Excel method (OPTION_FLAG14 = 1, requisitions:
''' ExportExcelFunction_SelectREQS), else the export archive for the office (ExportFunction).
''' </summary>
Partial Public Class dlgExport_DALTETEC

    Private Shared ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    Public Sub New()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        If glbAppInfo.LANG = 1 Then
            setJText(Me, "エクスポート", True, 0.0F)
            setJText(lblGuide, "本社システムへ書き出すデータを選択してください。", True, 0.0F)
            setJText(chkREQS, "発注", True, 0.0F)
            setJText(chkDELIV, "受領", True, 0.0F)
            setJText(chkARPT, "年次報告", True, 0.0F)
            setJText(chkCSMD, "消費", True, 0.0F)
            setJText(chkMaster, "マスタデータ（部品・倉庫品・機器）", True, 0.0F)
            setJText(chkIHMData, "IHMデータ", True, 0.0F)
            setJText(btnOK, "エクスポート", True, 0.0F)
            setJText(btnCancel, "閉じる", True, 0.0F)
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    Private Sub dlgExport_DALTETEC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' 書出別の初期選択
        chkREQS.Checked = (glbExportMode = 1)
        chkDELIV.Checked = (glbExportMode = 2)
        chkARPT.Checked = (glbExportMode = 3)
        ProgBar.Visible = False
    End Sub

    Private Sub dlgExport_DALTETEC_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The mode is reset on every close, so a later opening depends only on what the calling
        ' button sets.
        glbExportMode = 0
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim ret As Boolean

        ' With the Excel option set and requisitions ticked, only the Excel requisition sheet is
        ' written, and no other ticked box is exported by this click.
        If glbAppOpt.valExcelImpExp = 1 AndAlso chkREQS.Checked Then
            ' Excel 様式の発注書（0:正常 1:キャンセル 2:異常）
            ret = (ExportExcelFunction_SelectREQS() = 0)
        Else
            ret = ExportFunction()
        End If
        ' The bar is hidden whichever method ran and whatever it returned.
        ProgBar.Visible = False

        ' 失敗・キャンセル時は画面を開いたままにする
        If ret Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            ' DialogResult OK is set before Close so that the caller can tell a finished export
            ' from a cancel.
            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
