Imports log4net

''' <summary>
''' 処理中ダイアログ(dlgProgress)の表示・消去
''' Shows dlgProgress without blocking while a long export/import runs, and closes it again.
''' msgType picks the caption and message (glbWaitMsgNo: 1,2 export / 3,4 import / 5 save).
''' </summary>
Public Class clsProgress

    Private Shared ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>表示するメッセージ種別(glbWaitMsgNo)。0 のときは呼び出し元が設定した glbWaitMsgNo のまま</summary>
    Public msgType As Integer = 0

    Private m_dlg As dlgProgress

    ''' <summary>
    ''' 処理中ダイアログを表示する
    ''' </summary>
    Public Sub dlgProgress_Start()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        If msgType <> 0 Then glbWaitMsgNo = msgType
        m_dlg = New dlgProgress
        m_dlg.Show()
        m_dlg.Refresh()
        Application.DoEvents()

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' 処理中ダイアログを閉じる（複数回呼ばれても可）
    ''' </summary>
    Public Sub dlgProgress_End()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        If m_dlg IsNot Nothing Then
            If Not m_dlg.IsDisposed Then m_dlg.Close()
            m_dlg = Nothing
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

End Class
