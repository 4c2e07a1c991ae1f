Option Explicit On

Imports System
Imports System.IO
Imports System.Data.OleDb
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography

' SPICS はパスワードの暗号化に Password_Func を使う（一つの実装）
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("SPICS")>
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("EmailLib")>
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("DBConvSPICS")>

''' <summary>
''' Holds the shared constants, settings globals and helpers used by the backup dialog and the ZIP
''' module. The INI, log, language and message helpers read these globals instead of taking
''' parameters, so the globals must be filled in before those helpers are called.
''' </summary>
Module mdlSub

    ' ******************************************************************
    ' * 定数                                                           *
    ' ******************************************************************
    Public Const glbSYS_DB As String = "ADMAXC_DB.mdb" '共有DBのDB名
    Public Const glbDB_PWD As String = "DB_PASSWORD_PLACEHOLDER"

    ' ******************************************************************
    ' * Windows API                                                    *
    ' ******************************************************************
    ' INI読込用API宣言
    Public Declare Auto Function _
        GetPrivateProfileString Lib _
           "kernel32" (<MarshalAs(UnmanagedType.LPTStr)> ByVal lpApplicationName As _
           String, <MarshalAs(UnmanagedType.LPTStr)> ByVal lpKeyName As String, <MarshalAs(UnmanagedType.LPTStr)> ByVal lpDefault As  _
           String, <MarshalAs(UnmanagedType.LPTStr)> ByVal lpReturnedString As System.Text.StringBuilder, _
           ByVal nSize As UInt32, <MarshalAs(UnmanagedType.LPTStr)> ByVal lpFileName As String) As UInt32
    ' INI書込用API宣言
    Public Declare Auto Function WritePrivateProfileString Lib "kernel32" (ByVal lpApplicationName As String, _
        ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As UInt32

    ' ******************************************************************
    ' * 変数                                                           *
    ' ******************************************************************
    Public glbLANG As Short
    Public glbHQS As Short

    ''' <summary>
    ''' Caption passed to every error message box shown by the ZIP routines.
    ''' </summary>
    Public glbAPPTITLE As String
    ''' <summary>
    ''' Base folder for the trace log; WriteTraceLog writes into its Log subfolder.
    ''' </summary>
    Public glbAPPPATH As String
    Public glbDBTYPE As Short
    Public glbDBPATH As String
    ''' <summary>
    ''' Folder of the settings INI; together with glbAPPSYMBOL it forms the file name used by
    ''' GetINIValue and SetINIValue.
    ''' </summary>
    Public glbINIPATH As String

    Public glbSysType As Short

    Public glbAPPSYMBOL As String
    Public glbSHIPCODE As String
    Public glbCompanyID As Integer
    Public glbCompanyCODE As String
    ''' <summary>
    ''' Must be assigned before any ZIP routine can fail, because their Catch blocks call Show on
    ''' it.
    ''' </summary>
    Public gclsMessageBox As ButtonTextCustomizableMessageBox
    ''' <summary>
    ''' Scratch message buffer that each ZIP error path overwrites before showing it.
    ''' </summary>
    Public glbMSG As String

    ''' <summary>
    ''' When not Nothing, the ZIP progress handlers push values into this dialog's progress bars.
    ''' </summary>
    Public glbDlg As dlgBackupRestore

    ''' <summary>
    ''' Reads Section/KEY from &lt;glbINIPATH&gt;\&lt;glbAPPSYMBOL&gt;C.ini, so with glbINIPATH
    ''' "C:\App" and glbAPPSYMBOL "XY" the file is C:\App\XYC.ini. The literal "ERROR" is passed as
    ''' the API default and serves as a missing-key marker: when the key or file is absent it comes
    ''' back and pDFLT is returned instead. A value actually stored as ERROR is also replaced by
    ''' pDFLT.
    ''' </summary>
    Public Function _
        GetINIValue( _
        ByRef Section As String, _
        ByRef KEY As String, _
        Optional ByRef pDFLT As String = "") As String

        ' The buffer holds 256 characters and its capacity is passed as nSize, so the API returns
        ' longer values truncated.
        Dim ReturnStringBuffer As New System.Text.StringBuilder(256)


        'Return Value
        Dim Rtn As String
        Rtn = ""

        'iniファイル読み込み
        GetPrivateProfileString(Section, KEY, "ERROR", ReturnStringBuffer, Convert.ToUInt32(ReturnStringBuffer.Capacity), glbINIPATH & "\" & glbAPPSYMBOL & "C.ini")

        Rtn = ReturnStringBuffer.ToString

        If Rtn = "ERROR" Then
            Rtn = pDFLT
        End If

        'Return Value
        GetINIValue = Rtn

    End Function

    'INI書込関数
    Public Sub SetINIValue( _
                        ByRef Section As String, _
                        ByRef KEY As String, _
                        ByRef VAL As String)

        ' Builds the same path as GetINIValue so written values can be read back; the API creates
        ' the file or section if it is absent.
        WritePrivateProfileString(Section, KEY, VAL, glbINIPATH & "\" & glbAPPSYMBOL & "C.ini")

    End Sub

#Region "COMオブジェクト関連"

    '   機能      : COMオブジェクトを解放する(終了直前でないと呼ばない)
    '   パラメタ  : pObj (I/-)  解放するCOMオブジェクト
    '   戻り値    : なし
    '   備考      : Obj.Dispose やobj = nothing で逐えれっこない

    Public Sub releaseComObj(ByRef pObj As Object)
        If pObj IsNot Nothing Then
            If Marshal.IsComObject(pObj) Then
                ' ReleaseComObject returns the remaining reference count, so looping until zero
                ' drops every reference the runtime wrapper holds. Any other variable still
                ' pointing at the same wrapper becomes unusable afterwards.
                Do While Marshal.ReleaseComObject(pObj) > 0
                Loop
                ' Clears the caller's variable through ByRef. Non-COM objects skip this branch and
                ' keep their reference.
                pObj = Nothing
            End If
        End If
    End Sub

    '   機能      : 削除処理
    '   パラメタ  : pPath (I/O) ディレクトリ
    '               pFile (I/O) ファイル
    'iniみたいなやつ
    Public Sub subDeleteFile(ByVal pPath As String, ByVal pFile As String)

        ' pFile is a search pattern, so a wildcard such as *.ini matches every matching file
        ' directly in pPath; subfolders are not searched.
        Dim fi As System.IO.FileInfo() = _
        My.Computer.FileSystem.GetDirectoryInfo(pPath).GetFiles(pFile)

        'ファイルの削除
        Dim i As Integer
        For i = 0 To fi.Length - 1
            ' Each delete is isolated, so a locked or read-only file is skipped and the remaining
            ' matches are still processed.
            Try
                System.IO.File.Delete(fi(i).FullName)
            Catch ex As Exception

            End Try

        Next i

    End Sub

    '引数のパスを削除する
    Public Sub DeleteDirectory(ByVal pdir As String)
        ' DirectoryInfo.Delete(True) fails on read-only files, so read-only flags are cleared
        ' across the whole tree before the recursive delete.
        Dim di As New DirectoryInfo(pdir)

        'すべて再帰的に消す前に
        '読み取り属性を外す
        RemoveReadonlyAttribute(di)

        'すべて再帰的に消す
        di.Delete(True)
    End Sub

    ''' <summary>
    ''' Walks the tree depth-first. Any read-only item is set to Normal, which also removes its
    ''' other attributes such as Hidden; items without the read-only flag keep their attributes.
    ''' </summary>
    Private Sub RemoveReadonlyAttribute(ByVal dirInfo As System.IO.DirectoryInfo)

        If ((dirInfo.Attributes And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly) Then
            dirInfo.Attributes = IO.FileAttributes.Normal

        End If

        'すべてのファイルの属性を変える
        For Each f As IO.FileInfo In dirInfo.GetFiles()
            If ((f.Attributes And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly) Then
                f.Attributes = IO.FileAttributes.Normal
            End If
        Next

        'すべてのサブディレクトリに対して、在帰呼出し
        For Each dir As System.IO.DirectoryInfo In dirInfo.GetDirectories()
            RemoveReadonlyAttribute(dir)
        Next

    End Sub

    '   機能      : OBJの開放
    '   パラメタ  : pObj (I/-)  開放するCOMオブジェクト
    '   戻り値    : なし
    '   備考      : なし

    Public Sub subDispose(ByRef pObj As Object)
        If pObj Is Nothing Then Exit Sub
        ' Dispose is called late-bound. An object without Dispose, or one whose Dispose throws,
        ' raises an exception that is swallowed, and Finally still clears the caller's variable.
        Try
            pObj.Dispose()
        Catch ex As Exception

        Finally
            pObj = Nothing
        End Try
    End Sub

#End Region

    '   機能      : nullをzeroに,blankをnullに
    '   パラメタ  : pNum (I/O)  変換するCOMオブジェクト
    '   戻り値    : 変換後の値
    '   備考      : なし
    Public Function NULLToZERO(ByVal pNum As Object) As Object
        ' DBNull becomes 0. Any non-numeric value, including an empty string, becomes Nothing. A
        ' numeric value is returned unchanged in its original type. For example, DBNull gives 0,
        ' "12" stays the string "12", "abc" gives Nothing and 3.5 stays 3.5.
        Dim rtn As Object

        If IsDBNull(pNum) = False Then
            If IsNumeric(pNum) = False Then
                rtn = Nothing
            Else
                If TypeOf pNum Is String Then
                    If pNum = "" Then
                        rtn = Nothing
                    Else
                        rtn = pNum
                    End If
                Else
                    rtn = pNum
                End If
            End If
        Else
            '   NULLだったら 0 
            rtn = 0
        End If

        NULLToZERO = rtn
    End Function


    Public Function DECODE_Str(ByVal pStr As Object) As String

        ' DBNull becomes an empty string. Any other value is converted implicitly to String, so 5
        ' becomes "5".
        Dim rtn As String

        rtn = ""
        If IsDBNull(pStr) = False Then
            rtn = pStr
        End If

        DECODE_Str = rtn

    End Function


    '   機能      : エスケープすべき文字を変換する
    '   パラメタ  : p_str (I/-)  変換するstring
    '               p_dbtype (I/-)  0:SQLServer 9:Oracle
    '   戻り値    : 変換後の値
    '   備考      : なし
    Function chkEscapeString(ByVal p_str As String, ByVal p_dbtype As Short) As String
        Dim l_str As String

        l_str = p_str
        ' Type 0 only doubles single quotes, so O'Neil becomes O''Neil.
        If p_dbtype = 0 Then        '0:SQL_server
            l_str = Replace(l_str, "'", "''", 1, -1, CompareMethod.Text)
        Else
            ' Backslashes are doubled before the quotes are escaped, so the backslashes added for
            ' quotes are not doubled again. With this order a'b becomes a\'b; in the reverse order
            ' it would become a\\'b.
            l_str = Replace(l_str, "\", "\\", 1, -1, CompareMethod.Text)
            l_str = Replace(l_str, "'", "\'", 1, -1, CompareMethod.Text)
            l_str = Replace(l_str, Chr(34), "\" & Chr(34), 1, -1, CompareMethod.Text)
        End If

        chkEscapeString = l_str
    End Function

#Region "言語関連"
    '   機能      : 言語によって片方のStringを返す
    '   パラメタ  : eStr (I/-)    英語のString
    '               jStr (I/-)    日本語のString
    '   戻り値    : 取得したString
    '   備考      : なし
    Function setIfLangText(ByVal eStr As String, ByVal jStr As String) As String
        ' Only 1 selects Japanese; any other value, including the default 0, selects English.
        If glbLANG = 1 Then
            setIfLangText = jStr
        Else
            setIfLangText = eStr
        End If
    End Function

    '   機能      : 言語によってコントロールの Text プロパティを設定する
    '   パラメタ  : pCtl (I/-)    設定するコントロール
    '               pText (I/-)   設定するテキスト
    '   戻り値    : なし
    '   備考      : なし
    Sub setJText(ByRef pCtl As Object, ByVal pText As String, _
                 Optional pFlag As Boolean = True, Optional pSize As Single = 0)
        ' With pFlag True the font is switched to MS UI Gothic, unless it is already that family,
        ' keeping style and adding pSize to the size. With pFlag False the family is kept but the
        ' font is rebuilt at size plus pSize with the default style. pCtl is late-bound and
        ' failures are swallowed, so an object without a usable Font still gets its text.
        Dim l_font As Font

        l_font = pCtl.Font
        Try
            If pFlag = True Then
                If pCtl.Font.FontFamily.Name <> "MS UI Gothic" Then
                    pCtl.Font = New Font("MS UI Gothic", pCtl.Font.Size + pSize, pCtl.Font.Style, GraphicsUnit.Point, CType(128, Byte))
                End If
            Else
                pCtl.Font = New Font(l_font.FontFamily.Name, pCtl.Font.Size + pSize)
            End If
        Catch ex As Exception
        End Try

        Try
            ' An empty pText leaves the existing text in place.
            If pText <> "" Then pCtl.Text = pText
        Catch ex As Exception
        End Try
    End Sub
#End Region

    ' ******************************************************************
    ' * 機能 : パスワードの暗号化                                      *
    ' * 引数 : ARG1 - 機能    SET   :暗号化　                          *
    ' *               　      RESET :暗号化を解除                      *
    ' *        　　ARG2 - PASSWORD  パスワード                         *
    ' * 戻値 : PASSWORD                                                *
    ' ******************************************************************
    Function Password_Func(ByVal p_Func As String, ByVal p_Password As String) As String
        ' SET subtracts 15 from each character code and RESET adds 15, so RESET undoes SET. For
        ' example, "A" (65) becomes "2" (50) and back again. The mode is compared
        ' case-insensitively, and any other mode returns an empty string.
        Dim Ret As String = ""
        Dim Wrk As Short
        Select Case UCase(p_Func)
            Case "SET"
                For Wrk = 0 To (p_Password.Length - 1)
                    Ret = Ret & Chr(Asc(p_Password.Substring(Wrk, 1)) - 15)
                Next
            Case "RESET"
                For Wrk = 0 To (p_Password.Length - 1)
                    Ret = Ret & Chr(Asc(p_Password.Substring(Wrk, 1)) + 15)
                Next
        End Select
        Password_Func = Ret
    End Function

#Region "TraceLog処理関連"
    '   機能      : TraceLogを出力する関数
    '   パラメタ  : msg String 出力するメッセージ内容
    '               ex Exception 例外が発生した場合に渡す、例外オブジェクト
    '   戻り値    : なし
    '   備考      : なし
    Public Sub WriteTraceLog(ByVal msg As String, Optional ByVal ex As Exception = Nothing)

        ' Everything is wrapped in Try, so a logging failure never reaches the caller.
        Try

            Dim nowDateTime As Date = Now
            Dim forderPath As String = glbAPPPATH & "\Log"
            Directory.CreateDirectory(forderPath)
            ' Files are named by day of month, so at most 31 files exist and each is reused in
            ' later months.
            Dim fileName As String = forderPath & "\BackupLib_TraceLog" & nowDateTime.ToString("dd") & ".log"

            '翌日分の古いログファイルを削除
            File.Delete(forderPath & "\BackupLib_TraceLog" & nowDateTime.AddDays(1).ToString("dd") & ".log")

            ' Each line is the timestamp, a tab and the message, followed by a tab and the full
            ' exception text when ex is given.
            Dim logText As String = nowDateTime.ToString("yyyy/MM/dd HH:mm:ss") & vbTab & msg
            If ex IsNot Nothing Then logText = logText & vbTab & ex.ToString

            Dim streamWriter As StreamWriter = Nothing
            Try
                ' Opens in append mode with Shift-JIS, so several calls on the same day add lines
                ' to one file.
                streamWriter = New StreamWriter(fileName, True, System.Text.Encoding.GetEncoding("Shift-JIS"))
                'Exceptionが発生したらExceptionの内容を出力（例外発生個所、内容の出力）
                streamWriter.WriteLine(logText)
            Catch ex2 As Exception
                'エラーの発生したログは書き込まない

            Finally
                If streamWriter IsNot Nothing Then
                    streamWriter.Close()
                End If
            End Try

        Catch ex3 As Exception
            'ログの書き込み失敗エラーの処理を行わない

        End Try

    End Sub
#End Region

End Module
