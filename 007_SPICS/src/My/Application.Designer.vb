Option Strict On
Option Explicit On

' ******************************************************************
' * Visual Basic アプリケーション フレームワーク（Application.myapp）*
' *   スタートアップ フォーム : frmSplash（ログイン画面）            *
' *   シャットダウン モード   : すべてのフォームを閉じたとき         *
' *   (frmSplash, frmGuide は次の画面を開いてから自分を破棄する)     *
' ******************************************************************
Namespace My

    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterAllFormsClose
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.SPICS.frmSplash
        End Sub

    End Class

End Namespace
