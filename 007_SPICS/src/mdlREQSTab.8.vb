' Copies one parts-master record into the order history of the current order list and returns the
' history ID it assigns. appendORDERHistory reads the part row for the current company, ship and
' department, then builds and runs an INSERT from its fields. It also copies any flagged
' attachment files from the part's image folder into the attachment folder and records their
' names. It then works out a history ID and writes it to every history row for that list and part.
' The department filter is shared by every query: engine uses DEPT_CODE='E', and deck swaps it for
' <>'E'.
Option Strict Off
Option Explicit On

Imports System.IO
Imports log4net

Partial Module mdlREQSTab

    ''' <summary>
    ''' p_HID receives the assigned history ID; p_PID is only read.
    ''' </summary>
    Public Sub appendORDERHistory(ByRef p_HID As Long, ByRef p_PID As Long)
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodInfo.GetCurrentMethod.Name)
        Dim objCN As Object = Nothing
        Dim objCmd As Object = Nothing
        Dim objCmd2 As Object = Nothing
        Dim objRec2 As Object = Nothing

        ' The connection is opened before the Try, so the Finally cleanup only runs once a
        ' connection exists.
        objCN = openDatabase(glbCNN_SHPDB)
        Try

        ' objCmd2 starts with the open connection and empty text, and later carries the INSERT and
        ' the UPDATE.
        setCommandObj(objCmd2, objCN, "")
        Dim sSQL As String
        sSQL = "SELECT * FROM Parts_Master "
        sSQL = sSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        sSQL = sSQL & "AND Parts_Master_ID=" & p_PID & ";"
        ' For the deck department, every "='E'" becomes "<>'E'", so deck selects every code except
        ' engine, for example 'D'.
        If glbAppInfo.INIT_DEPT = DepartCode.Dept_D Then
            sSQL = Replace(sSQL, "='E'", "<>'E'")
        End If
        setCommandObj(objCmd, objCN, sSQL)

        objRec2 = setDataReader(objCmd)
        ' No matching part row means nothing is inserted and p_HID keeps its incoming value.
        If objRec2.Read Then


            'Insert ORDER_History
            sSQL = "INSERT INTO ORDER_History "
            sSQL = sSQL & "(COMPANY_ID, SHIP_ID, DEPT_CODE, ORDER_List_ID, Budget_Code, Equip_Code, Equip_Name, Equip_Model, Maker_Name, Parts_Master_ID, "
            sSQL = sSQL & glbPartsCodeFieldName & ", Parts_Name, Mfg_Code, FinishedPlan, Dwg_No1, Dwg_No2, Category_ID, Category_ID2, Category_ID3, "
            ' Under Access, MIN is bracketed because it is an SQL aggregate name; the reader still
            ' reads the column as "MIN".
            sSQL = sSQL & "Item_Code, Unit, STD, " & IIf(glbAppInfo.DB_TYPE = DB_TYPEs.ACCESS, "[MIN]", "MIN") & ", ONHND, ONODR, REQD, ORDR, Asses, HQS_ADD,working, Remarks, Unit_Price, Attachment) " 'PARTS_NO
            sSQL = sSQL & "VALUES ("
            sSQL = sSQL & glbCompanyID & ","
            sSQL = sSQL & glbAppInfo.SHIP_ID & ","
            ' The stored department is written literally ('D' or 'E') to match the filter used by
            ' the follow-up queries.
            sSQL = sSQL & IIf(glbAppInfo.INIT_DEPT = DepartCode.Dept_D, "'D'", "'E'") & ","
            sSQL = sSQL & glbORDERListId & ","
            sSQL = sSQL & "'" & DECODE_Str(objRec2("Budget_Code")) & "',"
            sSQL = sSQL & "'" & DECODE_Str2(objRec2("Equip_Code")) & "',"
            sSQL = sSQL & "'" & DECODE_Str2(objRec2("Equip_Name")) & "',"
            sSQL = sSQL & "'" & DECODE_Str2(getEquipModel(CStr(objRec2("Equip_Code")))) & "',"
            sSQL = sSQL & "'" & DECODE_Str2(objRec2("Maker_Name")) & "',"
            sSQL = sSQL & objRec2("Parts_Master_ID") & ","
            sSQL = sSQL & getPartsCodeValue(objRec2(glbPartsCodeFieldName), True) & ","
            sSQL = sSQL & "'" & DECODE_Str2(objRec2("Parts_Name")) & "',"
            sSQL = sSQL & "'" & DECODE_Str2(objRec2("Mfg_Code")) & "',"
            sSQL = sSQL & "'" & DECODE_Str2(objRec2("FinishedPlan")) & "',"
            sSQL = sSQL & "'" & DECODE_Str2(objRec2("Dwg_No1")) & "',"
            sSQL = sSQL & "'" & DECODE_Str2(objRec2("Dwg_No2")) & "',"
            ' A NULL category is written as the SQL keyword Null rather than a quoted string.
            sSQL = sSQL & IIf(IsDBNull(objRec2("Category_ID")), "Null", objRec2("Category_ID")) & ","
            sSQL = sSQL & IIf(IsDBNull(objRec2("Category_ID2")), "Null", objRec2("Category_ID2")) & ","
            sSQL = sSQL & IIf(IsDBNull(objRec2("Category_ID3")), "Null", objRec2("Category_ID3")) & ","
            sSQL = sSQL & "'" & DECODE_Str2(objRec2("Item_Code")) & "',"
            sSQL = sSQL & "'" & DECODE_Str2(objRec2("Unit")) & "',"
            sSQL = sSQL & NULLToZERO(objRec2("STD")) & ","
            sSQL = sSQL & NULLToZERO(objRec2("MIN")) & ","
            sSQL = sSQL & NULLToZERO(objRec2("ONHND")) & ","
            sSQL = sSQL & NULLToZERO(objRec2("ONODR")) & ","
            sSQL = sSQL & NULLToZERO(objRec2("REQD")) & ","
            ' The three values fill ORDR, Asses and HQS_ADD in that order. At HQ, the quantity
            ' goes to ORDR and HQS_ADD is False. Elsewhere it goes to Asses and HQS_ADD is True.
            If glbAppInfo.SYSMODE = SystemMode.HQ Then
                ' A zero or NULL REQD is raised to 1, so REQD 0 gives 1 and REQD 5 gives 5.
                sSQL = sSQL & IIf(NULLToZERO(objRec2("REQD")) = 0, 1, NULLToZERO(objRec2("REQD"))) & ","
                sSQL = sSQL & "0,"
                sSQL = sSQL & "False,"
            Else
                sSQL = sSQL & "0,"
                sSQL = sSQL & IIf(NULLToZERO(objRec2("REQD")) = 0, 1, NULLToZERO(objRec2("REQD"))) & ","
                sSQL = sSQL & "True,"
            End If
            sSQL = sSQL & NULLToZERO(objRec2("working")) & ","
            Dim sREMARKS As String
            sREMARKS = DECODE_Str(objRec2("Remarks"))
            ' Remarks are cut to LMT_128 characters before encoding, so the limit applies to the
            ' raw text.
            If sREMARKS.Length > LMT_128 Then
                sSQL = sSQL & "'" & DECODE_Str2(sREMARKS.Substring(0, LMT_128)) & "',"
            Else
                sSQL = sSQL & "'" & DECODE_Str2(sREMARKS) & "',"
            End If
            sSQL = sSQL & IIf(IsDBNull(objRec2("Unit_Price")), "Null", objRec2("Unit_Price")) & "," 'PARTS_NO
            'Insert ORDER_History on File Server
            Dim sFn As String = ""
            If glbAppInfo.INIT_DEPT = DepartCode.Dept_D Then
                sFn = "Deck"
            Else
                sFn = "Engine"
            End If
            ' The per-part folder name joins the equipment code, the formatted parts code and Deck
            ' or Engine, for example "X1" & "P7" & "Engine" gives "X1P7Engine".
            Dim sFolder As Object = objRec2("Equip_Code") & getFormatPartsCode(objRec2(glbPartsCodeFieldName)) & sFn
            Dim sImagePath As Object = glbImagePATH & "\" & sFolder
            Dim sAttachFileList As String = sImagePath & "\" & glbAttachFileList
            ' The list file maps file names to flags stored as text, which is why each value is
            ' converted with CStr before CBool.
            Dim htList As Hashtable = ReadHashTable(sAttachFileList)
            Dim sAttachList As String = ""

            Dim chk As Boolean = False
            ' The loop only checks whether any file is flagged, so the copy work below is skipped
            ' when none are.
            For Each v As Object In htList.Values
                If CBool(CStr(v)) Then
                    chk = True
                    Exit For
                End If
            Next
            If chk = True Then
                Dim aKeys(htList.Count - 1) As Object
                Dim aValues(htList.Count - 1) As Object
                ' A Hashtable enumerates Keys and Values in matching order, so aKeys(i) and
                ' aValues(i) belong to the same entry.
                htList.Keys.CopyTo(aKeys, 0)
                htList.Values.CopyTo(aValues, 0)
                For i As Integer = 0 To aKeys.Length - 1
                    If CBool(aValues(i)) Then
                        ' The folder name is added before the extension so names stay unique
                        ' across parts; "a.jpg" in folder "X1P7Engine" becomes "a_X1P7Engine.jpg".
                        Dim sAttachFilex As Object = Path.GetFileNameWithoutExtension(CType(aKeys(i), String)) & "_" & sFolder & Path.GetExtension(CType(aKeys(i), String))
                        If sAttachList <> "" Then
                            sAttachList = sAttachList & ","
                        End If
                        sAttachList = sAttachList & sAttachFilex
                        ' Copying with overwrite lets a repeated append replace an earlier copy of
                        ' the same attachment.
                        File.Copy(sImagePath & "\" & aKeys(i), glbAttachPATH & "\" & sAttachFilex, True)
                    End If
                Next
            End If
            ' The comma-joined attachment names close the VALUES list; with no flagged files an
            ' empty string is stored.
            sSQL = sSQL & "'" & DECODE_Str2(sAttachList) & "');"
            closeDataReader(objRec2)

            setCommandObj(objCmd2, Nothing, sSQL)

            ' An insert failure is logged and raised out of this method, so the numbering steps below do not run.
            Try
                log.InfoFormat("[DB] SQL Write Command : {0}", sSQL)
                objCmd2.ExecuteNonQuery()
            Catch ex As System.Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                WriteTraceLog("mdlREQSTab : appendORDERHistory()", ex)
                Throw
            End Try


            sSQL = "SELECT ORDER_H_ID FROM ORDER_History "
            sSQL = sSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            sSQL = sSQL & "AND ORDER_List_ID=" & glbORDERListId & " And Parts_Master_ID=" & p_PID & ";"
            If glbAppInfo.INIT_DEPT = DepartCode.Dept_D Then
                sSQL = Replace(sSQL, "='E'", "<>'E'")
            End If
            setCommandObj(objCmd, Nothing, sSQL)
            ' ExecuteScalar returns the first row's ORDER_H_ID. If no row matches, the Nothing
            ' result becomes 0 under Option Strict Off.
            Dim nID As Long = objCmd.ExecuteScalar

            sSQL = "SELECT Count(*) FROM ORDER_History "
            sSQL = sSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            sSQL = sSQL & "AND ORDER_List_ID=" & glbORDERListId & " And Parts_Master_ID=" & p_PID & ";"
            If glbAppInfo.INIT_DEPT = DepartCode.Dept_D Then
                sSQL = Replace(sSQL, "='E'", "<>'E'")
            End If
            setCommandObj(objCmd, Nothing, sSQL)
            ' When rows exist for this list and part, the ID becomes one more than the largest
            ' ORDER_History_ID for the company, ship and department. For example, a maximum of 41
            ' gives 42.
            If NULLToZERO(objCmd.ExecuteScalar) > 0 Then
                sSQL = "SELECT MAX(ORDER_History_ID) FROM ORDER_History "
                sSQL = sSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E';"
                If glbAppInfo.INIT_DEPT = DepartCode.Dept_D Then
                    sSQL = Replace(sSQL, "='E'", "<>'E'")
                End If
                setCommandObj(objCmd, Nothing, sSQL)
                nID = NULLToZERO(objCmd.ExecuteScalar) + 1
            End If


            ' The UPDATE sets the ID on every history row for this list and part, not only the row
            ' just inserted.
            sSQL = "UPDATE ORDER_History SET ORDER_History_ID=" & nID & " "
            sSQL = sSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            sSQL = sSQL & "AND ORDER_List_ID=" & glbORDERListId & " AND PARTS_Master_ID=" & p_PID & ";"
            If glbAppInfo.INIT_DEPT = DepartCode.Dept_D Then
                sSQL = Replace(sSQL, "='E'", "<>'E'")
            End If
            setCommandObj(objCmd2, Nothing, sSQL)
            log.InfoFormat("[DB] SQL Write Command : {0}", sSQL)
            objCmd2.ExecuteNonQuery()

            ' The caller receives the same ID that was written to the history rows.
            p_HID = nID

        End If
        Finally
        ' The Finally block runs even when the INSERT rethrows, so the reader and connection are
        ' released on that path too.
        If objRec2 IsNot Nothing Then closeDataReader(objRec2)
        closeDatabase(objCN)

        subDispose(objRec2)
        subDispose(objCmd)
        subDispose(objCmd2)
        End Try
        ' The END trace is logged only on normal completion, because a rethrown exception leaves
        ' through the Finally block.
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodInfo.GetCurrentMethod.Name)
    End Sub

End Module
