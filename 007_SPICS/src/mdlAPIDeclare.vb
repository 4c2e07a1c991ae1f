' Win32 declarations used elsewhere for locale queries, INI profile reads and writes, caret
' hiding, and finding, restoring and raising windows.
Option Explicit On

Imports System.Runtime.InteropServices
Module mdlAPIDeclare
    Public Const LOCALE_SYSTEM_DEFAULT As Short = &H800s

    ' 国・地域ごとのシンボル設定用コマンド
    Public Const LOCALE_SENGCOUNTRY As Integer = &H1002

    ''' <summary>
    ''' ShowWindow command that restores a minimised window, for use with ShowWindowAsync.
    ''' </summary>
    Public Const SW_RESTORE = 9
    ''' <summary>
    ''' ANSI variant: the StringBuilder needs capacity of at least cchData, and 0 is returned on
    ''' failure.
    ''' </summary>
    Public Declare Function GetLocaleInfo Lib "kernel32" Alias "GetLocaleInfoA" (ByVal Locale As Integer, ByVal LCType As Integer, ByVal lpReturnedString As System.Text.StringBuilder, ByVal cchData As Integer) As Integer
    ''' <summary>
    ''' Returns the number of characters copied, without the terminator; lpDefault is copied when
    ''' the key is missing.
    ''' </summary>
    Public Declare Auto Function GetPrivateProfileString Lib "kernel32" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As UInt32, ByVal lpFileName As String) As UInt32
    Public Declare Auto Function WritePrivateProfileString Lib "kernel32" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As UInt32

    ''' <summary>
    ''' The empty body is never run; DllImport supplies the native implementation.
    ''' </summary>
    <DllImportAttribute("user32.dll", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Function HideCaret(ByVal hwnd As System.IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' Returns the window handle as Integer, or 0 when no window matches.
    ''' </summary>
    Public Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer

    ''' <summary>メインウィンドウを前面に表示するAPI関数</summary>
    ''' <param name="hwnd">前面に表示するウィンドウのハンドル</param>
    Public Declare Function SetForegroundWindow Lib "user32" (ByVal hwnd As IntPtr) As Boolean
    Declare Function ShowWindowAsync Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal nCmdShow As IntPtr) As Boolean
    Declare Function IsIconic Lib "user32.dll" (ByVal hWnd As IntPtr) As Boolean
End Module
