' Shows a modal-style wait dialog whose title and message are picked in the Load handler from the
' global glbWaitMsgNo, in English or Japanese through setIfLangText. The caller must set
' glbWaitMsgNo before the form loads, because Load reads it only once. The constructor only
' applies the Japanese text setup. Load then resets the progress bar to a 0 to 100 range.
Imports System.ComponentModel
Imports System.Reflection
Imports log4net

Public Class dlgProgress

    ''' <summary>
    ''' ログオブジェクト
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    Public Sub New()

        MyBase.New()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        '■ この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        '言語対応
        If glbAppInfo.LANG = eLANG.JP Then
            ' The Japanese text setup is applied here, before Load sets the final captions, and
            ' only when the application language is Japanese.
            setJText(Me, "", True, 0.0F)
            setJText(Me.lblWait, "", True, 0.0F)
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

    Private Sub dlgProgress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Codes 1 and 2 mean export, 3 and 4 mean import, and 5 means save. Codes 2, 4 and 5 also
        ' hide the progress bar. Any other value keeps the designer captions and the visible bar.
        Select Case glbWaitMsgNo
            Case 1, 2
                Me.Text = setIfLangText("Export", "エクスポート")
                Me.lblWait.Text = setIfLangText("Now exporting. ................. Please wait for a while.", "エクスポート中です。 ......... しばらくお待ちください。")

                If glbWaitMsgNo = 2 Then
                    Me.ProgressBar1.Visible = False
                End If

            Case 3, 4

                Me.Text = setIfLangText("Import", "インポート")
                Me.lblWait.Text = setIfLangText("Now importing. ................. Please wait for a while.", "インポート中です。 ......... しばらくお待ちください。")

                If glbWaitMsgNo = 4 Then
                    Me.ProgressBar1.Visible = False
                End If

            Case 5
                Me.Text = setIfLangText("Save", "保存")
                Me.lblWait.Text = setIfLangText("Now data saving. ................. Please wait for a while.", "データ保存中です。 ......... しばらくお待ちください。")
                Me.ProgressBar1.Visible = False
        End Select

        '共通
        Me.ProgressBar1.Minimum = 0
        ' This runs for every code, including those that hide the bar, so callers can always
        ' report progress as a percentage from 0 to 100.
        Me.ProgressBar1.Maximum = 100
        Me.ProgressBar1.Value = 0

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

    Private Sub dlgProgress_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The form disposes itself on close, so callers must not reuse the instance after closing
        ' it.
        Me.Dispose()
    End Sub
End Class
