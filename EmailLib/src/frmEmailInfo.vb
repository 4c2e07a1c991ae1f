Option Strict Off
Option Explicit On

''' <summary>
''' メール設定画面 (Outlook: 送信元アドレスとプロファイル / メールサーバー: 送信元アドレス、SMTP サーバー、
''' ポート、SSL、ユーザー、パスワード)。OK で DialogResult.OK を返し、保存は clsSetEmailInfo が行う。
''' </summary>
Friend Class frmEmailInfo

    Friend Sub New(ByVal p_Server As Boolean)
        InitializeComponent()
        ' Outlook の設定ではサーバー欄を、メールサーバーの設定ではプロファイル欄を隠す
        lblProfile.Visible = Not p_Server
        txtProfile.Visible = Not p_Server
        For Each c As Control In New Control() {lblServer, txtServer, lblPort, numPort, chkSSL, lblUser, txtUser, lblPwd, txtPwd}
            c.Visible = p_Server
        Next
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' ShowDialog in clsSetEmailInfo.EditInfo returns this result; only OK leads to a write.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        ' Cancel makes EditInfo return False without touching the database.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
