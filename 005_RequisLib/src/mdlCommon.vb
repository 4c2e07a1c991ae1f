Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports FarPoint.Win.Spread

''' <summary>
''' clsRequisCtrl のプロパティが保持する共通設定と、各レイアウト(mdlType*)が使う共通関数。
''' Shared settings stored by clsRequisCtrl's properties, and the helpers the layouts call.
''' </summary>
Module mdlCommon

#Region " 共通設定 (clsRequisCtrl が設定する) "
  Public m_debug As Boolean = False
  ''' <summary>0 = DALTETEC (船側), 1 = HQS (本社)</summary>
  Public m_Systype As Short = 0
  Public m_Imagepath As String = ""
  Public m_Attachpath As String = ""
  Public m_Company As String = ""
  Public m_Address As String = ""
  Public m_TelFax As String = ""
#End Region

  '   機能      : DBNull を空文字に、それ以外は String に変換する (ShipsRequisLib mdlCommon と同じ)
  '   パラメタ  : pStr (I/-)  変換する値
  '   戻り値    : 変換後の文字列
  Public Function DECODE_Str(ByVal pStr As Object) As String
    Dim retD As String = ""
    If IsDBNull(pStr) = False Then
      retD = pStr
    End If
    DECODE_Str = retD
  End Function

  '   機能      : null を zero に、blank を Nothing に (ShipsRequisLib mdlCommon と同じ)
  '   パラメタ  : pNum (I/-)  変換する値
  '   戻り値    : 変換後の値
  Public Function NULLToZERO(ByVal pNum As Object) As Object
    Dim retNum As Object = 0
    If IsDBNull(pNum) = False Then
      If IsNumeric(pNum) = True Then
        retNum = pNum
      ElseIf TypeOf pNum Is String AndAlso pNum = "" Then
        retNum = Nothing
      ElseIf pNum Is Nothing Then
        retNum = 0
      Else
        retNum = pNum
      End If
    End If
    NULLToZERO = retNum
  End Function

  '   機能      : テンプレートのシートを出力先シートへ写す(行数・列数・値・数式・セル型・ロック・フォント・幅・高さ)
  '   パラメタ  : src (I/-)  写し元シート (テンプレート)
  '               dst (I/O)  写し先シート (既存の内容は消える)
  Public Sub CopySheet(ByVal src As SheetView, ByVal dst As SheetView)
    dst.RowCount = 0
    dst.ColumnCount = 0
    dst.RowCount = src.RowCount
    dst.ColumnCount = src.ColumnCount
    For c As Integer = 0 To src.ColumnCount - 1
      dst.Columns(c).Width = src.Columns(c).Width
      dst.Columns(c).Visible = src.Columns(c).Visible
    Next
    For r As Integer = 0 To src.RowCount - 1
      dst.Rows(r).Height = src.Rows(r).Height
      dst.Rows(r).Visible = src.Rows(r).Visible
      For c As Integer = 0 To src.ColumnCount - 1
        Dim sc As Cell = src.Cells(r, c)
        Dim dc As Cell = dst.Cells(r, c)
        dc.CellType = sc.CellType
        dc.Locked = sc.Locked
        dc.Font = sc.Font
        dc.ColumnSpan = sc.ColumnSpan
        dc.RowSpan = sc.RowSpan
        Dim f As String = src.GetFormula(r, c)
        If f <> "" Then
          dst.SetFormula(r, c, f)
        Else
          dst.SetValue(r, c, src.GetValue(r, c))
        End If
      Next
    Next
  End Sub

  '   機能      : COMオブジェクトを解放する
  '   パラメタ  : pObj (I/O)  解放するCOMオブジェクト (COMでなければ何もしない)
  '   備考      : BackupLib mdlSub.releaseComObj と同じ
  Public Sub releaseComObj(ByRef pObj As Object)
    If pObj IsNot Nothing Then
      If Marshal.IsComObject(pObj) Then
        Do While Marshal.ReleaseComObject(pObj) > 0
        Loop
        pObj = Nothing
      End If
    End If
  End Sub

  '   機能      : ファイルの拡張子に関連付けられたアプリケーションのパスを返す (添付のアイコン用)
  '   パラメタ  : pFname (I/-)  ファイル名
  '   戻り値    : 実行ファイルのパス (関連付けがなければ "")
  Public Function GetExtAppPath(ByVal pFname As String) As String
    Dim rtn As String = ""
    Try
      Dim ext As String = System.IO.Path.GetExtension(pFname)
      Using kExt As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(ext)
        If kExt Is Nothing Then Return ""
        Dim progId As String = DECODE_Str(kExt.GetValue(""))
        Using kCmd As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(progId & "\shell\open\command")
          If kCmd Is Nothing Then Return ""
          Dim cmd As String = DECODE_Str(kCmd.GetValue("")).Trim
          ' "C:\...\app.exe" "%1" -> C:\...\app.exe
          If cmd.StartsWith("""") Then
            rtn = cmd.Substring(1, cmd.IndexOf("""", 1) - 1)
          Else
            rtn = Split(cmd, " ")(0)
          End If
        End Using
      End Using
    Catch ex As Exception
      rtn = ""
    End Try
    Return rtn
  End Function

End Module
