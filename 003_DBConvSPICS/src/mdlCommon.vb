Option Explicit On

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security.AccessControl

''' <summary>
''' Holds the state Main fills from the command line and locale before frmInstDB runs. It also holds
''' the INI, folder-permission, disposal, null-conversion and trace-log helpers that the conversion
''' code calls.
''' </summary>
Module mdlCommon

    ' ******************************************************************
    ' * 列挙                                                           *
    ' ******************************************************************
    'データベースの種類（g_DBType）
    Public Enum eDBT As Short
        None = 0            'サーバーなし（Access）
    End Enum

    '運用モード（g_SYSMODE）
    Public Enum eOWNERMODE As Short
        SBSMODE = 1         '仕入先も移行する
    End Enum

    'SQL の文字列エスケープの種類
    Public Enum enmDBType As Short
        MSSQL = 0           '' を重ねる（Access も同じ）
    End Enum

    ' ******************************************************************
    ' * Windows API                                                    *
    ' ******************************************************************
    Public Declare Function GetLocaleInfo Lib "kernel32" Alias "GetLocaleInfoA" (ByVal Locale As Integer, ByVal LCType As Integer, ByVal lpReturnedString As System.Text.StringBuilder, ByVal cchData As Integer) As Integer
    Public Declare Auto Function GetPrivateProfileString Lib "kernel32" ( _
        ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, _
        ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As UInt32, ByVal lpFileName As String) As UInt32
    Public Declare Auto Function WritePrivateProfileString Lib "kernel32" ( _
        ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As UInt32

    ' ******************************************************************
    ' * 変数                                                           *
    ' ******************************************************************
    Public g_Lang As String         '国名（"Japan" なら日本語表示）
    Public g_InstDir As String      'ランチャーのフォルダ（SPICSC.ini, Template, Database）
    Public g_TargetDir As String    'プログラムのインストール先フォルダ
    Public g_oldPGPath As String    '旧バージョンのプログラムフォルダ（SPICS7.ini）
    Public g_strMsg As String
    Public g_AsmName As String
    Public g_RUNType As Short       '0:対話 1:DBConvINST.ini から
    Public g_DBType As Short        '0:Access 1:MySQL
    Public g_SYSMODE As Short

    ' ******************************************************************
    ' * 機能 : 開始                                                    *
    ' * 引数 : "<インストール先>","<ランチャーのフォルダ>"               *
    ' ******************************************************************
    <STAThread()> _
    Public Sub Main()
        ' Arguments after the executable are rejoined with spaces and split only on commas, so an
        ' unquoted path containing spaces survives. For example, C:\Program Files\SPICS,D:\L
        ' becomes C:\Program Files\SPICS and D:\L.
        Dim strArgs() As String = Split(String.Join(" ", Environment.GetCommandLineArgs().Skip(1)), ",")

        ' With no arguments, Split returns one empty element, so index 0 always exists and falls
        ' back to the program's own folder.
        g_TargetDir = strArgs(0).Trim().Trim(""""c)
        If g_TargetDir = "" Then g_TargetDir = Application.StartupPath
        If strArgs.Length > 1 Then
            ' The second argument is optional; without it, the launcher folder is the same as the
            ' program's folder.
            g_InstDir = strArgs(1).Trim().Trim(""""c)
        Else
            g_InstDir = Application.StartupPath
        End If

        ' 国名の取得
        Dim sLang As New System.Text.StringBuilder(256)
        ' The ANSI call fills the 256-character buffer with a null-terminated string, and that
        ' string becomes g_Lang.
        GetLocaleInfo(2048, 4098, sLang, sLang.Capacity)
        g_Lang = sLang.ToString()

        ' Visual styles must be enabled before the first form is created. Run returns only when
        ' frmInstDB closes.
        Application.EnableVisualStyles()
        Application.Run(New frmInstDB)
    End Sub

    ' ******************************************************************
    ' * 機能 : INI 読込                                                *
    ' * 戻値 : 値（セクション・キーが無ければ "ERROR"）                *
    ' ******************************************************************
    Public Function GetINIValue(ByVal Section As String, ByVal KEY As String, ByVal iniPath As String) As String
        Dim sb As New System.Text.StringBuilder(256)
        ' A missing file, section or key all yield the "ERROR" default, so callers compare against
        ' that string. The buffer cuts values to 255 characters.
        GetPrivateProfileString(Section, KEY, "ERROR", sb, Convert.ToUInt32(sb.Capacity), iniPath)
        Return sb.ToString
    End Function

    ' ******************************************************************
    ' * 機能 : INI 書込                                                *
    ' ******************************************************************
    Public Sub SetINIValue(ByVal Section As String, ByVal KEY As String, ByVal VAL As String, ByVal iniPath As String)
        ' The Win32 call creates the file and section when they are absent, and a Nothing value
        ' removes the key.
        WritePrivateProfileString(Section, KEY, VAL, iniPath)
    End Sub

    ' ******************************************************************
    ' * 機能 : フォルダを全ユーザーがフルコントロールできるようにする  *
    ' ******************************************************************
    Public Sub SetFolderAccess(ByVal pPath As String)
        Try
            Dim di As New DirectoryInfo(pPath)
            Dim ds As DirectorySecurity = di.GetAccessControl()
            ' The rule is inherited by subfolders and files, and it is added to the existing rules
            ' rather than replacing them.
            ds.AddAccessRule(New FileSystemAccessRule("Everyone", FileSystemRights.FullControl, _
                             InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, _
                             PropagationFlags.None, AccessControlType.Allow))
            ' Any failure, such as a missing folder, denied access or a platform without ACL
            ' support, is swallowed, so callers continue either way.
            di.SetAccessControl(ds)
        Catch ex As Exception
            ' アクセス権を設定できない環境では何もしない
        End Try
    End Sub

    ' ******************************************************************
    ' * 機能 : パスワードの暗号化（BackupLib の mdlSub.Password_Func を使う）*
    ' * 引数 : ARG1 - SET:暗号化 RESET:暗号化を解除                    *
    ' ******************************************************************
    Function Password_Func(ByVal p_Func As String, ByVal p_Password As String) As String
        ' Delegates to BackupLib so both programs encode and decode the same way; setStrConn uses
        ' RESET to decode the stored INI password.
        Return BackupLib.mdlSub.Password_Func(p_Func, p_Password)
    End Function

    '   機能      : OBJの開放
    Public Sub subDispose(ByRef pObj As Object)
        If pObj Is Nothing Then Exit Sub
        Try
            ' The call is late-bound, so any object with a Dispose method works; an exception from
            ' it is ignored.
            pObj.Dispose()
        Catch ex As Exception
        Finally
            ' Runs even when Dispose fails, and clears the caller's variable through ByRef.
            pObj = Nothing
        End Try
    End Sub

    '   機能      : null を zero に、blank を Nothing に
    Public Function NULLToZERO(ByVal pNum As Object) As Object
        ' DBNull and Nothing give Integer 0, an empty string gives Nothing, and every other value,
        ' including " ", is returned unchanged.
        If IsDBNull(pNum) OrElse pNum Is Nothing Then Return 0
        If TypeOf pNum Is String AndAlso pNum = "" Then Return Nothing
        Return pNum
    End Function

    '   機能      : null を空文字に
    '   パラメタ  : pStr (I/-)  変換する値
    '               pMode (I/-) 0:そのまま
    Public Function DECODE_Str(ByVal pStr As Object, Optional ByVal pMode As Short = 0) As String
        ' DBNull and Nothing give "", and other values give their ToString text.
        If IsDBNull(pStr) OrElse pStr Is Nothing Then Return ""
        Return pStr.ToString
    End Function

    '   機能      : TraceLog を出力する（インストール先の Log フォルダ）
    Public Sub WriteTraceLog(ByVal msg As String, Optional ByVal ex As Exception = Nothing)
        Try
            ' One timestamp serves both the line and the file name, so an entry written at
            ' midnight lands in the file for the date it shows.
            Dim nowDateTime As Date = Now
            Dim forderPath As String = g_TargetDir & "\Log"
            Directory.CreateDirectory(forderPath)
            Dim logText As String = nowDateTime.ToString("yyyy/MM/dd HH:mm:ss") & vbTab & msg
            If ex IsNot Nothing Then logText = logText & vbTab & ex.ToString
            ' The file name carries only the day of month, so at most 31 files exist, and the 5th
            ' of every month appends to DBConvSPICS_TraceLog05.log.
            File.AppendAllText(forderPath & "\DBConvSPICS_TraceLog" & nowDateTime.ToString("dd") & ".log", logText & vbCrLf)
        Catch ex2 As Exception
            'ログの書き込み失敗は無視する
        End Try
    End Sub

End Module
