' Posts and edits delivery lists for the current company and ship in the SHPDB database. It marks
' a list as made, adds each checked line's delivered quantity to stock on hand and takes it off
' the quantity on order in DELIV_History, ORDER_History and the parts master, updates list header
' fields, and deletes a list with its lines. Every statement is built as text, and its
' DEPT_CODE='E' filter becomes <>'E' when glbAppInfo.INIT_DEPT is 0. Each method opens its own
' connection from glbCNN_SHPDB and closes it before returning. Dates, requisition number and port
' are read from controls on frmMain_DALTETEC.
Option Strict Off
Option Explicit On

Imports log4net
Imports MySql.Data.MySqlClient

Partial Module mdlDELIVTab

    ''' <summary>
    ''' Works on the list in glbDELIVListId. It first stamps the list header, then walks the list's
    ''' DELIV_History rows and posts each checked row to DELIV_History, ORDER_History and the parts
    ''' master in turn.
    ''' </summary>
    Public Sub updateDelivList()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cnSHPDB = Nothing
        Dim cmdSHPDBWRK = Nothing
        Dim cmdSHPDBWRK2 = Nothing
        Dim cmdSHPDBWRK3 = Nothing
        Dim RecordSet = Nothing

        Dim SQLStr As String
        Dim wkPartsMasterID As Long
        Dim wkDELIV As Integer
        Dim wkONHND As Integer
        Dim wkONODR As Integer
        Dim wkEquipCode As String = ""

        '---SHPDB Start
        cnSHPDB = openDatabase(glbCNN_SHPDB)

        '更新系
        setCommandObj(cmdSHPDBWRK, cnSHPDB, "")
        setCommandObj(cmdSHPDBWRK3, cnSHPDB, "")

        'DELIV_Listの更新
        SQLStr = "UPDATE DELIV_List SET "
        ' Made_On comes from the form's text box and Made_By from the logged-in user. Status=True
        ' is what the WHERE clause below writes for this one list.
        SQLStr = SQLStr & "Made_On=" & DECODE_Date(convStrDate(frmMain_DALTETEC.txtlDELIVMadeOn.Text), 8) & ","
        SQLStr = SQLStr & "Made_By='" & glbAppInfo.USER & "',"
        SQLStr = SQLStr & "Status=True "
        SQLStr = SQLStr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        SQLStr = SQLStr & "AND DELIV_List_ID=" & glbDELIVListId & ";"
        ' The same swap follows every statement in this module, so reads and writes always target
        ' the same department group. Replace only touches the text "='E'", which appears here only
        ' in the DEPT_CODE condition.
        If glbAppInfo.INIT_DEPT = 0 Then
            SQLStr = Replace(SQLStr, "='E'", "<>'E'")
        End If
        setCommandObj(cmdSHPDBWRK, Nothing, SQLStr)
        ' A failure here is logged and passed on to the caller. The history loop below is not
        ' run, so stock is not updated for a list that is not marked done.
        Try
            log.InfoFormat("[DB] SQL Write Command : {0}", SQLStr)
            cmdSHPDBWRK.ExecuteNonQuery()
        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            Console.WriteLine("mdlDELIVTab updateDelivList() : " & ex.Message)
            Call closeDatabase(cnSHPDB)
            Throw
        End Try

        'DELIV_Historyの取得
        SQLStr = "SELECT * FROM DELIV_History "
        SQLStr = SQLStr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        SQLStr = SQLStr & "AND DELIV_List_ID=" & glbDELIVListId & ";"
        If glbAppInfo.INIT_DEPT = 0 Then
            SQLStr = Replace(SQLStr, "='E'", "<>'E'")
        End If
        setCommandObj(cmdSHPDBWRK, Nothing, SQLStr)
        RecordSet = setDataReader(cmdSHPDBWRK)
        setCommandObj(cmdSHPDBWRK2, cnSHPDB, "")
        Do Until RecordSet.Read = False
            ' Only rows with cbox set are posted. Unchecked rows keep their quantities and are not
            ' counted in stock.
            If RecordSet("cbox") Then
                wkPartsMasterID = RecordSet("PARTS_Master_ID")
                wkDELIV = NULLToZERO(RecordSet("DELIV"))

                'PARTS_Masterの読込
                wkONHND = NULLToZERO(RecordSet("ONHND"))
                wkONODR = NULLToZERO(RecordSet("ONODR"))

                'Equip_Codeの読込
                SQLStr = "SELECT Equip_Code FROM ORDER_History "
                SQLStr = SQLStr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                SQLStr = SQLStr & "AND Parts_Master_ID=" & wkPartsMasterID & ";"
                If glbAppInfo.INIT_DEPT = 0 Then
                    SQLStr = Replace(SQLStr, "='E'", "<>'E'")
                End If
                setCommandObj(cmdSHPDBWRK3, Nothing, SQLStr)
                ' ExecuteScalar returns the first matching ORDER_History row's Equip_Code. A NULL
                ' becomes "0" through NULLToZERO and CStr before it is handed to GetEquipCode, and
                ' wkEquipCode is tested below.
                GetEquipCode(CStr(NULLToZERO(cmdSHPDBWRK3.ExecuteScalar)), wkEquipCode)

                '納品approved 20181206
                SQLStr = "UPDATE DELIV_History SET "
                SQLStr = SQLStr & "DELIV=" & wkDELIV & ","
                ' When OPTION_FLAG19 is "1" and the equip code starts with "999", on-hand is
                ' written as 0 instead of being increased. Example: ONHND 5, DELIV 3 gives 8;
                ' ONODR 2 gives 2-3=-1, written as 0.
                If getOptionValue("OPTION_FLAG19") = "1" AndAlso wkEquipCode.Substring(0, 3) = "999" Then
                    SQLStr = SQLStr & "ONHND=0,"
                Else
                    SQLStr = SQLStr & "ONHND=" & wkONHND + wkDELIV & ","
                End If
                SQLStr = SQLStr & "ONODR=" & IIf(wkONODR - wkDELIV < 0, 0, wkONODR - wkDELIV) & " "
                SQLStr = SQLStr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                ' The row is matched by its own DELIV_H_ID together with the part, so only this
                ' history line changes.
                SQLStr = SQLStr & "AND DELIV_H_ID=" & RecordSet("DELIV_H_ID") & " AND Parts_Master_ID=" & wkPartsMasterID & ";"
                If glbAppInfo.INIT_DEPT = 0 Then
                    SQLStr = Replace(SQLStr, "='E'", "<>'E'")
                End If
                setCommandObj(cmdSHPDBWRK3, Nothing, SQLStr)
                log.InfoFormat("[DB] SQL Write Command : {0}", SQLStr)
                cmdSHPDBWRK3.ExecuteNonQuery()

                'ORDER_Historyの更新(ONHND,ONODR,IOQ_IN)
                'ORDER_Listに対応するERQ No.のレコードを全て選択する
                SQLStr = "SELECT ORDER_List_ID FROM ORDER_List "
                SQLStr = SQLStr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                SQLStr = SQLStr & "AND Requisition_No=@ReqNo;"
                If glbAppInfo.INIT_DEPT = 0 Then
                    SQLStr = Replace(SQLStr, "='E'", "<>'E'")
                End If
                setCommandObj(cmdSHPDBWRK3, Nothing, SQLStr)
                ' cmdSHPDBWRK3 is reused on every pass of the loop. Without Clear, AddWithValue
                ' would add a second @ReqNo on the next row.
                cmdSHPDBWRK3.Parameters.Clear()
                cmdSHPDBWRK3.Parameters.AddWithValue("@ReqNo", frmMain_DALTETEC.txtDELIVREQSNo.Text)
                Dim kID As Long
                ' This takes the first ORDER_List row that has the form's requisition number. If
                ' none matches, ExecuteScalar returns Nothing and kID becomes 0, so the
                ' ORDER_History reads and update below look for ORDER_List_ID=0.
                kID = cmdSHPDBWRK3.ExecuteScalar
                'ONODRの取得（読込）
                SQLStr = "SELECT ONODR FROM ORDER_History "
                SQLStr = SQLStr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                SQLStr = SQLStr & "AND ORDER_List_ID=" & kID & " AND Parts_Master_ID=" & wkPartsMasterID & ";"
                If glbAppInfo.INIT_DEPT = 0 Then
                    SQLStr = Replace(SQLStr, "='E'", "<>'E'")
                End If
                setCommandObj(cmdSHPDBWRK3, Nothing, SQLStr)
                ' ONODR and ONHND are re-read from ORDER_History, so this table is updated from
                ' its own current values and not from the DELIV_History ones used above.
                wkONODR = NULLToZERO(cmdSHPDBWRK3.ExecuteScalar)
                'ONHNDの取得（読込）
                SQLStr = "SELECT ONHND FROM ORDER_History "
                SQLStr = SQLStr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                SQLStr = SQLStr & "AND ORDER_List_ID=" & kID & " AND Parts_Master_ID=" & wkPartsMasterID & ";"
                If glbAppInfo.INIT_DEPT = 0 Then
                    SQLStr = Replace(SQLStr, "='E'", "<>'E'")
                End If
                setCommandObj(cmdSHPDBWRK3, Nothing, SQLStr)
                wkONHND = NULLToZERO(cmdSHPDBWRK3.ExecuteScalar)

                ' Same arithmetic as above. On-hand 10 and delivered 4 give 14; on-order 3 gives
                ' -1, clamped to 0.
                wkONHND = wkONHND + wkDELIV
                wkONODR = wkONODR - wkDELIV
                If wkONODR < 0 Then wkONODR = 0

                SQLStr = "UPDATE ORDER_History SET "
                '20190318 入力取消時条件修正
                If getOptionValue("OPTION_FLAG19") = "1" AndAlso wkEquipCode.Substring(0, 3) = "999" Then
                    SQLStr = SQLStr & "ONHND=0,"
                Else
                    SQLStr = SQLStr & "ONHND=" & wkONHND & ","
                End If
                SQLStr = SQLStr & "ONODR=" & wkONODR & " "
                SQLStr = SQLStr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                SQLStr = SQLStr & "AND ORDER_List_ID=" & kID & " AND Parts_Master_ID=" & wkPartsMasterID & ";"
                If glbAppInfo.INIT_DEPT = 0 Then
                    SQLStr = Replace(SQLStr, "='E'", "<>'E'")
                End If
                setCommandObj(cmdSHPDBWRK3, Nothing, SQLStr)
                log.InfoFormat("[DB] SQL Write Command : {0}", SQLStr)
                cmdSHPDBWRK3.ExecuteNonQuery()
                'PARTS_Masterの更新(ONHND,ONODR,IOQ_OUT)

                'Equip_Codeの読込
                SQLStr = "SELECT Equip_Code FROM ORDER_History "
                SQLStr = SQLStr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                SQLStr = SQLStr & "AND Parts_Master_ID=" & wkPartsMasterID & ";"
                If glbAppInfo.INIT_DEPT = 0 Then
                    SQLStr = Replace(SQLStr, "='E'", "<>'E'")
                End If
                setCommandObj(cmdSHPDBWRK3, Nothing, SQLStr)
                ' Equip_Code is read again from the first ORDER_History row for the part. If it
                ' equals glbTempEquipCode, the parts-master and REQD updates are skipped, but the
                ' two history updates above have already been written.
                If CStr(NULLToZERO(cmdSHPDBWRK3.ExecuteScalar)) = glbTempEquipCode Then
                Else
                    If getOptionValue("OPTION_FLAG19") = "1" AndAlso wkEquipCode.Substring(0, 3) = "999" Then
                        ' The third argument is True only in the flag and "999" case. On-order is
                        ' reduced by passing the delivered quantity negated.
                        updatePARTSMasterONHND(CInt(wkPartsMasterID), wkDELIV, True)
                    Else
                        updatePARTSMasterONHND(CInt(wkPartsMasterID), wkDELIV, False)
                    End If
                    updatePARTSMasterONORD(CInt(wkPartsMasterID), -1 * wkDELIV)
                    updateREQD(wkPartsMasterID, Nothing)
                End If
            End If
        Loop

        ' Runs only after every row is read. The reader is closed before the connection it uses.
        Call closeDataReader(RecordSet)
        Call closeDatabase(cnSHPDB)
        Call subDispose(cmdSHPDBWRK3)
        Call subDispose(cmdSHPDBWRK2)
        Call subDispose(cmdSHPDBWRK)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Saves the requisition number, delivery date and port from the form into the current list's
    ''' header. If the requisition number changed, the ORDER_List rows that held the old number are
    ''' renamed too.
    ''' </summary>
    Public Sub updateDelivListInput()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cnSHPDB = Nothing
        Dim cmdSHPDBWRK = Nothing
        Dim SQLStr, wkReqNo As String

        ' An id of 0 means no list is selected, and nothing is read or written.
        If glbDELIVListId <> 0 Then
            '---SHPDB Start
            cnSHPDB = openDatabase(glbCNN_SHPDB)

            '転送処理用
            setCommandObj(cmdSHPDBWRK, cnSHPDB, "")
            'OLD DELIV_Listの取得
            SQLStr = "SELECT Requisition_No FROM DELIV_List "
            SQLStr = SQLStr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            SQLStr = SQLStr & "AND DELIV_List_ID=" & glbDELIVListId & ";"
            If glbAppInfo.INIT_DEPT = 0 Then
                SQLStr = Replace(SQLStr, "='E'", "<>'E'")
            End If
            setCommandObj(cmdSHPDBWRK, Nothing, SQLStr)
            ' The stored requisition number is needed both as the guard below and as the key for
            ' renaming ORDER_List rows.
            wkReqNo = DECODE_Str(cmdSHPDBWRK.ExecuteScalar)

            ' Lists whose stored requisition number is empty are left unchanged.
            If wkReqNo <> "" Then
                SQLStr = "UPDATE DELIV_List SET "
                SQLStr = SQLStr & "Requisition_No=@ReqNo,"
                ' The date is taken from the date picker's text. The requisition number and port
                ' are user text, so they are bound as parameters.
                SQLStr = SQLStr & "Delivered_Date=" & DECODE_Date(convStrDate2(frmMain_DALTETEC.dtptDELIVDate.Text), 8) & ","
                SQLStr = SQLStr & "Port=@Port "
                SQLStr = SQLStr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                SQLStr = SQLStr & "AND DELIV_List_ID=" & glbDELIVListId & ";"
                If glbAppInfo.INIT_DEPT = 0 Then
                    SQLStr = Replace(SQLStr, "='E'", "<>'E'")
                End If
                setCommandObj(cmdSHPDBWRK, Nothing, SQLStr)
                cmdSHPDBWRK.Parameters.Clear()
                cmdSHPDBWRK.Parameters.AddWithValue("@ReqNo", frmMain_DALTETEC.txtDELIVREQSNo.Text)
                cmdSHPDBWRK.Parameters.AddWithValue("@Port", frmMain_DALTETEC.txtDELIVPort.Text)
                Try
                    log.InfoFormat("[DB] SQL Write Command : {0}", SQLStr)
                    cmdSHPDBWRK.ExecuteNonQuery()
                Catch ex As Exception
                    log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                    log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                    Call WriteTraceLog("mdlDELIVTab : updateDelivList()-1", ex)
                    ' On failure the ORDER_List rename is skipped, so order rows are not moved to
                    ' a number the delivery list never received.
                    GoTo skipUpdateDelivList
                End Try

                ' updateDelivList finds ORDER_List rows by the form's requisition number. Renaming
                ' them here keeps them linked to this list once its number changes.
                If wkReqNo <> frmMain_DALTETEC.txtDELIVREQSNo.Text Then
                    SQLStr = "UPDATE ORDER_List SET "
                    SQLStr = SQLStr & "Requisition_No=@NewReqNo "
                    SQLStr = SQLStr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                    SQLStr = SQLStr & "AND Requisition_No=@OldReqNo;"
                    If glbAppInfo.INIT_DEPT = 0 Then
                        SQLStr = Replace(SQLStr, "='E'", "<>'E'")
                    End If
                    setCommandObj(cmdSHPDBWRK, Nothing, SQLStr)
                    cmdSHPDBWRK.Parameters.Clear()
                    cmdSHPDBWRK.Parameters.AddWithValue("@NewReqNo", frmMain_DALTETEC.txtDELIVREQSNo.Text)
                    cmdSHPDBWRK.Parameters.AddWithValue("@OldReqNo", wkReqNo)
                    Try
                        log.InfoFormat("[DB] SQL Write Command : {0}", SQLStr)
                        cmdSHPDBWRK.ExecuteNonQuery()
                    Catch ex As Exception
                        log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                        log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                        ' A failure here is only logged. DELIV_List keeps the new number while
                        ' ORDER_List keeps the old one.
                        Call WriteTraceLog("mdlDELIVTab : updateDelivList()-2", ex)
                    End Try
                End If
            End If
skipUpdateDelivList:
            Call closeDatabase(cnSHPDB)
        End If

        Call subDispose(cmdSHPDBWRK)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Removes the delivery list p_DELIVListID and all its history lines within the current
    ''' company, ship and department group. Stock quantities are not touched.
    ''' </summary>
    Public Function deleteDELIVListSub(ByVal p_DELIVListID As Long) As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cnSHPDB = Nothing
        Dim cmdSHPDBWRK = Nothing
        Dim RecordSet = Nothing

        Dim SQLStr As String

        '---SHPDB Start
        cnSHPDB = openDatabase(glbCNN_SHPDB)

        setCommandObj(cmdSHPDBWRK, cnSHPDB, "")
        'DELETE: DELIV_History
        SQLStr = "DELETE FROM DELIV_History "
        SQLStr = SQLStr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        SQLStr = SQLStr & "AND DELIV_List_ID=" & p_DELIVListID & ";"
        If glbAppInfo.INIT_DEPT = 0 Then
            SQLStr = Replace(SQLStr, "='E'", "<>'E'")
        End If
        setCommandObj(cmdSHPDBWRK, Nothing, SQLStr)
        log.InfoFormat("[DB] SQL Write Command : {0}", SQLStr)
        cmdSHPDBWRK.ExecuteNonQuery()

        'DELETE: DELIV_List
        SQLStr = "DELETE FROM DELIV_List "
        SQLStr = SQLStr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        SQLStr = SQLStr & "AND DELIV_List_ID=" & p_DELIVListID & ";"
        If glbAppInfo.INIT_DEPT = 0 Then
            SQLStr = Replace(SQLStr, "='E'", "<>'E'")
        End If
        setCommandObj(cmdSHPDBWRK, Nothing, SQLStr)
        log.InfoFormat("[DB] SQL Write Command : {0}", SQLStr)
        cmdSHPDBWRK.ExecuteNonQuery()

        Call closeDatabase(cnSHPDB)
        Call subDispose(RecordSet)
        Call subDispose(cmdSHPDBWRK)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' Returns True whenever both deletes run. An exception from either statement propagates to
        ' the caller instead of producing False.
        deleteDELIVListSub = True
    End Function

End Module
