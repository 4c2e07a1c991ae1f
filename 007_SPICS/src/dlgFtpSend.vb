' Uploads the local .mdb database files to an FTP server from a confirmation dialog. Clicking OK
' connects with the settings in the INI file's FTP section, copies each top-level .mdb file in
' DB_PATH except the template into the configured remote directory, shows the result, then closes
' the connection and the dialog. The fields m_FtpClient and m_CurrentDirectory are set by
' FTP_Connect, needed by FTP_Upload and cleared by FTP_Close, so the calls must run in that order.
' The progress bar counts uploaded files.
Option Strict Off
Option Explicit On

Imports System.IO
Imports TKFP.Net
Imports TKFP.IO
Imports log4net

Public Class dlgFtpSend
    'ログ
    Private Shared ReadOnly log As ILog = LogManager.GetLogger([System].Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    Private m_FtpClient As FtpClient
    Private m_CurrentDirectory As TKFP.IO.DirectoryInfo

    ''' <summary>
    ''' When LANG is 1 the title, cancel button and prompt get Japanese text; otherwise the designer
    ''' texts stay.
    ''' </summary>
    Public Sub New()
        log.DebugFormat("[TRACE] BEGIN : {0}", [System].Reflection.MethodBase.GetCurrentMethod().Name)

        InitializeComponent()
        'コントロールにJTEXTをセット
        If glbAppInfo.LANG = 1 Then
            setJText(Me, "データベースのアップロード", True, 0.0F) 'ウインドウタイトル
            setJText(btnCancel, "キャンセル", True, 0.0F)
            setJText(lblTitle, "データベースをアップロードしてもよろしいですか?", True, 0.0F)
        End If

        log.DebugFormat("[TRACE] END : {0}", [System].Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The maximum of 100 is only provisional; FTP_Upload replaces it with the number of files
        ' found.
        ProgressBar1.Value = 0
        ProgressBar1.Maximum = 100
        ProgressBar1.Visible = True
        ' Both buttons stay disabled for the whole transfer, so the dialog can't be closed or
        ' started twice while it runs.
        btnCancel.Enabled = False
        btnOK.Enabled = False

        ' If the connection fails, no message box is shown and the dialog simply closes after
        ' FTP_Close.
        If FTP_Connect() = True Then
            If FTP_Upload() = True Then
                glbMSG = setIfLangText("Database upload has completed.", "アップロードは正常に終了しました。")
            Else
                glbMSG = setIfLangText("Database upload was abnormal.", "アップロードは失敗しました。")
            End If
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
        End If
        ' FTP_Close runs on every path, so the next upload builds a fresh client instead of
        ' reusing this one through FTP_Connect's early return.
        FTP_Close()

        ProgressBar1.Visible = False
        btnCancel.Enabled = True
        btnOK.Enabled = True
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Function FTP_Connect() As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", [System].Reflection.MethodBase.GetCurrentMethod().Name)
        'すでに接続されていれば完了
        If m_FtpClient IsNot Nothing Then
            ' The number in each Return trace tells which exit the function took.
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, [System].Reflection.MethodBase.GetCurrentMethod().Name)
            Return True
        End If

        Dim ftpIP As String
        Dim ftpPort As String
        Dim ftpUser As String
        Dim ftpPwd As String
        Dim ftpPath As String
        Dim BasicFtpLogon As BasicFtpLogon

        ' Every setting defaults to an empty string when the key is missing from the FTP section.
        ftpIP = GetINIValue("FTP", "FTP_IP", "")
        ftpPort = GetINIValue("FTP", "FTP_PORT", "")
        ' Only the user name and password pass through Password_Func; IP, port and path are used
        ' as read.
        ftpUser = Password_Func("RESET", GetINIValue("FTP", "FTP_User", ""))
        ftpPwd = Password_Func("RESET", GetINIValue("FTP", "FTP_Pwd", ""))
        ftpPath = GetINIValue("FTP", "FTP_Path", "")

        '=== ログオン情報 ===
        BasicFtpLogon = New BasicFtpLogon(ftpUser, ftpPwd)
        ' FTP_PORT must be numeric text; an empty or non-numeric value ends the connect attempt
        ' here.
        Dim portNo As Integer
        Try
            portNo = CInt(ftpPort)
        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.DebugFormat("[TRACE] Return {0} : {1}", 3, [System].Reflection.MethodBase.GetCurrentMethod().Name)
            Return False
        End Try
        ' The client is stored only after the port parses, so a bad port leaves the field Nothing.
        m_FtpClient = New FtpClient(BasicFtpLogon, ftpIP, portNo)
        m_FtpClient.ConnectionMode = ConnectionModes.Passive
        '=== リスト タイプの指定 ===
        m_FtpClient.ListType = ListType.Nlist
        '=== リスト キャッシュの有効期間 ===
        m_FtpClient.ListCacheValidityInterval = 60
        '=== ファイルシステム キャッシュの有効期間 ===
        m_FtpClient.FileSystemCacheValidityInterval = 60

        '=== 認証プロトコルの選択 ===
        m_FtpClient.AuthenticationProtocol = AuthenticationProtocols.Tls

        '=== MS DOS形式のリストフォーマットを指定 (ディレクトリ数が数千を越える場合に指定) ===
        m_FtpClient.ListDataLoader = New MsdosListDataLoader()

        '=== ファイル名の日本語に対応 ===
        m_FtpClient.FileNameCharset = "sjis"
        '=== ログを表示するためのデリゲート登録 ===
        AddHandler m_FtpClient.MessageReceive, AddressOf FtpClient_MessageReceive    ' ログの受信
        AddHandler m_FtpClient.MessageSend, AddressOf FtpClient_MessageSend          ' ログの送信
        '=== FTPサーバーに接続 ===
        'もしサーバーに接続できなければ終了
        If m_FtpClient.Connect() = False Then
            ' The failed client is closed and cleared so the early return at the top won't treat
            ' it as connected on a later call.
            m_FtpClient.Close()
            m_FtpClient = Nothing
            log.DebugFormat("[TRACE] Return {0} : {1}", 2, [System].Reflection.MethodBase.GetCurrentMethod().Name)
            Return False
        End If

        '暗号化サポートの場合、リストとファイルの送受信は暗号化
        If (m_FtpClient.IsEncrypted) Then
            m_FtpClient.IsListTransferEncrypted = True
            m_FtpClient.IsFileTransferEncrypted = True      'ファイル
        End If

        ' This remote directory is the base that FTP_Upload joins file names onto.
        m_CurrentDirectory = New TKFP.IO.DirectoryInfo(m_FtpClient, ftpPath)

        log.DebugFormat("[TRACE] END : {0}", [System].Reflection.MethodBase.GetCurrentMethod().Name)

        Return True

    End Function

    Private Sub FTP_Close()
        log.DebugFormat("[TRACE] BEGIN : {0}", [System].Reflection.MethodBase.GetCurrentMethod().Name)
        If m_FtpClient Is Nothing Then
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, [System].Reflection.MethodBase.GetCurrentMethod().Name)
            Return
        End If
        m_FtpClient.Close()
        m_FtpClient = Nothing
        ' The directory object is bound to the closed client, so it is dropped with it.
        m_CurrentDirectory = Nothing
        log.DebugFormat("[TRACE] END : {0}", [System].Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Both handlers are empty; server and client messages are received and discarded.
    ''' </summary>
    Private Sub FtpClient_MessageReceive(ByVal sender As Object, ByVal e As MessageArgs)
    End Sub

    Private Sub FtpClient_MessageSend(ByVal sender As Object, ByVal e As MessageArgs)
    End Sub


    Private Function FTP_Upload() As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", [System].Reflection.MethodBase.GetCurrentMethod().Name)
        'FTP未接続はエラー
        If (m_FtpClient Is Nothing) Then
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, [System].Reflection.MethodBase.GetCurrentMethod().Name)
            Return False
        End If

        Dim DBFiles() As String
        Dim sFileName As String
        Dim sDestName As String

        ' Only files directly in DB_PATH are taken; subfolders are not searched.
        DBFiles = System.IO.Directory.GetFiles(glbAppInfo.DB_PATH, "*.mdb", SearchOption.TopDirectoryOnly)
        ' The maximum counts every .mdb found, including a skipped template, which never advances
        ' the bar.
        ProgressBar1.Maximum = DBFiles.Length
        For i As Integer = 0 To DBFiles.Length - 1
            Try
                ' The match is on the exact file name, so other files are still uploaded.
                If System.IO.Path.GetFileName(DBFiles(i)) = "SPICSC_DB_xxx.mdb" Then
                    Continue For        'テンプレートはスキップ
                End If
                '================================================
                ' アップロードするファイル名
                '================================================
                Dim FileInfo As New System.IO.FileInfo(DBFiles(i))
                sFileName = FileInfo.FullName
                ' The names are joined with no separator added, e.g. a directory FullName of
                ' "/db/" and a file "A.mdb" give "/db/A.mdb".
                sDestName = m_CurrentDirectory.FullName + FileInfo.Name

                '================================================
                ' ファイルのアップロード
                '================================================
                Dim dstFileInf As New TKFP.IO.FileInfo(m_CurrentDirectory.FtpClient, sDestName)
                ' Binary mode keeps the .mdb bytes unchanged in transfer.
                dstFileInf.TransferType = TransferTypes.Binary
                ' The local file at sFileName is read and written to the remote path.
                dstFileInf.ReadFrom(sFileName)

                ' 今のディレクトリのリストをリフレッシュ
                m_CurrentDirectory.Refresh()
                ' The bar advances only after a file and the refresh both succeed.
                ProgressBar1.Value += 1
            Catch ex As Exception
                ' Any failure ends the loop at once; files sent before it stay on the server, the
                ' rest are not tried, and the caller reports the upload as failed.
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                log.DebugFormat("[TRACE] Return {0} : {1}", 2, [System].Reflection.MethodBase.GetCurrentMethod().Name)
                Return False
            End Try
        Next

        log.DebugFormat("[TRACE] END : {0}", [System].Reflection.MethodBase.GetCurrentMethod().Name)
        Return True
    End Function

  End Class
