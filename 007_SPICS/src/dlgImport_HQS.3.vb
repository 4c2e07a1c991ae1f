Partial Public Class dlgImport_HQS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Wraps the value in single quotes and doubles any embedded quote, so O'Neil becomes
    ''' 'O''Neil'; Nothing is emitted as an empty quoted literal.
    ''' </summary>
    Private Shared Function ToSqlText(ByVal p_sValue As String) As String
        If p_sValue Is Nothing Then p_sValue = String.Empty
        Return "'" & p_sValue.Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' Returns an INSERT when the destination reader p_drD has no row, otherwise an UPDATE of that
    ''' row, with all values taken from the current row of the source reader p_drS; p_drD must not
    ''' have been read yet.
    ''' </summary>
    Private Function mekeExecuteSQLForEQUIP(ByVal p_drS As Object, ByVal p_drD As Object) As String
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)

        Dim l_iCNT As Int32
        Dim l_sSQL As String
        Dim l_sField As String
        Dim l_sData As String

        ' This Read advances p_drD, and the UPDATE branch relies on that first row for
        ' EQUIPMENTS_Master_ID.
        If Not p_drD.Read Then
            l_sSQL = "INSERT INTO M_EQUIPMENT ("

            For l_iCNT = 0 To p_drS.FieldCount - 1
                l_sField = p_drS.GetName(l_iCNT)

                Select Case l_sField.ToUpper
                    ' These fields are left out of the column list; the value loop skips the same
                    ' set, so columns and values stay aligned.
                    Case "EQUIP_ID", "EQUIPMENTS_MASTER_ID", "PMS_USE"
                    Case Else
                        l_sSQL &= l_sField
                        If l_iCNT = p_drS.FieldCount - 1 Then
                            l_sSQL &= ") VALUES ("
                        Else
                            l_sSQL &= ", "
                        End If
                End Select

            Next l_iCNT
            ' If the last source field is one of the skipped ones, the list ends in ", " without a
            ' closing parenthesis; for fields A, B, PMS_USE, "A, B, " becomes "A, B) VALUES (".
            If l_sSQL.EndsWith(", ") Then l_sSQL = l_sSQL.Substring(0, l_sSQL.Length - 2) & ") VALUES ("

            For l_iCNT = 0 To p_drS.FieldCount - 1
                l_sField = p_drS.GetName(l_iCNT)
                Select Case l_sField.ToUpper
                    Case "COMPANY_ID"
                        ' Company and ship come from the running application, not from the
                        ' imported row.
                        l_sSQL &= glbCompanyID.ToString
                    Case "SHIP_ID"
                        l_sSQL &= glbAppInfo.SHIP_ID.ToString
                    Case "EQUIP_ID", "EQUIPMENTS_MASTER_ID", "PMS_USE"
                        Continue For
                    Case Else
                        Select Case p_drS.GetFieldType(l_iCNT).Name
                            Case "String"
                                ' Text values pass through DECODE_Str2 before being quoted.
                                l_sData = DECODE_Str2(p_drS.GetValue(l_iCNT).ToString)
                                l_sSQL &= ToSqlText(l_sData)
                            Case "DateTime"
                                If IsDBNull(p_drS.GetValue(l_iCNT)) Then
                                    l_sSQL &= "NULL"
                                Else
                                    ' MSAccessンハイれる
                                    If glbAppInfo.DB_TYPE = DB_TYPEs.ACCESS Then
                                        ' Access takes dates between # delimiters; other databases
                                        ' get the same yyyy/MM/dd HH:mm:ss text in single quotes.
                                        l_sSQL &= "#" & Format(p_drS.GetValue(l_iCNT), "yyyy/MM/dd HH:mm:ss") & "#"
                                    Else
                                        l_sSQL &= "'" & Format(p_drS.GetValue(l_iCNT), "yyyy/MM/dd HH:mm:ss") & "'"
                                    End If
                                End If
                            Case Else
                                ' Any other field type goes through mdlCommon.NULLToZERO and is
                                ' appended unquoted.
                                l_sSQL &= mdlCommon.NULLToZERO(p_drS.GetValue(l_iCNT))
                        End Select
                End Select
                ' Every value gets a trailing comma, and the last one is cut off after the loop.
                l_sSQL &= ","
            Next

            l_sSQL = l_sSQL.Substring(0, l_sSQL.Length - 1) & ");"
        Else
            l_sSQL = "UPDATE M_EQUIPMENT SET "

            For l_iCNT = 0 To p_drS.FieldCount - 1
                l_sField = p_drS.GetName(l_iCNT)

                Select Case l_sField.ToUpper
                    ' Key columns are not set here because they identify the row in the WHERE
                    ' clause.
                    Case "COMPANY_ID", "SHIP_ID", "DEPT_CODE", "EQUIP_ID", "EQUIPMENTS_MASTER_ID", "PMS_USE"
                    Case Else
                        Select Case l_sField.ToUpper
                            ' Run-hour fields are never written on update, so the destination
                            ' keeps its own values for them.
                            Case "ACTUAL_RUN_HOURS", "TOTAL_RUN_HOURS", "EXPECTED_HOURS", "RUN_HOURS_UPDATE", "RUN_RATE"
                            Case Else
                                l_sSQL &= l_sField & "="
                                Select Case p_drS.GetFieldType(l_iCNT).Name
                                    Case "String"
                                        l_sData = DECODE_Str2(p_drS.GetValue(l_iCNT).ToString)
                                        l_sSQL &= ToSqlText(l_sData)
                                    Case "DateTime"
                                        If IsDBNull(p_drS.GetValue(l_iCNT)) Then
                                            l_sSQL &= "NULL"
                                        Else
                                            ' MSAccessンハイれる
                                            If glbAppInfo.DB_TYPE = DB_TYPEs.ACCESS Then
                                                l_sSQL &= "#" & Format(p_drS.GetValue(l_iCNT), "yyyy/MM/dd HH:mm:ss") & "#"
                                            Else
                                                l_sSQL &= "'" & Format(p_drS.GetValue(l_iCNT), "yyyy/MM/dd HH:mm:ss") & "'"
                                            End If
                                        End If
                                    Case Else
                                        l_sSQL &= mdlCommon.NULLToZERO(p_drS.GetValue(l_iCNT))
                                End Select
                                l_sSQL &= ","
                        End Select
                End Select
            Next l_iCNT

            ' Replaces the final comma with a space before the WHERE clause.
            l_sSQL = l_sSQL.Substring(0, l_sSQL.Length - 1) & " "

            l_sSQL &= " WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID
            ' DEPT_CODE is read from the source row and quoted; Convert.ToString turns DBNull into
            ' an empty string, so a null code matches ''.
            l_sSQL &= " AND DEPT_CODE=" & ToSqlText(Convert.ToString(p_drS.Item("DEPT_CODE")))
            ' The master ID comes from the destination row found by the earlier Read and is
            ' appended unquoted.
            l_sSQL &= " AND EQUIPMENTS_Master_ID=" & p_drD.Item("EQUIPMENTS_Master_ID") & ";"

        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)

        ' Both branches return a single statement ending in a semicolon.
        Return l_sSQL
    End Function

End Class
