Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports BackupLib

''' <summary>
''' メール設定(ユーザー番号ごと)の編集
''' ADMAXC_EmailInf.mdb の EMAIL_INF1 (ID = [EMAIL] CID) を、Outlook 用(setParm)または
''' メールサーバー用(setParm3)の設定画面で編集する。mdb の場所は pINIFilePath の [DB] PATH。
''' </summary>
Public Class clsSetEmailInfo

    ' ******************************************************************
    ' * 定数                                                           *
    ' ******************************************************************
    Private Const EMAIL_DB As String = "ADMAXC_EmailInf.mdb"

    ' ******************************************************************
    ' * プロパティ                                                     *
    ' ******************************************************************
    ''' <summary>アプリケーションの起動パス</summary>
    Public Property pAppPath As String = ""
    ''' <summary>アプリケーション記号 (SPICSC)</summary>
    Public Property pAppSymbol As String = ""
    ''' <summary>画面のタイトル</summary>
    Public Property pApptitle As String = ""
    ''' <summary>設定ファイル (SPICSC.ini) のフルパス</summary>
    Public Property pINIFilePath As String = ""

    ''' <summary>
    ''' Outlook で送信するときの設定 (送信元アドレス、Outlook プロファイル)
    ''' </summary>
    ''' <param name="p_Owner">呼び出し元画面</param>
    ''' <param name="p_ID">ユーザー番号 (EMAIL_INF1.ID)</param>
    ''' <param name="p_Mode">0: 編集 (呼び出し側は 0 のみ)</param>
    Public Function setParm(ByVal p_Owner As Form, ByVal p_ID As Integer, ByVal p_Mode As Integer) As Boolean
        ' The Outlook variant: EditInfo with p_Server False shows the profile field and writes
        ' only MAIL_FROM and OUTLOOK_PROFILE.
        Return EditInfo(p_Owner, p_ID, False)
    End Function

    ''' <summary>
    ''' メールサーバー(SMTP)で送信するときの設定 (送信元アドレス、サーバー、ポート、SSL、ユーザー、パスワード)
    ''' </summary>
    ''' <param name="p_Owner">呼び出し元画面</param>
    ''' <param name="p_ID">ユーザー番号 (EMAIL_INF1.ID)</param>
    ''' <param name="p_Mode">0: 編集 (呼び出し側は 0 のみ)</param>
    Public Function setParm3(ByVal p_Owner As Form, ByVal p_ID As Integer, ByVal p_Mode As Integer) As Boolean
        ' The server variant writes the sender address and all SMTP fields, leaving
        ' OUTLOOK_PROFILE as stored.
        Return EditInfo(p_Owner, p_ID, True)
    End Function

    ''' <summary>
    ''' EMAIL_INF1 の行を読み込み、画面で編集して OK なら書き戻す
    ''' </summary>
    Private Function EditInfo(ByVal p_Owner As Form, ByVal p_ID As Integer, ByVal p_Server As Boolean) As Boolean
        ' The INI path is joined to the file name with no separator added, so [DB] PATH must end
        ' with one.
        Dim dbPath As String = GetINIValue("DB", "PATH") & EMAIL_DB

        ' The Jet 4.0 connection stays open while the dialog is shown, so the read, the insert and
        ' the update all use it.
        Using cnn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dbPath & ";")
            cnn.Open()
            Using dlg As New frmEmailInfo(p_Server)
                dlg.Text = pApptitle
                Using cmd As New OleDbCommand("SELECT * FROM EMAIL_INF1 WHERE ID=?", cnn)
                    cmd.Parameters.AddWithValue("ID", p_ID)
                    Using rd As OleDbDataReader = cmd.ExecuteReader()
                        ' With no stored row the dialog keeps its designer values; the row is only
                        ' created after OK.
                        If rd.Read() Then
                            dlg.txtFrom.Text = DbStr(rd("MAIL_FROM"))
                            dlg.txtProfile.Text = DbStr(rd("OUTLOOK_PROFILE"))
                            dlg.txtServer.Text = DbStr(rd("SMTP_SERVER"))
                            ' A Null port leaves the numeric control at its own value; a Null SSL
                            ' flag reads as unchecked.
                            If Not IsDBNull(rd("SMTP_PORT")) Then dlg.numPort.Value = CInt(rd("SMTP_PORT"))
                            dlg.chkSSL.Checked = Not IsDBNull(rd("SMTP_SSL")) AndAlso CBool(rd("SMTP_SSL"))
                            dlg.txtUser.Text = DbStr(rd("SMTP_USER"))
                            ' The stored password goes through Password_Func with RESET on reading
                            ' and with SET before writing back, so the two calls must stay paired.
                            dlg.txtPwd.Text = Password_Func("RESET", DbStr(rd("SMTP_PWD")))
                        End If
                    End Using
                End Using

                ' Cancel or closing the dialog returns False and nothing is written.
                If dlg.ShowDialog(p_Owner) <> DialogResult.OK Then Return False

                ' 行が無ければ作る (dlgOption が作った行は ID のみ)
                Using cmd As New OleDbCommand("SELECT COUNT(*) FROM EMAIL_INF1 WHERE ID=?", cnn)
                    cmd.Parameters.AddWithValue("ID", p_ID)
                    If CInt(cmd.ExecuteScalar()) = 0 Then
                        Using ins As New OleDbCommand("INSERT INTO EMAIL_INF1 (ID) VALUES (?)", cnn)
                            ins.Parameters.AddWithValue("ID", p_ID)
                            ins.ExecuteNonQuery()
                        End Using
                    End If
                End Using

                ' OleDb binds ? markers by position, not by parameter name, so the AddWithValue
                ' order must follow the SQL, with ID added last for the WHERE.
                Dim upd As OleDbCommand
                If p_Server Then
                    upd = New OleDbCommand("UPDATE EMAIL_INF1 SET MAIL_FROM=?, SMTP_SERVER=?, SMTP_PORT=?, SMTP_SSL=?, SMTP_USER=?, SMTP_PWD=? WHERE ID=?", cnn)
                    upd.Parameters.AddWithValue("MAIL_FROM", dlg.txtFrom.Text)
                    upd.Parameters.AddWithValue("SMTP_SERVER", dlg.txtServer.Text)
                    ' NumericUpDown.Value is a Decimal, so it is converted to Integer for the port
                    ' column.
                    upd.Parameters.AddWithValue("SMTP_PORT", CInt(dlg.numPort.Value))
                    upd.Parameters.AddWithValue("SMTP_SSL", dlg.chkSSL.Checked)
                    upd.Parameters.AddWithValue("SMTP_USER", dlg.txtUser.Text)
                    upd.Parameters.AddWithValue("SMTP_PWD", Password_Func("SET", dlg.txtPwd.Text))
                Else
                    upd = New OleDbCommand("UPDATE EMAIL_INF1 SET MAIL_FROM=?, OUTLOOK_PROFILE=? WHERE ID=?", cnn)
                    upd.Parameters.AddWithValue("MAIL_FROM", dlg.txtFrom.Text)
                    upd.Parameters.AddWithValue("OUTLOOK_PROFILE", dlg.txtProfile.Text)
                End If
                upd.Parameters.AddWithValue("ID", p_ID)
                upd.ExecuteNonQuery()
                upd.Dispose()
            End Using
        End Using
        Return True
    End Function

    ''' <summary>
    ''' 設定ファイル(pINIFilePath)の値を読む
    ''' </summary>
    Private Function GetINIValue(ByVal p_Section As String, ByVal p_Key As String) As String
        Dim buf As New System.Text.StringBuilder(256)
        ' INI読込用API は BackupLib の宣言を使う
        GetPrivateProfileString(p_Section, p_Key, "", buf, Convert.ToUInt32(buf.Capacity), pINIFilePath)
        Return buf.ToString()
    End Function

    Private Shared Function DbStr(ByVal p_Value As Object) As String
        ' DBNull becomes an empty string so the text boxes and updates never receive DBNull.
        If IsDBNull(p_Value) Then Return ""
        Return CStr(p_Value)
    End Function

End Class
