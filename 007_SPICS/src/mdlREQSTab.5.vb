Imports FarPoint.Win.Spread
Imports log4net

Partial Module mdlREQSTab

    '----------------------------------------------------------------------------------
    '＜履歴＞
    ' 10/04/23  追加
    '----------------------------------------------------------------------------------

    Public Sub copyORDERList(ByVal p_ReqsN As String, ByRef p_Spr As FpSpread, ByVal p_Row As Integer)
        ' Creates a new ORDER_List row for requisition p_ReqsN, gives it an ORDER_List_ID and
        ' stores that ID in glbORDERListId. It then copies each ORDER_History row of the order
        ' list chosen in row p_Row of p_Spr under that new ID. Each copied row is rebuilt from its
        ' current Parts_Master row rather than from the old history values.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodInfo.GetCurrentMethod.Name)
        Dim sqlcn As Object = Nothing
        Dim cmd As Object = Nothing
        ' da holds the source order's history rows. dd is refilled for each of those rows with the
        ' matching Parts_Master row.
        Dim da As System.Data.DataTable = Nothing
        Dim dd As System.Data.DataTable = Nothing

        Dim SQLcmd As String
        ' seqno is the ORDER_L_ID read back after the insert. listSeqNo is the ORDER_List_ID
        ' finally written, which is either seqno or a replacement when seqno is already taken.
        Dim seqno As Long
        Dim listSeqNo As Long

        '(ORDER_List)
        SQLcmd = "INSERT INTO ORDER_List "
        SQLcmd = SQLcmd & "(COMPANY_ID, SHIP_ID, DEPT_CODE, Requisition_No, Delivered_Date_From, Delivered_Date_To, Port, Made_On, Status, ORDER_STATUS, "
        SQLcmd = SQLcmd & "Asses, Assessed_on, Assessed_by, Made_by, CREATE_DATE) "
        SQLcmd = SQLcmd & "VALUES ("
        SQLcmd = SQLcmd & glbCompanyID & ","
        SQLcmd = SQLcmd & glbAppInfo.SHIP_ID & ","
        ' DEPT_CODE is 'D' when INIT_DEPT is 0 and 'E' otherwise. Every later query is built with
        ' DEPT_CODE='E' and turned into <>'E' in the INIT_DEPT 0 case, so it still finds the 'D'
        ' rows written here.
        SQLcmd = SQLcmd & IIf(glbAppInfo.INIT_DEPT = 0, "'D'", "'E'") & ","
        SQLcmd = SQLcmd & "'" & DECODE_Str2(p_ReqsN) & "',"
        ' Delivered_Date_From and Delivered_Date_To both start as the current date.
        SQLcmd = SQLcmd & DECODE_Date(Now, 8) & ","
        SQLcmd = SQLcmd & DECODE_Date(Now, 8) & ","
        SQLcmd = SQLcmd & "'',"
        SQLcmd = SQLcmd & "Null,"                               'OrderDate
        ' Status starts False and ORDER_STATUS starts as MADE, with no assessment values yet.
        SQLcmd = SQLcmd & "False,"
        SQLcmd = SQLcmd & OrderStatus.MADE & ","
        SQLcmd = SQLcmd & "0,"                                  'Asses
        SQLcmd = SQLcmd & "Null,"                               'Assessed_on
        SQLcmd = SQLcmd & "'',"                               'Assessed_by
        ' When OPTION_FLAG19 is "0", CREATE_DATE is left Null. Any other value stamps it with
        ' DECODE_Date(Now, 10).
        If (getOptionValue("OPTION_FLAG19") = "0") Then                 '<v1.3.5.33> Req to Order Live Date アサイン
            SQLcmd = SQLcmd & "'',"                              'Made_by
            SQLcmd = SQLcmd & "Null);"                           'CREATE_DATE
        Else
            SQLcmd = SQLcmd & "'',"                              'Made_by
            SQLcmd = SQLcmd & DECODE_Date(Now, 10) & ");"    'CREATE_DATE
        End If

        ' A single connection and command object serve every statement in this method. Later
        ' setCommandObj calls pass Nothing where this first call passes sqlcn.
        sqlcn = openDatabase(glbCNN_SHPDB)
        setCommandObj(cmd, sqlcn, SQLcmd)
        Try
            log.InfoFormat("[DB] SQL Write Command : {0}", SQLcmd)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            ' If the insert fails, the connection and command are released before the exception is
            ' rethrown to the caller.
            closeDatabase(sqlcn)
            subDispose(cmd)
            Throw
        End Try

        'Seq取得
        SQLcmd = "SELECT ORDER_L_ID FROM ORDER_List "
        ' Reads back the auto-assigned ORDER_L_ID of the row just inserted, found by company,
        ' ship, department and requisition number.
        SQLcmd = SQLcmd & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        SQLcmd = SQLcmd & "AND Requisition_No='" & DECODE_Str2(p_ReqsN) & "';"
        If (glbAppInfo.INIT_DEPT = 0) Then
            SQLcmd = Replace(SQLcmd, "='E'", "<>'E'")
        End If

        setCommandObj(cmd, Nothing, SQLcmd)
        ' A missing result becomes 0 through NULLToZERO.
        seqno = NULLToZERO(cmd.ExecuteScalar)
        listSeqNo = seqno

        '排他制御
        SQLcmd = "SELECT Count(*) FROM ORDER_List "
        ' Counts rows whose ORDER_List_ID already equals seqno, to find out whether that value can
        ' be used as the list ID.
        SQLcmd = SQLcmd & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        SQLcmd = SQLcmd & "AND ORDER_List_ID=" & seqno & ";"
        If (glbAppInfo.INIT_DEPT = 0) Then
            SQLcmd = Replace(SQLcmd, "='E'", "<>'E'")
        End If

        setCommandObj(cmd, Nothing, SQLcmd)

        ' ATFﾚｺｰﾄﾞ更新
        If (NULLToZERO(cmd.ExecuteScalar) > 0) Then
            ' If seqno is already in use, the next free value is used instead. For example, with
            ' seqno 120 already present and a largest ORDER_List_ID of 130, listSeqNo becomes 131.
            ' Otherwise listSeqNo stays equal to seqno.
            SQLcmd = "SELECT MAX(ORDER_List_ID) FROM ORDER_List "
            SQLcmd = SQLcmd & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E';"
            If (glbAppInfo.INIT_DEPT = 0) Then
                SQLcmd = Replace(SQLcmd, "='E'", "<>'E'")
            End If

            setCommandObj(cmd, Nothing, SQLcmd)

            listSeqNo = NULLToZERO(cmd.ExecuteScalar) + 1
        End If
        ' glbORDERListId is set here because the history lookups below filter on it, and it
        ' remains readable after this method returns.
        glbORDERListId = listSeqNo
        ' Writes the chosen ID onto every row of this department that carries requisition number
        ' p_ReqsN.
        SQLcmd = "UPDATE ORDER_List SET ORDER_List_ID=" & listSeqNo & " "
        SQLcmd = SQLcmd & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        SQLcmd = SQLcmd & "AND Requisition_No='" & DECODE_Str2(p_ReqsN) & "';"
        If (glbAppInfo.INIT_DEPT = 0) Then
            SQLcmd = Replace(SQLcmd, "='E'", "<>'E'")
        End If

        setCommandObj(cmd, Nothing, SQLcmd)
        log.InfoFormat("[DB] SQL Write Command : {0}", SQLcmd)
        cmd.ExecuteNonQuery()

        '(ORDER_History)

        SQLcmd = "SELECT * FROM ORDER_History "
        SQLcmd = SQLcmd & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        ' Column 11 of row p_Row on the first sheet supplies the ORDER_List_ID of the order whose
        ' history is copied. The value is placed into the SQL text as it stands.
        SQLcmd = SQLcmd & "AND ORDER_List_ID=" & p_Spr.Sheets(0).GetValue(p_Row, 11) & ";"
        If (glbAppInfo.INIT_DEPT = 0) Then
            SQLcmd = Replace(SQLcmd, "='E'", "<>'E'")
        End If

        setCommandObj(cmd, Nothing, SQLcmd)
        ' setDataAdapter fills da with the source history rows. Each row is then handled
        ' separately in the loop below.
        setDataAdapter(cmd, da)

        For i As Integer = 0 To da.Rows.Count - 1
            ' Rows whose Equip_Code equals glbTempEquipCode are skipped and produce no copy.
            If Not (da.Rows(i)("Equip_Code") = glbTempEquipCode) Then

                SQLcmd = "SELECT * FROM Parts_Master "
                SQLcmd = SQLcmd & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                ' The parts code column is named by glbPartsCodeFieldName, and its value is
                ' formatted by getPartsCodeValue for the comparison.
                SQLcmd = SQLcmd & "AND Equip_Code='" & DECODE_Str2(da.Rows(i)("Equip_Code")) & "' AND " & glbPartsCodeFieldName & "=" & getPartsCodeValue(da.Rows(i)(glbPartsCodeFieldName), True) & ";"
                If (glbAppInfo.INIT_DEPT = 0) Then
                    SQLcmd = Replace(SQLcmd, "='E'", "<>'E'")
                End If

                setCommandObj(cmd, Nothing, SQLcmd)
                setDataAdapter(cmd, dd)
                ' A history row is copied only when a Parts_Master row matches its equipment code
                ' and parts code. When several match, only the first row of dd is used.
                If (dd.Rows.Count > 0) Then
                    'INSERT
                    SQLcmd = "INSERT INTO ORDER_History "
                    SQLcmd = SQLcmd & "(COMPANY_ID, SHIP_ID, DEPT_CODE, ORDER_List_ID, Budget_Code, Equip_Code, Equip_Name, Equip_Model, Maker_Name, Parts_Master_ID, "
                    SQLcmd = SQLcmd & glbPartsCodeFieldName & ", Parts_Name, Mfg_Code, FinishedPlan, Dwg_No1, Dwg_No2, Category_ID, Category_ID2, Category_ID3, "
                    ' The MIN column name is bracketed when SYSMODE is 0 and left plain otherwise.
                    SQLcmd = SQLcmd & "Item_Code, " & "Unit, " & "STD, " & _
                        IIf(glbAppInfo.SYSMODE = 0, "[MIN]", "MIN") & ", " & "ONHND, " & "ONODR, " & "REQD, " & "ORDR, " & "Asses, " & "working, " & "Remarks, " & "Unit_Price) "
                    SQLcmd = SQLcmd & "VALUES ("
                    SQLcmd = SQLcmd & glbCompanyID & ","
                    SQLcmd = SQLcmd & glbAppInfo.SHIP_ID & ","
                    SQLcmd = SQLcmd & IIf(glbAppInfo.INIT_DEPT = 0, "'D'", "'E'") & ","
                    ' The new history row belongs to listSeqNo, the ID just written to the new
                    ' ORDER_List row.
                    SQLcmd = SQLcmd & listSeqNo & ","
                    SQLcmd = SQLcmd & "'" & DECODE_Str2(DECODE_Str(dd.Rows(0)("Budget_Code"))) & "',"
                    SQLcmd = SQLcmd & "'" & DECODE_Str2(dd.Rows(0)("Equip_Code")) & "',"
                    SQLcmd = SQLcmd & "'" & DECODE_Str2(dd.Rows(0)("Equip_Name")) & "',"
                    ' The equipment model comes from getEquipModel for the equipment code, not
                    ' from Parts_Master.
                    SQLcmd = SQLcmd & "'" & DECODE_Str2(getEquipModel(CStr(dd.Rows(0)("Equip_Code")))) & "',"
                    SQLcmd = SQLcmd & "'" & DECODE_Str2(dd.Rows(0)("Maker_Name")) & "',"
                    SQLcmd = SQLcmd & dd.Rows(0)("Parts_Master_ID") & ","
                    SQLcmd = SQLcmd & getPartsCodeValue(dd.Rows(0)(glbPartsCodeFieldName), True) & ","
                    SQLcmd = SQLcmd & "'" & DECODE_Str2(dd.Rows(0)("Parts_Name")) & "',"
                    SQLcmd = SQLcmd & "'" & DECODE_Str2(dd.Rows(0)("Mfg_Code")) & "',"
                    SQLcmd = SQLcmd & "'" & DECODE_Str2(dd.Rows(0)("FinishedPlan")) & "',"
                    SQLcmd = SQLcmd & "'" & DECODE_Str2(dd.Rows(0)("Dwg_No1")) & "',"
                    SQLcmd = SQLcmd & "'" & DECODE_Str2(dd.Rows(0)("Dwg_No2")) & "',"
                    ' Empty category IDs are written as SQL Null instead of being converted to 0.
                    SQLcmd = SQLcmd & IIf(IsDBNull(dd.Rows(0)("Category_ID")), "Null", dd.Rows(0)("Category_ID")) & ","
                    SQLcmd = SQLcmd & IIf(IsDBNull(dd.Rows(0)("Category_ID2")), "Null", dd.Rows(0)("Category_ID2")) & ","
                    SQLcmd = SQLcmd & IIf(IsDBNull(dd.Rows(0)("Category_ID3")), "Null", dd.Rows(0)("Category_ID3")) & ","
                    SQLcmd = SQLcmd & "'" & DECODE_Str2(dd.Rows(0)("Item_Code")) & "',"
                    SQLcmd = SQLcmd & "'" & DECODE_Str2(dd.Rows(0)("Unit")) & "',"
                    ' Missing STD, MIN, ONHND, ONODR and REQD values are written as 0.
                    SQLcmd = SQLcmd & NULLToZERO(dd.Rows(0)("STD")) & ","
                    SQLcmd = SQLcmd & NULLToZERO(dd.Rows(0)("MIN")) & ","
                    SQLcmd = SQLcmd & NULLToZERO(dd.Rows(0)("ONHND")) & ","
                    SQLcmd = SQLcmd & NULLToZERO(dd.Rows(0)("ONODR")) & ","
                    SQLcmd = SQLcmd & NULLToZERO(dd.Rows(0)("REQD")) & ","
                    ' ORDR takes REQD, except that a zero or missing REQD gives 1. For example,
                    ' REQD 5 gives 5, and REQD Null gives 1.
                    SQLcmd = SQLcmd & IIf(NULLToZERO(dd.Rows(0)("REQD")) = 0, 1, NULLToZERO(dd.Rows(0)("REQD"))) & ","
                    ' Asses starts at 0 for every copied row.
                    SQLcmd = SQLcmd & "0" & ","
                    SQLcmd = SQLcmd & NULLToZERO(dd.Rows(0)("working")) & ","

                    Dim strRemarks As String = DECODE_Str(dd.Rows(0)("Remarks"))
                    ' Remarks are cut to the first LMT_128 characters when longer.
                    If (strRemarks.Length > LMT_128) Then
                        SQLcmd = SQLcmd & "'" & DECODE_Str2(strRemarks.Substring(0, LMT_128)) & "',"
                    Else
                        SQLcmd = SQLcmd & "'" & DECODE_Str2(strRemarks) & "',"
                    End If
                    SQLcmd = SQLcmd & IIf(IsDBNull(dd.Rows(0)("Unit_Price")), "Null", dd.Rows(0)("Unit_Price")) & ");"

                    setCommandObj(cmd, Nothing, SQLcmd)
                    Dim historySeqNo As Long
                    Try
                        log.InfoFormat("[DB] SQL Write Command : {0}", SQLcmd)
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                        log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                        ' A failed history insert is also written by WriteTraceLog before the
                        ' connection and command are released and the exception is rethrown.
                        WriteTraceLog("mdlREQSTab : copyORDERList()", ex)
                        closeDatabase(sqlcn)
                        subDispose(cmd)
                        Throw
                    End Try

                    'Seq取得
                    SQLcmd = "SELECT ORDER_H_ID FROM ORDER_History "
                    SQLcmd = SQLcmd & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                    ' The new history row is found by glbORDERListId together with the
                    ' Parts_Master_ID of the source row in da.
                    SQLcmd = SQLcmd & "AND ORDER_List_ID=" & glbORDERListId & " And Parts_Master_ID=" & da.Rows(i)("Parts_Master_ID") & ";"


                    If (glbAppInfo.INIT_DEPT = 0) Then
                        SQLcmd = Replace(SQLcmd, "='E'", "<>'E'")
                    End If

                    setCommandObj(cmd, Nothing, SQLcmd)
                    ' The row's ORDER_H_ID is the default ORDER_History_ID.
                    historySeqNo = cmd.ExecuteScalar

                    '排他制御
                    SQLcmd = "SELECT Count(*) FROM ORDER_History "
                    ' Counts history rows for this list ID and part to decide whether historySeqNo
                    ' is replaced.
                    SQLcmd = SQLcmd & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                    SQLcmd = SQLcmd & "AND ORDER_List_ID=" & glbORDERListId & " And Parts_Master_ID=" & da.Rows(i)("Parts_Master_ID") & ";"
                    If (glbAppInfo.INIT_DEPT = 0) Then
                        SQLcmd = Replace(SQLcmd, "='E'", "<>'E'")
                    End If

                    setCommandObj(cmd, Nothing, SQLcmd)

                    ' ATFﾚｺｰﾄﾞ更新
                    If (NULLToZERO(cmd.ExecuteScalar) > 0) Then
                        ' When that count is above zero, the ID becomes one more than the largest
                        ' ORDER_History_ID in the department across all lists. For example, a
                        ' largest value of 41 gives 42.
                        SQLcmd = "SELECT MAX(ORDER_History_ID) FROM ORDER_History "
                        SQLcmd = SQLcmd & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E';"
                        If (glbAppInfo.INIT_DEPT = 0) Then
                            SQLcmd = Replace(SQLcmd, "='E'", "<>'E'")
                        End If

                        setCommandObj(cmd, Nothing, SQLcmd)

                        historySeqNo = NULLToZERO(cmd.ExecuteScalar) + 1
                    End If

                    ' Writes the chosen ORDER_History_ID onto the rows for this list ID and
                    ' Parts_Master_ID.
                    SQLcmd = "UPDATE ORDER_History SET ORDER_History_ID=" & historySeqNo & " "
                    SQLcmd = SQLcmd & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                    SQLcmd = SQLcmd & "AND ORDER_List_ID=" & glbORDERListId & " AND PARTS_Master_ID=" & da.Rows(i)("Parts_Master_ID") & ";"
                    If (glbAppInfo.INIT_DEPT = 0) Then
                        SQLcmd = Replace(SQLcmd, "='E'", "<>'E'")
                    End If

                    setCommandObj(cmd, Nothing, SQLcmd)
                    log.InfoFormat("[DB] SQL Write Command : {0}", SQLcmd)
                    cmd.ExecuteNonQuery()
                End If
            End If
        Next

        ' On success, the connection and command are released here after all the history rows are
        ' processed.
        closeDatabase(sqlcn)
        subDispose(cmd)

        closeDatabase(sqlcn)
        subDispose(cmd)
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodInfo.GetCurrentMethod.Name)
    End Sub

End Module
