Imports System.Data.OleDb
Imports FarPoint.Win
Imports System.Data
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class dlgImport_HQS
    Inherits System.Windows.Forms.Form

#Region "Import 관련 함수"

    ''' <summary>
    ''' Builds one SQL statement that copies the current row of the source reader p_drS into table
    ''' p_tblN. The destination reader p_drD is read once: if it has no row the method returns an
    ''' INSERT, and if it has a row it returns an UPDATE. The column names and field types of p_drS
    ''' decide the column list and how each value is formatted. Callers must have p_drS positioned
    ''' on a row and p_drD already executed for the matching record.
    ''' </summary>
    Private Function makeExecuteSQLForIHM(ByVal p_drS As Object, ByVal p_drD As Object _
                                          , ByVal p_tblN As String, ByVal p_idxP As String _
                                          , ByVal p_idxF As String, ByVal p_Flag As Boolean) As String
        Dim vRow As Integer
        Dim vSQL As String
        Dim vText As String

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)

        ' Read moves p_drD forward by one row, so calling this method again with the same reader
        ' checks its next row.
        If Not p_drD.Read Then
            vSQL = "INSERT INTO " & p_tblN & " ("
            '=> 2012.03.29 명령어 수정
            For vRow = 0 To p_drS.FieldCount - 1
                vText = p_drS.GetName(vRow)
                ' The p_idxP column is left out here and skipped again in the values loop, so the
                ' column list and the value list stay the same length.
                If vText.ToUpper <> p_idxP.ToUpper Then
                    vSQL = vSQL & vText
                    vSQL = vSQL & ", "
                End If
            Next
            ' Cuts off the trailing ", " left by the loop; for example "INSERT INTO T (A, B, "
            ' becomes "INSERT INTO T (A, B) VALUES (".
            vSQL = vSQL.Substring(0, vSQL.Length - 2) & ") VALUES ("
            '<=

            For vRow = 0 To p_drS.FieldCount - 1
                vText = p_drS.getName(vRow)
                Select Case vText.ToUpper
                    ' COMPANY_ID and SHIP_ID take the current global values instead of the values
                    ' in the source row.
                    Case "COMPANY_ID"
                        vSQL = vSQL & glbCompanyID.ToString
                    Case "SHIP_ID"
                        vSQL = vSQL & glbAppInfo.SHIP_ID.ToString
                    Case p_idxP.ToUpper
                        Continue For
                    Case Else
                        ' Strings are quoted after DECODE_Str2, DateTime values go through
                        ' DECODE_Date with 8, and every other type goes through NULLToZERO.
                        If p_drS.GetFieldType(vRow).Name = "String" Then
                            vSQL = vSQL & "'" & DECODE_Str2(p_drS.Item(vText)) & "'"
                        ElseIf p_drS.GetFieldType(vRow).Name = "DateTime" Then
                            vSQL = vSQL & DECODE_Date(p_drS.Item(vText), 8)
                        Else
                            vSQL = vSQL & NULLToZERO(p_drS.Item(vText))
                        End If
                End Select
                vSQL = vSQL & ", "
            Next

            vSQL = vSQL.Substring(0, vSQL.Length - 2) & ");"
        Else
            vSQL = "UPDATE " & p_tblN & " SET "
            For vRow = 0 To p_drS.FieldCount - 1
                vText = p_drS.getName(vRow)
                Select Case vText.ToUpper
                    ' This empty case keeps the key columns, p_idxP and p_idxF out of the SET
                    ' list.
                    Case "COMPANY_ID", "SHIP_ID", "DEPT_CODE", p_idxP.ToUpper, p_idxF.ToUpper
                    Case Else
                        vSQL = vSQL & vText & "="
                        If p_drS.GetFieldType(vRow).Name = "String" Then
                            vSQL = vSQL & "'" & DECODE_Str2(p_drS.Item(vText)) & "'"
                        ElseIf p_drS.GetFieldType(vRow).Name = "DateTime" Then
                            vSQL = vSQL & DECODE_Date(p_drS.Item(vText), 8)
                        Else
                            vSQL = vSQL & NULLToZERO(p_drS.Item(vText))
                        End If
                        vSQL = vSQL & ", "
                End Select
            Next
            vSQL = vSQL.Substring(0, vSQL.Length - 2)
            ' The WHERE clause matches the global company and ship, plus the DEPT_CODE and p_idxF
            ' values of the source row, with single quotes doubled.
            vSQL = vSQL & " WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID _
                & " AND DEPT_CODE='" & Convert.ToString(p_drS.Item("DEPT_CODE")).Replace("'", "''") & "'"
            vSQL = vSQL & " AND " & p_idxF & "='" & Convert.ToString(p_drS.Item(p_idxF)).Replace("'", "''") & "';"

        End If
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)

        Return vSQL
    End Function
#End Region
End Class
