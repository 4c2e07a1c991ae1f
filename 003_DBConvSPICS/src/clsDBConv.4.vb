' Builds the VALUES part of a SQL INSERT from the current row of a data reader, escaping text
' according to g_DBType and, when enabled, translating equipment codes through a table on a
' FarPoint Spread sheet. makeINSQueryValue walks the row's columns in order and skips a fixed list
' of them. It writes the three category columns as four-character placeholders and records where
' each one sits. After the loop it fills those placeholders through replaceCatSlot, which shares
' the position array across calls so later slots stay aligned.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model


Imports Microsoft.SqlServer.Server
Imports MySql.Data.MySqlClient


Partial Public Class clsDBConv

    '-------------------------------------------------------------------------------
    '　機能：INSERT文実行文字列作成
    '　引数：p_dr - DataReaderオブジェクト
    '　　　　p_OLDNEW - 旧・新データのINSERT文かどうか
    '　戻値：VALUES部の文字列
    '-------------------------------------------------------------------------------
    Public Function makeINSQueryValue(ByVal p_dr As Object, Optional ByVal p_OLDNEW As Boolean = False) As String
        ' ret accumulates the comma-separated values; LCOUNT counts values already written so a
        ' comma goes before every one but the first; CATPOS holds the 1-based position of each
        ' CAT1..CAT3 placeholder, with 0 meaning that column never appeared.
        Dim ret As String = ""
        Dim LCOUNT As Short = 0
        Dim SUM_FLG As Integer = 0
        Dim CAT1 As Integer = 0
        Dim CAT2 As Integer = 0
        Dim CAT3 As Integer = 0
        Dim CATPOS(2) As Integer
        Dim wstr As String

        For i As Short = 0 To p_dr.FieldCount - 1
            Select Case p_dr.GetName(i).ToUpper

                ' Columns matched in this Case and the next add nothing, so the result has fewer
                ' entries than FieldCount and the INSERT it feeds must leave out the same columns.
                Case "COMPANY_ID", "SHIP_ID", "DEPT_CODE", "IMPEXP_ID", "SERIAL", _
                    "SPARE1", "SPARE2", "SPARE3", "SPARE4", "SPARE5", "SPARE6", "SAPRE6"

                Case "ANNUAL_L_ID", "CSMD_H_ID", "CSMD_L_ID", "DELIV_H_ID", "DELIV_L_ID", _
                     "ORDER_H_ID", "ORDER_L_ID", "EQUIP_ID", "PARTS_ID", "STORES_ID", "SPICS_USE"
                    'データ不要
                Case "EQUIP_CODE"    '機器コードの場合は機器コード変換有りなら返還する
                    If LCOUNT > 0 Then
                        ret = ret + ","
                    End If
                    ' The code is translated first and escaped afterwards, so a replacement value
                    ' taken from the sheet is escaped too; m_CONVF, m_BOOK and m_TCOL pass
                    ' straight through to convEquipCode.
                    ret = ret + "'" + chkEscapeString(convEquipCode(p_dr.GetValue(i), m_CONVF, m_BOOK, m_TCOL)) + "'"
                    LCOUNT = LCOUNT + 1
                Case "CATEGORY_ID"   '品目区分１の場合はｶﾃｺﾞﾘ１．２　どちらが１かを判定し値を入替える
                    ' Only CATEGORY_ID sets SUM_FLG, so the placeholders are filled after the loop
                    ' only when that column is in the row; CATEGORY_ID2 or CATEGORY_ID3 alone
                    ' leave their literal placeholder text.
                    SUM_FLG = 1
                    CAT1 = p_dr.GetValue(i)
                    If LCOUNT > 0 Then
                        ret = ret + ","
                    End If
                    ' The position is taken after the comma, so it points at the placeholder's
                    ' first letter; e.g. with ret "5,'A'," it is 7.
                    CATPOS(0) = Len(ret) + 1
                    ret = ret + "CAT1"
                    LCOUNT = LCOUNT + 1
                Case "CATEGORY_ID2"  '品目区分2
                    CAT2 = p_dr.GetValue(i)
                    If LCOUNT > 0 Then
                        ret = ret + ","
                    End If
                    CATPOS(1) = Len(ret) + 1
                    ret = ret + "CAT2"
                    LCOUNT = LCOUNT + 1
                Case "CATEGORY_ID3"  '品目区分3
                    CAT3 = p_dr.GetValue(i)
                    If LCOUNT > 0 Then
                        ret = ret + ","
                    End If
                    CATPOS(2) = Len(ret) + 1
                    ret = ret + "CAT3"
                    LCOUNT = LCOUNT + 1
                Case Else
                    If LCOUNT > 0 Then
                        ret = ret + ","
                    End If
                    ' Branches on the column's .NET type: text is escaped and quoted, dates are
                    ' formatted or written as NULL, and anything else is appended unquoted with
                    ' DBNull written as 0.
                    Select Case p_dr.GetFieldType(i).Name
                        Case "String"
                            wstr = chkEscapeString(p_dr.GetValue(i).ToString)
                            ret = ret + "'" + wstr + "'"
                        Case "DateTime"
                            If IsDBNull(p_dr.GetValue(i)) = True Then
                                ret = ret + "NULL"   'char型じゃないデータはヌル
                            Else
                                ret = ret + "'" + Strings.Format(p_dr.GetValue(i), "yyyy/MM/dd HH:mm:ss") + "'"
                            End If
                        Case Else
                            If IsDBNull(p_dr.GetValue(i)) = True Then
                                ret = ret + "0"   'char型じゃないデータは0
                            Else
                                ret = ret & p_dr.GetValue(i)
                            End If
                    End Select
                    LCOUNT = LCOUNT + 1
            End Select

        Next
        ' Each placeholder is replaced at the position where it was written.
        If SUM_FLG = 1 Then
            ' With p_OLDNEW the three category values are kept as read. Otherwise the value equal
            ' to 1 moves into the first slot and the other two follow in their original order,
            ' each 1 turned to 0 and each value above 4 capped at 4; e.g. CAT1=3, CAT2=1, CAT3=7
            ' gives 1,3,4.
            If p_OLDNEW = True Then '旧・新データのINSERT文だったら
                ret = replaceCatSlot(ret, 0, CAT1, CATPOS)
                ret = replaceCatSlot(ret, 1, CAT2, CATPOS)
                ret = replaceCatSlot(ret, 2, CAT3, CATPOS)
            Else
                If CAT1 = 1 Then        'ｶﾃｺﾞﾘ１が１なら他は０か４
                    ret = replaceCatSlot(ret, 0, "1", CATPOS)
                    If CAT2 = 1 Then CAT2 = 0
                    If CAT2 > 4 Then CAT2 = 4
                    If CAT3 = 1 Then CAT3 = 0
                    If CAT3 > 4 Then CAT3 = 4
                    ret = replaceCatSlot(ret, 1, CAT2, CATPOS)
                    ret = replaceCatSlot(ret, 2, CAT3, CATPOS)
                ElseIf CAT2 = 1 Then   'ｶﾃｺﾞﾘ2が１なら他は０か４
                    ret = replaceCatSlot(ret, 0, "1", CATPOS)
                    If CAT1 = 1 Then CAT1 = 0
                    If CAT1 > 4 Then CAT1 = 4
                    If CAT3 = 1 Then CAT3 = 0
                    If CAT3 > 4 Then CAT3 = 4
                    ret = replaceCatSlot(ret, 1, CAT1, CATPOS)
                    ret = replaceCatSlot(ret, 2, CAT3, CATPOS)
                ElseIf CAT3 = 1 Then   'ｶﾃｺﾞﾘ3が１なら他は０か４
                    ret = replaceCatSlot(ret, 0, "1", CATPOS)
                    If CAT1 = 1 Then CAT1 = 0
                    If CAT1 > 4 Then CAT1 = 4
                    If CAT2 = 1 Then CAT2 = 0
                    If CAT2 > 4 Then CAT2 = 4
                    ret = replaceCatSlot(ret, 1, CAT1, CATPOS)
                    ret = replaceCatSlot(ret, 2, CAT2, CATPOS)
                Else
                    ' Here no value is 1, so the first slot gets 0 and the first two non-zero
                    ' values fill slots two and three, capped at 4. With fewer than two non-zero
                    ' values both slots become 0; e.g. CAT1=0, CAT2=6, CAT3=0 gives 0,0,0.
                    ret = replaceCatSlot(ret, 0, "0", CATPOS)    'ｶﾃｺﾞﾘー2,3,4どれかが１以外なら１は０
                    If CAT1 <> 0 And CAT2 <> 0 Then   '２と３
                        If CAT1 = 1 Then CAT1 = 0
                        If CAT1 > 4 Then CAT1 = 4
                        If CAT2 = 1 Then CAT2 = 0
                        If CAT2 > 4 Then CAT2 = 4
                        ret = replaceCatSlot(ret, 1, CAT1, CATPOS)
                        ret = replaceCatSlot(ret, 2, CAT2, CATPOS)
                    ElseIf CAT1 <> 0 And CAT3 <> 0 Then '２と４
                        If CAT1 = 1 Then CAT1 = 0
                        If CAT1 > 4 Then CAT1 = 4
                        If CAT3 = 1 Then CAT3 = 0
                        If CAT3 > 4 Then CAT3 = 4
                        ret = replaceCatSlot(ret, 1, CAT1, CATPOS)
                        ret = replaceCatSlot(ret, 2, CAT3, CATPOS)
                    ElseIf CAT2 <> 0 And CAT3 <> 0 Then '３と4
                        If CAT2 = 1 Then CAT2 = 0
                        If CAT2 > 4 Then CAT2 = 4
                        If CAT3 = 1 Then CAT3 = 0
                        If CAT3 > 4 Then CAT3 = 4
                        ret = replaceCatSlot(ret, 1, CAT2, CATPOS)
                        ret = replaceCatSlot(ret, 2, CAT3, CATPOS)
                    Else
                        ret = replaceCatSlot(ret, 1, "0", CATPOS)
                        ret = replaceCatSlot(ret, 2, "0", CATPOS)
                    End If
                End If
            End If
        End If
        makeINSQueryValue = ret
    End Function

    ' Replaces the four-character placeholder of slot p_slot at its recorded position and
    ' shifts the recorded positions of the placeholders after it.
    Private Function replaceCatSlot(ByVal p_str As String, ByVal p_slot As Integer, ByVal p_val As String, ByVal p_pos() As Integer) As String
        ' p_pos is an array, so the element updates below are seen by the caller and by the next
        ' call on the same CATPOS; a position of 0 means the placeholder was never written, and
        ' the string is returned unchanged.
        Dim pos As Integer = p_pos(p_slot)
        If pos = 0 Then Return p_str
        For k As Integer = 0 To 2
            ' Placeholders to the right move by the length difference; e.g. in "5,'A',CAT1,CAT2",
            ' replacing CAT1 at 7 with "1" moves CAT2 from 12 to 9.
            If p_pos(k) > pos Then p_pos(k) = p_pos(k) + Len(p_val) - 4
        Next
        ' Mid from pos+4 skips exactly the four placeholder characters, so values must be put in
        ' one slot at a time with the positions kept current.
        Return Left(p_str, pos - 1) & p_val & Mid(p_str, pos + 4)
    End Function

    Public Function chkEscapeString(ByVal p_str As String) As String
        Dim strtodb As String = p_str

        ' SQL Server takes a doubled single quote. Any other type gets backslash escapes, with
        ' backslashes doubled first so the backslashes added before quotes are not doubled again.
        If g_DBType = enmDBType.MSSQL Then
            strtodb = Replace(strtodb, "'", "''", , , CompareMethod.Text)
        Else
            strtodb = Replace(strtodb, "\", "\\", , , CompareMethod.Text)
            strtodb = Replace(strtodb, "'", "\'", , , CompareMethod.Text)
            strtodb = Replace(strtodb, """", "\""", , , CompareMethod.Text)
        End If

        chkEscapeString = strtodb
    End Function

    Private Function convEquipCode(ByVal p_oldCode As String, ByVal p_Flag As Boolean, ByRef p_BOOK As FarPoint.Win.Spread.FpSpread, ByVal p_TCOL As Integer) As String
        Dim rtn As String = p_oldCode

        If p_Flag = True Then
            ' Only the first sheet is searched, downward from row index 9; the scan stops at the
            ' first row whose column 7 is empty, so rows below a gap are never read.
            Dim ws As FarPoint.Win.Spread.SheetView = p_BOOK.Sheets(0)
            Dim i As Integer
            i = 9
            While ws.Cells(i, 7).Value <> ""
                ' The first matching row wins, and its column 7 value replaces the code; with no
                ' match, or with p_Flag False, the code comes back unchanged.
                If ws.Cells(i, p_TCOL).Value = p_oldCode Then
                    rtn = ws.Cells(i, 7).Value
                    Exit While
                End If
                i = i + 1
            End While
        End If
        convEquipCode = rtn
    End Function

    ''' <summary>
    ''' msg is ByRef, so a handler can hand a changed message back to the code that invoked it.
    ''' </summary>
    Public Delegate Sub ResponseEventHandler(ByRef msg As String)
End Class
