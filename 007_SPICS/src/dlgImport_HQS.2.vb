Imports EDA = ExchangeDataAccessLib
Imports BkupRestoreLib
Imports RequisLib
Imports ShipsRequisLib
Imports FarPoint.Win.Spread.CellType

Partial Public Class dlgImport_HQS
    Inherits System.Windows.Forms.Form

    Private Shared ReadOnly log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

#Region " Private Functions and Subs "

    ''' <summary>
    ''' Builds one SQL statement that copies the current row of the source reader p_drS into table
    ''' p_tblN: an INSERT when the destination reader p_drD has no row, otherwise an UPDATE keyed on
    ''' the p_idxF column, returned as text ending in a semicolon.
    ''' </summary>
    Private Function mekeExecuteSQL(ByVal p_drS As Object, ByVal p_drD As Object, ByVal p_tblN As String, ByVal p_idxP As String, ByVal p_idxF As String, ByVal p_Flag As Boolean) As String

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim l_cntS As Integer
        Dim l_cmd, l_fldN As String

        ' Read advances p_drD, so the caller must pass a reader positioned before its first row; a
        ' false result selects the INSERT branch.
        If Not p_drD.Read Then          '新規データ
            l_cmd = "INSERT INTO " & p_tblN & " ("
            For l_cntS = 0 To p_drS.FieldCount - 1
                l_fldN = p_drS.GetName(l_cntS)
                Select Case l_fldN.ToUpper
                    Case "MIN"
                        ' MIN is bracketed only when DB_TYPE is 0, in both the INSERT column list
                        ' and the UPDATE SET list.
                        If glbAppInfo.DB_TYPE = 0 Then
                            l_cmd &= "[" & l_fldN & "]"
                        Else
                            l_cmd &= l_fldN
                        End If
                    ' The p_idxP column is skipped here and in the VALUES loop, so the column and
                    ' value lists keep the same count and order and the target table supplies that
                    ' column itself.
                    Case p_idxP.ToUpper
                        Continue For
                    Case Else
                        l_cmd &= l_fldN
                End Select
                l_cmd &= ", "
            Next
            ' Removes the trailing ", " left by the loop, e.g. "INSERT INTO T (COMPANY_ID, NAME, "
            ' becomes "INSERT INTO T (COMPANY_ID, NAME) VALUES (".
            l_cmd = l_cmd.Substring(0, l_cmd.Length - 2) & ") VALUES ("
            For l_cntS = 0 To p_drS.FieldCount - 1
                l_fldN = p_drS.GetName(l_cntS)
                Select Case l_fldN.ToUpper
                    ' COMPANY_ID and SHIP_ID take the current company and ship rather than the
                    ' source values, so imported rows are stamped for this installation.
                    Case "COMPANY_ID"
                        l_cmd &= glbCompanyID.ToString
                    Case "SHIP_ID"
                        l_cmd &= glbAppInfo.SHIP_ID.ToString
                    Case p_idxP.ToUpper
                        Continue For
                    Case Else
                        Select Case p_drS.GetFieldType(l_cntS).Name
                            Case "String"
                                l_cmd &= "'" & DECODE_Str2(p_drS.Item(l_fldN)) & "'"
                            Case "DateTime"
                                l_cmd &= DECODE_Date(p_drS.Item(l_fldN), 8)
                            Case Else
                                ' In an INSERT, a null value in a field that is not text or date
                                ' is written as 0.
                                If IsDBNull(p_drS.Item(l_fldN)) Then
                                    l_cmd &= "0"
                                Else
                                    l_cmd &= CStr(p_drS.Item(l_fldN))
                                End If
                        End Select
                End Select
                l_cmd &= ", "
            Next
            l_cmd = l_cmd.Substring(0, l_cmd.Length - 2) & ")" & ";"
        Else                                '既存データ
            l_cmd = "UPDATE " & p_tblN & " " & "SET "
            For l_cntS = 0 To p_drS.FieldCount - 1
                l_fldN = p_drS.GetName(l_cntS)
                Select Case l_fldN.ToUpper
                    ' Key and ownership columns are left out of SET, so an UPDATE never changes
                    ' COMPANY_ID, SHIP_ID, DEPT_CODE or either index column.
                    Case "COMPANY_ID", "SHIP_ID", "DEPT_CODE", p_idxP.ToUpper, p_idxF.ToUpper
                        Continue For
                    Case Else
                        If l_fldN.ToUpper = "MIN" Then
                            If glbAppInfo.DB_TYPE = 0 Then
                                l_cmd &= "[" & l_fldN & "]="
                            Else
                                l_cmd &= l_fldN & "="
                            End If
                        Else
                            l_cmd &= l_fldN & "="
                        End If
                        Select Case p_drS.GetFieldType(l_cntS).Name
                            Case "String"
                                l_cmd &= "'" & DECODE_Str2(p_drS.Item(l_fldN)) & "'"
                            Case "DateTime"
                                l_cmd &= DECODE_Date(p_drS.Item(l_fldN), 8)
                            Case Else
                                ' NULLToZERO handles null values in the UPDATE branch, where the
                                ' INSERT branch uses an explicit IsDBNull test.
                                l_cmd &= NULLToZERO(p_drS.Item(l_fldN))
                        End Select
                        l_cmd &= ", "
                End Select
            Next
            l_cmd = l_cmd.Substring(0, l_cmd.Length - 2)
            l_cmd &= " WHERE COMPANY_ID=" & CStr(glbCompanyID) & " AND SHIP_ID=" & CStr(glbAppInfo.SHIP_ID) & " AND DEPT_CODE='E'"
            ' The p_idxF value is appended without quotes, so it is written as its plain text
            ' form.
            l_cmd &= " AND " & p_idxF & "=" & p_drS.Item(p_idxF) & ";"
            '   ASIGN/RCVの場合
            If glbAppInfo.INIT_DEPT = 0 Then
                ' When INIT_DEPT is 0, the department condition is changed to every department
                ' other than E.
                l_cmd = Replace(l_cmd, " AND DEPT_CODE='E'", " AND DEPT_CODE<>'E'")   '   Ship
            End If
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Return l_cmd

    End Function
#End Region

End Class
